' Reads and writes rows of the [dbo].[tblBid_Detail] table through an ITSDB instance, returning
' them either as typed tblBid_DetailRow arrays or as DataTables shaped by CreateDataTable. Reads
' and deletes go through CreateGetCommand or CreateDeleteCommand, which append caller-supplied
' WHERE and ORDER BY text. Query results flow through the MapRecords or MapRecordsToDataTable
' overloads, which skip, take and count reader records the same way. Writes bind values through
' AddParameter, which picks a DbType for each column-name constant, and Insert reads back the
' generated key with SELECT @@IDENTITY. Update(DataTable) joins both sides: MapRow turns changed
' DataRows into row objects, which are then inserted, updated or deleted according to their
' RowState.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections
Imports System.Data

''' <summary>
''' Holds no state except the ITSDB given to the constructor. Being MustInherit, it is used through
''' a subclass, which can replace any Overridable member, such as the command builders, to change
''' the SQL that the public methods send.
''' </summary>
Public MustInherit Class tblBid_DetailCollection_Base

    ''' <summary>
    ''' Every command this class builds, runs or binds goes through the db passed here. The
    ''' constructor does not check it for Nothing, so a missing db only shows up when the first
    ''' command is built.
    ''' </summary>
    Public Sub New(ByVal db As ITSDB)
        MyBase.New
        _db = db
    End Sub

    ''' <summary>
    ''' Gives subclasses the same ITSDB, so their own queries go through the same object as the base
    ''' methods.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

    '--------------------------------------------------------------------------------
    ' tblBid_DetailRow[] GetAll();
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns all rows from the tblBid_Detail table that match the criteria 'No criteria'.
    ''' </summary>
    ''' <returns>
    ''' A typed array of tblBid_DetailRow objects.
    ''' </returns>
    Public Overridable Function GetAll() As tblBid_DetailRow()
        ' Reads every row of the unfiltered, unsorted SELECT. On an empty table the result is an
        ' array of length zero, not Nothing.
        Return MapRecords(CreateGetAllCommand)
    End Function

    Public Overridable Function GetAllAsDataTable() As DataTable
        ' Runs the same query as GetAll, but values are loaded by position into the schema from
        ' CreateDataTable and the rows come back accepted, so their RowState is Unchanged.
        Return MapRecordsToDataTable(CreateGetAllCommand)
    End Function

    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        ' Passing Nothing for both clauses makes CreateGetCommand leave out WHERE and ORDER BY, so
        ' the database decides the row order.
        Return CreateGetCommand(Nothing, Nothing)
    End Function

    '--------------------------------------------------------------------------------
    ' tblBid_DetailRow[] GetAsArray(...);
    '--------------------------------------------------------------------------------
    Public Function GetRow(ByVal whereSql As String) As tblBid_DetailRow
        ' Asks for one record starting at index 0. The -1 count makes MapRecords stop after that
        ' first record instead of reading the rest, and an empty result yields Nothing.
        Dim recs() As tblBid_DetailRow = GetAsArray(whereSql, Nothing, 0, 1, -1)

        If recs.Length = 0 Then Return Nothing
        
        Return recs(0)
    End Function

    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblBid_DetailRow()
        ' Integer.MaxValue as the length takes every row, so the early exit never fires and the -1
        ' count is only a discarded value.
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, -1)
    End Function

    ''' <summary>
    ''' The reader is disposed in the Finally block whether mapping succeeds or throws. To page with
    ''' a total, pass totalRecordCount = 0: with 7 matching rows, startIndex 2 and length 3, rows 3
    ''' to 5 are returned and totalRecordCount becomes 7. Any other value stops reading after the
    ''' page and comes back as -1.
    ''' </summary>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblBid_DetailRow()
        Dim reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
        Try
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        Finally
            reader.Dispose
        End Try
    End Function

    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, -1)
    End Function

    ''' <summary>
    ''' Follows the same paging and counting rules as the typed GetAsArray overload. The difference
    ''' is that values are copied by position into a DataTable rather than mapped by column name
    ''' into row objects.
    ''' </summary>
    Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        Dim reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
        Try
            Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        Finally
            reader.Dispose
        End Try
    End Function

    ''' <summary>
    ''' whereSql and orderBySql are put into the statement as raw SQL text, not as parameters, so
    ''' they must already be valid SQL for this table, with any literal values quoted by the caller.
    ''' Nothing or a zero-length string leaves the clause out. Example: "[Bid_ID]=5" and "[Type]"
    ''' give SELECT * FROM [dbo].[tblBid_Detail] WHERE [Bid_ID]=5 ORDER BY [Type].
    ''' </summary>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        ' SELECT * returns every column. MapRecords finds those columns by name, but
        ' MapRecordsToDataTable takes them by position.
        Dim commandText As String = "SELECT * FROM [dbo].[tblBid_Detail]"

        If (whereSql Is Nothing) = False AndAlso whereSql.Length > 0 Then
            commandText = (commandText & (" WHERE " & whereSql))
        End If

        If (orderBySql Is Nothing) = False AndAlso orderBySql.Length > 0 Then
            commandText = (commandText & (" ORDER BY " & orderBySql))
        End If

        Return _db.CreateCommand(commandText)
    End Function

    '--------------------------------------------------------------------------------
    ' tblBid_DetailRow GetBy[PrimaryKey](...);
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the single row from the tblBid_Detail table that matches the primary key values that were passed in.
    ''' </summary>
    ''' <returns>
    ''' A single tblBid_DetailRow object.
    ''' </returns>
    Public Overridable Function GetByPrimaryKey(ByVal bid_Detail_ID As Integer) As tblBid_DetailRow
        ' The key is bound as a parameter, not as text. CreateSqlParameterName builds the
        ' placeholder from the column name, and AddParameter binds the value under that same name
        ' as an Int32.
        Dim whereSql As String = ("[Bid_Detail_ID]=" & _db.CreateSqlParameterName(Bid_Detail_IDColumnName))
        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        AddParameter(cmd, Bid_Detail_IDColumnName, bid_Detail_ID)
        ' MapRecords reads every match. Only the first row is returned if there are several, and
        ' Nothing when no row has that key.
        Dim recs() As tblBid_DetailRow = MapRecords(cmd)
        If recs.Length = 0 Then Return Nothing
        Return recs(0)
    End Function

    '--------------------------------------------------------------------------------
    ' void Insert(tblBid_DetailRow value);
    '--------------------------------------------------------------------------------
    Public Overridable Sub Insert(ByVal value As tblBid_DetailRow)
        ' Bid_Detail_ID is not in the column list, so the database supplies it. The SELECT
        ' @@IDENTITY appended after the INSERT makes the batch return the new key as its scalar
        ' result. The sixteen placeholders follow the column list, and the AddParameter calls
        ' below add them in the same order.
        Dim cmd As IDbCommand = _db.CreateCommand(("INSERT INTO [dbo].[tblBid_Detail] ([Bid_ID], [Type], [MaterialRate], [Rate2], [Miles], [DriverRate], [MaterialCode], [TruckRate], [OTRate], [BrokerRate], [TaxTrucking], [MaterialRateUnit], [DriverRateUnit], [TruckRateUnit], [OTRateUnit], [BrokerRateUnit]) VALUES (" & (_db.CreateSqlParameterName(Bid_IDColumnName) & (", " & (_db.CreateSqlParameterName(TypeColumnName) & (", " & (_db.CreateSqlParameterName(MaterialRateColumnName) & (", " & (_db.CreateSqlParameterName(Rate2ColumnName) & (", " & (_db.CreateSqlParameterName(MilesColumnName) & (", " & (_db.CreateSqlParameterName(DriverRateColumnName) & (", " & (_db.CreateSqlParameterName(MaterialCodeColumnName) & (", " & (_db.CreateSqlParameterName(TruckRateColumnName) & (", " & (_db.CreateSqlParameterName(OTRateColumnName) & (", " & (_db.CreateSqlParameterName(BrokerRateColumnName) & (", " & (_db.CreateSqlParameterName(TaxTruckingColumnName) & (", " & (_db.CreateSqlParameterName(MaterialRateUnitColumnName) & (", " & (_db.CreateSqlParameterName(DriverRateUnitColumnName) & (", " & (_db.CreateSqlParameterName(TruckRateUnitColumnName) & (", " & (_db.CreateSqlParameterName(OTRateUnitColumnName) & (", " & (_db.CreateSqlParameterName(BrokerRateUnitColumnName) & ");SELECT @@IDENTITY")))))))))))))))))))))))))))))))))
        ' Every column except Rate2 and TaxTrucking is bound directly. Those two are sent as
        ' DBNull when the row reports them null, and they are also the only nullable columns in
        ' CreateDataTable.
        AddParameter(cmd, Bid_IDColumnName, value.Bid_ID)
        AddParameter(cmd, TypeColumnName, value.Type)
        AddParameter(cmd, MaterialRateColumnName, value.MaterialRate)
        If value.IsRate2Null Then
            AddParameter(cmd, Rate2ColumnName, DBNull.Value)
        Else
            AddParameter(cmd, Rate2ColumnName, value.Rate2)
        End If
        AddParameter(cmd, MilesColumnName, value.Miles)
        AddParameter(cmd, DriverRateColumnName, value.DriverRate)
        AddParameter(cmd, MaterialCodeColumnName, value.MaterialCode)
        AddParameter(cmd, TruckRateColumnName, value.TruckRate)
        AddParameter(cmd, OTRateColumnName, value.OTRate)
        AddParameter(cmd, BrokerRateColumnName, value.BrokerRate)
        If value.IsTaxTruckingNull Then
            AddParameter(cmd, TaxTruckingColumnName, DBNull.Value)
        Else
            AddParameter(cmd, TaxTruckingColumnName, value.TaxTrucking)
        End If
        AddParameter(cmd, MaterialRateUnitColumnName, value.MaterialRateUnit)
        AddParameter(cmd, DriverRateUnitColumnName, value.DriverRateUnit)
        AddParameter(cmd, TruckRateUnitColumnName, value.TruckRateUnit)
        AddParameter(cmd, OTRateUnitColumnName, value.OTRateUnit)
        AddParameter(cmd, BrokerRateUnitColumnName, value.BrokerRateUnit)

        ' ExecuteScalar runs the INSERT and the SELECT together, and Convert.ToInt32 turns the
        ' returned identity into the key stored in the caller's object. If the batch throws, the
        ' assignment is never reached and the object's key is left as it was.
        value.Bid_Detail_ID = Convert.ToInt32(cmd.ExecuteScalar)
    End Sub

    '--------------------------------------------------------------------------------
    ' bool Update(tblBid_DetailRow value);
    '--------------------------------------------------------------------------------
    Public Overridable Function Update(ByVal value As tblBid_DetailRow) As Boolean
        ' Rewrites all sixteen non-key columns from value, not only the changed ones, and finds
        ' the row by Bid_Detail_ID. The key parameter is added last, after the SET values.
        Dim cmd As IDbCommand = _db.CreateCommand(("UPDATE [dbo].[tblBid_Detail] SET [Bid_ID]=" & (_db.CreateSqlParameterName(Bid_IDColumnName) & (", " & ("[Type]=" & (_db.CreateSqlParameterName(TypeColumnName) & (", " & ("[MaterialRate]=" & (_db.CreateSqlParameterName(MaterialRateColumnName) & (", " & ("[Rate2]=" & (_db.CreateSqlParameterName(Rate2ColumnName) & (", " & ("[Miles]=" & (_db.CreateSqlParameterName(MilesColumnName) & (", " & ("[DriverRate]=" & (_db.CreateSqlParameterName(DriverRateColumnName) & (", " & ("[MaterialCode]=" & (_db.CreateSqlParameterName(MaterialCodeColumnName) & (", " & ("[TruckRate]=" & (_db.CreateSqlParameterName(TruckRateColumnName) & (", " & ("[OTRate]=" & (_db.CreateSqlParameterName(OTRateColumnName) & (", " & ("[BrokerRate]=" & (_db.CreateSqlParameterName(BrokerRateColumnName) & (", " & ("[TaxTrucking]=" & (_db.CreateSqlParameterName(TaxTruckingColumnName) & (", " & ("[MaterialRateUnit]=" & (_db.CreateSqlParameterName(MaterialRateUnitColumnName) & (", " & ("[DriverRateUnit]=" & (_db.CreateSqlParameterName(DriverRateUnitColumnName) & (", " & ("[TruckRateUnit]=" & (_db.CreateSqlParameterName(TruckRateUnitColumnName) & (", " & ("[OTRateUnit]=" & (_db.CreateSqlParameterName(OTRateUnitColumnName) & (", " & ("[BrokerRateUnit]=" & (_db.CreateSqlParameterName(BrokerRateUnitColumnName) & (" WHERE " & ("[Bid_Detail_ID]=" & _db.CreateSqlParameterName(Bid_Detail_IDColumnName)))))))))))))))))))))))))))))))))))))))))))))))))))
        AddParameter(cmd, Bid_IDColumnName, value.Bid_ID)
        AddParameter(cmd, TypeColumnName, value.Type)
        AddParameter(cmd, MaterialRateColumnName, value.MaterialRate)
        If value.IsRate2Null Then
            AddParameter(cmd, Rate2ColumnName, DBNull.Value)
        Else
            AddParameter(cmd, Rate2ColumnName, value.Rate2)
        End If
        AddParameter(cmd, MilesColumnName, value.Miles)
        AddParameter(cmd, DriverRateColumnName, value.DriverRate)
        AddParameter(cmd, MaterialCodeColumnName, value.MaterialCode)
        AddParameter(cmd, TruckRateColumnName, value.TruckRate)
        AddParameter(cmd, OTRateColumnName, value.OTRate)
        AddParameter(cmd, BrokerRateColumnName, value.BrokerRate)
        If value.IsTaxTruckingNull Then
            AddParameter(cmd, TaxTruckingColumnName, DBNull.Value)
        Else
            AddParameter(cmd, TaxTruckingColumnName, value.TaxTrucking)
        End If
        AddParameter(cmd, MaterialRateUnitColumnName, value.MaterialRateUnit)
        AddParameter(cmd, DriverRateUnitColumnName, value.DriverRateUnit)
        AddParameter(cmd, TruckRateUnitColumnName, value.TruckRateUnit)
        AddParameter(cmd, OTRateUnitColumnName, value.OTRateUnit)
        AddParameter(cmd, BrokerRateUnitColumnName, value.BrokerRateUnit)
        AddParameter(cmd, Bid_Detail_IDColumnName, value.Bid_Detail_ID)

        ' True when the database reports a non-zero affected count. False means no row had that
        ' Bid_Detail_ID, and no row is created in that case.
        Return CBool((0 <> cmd.ExecuteNonQuery))
    End Function

    Public Sub Update(ByVal table As DataTable)
        ' Accepts changes on each row it writes, so the written rows are left with no pending
        ' changes.
        Update(table, True)
    End Sub

    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim rows As DataRowCollection = table.Rows
        Dim i As Integer
        ' Walks the rows from last to first because accepting a Deleted row removes it from the
        ' DataRowCollection; going backward keeps the indexes of rows not yet visited valid.
        ' Unchanged rows fall through the Select Case. With acceptChanges False every row keeps
        ' its RowState, so a second call would insert the Added rows again.
        For i = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    ' Insert writes the new key into the object built by MapRow, and it is then
                    ' copied back into this DataRow, replacing the key the DataTable gave it.
                    Dim inserted As tblBid_DetailRow = Me.MapRow(row)
                    ' MapRow copies the DataTable's temporary negative key into Bid_Detail_ID.
                    ' Insert never binds that column, so the temporary value does not reach the
                    ' database.
                    Me.Insert(inserted)
                    ITSDB.SetInsertedKey(row, Me.Bid_Detail_IDColumnName, inserted.Bid_Detail_ID)
                    If acceptChanges Then row.AcceptChanges
                Case DataRowState.Deleted
                    ' A Deleted row's current values cannot be read. RejectChanges first restores
                    ' the row to Unchanged with its original values, which makes the key readable.
                    row.RejectChanges
                    Try
                        ' Reads the original key, now that it is accessible. The value must
                        ' convert to Integer.
                        Me.DeleteByPrimaryKey(CType(row(Me.Bid_Detail_IDColumnName),Integer))
                    Finally
                        ' Finally marks the row Deleted again even when the database call throws.
                        ' A failure therefore leaves the DataRow in the state the caller gave it,
                        ' and the exception still propagates.
                        row.Delete
                    End Try
                    If acceptChanges Then row.AcceptChanges
                Case DataRowState.Modified
                    ' MapRow reads the row's current values, and Update writes all columns to the
                    ' database row whose key is taken from them.
                    Me.Update(Me.MapRow(row))
                    If acceptChanges Then row.AcceptChanges
            End Select
        Next i
    End Sub

    '--------------------------------------------------------------------------------
    ' bool Delete(tblBid_DetailRow value);
    '--------------------------------------------------------------------------------
    Public Function Delete(ByVal value As tblBid_DetailRow) As Boolean
        ' Only the key of value is used; the other fields play no part in choosing which row is
        ' deleted.
        Return DeleteByPrimaryKey(value.Bid_Detail_ID)
    End Function

    '--------------------------------------------------------------------------------
    ' bool DeleteBy[PrimaryKey](...);
    '--------------------------------------------------------------------------------
    Public Overridable Function DeleteByPrimaryKey(ByVal bid_Detail_ID As Integer) As Boolean
        ' Uses the same parameterized key filter as GetByPrimaryKey, sent through
        ' CreateDeleteCommand. Returns True when at least one row was removed.
        Dim whereSql As String = ("[Bid_Detail_ID]=" & _db.CreateSqlParameterName(Bid_Detail_IDColumnName))
        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        AddParameter(cmd, Bid_Detail_IDColumnName, bid_Detail_ID)
        Return CBool((0 < cmd.ExecuteNonQuery))
    End Function

    '--------------------------------------------------------------------------------
    ' int Delete(string whereSql);
    '--------------------------------------------------------------------------------
    Public Function Delete(ByVal whereSql As String) As Integer
        ' Returns the affected-row count the provider reports. whereSql is raw SQL, and Nothing or
        ' a zero-length string deletes every row of the table.
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery
    End Function

    ''' <summary>
    ''' As in CreateGetCommand, whereSql is added verbatim. Without it the DELETE has no WHERE
    ''' clause and applies to the whole table.
    ''' </summary>
    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim commandText As String = "DELETE FROM [dbo].[tblBid_Detail]"

        If (whereSql Is Nothing) = False AndAlso whereSql.Length > 0 Then
            commandText = (commandText & (" WHERE " & whereSql))
        End If

        Return _db.CreateCommand(commandText)
    End Function

    '--------------------------------------------------------------------------------
    ' int DeleteAll();
    '--------------------------------------------------------------------------------
    Public Function DeleteAll() As Integer
        ' Passes a zero-length filter, which CreateDeleteCommand treats like Nothing, so the
        ' DELETE has no WHERE clause. Returns the number of rows removed.
        Return Delete("")
    End Function

    '--------------------------------------------------------------------------------
    ' void MapRecord(...);
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from a DbDataReader and returns them in a typed array.
    ''' </summary>
    ''' <remarks>
    ''' This function reads all records and automatically closes the reader when finished.  To read a subset and/or not auto-close the reader, call the overloaded function.
    ''' </remarks>
    ''' <returns>
    ''' A typed array of tblBid_DetailRow objects.
    ''' </returns>
    Protected Function MapRecords(ByVal command As IDbCommand) As tblBid_DetailRow()
        ' Disposal sits in Finally, so the reader is released even when a conversion fails partway
        ' through the mapping.
        Dim reader As IDataReader = _db.ExecuteReader(command)
        Try
            Return MapRecords(reader)
        Finally
            reader.Dispose
        End Try
    End Function

    ''' <include file='doc.xml' path='docs/doc[@for="CollectionBase.MapRecords2"]/*' />
    ''' <param name="reader">
    ''' A tblBid_DetailRow DataReader.
    ''' </param>
    Protected Function MapRecords(ByVal reader As IDataReader) As tblBid_DetailRow()
        ' Takes every row from index 0. With the length at Integer.MaxValue the page limit is
        ' never reached, so the -1 count argument only decides which value gets discarded.
        Return MapRecords(reader, 0, Integer.MaxValue, -1)
    End Function

    ''' <summary>
    ''' Reads records from a DbDataReader, starting with the specified record index, up to the specified maximum record count, and returns them in a typed array.
    ''' </summary>
    ''' <remarks>
    ''' This function does not automatically close the DbDataReader when its finished, so that the reader can be used again recursively.
    ''' </remarks>
    ''' <param name="startIndex">
    ''' A zero-based index of the first record to process.
    ''' </param>
    ''' <param name="length">
    ''' A maximum number of records to return.
    ''' </param>
    ''' <param name="totalRecordCount">
    ''' The total number of records in the data set (regardless of how many are in the current subset).
    ''' </param>
    ''' <returns>
    ''' A typed array of tblBid_DetailRow objects.
    ''' </returns>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblBid_DetailRow()
        ' Both range checks run before the reader is touched, so a bad argument leaves the reader
        ' where it was.
        If (startIndex < 0) Then
            Throw (New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero."))
        End If

        If (length < 0) Then
            Throw (New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero."))
        End If

        ' Ordinals are looked up once by name before the loop, so the SELECT's column order does
        ' not matter here. The result must contain every one of these columns, or the lookup fails
        ' before any row is read.
        Dim bid_Detail_IDColumn As Integer = reader.GetOrdinal(Bid_Detail_IDColumnName)
        Dim bid_IDColumn As Integer = reader.GetOrdinal(Bid_IDColumnName)
        Dim brokerRateColumn As Integer = reader.GetOrdinal(BrokerRateColumnName)
        Dim brokerRateUnitColumn As Integer = reader.GetOrdinal(BrokerRateUnitColumnName)
        Dim driverRateColumn As Integer = reader.GetOrdinal(DriverRateColumnName)
        Dim driverRateUnitColumn As Integer = reader.GetOrdinal(DriverRateUnitColumnName)
        Dim materialCodeColumn As Integer = reader.GetOrdinal(MaterialCodeColumnName)
        Dim materialRateColumn As Integer = reader.GetOrdinal(MaterialRateColumnName)
        Dim materialRateUnitColumn As Integer = reader.GetOrdinal(MaterialRateUnitColumnName)
        Dim milesColumn As Integer = reader.GetOrdinal(MilesColumnName)
        Dim oTRateColumn As Integer = reader.GetOrdinal(OTRateColumnName)
        Dim oTRateUnitColumn As Integer = reader.GetOrdinal(OTRateUnitColumnName)
        Dim rate2Column As Integer = reader.GetOrdinal(Rate2ColumnName)
        Dim taxTruckingColumn As Integer = reader.GetOrdinal(TaxTruckingColumnName)
        Dim truckRateColumn As Integer = reader.GetOrdinal(TruckRateColumnName)
        Dim truckRateUnitColumn As Integer = reader.GetOrdinal(TruckRateUnitColumnName)
        Dim typeColumn As Integer = reader.GetOrdinal(TypeColumnName)
        Dim results As ArrayList = New ArrayList
        ' currentIndex counts records relative to startIndex. It starts at minus startIndex and
        ' each read adds one, so the record at zero-based position startIndex is the first to
        ' reach 1. Example: startIndex 2 and length 3 skip the records at -1 and 0 and map those
        ' at 1, 2 and 3.
        Dim currentIndex As Integer = 0 - startIndex

        Do While reader.Read
            currentIndex = currentIndex + 1
            ' Records outside 1..length are still read, just not mapped. When a full count is
            ' requested, the loop keeps going to the end so those records are counted too.
            If ((currentIndex > 0) And (currentIndex <= length)) Then
                Dim c As tblBid_DetailRow = New tblBid_DetailRow
                ' Adding before filling is harmless because the list holds a reference to the
                ' object. If a conversion below throws, the exception leaves the method and the
                ' partial list is dropped.
                results.Add(c)
                ' Only Rate2 and TaxTrucking are tested for DBNull; when they are null their
                ' properties are not assigned and keep whatever a new tblBid_DetailRow holds.
                ' Every other column is converted directly, matching the AllowDBNull False columns
                ' in CreateDataTable.
                c.Bid_Detail_ID = Convert.ToInt32(reader.GetValue(bid_Detail_IDColumn))
                c.Bid_ID = Convert.ToInt32(reader.GetValue(bid_IDColumn))
                c.Type = Convert.ToString(reader.GetValue(typeColumn))
                c.MaterialRate = Convert.ToDecimal(reader.GetValue(materialRateColumn))
                If Not reader.IsDBNull(rate2Column) Then 
                    c.Rate2 = Convert.ToDecimal(reader.GetValue(rate2Column))
                End If
                c.Miles = Convert.ToInt32(reader.GetValue(milesColumn))
                c.DriverRate = Convert.ToDecimal(reader.GetValue(driverRateColumn))
                c.MaterialCode = Convert.ToInt32(reader.GetValue(materialCodeColumn))
                c.TruckRate = Convert.ToDecimal(reader.GetValue(truckRateColumn))
                c.OTRate = Convert.ToDecimal(reader.GetValue(oTRateColumn))
                c.BrokerRate = Convert.ToDecimal(reader.GetValue(brokerRateColumn))
                If Not reader.IsDBNull(taxTruckingColumn) Then 
                    c.TaxTrucking = Convert.ToBoolean(reader.GetValue(taxTruckingColumn))
                End If
                c.MaterialRateUnit = Convert.ToString(reader.GetValue(materialRateUnitColumn))
                c.DriverRateUnit = Convert.ToString(reader.GetValue(driverRateUnitColumn))
                c.TruckRateUnit = Convert.ToString(reader.GetValue(truckRateUnitColumn))
                c.OTRateUnit = Convert.ToString(reader.GetValue(oTRateUnitColumn))
                c.BrokerRateUnit = Convert.ToString(reader.GetValue(brokerRateUnitColumn))

                ' Stops at the last row of the page unless the caller passed 0 for
                ' totalRecordCount. A 0 asks for every remaining record to be counted.
                If (currentIndex = length) And (0 <> totalRecordCount) Then Exit Do
            End If
        Loop

        ' With 0 passed in, currentIndex + startIndex equals the number of records read: 7 records
        ' with startIndex 2 leave currentIndex at 5, giving 7. Any other value returns -1, both
        ' after an early exit and when the reader ran out first.
        If (0 = totalRecordCount) Then
            totalRecordCount = (currentIndex + startIndex)
        Else
            totalRecordCount = -1
        End If

        ' ToArray with the element type builds a typed array. When no record falls in the page,
        ' the array has length zero, never Nothing.
        Return CType(results.ToArray(GetType(tblBid_DetailRow)),tblBid_DetailRow())

    End Function

    '--------------------------------------------------------------------------------
    ' void MapRecords(...);
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from a DbDataReader, and returns them in a DataTable.
    ''' </summary>
    ''' <remarks>
    ''' This function reads all records and automatically closes the DbDataReader when finished.  To read a subset and/or not auto-close the reader, call the overloaded function.
    ''' </remarks>
    ''' <returns>
    ''' A DataTable filled with the data from the DbDataReader.
    ''' </returns>
    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Dim reader As IDataReader = _db.ExecuteReader(command)
        Try
            Return MapRecordsToDataTable(reader)
        Finally
            reader.Dispose
        End Try
    End Function

    ''' <include file='doc.xml' path='docs/doc[@for="CollectionBase.MapRecords2"]/*' />
    ''' <param name="reader">
    ''' A tblBid_DetailRow DataReader.
    ''' </param>
    ''' <returns>
    ''' A DataTable filled with the data from the DbDataReader.
    ''' </returns>
    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        ' Passes 0 for the count, so the whole reader is always read and counted. With length at
        ' Integer.MaxValue nothing would stop early anyway.
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, 0)
    End Function

    ''' <summary>
    ''' Reads records from a DbDataReader, starting with the specified record index, up to the specified maximum record count, and returns them in a DataTable.
    ''' </summary>
    ''' <remarks>
    ''' This function does not automatically close the DbDataReader when its finished, so that the reader can be used again recursively.
    ''' </remarks>
    ''' <param name="reader">
    ''' A tblBid_DetailRow DataReader.
    ''' </param>
    ''' <param name="startIndex">
    ''' A zero-based index of the first record to process.
    ''' </param>
    ''' <param name="length">
    ''' A maximum number of records to return.
    ''' </param>
    ''' <param name="totalRecordCount">
    ''' The total number of records in the data set (regardless of how many are in the current subset).
    ''' </param>
    ''' <returns>
    ''' A DataTable filled with the data from the DbDataReader.
    ''' </returns>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        If (startIndex < 0) Then
            Throw (New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero."))
        End If

        If (length < 0) Then
            Throw (New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero."))
        End If

        ' One values buffer, sized to the reader's field count, is reused for every record;
        ' GetValues overwrites it each time.
        Dim fieldCount As Integer = reader.FieldCount
        Dim currentIndex As Integer = (0 - startIndex)
        ' CreateDataTable supplies the schema, and values go into its columns by position. The
        ' query's column order must therefore match the order in which columns are added there, so
        ' SELECT * relies on the database table having that same order.
        Dim table As DataTable = Me.CreateDataTable
        ' BeginLoadData suspends constraint checks and notifications while rows load. EndLoadData
        ' below turns them back on and checks the loaded rows, which can throw if a row breaks a
        ' constraint such as Unique on the key.
        table.BeginLoadData
        Dim values() As Object = New Object((fieldCount - 1)) {}

        Do While reader.Read
            currentIndex = (currentIndex + 1)
            If ((currentIndex > 0) And (currentIndex <= length)) Then
                reader.GetValues(values)
                ' Passing True accepts each loaded row, so it starts as Unchanged and
                ' Update(DataTable) skips it until it is edited. The table has no primary key set,
                ' so every call adds a new row instead of merging into an existing one.
                table.LoadDataRow(values, true)
                ' Applies the same early-exit rule as MapRecords: stop at the page end unless a
                ' full count was asked for with 0.
                If (currentIndex = length) And (0 <> totalRecordCount) Then Exit Do
            End If
        Loop

        table.EndLoadData

        If (0 = totalRecordCount) Then
            totalRecordCount = (currentIndex + startIndex)
        Else
            totalRecordCount = -1
        End If

        Return table
    End Function

    '--------------------------------------------------------------------------------
    ' void MapRow(...);
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Deserializes a tblBid_DetailRow object from a DataRow.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblBid_DetailRow
        ' Fills a new object from the row's current values, looking each column up by name, so
        ' every column must exist in the row's table. A null value leaves the matching property
        ' unassigned. The CType casts expect the column types set in CreateDataTable.
        Dim result As tblBid_DetailRow = New tblBid_DetailRow
        Dim table As DataTable = row.Table
        Dim c As DataColumn

        c = table.Columns(Me.Bid_Detail_IDColumnName)
        If (row.IsNull(c) = False) Then
            ' For an Added row, this is the temporary negative key from the auto-increment set up
            ' in CreateDataTable.
            result.Bid_Detail_ID = CType(row(c),Integer)
        End If

        c = table.Columns(Me.Bid_IDColumnName)
        If (row.IsNull(c) = False) Then
            result.Bid_ID = CType(row(c),Integer)
        End If

        c = table.Columns(Me.TypeColumnName)
        If (row.IsNull(c) = False) Then
            result.Type = CType(row(c),String)
        End If

        c = table.Columns(Me.MaterialRateColumnName)
        If (row.IsNull(c) = False) Then
            result.MaterialRate = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.Rate2ColumnName)
        If (row.IsNull(c) = False) Then
            result.Rate2 = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.MilesColumnName)
        If (row.IsNull(c) = False) Then
            result.Miles = CType(row(c),Integer)
        End If

        c = table.Columns(Me.DriverRateColumnName)
        If (row.IsNull(c) = False) Then
            result.DriverRate = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.MaterialCodeColumnName)
        If (row.IsNull(c) = False) Then
            result.MaterialCode = CType(row(c),Integer)
        End If

        c = table.Columns(Me.TruckRateColumnName)
        If (row.IsNull(c) = False) Then
            result.TruckRate = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.OTRateColumnName)
        If (row.IsNull(c) = False) Then
            result.OTRate = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.BrokerRateColumnName)
        If (row.IsNull(c) = False) Then
            result.BrokerRate = CType(row(c),Decimal)
        End If

        c = table.Columns(Me.TaxTruckingColumnName)
        If (row.IsNull(c) = False) Then
            result.TaxTrucking = CType(row(c),Boolean)
        End If

        c = table.Columns(Me.MaterialRateUnitColumnName)
        If (row.IsNull(c) = False) Then
            result.MaterialRateUnit = CType(row(c),String)
        End If

        c = table.Columns(Me.DriverRateUnitColumnName)
        If (row.IsNull(c) = False) Then
            result.DriverRateUnit = CType(row(c),String)
        End If

        c = table.Columns(Me.TruckRateUnitColumnName)
        If (row.IsNull(c) = False) Then
            result.TruckRateUnit = CType(row(c),String)
        End If

        c = table.Columns(Me.OTRateUnitColumnName)
        If (row.IsNull(c) = False) Then
            result.OTRateUnit = CType(row(c),String)
        End If

        c = table.Columns(Me.BrokerRateUnitColumnName)
        If (row.IsNull(c) = False) Then
            result.BrokerRateUnit = CType(row(c),String)
        End If

        Return result

    End Function

    '--------------------------------------------------------------------------------
    ' void CreateDataTable();
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a DataTable object with a schema that matches the structure of the tblBid_Detail table.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        ' The order in which columns are added here is the order MapRecordsToDataTable loads
        ' values in, so it must stay in step with the database table's column order.
        Dim result As DataTable = New DataTable
        result.TableName = "tblBid_Detail"

        Dim c As DataColumn

        c = result.Columns.Add(Me.Bid_Detail_IDColumnName, GetType(Integer))
        c.AllowDBNull = false
        c.ReadOnly = true
        c.Unique = true
        c.AutoIncrement = true
        ' New rows added in memory get keys counting down from -1 (-1, -2, -3, ...), which keeps
        ' them distinct until Update(DataTable) replaces each with the database key. ReadOnly
        ' stops callers from editing the key, and AllowDBNull False with Unique makes every row
        ' carry its own value.
        c.AutoIncrementSeed = -1
        c.AutoIncrementStep = -1

        c = result.Columns.Add(Me.Bid_IDColumnName, GetType(Integer))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.TypeColumnName, GetType(String))
        ' MaxLength makes the DataTable reject a longer string as soon as the value is set, before
        ' any SQL is sent.
        c.MaxLength = 15
        c.AllowDBNull = false

        c = result.Columns.Add(Me.MaterialRateColumnName, GetType(Decimal))
        c.AllowDBNull = false

        ' No AllowDBNull setting, so this column keeps the default of True. Rate2 and TaxTrucking
        ' are the only nullable columns, matching the DBNull handling in MapRecords, Insert and
        ' Update.
        c = result.Columns.Add(Me.Rate2ColumnName, GetType(Decimal))

        c = result.Columns.Add(Me.MilesColumnName, GetType(Integer))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.DriverRateColumnName, GetType(Decimal))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.MaterialCodeColumnName, GetType(Integer))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.TruckRateColumnName, GetType(Decimal))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.OTRateColumnName, GetType(Decimal))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.BrokerRateColumnName, GetType(Decimal))
        c.AllowDBNull = false

        c = result.Columns.Add(Me.TaxTruckingColumnName, GetType(Boolean))

        c = result.Columns.Add(Me.MaterialRateUnitColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = false

        c = result.Columns.Add(Me.DriverRateUnitColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = false

        c = result.Columns.Add(Me.TruckRateUnitColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = false

        c = result.Columns.Add(Me.OTRateUnitColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = false

        c = result.Columns.Add(Me.BrokerRateUnitColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = false

        Return result
    End Function

    '--------------------------------------------------------------------------------
    ' void AddParameter(...);
    '--------------------------------------------------------------------------------
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        ' Maps each column-name constant to a DbType and leaves creating the parameter to the
        ' ITSDB. Rate columns use Currency, the unit columns use AnsiString, and Type uses String.
        ' A name without a case throws ArgumentException, so a new column needs a case here as
        ' well as a constant.
        Select Case paramName
            Case Bid_Detail_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)

            Case Bid_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)

            Case TypeColumnName
                Return _db.AddParameter(cmd, paramName, DbType.[String], value)

            Case MaterialRateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case Rate2ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case MilesColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)

            Case DriverRateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case MaterialCodeColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)

            Case TruckRateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case OTRateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case BrokerRateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)

            Case TaxTruckingColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)

            Case MaterialRateUnitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)

            Case DriverRateUnitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)

            Case TruckRateUnitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)

            Case OTRateUnitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)

            Case BrokerRateUnitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)

            Case Else
                Throw (New ArgumentException(("Unknown parameter name (" & (paramName & ")."))))

        End Select
    End Function

    '--------------------------------------------------------------------------------
    ' constants
    '--------------------------------------------------------------------------------
    Public Const Bid_Detail_IDColumnName As String = "Bid_Detail_ID"

    ''' <summary>
    ''' Each of these constants is used as the SQL column name, the DataTable column name, the name
    ''' given to CreateSqlParameterName and a case in AddParameter, so changing one changes all four
    ''' uses.
    ''' </summary>
    Public Const Bid_IDColumnName As String = "Bid_ID"

    Public Const TypeColumnName As String = "Type"

    Public Const MaterialRateColumnName As String = "MaterialRate"

    Public Const Rate2ColumnName As String = "Rate2"

    Public Const MilesColumnName As String = "Miles"

    Public Const DriverRateColumnName As String = "DriverRate"

    Public Const MaterialCodeColumnName As String = "MaterialCode"

    Public Const TruckRateColumnName As String = "TruckRate"

    Public Const OTRateColumnName As String = "OTRate"

    Public Const BrokerRateColumnName As String = "BrokerRate"

    Public Const TaxTruckingColumnName As String = "TaxTrucking"

    Public Const MaterialRateUnitColumnName As String = "MaterialRateUnit"

    Public Const DriverRateUnitColumnName As String = "DriverRateUnit"

    Public Const TruckRateUnitColumnName As String = "TruckRateUnit"

    Public Const OTRateUnitColumnName As String = "OTRateUnit"

    Public Const BrokerRateUnitColumnName As String = "BrokerRateUnit"


    '--------------------------------------------------------------------------------
    ' member variables
    '--------------------------------------------------------------------------------
    Private _db As ITSDB

End Class
