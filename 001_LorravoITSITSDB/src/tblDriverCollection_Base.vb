
''' <summary>
''' Base data access for the dbo.tblDriver table. Every command is built and run through the
''' ITSDB passed to the constructor, and rows are returned either as tblDriverRow objects or as
''' DataTables shaped by CreateDataTable.
''' </summary>
Public MustInherit Class tblDriverCollection_Base
	
#Region "Column Name Constants"
	
	''' <summary>
	''' Each constant serves three roles at once: the SQL column name, the parameter name, and
	''' the DataTable column name. Renaming one changes all three, and AddParameter must gain a
	''' matching Case.
	''' </summary>
	Public Const Driver_IDColumnName As String = "Driver_ID"
	Public Const FirstNameColumnName As String = "FirstName"
	Public Const LastNameColumnName As String = "LastName"
	Public Const PercentageColumnName As String = "Percentage"
	Public Const AddressColumnName As String = "Address"
	Public Const CityColumnName As String = "City"
	Public Const StateColumnName As String = "State"
	Public Const ZipColumnName As String = "Zip"
	Public Const LicenseColumnName As String = "License"
	Public Const BirthDateColumnName As String = "BirthDate"
	Public Const DateofHireColumnName As String = "DateofHire"
	Public Const TerminationDateColumnName As String = "TerminationDate"
	Public Const PayScaleColumnName As String = "PayScale"
	Public Const BrokerPercentageColumnName As String = "BrokerPercentage"
	Public Const NewPercentColumnName As String = "NewPercent"
	Public Const NonEmployeeColumnName As String = "NonEmployee"
	Public Const BrokerColumnName As String = "Broker"
	Public Const DispatchCodeColumnName As String = "DispatchCode"
	Public Const DispatchNameColumnName As String = "DispatchName"
	Public Const HourlyRateColumnName As String = "HourlyRate"
	Public Const TruckNumColumnName As String = "TruckNum"
	
#End Region

#Region "Private Instance Fields"
	
	Private _db As ITSDB
	
#End Region
	
#Region "Constructors"
	
	''' <summary>
	''' The database object is kept for the lifetime of the collection, and every command is
	''' created from it.
	''' </summary>
	Public Sub New(ByVal db As ITSDB)
		MyBase.New
		_db = db
	End Sub
	
#End Region
	
#Region "Public Properties"
	
	Protected ReadOnly Property Database() As ITSDB
		Get
			Return _db
		End Get
	End Property
	
#End Region
	
#Region "Get All Records Methods"
	
	''' <Summary>
	''' Returns all records.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Public Overridable Function GetAll() As tblDriverRow()
		Return MapRecords(CreateGetAllCommand)
	End Function
	
	''' <Summary>
	''' Returns all records in a DataTable.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing records.
	''' </Returns>
	Public Overridable Function GetAllAsDataTable() As DataTable
		Return MapRecordsToDataTable(CreateGetAllCommand)
	End Function
	
	''' <Summary>
	''' Creates a command that selects all records from tblDriver
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An IDbCommand object.
	''' </Returns>
	Protected Overridable Function CreateGetAllCommand() As IDbCommand
		Return CreateGetCommand(Nothing, Nothing)
	End Function
	
#End Region
	
