' A user control for editing one customer row. Assigning SelectedObject either clears and disables
' the fields, or copies the row's values into them and shows the customer's available credit.
' IsValid compares each field with the row, sets the shared _HasChanges flag on any difference,
' and then writes every field back into the row. Reading HasChanges runs IsValid, so a read also
' pushes edits into the row. The database in db is passed, together with the row, to Customer and
' to the manual invoice form.
Imports Lorravo.ITS.ITSDB

Public Class CustomerControl
    Inherits System.Windows.Forms.UserControl


    Public db As ITSDB.ITSDB
    ''' <summary>
    ''' The row being edited. Nothing means no customer is selected and the control is disabled.
    ''' </summary>
    Private item As tblCustRow

    Private Sub CustomerControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tbCompaniesName.Focus()
    End Sub

    Public Property CurrentDatabase() As ITSDB.ITSDB
        Get
            Return db
        End Get
        Set(ByVal Value As ITSDB.ITSDB)
            db = Value
        End Set
    End Property

    Public Property SelectedObject() As tblCustRow
        Get
            Return item
        End Get
        Set(ByVal Value As tblCustRow)
            ' Both branches reset the flag, so a newly assigned row starts with no pending
            ' changes.
            item = Value
            If item Is Nothing Then
                Me.Enabled = False
                ClearControl()
                ' You must acknowledge any changes applied to this is going to refresh when the customer changes
                _HasChanges = False
            Else
                ' Fields are filled before the control is enabled, so the user never sees the
                ' previous customer's values on an enabled control.
                UpdateControlFromSource()
                Me.Enabled = True
                _HasChanges = False
            End If
        End Set
    End Property

    Private Sub ClearControl()
        tbAddress1.Text = ""
        tbAddress2.Text = ""
        tbARContact.Text = ""
        tbCity.Text = ""
        tbCompaniesName.Text = ""
        tbFax.Text = ""
        tbNonTaxable.Text = ""
        tbPhone.Text = ""
        tbReason.Text = ""
        tbState.Text = ""
        tbTaxNumber.Text = ""
        tbZip.Text = ""
        cbExempt.Checked = False

    End Sub

    Private Sub UpdateControlFromSource()
        Try
            tbAddress1.Text = item.Address1
            tbAddress2.Text = item.Address2
            tbARContact.Text = item.ARContact
            tbCity.Text = item.City
            tbCompaniesName.Text = item.Company
            tbFax.Text = item.Fax
            tbNonTaxable.Text = item.NonTaxableCode
            tbPhone.Text = item.Phone
            tbReason.Text = item.ReasonForCode
            tbState.Text = item.State
            tbTaxNumber.Text = item.TaxNumber
            tbZip.Text = item.Zip
            cbExempt.Checked = item.SurchargeExempt

            ' The row and db are wrapped in a Customer only to read its available credit and
            ' Company_ID; GetCurFromNum formats the credit for the label.
            Dim c As Customer = New Customer(db, item)

            lblCreditBalance.Text = GetCurFromNum(c.AvailableCredit)

            ' With a Company_ID of 0, both the credit and the manual invoice buttons are disabled.
            If c.Company_ID = 0 Then
                btnAddCredit.Enabled = False
                btnManualInvoice.Enabled = False
            Else
                btnAddCredit.Enabled = True
                btnManualInvoice.Enabled = True
            End If

        Catch ex As Exception
            ' Any error is rethrown with the method name, keeping the original as the inner
            ' exception.
            Throw New Exception("Exception in CustomerControl.UpdateControlFromSource", ex)
        End Try
    End Sub
    ''' <summary>
    ''' This is the reverse of UpdateControlFromSource. It writes all thirteen fields, even if only
    ''' one changed, and is called only from IsValid.
    ''' </summary>
    Private Sub UpdateSourceFromControl()
        Try
            item.Address1 = tbAddress1.Text
            item.Address2 = tbAddress2.Text
            item.ARContact = tbARContact.Text
            item.City = tbCity.Text
            item.Company = tbCompaniesName.Text
            item.Fax = tbFax.Text
            item.NonTaxableCode = tbNonTaxable.Text
            item.Phone = tbPhone.Text
            item.ReasonForCode = tbReason.Text
            item.State = tbState.Text
            item.TaxNumber = tbTaxNumber.Text
            item.Zip = tbZip.Text
            item.SurchargeExempt = cbExempt.Checked

        Catch ex As Exception
            Throw New Exception("Exception in CustomerControl.UpdateSourceFromControl", ex)
        End Try

    End Sub


    Public Function IsValid() As Boolean

        ' The result starts as True and no later step changes it; the real work is the change
        ' check below.
        IsValid = True

        If item Is Nothing Then
            Return IsValid
        End If

        ' A mismatch only ever sets the flag and never clears it, so it stays True until
        ' SelectedObject or the HasChanges setter resets it. For example, changing City from Reno
        ' to Elko sets the flag and then copies every field into the row.
        If Not tbAddress1.Text = item.Address1 Then _HasChanges = True
        If Not tbAddress2.Text = item.Address2 Then _HasChanges = True
        If Not tbARContact.Text = item.ARContact Then _HasChanges = True
        If Not tbCity.Text = item.City Then _HasChanges = True
        If Not tbCompaniesName.Text = item.Company Then _HasChanges = True
        If Not tbFax.Text = item.Fax Then _HasChanges = True
        If Not tbNonTaxable.Text = item.NonTaxableCode Then _HasChanges = True
        If Not tbPhone.Text = item.Phone Then _HasChanges = True
        If Not tbReason.Text = item.ReasonForCode Then _HasChanges = True
        If Not tbState.Text = item.State Then _HasChanges = True
        If Not tbTaxNumber.Text = item.TaxNumber Then _HasChanges = True
        If Not tbZip.Text = item.Zip Then _HasChanges = True
        If Not cbExempt.Checked = item.SurchargeExempt Then _HasChanges = True

        If _HasChanges Then
            UpdateSourceFromControl()
        End If

    End Function

    Private _HasChanges As Boolean = False

    ''' <summary>
    ''' The getter calls IsValid, so each read compares the fields and, if anything differs, updates
    ''' the row.
    ''' </summary>
    Public Property HasChanges As Object
        Get
            If IsValid() Then
                Return _HasChanges
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Object)
            ' Setting False clears the flag; the next read recomputes it from the fields.
            _HasChanges = Value
        End Set
    End Property

    Private Sub btnAddCredit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCredit.Click
        Dim c As New Customer(db, item)
        ' GetNumFromCur turns the typed text into a Decimal; a negative amount removes credit.
        Dim amt As Decimal = GetNumFromCur(InputBox("How much credit would you like to add to this customer?  You may enter a negative number.", "Add or remove credit"))

        ' With 50 available, entering -80 gives -30, so nothing is applied and the label stays at
        ' 50. Entering -20 applies the change and shows 30.
        Dim avail As Decimal = c.AvailableCredit + amt
        If avail < 0 Then
            MsgBox("The credit was not applied because this would result in a negative credit balance.", MsgBoxStyle.Exclamation)
            avail = c.AvailableCredit
        Else
            c.AddCredit(amt)
        End If

        lblCreditBalance.Text = GetCurFromNum(avail)
    End Sub

    Private Sub btnManualInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualInvoice.Click
        ' The invoice form is shown modally for the current row and is disposed by Using when it
        ' closes.
        Using invoiceForm As New frmNewManualInvoice(db, item)
            invoiceForm.ShowDialog()
        End Using

    End Sub


End Class
