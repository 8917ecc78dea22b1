' Recalculates a ticket's charges, taxes and gross driver pay from the control's numeric fields,
' and lets the user create a customer, pit, material or driver when typed text matches no existing
' record. Every rate, quantity and pay-type handler calls RefreshCharges, which writes the results
' back into read-out fields. It then sets _HasChanges when the total or the driver gross differs
' from the loaded ticket. RefreshCharges does nothing until a ticket is assigned, so setting Tax1
' or Tax2 before that only stores the rate. The customer and driver fields are set by the match
' handlers, and the sPromptAdd... strings stop the same text from prompting twice in a row.
Imports Lorravo.ITS.ITSDB
Imports Lorravo.Controls

Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each result is built from the one before it. With material 10 × 5 = 50 and trucking 20 × 3 =
    ''' 60, the subtotal is 110. If only material is taxed and Tax1 is 0.06, Tax1 comes to 3 and the
    ''' total to 113. Driver gross is computed separately from the pay fields.
    ''' </summary>
    Private Sub RefreshCharges()
        Try
            ' Leaves every field untouched when no ticket is loaded, so the change handlers that
            ' call this have no effect before a ticket exists.
            If ticket Is Nothing Then Return

            ' Quantity and rate fields are read as typed, with no rounding, so the charge can
            ' carry more decimals than the rate.
            tbMaterialCharge.Value = tbMaterialRate.Value * tbMaterialQty.Value

            tbTruckingCharge.Value = tbTruckRate.Value * tbTruckQty.Value

            tbSubtotal.Value = tbMaterialCharge.Value + tbTruckingCharge.Value
            ' Both taxes are reset before being accumulated; without this, each refresh would add
            ' onto the previous tax and keep growing.
            tbTax1.Value = 0
            tbTax2.Value = 0

            ' Tax1 and Tax2 are multiplied as fractions, not divided by 100 as the driver
            ' percentage is. A rate of 0.06 gives 6%, while a rate of 6 would give 600%.
            If cbTaxMaterial.Checked Then
                tbTax1.Value = tbTax1.Value + (tbMaterialCharge.Value * Tax1)
                tbTax2.Value = tbTax2.Value + (tbMaterialCharge.Value * Tax2)
            End If
            If cbTaxTrucking.Checked Then
                tbTax1.Value = tbTax1.Value + (tbTruckingCharge.Value * Tax1)
                tbTax2.Value = tbTax2.Value + (tbTruckingCharge.Value * Tax2)
            End If

            ' Both taxes are added to the subtotal, even when neither box is checked and both are
            ' zero.
            tbTotal.Value = tbSubtotal.Value + tbTax1.Value + tbTax2.Value

            ' Hourly and percentage pay are each added only while their pay-type checkbox is
            ' checked and the value is above zero.
            Dim nDEarn As Decimal = 0
            ' The pay-type boxes clear each other in their handlers, so normally only one branch
            ' adds pay. If both were checked, both amounts would be summed. Example: 18 per hour ×
            ' 8 hours = 144.
            If cbDriverPayHourly.Checked AndAlso tbDriverHourlyRate.Value > 0 Then
                nDEarn = nDEarn + (tbDriverHourlyRate.Value * tbDriverHours.Value)
            End If

            If cbDriverPayPercentOfTrucking.Checked AndAlso tbDriverTruckingPercent.Value > 0 Then
                ' The percentage is a whole number. A trucking charge of 60 with 25 gives 60 × 25
                ' / 100 = 15.
                nDEarn = nDEarn + ((tbTruckingCharge.Value * tbDriverTruckingPercent.Value) / 100)
            End If

            tbGrossDriverEarnings.Value = nDEarn

            ' The flag is only ever raised here, never cleared. A change that alters the subtotal
            ' or taxes but leaves the total equal to ticket.Total does not flag anything.
            If tbTotal.Value <> ticket.Total Then _HasChanges = True
            If tbGrossDriverEarnings.Value <> ticket.DriverGross Then _HasChanges = True
        Catch ex As Exception
            ' The error is wrapped with the method name and passed to ExceptionToString instead of
            ' being rethrown. Callers such as the Tax1 setter never see the failure, and fields
            ' computed before the error keep their new values.
            Dim exx As Exception = New Exception("Exception in TicketControl.RefreshCharges", ex)
            ExceptionToString(exx)
        End Try
    End Sub

#End Region

#Region "Defaults"

    ''' <summary>
    ''' Keeps the stored caption and the on-screen label in step; the Tax2Label property below
    ''' behaves the same way.
    ''' </summary>
    Public Property Tax1Label() As String
        Get
            Return _Tax1Label
        End Get
        Set(ByVal Value As String)
            _Tax1Label = Value
            lblTax1Label.Text = Value
        End Set
    End Property

    Public Property Tax2Label() As String
        Get
            Return _Tax2Label
        End Get
        Set(ByVal Value As String)
            _Tax2Label = Value
            lblTax2Label.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Storing the rate triggers an immediate recalculation, so the displayed taxes and total
    ''' follow a rate change without any user input. Tax2 works the same way.
    ''' </summary>
    Public Property Tax1() As Decimal
        Get
            Return nTax1
        End Get
        Set(ByVal Value As Decimal)
            nTax1 = Value
            RefreshCharges()
        End Set
    End Property

    Public Property Tax2() As Decimal
        Get
            Return nTax2
        End Get
        Set(ByVal Value As Decimal)
            nTax2 = Value
            RefreshCharges()
        End Set
    End Property

    ''' <summary>
    ''' Hides the gross earnings display and disables the pay inputs and labels. Setting it True
    ''' enables both the hourly rate field and the percent field regardless of which pay-type box is
    ''' checked. The checkbox handlers enable only the matching one. Earnings are still computed
    ''' while hidden, since this does not call RefreshCharges.
    ''' </summary>
    Public Property ShowDriverPay() As Boolean
        Get
            Return _showDriverPay
        End Get
        Set(ByVal Value As Boolean)
            _showDriverPay = Value
            lblDriverEarnings.Visible = Value
            lblDriverGross.Visible = Value
            tbGrossDriverEarnings.Visible = Value
            tbDriverHourlyRate.Enabled = Value
            tbDriverHours.Enabled = Value
            tbDriverTruckingPercent.Enabled = Value
            cbDriverPayHourly.Enabled = Value
            cbDriverPayPercentOfTrucking.Enabled = Value
            lblDriverHours.Enabled = Value
            lblDriverHourlyLabel.Enabled = Value
            lblDriverCommissionLable.Enabled = Value
        End Set
    End Property

#End Region

#Region "cbCustomerName"
    ''' <summary>
    ''' The matched item is assigned late-bound to customer, so Address1 and State are resolved at
    ''' run time. A missing member fails here rather than at compile time.
    ''' </summary>
    Private Sub cbCustomerName_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbCustomerName.MatchWasFound
        customer = item
        lblCustomerInfo.Text = customer.Address1 & ", " & customer.State
        RefreshCharges()

    End Sub
#End Region

#Region "cbCustomerName"

    ''' <summary>
    ''' Clears the customer and its info line but does not recalculate. The tax-exempt prompts check
    ''' cbCustomerName.MatchFound rather than this field.
    ''' </summary>
    Private Sub cbCustomerName_MatchWasLost() Handles cbCustomerName.MatchWasLost
        customer = Nothing
        lblCustomerInfo.Text = ""
    End Sub

    Private Sub cbCustomerName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCustomerName.Validated

    End Sub

    Private Sub cbCustomerName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCustomerName.SelectedIndexChanged

    End Sub

    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged

    End Sub

    Private Sub tbPONum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPONum.TextChanged

    End Sub

#End Region

#Region "cbFrom"
    Private Sub cbFrom_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbFrom.MatchWasFound

    End Sub
#End Region

#Region "cbFrom"
    Private Sub cbFrom_MatchWasLost() Handles cbFrom.MatchWasLost

    End Sub

    Private Sub cbFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFrom.SelectedIndexChanged

    End Sub

    Private Sub cbFrom_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFrom.Validated

    End Sub

    Private Sub btnFromDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromDetails.Click

    End Sub

    Private Sub tbFromTicket_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFromTicket.TextChanged

    End Sub

#End Region

#Region "cbTo"
    Private Sub cbTo_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbTo.MatchWasFound

    End Sub

    Private Sub cbTo_MatchWasLost() Handles cbTo.MatchWasLost

    End Sub

    Private Sub cbTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTo.SelectedIndexChanged

    End Sub

    Private Sub cbTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTo.Validated

    End Sub

    Private Sub btnToDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToDetails.Click

    End Sub

    Private Sub tbToTicket_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbToTicket.TextChanged

    End Sub

#End Region

#Region "cbMaterial"
    Private Sub cbMaterial_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbMaterial.MatchWasFound

    End Sub

    Private Sub cbMaterial_MatchWasLost() Handles cbMaterial.MatchWasLost

    End Sub

    Private Sub cbMaterial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMaterial.SelectedIndexChanged

    End Sub

    Private Sub cbMaterial_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMaterial.Validated

    End Sub

    Private Sub btnUseScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseScale.Click

    End Sub

    ''' <summary>
    ''' Every keystroke in the quantity box triggers a full recalculation, as do the other rate and
    ''' quantity TextChanged handlers below.
    ''' </summary>
    Private Sub tbMaterialQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMaterialQty.TextChanged
        RefreshCharges()
    End Sub

    Private Sub tbMaterialRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMaterialRate.TextChanged
        RefreshCharges()
    End Sub

    Private Sub cbMaterialUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMaterialUnit.SelectedIndexChanged

    End Sub

    Private Sub cbMaterialUnit_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMaterialUnit.Validated

    End Sub

#End Region

#Region "cbTruck"
    Private Sub tbTruckID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTruckID.TextChanged

    End Sub

    Private Sub tbTruckQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTruckQty.TextChanged
        RefreshCharges()
    End Sub

    Private Sub tbTruckRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTruckRate.TextChanged
        RefreshCharges()
    End Sub

    Private Sub cbTruckUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTruckUnit.SelectedIndexChanged
        ' The comparison is case-insensitive because of ToLower. A quantity of 30000 pounds
        ' becomes 15 and the unit text is replaced with "Tons", so choosing pounds again divides
        ' the tons already shown.
        If cbTruckUnit.Text.ToLower = "pounds" Then
            tbTruckQty.Value = tbTruckQty.Value / 2000
            cbTruckUnit.Text = "Tons"
        End If
    End Sub

    Private Sub cbTruckUnit_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTruckUnit.Validated

    End Sub

#End Region

#Region "cbDriver"
    ''' <summary>
    ''' The driver is stored late-bound and charges are not recalculated, because RefreshCharges
    ''' reads only the pay fields, not the driver record.
    ''' </summary>
    Private Sub cbDriverName_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbDriverName.MatchWasFound
        driver = item

    End Sub

    Private Sub cbDriverName_MatchWasLost() Handles cbDriverName.MatchWasLost
        driver = Nothing

    End Sub

    Private Sub cbDriverName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDriverName.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Carries no Handles clause, so it runs only where it is attached to an event explicitly; the
    ''' pay-type box is bound to cbDriverPayPercentOfTrucking_CheckedChanged.
    ''' </summary>
    Private Sub cbDriverPayPercentageOfTrucking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshCharges()
    End Sub

    Private Sub cbDriverName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDriverName.Validated

    End Sub

    Private Sub tbDriverHours_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDriverHours.TextChanged
        RefreshCharges()
    End Sub

    ''' <summary>
    ''' Checking hourly unchecks the percentage box, which runs that box's handler: it disables the
    ''' percent field and recalculates before this one recalculates again. Unchecking hourly does
    ''' not check the other box, so both can be off and the gross becomes 0.
    ''' </summary>
    Private Sub cbDriverPayHourly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDriverPayHourly.CheckedChanged
        If cbDriverPayHourly.Checked Then
            cbDriverPayPercentOfTrucking.Checked = False
        End If
        tbDriverHourlyRate.Enabled = cbDriverPayHourly.Checked
        RefreshCharges()
    End Sub

    Private Sub cbDriverPayPercentOfTrucking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDriverPayPercentOfTrucking.CheckedChanged
        If cbDriverPayPercentOfTrucking.Checked Then
            cbDriverPayHourly.Checked = False
        End If
        tbDriverTruckingPercent.Enabled = cbDriverPayPercentOfTrucking.Checked
        RefreshCharges()
    End Sub

    Private Sub tbDriverHourlyRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDriverHourlyRate.TextChanged
        RefreshCharges()
    End Sub

    Private Sub tbDriverTruckingPercent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDriverTruckingPercent.TextChanged
        RefreshCharges()
    End Sub

