' Runs against the SQL Server stand-in (stubs/SqlServer/start), on a database that sp_attach_db
' makes from the schema script, under a fresh name each run; Common.Connection is left open on it.
' The test classes share Common.Connection, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module TestDb
    Private ReadOnly DbName As String = "ITSTest" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private attached As Boolean

    Function Open() As Lorravo.ITS.ITSDB.ITSDB
        Dim cn As New SqlConnection("data source=127.0.0.1\Lorravo;user id=sa;password=x")
        cn.Open()
        If Not attached Then
            Dim attach As New SqlCommand("EXEC sp_attach_db @dbname = @name, @filename1 = @file1, @filename2 = @file2", cn)
            attach.Parameters.AddWithValue("@name", DbName)
            attach.Parameters.AddWithValue("@file1", DbName & "_data.mdf")
            attach.Parameters.AddWithValue("@file2", DbName & "_log.ldf")
            attach.ExecuteNonQuery()
            attached = True
        End If
        Call New SqlCommand("use [" & DbName & "]", cn).ExecuteNonQuery()
        Common.Connection = cn
        Return New Lorravo.ITS.ITSDB.ITSDB(cn)
    End Function

    ' Closes the dialogs a step shows, as a user would, until it is disposed: with the answer given, after typing
    ' the text given into an input box.
    Function Closer(Optional answer As DialogResult = DialogResult.Cancel, Optional text As String = "") As Timer
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList().ForEach(
            Sub(f)
                For Each box In f.Controls.OfType(Of TextBox)() : box.Text = text : Next
                f.DialogResult = answer
            End Sub)
        Return t
    End Function

    ' Main_Load on the test database (the registry names it for the start, as Tools > Use would), so the start's
    ' lookups hold the rows made before it.
    Function ShowMain() As frmMain
        Open()
        Dim key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
        Dim was = key.GetValue("DatabaseName")
        key.SetValue("DatabaseName", Common.Connection.Database)
        Dim f As New frmMain()
        Try
            f.Show()
        Finally
            ' The start closes the key after reading it, and Mono's close ends every handle on that key.
            key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
            If was Is Nothing Then key.DeleteValue("DatabaseName") Else key.SetValue("DatabaseName", was)
        End Try
        Return f
    End Function
End Module
