Imports System
Imports System.Data
Imports System.Collections

#Region "tblBidRow"

''' <summary>
''' Generated base class for <see cref="tblBidRow"/> objects.
''' <seealso cref="tblBidCollection"/>
''' </summary>
''' <remarks>
''' Create a new class that inherits from <see cref="tblBidRow"/> and use the 
''' strongly typed <see cref="tblBidCollection"/> object to retrieve instances of your class at run time.
''' </remarks>
Public MustInherit Class tblBidRow_Base


	#Region "Member Variables"

	''' <summary>
	''' Fields start at their type defaults: 0 for the integers, Nothing for the strings,
	''' Date.MinValue for BidDate and False for the flags. Insert and Update send whatever these
	''' hold, so an unset field is written as its default.
	''' </summary>
	Private _bid_ID As Integer
	Private _company_ID As Integer
	Private _fromLocation As String
       Private _toLocation As String
	Private _bidDate As Date
       Private _comment As String
       Private _verify1 As String
       Private _verify2 As String
       Private _verify3 As String
       Private _basePrices As Boolean
       Private _lastActivity As String
       Private _discount As Boolean
       Private _jobNum As String
       Private _pONum As String

	#End Region

	#Region "Constructors"

	''' <summary>
	''' Creates a new <see cref="tblBidRow"/> instance.
	''' </summary>
	Public Sub New()
	MyBase.New
	End Sub

	#End Region

	#Region "Public Properties"

	''' <summary>
	''' Gets or sets the Bid_ID.
	''' </summary>
	Public Property Bid_ID() As Integer
		Get
			Return Me._bid_ID
		End Get
		Set(ByVal Value As Integer)
			Me._bid_ID = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Company_ID.
	''' </summary>
	Public Property Company_ID() As Integer
		Get
			Return Me._company_ID
		End Get
		Set(ByVal Value As Integer)
			Me._company_ID = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the FromLocation.
	''' </summary>
	Public Property FromLocation() As String
		Get
			Return Me._fromLocation
		End Get
		Set(ByVal Value As String)
			Me._fromLocation = value
		End Set
	End Property

       ''' <summary>
       ''' Gets or sets the ToLocation.
       ''' </summary>
       Public Property ToLocation() As String
           Get
               Return Me._toLocation
           End Get
           Set(ByVal Value As String)
               Me._toLocation = value
           End Set
       End Property

	''' <summary>
	''' Gets or sets the BidDate.
	''' </summary>
	Public Property BidDate() As Date
		Get
			Return Me._bidDate
		End Get
		Set(ByVal Value As Date)
			Me._bidDate = value
		End Set
	End Property

       ''' <summary>
       ''' Gets or sets the Comment.
       ''' </summary>
       Public Property Comment() As String
           Get
               Return Me._comment
           End Get
           Set(ByVal Value As String)
               Me._comment = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the Verify1.
       ''' </summary>
       Public Property Verify1() As String
           Get
               Return Me._verify1
           End Get
           Set(ByVal Value As String)
               Me._verify1 = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the Verify2.
       ''' </summary>
       Public Property Verify2() As String
           Get
               Return Me._verify2
           End Get
           Set(ByVal Value As String)
               Me._verify2 = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the Verify3.
       ''' </summary>
       Public Property Verify3() As String
           Get
               Return Me._verify3
           End Get
           Set(ByVal Value As String)
               Me._verify3 = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the BasePrices.
       ''' </summary>
       Public Property BasePrices() As Boolean
           Get
               Return Me._basePrices
           End Get
           Set(ByVal Value As Boolean)
               Me._basePrices = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the LastActivity.
       ''' </summary>
       Public Property LastActivity() As String
           Get
               Return Me._lastActivity
           End Get
           Set(ByVal Value As String)
               Me._lastActivity = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the Discount.
       ''' </summary>
       Public Property Discount() As Boolean
           Get
               Return Me._discount
           End Get
           Set(ByVal Value As Boolean)
               Me._discount = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the JobNum.
       ''' </summary>
       Public Property JobNum() As String
           Get
               Return Me._jobNum
           End Get
           Set(ByVal Value As String)
               Me._jobNum = value
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the PONum.
       ''' </summary>
       Public Property PONum() As String
           Get
               Return Me._pONum
           End Get
           Set(ByVal Value As String)
               Me._pONum = value
           End Set
       End Property
	#End Region

	''' <summary>
	''' Returns a String that represents the current record.
	''' </summary>
	''' <remarks>
	''' Useful for debugging purposes.
	''' </remarks>
	Public Overrides Function ToString() As String
		' Strings that are Nothing append as empty text, so a null field prints the same as an
		' empty one. BidDate is formatted with the current culture.
		Dim s As New System.Text.StringBuilder(Me.GetType().Name)
		s.Append(":")
           s.Append("  Bid_ID=") : s.Append(Bid_ID)
           s.Append("  Company_ID=") : s.Append(Company_ID)
           s.Append("  FromLocation=") : s.Append(Me.FromLocation)
           s.Append("  ToLocation=") : s.Append(Me.ToLocation)
           s.Append("  BidDate=") : s.Append(Me.BidDate)
           s.Append("  Comment=") : s.Append(Me.Comment)
           s.Append("  Verify1=") : s.Append(Me.Verify1)
           s.Append("  Verify2=") : s.Append(Me.Verify2)
           s.Append("  Verify3=") : s.Append(Me.Verify3)
           s.Append("  BasePrices=") : s.Append(Me.BasePrices)
           s.Append("  LastActivity=") : s.Append(Me.LastActivity)
           s.Append("  Discount=") : s.Append(Me.Discount)
           s.Append("  JobNum=") : s.Append(Me.JobNum)
           s.Append("  PONum=") : s.Append(Me.PONum)
		Return s.ToString
	End Function

End Class