#End Region

#Region "MatchNotMade"

    ''' <summary>
    ''' Empty text is ignored. The last text prompted is remembered before the question is asked, so
    ''' leaving the box again with the same unknown name does not prompt a second time, even after
    ''' the user answered No.
    ''' </summary>
    Private Sub cbCustomerName_MatchNotMade(ByVal text As String) Handles cbCustomerName.MatchNotMade
        Try
            If text = "" Then Exit Sub
            If text = sPromptAddLastCustomerName Then Exit Sub
            sPromptAddLastCustomerName = text

            Dim nAns As MsgBoxResult = MsgBox("This customer does not exist.  Would you like to add a new customer?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If nAns = MsgBoxResult.Yes Then
                ' Every column gets an empty string or zero so the new row holds no nulls. The
                ' "1/1/2000" strings rely on implicit string-to-Date conversion under the current
                ' culture.
                Dim custNew As New tblCustRow
                custNew.AccountOpenedDate = Now
                custNew.Address1 = ""
                custNew.Address2 = ""
                custNew.ARContact = ""
                custNew.City = ""
                custNew.Company = text
                custNew.Fax = ""
                custNew.FuelSurcharge = 0
                custNew.LastInvoiceDate = "1/1/2000"
                custNew.NonTaxableCode = ""
                custNew.Phone = ""
                custNew.ReasonForCode = ""
                custNew.State = ""
                custNew.SurchargeExempt = False
                custNew.TaxNumber = ""
                custNew.Zip = ""
                custNew.AverageDaysToPayInvoice = 0
                custNew.HighestBalance = 0
                ' The new row goes to the customer dialog, and only an OK result inserts it. The
                ' dialog is disposed right after ShowDialog because a modally shown form is not
                ' disposed when it closes.
                Dim dlg As frmCustomer = New frmCustomer(db, custNew)
                ' Deal with dialog result 
                Dim r As DialogResult = dlg.ShowDialog()
                dlg.Dispose()
                If r = Windows.Forms.DialogResult.OK Then
                    ' The combo item is built after the insert, from the row's Company_ID and
                    ' Company, and then selected so the box shows the new customer.
                    db.tblCustCollection.Insert(custNew)
                    Dim cInsert As New ComplexItem(custNew.Company, custNew.Company_ID, custNew)
                    Dim nNewIndex As Integer = cbCustomerName.Items.Add(cInsert)
                    cbCustomerName.SelectedIndex = nNewIndex
                    ' The new item is selected without a Leave, so the match a Leave would report is set here.
                    cbCustomerName.matchID = custNew.Company_ID
                    customer = custNew
                End If

            Else

            End If
        Catch ex As Exception
            ' Unlike RefreshCharges, this handler rethrows the wrapped exception to whatever
            ' raised the MatchNotMade event.
            Throw New Exception("Exception in TicketControls.cbCustomerName", ex)
        End Try
    End Sub

    Private Sub cbFrom_MatchNotMade(ByVal text As String) Handles cbFrom.MatchNotMade
        Try
            If text = "" Then Exit Sub
            ' A new pit is offered only when From is marked as a pit; with the box unchecked, any
            ' typed text is kept as a free location.
            If cbFromIsPit.Checked = False Then Exit Sub

            ' sPromptAddLastLocationName is shared with cbTo, so text already prompted for in one
            ' box is not prompted for again in the other.
            If text = sPromptAddLastLocationName Then Exit Sub
            sPromptAddLastLocationName = text

            Dim nAns As MsgBoxResult = MsgBox("This pit does not exist.  Would you like to add a new pit?  If you choose no, then this location will not be considered a pit.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If nAns = MsgBoxResult.Yes Then
                Dim pitNew As New tblPitRow
                pitNew.Address1 = ""
                pitNew.Address2 = ""
                pitNew.City = ""
                pitNew.Contact = ""
                pitNew.PitName = text
                pitNew.Phone = ""
                pitNew.State = ""
                pitNew.Zip = ""
                Dim dlg As frmLocation = New frmLocation(db, pitNew)
                ' Deal with dialog result 
                Dim r As DialogResult = dlg.ShowDialog()
                dlg.Dispose()
                If r = Windows.Forms.DialogResult.OK Then
                    db.tblPitCollection.Insert(pitNew)
                    Dim cInsert As New ComplexItem(pitNew.PitName, pitNew.Pit_ID, pitNew)
                    ' The same item is added to both location boxes so the new pit can be chosen
                    ' on either side; only From selects it.
                    cbTo.Items.Add(cInsert)
                    Dim nNewIndex As Integer = cbFrom.Items.Add(cInsert)
                    cbFrom.SelectedIndex = nNewIndex
                    cbFrom.matchID = pitNew.Pit_ID
                End If

            Else
                ' Declining clears the pit box, which runs cbFromIsPit_CheckedChanged and stores
                ' False in prefs as the From default.
                cbFromIsPit.Checked = False
            End If
        Catch ex As Exception
            Throw New Exception("Exception in TicketControls.cbFrom_MatchNotMade", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors cbFrom_MatchNotMade with the boxes swapped: it checks cbToIsPit, adds the pit to
    ''' both lists and selects it in cbTo.
    ''' </summary>
    Private Sub cbTo_MatchNotMade(ByVal text As String) Handles cbTo.MatchNotMade
        Try
            If text = "" Then Exit Sub
            If cbToIsPit.Checked = False Then Exit Sub
            If text = sPromptAddLastLocationName Then Exit Sub
            sPromptAddLastLocationName = text

            Dim nAns As MsgBoxResult = MsgBox("This pit does not exist.  Would you like to add a new pit?  If you choose no, then this location will not be considered a pit.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If nAns = MsgBoxResult.Yes Then
                Dim pitNew As New tblPitRow
                pitNew.Address1 = ""
                pitNew.Address2 = ""
                pitNew.City = ""
                pitNew.Contact = ""
                pitNew.PitName = text
                pitNew.Phone = ""
                pitNew.State = ""
                pitNew.Zip = ""
                Dim dlg As frmLocation = New frmLocation(db, pitNew)
                ' Deal with dialog result 
                Dim r As DialogResult = dlg.ShowDialog()
                dlg.Dispose()
                If r = Windows.Forms.DialogResult.OK Then
                    db.tblPitCollection.Insert(pitNew)
                    Dim cInsert As New ComplexItem(pitNew.PitName, pitNew.Pit_ID, pitNew)
                    cbFrom.Items.Add(cInsert)
                    Dim nNewIndex As Integer = cbTo.Items.Add(cInsert)
                    cbTo.SelectedIndex = nNewIndex
                    cbTo.matchID = pitNew.Pit_ID
                End If

            Else
                cbToIsPit.Checked = False
            End If
        Catch ex As Exception
            Throw New Exception("Exception in TicketControls.cbTo_MatchNotMade", ex)
        End Try

    End Sub

    ''' <summary>
    ''' A Yes answer inserts a material at once, with only the name set and no dialog to confirm or
    ''' cancel.
    ''' </summary>
    Private Sub cbMaterial_MatchNotMade(ByVal text As String) Handles cbMaterial.MatchNotMade
        Try
            If text = "" Then Exit Sub
            If text = sPromptAddLastMaterialName Then Exit Sub
            sPromptAddLastMaterialName = text

            Dim nAns As MsgBoxResult = MsgBox("This material does not exist.  Would you like to add a new material?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If nAns = MsgBoxResult.Yes Then
                Dim materialNew As New tblMaterialRow
                materialNew.Material = text
                db.tblMaterialCollection.Insert(materialNew)
                Dim cInsert As New ComplexItem(materialNew.Material, materialNew.Material_ID, materialNew)
                Dim nNewIndex As Integer = cbMaterial.Items.Add(cInsert)
                cbMaterial.SelectedIndex = nNewIndex
                cbMaterial.matchID = materialNew.Material_ID
            Else

            End If
        Catch ex As Exception
            Throw New Exception("Exception in TicketControls.cbCustomerName", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dates are filled with the 2000-01-01 placeholder string and the other columns with blanks or
    ''' zeros before the driver dialog opens.
    ''' </summary>
    Private Sub cbDriverName_MatchNotMade(ByVal text As String) Handles cbDriverName.MatchNotMade
        Try
            If text = "" Then Exit Sub
            If text = sPromptAddLastDriverName Then Exit Sub
            sPromptAddLastDriverName = text

            Dim nAns As MsgBoxResult = MsgBox("This driver does not exist.  Would you like to add a new driver?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If nAns = MsgBoxResult.Yes Then
                Dim d As New tblDriverRow
                d.Address = ""
                d.BirthDate = "1/1/2000"
                d.Broker = False
                d.BrokerPercentage = 0
                d.City = ""
                d.DateofHire = "1/1/2000"
                d.DispatchCode = ""
                d.DispatchName = ""
                d.FirstName = ""
                d.HourlyRate = 0
                d.LastName = ""
                d.License = ""
                d.NewPercent = 0
                d.NonEmployee = False
                d.PayScale = 0
                d.Percentage = 0
                d.State = ""
                d.TerminationDate = "1/1/2000"
                d.TruckNum = ""
                d.Zip = ""
                Dim dlg As frmDriver = New frmDriver(db, d)
                ' Deal with dialog result 
                Dim r As DialogResult = dlg.ShowDialog()
                dlg.Dispose()
                If r = Windows.Forms.DialogResult.OK Then
                    db.tblDriverCollection.Insert(d)
                    ' The list shows "Last, First", so a driver saved with both names blank
                    ' appears as ", ".
                    Dim cInsert As New ComplexItem(d.LastName & ", " & d.FirstName, d.Driver_ID, d)
                    Dim nNewIndex As Integer = cbDriverName.Items.Add(cInsert)
                    cbDriverName.SelectedIndex = nNewIndex
                    cbDriverName.matchID = d.Driver_ID
                    driver = d
                End If

            Else

            End If
        Catch ex As Exception
            Throw New Exception("Exception in TicketControls.cbCustomerName", ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Each change is written to prefs, including the automatic uncheck when the user declines to
    ''' add a pit.
    ''' </summary>
    Private Sub cbToIsPit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbToIsPit.CheckedChanged
        prefs.Ticket_ToIsPit = cbToIsPit.Checked
    End Sub

    Private Sub cbFromIsPit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFromIsPit.CheckedChanged
        prefs.Ticket_FromIsPit = cbFromIsPit.Checked
    End Sub


    ''' <summary>
    ''' The tax-exempt warning appears only when the box is being checked and a customer is matched;
    ''' a non-empty TaxNumber counts as exempt. Answering No unchecks the box, which re-enters this
    ''' handler with Checked False and recalculates before the outer call recalculates again.
    ''' </summary>
    Private Sub cbTaxMaterial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTaxMaterial.CheckedChanged
        If cbTaxMaterial.Checked Then
            If cbCustomerName.MatchFound Then
                ' customer is read late-bound; it is set by the match handlers or when a new
                ' customer is added.
                If customer.TaxNumber <> "" Then 'customer has a tax exempt number
                    Dim nAns As MsgBoxResult = MsgBox("This customer has a tax-exempt number.  Are you sure you want to apply a material tax?", MsgBoxStyle.YesNo)
                    If nAns = MsgBoxResult.No Then
                        cbTaxMaterial.Checked = False
                    End If
                End If
            End If
        End If
        RefreshCharges()
    End Sub

    ''' <summary>
    ''' Same confirmation flow as the material tax box, applied to the trucking charge.
    ''' </summary>
    Private Sub cbTaxTrucking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTaxTrucking.CheckedChanged
        If cbTaxTrucking.Checked Then
            If cbCustomerName.MatchFound Then
                If customer.TaxNumber <> "" Then 'customer has a tax exempt number
                    Dim nAns As MsgBoxResult = MsgBox("This customer has a tax-exempt number.  Are you sure you want to apply a trucking tax?", MsgBoxStyle.YesNo)
                    If nAns = MsgBoxResult.No Then
                        cbTaxTrucking.Checked = False
                    End If
                End If
            End If
        End If
        RefreshCharges()
    End Sub

#Region "KeyDownHandling-TicketControl"

    Private Sub TicketControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim tp As Object = Me.ParentForm

        ' Leaving Handled False lets the key continue through normal processing after this
        ' handler.
        e.Handled = False

    End Sub

    ''' <summary>
    ''' The override only defers to the base implementation, so the KeyDown event above is still
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim keyValue As Object = 0
        MyBase.OnKeyDown(e)
    End Sub
#End Region


End Class
