' Runs against the SQL Server stand-in (stubs/SqlServer/start), on a database that
' sp_attach_db makes from the schema script, under a fresh name each run.
Module TestDb
    ''' <summary>
    ''' A GUID in "N" format is 32 hex digits with no hyphens, so the name is "ITSDBTest" plus eight
    ''' of them, and each test run gets its own database.
    ''' </summary>
    Private ReadOnly DbName As String = "ITSDBTest" & Guid.NewGuid().ToString("N").Substring(0, 8)
    ''' <summary>
    ''' This module-level flag makes sp_attach_db run once per process; every later Open call only
    ''' switches to the already attached database.
    ''' </summary>
    Private attached As Boolean

    ''' <summary>
    ''' Each call opens a new connection and attaches the database on the first call only. It then
    ''' selects the database on that connection before wrapping it in ITSDB, so every test's
    ''' commands run against DbName.
    ''' </summary>
    Function Open() As Lorravo.ITS.ITSDB.ITSDB
        Dim cn As New SqlConnection("data source=127.0.0.1\Lorravo;user id=sa;password=x")
        cn.Open()
        If Not attached Then
            ' The data and log file names come from DbName, so no two runs share a file name.
            Dim attach As New SqlCommand("EXEC sp_attach_db @dbname = @name, @filename1 = @file1, @filename2 = @file2", cn)
            attach.Parameters.AddWithValue("@name", DbName)
            attach.Parameters.AddWithValue("@file1", DbName & "_data.mdf")
            attach.Parameters.AddWithValue("@file2", DbName & "_log.ldf")
            attach.ExecuteNonQuery()
            attached = True
        End If
        ' USE takes an identifier, not a parameter, so the name is bracketed into the text. This
        ' must come after the attach, because before it the database does not exist.
        Call New SqlCommand("use [" & DbName & "]", cn).ExecuteNonQuery()
        Return New Lorravo.ITS.ITSDB.ITSDB(cn)
    End Function

    ''' <summary>
    ''' Only Company and the two date fields are set; every other field keeps tblCustRow's default.
    ''' </summary>
    Function NewCust(ByVal name As String) As tblCustRow
        Dim c As New tblCustRow
        c.Company = name
        c.LastInvoiceDate = #1/1/2000#
        c.AccountOpenedDate = #1/1/2000#
        Return c
    End Function
End Module

