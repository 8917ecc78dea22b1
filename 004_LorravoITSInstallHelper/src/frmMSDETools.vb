' Parses one command word from the process command line and carries it out for a local SQL Server
' instance, writing progress to a fixed log file. "init" tries to start the instance under two
' host names, then sets sa's default language and installs and runs a startup procedure that
' starts SQL Server Agent. "stop" kills the application server process and shuts down the
' instance, and "deletefolders" asks before it removes the install folder. "uninstall" stops
' everything and then launches msiexec. The shared log writer is opened in Form1_Load and closed
' before End.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class frmMSDETools

    ''' <summary>
    ''' Append-mode writer opened at load; Command_Stop also writes through it, so it must be open
    ''' before any command runs.
    ''' </summary>
    Private log As StreamWriter

    <STAThread()>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmMSDETools())
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the form and pumps pending messages so the window paints before the blocking work
        ' below.
        Me.Show()
        Application.DoEvents()

        ' AppendText creates the file if it is missing and otherwise appends, so each run adds to
        ' the output of earlier runs.
        Me.log = File.AppendText("C:\ITSInstallHelper.log")

        Me.log.WriteLine("InstallHelper loaded: " & Now)

        ' The whole command line is lower-cased, so command words match regardless of case.
        Dim arg As String = Environment.CommandLine.ToLower()
        log.WriteLine("Command:'" & arg & "'")

        ' Scans past the executable path, which may be quoted and contain spaces. For "c:\a
        ' b\x.exe" init, the first quote sets Quoted, so the space inside is skipped, and Pos
        ' stops at the blank before init.
        Dim Pos As Integer
        Dim Quoted As Boolean = False
        ' Move to the first blank that's not in quotes.
        Do Until Pos = arg.Length OrElse (arg.Substring(Pos, 1) = " " And Not Quoted)
            If arg.Substring(Pos, 1) = """" Then
                Quoted = Not Quoted
            End If
            Pos += 1
        Loop

        ' If Pos reaches the end, no unquoted blank was found, so there is nothing to dispatch,
        ' and End terminates the process at once.
        If Pos = arg.Length Then
            Me.log.WriteLine("No parameters found.  Exiting")
            Me.log.Close()
            End
        Else
            ' Drops everything up to and including that one blank. With two blanks, " init"
            ' remains, and with "init x" the whole tail remains; neither matches a case below, so
            ' only "done" is logged.
            arg = arg.Remove(0, Pos + 1).ToLower
        End If

        log.WriteLine("arg:" & arg)

        Select Case arg
            Case "init"
                Try
                    log.WriteLine("init called")
                    ' Each start attempt has its own handler, so if the first host name fails, the
                    ' second attempt and the agent setup still run.
                    DMO.StartServer("(local)\LORRAVO")
                    log.WriteLine("init finished")
                Catch ex As Exception
                    ' Messages that contain RPC get a marker line so these failures are easy to
                    ' find in the log.
                    If ex.Message.IndexOf("RPC") > -1 Then
                        log.WriteLine("Next line is RPC error:")
                    End If
                    log.WriteLine("exception while starting (local)\LORRAVO:" & (ControlChars.CrLf & GetExceptionString(ex)))
                End Try
                Try
                    log.WriteLine("init called")
                    DMO.StartServer("127.0.0.1\LORRAVO")
                    log.WriteLine("init finished")
                Catch ex As Exception
                    If ex.Message.IndexOf("RPC") > -1 Then
                        log.WriteLine("Next line is RPC error:")
                    End If
                    log.WriteLine("exception while starting 127.0.0.1\LORRAVO:" & (ControlChars.CrLf & GetExceptionString(ex)))
                End Try

                Try
                    ' Order matters: AutoStartSqlAgent creates the procedure that StartSqlAgent
                    ' executes, and all three need the instance to accept connections.
                    SetDefaultLanguage()
                    AutoStartSqlAgent()
                    StartSqlAgent()
                Catch ex As Exception
                    log.WriteLine("exception while setting language or starting agent:" & (ControlChars.CrLf & GetExceptionString(ex)))
                End Try
            Case "stop"
                Try
                    log.WriteLine("stop called")
                    Command_Stop()
                    log.WriteLine("stop finished")
                Catch ex As Exception
                    log.WriteLine("exception:" & ex.Message)
                End Try
            Case "deletefolders"
                Try
                    log.WriteLine("delete folders called")
                    ' Offer to delete all our folders.
                    Select Case MsgBox("Would you like delete all Intelligent Trucking folders and backed up databases?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        ' Files are cleared first so that read-only flags are removed before the
                        ' recursive Delete(True) on the folder.
                        Case MsgBoxResult.Yes
                            log.WriteLine("deleting folder")
                            Dim dir As DirectoryInfo = New DirectoryInfo("C:\Program Files\Lorravo\")
                            DeleteFiles(dir)
                            dir.Delete(True)
                        Case Else
                            MsgBox("Your backups have not been deleted and are available in the Intelligent Trucking Solution folder.", MsgBoxStyle.Information)
                    End Select
                    log.WriteLine("delete folders finished")
                Catch ex As Exception
                    log.WriteLine("exception:" & ex.Message)
                End Try
            Case "uninstall"
                Try
                    log.WriteLine("uninstall called")
                    Command_Stop()
                    Command_Uninstall()
                    log.WriteLine("uninstall finishing")
                Catch ex As Exception
                    log.WriteLine("exception:" & ex.Message)
                End Try
        End Select

        log.WriteLine("done")
        log.Close()
        End
    End Sub

    ''' <summary>
    ''' Kills each process with that name, then asks DMO to shut down the instance; a shutdown
    ''' failure is only logged, so uninstall still goes on.
    ''' </summary>
    Private Sub Command_Stop()
        log.WriteLine("closing 'ITS Server'")
        Application.DoEvents()
        Dim Found As Boolean = False
        ' GetProcessesByName takes the name without ".exe"; an empty array means nothing was
        ' running, and the loop is skipped.
        Dim Procs() As Process = Process.GetProcessesByName("ITS Server")
        Application.DoEvents()
        Dim Proc As Process
        For Each Proc In Procs
            log.WriteLine("Instance " & CStr(Proc.Id) & " found.  Killing the process.")
            Found = True
            Proc.Kill()
            Application.DoEvents()
        Next
        ' even if it's not running, we still need to log that we didn't find it (it might help someone figure out something)
        log.WriteLine("'ITS Server closed.")

        'try MSDE
        log.WriteLine("closing MSDE server")
        Try
            DMO.StopServer("(local)\LORRAVO")
        Catch ex As Exception
            log.WriteLine("DMO could not close server:" & ex.Message)
        End Try
        log.WriteLine("MSDE server closed")
    End Sub

    ''' <summary>
    ''' Recursively removes read-only flags from every file and folder below dir and deletes the
    ''' files, leaving the directories for the caller's Delete(True).
    ''' </summary>
    Private Sub DeleteFiles(ByVal dir As DirectoryInfo)
        Dim file As FileInfo
        Dim folder As DirectoryInfo

        For Each file In dir.GetFiles()
            If file.Attributes And FileAttributes.ReadOnly Then
                ' Subtraction clears the bit only because the If has checked that it is set:
                ' ReadOnly plus Archive, 1 + 32 = 33, minus 1 leaves Archive, 32.
                file.Attributes -= FileAttributes.ReadOnly
            End If
            file.Delete()
        Next

        For Each folder In dir.GetDirectories()
            DeleteFiles(folder)
        Next

        If dir.Attributes And FileAttributes.ReadOnly Then
            dir.Attributes -= FileAttributes.ReadOnly
        End If

    End Sub

    Private Sub Command_Uninstall()
        Dim hndMSIExec As Process = New Process()
        hndMSIExec.StartInfo.FileName = "msiexec.exe"
        ' /x removes the installed product with this product code; Start does not wait, so the
        ' helper finishes while msiexec keeps running.
        hndMSIExec.StartInfo.Arguments = "/x {CDB4F045-6AAA-432A-A54A-36D583E47513}"
        hndMSIExec.StartInfo.UseShellExecute = True
        hndMSIExec.Start()
    End Sub

    Private Shared Sub SetDefaultLanguage()
        Dim conn As SqlConnection
        Dim comm As SqlCommand
        ' The 5-second connect timeout keeps init from hanging when the instance is not up; any
        ' error propagates to the caller's handler.
        conn = New SqlConnection("data source='(local)\LORRAVO';user id=sa;password=<sa-password>;Connection Timeout=5")
        conn.Open()
        Dim statement As String = "exec sp_defaultlanguage 'sa', 'us_english';"
        comm = New SqlCommand(statement, conn)
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Private Shared Sub AutoStartSqlAgent()
        Try
            Dim conn As SqlConnection
            Dim comm As SqlCommand
            conn = New SqlConnection("data source='(local)\LORRAVO';user id=sa;password=<sa-password>;Connection Timeout=5")
            conn.Open()
            Dim statement As String

            ' Dropping any existing procedure first lets init run again; CREATE PROC must be the
            ' first statement in its batch, so it is sent as a separate command.
            statement = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[AutoStart_SQLAgent]') and OBJECTPROPERTY(id, N'IsProcedure') = 1)" & ControlChars.CrLf
            statement &= "drop procedure [dbo].[AutoStart_SQLAgent];"
            comm = New SqlCommand(statement, conn)
            comm.ExecuteNonQuery()

            statement = "CREATE PROC AutoStart_SQLAgent" & ControlChars.CrLf
            statement &= "AS" & ControlChars.CrLf
            statement &= "BEGIN" & ControlChars.CrLf
            statement &= vbTab & "DECLARE @Err int, @Msg varchar(100), @ServiceName sysname" & ControlChars.CrLf
            statement &= vbTab & "SET @ServiceName = 'SQLAgent$Lorravo'" & ControlChars.CrLf
            statement &= vbTab & "EXEC master.dbo.xp_servicecontrol 'START', @ServiceName " & ControlChars.CrLf
            statement &= vbTab & "SET @Err = @@ERROR" & ControlChars.CrLf
            statement &= vbTab & "IF @Err = 0" & ControlChars.CrLf
            statement &= vbTab & vbTab & "BEGIN" & ControlChars.CrLf
            ' Severity 1 is informational, so success is only written to the logs, while severity
            ' 18 on failure raises an error to whoever ran the procedure.
            statement &= vbTab & vbTab & vbTab & "RAISERROR ('Successfully started SQL Server Agent', 1, 1) WITH LOG" & ControlChars.CrLf
            statement &= vbTab & vbTab & "END" & ControlChars.CrLf
            statement &= vbTab & vbTab & "ELSE" & ControlChars.CrLf
            statement &= vbTab & vbTab & "BEGIN" & ControlChars.CrLf
            statement &= vbTab & vbTab & vbTab & "SET @Msg = 'Error occured while starting SQL Server Agent. Error code: ' + STR(@Err)" & ControlChars.CrLf
            statement &= vbTab & vbTab & vbTab & "RAISERROR (@Msg, 18, 1) WITH LOG" & ControlChars.CrLf
            statement &= vbTab & vbTab & "END" & ControlChars.CrLf
            statement &= "END"
            comm = New SqlCommand(statement, conn)
            comm.ExecuteNonQuery()

            ' Marks the procedure to run automatically each time the instance starts.
            statement = "EXEC sp_procoption 'AutoStart_SQLAgent', 'startup', 'true'"
            comm = New SqlCommand(statement, conn)
            comm.ExecuteNonQuery()

            ' Startup procedures run only while this option is 1. It is an advanced option, so
            ' advanced options are shown first.
            statement = "exec sp_configure 'show advanced options', 1; RECONFIGURE; exec sp_configure 'scan for startup procs', 1"
            comm = New SqlCommand(statement, conn)
            comm.ExecuteNonQuery()

            conn.Close()
        Catch ex As Exception
            Throw New Exception("Exception running AutoStartSqlAgent:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the procedure once now, because the startup option only takes effect the next time the
    ''' instance starts.
    ''' </summary>
    Private Shared Sub StartSqlAgent()
        Try
            Dim conn As SqlConnection
            Dim comm As SqlCommand
            conn = New SqlConnection("data source='(local)\LORRAVO';user id=sa;password=<sa-password>;Connection Timeout=5")
            conn.Open()

            Dim statement As String

            statement = "EXEC AutoStart_SQLAgent"
            comm = New SqlCommand(statement, conn)
            comm.ExecuteNonQuery()

            conn.Close()
        Catch ex As Exception
            Throw New Exception("Exception running AutoStartSqlAgent:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds log text: first the innermost exception's details, then the full chain from the outer
    ''' exception inward. It returns an empty string for Nothing, and if formatting throws, it
    ''' returns that error along with the text built so far.
    ''' </summary>
    Private Shared Function GetExceptionString(ByRef e As Exception) As String
        Dim sb As String
        Dim retval As String
        Try
            If e Is Nothing Then
                retval = ""
                Return retval
            End If

            Dim e2 As Exception
            e2 = e.GetBaseException()

            If e2 Is Nothing Then
                retval = ""
                Return retval
            End If

            ' Base exception
            sb = "----- MESSAGE ----- " & vbCrLf & e2.Message & vbCrLf
            sb = sb & "----- SOURCE ----- " & vbCrLf & e2.Source & vbCrLf
            If Not e2.TargetSite Is Nothing Then
                sb = sb & "----- TARGETSITE ----- " & vbCrLf & e2.TargetSite.ToString() & vbCrLf
            End If
            sb = sb & "----- STACKTRACE ----- " & vbCrLf & e2.StackTrace & vbCrLf & vbCrLf
            sb &= "********************** " & vbCrLf
            ' Show recursive exception fully.
            sb &= "----- Recursive exception -----" & vbCrLf
            sb &= "********************** " & vbCrLf
            ' Passes e, not e2, so the chain prints from outer to inner and ends by repeating the
            ' base exception.
            sb &= GetRecursiveExceptionString(e)
            retval = sb
        Catch ex As Exception
            retval = "Exception in " & "EventlogLibrary" & ".GetExceptionString():" & ex.Message & ":Exception rendered so far:" & sb
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Writes the message, source, target site and stack trace for ex, then recurses into
    ''' InnerException until it is Nothing, one level per exception in the chain.
    ''' </summary>
    Private Shared Function GetRecursiveExceptionString(ByRef ex As Exception) As String
        Dim sb As String

        sb = "----- MESSAGE ----- " & vbCrLf & ex.Message & vbCrLf
        sb = sb & "----- SOURCE ----- " & vbCrLf & ex.Source & vbCrLf
        If Not ex.TargetSite Is Nothing Then
            sb = sb & "----- TARGETSITE ----- " & vbCrLf & ex.TargetSite.ToString() & vbCrLf
        End If
        sb = sb & "----- STACKTRACE ----- " & vbCrLf & ex.StackTrace & vbCrLf & vbCrLf
        If Not ex.InnerException Is Nothing Then
            sb &= GetRecursiveExceptionString(ex.InnerException)
        End If

        Return sb
    End Function

End Class
