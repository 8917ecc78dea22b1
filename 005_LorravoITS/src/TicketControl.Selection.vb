' Edits one ticket row together with its bid, bid detail, customer, driver and material rows, all
' held in fields shared by the methods below. Initialize must run first: it stores the database
' and fills the five lookup combo boxes with items that carry each row's ID and the row itself. A
' ticket then arrives either by setting SelectedObject, which loads the related rows by key and
' writes them into the controls, or through CreateNewObject or CreateNewObjectInSameJob, which
' start fresh rows and clear all or part of the form. Reading SelectedObject copies the control
' values back into the ticket before returning it, and each path sets the _HasChanges and
' _IsNewObject flags.
Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl

#Region "Data Members"
#End Region

#Region "Properties"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Restores both pit checkboxes from the saved preferences. Any failure is rethrown with the
    ''' method name, and the original error is kept as the inner exception.
    ''' </summary>
    Private Sub TicketControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cbFromIsPit.Checked = Common.prefs.Ticket_FromIsPit
            cbToIsPit.Checked = Common.prefs.Ticket_ToIsPit
            cbCustomerName.Focus()
        Catch ex As Exception
            Throw New Exception("Exception in TicketControl.TicketControl_Load", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The stored database is used later by the SelectedObject setter, so this must run before a
    ''' ticket is set. Each list is cleared before it is filled, so calling this again rebuilds the
    ''' lists instead of adding duplicate entries.
    ''' </summary>
    Public Sub Initialize(ByRef db As ITSDB.ITSDB)
        Try
            Me.db = db

            Dim customers As ITSDB.tblCustRow()
            Dim drivers As ITSDB.tblDriverRow()
            Dim materials As ITSDB.tblMaterialRow()
            Dim fromPits As ITSDB.tblPitRow()
            Dim toPits As ITSDB.tblPitRow()
            Dim cbItem As Lorravo.Controls.ComplexItem

            'Fill Customer Name list
            Me.cbCustomerName.Items.Clear()
            customers = Me.db.tblCustCollection.GetAll
            For Each cust As ITSDB.tblCustRow In customers
                ' Each item holds the display text, the row's ID and the row.
                ' UpdateControlFromSource later copies that ID into the box's matchID.
                cbItem = New Lorravo.Controls.ComplexItem(cust.Company, cust.Company_ID, cust)
                Me.cbCustomerName.Items.Add(cbItem)
            Next

            'Fill TO list
            Me.cbTo.Items.Clear()
            ' The To and From boxes list the same pits, each from its own GetAll call, so they
            ' hold separate item objects.
            toPits = Me.db.tblPitCollection.GetAll
            For Each pit As ITSDB.tblPitRow In toPits
                cbItem = New Lorravo.Controls.ComplexItem(pit.PitName, pit.Pit_ID, pit)
                Me.cbTo.Items.Add(cbItem)
            Next

            'Fill FROM list
            Me.cbFrom.Items.Clear()
            fromPits = Me.db.tblPitCollection.GetAll
            For Each pit As ITSDB.tblPitRow In fromPits
                cbItem = New Lorravo.Controls.ComplexItem(pit.PitName, pit.Pit_ID, pit)
                Me.cbFrom.Items.Add(cbItem)
            Next

            'Fill Material list
            Me.cbMaterial.Items.Clear()
            materials = Me.db.tblMaterialCollection.GetAll
            For Each mat As ITSDB.tblMaterialRow In materials
                cbItem = New Lorravo.Controls.ComplexItem(mat.Material, mat.Material_ID, mat)
                Me.cbMaterial.Items.Add(cbItem)
            Next

            'Fill Driver Name list
            Me.cbDriverName.Items.Clear()
            drivers = Me.db.tblDriverCollection.GetAll
            For Each dr As ITSDB.tblDriverRow In drivers
                ' This "LastName, FirstName" text must match the text built in
                ' UpdateControlFromSource, or setting the text there will not select the driver's
                ' item.
                cbItem = New Lorravo.Controls.ComplexItem(dr.LastName & ", " & dr.FirstName, dr.Driver_ID, dr)
                Me.cbDriverName.Items.Add(cbItem)
            Next
        Catch ex As Exception
            Throw New Exception("Exception in TicketControl.RefreshLookupControls", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new job: a new bid flagged as new, with no customer, driver or material chosen yet.
    ''' The whole form is cleared and the returned ticket is marked new and changed.
    ''' </summary>
    Public Function CreateNewObject() As ITSDB.tblTicketRow
        Me.bid = New ITSDB.tblBidRow()
        Me._BidIsNew = True


        Me.bidDetail = New ITSDB.tblBid_DetailRow()
        Me.ticket = New ITSDB.tblTicketRow()

        Me.customer = Nothing
        Me.driver = Nothing
        Me.material = Nothing

        Me._HasChanges = True
        Me._IsNewObject = True
        ClearControl()

        Me.Enabled = True
        Me.cbCustomerName.Focus()
        Return ticket
    End Function

    ''' <summary>
    ''' Starts another ticket on the current job. It needs the bid and customer from the previous
    ''' ticket and keeps both, and only the bid detail and ticket rows are replaced.
    ''' </summary>
    Public Function CreateNewObjectInSameJob() As ITSDB.tblTicketRow
        If (Me.bid Is Nothing) Then
            Throw New Exception("Exception in CreateNewObjectInSameJob.  Object bid is null")
        End If
        Me._BidIsNew = False

        If (Me.customer Is Nothing) Then
            Throw New Exception("Exception in CreateNewObjectInSameJob.  Object customer is null")
        End If

        Me.bidDetail = New ITSDB.tblBid_DetailRow()
        Me.ticket = New ITSDB.tblTicketRow()

        Me.driver = Nothing
        Me.material = Nothing

        Me._HasChanges = True
        Me._IsNewObject = True
        ' Customer, PO number and the From and To locations are left on screen, so the next ticket
        ' in the same job keeps them.
        ClearPartOfControl()

        Me.Enabled = True
        Me.cbCustomerName.Focus()
        Return ticket
    End Function

    ''' <summary>
    ''' Every read writes the current control values into the ticket row before returning it. With
    ''' no ticket, Nothing is returned and nothing is synced.
    ''' </summary>
    Public Property SelectedObject() As ITSDB.tblTicketRow
        Get
            If Me.ticket IsNot Nothing Then
                Me.UpdateSourceFromControl()
            End If
            Return ticket
        End Get
        Set(ByVal Value As ITSDB.tblTicketRow)
            Try
                If Value IsNot Nothing Then
                    Me.ticket = Value
                    ' The bid is found by the ticket's JobNum. The bid detail is found with a
                    ' filter string, so JobNum 42 gives "Bid_ID=42".
                    Me.bid = Me.db.tblBidCollection.GetByPrimaryKey(Me.ticket.JobNum)
                    Me.bidDetail = Me.db.tblBid_DetailCollection.GetRow("Bid_ID=" & CStr(Me.ticket.JobNum))
                    Me.customer = Me.db.tblCustCollection.GetByPrimaryKey(Me.ticket.Company_ID)
                    Me.driver = Me.db.tblDriverCollection.GetByPrimaryKey(Me.ticket.Driver_ID)
                    ' TypeofLoad is used as the material's primary key.
                    Me.material = Me.db.tblMaterialCollection.GetByPrimaryKey(Me.ticket.TypeofLoad)

                    Me.UpdateControlFromSource()
                    ' A freshly loaded ticket counts as unchanged and not new, so only later edits
                    ' mark it changed.
                    Me._HasChanges = False
                    Me._IsNewObject = False
                    Me.Enabled = True
                Else
                    ' Nothing disables the control and blanks every field, leaving no ticket to
                    ' edit.
                    Me.Enabled = False
                    Me.ClearControl()
                    Me._HasChanges = False
                    Me._IsNewObject = False
                End If
                Me.cbCustomerName.Focus()
            Catch ex As Exception
                Throw New Exception("Exception in TicketControl.SelectObject_Set", ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Resets all five lookup boxes and the ticket fields. Quantities, rates and hours go to zero
    ''' and the date goes to the current time.
    ''' </summary>
    Private Sub ClearControl()
        ' Emptying the text alone keeps the selection under Mono, and MatchFound reads the selection.
        For Each cb As Lorravo.Controls.ComboBox In New Lorravo.Controls.ComboBox() {cbCustomerName, cbFrom, cbTo, cbMaterial, cbDriverName}
            cb.SelectedIndex = -1
        Next
        Me.cbCustomerName.Text = ""
        Me.lblCustomerInfo.Text = ""
        Me.dtpDate.Value = Now()
        Me.tbPONum.Text = ""
        Me.cbFrom.Text = ""
        Me.cbTo.Text = ""
        Me.tbFromTicket.Text = ""
        Me.tbToTicket.Text = ""

        Me.cbMaterial.Text = ""
        Me.tbMaterialQty.Text = CStr(0)
        Me.tbMaterialRate.Text = CStr(0)
        Me.cbMaterialUnit.Text = ""

        Me.cbDriverName.Text = ""
        Me.tbDriverHours.Value = 0
        Me.tbDriverHourlyRate.Value = 0
        Me.tbDriverTruckingPercent.Value = 0

        Me.tbTruckID.Text = ""
        Me.tbTruckQty.Value = 0
        Me.tbTruckRate.Value = 0
    End Sub
    ''' <summary>
    ''' Only the material and driver boxes get their selection cleared here, because customer, From
    ''' and To keep their values for the same job.
    ''' </summary>
    Private Sub ClearPartOfControl()
        Me.dtpDate.Value = Now()
        Me.tbFromTicket.Text = ""
        Me.tbToTicket.Text = ""

        Me.cbMaterial.SelectedIndex = -1
        Me.cbMaterial.Text = ""
        Me.tbMaterialQty.Text = CStr(0)
        Me.tbMaterialRate.Text = CStr(0)
        Me.cbMaterialUnit.Text = ""

        Me.cbDriverName.SelectedIndex = -1
        Me.cbDriverName.Text = ""
        Me.tbDriverHours.Value = 0
        Me.tbDriverHourlyRate.Value = 0
        Me.tbDriverTruckingPercent.Value = 0

        Me.tbTruckID.Text = ""
        Me.tbTruckQty.Value = 0
        Me.tbTruckRate.Value = 0
    End Sub

    Private Sub UpdateControlFromSource()
        ' The controls are written whenever a ticket is set. A customer, bid, material or driver
        ' lookup that came back as Nothing leaves its own field empty.
        If Me.ticket Is Nothing Then
        Else
            ' A customer that was not found clears the selection as well as the text, so
            ' MatchFound reports no match for it.
            If Me.customer Is Nothing Then
                Me.cbCustomerName.SelectedIndex = -1
                Me.cbCustomerName.Text = ""
            Else
                ' Setting the text selects the list item with that company name. The matchID loop
                ' below reads that selected item.
                Me.cbCustomerName.Text = Me.customer.Company
            End If
            Me.dtpDate.Value = Me.ticket.JobDate
            If Me.bid Is Nothing Then
                Me.tbPONum.Text = ""
            Else
                Me.tbPONum.Text = Me.bid.PONum
            End If
            Me.cbFrom.Text = Me.ticket.FromLocation
            Me.cbTo.Text = Me.ticket.ToLocation
            ' The numeric ticket numbers are shown as text, so a stored 0 shows as "0", not as an
            ' empty box.
            Me.tbFromTicket.Text = CStr(Me.ticket.Load_TimeTicketNum)
            Me.tbToTicket.Text = CStr(Me.ticket.ShipperNum)

            If Me.material Is Nothing Then
                Me.cbMaterial.SelectedIndex = -1
                Me.cbMaterial.Text = ""
            Else
                Me.cbMaterial.Text = Me.material.Material
            End If
            Me.tbMaterialQty.Value = Me.ticket.MaterialQty
            Me.tbMaterialRate.Value = Me.ticket.MaterialRate
            Me.cbMaterialUnit.Text = Me.ticket.MaterialRateUnit
            Me.tbMaterialCharge.Value = Me.ticket.MaterialTotal
            Me.cbTaxMaterial.Checked = Me.ticket.IsMaterialTaxed1

            Me.tbTruckID.Text = Me.ticket.TruckNum
            Me.tbTruckQty.Value = Me.ticket.TruckQty
            Me.tbTruckRate.Value = Me.ticket.TruckRate
            Me.cbTruckUnit.Text = Me.ticket.TruckRateUnit
            Me.tbTruckingCharge.Value = Me.ticket.TruckingTotal
            Me.cbTaxTrucking.Checked = Me.ticket.IsTruckingTaxed1

            If Me.driver Is Nothing Then
                Me.cbDriverName.SelectedIndex = -1
                Me.cbDriverName.Text = ""
            Else
                Me.cbDriverName.Text = Me.driver.LastName & ", " & Me.driver.FirstName
            End If
            Me.tbDriverHours.Value = Me.ticket.PayrollHours
            Me.tbDriverHourlyRate.Value = Me.ticket.DriverHourlyRate
            ' The ticket stores the percent as a fraction (UpdateSourceFromControl divides by 100),
            ' so it is shown as a whole percent again.
            Me.tbDriverTruckingPercent.Value = Me.ticket.DriverTruckingPercent * 100
            Me.tbGrossDriverEarnings.Value = Me.ticket.DriverGross

            ' A location counts as a pit only when its text matched a pit in the list. A typed-in
            ' location that matches nothing leaves the box unchecked.
            Me.cbFromIsPit.Checked = Me.cbFrom.MatchFound
            Me.cbToIsPit.Checked = Me.cbTo.MatchFound
            ' Setting the text selects the item without a Leave, so each box's match ID (which the save
            ' reads) is taken from its selected item here; a box with no match keeps no earlier ID.
            For Each cb As Lorravo.Controls.ComboBox In New Lorravo.Controls.ComboBox() {cbCustomerName, cbFrom, cbTo, cbMaterial, cbDriverName}
                ' For example, a customer text that matched the item with ID 7 sets matchID to 7,
                ' and a box with no match gets 0.
                If cb.MatchFound Then cb.matchID = CType(cb.SelectedItem, Lorravo.Controls.ComplexItem).ID Else cb.matchID = 0
            Next

            ' The pay-method checkboxes are derived from the stored values rather than saved: any
            ' rate above zero checks hourly pay, and both boxes can be checked at once.
            If Me.ticket.DriverHourlyRate > 0 Then
                Me.cbDriverPayHourly.Checked = True
            Else
                Me.cbDriverPayHourly.Checked = False
            End If
            ' A stored fraction of 0.25 checks this box, and the percent field above shows 25.
            If Me.ticket.DriverTruckingPercent > 0 Then
                Me.cbDriverPayPercentOfTrucking.Checked = True
            Else
                Me.cbDriverPayPercentOfTrucking.Checked = False
            End If
        End If
    End Sub


#End Region


End Class
