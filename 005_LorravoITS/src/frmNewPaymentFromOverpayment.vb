''' <summary>
''' Lets the user apply a customer's leftover receipt funds to an invoice. On load, the list is
''' filled with the receipts for the customer's company whose UnallocatedPayment is above zero, and
''' each item carries its receipt row in Tag. Apply stays disabled until a row is selected. Clicking
''' it applies the receipt inside one transaction and raises ApplyPaymentToInvoice before
''' committing, so any work the handlers do joins that transaction.
''' </summary>
Public Class frmNewPaymentFromOverpayment
    Inherits System.Windows.Forms.Form

    Dim db As ITSDB.ITSDB

    Dim customer As ITSDB.tblCustRow

    Dim invoice As cInvoice

    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef Customer As ITSDB.tblCustRow, ByRef invoice As cInvoice)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.db = db
        Me.customer = Customer
        Me.invoice = invoice
    End Sub

    Public Event ApplyPaymentToInvoice()

    Private Sub frmNewPaymentFromOverpayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get the overpayments for the customer.  Overpayments are recorded as RECEIPTS.
        Dim tblReceipts() As ITSDB.tblReceiptRow = db.tblReceiptCollection.GetAsArray("Company_ID=" & customer.Company_ID & " AND UnallocatedPayment > 0", Nothing)
        'Loop through all of the CUSTOMER RECEIPTS that have some funds left over.  Put these into the listview.
        Dim i As ITSDB.tblReceiptRow
        Dim lvi As ListViewItem
        For Each i In tblReceipts
            lvi = New ListViewItem(i.DepositDate.ToShortDateString)
            lvi.SubItems.Add(GetCurFromNum(i.PaymentAmount))
            lvi.SubItems.Add(GetCurFromNum(i.UnallocatedPayment))
            ' A CheckNum of 0 is shown as cash; any other number is shown as a check, so 1042
            ' displays "Check #1042".
            If i.CheckNum = 0 Then
                lvi.SubItems.Add("Cash")
            Else
                lvi.SubItems.Add("Check #" & i.CheckNum)
            End If
            lvi.Tag = i
            lvOverpayments.Items.Add(lvi)
        Next
    End Sub


    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Apply is enabled only while a selection exists, so index 0 is the chosen receipt.
        Dim lvi As ListViewItem = lvOverpayments.SelectedItems(0)
        Dim payment As ITSDB.tblReceiptRow = lvi.Tag
        Try
            db.BeginTransaction()
            Dim invoiceThing As New cInvoice(db, invoice)
            invoiceThing.AddMaximumPayment(payment, GLAccounts.CustomerOverpayments)
            ' The receipt row is written back after AddMaximumPayment is passed it, so its changes
            ' are saved in the same transaction.
            db.tblReceiptCollection.Update(payment)

            RaiseEvent ApplyPaymentToInvoice()

            db.CommitTransaction()
        Catch ex As Exception
            ' A failure anywhere, including in an event handler, undoes the whole transaction and
            ' is rethrown, which skips Close.
            db.RollbackTransaction()
            Throw ex
        End Try
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub lvOverpayments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOverpayments.SelectedIndexChanged
        If lvOverpayments.SelectedItems.Count = 0 Then
            btnApply.Enabled = False
        Else
            btnApply.Enabled = True
        End If
    End Sub


End Class
