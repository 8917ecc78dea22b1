Public Class MainWindowTests
    <Fact>
    Public Sub DatabaseOpens()
        Dim db = TestDb.Open()
        Assert.Equal(1, db.tblConfigCollection.GetAll().Length)
    End Sub
End Class
