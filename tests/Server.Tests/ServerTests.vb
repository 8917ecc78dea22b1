' Parts 002 (ITS Server) and 004 (install helper) against the SQL Server stand-in. One class: 004 stops the server.
Public Class ServerTests
    ''' <summary>
    ''' Pooling=false makes every Open a real new connection, so Answers shows whether the server is
    ''' up now. The three-second timeout keeps a failed probe short.
    ''' </summary>
    Const Cs As String = "data source=127.0.0.1\Lorravo;user id=sa;password=x;Pooling=false;Connect Timeout=3"

    ''' <summary>
    ''' Returns True only when a connection opens; any exception counts as the server not answering.
    ''' </summary>
    Shared Function Answers() As Boolean
        Try
            Using cn As New SqlConnection(Cs)
                cn.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Runs the install helper with a word in a new folder holding C: and returns its log.
    Shared Function Helper(word As String) As String
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        ' The helper's log is read back from this "C:" folder under the run's own working
        ' directory.
        Directory.CreateDirectory(Path.Combine(dir, "C:"))
        ' The helper runs under mono with the word as its only argument. Its path is quoted
        ' because it may contain spaces.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LorravoITSInstallHelper.exe") & """ " & word)
        psi.UseShellExecute = False
        psi.WorkingDirectory = dir
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Waiting for exit makes the log complete before it is read.
        Process.Start(psi).WaitForExit()
        Return File.ReadAllText(Path.Combine(dir, "C:", "ITSInstallHelper.log"))
    End Function

    <Fact> Sub ConnectToServerCreatesAndOpensDemoDatabase()
        Using cn As New SqlConnection(Cs)
            cn.Open()
            Call New SqlCommand("DROP DATABASE IF EXISTS [ITS]; DROP DATABASE IF EXISTS [ITS-Demo]", cn).ExecuteNonQuery()
        End Using
        ' With the databases dropped and this key removed, ConnectToServer starts from nothing.
        ' Passing False keeps a missing key from throwing.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\Lorravo\ITS", False)
        ITS_Server.Database.ConnectToServer()
        Assert.Equal("ITS-Demo", ITS_Server.Common.Connection.Database)
        ' With ITS already attached, a missing demo database is still attached.
        Call New SqlCommand("DROP DATABASE [ITS-Demo]", ITS_Server.Common.Connection).ExecuteNonQuery()
        ITS_Server.Common.Connection.Close()
        ITS_Server.Database.ConnectToServer()
        Assert.Equal("ITS-Demo", ITS_Server.Common.Connection.Database)
        ITS_Server.Common.Connection.Close()
    End Sub

    <Fact> Sub LicenceTickPublishesDemoAndClientStaysDemo()
        ITS_Server.Database.ConnectToServer()
        ' Clearing the key and time means only the licence tick run by Load can have written the
        ' values checked below.
        Call New SqlCommand("UPDATE tblConfig SET LicenseKey='', LicenseTime=NULL", ITS_Server.Common.Connection).ExecuteNonQuery()
        Dim f As New ITS_Server.frmMain
        f.Show() ' Load connects again and runs the first licence tick
        Dim cn = ITS_Server.Common.Connection
        Using r = New SqlCommand("SELECT LicenseKey, LicenseTime FROM tblConfig", cn).ExecuteReader()
            r.Read()
            Assert.Equal("DEMO", r("LicenseKey"))
            ' The tick must have stamped LicenseTime within one minute of the test's clock.
            Assert.True(Math.Abs((Now - CDate(r("LicenseTime"))).TotalMinutes) < 1)
        End Using
        Dim client As New Licensing.Licensing
        client.CheckNetLicense(cn, "ITS", "1.0")
        Assert.True(client.IsDemo)
        f.Close()
    End Sub

    <Fact> Sub InitStartsServerAndStopShutsItDown()
        Try
            ' Stopping first makes init start from a stopped server, whatever state earlier tests
            ' left.
            Helper("stop")
            Dim log = Helper("init")
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(log, "init finished").Count)
            Assert.DoesNotContain("exception", log)
            Assert.True(Answers())
            log = Helper("stop")
            Assert.Contains("stop finished", log)
            Assert.DoesNotContain("could not", log)
            Assert.False(Answers())
        Finally
            ' Init runs again whatever the outcome, so later tests find the server running.
            Helper("init")
        End Try
    End Sub

    <Fact> Sub NoWordLogsAndEnds()
        ' An empty word runs the helper with no usable argument.
        Assert.Contains("No parameters found.  Exiting", Helper(""))
    End Sub
End Class
