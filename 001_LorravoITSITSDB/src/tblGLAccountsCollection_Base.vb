''' <summary>
''' Reads and writes tblGLAccounts through the ITSDB passed in. Records come back as
''' tblGLAccountsRow arrays or as DataTables built by CreateDataTable.
''' </summary>
Public MustInherit Class tblGLAccountsCollection_Base


    Public Const AccountIDColumnName As String = "AccountID"
    Public Const AccountDescriptionColumnName As String = "AccountDescription"
    Public Const AccountNameColumnName As String = "AccountName"
    Public Const AccountNumColumnName As String = "AccountNum"

    ''' <summary>
    ''' Constructs the collection object for accessing the tblGLAccounts table.
    ''' </summary>
    ''' <param name="db">Database object</param>
    Public Sub New(ByVal db As ITSDB)
        ' Every command this class builds and runs goes through this object.
        _db = db
    End Sub

    ''' <summary>
    ''' Gets the Database object for this collection.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

    ''' <summary>
    ''' Gets all records as an array.
    ''' </summary>
    ''' <returns>Array of loaded objects</returns>
    Public Overridable Function GetAll() As tblGLAccountsRow()
        Return MapRecords(CreateGetAllCommand)
    End Function

    ''' <summary>
    ''' Gets all records in a DataTable.
    ''' </summary>
    ''' <returns>Loaded DataTable</returns>
    Public Overridable Function GetAllAsDataTable() As DataTable
        Return MapRecordsToDataTable(CreateGetAllCommand)
    End Function

    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        ' Nothing for both arguments means no filter and no ordering.
        Return CreateGetCommand(Nothing, Nothing)
    End Function


    ''' <summary>
    ''' Gets a single record from the tblGLAccounts table.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <returns>Returns the matching object or null if not found.</returns>
    Public Function [GetRow](ByVal whereSql As String) As tblGLAccountsRow
        Dim tc As Integer = -1
        ' A length of 1 with no count request stops after the first row. With no ORDER BY, which
        ' matching row comes first is up to the database.
        Dim records() As tblGLAccountsRow = Me.GetAsArray(whereSql, Nothing, 0, 1, tc)
        If 0 = records.Length Then
            Return Nothing
        End If
        Return records(0)
    End Function

    ''' <summary>
    ''' Gets all records matching the condition as an array.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <param name="orderBySql">Specifies the sort condition for the returned rows.</param>
    ''' <returns>Array of loaded objects</returns>
    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblGLAccountsRow()
        Dim totalRecordCount As Integer = -1
        ' Passing -1 skips counting, and Integer.MaxValue returns every matching row.
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Gets a section matching records from the tblGLAccounts table using paging.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <param name="orderBySql">Specifies the sort condition for the returned rows.</param>
    ''' <param name="startIndex">Specifies the 0 based record number to start with. 0 is the first record.</param>
    ''' <param name="length">Specifies the maximum number of records to retrieve.</param>
    ''' <param name="totalRecordCount">Receives the number of records matching the condition. Pass 0 to have it counted.</param>
    ''' <returns>Array of loaded objects</returns>
    Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblGLAccountsRow()
        Using reader As IDataReader = _db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
            Return Me.MapRecords(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' Gets all records matching the condition as a DataTable.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <param name="orderBySql">Specifies the sort condition for the returned rows.</param>
    ''' <returns>Loaded DataTable</returns>
    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Dim totalRecordCount As Integer = -1
        Return Me.GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Gets a section of matching records from the tblGLAccounts table as a datatable using paging.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <param name="orderBySql">Specifies the sort condition for the returned rows.</param>
    ''' <param name="startIndex">Specifies the 0 based record number to start with. 0 is the first record.</param>
    ''' <param name="length">Specifies the maximum number of records to retrieve.</param>
    ''' <param name="totalRecordCount">Receives the number of records matching the condition. Pass 0 to have it counted.</param>
    ''' <returns>Loaded DataTable</returns>
    Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
            Return Me.MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' Creates a command object which will load objects from the tblGLAccounts table, filling in the select list and where condition.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the record or Nothing</param>
    ''' <param name="orderBySql">Specifies the sort condition for the returned rows.</param>
    ''' <returns>Command object ready to execute</returns>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        ' whereSql and orderBySql are appended verbatim, so they must be complete SQL fragments.
        ' Nothing or an empty string leaves out the clause.
        Dim cmdSQL As String = "SELECT * FROM [dbo].[tblGLAccounts]"
        If (Not whereSql Is Nothing AndAlso (0 < whereSql.Length)) Then
            cmdSQL &= " WHERE " & whereSql
        End If
        If (Not (orderBySql Is Nothing) AndAlso (0 < orderBySql.Length)) Then
            cmdSQL &= " ORDER BY " & orderBySql
        End If
        Return _db.CreateCommand(cmdSQL)
    End Function

    ''' <summary>
    ''' Gets a single record from the tblGLAccounts table by its primary key.
    ''' </summary>
    ''' <returns>Returns the matching object or Nothing if not found.</returns>
    Public Overridable Function GetByPrimaryKey(ByVal accountID As Integer) As tblGLAccountsRow
        ' The key travels as a typed parameter, not as text in the SQL. Every matching row is
        ' read, and the first is returned.
        Dim whereSql As String = "[AccountID]=" & _db.CreateSqlParameterName(AccountIDColumnName)
        Dim cmd As IDbCommand = Me.CreateGetCommand(whereSql, Nothing)
        Me.AddParameter(cmd, AccountIDColumnName, accountID)
        Dim records() As tblGLAccountsRow = Me.MapRecords(cmd)
        If 0 = records.Length Then
            Return Nothing
        End If
        Return records(0)
    End Function

    ''' <summary>
    ''' Inserts a tblGLAccounts record into the database.
    ''' </summary>
    Public Overridable Sub Insert(ByVal value As tblGLAccountsRow)

        ' AccountID is taken from the caller and written explicitly, so it must be set before the
        ' call.
        Dim cmdSQL As String = "INSERT INTO [dbo].[tblGLAccounts] ([AccountID], [AccountDescription], [AccountName], [AccountNum]) VALUES (" & _
            _db.CreateSqlParameterName(AccountIDColumnName) & ", " & _
            _db.CreateSqlParameterName(AccountDescriptionColumnName) & ", " & _
            _db.CreateSqlParameterName(AccountNameColumnName) & ", " & _
            _db.CreateSqlParameterName(AccountNumColumnName) & ")"

        Dim cmd As IDbCommand = _db.CreateCommand(cmdSQL)

        Me.AddParameter(cmd, AccountIDColumnName, value.AccountID)
        Me.AddParameter(cmd, AccountDescriptionColumnName, value.AccountDescription)
        Me.AddParameter(cmd, AccountNameColumnName, value.AccountName)
        Me.AddParameter(cmd, AccountNumColumnName, value.AccountNum)

        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Updates an existing record in the database.
    ''' </summary>
    ''' <returns>True if the record is modified or False if not.</returns>
    Public Overridable Function Update(ByVal value As tblGLAccountsRow) As Boolean
        Dim cmdSQL As String = "UPDATE [dbo].[tblGLAccounts] SET " & _
            "[AccountDescription]=" & _db.CreateSqlParameterName(AccountDescriptionColumnName) & ", " & _
            "[AccountName]=" & _db.CreateSqlParameterName(AccountNameColumnName) & ", " & _
            "[AccountNum]=" & _db.CreateSqlParameterName(AccountNumColumnName) & " WHERE " & _
            "[AccountID]=" & _db.CreateSqlParameterName(AccountIDColumnName)

        Dim cmd As IDbCommand = _db.CreateCommand(cmdSQL)

        ' Parameters are added in the order their placeholders appear, with the key last to match
        ' the WHERE clause.
        Me.AddParameter(cmd, AccountDescriptionColumnName, value.AccountDescription)
        Me.AddParameter(cmd, AccountNameColumnName, value.AccountName)
        Me.AddParameter(cmd, AccountNumColumnName, value.AccountNum)
        Me.AddParameter(cmd, AccountIDColumnName, value.AccountID)

        ' True when at least one row matched AccountID. No match is not an error.
        Return (0 <> cmd.ExecuteNonQuery())
    End Function

    Public Sub Update(ByVal table As DataTable)
        Update(table, True)
    End Sub

    ''' <summary>
    ''' Saves each Added, Modified or Deleted row with one command per row. Unchanged and Detached
    ''' rows are skipped. An exception stops the loop; rows at higher indices have already been
    ''' sent, and rows at lower indices keep their pending state.
    ''' </summary>
    Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim rows As DataRowCollection = table.Rows
        ' Walks backwards because AcceptChanges on a deleted row removes it from the collection.
        ' Counting down keeps the indices of the rows not yet visited valid.
        For i As Integer = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    Me.Insert(MapRow(row))
                    ' With acceptChanges False the row keeps its Added, Deleted or Modified state,
                    ' so a second Update call sends it to the database again.
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                Case DataRowState.Deleted
                    ' A deleted row's current values cannot be read, so RejectChanges restores the
                    ' row just long enough to read its AccountID.
                    row.RejectChanges()
                    Try
                        Me.DeleteByPrimaryKey(CType(row(AccountIDColumnName), Integer))
                    Finally
                        ' This runs even when the delete throws, so the row is marked Deleted
                        ' again and the pending edit stays in the table.
                        row.Delete()
                    End Try
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                Case DataRowState.Modified
                    Me.Update(MapRow(row))
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Deletes an existing record in the tblGLAccounts table.
    ''' </summary>
    ''' <returns>True if the record is deleted or False if not.</returns>
    Public Function Delete(ByVal value As tblGLAccountsRow) As Boolean
        Return DeleteByPrimaryKey(value.AccountID)
    End Function

    ''' <summary>
    ''' Deletes a single record from the tblGLAccounts table by its primary key.
    ''' </summary>
    ''' <returns>True if the record is deleted or False if not.</returns>
    Public Overridable Function DeleteByPrimaryKey(ByVal accountID As Integer) As Boolean

        Dim whereSql As String = "[AccountID]=" & _db.CreateSqlParameterName(AccountIDColumnName)

        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        Me.AddParameter(cmd, AccountIDColumnName, accountID)

        Return (0 < cmd.ExecuteNonQuery())
    End Function

    ''' <summary>
    ''' Deletes the records from the tblGLAccounts table which matches the specified where condition.
    ''' </summary>
    ''' <returns>Returns the number of records affected.</returns>
    Public Function Delete(ByVal whereSql As String) As Integer
        ' Nothing or an empty string deletes every row in the table.
        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        Return cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Creates a command object which will delete records in the tblGLAccounts table based on the specified whereSql condition.
    ''' </summary>
    ''' <param name="whereSql">Condition to match for the records to be deleted or Nothing to delete everything</param>
    ''' <returns>Command object ready to execute</returns>
    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim cmdSQL As String = "DELETE FROM [dbo].[tblGLAccounts]"
        If (Not whereSql Is Nothing AndAlso (0 < whereSql.Length)) Then
            cmdSQL &= " WHERE " & whereSql
        End If
        Return _db.CreateCommand(cmdSQL)
    End Function

    Public Function DeleteAll() As Integer
        ' The empty string leaves out the WHERE clause in CreateDeleteCommand.
        Return Delete("")
    End Function

    Protected Function MapRecords(ByVal command As IDbCommand) As tblGLAccountsRow()
        ' Loads objects from an executed command object.
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(reader)
        End Using
    End Function

    Protected Function MapRecords(ByVal reader As IDataReader) As tblGLAccountsRow()
        Dim tc As Integer = -1
        Return MapRecords(reader, 0, Integer.MaxValue, tc)
    End Function

    ''' <summary>
    ''' Loads objects from an executed command object and stores them into a collection.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblGLAccountsRow()

        ' Sanity-Check: Valid startIndex value?
        If (0 > startIndex) Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If

        ' Sanity-Check: Valid length value?
        If (0 > length) Then
            ' A length of 0 passes this check. Nothing is returned, yet the early exit never
            ' fires, so every row is still read.
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        ' optimization - Using these ordinals, values are fetched directly by ordinal
        ' rather than by name.
        Dim AccountIDOrdinal As Integer = reader.GetOrdinal(AccountIDColumnName)
        Dim AccountDescriptionOrdinal As Integer = reader.GetOrdinal(AccountDescriptionColumnName)
        Dim AccountNameOrdinal As Integer = reader.GetOrdinal(AccountNameColumnName)
        Dim AccountNumOrdinal As Integer = reader.GetOrdinal(AccountNumColumnName)

        Dim records As New ArrayList
        ' recordIndex becomes 1 on the row at startIndex, so the values 1 to length mark the
        ' requested page. Example: startIndex 20 and length 10 keep the 21st to 30th rows read.
        Dim recordIndex As Integer = (0 - startIndex)
        Do While reader.Read

            recordIndex += 1

            If (recordIndex > 0 And (recordIndex <= length)) Then

                Dim record As New tblGLAccountsRow
                records.Add(record)

                ' DBNull in AccountID makes Convert.ToInt32 throw, while DBNull in the text
                ' columns becomes an empty string.
                record.AccountID = System.Convert.ToInt32(reader.GetValue(AccountIDOrdinal))
                record.AccountDescription = System.Convert.ToString(reader.GetValue(AccountDescriptionOrdinal))
                record.AccountName = System.Convert.ToString(reader.GetValue(AccountNameOrdinal))
                record.AccountNum = System.Convert.ToString(reader.GetValue(AccountNumOrdinal))

                ' Stops once the page is full, but only when no count was requested. A count
                ' request makes the loop read to the end.
                If (recordIndex = length And 0 <> totalRecordCount) Then
                    ' exit early because the total record count was not requested
                    Exit Do
                End If
            End If
        Loop
        ' recordIndex + startIndex is the number of rows read. After a full read that is the
        ' number of matching rows, for example startIndex 20 with 45 rows gives 25 + 20 = 45. Any
        ' input other than 0 comes back as -1.
        If 0 = totalRecordCount Then
            totalRecordCount = recordIndex + startIndex
        Else
            totalRecordCount = -1
        End If
        ' Returns an empty array when nothing falls in the requested page.
        Return CType(records.ToArray(GetType(tblGLAccountsRow)), tblGLAccountsRow())
    End Function

    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecordsToDataTable(reader)
        End Using
    End Function

    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        ' Passes 0, so this overload always counts, while MapRecords(reader) passes -1. The count
        ' is then discarded.
        Dim tc As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, tc)
    End Function

    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable

        ' Sanity-Check: Valid startIndex value?
        If (0 > startIndex) Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If

        ' Sanity-Check: Valid length value?
        If (0 > length) Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        Dim table As DataTable = Me.CreateDataTable
        Dim fieldCount As Integer = reader.FieldCount

        Dim recordIndex As Integer = (0 - startIndex)

        ' Turns off notifications, index maintenance and constraint checks until EndLoadData.
        table.BeginLoadData()
        Dim values(fieldCount - 1) As Object
        Do While reader.Read
            recordIndex += 1

            If (recordIndex > 0 And (recordIndex <= length)) Then
                reader.GetValues(values)
                ' LoadDataRow assigns the values by position, so CreateDataTable must declare its
                ' columns in the order SELECT * returns them. Passing True loads each row as
                ' Unchanged, so only later edits are saved by Update.
                table.LoadDataRow(values, True)
                If (recordIndex = length And 0 <> totalRecordCount) Then
                    ' exit early because the total record count was not requested
                    Exit Do
                End If
            End If
        Loop
        ' Constraints are checked again here, so a NULL in a column with AllowDBNull False raises
        ' ConstraintException at this point rather than while rows are loaded.
        table.EndLoadData()
        If 0 = totalRecordCount Then
            totalRecordCount = recordIndex + startIndex
        Else
            totalRecordCount = -1
        End If
        Return table
    End Function

    ''' <summary>
    ''' Loads a tblGLAccountsRow from a DataRow.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblGLAccountsRow
        Dim mappedObject As New tblGLAccountsRow
        Dim dataTable As DataTable = row.Table

        Dim AccountIDColumn As DataColumn = dataTable.Columns(AccountIDColumnName)
        ' NULL columns are skipped, so those members keep the defaults of a new tblGLAccountsRow.
        If (Not row.IsNull(AccountIDColumn)) Then
            mappedObject.AccountID = CType(row(AccountIDColumn), Integer)
        End If

        Dim AccountDescriptionColumn As DataColumn = dataTable.Columns(AccountDescriptionColumnName)
        If (Not row.IsNull(AccountDescriptionColumn)) Then
            mappedObject.AccountDescription = CType(row(AccountDescriptionColumn), String)
        End If

        Dim AccountNameColumn As DataColumn = dataTable.Columns(AccountNameColumnName)
        If (Not row.IsNull(AccountNameColumn)) Then
            mappedObject.AccountName = CType(row(AccountNameColumn), String)
        End If

        Dim AccountNumColumn As DataColumn = dataTable.Columns(AccountNumColumnName)
        If (Not row.IsNull(AccountNumColumn)) Then
            mappedObject.AccountNum = CType(row(AccountNumColumn), String)
        End If

        Return mappedObject
    End Function

    ''' <summary>
    ''' Creates a DataTable for the tblGLAccounts table.
    ''' </summary>
    ''' <returns>Initialized DataTable</returns>
    Protected Overridable Function CreateDataTable() As DataTable
        Dim table As New DataTable
        table.TableName = "tblGLAccounts"

        ' AllowDBNull and MaxLength are enforced when values are assigned to rows of this table,
        ' so edits that break them fail before Update runs.
        Dim AccountIDColumn As DataColumn = table.Columns.Add(AccountIDColumnName, GetType(System.Int32))
        AccountIDColumn.AllowDBNull = False

        Dim AccountDescriptionColumn As DataColumn = table.Columns.Add(AccountDescriptionColumnName, GetType(System.String))
        AccountDescriptionColumn.MaxLength = 25
        AccountDescriptionColumn.AllowDBNull = False

        Dim AccountNameColumn As DataColumn = table.Columns.Add(AccountNameColumnName, GetType(System.String))
        AccountNameColumn.MaxLength = 100
        AccountNameColumn.AllowDBNull = False

        Dim AccountNumColumn As DataColumn = table.Columns.Add(AccountNumColumnName, GetType(System.String))
        AccountNumColumn.MaxLength = 15
        AccountNumColumn.AllowDBNull = False

        Return table
    End Function

    ''' <summary>
    ''' Adds a new parameter to a command object for a tblGLAccounts column.
    ''' </summary>
    ''' <param name="cmd">Command object to add parameter to</param>
    ''' <param name="paramName">Name of parameter to pass into the command object</param>
    ''' <param name="value">Value to insert, must be compatible with column data type</param>
    ''' <returns>Parameter object</returns>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        ' Picks the DbType for each column. Any name outside the four column constants throws, so
        ' a new column needs a case here.
        Select Case paramName

            Case AccountIDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)

            Case AccountDescriptionColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)

            Case AccountNameColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)

            Case AccountNumColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)

            Case Else
                Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
        End Select
    End Function

    Private _db As ITSDB
End Class
