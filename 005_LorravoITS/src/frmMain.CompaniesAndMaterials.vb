' Runs the company (customer), material and pit screens of the main form, and prints invoices
' through a Crystal report. Each Init routine sets the current task, rebuilds the task panel with
' links and buttons whose Click handlers call the New, Save, Delete and Search routines, and
' switches to the matching configuration tab. Companies are edited through ccCustomer against
' db.tblCustCollection. After an insert, a successful update or a delete, dsCompanies.tblCust is
' cleared and refilled through daCompanies. Materials are edited through dbMaterials on rows of
' dsMaterials.tblMaterial, with currentMaterial holding the row being edited. Search routines fill
' a list view whose selection handler loads the chosen record, first offering to save unsaved
' changes.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Lorravo.Controls
Imports Lorravo.ITS.ITSDB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the invoice report in three stages: company header parameters from tblConfig, then
    ''' invoice and ticket rows for the date range, then the bPrint flag passed to
    ''' Print_PreviewReport. A customerID of zero or less means all customers.
    ''' </summary>
    Private Function PrintInvoices(ByVal customerID As Integer, ByVal dtStartDate As Date, ByVal dtEndDate As Date, ByVal bPrint As Boolean)
        Dim tstCrystalReport As New ReportDocument
        Dim oldC As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Only row 0 of this result is read, so an empty tblConfig makes every Rows(0) access
        ' below throw.
        Dim sqlCustomer As String = "SELECT TitleOfCompany,Address1,Address2,CityStateZip,Phone,Fax,EMail,Website FROM tblConfig"
        Dim dsCompany2 As DataSet = New DataSet
        Dim daCompany As New SqlDataAdapter(sqlCustomer, Me.cnTrucking)
        daCompany.Fill(dsCompany2)
        Dim dpvCompanyName As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        ' Prefixing with "" makes VB's & operator turn a DBNull column into empty text instead of
        ' failing.
        dpvCompanyName.Value = "" & dsCompany2.Tables(0).Rows(0).Item("TitleOfCompany")
        Dim dpvDates As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        dpvDates.Value = Format(Me.dtpStartDate.Value, "Short Date") & " to " & Format(Me.dtpEndDate.Value, "Short Date")
        Dim dpvInvoiceDate As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        dpvInvoiceDate.Value = Format(Me.dtpDate.Value, "Short Date")
        Dim dpvCompanyAddress As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        ' The address is built line by line: Address1, then Address2 only when it is non-empty,
        ' then CityStateZip, then phone and fax on one line. With Address2 blank the result has
        ' three lines instead of four.
        dpvCompanyAddress.Value = "" & dsCompany2.Tables(0).Rows(0).Item("Address1") & vbNewLine
        If Len("" & dsCompany2.Tables(0).Rows(0).Item("Address2")) > 0 Then
            dpvCompanyAddress.Value = dpvCompanyAddress.Value & dsCompany2.Tables(0).Rows(0).Item("Address2") & vbNewLine
        End If
        dpvCompanyAddress.Value = dpvCompanyAddress.Value & dsCompany2.Tables(0).Rows(0).Item("CityStateZip") & vbNewLine & dsCompany2.Tables(0).Rows(0).Item("Phone") & "  FAX: " & dsCompany2.Tables(0).Rows(0).Item("Fax")
        Dim dpvEmailWebsite As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        dpvEmailWebsite.Value = "" & dsCompany2.Tables(0).Rows(0).Item("EMail") & " - " & dsCompany2.Tables(0).Rows(0).Item("Website")

        ' The header values have already been copied into the discrete parameter values, so the
        ' config dataset is no longer needed.
        dsCompany2 = New DataSet

        'Now create the result report
        tstCrystalReport = New rptInvoice
        Dim pfdsP As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions
        Dim pfdP As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition
        Dim pvsP As CrystalDecisions.Shared.ParameterValues
        ' Each parameter is set the same way: take its current values, add the discrete value and
        ' apply them back. Each name must match a parameter defined in rptInvoice or the indexer
        ' fails.
        pfdsP = tstCrystalReport.DataDefinition.ParameterFields
        pfdP = pfdsP("CompanyName")
        pvsP = pfdP.CurrentValues
        pvsP.Add(dpvCompanyName)
        pfdP.ApplyCurrentValues(pvsP)
        pfdP = pfdsP("CompanyAddress")
        pvsP = pfdP.CurrentValues
        pvsP.Add(dpvCompanyAddress)
        pfdP.ApplyCurrentValues(pvsP)
        pfdP = pfdsP("EMailWebsite")
        pvsP = pfdP.CurrentValues
        pvsP.Add(dpvEmailWebsite)
        pfdP.ApplyCurrentValues(pvsP)

        ' The query returns one row per ticket. Because the joins are inner joins, an invoice with
        ' no tickets, or a ticket whose TypeOfLoad matches no material, drops out. Config row 1 is
        ' joined so the report also gets the surcharge settings. Both date bounds are inclusive.
        Dim strSelect As String = "SELECT tblInvoice.InvoiceNum,tblInvoice.InvoiceDate,tblInvoice.Bid_ID,tblInvoice.To_Location,tblInvoice.Pit_ID,tblInvoice.From_Pit,tblInvoice.Company_ID,tblInvoice.InvoiceAmount,tblInvoice.TotalAmount,tblInvoice.Payments,tblInvoice.Discounts,tblInvoice.InvoiceBalance,tblInvoice.FuelSurcharge,tblInvoice.Tons,tblInvoice.Yards,tblInvoice.Hours,tblInvoice.Loads,tblInvoice.TruckingTons,tblInvoice.TruckingYards,tblInvoice.TruckingHours,tblInvoice.TruckingLoads,tblBid.JobNum,tblBid.PONum,tblBid.FromLocation,tblBid.ToLocation,tblCust.Company,tblCust.Address1,tblCust.Address2,tblCust.City,tblCust.State,tblCust.Zip,tblTicket.JobDate,tblTicket.Load_TimeTicketNum,tblTicket.ShipperNum,tblTicket.TruckNum,tblTicket.BillingNum,tblTicket.Net,tblTicket.MaterialRateUnit,tblTicket.MaterialQty,tblTicket.TruckRateUnit,tblTicket.TruckQty,tblTicket.Tax,tblTicket.Tax2,tblTicket.Total,tblTicket.TruckingTotal,tblTicket.MaterialTotal,tblTicket.MaterialRate, tblTicket.TruckRate, tblMaterial.Material,tblConfig.FuelSurcharge,tblConfig.SurchargeDescription FROM tblInvoice INNER JOIN tblBid ON tblBid.Bid_ID=tblInvoice.Bid_ID INNER JOIN tblTicket ON tblTicket.InvoiceNum=tblInvoice.InvoiceNum INNER JOIN tblCust ON tblCust.Company_ID=tblInvoice.Company_ID INNER JOIN tblMaterial ON tblMaterial.Material_ID=tblTicket.TypeOfLoad INNER JOIN tblConfig ON tblConfig.Config_ID = 1 WHERE InvoiceDate<=@EndDate AND InvoiceDate>=@StartDate "

        ' The customer filter is added to the SQL text only when an ID is given, and its parameter
        ' is added under the same test below, so the two stay in step.
        If customerID > 0 Then
            strSelect = strSelect & " AND tblTicket.Company_ID=@CustomerID"
        End If

        Dim datresult As SqlDataAdapter = New SqlDataAdapter(strSelect, Me.cnTrucking)
        ' Both bounds are cut to midnight with .Date, so stored InvoiceDate values are compared
        ' against the start of each day.
        datresult.SelectCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate.Date
        datresult.SelectCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate.Date
        If customerID > 0 Then
            datresult.SelectCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = customerID
        End If
        Dim dsInvoice As DataSet = New DataSet
        ' The rows go into a table named "Invoice", and the whole dataset is then handed to the
        ' report as its data source.
        datresult.Fill(dsInvoice, "Invoice")

        tstCrystalReport.SetDataSource(dsInvoice)
        Me.Print_PreviewReport(bPrint, tstCrystalReport)
    End Function


    ''' <summary>
    ''' Sets the task to Companies, gives the editor its database, rebuilds the menu and clears the
    ''' selection, so the screen opens with no company loaded.
    ''' </summary>
    Private Sub InitCompanies()
        Me.task = "Companies"
        Me.ccCustomer.CurrentDatabase = db
        InitCompanyPanel(Nothing, Nothing)
        Me.ccCustomer.SelectedObject = Nothing
        Me.taskMain.Visible = True
        Me.tcConfigure.SelectedTab = tpConfigCompanies
        Me.tbInvoiceInvoiceNumber.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the company menu from scratch each time. It has the event-handler signature because
    ''' it also serves as the "Go back" handler from the search results. SuspendLayout and
    ''' ResumeLayout batch the panel changes into one layout pass.
    ''' </summary>
    Private Sub InitCompanyPanel(ByVal sender As Object, ByVal e As EventArgs)
        Me.taskMain.SuspendLayout()
        Me.taskMain.ClearPanel()
        Me.taskMain.Title = "Company Menu"

        Dim sp As SubPanel
        Dim c As Control

        sp = Me.taskMain.AddPanel("New Company", False)
        c = sp.AddLink("btnTaskCompanyNew", "Create a new company")
        AddHandler c.Click, AddressOf NewCompany

        sp = Me.taskMain.AddPanel("Search for Company", True)
        sp.AddLabel("There are no search options, therefore a search will return all items.")
        c = sp.AddButton("btnTaskSearch", "Search")
        AddHandler c.Click, AddressOf SearchForCompanies

        sp = Me.taskMain.AddPanel("Current Company", False)
        c = sp.AddLink("btnTaskCompanySave", "Save current company")
        AddHandler c.Click, AddressOf SaveCompany
        c = sp.AddLink("btnTaskCompanyDelete", "Delete current company")
        AddHandler c.Click, AddressOf DeleteCompany

        sp = Me.taskMain.AddPanel("New Invoice Run", False)
        ' InvoiceRunByCustomer reads this picker back by the name "dtpTaskNewEnd", so the two
        ' names must stay the same.
        sp.AddDateTime("dtpTaskNewEnd", "Up to", 40, Now.ToString)
        c = sp.AddLink("btnTaskNew", "Create invoices to date")
        AddHandler c.Click, New EventHandler(AddressOf InvoiceRunByCustomer)

        Me.taskMain.ResumeLayout()
        Me.taskMain.Refresh()
    End Sub

    ''' <summary>
    ''' If there are unsaved edits, the user can cancel, discard them or save them first. The
    ''' routine then inserts a customer row with default values and makes it the current selection.
    ''' </summary>
    Private Sub NewCompany(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.ccCustomer.HasChanges Then
                Dim res As MsgBoxResult
                res = MsgBox("The changes to this company have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing)
                If res = MsgBoxResult.Cancel Then Return
                If res = MsgBoxResult.Yes Then
                    SaveCompany(Nothing, Nothing)
                    ' SaveCompany clears HasChanges only when validation passes, so a value still
                    ' true means the save was refused; returning here keeps the user's edits.
                    If Me.ccCustomer.HasChanges Then Return
                End If
            End If
            Common.StartBusy()
            Dim dr As New ITSDB.tblCustRow

            ' Every text field is set to empty rather than left unset, and the numeric fields are
            ' set to zero, so the new row starts with defined values.
            dr.AccountOpenedDate = Now
            dr.Address1 = ""
            dr.Address2 = ""
            dr.ARContact = ""
            dr.City = ""
            dr.Company = "New company"
            dr.Fax = ""
            dr.FuelSurcharge = 0
            dr.LastInvoiceDate = CDate("1/1/2000")
            dr.NonTaxableCode = ""
            dr.Phone = ""
            dr.ReasonForCode = ""
            dr.State = ""
            dr.SurchargeExempt = False
            dr.TaxNumber = ""
            dr.Zip = ""
            dr.AverageDaysToPayInvoice = 0
            dr.HighestBalance = 0

            ' The cached customer table is refilled after the insert so views bound to dsCompanies
            ' show the new row.
            db.tblCustCollection.Insert(dr)
            dsCompanies.tblCust.Clear()
            daCompanies.Fill(dsCompanies.tblCust)
            Me.ccCustomer.SelectedObject = dr
            MsgBox("A new customer has been created.", MsgBoxStyle.Information)
            Common.StopBusy()
            Me.hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while creating a new company.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same unsaved-changes guard as NewCompany, then replaces the editor's object with
    ''' the row fetched by primary key.
    ''' </summary>
    Private Sub LoadCompany(ByVal id As Integer)
        Try

            If Me.ccCustomer.HasChanges Then
                Dim dr As MsgBoxResult
                dr = MsgBox("The changes to this company have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing)
                If dr = MsgBoxResult.Cancel Then Return
                If dr = MsgBoxResult.Yes Then
                    SaveCompany(Nothing, Nothing)
                    If Me.ccCustomer.HasChanges Then Return
                End If
            End If

            Common.StartBusy()
            Me.ccCustomer.SelectedObject = db.tblCustCollection.GetByPrimaryKey(id)
            Common.StopBusy()
        Catch ex As Exception
            MsgBox("There was an error while loading a company.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the edited customer only when ccCustomer.IsValid passes. Invalid input leaves
    ''' everything unchanged and shows no message from here.
    ''' </summary>
    Private Sub SaveCompany(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Common.StartBusy()
            If ccCustomer.IsValid() Then
                db.tblCustCollection.Update(ccCustomer.SelectedObject)
                dsCompanies.tblCust.Clear()
                daCompanies.Fill(dsCompanies.tblCust)
                ' Clearing the editor's flag is what NewCompany and LoadCompany check to decide
                ' whether a save succeeded.
                ccCustomer.HasChanges = False
                MsgBox("The company was saved successfully.", MsgBoxStyle.Information)
                Me.hasChanges = False
            End If

            Common.StopBusy()
        Catch ex As Exception
            MsgBox("There was an error while saving the company.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes whatever object the editor currently holds, refills the cached customer table and
    ''' clears the editor.
    ''' </summary>
    Private Sub DeleteCompany(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Common.StartBusy()
            db.tblCustCollection.Delete(Me.ccCustomer.SelectedObject)
            dsCompanies.tblCust.Clear()
            daCompanies.Fill(dsCompanies.tblCust)
            Me.ccCustomer.SelectedObject = Nothing
            Common.StopBusy()
            MsgBox("The company was deleted successfully.", MsgBoxStyle.Information)
            Me.hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while deleting the company.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the menu with a back link and a list of every customer. Each item's Tag holds
    ''' Company_ID, which the selection handler uses to load the record.
    ''' </summary>
    Sub SearchForCompanies(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.taskMain.ClearPanel()
            Me.taskMain.Title = "Company Menu"

            ' first panel...

            Dim sp As SubPanel
            Dim c As Control

            sp = Me.taskMain.AddPanel("", False)
            c = sp.AddLink("btnTaskGoBack", "<< Go back")
            AddHandler c.Click, AddressOf InitCompanyPanel

            ' create search panel...
            sp = Me.taskMain.AddPanel("Search Results", True)
            Dim lv As Windows.Forms.ListView = sp.AddListView("lvTaskSearchResults", Nothing)
            ' Ascending sorting orders items by their main text, the company name; City is only a
            ' subitem.
            lv.Sorting = SortOrder.Ascending
            lv.Sort()
            AddHandler lv.SelectedIndexChanged, AddressOf lvCompanyTaskSearchResults_SelectedIndexChanged

            Dim count As Integer = 0

            ' Clear removes both items and columns. The two columns are then re-added with width
            ' -2, which sizes each column to its header text.
            lv.Clear()
            lv.Columns.Add("Company", -2, HorizontalAlignment.Left)
            lv.Columns.Add("City", -2, HorizontalAlignment.Left)

            For Each dr As ITSDB.tblCustRow In db.tblCustCollection.GetAll()
                Dim lvi As ListViewItem
                lvi = lv.Items.Add(dr.Company)
                lvi.Tag = dr.Company_ID
                lvi.SubItems.Add(dr.City)
            Next

            lv.Sort()

            lv.Refresh()
            Me.taskMain.Refresh()
        Catch ex As Exception
            MsgBox("There was an error while searching for companies.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also fires when the selection is removed, so an empty selection is
    ''' ignored before the Tag is read.
    ''' </summary>
    Private Sub lvCompanyTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lv As ListView = CType(sender, ListView)
        If lv.SelectedIndices.Count = 0 Then Return
        LoadCompany(CInt(lv.SelectedItems(0).Tag))
    End Sub

    ''' <summary>
    ''' Reads the "Up to" date from the task panel, runs invoicing for the selected customer only,
    ''' and reports how many invoices were created.
    ''' </summary>
    Private Sub InvoiceRunByCustomer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.lblInvoiceCover.Visible = True

            ' The value comes back from the panel as an object and is turned into a Date with
            ' CDate; an unreadable value goes to the catch.
            Dim invDate As Date = CDate(Me.taskMain.GetControlValue("dtpTaskNewEnd"))
            Dim invCount As Object

            ' A company must be selected; with none, reading Company_ID fails and the error is
            ' shown.
            invCount = InvoiceRun(ccCustomer.SelectedObject.Company_ID, invDate, Nothing)


            MsgBox(invCount & " new invoices have been created for the tickets up to the given date.", MsgBoxStyle.Information, Nothing)
            Me.hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while creating new invoices.", MsgBoxStyle.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Starts the material screen on a fresh blank row, so the editor always has a current material
    ''' to bind to.
    ''' </summary>
    Private Sub InitMaterials()
        Me.task = "Materials"
        InitMaterialPanel(Nothing, Nothing)
        NewMaterial(Nothing, Nothing)
        Me.taskMain.Visible = True
        Me.tcConfigure.SelectedTab = tpConfigMaterials
        Me.tbInvoiceInvoiceNumber.Focus()
    End Sub

    ''' <summary>
    ''' Builds the material menu like the company menu, but the Current Material section offers only
    ''' Save.
    ''' </summary>
    Private Sub InitMaterialPanel(ByVal sender As Object, ByVal e As EventArgs)
        Me.taskMain.SuspendLayout()
        Me.taskMain.ClearPanel()
        Me.taskMain.Title = "Material Menu"

        Dim sp As SubPanel
        Dim c As Control

        sp = Me.taskMain.AddPanel("New Material", False)
        c = sp.AddLink("btnTaskMaterialNew", "Create a new material")
        AddHandler c.Click, AddressOf NewMaterial

        sp = Me.taskMain.AddPanel("Search for Material", True)
        sp.AddLabel("There are no search options, therefore a search will return all items.")
        c = sp.AddButton("btnTaskSearch", "Search")
        AddHandler c.Click, AddressOf SearchForMaterials

        sp = Me.taskMain.AddPanel("Current Material", False)
        c = sp.AddLink("btnTaskMaterialSave", "Save current material")
        AddHandler c.Click, AddressOf SaveMaterial


        Me.taskMain.ResumeLayout()
        Me.taskMain.Refresh()
    End Sub

    Private Sub NewMaterial(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' AndAlso binds tighter than OrElse. The prompt therefore appears when hasChanges is
            ' set, or when a current material exists and dbMaterials reports edits to it.
            If Me.hasChanges OrElse Me.currentMaterial IsNot Nothing AndAlso Me.dbMaterials.HasChanges(Me.currentMaterial) Then

                Dim res As MsgBoxResult
                res = MsgBox("The changes to this material have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel, Nothing)
                If res = MsgBoxResult.Cancel Then Return
                If res = MsgBoxResult.Yes Then SaveMaterial(Nothing, Nothing)

            End If

            Common.StartBusy()

            Dim i As Integer

            With Me.dsMaterials.tblMaterial.Rows

                ' This loop removes earlier unsaved new rows, so only one pending new row exists
                ' at a time. It runs backwards because calling Delete on an Added row removes it
                ' from Rows. For example, with rows [saved, added, added], i=2 and then i=1 remove
                ' both added rows. A forward loop would skip the row that shifts down after each
                ' removal.
                For i = .Count - 1 To 0 Step -1
                    If .Item(i).RowState = DataRowState.Added Then .Item(i).Delete()
                Next

            End With

            Dim dr As Material.tblMaterialRow
            ' The row is added to the table before it is bound, so a later adapter Update inserts
            ' it. With Option Strict Off, the plain DataRow from NewRow converts to the typed row
            ' without an explicit cast.
            dr = Me.dsMaterials.tblMaterial.NewRow
            Me.dsMaterials.tblMaterial.Rows.Add(dr)

            Me.dbMaterials.UpdateControls(dr)
            Me.currentMaterial = dr

            Common.StopBusy()
            Me.hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while creating a new material.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same guard as NewMaterial, then finds the row in the in-memory table by its primary
    ''' key. Rows.Find needs the table to have a primary key defined.
    ''' </summary>
    Private Sub LoadMaterial(ByVal id As Integer)
        Try

            If Me.hasChanges OrElse Me.currentMaterial IsNot Nothing AndAlso Me.dbMaterials.HasChanges(Me.currentMaterial) Then
                Dim res As MsgBoxResult
                res = MsgBox("The changes to this material have not been saved.  Would you like to save them?", MsgBoxStyle.YesNoCancel, Nothing)
                If res = MsgBoxResult.Cancel Then Return
                If res = MsgBoxResult.Yes Then SaveMaterial(Nothing, Nothing)
            End If

            Common.StartBusy()
            Dim dr As Material.tblMaterialRow
            dr = Me.dsMaterials.tblMaterial.Rows.Find(id)
            Me.dbMaterials.UpdateControls(dr)
            Me.currentMaterial = dr
            Common.StopBusy()
            Me.hasChanges = False
        Catch ex As Exception
            MsgBox("There was an error while loading a material.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the control values into currentMaterial, then pushes all pending changes in
    ''' dsMaterials through daMaterials. These changes include a newly added row.
    ''' </summary>
    Private Sub SaveMaterial(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Common.StartBusy()

            Dim dr As Material.tblMaterialRow

            dr = Me.currentMaterial
            Me.dbMaterials.UpdateDatarow(dr)
            Me.daMaterials.Update(Me.dsMaterials)

            Common.StopBusy()
            MsgBox("The material was saved successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("There was an error while saving a material.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists materials from the in-memory dsMaterials table rather than querying the database, so
    ''' rows added or edited in this session appear as they are.
    ''' </summary>
    Sub SearchForMaterials(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dt As DataTable
            dt = Me.dsMaterials.tblMaterial
            Me.taskMain.ClearPanel()
            Me.taskMain.Title = "Material Menu"

            ' create search panels ...

            Dim sp As SubPanel
            Dim c As Control

            sp = Me.taskMain.AddPanel("", False)
            c = sp.AddLink("btnTaskGoBack", "<< Go back")
            AddHandler c.Click, AddressOf InitMaterialPanel

            ' create search panel...
            sp = Me.taskMain.AddPanel("Search Results", True)
            Dim lv As Windows.Forms.ListView = sp.AddListView("lvTaskSearchResults", dt)
            AddHandler lv.SelectedIndexChanged, AddressOf lvMaterialTaskSearchResults_SelectedIndexChanged

            lv.Clear()
            lv.Columns.Add("Name", -2, HorizontalAlignment.Left)

            For Each dr As DataRow In dt.Rows
                Dim lvi As ListViewItem
                lvi = lv.Items.Add(CStr(dr("Material")))
                ' The Tag holds Material_ID, which the selection handler turns into an Integer for
                ' LoadMaterial.
                lvi.Tag = dr("Material_ID")
            Next

            lv.Sort()
            lv.Refresh()
            Me.taskMain.Refresh()
        Catch ex As Exception
            MsgBox("There was an error while searching for companies.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores the selection-cleared event and loads the material whose ID is stored in the
    ''' selected item's Tag.
    ''' </summary>
    Private Sub lvMaterialTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lv As ListView = CType(sender, ListView)
        If lv.SelectedIndices.Count = 0 Then Return
        LoadMaterial(CInt(lv.SelectedItems(0).Tag))
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' *************************************    P i t s    *****************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub InitPits()
        ' Sets the task to Pits, rebuilds the pit menu and clears ccLocation, so the pit screen
        ' opens with nothing loaded.
        Me.task = "Pits"
        InitPitPanel(Nothing, Nothing)
        ccLocation.SelectedObject = Nothing
        Me.taskMain.Visible = True
        Me.tcConfigure.SelectedTab = Me.tpConfigPits
    End Sub

    ''' <summary>
    ''' Builds the pit menu like the company menu: New, Search, and Save and Delete for the current
    ''' pit, with no invoice-run section.
    ''' </summary>
    Private Sub InitPitPanel(ByVal sender As Object, ByVal e As EventArgs)
        Me.taskMain.SuspendLayout()
        Me.taskMain.ClearPanel()
        Me.taskMain.Title = "Pit Menu"

        Dim sp As SubPanel
        Dim c As Control

        sp = Me.taskMain.AddPanel("New Pit", False)
        c = sp.AddLink("btnTaskPitNew", "Create a new pit")
        AddHandler c.Click, AddressOf NewPit

        sp = Me.taskMain.AddPanel("Search for pits", True)
        sp.AddLabel("There are no search options, therefore a search will return all items.")
        c = sp.AddButton("btnTaskSearch", "Search")
        AddHandler c.Click, AddressOf SearchForPits

        sp = Me.taskMain.AddPanel("Current Pit", False)
        c = sp.AddLink("btnTaskPitSave", "Save current pit")
        AddHandler c.Click, AddressOf SavePit
        c = sp.AddLink("btnTaskPitDelete", "Delete current pit")
        AddHandler c.Click, AddressOf DeletePit

        Me.taskMain.ResumeLayout()
        Me.taskMain.Refresh()
    End Sub
End Class
