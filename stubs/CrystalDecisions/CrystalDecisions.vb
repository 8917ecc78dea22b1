' Stand-in for the Crystal Reports runtime (CrystalDecisions.CrystalReports.Engine, CrystalDecisions.Shared,
' CrystalDecisions.Windows.Forms.CrystalReportViewer) with only the members the ITS program calls. It is a
' plain renderer: printing writes the parameter values and the rows of each table of the report's data
' source as plain text to a file in the temp folder (its path is written to the console), and the viewer
' shows the same text in a read-only text box.
Namespace CrystalDecisions.Shared

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ParameterFieldDefinition
        Public Property Name As String
        Public Property CurrentValues As New CrystalDecisions.Shared.ParameterValues

        Public Sub ApplyCurrentValues(ByVal values As CrystalDecisions.Shared.ParameterValues)
            CurrentValues = values
        End Sub
    End Class

    ' A field is made the first time the program asks for it by name.
    Public Class ParameterFieldDefinitions
        Inherits List(Of ParameterFieldDefinition)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ParameterFieldDefinition
            Get
                Dim f As ParameterFieldDefinition = Find(Function(x) x.Name = name)
                If f Is Nothing Then
                    f = New ParameterFieldDefinition With {.Name = name}
                    Add(f)
                End If
                Return f
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String
    End Class

    Public Class SummaryInfo
        Public Property ReportTitle As String
    End Class

    Public Class ReportDocument
        Implements IDisposable
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property SummaryInfo As New SummaryInfo
        Private data As DataSet

        Public Sub New()
            SummaryInfo.ReportTitle = Me.GetType().Name
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            data = dataSet
        End Sub

        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim file As String = Path.Combine(Path.GetTempPath(), Me.GetType().Name & "-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt")
            IO.File.WriteAllText(file, "Printer: " & PrintOptions.PrinterName & ", copies: " & nCopies & vbCrLf & ToText())
            Console.WriteLine("Report printed to " & file)
        End Sub

        ' The engine frees its print job here; the stand-in holds none.
        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' The report as plain text: title, parameter values, then each table's columns and rows.
        Friend Function ToText() As String
            Dim s As New Text.StringBuilder(SummaryInfo.ReportTitle & vbCrLf)
            For Each f As ParameterFieldDefinition In DataDefinition.ParameterFields
                s.AppendLine(f.Name & ": " & String.Join(", ", f.CurrentValues.Select(Function(v) CStr(v.Value & ""))))
            Next
            If data IsNot Nothing Then
                For Each t As DataTable In data.Tables
                    s.AppendLine().AppendLine("Table " & t.TableName & " (" & t.Rows.Count & " rows)")
                    s.AppendLine(String.Join(vbTab, t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                    For Each r As DataRow In t.Rows
                        s.AppendLine(String.Join(vbTab, r.ItemArray.Select(Function(v) CStr(v & ""))))
                    Next
                Next
            End If
            Return s.ToString()
        End Function
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits TextBox

        Private source As Object

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            WordWrap = False
            ScrollBars = ScrollBars.Both
            Font = New Font(FontFamily.GenericMonospace, 9)
        End Sub

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Text = CType(value, CrystalDecisions.CrystalReports.Engine.ReportDocument).ToText()
            End Set
        End Property
    End Class
End Namespace
