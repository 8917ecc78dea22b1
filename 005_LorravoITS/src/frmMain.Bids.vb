' Runs the main window's toolbar switching and the whole bid workflow, and opens the ticket page.
' A toolbar click sets task and calls one Init routine. Each Init routine clears and rebuilds the
' shared task panel (taskMain) with links and search fields, and their Click handlers are wired to
' the routines below. Bid editing shares state across routines: currentBid, isNewBid, hasChanges,
' the dsBids and dsBidDetails datasets and their adapters. NewBid, LoadBid and CreateTicket first
' offer to save pending edits through SaveBid, and they stop if the user cancels or the save
' returns False. SearchForBids either loads a single match at once or lists the results, and a
' click in that list calls LoadBid.
Imports Lorravo.ITS.ITSDB
Imports System.Data.SqlClient
Imports Lorravo.Controls

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        ' Outside debug mode, no page opens until a user is logged in, and the toolbar push states
        ' stay as they were.
        If Not (User.isLoggedIn) And Not (debugMode) Then
            MsgBox("You must first be logged in to continue.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Compares Tag values so that only the clicked button shows as pushed, which makes the
        ' toolbar behave like radio buttons.
        For Each button As ToolBarButton In tbMain.Buttons
            If button.Tag <> e.Button.Tag Then
                button.Pushed = False
            Else
                button.Pushed = True
            End If
        Next
        ' task holds the caption with access-key ampersands stripped, so a caption "&Bids" would
        ' become "Bids".
        task = e.Button.Text.Replace("&", "")
        ' The choice of page uses the lower-cased Tag, not the caption. A Tag that matches no case
        ' still changes the push states but opens nothing.
        Select Case CType(e.Button.Tag, String).ToLower
            Case "bids"
                InitBids()
            Case "tickets"
                ' From the toolbar no bid is chosen, so the ticket page opens covered by
                ' lblTicketCover.
                InitTickets(False)
            Case "quicktickets"
                InitQuickTickets()
            Case "receipts"
                InitReceipts()
            Case "invoices"
                InitInvoices()
            Case "reports"
                InitReports()
            Case "configure"
                InitConfig()
        End Select
    End Sub

    ''' <summary>
    ''' Closing the window runs frmMain_Closing: the journal export prompt, prefs.Save and the
    ''' connection close.
    ''' </summary>
    Private Sub miFile_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFile_Exit.Click
        Me.Close()
    End Sub

    Private Sub miHelp_About_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHelp_About.Click
        ' The load form serves as the About box. It is shown modelessly and kept on top, and
        ' DoEvents lets it paint before the handler returns.
        Dim aboutForm As New frmLoad(license.Version, license.SerialNumber, False)
        aboutForm.StartPosition = FormStartPosition.CenterScreen
        aboutForm.TopMost = True
        aboutForm.Show()
        Application.DoEvents()
    End Sub

    Private Sub TabControl1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectionChanged
        If taskMain.Visible Then
            ' The tab area gives up the task panel's width when the panel is visible. Both
            ' branches keep the same fixed 8-pixel margin.
            TabControl1.Width = Me.Width - taskMain.Width - 8
        Else
            TabControl1.Width = Me.Width - 8
        End If
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' The journal export is offered only when integrated accounting is in use and GetRow
            ' with the always-true filter "1=1" returns a row. Nothing from GetRow means there are
            ' no entries to export.
            If AccountingSoftwareUsed() = AccountingSoftware.QuickbooksIntegrated Then
                Dim j = db.tblGLJournalEntriesCollection.GetRow("1=1")
                If j IsNot Nothing Then
                    If MsgBox("Do you want to export G/L Journal Entries to " & "Quickbooks" & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        ' The export covers a range from a fixed early date up to the present
                        ' moment.
                        ExportToAccounting(Date.Parse("1/1/2000"), Now, AccountingSoftware.QuickbooksIntegrated)
                    End If
                End If
            End If

            ' Preferences are saved before the connection is closed. Any failure in this block is
            ' rethrown wrapped, after the Finally block has run.
            prefs.Save()
            If Connection IsNot Nothing Then
                If Connection.State = ConnectionState.Open Then Connection.Close()
            End If
        Catch ex As Exception
            Throw New Exception("Exception in frmmain_Closing", ex)
        Finally
            ' Application.Exit runs even when the export or the save throws. Under Mono it raises
            ' Closing again, so this handler is taken off first or it calls itself without end.
            RemoveHandler MyBase.Closing, AddressOf frmMain_Closing
            Application.Exit()
        End Try
    End Sub

    Private Sub InitBids()
        task = "Bids"
        ' Sets push states by position, which assumes the bids button is index 0 and tickets is
        ' index 1.
        tbMain.Buttons(0).Pushed = True
        tbMain.Buttons(1).Pushed = False

        ' The panel is built here and again inside NewBid once isNewBid is True, so the blank bid
        ' gets no create-ticket link.
        InitBidPanel(Nothing, Nothing)

        ' If the user cancels NewBid's save prompt, the previous bid stays loaded while the page
        ' still switches to bids.
        NewBid(Nothing, Nothing)

        ' Binds the company combo to the cached customer table, keyed by Company_ID and showing
        ' Company.
        cbBidCompany.Initialize(dsCompanies.tblCust, "Company_ID", "Company", dbBidCompany)

        taskMain.Visible = True
        Me.TabControl1.SelectedTab = tpBids
        dtpBidDate.Focus()
    End Sub

#Region " Bid Task Panel "

    Private Sub InitBidPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each build starts from a cleared panel, so this routine can run again after a new bid, a
        ' load, a save or Go back without stacking duplicate links.
        taskMain.ClearPanel()

        taskMain.Title = "Bid Menu"

        Dim panel As SubPanel
        Dim cntl As System.Windows.Forms.Control

        panel = taskMain.AddPanel("New Bid", False)
        cntl = panel.AddLink("btnTaskNew", "Create a new bid (Ctrl+N)")
        AddHandler cntl.Click, AddressOf NewBid

        panel = taskMain.AddPanel("Search for Bid", True)
        ' The From date is the first day of the current month: on the 17th, Now.AddDays(-16) is
        ' used. The To date is now.
        cntl = panel.AddDateTime("dtpTaskSearchStart", "From", 54, Now.AddDays(-Now.Day + 1).ToString)
        cntl = panel.AddDateTime("dtpTaskSearchEnd", "To", 54, Now.ToString)
        cntl = panel.AddTextBox("tbTaskSearchID", "Bid ID", 54, "")
        cntl = panel.AddTextBox("tbTaskSearchName", "Company", 54, "")
        cntl = panel.AddButton("btnTaskSearch", "Search")
        AddHandler cntl.Click, AddressOf SearchForBids

        panel = taskMain.AddPanel("Current Bid", False)
        cntl = panel.AddLink("btnTaskSave", "Save current bid (Ctrl+S)")
        AddHandler cntl.Click, AddressOf SaveBid_Click
        ' The create-ticket link is added only for a bid that was saved or loaded.
        ' btnTaskCreateTicket keeps a reference to it so RefreshBidPanel can toggle it.
        If Not isNewBid Then
            btnTaskCreateTicket = panel.AddLink("btnTaskCreateTicket", "Create tickets")
            AddHandler btnTaskCreateTicket.Click, AddressOf CreateTicket
        End If

        RefreshBidPanel()

        taskMain.Refresh()
    End Sub

    Private Sub RefreshBidPanel()
        If btnTaskCreateTicket IsNot Nothing Then
            ' Visibility follows isNewBid. The Nothing check covers the case where no link has
            ' been created yet.
            btnTaskCreateTicket.Visible = Not isNewBid
        End If


        taskMain.Refresh()
    End Sub

#End Region

    Public Sub NewBid(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Prompts when the form's own hasChanges flag is set or when dbBids.HasChanges reports
            ' edits to currentBid.
            If hasChanges Or (currentBid IsNot Nothing AndAlso dbBids.HasChanges(currentBid)) Then
                Dim ret As MsgBoxResult = MsgBox("The changes to this bid have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel, "Save current changes?")
                If ret = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf ret = MsgBoxResult.Yes Then
                    ' No discards the edits. Yes continues only if SaveBid returns True, and
                    ' SaveBid returns False on any validation failure.
                    If Not SaveBid() Then
                        Exit Sub
                    End If
                End If
            End If

            StartBusy()

            With dsBids.tblBid.Rows
                ' Walks backwards so that removals do not shift rows still to be visited. Calling
                ' Delete on an Added row removes it from the table outright.
                For i As Integer = .Count - 1 To 0 Step -1
                    If .Item(i).RowState = DataRowState.Added Then
                        .Item(i).Delete()
                    End If
                Next
            End With

            dsBids.Clear()

            ' Bid_ID passed to ccJobDetails below comes from this unsaved row, so it holds
            ' whatever value the table gives a new row until SaveBid writes it.
            Dim bidRow As Bids.tblBidRow = dsBids.tblBid.NewRow
            dsBids.tblBid.Rows.Add(bidRow)

            dbBids.UpdateControls(bidRow)

            dbBidCompany.ClearControls()
            cbBidCompany.LookupNow()

            dsBidDetails.tblBid_Detail.Clear()

            ccJobDetails.BidID = bidRow.Bid_ID
            ccJobDetails.SelectedObject = dsBidDetails.tblBid_Detail

            ' State changes only after the controls are reset. The panel is then rebuilt with
            ' isNewBid True, and hasChanges is cleared after every control update above.
            isNewBid = True
            currentBid = bidRow
            InitBidPanel(Nothing, Nothing)
            StopBusy()
            hasChanges = False
        Catch ex As Exception
            Throw New Exception("There was an error while creating a new bid.", ex)
        End Try
    End Sub

    Public Sub LoadBid(ByVal id As Integer)
        Try
            If hasChanges Or (currentBid IsNot Nothing AndAlso dbBids.HasChanges(currentBid)) Then
                Dim ret As MsgBoxResult = MsgBox("The changes to this bid have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel, "Save current changes?")
                If ret = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf ret = MsgBoxResult.Yes Then
                    If Not SaveBid() Then
                        Exit Sub
                    End If
                End If
            End If

            StartBusy()

            ' Fill loads the single bid matching id. If no row matches, Rows(0) throws, and the
            ' error is wrapped below.
            daBids.SelectCommand.Parameters("@Bid_ID").Value = id
            dsBids.Clear()
            daBids.Fill(dsBids)

            Dim bidRow As Bids.tblBidRow = dsBids.tblBid.Rows(0)
            dbBids.UpdateControls(bidRow)

            ' Find uses the customer table's primary key. A bid whose company is missing still
            ' loads, after a warning, with the company box left unset.
            Dim company As Companies.tblCustRow = dsCompanies.tblCust.Rows.Find(bidRow.Company_ID)
            If company IsNot Nothing Then
                cbBidCompany.SetText(company.Company)
            Else
                MsgBox("Could not load the company associated with this bid.")
            End If
            cbBidCompany.LookupNow()

            ' Details are filled into a new dataset, which replaces dsBidDetails only after it is
            ' bound to ccJobDetails. The old detail set is dropped, not cleared.
            Dim dsDetails As New BidDetails
            daBidDetails.SelectCommand.Parameters("@Bid_ID").Value = dsBids.tblBid(0).Bid_ID
            daBidDetails.Fill(dsDetails)

            ccJobDetails.BidID = bidRow.Bid_ID
            ccJobDetails.SelectedObject = dsDetails.tblBid_Detail

            dsBidDetails = dsDetails
            currentBid = bidRow
            isNewBid = False
            ' The panel is rebuilt (as after a save) so the loaded bid gets its create-ticket link.
            InitBidPanel(Nothing, Nothing)
            StopBusy()
            hasChanges = False
        Catch ex As Exception
            Throw New Exception("There was an error while loading a bid.", ex)
        End Try
    End Sub

    Public Sub SaveBid_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveBid()
    End Sub

    ''' <summary>
    ''' Returns True only after both tables are written. A validation stop returns False either
    ''' through Return False or through Exit Function, which yields the Boolean default False.
    ''' </summary>
    Public Function SaveBid() As Boolean
        Try
            StartBusy()

            Dim bid As Bids.tblBidRow = currentBid

            ' cbBidCompany_MatchWasLost sets Company_ID to 0 whenever the typed text stops
            ' matching a customer, so this check blocks that state from being saved.
            If Not cbBidCompany.matchFound Then
                MsgBox("Please enter a valid company name.", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ' Checking the detail grid is left to ccJobDetails. No message is shown here.
            If Not ccJobDetails.IsValid() Then
                Return False
            End If

            If dsBidDetails.tblBid_Detail.Rows.Count = 0 Then
                MsgBox("Please enter at least one bid detail entry.", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ' Details are written first. Then the bid row is filled from the form controls and
            ' saved, after which bid.Bid_ID holds the key left in the row by the adapter.
            daBidDetails.Update(dsBidDetails)

            dbBids.UpdateDatarow(bid)

            daBids.Update(dsBids.tblBid)
            tbBidID.Text = bid.Bid_ID

            ' Each detail row is stamped with the saved bid's key, and the whole detail set is
            ' updated once per row. Three detail rows mean three more detail updates.
            For Each r As BidDetails.tblBid_DetailRow In dsBidDetails.tblBid_Detail
                r.Bid_ID = bid.Bid_ID
                daBidDetails.Update(dsBidDetails)
            Next

            ' Once saved, the bid is no longer new, so the rebuilt panel includes the
            ' create-ticket link.
            isNewBid = False
            InitBidPanel(Nothing, Nothing)
            StopBusy()

            hasChanges = False

            MsgBox("The record was saved successfully.", MsgBoxStyle.Information)
            Return True
        Catch ex As Exception
            Throw New Exception("There was an error while saving a bid.", ex)
        End Try
    End Function

    Public Sub SearchForBids(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            StartBusy()

            ' The panel values are converted implicitly to Date and String. Val turns a blank or
            ' non-numeric ID into 0, which selects the date search.
            Dim startDate As Date = taskMain.GetControlValue("dtpTaskSearchStart"), endDate As Date = taskMain.GetControlValue("dtpTaskSearchEnd")
            Dim ID As Integer = Val(taskMain.GetControlValue("tbTaskSearchID"))
            Dim company As String = taskMain.GetControlValue("tbTaskSearchName")

            ' The query grows by appending to the WHERE prefix. Typed text reaches the SQL only
            ' through parameters.
            Dim da As New SqlDataAdapter("SELECT Bid_ID, Company_ID, BidDate" & _
                                            " FROM tblBid" & _
                                            " WHERE ", cnTrucking)
            With da.SelectCommand
                ' A positive ID overrides the dates and the company. For example, ID 42 searches
                ' Bid_ID=42 whatever the pickers show.
                If ID > 0 Then
                    .CommandText &= " Bid_ID=@BidID"
                    .Parameters.Add("@BidID", ID)
                Else
                    ' The pickers give whole days, so the end runs to the last second of the To day.
                    .CommandText &= "BidDate >= @StartBidDate AND BidDate <= @EndBidDate"
                    .Parameters.Add("@StartBidDate", startDate)
                    .Parameters.Add("@EndBidDate", endDate.AddDays(1).AddSeconds(-1))
                    If company <> "" Then
                        ' Matches the company text anywhere in the name: "sand" becomes "%sand%"
                        ' for LIKE.
                        .CommandText &= " AND Company_ID IN (select company_id from tblCust where Company like @Company)"
                        .Parameters.Add("@Company", "%" & company & "%")
                    End If
                End If
            End With
            Dim dt As New DataTable
            da.Fill(dt)

            ' Exactly one hit loads that bid at once, with LoadBid's save prompt, and leaves the
            ' panel as it was. Zero or several hits show the results list.
            If dt.Rows.Count = 1 Then
                LoadBid(dt.Rows(0).Item("Bid_ID"))
                Exit Sub
            End If

            taskMain.ClearPanel()
            taskMain.Title = "Bid Menu"

            Dim panel As SubPanel
            Dim cntl As System.Windows.Forms.Control

            panel = taskMain.AddPanel("", False)
            cntl = panel.AddLink("btnTaskGoBack", "<< Go back")
            ' Go back rebuilds the normal bid panel through InitBidPanel, whose signature fits a
            ' Click handler.
            AddHandler cntl.Click, AddressOf InitBidPanel

            panel = taskMain.AddPanel("Search Results", True)
            ' The list view is created from dt, but its items and columns are cleared and refilled
            ' below. Width -2 sizes each column to its header text.
            Dim lv As ListView = panel.AddListView("lvTaskSearchResults", dt)
            AddHandler lv.SelectedIndexChanged, AddressOf lvBidTaskSearchResults_SelectedIndexChanged

            Dim count As Integer = 0
            lv.Clear()
            lv.Columns.Add("Company", -2, HorizontalAlignment.Left)
            lv.Columns.Add("Bid Date", -2, HorizontalAlignment.Left)
            For Each r As DataRow In dt.Rows
                ' Names come from the cached customer table. A row whose Company_ID is not found
                ' is still listed under a placeholder, and its Tag keeps the Bid_ID that the
                ' selection handler loads.
                Dim company_row As Companies.tblCustRow = dsCompanies.tblCust.Rows.Find(r("Company_ID"))
                If company_row IsNot Nothing Then
                    Dim lvi As ListViewItem = lv.Items.Add(company_row.Company)
                    lvi.Tag = r.Item("Bid_ID")
                    lvi.SubItems.Add(CStr(r.Item("BidDate")))
                Else
                    Dim lvi As ListViewItem = lv.Items.Add("Company deleted")
                    lvi.Tag = r.Item("Bid_ID")
                    lvi.SubItems.Add(CStr(r.Item("BidDate")))
                End If

                count += 1
                ' count is checked after the row is added, so the message comes with 100 entries
                ' listed when more rows remain.
                If count >= 100 AndAlso count < dt.Rows.Count Then
                    MsgBox("Only the first 100 search results were returned.", MsgBoxStyle.Information)
                    Exit For
                End If
            Next
            ' Sort applies the list's Sorting setting to the first column, the company.
            lv.Sort()
            lv.Refresh()

            taskMain.Refresh()
            StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while searching for bids.", ex)
        End Try
    End Sub

    Private Sub cbBidCompany_MatchWasFound(ByVal id As String) Handles cbBidCompany.MatchWasFound
        ' Writes the chosen customer ID into the bid row the binding context currently points at,
        ' then fills the address fields from that customer. Appending "" turns a DBNull column
        ' into an empty string before CStr runs.
        CType(BindingContext.Item(dsBids.tblBid).Current, DataRowView).Row.Item("Company_ID") = id
        tbBidAddress.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("Address1") & "")
        tbBidAddress2.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("Address2") & "")
        tbBidCity.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("City") & "")
        tbBidState.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("State") & "")
        tbBidZip.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("Zip") & "")
        tbBidPhone.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("Phone") & "")
        tbBidTaxNumber.Text = CStr(dsCompanies.tblCust.Rows.Find(id).Item("TaxNumber") & "")
    End Sub

    Private Sub cbBidCompany_MatchWasLost() Handles cbBidCompany.MatchWasLost
        ' Losing the match sets Company_ID to 0 and empties every company detail field on the bid.
        CType(BindingContext.Item(dsBids.tblBid).Current, DataRowView).Row.Item("Company_ID") = 0
        tbBidAddress.Text = ""
        tbBidAddress2.Text = ""
        tbBidCity.Text = ""
        tbBidState.Text = ""
        tbBidZip.Text = ""
        tbBidPhone.Text = ""
        tbBidTaxNumber.Text = ""
    End Sub

    Private Sub CreateTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Uses the same save prompt as NewBid and LoadBid. NewTicket is called here and again
        ' inside InitTickets(True), which also uncovers the ticket form.
        If hasChanges Or (currentBid IsNot Nothing AndAlso dbBids.HasChanges(currentBid)) Then
            Dim ret As MsgBoxResult = MsgBox("The changes to this bid have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel, "Save current changes?")
            If ret = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf ret = MsgBoxResult.Yes Then
                If Not SaveBid() Then
                    Exit Sub
                End If
            End If
        End If

        NewTicket(Nothing, Nothing)

        InitTickets(True)
    End Sub

    Private Sub lvBidTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lv As ListView = CType(sender, ListView)
        ' The event also fires when the selection empties, so only a real selection loads a bid.
        ' The item's Tag holds the Bid_ID.
        If lv.SelectedIndices.Count = 0 Then
        Else
            LoadBid(lv.SelectedItems(0).Tag)
        End If
    End Sub

    Private Sub InitTickets(ByVal BidSelected As Boolean)
        task = "Tickets"
        ' currentTicket is cleared first, so InitTicketPanel shows the current-ticket actions only
        ' if a ticket is started before it runs, as in the bid-selected branch.
        currentTicket = Nothing
        Try
            tbMain.Buttons(0).Pushed = False
            tbMain.Buttons(1).Pushed = True

            cbTicketPit.Initialize(dsPits.tblPit, "Pit_ID", "PitName", dbTicketPit)
            ' The driver combo shows first and last name and is keyed by Driver_ID.
            cbTicketDriverName.Initialize(dsDrivers.tblDriver, "Driver_ID", "FirstName", "LastName", dbTicketDriver)

            If Not BidSelected Then
                ' With no bid, a full-size label covers the ticket form and focus goes to the task
                ' panel.
                lblTicketCover.Dock = DockStyle.Fill
                lblTicketCover.Visible = True
                taskMain.Focus()
            Else
                lblTicketCover.Visible = False
                NewTicket(Nothing, Nothing)
                cbTicketDriverName.Focus()
            End If

            InitTicketPanel(Nothing, Nothing)
            taskMain.Visible = True
            TabControl1.SelectedTab = tpTickets
        Catch ex As Exception
            Throw New Exception("Error while initializing the ticket", ex)
        End Try
    End Sub

    Private Sub InitTicketPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        taskMain.ClearPanel()

        taskMain.Title = "Ticket Menu"

        Dim panel As SubPanel
        Dim cntl As System.Windows.Forms.Control

        panel = taskMain.AddPanel("New Ticket", False)
        cntl = panel.AddLink("btnTaskNew", "Create new ticket (Ctrl+Shift+N)")
        AddHandler cntl.Click, AddressOf NewTicketNoBid
        ' The from-bid link and the Current Ticket group appear only while a ticket is current.
        If currentTicket IsNot Nothing Then
            cntl = panel.AddLink("btnTaskNew2", "Create new ticket from bid (Ctrl+N)")
            AddHandler cntl.Click, AddressOf NewTicket
        End If

        panel = taskMain.AddPanel("Search for a Ticket", True)
        panel.AddDateTime("dtpTaskSearchStart", "From", 54, Now.AddDays(-Now.Day + 1).ToString)
        panel.AddDateTime("dtpTaskSearchEnd", "To", 54, Now.ToString)
        cntl = panel.AddTextBox("tbTaskSearchID", "Job #", 54, "")
        cntl = panel.AddTextBox("tbTaskSearchID2", "Ticket #", 54, "")
        cntl = panel.AddTextBox("tbTaskSearchName", "Company", 54, "")
        cntl = panel.AddButton("btnTaskSearch", "Search")
        AddHandler cntl.Click, AddressOf SearchForTickets

        If currentTicket IsNot Nothing Then
            panel = taskMain.AddPanel("Current Ticket", False)
            cntl = panel.AddLink("btnTaskSave", "Save current ticket (Ctrl+S)")
            AddHandler cntl.Click, AddressOf SaveTicket
            cntl = panel.AddLink("btnTaskPrint", "Print current ticket (Ctrl+P)")
            AddHandler cntl.Click, AddressOf PrintTicket
            cntl = panel.AddLink("btnTaskDelete", "Delete current ticket")
            AddHandler cntl.Click, AddressOf DeleteTicket
        End If

        taskMain.Refresh()
    End Sub

    Sub lvTicketsJob_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTicketsJob.SelectedIndexChanged
        If lvTicketsJob.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        ' Takes the current bid and ticket from the binding context, and takes the detail at the
        ' list's selected index. The list's item order must therefore match the detail table's row
        ' order.
        Dim bid As Bids.tblBidRow = CType(CType(BindingContext.Item(dsBids.tblBid).Current, DataRowView).Row, Bids.tblBidRow), _
                ticket As Tickets.tblTicketRow = CType(CType(BindingContext.Item(dsTickets.tblTicket).Current, DataRowView).Row, Tickets.tblTicketRow), _
                detail As BidDetails.tblBid_DetailRow = dsBidDetails.tblBid_Detail.Rows(lvTicketsJob.SelectedIndices(0)), _
                company As Companies.tblCustRow = dsCompanies.tblCust.Rows.Find(bid.Company_ID), _
                driver As Drivers.tblDriverRow = dsDrivers.tblDriver.Rows.Find(cbTicketDriverName.matchKeyID)

        ' The load type comes from the selected detail's material code. Then the labels and the
        ' computed values are refreshed, in that order.
        ticket.TypeofLoad = detail.MaterialCode

        ticket_UpdateLabels()

        Ticket_CalcValues()
    End Sub

End Class
