' The main window's start and the error report, through frmMain's own load and Startup's handler.
Public Class MainWindowTests
    Private Const NP = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Ctl(f As Object, name As String) As Object
        Return GetType(frmMain).GetProperty(name, NP).GetValue(f, Nothing)
    End Function

    ' Main_Load on a new, empty database (TestDb.ShowMain): connect, demo licence,
    ' lookups, then the quick-ticket screen with the bid and ticket buttons hidden.
    <Fact>
    Public Sub MainWindowLoadsOnEmptyDatabase()
        Dim f = TestDb.ShowMain()
        Assert.Same(Ctl(f, "tpQuickTicket"), Ctl(f, "TabControl1").SelectedTab)
        Assert.False(Ctl(f, "tbMain").Buttons(0).Visible)
        Assert.Equal("DEMO", frmMain.license.SerialNumber)
        Assert.Equal(1, Ctl(f, "dsConfig").tblConfig.Rows.Count)
        ' Save and print with no ticket on screen, as after a delete, say so instead of failing.
        Ctl(f, "ccTicket").SelectedObject = Nothing
        Dim t = Closer()
        GetType(frmMain).GetMethod("SaveQuickTicket", NP).Invoke(f, {Nothing, EventArgs.Empty})
        GetType(frmMain).GetMethod("PrintQuickTicket", NP).Invoke(f, {Nothing, EventArgs.Empty})
        t.Dispose()
        ' File > Exit closes the window through its Closing handler, which closes the connection.
        GetType(frmMain).GetMethod("miFile_Exit_Click", NP).Invoke(f, {Nothing, EventArgs.Empty})
        Assert.Equal(ConnectionState.Closed, Common.Connection.State)
    End Sub

    ' An exception in a screen reaches Startup.OnThreadException: C:\ITS.LOG gets the time, then the exception's text.
    <Fact>
    Public Sub ScreenErrorIsLogged()
        Dim ex As New InvalidOperationException("screen failed", New ArgumentException("inner failure"))
        Dim t = Closer()
        Startup.OnThreadException(Nothing, New Threading.ThreadExceptionEventArgs(ex))
        t.Dispose()
        Dim lines = IO.File.ReadAllLines("C:\ITS.LOG")
        Dim i = Array.LastIndexOf(lines, "screen failed")
        Assert.Equal({"Exception in program:", "----- Message -----"}, {lines(i - 2), lines(i - 1)})
        Assert.InRange(Date.Parse(lines(i - 3).TrimEnd(":"c)), Now.AddMinutes(-1), Now)
        Assert.Equal("inner failure", lines(Array.IndexOf(lines, "----- Inner exception ------", i) + 2))
    End Sub
End Class
