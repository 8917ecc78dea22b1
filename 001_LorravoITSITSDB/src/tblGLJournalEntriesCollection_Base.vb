' Maps rows of the [dbo].[tblGLJournalEntries] table to tblGLJournalEntriesRow objects or to a
' DataTable, and writes inserts, updates and deletes back to it. Every read goes through
' CreateGetCommand, which builds a SELECT * with optional WHERE and ORDER BY text. The ITSDB then
' opens a reader, and MapRecords or MapRecordsToDataTable walks it, skipping startIndex rows and
' keeping up to length. Writes build parameterized SQL whose placeholders come from
' ITSDB.CreateSqlParameterName and whose types are chosen by AddParameter from the column-name
' constants. The only state is the ITSDB given to the constructor, which every command shares;
' Update(DataTable) links the two sides by turning DataRow states into Insert, Update or
' DeleteByPrimaryKey calls.
Imports System
Imports System.Data
Imports System.Collections


Public MustInherit Class tblGLJournalEntriesCollection_Base
	
	''' <summary>
	''' These names are used in the SQL text, in reader ordinal lookups, as DataTable column names
	''' and as AddParameter's switch keys, so each must match the real table column and a case in
	''' AddParameter.
	''' </summary>
	Public Const TransactionIDColumnName As String = "TransactionID"
	Public Const TransactionDateColumnName As String = "TransactionDate"
	Public Const AccountIDColumnName As String = "AccountID"
	Public Const AmountColumnName As String = "Amount"
	Public Const ExportedColumnName As String = "Exported"
	
	''' <summary>
	''' Set once by the constructor; every command in this class is created and run through it.
	''' </summary>
	Private _db As Global.Lorravo.ITS.ITSDB.ITSDB
	
	Public Sub New(ByVal db As Global.Lorravo.ITS.ITSDB.ITSDB)
		_db = db
	End Sub
	
	Protected ReadOnly Property Database() As Global.Lorravo.ITS.ITSDB.ITSDB
		Get
			Return _db
		End Get
	End Property
	
	Public Overridable Function GetAll() As tblGLJournalEntriesRow()
		Return MapRecords(CreateGetAllCommand())
	End Function
	
	Public Overridable Function GetAllAsDataTable() As DataTable
		Return MapRecordsToDataTable(CreateGetAllCommand())
	End Function
	
	''' <summary>
	''' Nothing for both clauses means no filter and no ORDER BY, so rows come back in whatever
	''' order the server returns.
	''' </summary>
	Protected Overridable Function CreateGetAllCommand() As IDbCommand
		Return CreateGetCommand(Nothing, Nothing)
	End Function
	
	''' <summary>
	''' Asks for one row from index 0; the -1 count lets MapRecords stop right after the first match
	''' instead of reading to the end. Returns Nothing when nothing matches.
	''' </summary>
	Public Function GetRow(ByVal whereSql As String) As tblGLJournalEntriesRow
		Dim rows() As tblGLJournalEntriesRow
		Dim totalRecordCount As Integer = -1
		rows = GetAsArray(whereSql, Nothing, 0, 1, totalRecordCount)
		If 0 = rows.Length Then
			Return Nothing
		Else
			Return rows(0)
		End If
	End Function
	
	''' <summary>
	''' Passing -1 skips counting; with length Integer.MaxValue the whole result is read anyway.
	''' </summary>
	Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblGLJournalEntriesRow()
		Dim totalRecordCount As Integer = -1
		Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
	End Function
	
	''' <summary>
	''' The reader is disposed in Finally even when mapping throws; totalRecordCount is filled only
	''' if the caller passes 0 in.
	''' </summary>
	Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblGLJournalEntriesRow()
		Dim reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
		Try
			Return MapRecords(reader, startIndex, length, totalRecordCount)
		Finally
			reader.Dispose()
		End Try
	End Function
	
	Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
		Dim totalRecordCount As Integer = -1
		Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
	End Function
	
	''' <summary>
	''' Same paging and count rules as GetAsArray, but the rows are copied positionally into a
	''' DataTable.
	''' </summary>
	Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		Dim reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
		Try
			Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
		Finally
			reader.Dispose()
		End Try
	End Function
	
	''' <summary>
	''' Clause text is appended verbatim and an empty or Nothing value drops the clause; e.g.
	''' "[AccountID]=5" and "[TransactionDate]" give "SELECT * FROM [dbo].[tblGLJournalEntries]
	''' WHERE [AccountID]=5 ORDER BY [TransactionDate]".
	''' </summary>
	Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
		Dim sql As String = "SELECT * FROM [dbo].[tblGLJournalEntries]"
		If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then
			sql = sql & " WHERE " & whereSql
		End If
		If Not orderBySql Is Nothing AndAlso 0 < orderBySql.Length Then
			sql = sql & " ORDER BY " & orderBySql
		End If
		Return _db.CreateCommand(sql)
	End Function
	
	''' <summary>
	''' The placeholder built from TransactionIDColumnName and the parameter added under that same
	''' name must agree for the value to bind. Returns Nothing when no row has this key.
	''' </summary>
	Public Overridable Function GetByPrimaryKey(ByVal transactionID As Integer) As tblGLJournalEntriesRow
		Dim cmd As IDbCommand
		Dim rows() As tblGLJournalEntriesRow
		Dim whereSql As String = "[TransactionID]=" & _db.CreateSqlParameterName(TransactionIDColumnName)
		cmd = CreateGetCommand(whereSql, Nothing)
		AddParameter(cmd, TransactionIDColumnName, transactionID)
		rows = MapRecords(cmd)
		If 0 = rows.Length Then
			Return Nothing
		Else
			Return rows(0)
		End If
	End Function
	
	Public Overridable Sub Insert(ByVal value As tblGLJournalEntriesRow)
		Dim cmd As IDbCommand
		Dim sqlStr As String
		sqlStr = "INSERT INTO [dbo].[tblGLJournalEntries] ([TransactionDate], [AccountID], [Amount], [Exported]) VALUES (" & _
			_db.CreateSqlParameterName(TransactionDateColumnName) & ", " & _
			_db.CreateSqlParameterName(AccountIDColumnName) & ", " & _
			_db.CreateSqlParameterName(AmountColumnName) & ", " & _
			_db.CreateSqlParameterName(ExportedColumnName) & ");SELECT @@IDENTITY"
		cmd = _db.CreateCommand(sqlStr)
		AddParameter(cmd, TransactionDateColumnName, value.TransactionDate)
		AddParameter(cmd, AccountIDColumnName, value.AccountID)
		AddParameter(cmd, AmountColumnName, value.Amount)
		AddParameter(cmd, ExportedColumnName, value.Exported)
		value.TransactionID = Convert.ToInt32(cmd.ExecuteScalar())
	End Sub
	
	''' <summary>
	''' Overwrites all four non-key columns of the row matched by TransactionID; returns False when
	''' no row had that key.
	''' </summary>
	Public Overridable Function Update(ByVal value As tblGLJournalEntriesRow) As Boolean
		Dim cmd As IDbCommand
		Dim sqlStr As String
		sqlStr = "UPDATE [dbo].[tblGLJournalEntries] SET [TransactionDate]=" & _
			_db.CreateSqlParameterName(TransactionDateColumnName) & ", " & _
			"[AccountID]=" & _db.CreateSqlParameterName(AccountIDColumnName) & ", " & _
			"[Amount]=" & _db.CreateSqlParameterName(AmountColumnName) & ", " & _
			"[Exported]=" & _db.CreateSqlParameterName(ExportedColumnName) & _
			" WHERE " & _
			"[TransactionID]=" & _db.CreateSqlParameterName(TransactionIDColumnName)
		cmd = _db.CreateCommand(sqlStr)
		AddParameter(cmd, TransactionDateColumnName, value.TransactionDate)
		AddParameter(cmd, AccountIDColumnName, value.AccountID)
		AddParameter(cmd, AmountColumnName, value.Amount)
		AddParameter(cmd, ExportedColumnName, value.Exported)
		AddParameter(cmd, TransactionIDColumnName, value.TransactionID)
		Return 0 <> cmd.ExecuteNonQuery()
	End Function
	
	Public Sub Update(ByVal table As DataTable)
		Update(table, True)
	End Sub
	
	''' <summary>
	''' Walks backwards because AcceptChanges on a deleted row removes it from Rows; going from the
	''' end keeps the indexes still to be visited valid. Unchanged and Detached rows match no case
	''' and are skipped. With acceptChanges False, rows keep their states, so a second call repeats
	''' the same database writes.
	''' </summary>
	Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
		Dim i As Integer
		Dim rows As DataRowCollection = table.Rows
		Dim row As DataRow
		For i = rows.Count - 1 To 0 Step -1
			row = rows(i)
			Select Case row.RowState
				Case DataRowState.Added
					' The new key is set on the mapped object and then copied back into the
					' DataRow, replacing the local key from its AutoIncrement column.
					Dim inserted As tblGLJournalEntriesRow = MapRow(row)
					Insert(inserted)
					ITSDB.SetInsertedKey(row, TransactionIDColumnName, inserted.TransactionID)
					If acceptChanges Then row.AcceptChanges()
				Case DataRowState.Deleted
					' A Deleted row's current values cannot be read, so RejectChanges restores
					' them to get the key; the Finally marks the row deleted again even when the
					' database delete throws.
					row.RejectChanges()
					Try
						DeleteByPrimaryKey(CInt(row(TransactionIDColumnName)))
					Finally
						row.Delete()
					End Try
					If acceptChanges Then row.AcceptChanges()
				Case DataRowState.Modified
					Update(MapRow(row))
					If acceptChanges Then row.AcceptChanges()
			End Select
		Next
	End Sub
	
	''' <summary>
	''' Only the key of value is used; its other fields are ignored.
	''' </summary>
	Public Function Delete(ByVal value As tblGLJournalEntriesRow) As Boolean
		Return DeleteByPrimaryKey(value.TransactionID)
	End Function
	
	''' <summary>
	''' Returns True when at least one row was removed.
	''' </summary>
	Public Overridable Function DeleteByPrimaryKey(ByVal transactionID As Integer) As Boolean
		Dim cmd As IDbCommand
		Dim whereSql As String = "[TransactionID]=" & _db.CreateSqlParameterName(TransactionIDColumnName)
		cmd = CreateDeleteCommand(whereSql)
		AddParameter(cmd, TransactionIDColumnName, transactionID)
		Return 0 < cmd.ExecuteNonQuery()
	End Function
	
	''' <summary>
	''' Returns the affected-row count; an empty or Nothing whereSql deletes every row, which
	''' DeleteAll relies on.
	''' </summary>
	Public Function Delete(ByVal whereSql As String) As Integer
		Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
	End Function
	
	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
		Dim sql As String = "DELETE FROM [dbo].[tblGLJournalEntries]"
		If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then
			sql = sql & " WHERE " & whereSql
		End If
		Return _db.CreateCommand(sql)
	End Function
	
	Public Function DeleteAll() As Integer
		Return Delete("")
	End Function
	
	''' <summary>
	''' The reader is disposed in Finally whether or not mapping succeeds.
	''' </summary>
	Protected Function MapRecords(ByVal command As IDbCommand) As tblGLJournalEntriesRow()
		Dim reader As IDataReader = _db.ExecuteReader(command)
		Try
			Return MapRecords(reader)
		Finally
			reader.Dispose()
		End Try
	End Function
	
	''' <summary>
	''' Reads every row without counting, because -1 is not the 0 that requests a count.
	''' </summary>
	Protected Function MapRecords(ByVal reader As IDataReader) As tblGLJournalEntriesRow()
		Dim totalRecordCount As Integer = -1
		Return MapRecords(reader, 0, Integer.MaxValue, totalRecordCount)
	End Function
	
	''' <summary>
	''' ri starts at -startIndex and rises per row; a row is kept while ri is 1..length. With
	''' startIndex 2 and length 3, ri runs -1, 0 (skipped), then 1, 2, 3 (kept: rows 3 to 5).
	''' Reading stops at ri = length unless totalRecordCount came in as 0; then it reads on, so 10
	''' rows give ri 8 and a count of 8 + 2 = 10. Any other input returns -1. Length 0 keeps nothing
	''' and reads the whole result.
	''' </summary>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblGLJournalEntriesRow()
		If 0 > startIndex Then
			Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If 0 > length Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		
		' Ordinals are looked up once by name, so column order in SELECT * does not matter here,
		' but a missing column makes GetOrdinal fail.
		Dim transactionIDColumnIndex As Integer = reader.GetOrdinal(TransactionIDColumnName)
		Dim transactionDateColumnIndex As Integer = reader.GetOrdinal(TransactionDateColumnName)
		Dim accountIDColumnIndex As Integer = reader.GetOrdinal(AccountIDColumnName)
		Dim amountColumnIndex As Integer = reader.GetOrdinal(AmountColumnName)
		Dim exportedColumnIndex As Integer = reader.GetOrdinal(ExportedColumnName)
		
		Dim recordList As ArrayList = New ArrayList
		Dim ri As Integer = -startIndex
		While reader.Read()
			ri += 1
			If ri > 0 And ri <= length Then
				Dim record As tblGLJournalEntriesRow = New tblGLJournalEntriesRow
				recordList.Add(record)
				' A NULL in any column makes the Convert call throw, since none of these checks
				' for DBNull.
				record.TransactionID = Convert.ToInt32(reader.GetValue(transactionIDColumnIndex))
				record.TransactionDate = Convert.ToDateTime(reader.GetValue(transactionDateColumnIndex))
				record.AccountID = Convert.ToInt32(reader.GetValue(accountIDColumnIndex))
				record.Amount = Convert.ToDecimal(reader.GetValue(amountColumnIndex))
				record.Exported = Convert.ToBoolean(reader.GetValue(exportedColumnIndex))
				If ri = length And 0 <> totalRecordCount Then
					Exit While
				End If
			End If
		End While
		
		If 0 = totalRecordCount Then
			totalRecordCount = ri + startIndex
		Else
			totalRecordCount = -1
		End If
		Return CType(recordList.ToArray(GetType(tblGLJournalEntriesRow)), tblGLJournalEntriesRow())
	End Function
	
	Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
		Dim reader As IDataReader = _db.ExecuteReader(command)
		Try
			Return MapRecordsToDataTable(reader)
		Finally
			reader.Dispose()
		End Try
	End Function
	
	Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
		' Starts at 0, so this always counts, though the count is discarded; with length
		' Integer.MaxValue the whole result is read either way.
		Dim totalRecordCount As Integer = 0
		Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, totalRecordCount)
	End Function
	
	''' <summary>
	''' Unlike MapRecords, values are copied by position, so the reader's column order must match
	''' CreateDataTable: TransactionID, TransactionDate, AccountID, Amount, Exported.
	''' </summary>
	Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		If 0 > startIndex Then
			Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If 0 > length Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		
		Dim columnCount As Integer = reader.FieldCount
		Dim dataTable As DataTable
		Dim ri As Integer = -startIndex
		
		dataTable = CreateDataTable()
		' BeginLoadData suspends notifications, index upkeep and constraint checks during the
		' load; EndLoadData turns them back on.
		dataTable.BeginLoadData()
		' One buffer sized to the reader's field count is reused for every row.
		Dim values(columnCount - 1) As Object
		
		While reader.Read()
			ri += 1
			If ri > 0 And ri <= length Then
				reader.GetValues(values)
				' Passing True accepts each loaded row as Unchanged, so Update(DataTable) ignores
				' it until it is edited.
				dataTable.LoadDataRow(values, True)
				If ri = length And 0 <> totalRecordCount Then
					Exit While
				End If
			End If
		End While
		dataTable.EndLoadData()
		
		If 0 = totalRecordCount Then
			totalRecordCount = ri + startIndex
		Else
			totalRecordCount = -1
		End If
		Return dataTable
	End Function
	
	''' <summary>
	''' Reads each column's current value; a null column leaves the object's default. For an Added
	''' row, TransactionID is the local negative key, which Insert ignores.
	''' </summary>
	Protected Overridable Function MapRow(ByVal row As DataRow) As tblGLJournalEntriesRow
		Dim dataColumn As DataColumn
		Dim dataTable As DataTable
		Dim mappedObject As tblGLJournalEntriesRow = New tblGLJournalEntriesRow
		dataTable = row.Table
		
		dataColumn = dataTable.Columns(TransactionIDColumnName)
		If Not row.IsNull(dataColumn) Then mappedObject.TransactionID = CInt(row(dataColumn))
		dataColumn = dataTable.Columns(TransactionDateColumnName)
		If Not row.IsNull(dataColumn) Then mappedObject.TransactionDate = CDate(row(dataColumn))
		dataColumn = dataTable.Columns(AccountIDColumnName)
		If Not row.IsNull(dataColumn) Then mappedObject.AccountID = CInt(row(dataColumn))
		dataColumn = dataTable.Columns(AmountColumnName)
		If Not row.IsNull(dataColumn) Then mappedObject.Amount = CDec(row(dataColumn))
		dataColumn = dataTable.Columns(ExportedColumnName)
		If Not row.IsNull(dataColumn) Then mappedObject.Exported = CBool(row(dataColumn))
		Return mappedObject
	End Function
	
	Protected Overridable Function CreateDataTable() As DataTable
		Dim dataColumn As DataColumn
		Dim dataTable As DataTable = New DataTable
		dataTable.TableName = "tblGLJournalEntries"
		dataColumn = dataTable.Columns.Add(TransactionIDColumnName, GetType(Integer))
		dataColumn.AllowDBNull = False
		dataColumn.ReadOnly = True
		dataColumn.Unique = True
		' New rows get keys -1, -2, -3 and so on until Update(DataTable) swaps each for the
		' database key through ITSDB.SetInsertedKey.
		dataColumn.AutoIncrement = True
		dataColumn.AutoIncrementSeed = -1
		dataColumn.AutoIncrementStep = -1
		dataColumn = dataTable.Columns.Add(TransactionDateColumnName, GetType(Date))
		dataColumn.AllowDBNull = False
		dataColumn = dataTable.Columns.Add(AccountIDColumnName, GetType(Integer))
		dataColumn.AllowDBNull = False
		dataColumn = dataTable.Columns.Add(AmountColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False
		dataColumn = dataTable.Columns.Add(ExportedColumnName, GetType(Boolean))
		dataColumn.AllowDBNull = False
		Return dataTable
	End Function
	
	''' <summary>
	''' Chooses the DbType from the column name, with Amount sent as DbType.Currency; any other name
	''' throws, so a new column needs its own case here.
	''' </summary>
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
		Dim parameter As IDbDataParameter
		Select Case paramName
			Case TransactionIDColumnName
				parameter = _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case TransactionDateColumnName
				parameter = _db.AddParameter(cmd, paramName, DbType.DateTime, value)
			Case AccountIDColumnName
				parameter = _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case AmountColumnName
				parameter = _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case ExportedColumnName
				parameter = _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case Else
				Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
		End Select
		Return parameter
	End Function
	
End Class
