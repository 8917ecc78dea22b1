Imports Lorravo.ITS.ITSDB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves in a fixed order. The config row goes through the four dbAccounting objects,
    ''' daAccounting writes dsAccounting, the software choice goes into the config row and prefs,
    ''' and daConfig writes dsConfig. Then the ticket tax settings are refreshed and each GL account
    ''' item is written back. Any exception stops the sequence where it occurs and shows one generic
    ''' message, and writes already made stay made.
    ''' </summary>
    Private Sub SaveAccounting(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            StartBusy()
            ' Assumes the config table has at least one row; with none, Rows(0) throws and the
            ' catch reports a save error.
            Dim dr As Config.tblConfigRow = CType(dsConfig.tblConfig.Rows(0), Config.tblConfigRow)
            ' All four calls receive the same row. They run before daConfig.Update and before the
            ' tax fields are read from dr below.
            dbAccounting6.UpdateDatarow(dr)
            dbAccounting7.UpdateDatarow(dr)
            dbAccounting8.UpdateDatarow(dr)
            dbAccounting9.UpdateDatarow(dr)

            daAccounting.Update(dsAccounting)


            ' Maps the checked button to the AccountingSoftware values, 1 for QuickbooksIIF
            ' through 6 for AccPak. With none of these six checked, i stays 0, which
            ' ExportToAccounting treats as no package selected. If several were checked, the last
            ' matching line would win.
            Dim i As Integer = 0
            If rbAccountingSoftwareQuickbooks.Checked Then i = 1
            If rbAccountingSoftwareQuickbooksIntegrated.Checked Then i = 2
            If rbAccountingSoftwareCSV.Checked Then i = 3
            If rbAccountingSoftwarePeachtree.Checked Then i = 4
            If rbAccountingSoftwareMyOB.Checked Then i = 5
            If rbAccountingSoftwareAccPak.Checked Then i = 6
            ' Writes only when the stored value differs, leaving the field untouched when the
            ' choice is unchanged.
            If Not dsConfig.tblConfig.Rows(0)("AccountingSoftware") = i Then
                dsConfig.tblConfig.Rows(0)("AccountingSoftware") = i
            End If
            ' prefs is updated too, because AccountingSoftwareUsed falls back to it when no button
            ' is checked.
            prefs.AccountingSoftware = i
            daConfig.Update(dsConfig)

            'Update the current taxes.
            ccTicket.Tax1Label = dr.Tax1Label
            ccTicket.Tax2Label = dr.Tax2Label
            ' Percentages are stored whole, but the ticket control takes fractions: 7.5 becomes
            ' 0.075.
            ccTicket.Tax1 = dr.Tax1Percent / 100
            ccTicket.Tax2 = dr.Tax2Percent / 100

            Dim dra As ITSDB.tblGLAccountsRow
            ' Each list item carries its GL account row in Tag, and subitems 0, 1 and 2 hold the
            ' description, name and number. Each row is saved on its own, so a failure part-way
            ' leaves the earlier accounts saved. A Tag of another type makes CType throw into the
            ' catch.
            For Each x As GlacialComponents.Controls.GLItem In lvAccounts.Items
                dra = CType(x.Tag, ITSDB.tblGLAccountsRow)

                dra.AccountDescription = x.SubItems(0).Text
                dra.AccountName = x.SubItems(1).Text
                dra.AccountNum = x.SubItems(2).Text
                db.tblGLAccountsCollection.Update(dra)
            Next

            StopBusy()
            MsgBox("The accounting settings were saved successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("There was an error while saving the accounting settings.", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the task pane for the Accounting tab: one untitled subpanel with a single link
    ''' wired to SaveAccounting. Layout is suspended during the rebuild so the pane lays out once at
    ''' ResumeLayout.
    ''' </summary>
    Private Sub InitAccountingPanel()
        taskMain.SuspendLayout()

        taskMain.ClearPanel()
        taskMain.Title = "Accounting Setup Menu"

        Dim p As Lorravo.Controls.SubPanel = taskMain.AddPanel("", False)
        Dim x As Control
        x = p.AddLink("btnTaskSave", "Save the Accounting Setup")
        AddHandler x.Click, AddressOf SaveAccounting
        taskMain.ResumeLayout()
        taskMain.Refresh()
    End Sub

    Private Sub btnAccountingExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccountingExport.Click

        Try
            ' Exports every unexported journal entry from a fixed early start date up to the
            ' current moment, using the package AccountingSoftwareUsed picks. Any exception is
            ' rethrown to the caller.
            ExportToAccounting(CDate("1/1/2000"), Now, AccountingSoftwareUsed)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function AccountingSoftwareUsed() As AccountingSoftware
        ' Until the Accounting page has been opened no button is checked: the saved choice counts.
        Dim i As AccountingSoftware = If(rbAccountingSoftwareNone.Checked, 0, prefs.AccountingSoftware)

        If rbAccountingSoftwareAccPak.Checked Then
            i = AccountingSoftware.AccPak
        ElseIf rbAccountingSoftwareCSV.Checked Then
            i = AccountingSoftware.CSV
        ElseIf rbAccountingSoftwareMyOB.Checked Then
            i = AccountingSoftware.MYOB
        ElseIf rbAccountingSoftwarePeachtree.Checked Then
            i = AccountingSoftware.Peachtree
        ElseIf rbAccountingSoftwareQuickbooks.Checked Then
            i = AccountingSoftware.QuickbooksIIF
        ElseIf rbAccountingSoftwareQuickbooksIntegrated.Checked Then
            i = AccountingSoftware.QuickbooksIntegrated
        End If
        Return i

    End Function

    ''' <summary>
    ''' Runs the whole export inside one SQL transaction on cnTrucking. A single query reads
    ''' per-date, per-account sums of unexported entries, the chosen package writes them out, every
    ''' entry in the date range is flagged Exported=1, and the transaction commits. Any failure
    ''' rolls back, so nothing is flagged unless the output step finished.
    ''' </summary>
    Private Sub ExportToAccounting(ByVal dteStart As Date, ByVal dteEnd As Date, ByVal nAccountingSoftware As AccountingSoftware)
        Dim c As SqlClient.SqlCommand
        Dim trans As SqlClient.SqlTransaction
        Dim results As SqlClient.SqlDataReader
        Dim currentDate As Date
        Dim OutFile As IO.StreamWriter
        Dim fileName, sql, trncode As String

        Dim first As Boolean
        Dim ER As QBFC2_1Lib.IMsgSetResponse


        Try
            StartBusy()

            trans = cnTrucking.BeginTransaction
            ' Rows arrive summed per date and account, sorted by date and then account name, so
            ' all rows of one date come together. Both export loops rely on this to group lines
            ' into one transaction per date. The LEFT JOIN keeps entries whose account is missing
            ' from tblGLAccounts, giving them a null AccountName.
            sql = "SELECT TransactionDate,tblGLJournalEntries.AccountID,AccountName,SUM(Amount) AS Amount FROM tblGLJournalEntries LEFT JOIN tblGLAccounts ON tblGLAccounts.AccountID=tblGLJournalEntries.AccountID WHERE TransactionDate BETWEEN @StartDate AND @EndDate AND Exported = 0 GROUP BY TransactionDate,tblGLJournalEntries.AccountID,AccountName ORDER BY TransactionDate,AccountName"
            c = New SqlClient.SqlCommand(sql, cnTrucking, trans)
            c.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dteStart
            c.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dteEnd
            Select Case nAccountingSoftware
                Case AccountingSoftware.QuickbooksIIF
                    ''''''''''''''''''''''''
                    'Quickbooks Export
                    '''''''''''''''''''''''
                    fileName = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "GLExport.IIF")
                    OutFile = New IO.StreamWriter(fileName)
                    ' These header lines declare the IIF layout: a TRNS line opens a transaction,
                    ' SPL lines add splits to it, and ENDTRNS closes it.
                    OutFile.WriteLine("!TRNS" & vbTab & "TRNSID" & vbTab & "TRNSTYPE" & vbTab & "DATE" & vbTab & "ACCNT" & vbTab & "AMOUNT" & vbTab & "NAME")
                    OutFile.WriteLine("!SPL" & vbTab & "SPLID" & vbTab & "TRNSTYPE" & vbTab & "DATE" & vbTab & "ACCNT" & vbTab & "AMOUNT" & vbTab & "NAME")
                    OutFile.WriteLine("!ENDTRNS")

                    results = c.ExecuteReader()
                    first = True
                    ' currentDate starts at Date's default value, so the first row opens a TRNS.
                    ' Trace: rows (D1,A), (D1,B), (D2,C) write TRNS A, SPL B, ENDTRNS, TRNS C,
                    ' then the final ENDTRNS after the loop. The double tab leaves TRNSID empty.
                    While results.Read()
                        If results("TransactionDate") <> currentDate Then
                            If Not first Then
                                OutFile.WriteLine("ENDTRNS")
                            End If

                            trncode = "TRNS"
                            currentDate = results("TransactionDate")
                        Else
                            trncode = "SPL"
                        End If
                        ' Rows for the two sales tax accounts get their own NAME value; all other
                        ' rows share a common one.
                        If results("AccountID") = GLAccounts.SalesTax1 Or results("AccountID") = GLAccounts.SalesTax2 Then
                            'This is a sales tax entry.
                            OutFile.WriteLine(trncode & vbTab & vbTab & "GENERAL JOURNAL" & vbTab & results("TransactionDate") & vbTab & results("AccountName") & vbTab & results("Amount") & vbTab & "ITS Sales Tax")
                        Else

                            OutFile.WriteLine(trncode & vbTab & vbTab & "GENERAL JOURNAL" & vbTab & results("TransactionDate") & vbTab & results("AccountName") & vbTab & results("Amount") & vbTab & "ITS")
                        End If
                        first = False

                    End While
                    results.Close()
                    ' Closes the last open transaction. With no rows at all, only the header lines
                    ' are written.
                    If Not first Then OutFile.WriteLine("ENDTRNS")
                    OutFile.Close()
                Case AccountingSoftware.QuickbooksIntegrated
                    ' If either connecting or beginning the session fails, a message is shown, the
                    ' transaction is rolled back and the method returns, so nothing is flagged as
                    ' exported.
                    Dim qb As QBFC2_1Lib.QBSessionManager = New QBFC2_1Lib.QBSessionManagerClass
                    Try
                        qb.OpenConnection("", Application.ProductName)
                    Catch ex As Exception
                        If ex.Message.IndexOf("Cannot create QBXMLRP COM component") >= 0 Then
                            MsgBox("The correct version of Quickbooks is not installed on this machine.  In order to integrate with Quickbooks, it must be installed on this machine.", MsgBoxStyle.Exclamation)
                        Else
                            MsgBox("Quickbooks error during open:" & ex.Message, MsgBoxStyle.Critical)
                        End If
                        trans.Rollback()
                        Exit Sub
                    End Try


                    Try
                        ' Opens the file chosen through btnBrowseForAccountingFile in whatever
                        ' mode it is already open. On failure the connection is closed first, and
                        ' the message shown is chosen by text found in the error.
                        qb.BeginSession(prefs.QuickBooksFileName, QBFC2_1Lib.ENOpenMode.omDontCare)
                    Catch ex As Exception
                        Try
                            qb.CloseConnection()
                        Finally
                        End Try
                        Dim msg As String = ex.Message
                        If msg.IndexOf("has not accessed") >= 0 Then
                            MsgBox("Quickbooks must be open the first time you perform an export.  You will be prompted to authorize this application.  You will only need to do this once.")
                        ElseIf msg.IndexOf("open in a mode other than") >= 0 Then
                            MsgBox("The quickbooks file is open in a mode other than multi-user mode, and so Intelligent Trucking Solution cannot access it.")
                        Else
                            MsgBox("There was an error in Quickbooks:" & msg, MsgBoxStyle.Exclamation)
                        End If

                        trans.Rollback()
                        Exit Sub
                    End Try

                    Try
                        Dim requestMsgSet As QBFC2_1Lib.IMsgSetRequest = qb.CreateMsgSetRequest(2, 0)
                        ' Set to continue on error, so one failing request does not stop the rest
                        ' of its set.
                        requestMsgSet.Attributes.OnError = QBFC2_1Lib.ENRqOnError.roeContinue
                        Dim req As QBFC2_1Lib.IJournalEntryAdd

                        'Parse records, and add to qb.
                        first = True
                        results = c.ExecuteReader()
                        While results.Read()

                            ' Builds one JournalEntryAdd per date. When the date changes, the set
                            ' built so far is sent and cleared before a new entry is appended, so
                            ' each DoRequests carries one date's entry. The first row always
                            ' starts an entry because currentDate begins at Date's default.
                            If results("TransactionDate") <> currentDate Then
                                If Not first Then
                                    ER = qb.DoRequests(requestMsgSet)
                                    requestMsgSet.ClearRequests()
                                End If
                                req = requestMsgSet.AppendJournalEntryAddRq

                                currentDate = results("TransactionDate")
                                req.TxnDate.SetValue(currentDate)
                            End If
                            Dim en As String
                            If results("AccountID") = GLAccounts.SalesTax1 Or results("AccountID") = GLAccounts.SalesTax2 Then
                                'This is a sales tax entry.
                                en = ("ITS Sales Tax")
                            Else
                                en = ("ITS")

                            End If
                            ' The sign picks the side: zero or positive becomes a debit line,
                            ' negative a credit line with the sign flipped, so -250.50 is credited
                            ' as 250.50.
                            If Val(results("Amount")) >= 0 Then
                                With req.ORJournalLineList.Append.JournalDebitLine
                                    .AccountRef.FullName.SetValue(results("AccountName"))
                                    .Amount.SetValue(Val(results("Amount")))
                                    .Memo.SetValue("ITS Exported Journal Entry")
                                    .EntityRef.FullName.SetValue(en)
                                End With
                            Else
                                With req.ORJournalLineList.Append.JournalCreditLine
                                    .AccountRef.FullName.SetValue(results("AccountName"))
                                    .Amount.SetValue(Val(results("Amount")) * -1)
                                    .Memo.SetValue("ITS Exported Journal Entry")
                                    .EntityRef.FullName.SetValue(en)
                                End With
                            End If
                            first = False
                        End While
                        results.Close()
                        ' Sends the last date's entry; ER keeps only this final response.
                        If Not first Then ER = qb.DoRequests(requestMsgSet)

                    Catch ex As Exception
                        ' Closes the reader before wrapping the error; the outer Catch then rolls
                        ' back the transaction.
                        If Not results.IsClosed Then results.Close()
                        Throw New Exception("Exception while exporting G/L.", ex)
                    End Try
                    Try
                        qb.EndSession()
                        qb.CloseConnection()

                        If Not first Then
                            Dim r As QBFC2_1Lib.IResponse
                            Dim invAddRet As Object

                            ' Only the first response of the last request set is inspected. A
                            ' non-zero status is shown to the user, and the export then carries on
                            ' to the flagging step.
                            r = ER.ResponseList.GetAt(0)
                            If r.StatusCode <> 0 Then
                                invAddRet = "Status: Code = " & r.StatusCode & ", Message = " & r.StatusMessage & ", Severity = " & r.StatusSeverity & vbCrLf

                                MsgBox(invAddRet)
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Exception while closing quickbooks.", ex)
                    End Try
                Case AccountingSoftware.CSV
                    fileName = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "GLExport.CSV")
                    OutFile = New IO.StreamWriter(fileName)
                    ' Writes one line per grouped row in date and account order, with each value
                    ' written as it converts to text and no quoting.
                    OutFile.WriteLine("DATE,ACCNT,AMOUNT")


                    results = c.ExecuteReader()
                    While results.Read()
                        OutFile.WriteLine(results("TransactionDate") & "," & results("AccountName") & "," & results("Amount"))

                    End While
                    results.Close()

                    OutFile.Close()
                Case AccountingSoftware.Peachtree

                Case AccountingSoftware.MYOB

                Case AccountingSoftware.AccPak

                ' Reached for 0 (no package chosen) or any value outside the enum. It rolls back
                ' and returns before anything is flagged.
                Case Else
                    MsgBox("You cannot export unless you have an accounting package selected.", MsgBoxStyle.Information)
                    trans.Rollback()
                    Exit Sub
            End Select
            'We made it.
            If Not results Is Nothing AndAlso Not results.IsClosed Then results.Close()

            ' Runs in the same transaction as the read, so the flags and the output stand or fall
            ' together. Every entry in the date range is flagged, whether or not it was already
            ' exported.
            sql = "UPDATE tblGLJournalEntries SET Exported=1 WHERE TransactionDate BETWEEN @StartDate AND @EndDate"
            c = New SqlClient.SqlCommand(sql, cnTrucking, trans)
            c.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dteStart
            c.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dteEnd
            c.ExecuteNonQuery()
            c = Nothing

            If nAccountingSoftware = AccountingSoftware.QuickbooksIntegrated Then
                MsgBox("Data has been exported to Quickbooks.")
            Else
                MsgBox("Data has been exported to " & fileName & vbCrLf & "It is now ready to be imported into your accounting package.")
            End If
            ' The commit follows the message box, so the transaction stays open until the user
            ' dismisses it.
            trans.Commit()
        Catch ex As Exception
            ' Rolls back so no entry is flagged, then rethrows to btnAccountingExport_Click.
            If Not results Is Nothing AndAlso Not results.IsClosed Then results.Close()
            trans.Rollback()
            Throw ex
        End Try

        StopBusy()
    End Sub

    Private Function ExportToQuickbooksIntegrated() As Boolean

    End Function

    Private Sub tbAccountingTax1Label_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAccountingTax1Label.TextChanged

    End Sub

    Private Sub tbAccountingTax1Percent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAccountingTax1Percent.TextChanged

    End Sub

    Private Sub tbAccountingTax2Label_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAccountingTax2Label.TextChanged

    End Sub

    Private Sub tbAccountingTax2Percent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAccountingTax2Percent.TextChanged

    End Sub

    Private Sub rbAccountingSoftwareQuickbooksIntegrated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAccountingSoftwareQuickbooksIntegrated.CheckedChanged
        ' Only integrated mode uses prefs.QuickBooksFileName, so browsing is enabled only while
        ' that button is checked.
        btnBrowseForAccountingFile.Enabled = rbAccountingSoftwareQuickbooksIntegrated.Checked
    End Sub


    Private Sub lvAccountSetup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lvAccounts.SelectedItems.Count = 0 Then
        End If
    End Sub

    Private Sub btnBrowseForAccountingFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseForAccountingFile.Click
        OpenFileDialog1.Title = "Browse for accounting file"
        ' The dialog starts at the current file. Only OK replaces it, so Cancel keeps the old
        ' path.
        OpenFileDialog1.FileName = prefs.QuickBooksFileName
        Dim dr As DialogResult = OpenFileDialog1.ShowDialog
        If dr = DialogResult.OK Then
            prefs.QuickBooksFileName = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the task pane for the selected tab, matched by its exact Title text; a tab with any
    ''' other title leaves the pane as it was. TabControl1 is then sized to the form width minus the
    ''' task pane (when visible) and an 8-pixel margin, e.g. 1024 - 200 - 8 = 816.
    ''' </summary>
    Private Sub tcConfigure_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcConfigure.SelectionChanged
        'Build tasklist
        Select Case tcConfigure.SelectedTab.Title
            Case "General"
                InitConfig()
            Case "Companies"
                InitCompanies()
            Case "Materials"
                InitMaterials()
            Case "Pits"
                InitPits()
            Case "Drivers"
                InitDrivers()
            Case "Accounting"
                InitAccounting()
        End Select

        If taskMain.Visible Then
            TabControl1.Width = Me.Width - taskMain.Width - 8
        Else
            TabControl1.Width = Me.Width - 8
        End If
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        StartBusy()
        Try
            ' The username goes in as a parameter, and only the first matching row is read.
            Dim c As New SqlClient.SqlCommand("SELECT * FROM tblUsers WHERE Username=@Username;", cnTrucking)
            c.Parameters.AddWithValue("@Username", tbStartUsername.Text)

            Dim dr As SqlClient.SqlDataReader = c.ExecuteReader()
            ' Appending an empty string turns a DBNull password into "", so an account with no
            ' stored password accepts an empty box.
            If dr.Read AndAlso dr("Password") & "" = tbStartPassword.Text Then
                User.isLoggedIn = True
                User.username = dr("Username")
                User.password = dr("Password")
                ' These conversions throw if a permission column is DBNull. The catch then reports
                ' a database error and leaves the user logged out.
                User.AllowDelBids = dr("AllowDelBids")
                User.AllowDelCompany = dr("AllowDelCompanies")
                User.AllowDelTicket = dr("AllowDelTickets")
                TabControl1.SelectedTab = tpBids
            Else
                User.isLoggedIn = False
                MsgBox("The username or password you have entered is incorrect.")
            End If
            dr.Close()
        Catch ex As Exception
            User.isLoggedIn = False
            MsgBox("There was an error while attempting to contact the database.", MsgBoxStyle.Exclamation)
        End Try
        StopBusy()
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts, chosen by the current task: Ctrl+N for a new item, Ctrl+Shift+N for a
    ''' new quick ticket in the same job, Ctrl+S to save, Ctrl+P to print, F5 to copy a ticket. Each
    ''' test compares the whole key combination, so Ctrl+Shift+N never matches the Ctrl+N test.
    ''' Returning True consumes the key; anything unmatched goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Control Or Keys.N) Then
            Select Case task.ToLower
                Case "bids"
                    NewBid(Nothing, Nothing)
                    Return True
                Case "tickets"
                    NewTicketNoBid(Nothing, Nothing)
                    Return True
                Case "quicktickets"
                    NewQuickTicket(Nothing, Nothing)
                    Return True
            End Select
        End If
        If keyData = (Keys.Control Or Keys.Shift Or Keys.N) Then
            Select Case task.ToLower
                Case "quicktickets"
                    NewQuickTicketInSameJob(Nothing, Nothing)
                    Return True

            End Select
        End If

        If keyData = (Keys.Control Or Keys.S) Then
            Select Case task.ToLower
                Case "bids"
                    ' Ctrl+S is consumed on the bids and tickets tasks even when there is nothing
                    ' to save.
                    If Not (currentBid Is Nothing) Then SaveBid()
                    Return True
                Case "tickets"
                    If Not (currentTicket Is Nothing) Then SaveTicket(Nothing, Nothing)
                    Return True
                Case "quicktickets"
                    SaveQuickTicket(Nothing, Nothing)
                    Return True
            End Select
        End If

        If keyData = (Keys.Control Or Keys.P) Then
            Select Case task.ToLower
                Case "tickets"
                    If Not (currentTicket Is Nothing) Then PrintTicket(Nothing, Nothing)
                    Return True
                Case "quicktickets"
                    PrintQuickTicket(Nothing, Nothing)
                    Return True
            End Select
        End If

        ' F5 is consumed in every task, though it acts only on tickets.
        If keyData = Keys.F5 Then
            If task.ToLower = "tickets" Then
                CopyTicket()
            End If
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub miHelp_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHelp_Help.Click
        ' The help file is expected beside the executable.
        Dim strFile As String = IO.Path.Combine(Application.StartupPath, "ITS.hlp")
        StartProcess(strFile)
    End Sub

    Private Sub miHelpOnlineHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHelpOnlineHelp.Click
        Dim strLink As String = "http://www.vendor.example/help/"
        StartProcess(strLink)
    End Sub

    Private Sub miTools_SetDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTools_SetDBIP.Click
        ' Choosing No returns before anything changes.
        If MsgBox("Changing the database location will require your application to restart.  Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        Dim s As String = InputBox("Please enter the IP address of the server.", "Server IP")
        ' An empty answer, which is also what Cancel returns, leaves serverIP unchanged, yet the
        ' message still appears and the program still ends.
        If Not s = "" Then
            Database.serverIP = s
            SetDBRegKeys()
        End If

        ' After this message, End stops the program abruptly, so the new setting takes effect only
        ' when it next starts.
        MsgBox("The server location has been updated.  The application will now close.", MsgBoxStyle.Information)
        End

    End Sub

    Private Sub miTools_Use_Demo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTools_Use_Demo.Click
        If MsgBox("Changing the current database will require your application to restart.  Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        ' Sets the database name that SetDBRegKeys saves; the handler below sets the other name
        ' the same way.
        Database.databaseName = "ITS-Demo"
        SetDBRegKeys()

        MsgBox("The server location has been updated.  The application will now close.", MsgBoxStyle.Information)
        End
    End Sub

    Private Sub miTools_Use_Live_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTools_Use_Live.Click
        If MsgBox("Changing the current database will require your application to restart.  Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        Database.databaseName = "ITS"
        SetDBRegKeys()

        MsgBox("The server location has been updated.  The application will now close.", MsgBoxStyle.Information)
        End
    End Sub

    Private Sub miTools_Backup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTools_Backup.Click
        Dim f As New frmBackup
        ' ShowDialog does not dispose the form when it closes, so Dispose is called explicitly.
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub miHelp_CheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTools_CheckForUpdates.Click
        ' The update form receives the current license object.
        Dim f As New frmUpdate(license)
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub timerUpdateLicense_Tick(sender As System.Object, e As System.EventArgs) Handles timerUpdateLicense.Tick
        ' Each tick creates a fresh Licensing object and re-runs the network license check with
        ' the shared connection, product and version.
        Dim timeLicense As New Licensing.Licensing
        timeLicense.CheckNetLicense(Common.Connection, sProduct, sVersion)
    End Sub


    ''' <summary>
    ''' The values match the integers SaveAccounting stores in the config row and prefs. 0 has no
    ''' member; it means no package and falls to Case Else in ExportToAccounting.
    ''' </summary>
    Enum AccountingSoftware As Integer
        QuickbooksIIF = 1
        QuickbooksIntegrated = 2
        CSV = 3
        Peachtree = 4
        MYOB = 5
        AccPak = 6


    End Enum
End Class
