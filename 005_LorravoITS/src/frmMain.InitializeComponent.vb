' frmMain's layout (its designer code is missing): the controls, menus, toolbar, status bar, tab pages and
' data adapters that the code uses, in a plain layout: caption / control pairs flowing across each page.
Partial Public Class frmMain

    Private Sub InitializeComponent()
        ' Data
        dsBids = New Bids : dsBidDetails = New BidDetails : dsTickets = New Tickets : dsCompanies = New Companies
        dsDrivers = New Drivers : dsPits = New Pits : dsMaterials = New Material : dsInvoices = New Invoices
        dsConfig = New Config : dsAccounting = New dsAccounting : dsReceipts = New Receipts
        dsTrucks = New Trucks : dsInvPayments = New InvPayments
        daBids = Adapter(dsBids.tblBid, "Bid_ID", "Bid_ID")
        daBidDetails = Adapter(dsBidDetails.tblBid_Detail, "Bid_Detail_ID", "Bid_ID")
        daTickets = Adapter(dsTickets.tblTicket, "Ticket_ID", "Ticket_ID")
        daInvoicesByID = Adapter(dsInvoices.tblInvoice, "InvoiceNum", "InvoiceNum")
        daInvoices = Adapter(dsInvoices.tblInvoice, "InvoiceNum")
        daConfig = Adapter(dsConfig.tblConfig, "Config_ID")
        daCompanies = Adapter(dsCompanies.tblCust, "Company_ID")
        daMaterials = Adapter(dsMaterials.tblMaterial, "Material_ID")
        daDrivers = Adapter(dsDrivers.tblDriver, "Driver_ID")
        daPits = Adapter(dsPits.tblPit, "Pit_ID")
        daAccounting = Adapter(dsAccounting.tblGLAccounts, "AccountID")
        daReceipts = Adapter(dsReceipts.tblReceipt, "Receipt_ID")
        daInvPayments = Adapter(dsInvPayments.tblInvPayment, "InvPayment_ID")
        daTrucks = Adapter(dsTrucks.tblTruck, "TruckNum")

        ' Menu
        miFile_Exit = New MenuItem("E&xit")
        miTools_SetDBIP = New MenuItem("Set DB IP...")
        miTools_Use_Demo = New MenuItem("Demo")
        miTools_Use_Live = New MenuItem("Live")
        miTools_Use = New MenuItem("Use", New MenuItem() {miTools_Use_Demo, miTools_Use_Live})
        miTools_Backup = New MenuItem("Backup...")
        miTools_CheckForUpdates = New MenuItem("Check for updates...")
        miHelp_Help = New MenuItem("Help")
        miHelpOnlineHelp = New MenuItem("Online help")
        miHelp_About = New MenuItem("About")
        MenuItem1 = New MenuItem("&File", New MenuItem() {miFile_Exit})
        MenuItem2 = New MenuItem("&Tools", New MenuItem() {miTools_SetDBIP, miTools_Use, miTools_Backup, miTools_CheckForUpdates})
        MenuItem3 = New MenuItem("&Help", New MenuItem() {miHelp_Help, miHelpOnlineHelp, miHelp_About})
        MainMenu1 = New MainMenu(New MenuItem() {MenuItem1, MenuItem2, MenuItem3})

        ' Toolbar (the code takes Buttons(0..2) as bids, tickets, quick tickets) and status bar
        tbbBids = New ToolBarButton("&Bids") With {.Tag = "bids"}
        tbbTickets = New ToolBarButton("&Tickets") With {.Tag = "tickets"}
        tbbQuickTickets = New ToolBarButton("&Quick Tickets") With {.Tag = "quicktickets"}
        tbbReceipts = New ToolBarButton("&Receipts") With {.Tag = "receipts"}
        tbbInvoices = New ToolBarButton("&Invoices") With {.Tag = "invoices"}
        tbbReports = New ToolBarButton("Re&ports") With {.Tag = "reports"}
        tbbConfigure = New ToolBarButton("&Configure") With {.Tag = "configure"}
        tbMain = New ToolBar
        tbMain.Buttons.AddRange(New ToolBarButton() {tbbBids, tbbTickets, tbbQuickTickets, tbbReceipts, tbbInvoices, tbbReports, tbbConfigure})
        For Each b As ToolBarButton In tbMain.Buttons
            b.Style = ToolBarButtonStyle.ToggleButton
        Next
        sbpMain = New StatusBarPanel With {.AutoSize = StatusBarPanelAutoSize.Spring}
        sbMain = New StatusBar With {.ShowPanels = True}
        sbMain.Panels.Add(sbpMain)
        taskMain = New Lorravo.Controls.NewTaskPanel With {.Dock = DockStyle.Right}
        OpenFileDialog1 = New OpenFileDialog

        ' Overview (login)
        tbStartUsername = New Lorravo.Controls.TextBox
        tbStartPassword = New Lorravo.Controls.TextBox With {.PasswordChar = "*"c}
        btnLogin = Make(Of Button)("Log in")
        tpOverview = Page("Overview")
        Lay(tpOverview, "User name", tbStartUsername, "Password", tbStartPassword, Nothing, btnLogin)

        ' Bids
        tbBidID = New Lorravo.Controls.TextBox : dtpBidDate = New DateTimePicker : cbBidCompany = New Lorravo.Controls.AutoFillTextBox
        tbBidAddress = New Lorravo.Controls.TextBox : tbBidAddress2 = New Lorravo.Controls.TextBox : tbBidCity = New Lorravo.Controls.TextBox
        tbBidState = New Lorravo.Controls.TextBox : tbBidZip = New Lorravo.Controls.TextBox : tbBidPhone = New Lorravo.Controls.TextBox
        tbBidTaxNumber = New Lorravo.Controls.TextBox : tbBidJobNumber = New Lorravo.Controls.TextBox : tbBidPONumber = New Lorravo.Controls.TextBox
        tbBidFromLocation = New Lorravo.Controls.TextBox : tbBidToLocation = New Lorravo.Controls.TextBox : tbBidComment = New Lorravo.Controls.TextBox
        tbBidVerify1 = New Lorravo.Controls.TextBox : tbBidVerify2 = New Lorravo.Controls.TextBox : tbBidVerify3 = New Lorravo.Controls.TextBox
        ccJobDetails = New JobDetailsControl
        tpBids = Page("Bids")
        Lay(tpBids, "Bid #", tbBidID, "Date", dtpBidDate, "Company", cbBidCompany, "Address", tbBidAddress, "Address 2", tbBidAddress2,
            "City", tbBidCity, "State", tbBidState, "Zip", tbBidZip, "Phone", tbBidPhone, "Tax #", tbBidTaxNumber, "Job #", tbBidJobNumber,
            "PO #", tbBidPONumber, "From", tbBidFromLocation, "To", tbBidToLocation, "Comment", tbBidComment, "Verify 1", tbBidVerify1,
            "Verify 2", tbBidVerify2, "Verify 3", tbBidVerify3, "Job details", ccJobDetails)

        ' Tickets (bid-based)
        lblTicketBidNum = New Label : dtpTicketDay = New DateTimePicker : tbTicketCompany = New Lorravo.Controls.TextBox
        cbTicketDriverName = New Lorravo.Controls.AutoFillTextBox : tbTicketTruckNum = New Lorravo.Controls.TextBox
        cbTicketPit = New Lorravo.Controls.AutoFillTextBox : tbTicketPitTicket = New Lorravo.Controls.TextBox
        tbTicketTicket = New Lorravo.Controls.TextBox : tbTicketLotNum = New Lorravo.Controls.TextBox
        tbTicketFrom = New Lorravo.Controls.TextBox : tbTicketTo = New Lorravo.Controls.TextBox
        tbTicketGrossWeight = New Lorravo.Controls.TextBox : tbTicketTareWeight = New Lorravo.Controls.TextBox : tbTicketNetWeight = New Lorravo.Controls.TextBox
        lblMaterialUnits_Gross = New Label : lblMaterialUnits_Tare = New Label : lblMaterialUnits_Net = New Label : lblTruckUnits = New Label
        tbTicketTruckQty = New Lorravo.Controls.TextBox : tbTicketDriverHours = New Lorravo.Controls.TextBox
        tbTicketDriverRate = New Lorravo.Controls.TextBox : tbTicketDriverGross = New Lorravo.Controls.TextBox
        tbTicketBrokerRate = New Lorravo.Controls.TextBox : tbTicketMaterialTotal = New Lorravo.Controls.TextBox
        tbTicketTruckingTotal = New Lorravo.Controls.TextBox : tbTicketSubTotal = New Lorravo.Controls.TextBox
        tbTicketTax = New Lorravo.Controls.TextBox : tbTicketTotal = New Lorravo.Controls.TextBox
        ' The money boxes hold amounts (Ticket_CalcValues adds their Values), so they are currency boxes.
        For Each t As Lorravo.Controls.TextBox In New Lorravo.Controls.TextBox() {tbTicketDriverRate, tbTicketDriverGross, tbTicketBrokerRate, tbTicketMaterialTotal, tbTicketTruckingTotal, tbTicketSubTotal, tbTicketTax, tbTicketTotal}
            t.IsCurrency = True
        Next
        lvTicketsJob = Cols(New ListView, "Material", "Material rate", "Truck rate", "Driver rate", "OT rate", "Broker rate", "Miles")
        lvTicketsJob.MultiSelect = False  ' one job line per ticket: LoadTicket's pick replaces the default first line
        lblTicketCover = New Label With {.Text = "Start or find a ticket from the Ticket Menu.", .Dock = DockStyle.Fill}
        tpTickets = Page("Tickets")
        tpTickets.Controls.Add(lblTicketCover)
        Lay(tpTickets, "Bid #", lblTicketBidNum, "Date", dtpTicketDay, "Company", tbTicketCompany, "Driver", cbTicketDriverName,
            "Truck #", tbTicketTruckNum, "Pit", cbTicketPit, "Pit ticket #", tbTicketPitTicket, "Ticket #", tbTicketTicket,
            "Billing #", tbTicketLotNum, "From", tbTicketFrom, "To", tbTicketTo, "Gross", tbTicketGrossWeight, Nothing, lblMaterialUnits_Gross,
            "Tare", tbTicketTareWeight, Nothing, lblMaterialUnits_Tare, "Net", tbTicketNetWeight, Nothing, lblMaterialUnits_Net,
            "Truck qty", tbTicketTruckQty, Nothing, lblTruckUnits, "Driver hours", tbTicketDriverHours, "Driver rate", tbTicketDriverRate,
            "Driver gross", tbTicketDriverGross, "Broker trucking", tbTicketBrokerRate, "Material", tbTicketMaterialTotal,
            "Trucking", tbTicketTruckingTotal, "Subtotal", tbTicketSubTotal, "Tax", tbTicketTax, "Total", tbTicketTotal, "Job", lvTicketsJob)

        ' Quick tickets, receipts
        ccTicket = New TicketControl
        tpQuickTicket = Page("Quick Tickets", ccTicket)
        ccPayment = New PaymentControl
        tpReceipts = Page("Receipts", ccPayment)

        ' Invoices
        tbInvoiceInvoiceNumber = New Lorravo.Controls.TextBox : tbInvoiceDate = New Lorravo.Controls.TextBox
        tbInvoiceCustomerNumber = New Lorravo.Controls.TextBox : tbInvoiceBidNumber = New Lorravo.Controls.TextBox
        tbInvoiceTo = New Lorravo.Controls.TextBox : tbInvoiceFrom = New Lorravo.Controls.TextBox
        tbInvoiceLoads = New Lorravo.Controls.TextBox : tbInvoiceTons = New Lorravo.Controls.TextBox
        tbInvoiceYards = New Lorravo.Controls.TextBox : tbInvoiceHours = New Lorravo.Controls.TextBox
        tbInvoiceSubtotal = New Lorravo.Controls.TextBox : tbInvoiceTax = New Lorravo.Controls.TextBox
        tbInvoiceSurcharge = New Lorravo.Controls.TextBox : tbInvoiceTotal = New Lorravo.Controls.TextBox
        tbInvoiceDiscounts = New Lorravo.Controls.TextBox : tbInvoicePayments = New Lorravo.Controls.TextBox
        tbInvoiceBalance = New Lorravo.Controls.TextBox
        lvInvoiceTickets = Cols(New ListView With {.Dock = DockStyle.Fill}, "Ticket #", "Date", "Bid #")
        lvInvoicePayments = Cols(New ListView With {.Dock = DockStyle.Fill}, "Date", "Check #", "Amount")
        tbInvoicesTickets = New TabPage("Tickets")
        tbInvoicesTickets.Controls.Add(lvInvoiceTickets)
        tbInvoicesPayments = New TabPage("Payments")
        tbInvoicesPayments.Controls.Add(lvInvoicePayments)
        tcInvoices = New TabControl With {.Size = New Size(600, 200)}
        tcInvoices.TabPages.AddRange(New TabPage() {tbInvoicesTickets, tbInvoicesPayments})
        lblInvoiceCover = New Label With {.Text = "Run or find invoices from the Invoices Menu.", .Dock = DockStyle.Fill}
        tpInvoices = Page("Invoices")
        tpInvoices.Controls.Add(lblInvoiceCover)
        Lay(tpInvoices, "Invoice #", tbInvoiceInvoiceNumber, "Date", tbInvoiceDate, "Customer #", tbInvoiceCustomerNumber,
            "Bid #", tbInvoiceBidNumber, "To", tbInvoiceTo, "From", tbInvoiceFrom, "Loads", tbInvoiceLoads, "Tons", tbInvoiceTons,
            "Yards", tbInvoiceYards, "Hours", tbInvoiceHours, "Subtotal", tbInvoiceSubtotal, "Tax", tbInvoiceTax,
            "Fuel surcharge", tbInvoiceSurcharge, "Total", tbInvoiceTotal, "Discounts", tbInvoiceDiscounts,
            "Payments", tbInvoicePayments, "Balance", tbInvoiceBalance, Nothing, tcInvoices)

        ' Reports
        dtpDate = New DateTimePicker : dtpStartDate = New DateTimePicker : dtpEndDate = New DateTimePicker
        dtpReportARAgingFromDate = New DateTimePicker : dtpReportARAgingToDate = New DateTimePicker
        chkDaySheet = Make(Of CheckBox)("Day sheet") : chkDailyLogSheet = Make(Of CheckBox)("Daily log sheet")
        optAllTickets = Make(Of RadioButton)("All tickets") : optInvoicesOnly = Make(Of RadioButton)("Invoiced only")
        optAllTickets.Checked = True
        Dim ticketChoice As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False} ' one container, so the two choices exclude each other
        ticketChoice.Controls.AddRange({optAllTickets, optInvoicesOnly})
        chkMonthSheet = Make(Of CheckBox)("Month sheet") : chkWeeklyLogSheet = Make(Of CheckBox)("Weekly log sheet")
        chkDriversLogSheet = Make(Of CheckBox)("Drivers' log") : chkTruckUsage1 = Make(Of CheckBox)("Truck usage")
        chkPitUsage = Make(Of CheckBox)("Pit usage") : chkCustomerList = Make(Of CheckBox)("Customer list")
        chkBidSheet = Make(Of CheckBox)("Bid sheet") : chkMaterialList = Make(Of CheckBox)("Material list")
        chkDriverList = Make(Of CheckBox)("Driver list") : chkPitList = Make(Of CheckBox)("Pit list")
        cbReportInvoicesByJob = Make(Of CheckBox)("Invoices by job")
        chkReportARAging = Make(Of CheckBox)("A/R aging") : chkReportARStatements = Make(Of CheckBox)("A/R statements")
        cbReportARIncludePaid = Make(Of CheckBox)("Include paid") : cbReportSummaryOnlyl = Make(Of CheckBox)("Summary only")
        cbARStartCompany = New Lorravo.Controls.ComboBox : cbARStopCompany = New Lorravo.Controls.ComboBox
        cmdPrint = Make(Of Button)("Print") : cmdPreview = Make(Of Button)("Preview")
        ' cmdPrint_Click / cmdPreview_Click carry no Handles clause, so the buttons are wired here.
        AddHandler cmdPrint.Click, AddressOf cmdPrint_Click
        AddHandler cmdPreview.Click, AddressOf cmdPreview_Click
        tpReports = Page("Reports")
        Lay(tpReports, "Date", dtpDate, Nothing, chkDaySheet, Nothing, chkDailyLogSheet,
            "From", dtpStartDate, "To", dtpEndDate, Nothing, ticketChoice,
            Nothing, chkMonthSheet, Nothing, chkWeeklyLogSheet, Nothing, chkDriversLogSheet, Nothing, chkTruckUsage1, Nothing, chkPitUsage,
            Nothing, chkCustomerList, Nothing, chkBidSheet, Nothing, chkMaterialList, Nothing, chkDriverList, Nothing, chkPitList,
            Nothing, cbReportInvoicesByJob, Nothing, chkReportARAging, Nothing, chkReportARStatements,
            "A/R from", dtpReportARAgingFromDate, "A/R to", dtpReportARAgingToDate, Nothing, cbReportARIncludePaid, Nothing, cbReportSummaryOnlyl,
            "First company", cbARStartCompany, "Last company", cbARStopCompany, Nothing, cmdPrint, Nothing, cmdPreview)

        ' Configure: General
        tbGeneralTitleOfCompany = New Lorravo.Controls.TextBox : tbGeneralAddress1 = New Lorravo.Controls.TextBox
        tbGeneralAddress2 = New Lorravo.Controls.TextBox : tbGeneralCityStateZip = New Lorravo.Controls.TextBox
        tbGeneralPhone = New Lorravo.Controls.TextBox : tbGeneralFax = New Lorravo.Controls.TextBox
        tbGeneralEmail = New Lorravo.Controls.TextBox : tbGeneralWebsite = New Lorravo.Controls.TextBox
        cbConfigGeneralAutoprint = Make(Of CheckBox)("Print tickets on save")
        cbConfigGeneralUseBidScreen = Make(Of CheckBox)("Start with the bid screen")
        cbConfigShowDriverPay = Make(Of CheckBox)("Enter driver pay")
        lvConfigGeneralTemplate = New ListView With {.View = View.List, .MultiSelect = False, .HideSelection = False}
        lvConfigGeneralTemplate.Items.Add("Ticket")
        tpConfigGeneral = Page("General")
        Lay(tpConfigGeneral, "Company", tbGeneralTitleOfCompany, "Address 1", tbGeneralAddress1, "Address 2", tbGeneralAddress2,
            "City, state, zip", tbGeneralCityStateZip, "Phone", tbGeneralPhone, "Fax", tbGeneralFax, "Email", tbGeneralEmail,
            "Website", tbGeneralWebsite, Nothing, cbConfigGeneralAutoprint, Nothing, cbConfigGeneralUseBidScreen,
            Nothing, cbConfigShowDriverPay, "Ticket template", lvConfigGeneralTemplate)

        ' Configure: Companies, Materials, Pits, Drivers
        ccCustomer = New CustomerControl
        tpConfigCompanies = Page("Companies", ccCustomer)
        tbMaterialMaterial = New Lorravo.Controls.TextBox
        tpConfigMaterials = Page("Materials")
        Lay(tpConfigMaterials, "Material", tbMaterialMaterial)
        ccLocation = New LocationControl
        tpConfigPits = Page("Pits", ccLocation)
        ccDriver = New DriverControl
        tpConfigDrivers = Page("Drivers", ccDriver)

        ' Configure: Accounting
        rbAccountingSoftwareNone = Make(Of RadioButton)("None")
        rbAccountingSoftwareQuickbooks = Make(Of RadioButton)("QuickBooks (file)")
        rbAccountingSoftwareQuickbooksIntegrated = Make(Of RadioButton)("QuickBooks (integrated)")
        rbAccountingSoftwareCSV = Make(Of RadioButton)("CSV")
        rbAccountingSoftwarePeachtree = Make(Of RadioButton)("Peachtree")
        rbAccountingSoftwareMyOB = Make(Of RadioButton)("MYOB")
        rbAccountingSoftwareAccPak = Make(Of RadioButton)("AccPac")
        ' Peachtree, MYOB and AccPac have no export: shown, not enabled for selection.
        rbAccountingSoftwarePeachtree.Enabled = False : rbAccountingSoftwareMyOB.Enabled = False : rbAccountingSoftwareAccPak.Enabled = False
        btnBrowseForAccountingFile = Make(Of Button)("Browse...")
        tbAccountingTax1Label = New Lorravo.Controls.TextBox : tbAccountingTax1Percent = New Lorravo.Controls.TextBox
        tbAccountingTax2Label = New Lorravo.Controls.TextBox : tbAccountingTax2Percent = New Lorravo.Controls.TextBox
        btnAccountingExport = Make(Of Button)("Export")
        lvAccounts = Cols(New GlacialComponents.Controls.GlacialList, "Description", "Name", "Number")
        tpConfigAccounting = Page("Accounting")
        ' The seven choices share one panel, so checking one clears the others.
        Dim rbs As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        rbs.Controls.AddRange(New Control() {rbAccountingSoftwareNone, rbAccountingSoftwareQuickbooks, rbAccountingSoftwareQuickbooksIntegrated,
            rbAccountingSoftwareCSV, rbAccountingSoftwarePeachtree, rbAccountingSoftwareMyOB, rbAccountingSoftwareAccPak})
        Lay(tpConfigAccounting, Nothing, rbs, "QuickBooks file", btnBrowseForAccountingFile,
            "Tax 1 label", tbAccountingTax1Label, "Tax 1 %", tbAccountingTax1Percent, "Tax 2 label", tbAccountingTax2Label,
            "Tax 2 %", tbAccountingTax2Percent, Nothing, btnAccountingExport, "G/L accounts", lvAccounts)

        ' The Configure tabs get their pages before the field takes the control, so its SelectionChanged handler
        ' (which opens each page's screen) does not run while the form is built.
        Dim tc As New Crownwood.Magic.Controls.TabControl With {.Dock = DockStyle.Fill}
        tc.TabPages.AddRange(New TabPage() {tpConfigGeneral, tpConfigCompanies, tpConfigMaterials, tpConfigPits, tpConfigDrivers, tpConfigAccounting})
        tcConfigure = tc
        tpConfigure = Page("Configure", tcConfigure)

        TabControl1 = New Crownwood.Magic.Controls.TabControl With {.Dock = DockStyle.Fill}
        TabControl1.TabPages.AddRange(New TabPage() {tpOverview, tpBids, tpTickets, tpQuickTicket, tpReceipts, tpInvoices, tpReports, tpConfigure})

        Text = "ITS"
        Size = New Size(1000, 740)
        Menu = MainMenu1
        Controls.AddRange(New Control() {TabControl1, taskMain, tbMain, sbMain})
    End Sub

    ''' <summary>
    ''' Creates a titled tab page. When a control is given, it is docked to fill the whole page, so
    ''' one control can make up the page.
    ''' </summary>
    Private Function Page(ByVal title As String, Optional ByVal fill As Control = Nothing) As Crownwood.Magic.Controls.TabPage
        Page = New Crownwood.Magic.Controls.TabPage With {.Title = title}
        If fill IsNot Nothing Then
            fill.Dock = DockStyle.Fill
            Page.Controls.Add(fill)
        End If
    End Function

    ''' <summary>
    ''' Builds any button-style control with the given text, sized to fit that text.
    ''' </summary>
    Private Function Make(Of T As {ButtonBase, New})(ByVal text As String) As T
        Make = New T With {.Text = text, .AutoSize = True}
    End Function

    ''' <summary>
    ''' Sets the list to details view with full-row selection and a 600×150 size, and adds one
    ''' 90-pixel column per name. It returns the same list so it can be built inline.
    ''' </summary>
    Private Function Cols(ByVal lv As ListView, ByVal ParamArray names() As String) As ListView
        lv.View = View.Details
        lv.FullRowSelect = True
        lv.Size = New Size(600, 150)
        For Each n As String In names
            lv.Columns.Add(n, 90)
        Next
        Return lv
    End Function

    ' Puts (caption, control) pairs on a page, flowing left to right. A Nothing caption leaves the control alone;
    ' lists, tab controls and user controls take a line of their own.
    Private Sub Lay(ByVal page As Control, ByVal ParamArray items() As Object)
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        ' Items must come in caption/control pairs; items(i) is the caption and items(i + 1) the
        ' control.
        For i As Integer = 0 To items.Length - 1 Step 2
            Dim c As Control = items(i + 1), pair As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
            If items(i) IsNot Nothing Then pair.Controls.Add(New Label With {.Text = items(i), .Width = 90})
            ' Text and combo boxes are widened to 160; other controls keep their own size.
            If TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox Then c.Width = 160
            pair.Controls.Add(c)
            flow.Controls.Add(pair)
            If TypeOf c Is ListView OrElse TypeOf c Is UserControl OrElse TypeOf c Is TabControl Then
                ' Each pair adds one panel, so index i \ 2 - 1 is the previous pair. For example,
                ' i = 4 gives index 1. Breaking after it puts this control on a new line, and
                ' breaking after this pair pushes the next one down.
                If i > 0 Then flow.SetFlowBreak(flow.Controls(i \ 2 - 1), True)
                flow.SetFlowBreak(pair, True)
            End If
        Next
        page.Controls.Add(flow)
    End Sub

    ' An adapter on a typed table: SELECT * (WHERE filter = @filter when a filter column is named), and
    ' INSERT / UPDATE / DELETE over the table's own columns, keyed on key. An AutoIncrement key is left to
    ' the server and read back after the insert, so the row gets its new ID.
    Private Function Adapter(ByVal t As DataTable, ByVal key As String, Optional ByVal filter As String = Nothing) As SqlClient.SqlDataAdapter
        Dim identity As Boolean = t.Columns.Contains(key) AndAlso t.Columns(key).AutoIncrement
        Dim cols As New System.Collections.Generic.List(Of String), sets As New System.Collections.Generic.List(Of String)
        For Each c As DataColumn In t.Columns
            ' Auto-increment columns are left out of both the INSERT list and the SET list, so the
            ' server assigns them.
            If Not c.AutoIncrement Then cols.Add(c.ColumnName) : sets.Add("[" & c.ColumnName & "]=@" & c.ColumnName)
        Next
        Dim tbl As String = "[" & t.TableName & "]", where As String = " WHERE [" & key & "]=@" & key
        Dim da As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand("SELECT * FROM " & tbl))
        If filter IsNot Nothing Then
            da.SelectCommand.CommandText &= " WHERE [" & filter & "]=@" & filter
            ' The filter value is an Int, and the caller must set it before Fill.
            da.SelectCommand.Parameters.Add("@" & filter, SqlDbType.Int)
        End If
        da.InsertCommand = Cmd("INSERT INTO " & tbl & " ([" & String.Join("],[", cols) & "]) VALUES (@" & String.Join(",@", cols) & ")" &
                               If(identity, ";SELECT @@IDENTITY AS [" & key & "]", ""), cols)
        ' Here the key becomes an UPDATE parameter, used only by the WHERE clause; a key that is
        ' not auto-increment is already in cols.
        If identity Then cols.Add(key)
        da.UpdateCommand = Cmd("UPDATE " & tbl & " SET " & String.Join(",", sets) & where, cols)
        da.DeleteCommand = Cmd("DELETE FROM " & tbl & where, New String() {key})
        ' This maps Fill's default "Table" onto the typed table's name.
        da.TableMappings.Add("Table", t.TableName)
        Return da
    End Function

    Private Function Cmd(ByVal sql As String, ByVal cols As System.Collections.Generic.IEnumerable(Of String)) As SqlClient.SqlCommand
        Dim c As New SqlClient.SqlCommand(sql)
        For Each n As String In cols
            ' SourceColumn binds each parameter to that column of the row being saved; DBNull is
            ' only its starting value.
            c.Parameters.AddWithValue("@" & n, DBNull.Value).SourceColumn = n
        Next
        Return c
    End Function
End Class
