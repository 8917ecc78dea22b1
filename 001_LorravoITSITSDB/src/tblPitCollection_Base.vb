Imports System.Collections
Imports System.Data
Imports System.Data.SqlTypes

''' <summary>
''' Reads and writes [dbo].[tblPit] through the ITSDB given to the constructor. The column-name
''' constants also serve as parameter names.
''' </summary>
Public MustInherit Class tblPitCollection_Base
	Public Const Pit_IDColumnName As String = "Pit_ID"
   Public Const PitNameColumnName As String = "PitName"
   Public Const Address1ColumnName As String = "Address1"
   Public Const Address2ColumnName As String = "Address2"
   Public Const CityColumnName As String = "City"
   Public Const StateColumnName As String = "State"
   Public Const ZipColumnName As String = "Zip"
   Public Const PhoneColumnName As String = "Phone"
   Public Const ContactColumnName As String = "Contact"
	
   Private _db As ITSDB

   Public Sub New(ByVal db As ITSDB)
       _db = db
   End Sub
   
   ''' <summary>
   ''' The database used by this collection.
   ''' </summary>
   Protected ReadOnly Property Database() As ITSDB
      Get
         Return _db
      End Get
   End Property
   
   ''' <summary>
   ''' Reads all rows from the database table.
   ''' </summary>
   ''' <returns>Array of tblPitRow objects.</returns>
   Public Overridable Function GetAll() As tblPitRow()
      Return MapRecords(CreateGetAllCommand())
   End Function
   
   ''' <summary>
   ''' Reads all rows from the database table.
   ''' </summary>
   ''' <returns>The DataTable containing the rows read from the database table.</returns>
   Public Overridable Function GetAllAsDataTable() As DataTable
      Return MapRecordsToDataTable(CreateGetAllCommand())
   End Function
   
   ''' <summary>
   ''' Creates a command that Reads all rows from the database table.
   ''' </summary>
   ''' <returns>Reference to the command.</returns>
	Protected Overridable Function CreateGetAllCommand() As IDbCommand
      Return CreateGetCommand(Nothing, Nothing)
   End Function

   ''' <summary>
   ''' Reads a single row from the database table.
   ''' </summary>
   ''' <returns>Returns a row from the database table or null if no match is found.</returns>
   Public Function GetRow(ByVal whereSql As String) As tblPitRow
      Dim rowCount As Integer = -1
      ' Length 1 with totalRecordCount -1 stops reading after the first match. No ORDER BY is
      ' sent, so which of several matching rows comes back is up to the server.
      Dim rows As tblPitRow() = Me.GetAsArray(whereSql, Nothing, 0, 1, rowCount)
      If (rows.Length = 0) Then Return Nothing
      Return rows(0)
   End Function

   ''' <summary>
   ''' Reads a collection of rows from the database table.
   ''' </summary>
   ''' <returns>Array of tblPitRow objects.</returns>
	Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblPitRow()
      Dim rowCount As Integer = -1
      Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, rowCount)
   End Function
   
   ''' <summary>
   ''' Reads a collection of rows from the database table; only the designated
   ''' range of rows is returned
   '''</summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <param name="orderBySql">Optional SQL ORDER BY clause (exclusive of the "ORDER BY"
   ''' keywords), may be Nothing or an empty string.</param>
   ''' <param name="startIndex">Starting row index - the index of the first row to be
   ''' returned.</param>
   ''' <returns>Array of tblPitRow objects.</returns>
	Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblPitRow()
      ' Pass totalRecordCount as 0 to get the full match count, which reads every row; any other
      ' value comes back as -1. Using closes the reader even if mapping throws.
      Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
         Return MapRecords(reader, startIndex, length, totalRecordCount)
      End Using
   End Function
   
   ''' <summary>
   ''' Reads a collection of rows from the database table. The rows are returned in a
   ''' DataTable.
   '''</summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <param name="orderBySql">Optional SQL ORDER BY clause (exclusive of the "ORDER BY"
   ''' keywords), may be Nothing or an empty string.</param>
   ''' <returns>The DataTable containing the rows read from the database table.</returns>
	Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
      Dim rowCount As Integer = -1
      Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, rowCount)
   End Function

   ''' <summary>
   ''' Reads a collection of rows from the database table. The rows are returned in a
   ''' DataTable; only the designated range of rows is returned.
   '''</summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <param name="orderBySql">Optional SQL ORDER BY clause (exclusive of the "ORDER BY"
   ''' keywords), may be Nothing or an empty string.</param>
   ''' <param name="startIndex">Starting row index - the index of the first row to be
   ''' returned.</param>
   ''' <param name="length">Maximum number of rows to return.</param>
   ''' <param name="totalRecordCount">The total number of records found by the query
   ''' when the query is executed without a limit on the range of records.</param>
   ''' <returns>The DataTable containing the rows read from the database table.</returns>
	Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
      Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
         Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
      End Using
   End Function
   
	''' <summary>
   ''' Creates a command to read a collection of rows from the database table.
   ''' </summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <param name="orderBySql">Optional SQL ORDER BY clause (exclusive of the "ORDER BY"
   ''' keywords), may be Nothing or an empty string.</param>
   ''' <returns>Reference to the command.</returns>
   Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand


		Dim sql As String = "SELECT * FROM [dbo].[tblPit]"
		' Clauses are appended verbatim as SQL text. Nothing or "" leaves out the keyword
		' entirely.
		If Not (whereSql Is Nothing) AndAlso whereSql.Length > 0 Then sql &= " WHERE " & whereSql
		If Not (orderBySql Is Nothing) AndAlso orderBySql.Length > 0 Then sql &= " ORDER BY " & orderBySql
		Return _db.CreateCommand(sql)
   End Function
   
	''' <summary>
   ''' Reads row from the database table. 
   ''' Lookup is by primary key parameters.
   ''' </summary>
   ''' <returns>Returns a row from the database table or null if no match is found.</returns>
	Public Overridable Function GetByPrimaryKey(ByVal pit_ID As Integer) As tblPitRow
		' The name "Pit_ID" is passed both to CreateSqlParameterName and to AddParameter, so the
		' placeholder and the bound value match.
		Dim whereSql As String = "[Pit_ID]=" & _db.CreateSqlParameterName("Pit_ID")
		Dim command As IDbCommand = CreateGetCommand(whereSql, Nothing)
		AddParameter(command, Pit_IDColumnName, pit_ID)
		Dim rows As tblPitRow() = MapRecords(command)
		If (rows.Length = 0) Then Return Nothing
		Return rows(0)
	End Function
	
	''' <summary>
   ''' Inserts a row into the database table. 
	''' The primary key of the new record is saved into the primary key property of the argument.
   ''' </summary>
	''' <param name="value">Input/Output. The row to be inserted, on successful return
   ''' the primary key fields contain the database-assigned values.</param>
	Public Overridable Sub Insert(ByVal value As tblPitRow)
		' Both statements run as one batch, and ExecuteScalar returns the value of the SELECT.
		' @@IDENTITY comes back as a numeric type, hence Convert.ToInt32. Pit_ID is not in the
		' column list; the database assigns it.
		Dim sql As String = "INSERT INTO [dbo].[tblPit] ([PitName], [Address1], [Address2], [City], [State], [Zip], [Phone], [Contact]) VALUES (" & _db.CreateSqlParameterName(PitNameColumnName) & ", " & _db.CreateSqlParameterName(Address1ColumnName) & ", " & _db.CreateSqlParameterName(Address2ColumnName) & ", " & _db.CreateSqlParameterName(CityColumnName) & ", " & _db.CreateSqlParameterName(StateColumnName) & ", " & _db.CreateSqlParameterName(ZipColumnName) & ", " & _db.CreateSqlParameterName(PhoneColumnName) & ", " & _db.CreateSqlParameterName(ContactColumnName) & ");SELECT @@IDENTITY"
		Dim command As IDbCommand = _db.CreateCommand(sql)
		AddParameter(command, PitNameColumnName, value.PitName)
		AddParameter(command, Address1ColumnName, value.Address1)
		AddParameter(command, Address2ColumnName, value.Address2)
      AddParameter(command, CityColumnName, value.City)
		AddParameter(command, StateColumnName, value.State)
		AddParameter(command, ZipColumnName, value.Zip)
		AddParameter(command, PhoneColumnName, value.Phone)
		AddParameter(command, ContactColumnName, value.Contact)

		value.Pit_ID = Convert.ToInt32(command.ExecuteScalar())
	End Sub
   
	''' <summary>
   ''' Updates a row in the database table.
   ''' Lookup is by primary key.
	'''</summary>
	''' <param name="value">The row to be updated, its lookup fields are used to find
   ''' the record to update, the other fields contain the new data.</param>
   ''' <remarks>This method matches the specified record by its primary key and updates
   ''' all other values.
   '''</remarks>
	Public Overridable Function Update(ByVal value As tblPitRow) As Boolean
		Dim sql As String = "UPDATE [dbo].[tblPit] SET [PitName]=" & _db.CreateSqlParameterName(PitNameColumnName) & ", " & "[Address1]=" & _db.CreateSqlParameterName(Address1ColumnName) & ", " & "[Address2]=" & _db.CreateSqlParameterName(Address2ColumnName) & ", " &  "[City]=" & _db.CreateSqlParameterName(CityColumnName) & ", " & "[State]=" & _db.CreateSqlParameterName(StateColumnName) & ", " & "[Zip]=" & _db.CreateSqlParameterName(ZipColumnName) & ", " & "[Phone]=" & _db.CreateSqlParameterName(PhoneColumnName) & ", " & "[Contact]=" & _db.CreateSqlParameterName(ContactColumnName) & " WHERE " & "[Pit_ID]=" & _db.CreateSqlParameterName("Pit_ID")
		Dim command As IDbCommand = _db.CreateCommand(sql)
		AddParameter(command, PitNameColumnName, value.PitName)
		AddParameter(command, Address1ColumnName, value.Address1)
		AddParameter(command, Address2ColumnName, value.Address2)
		AddParameter(command, CityColumnName, value.City)
		AddParameter(command, StateColumnName, value.State)
		AddParameter(command, ZipColumnName, value.Zip)
		AddParameter(command, PhoneColumnName, value.Phone)
		AddParameter(command, ContactColumnName, value.Contact)
		AddParameter(command, Pit_IDColumnName, value.Pit_ID)
		
		' True when a row with this Pit_ID exists; false when none matched.
		Return  0 <> command.ExecuteNonQuery()
   End Function

   ''' <summary>
   ''' Create, update or delete records in the database table that matching the DataRows in the DataTable.  
   ''' </summary>
   ''' <param name="table">The DataTable containing the data to update.</param>
   ''' <remarks>All actions are based on the state of the individual DataRows.</remarks>
   Public Sub Update(ByVal table As DataTable)
		' With acceptChanges True, processed rows are accepted, so deleted rows leave the table.
		Update(table, True)
	End Sub
   
	Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
      Dim rows As DataRowCollection = table.Rows
      ' Walks from the last row down because accepting a deleted row removes it from Rows.
      ' Counting upward would skip the row that slides into its place.
      Dim i As Integer = rows.Count - 1
      Dim row As DataRow

      Do While (i >= 0)
         row = rows(i)

         Select Case row.RowState
            Case DataRowState.Added
               ' MapRow copies the DataRow into a new tblPitRow. The identity Insert assigns goes
               ' onto that object and is then copied back onto the DataRow.
               Dim inserted As tblPitRow = MapRow(row)
               Insert(inserted)
               ITSDB.SetInsertedKey(row, Pit_IDColumnName, inserted.Pit_ID)
               If acceptChanges Then row.AcceptChanges()

            Case DataRowState.Deleted
               ' A Deleted row's current values cannot be read, since reading them throws.
               ' RejectChanges restores them so Pit_ID can be taken.
               row.RejectChanges()
               Try
                  ' have to call RejectChanges() to support delete of child related rows before deleting the parent
                  DeleteByPrimaryKey(CType(row.Item(Pit_IDColumnName), Integer))
               Finally
                  ' Finally marks the row deleted again even when the database delete throws, so
                  ' it is not left looking unchanged.
                  row.Delete()
               End Try
               If acceptChanges Then row.AcceptChanges()

            Case DataRowState.Modified
               ' Rows are matched by Pit_ID. A row whose key no longer exists updates nothing and
               ' raises no error.
               Update(MapRow(row))
               If acceptChanges Then row.AcceptChanges()

            Case Else
               ' do nothing (unchanged, detached)
         End Select

         i -= 1
      Loop
   End Sub
   
	''' <summary>
   ''' Deletes a record from the database table by its primary key.
   ''' </summary>
	''' <param name="value">The row to be deleted.</param>
	Public Function Delete(ByVal value As tblPitRow) As Boolean
		Return DeleteByPrimaryKey(value.Pit_ID)
	End Function
   
	''' <summary>
   ''' Deletes a record from the database table by its primary key.
   ''' </summary>
   ''' <returns>True if an existing row was deleted; false if no matching row was found.</returns>
	Public Overridable Function DeleteByPrimaryKey(ByVal pit_ID As Integer) As Boolean
		Dim whereSql As String = "[Pit_ID]=" & _db.CreateSqlParameterName("Pit_ID")
		Dim command As IDbCommand = CreateDeleteCommand(whereSql)
		AddParameter(command, Pit_IDColumnName, pit_ID)

		Return 0 < command.ExecuteNonQuery()
   End Function
   
	''' <summary>
   ''' Deletes multiple records from the database table.
   ''' </summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <returns>The number of records deleted.</returns>
   Public Function Delete(ByVal whereSql As String) As Integer
      ' A whereSql of Nothing or "" produces a DELETE with no filter, which removes every row.
      ' DeleteAll relies on this.
      Dim command As IDbCommand = CreateDeleteCommand(whereSql)
      Return command.ExecuteNonQuery()
   End Function
   
	''' <summary>
   ''' Create a command that deletes multiple records from the database table.
   ''' </summary>
   ''' <param name="whereSql">Optional SQL WHERE clause (exclusive of "WHERE" keyword), 
   ''' may be Nothing or an empty string.</param>
   ''' <returns>A reference to the command.</returns>
	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
		Dim sql As String = "DELETE FROM [dbo].[tblPit]"
		If Not (whereSql Is Nothing) AndAlso whereSql.Length > 0 Then sql &= " WHERE " & whereSql
		Return _db.CreateCommand(sql)
   End Function
   
   ''' <summary>
   ''' Clears the database table.
   ''' </summary>
   ''' <returns>The number of records deleted.</returns>
   Public Function DeleteAll() As Integer
      Return Delete("")
   End Function
   
   ''' <summary>
   ''' Creates an array of tblPitRow objects from the rows read by the command.
   ''' </summary>
   ''' <returns>Array of tblPitRow objects.</returns>
   Protected Function MapRecords(ByVal command As IDbCommand) As tblPitRow()
      Using reader As IDataReader = _db.ExecuteReader(command)
         Return MapRecords(reader)
      End Using
	End Function
	
   ''' <summary>
   ''' Creates an array of tblPitRow objects from the rows in the reader.
   ''' </summary>
   ''' <returns>Array of tblPitRow objects.</returns>
	Protected Function MapRecords(ByVal reader As IDataReader) As tblPitRow()
      ' -1 means no count is wanted, so reading may stop once the page is full.
      Dim rowCount As Integer = -1
      Return MapRecords(reader, 0, Integer.MaxValue, rowCount)
   End Function

   ''' <summary>
   ''' Creates an array of tblPitRow objects from the rows in the reader.
   ''' </summary>
   ''' <returns>Array of tblPitRow objects.</returns>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblPitRow()
      ' A negative startIndex or length throws. A length of 0 returns no rows but still reads the
      ' whole reader.
      If (startIndex < 0) Then
         Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
      End If
      If (length < 0) Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
      End If

      ' Get the column ordinals
		Dim Pit_IDColumn As Integer = reader.GetOrdinal(Pit_IDColumnName)
		Dim PitNameColumn As Integer = reader.GetOrdinal(PitNameColumnName)
      Dim Address1Column As Integer = reader.GetOrdinal(Address1ColumnName)
      Dim Address2Column As Integer = reader.GetOrdinal(Address2ColumnName)
      Dim CityColumn As Integer = reader.GetOrdinal(CityColumnName)
		Dim StateColumn As Integer = reader.GetOrdinal(StateColumnName)
		Dim ZipColumn As Integer = reader.GetOrdinal(ZipColumnName)
		Dim PhoneColumn As Integer = reader.GetOrdinal(PhoneColumnName)
      Dim ContactColumn As Integer = reader.GetOrdinal(ContactColumnName)

		Dim results As New ArrayList
      ' Paging window: currentIndex starts at -startIndex and only rows with 1 <= currentIndex <=
      ' length are kept. For example, startIndex=20 with length=10 keeps reader rows 21 to 30.
      Dim currentIndex As Integer = -startIndex
      Do While (reader.Read())
         currentIndex += 1
         If (currentIndex > 0 And currentIndex <= length) Then
            Dim record As New tblPitRow()
            results.Add(record)
			record.Pit_ID = Convert.ToInt32(reader.GetValue(Pit_IDColumn))
			' Convert.ToString turns DBNull into an empty string, so null columns read as "" here,
			' whereas MapRow leaves them Nothing. A DBNull Pit_ID makes Convert.ToInt32 throw.
			record.PitName = Convert.ToString( reader.GetValue(PitNameColumn) )
            record.Address1 = Convert.ToString( reader.GetValue(Address1Column) )
            record.Address2 = Convert.ToString( reader.GetValue(Address2Column) )
            record.City = Convert.ToString( reader.GetValue(CityColumn) )
            record.State = Convert.ToString( reader.GetValue(StateColumn) )
            record.Zip = Convert.ToString( reader.GetValue(ZipColumn) )
            record.Phone = Convert.ToString(reader.GetValue(PhoneColumn))
            record.Contact = Convert.ToString(reader.GetValue(ContactColumn))
				' Stops early only when no count was requested, meaning totalRecordCount was not
				' 0. With a count requested, reading runs to the end so every row is counted.
				If (currentIndex = length And 0 <> totalRecordCount) Then
               Exit Do
            End If
         End If
      Loop

		'if 0 == totalRecordCount then try to get total records
		If 0 = totalRecordCount Then
         ' The loop ran to the end, so this is the full row count. With 45 rows and startIndex=20,
         ' currentIndex ends at 25, giving 25+20=45. Any other input value comes back as -1.
         totalRecordCount = currentIndex + startIndex
      Else
			totalRecordCount = -1
      End If

      Return CType(results.ToArray(GetType(tblPitRow)), tblPitRow())
   End Function

   ''' <summary>
   ''' Creates a DataTable from the rows read by the command.
   ''' </summary>
   ''' <returns>DataTable object.</returns>
   Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
      Using reader As IDataReader = _db.ExecuteReader(command)
			Return MapRecordsToDataTable(reader)
      End Using
   End Function
   
	''' <summary>
	''' Creates a DataTable from the rows in the reader.
	''' </summary>
	''' <returns>DataTable object.</returns>
   Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
      ' Passing 0 requests a count, so the reader is read to the end. MapRecords(reader) passes -1
      ' instead.
      Dim totalRecordCount As Integer = 0
      Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, totalRecordCount)
   End Function

	''' <summary>
	''' Creates a DataTable from the rows in the reader.
	''' </summary>
	''' <returns>DataTable object.</returns>
   Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		Dim fieldCount As Integer = reader.FieldCount

		If (startIndex < 0) Then
         Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
      End If
      If (length < 0) Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
      End If

		'if 0 == totalRecordCount then try to get total records
	
		Dim currentIndex As Integer = -startIndex
      Dim results As DataTable = CreateDataTable()

		' Constraint checks are suspended while loading. EndLoadData checks them again, so a
		' duplicate Pit_ID or a null in a non-null column throws there.
		results.BeginLoadData()

		Dim values(fieldCount - 1) As Object

		Do While (reader.Read())
         currentIndex += 1
         If (currentIndex > 0 And currentIndex <= length) Then

				' Values are positional, so SELECT * must return the columns in the order
				' CreateDataTable adds them, with Pit_ID first. If the reader has more fields than
				' the table has columns, LoadDataRow throws.
				reader.GetValues(values)
				' Passing True loads the row as Unchanged, so a later Update(table) skips it.
				results.LoadDataRow(values, True)

				If (currentIndex = length And 0 <> totalRecordCount) Then
               Exit Do
            End If
         End If
      Loop

		results.EndLoadData()

		If (0 = totalRecordCount) Then
         totalRecordCount = currentIndex + startIndex
		Else
			totalRecordCount = -1
      End If

      Return results
	End Function
	
	''' <summary>
   ''' Configures the field contents of a tblPitRow object utilizing the fields
   ''' contained in the DataRow.
   ''' </summary>
   ''' <param name="row">Data containing the fields.</param>
   ''' <returns>tblPitRow containing the fields from the database table.</returns>
  	Protected Overridable Function MapRow(ByVal row As DataRow) As tblPitRow
      ' Null columns are skipped, leaving Pit_ID 0 and strings Nothing. CType throws if a column
      ' holds a value that cannot convert.
      Dim result As New tblPitRow()
      Dim column As DataColumn
      Dim table As DataTable = row.Table

	   column = table.Columns(Pit_IDColumnName)
		If Not row.IsNull(column) Then
			result.Pit_ID = CType(row(column), Integer)
      End If

      column = table.Columns(PitNameColumnName)
		If Not row.IsNull(column) Then
			result.PitName = CType(row(column), String)
      End If

		column = table.Columns(Address1ColumnName)
		If Not row.IsNull(column) Then
			result.Address1 = CType(row(column), String)
      End If

      column = table.Columns(Address2ColumnName)
      If Not row.IsNull(column) Then
         result.Address2 = CType(row(column), String)
      End If

      column = table.Columns(CityColumnName)
      If Not row.IsNull(column) Then
         result.City = CType(row(column), String)
      End If

		column = table.Columns(StateColumnName)
		If Not row.IsNull(column) Then
			result.State = CType(row(column), String)
      End If

		column = table.Columns(ZipColumnName)
		If Not row.IsNull(column) Then
			result.Zip = CType(row(column), String)
      End If

		column = table.Columns(PhoneColumnName)
		If Not row.IsNull(column) Then
			result.Phone = CType(row(column), String)
      End If

		column = table.Columns(ContactColumnName)
		If Not row.IsNull(column) Then
			result.Contact = CType(row(column), String)
		End If

      Return result
   End Function

   ''' <summary>
   ''' Creates an empty DataTable with the fields corresponding to the database table fields.
   ''' </summary>
   ''' <returns>An empty DataTable.</returns>
	Protected Overridable Function CreateDataTable() As DataTable
         Dim table As New DataTable()
		table.TableName = "tblPit"

		' New DataRows get a local Pit_ID from AutoIncrement. Insert does not send it, and the
		' database assigns the real key.
		Dim column As DataColumn = table.Columns.Add(Pit_IDColumnName, GetType(Integer))
		column.AllowDBNull = False
		column.ReadOnly = True
		column.Unique = True
		column.AutoIncrement = True
		column.AutoIncrementSeed = -1
		column.AutoIncrementStep = -1

		' MaxLength and AllowDBNull are enforced by the DataTable. A longer string or a missing
		' value throws on the row before any database call.
		column = table.Columns.Add(PitNameColumnName, GetType(String))
		column.MaxLength = 30
		column.AllowDBNull = False

		column = table.Columns.Add(Address1ColumnName, GetType(String))
		column.MaxLength = 30
		column.AllowDBNull = False

      column = table.Columns.Add(Address2ColumnName, GetType(String))
      column.MaxLength = 30
      column.AllowDBNull = False

      column = table.Columns.Add(CityColumnName, GetType(String))
      column.MaxLength = 15
      column.AllowDBNull = False

		column = table.Columns.Add(StateColumnName, GetType(String))
		column.MaxLength = 2
		column.AllowDBNull = False

		column = table.Columns.Add(ZipColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = table.Columns.Add(PhoneColumnName, GetType(String))
		column.MaxLength = 14
		column.AllowDBNull = False

		column = table.Columns.Add(ContactColumnName, GetType(String))
		column.MaxLength = 15
		column.AllowDBNull = False

         Return table
      End Function
   
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
		' Pit_ID is bound as Int32 and every other column as String. An unknown name throws, so a
		' mismatched name fails before the command runs.
		Select Case paramName
         Case Pit_IDColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case PitNameColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case Address1ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case Address2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
         Case CityColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
         Case StateColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
         Case ZipColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
         Case PhoneColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case ContactColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case Else
            Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
      End Select
   End Function
   
End Class
