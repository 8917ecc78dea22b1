' Shared helpers and data access for a desktop program that works against SQL Server. Common holds
' state for the whole program, including preferences and the single open SqlConnection, along with
' file logging, error mail, process launching, string and currency helpers and the general ledger
' account numbers. Database.ConnectToServer reads the server settings from the registry and
' retries until a connection opens. It then attaches the default databases if the chosen one is
' missing, switches to it and reads its version. ConnectToServer must run before the other
' Database members and Customer, which use Common.Connection, while Customer wraps a customer row
' and writes payment rows with paired journal entries inside a transaction.
Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Dns
Imports System.Windows.Forms.Form
Imports Microsoft.Win32

Public Class Common

    ''' <summary>
    ''' Customer reads AccountingSoftware from these preferences; any value above zero turns on the
    ''' general ledger journal entries.
    ''' </summary>
    Public Shared prefs As New Preferences

    Private Shared logstream As StreamWriter
    ''' <summary>
    ''' StartBusy saves the cursor here and StopBusy restores it, so calls must be paired and not
    ''' nested: a second StartBusy would save the wait cursor, and StopBusy would then leave the
    ''' wait cursor showing.
    ''' </summary>
    Public Shared currentCursor As Cursor

    Public Shared ConnectionString As String
    ''' <summary>
    ''' Set and opened by Database.ConnectToServer; every Database command and Customer query runs
    ''' on this one connection.
    ''' </summary>
    Public Shared Connection As SqlConnection
    Public Shared LorravoIP As String = "203.0.113.10"

    Sub New()
    End Sub

    Public Shared Sub StartBusy()
        currentCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
    End Sub
    Public Shared Sub StopBusy()
        Cursor.Current = currentCursor
    End Sub
    ''' <summary>
    ''' Recurses through InnerException, adding one message and stack block per level; the innermost
    ''' call gets Nothing and returns Nothing, which concatenates as empty text, so an exception
    ''' with one inner exception gives two blocks and a final empty inner exception header.
    ''' </summary>
    Public Shared Function ExceptionToString(ByRef ex As System.Exception) As String
        If ex Is Nothing Then Return Nothing
        Return "----- Message -----" & vbNewLine & _
            ex.Message & vbNewLine & _
            "----- Stack Trace -----" & vbNewLine & _
            ex.StackTrace & vbNewLine & _
            "----- Inner exception ------" & vbNewLine & _
            ExceptionToString(ex.InnerException)
    End Function
    ''' <summary>
    ''' The file is opened in append mode, written once and closed on every call, so no handle stays
    ''' open between calls and logstream is always Nothing on return.
    ''' </summary>
    Public Shared Sub Log(ByVal text As String)
        If logstream Is Nothing Then
            logstream = File.AppendText("C:\ITS.LOG")
        End If
        logstream.WriteLine(Now & ":" & vbNewLine & text)
        logstream.Close()
        logstream = Nothing
    End Sub
    ''' <summary>
    ''' Sends the formatted exception through System.Web.Mail and thanks the user on success; a
    ''' failure is written to the log file and not rethrown, so the caller never sees it.
    ''' </summary>
    Public Shared Sub EmailError(ByRef ex As System.Exception)
        Try
            Dim lmsg As New MailMessage
            lmsg.To = "support@company.example"
            lmsg.From = "support@company.example"
            ' The subject carries the running product version and the current time so that reports
            ' can be told apart.
            lmsg.Subject = "ITS v" & Application.ProductVersion & " Error report on " & Now & "."
            ' Under Mono the stack trace's lines end in a bare LF, which mail servers refuse: CRLF throughout.
            lmsg.Body = ExceptionToString(ex).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            SmtpMail.SmtpServer = "mail.company.example"
            SmtpMail.Send(lmsg)
            MsgBox("Thank you for submitting this report.  Lorravo Technical Support will research your current issue.", _
                MsgBoxStyle.Information Or MsgBoxStyle.OKOnly)
        Catch ex2 As Exception
            ' Any failure while building or sending the mail ends here, including a missing SMTP
            ' server.
            Log("There was a problem while sending the error information.  Please make sure that you are connected to " _
            & "the itnernet and that there aren't any antivirus software or firewalls blocking access to the internet.  " _
            & "The error is as follows:" & vbNewLine & _
            ExceptionToString(ex2))
        End Try
    End Sub
    Public Shared Sub LogError(ByRef ex As System.Exception)
        Log("Exception in program:" & vbNewLine & Common.ExceptionToString(ex))
    End Sub

    ''' <summary>
    ''' A Win32Exception from Process.Start leads to a second try through xdg-open, with the name
    ''' wrapped in quotes so paths with spaces stay one argument.
    ''' </summary>
    Public Shared Sub StartProcess(ByVal name As String)
        Dim proc As New Process
        Try
            Process.Start(name)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono on Linux does not hand a document or link to the desktop's opener itself.
            Process.Start("xdg-open", """" & name & """")
        End Try
    End Sub
    ''' <summary>
    ''' Asks each process with this name to close its main window rather than killing it; DoEvents
    ''' lets this program's own messages run between requests.
    ''' </summary>
    Public Shared Sub StopProcess(ByVal name As String)
        Dim p As Process
        For Each p In GetProcessesByName(name)
            If Not p.CloseMainWindow Then
            End If
            Application.DoEvents()
        Next
    End Sub
    Public Shared Function GetProcesses() As Process()
        Dim p As New Process
        Return Process.GetProcesses
    End Function
    Public Shared Function GetProcessesByName(ByVal name As String) As Process()
        Dim p As New Process
        Return Process.GetProcessesByName(name)
    End Function

    ''' <summary>
    ''' Splits without regard to case, e.g. s="aXXbxxc", d="xx": index 1 adds "a" and leaves "bxxc",
    ''' index 1 adds "b" and leaves "c", then -1 ends the loop and "c" is added. A trailing
    ''' delimiter gives a trailing empty item. d must not be empty, because IndexOf of an empty
    ''' string is 0 and s would never shrink.
    ''' </summary>
    Public Shared Function SplitString(ByVal s As String, ByVal d As String) As ArrayList
        Dim Index As Integer
        Dim result As New ArrayList
        Index = s.ToLower.IndexOf(d.ToLower)
        While Index >= 0
            result.Add(s.Substring(0, Index))
            s = s.Remove(0, Index + d.Length)
            Index = s.ToLower.IndexOf(d.ToLower)
        End While
        result.Add(s)
        Return result
    End Function

    ''' <summary>
    ''' Strips "$" and "," and lets Val read the leading number, e.g. "$1,234.50" becomes "1234.50"
    ''' and then 1234.5. Val returns 0 when the text does not begin with a number, so "(5.00)" gives
    ''' 0.
    ''' </summary>
    Public Shared Function GetNumFromCur(ByVal s As String) As Decimal
        Return Val(s.Replace("$", "").Replace(",", ""))
    End Function
    Public Shared Function GetCurFromNum(ByVal d As Decimal) As String
        ' The "C" format uses the current culture's currency symbol, separators and negative
        ' pattern.
        Return String.Format("{0:C}", d)
    End Function

    ''' <summary>
    ''' Account numbers stored in journal rows; AddCredit posts to SalesReturnsAndAllowances and
    ''' CustomerCredits, and AddOverpayment posts to Cash and CustomerOverpayments.
    ''' </summary>
    Public Enum GLAccounts
        Cash = 1
        AccountsReceivable = 2
        SalesTrucking = 3
        SalesMaterial = 4
        SalesTax1 = 5
        SalesTax2 = 6
        CustomerOverpayments = 7
        CustomerCredits = 8
        CustomerFinanceCharges = 9
        SalesReturnsAndAllowances = 10
    End Enum

End Class

Public Class Customer
    Inherits ITSDB.tblCustRow

    ''' <summary>
    ''' Used for every query and for the transactions in AddCredit and AddOverpayment.
    ''' </summary>
    Private db As ITSDB.ITSDB

    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef cust As ITSDB.tblCustRow)
        Me.db = db
        UpdateMyBase(cust)
    End Sub

    ''' <summary>
    ''' Copies each public property of the given row onto this object by name through reflection. A
    ''' property that cannot be set keeps its default, and that includes a property with no match on
    ''' this type, where pi2 is Nothing and the call throws.
    ''' </summary>
    Private Sub UpdateMyBase(ByRef item As ITSDB.tblCustRow)
        For Each pi1 As System.Reflection.PropertyInfo In item.GetType.GetProperties
            Dim pi2 As System.Reflection.PropertyInfo
            pi2 = Me.GetType.GetProperty(pi1.Name)
            Try
                pi2.SetValue(Me, pi1.GetValue(item, Nothing), Nothing)
            Catch ex As Exception
                'Go with the default value
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Sums payment rows that are credits and not applied to an invoice (InvoiceNum=0), which are
    ''' the rows AddCredit writes; no matching rows gives 0.
    ''' </summary>
    Public ReadOnly Property AvailableCredit() As Decimal
        Get
            Try
                Dim total As Decimal = 0
                For Each ipr As ITSDB.tblInvPaymentRow In db.tblInvPaymentCollection.GetAsArray("CustomerID=" & Me.Company_ID & " AND IsCredit=1 AND InvoiceNum=0", Nothing)
                    total += ipr.PaymentAmount
                Next
                Return total
            Catch ex As Exception
                Throw New Exception("Exception in Customer.AvailableCredit", ex)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Sums UnallocatedPayment over all receipts of this company; no receipts gives 0.
    ''' </summary>
    Public ReadOnly Property AvailableOverpayment() As Decimal
        Get
            Try
                Dim total As Decimal = 0
                For Each r As ITSDB.tblReceiptRow In db.tblReceiptCollection.GetAsArray("Company_ID=" & Me.Company_ID, Nothing)
                    total += r.UnallocatedPayment
                Next
                Return total
            Catch ex As Exception
                Throw New Exception("Exception in Customer.AvailableOverpayment", ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Inserts an unapplied credit row, with InvoiceNum 0 and IsCredit True, so that
    ''' AvailableCredit counts it. When accounting is on, it adds two journal entries that net to
    ''' zero, e.g. amount 100 gives +100 to SalesReturnsAndAllowances and -100 to CustomerCredits.
    ''' Any failure rolls back every insert.
    ''' </summary>
    Public Sub AddCredit(ByVal amount As Decimal)
        Try
            db.BeginTransaction()
            Dim ipr As New ITSDB.tblInvPaymentRow
            ipr.CheckNum = 0
            ipr.CustomerID = Me.Company_ID
            ipr.DiscountTaken = 0
            ipr.InvoiceNum = 0
            ipr.IsCredit = True
            ipr.PaymentAmount = amount
            ipr.PaymentDate = Now
            ipr.PaymentRN = 0
            db.tblInvPaymentCollection.Insert(ipr)
            If Common.prefs.AccountingSoftware > 0 Then
                Dim j As New ITSDB.tblGLJournalEntriesRow
                j.Exported = False
                ' Only the date part of the current time is kept, as text in the short date
                ' format.
                j.TransactionDate = Format(Now, "Short Date")
                j.AccountID = Common.GLAccounts.SalesReturnsAndAllowances
                j.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(j)
                j.AccountID = Common.GLAccounts.CustomerCredits
                j.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(j)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Customer.AddCredit", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts an unapplied payment row with IsCredit False, so AvailableCredit does not count it.
    ''' When accounting is on, it adds +amount to Cash and -amount to CustomerOverpayments, and all
    ''' inserts roll back together on failure.
    ''' </summary>
    Public Sub AddOverpayment(ByVal amount As Decimal, ByVal CheckNum As Integer)
        Try
            db.BeginTransaction()
            Dim ipr As New ITSDB.tblInvPaymentRow
            ipr.CheckNum = CheckNum
            ipr.CustomerID = Me.Company_ID
            ipr.DiscountTaken = 0
            ipr.InvoiceNum = 0
            ipr.IsCredit = False
            ipr.PaymentAmount = amount
            ipr.PaymentDate = Now
            ipr.PaymentRN = 0
            db.tblInvPaymentCollection.Insert(ipr)
            If Common.prefs.AccountingSoftware > 0 Then
                Dim j As New ITSDB.tblGLJournalEntriesRow
                j.Exported = False
                j.TransactionDate = Format(Now, "Short Date")
                j.AccountID = Common.GLAccounts.Cash
                j.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(j)
                j.AccountID = Common.GLAccounts.CustomerOverpayments
                j.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(j)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Customer.AddOverpayment", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only invoices with a balance above zero are returned, so paid invoices (balance 0) and
    ''' invoices with a negative balance are left out.
    ''' </summary>
    Public Function GetOutstandingInvoices() As ITSDB.tblInvoiceRow()
        Try
            Return db.tblInvoiceCollection.GetAsArray("InvoiceBalance>0 AND Company_ID=" & Me.Company_ID, Nothing)
        Catch ex As Exception
            Throw New Exception("Exception in Customer.GetOutstandingInvoices", ex)
        End Try
    End Function

End Class

Public Class Database

    ''' <summary>
    ''' Built by ConnectToServer from serverIP and serverInstance.
    ''' </summary>
    Public Shared connectionString As String
    Public Shared serverIP As String = "127.0.0.1"
    Public Shared serverInstance As String = "Lorravo"
    Public Shared databaseName As String = "ITS-Demo"
    ''' <summary>
    ''' Stays "0.0" until ConnectToServer reads the real value from tblUpdate.
    ''' </summary>
    Public Shared databaseVersion As String = "0.0"

    ''' <summary>
    ''' Loads the settings, retries the connection until it opens, makes sure the database exists,
    ''' selects it, reads its version and then updates the main form; any failure after the
    ''' connection opens is thrown with the list of databases that were seen.
    ''' </summary>
    Public Shared Sub ConnectToServer(ByRef frmMain As frmMain, ByRef frmLoad As frmLoad)
        Dim connected As Boolean = False
        Try
            'Load the database from the registry
            Dim regkey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Lorravo\ITS")
            If regkey Is Nothing Then
                'Keys do not exist, use defaults
                serverIP = "127.0.0.1"
                serverInstance = "Lorravo"
                databaseName = "ITS-Demo"
            Else
                'Keys exists (Preferences creates it empty on a first start, so a missing value takes its default)
                serverIP = CType(regkey.GetValue("ServerIP", "127.0.0.1"), String)
                serverInstance = CType(regkey.GetValue("ServerInstance", "Lorravo"), String)
                databaseName = CType(regkey.GetValue("DatabaseName", "ITS-Demo"), String)
                regkey.Close()
            End If
        Finally
            ' Writes the current values back, so the key always holds all three values after a
            ' start.
            If Not SetDBRegKeys() Then End
        End Try
        ' Each try builds "host\instance", e.g. "srv1" with "INST" gives "srv1\INST", while an
        ' empty instance connects to the default instance. The five second timeout keeps each
        ' failed try short before the user is asked again.
        Do
            'Attempt connecting to the database specified by serverIP
            Dim serverstring As String = serverIP
            If serverInstance <> "" Then
                serverstring &= "\" & serverInstance
            End If
            Try
                connectionString = "data source='" & serverstring & "';user id=sa;password=<password>;Connection Timeout=5"
                Common.Connection = New SqlConnection(connectionString)
                Common.Connection.Open()
                'If the connection was opened successfully, they we are done
                connected = True
            Catch ex As Exception
                'Else ask the user for the name or address of the server
                Dim strm As StreamWriter = File.AppendText("C:\ITS.LOG")
                strm.WriteLine("Exception:" & Common.ExceptionToString(ex))
                strm.Close()
                ' The load form is hidden while the prompt is up and shown again after the prompt
                ' closes.
                frmLoad.Hide()
                serverIP = InputBox("Cannot find the computer with the intitial Intelligent Trucking Solution installation " _
                & "by the name of '" & serverIP & "'.  Please enter the name or IP address of this computer.", _
                            "Server IP")
                frmLoad.Show()
                If serverIP = "" Then
                    End
                End If
                ' The new address is saved before it is proven, so the next start begins from it.
                SetDBRegKeys()
            End Try
        Loop While Not connected

        'The database connection has been successfully made, so we will check whether it is ok to use it
        Dim nam As String = "Database list (connecting to '" & databaseName & "'):"
        Try
            Dim dbcomm As SqlCommand
            Dim exists As Boolean = False
            ' sp_helpdb returns one row per database with the name in the first column; nam
            ' gathers each name with its compare result for the error message.
            dbcomm = New SqlCommand("exec sp_helpdb;", Common.Connection)
            Dim reader As SqlDataReader = dbcomm.ExecuteReader
            While reader.Read
                nam &= ":" & reader(0) & "(" & String.Compare(reader(0), databaseName, True) & ")"
                If String.Compare(reader(0), databaseName, True) = 0 Then
                    exists = True
                    Exit While
                End If
            End While
            reader.Close()
            ' Attaches the two default databases; a configured name other than those two is not
            ' attached here, and the following use then throws.
            If Not exists Then
                'Create the default databases
                CreateDefaulDatabases()
            End If
            ' The name is bracketed with any "]" doubled, so a name containing "]" stays one
            ' identifier.
            dbcomm = New SqlCommand("use [" & Replace(databaseName, "]", "]]") & "];", Common.Connection)
            dbcomm.ExecuteNonQuery()
        Catch ex As Exception
            Common.LogError(ex)
            Throw New Exception("Exception in Database.ConnectToServer while connecting to the database.  " & nam, ex)
        End Try

        'The database seems to be good, so we will now pull the version
        Try
            Dim com As New SqlCommand("SELECT CurrentDatabaseVersion FROM tblUpdate;", Common.Connection)
            ' ExecuteScalar takes the first column of the first row.
            databaseVersion = CType(com.ExecuteScalar(), String)
        Catch ex As Exception
            Throw New Exception("Exception in Database.ConnectToServer while retrieving database version.  " & nam, ex)
        End Try

        'We are confident that the database is okay, so we will now update the Tools menu in the main form
        If databaseName = "ITS" Then
            frmMain.miTools_Use_Demo.Checked = False
            frmMain.miTools_Use_Live.Checked = True
        ElseIf databaseName = "ITS-Demo" Then
            frmMain.miTools_Use_Demo.Checked = True
            frmMain.miTools_Use_Live.Checked = False
        End If

        ' The main form gets the same shared connection object, already switched to the chosen
        ' database.
        frmMain.cnTrucking = Common.Connection
    End Sub
    ''' <summary>
    ''' CreateSubKey opens the key, or creates it under HKEY_LOCAL_MACHINE, which needs write access
    ''' there; any failure is thrown.
    ''' </summary>
    Public Shared Function SetDBRegKeys() As Boolean
        Try
            Dim regkey As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
            regkey.SetValue("ServerIP", serverIP)
            regkey.SetValue("ServerInstance", serverInstance)
            regkey.SetValue("DatabaseName", databaseName)
            regkey.Close()
            Return True
        Catch ex As Exception
            Throw New Exception("Error while writing to registry", ex)
        End Try
    End Function
    ''' <summary>
    ''' The first attach that fails stops the second.
    ''' </summary>
    Private Shared Sub CreateDefaulDatabases()
        Try
            AttachDatabase("ITS")
            AttachDatabase("ITS-Demo")
        Catch ex As Exception
            Throw New Exception("Exception in CreateDefaultDatabases", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The files come from the fixed install folder and must be named &lt;name&gt;_data.mdf and
    ''' &lt;name&gt;_log.ldf. The attach fails if those files are missing; a database that is already
    ''' attached is left as it is.
    ''' </summary>
    Private Shared Sub AttachDatabase(ByVal name As String)
        Try
            ' The existence check runs on the server, and the name and file paths go in as
            ' parameters rather than being spliced into the text.
            Dim StrCommand As String = _
            "IF DB_ID(@name) IS NULL EXEC sp_attach_db @dbname = @name, " & _
            "@filename1 = @file1, " & _
            "@filename2 = @file2"
            Dim sc1 As New SqlCommand(StrCommand, Common.Connection)
            sc1.Parameters.AddWithValue("@name", name)
            sc1.Parameters.AddWithValue("@file1", "c:\Program Files\Lorravo\Intelligent Trucking Solution\Databases\" & name & "_data.mdf")
            sc1.Parameters.AddWithValue("@file2", "c:\Program Files\Lorravo\Intelligent Trucking Solution\Databases\" & name & "_log.ldf")
            sc1.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in AttachDatabases", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the connection to master first, since a database the connection is using cannot be
    ''' detached; 'true' is sp_detach_db's skip-checks flag, so statistics are not updated before
    ''' the detach.
    ''' </summary>
    Private Shared Sub DetachDatabase(ByVal name As String)
        Try
            Dim StrCommand As String = _
            "use master; " & _
            "EXEC sp_detach_db @name, 'true';"
            Dim sc1 As New SqlCommand(StrCommand, Common.Connection)
            sc1.Parameters.AddWithValue("@name", name)
            sc1.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in DetachDatabase", ex)
        End Try
    End Sub
    Private Shared Sub CreateBackupJob(ByVal jobname As String, ByVal dbname As String, ByVal path As String, ByVal type As Integer, ByVal interval As Integer, ByVal time As String)
        'http://support.microsoft.com/default.aspx?kbid=821200
        Dim script
        script = "EXEC msdb..sp_delete_job @job_name = N'" & jobname & " backup'" & _
            "         GO()    " & _
            "EXEC msdb..sp_add_job  @job_name = N'" & jobname & " backup', " & _
            " @enabled = 1,  @start_step_id = 1          GO()    EXEC msdb..sp_add_jobserver @job_name = '" & jobname & " Backup', " & _
            "     @server_name = '(local)'    EXEC msdb..sp_add_jobstep  @job_name = N'" & jobname & " backup', " & _
            " @step_id = 1,  @step_name = N'Step 1',  @subsystem = N'TSQL',  @command = N'BACKUP DATABASE [" & dbname & "] TO DISK = N''" & path & "'' " & _
            "WITH INIT , NOUNLOAD  , NAME = N''" & jobname & " backup'', NOSKIP , STATS = 10, NOFORMAT ',  @database_name = N'" & dbname & "'          GO()    " & _
            "  EXEC msdb..sp_add_jobschedule  @job_name = N'" & jobname & " backup', " & _
            " @name = N'" & jobname & " backup Schedule',  @freq_type = 8, -- 1=once, 4=daily, 8=weekly, 16=monthly,32 = monthly (relative), 64: when SA starts, 128=when idle  @freq_interval = 127, -- 4: interval days; 8: 1=sunday, 2=monday, 4=tuesday, etc.; 16: day of month; 32:  " & _
            "@freq_recurrence_factor = 1,  @active_start_time = 010000            GO() "
    End Sub

    ''' <summary>
    ''' Resolves the host part of serverIP, with "(local)" mapped to localhost, and returns the
    ''' first address found; a name that fails to resolve throws.
    ''' </summary>
    Public Shared Function GetServerIP() As String
        Dim serveradd As String = serverIP
        serveradd = serveradd.Replace("(local)", "localhost")
        Dim iphostent As IPHostEntry = System.Net.Dns.GetHostByName(serveradd)
        Dim iplist() As IPAddress = iphostent.AddressList
        Return iplist(0).ToString
    End Function
    ''' <summary>
    ''' Returns the first address that this machine's own host name resolves to.
    ''' </summary>
    Public Shared Function GetLocalIP() As String
        Dim localadd As String = Dns.GetHostName
        Dim iphostent As IPHostEntry = Dns.GetHostByName(localadd)
        Dim iplist() As IPAddress = iphostent.AddressList
        Return iplist(0).ToString
    End Function

    Public Shared Function ServerIsLocal() As Boolean
        Dim server As String = GetServerIP()
        If server = "127.0.0.1" Then Return True
        If server = "localhost" Then Return True
        If server = "(local)" Then Return True
        Dim localadd As String = Dns.GetHostName
        Dim iphostent As IPHostEntry = Dns.GetHostByName(localadd)
        Dim iplist() As IPAddress = iphostent.AddressList
        For i As Integer = 0 To iplist.Length - 1
            If server = iplist(i).ToString Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Changes the current database of the shared connection, which affects every later command run
    ''' on Common.Connection.
    ''' </summary>
    Public Shared Sub SetActiveDatabase(ByVal dbname As String)
        Try
            Dim scom As String = _
            "use [" & Replace(dbname, "]", "]]") & "]"
            Dim sc1 As New SqlCommand(scom, Common.Connection)
            sc1.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception while changing active database", ex)
        End Try
    End Sub

End Class

Public Class DMO

    ''' <summary>
    ''' The private constructor leaves only the shared members usable.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Starts the named server through an SQL-DMO COM object; the object is created in its own Try
    ''' so that creation and start failures are reported with different messages.
    ''' </summary>
    Public Shared Sub StartServer(ByVal serverName As String)
        Dim srv As SQLDMO.SQLServer
        Try
            srv = New SQLDMO.SQLServerClass
        Catch ex As Exception
            Throw New Exception("Exception in DMO while creating objects", ex)
        End Try

        Try
            srv.LoginSecure = True
            srv.Start(True, serverName, "sa", "<password>")
            MsgBox("started")
            ' Autostart is set only after Start has returned without error.
            srv.Registry.AutostartServer = True
        Catch ex As Exception
            MsgBox("errorL:" & ex.Message)
            Throw New Exception("Exception in DMO while starting to server", ex)
        End Try

        Try
        Catch ex As Exception
            Throw New Exception("Exception in DMO while starting server", ex)
        End Try
    End Sub

End Class
