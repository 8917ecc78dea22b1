' The quick-ticket control (TicketControl) and the bid-based ticket screen's calculation (frmMain.Ticket_CalcValues).
Public Class TicketTests
    Private Shared Function NewId(sql As String) As Integer
        Call New SqlCommand(sql, Common.Connection).ExecuteNonQuery()
        Return CInt(New SqlCommand("SELECT @@IDENTITY", Common.Connection).ExecuteScalar())
    End Function

    ' A pick from the list, as typing the name and leaving the box does.
    Private Shared Sub Pick(cb As Lorravo.Controls.ComboBox, text As String)
        cb.SelectedIndex = cb.FindStringExact(text)
        cb.matchID = CType(cb.SelectedItem, Lorravo.Controls.ComplexItem).ID
    End Sub

    ' Rows for customer "<name> Co", its pit, material and driver, then a new quick ticket filled in for them.
    Private Shared Function NewTicket(db As ITSDB, name As String, n As Integer) As TicketControl
        NewId("INSERT INTO tblCust (Company, TaxNumber) VALUES ('" & name & " Co', '')")
        NewId("INSERT INTO tblPit (PitName) VALUES ('" & name & " Pit')")
        NewId("INSERT INTO tblMaterial (Material) VALUES ('" & name & " Gravel')")
        NewId("INSERT INTO tblDriver (FirstName, LastName, TruckNum, Percentage) VALUES ('Wes', '" & name & "', 'T7', 25)")
        Return Fill(db, name, n)
    End Function

    Private Shared Function Fill(db As ITSDB, name As String, n As Integer, Optional c As TicketControl = Nothing) As TicketControl
        If c Is Nothing Then c = New TicketControl : c.Initialize(db)
        c.CreateNewObject()
        Pick(c.cbCustomerName, name & " Co")
        Pick(c.cbFrom, name & " Pit")
        c.cbTo.Text = name & " Site"
        c.cbToIsPit.Checked = False
        Pick(c.cbMaterial, name & " Gravel")
        Pick(c.cbDriverName, name & ", Wes")
        c.tbFromTicket.Text = CStr(n)
        c.tbTruckID.Text = "T7"
        c.cbMaterialUnit.Text = "Tons"
        c.cbTruckUnit.Text = "Loads"
        c.tbMaterialQty.Value = 20
        c.tbMaterialRate.Value = 12.5
        c.tbTruckQty.Value = 4
        c.tbTruckRate.Value = 100
        Return c
    End Function

    ' Material 20 x 12.50, trucking 4 x 100; Tax1 is a multiplier on the taxed parts; driver pay counts
    ' only the checked pay type: 25 % of the trucking, not the unchecked 8 hours x 10.
    <Fact>
    Public Sub RefreshChargesTotalsTaxAndDriverPay()
        Dim c As New TicketControl
        c.CreateNewObject()
        c.cbTaxMaterial.Checked = True
        c.cbTaxTrucking.Checked = False
        c.Tax1 = 0.05D
        c.tbMaterialQty.Value = 20
        c.tbMaterialRate.Value = 12.5
        c.tbTruckQty.Value = 4
        c.tbTruckRate.Value = 100
        c.tbDriverTruckingPercent.Value = 25
        c.tbDriverHours.Value = 8
        c.tbDriverHourlyRate.Value = 10
        c.cbDriverPayPercentOfTrucking.Checked = True
        Assert.Equal(650D, CDec(c.tbSubtotal.Value))
        Assert.Equal(12.5D, CDec(c.tbTax1.Value))
        Assert.Equal(662.5D, CDec(c.tbTotal.Value))
        Assert.Equal(100D, CDec(c.tbGrossDriverEarnings.Value))
    End Sub

    ' Saved through UpdateDatabase (bid, detail and ticket), then loaded into a new control: the 25 % driver
    ' percent is stored as 0.25 and comes back as 25, so the driver's pay is 25 % of the 400 trucking.
    <Fact>
    Public Sub QuickTicketSavesAndReloads()
        Dim db = TestDb.Open()
        Dim c = NewTicket(db, "TicketSave", 9001)
        c.cbDriverPayPercentOfTrucking.Checked = True
        c.tbDriverTruckingPercent.Value = 25
        Assert.True(c.UpdateDatabase())
        Dim row = db.tblTicketCollection.GetByPrimaryKey(c.SelectedObject.Ticket_ID)
        Assert.Equal(0.25D, CDec(row.DriverTruckingPercent))
        Dim c2 As New TicketControl
        c2.Initialize(db)
        c2.SelectedObject = row
        Assert.Equal("TicketSave Co", c2.cbCustomerName.Text)
        Assert.Equal(25.0, CDbl(c2.tbDriverTruckingPercent.Value))
        Assert.Equal(100D, CDec(c2.tbGrossDriverEarnings.Value))
        Assert.Equal(650D, CDec(c2.tbTotal.Value))
    End Sub

    ' A ticket with no driver, loaded after one with a driver, shows none and keeps none.
    <Fact>
    Public Sub TicketWithoutADriverKeepsNoneOfThePreviousTicket()
        Dim db = TestDb.Open()
        Dim c = NewTicket(db, "NoDriver", 9026)
        Assert.True(c.UpdateDatabase())
        Dim first = db.tblTicketCollection.GetByPrimaryKey(c.SelectedObject.Ticket_ID)
        Dim second = db.tblTicketCollection.GetByPrimaryKey(first.Ticket_ID)
        second.Driver_ID = 0
        second.Load_TimeTicketNum = 9027
        db.tblTicketCollection.Insert(second)
        c.SelectedObject = first
        c.SelectedObject = second
        Assert.Equal("", c.cbDriverName.Text)
        Assert.Equal(0, c.SelectedObject.Driver_ID)
    End Sub

    ' A new ticket whose number the customer already has is refused (the message box is answered OK).
    <Fact>
    Public Sub DuplicateTicketNumberIsRefused()
        Dim db = TestDb.Open()
        Assert.True(NewTicket(db, "TicketDup", 9002).UpdateDatabase())
        Dim c = Fill(db, "TicketDup", 9002)
        Dim t = Closer()
        Assert.False(c.IsValid())
        t.Dispose()
        c.tbFromTicket.Text = "9003"
        Assert.True(c.IsValid())
    End Sub

    ' The Tickets screen: net = gross - tare, material = net x rate, trucking = truck qty x truck rate,
    ' 6 % tax on material unless the customer has a tax number, driver gross = the driver's % of trucking.
    <Fact>
    Public Sub TicketCalcValuesFollowsTheJobLine()
        Dim f As New frmMain()
        Dim comp = f.dsCompanies.tblCust.NewRow()
        comp("Company_ID") = 1 : comp("TaxNumber") = ""
        f.dsCompanies.tblCust.Rows.Add(comp)
        Dim drv = f.dsDrivers.tblDriver.NewRow()
        drv("Driver_ID") = 2 : drv("Percentage") = 25
        f.dsDrivers.tblDriver.Rows.Add(drv)
        Dim bid = f.dsBids.tblBid.NewRow()
        bid("Company_ID") = 1
        f.dsBids.tblBid.Rows.Add(bid)
        Dim d = f.dsBidDetails.tblBid_Detail.NewRow()
        d("MaterialRate") = 12 : d("TruckRate") = 95 : d("DriverRate") = 95 : d("BrokerRate") = 0
        d("MaterialCode") = 3 : d("MaterialRateUnit") = "Tons" : d("TruckRateUnit") = "Tons"
        f.dsBidDetails.tblBid_Detail.Rows.Add(d)
        f.dsTickets.tblTicket.Rows.Add(f.dsTickets.tblTicket.NewRow())
        f.cbTicketDriverName.matchKeyID = 2
        Dim host As New Form  ' Mono keeps a list view's selection only once it is on screen
        host.Controls.Add(f.lvTicketsJob)
        host.Show()
        f.lvTicketsJob.Items.Add("Job Gravel").Selected = True
        f.tbTicketGrossWeight.Text = "30"
        f.tbTicketTareWeight.Text = "10"
        f.tbTicketTruckQty.Text = "3"
        Assert.Equal("20", f.tbTicketNetWeight.Text)
        Assert.Equal(240D, CDec(f.tbTicketMaterialTotal.Value))
        Assert.Equal(285D, CDec(f.tbTicketTruckingTotal.Value))
        Assert.Equal(14.4D, CDec(f.tbTicketTax.Value))
        Assert.Equal(539.4D, CDec(f.tbTicketTotal.Value))
        Assert.Equal(71.25D, CDec(f.tbTicketDriverGross.Value))
        comp("TaxNumber") = "EX-1"
        f.Ticket_CalcValues()
        Assert.Equal(0D, CDec(f.tbTicketTax.Value))
        Assert.Equal(525D, CDec(f.tbTicketTotal.Value))
        host.Close()
    End Sub

    ' The Tickets and Bids screens on the main window.
    Private Const NP = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    ' Runs a private handler of the main window as its link or key would, closing the message boxes it shows.
    Private Shared Function Run(f As frmMain, name As String, ParamArray args() As Object) As Object
        Return Answered(DialogResult.Cancel, "", f, name, args)
    End Function

    ' The same, answering its message boxes as given and typing the text into its input box.
    Private Shared Function Answered(answer As DialogResult, text As String, f As frmMain, name As String, ParamArray args() As Object) As Object
        Dim t = Closer(answer, text)
        Answered = GetType(frmMain).GetMethod(name, NP).Invoke(f, args)
        t.Dispose()
    End Function

    ' A customer, material, two drivers (25 % and 50 %), each with a bid line at 100 a load for trucking and a ticket of
    ' 3 loads (driver gross 75 and 150), made before the main window starts; then the 25 % driver's ticket loaded on the
    ' Tickets screen after the other one.
    Private Shared Function LoadedTicket(db As ITSDB, name As String, ByRef f As frmMain) As tblTicketRow
        Dim c As New tblCustRow With {.Company = name & " Co", .TaxNumber = "", .LastInvoiceDate = Today, .AccountOpenedDate = Today}
        db.tblCustCollection.Insert(c)
        Dim m As New tblMaterialRow With {.Material = name & " Gravel"}
        db.tblMaterialCollection.Insert(m)
        Dim tickets As New List(Of tblTicketRow)
        For Each pct As Decimal In {50, 25}
            Dim d As New tblDriverRow With {.FirstName = "Wes" & pct, .LastName = name, .TruckNum = "T" & pct, .Percentage = pct,
                .BirthDate = Today, .DateofHire = Today, .TerminationDate = Today}
            db.tblDriverCollection.Insert(d)
            Dim b As New tblBidRow With {.Company_ID = c.Company_ID, .FromLocation = "pit", .ToLocation = "site", .BidDate = Today,
                .Comment = "", .JobNum = "", .PONum = "", .Verify1 = "", .Verify2 = "", .Verify3 = ""}
            db.tblBidCollection.Insert(b)
            db.tblBid_DetailCollection.Insert(New tblBid_DetailRow With {.Bid_ID = b.Bid_ID, .Type = CStr(m.Material_ID), .TruckRate = 100,
                .DriverRate = 80, .MaterialRateUnit = "Loads", .TruckRateUnit = "Loads", .DriverRateUnit = "Loads", .OTRateUnit = "Loads", .BrokerRateUnit = "Loads"})
            Dim t As New tblTicketRow With {.Company_ID = c.Company_ID, .JobNum = b.Bid_ID, .Driver_ID = d.Driver_ID, .TypeofLoad = CStr(m.Material_ID),
                .Load_TimeTicketNum = 1700 + pct, .TruckNum = d.TruckNum, .TruckQty = 3, .DriverGross = 3 * pct, .JobDate = Today, .FromLocation = "pit", .ToLocation = "site", .BillingNum = ""}
            db.tblTicketCollection.Insert(t)
            tickets.Add(t)
        Next
        f = TestDb.ShowMain()
        Run(f, "InitTickets", False)
        Run(f, "LoadTicket", tickets(0).Ticket_ID)
        Run(f, "LoadTicket", tickets(1).Ticket_ID)
        Return tickets(1)
    End Function

    ' A fourth load makes the gross its own driver's 25 % of 4 x 100, and the save stores payroll (22 %) and income from it.
    <Fact>
    Public Sub BidTicketSaveStoresPayrollOfItsOwnDriverGross()
        Dim db = TestDb.Open(), f As frmMain = Nothing
        Dim t = LoadedTicket(db, "Ticket pay", f)
        f.tbTicketTruckQty.Text = "4"
        Assert.Equal(100D, CDec(f.tbTicketDriverGross.Value))
        Run(f, "SaveTicket", Nothing, EventArgs.Empty)
        Dim row = db.tblTicketCollection.GetByPrimaryKey(t.Ticket_ID)
        Assert.Equal({100D, 22D, 100D}, {row.DriverGross, row.PayrollAmount, row.IncomeAmount})
        f.Close()
    End Sub

    ' F5 makes a new ticket for the current ticket's customer.
    <Fact>
    Public Sub CopiedTicketKeepsTheCustomer()
        Dim db = TestDb.Open(), f As frmMain = Nothing
        Dim t = LoadedTicket(db, "Ticket copy", f)
        Run(f, "CopyTicket")
        Dim copy As Tickets.tblTicketRow = GetType(frmMain).GetField("currentTicket", NP).GetValue(f)
        Assert.Equal(t.Company_ID, copy.Company_ID)
        Assert.Equal(DataRowState.Added, copy.RowState)
        f.Close()
    End Sub

    ' Ctrl+N on an unsaved quick ticket, answered Yes: one whose save is refused stays; one that is saved makes way.
    <Fact>
    Public Sub NewQuickTicketKeepsATicketItCouldNotSave()
        Dim db = TestDb.Open()
        NewTicket(db, "Quick kept", 9040)
        Dim f = TestDb.ShowMain()
        Run(f, "NewQuickTicket", Nothing, EventArgs.Empty)
        f.ccTicket.tbTruckID.Text = "TRK9"
        Answered(DialogResult.Yes, "", f, "NewQuickTicket", Nothing, EventArgs.Empty)
        Assert.Equal("TRK9", f.ccTicket.tbTruckID.Text)
        Fill(db, "Quick kept", 9041, f.ccTicket)
        Answered(DialogResult.Yes, "", f, "NewQuickTicket", Nothing, EventArgs.Empty)
        Assert.Equal("", f.ccTicket.tbTruckID.Text)
        Assert.Single(db.tblTicketCollection.GetAsArray("Load_TimeTicketNum=9041", Nothing))
        f.Close()
    End Sub

    ' The Tickets screen ends its busy cursor after a search that loads its one ticket, and after a bid number that
    ' does not exist.
    <Fact>
    Public Sub TicketScreenEndsItsBusyCursor()
        Dim db = TestDb.Open(), f As frmMain = Nothing
        Dim t = LoadedTicket(db, "Ticket busy", f)
        f.taskMain.Controls.Find("tbTaskSearchID", True)(0).Text = CStr(t.JobNum)
        Cursor.Current = Cursors.Default  ' the start leaves it busy here, as nested busy steps do
        Run(f, "SearchForTickets", Nothing, EventArgs.Empty)
        Assert.Equal(t.Ticket_ID, CType(GetType(frmMain).GetField("currentTicket", NP).GetValue(f), Tickets.tblTicketRow).Ticket_ID)
        Assert.NotSame(Cursors.WaitCursor, Cursor.Current)
        Answered(DialogResult.OK, "999999", f, "NewTicketNoBid", Nothing, EventArgs.Empty)
        Assert.NotSame(Cursors.WaitCursor, Cursor.Current)
        f.Close()
    End Sub

    ' The quick-ticket search's default range (this month up to today) finds the tickets of late today.
    <Fact>
    Public Sub QuickTicketSearchIncludesTheToDay()
        Dim db = TestDb.Open()
        Dim c As New tblCustRow With {.Company = "Ticket today Co", .TaxNumber = "", .LastInvoiceDate = Today, .AccountOpenedDate = Today}
        db.tblCustCollection.Insert(c)
        For n = 1 To 2
            db.tblTicketCollection.Insert(New tblTicketRow With {.Company_ID = c.Company_ID, .Load_TimeTicketNum = 1710 + n, .JobDate = Today.AddHours(23)})
        Next
        Dim f = TestDb.ShowMain()
        f.taskMain.Controls.Find("tbTaskSearchName", True)(0).Text = "Ticket today"
        Run(f, "SearchForQuickTickets", Nothing, EventArgs.Empty)
        Dim results As ListView = GetType(frmMain).GetField("lvQuickTicketResults", NP).GetValue(f)
        Assert.Equal(2, results.Items.Count)
        f.Close()
    End Sub

    ' A bid loaded and saved again keeps its line's driver rate, though the truck rate's box copies itself into it when typed.
    <Fact>
    Public Sub ReloadedBidKeepsItsDriverRate()
        Dim db = TestDb.Open(), f As frmMain = Nothing
        Dim t = LoadedTicket(db, "Ticket bid", f)
        Run(f, "InitBids")
        Run(f, "LoadBid", t.JobNum)
        Assert.True(Run(f, "SaveBid"))
        Assert.Equal(80D, db.tblBid_DetailCollection.GetAsArray("Bid_ID=" & t.JobNum, Nothing).Single().DriverRate)
        f.Close()
    End Sub

    ' A bid loaded after "Create a new bid" finds its company again, though the box showed that company before.
    <Fact>
    Public Sub BidLoadedAfterNewBidKeepsItsCompany()
        Dim db = TestDb.Open(), f As frmMain = Nothing
        Dim t = LoadedTicket(db, "Ticket new bid", f)
        Run(f, "InitBids")
        Run(f, "LoadBid", t.JobNum)
        Run(f, "NewBid", Nothing, EventArgs.Empty)
        Run(f, "LoadBid", t.JobNum)
        Assert.True(f.cbBidCompany.matchFound)
        f.Close()
    End Sub
End Class
