' Reports screen: ProcessReports builds the chosen report's data source and hands it to the Crystal
' stand-in, which prints it to <temp>/<Report>-<time>.txt; each test reads that file back.
Public Class ReportTests
    Private Const BF = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private Shared ReadOnly Day As New Date(2001, 3, 5)
    Private Shared made As Boolean

    ' Two customers, a driver, two tickets on Day (one invoiced) and one the day after, two invoices with a part payment.
    Private Shared Sub MakeData(ByVal db As ITSDB)
        If made Then Return
        Dim a As New tblCustRow With {.Company = "Report Alpha", .LastInvoiceDate = Day, .AccountOpenedDate = Day}
        Dim b As New tblCustRow With {.Company = "Report Beta", .LastInvoiceDate = Day, .AccountOpenedDate = Day}
        db.tblCustCollection.Insert(a) : db.tblCustCollection.Insert(b)
        Dim dr As New tblDriverRow With {.FirstName = "Dan", .LastName = "ReportDriver", .TruckNum = "R12", .BirthDate = Day, .DateofHire = Day, .TerminationDate = Day}
        db.tblDriverCollection.Insert(dr)
        For Each t In {New tblTicketRow With {.Company_ID = a.Company_ID, .JobDate = Day, .Load_TimeTicketNum = 501, .TruckQty = 2, .Invoiced = True},
                       New tblTicketRow With {.Company_ID = b.Company_ID, .JobDate = Day.AddHours(15), .Load_TimeTicketNum = 502, .TruckQty = 3},
                       New tblTicketRow With {.Company_ID = b.Company_ID, .JobDate = Day.AddDays(1), .Load_TimeTicketNum = 503, .TruckQty = 4}}
            t.Driver_ID = dr.Driver_ID
            db.tblTicketCollection.Insert(t)
        Next
        db.tblInvoiceCollection.Insert(New tblInvoiceRow With {.InvoiceNum = 91201, .InvoiceDate = Day.AddDays(-40), .Company_ID = a.Company_ID, .TotalAmount = 100})
        db.tblInvoiceCollection.Insert(New tblInvoiceRow With {.InvoiceNum = 91202, .InvoiceDate = Day, .Company_ID = b.Company_ID, .TotalAmount = 250})
        db.tblInvPaymentCollection.Insert(New tblInvPaymentRow With {.InvoiceNum = 91201, .PaymentDate = Day, .PaymentAmount = 30, .CustomerID = a.Company_ID})
        made = True
    End Sub

    ' The main window on the test database as the Reports button leaves it (InitReports).
    Private Shared Function Screen() As frmMain
        Dim db = TestDb.Open()
        MakeData(db)
        Dim f As New frmMain
        GetType(frmMain).GetField("db", BF).SetValue(f, db)
        GetType(frmMain).GetProperty("cnTrucking", BF).SetValue(f, Common.Connection)
        GetType(frmMain).GetMethod("InitReports", BF).Invoke(f, Nothing)
        Return f
    End Function

    Private Shared Function C(ByVal f As frmMain, ByVal name As String) As Object
        Return GetType(frmMain).GetProperty(name, BF).GetValue(f)
    End Function

    ' Ticks the boxes, runs Print and returns what the stand-in printed for the report.
    Private Shared Function Print(ByVal f As frmMain, ByVal report As String, ByVal ParamArray boxes() As String) As String
        For Each box In boxes : C(f, box).Checked = True : Next
        GetType(frmMain).GetMethod("ProcessReports", BF).Invoke(f, {True})
        Return IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.GetTempPath(), report & "-*.txt").Max())
    End Function

    <Fact>
    Public Sub DaySheetListsTheDaysTickets()
        Dim f = Screen()
        C(f, "dtpDate").Value = Day
        Dim text = Print(f, "DaySheet", "chkDaySheet")
        Assert.Contains("Date: " & Format(Day, "Short Date"), text)
        Assert.Contains("Table DaySheet (2 rows)", text)
        Assert.Matches("Report Alpha\t0\t501\t", text)
        Assert.Matches("Report Beta\t0\t502\t", text)
    End Sub

    <Fact>
    Public Sub MonthSheetInvoicedOnlyLeavesOutOpenTickets()
        Dim f = Screen()
        C(f, "dtpStartDate").Value = Day : C(f, "dtpEndDate").Value = Day.AddDays(1)
        C(f, "optInvoicesOnly").Checked = True
        Dim text = Print(f, "MonthSheet", "chkMonthSheet")
        Assert.Contains("SubTitle: " & Format(Day, "Short Date") & " to " & Format(Day.AddDays(1), "Short Date"), text)
        Assert.Contains("Table MonthSheet (1 rows)", text)
        Assert.Matches(vbLf & "[^\n]*\t2.0000\t", text)
    End Sub

    <Fact>
    Public Sub CustomerListIsInNameOrder()
        Dim text = Print(Screen(), "CustomerList", "chkCustomerList")
        Assert.InRange(text.IndexOf(vbTab & "Report Alpha" & vbTab), 1, text.IndexOf(vbTab & "Report Beta" & vbTab) - 1)
    End Sub

    <Fact>
    Public Sub ARAgingAgesWhatIsLeftToPay()
        Dim f = Screen()
        C(f, "dtpReportARAgingFromDate").Value = Day.AddDays(-60) : C(f, "dtpReportARAgingToDate").Value = Day
        C(f, "cbARStartCompany").Text = "Report Alpha" : C(f, "cbARStopCompany").Text = "Report Beta"
        Dim h = C(f, "dtpReportARAgingFromDate").Handle.ToString & C(f, "dtpReportARAgingToDate").Handle.ToString ' Mono's picker has no Text before its window exists
        Dim text = Print(f, "ARAging", "chkReportARAging")
        Assert.Contains("Table ARAging (2 rows)", text)
        ' Invoice 91201: 100 less 30 paid, 40 days old (31 to 60); 91202: 250, current.
        Assert.Matches("\t91201\t[^\n]*\t100.0000\t30.0000\t70.0000\t40\t0.0000\t70.0000\t0.0000\t0.0000", text)
        Assert.Matches("\t91202\t[^\n]*\t250.0000\t0.0000\t250.0000\t0\t250.0000\t0.0000\t0.0000\t0.0000", text)
        ' The pickers' dates reach the server whatever the regional date format, and without the time of day a
        ' picker keeps (91201 is from 40 days ago).
        C(f, "dtpReportARAgingFromDate").Value = Day.AddDays(-40).AddHours(12)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Assert.Contains("Table ARAging (2 rows)", Print(f, "ARAging", "chkReportARAging"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