#Region "Get By Where Clause Methods"
	
	''' <Summary>
	''' Returns a single record based on the SQL WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A single tblDriverRow record.  Returns Nothing (null) if no record found.
	''' </Returns>
	Public Function GetRow(ByVal whereSql As String) As tblDriverRow
		' Passing -1 rather than 0 lets the read stop after the first row instead of counting
		' the whole result.
		Dim recordCount As Integer = -1
		Dim records As tblDriverRow() = Me.GetAsArray(whereSql, Nothing, 0, 1, recordCount)
		If records.Length = 0 Then
			Return Nothing
		End If
		' Only the first matching row is returned. The order is whatever the database gives,
		' because no ORDER BY is passed.
		Return records(0)
	End Function
	
	''' <Summary>
	''' Returns records as an array that match the WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblDriverRow()
		Dim recordCount As Integer = -1
		' Integer.MaxValue as the length means no upper bound on the slice, and -1 means no
		' total is needed.
		Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, recordCount)
	End Function
	
	''' <Summary>
	''' Returns a slice of records as an array that match the WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblDriverRow()
		' The reader is disposed in Finally so it is closed whether mapping succeeds or
		' throws, including on the argument checks for a negative start or length.
		Dim reader As IDataReader = _db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
		Try
			Return MapRecords(reader, startIndex, length, totalRecordCount)
		Finally
			reader.Dispose
		End Try
	End Function
	
	''' <Summary>
	''' Returns records as a DataTable that match the WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing Entity records.
	''' </Returns>
	Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
		Dim recordCount As Integer = -1
		Return Me.GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, recordCount)
	End Function
	
	''' <Summary>
	''' Returns a slice of records as a DataTable that match the WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing Entity records.
	''' </Returns>
	Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		Dim reader As IDataReader = _db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
		Try
			Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
		Finally
			reader.Dispose
		End Try
	End Function
	
	''' <Summary>
	''' Creates a command that selects records from tblDriver based on the
	''' SQL WHERE and ORDER BY clauses.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An IDbCommand object.
	''' </Returns>
	Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
		Dim sqlBuilder As String = "SELECT * FROM [dbo].[tblDriver]"
		' whereSql and orderBySql are inserted into the SQL text as-is. Nothing or an empty
		' string leaves that clause out entirely.
		If (Not (whereSql) Is Nothing)  AndAlso (0 < whereSql.Length) Then
			sqlBuilder = (sqlBuilder + (" WHERE " + whereSql))
		End If
		If (Not (orderBySql) Is Nothing)  AndAlso (0 < orderBySql.Length) Then
			sqlBuilder = (sqlBuilder + (" ORDER BY " + orderBySql))
		End If
		Return Database.CreateCommand(sqlBuilder)
	End Function
	
#End Region
	
#Region "Get By Column Name Methods"
	
	''' <Summary>
	''' Returns a single record based on a primary key.  Returns Nothing (null) if no record found.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A single tblDriverRow record.  Returns Nothing (null) if no record found.
	''' </Returns>
	Public Overridable Function GetByPrimaryKey(ByVal driver_ID As Integer) As tblDriverRow
		' The key goes in as a parameter rather than as text. CreateSqlParameterName gives the
		' provider's placeholder form for the name.
		Dim whereSql As String = "[Driver_ID]=" + Database.CreateSqlParameterName(Driver_IDColumnName)
		Dim command As IDbCommand = Me.CreateGetCommand(whereSql, Nothing)
		Me.AddParameter(command, Driver_IDColumnName, driver_ID)
		Dim records As tblDriverRow() = MapRecords(command)
		If records.Length = 0 Then
			Return Nothing
		End If
		' Driver_ID is the primary key, so at most one row can match.
		Return records(0)
	End Function
	
#End Region
	
#Region "Insert Methods"
	
	''' <Summary>
	''' Inserts a new tblDriverRow record.
	''' </Summary>
	''' <Remarks>
	''' The new IDENTITY key value is stored in the record's Driver_ID.
	''' </Remarks>
	Public Overridable Sub Insert(ByVal value As tblDriverRow)
		' SELECT @@IDENTITY runs in the same batch as the INSERT, so ExecuteScalar returns the
		' key generated for this row. Driver_ID is not in the column list because the database
		' assigns it.
		Dim sql As String = "INSERT INTO [dbo].[tblDriver] ([FirstName], [LastName], [Percentage], [Address], [City], [State], [Zip], [License], [BirthDate], [DateofHire], [TerminationDate], [PayScale], [BrokerPercentage], [NewPercent], [NonEmployee], [Broker], [DispatchCode], [DispatchName], [HourlyRate], [TruckNum]) VALUES (" _
			+ Database.CreateSqlParameterName(FirstNameColumnName) + ", " _
			+ Database.CreateSqlParameterName(LastNameColumnName) + ", " _
			+ Database.CreateSqlParameterName(PercentageColumnName) + ", " _
			+ Database.CreateSqlParameterName(AddressColumnName) + ", " _
			+ Database.CreateSqlParameterName(CityColumnName) + ", " _
			+ Database.CreateSqlParameterName(StateColumnName) + ", " _
			+ Database.CreateSqlParameterName(ZipColumnName) + ", " _
			+ Database.CreateSqlParameterName(LicenseColumnName) + ", " _
			+ Database.CreateSqlParameterName(BirthDateColumnName) + ", " _
			+ Database.CreateSqlParameterName(DateofHireColumnName) + ", " _
			+ Database.CreateSqlParameterName(TerminationDateColumnName) + ", " _
			+ Database.CreateSqlParameterName(PayScaleColumnName) + ", " _
			+ Database.CreateSqlParameterName(BrokerPercentageColumnName) + ", " _
			+ Database.CreateSqlParameterName(NewPercentColumnName) + ", " _
			+ Database.CreateSqlParameterName(NonEmployeeColumnName) + ", " _
			+ Database.CreateSqlParameterName(BrokerColumnName) + ", " _
			+ Database.CreateSqlParameterName(DispatchCodeColumnName) + ", " _
			+ Database.CreateSqlParameterName(DispatchNameColumnName) + ", " _
			+ Database.CreateSqlParameterName(HourlyRateColumnName) + ", " _
			+ Database.CreateSqlParameterName(TruckNumColumnName) + ");SELECT @@IDENTITY"
		Dim command As IDbCommand = Database.CreateCommand(sql)
		Me.AddParameter(command, FirstNameColumnName, value.FirstName)
		Me.AddParameter(command, LastNameColumnName, value.LastName)
		Me.AddParameter(command, PercentageColumnName, value.Percentage)
		Me.AddParameter(command, AddressColumnName, value.Address)
		Me.AddParameter(command, CityColumnName, value.City)
		Me.AddParameter(command, StateColumnName, value.State)
		Me.AddParameter(command, ZipColumnName, value.Zip)
		Me.AddParameter(command, LicenseColumnName, value.License)
		Me.AddParameter(command, BirthDateColumnName, value.BirthDate)
		Me.AddParameter(command, DateofHireColumnName, value.DateofHire)
		Me.AddParameter(command, TerminationDateColumnName, value.TerminationDate)
		Me.AddParameter(command, PayScaleColumnName, value.PayScale)
		Me.AddParameter(command, BrokerPercentageColumnName, value.BrokerPercentage)
		Me.AddParameter(command, NewPercentColumnName, value.NewPercent)
		Me.AddParameter(command, NonEmployeeColumnName, value.NonEmployee)
		Me.AddParameter(command, BrokerColumnName, value.Broker)
		Me.AddParameter(command, DispatchCodeColumnName, value.DispatchCode)
		Me.AddParameter(command, DispatchNameColumnName, value.DispatchName)
		Me.AddParameter(command, HourlyRateColumnName, value.HourlyRate)
		Me.AddParameter(command, TruckNumColumnName, value.TruckNum)
		' Convert.ToInt32 is needed because the identity comes back from the scalar as a
		' decimal-typed object, not an Integer.
		value.Driver_ID = Convert.ToInt32(command.ExecuteScalar)
	End Sub
	
