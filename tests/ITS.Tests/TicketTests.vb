' Issue 10: the quick-ticket control (TicketControl) and the bid-based ticket screen's calculation (frmMain.Ticket_CalcValues).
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

    Private Shared Function Fill(db As ITSDB, name As String, n As Integer) As TicketControl
        Dim c As New TicketControl
        c.Initialize(db)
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

    ' Material 20 x 12.50, trucking 4 x 100; Tax1 is a multiplier on the taxed parts; driver pay adds
    ' hours x hourly rate and the trucking percent, whichever boxes are checked.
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
        Assert.Equal(650D, CDec(c.tbSubtotal.Value))
        Assert.Equal(12.5D, CDec(c.tbTax1.Value))
        Assert.Equal(662.5D, CDec(c.tbTotal.Value))
        Assert.Equal(180D, CDec(c.tbGrossDriverEarnings.Value))
    End Sub

    ' Saved through UpdateDatabase (bid, detail and ticket), then loaded into a new control: the 25 % driver
    ' percent is stored as 0.25 and comes back as 25, so the driver's pay is 25 % of the 400 trucking.
    <Fact>
    Public Sub QuickTicketSavesAndReloads()
        Dim db = TestDb.Open()
        Dim c = NewTicket(db, "w10save", 9001)
        c.cbDriverPayPercentOfTrucking.Checked = True
        c.tbDriverTruckingPercent.Value = 25
        Assert.True(c.UpdateDatabase())
        Dim row = db.tblTicketCollection.GetByPrimaryKey(c.SelectedObject.Ticket_ID)
        Assert.Equal(0.25D, CDec(row.DriverTruckingPercent))
        Dim c2 As New TicketControl
        c2.Initialize(db)
        c2.SelectedObject = row
        Assert.Equal("w10save Co", c2.cbCustomerName.Text)
        Assert.Equal(25.0, CDbl(c2.tbDriverTruckingPercent.Value))
        Assert.Equal(100D, CDec(c2.tbGrossDriverEarnings.Value))
        Assert.Equal(650D, CDec(c2.tbTotal.Value))
    End Sub

    ' A new ticket whose number the customer already has is refused (the message box is answered OK).
    <Fact>
    Public Sub DuplicateTicketNumberIsRefused()
        Dim db = TestDb.Open()
        Assert.True(NewTicket(db, "w10dup", 9002).UpdateDatabase())
        Dim c = Fill(db, "w10dup", 9002)
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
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
        f.lvTicketsJob.Items.Add("w10 Gravel").Selected = True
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
End Class
