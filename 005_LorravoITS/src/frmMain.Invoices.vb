' Builds and runs the invoice side of the main form's task panel. InitInvoicePanel fills taskMain
' with three sub-panels (a new invoice run, a date search and printing) and wires their links and
' button to handlers. SearchForInvoices queries tblInvoice for a date range and swaps the panel
' for a results list. Selecting a result passes the invoice number stored in the item's Tag to
' LoadInvoice. LoadInvoice fills dsInvoices, binds the invoice to the form controls and reads its
' tickets and payments through cnTrucking. Every handler wraps a failure in a new Exception and
' rethrows it.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports Lorravo.ITS.ITSDB
Imports System.Web.Services.Protocols
Imports System.Web
Imports System.Media

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Has an event-handler signature so it can also serve as the "Go back" click handler in
    ''' SearchForInvoices. Each call clears and rebuilds the whole panel.
    ''' </summary>
    Private Sub InitInvoicePanel(ByVal sender As Object, ByVal e As EventArgs)
        Me.taskMain.SuspendLayout()
        Me.taskMain.ClearPanel()
        Dim ctl As Control
        Dim left As Integer = 56
        Dim comboCustomer As New ArrayList()
        ' "[All]" comes first with value -1, and each customer follows with its Company_ID as the
        ' value. The same list feeds both customer drop-downs.
        comboCustomer.Add(New Lorravo.Controls.ComplexItem("[All]", -1, Nothing))
        For Each cust As ITSDB.tblCustRow In Me.db.tblCustCollection.GetAll()
            comboCustomer.Add(New Lorravo.Controls.ComplexItem(cust.Company, cust.Company_ID, cust))
        Next

        Dim sub1 As Lorravo.Controls.SubPanel
        sub1 = Me.taskMain.AddPanel("New Invoice Run", False)
        sub1.AddDateTime("dtpTaskNewEnd", "Up to", left, Now.ToString)
        sub1.AddDropDownListbox("ddlTaskInvoiceCustomer", "Customer", left, comboCustomer, "[All]")
        ctl = sub1.AddLink("btnTaskNew", "Create invoices to date")
        AddHandler ctl.Click, AddressOf Me.NewInvoice

        sub1 = Me.taskMain.AddPanel("Search for an Invoice", True)
        ' Now.AddDays(-Now.Day + 1) gives the first day of the current month with the current time
        ' of day. For example, on the 17th it adds -16 days.
        sub1.AddDateTime("dtpTaskSearchStart", "From", left, Now.AddDays(-Now.Day + 1).ToString)
        sub1.AddDateTime("dtpTaskSearchEnd", "To", left, Now.ToString)
        ctl = sub1.AddButton("btnTaskSearch", "Search")
        AddHandler ctl.Click, AddressOf Me.SearchForInvoices

        sub1 = Me.taskMain.AddPanel("Print Invoices", True)
        sub1.AddDateTime("dtpTaskPrintStart", "From", left, Now.AddDays(-Now.Day + 1).ToString)
        sub1.AddDateTime("dtpTaskPrintEnd", "To", left, Now.ToString)
        sub1.AddDropDownListbox("ddlTaskPrintCustomer", "Customer", left, comboCustomer, "[All]")
        ctl = sub1.AddLink("btnTaskPrint", "Print")
        AddHandler ctl.Click, AddressOf Me.btnPrintInvoices
        ctl = sub1.AddLink("btnTaskPrintPreview", "Print preview")
        AddHandler ctl.Click, AddressOf Me.btnPrintPreviewInvoices

        Me.taskMain.ResumeLayout()
        Me.taskMain.Visible = True
        Me.taskMain.Refresh()
    End Sub

    Private Sub NewInvoice(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim custID As Integer
        Try
            Me.lblInvoiceCover.Visible = True
            ' Both values are read back by the control names given in InitInvoicePanel, so those
            ' names must stay in step.
            Dim upTo As Date = CDate(Me.taskMain.GetControlValue("dtpTaskNewEnd"))
            custID = CType(Me.taskMain.GetControlValue("ddlTaskInvoiceCustomer"), Integer)
            Dim numCreated As Object = Me.InvoiceRun(custID, upTo, Nothing)
            MsgBox(numCreated & " new invoices have been created for the tickets up to the given date.", MsgBoxStyle.Information)
            Me.hasChanges = False
        Catch err As Exception
            ' custID is declared outside the Try so the message can name it. It is still 0 if the
            ' failure happened before it was assigned.
            Throw New Exception("Cannot create invoices for '" & custID & "'.", err)
        End Try
    End Sub

    'Invoice load function
    Private Sub LoadInvoice(ByVal id As Integer)
        Dim reader As SqlClient.SqlDataReader = Nothing
        Try
            Common.StartBusy()
            daInvoicesByID.SelectCommand.Parameters("@InvoiceNum").Value = id
            ' Clearing first leaves only the requested invoice in the table, so Rows(0) is that
            ' invoice. If no invoice matches, Rows(0) throws and the Catch wraps the error.
            dsInvoices.Clear()
            Me.daInvoicesByID.Fill(Me.dsInvoices.tblInvoice)
            Dim inv As Invoices.tblInvoiceRow = CType(Me.dsInvoices.tblInvoice.Rows(0), Invoices.tblInvoiceRow)
            dbInvoices.UpdateControls(inv)
            ' currentInvoice is set only after the controls are updated, and it is left unchanged
            ' when the load fails.
            currentInvoice = inv


            '''''''''''''''''''''''''''''''''''''''''
            ''''''''''''INVOICE TICKETS'''''''''''''
            '''''''''''''''''''''''''''''''''''''''''
            'Get the tickets for the invoice being viewed
            Dim commandString As String
            commandString = "SELECT * FROM tblTicket WHERE InvoiceNum=@InvoiceNum"
            Dim command As New SqlClient.SqlCommand(commandString, Me.cnTrucking)
            command.Parameters.Add("@InvoiceNum", id)
            ' ExecuteReader needs cnTrucking to be open already, because nothing here opens it.
            reader = command.ExecuteReader
            Dim lvi As ListViewItem
            Me.lvInvoiceTickets.Items.Clear()
            While reader.Read
                ' Appending "" turns a DBNull into an empty string before CStr, so null columns
                ' show as blanks.
                lvi = Me.lvInvoiceTickets.Items.Add(CStr(reader("Ticket_ID") & ""))
                lvi.SubItems.Add(CStr(reader("JobDate") & ""))
                lvi.SubItems.Add(CStr(reader("JobNum") & ""))
            End While

            ''''''''''''''''''''''''''''''''''''
            ''''''''Invoice Payments'''''''''''
            ''''''''''''''''''''''''''''''''''''''
            reader.Close()
            commandString = "SELECT * FROM tblInvPayment WHERE InvoiceNum=@InvoiceNum"
            command = New SqlClient.SqlCommand(commandString, Me.cnTrucking)
            command.Parameters.Add("@InvoiceNum", id)
            reader = command.ExecuteReader
            Me.lvInvoicePayments.Items.Clear()
            While reader.Read
                lvi = Me.lvInvoicePayments.Items.Add(CStr(reader("PaymentDate") & ""))
                lvi.SubItems.Add(CStr(reader("CheckNum") & ""))
                lvi.SubItems.Add(CStr(reader("PaymentAmount") & ""))
            End While
            reader.Close()

            Common.StopBusy()
            Me.hasChanges = False
            Me.lblInvoiceCover.Visible = False
        Catch ex As Exception
            ' Closes any open reader so the connection can be used again. On this path
            ' lblInvoiceCover stays visible.
            If Not reader Is Nothing Then If Not reader.IsClosed Then reader.Close()
            Common.StopBusy()
            Throw New Exception("Error while loading invoice:", ex)
        End Try
    End Sub

    Private Sub SaveInvoice(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Saving is never performed; the handler only shows this message.
            MsgBox("You can't save an invoice!")
        Catch
        End Try
    End Sub

#Region "Task Functions"
    Public Sub SearchForInvoices(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim ctl As Control
            'get our dates
            Dim startDate As Date = CDate(Me.taskMain.GetControlValue("dtpTaskSearchStart"))
            Dim endDate As Date = CDate(Me.taskMain.GetControlValue("dtpTaskSearchEnd"))
            Dim count As Integer

            'load the invoices from those dates
            Dim da As New SqlClient.SqlDataAdapter( _
                "SELECT InvoiceNum, Company_ID, InvoiceDate FROM tblInvoice WHERE InvoiceDate >= @StartDate AND InvoiceDate <= @EndDate;", _
                Me.cnTrucking)
            With da.SelectCommand.Parameters
                .Add("@StartDate", startDate)
                .Add("@EndDate", endDate)
            End With

            Dim tbl As New DataTable
            da.Fill(tbl)

            Me.taskMain.ClearPanel()

            Me.taskMain.Title = "Invoice Menu"
            Dim sub1 As Lorravo.Controls.SubPanel
            sub1 = Me.taskMain.AddPanel("", False)
            ctl = sub1.AddLink("btnTaskGoBack", "<< Go back")
            AddHandler ctl.Click, AddressOf Me.InitInvoicePanel

            sub1 = Me.taskMain.AddPanel("Search Results", True)
            ' The list is created from tbl but then cleared at once. Its columns and items are
            ' rebuilt by hand below.
            Dim lv As ListView = sub1.AddListView("lvTaskSearchResults", tbl)
            AddHandler lv.SelectedIndexChanged, AddressOf Me.lvInvoiceTaskSearchResults_SelectedIndexChanged
            count = 0
            With lv
                .Clear()
                .Columns.Add("Company", -2, HorizontalAlignment.Left)
                ' This column shows InvoiceDate even though its header says "Bid Date".
                .Columns.Add("Bid Date", -2, HorizontalAlignment.Left)
            End With
            For Each inv As DataRow In tbl.Rows
                ' The count is checked before the row is added. The loop stops once 100 rows
                ' have been added and more remain, and the user is told the results were cut.
                If count >= 100 Then
                    MsgBox("Only the first 100 search results were returned.", MsgBoxStyle.Information)
                    Exit For
                End If
                ' The company name is found by primary key in dsCompanies.tblCust. If Company_ID
                ' is missing there, Find returns Nothing and the indexing throws, which aborts the
                ' whole search.
                Dim lvi As ListViewItem = lv.Items.Add(CType(Me.dsCompanies.tblCust.Rows.Find(inv("Company_ID"))("Company"), String))
                ' The Tag keeps InvoiceNum so that lvInvoiceTaskSearchResults_SelectedIndexChanged
                ' can load this invoice.
                lvi.Tag = inv("InvoiceNum")
                lvi.SubItems.Add(CType(inv("InvoiceDate"), String))
                count += 1
            Next
            lv.Sort()
            lv.Refresh()
            Me.taskMain.Refresh()
        Catch ex As Exception
            Throw New Exception("There was an error while searching for bids.", ex)
        End Try
    End Sub

#End Region

    Private Sub tbInvoicePayments_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbInvoicePayments.TextChanged
        ' Val reads the leading number and gives 0 for empty text. For example, a total of 500,
        ' payments of 200 and discounts of 50 give a balance of 250. The balance is recalculated
        ' only when the payments text changes.
        Me.tbInvoiceBalance.Text = Val(tbInvoiceTotal.Text) - Val(tbInvoicePayments.Text) - Val(tbInvoiceDiscounts.Text)
    End Sub

    Private Sub lvInvoiceTaskSearchResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lv As ListView = CType(sender, ListView)
        ' SelectedIndexChanged also fires when the selection is removed, so an empty selection is
        ' ignored.
        If lv.SelectedIndices.Count = 0 Then
            Return
        End If
        Me.LoadInvoice(CType(lv.SelectedItems.Item(0).Tag, Integer))
    End Sub

End Class
