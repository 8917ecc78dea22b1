' Applies some of a customer's available credit to one invoice's balance. The constructor keeps
' the database handle, customer and invoice. Load shows these and prefills the amount with the
' smaller of credit and balance. Apply checks the amount against both, applies it through a new
' cInvoice, raises AppliedCreditToInvoice and closes.
Partial Public Class frmNewPaymentByCredit

	Event AppliedCreditToInvoice()

       Private db As ITSDB.ITSDB
       Private customer As Customer
       Private invoice As cInvoice

       Public Sub New(ByRef db As ITSDB.ITSDB, ByRef customer As Customer, ByRef invoice As cInvoice)
           Me.InitializeComponent()
           Me.db = db
           Me.customer = customer
           Me.invoice = invoice
       End Sub

       Private Sub frmNewPaymentByCredit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
           Me.lblCustomerName.Text = Me.customer.Company
           Me.lblAvailableCredit.Text = GetCurFromNum(Me.customer.AvailableCredit)
           Me.lblInvoiceBalance.Text = GetCurFromNum(Me.invoice.InvoiceBalance)
           ' Both bounds are read back from the formatted labels, the same values Apply checks
           ' against; for example, credit 50 and balance 120 prefill 50.
           Me.tbAmount.Value = Math.Min(GetNumFromCur(Me.lblAvailableCredit.Text), GetNumFromCur(Me.lblInvoiceBalance.Text))
       End Sub

       Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
           Try
               If Me.tbAmount.Value > GetNumFromCur(Me.lblAvailableCredit.Text) Then
                   MsgBox("You cannot enter a payment amount greater than the available credit for this customer.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OKOnly)
                   Return
               End If
               If Me.tbAmount.Value > GetNumFromCur(Me.lblInvoiceBalance.Text) Then
                   MsgBox("You cannot enter a payment amount greater than the balance of the invoice.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OKOnly)
                   Return
               End If
               'Apply payment to invoice
               Dim amt As Decimal = CDec(Me.tbAmount.Value)
               ' A zero amount or a settled invoice skips applying credit but still raises the
               ' event and closes the dialog.
               If amt > 0 And Me.invoice.InvoiceBalance > 0 Then
                   amt -= New cInvoice(Me.db, Me.invoice).ApplyMaximumCredit(amt)
               End If
               'Raise applied event
               RaiseEvent AppliedCreditToInvoice()
           Catch ex As Exception
               Throw ex
           End Try
           ' Reached only when validation passed, since each failure message returns first and
           ' leaves the dialog open for a new amount.
           Me.Close()
       End Sub

       Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
           Me.Close()
       End Sub

   End Class
