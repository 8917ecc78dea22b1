' Records a customer's check payment. On Apply it inserts a receipt, can spread the amount over
' the company's invoices, and books any remainder as overpayment, all in one database transaction.
' After commit it raises AddPaymentByCheck, then closes.
Option Explicit On 
Option Strict On

Public Class frmNewPaymentByCheck

    Dim db As ITSDB.ITSDB
    Dim currentCustomer As Customer
    Public Event AddPaymentByCheck()

    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef customer As ITSDB.tblCustRow)
        MyBase.New()

        InitializeComponent()
        Me.db = db
        Me.currentCustomer = New Customer(db, customer)

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        Try

            db.BeginTransaction()

            Dim receipt As New ITSDB.tblReceiptRow
            receipt.ARAmount = 0
            receipt.ARDiscountAmount = 0
            receipt.CheckNum = CInt(tbCheckNum.Value)
            receipt.Company_ID = currentCustomer.Company_ID
            receipt.DepositDate = dtpDate.Value
            receipt.GLAccount1 = CStr(0)
            receipt.GLAccount2 = CStr(0)
            receipt.GLAmount1 = 0
            receipt.GLAmount2 = 0
            receipt.PaymentAmount = CDec(tbAmount.Value)
            receipt.ServiceChargeAmount = 0
            receipt.UnallocatedAR = 0
            receipt.UnallocatedARDiscount = 0
            ' The whole amount starts unallocated, so a 500 check stays 500 unallocated until
            ' invoices take part of it.
            receipt.UnallocatedPayment = CDec(tbAmount.Value)
            db.tblReceiptCollection.Insert(receipt)

            If cbAutoApply.Checked Then
                ' Fetches every invoice of the customer's company, in the order the collection
                ' returns them.
                Dim invs As ITSDB.tblInvoiceRow() = db.tblInvoiceCollection.GetAsArray("Company_ID=" & currentCustomer.Company_ID, Nothing)
                For Each inv As ITSDB.tblInvoiceRow In invs
                    ' UnallocatedPayment is read again on each pass, so once it is zero the
                    ' remaining invoices are skipped.
                    If receipt.UnallocatedPayment > 0 And inv.InvoiceBalance > 0 Then
                        Dim newinv As New cInvoice(db, inv)
                        newinv.AddMaximumPayment(receipt, Common.GLAccounts.Cash)
                    End If
                Next
                If receipt.UnallocatedPayment > 0 Then
                    currentCustomer.AddOverpayment(receipt.UnallocatedPayment, receipt.CheckNum)
                End If
            Else
                ' With auto-apply off, the full amount is booked as overpayment.
                currentCustomer.AddOverpayment(receipt.PaymentAmount, receipt.CheckNum)
            End If

            db.CommitTransaction()

            RaiseEvent AddPaymentByCheck()

        Catch ex As Exception

            db.RollbackTransaction()
            ' Rethrowing after rollback skips Me.Close, so the form stays open.
            Throw ex

        End Try

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
