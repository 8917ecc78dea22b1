''' <summary>
''' Shared helpers used across the server. They hold the process-wide connection string and
''' SqlConnection, swap the mouse cursor for a wait cursor and back, turn an exception and its
''' inner-exception chain into text for a critical message box or the log, and append timestamped
''' log entries. StopBusy restores the cursor that StartBusy saved in a shared field, so StartBusy
''' must run first.
''' </summary>
Public Class Common
    Public Shared ConnectionString As String
    ''' <summary>
    ''' Opened by Database.ConnectToServer and then shared by the license timer, the SQL Agent start
    ''' and the close handlers in frmMain.
    ''' </summary>
    Public Shared Connection As System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Holds the cursor that was showing before the last StartBusy call.
    ''' </summary>
    Public Shared currentCursor As Cursor

    ''' <summary>
    ''' Opened and closed inside each Log call, so it is Nothing between calls.
    ''' </summary>
    Private Shared logstream As IO.StreamWriter

    Public Shared Sub StartBusy()
        currentCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Shared Sub StopBusy()
        Cursor.Current = currentCursor
    End Sub


    Public Shared Sub ShowErrorDialog(ByRef ex As Exception)
        MsgBox("There was an exception in the program.  Please contact Lorravo technical " & _
               "support.  The error is as follows:" & _
               GetExceptionString(ex), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Writes a section for the base (innermost) exception, then a recursive section starting from
    ''' the outermost exception, so the base exception appears twice. For example, A wrapping B
    ''' gives B, then A, then B. Nothing gives an empty string.
    ''' </summary>
    Public Shared Function GetExceptionString(ByRef e As Exception) As String
        Dim sResponse As String

        Try
            If e Is Nothing Then
                GetExceptionString = ""
                Exit Function
            End If

            ' GetBaseException follows InnerException down to the deepest exception in the chain.
            Dim ex As Exception = e.GetBaseException

            If ex Is Nothing Then
                GetExceptionString = ""
                Exit Function
            End If


            sResponse = "----- MESSAGE ----- " & vbCrLf & ex.Message & vbCrLf
            sResponse = sResponse & "----- SOURCE ----- " & vbCrLf & ex.Source & vbCrLf
            If Not ex.TargetSite Is Nothing Then
                sResponse = sResponse & "----- TARGETSITE ----- " & vbCrLf & ex.TargetSite.ToString & vbCrLf
            End If
            sResponse = sResponse & "----- STACKTRACE ----- " & vbCrLf & ex.StackTrace & vbCrLf & vbCrLf

            'recurse on the inner exceptions
            sResponse &= "********************** " & vbCrLf
            sResponse &= "----- Recursive exception -----" & vbCrLf
            sResponse &= "********************** " & vbCrLf
            ' Passes e, not ex, so the recursive section starts at the outermost exception.
            sResponse &= GetRecursiveExceptionString(e)

            GetExceptionString = sResponse

        Catch ex As Exception
            GetExceptionString = "Exception in EventlogLibrary.GetExceptionString():" & ex.Message & _
                                  ":Exception rendered so far:" & sResponse
        End Try

    End Function

    ''' <summary>
    ''' Writes one exception, then recurses on InnerException until it is Nothing, so the number of
    ''' sections equals the chain length. GetExceptionString only calls it after its own Nothing
    ''' check.
    ''' </summary>
    Private Shared Function GetRecursiveExceptionString(ByRef ex As Exception) As String
        Dim sResponse As String = ""

        sResponse = "----- MESSAGE ----- " & vbCrLf & ex.Message & vbCrLf
        sResponse = sResponse & "----- SOURCE ----- " & vbCrLf & ex.Source & vbCrLf
        If Not ex.TargetSite Is Nothing Then
            sResponse = sResponse & "----- TARGETSITE ----- " & vbCrLf & ex.TargetSite.ToString & vbCrLf
        End If
        sResponse = sResponse & "----- STACKTRACE ----- " & vbCrLf & ex.StackTrace & vbCrLf & vbCrLf

        If Not ex.InnerException Is Nothing Then
            sResponse &= GetRecursiveExceptionString(ex.InnerException)
        End If

        GetRecursiveExceptionString = sResponse
    End Function

    ''' <summary>
    ''' AppendText creates the file if it is absent. Closing the stream after each entry writes it
    ''' out at once and leaves the file unlocked between calls.
    ''' </summary>
    Public Shared Sub Log(ByVal text As String)
        If logstream Is Nothing Then
            logstream = IO.File.AppendText("C:\ITS SERVER.LOG")
        End If
        logstream.WriteLine(Now & ":" & vbCrLf & text)
        logstream.Close()
        logstream = Nothing
    End Sub

End Class
