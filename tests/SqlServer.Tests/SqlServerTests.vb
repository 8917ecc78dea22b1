' Through a real SqlConnection to 127.0.0.1\Lorravo: the SQL Server stand-in (stubs/SqlServer, started by its start script).
Public Class SqlServerTests
    ''' <summary>
    ''' The server name is quoted because it contains a backslash.
    ''' </summary>
    Const Server As String = "data source='127.0.0.1\Lorravo';user id=sa;password=x;Connection Timeout=5"

    Private Shared Function Run(cn As SqlConnection, sql As String, ParamArray pars() As Object) As Object
        Dim cmd As New SqlCommand(sql, cn)
        For k = 0 To pars.Length - 1 Step 2 : cmd.Parameters.AddWithValue(pars(k), pars(k + 1)) : Next
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Returns the first column of each sp_helpdb row. Callers look names up in lower case.
    ''' </summary>
    Private Shared Function Databases(cn As SqlConnection) As List(Of String)
        Dim names As New List(Of String)
        Using r = New SqlCommand("exec sp_helpdb;", cn).ExecuteReader()
            While r.Read : names.Add(r(0)) : End While
        End Using
        Return names
    End Function

    ' A database made from the schema script, as Database.ConnectToServer makes ITS-Demo.
    Private Shared Function Open() As SqlConnection
        Dim cn As New SqlConnection(Server)
        cn.Open()
        ' The lock makes the check and the attach one step, so tests running in parallel cannot
        ' both attach ITS-StandIn.
        SyncLock GetType(SqlServerTests)
            ' Only a name is given, so the database comes from the schema script with no file
            ' names.
            If Not Databases(cn).Contains("its-standin") Then Run(cn, "EXEC sp_attach_db @dbname = @name", "@name", "ITS-StandIn")
        End SyncLock
        Run(cn, "use [ITS-StandIn];")
        Return cn
    End Function

    ' Database.ConnectToServer's statements in its order: sp_helpdb, sp_attach_db of a missing database, use, tblUpdate.
    <Fact> Public Sub AttachesFromTheSchemaScriptAndUsesIt()
        ' The tick count gives the attached database a fresh name each run.
        Dim name = "ITS-Test" & Environment.TickCount
        Using cn As New SqlConnection(Server)
            cn.Open()
            Assert.Contains("master", Databases(cn))
            Run(cn, "EXEC sp_attach_db @dbname = @name, @filename1 = @file1, @filename2 = @file2", "@name", name, "@file1", "x.mdf", "@file2", "x.ldf")
            Run(cn, "use [" & name & "];")
            Assert.Equal(name, cn.Database)
            Assert.Equal("0.0", Run(cn, "SELECT CurrentDatabaseVersion FROM tblUpdate;"))
            ' The connection moves to master first because SQL Server cannot detach the database
            ' in use. 'true' skips the statistics update.
            Run(cn, "use master; EXEC sp_detach_db @name, 'true';", "@name", name)
            Assert.DoesNotContain(name.ToLower(), Databases(cn))
        End Using
    End Sub

    ' 001's insert: parameters, then SELECT @@IDENTITY in the same batch; the row reads back with its NULLs.
    <Fact> Public Sub InsertsWithParametersAndReturnsTheIdentity()
        Using cn = Open()
            ' SELECT @@IDENTITY returns a numeric value, hence the conversion to Int32. The quote
            ' and backslash in Type check that parameter values are stored as given.
            Dim id = Convert.ToInt32(Run(cn, "INSERT INTO [dbo].[tblBid_Detail] ([Bid_ID],[Type],[MaterialRate]) VALUES (@Bid_ID,@Type,@MaterialRate);SELECT @@IDENTITY",
                                        "@Bid_ID", 7, "@Type", "Rock 'n' \ roll", "@MaterialRate", 12.5D))
            Using r = New SqlCommand("SELECT * FROM [dbo].[tblBid_Detail] WHERE Bid_Detail_ID=" & id, cn).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(7, r("Bid_ID"))
                Assert.Equal("Rock 'n' \ roll", r("Type"))
                Assert.Equal(12.5D, CDec(r("MaterialRate")))
                ' Columns left out of the INSERT must read back as DBNull.
                Assert.Equal(DBNull.Value, r("Rate2"))
                Assert.Equal(DBNull.Value, r("TaxTrucking"))
            End Using
        End Using
    End Sub

    ' Each column type the schema uses comes back as the .NET type SQL Server's would.
    <Fact> Public Sub ReturnsEachColumnTypeOfTheSchema()
        Using cn = Open()
            Dim t As New DataTable
            ' Filling a single DataTable takes the first result set only, so t holds the tblConfig
            ' rows.
            Call New SqlDataAdapter("select * from tblConfig; select * from tblUpdate", cn).Fill(t)
            Dim row = t.Rows(0)
            Assert.Equal(1, row("Config_ID"))
            Assert.IsType(Of Decimal)(row("CheckbookBalance"))
            Assert.IsType(Of Date)(row("MonthEndDate"))
            Assert.IsType(Of Byte)(row("FiscalYearBegins"))
            Assert.IsType(Of Boolean)(row("SeperateCheckbooks"))
            Assert.IsType(Of String)(row("TitleOfCompany"))
            Assert.Equal(DBNull.Value, row("LicenseTime"))
            ' Column 2 of tblUpdate is binary and must come back typed as Byte().
            Assert.Equal(GetType(Byte()), New SqlCommand("select * from tblUpdate", cn).ExecuteReader().GetFieldType(2))
        End Using
    End Sub

    ' Licensing's T-SQL (datediff(n,..), ISNULL, '01-01-2000', a 3-statement batch) and frmMain's seat count on sysprocesses.
    <Fact> Public Sub RunsTheProgramsTsql()
        Using cn = Open()
            ' With LicenseTime NULL, ISNULL falls back to 2000-01-01. 500000 minutes is about 347
            ' days, so any current date well past 2000 passes.
            Assert.True(Run(cn, "select datediff(n,ISNULL(LicenseTime, '01-01-2000'),current_timestamp) as LicenseLastUpdate from tblconfig;") > 500000)
            ' The DELETE statements return no result set, so ExecuteScalar returns the count. Host
            ' Like '%' removes every row, leaving 0.
            Assert.Equal(0, Run(cn, "DELETE FROM tblLicenses WHERE datediff(n,ISNULL(LastCheckIn,'01-01-2000'),current_timestamp) >= 10;" &
                                "DELETE FROM tblLicenses WHERE Host Like @Host;SELECT Count(*) as NumUsedLicenses FROM tblLicenses;", "@Host", "%"))
            ' The test's own connection is in ITS-StandIn, which matches 'ITS%', so the count is
            ' expected to include it.
            Assert.True(Run(cn, "select count(distinct hostname) from master.dbo.sysprocesses where db_name(dbid) like 'ITS%' and hostname <> '' and hostname <> @ip;", "@ip", "203.0.113.10") >= 1)
        End Using
    End Sub

    ' SqlConnection.BeginTransaction / Rollback, with the stored procedure's OUTPUT parameter read inside the transaction.
    <Fact> Public Sub RollsBackATransaction()
        Using cn = Open()
            Dim tr = cn.BeginTransaction()
            ' The command is given tr because, on a connection with a pending transaction,
            ' SqlCommand must be enlisted in it.
            Dim cmd As New SqlCommand("usp_GetNextInvoiceNum", cn, tr) With {.CommandType = CommandType.StoredProcedure}
            cmd.Parameters.Add("@InvoiceNum", SqlDbType.Int).Direction = ParameterDirection.Output
            cmd.ExecuteNonQuery()
            Dim inside = cmd.Parameters("@InvoiceNum").Value
            tr.Rollback()
            ' After the rollback the stored InvoiceNumber is one below the value read inside, so
            ' the procedure's increment was undone.
            Assert.Equal(inside - 1, Run(cn, "SELECT InvoiceNumber FROM tblConfig"))
        End Using
    End Sub

    <Fact> Public Sub ErrorsReachTheCallerAsSqlException()
        Using cn = Open()
            Assert.Throws(Of SqlException)(Function() Run(cn, "SELECT * FROM tblNoSuchTable"))
            ' A working query right after the error shows the connection is still usable.
            Assert.Equal(1, Run(cn, "SELECT 1"))
        End Using
    End Sub
End Class