#End Region
	
#Region "Update Methods"
	
	''' <Summary>
	''' Updates an existing tblDriverRow record.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' True if the operation is successful.  False otherwise.
	''' </Returns>
	Public Overridable Function Update(ByVal value As tblDriverRow) As Boolean
		Dim sql As String = "UPDATE [dbo].[tblDriver] SET [FirstName]=" + Database.CreateSqlParameterName(FirstNameColumnName) + ", " _
			+ "[LastName]=" + Database.CreateSqlParameterName(LastNameColumnName) + ", " _
			+ "[Percentage]=" + Database.CreateSqlParameterName(PercentageColumnName) + ", " _
			+ "[Address]=" + Database.CreateSqlParameterName(AddressColumnName) + ", " _
			+ "[City]=" + Database.CreateSqlParameterName(CityColumnName) + ", " _
			+ "[State]=" + Database.CreateSqlParameterName(StateColumnName) + ", " _
			+ "[Zip]=" + Database.CreateSqlParameterName(ZipColumnName) + ", " _
			+ "[License]=" + Database.CreateSqlParameterName(LicenseColumnName) + ", " _
			+ "[BirthDate]=" + Database.CreateSqlParameterName(BirthDateColumnName) + ", " _
			+ "[DateofHire]=" + Database.CreateSqlParameterName(DateofHireColumnName) + ", " _
			+ "[TerminationDate]=" + Database.CreateSqlParameterName(TerminationDateColumnName) + ", " _
			+ "[PayScale]=" + Database.CreateSqlParameterName(PayScaleColumnName) + ", " _
			+ "[BrokerPercentage]=" + Database.CreateSqlParameterName(BrokerPercentageColumnName) + ", " _
			+ "[NewPercent]=" + Database.CreateSqlParameterName(NewPercentColumnName) + ", " _
			+ "[NonEmployee]=" + Database.CreateSqlParameterName(NonEmployeeColumnName) + ", " _
			+ "[Broker]=" + Database.CreateSqlParameterName(BrokerColumnName) + ", " _
			+ "[DispatchCode]=" + Database.CreateSqlParameterName(DispatchCodeColumnName) + ", " _
			+ "[DispatchName]=" + Database.CreateSqlParameterName(DispatchNameColumnName) + ", " _
			+ "[HourlyRate]=" + Database.CreateSqlParameterName(HourlyRateColumnName) + ", " _
			+ "[TruckNum]=" + Database.CreateSqlParameterName(TruckNumColumnName) _
			+ " WHERE " + "[Driver_ID]=" + Database.CreateSqlParameterName(Driver_IDColumnName)
		Dim command As IDbCommand = Database.CreateCommand(sql)
		Me.AddParameter(command, FirstNameColumnName, value.FirstName)
		Me.AddParameter(command, LastNameColumnName, value.LastName)
		Me.AddParameter(command, PercentageColumnName, value.Percentage)
		Me.AddParameter(command, AddressColumnName, value.Address)
		Me.AddParameter(command, CityColumnName, value.City)
		Me.AddParameter(command, StateColumnName, value.State)
		Me.AddParameter(command, ZipColumnName, value.Zip)
		Me.AddParameter(command, LicenseColumnName, value.License)
		Me.AddParameter(command, BirthDateColumnName, value.BirthDate)
		Me.AddParameter(command, DateofHireColumnName, value.DateofHire)
		Me.AddParameter(command, TerminationDateColumnName, value.TerminationDate)
		Me.AddParameter(command, PayScaleColumnName, value.PayScale)
		Me.AddParameter(command, BrokerPercentageColumnName, value.BrokerPercentage)
		Me.AddParameter(command, NewPercentColumnName, value.NewPercent)
		Me.AddParameter(command, NonEmployeeColumnName, value.NonEmployee)
		Me.AddParameter(command, BrokerColumnName, value.Broker)
		Me.AddParameter(command, DispatchCodeColumnName, value.DispatchCode)
		Me.AddParameter(command, DispatchNameColumnName, value.DispatchName)
		Me.AddParameter(command, HourlyRateColumnName, value.HourlyRate)
		Me.AddParameter(command, TruckNumColumnName, value.TruckNum)
		' Driver_ID is added last to match the trailing WHERE. Every other parameter is added
		' in the same order its placeholder appears in the SQL text.
		Me.AddParameter(command, Driver_IDColumnName, value.Driver_ID)
		' Returns True when at least one row was changed, and False when no row has this
		' Driver_ID.
		Return (0 <> command.ExecuteNonQuery)
	End Function
	
	''' <Summary>
	''' Synchronizes a DataTable with the database.
	''' </Summary>
	''' <Remarks>
	''' Inserts new records, updates existing records and deletes records.
	''' </Remarks>
	Public Sub Update(ByVal table As DataTable)
		' Equivalent to passing True: every written row is accepted, and deleted rows are
		' removed from the table.
		Me.Update(table, True)
	End Sub
	
	''' <Summary>
	''' Synchronizes a DataTable with the database.
	''' </Summary>
	''' <Remarks>
	''' Inserts new records, updates existing records and deletes records.
	''' </Remarks>
	Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
		Dim rows As DataRowCollection = table.Rows
		' Rows are walked from last to first because accepting a deleted row removes it from
		' the collection. Walking forward would then skip the row that moves into the freed
		' index.
		Dim i As Integer = (rows.Count - 1)
		Do While (i >= 0)
			Dim row As DataRow = rows(i)
			Select Case row.RowState
				Case DataRowState.Added
					' Insert fills Driver_ID on the tblDriverRow built by MapRow, and that value is
					' then copied back into the DataRow, replacing its local AutoIncrement value.
					Dim inserted As tblDriverRow = Me.MapRow(row)
					Me.Insert(inserted)
					ITSDB.SetInsertedKey(row, Driver_IDColumnName, inserted.Driver_ID)
					' With acceptChanges False, every row keeps its state, and calling Update
					' again on the same table repeats each insert, update and delete.
					If acceptChanges Then
						row.AcceptChanges
					End If
				Case DataRowState.Deleted
					' A row in the Deleted state cannot give its current values. Rejecting the
					' change brings back the original values so that Driver_ID can be read for
					' the delete.
					row.RejectChanges
					Try 
						Me.DeleteByPrimaryKey(CType(row(Driver_IDColumnName),Integer))
					Finally
						' This runs in Finally so the row returns to the Deleted state even
						' when the database delete throws, and a later call can retry it.
						row.Delete
					End Try
					If acceptChanges Then
						row.AcceptChanges
					End If
				Case DataRowState.Modified
					Me.Update(Me.MapRow(row))
					If acceptChanges Then
						row.AcceptChanges
					End If
			End Select
			i = (i - 1)
		Loop
	End Sub
	
#End Region
	
#Region "Delete Methods"
	
	''' <Summary>
	''' Deletes an existing tblDriverRow record.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' True if the operation is successful.  False otherwise.
	''' </Returns>
	Public Function Delete(ByVal value As tblDriverRow) As Boolean
		Return Me.DeleteByPrimaryKey(value.Driver_ID)
	End Function
	
	''' <Summary>
	''' Deletes a single record from tblDriver based on a primary key.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' True if operation is successful.
	''' </Returns>
	Public Overridable Function DeleteByPrimaryKey(ByVal driver_ID As Integer) As Boolean
		Dim command As IDbCommand = Me.CreateDeleteCommand(("[Driver_ID]=" + Database.CreateSqlParameterName(Driver_IDColumnName)))
		Me.AddParameter(command, Driver_IDColumnName, driver_ID)
		' Returns False when no row has the given key; no exception is raised for a missing
		' row.
		Return (0 < command.ExecuteNonQuery)
	End Function
	
	''' <Summary>
	''' Deletes multiple records from tblDriver based on the WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' The number of records deleted from the database.
	''' </Returns>
	Public Function Delete(ByVal whereSql As String) As Integer
		Dim command As IDbCommand = Me.CreateDeleteCommand(whereSql)
		' Returns the number of rows the database reports as deleted, which is zero when
		' nothing matched.
		Return command.ExecuteNonQuery
	End Function
	
	''' <Summary>
	''' Creates a command that deletes records from tblDriver based on the
	''' SQL WHERE clause.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An IDbCommand object.
	''' </Returns>
	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
		Dim sqlBuilder As String = "DELETE FROM [dbo].[tblDriver]"
		' An empty or Nothing whereSql leaves out the WHERE clause, so the command deletes
		' every row in the table.
		If (Not (whereSql) Is Nothing)  AndAlso (0 < whereSql.Length) Then
			sqlBuilder = (sqlBuilder + (" WHERE " + whereSql))
		End If
		Return _db.CreateCommand(sqlBuilder)
	End Function
	
	''' <summary>
	''' Deletes all records from tblDriver.
	''' </summary>
	''' <returns>
	''' The number of records deleted from the database.
	''' </returns>
	Public Function DeleteAll() As Integer
		' The empty string deliberately produces a DELETE with no WHERE clause.
		Return Me.Delete("")
	End Function
	
