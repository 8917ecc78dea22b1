#Region "tblMaterialCollection_Base Class"
''' <summary>
''' Base class which contains all Custom Fields and Custom Finder methods for the 
''' tblMaterialCollection class.
''' </summary>
Public MustInherit Class tblMaterialCollection_Base

	''' <summary>
	''' These names are used as reader ordinals, DataTable column names and parameter names
	''' alike.
	''' </summary>
	Public Const Material_IDColumnName As String = "Material_ID"
	Public Const MaterialColumnName As String = "Material"
	
	Public Sub New(db as ITSDB)
		_db = db
	End Sub
	
	Private _db As ITSDB

	Protected ReadOnly Property Database() As ITSDB
		Get
			Return _db
		End Get
	End Property
	
	''' <summary>
	''' Returns an array containing all records.
	''' </summary>
	Public Overridable Function GetAll() as tblMaterialRow()
		Return MapRecords(CreateGetAllCommand())
	End Function
	
	''' <summary>
	''' Returns a DataTable containing all records.
	''' </summary>
	Public Overridable Function GetAllAsDataTable() As DataTable
		Return MapRecordsToDataTable(CreateGetAllCommand())
	End Function
	
	''' <summary>
	''' Creates the command used to return all records.
	''' </summary>
	Protected Overridable Function CreateGetAllCommand() as IDbCommand
     ' Nothing for both clauses gives an unfiltered, unsorted select of every column.
     Return CreateGetCommand(Nothing, Nothing)
	End Function
	


	#Region "Gets a row from the tblMaterial table as a tblMaterialRow"
	Public Function GetRow(whereSql as String) as tblMaterialRow
		' Asks for at most one row from index 0. -1 skips the count, so reading stops after
		' the first row. With no ORDER BY, which matching row comes first is up to the
		' database.
		dim rows() as tblMaterialRow= GetAsArray(whereSql, Nothing, 0, 1, -1)
		' Returns Nothing when nothing matches.
		If 0 = rows.Length Then
			Return Nothing
		Else
			Return rows(0)
		End If
	End Function
	#End Region
	
	
	#Region "Gets an array of tblMaterialRow objects that match the where clause and sort order."
	''' <summary>
	''' Gets an array of tblMaterialRow objects that match the where clause and sort order.
	''' </summary>
	''' <param name="whereSql">
	''' The query filter used to specify which rows are returned.  If empty, all records are returned.
	''' </param>
	''' <param name="orderBySql">
	''' An string containing the names of the columns to sort on and the sort direction.
	''' </param>
	Public Function GetAsArray(whereSql As String, orderBySql as String) As tblMaterialRow()
		' Int32.MaxValue as length removes the upper limit in practice.
		Return GetAsArray(whereSql, orderBySql, 0, Int32.MaxValue, -1)
	End Function

   ''' <summary>
   ''' Gets an array of tblMaterialRow objects that match the where clause, sort order
   ''' and within the given range.
   ''' </summary>
   ''' <param name="whereSql">
   ''' The query filter used to specify which rows are returned.  If empty, all records are returned.
   ''' </param>
   ''' <param name="orderBySql">
   ''' A string containing the names of the columns to sort on and the sort direction.
   ''' </param>
   ''' <param name="startIndex">
   ''' The zero-based index of the first record to return.
   ''' </param>
   ''' <param name="length">
   ''' The maximum number of records to return.
   ''' </param>
   ''' <param name="totalRecordCount">
   ''' The variable in which to return the total number of records in the result set.  If the 
   ''' value is negative, then this value was not calculated.
   ''' </param>
   Public Overridable Function GetAsArray(whereSql As String, orderBySql as String, startIndex As Integer, length As Integer, ByRef totalRecordCount As Integer) As tblMaterialRow()
     ' The reader is disposed when the Using block ends, after MapRecords has built the array.
     Using reader as IDataReader = Database.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
       Return MapRecords(reader, startIndex, length, totalRecordCount)
     End Using
   End Function
   #End Region

   #Region "Gets a DataTable containing tblMaterialTable rows that match the where clause and sort order."
   ''' <summary>
   ''' Gets a DataTable containing tblMaterialTable rows that match the where clause and sort order.
   ''' </summary>
   ''' <param name="whereSql">
   ''' The query filter used to specify which rows are returned.  If empty, all records are returned.
   ''' </param>
   ''' <param name="orderBySql">
   ''' A string containing the names of the columns to sort on and the sort direction.
   ''' </param>
   Public Function GetAsDataTable(whereSql As String, orderBySql as String) As DataTable
     Return GetAsDataTable(whereSql, orderBySql, 0, Int32.MaxValue, -1)
   End Function

   ''' <summary>
   ''' Gets a DataTable containing tblMaterialTable rows that match the where clause, sort order
   ''' and within the given range.
   ''' </summary>
   ''' <param name="whereSql">
   ''' The query filter used to specify which rows are returned.  If empty, all records are returned.
   ''' </param>
   ''' <param name="orderBySql">
   ''' A string containing the names of the columns to sort on and the sort direction.
   ''' </param>
   ''' <param name="startIndex">
   ''' The zero-based index of the first record to return.
   ''' </param>
   ''' <param name="length">
   ''' The maximum number of records to return.
   ''' </param>
   ''' <param name="totalRecordCount">
   ''' The variable in which to return the total number of records in the result set.  If the 
   ''' value is negative, then this value was not calculated (to improve performance).
   ''' </param>
   Public Overridable Function GetAsDataTable(whereSql As String, orderBySql as String, startIndex As Integer, length As Integer, ByRef totalRecordCount As Integer) as DataTable
     Using reader as IDataReader = Database.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
       Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
     End Using
   End Function
   #End Region
   
   #Region "Create & Add Parameter methods"
   ''' <summary>
   ''' Constructs the database command used to return records.
   ''' </summary>
   ''' <param name="whereSql">
   ''' The SQL operations following the WHERE clause (excluding the WHERE keyword).
   ''' If empty, no records are filtered.
   ''' </param> 
   ''' <param name="orderBySql">
   ''' The SQL operations following the ORDER BY clause (excluding the ORDER BY keyword).
   ''' If empty, the records are not sorted (probably resulting in the default database sort order).
   ''' </param> 
   Protected Overridable Function CreateGetCommand(whereSql as String, orderBySql as String) As IDbCommand
     ' SELECT * takes its column order from the table, and MapRecordsToDataTable relies on that
     ' order.
     Dim sql as String = "SELECT * FROM [dbo].[tblMaterial]"
     ' whereSql is appended as-is. Nothing or "" leaves out the WHERE clause. Any placeholders in
     ' it need parameters that the caller adds to the returned command.
     If whereSql IS Nothing = False AndAlso whereSql.Length > 0 Then
       sql = sql & " WHERE " & whereSql
     End If    
     If orderBySql IS Nothing = False AndAlso orderBySql.Length > 0 Then
       sql = sql & " ORDER BY " & orderBySql
     End If    
     Return Database.CreateCommand(sql)
   End Function

   #End Region

	#Region "GetByPrimaryKey Method"
	
	''' <summary>
	''' Returns an tblMaterialRow object with the given primary key.
	''' </summary>
   Public Overridable Function GetByPrimaryKey(material_ID as Integer) as tblMaterialRow

		' The same name "Material_ID" is used for the placeholder here and for AddParameter
		' below, which keeps the two paired.
		Dim whereSql as String = "[Material_ID]=" & Database.CreateSqlParameterName("Material_ID")

		Dim cmd as IDbCommand = CreateGetCommand(whereSql, Nothing)
		AddParameter(cmd, Material_IDColumnName, material_ID)

		Dim rows() as tblMaterialRow = MapRecords(cmd)
		' Returns Nothing when no row has this key.
		If 0 = rows.Length Then
			Return Nothing
		Else
			Return rows(0)
		End If

	End Function

   #End Region
   
	#Region "Insert Methods"
	''' <summary>
	''' Creates and issues a 'INSERT INTO' statement using the given tblMaterialRow object.
	''' The Material_ID is assigned to the given object
   ''' </summary>
   ''' <param name="value">The row to insert.</param>
   Public Overridable Sub Insert(value As tblMaterialRow)
		' The batch inserts and then selects @@IDENTITY, so ExecuteScalar returns the identity
		' value the database assigned. Material_ID itself is never inserted.
		Dim cmd as IDbCommand = _
			Database.CreateCommand("INSERT INTO [dbo].[tblMaterial] ([Material]) VALUES (" & Database.CreateSqlParameterName("Material") & ");SELECT @@IDENTITY")
			
		AddParameter(cmd, MaterialColumnName, value.Material)
		value.Material_ID = System.Convert.ToInt32(cmd.ExecuteScalar())
		
	End Sub

	#End Region
	
	#Region "Update Methods"
	''' <summary>
	''' Creates and issues an 'UPDATE' statement for the given tblMaterialRow object.
   ''' </summary>
   ''' <param name="value">The row to update.</param>
   Public Overridable Function Update(value as tblMaterialRow) As Boolean

		Dim cmd as IDbCommand = Database.CreateCommand("UPDATE [dbo].[tblMaterial] SET [Material]=" & Database.CreateSqlParameterName("Material") & " WHERE " & "[Material_ID]=" & Database.CreateSqlParameterName("Material_ID"))

		AddParameter(cmd, MaterialcolumnName, value.Material)
		AddParameter(cmd, Material_IDcolumnName, value.Material_ID)

		' True when at least one row with this Material_ID was updated. False means nothing
		' matched.
		Return cmd.ExecuteNonQuery() <> 0
		
	End Function
	
   ''' <summary>
   ''' Synchronizes the table rows with the data in the database.
   ''' </summary>
   ''' <table>The table whose data is used to update the database.</table>
   ''' <remarks>The columns which are updated are the cells whose original values 
   ''' differ from the current.  Rows which have been marked for deletion will have 
   ''' corresponding records removed.  New rows will be added.  Only the columns originally
   ''' present in the table (at data retrieval time) are modified.</remarks>
   Public Sub Update(table As DataTable)
     ' Commits the DataTable changes once the database has been synced.
     Update(table, true)
   End Sub

   ''' <summary>
   ''' Synchronizes the table rows with the data in the database.
   ''' </summary>
   ''' <table>The table whose data is used to update the database.</table>
   ''' <acceptChanges>A value indicating if the changes to the DataTable are committed after 
   ''' the update is completed.</acceptChanges>
   ''' <remarks>The columns which are updated are the cells whose original values 
   ''' differ from the current.  Rows which have been marked for deletion will have 
   ''' corresponding records removed.  New rows will be added.  Only the columns originally
   ''' present in the table (at data retrieval time) are modified.</remarks>
   Public Overridable Sub Update(table As DataTable, acceptChanges As Boolean)
     Dim rows As DataRowCollection  = table.Rows
     Dim i As Integer

     ' Walks the rows backwards because AcceptChanges on a deleted row removes it from Rows.
     ' Walking forwards would skip the row after each removal.
     For i = rows.Count - 1 To 0 Step -1

       Dim row As DataRow = rows(i)

       ' Unchanged and Detached rows fall to Case Else and make no database call.
       Select Case row.RowState
         Case DataRowState.Added
           Dim newValue As tblMaterialRow = MapRow(row)
           Insert(newValue)
           ' Copy the database key back into the row so later edits and deletes find the record.
           ITSDB.SetInsertedKey(row, Material_IDColumnName, newValue.Material_ID)
           If acceptChanges Then 
             row.AcceptChanges()
           End If

         Case DataRowState.Deleted
           'Delete the original row
           row.RejectChanges()
           Try
             DeleteByPrimaryKey(row(Material_IDColumnName))
           Finally
             ' This is in Finally so the row is marked deleted again even when the database
             ' delete throws. The exception still propagates, and the remaining rows are not
             ' processed.
             row.Delete()
           End Try
           If acceptChanges Then 
             row.AcceptChanges()
           End If

         Case DataRowState.Modified
           ' Writes Material no matter which cells changed. MapRow leaves null cells at their
           ' defaults (0 or Nothing).
           Update(MapRow(row))
           If acceptChanges Then 
             row.AcceptChanges()
           End If

         Case Else
           ' leave the row alone.
       End Select

     Next
  
   End Sub
	#End Region
	
	#Region "Delete Methods"
	''' <summary>
	''' Creates and issues an 'DELETE FROM' statement for the given tblMaterialRow object
   ''' using the primary key as the critera.
   ''' </summary>
   ''' <param name="value">The row to delete.</param>
   ''' <returns> Returns true if the row is successfully deleted.</returns>
   Public Function Delete(value as tblMaterialRow) As Boolean
     ' Only Material_ID is used to find the record.
     Return DeleteByPrimaryKey(value.Material_ID)
   End Function
   
   ''' <summary>
   ''' Deletes a row based on the values in the primary key columns for the table.
   ''' </summary>
   ''' <param name="material_ID">The value of the primary key for the row to delete.</param>
   ''' <returns> Returns true if the row is successfully deleted.</returns>
   Public Overridable Function DeleteByPrimaryKey(material_ID as Integer) As Boolean
		Dim whereSql as String = "[Material_ID]=" & Database.CreateSqlParameterName("Material_ID")

		Dim cmd as IDbCommand = CreateDeleteCommand(whereSql)
		AddParameter(cmd, Material_IDColumnName, material_ID)

		' True only when at least one row was removed.
		Return cmd.ExecuteNonQuery() > 0
	End Function
	
   ''' <summary>
   ''' Returns the number of rows removed. whereSql is appended as-is, and Nothing or "" deletes
   ''' every row.
   ''' </summary>
   Public Function Delete(whereSql as String) As Integer
     Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
   End Function
   
   Protected Overridable Function CreateDeleteCommand(whereSql as String) as IDbCommand
     Dim sql as String = "DELETE FROM [dbo].[tblMaterial]"
     If whereSql IS Nothing = False AndAlso whereSql.Length > 0 Then
       sql = sql & " WHERE " & whereSql
     End If
     Return Database.CreateCommand(sql)
   End Function

   ''' <summary>Deletes every record in the table.</summary>
   Public Function DeleteAll() As Integer
     ' An empty filter makes CreateDeleteCommand leave out WHERE, so every row goes.
     Return Delete("")
   End Function
	#End Region

	
   #Region "Record Mapping"
   ''' <summary>
   ''' Reads all records from the data reader and returns their data in an array.
   ''' </summary>
   ''' <param name="command">The command to execute.</param> 
   Protected Function MapRecords(command As IDbCommand) As tblMaterialRow()

     Using reader As IDataReader = Database.ExecuteReader(command) 

       Return MapRecords(reader)

     End using

   End Function
   
   ''' <summary>
   ''' Reads all records from the data reader and returns their data in an array.
   ''' </summary>
   ''' <param name="reader">The reader to read from</param> 
   Protected Function MapRecords(reader As IDataReader) As tblMaterialRow()
     Return MapRecords(reader, 0, Int32.MaxValue, -1)
   End Function

   ''' <summary>
   ''' Reads the selected records from the data reader and returns their data in an array.
   ''' </summary>
   ''' <param name="reader">The reader to read from.</param> 
   ''' <param name="startIndex">The first record to return.</param> 
   ''' <param name="length">The number of records to return.</param> 
   ''' <param name="totalRecordCount">If negative, then the value was not calculated and its true value is unknown.</param> 
   Protected Overridable Function MapRecords(reader As IDataReader, startIndex As Integer, length As Integer, ByRef totalRecordCount As Integer) As tblMaterialRow()

     If 0 > startIndex Then
       Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
     End If

     If 0 > length Then
       Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
     End If
     
     ' GetOrdinal throws if the result set lacks either column, so an override of
     ' CreateGetCommand must still return both.
     Dim Material_IDColumn as Integer = reader.GetOrdinal(Material_IDcolumnName)
     Dim MaterialColumn as Integer = reader.GetOrdinal(MaterialcolumnName)

     ' Avoiding use of a Generic List so this can be compiled on VS2003.
     Dim results As New ArrayList()
     ' No point in loading all the objects into memory if only a portion of them 
     ' are desired by the caller.  So we skip to the start position and stop once we 
     ' have the desired number of rows.
     Dim currentIndex As Integer = -startIndex
     ' currentIndex starts at -startIndex and becomes 1 on the record at position startIndex. For
     ' example, with startIndex 10 and length 5, records 10 to 14 (zero-based) get currentIndex 1
     ' to 5 and are kept.
     Do While reader.Read()
       currentIndex = currentIndex + 1
       If currentIndex > 0 And currentIndex <= length Then
         Dim value as tblMaterialRow = New tblMaterialRow()
         results.Add(value)

         value.Material_ID = System.Convert.ToInt32(reader.GetValue(Material_IDColumn))
         value.Material = System.Convert.ToString(reader.GetValue(MaterialColumn))

         
         ' With a nonzero totalRecordCount no count is wanted, so reading stops once length rows
         ' are kept. With 0 the loop reads on to count every row.
         If currentIndex = length And 0 <> totalRecordCount Then
           ' No need to read the rest of the reader
           Exit Do
         End If
       End If
     Loop
     ' Passing 0 asks for the count. After the full read, currentIndex + startIndex is the number
     ' of rows: with 37 rows and startIndex 10, currentIndex ends at 27 and the total is 37. Any
     ' other input comes back as -1.
     If 0 = totalRecordCount Then
       totalRecordCount = currentIndex + startIndex
     Else
       totalRecordCount = -1
     End If
     ' Returns an empty array, never Nothing, when no row falls in range.
     Return CType(results.ToArray(GetType(tblMaterialRow)), tblMaterialRow())
   End Function
   
   ''' <summary>
   ''' Creates a DataTable and populates it with the data from the data reader.
   ''' </summary>
   ''' <param name="command">The command to execute.</param> 
   ''' <returns>A typed DataTable.</returns>
   Protected Function MapRecordsToDataTable(command As IDbCommand) As DataTable
     Using reader As IDataReader = Database.ExecuteReader(command)
       Return MapRecordsToDataTable(reader)
     End Using
   End Function
   
   ''' <summary>
   ''' Creates a DataTable and populates it with the data from the data reader.
   ''' </summary>
   ''' <param name="reader">The reader to read from</param> 
   ''' <returns>A typed DataTable.</returns>
   Protected Function MapRecordsToDataTable(reader As IDataReader) As DataTable
     ' A count of 0 makes the whole reader be read and counted. The count is then discarded.
     Dim totalRecordCount As Integer = 0
     Return MapRecordsToDataTable(reader, 0, Int32.MaxValue, totalRecordCount)
   End Function

   ''' <summary>
   ''' Creates a DataTable and populates it with the data from the data reader.
   ''' </summary>
   ''' <param name="reader">The reader to read from</param> 
   ''' <param name="startIndex">The first record to return.</param> 
   ''' <param name="length">The number of records to return.</param> 
   ''' <returns>A typed DataTable.</returns>
   Protected Overridable Function MapRecordsToDataTable(reader As IDataReader, startIndex As Integer, length As Integer, ByRef totalRecordCount As Integer) As DataTable
     If 0 > startIndex Then
       Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
     End If

     If 0 > length Then
       Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
     End If
     
     ' values is sized once from FieldCount and reused for every row.
     Dim fieldCount As Integer = reader.FieldCount     
     Dim dt As DataTable
     Dim currentIndex As Integer = -startIndex
  
     dt = CreateDataTable()

     ' Constraint checks are held off until EndLoadData, so a null or duplicate Material_ID
     ' raises there rather than on the row that caused it.
     dt.BeginLoadData()
     'Populate the DataTable from the DataReader
     Dim values() As Object = new Object(fieldCount - 1){}
     Do While reader.Read
       currentIndex = currentIndex + 1
       If currentIndex > 0 And currentIndex <= length Then
         reader.GetValues(values)
         ' LoadDataRow places values by position, so the reader's columns must come in the same
         ' order as CreateDataTable makes them (Material_ID, then Material). The table has no
         ' primary key, so each call adds a row. True loads rows as Unchanged, so a later
         ' Update(table) sees only edits made after loading.
         dt.LoadDataRow(values, true)
         If currentIndex = length And 0 <> totalRecordCount Then
           ' No need to read the rest of the reader
           exit do
         End If
       End If
     Loop
     dt.EndLoadData()
     If 0 = totalRecordCount Then
       totalRecordCount = currentIndex + startIndex
     Else
       totalRecordCount = -1
     End If
     Return dt
   End Function

   ''' <summary>
   ''' Maps a data row to a tblMaterialRow.
   ''' Row values are copied based on column name so the order 
   ''' of columns within the row does no matter.
   ''' </summary>
   ''' <param name="row">The row to map</param>
   Protected Overridable Function MapRow(row As DataRow) As tblMaterialRow
     
     Dim mappedObject As tblMaterialRow = New tblMaterialRow()
     Dim dataTable As DataTable  = row.Table
     Dim column As DataColumn
     
     'Material_ID
     column = dataTable.Columns(Material_IDColumnName)
     ' A null cell leaves the field at its default.
     If (Not row.IsNull(column)) Then

       mappedObject.Material_ID = CType(row(column), Integer)
       
     End If
     
     'Material
     column = dataTable.Columns(MaterialColumnName)
     If (Not row.IsNull(column)) Then

       mappedObject.Material = CType(row(column), String)
       
     End If
     
     Return mappedObject
     
   End Function
   
   ''' <summary>
   ''' Creates a DataTable
   ''' </summary>
   ''' <returns>A typed DataTable.</returns>
   Protected Overridable Function CreateDataTable() As DataTable
     Dim column As DataColumn
     Dim dt As DataTable
     dt = new DataTable()

     dt.TableName = "tblMaterial"

     'Material_ID
     column = dt.Columns.Add(Material_IDColumnName, GetType(Integer))
     column.AllowDBNull = false
     ' The key is generated locally for rows added to this table and cannot be edited in it.
     column.ReadOnly = true
     column.Unique = true
     column.AutoIncrement = true
     column.AutoIncrementSeed = -1
     column.AutoIncrementStep = -1

     'Material
     column = dt.Columns.Add(MaterialColumnName, GetType(String))
     ' Material is required and limited to 20 characters in this table.
     column.MaxLength = 20
     column.AllowDBNull = false


     
     return dt
   End Function
   
   ''' <summary>
   ''' Adds a new parameter to the given command.
   ''' </summary>
   Protected Overridable Function AddParameter(cmd as IDbCommand, paramName as String, value as Object) As IDbDataParameter
     ' The constant name chooses the DbType. Any other name throws, so a new column needs its own
     ' case here.
     Select Case paramName
       case Material_IDColumnName
         Return Database.AddParameter(cmd, paramName, DbType.Int32, value)
       case MaterialColumnName
         Return Database.AddParameter(cmd, paramName, DbType.String, value)
       case Else
         Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
     End Select
   End Function

   #End Region
   
End Class
#End Region


#Region "tblMaterialCollection Class"
''' <summary>
''' This class is an auto-generated extension to the tblMaterialCollection_Base 
''' class which provides full data manipulation capabilities.
''' </summary>
Public class tblMaterialCollection
	Inherits tblMaterialCollection_Base

	''' <summary>
	''' Friend, so only code in this assembly can create the collection.
	''' </summary>
	Friend Sub New(db as ITSDB)
		MyBase.New(db)
	End Sub
	
End Class
#End Region
