' Runs the main form's ticket workflow: creating a ticket from the loaded bid or from a typed bid
' number, loading, copying, saving, printing, deleting and searching tickets. The members share
' currentTicket, the hasChanges flag and the typed datasets dsTickets, dsBids and dsBidDetails,
' and every entry point that replaces the current ticket first offers to save through SaveTicket.
' Bid detail rows become lines in lvTicketsJob via Ticket_PopulateBidDetails, and the selected
' line's index picks the bid detail whose rates SaveTicket copies onto the ticket. dsBids and
' dsBidDetails must be filled before NewTicket or SaveTicket runs, because both read from them by
' position.
Imports System.Data.SqlClient
Imports Lorravo.Controls
Imports Lorravo
Imports Lorravo.Collections
Imports Lorravo.Windows.Forms
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Data Members "

#End Region

#Region " Controls "

#End Region

#Region " Suplementary Functions "

#End Region

#Region " Ticket Functions "

    ''' <summary>
    ''' Starts a blank ticket for the bid already held in dsBids, so dsBids.tblBid needs at least
    ''' one row; company, bid number and locations come from that row instead of a new query.
    ''' </summary>
    Private Sub NewTicket(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            lblTicketCover.Visible = False

            'Before we go anywhere, save the changes the user has made the the current ticket.
            If hasChanges = True Or (Not currentTicket Is Nothing AndAlso dbTickets.HasChanges(currentTicket) = True) Then
                ' The prompt appears when the form flag is set or when dbTickets reports that the
                ' controls differ from the current row; Cancel leaves everything as it is.
                Dim Msg As MsgBoxResult
                Msg = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                If Msg = MsgBoxResult.Cancel Then Return

                ' SaveTicket clears hasChanges only when it gets to the end, so a flag that is
                ' still set after Yes means the save stopped on a validation message, and the new
                ' ticket is abandoned.
                If Msg = MsgBoxResult.Yes Then SaveTicket(Nothing, Nothing)
                If Msg = MsgBoxResult.Yes AndAlso hasChanges Then Return
            End If

            'Make sure no newly added rows are hanging around in the dataset
            StartBusy()
            With dsTickets.tblTicket.Rows
                ' The loop runs backwards because Delete on a row in the Added state removes it
                ' from the collection at once, which would shift the indexes of rows not yet
                ' visited.
                For i = .Count - 1 To 0 Step -1
                    If .Item(i).RowState = DataRowState.Added Then .Item(i).Delete()
                Next
            End With
            ' Clear empties every table in dsTickets, so the row added below is the only ticket in
            ' memory.
            dsTickets.Clear()

            'Create new ticket, using dsBids info so we avoid additional DB hit
            Dim theTicket As Tickets.tblTicketRow = dsTickets.tblTicket.NewRow
            With dsBids.tblBid.Rows(0)
                theTicket.Company_ID = .Item("Company_ID")
                ' A company ID missing from dsCompanies makes Find return Nothing, and the
                ' resulting exception is wrapped by the Catch below.
                tbTicketCompany.Text = dsCompanies.tblCust.Rows.Find(theTicket.Company_ID).Item("Company")
                theTicket.JobNum = .Item("Bid_ID")
                theTicket.JobDate = dtpTicketDay.Value.ToString
                theTicket.FromLocation = .Item("FromLocation")
                theTicket.ToLocation = .Item("ToLocation")
            End With
            ' The row is added in the Added state, so the later daTickets.Update in SaveTicket
            ' inserts it rather than updating it.
            dsTickets.tblTicket.Rows.Add(theTicket)

            'Clear out the driver name so we don't run into trouble at save.
            cbTicketDriverName.Text = ""
            cbTicketDriverName.LookupNow()
            cbTicketPit.Text = ""
            cbTicketPit.LookupNow()

            'Update the controls accordingly, then populate the bid details listview.
            dbTickets.UpdateControls(theTicket)
            ' Rebuilds the job lines from dsBidDetails and selects the first one, which gives
            ' SaveTicket a selected index to read.
            Me.Ticket_PopulateBidDetails(Nothing)
            If lvTicketsJob.SelectedItems.Count > 0 Then
                lvTicketsJob.SelectedItems(0).Selected = True
            End If

            'Update the form
            hasChanges = False
            currentTicket = theTicket
            InitTicketPanel(Nothing, Nothing)
            lvTicketsJob.Focus()
        Catch ex As Exception
            Throw New Exception("There was an error while creating a new ticket.", ex)
        End Try
        StopBusy()
    End Sub

    ''' <summary>
    ''' Asks for a bid number, checks that the bid exists, reloads dsBids and dsBidDetails for it,
    ''' and then hands off to NewTicket, which reads row 0 of the freshly loaded bid.
    ''' </summary>
    Private Sub NewTicketNoBid(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Before we go anywhere, save the changes the user has made the the current ticket.
            If hasChanges = True Or (Not currentTicket Is Nothing AndAlso dbTickets.HasChanges(currentTicket) = True) Then
                Dim Msg As MsgBoxResult
                Msg = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                If Msg = MsgBoxResult.Cancel Then Return

                If Msg = MsgBoxResult.Yes Then
                    SaveTicket(Nothing, Nothing)
                    If hasChanges Then Return
                End If
            End If

            'Prompt the user for the bid ID
            Dim bidID As String = "temp"
            ' Val gives 0 for text such as "abc" or "0", so the prompt repeats until the input
            ' begins with a nonzero number; the starting value "temp" also gives 0, which makes
            ' the first prompt appear, and an empty reply ends the method.
            Do While Val(bidID) = 0
                bidID = InputBox("Please enter the bid number you wish to use for this ticket.", "Enter bid number")
                If bidID = "" Then Return
            Loop

            StartBusy()

            'Fill our dataset with the bid master and details
            Dim newBid As DataTable = dsBids.tblBid.Clone
            newBid.Clear()
            daBids.SelectCommand.Parameters("@Bid_ID").Value = bidID
            daBids.Fill(newBid)
            If newBid.Rows.Count = 0 Then
                MsgBox("This is not a valid bid number", MsgBoxStyle.Exclamation)
                StopBusy()
                Return
            End If

            'Fill our datasets with the appropriate information
            dsBids.tblBid.Clear()
            ' The @Bid_ID parameter still holds the value that was just checked, so this fill
            ' fetches the same bid into the real table.
            daBids.Fill(dsBids.tblBid)
            ' Position 0 makes the bid row the binding's Current row, which SaveTicket reads when
            ' it stamps LastActivity.
            Me.BindingContext(dsBids.tblBid).Position = 0

            dsBidDetails.Clear()
            daBidDetails.SelectCommand.Parameters("@Bid_ID").Value = dsBids.tblBid(0).Item("Bid_ID")
            daBidDetails.Fill(dsBidDetails)
            Me.BindingContext(dsBidDetails.tblBid_Detail).Position = 0

            'Make a new ticket
            NewTicket(Nothing, Nothing)
            StopBusy()

            hasChanges = False
        Catch ex As Exception
            Throw New Exception("There was an error while creating a ticket.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the ticket with the given ID along with its bid and bid details, then fills the form
    ''' from them; a query that returns no row makes Rows(0) throw, and the Catch wraps that error.
    ''' </summary>
    Private Sub LoadTicket(ByVal id As Integer)
        Try
            'Before we go anywhere, save the changes the user has made the the current ticket.
            If hasChanges = True Or (Not currentTicket Is Nothing AndAlso dbTickets.HasChanges(currentTicket) = True) Then
                Dim Msg As MsgBoxResult
                Msg = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                If Msg = MsgBoxResult.Cancel Then Return

                If Msg = MsgBoxResult.Yes Then
                    SaveTicket(Nothing, Nothing)
                    If hasChanges Then Return
                End If
            End If

            StartBusy()

            'Fill our dataset with the ticket information
            daTickets.SelectCommand.Parameters("@Ticket_ID").Value = id
            ' Clearing first keeps the fill from merging the new ticket with rows left from the
            ' previous one.
            dsTickets.Clear()
            daTickets.Fill(dsTickets)
            Dim theTicket As Tickets.tblTicketRow = dsTickets.tblTicket.Rows(0)

            'Fill our datasets with the appropriate information
            dsBids.Clear()
            ' JobNum holds the bid ID, as NewTicket sets it.
            daBids.SelectCommand.Parameters("@Bid_ID").Value = theTicket.JobNum
            daBids.Fill(dsBids.tblBid)
            Me.BindingContext(dsBids.tblBid).Position = 0

            dsBidDetails.Clear()
            daBidDetails.SelectCommand.Parameters("@Bid_ID").Value = dsBids.tblBid(0).Item("Bid_ID")
            daBidDetails.Fill(dsBidDetails)
            Me.BindingContext(dsBidDetails.tblBid_Detail).Position = 0

            'Fill the forms; the driver first, as the job line's calculation uses the driver's percent
            Dim theDriver As Drivers.tblDriverRow = dsDrivers.tblDriver.Rows.Find(theTicket.Driver_ID)
            ' A driver ID not found in dsDrivers leaves the driver name box as it was.
            If Not theDriver Is Nothing Then
                cbTicketDriverName.Text = theDriver.FirstName & " " & theDriver.LastName
            End If
            Dim tOfLoad As Object = theTicket.TypeofLoad
            Me.Ticket_PopulateBidDetails(theTicket)
            For Each lvi As ListViewItem In lvTicketsJob.Items
                ' The item tags hold the bid detail Type as text, so this selects the job line
                ' whose type matches the ticket's stored TypeofLoad.
                If lvi.Tag = tOfLoad Then
                    lvi.Selected = True
                End If
            Next

            dbTickets.UpdateControls(theTicket)
            ' The company, pit and location boxes are set explicitly after UpdateControls has run.
            Dim theCompany As Companies.tblCustRow = dsCompanies.tblCust.Rows.Find(theTicket.Company_ID)
            If theCompany Is Nothing = False Then
                tbTicketCompany.Text = theCompany.Company
            End If

            ' A Pit_ID of 0 means no pit, which is the value SaveTicket stores when no pit
            ' matched.
            If theTicket.Pit_ID > 0 Then
                Dim thePit As Pits.tblPitRow = dsPits.tblPit.Rows.Find(theTicket.Pit_ID)
                If Not thePit Is Nothing Then
                    cbTicketPit.Text = thePit.PitName
                End If
            End If
            tbTicketFrom.Text = theTicket.FromLocation
            tbTicketTo.Text = theTicket.ToLocation

            lblTicketCover.Visible = False

            currentTicket = theTicket
            ' The panel is rebuilt (as for a new ticket) so it offers save, print and delete.
            InitTicketPanel(Nothing, Nothing)
            StopBusy()
            ' hasChanges is cleared last, once every control has been filled.
            hasChanges = False
        Catch ex As Exception
            Throw New Exception("There was an error while loading a ticket.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the form, copies the control values and the selected job line's rates onto
    ''' currentTicket, stamps the bid, and writes the bid and then the ticket. hasChanges is cleared
    ''' only on full success, and the callers' unsaved-change prompts depend on this.
    ''' </summary>
    Private Sub SaveTicket(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            StartBusy()
            Dim theTicket As Tickets.tblTicketRow = currentTicket
            If theTicket Is Nothing Then
                MsgBox("There is no current ticket.")
                Return
            End If

            'Make sure everything is correct
            If theTicket.Invoiced = True Then
                ' Invoiced tickets cannot be changed; DeleteTicket enforces the same rule.
                MsgBox("This ticket has already been invoiced, and as a result it cannot be changed.", MsgBoxStyle.Critical Or MsgBoxStyle.OKCancel)
                Return
            End If

            If cbTicketDriverName.matchFound = False Then
                MsgBox("Please enter a valid driver from the list.", MsgBoxStyle.Exclamation)
                Return
            End If

            ' The message appears only when both boxes are empty; for example, a ticket number of
            ' "123" with an empty pit ticket passes.
            If tbTicketTicket.Text = "" And tbTicketPitTicket.Text = "" Then
                MsgBox("Please enter a valid ticket and pit ticket number.", MsgBoxStyle.Exclamation)
                Return
            End If

            'Save any needed foreign keys.
            Dim aDriver As Drivers.tblDriverRow = dsDrivers.tblDriver.Rows.Find(cbTicketDriverName.matchKeyID)
            If cbTicketPit.matchFound = True Then
                theTicket.Pit_ID = cbTicketPit.matchKeyID
            Else
                ' 0 is the value that stands for no pit when the ticket is loaded again.
                theTicket.Pit_ID = 0
            End If
            theTicket.ToLocation = tbTicketTo.Text
            theTicket.FromLocation = tbTicketFrom.Text
            theTicket.Driver_ID = cbTicketDriverName.matchKeyID
            theTicket.DriverHourlyRate = 0
            theTicket.DriverMaterialPercent = aDriver.Percentage

            'Relate the child records into the ticket, in order to save it.
            Dim index As Integer = lvTicketsJob.SelectedIndices(0)
            Dim btd As BidDetails.tblBid_DetailRow = dsBidDetails.tblBid_Detail.Rows(index)
            ' All rates and units are copied from the bid detail, so the ticket keeps its own copy
            ' of the pricing in effect at save time.
            theTicket.TypeofLoad = btd.Type
            theTicket.MaterialRate = btd.MaterialRate
            theTicket.DriverRate = btd.DriverRate
            theTicket.TruckRate = btd.TruckRate
            theTicket.OTRate = btd.OTRate
            theTicket.BrokerRate = btd.BrokerRate
            theTicket.MaterialRateUnit = btd.MaterialRateUnit
            theTicket.TruckRateUnit = btd.TruckRateUnit
            theTicket.DriverRateUnit = btd.DriverRateUnit
            theTicket.OTRateUnit = btd.OTRateUnit
            theTicket.BrokerRateUnit = btd.BrokerRateUnit
            ' Material is True only for a positive material rate; zero or negative gives False.
            If btd.MaterialRate > 0 Then
                theTicket.Material = True
            Else
                theTicket.Material = False
            End If

            '--Write to Permanent database
            Dim theBid As Bids.tblBidRow = CType(Me.BindingContext(dsBids.tblBid).Current, DataRowView).Row
            theBid.LastActivity = Now.ToString("MMyy")
            ' The bid is written before the ticket, so a failure in the ticket update still leaves
            ' the bid stamp saved.
            daBids.Update(dsBids)

            dbTickets.UpdateDatarow(theTicket)
            'Calculate the required fields, if necessary, from the driver gross just written
            If cbTicketDriverName.Text <> "" And tbTicketTruckNum.Text <> "" Then
                theTicket.Category = "Gross Income"
                theTicket.IncomeAmount = theTicket.DriverGross
                theTicket.PayrollAmount = CSng(theTicket.DriverGross) * 0.22
            End If
            ' A single Update inserts the row if it is new and updates it if it was loaded.
            daTickets.Update(dsTickets)

            'Some user output stuff
            StopBusy()
            hasChanges = False
            MsgBox("The ticket was saved successfully.", MsgBoxStyle.Information)
            ' Auto-printing happens after the success message and uses the Ticket_ID of the row
            ' that was just written.
            If prefs.AutoPrintTicket Then PrintTicket(Nothing, Nothing)
            InitTicketPanel(Nothing, Nothing)
            Me.lvTicketsJob.Focus()
        Catch ex As Exception
            Throw New Exception("There was an error while saving the ticket.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the current ticket with a new unsaved row that carries over only the Company_ID;
    ''' currentTicket must not be Nothing, or reading its company throws.
    ''' </summary>
    Private Sub CopyTicket()
        Try
            lblTicketCover.Visible = False

            'Before we go anywhere, save the changes the user has made the the current ticket.
            If hasChanges = True Or (Not currentTicket Is Nothing AndAlso dbTickets.HasChanges(currentTicket) = True) Then
                Dim Msg As MsgBoxResult
                Msg = MsgBox("The changes to this ticket have not been saved.  Would you like to save them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                If Msg = MsgBoxResult.Cancel Then Return

                If Msg = MsgBoxResult.Yes Then SaveTicket(Nothing, Nothing)
                If Msg = MsgBoxResult.Yes AndAlso hasChanges Then Return
            End If

            'Make sure no newly added rows are hanging around in the dataset
            StartBusy()
            With dsTickets.tblTicket.Rows
                For i = .Count - 1 To 0 Step -1
                    If .Item(i).RowState = DataRowState.Added Then .Item(i).Delete()
                Next
            End With

            ' The company is read before Clear, because a row removed from its table can no longer
            ' be read.
            Dim companyID As Integer = currentTicket.Item("Company_ID")
            dsTickets.Clear()

            'Create new ticket for the same company as the current one
            Dim theTicket As Tickets.tblTicketRow = dsTickets.tblTicket.NewRow
            theTicket.Company_ID = companyID
            ' Only Company_ID is set on the new row; the job line, driver and other fields are not
            ' carried over.
            dsTickets.tblTicket.Rows.Add(theTicket)

            currentTicket = theTicket
            StopBusy()

            'Update the form
            hasChanges = False
            currentTicket = theTicket
            InitTicketPanel(Nothing, Nothing)
            MsgBox("A new ticket was created from the last ticket.", MsgBoxStyle.Information)
            lvTicketsJob.Focus()
        Catch ex As Exception
            Throw New Exception("There was an error while copying a ticket.", ex)
        End Try
        StopBusy()
    End Sub

    Private Sub PrintTicket(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Builds the report on the form's connection and passes it the current ticket's ID, so
            ' a ticket must be loaded or saved first.
            Dim rep As New Lorravo.ITS.Report(Me.cnTrucking)
            rep.ProcessTicketReport(currentTicket.Item("Ticket_ID"), True)
        Catch ex As Exception
            Throw New Exception("There was an error while printing the ticket.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current ticket from memory and from the database unless it is invoiced, then
    ''' resets the ticket view.
    ''' </summary>
    Private Sub DeleteTicket(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim theTicket As Tickets.tblTicketRow = currentTicket
            If theTicket Is Nothing Then
                MsgBox("There is no currently selected ticket to delete.")
                Return
            End If

            'Check to make sure we haven't invoiced the ticket
            If theTicket.Invoiced = True Then
                MsgBox("This ticket already been invoiced.  As a result, it cannot be deleted.", MsgBoxStyle.Information)
                Return
            End If

            'Delete the ticket, first from memory, then from the database.
            theTicket.Delete()
            daTickets.Update(dsTickets.tblTicket)

            'Let the program know we are deleting the ticket
            currentTicket = Nothing
            InitTickets(False)
        Catch ex As Exception
            Throw New Exception("There was an error while deleting this bid detail:", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the search inputs from the task panel and applies them in order of precedence: a bid
    ''' number, then a ticket number, otherwise the date range with an optional company name. For
    ''' example, a bid of 0 with a ticket of 57 searches by ticket number and ignores the dates.
    ''' </summary>
    Public Sub SearchForTickets(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            StartBusy()
            'Get our input
            Dim d1 As Date = taskMain.GetControlValue("dtpTaskSearchStart")
            Dim d2 As Date = taskMain.GetControlValue("dtpTaskSearchEnd")
            Dim i1 As Integer = Val(taskMain.GetControlValue("tbTaskSearchID"))
            Dim i2 As Integer = Val(taskMain.GetControlValue("tbTaskSearchID2"))
            Dim s2 As String = taskMain.GetControlValue("tbTaskSearchName")

            'Search for tickets that fit our bill
            Dim da As New SqlDataAdapter("SELECT Ticket_ID, Company_ID, JobDate FROM tblTicket WHERE ", cnTrucking)
            With da.SelectCommand
                If i1 > 0 Then
                    .CommandText &= " JobNum=@BidID"
                    .Parameters.Add("@BidID", i1)
                ElseIf i2 > 0 Then
                    .CommandText &= " Load_TimeTicketNum=@TicketID"
                    .Parameters.Add("@TicketID", i2)
                Else
                    .CommandText &= " JobDate >= @StartDate AND JobDate <= @EndDate"
                    .Parameters.Add("@StartDate", d1)
                    .Parameters.Add("@EndDate", d2.AddDays(1).AddSeconds(-1))  ' to the end of the To day
                    If s2 <> "" Then
                        ' The % on both sides makes this a substring match, so "rock" finds any
                        ' company whose name contains it; % or _ typed by the user also act as
                        ' wildcards.
                        .CommandText &= " AND Company_ID IN (select company_id from tblCust where Company like @Company)"
                        .Parameters.Add("@Company", "%" & s2 & "%")
                    End If
                End If
            End With
            Dim searchResults As New DataTable
            da.Fill(searchResults)

            'If we got a single response, go directly to the load
            If searchResults.Rows.Count = 1 Then
                ' LoadTicket asks about unsaved changes and keeps its own busy state.
                StopBusy()
                LoadTicket(searchResults.Rows(0).Item("Ticket_ID"))
                Exit Sub
            End If

            'Otherwise, use a list view to return the values to the user.
            'First, clear out the existing items.
            taskMain.ClearPanel()
            taskMain.Title = "Ticket Menu"

            'Add a go back button to the top of the list
            Dim searchPanel As SubPanel = taskMain.AddPanel("", False)
            Dim tempControl As Control = searchPanel.AddLink("btnTaskGoBack", "<< Go back")
            ' The back link rebuilds the normal ticket panel.
            AddHandler tempControl.Click, AddressOf InitTicketPanel

            'Now, add a listview to the panel and format the columns appropriately, ONLY adding the first 100 results
            searchPanel = taskMain.AddPanel("Search Results", True)
            Dim searchListView As ListView = searchPanel.AddListView("lvTaskSearchResults", searchResults)
            AddHandler searchListView.SelectedIndexChanged, AddressOf lvTicketTaskSearchResults_SelectedIndexChanged
            Dim returnCount As Integer = 0
            With searchListView
                ' Clear removes the columns and items that AddListView created, and the loop below
                ' fills the list again by hand.
                .Clear()
                .Columns.Add("Company", -2, HorizontalAlignment.Left)
                .Columns.Add("Bid Date", -2, HorizontalAlignment.Left)
                For Each row As DataRow In searchResults.Rows
                    ' Each company name is looked up in dsCompanies; an ID missing there makes
                    ' Find return Nothing and the exception is wrapped by the Catch.
                    Dim i As ListViewItem = .Items.Add(CStr(dsCompanies.tblCust.Rows.Find(row("Company_ID")).Item("Company")))
                    ' The tag carries Ticket_ID for the selection handler.
                    i.Tag = row.Item("Ticket_ID")
                    i.SubItems.Add(CStr(row.Item("JobDate")))
                    returnCount += 1
                    ' The check comes after the add, so the loop stops with 100 rows listed when
                    ' more remain.
                    If returnCount >= 100 AndAlso returnCount < searchResults.Rows.Count Then
                        ' With 250 results, the message appears after the 100th item; with exactly
                        ' 100, it never appears.
                        MsgBox("Only the first 100 search results were returned.", MsgBoxStyle.Information)
                        Exit For
                    End If
                Next
                ' Sorting happens after the cap, so the items shown are the first 100 in query
                ' order, which are then reordered.
                .Sort()
            End With
            searchListView.Refresh()
            taskMain.Refresh()
            StopBusy()
        Catch ex As Exception
            Throw New Exception("There was an error while searching for tickets.", ex)
        End Try
    End Sub


#End Region

#Region " Ticket Form Functions "


    ''' <summary>
    ''' Fills lvTicketsJob with one line per bid detail row, in table order, showing the material
    ''' and each rate with its unit; SaveTicket and ticket_UpdateLabels rely on this order when they
    ''' index rows by the selected position.
    ''' </summary>
    Public Sub Ticket_PopulateBidDetails(ByRef dr As System.Data.DataRow)
        With lvTicketsJob.Items
            .Clear()
            For Each t As BidDetails.tblBid_DetailRow In dsBidDetails.tblBid_Detail.Rows
                ' A material type not found in dsMaterials makes Find return Nothing and the call
                ' throws.
                Dim i As New ListViewItem(CStr(dsMaterials.tblMaterial.Rows.Find(t.Type).Item("Material") & ""))
                ' The Type is stored as text so LoadTicket can match it against the ticket's
                ' TypeofLoad.
                i.Tag = t.Type & ""
                ' TrimEnd strips every trailing "s" to make the unit singular; for example, a rate
                ' of 12.5 with the unit "tons" shows as the currency amount followed by "/ton".
                i.SubItems.Add(String.Format("{0:C}", t.MaterialRate) & "/" & t.MaterialRateUnit.TrimEnd("s"c))
                i.SubItems.Add(String.Format("{0:C}", t.TruckRate) & "/" & t.TruckRateUnit.TrimEnd("s"c))
                i.SubItems.Add(String.Format("{0:C}", t.DriverRate) & "/" & t.DriverRateUnit.TrimEnd("s"c))
                i.SubItems.Add(String.Format("{0:C}", t.OTRate) & "/" & t.OTRateUnit.TrimEnd("s"c))
                i.SubItems.Add(String.Format("{0:C}", t.BrokerRate) & "/" & t.BrokerRateUnit.TrimEnd("s"c))
                i.SubItems.Add(t.Miles & "")
                .Add(i)
            Next

            'Default select the first item.
            If .Count > 0 Then
                lvTicketsJob.Items.Item(0).Selected = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the unit names of the selected job line into the weight and truck labels; with no
    ''' line selected, SelectedIndices(0) throws.
    ''' </summary>
    Public Sub ticket_UpdateLabels()
        Dim thisBidDetailRow As BidDetails.tblBid_DetailRow = dsBidDetails.tblBid_Detail.Item(lvTicketsJob.SelectedIndices(0))
        lblMaterialUnits_Gross.Text = thisBidDetailRow.MaterialRateUnit
        lblMaterialUnits_Tare.Text = thisBidDetailRow.MaterialRateUnit
        lblMaterialUnits_Net.Text = thisBidDetailRow.MaterialRateUnit
        lblTruckUnits.Text = thisBidDetailRow.TruckRateUnit
    End Sub


#End Region

End Class
