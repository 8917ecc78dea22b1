Public Class ToolsTests
    ' Runs a private handler of the form as its event would, closing each message box it shows.
    Private Shared Sub Run(form As Object, name As String, ParamArray args() As Object)
        Dim closer = TestDb.Closer()
        form.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, args)
        closer.Dispose()
    End Sub

    ' Backup now, a changed row, then RestoreDatabase's restore script through the form's script runner (RestoreDatabase itself
    ' ends by starting ITS Server beside the program, which the test host is not).
    <Fact>
    Public Sub BackupThenRestoreBringsBackChangedRow()
        Dim db = TestDb.Open()
        Dim name = Common.Connection.Database, title = db.tblConfigCollection.GetAll()(0).TitleOfCompany
        Dim form As New frmBackup
        Run(form, "btnBackupNow_LinkClicked", Nothing, Nothing)
        Dim config = db.tblConfigCollection.GetAll()(0)
        config.TitleOfCompany = "Tools changed"
        db.tblConfigCollection.Update(config)
        Run(form, "ExecuteScript", "USE master;" & vbLf & "GO" & vbLf & "RESTORE DATABASE [" & name & "] FROM DISK = 'C:\Program Files\Lorravo\Intelligent Trucking Solution\BACKUP\" & name & ".BAK' With RECOVERY;" & vbLf & "GO")
        Database.SetActiveDatabase(name)
        Assert.Equal(title, db.tblConfigCollection.GetAll()(0).TitleOfCompany)
    End Sub

    <Theory>
    <InlineData("0.1", True)>
    <InlineData(Nothing, True)>
    <InlineData("9999.0", False)>
    Public Sub IsClientCurrentComparesTblUpdateVersion(version As String, current As Boolean)
        TestDb.Open()
        Dim c As New SqlCommand("UPDATE tblUpdate SET ApplicationUpdateFileVersion=@v", Common.Connection)
        c.Parameters.AddWithValue("@v", If(CObj(version), DBNull.Value))
        c.ExecuteNonQuery()
        Assert.Equal(current, Lorravo.ITS.Update.IsClientCurrent())
    End Sub
End Class
