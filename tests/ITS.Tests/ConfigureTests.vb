' The Configure screens and the G/L export on the main window as its own Main_Load leaves it:
' each page is opened through tcConfigure, filled in and saved by its task-panel handler, then read back.
Public Class ConfigureTests
    Private Const NP = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private Shared main As frmMain

    ' Main_Load on the test database, then the Configure button (InitConfig) and the page's tab.
    Private Shared Function Screen(page As String) As frmMain
        If main Is Nothing Then
            main = TestDb.ShowMain()
            main.InitConfig()
        End If
        C(main, "tcConfigure").SelectedTab = C(main, page)
        Return main
    End Function

    Private Shared Function C(o As Object, name As String) As Object
        Return o.GetType().GetProperty(name, NP).GetValue(o, Nothing)
    End Function

    Private Shared ReadOnly Property Db As ITSDB
        Get
            Return GetType(frmMain).GetField("db", NP).GetValue(main)
        End Get
    End Property

    ' Runs a task-panel handler, closing the message boxes it shows as a user pressing OK would.
    Private Shared Sub Click(name As String, ParamArray args() As Object)
        Dim t = Closer()
        GetType(frmMain).GetMethod(name, NP).Invoke(main, If(args.Length > 0, args, {Nothing, EventArgs.Empty}))
        t.Dispose()
    End Sub

    <Fact>
    Public Sub GeneralSavesLetterheadAndPrefs()
        Dim f = Screen("tpConfigGeneral")
        C(f, "tbGeneralTitleOfCompany").Text = "Config Hauling"
        Dim auto As Boolean = Not C(f, "cbConfigGeneralAutoprint").Checked
        C(f, "cbConfigGeneralAutoprint").Checked = auto
        Click("SaveConfig")
        Dim key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Lorravo\ITS", True)
        Assert.Equal(auto.ToString(), key.GetValue("AutoPrintTicket"))
        Common.prefs.AutoPrintTicket = Not auto : Common.prefs.Save()
        Assert.Equal("Config Hauling", Db.tblConfigCollection.GetAll()(0).TitleOfCompany)
    End Sub

    <Fact>
    Public Sub NewCompanyIsSaved()
        Dim f = Screen("tpConfigCompanies")
        Click("NewCompany")
        C(C(f, "ccCustomer"), "tbCompaniesName").Text = "Config Gravel"
        Click("SaveCompany")
        Dim row As tblCustRow = C(f, "ccCustomer").SelectedObject
        Assert.Equal("Config Gravel", Db.tblCustCollection.GetByPrimaryKey(row.Company_ID).Company)
        ' An edit keeps the opening balance, which no box shows.
        row.OpeningBalance = 40 : Db.tblCustCollection.Update(row)
        Click("LoadCompany", row.Company_ID)
        C(C(f, "ccCustomer"), "tbCity").Text = "Config City"
        Click("SaveCompany")
        Assert.Equal(40D, Db.tblCustCollection.GetByPrimaryKey(row.Company_ID).OpeningBalance)
    End Sub

    ' "Create invoices to date" with no company chosen shows its message instead of failing.
    <Fact>
    Public Sub InvoiceRunWithNoCompanyIsReported()
        Dim f = Screen("tpConfigCompanies")
        C(f, "ccCustomer").SelectedObject = Nothing
        Click("InvoiceRunByCustomer")
    End Sub

    <Fact>
    Public Sub NewMaterialIsSaved()
        Dim f = Screen("tpConfigMaterials")
        C(f, "tbMaterialMaterial").Text = "Config Topsoil"
        Click("SaveMaterial")
        Assert.Contains(Db.tblMaterialCollection.GetAll(), Function(m) m.Material = "Config Topsoil")
    End Sub

    ' InitPits and InitDrivers keep the Configure tab selected (they used to hand its page to TabControl1).
    <Fact>
    Public Sub NewPitIsSavedOnItsPage()
        Dim f = Screen("tpConfigPits")
        Assert.Same(C(f, "tpConfigure"), C(f, "TabControl1").SelectedTab)
        Click("NewPit")
        C(C(f, "ccLocation"), "tbName").Text = "Config North Pit"
        Click("SavePit")
        Assert.Contains(Db.tblPitCollection.GetAll(), Function(p) p.PitName = "Config North Pit")
    End Sub

    <Fact>
    Public Sub NewDriverIsSavedOnItsPage()
        Dim f = Screen("tpConfigDrivers")
        Assert.Same(C(f, "tpConfigure"), C(f, "TabControl1").SelectedTab)
        Click("NewDriver")
        C(C(f, "ccDriver"), "tbLastName").Text = "ConfigNine"
        Click("SaveDriver")
        Assert.Contains(Db.tblDriverCollection.GetAll(), Function(d) d.LastName = "ConfigNine")
    End Sub

    ' The choice, tax labels and G/L account numbers are stored, and the choice takes effect at once.
    <Fact>
    Public Sub AccountingSetupIsSaved()
        Dim f = Screen("tpConfigAccounting")
        C(f, "rbAccountingSoftwareCSV").Checked = True
        C(f, "tbAccountingTax1Label").Text = "Config State"
        CType(C(f, "lvAccounts").Items(0), ListViewItem).SubItems(2).Text = "CFG-1000"
        Click("SaveAccounting")
        Dim cfg = Db.tblConfigCollection.GetAll()(0)
        Assert.Equal({"3", "Config State", "CFG-1000", "3"}, {cfg.AccountingSoftware.ToString(), cfg.Tax1Label,
                     Db.tblGLAccountsCollection.GetByPrimaryKey(1).AccountNum, Common.prefs.AccountingSoftware.ToString()})
        C(f, "rbAccountingSoftwareNone").Checked = True
        Click("SaveAccounting")
    End Sub

    ' Unexported entries of a day go to GLExport.IIF, one transaction per day, and are marked exported.
    <Fact>
    Public Sub ExportWritesIifAndMarksEntries()
        Dim f = Screen("tpConfigAccounting")
        Dim day As New Date(2003, 7, 1)
        For Each e In {New Decimal() {2, 106}, New Decimal() {3, -100}, New Decimal() {5, -6}}
            Db.tblGLJournalEntriesCollection.Insert(New tblGLJournalEntriesRow With {.TransactionDate = day, .AccountID = e(0), .Amount = e(1)})
        Next
        Click("ExportToAccounting", day, day, frmMain.AccountingSoftware.QuickbooksIIF)
        Dim file = IO.Path.Combine(Application.StartupPath, "GLExport.IIF"), d = day.ToString("d"), lines = IO.File.ReadAllLines(file)
        IO.File.Delete(file)
        Assert.Equal({"TRNS", "", "GENERAL JOURNAL", d, "Accounts Receivable", "106.0000", "ITS"}, lines(3).Split(vbTab))
        Assert.Equal({"SPL", "", "GENERAL JOURNAL", d, "Sales Tax 1", "-6.0000", "ITS Sales Tax"}, lines(5).Split(vbTab))
        Assert.Equal({"ENDTRNS"}, lines.Skip(6))
        Assert.Empty(Db.tblGLJournalEntriesCollection.GetAsArray("Exported=0 AND TransactionDate='2003-07-01'", Nothing))
    End Sub

    <Fact>
    Public Sub ExportWritesCsv()
        Screen("tpConfigAccounting")
        Dim day As New Date(2003, 8, 1)
        Db.tblGLJournalEntriesCollection.Insert(New tblGLJournalEntriesRow With {.TransactionDate = day, .AccountID = 1, .Amount = 50})
        Click("ExportToAccounting", day, day, frmMain.AccountingSoftware.CSV)
        Dim file = IO.Path.Combine(Application.StartupPath, "GLExport.CSV"), lines = IO.File.ReadAllLines(file)
        IO.File.Delete(file)
        Assert.Equal({"DATE,ACCNT,AMOUNT", day.ToString("d") & ",Cash,50.0000"}, lines)
    End Sub

    ' An integrated export of two dates sends each date's journal entry to QuickBooks once.
    <Fact>
    Public Sub IntegratedExportSendsEachDateOnce()
        Screen("tpConfigAccounting")
        Dim d1 As New Date(2003, 9, 1), d2 As New Date(2003, 9, 2)
        For Each d In {d1, d2}
            Db.tblGLJournalEntriesCollection.Insert(New tblGLJournalEntriesRow With {.TransactionDate = d, .AccountID = 1, .Amount = 50})
        Next
        Dim journal = IO.Path.Combine(IO.Path.GetTempPath(), "QuickBooks-journal.txt")
        Dim before = If(IO.File.Exists(journal), IO.File.ReadAllLines(journal).Length, 0)
        Click("ExportToAccounting", d1, d2, frmMain.AccountingSoftware.QuickbooksIntegrated)
        Dim sent = IO.File.ReadAllLines(journal).Skip(before).Where(Function(l) l.StartsWith("JournalEntryAdd"))
        Assert.Equal({CStr(d1), CStr(d2)}, sent.Select(Function(l) l.Substring(l.LastIndexOf(", date ") + 7)))
    End Sub
End Class
