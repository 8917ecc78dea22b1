' Stands in for SQL-DMO (the COM library SQLDMO: SQLServer, SQLServerClass, Registry, SQLDMO_SVCSTATUS_TYPE),
' only the members the install helper and ITS.vb's DMO call. It acts on the SQL Server stand-in: stubs/SqlServer/start starts it,
' "stubs/SqlServer/start stop" stops it; the server counts as running while a sa login to it succeeds.

Public Enum SQLDMO_SVCSTATUS_TYPE
    SQLDMOSvc_Running = 1
    SQLDMOSvc_Stopped = 3
    SQLDMOSvc_Starting = 4
End Enum

Public Class Registry
    Public AutostartServer As Boolean
End Class

Public Class SQLServer
    Public ReadOnly Registry As New Registry
    Public LoginSecure As Boolean
    Private server, login, password As String
    Private startedAt As Date = Date.MinValue

    Public Sub Start(ByVal StartMode As Boolean, Optional ByVal ServerName As String = "(local)", Optional ByVal Login As String = "sa", Optional ByVal Password As String = "")
        server = ServerName : Me.login = Login : Me.password = Password
        If Answers() Then Return
        Script("")
        startedAt = Now
    End Sub

    Public Sub Connect(ByVal ServerName As String, ByVal Login As String, ByVal Password As String)
        server = ServerName : Me.login = Login : Me.password = Password
        If Not Answers() Then Throw New Exception("[SQL-DMO]Cannot connect to server " & ServerName)
    End Sub

    ' Each call above opens and closes its own connection, so there is none left to close.
    Public Sub DisConnect()
    End Sub

    Public Sub Shutdown(Optional ByVal Wait As Boolean = True)
        Script("stop")
    End Sub

    Public ReadOnly Property Status As SQLDMO_SVCSTATUS_TYPE
        Get
            If Answers() Then Return SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Running
            If Now < startedAt.AddSeconds(60) Then Return SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Starting
            Return SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Stopped
        End Get
    End Property

    Private Function Answers() As Boolean
        Try
            Using cn As New SqlConnection("data source=" & server & ";user id=" & login & ";password=" & password & ";Connect Timeout=2;Pooling=false")
                cn.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Runs stubs/SqlServer/start, found in the first folder upwards from this assembly that holds it.
    Private Sub Script(ByVal args As String)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "stubs/SqlServer/start"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
            If dir Is Nothing Then Throw New Exception("[SQL-DMO]stubs/SqlServer/start not found")
        Loop
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(dir, "stubs/SqlServer/start") & """ " & args) With {.UseShellExecute = False})
        p.WaitForExit()
    End Sub
End Class

Public Class SQLServerClass
    Inherits SQLServer
End Class
