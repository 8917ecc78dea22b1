' Runs the main form's startup: it shows a progress form, connects to the database, enforces
' licensing, points every data adapter at the shared connection, fills the in-memory tables, links
' controls to columns through data binders, and picks the start screen from preferences. Main_Load
' works in a fixed order. The connection must exist before the license queries and adapter setup.
' UnNullDT sets column defaults before any rows are filled. The config table must be filled before
' preferences and tax values are read from its first row. License failures end the application
' instead of returning from Load.
Imports Lorravo.Data.SqlClient
Imports Lorravo.Common
Imports MagicLibrary.Patterns.Gof.Behavioral
Imports Lorravo.ITS.EDI
Imports Lorravo.ITS.ITSDB
Imports Lorravo.Symbology
Imports Lorravo.Symbology.BarcodeImageGenerator
Imports System.Drawing.Drawing2D
Imports Lorravo.Data
Imports Lorravo.Auth
Imports Lorravo.Reports
Imports Lorravo.Licensing
Imports WK = Lorravo.ITS.WeeklyKeys
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the class can handle its Tick through a Handles clause; it does
    ''' nothing until Main_Load sets its interval and enables it.
    ''' </summary>
    Private WithEvents timerUpdateLicense As New System.Windows.Forms.Timer

#Region "Load/Close Form"

    ''' <summary>
    ''' The progress form is given 10 steps, and this method calls FinishStep exactly 10 times: two
    ''' before the fills, six inside the fill block, and two after the bindings and start-screen
    ''' setup.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The current cursor is kept so it can be put back at the end, after the wait cursor has
        ' covered the whole load.
        Dim temp As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Dim fLoad As New frmLoad(sVersion, True)
        fLoad.Show()

        fLoad.SetSteps(10)
        ' Lets the progress form paint before the blocking connection call that follows.
        Application.DoEvents()

        'Connect The Databases
        Database.ConnectToServer(Me, fLoad)

        ' Both cnTrucking and db are taken from Common.Connection after ConnectToServer has run,
        ' so the code below shares that single connection object.
        cnTrucking = Common.Connection

        db = New ITSDB.ITSDB(Common.Connection)

        'The handling of Lorravo & netlicense.  This block keeps things locked down tight in theory.
        license.CheckNetLicense(Common.Connection, Me.sProduct, Me.sVersion)

        'If the serial number is somehow changed, this checks and sets the license.
        'This occurs when the demo comes expired and an address is entered.  It's the quickest way to more ITS. :-)
        If license.IsDemo Then
            'Check with the local license to verify if there are in fact more licenses, if so, use it.
            license.CheckLocalLicense(Me.sProduct, Me.sVersion)
            ' The network license is written only when the local check has cleared demo status; a
            ' still-demo result leaves it untouched.
            If Not license.IsDemo Then
                license.SetNetLicense(Common.Connection)
            End If
        End If

        Dim serialnum As String = license.SerialNumber
        ' Shows at most the first 8 characters on the progress form, e.g. a 12-character serial
        ' appears as its first 8, while a 6-character one is shown whole.
        If serialnum.Length > 8 Then
            serialnum = serialnum.Substring(0, 8)
        End If
        fLoad.SetSerial(serialnum)

        'update the license if necessary
        Me.timerUpdateLicense.Interval = 60000 '60 seconds in ms.
        ' A Windows Forms timer, so its ticks arrive on the UI thread every 60000 ms once enabled.
        Me.timerUpdateLicense.Enabled = True

        'DataAdapters
        daAccounting.SelectCommand.Connection = Common.Connection
        ' Every command of every adapter gets the same connection; a new adapter or command left
        ' out of this list keeps whatever connection it had before.
        daAccounting.InsertCommand.Connection = Common.Connection
        daAccounting.UpdateCommand.Connection = Common.Connection
        daAccounting.DeleteCommand.Connection = Common.Connection

        daBidDetails.SelectCommand.Connection = Common.Connection
        daBidDetails.InsertCommand.Connection = Common.Connection
        daBidDetails.UpdateCommand.Connection = Common.Connection
        daBidDetails.DeleteCommand.Connection = Common.Connection

        daBids.SelectCommand.Connection = Common.Connection
        daBids.InsertCommand.Connection = Common.Connection
        daBids.UpdateCommand.Connection = Common.Connection
        daBids.DeleteCommand.Connection = Common.Connection

        daCompanies.SelectCommand.Connection = Common.Connection
        daCompanies.InsertCommand.Connection = Common.Connection
        daCompanies.UpdateCommand.Connection = Common.Connection
        daCompanies.DeleteCommand.Connection = Common.Connection

        daConfig.SelectCommand.Connection = Common.Connection
        daConfig.InsertCommand.Connection = Common.Connection
        daConfig.UpdateCommand.Connection = Common.Connection
        daConfig.DeleteCommand.Connection = Common.Connection

        daDrivers.SelectCommand.Connection = Common.Connection
        daDrivers.InsertCommand.Connection = Common.Connection
        daDrivers.UpdateCommand.Connection = Common.Connection
        daDrivers.DeleteCommand.Connection = Common.Connection

        daInvoices.SelectCommand.Connection = Common.Connection
        daInvoices.InsertCommand.Connection = Common.Connection
        daInvoices.UpdateCommand.Connection = Common.Connection
        daInvoices.DeleteCommand.Connection = Common.Connection
        ' A second invoice adapter, wired the same way as daInvoices.
        daInvoicesByID.SelectCommand.Connection = Common.Connection
        daInvoicesByID.InsertCommand.Connection = Common.Connection
        daInvoicesByID.UpdateCommand.Connection = Common.Connection
        daInvoicesByID.DeleteCommand.Connection = Common.Connection

        daInvPayments.SelectCommand.Connection = Common.Connection
        daInvPayments.InsertCommand.Connection = Common.Connection
        daInvPayments.UpdateCommand.Connection = Common.Connection
        daInvPayments.DeleteCommand.Connection = Common.Connection

        daMaterials.SelectCommand.Connection = Common.Connection
        daMaterials.InsertCommand.Connection = Common.Connection
        daMaterials.UpdateCommand.Connection = Common.Connection
        daMaterials.DeleteCommand.Connection = Common.Connection

        daPits.SelectCommand.Connection = Common.Connection
        daPits.InsertCommand.Connection = Common.Connection
        daPits.UpdateCommand.Connection = Common.Connection
        daPits.DeleteCommand.Connection = Common.Connection

        daReceipts.SelectCommand.Connection = Common.Connection
        daReceipts.InsertCommand.Connection = Common.Connection
        daReceipts.UpdateCommand.Connection = Common.Connection
        daReceipts.DeleteCommand.Connection = Common.Connection

        daTickets.SelectCommand.Connection = Common.Connection
        daTickets.InsertCommand.Connection = Common.Connection
        daTickets.UpdateCommand.Connection = Common.Connection
        daTickets.DeleteCommand.Connection = Common.Connection

        daTrucks.SelectCommand.Connection = Common.Connection
        daTrucks.InsertCommand.Connection = Common.Connection
        daTrucks.UpdateCommand.Connection = Common.Connection
        daTrucks.DeleteCommand.Connection = Common.Connection


        TabControl1.Height = Height * 2
        TabControl1.Width = Width


        'check the number of allowed net connections

        Try
            ' In demo mode the limit is on data, not users: with 101 rows in tblTicket the trial
            ' ends, while exactly 100 still passes.
            If license.IsDemo Then
                Dim sqlComm As New System.Data.SqlClient.SqlCommand("SELECT COUNT(Ticket_ID) FROM tblTicket;", cnTrucking)
                ' COUNT always returns one row, so ExecuteScalar yields a number even when the
                ' table is empty.
                Dim d As Integer = CInt(sqlComm.ExecuteScalar())
                If d > 100 Then
                    MsgBox("Your trial software has expired.  Please contact Lorravo Information Technologies, Inc. for a new license.", _
                                  MsgBoxStyle.Exclamation)
                    End
                End If
            Else
                'Connections from the hosted server's address are not counted against the user count.
                Dim sqlCommand As New System.Data.SqlClient.SqlCommand("select count(distinct hostname) from master.dbo.sysprocesses where db_name(dbid) like 'ITS%' and hostname <> '' and hostname <> @ip;", cnTrucking)
                ' Counts distinct client host names across sessions on databases whose names start
                ' with ITS. A Nothing address becomes an empty string, and since empty host names
                ' are already excluded, that excludes nothing more.
                sqlCommand.Parameters.AddWithValue("@ip", If(Common.LorravoIP, ""))
                Dim i As Integer = CInt(sqlCommand.ExecuteScalar)
                ' The check is strictly greater than, e.g. with NumLicenses = 5, five hosts pass
                ' and a sixth ends the application.
                If i > license.NumLicenses Then
                    MsgBox("You have exceeded the number of allowable licenses (" & CStr(i) & " of " & CStr(license.NumLicenses) & ") on your network for serial number '" & license.SerialNumber & "'.  Please contact Lorravo Information Technologies, Inc. for an upgrade.", _
                           MsgBoxStyle.Exclamation)
                    End
                End If
            End If
        Catch ex As Exception
            ' Any exception in either branch, such as a failed count query, is logged and also
            ' ends the application, so a license problem cannot fall through to a normal start.
            LogError(ex)
            MsgBox("There was an error while retrieving your license key.  Please contact Lorravo Information Technologies, Inc. for a new license.", MsgBoxStyle.Exclamation)
            End
        End Try


        fLoad.FinishStep()

        ' Runs before any Fill so nulls read from the database load without constraint errors. It
        ' also gives rows added later typed defaults; receipts, tickets, invoices and bids are
        ' prepared here but not filled.
        UnNullDT(dsConfig.tblConfig)
        UnNullDT(dsBids.tblBid)
        UnNullDT(dsBidDetails.tblBid_Detail)
        UnNullDT(dsTickets.tblTicket)
        UnNullDT(dsCompanies.tblCust)
        UnNullDT(dsDrivers.tblDriver)
        UnNullDT(dsMaterials.tblMaterial)
        UnNullDT(dsPits.tblPit)
        UnNullDT(dsInvoices.tblInvoice)
        UnNullDT(dsReceipts.tblReceipt)
        UnNullDT(dsAccounting.tblGLAccounts)
        fLoad.FinishStep()

        'populate all memory-resident tables
        Try
            ' Config is filled first because its first row drives preferences and tax settings
            ' below; each fill is followed by one progress step.
            daConfig.Fill(dsConfig.tblConfig)
            fLoad.FinishStep()
            daCompanies.Fill(dsCompanies.tblCust)
            fLoad.FinishStep()
            daMaterials.Fill(dsMaterials.tblMaterial)
            fLoad.FinishStep()
            daDrivers.Fill(dsDrivers.tblDriver)
            fLoad.FinishStep()
            daPits.Fill(dsPits.tblPit)
            fLoad.FinishStep()
            daAccounting.Fill(dsAccounting.tblGLAccounts)
            fLoad.FinishStep()

        Catch x As Exception
            ' Rethrown with a context message and the original exception as InnerException, so the
            ' rest of Load does not run.
            Throw New Exception("Error while loading the memory-resident tables from the database", x)
        End Try

        ' Reads the first config row, so the config table must hold at least one row; an empty
        ' table throws here.
        Common.prefs.InitDBPrefs(dsConfig.Tables(0).Rows(0))

        'dbBids
        dbBids = New Lorravo.Controls.DataBinder
        ' Each AddBinding pairs a control with a column name and a third string that is Text, Num
        ' or Value, depending on the control.
        dbBids.AddBinding(tbBidID, "Bid_ID", "Num")
        dbBids.AddBinding(dtpBidDate, "BidDate", "Text")
        dbBids.AddBinding(tbBidComment, "Comment", "Text")
        dbBids.AddBinding(tbBidJobNumber, "JobNum", "Text")
        dbBids.AddBinding(tbBidPONumber, "PONum", "Text")
        dbBids.AddBinding(tbBidToLocation, "ToLocation", "Text")
        dbBids.AddBinding(tbBidFromLocation, "FromLocation", "Text")
        dbBids.AddBinding(tbBidVerify1, "Verify1", "Text")
        dbBids.AddBinding(tbBidVerify2, "Verify2", "Text")
        dbBids.AddBinding(tbBidVerify3, "Verify3", "Text")

        'dbBidCompany
        dbBidCompany = New Lorravo.Controls.DataBinder
        dbBidCompany.AddBinding(cbBidCompany, "Company", "Text")
        dbBidCompany.AddBinding(tbBidAddress, "Address1", "Text")
        dbBidCompany.AddBinding(tbBidAddress2, "Address2", "Text")
        dbBidCompany.AddBinding(tbBidCity, "City", "Text")
        dbBidCompany.AddBinding(tbBidState, "State", "Text")
        dbBidCompany.AddBinding(tbBidZip, "Zip", "Text")
        dbBidCompany.AddBinding(tbBidTaxNumber, "TaxNumber", "Text")
        dbBidCompany.AddBinding(tbBidPhone, "Phone", "Text")

        'dbBidMaterial
        dbBidMaterial = New Lorravo.Controls.DataBinder

        'dbTickets
        dbTickets = New Lorravo.Controls.DataBinder
        dbTickets.AddBinding(lblTicketBidNum, "JobNum", "Num")
        dbTickets.AddBinding(dtpTicketDay, "JobDate", "Text")
        dbTickets.AddBinding(tbTicketTruckNum, "TruckNum", "Text")
        dbTickets.AddBinding(tbTicketLotNum, "BillingNum", "Text")
        dbTickets.AddBinding(tbTicketDriverHours, "PayrollHours", "Num")
        dbTickets.AddBinding(tbTicketPitTicket, "ShipperNum", "Num")
        dbTickets.AddBinding(tbTicketFrom, "FromLocation", "Text")
        dbTickets.AddBinding(tbTicketTo, "ToLocation", "Text")
        dbTickets.AddBinding(tbTicketTicket, "Load_TimeTicketNum", "Num")
        dbTickets.AddBinding(tbTicketTruckQty, "TruckQty", "Num")
        dbTickets.AddBinding(tbTicketTotal, "Total", "Value")
        dbTickets.AddBinding(tbTicketDriverRate, "DriverRate", "Value")
        dbTickets.AddBinding(tbTicketDriverGross, "DriverGross", "Value")
        dbTickets.AddBinding(tbTicketBrokerRate, "BrokerTrucking", "Value")
        dbTickets.AddBinding(tbTicketMaterialTotal, "MaterialTotal", "Value")
        dbTickets.AddBinding(tbTicketTruckingTotal, "TruckingTotal", "Value")
        dbTickets.AddBinding(tbTicketTax, "Tax", "Value")
        dbTickets.AddBinding(tbTicketGrossWeight, "Gross", "Num")
        dbTickets.AddBinding(tbTicketTareWeight, "Tare", "Num")
        dbTickets.AddBinding(tbTicketNetWeight, "Net", "Num")

        'dbTicketPit
        dbTicketPit = New Lorravo.Controls.DataBinder

        'dbTicketDriver
        dbTicketDriver = New Lorravo.Controls.DataBinder

        'dbInvoices
        dbInvoices = New Lorravo.Controls.DataBinder
        dbInvoices.AddBinding(tbInvoiceInvoiceNumber, "InvoiceNum", "Text")
        dbInvoices.AddBinding(tbInvoiceDate, "InvoiceDate", "Text")
        dbInvoices.AddBinding(tbInvoiceCustomerNumber, "Company_ID", "Text")
        dbInvoices.AddBinding(tbInvoiceBidNumber, "Bid_ID", "Text")
        dbInvoices.AddBinding(tbInvoiceTo, "To_Location", "Text")
        dbInvoices.AddBinding(tbInvoiceFrom, "From_Pit", "Text")
        dbInvoices.AddBinding(tbInvoiceLoads, "Loads", "Text")
        dbInvoices.AddBinding(tbInvoiceTons, "Tons", "Text")
        dbInvoices.AddBinding(tbInvoiceYards, "Yards", "Text")
        dbInvoices.AddBinding(tbInvoiceHours, "Hours", "Text")
        dbInvoices.AddBinding(tbInvoiceSubtotal, "InvoiceAmount", "Value")
        dbInvoices.AddBinding(tbInvoiceTax, "Tax", "Value")
        dbInvoices.AddBinding(tbInvoiceSurcharge, "FuelSurcharge", "Value")
        dbInvoices.AddBinding(tbInvoiceTotal, "TotalAmount", "Value")
        dbInvoices.AddBinding(tbInvoiceDiscounts, "Discounts", "Value")
        dbInvoices.AddBinding(tbInvoiceBalance, "InvoiceBalance", "Value")
        dbInvoices.AddBinding(tbInvoicePayments, "Payments", "Value")

        'dbConfig
        dbConfig = New Lorravo.Controls.DataBinder
        dbConfig.AddBinding(tbGeneralTitleOfCompany, "TitleOfCompany", "Text")
        dbConfig.AddBinding(tbGeneralAddress1, "Address1", "Text")
        dbConfig.AddBinding(tbGeneralAddress2, "Address2", "Text")
        dbConfig.AddBinding(tbGeneralCityStateZip, "CityStateZip", "Text")
        dbConfig.AddBinding(tbGeneralPhone, "Phone", "Text")
        dbConfig.AddBinding(tbGeneralFax, "Fax", "Text")
        dbConfig.AddBinding(tbGeneralEmail, "Email", "Text")
        dbConfig.AddBinding(tbGeneralWebsite, "Website", "Text")

        'dbMaterials
        dbMaterials = New Lorravo.Controls.DataBinder
        dbMaterials.AddBinding(tbMaterialMaterial, "Material", "Text")

        'dbAccounting
        dbAccounting6 = New Lorravo.Controls.DataBinder
        dbAccounting6.AddBinding(tbAccountingTax1Label, "Tax1Label", "Text")
        dbAccounting7 = New Lorravo.Controls.DataBinder
        dbAccounting7.AddBinding(tbAccountingTax1Percent, "Tax1Percent", "Num")
        dbAccounting8 = New Lorravo.Controls.DataBinder
        dbAccounting8.AddBinding(tbAccountingTax2Label, "Tax2Label", "Text")
        dbAccounting9 = New Lorravo.Controls.DataBinder
        dbAccounting9.AddBinding(tbAccountingTax2Percent, "Tax2Percent", "Num")

        'hack to fix error about DBNull
        dsBids.tblBid.Columns(0).AllowDBNull = True
        dsBidDetails.tblBid_Detail.Columns(0).AllowDBNull = True

        fLoad.FinishStep()

        'we need to set this after initializing the database
        Dim configRow As Config.tblConfigRow = CType(dsConfig.tblConfig.Rows(0), Config.tblConfigRow)
        ccTicket.Tax1Label = configRow.Tax1Label
        ccTicket.Tax2Label = configRow.Tax2Label
        ' Percentages are stored as whole numbers and converted to fractions, e.g. 7.5 becomes
        ' 0.075.
        ccTicket.Tax1 = configRow.Tax1Percent / 100
        ccTicket.Tax2 = configRow.Tax2Percent / 100

        'which way do we want to start up?
        If prefs.UseBidScreen = True Then
            tbMain.Buttons(2).Visible = False
            InitBids()
        Else
            tbMain.Buttons(0).Visible = False
            tbMain.Buttons(1).Visible = False
            InitQuickTickets()
        End If

        ' One preference drives both the config checkbox and the ticket control, so they start in
        ' agreement.
        cbConfigShowDriverPay.Checked = prefs.Ticket_EnterDriverPay
        ccTicket.ShowDriverPay = prefs.Ticket_EnterDriverPay

        fLoad.FinishStep()

        ' Blocks the UI thread for one second so the finished progress form stays visible before
        ' it closes.
        System.Threading.Thread.Sleep(1000)
        fLoad.Close()

        Cursor.Current = temp

    End Sub

    ''' <summary>
    ''' Runs over every column that is not auto-increment: it sets a default for string, boolean,
    ''' date, decimal, 16-bit and 32-bit integer columns and allows nulls. Other types, such as
    ''' Double or Int64, become nullable but get no default.
    ''' </summary>
    Public Sub UnNullDT(ByRef dt As DataTable)
        For Each dc As DataColumn In dt.Columns
            If Not dc.AutoIncrement Then
                ' Type.GetType returns the single runtime Type object for each name, so Is
                ' compares the column's type by identity.
                If dc.DataType Is System.Type.GetType("System.String") Then
                    dc.DefaultValue = ""
                End If
                If dc.DataType Is System.Type.GetType("System.Boolean") Then
                    dc.DefaultValue = False
                End If
                If dc.DataType Is System.Type.GetType("System.DateTime") Then
                    ' Date.Now is evaluated once, when this runs, so every row added later in the
                    ' session gets the load time rather than its own creation time.
                    dc.DefaultValue = Date.Now
                End If
                If dc.DataType Is System.Type.GetType("System.Decimal") Then
                    dc.DefaultValue = 0
                End If
                If dc.DataType Is System.Type.GetType("System.Int16") Then
                    dc.DefaultValue = 0
                End If
                If dc.DataType Is System.Type.GetType("System.Int32") Then
                    dc.DefaultValue = 0
                End If
                ' Set on every non-auto-increment column, including types that got no default
                ' above.
                dc.AllowDBNull = True
            End If
        Next
    End Sub

#End Region

End Class
