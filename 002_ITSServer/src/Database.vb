' Finds the SQL Server and opens the shared connection that the rest of the program uses. The
' address, instance and database name are read from a local-machine registry key, with defaults if
' the key is absent, and are always written back. If opening fails, the user is asked for a new
' address, and this repeats until a connection opens or the prompt is left empty, which ends the
' process. Once connected, it lists the databases with sp_helpdb, attaches the bundled database
' files if the configured one is missing, and switches the connection to it.
Imports Licensing
Imports Microsoft.Win32
Imports ITS_Server.Common
Imports System.Data.SqlClient

Public Class Database

    ''' <summary>
    ''' Rebuilt on each connection attempt in ConnectToServer.
    ''' </summary>
    Public Shared connectionString As String

    'registry settings
    Public Shared serverIP = "127.0.0.1"
    ''' <summary>
    ''' These fields are declared without As, so they are Object and take whatever the registry
    ''' returns.
    ''' </summary>
    Public Shared serverInstance = "Lorravo"
    Public Shared databaseName = "ITS-Demo"

    Public Shared Sub ConnectToServer()

        Dim CantConnect As Boolean = False

        'Get the database registry keys
        Try
            Dim oSubKey As RegistryKey
            oSubKey = Registry.LocalMachine.OpenSubKey("Software\Lorravo\ITS")
            ' With no key, the defaults are kept, and the Finally below writes them out, which
            ' creates the key for the next start.
            If oSubKey Is Nothing Then
                'use defaults
                serverIP = "127.0.0.1"
                serverInstance = "Lorravo"
                databaseName = "ITS-Demo"
            Else
                serverIP = oSubKey.GetValue("ServerIP")
                serverInstance = oSubKey.GetValue("ServerInstance")
                databaseName = oSubKey.GetValue("DatabaseName")
                oSubKey.Close()
            End If
        Finally
            ' A Finally runs whether the read succeeded or not, so the three values are always
            ' rewritten. If that write fails, SetDBRegKeys ends the process.
            If SetDBRegKeys() = False Then
                End
            End If
        End Try

        'try to connect to DB server
        Dim sServer As String
        Do
            sServer = serverIP
            If serverInstance <> "" Then
                sServer = sServer & "\" & serverInstance
            End If
            Try
                ' The ten-second timeout limits how long each failed attempt waits before the
                ' prompt appears.
                connectionString = "data source='" & sServer & "';" & _
                                   "user id=sa;password=YOUR_PASSWORD;" & _
                                   "Connection Timeout=10"
                Connection = New SqlConnection(connectionString)
                Connection.Open()
                ' This line is reached only after Open succeeds, and setting the flag ends the
                ' loop.
                CantConnect = True
            Catch ex As Exception
                'get new ip address
                serverIP = InputBox("Unable to connect to server '" & sServer & "'.  Please enter the IP address of the server.", "Server IP")
                ' Cancelling the InputBox also returns an empty string, so Cancel ends the
                ' program.
                If serverIP = "" Then
                    End
                End If
                SetDBRegKeys()
            End Try
        Loop Until CantConnect

        'See what databases are attached on the specified server
        Dim sDatabases As String = "Database list (connecting to '" & databaseName & "'):"
        Try
            Dim bFoundDatabase As Boolean = False

            Dim oCmd As SqlCommand
            oCmd = New SqlCommand("exec sp_helpdb;", Connection)
            Dim oReader As SqlDataReader = oCmd.ExecuteReader
            While oReader.Read
                ' Records each name with its case-insensitive compare result (0 means a match).
                ' This text is used only in the exception message if a later step fails.
                sDatabases = sDatabases & ":" & oReader.Item(0) & _
                "(" & String.Compare(CStr(oReader.Item(0)), databaseName, True) & ")"
                If String.Compare(CStr(oReader.Item(0)), databaseName, True) = 0 Then
                    bFoundDatabase = True
                    Exit While
                End If
            End While
            ' The reader must be closed before the next command, because without MARS a connection
            ' can have only one open reader.
            oReader.Close()

            If Not bFoundDatabase Then
                'create the default database
                CreateDefaulDatabases()
            End If

            'switch to the ITS db
            oCmd = New SqlCommand("use [" & Replace(CStr(databaseName), "]", "]]") & "];", Connection)
            oCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in Database.ConnectToServer while " & _
                                "connecting to the database.  " & sDatabases, ex)
        End Try

    End Sub

    'returns false on error
    Public Shared Function SetDBRegKeys() As Boolean
        Try
            Dim oSubKey As RegistryKey
            oSubKey = Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
            oSubKey.SetValue("ServerIP", serverIP)
            oSubKey.SetValue("ServerInstance", serverInstance)
            oSubKey.SetValue("DatabaseName", databaseName)
            oSubKey.Close()
            SetDBRegKeys = True
        Catch ex As Exception
            ShowErrorDialog(New Exception("Error while writing to registry", ex))
            End
        End Try

    End Function

    Private Shared Sub CreateDefaulDatabases()
        Try
            ' If attaching ITS throws, ITS-Demo is not attempted.
            AttachDatabase("ITS")
            AttachDatabase("ITS-Demo")
        Catch ex As Exception
            Throw New Exception("Exception in CreateDefaultDatabases", ex)
        End Try
    End Sub

    Private Shared Sub AttachDatabase(ByVal name As String)
        Try
            ' The DB_ID check skips the attach when a database with that name already exists, so
            ' repeated runs do not fail. The files are expected as name_data.mdf and name_log.ldf
            ' in the install folder.
            Dim sql As String = "IF DB_ID(@name) IS NULL EXEC sp_attach_db @dbname = @name" & _
                                        ", @filename1 = @filename1" & _
                                        ", @filename2 = @filename2"
            Dim sFolder As String = "c:\Program Files\Lorravo\" & _
                                    "Intelligent Trucking Solution\Databases\"
            Dim oCmd As New SqlCommand(sql, Connection)
            oCmd.Parameters.AddWithValue("@name", name)
            oCmd.Parameters.AddWithValue("@filename1", sFolder & name & "_data.mdf")
            oCmd.Parameters.AddWithValue("@filename2", sFolder & name & "_log.ldf")
            oCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in AttachDatabases", ex)
        End Try
    End Sub

    Private Shared Sub DetachDatabase(ByVal name As String)
        Try
            ' Switches to master before detaching; the 'true' argument is sp_detach_db's
            ' skipchecks flag, which skips updating statistics.
            Dim sql As String = "use master; EXEC sp_detach_db @name, 'true';"
            Dim oCmd As New SqlCommand(sql, Connection)
            oCmd.Parameters.AddWithValue("@name", name)
            oCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in DetachDatabase", ex)
        End Try
    End Sub


End Class