#End Region
	
#Region "Data Mapping Methods"
	
	''' <Summary>
	''' Reads all records returned by the command and returns an array of 
	''' tblDriverRow records.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Protected Function MapRecords(ByVal command As IDbCommand) As tblDriverRow()
		Dim reader As IDataReader = _db.ExecuteReader(command)
		Try 
			Return MapRecords(reader)
		Finally
			reader.Dispose
		End Try
	End Function
	
	''' <Summary>
	''' Reads all records from the IDataReader and returns an array of 
	''' tblDriverRow records.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Protected Function MapRecords(ByVal reader As IDataReader) As tblDriverRow()
		Dim recordCount As Integer = -1
		Return MapRecords(reader, 0, Integer.MaxValue, recordCount)
	End Function
	
	''' <Summary>
	''' Reads a slice of records from the IDataReader and returns an array of 
	''' tblDriverRow records.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An array of tblDriverRow records.
	''' </Returns>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblDriverRow()
		' A negative start or length is rejected before any row is read. The reader is left
		' open for the caller to dispose.
		If (startIndex < 0) Then
			Throw New  _
				ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If (length < 0) Then
			Throw New  _
				ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		' Ordinals are looked up once, before the loop. GetOrdinal throws if the result set
		' lacks any of these columns, so a select that does not return every column will fail
		' here.
		Dim Driver_IDColumnIndex As Integer = reader.GetOrdinal(Driver_IDColumnName)
		Dim FirstNameColumnIndex As Integer = reader.GetOrdinal(FirstNameColumnName)
		Dim LastNameColumnIndex As Integer = reader.GetOrdinal(LastNameColumnName)
		Dim PercentageColumnIndex As Integer = reader.GetOrdinal(PercentageColumnName)
		Dim AddressColumnIndex As Integer = reader.GetOrdinal(AddressColumnName)
		Dim CityColumnIndex As Integer = reader.GetOrdinal(CityColumnName)
		Dim StateColumnIndex As Integer = reader.GetOrdinal(StateColumnName)
		Dim ZipColumnIndex As Integer = reader.GetOrdinal(ZipColumnName)
		Dim LicenseColumnIndex As Integer = reader.GetOrdinal(LicenseColumnName)
		Dim BirthDateColumnIndex As Integer = reader.GetOrdinal(BirthDateColumnName)
		Dim DateofHireColumnIndex As Integer = reader.GetOrdinal(DateofHireColumnName)
		Dim TerminationDateColumnIndex As Integer = reader.GetOrdinal(TerminationDateColumnName)
		Dim PayScaleColumnIndex As Integer = reader.GetOrdinal(PayScaleColumnName)
		Dim BrokerPercentageColumnIndex As Integer = reader.GetOrdinal(BrokerPercentageColumnName)
		Dim NewPercentColumnIndex As Integer = reader.GetOrdinal(NewPercentColumnName)
		Dim NonEmployeeColumnIndex As Integer = reader.GetOrdinal(NonEmployeeColumnName)
		Dim BrokerColumnIndex As Integer = reader.GetOrdinal(BrokerColumnName)
		Dim DispatchCodeColumnIndex As Integer = reader.GetOrdinal(DispatchCodeColumnName)
		Dim DispatchNameColumnIndex As Integer = reader.GetOrdinal(DispatchNameColumnName)
		Dim HourlyRateColumnIndex As Integer = reader.GetOrdinal(HourlyRateColumnName)
		Dim TruckNumColumnIndex As Integer = reader.GetOrdinal(TruckNumColumnName)
		Dim recordList As ArrayList = New ArrayList
		' currentIndex starts at minus startIndex, so the first startIndex rows are read and
		' skipped, and only rows whose running index falls in 1..length are mapped. With
		' startIndex 10, length 5 and 23 matching rows, rows 11 to 15 are returned.
		Dim currentIndex As Integer = (0 - startIndex)
		Do While reader.Read
			currentIndex = (currentIndex + 1)
			If ((currentIndex > 0)  _
						And (currentIndex <= length)) Then
				Dim c As tblDriverRow = New tblDriverRow
				recordList.Add(c)
				' Convert is applied to the raw values. A DBNull in a numeric, date or Boolean
				' column throws here, while the schema in CreateDataTable declares every
				' column non-null.
				c.Driver_ID = Convert.ToInt32(reader.GetValue(Driver_IDColumnIndex))
				c.FirstName = Convert.ToString(reader.GetValue(FirstNameColumnIndex))
				c.LastName = Convert.ToString(reader.GetValue(LastNameColumnIndex))
				c.Percentage = Convert.ToDecimal(reader.GetValue(PercentageColumnIndex))
				c.Address = Convert.ToString(reader.GetValue(AddressColumnIndex))
				c.City = Convert.ToString(reader.GetValue(CityColumnIndex))
				c.State = Convert.ToString(reader.GetValue(StateColumnIndex))
				c.Zip = Convert.ToString(reader.GetValue(ZipColumnIndex))
				c.License = Convert.ToString(reader.GetValue(LicenseColumnIndex))
				c.BirthDate = Convert.ToDateTime(reader.GetValue(BirthDateColumnIndex))
				c.DateofHire = Convert.ToDateTime(reader.GetValue(DateofHireColumnIndex))
				c.TerminationDate = Convert.ToDateTime(reader.GetValue(TerminationDateColumnIndex))
				c.PayScale = Convert.ToDecimal(reader.GetValue(PayScaleColumnIndex))
				c.BrokerPercentage = Convert.ToDecimal(reader.GetValue(BrokerPercentageColumnIndex))
				c.NewPercent = Convert.ToDecimal(reader.GetValue(NewPercentColumnIndex))
				c.NonEmployee = Convert.ToBoolean(reader.GetValue(NonEmployeeColumnIndex))
				c.Broker = Convert.ToBoolean(reader.GetValue(BrokerColumnIndex))
				c.DispatchCode = Convert.ToString(reader.GetValue(DispatchCodeColumnIndex))
				c.DispatchName = Convert.ToString(reader.GetValue(DispatchNameColumnIndex))
				c.HourlyRate = Convert.ToDecimal(reader.GetValue(HourlyRateColumnIndex))
				c.TruckNum = Convert.ToString(reader.GetValue(TruckNumColumnIndex))
				' Reading stops early only when the caller passed a count other than zero. A
				' caller who passes zero wants the total, so every remaining row is still read
				' just to count it.
				If ((currentIndex = length)  _
							And (totalRecordCount <> 0)) Then
					Exit Do
				End If
			End If
		Loop
		' With a zero count passed in, currentIndex + startIndex equals the number of rows
		' read. In the example above that is 13 + 10 = 23. Any other value passed in comes
		' back as -1, meaning no total was taken.
		If (totalRecordCount = 0) Then
			totalRecordCount = (currentIndex + startIndex)
		Else
			totalRecordCount = -1
		End If
		Return CType(recordList.ToArray(GetType(tblDriverRow)),tblDriverRow())
	End Function
	
	''' <Summary>
	''' Reads all records from the IDataReader and returns them as a DataTable.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing records.
	''' </Returns>
	Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
		Dim reader As IDataReader = _db.ExecuteReader(command)
		Try 
			Return MapRecordsToDataTable(reader)
		Finally
			reader.Dispose
		End Try
	End Function
	
	''' <Summary>
	''' Reads all records from the IDataReader and returns them as a DataTable.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing records.
	''' </Returns>
	Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
		' Zero here makes the slice overload count every row. With length at Integer.MaxValue,
		' all rows are read either way.
		Dim recordCount As Integer = 0
		Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, recordCount)
	End Function
	
	''' <Summary>
	''' Reads a slice of records from the IDataReader and returns them as a DataTable.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable containing records.
	''' </Returns>
	Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		' Same bounds as MapRecords, so both paging paths reject the same input.
		If (startIndex < 0) Then
			Throw New  _
				ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If (length < 0) Then
			Throw New  _
				ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		Dim fieldCount As Integer = reader.FieldCount
		Dim currentIndex As Integer = (0 - startIndex)
		Dim table As DataTable = Me.CreateDataTable
		' BeginLoadData suspends constraint checks and notifications until EndLoadData. Any
		' unique or non-null violation in the loaded rows therefore surfaces at EndLoadData.
		table.BeginLoadData
		' The buffer is sized from the reader's field count and reused for every row.
		' LoadDataRow takes the values out of it before the next GetValues overwrites them.
		Dim values As Object() = New Object (((fieldCount - 1)  _
					- 0)) {}
		Do While reader.Read
			currentIndex = (currentIndex + 1)
			If ((currentIndex > 0)  _
						And (currentIndex <= length)) Then
				reader.GetValues(values)
				' LoadDataRow fills columns by position, so the SELECT * column order must
				' match the column order built in CreateDataTable. Passing True marks each
				' loaded row Unchanged, so a later Update(table) writes only edits made after
				' loading.
				table.LoadDataRow(values, true)
				If ((currentIndex = length)  _
							And (totalRecordCount <> 0)) Then
					Exit Do
				End If
			End If
		Loop
		table.EndLoadData
		If (totalRecordCount = 0) Then
			totalRecordCount = (currentIndex + startIndex)
		Else
			totalRecordCount = -1
		End If
		Return table
	End Function
	
	''' <Summary>
	''' Maps a DataRow to a tblDriverRow.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A tblDriverRow.
	''' </Returns>
	Protected Overridable Function MapRow(ByVal row As DataRow) As tblDriverRow
		' Columns that are DBNull in the row are skipped, and those properties keep the
		' defaults of a new tblDriverRow. The DataTable must contain every named column.
		Dim result As tblDriverRow = New tblDriverRow
		Dim c As DataColumn
		Dim table As DataTable = row.Table
		c = table.Columns(Driver_IDColumnName)
		If Not (row.IsNull(c)) Then
			' CType, unlike Convert, needs the stored value to already be the column's type,
			' which CreateDataTable guarantees for tables it builds.
			result.Driver_ID = CType(row(c),Integer)
		End If
		c = table.Columns(FirstNameColumnName)
		If Not (row.IsNull(c)) Then
			result.FirstName = CType(row(c),String)
		End If
		c = table.Columns(LastNameColumnName)
		If Not (row.IsNull(c)) Then
			result.LastName = CType(row(c),String)
		End If
		c = table.Columns(PercentageColumnName)
		If Not (row.IsNull(c)) Then
			result.Percentage = CType(row(c),Decimal)
		End If
		c = table.Columns(AddressColumnName)
		If Not (row.IsNull(c)) Then
			result.Address = CType(row(c),String)
		End If
		c = table.Columns(CityColumnName)
		If Not (row.IsNull(c)) Then
			result.City = CType(row(c),String)
		End If
		c = table.Columns(StateColumnName)
		If Not (row.IsNull(c)) Then
			result.State = CType(row(c),String)
		End If
		c = table.Columns(ZipColumnName)
		If Not (row.IsNull(c)) Then
			result.Zip = CType(row(c),String)
		End If
		c = table.Columns(LicenseColumnName)
		If Not (row.IsNull(c)) Then
			result.License = CType(row(c),String)
		End If
		c = table.Columns(BirthDateColumnName)
		If Not (row.IsNull(c)) Then
			result.BirthDate = CType(row(c),DateTime)
		End If
		c = table.Columns(DateofHireColumnName)
		If Not (row.IsNull(c)) Then
			result.DateofHire = CType(row(c),DateTime)
		End If
		c = table.Columns(TerminationDateColumnName)
		If Not (row.IsNull(c)) Then
			result.TerminationDate = CType(row(c),DateTime)
		End If
		c = table.Columns(PayScaleColumnName)
		If Not (row.IsNull(c)) Then
			result.PayScale = CType(row(c),Decimal)
		End If
		c = table.Columns(BrokerPercentageColumnName)
		If Not (row.IsNull(c)) Then
			result.BrokerPercentage = CType(row(c),Decimal)
		End If
		c = table.Columns(NewPercentColumnName)
		If Not (row.IsNull(c)) Then
			result.NewPercent = CType(row(c),Decimal)
		End If
		c = table.Columns(NonEmployeeColumnName)
		If Not (row.IsNull(c)) Then
			result.NonEmployee = CType(row(c),Boolean)
		End If
		c = table.Columns(BrokerColumnName)
		If Not (row.IsNull(c)) Then
			result.Broker = CType(row(c),Boolean)
		End If
		c = table.Columns(DispatchCodeColumnName)
		If Not (row.IsNull(c)) Then
			result.DispatchCode = CType(row(c),String)
		End If
		c = table.Columns(DispatchNameColumnName)
		If Not (row.IsNull(c)) Then
			result.DispatchName = CType(row(c),String)
		End If
		c = table.Columns(HourlyRateColumnName)
		If Not (row.IsNull(c)) Then
			result.HourlyRate = CType(row(c),Decimal)
		End If
		c = table.Columns(TruckNumColumnName)
		If Not (row.IsNull(c)) Then
			result.TruckNum = CType(row(c),String)
		End If
		Return result
	End Function
	
	''' <Summary>
	''' Creates a new DataTable that matches the schema for the tblDriver table.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' A DataTable object.
	''' </Returns>
	Protected Overridable Function CreateDataTable() As DataTable
		Dim c As DataColumn
		Dim result As DataTable = New DataTable
		result.TableName = "tblDriver"
		' Driver_ID is read-only and auto-incrementing, so rows added to the table get local
		' numbers. Insert ignores these numbers because the database assigns the real key.
		c = result.Columns.Add(Driver_IDColumnName, GetType(Integer))
		c.AllowDBNull = false
		c.ReadOnly = true
		c.Unique = true
		c.AutoIncrement = true
		c.AutoIncrementSeed = -1
		c.AutoIncrementStep = -1
		c = result.Columns.Add(FirstNameColumnName, GetType(String))
		' MaxLength limits are enforced when a value is set on a row. A FirstName longer than
		' 15 characters, for example, throws before any SQL runs.
		c.MaxLength = 15
		c.AllowDBNull = false
		c = result.Columns.Add(LastNameColumnName, GetType(String))
		c.MaxLength = 25
		c.AllowDBNull = false
		c = result.Columns.Add(PercentageColumnName, GetType(Decimal))
		c.AllowDBNull = false
		c = result.Columns.Add(AddressColumnName, GetType(String))
		c.MaxLength = 30
		c.AllowDBNull = false
		c = result.Columns.Add(CityColumnName, GetType(String))
		c.MaxLength = 30
		c.AllowDBNull = false
		c = result.Columns.Add(StateColumnName, GetType(String))
		' State and DispatchCode allow 2 characters, DispatchName 5 and TruckNum 4.
		c.MaxLength = 2
		c.AllowDBNull = false
		c = result.Columns.Add(ZipColumnName, GetType(String))
		c.MaxLength = 10
		c.AllowDBNull = false
		c = result.Columns.Add(LicenseColumnName, GetType(String))
		c.MaxLength = 17
		c.AllowDBNull = false
		c = result.Columns.Add(BirthDateColumnName, GetType(DateTime))
		c.AllowDBNull = false
		c = result.Columns.Add(DateofHireColumnName, GetType(DateTime))
		c.AllowDBNull = false
		c = result.Columns.Add(TerminationDateColumnName, GetType(DateTime))
		c.AllowDBNull = false
		c = result.Columns.Add(PayScaleColumnName, GetType(Decimal))
		c.AllowDBNull = false
		c = result.Columns.Add(BrokerPercentageColumnName, GetType(Decimal))
		c.AllowDBNull = false
		c = result.Columns.Add(NewPercentColumnName, GetType(Decimal))
		c.AllowDBNull = false
		c = result.Columns.Add(NonEmployeeColumnName, GetType(Boolean))
		c.AllowDBNull = false
		c = result.Columns.Add(BrokerColumnName, GetType(Boolean))
		c.AllowDBNull = false
		c = result.Columns.Add(DispatchCodeColumnName, GetType(String))
		c.MaxLength = 2
		c.AllowDBNull = false
		c = result.Columns.Add(DispatchNameColumnName, GetType(String))
		c.MaxLength = 5
		c.AllowDBNull = false
		c = result.Columns.Add(HourlyRateColumnName, GetType(Decimal))
		c.AllowDBNull = false
		c = result.Columns.Add(TruckNumColumnName, GetType(String))
		c.MaxLength = 4
		c.AllowDBNull = false
		Return result
	End Function
	
	''' <Summary>
	''' Adds a new IDbDataParameter to an IDbCommand.
	''' </Summary>
	''' <Remarks>
	''' </Remarks>
	''' <Returns>
	''' An IDbDataParameter object.
	''' </Returns>
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
		' Parameter names must be one of the column name constants. Any other name throws
		' ArgumentException instead of adding an untyped parameter.
		Select Case paramName
			Case Driver_IDColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case FirstNameColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case LastNameColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case PercentageColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case AddressColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case CityColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case StateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case ZipColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case LicenseColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case BirthDateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
			Case DateofHireColumnName
				Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
			Case TerminationDateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
			Case PayScaleColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case BrokerPercentageColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case NewPercentColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case NonEmployeeColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case BrokerColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case DispatchCodeColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case DispatchNameColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case HourlyRateColumnName
				' HourlyRate is bound as Currency while the other money-like columns use
				' Decimal.
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case TruckNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case Else
				Throw New  _
					ArgumentException(("Unknown parameter name (" _
								+ (paramName + ").")))
		End Select
	End Function
	
#End Region
	
End Class
