' Records a cash payment from one customer as a receipt, then either applies it to the customer's
' invoices that still have a balance or keeps it as overpayment, all in one database transaction.
' The Apply handler commits and raises AddPaymentByCash only after every step succeeds; any error
' rolls everything back and is rethrown.
Imports Lorravo.ITS.ITSDB

Public Class frmNewPaymentByCash
    Inherits System.Windows.Forms.Form

    Public Event AddPaymentByCash()
    Private db As ITSDB.ITSDB
    Private customer As Customer

#Region " Windows Form Designer generated code "

    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef customer As tblCustRow)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.db = db
        ' The row is wrapped in Customer so the handler can read Company_ID and record
        ' overpayments.
        Me.customer = New Customer(db, customer)

    End Sub

#End Region

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            db.BeginTransaction()

            Dim newPayment As New tblReceiptRow
            newPayment.ARAmount = 0
            newPayment.ARDiscountAmount = 0
            newPayment.CheckNum = 0
            newPayment.Company_ID = customer.Company_ID()
            newPayment.DepositDate = dtpDate.Value
            newPayment.GLAccount1 = 0
            newPayment.GLAccount2 = 0
            newPayment.GLAmount1 = 0
            newPayment.GLAmount2 = 0
            newPayment.PaymentAmount = CDec(tbAmount.Value)
            newPayment.ServiceChargeAmount = 0
            newPayment.UnallocatedAR = 0
            newPayment.UnallocatedARDiscount = 0
            ' Starts at the full amount; the loop and the remainder check below read it again
            ' after each invoice is paid.
            newPayment.UnallocatedPayment = CDec(tbAmount.Value)
            db.tblReceiptCollection.Insert(newPayment)

            If cbAutoApply.Checked Then
                ' Invoices are taken in the order GetAsArray returns them, and paying stops once
                ' nothing is left unallocated.
                For Each invoice As tblInvoiceRow In db.tblInvoiceCollection.GetAsArray("Company_ID=" & customer.Company_ID, Nothing)
                    If newPayment.UnallocatedPayment > 0 And invoice.InvoiceBalance > 0 Then
                        Dim selectedInvoice As New cInvoice(db, invoice)
                        selectedInvoice.AddMaximumPayment(newPayment, Common.GLAccounts.Cash)
                    End If
                Next
                ' For example, 100 paid against one invoice with a balance of 70 leaves 30 as
                ' overpayment, if applying lowered UnallocatedPayment to 30.
                If newPayment.UnallocatedPayment > 0 Then
                    'keep the remainder as overpayment
                    customer.AddOverpayment(newPayment.UnallocatedPayment, 0)
                End If
            Else
                'keep as overpayment
                customer.AddOverpayment(newPayment.PaymentAmount, 0)
            End If

            db.CommitTransaction()
            ' Raised only after the commit, so listeners never see rolled-back data.
            RaiseEvent AddPaymentByCash()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw ex
        End Try


        ' Reached only on success, because the catch block rethrows.
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
