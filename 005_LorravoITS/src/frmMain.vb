Imports System.Web.Services
Imports CrystalDecisions.Shared
Imports System.Threading
Imports System.Web.Mail
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Globalization.CultureInfo
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.Win32
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Friend WithEvents makes each of these controls readable and replaceable from any code in the
    ''' same assembly, and lets a method subscribe to its events with a Handles clause. Assigning a
    ''' new instance to such a field moves those Handles subscriptions from the old object to the
    ''' new one, and assigning Nothing leaves them attached to no object at all.
    ''' </summary>
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' ColumnHeader objects only label columns. In a ListView shown in Details view, a column's
    ''' position in the Columns collection decides which SubItems index appears under it, so
    ''' reordering headers without reordering the subitems puts data under the wrong captions.
    ''' </summary>
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A CheckBox raises CheckedChanged when Checked is set from code as well as when the user
    ''' clicks it. Loading a stored setting into this box therefore runs the same handlers as a user
    ''' change, while setting the value it already holds raises nothing.
    ''' </summary>
    Friend WithEvents cbConfigGeneralAutoprint As System.Windows.Forms.CheckBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tbTicketGrossWeight As Lorravo.Controls.TextBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents tbTicketTareWeight As Lorravo.Controls.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents tbTicketNetWeight As Lorravo.Controls.TextBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miTools_SetDBIP As System.Windows.Forms.MenuItem
    Friend WithEvents miTools_Use As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MenuItem does not toggle its own Checked mark when clicked, and RadioCheck only changes
    ''' the shape of the mark. Keeping exactly one of these two items marked therefore falls to
    ''' Click handling that sets Checked on both of them.
    ''' </summary>
    Friend WithEvents miTools_Use_Demo As System.Windows.Forms.MenuItem
    Friend WithEvents miTools_Use_Live As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' DateTimePicker.Value carries a time of day as well as a date. Compare Value.Date when a
    ''' whole-day range is meant, or the last day of a range can be cut short.
    ''' </summary>
    Friend WithEvents dtpReportARAgingToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbReportARIncludePaid As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Setting Value on a DateTimePicker outside its MinDate to MaxDate range throws
    ''' ArgumentOutOfRangeException. The from and to pickers are separate controls, so neither
    ''' control keeps the from-date at or before the to-date by itself.
    ''' </summary>
    Friend WithEvents dtpReportARAgingFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbTicketTotal As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketTax As Lorravo.Controls.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbTicketSubTotal As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketDriverGross As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketDriverRate As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketBrokerRate As Lorravo.Controls.TextBox
    Friend WithEvents lblMaterialUnits_Gross As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' A SqlCommand keeps its Connection, CommandText and Parameters between executions, so a
    ''' parameter value set for one call is still in place for the next until it is overwritten.
    ''' </summary>
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTicketBidNum As System.Windows.Forms.Label
    Friend WithEvents tbTicketTruckQty As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketDriverHours As Lorravo.Controls.TextBox
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents tbTicketTruckNum As Lorravo.Controls.TextBox
    Friend WithEvents cbTicketDriverName As Lorravo.Controls.AutoFillTextBox
    Friend WithEvents tbTicketTruckingTotal As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketMaterialTotal As Lorravo.Controls.TextBox
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' A DataView shows the rows of one DataTable through its RowFilter, Sort and RowStateFilter.
    ''' Its Count and indexes describe the filtered, sorted view, so position 0 in the view need not
    ''' be row 0 of the table, and edits made through a DataRowView change the underlying table row.
    ''' </summary>
    Friend WithEvents dvCompanies As System.Data.DataView
    Friend WithEvents chkMonthSheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeeklyLogSheet As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The same time-of-day rule applies to dtpStartDate and dtpEndDate.
    ''' </summary>
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTo As System.Windows.Forms.Label
    ''' <summary>
    ''' RadioButtons that share a parent container and have AutoCheck on, which is the default,
    ''' clear one another. A single user switch raises CheckedChanged on both buttons, once for the
    ''' one turning off and once for the one turning on, so a handler should test Checked before
    ''' acting.
    ''' </summary>
    Friend WithEvents optAllTickets As System.Windows.Forms.RadioButton
    Friend WithEvents optInvoicesOnly As System.Windows.Forms.RadioButton
    Friend WithEvents chkWeeklyTruckingReport As System.Windows.Forms.CheckBox
    Friend WithEvents lblTruckUnits As System.Windows.Forms.Label
    Friend WithEvents lblDriverUnits As System.Windows.Forms.Label
    Friend WithEvents lblMaterialUnits_Net As System.Windows.Forms.Label
    Friend WithEvents lblMaterialUnits_Tare As System.Windows.Forms.Label
    Friend WithEvents chkDriversLogSheet As System.Windows.Forms.CheckBox
    Friend WithEvents SqlSelectCommand4 As System.Data.SqlClient.SqlCommand
    Friend WithEvents chkTruckUsage1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPitUsage As System.Windows.Forms.CheckBox
    Friend WithEvents grpRangeReports As System.Windows.Forms.GroupBox
    Friend WithEvents SqlInsertCommand4 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand4 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand4 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents miTools_Backup As System.Windows.Forms.MenuItem
    Friend WithEvents gbBidCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents cbConfigGeneralUseBidScreen As System.Windows.Forms.CheckBox
    Friend WithEvents tpQuickTicket As Crownwood.Magic.Controls.TabPage
    Friend WithEvents tbbQuickTickets As System.Windows.Forms.ToolBarButton
    Friend WithEvents cbConfigShowDriverPay As System.Windows.Forms.CheckBox
    Friend WithEvents miTools_CheckForUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents tbAccountingTax2Percent As Lorravo.Controls.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents tbAccountingTax1Percent As Lorravo.Controls.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkDaySheet As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents chkDailyLogSheet As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' When ShowCheckBox is set and its box is cleared, a DateTimePicker still returns a date from
    ''' Value. Code that treats an unchecked picker as having no date has to read Checked as well.
    ''' </summary>
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpDailyReports As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBar raises one ButtonClick event for all of its buttons and passes the pressed button
    ''' as e.Button. Handlers tell the tbb buttons apart by comparing e.Button with these fields by
    ''' reference.
    ''' </summary>
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents grpAR As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' A StatusBarPanel shows its Text only while the owning StatusBar has ShowPanels set;
    ''' otherwise the bar displays its own Text instead.
    ''' </summary>
    Friend WithEvents sbpMain As System.Windows.Forms.StatusBarPanel
    Friend WithEvents TabControl1 As Crownwood.Magic.Controls.TabControl
    Friend WithEvents tpOverview As Crownwood.Magic.Controls.TabPage
    Friend WithEvents tpBids As Crownwood.Magic.Controls.TabPage
    Friend WithEvents tpTickets As Crownwood.Magic.Controls.TabPage
    Friend WithEvents tpReceipts As Crownwood.Magic.Controls.TabPage
    Friend WithEvents tpInvoices As Crownwood.Magic.Controls.TabPage
    Friend WithEvents chkCustomerList As System.Windows.Forms.CheckBox
    Friend WithEvents tbbBids As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbTickets As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbReceipts As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbInvoices As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbReports As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' A MainMenu appears on the form only while it is assigned to the form's Menu property.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents tbbConfigure As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbBidVerify3 As Lorravo.Controls.TextBox
    Friend WithEvents tbBidVerify2 As Lorravo.Controls.TextBox
    Friend WithEvents tbBidVerify1 As Lorravo.Controls.TextBox
    Friend WithEvents tbBidTaxNumber As Lorravo.Controls.TextBox
    Friend WithEvents chkMaterialList As System.Windows.Forms.CheckBox
    Friend WithEvents tbBidPONumber As Lorravo.Controls.TextBox
    Friend WithEvents tbBidJobNumber As Lorravo.Controls.TextBox
    Friend WithEvents tbBidComment As Lorravo.Controls.TextBox
    Friend WithEvents tbBidPhone As Lorravo.Controls.TextBox
    Friend WithEvents tbBidZip As Lorravo.Controls.TextBox
    Friend WithEvents tbBidState As Lorravo.Controls.TextBox
    Friend WithEvents tbBidCity As Lorravo.Controls.TextBox
    ''' <summary>
    ''' Controls that take pictures from an ImageList refer to them by ImageIndex. Inserting,
    ''' removing or reordering images here changes which picture every existing index shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbBidAddress2 As Lorravo.Controls.TextBox
    Friend WithEvents tbBidAddress As Lorravo.Controls.TextBox
    ''' <summary>
    ''' SqlDataAdapter Fill and Update open a closed connection and close it again when they finish,
    ''' but they leave a connection they found open still open. Code that opens cnTrucking itself
    ''' must also close it, and a failed Open or command surfaces as a SqlException.
    ''' </summary>
    Friend WithEvents cnTrucking As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Value cannot hold Nothing or DBNull, so a binding that pushes a null date column into this
    ''' picker fails. A null column has to be handled before its value reaches Value.
    ''' </summary>
    Friend WithEvents dtpBidDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dsCompanies As Lorravo.ITS.Companies
    Friend WithEvents chkDriverList As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Update walks the rows of the given table and runs the adapter's insert, update or delete
    ''' command according to each row's RowState. A row whose update or delete affects no rows
    ''' raises DBConcurrencyException, and with ContinueUpdateOnError false the call stops there
    ''' after the earlier rows have already been written.
    ''' </summary>
    Friend WithEvents daCompanies As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents daBids As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents dsBidDetails As Lorravo.ITS.BidDetails
    Friend WithEvents daBidDetails As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents dsTickets As Lorravo.ITS.Tickets
    ''' <summary>
    ''' Calling Fill again on a table that has a primary key refreshes the matching rows in place.
    ''' On a table without a key it appends a second copy of every row, so a reload has to either
    ''' clear the table first or rely on the key.
    ''' </summary>
    Friend WithEvents daTickets As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents tpConfigure As Crownwood.Magic.Controls.TabPage
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tbTicketLotNum As Lorravo.Controls.TextBox
    ''' <summary>
    ''' ValueChanged is raised only when Value actually changes, so assigning the date the picker
    ''' already shows does not run its handlers.
    ''' </summary>
    Friend WithEvents dtpTicketDay As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPitList As System.Windows.Forms.CheckBox
    Friend WithEvents tbTicketTicket As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketPitTicket As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketTo As Lorravo.Controls.TextBox
    Friend WithEvents tbTicketFrom As Lorravo.Controls.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents chkBidSheet As System.Windows.Forms.CheckBox
    Friend WithEvents grpOtherReports As System.Windows.Forms.GroupBox
    Friend WithEvents SqlDeleteCommand9 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand9 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand8 As System.Data.SqlClient.SqlCommand
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand8 As System.Data.SqlClient.SqlCommand
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tbMaterialMaterial As Lorravo.Controls.TextBox
    Friend WithEvents dsTrucks As Lorravo.ITS.Trucks
    Friend WithEvents dvTrucks As System.Data.DataView
    ''' <summary>
    ''' By default Update accepts each row's changes once that row is written successfully, so the
    ''' same rows are not sent again on the next call. A row that failed keeps its pending RowState.
    ''' </summary>
    Friend WithEvents daInvPayments As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents dsInvPayments As Lorravo.ITS.InvPayments
    Friend WithEvents tbStartPassword As Lorravo.Controls.TextBox
    Friend WithEvents tbStartUsername As Lorravo.Controls.TextBox
    Friend WithEvents tbBidFromLocation As Lorravo.Controls.TextBox
    Friend WithEvents tbBidToLocation As Lorravo.Controls.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand9 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand9 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand8 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand8 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand10 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand10 As System.Data.SqlClient.SqlCommand
    Friend WithEvents lblTicketCover As System.Windows.Forms.Label
    Friend WithEvents SqlUpdateCommand10 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand10 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand11 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand11 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand11 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand11 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsBids As Lorravo.ITS.Bids
    ''' <summary>
    ''' A DataView's indexes follow its filter and sort. A position taken from this view, or from a
    ''' control bound to it, has to be resolved through the view's DataRowView.Row rather than used
    ''' as an index into the table.
    ''' </summary>
    Friend WithEvents dvInvPayments As System.Data.DataView
    Friend WithEvents SqlSelectCommand7 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand7 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand7 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand7 As System.Data.SqlClient.SqlCommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
#End Region

    ''' <summary>
    ''' The field db starts as Nothing, and this declaration does not create an instance.
    ''' </summary>
    Private db As Lorravo.ITS.ITSDB.ITSDB

    ''' <summary>
    ''' The DataBinder fields are not WithEvents either, so any event they raise can only be handled
    ''' through AddHandler.
    ''' </summary>
    Private dbBids As Lorravo.Controls.DataBinder
    ''' <summary>
    ''' Like dbBids, each of these fields starts as Nothing, and reading a member through one that
    ''' has not yet been assigned throws NullReferenceException.
    ''' </summary>
    Private dbBidCompany As Lorravo.Controls.DataBinder
    Private dbBidMaterial As Lorravo.Controls.DataBinder
    Private dbTickets As Lorravo.Controls.DataBinder
    Private dbTicketPit As Lorravo.Controls.DataBinder
    Private dbTicketDriver As Lorravo.Controls.DataBinder
    Private dbInvoices As Lorravo.Controls.DataBinder
    Private dbCompanies As Lorravo.Controls.DataBinder
    Private dbMaterials As Lorravo.Controls.DataBinder
    Private dbPits As Lorravo.Controls.DataBinder
    Private dbDrivers As Lorravo.Controls.DataBinder
    Private dbConfig As Lorravo.Controls.DataBinder
    Private dbConfig2 As Lorravo.Controls.DataBinder
    Private dbAccounting6 As Lorravo.Controls.DataBinder
    Private dbAccounting7 As Lorravo.Controls.DataBinder
    Private dbAccounting8 As Lorravo.Controls.DataBinder
    Private dbAccounting9 As Lorravo.Controls.DataBinder


    ''' <summary>
    ''' The field task is a String as well, so the same Nothing rule applies until it is assigned.
    ''' </summary>
    Private task As String
    ''' <summary>
    ''' The row type is nested in Bids, the same typed DataSet class dsBids is declared with, so a
    ''' row of that table taken from dsBids can be stored here without a cast. The field is Nothing
    ''' until a row is assigned, so code that runs before a bid is chosen must test it for Nothing.
    ''' </summary>
    Private currentBid As Bids.tblBidRow

    ''' <summary>
    ''' This field is Private and has no WithEvents, so no Handles clause can target it. Its event
    ''' handlers have to be attached with AddHandler after the control is created, and detached with
    ''' RemoveHandler if the control is replaced, or the old instance keeps its handlers.
    ''' </summary>
    Private btnTaskCreateTicket As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' The row type is nested in Tickets, the class dsTickets uses. The field is Nothing until a
    ''' ticket row is assigned.
    ''' </summary>
    Private currentTicket As Tickets.tblTicketRow

    ''' <summary>
    ''' The quick-ticket panels, buttons and list view below are plain fields too, not WithEvents,
    ''' so the same AddHandler rule applies to all of their events.
    ''' </summary>
    Private panelQuickTicketSearch As Lorravo.Controls.SubPanel
    Private panelQuickTicketResults As Lorravo.Controls.SubPanel
    ''' <summary>
    ''' This is typed as Control rather than Button, so only Control members are reachable through
    ''' it. Anything specific to the real runtime type needs a cast first.
    ''' </summary>
    Private btnQuickTicketFromSimilar As System.Windows.Forms.Control
    Private btnQuickTicketDelete As System.Windows.Forms.Control
    Private btnQuickTicketShowLastSearch As System.Windows.Forms.Control
    ''' <summary>
    ''' Changing the selection in a ListView raises SelectedIndexChanged once for each item that is
    ''' deselected and again for each item that is selected. A handler can therefore run while
    ''' SelectedItems is briefly empty, and it should check Count before reading item 0.
    ''' </summary>
    Private lvQuickTicketResults As System.Windows.Forms.ListView

    ''' <summary>
    ''' The row type is nested in Invoices, the class dsInvoices uses. The field is Nothing until an
    ''' invoice row is assigned.
    ''' </summary>
    Private currentInvoice As Invoices.tblInvoiceRow

    ''' <summary>
    ''' The row type is nested in Material, the class dsMaterials uses. The field is Nothing until a
    ''' material row is assigned.
    ''' </summary>
    Private currentMaterial As Material.tblMaterialRow
End Class
