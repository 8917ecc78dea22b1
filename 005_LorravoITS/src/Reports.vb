' Stand-ins for the program's Crystal report classes (the .rpt files and their generated classes are missing):
' each is a plain ReportDocument, which the CrystalDecisions stand-in renders as text.
Public Class rptTicket1 : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class rptInvoice : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class rptInvoicesByJob : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class DaySheet : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class DailyLogSheet : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class MonthSheet : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class WeeklyLogSheet : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class WeeklyDriversLog : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class TruckUsage : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class PitUsage : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class CustomerList : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class BidSheet : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class MaterialList : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class DriverList : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class PitList : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class ARAging : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class
Public Class ARStatements : Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument : End Class

' The report preview window (its files are missing): the report viewer filling the window.
Public Class frmReportViewer
    Inherits System.Windows.Forms.Form
    Friend crViewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Size = New Size(800, 600)
        Controls.Add(crViewer)
    End Sub
End Class
