' Starts and stops a SQL Server instance through SQL-DMO COM automation, logging in as sa.
' StartServer creates a server object and starts the service with autostart turned on. It then
' polls every second until the status is running, and releases the COM object on each path after
' the object is created. StopServer connects and calls Shutdown. Each failure is rethrown as a
' plain Exception whose message names the stage that failed.
Imports SQLDMO

Public Class DMO
    ''' <summary>
    ''' The constructor is private, so callers cannot create instances and use the shared methods
    ''' instead.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Sub StartServer(ByVal serverName As String)
        Dim SQLServer As SQLDMO.SQLServer

        Try
            SQLServer = New SQLDMO.SQLServerClass
        Catch ex As Exception
            Throw New Exception(("Exception in DMO while creating objects: " & ex.Message))
        End Try

        Try
            SQLServer.Start(True, serverName, "sa", "<sa-password>")
            ' Status and Registry are read through the object that Start has just acted on, so
            ' they describe the instance named in serverName; AutostartServer makes the service
            ' start with the machine.
            SQLServer.Registry.AutostartServer = True
        Catch ex As Exception
            ReleaseServer(SQLServer)
            Throw New Exception(("Exception in DMO while starting server: " & ex.Message))
        End Try
        Try
            Do While (SQLServer.Status <> SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Running)
                System.Threading.Thread.Sleep(1000)
                ' Any status other than starting or running, such as stopped, ends the wait with
                ' an error instead of polling forever.
                If SQLServer.Status <> SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Starting AndAlso SQLServer.Status <> SQLDMO_SVCSTATUS_TYPE.SQLDMOSvc_Running Then
                    Throw New Exception(("SQL server is not starting.  Status is " & SQLServer.Status))
                End If
            Loop
        Catch ex As Exception
            Throw New Exception(("Exception in DMO while waiting for server to start: " & ex.Message))
        Finally
            ReleaseServer(SQLServer)
        End Try
    End Sub

    ''' <summary>
    ''' Disconnect errors are ignored because the object may never have connected; releasing the COM
    ''' wrapper then frees the COM object without waiting for garbage collection.
    ''' </summary>
    Private Shared Sub ReleaseServer(ByVal server As SQLDMO.SQLServer)
        Try
            server.DisConnect()
        Catch
        End Try
        If Runtime.InteropServices.Marshal.IsComObject(server) Then Runtime.InteropServices.Marshal.ReleaseComObject(server)
    End Sub

    Public Shared Sub StopServer(ByVal serverName As String)
        Dim SQLServer As SQLDMO.SQLServer

        Try
            SQLServer = New SQLDMO.SQLServerClass
        Catch ex As Exception
            Throw New Exception(("Exception in DMO while creating objects: " & ex.Message))
        End Try

        Try
            SQLServer.Connect(serverName, "sa", "<sa-password>")
        Catch ex As Exception
            Throw New Exception(("Exception in DMO while connecting to server: " & ex.Message))
        End Try
        Try
            SQLServer.Shutdown(True)
        Catch ex As Exception
            Throw New Exception(("Exception in DMO while stopping server: " & ex.Message))
        End Try
    End Sub
End Class
