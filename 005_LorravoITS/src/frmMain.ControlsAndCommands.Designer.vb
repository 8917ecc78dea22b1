Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents tbAccountingTax2Label As Lorravo.Controls.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbAccountingTax1Label As Lorravo.Controls.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand12 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand12 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand12 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand12 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlSelectCommand6 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand6 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand6 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand6 As System.Data.SqlClient.SqlCommand
    Friend WithEvents lblARStopDate As System.Windows.Forms.Label
    Friend WithEvents lblARStartDate As System.Windows.Forms.Label
    Friend WithEvents cbReportInvoicesByJob As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportARStatements As System.Windows.Forms.CheckBox
    Friend WithEvents cbARStartCompany As Lorravo.Controls.ComboBox
    Friend WithEvents lblARCompanySelection As System.Windows.Forms.Label
    Friend WithEvents lblARStartCompany As System.Windows.Forms.Label
    Friend WithEvents lblARStopCompany As System.Windows.Forms.Label
    Friend WithEvents cbARStopCompany As Lorravo.Controls.ComboBox
    Friend WithEvents ccJobDetails As JobDetailsControl
    Friend WithEvents btnBrowseForAccountingFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ccCustomer As CustomerControl
    Friend WithEvents ccLocation As LocationControl
    Friend WithEvents ccDriver As DriverControl
    Friend WithEvents ccTicket As TicketControl
    Friend WithEvents ccPayment As PaymentControl
    Friend WithEvents miHelp_Help As System.Windows.Forms.MenuItem
    Friend WithEvents lvAccounts As GlacialComponents.Controls.GlacialList
End Class