Public Class ITSDBTests
    <Fact>
    Public Sub InsertReadsIdentityBackAndGetByPrimaryKeyFindsTheRow()
        Dim db = TestDb.Open()
        Dim c = NewCust("Acme Gravel")
        db.tblCustCollection.Insert(c)
        ' Insert writes the new identity back into the row, which the lookup below relies on.
        Assert.True(c.Company_ID > 0)
        Assert.Equal("Acme Gravel", db.tblCustCollection.GetByPrimaryKey(c.Company_ID).Company)
    End Sub

    <Fact>
    Public Sub BidInsertAndGetAsArrayWithWhereClause()
        Dim db = TestDb.Open()
        Dim b As New tblBidRow
        b.Company_ID = 7
        b.BidDate = #3/1/2005#
        b.FromLocation = "North pit"
        db.tblBidCollection.Insert(b)
        Assert.True(b.Bid_ID > 0)
        Dim found = db.tblBidCollection.GetAsArray("[FromLocation]='North pit'", Nothing)
        Assert.Equal(b.Bid_ID, Assert.Single(found).Bid_ID)
    End Sub

    <Fact>
    Public Sub UpdateAndDelete()
        Dim db = TestDb.Open()
        Dim c = NewCust("Old name")
        db.tblCustCollection.Insert(c)
        c.Company = "New name"
        Assert.True(db.tblCustCollection.Update(c))
        Assert.Equal("New name", db.tblCustCollection.GetByPrimaryKey(c.Company_ID).Company)
        Assert.True(db.tblCustCollection.Delete(c))
        Assert.Null(db.tblCustCollection.GetByPrimaryKey(c.Company_ID))
        ' The row was deleted just above, so Update finds no record and reports False instead of
        ' throwing.
        Assert.False(db.tblCustCollection.Update(c))
    End Sub

    <Fact>
    Public Sub DataTableUpdateWritesAddedChangedAndDeletedRows()
        Dim db = TestDb.Open()
        Dim materials = db.tblMaterialCollection
        Dim a As New tblMaterialRow, b As New tblMaterialRow
        a.Material = "Sand"
        b.Material = "Clay"
        materials.Insert(a)
        materials.Insert(b)
        ' Ordering by Material_ID puts Sand at Rows(0) and Clay at Rows(1), because a was inserted
        ' before b.
        Dim table = materials.GetAsDataTable("[Material] IN ('Sand','Clay')", "[Material_ID]")
        table.Rows(0)("Material") = "Fill sand"
        table.Rows(1).Delete()
        ' The values are positional: Nothing goes to Material_ID, which gets its key on save, and
        ' the name goes to Material.
        table.Rows.Add(Nothing, "Gravel")
        table.Rows.Add(Nothing, "Rock")
        materials.Update(table)
        Assert.Equal("Fill sand", materials.GetByPrimaryKey(a.Material_ID).Material)
        Assert.Null(materials.GetByPrimaryKey(b.Material_ID))
        Assert.NotNull(materials.GetRow("[Material]='Gravel'"))
        ' The two original rows, minus the deleted one, plus the two added ones leave 3 rows, so
        ' the deleted row has left the table after the save.
        Assert.Equal(3, table.Rows.Count)
        ' The added rows hold their database keys now, so a second save edits their own records.
        table.Select("[Material]='Gravel'")(0)("Material") = "Pea gravel"
        materials.Update(table)
        Assert.NotNull(materials.GetRow("[Material]='Pea gravel'"))
        Assert.NotNull(materials.GetRow("[Material]='Rock'"))
    End Sub

    <Fact>
    Public Sub InnerFailureRollsBackTheWholeNestedTransaction()
        Dim db = TestDb.Open()
        Dim outer = NewCust("Outer"), inner = NewCust("Inner")
        ' The second BeginTransaction nests inside the first, so the inner CommitTransaction does
        ' not end the outer transaction.
        db.BeginTransaction()
        db.tblCustCollection.Insert(outer)
        db.BeginTransaction()
        db.tblCustCollection.Insert(inner)
        db.CommitTransaction()
        Try
            db.CreateCommand("INSERT INTO tblNoSuchTable VALUES (1)").ExecuteNonQuery()
        Catch ex As SqlException
            ' The failing statement raises SqlException, and its handler rolls back one level.
            db.RollbackTransaction()
        End Try
        db.CommitTransaction()
        ' Both rows must be gone after this, so the inner rollback has to undo the outer insert as
        ' well.
        db.RollbackTransaction()
        Assert.Null(db.tblCustCollection.GetByPrimaryKey(outer.Company_ID))
        Assert.Null(db.tblCustCollection.GetByPrimaryKey(inner.Company_ID))
    End Sub

    <Fact>
    Public Sub OutsideTransactionIsIgnoredOnceItsOwnerFinishedIt()
        Dim db = TestDb.Open()
        ' An empty command gives access to the ITSDB's own connection, on which the outside
        ' transaction is begun.
        Dim cn As SqlConnection = db.CreateCommand("").Connection
        Dim tr = cn.BeginTransaction()
        db.Transaction = tr
        Dim c = NewCust("In outside transaction")
        db.tblCustCollection.Insert(c)
        ' The transaction is committed outside ITSDB, so the next insert must not try to use it.
        tr.Commit()
        db.tblCustCollection.Insert(NewCust("After it"))
        Assert.NotNull(db.tblCustCollection.GetByPrimaryKey(c.Company_ID))
    End Sub
End Class
