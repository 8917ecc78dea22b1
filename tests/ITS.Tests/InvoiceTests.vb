' Invoices, payments and credits through frmMain.InvoiceRun, the payment dialogs and cInvoice.
Public Class InvoiceTests
    ''' <summary>
    ''' Each test shares this one database object; TestDb.Open also leaves Common.Connection open on
    ''' the same database, which InvoiceRun and the surcharge test rely on.
    ''' </summary>
    Private ReadOnly db As Lorravo.ITS.ITSDB.ITSDB = TestDb.Open()
    ''' <summary>
    ''' Only non-public instance members match, so Run and Ctl reach a form's private handlers and
    ''' its control properties, not its public or shared ones.
    ''' </summary>
    Private Const NP = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ' Calls a private method of one of the program's forms, as its button or menu would.
    Private Shared Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        ' Whatever the method returns comes back as Object, Nothing for a Sub; an exception inside
        ' the handler arrives wrapped in a TargetInvocationException.
        Return o.GetType().GetMethod(name, NP).Invoke(o, args)
    End Function
    Private Shared Function Ctl(o As Object, name As String) As Object
        ' The control comes back as Object, so callers set .Value on it late-bound.
        Return o.GetType().GetProperty(name, NP).GetValue(o, Nothing)
    End Function

    ' A customer with a bid and two un-invoiced tickets (110 and 55) before today, one more the day after.
    Private Function CustomerWithTickets(name As String) As tblCustRow
        Dim c As New tblCustRow With {.Company = name, .LastInvoiceDate = Today, .AccountOpenedDate = Today}
        db.tblCustCollection.Insert(c)
        Dim b As New tblBidRow With {.Company_ID = c.Company_ID, .FromLocation = "Invoice pit", .ToLocation = "Invoice site", .BidDate = Today}
        db.tblBidCollection.Insert(b)
        ' Each array holds Total, MaterialTotal, TruckingTotal, Tax, Tax2 and a day offset; the
        ' two tickets at -2 and -1 add up to 165 total, 90 material, 65 trucking, 6 and 4 tax, 20
        ' tons and 2 loads, while the +1 ticket falls after today.
        For Each t As Decimal() In {New Decimal() {110, 60, 40, 6, 4, -2}, New Decimal() {55, 30, 25, 0, 0, -1}, New Decimal() {70, 40, 30, 0, 0, 1}}
            ' JobNum carries the bid's ID, which ties each ticket to the bid.
            db.tblTicketCollection.Insert(New tblTicketRow With {.Company_ID = c.Company_ID, .JobNum = b.Bid_ID, .JobDate = Today.AddDays(t(5)),
                .Total = t(0), .MaterialTotal = t(1), .TruckingTotal = t(2), .Tax = t(3), .Tax2 = t(4),
                .MaterialQty = 10, .MaterialRateUnit = "Tons", .TruckQty = 1, .TruckRateUnit = "Loads"})
        Next
        Return c
    End Function

    ''' <summary>
    ''' The form is never shown; the connection and database go in through private members, as its
    ''' load would set them, before InvoiceRun runs for this customer up to today.
    ''' </summary>
    Private Function InvoiceRun(c As tblCustRow) As Integer
        Dim f As New frmMain()
        f.GetType().GetProperty("cnTrucking", NP).SetValue(f, Common.Connection, Nothing)
        f.GetType().GetField("db", NP).SetValue(f, db)
        ' The tests read the result as the count of invoices made.
        Return Run(f, "InvoiceRun", c.Company_ID, Today, Nothing)
    End Function

    Private Function PayCash(c As tblCustRow, amount As Decimal) As tblReceiptRow
        Dim f As New frmNewPaymentByCash(db, c)
        Ctl(f, "tbAmount").Value = amount
        Run(f, "btnApply_Click", Nothing, EventArgs.Empty)
        ' The newest receipt for the customer is taken as the one Apply just wrote.
        Return db.tblReceiptCollection.GetAsArray("Company_ID=" & c.Company_ID, "Receipt_ID DESC")(0)
    End Function

    <Fact>
    Public Sub InvoiceRunBillsTheTicketsUpToTheDate()
        Dim c = CustomerWithTickets("Invoice run")
        ' With accounting software set, the run also writes journal entries; the setting goes back
        ' to 0 once the run is done.
        Common.prefs.AccountingSoftware = 1
        Dim gl = db.tblGLJournalEntriesCollection.GetAll().Length
        Assert.Equal(1, InvoiceRun(c))
        Common.prefs.AccountingSoftware = 0
        Dim inv = db.tblInvoiceCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing).Single()
        ' InvoiceAmount is 165 less the 6 and 4 of tax, so 155; nothing is paid yet, so the
        ' balance is the full 165.
        Assert.Equal({165D, 155, 6, 4, 90, 65, 165, 20, 2}, {inv.TotalAmount, inv.InvoiceAmount, inv.Tax, inv.Tax2, inv.MaterialTotal, inv.TruckingTotal, inv.InvoiceBalance, inv.Tons, inv.TruckingLoads})
        Dim tickets = db.tblTicketCollection.GetAsArray("Company_ID=" & c.Company_ID, "JobDate")
        ' Sorted by JobDate, the third ticket is tomorrow's, so it stays unbilled.
        Assert.Equal({inv.InvoiceNum, inv.InvoiceNum, 0}, tickets.Select(Function(t) t.InvoiceNum))
        Assert.Equal({True, True, False}, tickets.Select(Function(t) t.Invoiced))
        Assert.Equal(Today, db.tblCustCollection.GetByPrimaryKey(c.Company_ID).LastInvoiceDate)
        Dim entries = db.tblGLJournalEntriesCollection.GetAll().Skip(gl)
        ' The new entries balance: 165 less 65, 90, 6 and 4 is 0.
        Assert.Equal({165D, -65, -90, -6, -4}, entries.Select(Function(j) j.Amount))
        ' Both earlier tickets are billed and the other is after today, so a second run finds
        ' nothing.
        Assert.Equal(0, InvoiceRun(c))
        ' A ticket whose bid is gone is billed with no bid and no locations.
        db.tblTicketCollection.Insert(New tblTicketRow With {.Company_ID = c.Company_ID, .JobNum = 0, .JobDate = Today, .Total = 10,
            .MaterialRateUnit = "Tons", .TruckRateUnit = "Loads"})
        Assert.Equal(1, InvoiceRun(c))
    End Sub

    <Fact>
    Public Sub CashPaymentIsAppliedAcrossInvoicesAndKeepsTheRest()
        Dim c = CustomerWithTickets("Invoice cash")
        InvoiceRun(c)
        Dim manual As New frmNewManualInvoice(db, c)
        Ctl(manual, "tbAmount").Value = 80
        ' Any modal dialog opened before the Closer timer is disposed is answered Cancel.
        Dim ok = Closer()
        Run(manual, "btnApply_Click", Nothing, EventArgs.Empty)
        ' The 300 pays the 165 and 80 invoices, 245 in all, and leaves 55.
        Dim r = PayCash(c, 300)
        ok.Dispose()
        Assert.Equal({0D, 0}, db.tblInvoiceCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing).Select(Function(i) i.InvoiceBalance))
        Assert.Equal(55D, r.UnallocatedPayment)
        Assert.Equal(55D, New Customer(db, c).AvailableOverpayment)
        ' The remainder is kept as an overpayment, as a payment that is not auto-applied is.
        Assert.Equal(55D, db.tblInvPaymentCollection.GetAsArray("CustomerID=" & c.Company_ID & " AND InvoiceNum=0", Nothing).Single().PaymentAmount)
    End Sub

    <Fact>
    Public Sub OpenCreditIsAppliedToAnInvoice()
        Dim c = CustomerWithTickets("Invoice credit")
        InvoiceRun(c)
        Dim cust As New Customer(db, c)
        ' Of the 50 credit, 30 goes on the invoice: 165 less 30 is 135, with 20 left.
        cust.AddCredit(50)
        Dim inv As New cInvoice(db, db.tblInvoiceCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing)(0))
        Dim f As New frmNewPaymentByCredit(db, cust, inv)
        ' The form is never shown, so its Load handler has to be run by hand before Apply.
        Run(f, "frmNewPaymentByCredit_Load", Nothing, EventArgs.Empty)
        Ctl(f, "tbAmount").Value = 30
        Run(f, "btnApply_Click", Nothing, EventArgs.Empty)
        Assert.Equal(135D, db.tblInvoiceCollection.GetByPrimaryKey(inv.InvoiceNum).InvoiceBalance)
        Assert.Equal(20D, cust.AvailableCredit)
    End Sub

    <Fact>
    Public Sub VoidingAnInvoiceFreesItsTicketsAndPayments()
        Dim c = CustomerWithTickets("Invoice void")
        InvoiceRun(c)
        Dim r = PayCash(c, 100)
        Dim inv As New cInvoice(db, db.tblInvoiceCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing)(0))
        Dim ok = Closer()
        ' VoidInvoice's dialogs are answered Cancel while it runs.
        inv.VoidInvoice()
        ok.Dispose()
        Assert.Null(db.tblInvoiceCollection.GetByPrimaryKey(inv.InvoiceNum))
        Assert.All(db.tblTicketCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing), Sub(t) Assert.False(t.Invoiced Or t.InvoiceNum <> 0))
        ' Voiding gives the whole 100 back to the receipt and leaves no payment row that points at
        ' it.
        Assert.Equal(100D, db.tblReceiptCollection.GetByPrimaryKey(r.Receipt_ID).UnallocatedPayment)
        Assert.Empty(db.tblInvPaymentCollection.GetAsArray("PaymentRN=" & r.Receipt_ID, Nothing))
    End Sub

    ' The fuel surcharge (rate x trucking, 0.1 x 65) goes to the customer who is not exempt.
    <Fact>
    Public Sub InvoiceRunAddsTheSurchargeUnlessExempt()
        Dim c = CustomerWithTickets("Invoice surcharge"), x = CustomerWithTickets("Invoice exempt")
        ' The row has to be saved, since InvoiceRun reads the customer from the database.
        x.SurchargeExempt = True : db.tblCustCollection.Update(x)
        ' The statement sets the rate on every tblConfig row; the Finally block puts it back to 0
        ' even when a run fails.
        Dim rate As New SqlCommand("UPDATE tblConfig SET FuelSurcharge=@r", Common.Connection)
        rate.Parameters.AddWithValue("@r", 0.1D) : rate.ExecuteNonQuery()
        Try
            InvoiceRun(c) : InvoiceRun(x)
        Finally
            rate.Parameters("@r").Value = 0D : rate.ExecuteNonQuery()
        End Try
        Dim inv = Function(r As tblCustRow) db.tblInvoiceCollection.GetAsArray("Company_ID=" & r.Company_ID, Nothing).Single()
        ' 0.1 x 65 trucking gives 6.5, so the total is 165 + 6.5 = 171.5, while the exempt
        ' customer keeps 165.
        Assert.Equal({6.5D, 171.5D, 0D, 165D}, {inv(c).FuelSurcharge, inv(c).TotalAmount, inv(x).FuelSurcharge, inv(x).TotalAmount})
    End Sub

    ' Payments moves with the balance when cash is applied and when that payment is removed.
    <Fact>
    Public Sub CashPaymentAndItsRemovalMovePayments()
        Dim c = CustomerWithTickets("Invoice payments")
        InvoiceRun(c)
        PayCash(c, 100)
        Dim inv As New cInvoice(db, db.tblInvoiceCollection.GetAsArray("Company_ID=" & c.Company_ID, Nothing)(0))
        ' Paying 100 on the 165 invoice leaves 65.
        Assert.Equal({100D, 65D}, {inv.Payments, inv.InvoiceBalance})
        inv.RemoveInvoicePayment(inv.GetPaymentsOnInvoice()(0))
        Dim after = db.tblInvoiceCollection.GetByPrimaryKey(inv.InvoiceNum)
        ' Removing the payment brings the invoice back to 0 paid and 165 owed.
        Assert.Equal({0D, 165D}, {after.Payments, after.InvoiceBalance})
        ' A payment added to the invoice is listed on it.
        inv.AddPayment(15, 7)
        Assert.Equal(15D, inv.GetPaymentsOnInvoice().Single().PaymentAmount)
    End Sub

    ' Right-clicking the invoice list with nothing selected shows no menu instead of failing.
    <Fact>
    Public Sub InvoiceMenuWithNothingSelectedIsEmpty()
        Dim p As New PaymentControl
        ' The control is new, so its invoice list has nothing selected when the popup handler
        ' runs.
        Run(p, "menuInvoice_Popup", p, EventArgs.Empty)
        Assert.Empty(CType(Ctl(p, "menuInvoice"), ContextMenu).MenuItems)
    End Sub
End Class
