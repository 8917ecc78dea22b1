' Runs the quick-ticket screen of the main form. It recomputes a ticket's weights and money
' figures whenever an input box changes, and it builds the side task panel whose links create,
' save, print, delete and search tickets. The ticket being edited lives in ccTicket. The new,
' similar and load actions first offer to save pending changes, and they stop if changes remain
' after the save. Those actions, and the save and delete actions, then call
' RefreshQuickTicketPanel, so the similar and delete links match the current selection. The
' receipt and invoice regions reuse the same taskMain panel: each one clears it and builds its own
' menu.
Imports Lorravo.ITS.ITSDB
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Configuration.ConfigurationSettings
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports Crownwood.Magic.Common
Imports Crownwood.Magic.Controls
Imports Crownwood.Magic.Docking

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Quick-Tickets"

    ''' <summary>
    ''' Recomputes each derived ticket figure from the input boxes and from the bid detail row at
    ''' the index selected in lvTicketsJob. It returns at once when no job line is selected, so the
    ''' totals keep their old values until one is picked. Val turns blank or non-numeric text into
    ''' 0, so an empty box counts as zero instead of raising an error.
    ''' </summary>
    Public Sub Ticket_CalcValues()
        If lvTicketsJob.SelectedIndices.Count = 0 Then Exit Sub

        ' bid and ticket come from the current positions of the binding contexts. The job list's
        ' selected index is used directly as a row index into dsBidDetails.tblBid_Detail, so the
        ' two must list rows in the same order.
        Dim bid As Bids.tblBidRow = CType(BindingContext(dsBids.tblBid).Current, DataRowView).Row
        Dim ticket As Tickets.tblTicketRow = CType(BindingContext(dsTickets.tblTicket).Current, DataRowView).Row
        Dim bidDetail As BidDetails.tblBid_DetailRow = dsBidDetails.tblBid_Detail(lvTicketsJob.SelectedIndices(0))

        ' Rows.Find looks up by primary key and gives Nothing when no row matches. comp is read
        ' below, so the bid's company must be loaded into dsCompanies.
        Dim comp As Companies.tblCustRow = dsCompanies.tblCust.Rows.Find(bid.Company_ID)
        ' The key is whatever the driver combo last matched. With no match, driver is Nothing and
        ' the driver gross below falls back to 0.
        Dim driver As Drivers.tblDriverRow = dsDrivers.tblDriver.Rows.Find(cbTicketDriverName.matchKeyID)

        ' Load tare/gross weights
        CType(tbTicketNetWeight, TextBox).Text = Val(CType(tbTicketGrossWeight, TextBox).Text) - Val(CType(tbTicketTareWeight, TextBox).Text)

        ' Load rates
        tbTicketDriverGross.Value = Val(CType(tbTicketDriverHours, TextBox).Text) * bidDetail.DriverRate
        tbTicketBrokerRate.Value = bidDetail.BrokerRate
        tbTicketDriverRate.Value = bidDetail.DriverRate
        ' Material is priced on net weight. For example, gross 30000 and tare 12000 give net
        ' 18000, and at a material rate of 0.01 that is 180.
        tbTicketMaterialTotal.Value = Val(CType(tbTicketNetWeight, TextBox).Text) * bidDetail.MaterialRate
        ' Trucking is truck quantity times the bid's truck rate, for example 3 × 85 = 255.
        tbTicketTruckingTotal.Value = Val(CType(tbTicketTruckQty, TextBox).Text) * bidDetail.TruckRate

        ' The subtotal adds only material and trucking. The driver figures never enter the
        ' customer's total.
        tbTicketSubTotal.Value = tbTicketMaterialTotal.Value + tbTicketTruckingTotal.Value
        ' An empty TaxNumber is charged 6% of the material total, so material 180 gives tax 10.80.
        ' Any non-empty tax number gives zero tax. Trucking is untaxed in both cases.
        If comp.TaxNumber = "" Then   ' Don't tax jobs for tax exempted companies
            tbTicketTax.Value = tbTicketMaterialTotal.Value * 0.06
        Else
            tbTicketTax.Value = "0"
        End If
        ' With the numbers above, the total is 180 + 255 + 10.80 = 445.80.
        tbTicketTotal.Value = tbTicketSubTotal.Value + tbTicketTax.Value

        ' The final driver gross is the trucking total times the driver's percentage, for example
        ' 255 at 40% gives 102. It overwrites the hours-times-rate value written near the top of
        ' the method.
        Dim driverGross As Decimal = 0
        If Not driver Is Nothing Then driverGross += tbTicketTruckingTotal.Value * driver.Percentage / 100
        tbTicketDriverGross.Value = driverGross

    End Sub

    ''' <summary>
    ''' Selection changes also fire when an item is deselected, and then no index is selected, so
    ''' that case returns before SelectedItems(0) is read. The item's Tag is converted to the id
    ''' passed to LoadTicket.
    ''' </summary>
    Private Sub lvTicketTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim listView As ListView = CType(sender, ListView)
        If listView.SelectedIndices.Count = 0 Then Exit Sub
        LoadTicket(CInt(listView.SelectedItems(0).Tag))
    End Sub

    ' Events
    Private Sub cbTicketDriver_MatchWasFound(ByVal id As String) Handles cbTicketDriverName.MatchWasFound
        ' Automatically load the truck number
        Dim driver As Drivers.tblDriverRow = dsDrivers.tblDriver.Rows.Find(id)
        ' Writing the truck number raises its TextChanged handler, which starts a recalculation.
        CType(tbTicketTruckNum, TextBox).Text = driver.TruckNum
    End Sub
    ''' <summary>
    ''' Clearing the box also raises TextChanged, so the totals are recomputed after the match is
    ''' lost.
    ''' </summary>
    Private Sub cbTicketDriver_MatchWasLost() Handles cbTicketDriverName.MatchWasLost
        ' When you type in a driver, and you accidentally mash a key on your numpad at the same time, you can mess up the truck number
        ' So, if a driver cannot be resolved, lets erase the truck value to DRIVE HOME THAT POINT!
        CType(tbTicketTruckNum, TextBox).Text = ""
    End Sub


    ' Auto-updating values
    Private Sub tbTicketGrossWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketGrossWeight.TextChanged
        ' Each input box below sends its TextChanged to Ticket_CalcValues, so the totals follow
        ' every keystroke. The truck number feeds no figure here, but it still triggers a pass.
        Ticket_CalcValues()
    End Sub
    Private Sub tbTicketTareWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketTareWeight.TextChanged
        Ticket_CalcValues()
    End Sub
    ''' <summary>
    ''' Ticket_CalcValues writes this box itself, so each change of net weight re-enters it once.
    ''' The nested pass reads the same gross and tare, so it computes the same net.
    ''' </summary>
    Private Sub tbTicketNetWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketNetWeight.TextChanged
        Ticket_CalcValues()
    End Sub
    Private Sub tbTicketTruckNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketTruckNum.TextChanged
        Ticket_CalcValues()
    End Sub
    Private Sub tbTicketTruckQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketTruckQty.TextChanged
        Ticket_CalcValues()
    End Sub
    Private Sub tbTicketDriverHours_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTicketDriverHours.TextChanged
        Ticket_CalcValues()
    End Sub

    ''' <summary>
    ''' Binds ccTicket to db before the panel is built, because InitQuickTicketPanel and
    ''' RefreshQuickTicketPanel read its SelectedObject and IsNewObject. It then switches to the
    ''' quick-ticket tab and shows toolbar button 2 as pushed.
    ''' </summary>
    Private Sub InitQuickTickets()
        task = "QuickTickets"
        ccTicket.Initialize(db)
        If ccTicket.SelectedObject Is Nothing Then
        End If
        InitQuickTicketPanel(Nothing, Nothing)
        TabControl1.SelectedTab = tpQuickTicket
        tbMain.Buttons(2).Pushed = True
    End Sub
    ''' <summary>
    ''' Rebuilds the whole side menu from nothing. SuspendLayout and ResumeLayout bracket the many
    ''' added controls so the panel lays them out once. The event-handler signature lets the method
    ''' be wired to Click, and direct callers pass Nothing.
    ''' </summary>
    Private Sub InitQuickTicketPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        taskMain.SuspendLayout()
        taskMain.ClearPanel()
        taskMain.Title = "Quick-Ticket Menu"

        ' NEW TICKET
        Dim panel As Controls.SubPanel
        Dim ctrl As Control
        panel = taskMain.AddPanel("New Ticket", False)
        ctrl = panel.AddLink("btnTaskNew", "Create new ticket (Ctrl+N)")
        AddHandler ctrl.Click, AddressOf NewQuickTicket
        ' The similar-ticket link is kept in a field so RefreshQuickTicketPanel can show or hide
        ' it later.
        btnQuickTicketFromSimilar = panel.AddLink("btnTaskNewInSameJob", "Create similar ticket (Ctrl+Shift+N)")
        AddHandler btnQuickTicketFromSimilar.Click, AddressOf NewQuickTicketInSameJob
        ' With no selected ticket, or with a new one, there is no existing ticket whose job can be
        ' reused, so the link starts hidden.
        If ccTicket.SelectedObject Is Nothing Or ccTicket.IsNewObject Then
            btnQuickTicketFromSimilar.Visible = False
        End If

        ' SEARCH PANEL
        panelQuickTicketSearch = taskMain.AddPanel("Search for a Ticket", True)
        With panelQuickTicketSearch
            ' The last-search link starts disabled. SearchForQuickTickets enables it only after it
            ' has filled a multi-row listing.
            btnQuickTicketShowLastSearch = .AddLink("btnTaskGoBack", "Last search >>")
            btnQuickTicketShowLastSearch.Enabled = False
            AddHandler btnQuickTicketShowLastSearch.Click, AddressOf ShowQuickTicketSearchResults
            ' The From date defaults to the first day of the current month. On the 17th,
            ' AddDays(-17 + 1) steps back 16 days to the 1st and keeps the time of day. The To
            ' date defaults to now.
            .AddDateTime("dtpTaskSearchStart", "From", 54, Now.AddDays(-Now.Day + 1).ToString)
            .AddDateTime("dtpTaskSearchEnd", "To", 54, Now.ToString)
            ctrl = .AddTextBox("tbTaskSearchID", "Job #", 54, "")
            ctrl = .AddTextBox("tbTaskSearchID2", "Ticket #", 54, "")
            ctrl = .AddTextBox("tbTaskSearchName", "Company", 54, "")
            ctrl = .AddButton("btnTaskSearch", "Search")
            AddHandler ctrl.Click, AddressOf SearchForQuickTickets
        End With

        ' SEARCH RESULTS PANEL
        panelQuickTicketResults = taskMain.AddPanel("Search Results", True)
        With panelQuickTicketResults
            ctrl = .AddLink("btnTaskGoBack", "<< New search")
            AddHandler ctrl.Click, AddressOf ShowQuickTicketSearch
            ' Passing Nothing leaves the list empty until a search fills it. The search and
            ' results panels share the menu, and only one is visible at a time.
            ' ShowQuickTicketSearch and ShowQuickTicketSearchResults swap them.
            lvQuickTicketResults = .AddListView("lvTaskSearchResults", Nothing)
            lvQuickTicketResults.Sorting = System.Windows.Forms.SortOrder.Ascending
            lvQuickTicketResults.Sort()
            AddHandler lvQuickTicketResults.SelectedIndexChanged, AddressOf lvQuickTicketTaskSearchResults_SelectedIndexChanged
            panelQuickTicketResults.Visible = False
        End With


        ' SELECTED TICKET
        panel = taskMain.AddPanel("Current Ticket", False)
        ctrl = panel.AddLink("btnTaskSave", "Save current ticket (Ctrl+S)")
        AddHandler ctrl.Click, AddressOf SaveQuickTicket
        ctrl = panel.AddLink("btnTaskPrint", "Print current ticket (Ctrl+P)")
        AddHandler ctrl.Click, AddressOf PrintQuickTicket
        btnQuickTicketDelete = panel.AddLink("btnTaskDelete", "Delete current ticket")
        AddHandler btnQuickTicketDelete.Click, AddressOf DeleteQuickTicket
        ' This runs after the delete link exists, because it sets the visibility of
        ' btnQuickTicketDelete as well as btnQuickTicketFromSimilar.
        RefreshQuickTicketPanel()


        ' SHOW PANEL
        taskMain.ResumeLayout()
        taskMain.Visible = True
        taskMain.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the similar and delete links only when a selected ticket exists and is not new. Every
    ''' action that changes ccTicket's selection calls this afterwards.
    ''' </summary>
    Private Sub RefreshQuickTicketPanel()
        If ccTicket.SelectedObject Is Nothing Or ccTicket.IsNewObject Then
            btnQuickTicketFromSimilar.Visible = False
            btnQuickTicketDelete.Visible = False
        Else
            btnQuickTicketFromSimilar.Visible = True
            btnQuickTicketDelete.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' StartBusy and StopBusy bracket only the creation. Any exception is wrapped with a readable
    ''' message and passed on to the caller.
    ''' </summary>
    Private Sub NewQuickTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' After Cancel, the current ticket is kept. After Yes, the save runs first, and a ticket
            ' that is still unsaved is kept.
            If ccTicket.HasChanges Then
                Dim result As MsgBoxResult = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SaveQuickTicket(Nothing, Nothing)
                    If ccTicket.HasChanges Then Exit Sub
                End If
            End If

            Common.StartBusy()
            ccTicket.CreateNewObject()
            RefreshQuickTicketPanel()
            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while creating a ticket.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same save prompt as NewQuickTicket and differs only in calling
    ''' CreateNewObjectInSameJob. Its link is visible only while a non-new ticket is selected.
    ''' </summary>
    Private Sub NewQuickTicketInSameJob(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ccTicket.HasChanges Then
                Dim result As MsgBoxResult = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SaveQuickTicket(Nothing, Nothing)
                    If ccTicket.HasChanges Then Exit Sub
                End If
            End If

            Common.StartBusy()
            ccTicket.CreateNewObjectInSameJob()
            RefreshQuickTicketPanel()
            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while creating a ticket.", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Takes the same save prompt as NewQuickTicket. It then fetches the row by primary key from db
    ''' and makes that row ccTicket's selected object, which replaces the ticket being edited.
    ''' </summary>
    Private Sub LoadQuickTicket(ByVal id As Integer)
        Try
            If ccTicket.HasChanges Then
                Dim result As MsgBoxResult = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SaveQuickTicket(Nothing, Nothing)
                    If ccTicket.HasChanges Then Exit Sub
                End If
            End If

            Common.StartBusy()
            Dim ticket As Lorravo.ITS.ITSDB.tblTicketRow = db.tblTicketCollection.GetByPrimaryKey(id)
            ccTicket.SelectedObject = ticket
            RefreshQuickTicketPanel()
            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while loading a ticket.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns nothing. Callers such as NewQuickTicket check ccTicket.HasChanges afterwards to
    ''' learn whether the save took effect. Each early exit calls StopBusy itself, because it leaves
    ''' before the shared StopBusy at the end.
    ''' </summary>
    Private Sub SaveQuickTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Common.StartBusy()

            Dim ticket As Lorravo.ITS.ITSDB.tblTicketRow = ccTicket.SelectedObject
            If ticket Is Nothing Then
                MsgBox("There is no currently selected ticket to save.")
                Common.StopBusy()
                Exit Sub
            ElseIf ticket.Invoiced Then
                ' The answer to this OkCancel box is not read. Either button leaves the ticket
                ' unsaved.
                MsgBox("This ticket has already been invoiced, and as a result it cannot be changed.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical)
                Common.StopBusy()
                Exit Sub
            Else
                ' UpdateDatabase's Boolean result picks the message. After a successful save with
                ' AutoPrintTicket on, the ticket prints straight away.
                If ccTicket.UpdateDatabase Then
                    MsgBox("The ticket was saved successfully.", MsgBoxStyle.Information)
                    If prefs.AutoPrintTicket Then PrintQuickTicket(Nothing, Nothing)
                Else
                    MsgBox("The ticket was not saved.", MsgBoxStyle.Exclamation)
                End If
            End If

            RefreshQuickTicketPanel()
            Common.StopBusy()

        Catch ex As Exception
            Throw New Exception("There was an error while saving the ticket.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prints through a Report built on the shared cnTrucking connection, keyed by the ticket's id.
    ''' With no selection it shows a message and returns.
    ''' </summary>
    Private Sub PrintQuickTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ticket As Lorravo.ITS.ITSDB.tblTicketRow = ccTicket.SelectedObject
            If ticket Is Nothing Then
                MsgBox("There is no currently selected ticket to print.")
                Exit Sub
            End If
            Dim report As New Report(cnTrucking)
            report.ProcessTicketReport(ticket.Ticket_ID, True)
        Catch ex As Exception
            Throw New Exception("There was an error while printing the ticket.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Three guards stop the busy state and exit: no selection, an invoiced ticket, or a No to the
    ''' confirmation. Otherwise the row is deleted through db, and the selection is cleared so the
    ''' refresh hides the similar and delete links.
    ''' </summary>
    Private Sub DeleteQuickTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Common.StartBusy()

            Dim ticket As Lorravo.ITS.ITSDB.tblTicketRow = ccTicket.SelectedObject
            If ticket Is Nothing Then
                MsgBox("There is no currently selected ticket to delete.")
                Common.StopBusy()
                Exit Sub
            ElseIf ticket.Invoiced Then
                MsgBox("This ticket already been invoiced.  As a result, it cannot be deleted.", MsgBoxStyle.Information)
                Common.StopBusy()
                Exit Sub
            ElseIf MsgBox("Are you sure you want to delete this ticket?.", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Common.StopBusy()
                Exit Sub
            End If

            db.tblTicketCollection.Delete(ticket)

            ccTicket.SelectedObject = Nothing
            RefreshQuickTicketPanel()

            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while deleting this bid detail:", ex)
        End Try
    End Sub
    Sub SearchForQuickTickets(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Common.StartBusy()
            Dim dateStart As Date = taskMain.GetControlValue("dtpTaskSearchStart")
            Dim dateEnd As Date = taskMain.GetControlValue("dtpTaskSearchEnd")
            Dim intBidID As Integer = Val(taskMain.GetControlValue("tbTaskSearchID"))
            Dim intTicketID As Integer = Val(taskMain.GetControlValue("tbTaskSearchID2"))
            Dim companyName As String = CStr(taskMain.GetControlValue("tbTaskSearchName"))
            ' The base text ends in "WHERE ", and each branch below appends exactly one condition.
            ' The user's values are sent as parameters, not pasted into the SQL.
            Dim adapter As New SqlDataAdapter("SELECT Ticket_ID, Company_ID, JobDate, Load_TimeTicketNum FROM tblTicket WHERE ", cnTrucking)
            With adapter.SelectCommand
                If intBidID > 0 Then
                    .CommandText &= " JobNum=@BidID"
                    .Parameters.Add("@BidID", intBidID)
                ElseIf intTicketID > 0 Then
                    .CommandText &= " Load_TimeTicketNum=@TicketID"
                    .Parameters.Add("@TicketID", intTicketID)
                Else
                    .CommandText &= " JobDate >= @StartDate AND JobDate <= @EndDate"
                    .Parameters.Add("@StartDate", dateStart)
                    ' For example, a To value of the 5th at 00:00 becomes the 5th at 23:59:59.
                    .Parameters.Add("@EndDate", dateEnd.AddDays(1).AddSeconds(-1))  ' to the end of the To day
                    If companyName <> "" Then
                        .CommandText &= " AND Company_ID IN (select company_id from tblCust where Company like @Company)"
                        ' Wrapping the name in % lets LIKE match it anywhere in Company, so "sand"
                        ' matches "Big Sand Co".
                        .Parameters.Add("@Company", "%" & companyName & "%")
                    End If
                End If
            End With

            ' ListView.Clear removes columns as well as items, so the three columns are added
            ' again on each search.
            lvQuickTicketResults.Clear()
            lvQuickTicketResults.Columns.Add("Ticket #", 100, HorizontalAlignment.Left)
            lvQuickTicketResults.Columns.Add("Bid Date", 100, HorizontalAlignment.Left)
            lvQuickTicketResults.Columns.Add("Customer", 100, HorizontalAlignment.Left)
            ' Disabled first so that a search that jumps straight to a single ticket leaves the
            ' last-search link off.
            btnQuickTicketShowLastSearch.Enabled = False

            Dim dt As New DataTable
            adapter.Fill(dt)

            ' StopBusy runs first because LoadQuickTicket may show the save prompt and manages its
            ' own busy state. Zero rows fall through to an empty listing.
            If dt.Rows.Count = 1 Then
                ' There was only one search result, so don't show a listing...just the result
                Common.StopBusy()
                LoadQuickTicket(CInt(dt.Rows(0)("Ticket_ID")))
                Exit Sub
            End If

            Dim intCounter As Integer = 0
            btnQuickTicketShowLastSearch.Enabled = True
            For Each row As DataRow In dt.Rows
                ' Each item shows the ticket number, the job date and the company name found in
                ' dsCompanies by Company_ID. The Tag keeps Ticket_ID so the selection handler can
                ' load the ticket.
                Dim item As ListViewItem = lvQuickTicketResults.Items.Add(CStr(row("Load_TimeTicketNum")))
                item.Tag = row("Ticket_ID")
                item.SubItems.Add(CStr(row("JobDate")))
                item.SubItems.Add(CStr(dsCompanies.tblCust.Rows.Find(row("Company_ID"))("Company")))
                intCounter += 1
                ' The count is checked after the item is added, so the message appears with 100
                ' items listed when more rows remain.
                If intCounter >= 100 AndAlso intCounter < dt.Rows.Count Then
                    ' With 150 rows, the message appears after the 100th item and the loop stops.
                    ' With exactly 100 rows, no message is shown.
                    MsgBox("Only the first 100 search results were returned.", MsgBoxStyle.Information)
                    Exit For
                End If
            Next
            ' The sort compares the first column as text, so ticket "100" sorts before "20".
            lvQuickTicketResults.Sorting = System.Windows.Forms.SortOrder.Ascending
            lvQuickTicketResults.Sort()
            lvQuickTicketResults.Refresh()

            ' The results panel is shown even when the search returned no rows.
            ShowQuickTicketSearchResults(Nothing, Nothing)

            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while searching for tickets.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the results and shows the search fields, which are in the same spot of the menu.
    ''' </summary>
    Sub ShowQuickTicketSearch(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            panelQuickTicketResults.Visible = False
            panelQuickTicketSearch.Visible = True
            taskMain.Refresh()
        Catch ex As Exception
            Throw New Exception("There was an error while switching to search.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The reverse of ShowQuickTicketSearch. It is also wired to the last-search link, so the
    ''' previous listing reappears unchanged.
    ''' </summary>
    Sub ShowQuickTicketSearchResults(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            panelQuickTicketSearch.Visible = False
            panelQuickTicketResults.Visible = True
            taskMain.Refresh()
        Catch ex As Exception
            Throw New Exception("There was an error while switching to results.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The Tag holds the Ticket_ID stored by SearchForQuickTickets. Deselection fires with nothing
    ''' selected, so that case returns first.
    ''' </summary>
    Private Sub lvQuickTicketTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim listView As ListView = CType(sender, ListView)
        If listView.SelectedIndices.Count = 0 Then Exit Sub
        LoadQuickTicket(CInt(listView.SelectedItems(0).Tag))
    End Sub
#End Region

#Region "Receipts"


    ''' <summary>
    ''' Binds ccPayment to db before the receipt menu is built, then shows the task panel and
    ''' switches to the receipts tab.
    ''' </summary>
    Private Sub InitReceipts()
        ccPayment.Initialize(db)
        InitReceiptPanel(Nothing, Nothing)
        taskMain.Visible = True
        TabControl1.SelectedTab = tpReceipts
    End Sub
    ''' <summary>
    ''' Rebuilds the side menu for receipts, with one "Current Receipt" panel. SuspendLayout and
    ''' ResumeLayout bracket it as in the ticket menu.
    ''' </summary>
    Private Sub InitReceiptPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        taskMain.SuspendLayout()
        taskMain.ClearPanel()
        taskMain.Title = "Receipt Menu"

        Dim panel As Controls.SubPanel = taskMain.AddPanel("Current Receipt", False)

        taskMain.ResumeLayout()
        taskMain.Refresh()
    End Sub
    Private Sub RefreshReceiptPanel()
        If ccTicket.SelectedObject Is Nothing Or ccTicket.IsNewObject Then
            btnQuickTicketFromSimilar.Visible = False
            btnQuickTicketDelete.Visible = False
        Else
            btnQuickTicketFromSimilar.Visible = True
            btnQuickTicketDelete.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Only rebuilds the receipt menu, and wraps any exception with a readable message.
    ''' </summary>
    Sub NewReceipt(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InitReceiptPanel(Nothing, Nothing)
        Catch ex As Exception
            Throw New Exception("Error while creating a new receipt", ex)
        End Try
    End Sub
    Private Sub LoadReceipt(ByVal id As Integer)
        Try
            Common.StartBusy()

            RefreshReceiptPanel()
        Catch ex As Exception
            Common.StopBusy()
            Throw New Exception("Error while loading the receipt", ex)
        End Try

        Common.StopBusy()
    End Sub
    Private Sub SaveReceipt(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim trans As SqlTransaction

        Try
            Common.StartBusy()

            Common.StopBusy()
            InitReceiptPanel(Nothing, Nothing) ' Refresh the page
        Catch ex As Exception
            If Not trans Is Nothing Then trans.Rollback()
            Throw New Exception("Error while applying the payment", ex)
        End Try
    End Sub
    Private Sub RemoveReceipt(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            MsgBox("Not yet implemented.")
        Catch ex As Exception
            Throw New Exception("Error while applying the payment", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the receipts whose DepositDate falls between the chosen From and To values, both
    ''' bounds included, and passes both values as parameters.
    ''' </summary>
    Sub SearchForReceipts(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Common.StartBusy()
            Dim dateStart As Date = taskMain.GetControlValue("dtpTaskSearchStart")
            Dim dateEnd As Date = taskMain.GetControlValue("dtpTaskSearchEnd")
            Dim adapter As New SqlDataAdapter("SELECT Receipt_ID, Company_ID, CheckNum FROM tblReceipt WHERE DepositDate >= @StartDate AND DepositDate <= @EndDate;", cnTrucking)
            With adapter.SelectCommand.Parameters
                .Add("@StartDate", dateStart)
                .Add("@EndDate", dateEnd)
            End With


            Dim dt As New DataTable
            adapter.Fill(dt)

            ' Replaces the whole menu with a results view. Its go-back link rebuilds the receipt
            ' menu through InitReceiptPanel.
            taskMain.ClearPanel()
            taskMain.Title = "Receipt Menu"

            Dim panel As Controls.SubPanel
            Dim ctrl As Control
            Dim lv As ListView

            panel = taskMain.AddPanel("", False)
            ctrl = panel.AddLink("btnTaskGoBack", "<< Go back")
            AddHandler ctrl.Click, AddressOf InitReceiptPanel

            panel = taskMain.AddPanel("Search Results", True)
            ' The list is cleared and filled by hand below. Clear drops the columns, so they are
            ' added again. A width of -2 sizes each column to fit its header text.
            lv = panel.AddListView("lvTaskSearchResults", dt)

            AddHandler lv.SelectedIndexChanged, AddressOf lvReceiptTaskSearchResults_SelectedIndexChanged

            Dim intCounter As Integer = 0
            lv.Clear()
            lv.Columns.Add("Company", -2, HorizontalAlignment.Left)
            lv.Columns.Add("Bid Date", -2, HorizontalAlignment.Left)
            For Each row As DataRow In dt.Rows
                ' Puts the company name found in dsCompanies first and the check number second.
                ' The Tag keeps Receipt_ID for the selection handler, and listing stops at 100
                ' items as in the ticket search.
                Dim item As ListViewItem = lv.Items.Add(CStr(dsCompanies.tblCust.Rows.Find(row("Company_ID"))("Company")))
                item.Tag = row("Receipt_ID")
                item.SubItems.Add(CStr(row("CheckNum")))
                intCounter += 1
                If intCounter >= 100 AndAlso intCounter < dt.Rows.Count Then
                    MsgBox("Only the first 100 search results were returned.", MsgBoxStyle.Information)
                    Exit For
                End If
            Next
            lv.Sort()
            lv.Refresh()
            taskMain.Refresh()

            Common.StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while searching for receipts.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the Receipt_ID kept in the Tag. Deselection leaves nothing selected, so it returns
    ''' first.
    ''' </summary>
    Private Sub lvReceiptTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim listView As ListView = CType(sender, ListView)
        If listView.SelectedIndices.Count = 0 Then Exit Sub
        LoadReceipt(CInt(listView.SelectedItems(0).Tag))
    End Sub

#End Region

#Region "Invoices"


    ''' <summary>
    ''' Clears and titles the menu before InitInvoicePanel adds its panels. It then docks
    ''' lblInvoiceCover to fill its parent and shows it, switches to the invoices tab, and puts
    ''' focus in the invoice number box.
    ''' </summary>
    Private Sub InitInvoices()
        ' Setup the menu
        taskMain.ClearPanel()
        taskMain.Title = "Invoices Menu"

        InitInvoicePanel(Nothing, Nothing)

        lblInvoiceCover.Dock = DockStyle.Fill
        lblInvoiceCover.Visible = True
        taskMain.Visible = True
        TabControl1.SelectedTab = tpInvoices
        tbInvoiceInvoiceNumber.Focus()

    End Sub

#End Region

End Class
