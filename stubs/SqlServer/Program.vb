' Stands in for Microsoft SQL Server (instance LORRAVO): answers the SQL Server Browser lookup on UDP 1434,
' takes TDS connections on 127.0.0.1 and hands the statements to MariaDB (see Session.vb and Tsql.vb).
' Arguments: [tcp port, default 1433] [schema script for sp_attach_db, default 005_LorravoITS/Database/ITS.sql above the exe].
Module Program
    ' MariaDB account made by the start script; the mariadb / mariadb-dump tools use it too.
    Public Const MyUser As String = "sqlstandin", MyPassword As String = "sqlstandin"
    Public ReadOnly MyConn As String = "Server=127.0.0.1;User ID=" & MyUser & ";Password=" & MyPassword &
        ";AllowUserVariables=true;ConvertZeroDateTime=true;SslMode=None;Pooling=false"
    Public Port As Integer = 1433
    Public SchemaFile As String

    Sub Main(args() As String)
        If args.Length > 0 Then Port = CInt(args(0))
        If args.Length > 1 Then
            SchemaFile = Path.GetFullPath(args(1))
        Else
            Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until d Is Nothing OrElse File.Exists(Path.Combine(d.FullName, "005_LorravoITS/Database/ITS.sql"))
                d = d.Parent
            Loop
            If d IsNot Nothing Then SchemaFile = Path.Combine(d.FullName, "005_LorravoITS/Database/ITS.sql")
        End If
        ' master (the login database) and msdb (SQL Server Agent's jobs) exist on every SQL Server.
        Using c As New MySqlConnection(MyConn)
            c.Open()
            For Each s In {"CREATE DATABASE IF NOT EXISTS master", "CREATE DATABASE IF NOT EXISTS msdb",
                "CREATE TABLE IF NOT EXISTS msdb.sysjobs (name VARCHAR(128) PRIMARY KEY, enabled INT, step_name VARCHAR(128), " &
                "command TEXT, database_name VARCHAR(128), schedule TEXT, last_run_date INT DEFAULT 0, last_run_time INT DEFAULT 0, " &
                "next_run_date INT DEFAULT 0, next_run_time INT DEFAULT 0, last_run_outcome INT DEFAULT 0)"}
                Call New MySqlCommand(s, c).ExecuteNonQuery()
            Next
        End Using
        Dim browser As New Thread(AddressOf Browse) With {.IsBackground = True}
        browser.Start()
        Dim listener As New TcpListener(IPAddress.Loopback, Port)
        listener.Start()
        Log("listening on 127.0.0.1:" & Port & ", schema " & SchemaFile)
        Do
            Dim s As New Session(listener.AcceptTcpClient())
            Call New Thread(AddressOf s.Run) With {.IsBackground = True}.Start()
        Loop
    End Sub

    ' SQL Server Resolution Protocol: CLNT_UCAST_INST (4) for LORRAVO, CLNT_BCAST_EX (2) and CLNT_UCAST_EX (3).
    Sub Browse()
        Dim u As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
        Dim answer = Encoding.ASCII.GetBytes("ServerName;" & Environment.MachineName &
            ";InstanceName;LORRAVO;IsClustered;No;Version;9.00.1399.06;tcp;" & Port & ";;")
        Dim reply = {CByte(5), CByte(answer.Length And 255), CByte(answer.Length >> 8)}.Concat(answer).ToArray()
        Do
            Try
                Dim from As IPEndPoint = Nothing
                Dim q = u.Receive(from)
                If q.Length > 0 AndAlso (q(0) = 2 OrElse q(0) = 3 OrElse
                    (q(0) = 4 AndAlso Encoding.ASCII.GetString(q, 1, q.Length - 1).TrimEnd(Chr(0)).ToUpperInvariant() = "LORRAVO")) Then
                    u.Send(reply, reply.Length, from)
                End If
            Catch ex As SocketException  ' a client gone before the answer
            End Try
        Loop
    End Sub

    Sub Log(s As String)
        Console.WriteLine(Now.ToString("HH:mm:ss ") & s)
    End Sub

    ' Runs mariadb or mariadb-dump against the local MariaDB; stdin/stdout are files or Nothing.
    Sub RunTool(tool As String, args As String, stdinFile As String, stdoutFile As String)
        Dim p As New ProcessStartInfo(tool, "-h127.0.0.1 -u" & MyUser & " -p" & MyPassword & " " & args) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        If stdoutFile IsNot Nothing Then Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(stdoutFile)))
        Using out = If(stdoutFile Is Nothing, Stream.Null, File.Create(stdoutFile)), pr = Process.Start(p)
            Dim copy = New Thread(Sub() pr.StandardOutput.BaseStream.CopyTo(out))
            copy.Start()
            If stdinFile IsNot Nothing Then
                Using f = File.OpenRead(stdinFile) : f.CopyTo(pr.StandardInput.BaseStream) : End Using
            End If
            pr.StandardInput.Close()
            Dim err = pr.StandardError.ReadToEnd()
            copy.Join()
            pr.WaitForExit()
            If pr.ExitCode <> 0 Then Throw New Exception(tool & ": " & err.Trim())
        End Using
    End Sub
End Module
