' Lets the main form create, find, load, save and delete pits and drivers, and prepares the
' reports tab. Links and buttons built in the task panel `taskMain` call these handlers. A search
' fills a list view whose items carry record IDs. Selecting an item loads that record into the
' editor control (`ccLocation` for pits, `ccDriver` for drivers), and Save and Delete push the
' editor's current object through the matching `db` collection. Each operation runs between
' `StartBusy` and `StopBusy` and clears the form-level `hasChanges` flag, while the editor's own
' `HasChanges` decides whether the user is first asked to save.
Imports Lorravo.ITS.ITSDB


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Pit Tasks "


    ''' <summary>
    ''' Before the editor is replaced with a new pit, the user can save, discard or cancel any
    ''' unsaved edits. Choosing No drops them and goes on.
    ''' </summary>
    Private Sub NewPit(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iNew As ITSDB.tblPitRow

        Try
            If CType(ccLocation.HasChanges, Boolean) Then
                Dim result As MsgBoxResult = _
                MsgBox("The changes to this pit have not been saved.  " & _
                    "Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SavePit(Nothing, Nothing)
                    ' `SavePit` can return without saving, because the data failed validation or
                    ' an error was caught. The editor's flag then stays set, and this check stops
                    ' the new pit from overwriting the unsaved one.
                    If CType(ccLocation.HasChanges, Boolean) Then Exit Sub
                End If
            End If

            StartBusy()

            ' The new row gets blank text fields and a placeholder name. It is inserted into the
            ' collection before it is handed to the editor, so the editor starts on a row already
            ' held by `db`.
            iNew = New ITSDB.tblPitRow

            iNew.Address1 = ""
            iNew.Address2 = ""
            iNew.City = ""
            iNew.Contact = ""
            iNew.PitName = "New pit"
            iNew.Phone = ""
            iNew.State = ""
            iNew.Zip = ""

            db.tblPitCollection.Insert(iNew)

            ccLocation.SelectedObject = iNew

            MsgBox("A new pit has been created.", MsgBoxStyle.Information)

            StopBusy()

            ' Only the form-level flag is reset here; the editor's own change flag is not touched
            ' in this method.
            hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while creating a new pit.", _
                    MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same save-or-cancel guard as `NewPit`, then the pit with this primary key becomes the
    ''' editor's object. `id` comes from a search result's `Tag`.
    ''' </summary>
    Private Sub LoadPit(ByVal id As Integer)
        Try
            If CType(ccLocation.HasChanges, Boolean) Then
                Dim result As MsgBoxResult = _
                MsgBox("The changes to this pit have not been saved.  " & _
                    "Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SavePit(Nothing, Nothing)
                    If CType(ccLocation.HasChanges, Boolean) Then Exit Sub
                End If
            End If

            StartBusy()

            ccLocation.SelectedObject = db.tblPitCollection.GetByPrimaryKey(id)

            StopBusy()

            hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while loading the pit.", _
                    MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Validation happens in the editor. An invalid pit ends the method silently with the editor's
    ''' change flag still set, which is what `NewPit` and `LoadPit` test after calling this.
    ''' </summary>
    Private Sub SavePit(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            StartBusy()

            If Not ccLocation.IsValid Then
                StopBusy()
                Exit Sub
            End If

            db.tblPitCollection.Update(ccLocation.SelectedObject)

            ' This runs only after `Update` returns. If `Update` throws, the flag stays set and
            ' the pending edits still count as unsaved.
            ccLocation.HasChanges = False

            StopBusy()

            hasChanges = False
            MsgBox("The pit was saved successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("There was an error while saving the pit.", _
                MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes whatever the editor holds, with no confirmation step, then empties the editor so the
    ''' deleted row cannot be saved again.
    ''' </summary>
    Private Sub DeletePit(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            StartBusy()

            db.tblPitCollection.Delete(ccLocation.SelectedObject)
            ccLocation.SelectedObject = Nothing

            StopBusy()

            hasChanges = False

            MsgBox("The pit was deleted successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("There was an error while saving the pit.", _
                MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the task panel as a results view. It has a back link and a list of every pit, with
    ''' no filter and no cap.
    ''' </summary>
    Public Sub SearchForPits(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dt As DataTable = Me.dsPits.tblPit
            Dim lv As System.Windows.Forms.ListView
            Dim sp As Lorravo.Controls.SubPanel
            Dim link As System.Windows.Forms.Control

            Me.taskMain.ClearPanel()
            Me.taskMain.Title = "Pit Menu"

            sp = Me.taskMain.AddPanel("", False)
            link = sp.AddLink("btnTaskGoBack", "<< Go back")
            ' The back link restores the pit menu through `InitPitPanel`.
            AddHandler link.Click, AddressOf Me.InitPitPanel

            sp = Me.taskMain.AddPanel("Search Results", True)
            lv = sp.AddListView("lvTaskSearchResults", dt)
            AddHandler lv.SelectedIndexChanged, _
                AddressOf Me.lvPitTaskSearchResults_SelectedIndexChanged

            ' `ListView.Clear` removes columns as well as items, so the two columns are added
            ' again below.
            lv.Clear()

            ' A width of -2 makes each column autosize to its header text.
            lv.Columns.Add("Name", -2, HorizontalAlignment.Left)
            lv.Columns.Add("City", -2, HorizontalAlignment.Left)

            Dim pit As ITSDB.tblPitRow
            Dim item As System.Windows.Forms.ListViewItem
            For Each pit In db.tblPitCollection.GetAll
                item = lv.Items. _
                        Add(pit.PitName)
                ' The pit's primary key rides in `Tag` and is read back by the selection handler
                ' to load the record.
                item.Tag = pit.Pit_ID
                item.SubItems.Add(pit.City)
            Next

            lv.Sort()
            lv.Refresh()
            Me.taskMain.Refresh()
        Catch ex As Exception
            MsgBox("There was an error while searching for pits.", _
                MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' `SelectedIndexChanged` also fires when a selection is cleared, so an empty selection is
    ''' ignored rather than indexing item 0.
    ''' </summary>
    Private Sub lvPitTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lv As System.Windows.Forms.ListView = CType(sender, System.Windows.Forms.ListView)

        If lv.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        LoadPit(CInt(lv.SelectedItems(0).Tag))
    End Sub
#End Region


#Region " Drivers "
    ''' <summary>
    ''' Switches the form into driver mode: it records the current task, builds the driver menu,
    ''' empties the driver editor, shows the task panel and selects the drivers tab.
    ''' </summary>
    Private Sub InitDrivers()
        task = "Drivers"

        InitDriverPanel(Nothing, Nothing)
        Me.ccDriver.SelectedObject = Nothing
        Me.taskMain.Visible = True

        Me.tcConfigure.SelectedTab = Me.tpConfigDrivers
        Me.tbInvoiceInvoiceNumber.Focus()
    End Sub

    ''' <summary>
    ''' Layout is suspended while the panel is cleared and refilled, so the panels are laid out once
    ''' at `ResumeLayout` instead of after each addition. The panel also serves as the target of the
    ''' search view's back link.
    ''' </summary>
    Private Sub InitDriverPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.taskMain.SuspendLayout()
        Me.taskMain.ClearPanel()

        Me.taskMain.Title = "Driver Menu"

        Dim link As System.Windows.Forms.Control
        Dim sp As Lorravo.Controls.SubPanel

        sp = Me.taskMain.AddPanel("New Driver", False)
        link = sp.AddLink("btnTaskDriverNew", "Create a new driver")
        AddHandler link.Click, AddressOf Me.NewDriver

        sp = Me.taskMain.AddPanel("Search for Driver", True)
        sp.AddLabel("There are no search options, therefore a search " & _
                    "will return all items.")
        link = sp.AddButton("btnTaskSearch", "Search")
        AddHandler link.Click, AddressOf Me.SearchForDrivers

        sp = Me.taskMain.AddPanel("Current Driver", False)
        link = sp.AddLink("btnTaskDriverSave", "Save current driver")
        AddHandler link.Click, AddressOf Me.SaveDriver

        link = sp.AddLink("btnTaskDriverDelete", "Delete current driver")
        AddHandler link.Click, AddressOf Me.DeleteDriver

        Me.taskMain.ResumeLayout()
        Me.taskMain.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the `NewPit` pattern, including the recheck after `SaveDriver`. Unlike `NewPit`, it
    ''' shows no message once the driver is created.
    ''' </summary>
    Private Sub NewDriver(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim drv As ITSDB.tblDriverRow

        Try
            If CType(ccDriver.HasChanges, Boolean) Then
                Dim result As MsgBoxResult = _
                MsgBox("The changes to this driver have not been saved.  " & _
                    "Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SaveDriver(Nothing, Nothing)
                    If CType(ccDriver.HasChanges, Boolean) Then Exit Sub
                End If
            End If

            StartBusy()

            drv = New ITSDB.tblDriverRow

            drv.Address = ""
            ' Dates get a fixed placeholder and the numeric and Boolean pay fields get 0 or False.
            ' Every field set here has a value before `Insert`.
            drv.BirthDate = "1/1/2000"
            drv.Broker = False
            drv.BrokerPercentage = 0
            drv.City = ""
            drv.DateofHire = "1/1/2000"
            drv.DispatchCode = ""
            drv.DispatchName = ""
            drv.FirstName = ""
            drv.HourlyRate = 0
            drv.LastName = ""
            drv.License = ""
            drv.NewPercent = 0
            drv.NonEmployee = False
            drv.PayScale = 0
            drv.Percentage = 0
            drv.State = ""
            drv.TerminationDate = "1/1/2000"
            drv.TruckNum = ""
            drv.Zip = ""

            db.tblDriverCollection.Insert(drv)

            Me.ccDriver.SelectedObject = drv

            StopBusy()

            hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while creating a new driver.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard as `LoadPit`; the `id` comes from a driver search result's `Tag`.
    ''' </summary>
    Private Sub LoadDriver(ByVal id As Integer)
        Try
            If CType(Me.ccDriver.HasChanges, Boolean) Then
                Dim result As MsgBoxResult = _
                MsgBox("The changes to this driver have not been saved.  " & _
                    "Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SaveDriver(Nothing, Nothing)
                    If CType(ccDriver.HasChanges, Boolean) Then Exit Sub
                End If
            End If

            StartBusy()

            Me.ccDriver.SelectedObject = db.tblDriverCollection.GetByPrimaryKey(id)

            StopBusy()

            hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while loading the driver.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' An invalid driver skips the update and the message but still reaches `StopBusy`, leaving
    ''' `ccDriver.HasChanges` set for the callers' recheck.
    ''' </summary>
    Private Sub SaveDriver(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            StartBusy()

            If Me.ccDriver.IsValid Then
                db.tblDriverCollection.Update(Me.ccDriver.SelectedObject)
                Me.ccDriver.HasChanges = False

                hasChanges = False

                MsgBox("The record was saved successfully.", MsgBoxStyle.Information)
            End If

            StopBusy()
        Catch ex As Exception
            MsgBox("There was an error while saving the driver.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Like `DeletePit`: there is no confirmation, and the editor is emptied after the row is
    ''' removed.
    ''' </summary>
    Private Sub DeleteDriver(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            StartBusy()

            db.tblDriverCollection.Delete(Me.ccDriver.SelectedObject)
            Me.ccDriver.SelectedObject = Nothing

            StopBusy()

            hasChanges = False

            MsgBox("The record was deleted successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("There was an error while saving the driver.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same results layout as the pit search, with first and last name columns and the
    ''' driver ID in each item's `Tag`.
    ''' </summary>
    Public Sub SearchForDrivers(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dt As DataTable = Me.dsDrivers.tblDriver
            Dim lv As System.Windows.Forms.ListView
            Dim sp As Lorravo.Controls.SubPanel
            Dim link As System.Windows.Forms.Control

            Me.taskMain.ClearPanel()
            Me.taskMain.Title = "Driver Menu"

            sp = Me.taskMain.AddPanel("", False)
            link = sp.AddLink("btnTaskGoBack", "<< Go back")
            AddHandler link.Click, AddressOf Me.InitDriverPanel

            sp = Me.taskMain.AddPanel("Search Results", True)
            lv = sp.AddListView("lvTaskSearchResults", dt)
            AddHandler lv.SelectedIndexChanged, AddressOf Me.lvDriverTaskSearchResults_SelectedIndexChanged

            Dim i As Integer = 0

            lv.Clear()

            lv.Columns.Add("First Name", -2, HorizontalAlignment.Left)
            lv.Columns.Add("Last Name", -2, HorizontalAlignment.Left)

            Dim drv As ITSDB.tblDriverRow
            Dim item As System.Windows.Forms.ListViewItem
            For Each drv In db.tblDriverCollection.GetAll
                ' The list stops growing once 100 drivers are listed and more remain, and the
                ' user is told the results were cut short.
                If i >= 100 Then
                    MsgBox("Only the first 100 search results were returned.", _
                        MsgBoxStyle.Information)
                    Exit For
                End If
                item = lv.Items. _
                        Add(drv.FirstName)
                item.Tag = drv.Driver_ID
                item.SubItems.Add(drv.LastName)
                ' For example, with 150 drivers, items 1 to 100 are added as `i` goes from 0 to
                ' 100. On the 101st driver `i` is 100, so the message shows and the loop ends.
                i += 1
            Next

            lv.Sort()
            lv.Refresh()
            Me.taskMain.Refresh()
        Catch ex As Exception
            MsgBox("There was an error while searching for drivers.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores the empty selection that occurs when a selection is cleared, then loads the driver
    ''' whose ID is stored in the item's `Tag`.
    ''' </summary>
    Private Sub lvDriverTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lv As System.Windows.Forms.ListView = CType(sender, System.Windows.Forms.ListView)

        If lv.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        LoadDriver(CInt(lv.SelectedItems(0).Tag))

    End Sub

#End Region


#Region " Reports "

    ''' <summary>
    ''' The reports tab hides the task panel and defaults to the last seven days. Both company combo
    ''' boxes are filled from the full customer list in the same order, so a start and stop company
    ''' can bound a range.
    ''' </summary>
    Private Sub InitReports()
        Me.taskMain.Visible = False
        Dim item As Lorravo.Controls.ComplexItem

        Me.dtpStartDate.Value = Now.AddDays(-7)

        Me.cbARStartCompany.Items.Clear()
        Dim cust As ITSDB.tblCustRow
        For Each cust In db.tblCustCollection.GetAll
            ' Each entry keeps the company name for display, its ID, and the row itself.
            item = New Lorravo.Controls.ComplexItem(cust.Company, cust.Company_ID, cust)
            Me.cbARStartCompany.Items.Add(item)
        Next

        Me.cbARStopCompany.Items.Clear()
        For Each cust In db.tblCustCollection.GetAll
            item = New Lorravo.Controls.ComplexItem(cust.Company, cust.Company_ID, cust)
            Me.cbARStopCompany.Items.Add(item)
        Next

        ' The default range runs from the first customer to the last, so every customer is
        ' covered. With no customers (a new database) there is nothing to select.
        If Me.cbARStartCompany.Items.Count > 0 Then Me.cbARStartCompany.SelectedIndex = 0
        ' With N customers this picks index N−1. With none it assigns −1, which a `ComboBox`
        ' accepts as no selection.
        Me.cbARStopCompany.SelectedIndex = Me.cbARStopCompany.Items.Count - 1

        Me.TabControl1.SelectedTab = Me.tpReports
        Me.dtpDate.Focus()
    End Sub

    ''' <summary>
    ''' The preview button renders the reports by calling `ProcessReports` with `False`.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ProcessReports(False)
    End Sub


#End Region

End Class