''' <summary>
''' Strongly typed <see cref="tblBidRow"/> class.
''' </summary>
''' <seealso cref="tblBidCollection"/>
''' <remarks>
''' Use the strongly typed <see cref="tblBidCollection"/> object to retrieve instances of this class at run time.
''' </remarks>
Public Class tblBidRow
	Inherits tblBidRow_Base

End Class

#End Region


#Region "tblBidCollection"

''' <summary>
''' Generated base class for a strongly typed collection of <see cref="tblBidRow"/> objects.
''' Manages a set of <see cref="tblBidRow"/> objects, providing functions to
''' retrieve and update records from the underlying database table.
''' <seealso cref="tblBidRow"/>
''' </summary>
''' <remarks>
''' Create a new class that inherits from <see cref="tblBidCollection"/> to write your own code.
''' At run time, use the <see cref="ITSDB.tblBid"/> property to access instances.
''' </remarks>
Public MustInherit Class tblBidCollection_Base

	#Region "Constants"

	''' <summary>
	''' Each name is used as a SQL column name, a parameter name, a reader lookup and a
	''' DataTable column name, so it must match the database column exactly.
	''' </summary>
	Public Const Bid_IDColumnName As String = "Bid_ID"
	Public Const Company_IDColumnName As String = "Company_ID"
	Public Const FromLocationColumnName As String = "FromLocation"
	Public Const ToLocationColumnName As String = "ToLocation"
	Public Const BidDateColumnName As String = "BidDate"
	Public Const CommentColumnName As String = "Comment"
	Public Const Verify1ColumnName As String = "Verify1"
	Public Const Verify2ColumnName As String = "Verify2"
	Public Const Verify3ColumnName As String = "Verify3"
	Public Const BasePricesColumnName As String = "BasePrices"
	Public Const LastActivityColumnName As String = "LastActivity"
	Public Const DiscountColumnName As String = "Discount"
	Public Const JobNumColumnName As String = "JobNum"
	Public Const PONumColumnName As String = "PONum"

	#End Region

	#Region "Constructors"

	''' <summary>
	''' Creates a new <see cref="tblBidCollection"/> instance.
	''' </summary>
	''' <remarks>
	''' At run time, use the <see cref="ITSDB.tblBid"/> property to access instances.
	''' </remarks>
	Public Sub New(ByVal db As ITSDB)
		MyBase.New
		' Every command, reader and parameter name comes from this ITSDB. The collection holds
		' no connection of its own.
		Me._db = db
	End Sub

	#End Region

	#Region "Database Properties"

	Private _db As ITSDB

	''' <summary>
	''' Gets the <see cref="ITSDB"/> object that owns this <see cref="tblBidRow"/> collection.
	''' </summary>
	Protected ReadOnly Property Database() As ITSDB
		Get
			Return Me._db
		End Get
	End Property

	#End Region

	#Region "Public Methods"

	''' <summary>
	''' Loads <b>all</b> records from the underlying database table.
	''' </summary>
	Public Overridable Overloads Function [GetAll]() As tblBidRow()
		' GetAll and GetAllAsDataTable both go through CreateGetAllCommand, so overriding that
		' method changes what both return.
		Return Me.MapRecords(Me.CreateGetAllCommand)
	End Function

	''' <summary>
	''' Loads <b>all</b> records from the underlying database table into a new <see cref="DataTable"/>.
	''' </summary>
	Public Overridable Overloads Function GetAllAsDataTable() As DataTable
		Return Me.MapRecordsToDataTable(Me.CreateGetAllCommand)
	End Function

	''' <summary>
	''' Creates a <see cref="IDbCommand"/> that can be used to load all records 
	''' from the underlying database table. Executing the command is not the
	''' responsibility of the <see cref="tblBidCollection"/>.
	''' </summary>
	''' <returns>An open <see cref="IDbCommand"/>.</returns>
	''' <remarks>
	''' Override this method to define how the records are retrieved using a <see cref="DbCommand"/>.
	''' </remarks>
	Protected Overridable Function CreateGetAllCommand() As IDbCommand
		' There is no filter and no sort, so rows come back in whatever order the database
		' returns them.
		Return Me.CreateGetCommand(Nothing, Nothing)
	End Function

	''' <summary>
	''' Loads a single <see cref="tblBidRow"/> record from the underlying database table.
	''' </summary>
	''' <param name="whereSql">A SQL WHERE clause used to filter the records. Cannot be null.</param>
	''' <returns>
	''' A strongly typed <see cref="tblBidRow"/> object or a null reference 
	''' (<i>Nothing</i> in Visual Basic) if the record was not found.
	''' </returns>
	Public Overloads Function [GetRow](ByVal whereSql As String) As tblBidRow
		' A length of 1 with a count of -1 stops reading after the first matching row. Without
		' an ORDER BY, which row comes first when several match is up to the database.
		Dim array As tblBidRow() = Me.GetAsArray(whereSql, Nothing, 0, 1, -1)
		If array.Length = 0 Then
			Return Nothing
		Else
			Return array(0)
		End If
	End Function

	''' <summary>
	''' Retrieves a set of <see cref="tblBidRow"/> records from the underlying table
	''' and returns it as an array.
	''' </summary>
	''' <returns>An array of <see cref="tblBidRow"/> objects.</returns>
	Public Overloads Function [GetAsArray](ByVal whereSql As String, ByVal orderBySql As String) As tblBidRow()
		' A count of -1 means the total is not computed and stays -1. Integer.MaxValue as the
		' length returns every matching row.
		Dim totalRecordCount As Integer = -1
		Return Me.GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
	End Function

	''' <summary>
	''' Retrieves a set of <see cref="tblBidRow"/> records from the underlying table
	''' and returns it as an array.
	''' </summary>
	''' <param name="startIndex">Specifies the starting index of the first record to be loaded.</param>
	''' <param name="length">Specifies the maximum number of records the resulting array should hold.</param>
	''' <param name="totalRecordCount">
	''' If unknown when the method is called, totalRecordCount must be set to -1.
	''' This parameter is set to the total record count or remains at -1 if the total record count 
	''' is higher than <see cref="Int32.MaxValue"/> (i.e. a big number !).
	''' </param>
	''' <returns>An array of <see cref="tblBidRow"/> objects.</returns>
	Public Overridable Overloads Function [GetAsArray](ByVal whereSql As String, ByVal orderBySql As String, _
		ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblBidRow()
		' Using closes the reader after mapping, including when mapping throws.
		Using reader As IDataReader = Me._db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
			Return Me.MapRecords(reader, startIndex, length, totalRecordCount)
		End Using
	End Function

	''' <summary>
	''' Retrieves a set of <see cref="tblBidRow"/> records from the underlying table
	''' and returns it as a <see cref="DataTable"/>.
	''' </summary>
	''' <returns>A DataTable containing the queried records.</returns>
	Public Overloads Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
		' As in the array overload, every matching row is returned and no total is counted.
		Dim totalRecordCount As Integer = -1
		Return Me.GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
	End Function

	''' <summary>
	''' Retrieves a set of <see cref="tblBidRow"/> records from the underlying table
	''' and returns it as a <see cref="DataTable"/>.
	''' </summary>
	''' <param name="startIndex">Specifies the starting index of the first record to be loaded.</param>
	''' <param name="length">Specifies the maximum number of records the resulting table should hold.</param>
	''' <param name="totalRecordCount">
	''' If unknown when the method is called, totalRecordCount must be set to -1.
	''' This parameter is set to the total record count or remains at -1 if the total record count 
	''' is higher than <see cref="Int32.MaxValue"/> (i.e. a big number !).
	''' </param>
	''' <returns>A DataTable containing the queried records.</returns>
	Public Overridable Overloads Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, _
		ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		Using reader As IDataReader = Me._db.ExecuteReader(Me.CreateGetCommand(whereSql, orderBySql))
			Return Me.MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
		End Using
	End Function

	''' <summary>
	''' Creates a <see cref="IDbCommand"/> that can be used to load a set of records
	''' from the underlying database table. Executing the command is not the 
	''' responsibility of the <see cref="tblBidCollection"/>.
	''' </summary>
	''' <param name="whereSql">A SQL WHERE clause used to filter the records.</param>
	''' <param name="orderBySql">A SQL ORDER BY clause used to sort the records.</param>
	''' <returns>An open <see cref="IDbCommand"/>.</returns>
	''' <remarks>
	''' Override this method to define how the records are retrieved using a <see cref="DbCommand"/>.
	''' </remarks>
	Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
		' SELECT * must return the columns in the order CreateDataTable defines them, because
		' MapRecordsToDataTable copies values by position.
		Dim sql As String = "SELECT * FROM [dbo].[tblBid]"
		' whereSql and orderBySql are pasted in as SQL text, not bound as parameters, and a
		' null or empty value leaves the clause out. Values inside them are not escaped here,
		' so bind them as parameters on the returned command, as GetByPrimaryKey does.
		If whereSql IsNot Nothing AndAlso 0 < whereSql.Length Then sql &= " WHERE " & whereSql
		If orderBySql IsNot Nothing AndAlso 0 < orderBySql.Length Then sql &= " ORDER BY " & orderBySql
		Return Me._db.CreateCommand(sql)
	End Function

	''' <summary>
	''' Loads a single <see cref="tblBidRow"/> record from the underlying database table.
	''' </summary>
	''' <param name="bid_ID">The Bid_ID of the data row to be loaded.</param>
	''' <returns>
	''' A strongly typed <see cref="tblBidRow"/> object or a null reference 
	''' (<i>Nothing</i> in Visual Basic) if the record was not found.
	''' </returns>
	Public Overridable Overloads Function GetByPrimaryKey(ByVal bid_ID As Integer) As tblBidRow
		' The WHERE text only names the placeholder. The matching parameter is added to the
		' command after it is built, under the same column name.
		Dim whereSql As String = "[Bid_ID]=" & Me._db.CreateSqlParameterName(Bid_IDColumnName)
		Dim cmd As IDbCommand = Me.CreateGetCommand(whereSql, Nothing)
		Me.AddParameter(cmd, Bid_IDColumnName, bid_ID)
		' The reader is read to the end, and only the first mapped row is returned.
		Dim array As tblBidRow() = Me.MapRecords(cmd)
		If array.Length = 0 Then
			Return Nothing
		Else
			Return array(0)
		End If
	End Function

	''' <summary>
	''' Inserts a new record into the underlying database table based on the 
	''' values from the specified <see cref="tblBidRow"/> object.
	''' </summary>
	''' <param name="value">The <see cref="tblBidRow"/> object to be inserted.</param>
	''' <remarks>
	''' If the table contains an auto-incremented identity column, the value
	''' attribute is updated with the ID that was automatically assigned to the record.
	''' </remarks>
	Public Overridable Overloads Sub Insert(ByVal value As tblBidRow)
		Dim sql As String
		' Bid_ID is left out of the column list because the database assigns it. SELECT
		' @@IDENTITY runs in the same batch, so ExecuteScalar returns the new key.
		sql = "INSERT INTO [dbo].[tblBid] (" & _
			"[Company_ID], " & _
			"[FromLocation], " & _
               "[ToLocation], " & _
               "[BidDate], " & _
               "[Comment], " & _
               "[Verify1], " & _
               "[Verify2], " & _
               "[Verify3], " & _
               "[BasePrices], " & _
               "[LastActivity], " & _
               "[Discount], " & _
               "[JobNum], " & _
               "[PONum]" & _
			") VALUES (" & _
			Me._db.CreateSqlParameterName(Company_IDColumnName) & ", " & _
			Me._db.CreateSqlParameterName(FromLocationColumnName) & ", " & _
               Me._db.CreateSqlParameterName(ToLocationColumnName) & ", " & _
               Me._db.CreateSqlParameterName(BidDateColumnName) & ", " & _
               Me._db.CreateSqlParameterName(CommentColumnName) & ", " & _
               Me._db.CreateSqlParameterName(Verify1ColumnName) & ", " & _
               Me._db.CreateSqlParameterName(Verify2ColumnName) & ", " & _
               Me._db.CreateSqlParameterName(Verify3ColumnName) & ", " & _
               Me._db.CreateSqlParameterName(BasePricesColumnName) & ", " & _
               Me._db.CreateSqlParameterName(LastActivityColumnName) & ", " & _
               Me._db.CreateSqlParameterName(DiscountColumnName) & ", " & _
               Me._db.CreateSqlParameterName(JobNumColumnName) & ", " & _
               Me._db.CreateSqlParameterName(PONumColumnName) & _
               ");SELECT @@IDENTITY"

		' Parameters are added in the order their placeholders appear in the SQL above. Keep
		' that order when adding columns so the names and positions both line up.
		Dim cmd As IDbCommand = Me._db.CreateCommand(sql)
		Me.AddParameter(cmd, Company_IDColumnName, value.Company_ID)
		Me.AddParameter(cmd, FromLocationColumnName, value.FromLocation)
           Me.AddParameter(cmd, ToLocationColumnName, value.ToLocation)
           Me.AddParameter(cmd, BidDateColumnName, value.BidDate)
           Me.AddParameter(cmd, CommentColumnName, value.Comment)
           Me.AddParameter(cmd, Verify1ColumnName, value.Verify1)
           Me.AddParameter(cmd, Verify2ColumnName, value.Verify2)
           Me.AddParameter(cmd, Verify3ColumnName, value.Verify3)
           Me.AddParameter(cmd, BasePricesColumnName, value.BasePrices)
           Me.AddParameter(cmd, LastActivityColumnName, value.LastActivity)
           Me.AddParameter(cmd, DiscountColumnName, value.Discount)
           Me.AddParameter(cmd, JobNumColumnName, value.JobNum)
           Me.AddParameter(cmd, PONumColumnName, value.PONum)
		' @@IDENTITY comes back as a decimal, so Convert.ToInt32 narrows it. A NULL result
		' throws InvalidCastException after the row has already been inserted.
		value.Bid_ID = Convert.ToInt32(cmd.ExecuteScalar())
	End Sub

	''' <summary>
	''' Saves the specified <see cref="tblBidRow"/> into the underlying database table.
	''' </summary>
	''' <param name="value">The <see cref="tblBidRow"/> to be saved.</param>
	''' <returns>true if the record was updated; false otherwise.</returns>
	''' <remarks>
	''' The <see cref="tblBidRow"/> is assumed to hold a valid primary 
	''' key. If the record does not have a valid key, it will not be saved and the method will return false.
	''' </remarks>
	Public Overridable Overloads Function Update(ByVal value As tblBidRow) As Boolean
		Dim sql As String
		' Every column is overwritten from the object, so fields that were never loaded or set
		' are written back as their defaults.
		sql = "UPDATE [dbo].[tblBid] SET " & _
			"[Company_ID]=" & Me._db.CreateSqlParameterName(Company_IDColumnName) & ", " & _
               "[FromLocation]=" & Me._db.CreateSqlParameterName(FromLocationColumnName) & ", " & _
               "[ToLocation]=" & Me._db.CreateSqlParameterName(ToLocationColumnName) & ", " & _
               "[BidDate]=" & Me._db.CreateSqlParameterName(BidDateColumnName) & ", " & _
               "[Comment]=" & Me._db.CreateSqlParameterName(CommentColumnName) & ", " & _
               "[Verify1]=" & Me._db.CreateSqlParameterName(Verify1ColumnName) & ", " & _
               "[Verify2]=" & Me._db.CreateSqlParameterName(Verify2ColumnName) & ", " & _
               "[Verify3]=" & Me._db.CreateSqlParameterName(Verify3ColumnName) & ", " & _
               "[BasePrices]=" & Me._db.CreateSqlParameterName(BasePricesColumnName) & ", " & _
               "[LastActivity]=" & Me._db.CreateSqlParameterName(LastActivityColumnName) & ", " & _
               "[Discount]=" & Me._db.CreateSqlParameterName(DiscountColumnName) & ", " & _
               "[JobNum]=" & Me._db.CreateSqlParameterName(JobNumColumnName) & ", " & _
               "[PONum]=" & Me._db.CreateSqlParameterName(PONumColumnName) & _
               " WHERE " & _
               "[Bid_ID]=" & Me._db.CreateSqlParameterName(Bid_IDColumnName)

		Dim cmd As IDbCommand = Me._db.CreateCommand(sql)
		Me.AddParameter(cmd, Company_IDColumnName, value.Company_ID)
		Me.AddParameter(cmd, FromLocationColumnName, value.FromLocation)
           Me.AddParameter(cmd, ToLocationColumnName, value.ToLocation)
           Me.AddParameter(cmd, BidDateColumnName, value.BidDate)
           Me.AddParameter(cmd, CommentColumnName, value.Comment)
           Me.AddParameter(cmd, Verify1ColumnName, value.Verify1)
           Me.AddParameter(cmd, Verify2ColumnName, value.Verify2)
           Me.AddParameter(cmd, Verify3ColumnName, value.Verify3)
           Me.AddParameter(cmd, BasePricesColumnName, value.BasePrices)
           Me.AddParameter(cmd, LastActivityColumnName, value.LastActivity)
           Me.AddParameter(cmd, DiscountColumnName, value.Discount)
           Me.AddParameter(cmd, JobNumColumnName, value.JobNum)
           Me.AddParameter(cmd, PONumColumnName, value.PONum)
		' Bid_ID is added last because its placeholder is last, in the WHERE clause. It
		' selects the row and is never changed.
		Me.AddParameter(cmd, Bid_IDColumnName, value.Bid_ID)
		' Any nonzero count gives True. An unknown Bid_ID matches no row and returns False
		' without an exception.
		Return (0 <> cmd.ExecuteNonQuery())
	End Function

	''' <summary>
	''' Updates a <b>typed</b> <see cref="DataTable"/> with the underlying database table.
	''' </summary>
	''' <param name="table">The <see cref="DataTable"/> to be updated.</param>
	''' <remarks>This method will automatically call <see cref="DataTable.AcceptChanges"/>.</remarks>
	Public Overloads Sub Update(ByVal table As DataTable)
		Update(table, True)
	End Sub

	''' <summary>
	''' Updates a <b>typed</b> <see cref="DataTable"/> with the underlying database table.
	''' </summary>
	''' <param name="table">The <see cref="DataTable"/> to be updated.</param>
	''' <param name="acceptChanges">Specifies if it should automatically call <see cref="DataTable.AcceptChanges"/>.</param>
	Public Overridable Overloads Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
		Dim row As DataRow
		Dim rows As DataRowCollection = table.Rows
		' The loop walks backward because AcceptChanges on a deleted row removes it from Rows,
		' and going down keeps the indexes still to visit valid. Unchanged and Detached rows
		' are skipped. Each row is saved by its own command, so a failure stops the loop with
		' higher-index rows already written and lower-index rows untouched.
		For i As Integer = rows.Count - 1 To 0 Step -1
			row = rows(i)
			Select Case row.RowState
				Case DataRowState.Added
					' The key that Insert assigns goes to the temporary tblBidRow and is then
					' copied back to the DataRow, replacing its locally generated Bid_ID. With
					' acceptChanges False the row stays Added, so a later call inserts it
					' again.
					Dim inserted As tblBidRow = Me.MapRow(row)
					Me.Insert(inserted)
					ITSDB.SetInsertedKey(row, Bid_IDColumnName, inserted.Bid_ID)
					If acceptChanges Then row.AcceptChanges()
				Case DataRowState.Deleted
					' A deleted row's current values cannot be read, so the delete is undone
					' first to get at the original Bid_ID.
					row.RejectChanges()
					Try
						' The Boolean result is ignored, so the row is removed locally even
						' when no database row matched.
						Me.DeleteByPrimaryKey(CType(row(Bid_IDColumnName), Integer))
					Finally
						' This runs even if the database delete throws, so the row always goes
						' back to the Deleted state.
						row.Delete()
					End Try
					' On a Deleted row this removes the row from the table, which is why the
					' loop runs backward.
					If acceptChanges Then row.AcceptChanges()
				Case DataRowState.Modified
					' The result is ignored, so a row whose Bid_ID no longer exists is
					' accepted without error.
					Me.Update(Me.MapRow(row))
					If acceptChanges Then row.AcceptChanges()
			End Select
		Next
	End Sub

	''' <summary>
	''' Deletes a specific <see cref="tblBidRow"/> from the underlying database table.
	''' </summary>
	''' <param name="value">The <see cref="tblBidRow"/> to be deleted.</param>
	''' <returns>true if the record was deleted; false otherwise.</returns>
	Public Overloads Function Delete(ByVal value As tblBidRow) As Boolean
		' Only Bid_ID is used, and the other fields do not need to match.
		Return Me.DeleteByPrimaryKey(value.Bid_ID)
	End Function

	''' <summary>
	''' Deletes the <see cref="tblBidRow"/> with the specified primary key from the underlying database table.
	''' </summary>
	''' <param name="bid_ID">The Bid_ID of the data row to be deleted.</param>
	''' <returns>true if the record was deleted; false otherwise.</returns>
	Public Overridable Overloads Function DeleteByPrimaryKey(ByVal bid_ID As Integer) As Boolean
		Dim whereSql As String = "[Bid_ID]=" & Me._db.CreateSqlParameterName(Bid_IDColumnName)
		Dim cmd As IDbCommand = Me.CreateDeleteCommand(whereSql)
		Me.AddParameter(cmd, Bid_IDColumnName, bid_ID)
		' A positive count is required. When no row matches, the method returns False rather
		' than throwing.
		Return (0 < cmd.ExecuteNonQuery())
	End Function

	''' <summary>
	''' Deletes a set of <see cref="tblBidRow"/> records based on the specified WHERE clause.
	''' </summary>
	''' <param name="whereSql">A SQL WHERE clause used to filter records. Cannot be null.</param>
	''' <returns>The number of rows affected.</returns>
	Public Overloads Function Delete(ByVal whereSql As String) As Integer
		' A null or empty whereSql removes every row in the table, and DeleteAll relies on
		' this.
		Dim cmd As IDbCommand = Me.CreateDeleteCommand(whereSql)
		Return cmd.ExecuteNonQuery()
	End Function

	''' <summary>
	''' Creates a <see cref="IDbCommand"/> that can be used to delete records from
	''' the underlying database table. Executing the command is not the 
	''' responsibility of the <see cref="tblBidCollection"/>.
	''' </summary>
	''' <param name="whereSql">
	''' A SQL WHERE clause used to filter the records. Can be null, meaning all rows
	''' must be deleted from the database table.
	''' </param>
	''' <returns>An open <see cref="IDbCommand"/>.</returns>
	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
		Dim sql As String = "DELETE FROM [dbo].[tblBid]"
		' whereSql follows the same raw-text rule as in CreateGetCommand: it is inserted as
		' is, and null or empty means no WHERE clause.
		If whereSql IsNot Nothing AndAlso 0 < whereSql.Length Then sql &= " WHERE " & whereSql
		Return Me._db.CreateCommand(sql)
	End Function

	''' <summary>
	''' Deletes <b>all</b> records from the underlying database table.
	''' </summary>
	''' <returns>The number of rows affected.</returns>
	Public Overloads Function DeleteAll() As Integer
		' The empty string produces a DELETE with no WHERE clause.
		Return Me.Delete("")
	End Function

	#End Region

	#Region "Mapping Functions: Reader <-> DataTable <-> DataRow <-> tblBidRow"


	#Region "Mapping: IDataReader -> tblBidRow"

	''' <summary>
	''' Loads a set of <see cref="tblBidRow"/> records from a <see cref="IDataReader"/> as an array.
	''' </summary>
	''' <param name="command">The <see cref="IDbCommand"/> to execute. The data reader returned 
	''' by the command execution is iterated and mapped to a new <see cref="tblBidRow"/> array. 
	''' Once mapping is performed, the reader is closed.</param>
	''' <returns>An array of <see cref="tblBidRow"/> objects.</returns>
	Protected Function MapRecords(ByVal command As IDbCommand) As tblBidRow()
		' The Using block closes the reader once mapping returns or throws.
		Using reader As IDataReader = Me._db.ExecuteReader(command)
			Return Me.MapRecords(reader)
		End Using
	End Function

	''' <overloads>Loads a set of <see cref="tblBidRow"/> records from a <see cref="IDataReader"/> as an array.</overloads>
	''' <summary>
	''' Loads <b>all</b> available records from the data reader as an array.
	''' </summary>
	''' <param name="reader">The <see cref="IDataReader"/> to be loaded. Once mapping is performed, the reader is closed.</param>
	''' <returns>An array of <see cref="tblBidRow"/> objects.</returns>
	Protected Function MapRecords(ByVal reader As IDataReader) As tblBidRow()
		' A count of -1 skips counting, and a length of Integer.MaxValue maps every row.
		Return Me.MapRecords(reader, 0, Integer.MaxValue, -1)
	End Function

	''' <summary>
	''' Maps a set of <see cref="tblBidRow"/> records from an <see cref="IDataReader"/> as an array.
	''' </summary>
	''' <param name="reader">An open <see cref="IDataReader"/>.</param>
	''' <param name="startIndex">Specifies the starting index of the first record to be mapped.</param>
	''' <param name="length">Specifies the maximum number of records to be mapped.</param>
	''' <param name="totalRecordCount">
	''' If unknown when the method is called, totalRecordCount must be set to -1.
	''' This parameter is set to the total record count or remains at -1 if the total record count 
	''' is higher than <see cref="Int32.MaxValue"/> (i.e. a big number !).
	''' </param>
	''' <returns>An array of <see cref="tblBidRow"/> objects.</returns>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblBidRow()
		' Both bounds are checked before the reader is touched, so invalid paging leaves the
		' reader unread.
		If startIndex < 0 Then
			Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If length < 0 Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		' Ordinals are looked up once, before the loop. GetOrdinal throws if the result set
		' lacks any of these columns, so an overridden CreateGetCommand must still return all
		' of them.
		Dim schema As IDataRecord = reader
		Dim Bid_IDColumn As Integer = schema.GetOrdinal(Bid_IDColumnName)
		Dim Company_IDColumn As Integer = schema.GetOrdinal(Company_IDColumnName)
		Dim FromLocationColumn As Integer = schema.GetOrdinal(FromLocationColumnName)
		Dim ToLocationColumn As Integer = schema.GetOrdinal(ToLocationColumnName)
		Dim BidDateColumn As Integer = schema.GetOrdinal(BidDateColumnName)
		Dim CommentColumn As Integer = schema.GetOrdinal(CommentColumnName)
		Dim Verify1Column As Integer = schema.GetOrdinal(Verify1ColumnName)
		Dim Verify2Column As Integer = schema.GetOrdinal(Verify2ColumnName)
		Dim Verify3Column As Integer = schema.GetOrdinal(Verify3ColumnName)
		Dim BasePricesColumn As Integer = schema.GetOrdinal(BasePricesColumnName)
		Dim LastActivityColumn As Integer = schema.GetOrdinal(LastActivityColumnName)
           Dim DiscountColumn As Integer = schema.GetOrdinal(DiscountColumnName)
           Dim JobNumColumn As Integer = schema.GetOrdinal(JobNumColumnName)
           Dim PONumColumn As Integer = schema.GetOrdinal(PONumColumnName)
		Dim resultCollection As New ArrayList
		' recordIndex counts rows relative to the page. It starts at -startIndex, so the row
		' at zero-based position startIndex becomes 1. With startIndex 10 and length 5, rows
		' 10 to 14 map to recordIndex 1 to 5.
		Dim recordIndex As Integer = -startIndex
		While reader.Read
			recordIndex += 1
			' Rows before the page (recordIndex 0 or less) and after it (above length) are
			' read but not mapped. With length 0 nothing is mapped and the early exit never
			' fires, so every row is read.
			If (0 < recordIndex And recordIndex <= length) Then
				Dim newTmp As New tblBidRow
				' The row is added to the list before its fields are set. If a conversion
				' below throws, the exception leaves the method and the partial list is
				' dropped.
				resultCollection.Add(newTmp)
				' Convert.ToString turns a NULL text column into an empty string, but ToInt32,
				' ToDateTime and ToBoolean throw on NULL. The integer, date and flag columns
				' must therefore not hold NULL.
				newTmp.Bid_ID = Convert.ToInt32(reader.GetValue(Bid_IDColumn))
				newTmp.Company_ID = Convert.ToInt32(reader.GetValue(Company_IDColumn))
				newTmp.FromLocation = Convert.ToString(reader.GetValue(FromLocationColumn))
                   newTmp.ToLocation = Convert.ToString(reader.GetValue(ToLocationColumn))
                   newTmp.BidDate = Convert.ToDateTime(reader.GetValue(BidDateColumn))
                   newTmp.Comment = Convert.ToString(reader.GetValue(CommentColumn))
                   newTmp.Verify1 = Convert.ToString(reader.GetValue(Verify1Column))
                   newTmp.Verify2 = Convert.ToString(reader.GetValue(Verify2Column))
                   newTmp.Verify3 = Convert.ToString(reader.GetValue(Verify3Column))
                   newTmp.BasePrices = Convert.ToBoolean(reader.GetValue(BasePricesColumn))
                   newTmp.LastActivity = Convert.ToString(reader.GetValue(LastActivityColumn))
                   newTmp.Discount = Convert.ToBoolean(reader.GetValue(DiscountColumn))
                   newTmp.JobNum = Convert.ToString(reader.GetValue(JobNumColumn))
                   newTmp.PONum = Convert.ToString(reader.GetValue(PONumColumn))
				' Only a totalRecordCount of 0 on entry keeps reading past the page to count
				' the rest. Any other value stops the loop as soon as the page is full.
				If recordIndex = length And totalRecordCount <> 0 Then Exit While
			End If
		End While
		' After a full read, recordIndex + startIndex equals the number of rows read. For
		' example, with startIndex 10 and 37 rows, recordIndex ends at 27 and the total is 37.
		' Any other entry value comes back as -1, even when the loop reached the end.
		If totalRecordCount = 0 Then totalRecordCount = recordIndex + startIndex Else totalRecordCount = -1
		Return CType(resultCollection.ToArray(GetType(tblBidRow)), tblBidRow())
	End Function

	#End Region

	#Region "Mapping: IDataReader -> DataTable"

	''' <summary>
	''' Loads a set of <see cref="tblBidRow"/> records from a <see cref="IDataReader"/> as a <see cref="DataTable"/>.
	''' </summary>
	''' <param name="command">The <see cref="IDbCommand"/> to execute. The data reader returned 
	''' by the command execution is iterated and mapped to a new <see cref="DataTable"/>. 
	''' Once mapping is performed, the reader is closed.</param>
	''' <returns>A new <see cref="DataTable"/> containing the queried records.</returns>
	Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
		Using reader As IDataReader = Me._db.ExecuteReader(command)
			Return Me.MapRecordsToDataTable(reader)
		End Using
	End Function

	''' <overloads>Loads a set of <see cref="tblBidRow"/> records from a <see cref="IDataReader"/> as a <see cref="DataTable"/>.</overloads>
	''' <summary>
	''' Loads <b>all</b> available records from a <see cref="IDataReader"/> as a <see cref="DataTable"/>.
	''' </summary>
	''' <param name="reader">The <see cref="IDataReader"/> to be loaded. Once mapping is performed, the reader is closed.</param>
	''' <returns>A new <see cref="DataTable"/> containing the queried records.</returns>
	Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
		' Passing 0 asks for the total, and a length of Integer.MaxValue reads every row
		' anyway. The resulting count is discarded.
		Return Me.MapRecordsToDataTable(reader, 0, Integer.MaxValue, 0)
	End Function

	''' <summary>
	''' Loads a set of <see cref="tblBidRow"/> records from a <see cref="IDataReader"/> as a <see cref="DataTable"/>.
	''' </summary>
	''' <param name="reader">An open <see cref="DbDataReader"/>.</param>
	''' <param name="startIndex">Specifies the starting index of the first record to be mapped.</param>
	''' <param name="length">Specifies the maximum number of records to be mapped.</param>
	''' <param name="totalRecordCount">
	''' If unknown when the method is called, totalRecordCount must be set to -1.
	''' This parameter is set to the total record count or remains at -1 if the total record count 
	''' is higher than <see cref="Int32.MaxValue"/> (i.e. a big number !).
	''' </param>
	''' <returns>A new <see cref="DataTable"/> containing the queried records.</returns>
	''' <remarks>
	''' This inheritable function is called by all other DataTable mapping functions. 
	''' You can take control of the mapping process by overriding this method.
	''' This is highly recommended over overriding other DataTable mapping functions
	''' as it is used by mostly of them. One exception is <see cref="Update"/> which has direct
	''' access to the row during mapping. 
	''' </remarks>
	Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		If startIndex < 0 Then
			Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		End If
		If length < 0 Then
			Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
		End If
		' The value buffer is sized from the reader, not the table, so the result set must
		' have the same columns that CreateDataTable defines.
		Dim fieldCount As Integer = reader.FieldCount
		Dim recordIndex As Integer = -startIndex
		Dim table As DataTable = Me.CreateDataTable
		' BeginLoadData suspends constraint checks and index upkeep while rows load, and
		' EndLoadData below turns them back on.
		table.BeginLoadData()
		' One buffer is reused for every row, and LoadDataRow copies the values into each new
		' row.
		Dim values(fieldCount - 1) As Object
		While reader.Read
			recordIndex += 1
			If (0 < recordIndex And recordIndex <= length) Then
				reader.GetValues(values)
				' Values are matched to columns by position, not by name. True marks each row
				' Unchanged, so a later Update(table) sends only rows changed after loading.
				' The table has no primary key, so every call adds a new row.
				table.LoadDataRow(values, True)
				If recordIndex = length And totalRecordCount <> 0 Then Exit While
			End If
		End While
		' The deferred constraints are checked here, so a duplicate Bid_ID or a NULL in a
		' non-null column throws at this point.
		table.EndLoadData()
		' The count follows the same rule as in MapRecords.
		If totalRecordCount = 0 Then totalRecordCount = recordIndex + startIndex Else totalRecordCount = -1
		Return table
	End Function

	#End Region

	#Region "Mapping: DataRow -> tblBidRow"

	''' <overloads>Maps a <b>typed</b> <see cref="DataRow"/> to an instance of <see cref="tblBidRow"/>.</overloads>
	''' <summary>
	''' Maps a <b>typed</b> <see cref="DataRow"/> to an instance of <see cref="tblBidRow"/>.
	''' </summary>
	''' <param name="row">The <see cref="DataRow"/> to be mapped.</param>
	''' <returns>A new <see cref="tblBidRow"/> object.</returns>
	Protected Overridable Function MapRow(ByVal row As DataRow) As tblBidRow
		' This expects a table built like CreateDataTable, with every column named by the
		' constants present in row.Table.
		Dim mappedObject As New tblBidRow
		Dim table As DataTable = row.Table
		Dim column As DataColumn
		column = table.Columns(Bid_IDColumnName)
		' A NULL column leaves the field at its default (0, Nothing, Date.MinValue or False)
		' rather than failing.
		If Not row.IsNull(column) Then mappedObject.Bid_ID = CType(row(column), Integer)
		column = table.Columns(Company_IDColumnName)
		If Not row.IsNull(column) Then mappedObject.Company_ID = CType(row(column), Integer)
		column = table.Columns(FromLocationColumnName)
		If Not row.IsNull(column) Then mappedObject.FromLocation = CType(row(column), String)
           column = table.Columns(ToLocationColumnName)
           If Not row.IsNull(column) Then mappedObject.ToLocation = CType(row(column), String)
           column = table.Columns(BidDateColumnName)
           If Not row.IsNull(column) Then mappedObject.BidDate = CType(row(column), Date)
           column = table.Columns(CommentColumnName)
           If Not row.IsNull(column) Then mappedObject.Comment = CType(row(column), String)
           column = table.Columns(Verify1ColumnName)
           If Not row.IsNull(column) Then mappedObject.Verify1 = CType(row(column), String)
           column = table.Columns(Verify2ColumnName)
           If Not row.IsNull(column) Then mappedObject.Verify2 = CType(row(column), String)
           column = table.Columns(Verify3ColumnName)
           If Not row.IsNull(column) Then mappedObject.Verify3 = CType(row(column), String)
           column = table.Columns(BasePricesColumnName)
           If Not row.IsNull(column) Then mappedObject.BasePrices = CType(row(column), Boolean)
           column = table.Columns(LastActivityColumnName)
           If Not row.IsNull(column) Then mappedObject.LastActivity = CType(row(column), String)
           column = table.Columns(DiscountColumnName)
           If Not row.IsNull(column) Then mappedObject.Discount = CType(row(column), Boolean)
           column = table.Columns(JobNumColumnName)
           If Not row.IsNull(column) Then mappedObject.JobNum = CType(row(column), String)
           column = table.Columns(PONumColumnName)
           If Not row.IsNull(column) Then mappedObject.PONum = CType(row(column), String)
		Return mappedObject
	End Function

	#End Region

	#Region "Mapping: private DataTable utility functions"

	''' <summary>
	''' Creates a <see cref="DataTable"/> object with the appropriate columns for mapping all records.
	''' </summary>
	''' <returns>A new strongly typed <see cref="DataTable"/>.</returns>
	Protected Overridable Function CreateDataTable() As DataTable
		' The column order here must match the SELECT * order of tblBid, since
		' MapRecordsToDataTable loads by position.
		Dim tmp As DataColumn
		Dim newTable As New DataTable
		newTable.TableName = "tblBid"
		tmp = newTable.Columns.Add(Bid_IDColumnName, GetType(Integer))
		tmp.AllowDBNull = False
		tmp.ReadOnly = True
		tmp.Unique = True
		' AutoIncrement gives rows added to this table local keys counting down from -1.
		' These keys are never sent to the database, because Insert leaves Bid_ID out.
		tmp.AutoIncrement = True
		tmp.AutoIncrementSeed = -1
		tmp.AutoIncrementStep = -1
		tmp = newTable.Columns.Add(Company_IDColumnName, GetType(Integer))
		tmp.AllowDBNull = False
		tmp = newTable.Columns.Add(FromLocationColumnName, GetType(String))
		' MaxLength limits only the values set on rows of this table: 50 for the locations, 25
		' for Comment, 3 for each verify field, 4 for LastActivity and 10 for the job and
		' order numbers. tblBidRow objects passed to Insert or Update are not checked against
		' these limits.
		tmp.MaxLength = 50
		tmp.AllowDBNull = False
		tmp = newTable.Columns.Add(ToLocationColumnName, GetType(String))
		tmp.MaxLength = 50
		tmp.AllowDBNull = False
		tmp = newTable.Columns.Add(BidDateColumnName, GetType(Date))
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(CommentColumnName, GetType(String))
           tmp.MaxLength = 25
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(Verify1ColumnName, GetType(String))
           tmp.MaxLength = 3
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(Verify2ColumnName, GetType(String))
           tmp.MaxLength = 3
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(Verify3ColumnName, GetType(String))
           tmp.MaxLength = 3
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(BasePricesColumnName, GetType(Boolean))
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(LastActivityColumnName, GetType(String))
           tmp.MaxLength = 4
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(DiscountColumnName, GetType(Boolean))
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(JobNumColumnName, GetType(String))
           tmp.MaxLength = 10
           tmp.AllowDBNull = False
           tmp = newTable.Columns.Add(PONumColumnName, GetType(String))
           tmp.MaxLength = 10
           tmp.AllowDBNull = False
		Return newTable
	End Function

	#End Region

	#End Region

	#Region "Parameter Management"

	''' <summary>
	''' Adds a new <see cref="IDbDataParameter"/> to a <see cref="IDbCommand"/>.
	''' </summary>
	''' <param name="cmd">The command to which the parameter is added.</param>
	''' <param name="paramName">The name of the column to map to.</param>
	''' <param name="value">The value to be added. Can be null.</param>
	''' <returns>A new <see cref="IDbDataParameter"/> object.</returns>
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
		' Each column name maps to its DbType here. Every column used by Insert, Update or the
		' key lookups needs a Case, and a new column without one fails with the
		' ArgumentException below.
		Select Case paramName
			Case Bid_IDColumnName
				Return Me._db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case Company_IDColumnName
				Return Me._db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case FromLocationColumnName
				Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case ToLocationColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case BidDateColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.DateTime, value)
               Case CommentColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case Verify1ColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case Verify2ColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case Verify3ColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case BasePricesColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.Boolean, value)
               Case LastActivityColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case DiscountColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.Boolean, value)
               Case JobNumColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
               Case PONumColumnName
                   Return Me._db.AddParameter(cmd, paramName, DbType.String, value)
			Case Else
				Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
		End Select
	End Function

	#End Region

End Class

''' <summary>
''' Strongly typed <see cref="tblBidRow"/> collection class.
''' </summary>
''' <seealso cref="tblBidRow"/>
''' <remarks>
''' Use the <see cref="ITSDB.tblBid"/> property to access instances of this class.
''' </remarks>
Public Class tblBidCollection
	Inherits tblBidCollection_Base


	#Region "Constructors"

	''' <summary>
	''' Creates a new <see cref="tblBidCollection"/> instance.
	''' </summary>
	''' <remarks>
	''' At run time, use the <see cref="ITSDB.tblBid"/> property to access instances.
	''' </remarks>
	Friend Sub New(ByVal db As ITSDB)
		' The constructor is Friend, so only this assembly can create instances. The base
		' constructor stores the db argument for all later commands.
		MyBase.New(db)
	End Sub

	#End Region

End Class

#End Region
