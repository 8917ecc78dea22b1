' Stand-in for the QuickBooks Foundation Classes 2.1 COM library (QBFC2_1Lib) that the integrated G/L
' export in frmMain.AccountingAndMenus.vb drives. QuickBooks is a host program, so this is a plain stand-in with only the
' members that export calls: every journal entry sent with DoRequests is appended as text to
' QuickBooks-journal.txt in the temp folder (its path is written to the console), and each answers OK.
Namespace QBFC2_1Lib

    Public Enum ENOpenMode
        omDontCare
    End Enum

    Public Enum ENRqOnError
        roeContinue
    End Enum

    Public Class QBSessionManager
        Private companyFile As String

        ''' <summary>
        ''' Empty here, whereas QBFC connects to QuickBooks at this point; BeginSession only records
        ''' the company file name, and EndSession and CloseConnection do nothing.
        ''' </summary>
        Public Sub OpenConnection(ByVal appID As String, ByVal appName As String)
        End Sub

        Public Sub BeginSession(ByVal qbFile As String, ByVal openMode As ENOpenMode)
            companyFile = qbFile
        End Sub

        ''' <summary>
        ''' Both version arguments are ignored here, while in QBFC they set the qbXML version the
        ''' request is built for.
        ''' </summary>
        Public Function CreateMsgSetRequest(ByVal qbXMLMajorVersion As Short, ByVal qbXMLMinorVersion As Short) As IMsgSetRequest
            Return New IMsgSetRequest
        End Function

        Public Function DoRequests(ByVal request As IMsgSetRequest) As IMsgSetResponse
            Dim file As String = Path.Combine(Path.GetTempPath(), "QuickBooks-journal.txt")
            Dim res As New IMsgSetResponse
            Using w As New StreamWriter(file, True)
                For Each je As IJournalEntryAdd In request.Entries
                    w.WriteLine("JournalEntryAdd company file " & companyFile & ", date " & je.TxnDate.Value)
                    For Each l As ORJournalLine In je.ORJournalLineList
                        For Each d As JournalLine In {l.JournalDebitLine, l.JournalCreditLine}
                            If d.Amount.Value IsNot Nothing Then w.WriteLine(vbTab & d.Kind & vbTab & d.AccountRef.FullName.Value & vbTab & d.Amount.Value & vbTab & d.Memo.Value & vbTab & d.EntityRef.FullName.Value)
                        Next
                    Next
                    res.ResponseList.Add(New IResponse)
                Next
            End Using
            Console.WriteLine("QuickBooks journal entries written to " & file)
            Return res
        End Function

        Public Sub EndSession()
        End Sub

        Public Sub CloseConnection()
        End Sub
    End Class

    Public Class QBSessionManagerClass
        Inherits QBSessionManager
    End Class

    Public Class IMsgSetRequest
        Public ReadOnly Attributes As New RequestAttributes
        Friend ReadOnly Entries As New List(Of IJournalEntryAdd)

        Public Function AppendJournalEntryAddRq() As IJournalEntryAdd
            AppendJournalEntryAddRq = New IJournalEntryAdd
            Entries.Add(AppendJournalEntryAddRq)
        End Function

        Public Sub ClearRequests()
            Entries.Clear()
        End Sub
    End Class

    Public Class RequestAttributes
        Public OnError As ENRqOnError
    End Class

    Public Class IJournalEntryAdd
        Public ReadOnly TxnDate As New QBValue
        Public ReadOnly ORJournalLineList As New ORJournalLineList
    End Class

    Public Class ORJournalLineList
        Inherits List(Of ORJournalLine)

        Public Function Append() As ORJournalLine
            Append = New ORJournalLine
            Add(Append)
        End Function
    End Class

    Public Class ORJournalLine
        Public ReadOnly JournalDebitLine As New JournalLine With {.Kind = "Debit"}
        Public ReadOnly JournalCreditLine As New JournalLine With {.Kind = "Credit"}
    End Class

    Public Class JournalLine
        Public Kind As String
        Public ReadOnly AccountRef As New QBRef, EntityRef As New QBRef
        Public ReadOnly Amount As New QBValue, Memo As New QBValue
    End Class

    Public Class QBRef
        Public ReadOnly FullName As New QBValue
    End Class

    Public Class QBValue
        Public Value As Object

        Public Sub SetValue(ByVal value As Object)
            Me.Value = value
        End Sub
    End Class

    Public Class IMsgSetResponse
        Public ReadOnly ResponseList As New ResponseList
    End Class

    Public Class ResponseList
        Inherits List(Of IResponse)

        Public Function GetAt(ByVal index As Integer) As IResponse
            Return Me(index)
        End Function
    End Class

    Public Class IResponse
        ''' <summary>
        ''' Every response is fixed at status 0, Status OK, Info, whereas QBFC reports the status
        ''' QuickBooks gives each request.
        ''' </summary>
        Public StatusCode As Integer = 0
        Public StatusMessage As String = "Status OK"
        Public StatusSeverity As String = "Info"
    End Class
End Namespace
