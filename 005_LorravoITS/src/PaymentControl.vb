Partial Class PaymentControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "User variable definitions"
    Dim db As ITSDB.ITSDB
    Dim selectedCustomer As Customer
    Dim InvoiceBalance As Decimal
    Dim UnallocatedPayment As Decimal
    Dim UnallocatedCredits As Decimal
    Dim CustomerBalance As Decimal
#End Region

#Region "User control start"
    Private Sub PaymentControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As System.Exception
            Throw New Exception("Exception in PaymentControl.PaymentControl_Load", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Must run before a customer can be matched, because every later lookup uses the stored db.
    ''' </summary>
    Public Sub Initialize(ByRef db As ITSDB.ITSDB)
        Try
            Me.db = db
            ' Fill the cbCustomerControl
            Dim fill As Lorravo.Controls.ComplexItem
            cbCustomerName.Items.Clear()
            For Each row As ITSDB.tblCustRow In db.tblCustCollection.GetAll
                fill = New Lorravo.Controls.ComplexItem(row.Company, row.Company_ID, row)
                cbCustomerName.Items.Add(fill)
            Next
            ' Sorted is applied after the list is filled so customers appear by company name.
            cbCustomerName.Sorted = True
        Catch ex As System.Exception
            Throw New Exception("Exception in PaymentControl.RefreshLookupControls", ex)
        End Try
    End Sub
    Public Sub ClearControl()
        cbCustomerName.Text = ""
    End Sub
#End Region

#Region "Data refresh and control"
    Private Sub RefreshControl()
        StartBusy()
        '' Refresh the listview of invoices, based on the customer
        Try
            Dim totalInvoiceBalance As Decimal = 0

            ' If there is no customer then there is nothing to fill.
            ' Check if there is a customer selected
            If selectedCustomer Is Nothing Then
                lvCustomerInvoices.Items.Clear()
            Else
                ' Refresh the invoices and also the payments on those invoices
                lvCustomerInvoices.Items.Clear()
                ' Load the invoices!
                Dim i As ITSDB.tblInvoiceRow()
                ' Unchecked hides invoices with no remaining balance, which also excludes them
                ' from the invoice balance total.
                If cbShowPaidInvoices.Checked = True Then
                    i = db.tblInvoiceCollection.GetAsArray("Company_ID=" & CType(selectedCustomer.Company_ID, String), Nothing)
                Else
                    i = db.tblInvoiceCollection.GetAsArray("Company_ID=" & CType(selectedCustomer.Company_ID, String) & " AND InvoiceBalance > 0", Nothing)
                End If
                For Each invoice As ITSDB.tblInvoiceRow In i
                    Dim InvoiceItem As New TreeListViewItem(invoice.InvoiceName, 0)
                    ' Add sub items to the new listviewitem
                    InvoiceItem.SubItems.Add(invoice.InvoiceDate.ToShortDateString)
                    InvoiceItem.SubItems.Add(Lorravo.Controls.Common.GetCurFromNum(invoice.TotalAmount))
                    InvoiceItem.SubItems.Add(Lorravo.Controls.Common.GetCurFromNum(invoice.InvoiceBalance))
                    ' The context menu and the edit handlers branch on the type of each item's
                    ' Tag. Every item must carry either a tblInvoiceRow or a tblInvPaymentRow, or
                    ' Popup throws.
                    InvoiceItem.Tag = invoice
                    ' Add the InvoiceItem to the receipt invoice list!
                    lvCustomerInvoices.Items.Add(InvoiceItem)
                    InvoiceItem.Expand()    ' Expand the node so that we can see the payments.
                    ' The running total starts from each invoice's full amount, and every payment
                    ' and credit below is subtracted. An invoice of 200.00 with a 150.00 payment
                    ' and a 20.00 credit adds 30.00. With paid invoices hidden, only invoices
                    ' whose InvoiceBalance is above zero are counted.
                    totalInvoiceBalance += invoice.TotalAmount

                    ' Now load the payments on this invoice.  Everything that is on the invoice is a payment.
                    Dim myInv As New cInvoice(db, invoice)
                    Dim pays As ITSDB.tblInvPaymentRow() = myInv.GetPaymentsOnInvoice
                    For Each inv As ITSDB.tblInvPaymentRow In pays
                        Dim PaymentItem As New TreeListViewItem("Check # " & inv.CheckNum, 1)
                        ' A check number of zero marks a cash payment.
                        If inv.CheckNum = 0 Then PaymentItem.Text = "Cash"
                        ' Add sub items to the new listviewitem
                        PaymentItem.SubItems.Add(inv.PaymentDate.ToShortDateString)
                        ' Payments and credits are shown as negative amounts because they reduce
                        ' the invoice above them.
                        PaymentItem.SubItems.Add(Lorravo.Controls.Common.GetCurFromNum(-inv.PaymentAmount))
                        PaymentItem.Tag = inv
                        ' Keep a running total of the invoice balance so that in the end we know what the customer owes us on the customer find!
                        totalInvoiceBalance -= inv.PaymentAmount
                        InvoiceItem.Items.Add(PaymentItem)
                    Next
                    Dim credits As ITSDB.tblInvPaymentRow() = myInv.GetCreditsOnInvoice
                    For Each crd As ITSDB.tblInvPaymentRow In credits
                        Dim PaymentItem As New TreeListViewItem("Credit", 2)
                        ' Add sub items to the new listviewitem
                        PaymentItem.SubItems.Add(crd.PaymentDate.ToShortDateString)
                        PaymentItem.SubItems.Add(Lorravo.Controls.Common.GetCurFromNum(-crd.PaymentAmount))
                        PaymentItem.Tag = crd
                        ' Keep a running total of the invoice balance so that in the end we know what the customer owes us on the customer find!
                        totalInvoiceBalance -= crd.PaymentAmount
                        ' Add the payment to the receiptinvoiceitem
                        InvoiceItem.Items.Add(PaymentItem)
                    Next
                Next
            End If

            ' Set the customer's invoice balance so that we can use it to determine their customer balance
            InvoiceBalance = totalInvoiceBalance

            ' Refresh the information about the receipt
            RefreshBalances()
        Catch ex As System.Exception
            StopBusy()
            Throw New Exception("Exception in PaymentControl.RefreshInvoices", ex)
        End Try
        StopBusy()
    End Sub
    Private Sub RefreshBalances()
        StartBusy()
        ' Set the payment side balance items.
        If cbCustomerName.MatchFound = True Then
            UnallocatedCredits = selectedCustomer.AvailableCredit
            UnallocatedPayment = selectedCustomer.AvailableOverpayment
            tbInvoiceBalance.Value = InvoiceBalance
            tbCustomerAvailableOverpayments.Value = UnallocatedPayment
            tbCustomerAvailableCredit.Value = UnallocatedCredits
            ' Customer balance is what the listed invoices still owe, less unapplied overpayments
            ' and open credit. For example, 500.00 owed with 120.00 unapplied and 30.00 credit
            ' gives 350.00.
            CustomerBalance = InvoiceBalance - UnallocatedPayment - UnallocatedCredits
            tbCustomerBalance.Value = CustomerBalance
        Else
            ' Without a match the totals show N/A and the unapplied amounts are reset to zero.
            UnallocatedCredits = 0
            UnallocatedPayment = 0
            tbInvoiceBalance.Text = "N/A"
            tbCustomerAvailableOverpayments.Text = "N/A"
            tbCustomerAvailableCredit.Text = "N/A"
            tbCustomerBalance.Text = "N/A"
        End If
        StopBusy()
    End Sub

    Private Sub cbCustomerName_MatchWasFound(ByVal ID As Integer, ByRef item As Object) Handles cbCustomerName.MatchWasFound
        ' item must be a tblCustRow; Initialize stores each customer row in its ComplexItem.
        selectedCustomer = New Customer(db, CType(item, ITSDB.tblCustRow))
        ' Both panels start disabled in the designer and are enabled only once a customer is
        ' matched.
        gbNewPayment.Enabled = True
        pnlInvoices.Enabled = True
        RefreshControl()
        cbPaymentType.Focus()
    End Sub
    Private Sub cbCustomerName_MatchWasLost() Handles cbCustomerName.MatchWasLost
        ' With no customer, RefreshControl empties the list and zeroes the invoice balance.
        selectedCustomer = Nothing
        gbNewPayment.Enabled = False
        pnlInvoices.Enabled = False
        RefreshControl()
    End Sub
#End Region

    Private Sub btnViewPaymentDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewPaymentDetails.Click
        ' Comparison ignores case. Only cash and check open a dialog; the other listed types fall
        ' to the message.
        Select Case cbPaymentType.Text.ToLower
            Case "cash"
                Dim pay As New frmNewPaymentByCash(db, selectedCustomer)
                ' The dialog is modal; its event triggers a reload of invoices and balances after
                ' a payment is saved.
                AddHandler pay.AddPaymentByCash, AddressOf frmNewPayment_PaymentByCash
                pay.ShowDialog(Me)
                pay.Dispose()
            Case "check"
                Dim pay As New frmNewPaymentByCheck(db, selectedCustomer)
                AddHandler pay.AddPaymentByCheck, AddressOf frmNewPayment_PaymentByCheck
                pay.ShowDialog(Me)
                pay.Dispose()
            Case Else
                MsgBox("This payment type is not currently supported.  Please contact Lorravo if you need to use this payment type.")
        End Select
    End Sub

    Private Sub btnApplyPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub cbCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCustomerName.SelectedIndexChanged
    End Sub

    Private Sub lvReceiptInvoices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cbReceiptsViewOutstanding_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tbReceiptPayment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lvReceiptInvoices_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)
    End Sub

    Private Sub lvCustomerInvoices_BeforeLabelEdit1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeListViewBeforeLabelEditEventArgs) Handles lvCustomerInvoices.BeforeLabelEdit
        ' Assumes an item is selected. Edits are cancelled here for every row type.
        Dim row As Object = lvCustomerInvoices.SelectedItems(0).Tag

        ' Check if the type is something we can edit
        If row.GetType Is GetType(ITSDB.tblInvoiceRow) Then
            ' We cannot edit these yet until we find out how.
            e.Cancel = True
        End If
        ' We cannot edit the Date or Description AT ALL
        e.Cancel = True
        ' Column index 2 is what we are interested in... the "amount" column
        e.ColumnIndex = 2
    End Sub

    Private Sub lvCustomerInvoices_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeListViewLabelEditEventArgs) Handles lvCustomerInvoices.AfterLabelEdit
        ' Check validity of the data first of all.
        Dim p As Decimal = Lorravo.Controls.Common.GetNumFromCur(e.Label)
    End Sub

    Private Sub lvCustomerInvoices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCustomerInvoices.SelectedIndexChanged
        ' When selecting an item, make sure that we can edit the item that was clicked on.
        If lvCustomerInvoices.SelectedItems.Count = 0 Then Exit Sub
        Dim row As Object = lvCustomerInvoices.SelectedItems(0).Tag

        ' Check if the type is something we can edit
        If Not row.GetType Is GetType(ITSDB.tblInvoiceRow) Then
            ' We can edit it since it is a payment and not an invoice!
            lvCustomerInvoices.SelectedItems(0).BeginEdit()
        End If
    End Sub

    Private Sub cbShowPaidInvoices_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowPaidInvoices.CheckedChanged
        RefreshControl()
    End Sub

#Region "Context menu code for invoice functionality"
    Private Sub menuInvoice_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuInvoice.Popup
        '' Popup the context menu and then change the functionality based on where we clicked.
        '' If we select ANYTHING and then right click we always take the item selected.

        '' The index we are in is the index of the widget that was selected (i.e. the line that was clicked on).
        '' Setup the context menu based on the clicked item.

        '' First block out all visibility, and then set, enable or disable the widgets that we need.
        If lvCustomerInvoices.SelectedItems.Count = 0 Then
            ' With no item selected the menu is left empty, so nothing is shown.
            menuInvoice.MenuItems.Clear()
            Exit Sub
        End If
        ' The menu is rebuilt on every popup, so items from the previous selection must be cleared
        ' first.
        menuInvoice.MenuItems.Clear()

        Dim row As Object = lvCustomerInvoices.SelectedItems(0).Tag
        ' Populate the context menu with the items that we are interested in, based on the selection.
        If row.GetType Is GetType(ITSDB.tblInvoiceRow) Then
            menuInvoice.MenuItems.Add("Apply a payment", AddressOf menuInvoice_Invoice_ApplyPaymentToInvoice_OnClick)
            menuInvoice.MenuItems.Add("Apply open credit", AddressOf menuInvoice_Invoice_ApplyCreditToInvoice_OnClick)
            menuInvoice.MenuItems.Add("-")
            menuInvoice.MenuItems.Add("Void this invoice", AddressOf menuInvoice_Invoice_VoidInvoice_OnClick)
        ElseIf row.GetType Is GetType(ITSDB.tblInvPaymentRow) Then
            Dim payment As ITSDB.tblInvPaymentRow = CType(row, ITSDB.tblInvPaymentRow)
            ' Credits only offer removal from the invoice. Ordinary payments can also delete the
            ' whole receipt, including its share on other invoices.
            If payment.IsCredit Then
                menuInvoice.MenuItems.Add("Remove credit from invoice", AddressOf menuInvoice_Payment_RemoveCreditPayment_OnClick)
            Else
                menuInvoice.MenuItems.Add("Remove payment from invoice", AddressOf menuInvoice_Payment_RemoveInvoicePayment_OnClick)
                menuInvoice.MenuItems.Add("Delete this entire payment", AddressOf menuInvoice_Payment_RemoveEntirePayment_OnClick)
            End If
        Else
            Throw New Exception("Invalid tag object in invoice listview")
        End If
    End Sub

    ' Invoice context menu event handlers
    Protected Sub menuInvoice_Invoice_ApplyPaymentToInvoice_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Popup only offers this entry when the selected item's Tag is a tblInvoiceRow, so the
        ' cast holds.
        Dim inv As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvoiceRow)
        Dim myInvoice As New cInvoice(db, inv)
        Dim pay As New frmNewPaymentFromOverpayment(db, selectedCustomer, myInvoice)
        AddHandler pay.ApplyPaymentToInvoice, AddressOf frmNewPayment_AppliedPaymentToInvoice
        pay.ShowDialog(Me)
        pay.Dispose()
        ' The list reloads after the dialog closes, whether or not anything was applied.
        RefreshControl()
    End Sub
    Protected Sub menuInvoice_Invoice_ApplyCreditToInvoice_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim inv As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvoiceRow)
        Dim myInvoice As New cInvoice(db, inv)
        Dim pay As New frmNewPaymentByCredit(db, selectedCustomer, myInvoice)
        AddHandler pay.AppliedCreditToInvoice, AddressOf frmNewPayment_AppliedCreditToInvoice
        pay.ShowDialog(Me)
        pay.Dispose()
        RefreshControl()
    End Sub
    Protected Sub menuInvoice_Invoice_VoidInvoice_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        '' Delete the invoice but preserve the actual tickets.
        Dim inv As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvoiceRow)
        Dim myInvoice As New cInvoice(db, inv)
        Dim usr As MsgBoxResult = MsgBox("Are you sure you wish to completely delete this invoice?  All payments " & _
                                         "made on this invoice will be available to apply to a different invoice, " & _
                                         "and all credits applied will be added back to the customer's credit account.  " & _
                                         "All tickets included in this invoice will be available to invoice again later.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        ' Only Yes voids the invoice. The list reloads either way.
        If usr = MsgBoxResult.Yes Then
            myInvoice.VoidInvoice()
        End If
        RefreshControl()
    End Sub

    ' Invoice payment-related context menu event handlers.
    Protected Sub menuInvoice_Payment_RemoveInvoicePayment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim usr As MsgBoxResult = MsgBox("Are you sure you want to unapply this payment to this invoice?  The balance of the payment will still be available to apply to a different invoice.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If usr = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Payment and credit items are only ever added under an invoice item, so Parent.Tag is
        ' always that invoice's row.
        Dim invoice As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Parent.Tag, ITSDB.tblInvoiceRow)
        Dim myInvoice As New cInvoice(db, invoice)
        Dim payment As ITSDB.tblInvPaymentRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvPaymentRow)
        myInvoice.RemoveInvoicePayment(payment)
        RefreshControl()
    End Sub
    Protected Sub menuInvoice_Payment_RemoveCreditPayment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim usr As MsgBoxResult = MsgBox("Are you sure you want to unapply this credit to this invoice?  The credit amount will be applied back to the customer's credit account.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If usr = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim invoice As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Parent.Tag, ITSDB.tblInvoiceRow)
        Dim myInvoice As New cInvoice(db, invoice)
        Dim payment As ITSDB.tblInvPaymentRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvPaymentRow)
        myInvoice.RemoveCreditPayment(payment)
        RefreshControl()
    End Sub
    Protected Sub menuInvoice_Payment_RemoveEntirePayment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim usr As MsgBoxResult = MsgBox("Are you sure you want to delete this entire payment?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            ' Answering No exits before the transaction is opened, so there is nothing to roll
            ' back.
            If usr = MsgBoxResult.No Then
                Exit Sub
            End If
            StartBusy()
            ' All invoice payment removals and the receipt delete share one transaction, so a
            ' failure part way rolls back everything.
            db.BeginTransaction()

            Dim invoice As ITSDB.tblInvoiceRow = CType(lvCustomerInvoices.SelectedItems(0).Parent.Tag, ITSDB.tblInvoiceRow)
            Dim payment As ITSDB.tblInvPaymentRow = CType(lvCustomerInvoices.SelectedItems(0).Tag, ITSDB.tblInvPaymentRow)
            ' Ok so get the receipt and delete it!
            Dim rec As ITSDB.tblReceiptRow = db.tblReceiptCollection.GetByPrimaryKey(payment.PaymentRN)

            ' Loop through and remove all payments on the receipt (essentially remove the entire payment)
            For Each itm As ITSDB.tblInvPaymentRow In db.tblInvPaymentCollection.GetAsArray("PaymentRN=" & payment.PaymentRN, Nothing)
                ' Rows sharing a PaymentRN can belong to different invoices, so each row's own
                ' invoice is looked up rather than reusing the one under the clicked item.
                invoice = db.tblInvoiceCollection.GetByPrimaryKey(itm.InvoiceNum)
                Dim myInvoice As New cInvoice(db, invoice)
                myInvoice.RemoveInvoicePayment(itm)
            Next

            ' Delete the receipt!
            db.tblReceiptCollection.Delete(rec)
            db.CommitTransaction()
            StopBusy()
        Catch ex As System.Exception
            db.RollbackTransaction()
            StopBusy()
            MsgBox("The payment could not be deleted. " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        RefreshControl()
    End Sub
#End Region

#Region "Event Handlers from the window(s) to create new payment objects"
    ''' <summary>
    ''' Each new-payment dialog event simply reloads invoices and balances for the current customer.
    ''' </summary>
    Private Sub frmNewPayment_PaymentByCash()
        RefreshControl()
    End Sub
    Private Sub frmNewPayment_PaymentByCheck()
        RefreshControl()
    End Sub
    Private Sub frmNewPayment_AppliedPaymentToInvoice()
        RefreshControl()
    End Sub
    Private Sub frmNewPayment_AppliedCreditToInvoice()
        RefreshControl()
    End Sub

#End Region

End Class
