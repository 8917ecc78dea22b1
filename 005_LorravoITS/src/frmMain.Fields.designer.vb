Imports Lorravo.ITS.ITSDB
Imports Crownwood.Magic.Controls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Lorravo
Imports System.Web.HttpUtility
Imports Lorravo.Licensing
Imports System.Drawing.Printing
Imports Lorravo.Tasks

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvTicketsJob As System.Windows.Forms.ListView
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents taskMain As Lorravo.Controls.NewTaskPanel
    Friend WithEvents dvInvoices As System.Data.DataView
    Friend WithEvents dsInvoices As Invoices
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents tbGeneralCityStateZip As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralAddress2 As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralAddress1 As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralTitleOfCompany As Lorravo.Controls.TextBox
    Friend WithEvents daConfig As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents dsConfig As Config
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand5 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand5 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand5 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand5 As System.Data.SqlClient.SqlCommand
    Friend WithEvents tbGeneralWebsite As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralEmail As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralFax As Lorravo.Controls.TextBox
    Friend WithEvents tbGeneralPhone As Lorravo.Controls.TextBox
    Friend WithEvents lblInvoiceCover As System.Windows.Forms.Label
    Friend WithEvents daInvoicesByID As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand13 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand13 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand13 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand13 As System.Data.SqlClient.SqlCommand
    Friend WithEvents tpConfigAccounting As Crownwood.Magic.Controls.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAccountingSoftwareMyOB As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccountingSoftwareAccPak As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccountingSoftwareQuickbooks As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccountingSoftwarePeachtree As System.Windows.Forms.RadioButton
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents daAccounting As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand14 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand14 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand14 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand14 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsAccounting As Lorravo.ITS.dsAccounting
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents btnAccountingExport As System.Windows.Forms.Button
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents tbBidID As Lorravo.Controls.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents lvInvoiceTickets As System.Windows.Forms.ListView
    Friend WithEvents lvInvoicePayments As System.Windows.Forms.ListView
    Friend WithEvents chInvoiceTicketsID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInvoiceTicketsDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInvoiceTicketsBidID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInvoicePaymentDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInvoicePaymentCheckNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInvoicePaymentAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents miHelpOnlineHelp As System.Windows.Forms.MenuItem
    Friend WithEvents chkReportARAging As System.Windows.Forms.CheckBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents cbReportSummaryOnlyl As System.Windows.Forms.CheckBox
    Friend WithEvents rbAccountingSoftwareQuickbooksIntegrated As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccountingSoftwareCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccountingSoftwareNone As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents lvConfigGeneralTemplate As System.Windows.Forms.ListView
End Class
