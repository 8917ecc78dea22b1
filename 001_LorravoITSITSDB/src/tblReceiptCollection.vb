''' <summary>
''' Base class for tblReceiptCollection, contains generated functionality for Database and Collection interaction.
''' </summary>
Public MustInherit Class tblReceiptCollection_Base

#Region "tblReceipt Column Names"

    ''' <summary>
    ''' Each column-name constant is used in five places: SQL column text, the parameter name given
    ''' to CreateSqlParameterName and AddParameter, the reader ordinal lookup, the DataTable column
    ''' name and the Select Case keys in AddParameter. Renaming one means every use has to agree.
    ''' </summary>
    Public Const Receipt_IDColumnName As String = "Receipt_ID"
    Public Const CheckNumColumnName As String = "CheckNum"
    Public Const DepositDateColumnName As String = "DepositDate"
    Public Const Company_IDColumnName As String = "Company_ID"
    Public Const PaymentAmountColumnName As String = "PaymentAmount"
    Public Const UnallocatedPaymentColumnName As String = "UnallocatedPayment"
    Public Const UnallocatedARColumnName As String = "UnallocatedAR"
    Public Const UnallocatedARDiscountColumnName As String = "UnallocatedARDiscount"
    Public Const ARAmountColumnName As String = "ARAmount"
    Public Const ARDiscountAmountColumnName As String = "ARDiscountAmount"
    Public Const ServiceChargeAmountColumnName As String = "ServiceChargeAmount"
    Public Const GLAmount1ColumnName As String = "GLAmount1"
    Public Const GLAmount2ColumnName As String = "GLAmount2"
    Public Const GLAccount1ColumnName As String = "GLAccount1"
    Public Const GLAccount2ColumnName As String = "GLAccount2"

#End Region

    ''' <summary>
    ''' Set once by the constructor and never replaced. Every command is built, named and executed
    ''' through this object.
    ''' </summary>
    Private _db As ITSDB

    ''' <summary>
    ''' Initializes a new instance of the tblReceiptCollection_Base class.
    ''' </summary>
    Public Sub New(ByVal db As ITSDB)
        ' No check is made here, so a Nothing db only fails later, at the first query or command.
        _db = db
    End Sub

    ''' <summary>
    ''' Returns the Database object.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

#Region "Standard Select method"

    ''' <summary>
    ''' Returns every row in the table.
    ''' </summary>
    Public Overridable Function GetAll() As tblReceiptRow()
        ' GetAll builds an unfiltered SELECT through CreateGetAllCommand, then reads and maps
        ' every row of the result through MapRecords(command).
        Return MapRecords(CreateGetAllCommand())
    End Function
    ''' <summary>
    ''' Uses the same unfiltered command as GetAll, but loads the rows into the typed DataTable from
    ''' CreateDataTable instead of tblReceiptRow objects.
    ''' </summary>
    Public Overridable Function GetAllAsDataTable() As DataTable
        Return MapRecordsToDataTable(CreateGetAllCommand())
    End Function

    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        ' Passing Nothing for both clauses makes CreateGetCommand emit a bare SELECT with no WHERE
        ' or ORDER BY.
        Return CreateGetCommand(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Gets a single record from the tblReceipt table.
    ''' </summary>
    ''' <returns>A single record retrieved from the tblReceipt table.</returns>
    Public Function GetRow(ByVal whereSql As String) As tblReceiptRow
        ' -1 is non-zero, so MapRecords stops reading as soon as the single requested row is
        ' mapped and returns -1 here instead of counting the remaining rows.
        Dim notUsed As Integer = -1
        ' No ORDER BY is supplied, so the row returned is whichever matching row the database
        ' yields first.
        Dim rows() As tblReceiptRow = GetAsArray(whereSql, Nothing, 0, 1, notUsed)
        ' No match gives Nothing, not an exception.
        If rows.Length = 0 Then Return Nothing Else Return rows(0)
    End Function

    ''' <summary>
    ''' Gets an array of tblReceiptRow objects in the database.
    ''' </summary>
    ''' <param name="whereSql">(ie: "Column1='value' AND Column2='value'")</param>
    ''' <param name="orderBySql">(ie: "Column1 ASC"</param>
    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblReceiptRow()
        ' The -1 count tells MapRecords not to report a total; with length Integer.MaxValue it
        ' still reads every row.
        Dim notUsed As Integer = -1
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, notUsed)
    End Function

    ''' <summary>
    ''' When totalRecordCount is passed as 0, the reader runs to the end and the real row count
    ''' comes back; any other value allows an early stop and comes back as -1. For example,
    ''' startIndex 10, length 5, count 0 over 23 rows returns rows 11 to 15 with a count of 23.
    ''' </summary>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblReceiptRow()
        ' The Using block disposes the reader after mapping, even if a conversion throws partway
        ' through.
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        ' Same paging defaults as the array overload: every row is loaded and the count is
        ' ignored.
        Dim notUsed As Integer = -1
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, notUsed)
    End Function

    ''' <summary>
    ''' Paging and the totalRecordCount contract match GetAsArray, but rows go to a DataTable
    ''' through MapRecordsToDataTable.
    ''' </summary>
    Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' Both clauses are appended verbatim as SQL text, so callers pass clause bodies without the
    ''' WHERE or ORDER BY keywords. Values belong in parameters, as GetByPrimaryKey does.
    ''' </summary>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        Dim sqlBuilder As New System.Text.StringBuilder("SELECT * FROM [dbo].[tblReceipt]")
        ' Nothing and the empty string both omit the clause, which is why GetAll passes Nothing.
        If whereSql IsNot Nothing AndAlso whereSql.Length > 0 Then sqlBuilder.Append(" WHERE " & whereSql)
        If orderBySql IsNot Nothing AndAlso orderBySql.Length > 0 Then sqlBuilder.Append(" ORDER BY " & orderBySql)

        ' The command is only created here; callers add parameters before _db executes it.
        Return _db.CreateCommand(sqlBuilder.ToString)
    End Function

#End Region

#Region "Standard GetByPrimaryKey method"

    ''' <summary>
    ''' Gets a single record from the tblReceipt table.
    ''' </summary>
    ''' <param name="receipt_ID">Primary Key.</param>
    Public Overridable Function GetByPrimaryKey(ByVal receipt_ID As Integer) As tblReceiptRow
        ' The placeholder name comes from the column name, so the parameter added below must use
        ' that same name to bind to it.
        Dim whereSql As String = "[Receipt_ID]=" & _db.CreateSqlParameterName(Receipt_IDColumnName)

        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        ' The parameter can only be added after the command exists, and it must carry the
        ' Receipt_ID name used in the placeholder text.
        AddParameter(cmd, Receipt_IDColumnName, receipt_ID)
        ' All matching rows are mapped; the key is expected to match at most one, and only the
        ' first is returned.
        Dim rows() As tblReceiptRow = MapRecords(cmd)
        If rows.Length = 0 Then Return Nothing Else Return rows(0)
    End Function

#End Region


#Region "Standard Insert method"

    ''' <summary>
    ''' Inserts a tblReceiptRow object into the database as a new record.
    ''' </summary>
    ''' <param name="value">tblReceiptRow object to be inserted. The primary key value of this object will be updated upon a successuful insert.</param>
    Public Overridable Sub Insert(ByVal value As tblReceiptRow)

        ' Receipt_ID is left out of the column list so the database assigns it. The trailing
        ' SELECT @@IDENTITY runs in the same batch so ExecuteScalar receives the new key. Each
        ' placeholder is built from the same constant used for its parameter below.
        Dim sql As String = "INSERT INTO [dbo].[tblReceipt] ([CheckNum], [DepositDate], [Company_ID], [PaymentAmount], [UnallocatedPayment], [UnallocatedAR], [UnallocatedARDiscount], [ARAmount], [ARDiscountAmount], [ServiceChargeAmount], [GLAmount1], [GLAmount2], [GLAccount1], [GLAccount2]) VALUES (" & _
            _db.CreateSqlParameterName(CheckNumColumnName) & ", " & _
            _db.CreateSqlParameterName(DepositDateColumnName) & ", " & _
            _db.CreateSqlParameterName(Company_IDColumnName) & ", " & _
            _db.CreateSqlParameterName(PaymentAmountColumnName) & ", " & _
            _db.CreateSqlParameterName(UnallocatedPaymentColumnName) & ", " & _
            _db.CreateSqlParameterName(UnallocatedARColumnName) & ", " & _
            _db.CreateSqlParameterName(UnallocatedARDiscountColumnName) & ", " & _
            _db.CreateSqlParameterName(ARAmountColumnName) & ", " & _
            _db.CreateSqlParameterName(ARDiscountAmountColumnName) & ", " & _
            _db.CreateSqlParameterName(ServiceChargeAmountColumnName) & ", " & _
            _db.CreateSqlParameterName(GLAmount1ColumnName) & ", " & _
            _db.CreateSqlParameterName(GLAmount2ColumnName) & ", " & _
            _db.CreateSqlParameterName(GLAccount1ColumnName) & ", " & _
            _db.CreateSqlParameterName(GLAccount2ColumnName) & ");SELECT @@IDENTITY"
        ' The command is executed directly with ExecuteScalar rather than through
        ' _db.ExecuteReader.
        Dim cmd As IDbCommand = _db.CreateCommand(sql)

        ' Every placeholder in the INSERT text needs a matching parameter; AddParameter picks each
        ' DbType from the column name.
        AddParameter(cmd, CheckNumColumnName, value.CheckNum)
        AddParameter(cmd, DepositDateColumnName, value.DepositDate)
        AddParameter(cmd, Company_IDColumnName, value.Company_ID)
        AddParameter(cmd, PaymentAmountColumnName, value.PaymentAmount)
        AddParameter(cmd, UnallocatedPaymentColumnName, value.UnallocatedPayment)
        AddParameter(cmd, UnallocatedARColumnName, value.UnallocatedAR)
        AddParameter(cmd, UnallocatedARDiscountColumnName, value.UnallocatedARDiscount)
        AddParameter(cmd, ARAmountColumnName, value.ARAmount)
        AddParameter(cmd, ARDiscountAmountColumnName, value.ARDiscountAmount)
        AddParameter(cmd, ServiceChargeAmountColumnName, value.ServiceChargeAmount)
        AddParameter(cmd, GLAmount1ColumnName, value.GLAmount1)
        AddParameter(cmd, GLAmount2ColumnName, value.GLAmount2)
        AddParameter(cmd, GLAccount1ColumnName, value.GLAccount1)
        AddParameter(cmd, GLAccount2ColumnName, value.GLAccount2)
        ' The identity value is converted to Integer and written back into the caller's object, so
        ' the argument is changed by Insert.
        value.Receipt_ID = Convert.ToInt32(cmd.ExecuteScalar)

    End Sub

#End Region


#Region "Standard Update method"

    ''' <summary>
    ''' Updates a record in the tblReceipt table.
    ''' </summary>
    Public Overridable Function Update(ByVal value As tblReceiptRow) As Boolean
        ' Every non-key column is overwritten from value, whether or not it changed, and the row
        ' is found by Receipt_ID in the WHERE clause.
        Dim sql As String = "UPDATE [dbo].[tblReceipt] SET [CheckNum]=" & _db.CreateSqlParameterName(CheckNumColumnName) & ", " &
                                   "[DepositDate]=" & _db.CreateSqlParameterName(DepositDateColumnName) & ", " &
                                   "[Company_ID]=" & _db.CreateSqlParameterName(Company_IDColumnName) & ", " &
                                   "[PaymentAmount]=" & _db.CreateSqlParameterName(PaymentAmountColumnName) & ", " &
                                   "[UnallocatedPayment]=" & _db.CreateSqlParameterName(UnallocatedPaymentColumnName) & ", " &
                                   "[UnallocatedAR]=" & _db.CreateSqlParameterName(UnallocatedARColumnName) & ", " &
                                   "[UnallocatedARDiscount]=" & _db.CreateSqlParameterName(UnallocatedARDiscountColumnName) & ", " &
                                   "[ARAmount]=" & _db.CreateSqlParameterName(ARAmountColumnName) & ", " &
                                   "[ARDiscountAmount]=" & _db.CreateSqlParameterName(ARDiscountAmountColumnName) & ", " &
                                   "[ServiceChargeAmount]=" & _db.CreateSqlParameterName(ServiceChargeAmountColumnName) & ", " &
                                   "[GLAmount1]=" & _db.CreateSqlParameterName(GLAmount1ColumnName) & ", " &
                                   "[GLAmount2]=" & _db.CreateSqlParameterName(GLAmount2ColumnName) & ", " &
                                   "[GLAccount1]=" & _db.CreateSqlParameterName(GLAccount1ColumnName) & ", " &
                                   "[GLAccount2]=" & _db.CreateSqlParameterName(GLAccount2ColumnName) & " WHERE " & "[Receipt_ID]=" & _db.CreateSqlParameterName(Receipt_IDColumnName)
        Dim cmd As IDbCommand = _db.CreateCommand(sql)

        AddParameter(cmd, CheckNumColumnName, value.CheckNum)
        AddParameter(cmd, DepositDateColumnName, value.DepositDate)
        AddParameter(cmd, Company_IDColumnName, value.Company_ID)
        AddParameter(cmd, PaymentAmountColumnName, value.PaymentAmount)
        AddParameter(cmd, UnallocatedPaymentColumnName, value.UnallocatedPayment)
        AddParameter(cmd, UnallocatedARColumnName, value.UnallocatedAR)
        AddParameter(cmd, UnallocatedARDiscountColumnName, value.UnallocatedARDiscount)
        AddParameter(cmd, ARAmountColumnName, value.ARAmount)
        AddParameter(cmd, ARDiscountAmountColumnName, value.ARDiscountAmount)
        AddParameter(cmd, ServiceChargeAmountColumnName, value.ServiceChargeAmount)
        AddParameter(cmd, GLAmount1ColumnName, value.GLAmount1)
        AddParameter(cmd, GLAmount2ColumnName, value.GLAmount2)
        AddParameter(cmd, GLAccount1ColumnName, value.GLAccount1)
        AddParameter(cmd, GLAccount2ColumnName, value.GLAccount2)
        ' This parameter feeds the WHERE placeholder and selects which row is updated.
        AddParameter(cmd, Receipt_IDColumnName, value.Receipt_ID)

        ' Returns False when no row has this Receipt_ID, for example one already deleted by
        ' someone else, instead of throwing.
        Return cmd.ExecuteNonQuery <> 0
    End Function

    Public Sub Update(ByVal table As DataTable)
        ' The default marks each saved row as accepted, so a repeated call does not write it
        ' again.
        Me.Update(table, True)
    End Sub

    ''' <summary>
    ''' Changes are pushed row by row according to each DataRow's RowState; Unchanged and Detached
    ''' rows are skipped. An exception stops the loop with earlier rows already written.
    ''' </summary>
    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)

        Dim rows As DataRowCollection = table.Rows
        ' The loop runs backwards because AcceptChanges on a Deleted row removes it from the
        ' collection. Walking down from the end keeps the indices of rows not yet visited stable.
        For i As Integer = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    ' Insert writes the new identity to the tblReceiptRow built by MapRow;
                    ' it is then copied back into the DataRow so later saves use it.
                    Dim inserted As tblReceiptRow = MapRow(row)
                    Insert(inserted)
                    ITSDB.SetInsertedKey(row, Receipt_IDColumnName, inserted.Receipt_ID)
                    ' If changes are not accepted, the row stays Added, and a second call would
                    ' insert it again as a new record.
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                Case DataRowState.Deleted
                    ' A Deleted row's current values cannot be read, so the deletion is undone
                    ' first to make Receipt_ID readable.
                    row.RejectChanges()
                    Try
                        ' The Boolean result is ignored, so a row already gone from the database
                        ' raises no error.
                        DeleteByPrimaryKey(CType(row(Receipt_IDColumnName), Integer))
                    Finally
                        ' Finally puts the row back into the Deleted state even if the database
                        ' delete throws, so the table still reflects the caller's intent.
                        row.Delete()
                    End Try
                    If acceptChanges Then
                        ' Accepting a Deleted row removes it from the table, which is why the loop
                        ' runs in reverse.
                        row.AcceptChanges()
                    End If
                Case DataRowState.Modified
                    ' The DataRow's current values, including its Receipt_ID, are mapped into a
                    ' tblReceiptRow and sent through the single-row Update. Its Boolean result is
                    ' not checked.
                    Update(MapRow(row))
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
            End Select
        Next

    End Sub

#End Region

#Region "Standard Delete methods"

    Public Function Delete(ByVal value As tblReceiptRow) As Boolean
        ' Only the key is used; every other field of value is ignored.
        Return DeleteByPrimaryKey(value.Receipt_ID)
    End Function

    Public Overridable Function DeleteByPrimaryKey(ByVal receipt_ID As Integer) As Boolean
        ' The same placeholder pattern as GetByPrimaryKey: the WHERE text names a parameter that
        ' AddParameter supplies below.
        Dim sql As String = "[Receipt_ID]=" & _db.CreateSqlParameterName(Receipt_IDColumnName)
        Dim cmd As IDbCommand = CreateDeleteCommand(sql)
        AddParameter(cmd, Receipt_IDColumnName, receipt_ID)
        ' True when at least one row was removed.
        Return 0 < cmd.ExecuteNonQuery
    End Function

    ''' <summary>
    ''' Deletes records from the tblReceipt table matched by a WHERE clause.
    ''' </summary>
    ''' <returns>The number of records deleted from the database.</returns>
    Public Function Delete(ByVal whereSql As String) As Integer
        ' whereSql is raw SQL text; the return value is the affected-row count reported by the
        ' provider.
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Creates a command that deletes records from the tblReceipt table matched by a WHERE clause.
    ''' </summary>
    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim sqlBuilder As New System.Text.StringBuilder("DELETE FROM [dbo].[tblReceipt]")
        ' Nothing or an empty string omits the WHERE clause, so every row in the table is deleted.
        If whereSql IsNot Nothing AndAlso whereSql.Length > 0 Then sqlBuilder.Append(" WHERE " & whereSql)

        Return _db.CreateCommand(sqlBuilder.ToString)
    End Function

    ''' <summary>
    ''' Deletes all records in the tblReceipt table.
    ''' </summary>
    ''' <returns>The number of records deleted from the database.</returns>
    Public Function DeleteAll() As Integer
        ' The empty string relies on CreateDeleteCommand skipping the WHERE clause, which turns
        ' this into an unconditional delete.
        Return Delete("")
    End Function

#End Region

#Region "Standard Map methods"

    Protected Function MapRecords(ByVal command As IDbCommand) As tblReceiptRow()
        ' The reader is disposed when mapping finishes; the command object itself is not disposed
        ' here.
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(reader)
        End Using
    End Function

    Protected Function MapRecords(ByVal reader As IDataReader) As tblReceiptRow()
        ' This overload is being provided so that the default startIndex
        ' and length values are hardcoded to produce all records.
        Dim notUsed As Integer = -1
        ' -1 disables the total count, but with length Integer.MaxValue the loop still reads every
        ' row.
        Return MapRecords(reader, 0, Integer.MaxValue, notUsed)
    End Function

    ''' <summary>
    ''' Mapping relies on a running recordIndex, so negative arguments are rejected up front instead
    ''' of producing odd windows.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblReceiptRow()
        If startIndex < 0 Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If length < 0 Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        ' Ordinals are looked up once, before the loop. GetOrdinal throws if the result set lacks
        ' a column, so any overriding CreateGetCommand must still return all fifteen columns.
        Dim Receipt_IDColumnIndex As Integer = reader.GetOrdinal(Receipt_IDColumnName)
        Dim CheckNumColumnIndex As Integer = reader.GetOrdinal(CheckNumColumnName)
        Dim DepositDateColumnIndex As Integer = reader.GetOrdinal(DepositDateColumnName)
        Dim Company_IDColumnIndex As Integer = reader.GetOrdinal(Company_IDColumnName)
        Dim PaymentAmountColumnIndex As Integer = reader.GetOrdinal(PaymentAmountColumnName)
        Dim UnallocatedPaymentColumnIndex As Integer = reader.GetOrdinal(UnallocatedPaymentColumnName)
        Dim UnallocatedARColumnIndex As Integer = reader.GetOrdinal(UnallocatedARColumnName)
        Dim UnallocatedARDiscountColumnIndex As Integer = reader.GetOrdinal(UnallocatedARDiscountColumnName)
        Dim ARAmountColumnIndex As Integer = reader.GetOrdinal(ARAmountColumnName)
        Dim ARDiscountAmountColumnIndex As Integer = reader.GetOrdinal(ARDiscountAmountColumnName)
        Dim ServiceChargeAmountColumnIndex As Integer = reader.GetOrdinal(ServiceChargeAmountColumnName)
        Dim GLAmount1ColumnIndex As Integer = reader.GetOrdinal(GLAmount1ColumnName)
        Dim GLAmount2ColumnIndex As Integer = reader.GetOrdinal(GLAmount2ColumnName)
        Dim GLAccount1ColumnIndex As Integer = reader.GetOrdinal(GLAccount1ColumnName)
        Dim GLAccount2ColumnIndex As Integer = reader.GetOrdinal(GLAccount2ColumnName)

        Dim results As New ArrayList
        ' Starting at -startIndex means the first startIndex rows leave recordIndex at zero or
        ' below and are skipped, and kept rows are numbered 1 to length.
        Dim recordIndex As Integer = -startIndex
        Do While reader.Read
            recordIndex += 1
            If recordIndex <= 0 Then Continue Do
            ' Rows past the window are still read but not mapped when a total count was requested.
            If recordIndex <= length Then
                Dim record As New tblReceiptRow
                results.Add(record)
                ' Convert.ToInt32, ToDateTime and ToDecimal throw on DBNull, while
                ' Convert.ToString turns DBNull into an empty string. A null in a numeric or date
                ' column therefore fails the whole read.
                record.Receipt_ID = Convert.ToInt32(reader.GetValue(Receipt_IDColumnIndex))
                record.CheckNum = Convert.ToInt32(reader.GetValue(CheckNumColumnIndex))
                record.DepositDate = Convert.ToDateTime(reader.GetValue(DepositDateColumnIndex))
                record.Company_ID = Convert.ToInt32(reader.GetValue(Company_IDColumnIndex))
                record.PaymentAmount = Convert.ToDecimal(reader.GetValue(PaymentAmountColumnIndex))
                record.UnallocatedPayment = Convert.ToDecimal(reader.GetValue(UnallocatedPaymentColumnIndex))
                record.UnallocatedAR = Convert.ToDecimal(reader.GetValue(UnallocatedARColumnIndex))
                record.UnallocatedARDiscount = Convert.ToDecimal(reader.GetValue(UnallocatedARDiscountColumnIndex))
                record.ARAmount = Convert.ToDecimal(reader.GetValue(ARAmountColumnIndex))
                record.ARDiscountAmount = Convert.ToDecimal(reader.GetValue(ARDiscountAmountColumnIndex))
                record.ServiceChargeAmount = Convert.ToDecimal(reader.GetValue(ServiceChargeAmountColumnIndex))
                record.GLAmount1 = Convert.ToDecimal(reader.GetValue(GLAmount1ColumnIndex))
                record.GLAmount2 = Convert.ToDecimal(reader.GetValue(GLAmount2ColumnIndex))
                record.GLAccount1 = Convert.ToString(reader.GetValue(GLAccount1ColumnIndex))
                record.GLAccount2 = Convert.ToString(reader.GetValue(GLAccount2ColumnIndex))
                ' The early exit happens only when the caller did not ask for a count; otherwise
                ' the reader is drained so the total is exact.
                If recordIndex = length AndAlso totalRecordCount <> 0 Then Exit Do
            End If
        Loop

        ' recordIndex + startIndex equals the number of rows read. For example, with startIndex 10
        ' over 4 rows, recordIndex ends at -6 and the total is 4.
        If totalRecordCount = 0 Then
            totalRecordCount = recordIndex + startIndex
        Else
            ' -1 tells the caller that the count is unknown because reading stopped early.
            totalRecordCount = -1
        End If

        ' ArrayList.ToArray(Type) builds an array of the element type, so the cast to
        ' tblReceiptRow() succeeds.
        Return CType(results.ToArray(GetType(tblReceiptRow)), tblReceiptRow())
    End Function

    ''' <summary>
    ''' Reads all records returned by the command, and returns the populated DataTable object.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(command)
            ' The reader is disposed after loading, as in MapRecords(command).
            Return MapRecordsToDataTable(reader)
        End Using
    End Function

    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        ' This overload is being provided so that the default startIndex
        ' and length values are hardcoded to produce all records.
        Dim notUsed As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, notUsed)
    End Function

    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        If startIndex < 0 Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If length < 0 Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If
        ' LoadDataRow assigns values by position, so the reader's column order must match the
        ' order in CreateDataTable. SELECT * depends on the table's column order matching it.
        Dim fieldCount As Integer = reader.FieldCount

        Dim recordIndex As Integer = -startIndex
        Dim results As DataTable = CreateDataTable()
        ' BeginLoadData suspends notifications, index upkeep and constraint checks during the
        ' load. EndLoadData turns them back on and throws if any loaded row breaks a constraint.
        results.BeginLoadData()
        Dim values(fieldCount - 1) As Object
        Do While reader.Read
            recordIndex += 1
            If recordIndex <= 0 Then Continue Do
            If recordIndex <= length Then
                reader.GetValues(values)
                ' Passing True makes each loaded row Unchanged, so Update(DataTable) ignores it
                ' until it is edited, added or deleted.
                results.LoadDataRow(values, True)
                ' The same early-exit and count rule as MapRecords.
                If recordIndex = length AndAlso totalRecordCount <> 0 Then Exit Do
            End If
        Loop
        results.EndLoadData()

        If totalRecordCount = 0 Then
            totalRecordCount = recordIndex + startIndex
        Else
            totalRecordCount = -1
        End If

        Return results
    End Function

    ''' <summary>
    ''' Only non-null cells are copied; a null cell leaves the tblReceiptRow default for that field.
    ''' Every column named below is looked up by name and expected in the row's table.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblReceiptRow
        Dim result As New tblReceiptRow
        Dim table As DataTable = row.Table
        Dim c As DataColumn

        c = table.Columns(Receipt_IDColumnName)
        ' CType converts the boxed cell value; a cell holding a value that cannot become Integer
        ' throws here.
        If Not row.IsNull(c) Then result.Receipt_ID = CType(row(c), Integer)

        c = table.Columns(CheckNumColumnName)
        If Not row.IsNull(c) Then result.CheckNum = CType(row(c), Integer)

        c = table.Columns(DepositDateColumnName)
        If Not row.IsNull(c) Then result.DepositDate = CType(row(c), DateTime)

        c = table.Columns(Company_IDColumnName)
        If Not row.IsNull(c) Then result.Company_ID = CType(row(c), Integer)

        c = table.Columns(PaymentAmountColumnName)
        If Not row.IsNull(c) Then result.PaymentAmount = CType(row(c), Decimal)

        c = table.Columns(UnallocatedPaymentColumnName)
        If Not row.IsNull(c) Then result.UnallocatedPayment = CType(row(c), Decimal)

        c = table.Columns(UnallocatedARColumnName)
        If Not row.IsNull(c) Then result.UnallocatedAR = CType(row(c), Decimal)

        c = table.Columns(UnallocatedARDiscountColumnName)
        If Not row.IsNull(c) Then result.UnallocatedARDiscount = CType(row(c), Decimal)

        c = table.Columns(ARAmountColumnName)
        If Not row.IsNull(c) Then result.ARAmount = CType(row(c), Decimal)

        c = table.Columns(ARDiscountAmountColumnName)
        If Not row.IsNull(c) Then result.ARDiscountAmount = CType(row(c), Decimal)

        c = table.Columns(ServiceChargeAmountColumnName)
        If Not row.IsNull(c) Then result.ServiceChargeAmount = CType(row(c), Decimal)

        c = table.Columns(GLAmount1ColumnName)
        If Not row.IsNull(c) Then result.GLAmount1 = CType(row(c), Decimal)

        c = table.Columns(GLAmount2ColumnName)
        If Not row.IsNull(c) Then result.GLAmount2 = CType(row(c), Decimal)

        c = table.Columns(GLAccount1ColumnName)
        If Not row.IsNull(c) Then result.GLAccount1 = CType(row(c), String)

        c = table.Columns(GLAccount2ColumnName)
        If Not row.IsNull(c) Then result.GLAccount2 = CType(row(c), String)

        Return result
    End Function

    ''' <summary>
    ''' The columns are added in the order LoadDataRow expects from the SELECT * reader, and their
    ''' types match the conversions in MapRecords and MapRow.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        Dim result As New DataTable
        result.TableName = "tblReceipt"
        Dim c As DataColumn

        ' Receipt_ID is unique and read-only in the table. Rows added locally get temporary keys
        ' -1, -2, -3 and so on, which Update(DataTable) replaces with the database key after
        ' insert.
        c = result.Columns.Add(Receipt_IDColumnName, GetType(Integer))
        c.AllowDBNull = False
        c.ReadOnly = True
        c.Unique = True
        c.AutoIncrement = True
        ' A negative seed and step keep local placeholder keys apart from keys loaded from the
        ' database, as long as those are non-negative.
        c.AutoIncrementSeed = -1
        c.AutoIncrementStep = -1

        c = result.Columns.Add(CheckNumColumnName, GetType(Integer))
        ' AllowDBNull is False for every column, so EndLoadData rejects any loaded row containing
        ' a null.
        c.AllowDBNull = False

        c = result.Columns.Add(DepositDateColumnName, GetType(DateTime))
        c.AllowDBNull = False

        c = result.Columns.Add(Company_IDColumnName, GetType(Integer))
        c.AllowDBNull = False

        c = result.Columns.Add(PaymentAmountColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(UnallocatedPaymentColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(UnallocatedARColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(UnallocatedARDiscountColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(ARAmountColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(ARDiscountAmountColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(ServiceChargeAmountColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(GLAmount1ColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(GLAmount2ColumnName, GetType(Decimal))
        c.AllowDBNull = False

        c = result.Columns.Add(GLAccount1ColumnName, GetType(String))
        ' Setting a value longer than 10 characters in this column throws at the DataTable level,
        ' before any database call.
        c.MaxLength = 10
        c.AllowDBNull = False

        c = result.Columns.Add(GLAccount2ColumnName, GetType(String))
        c.MaxLength = 10
        c.AllowDBNull = False

        Return result
    End Function

    ''' <summary>
    ''' A strictly-typed version of IDataParameterCollection.Add(), which associates the column's DbType with the parameter.
    ''' </summary>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter

        ' The column constant decides the DbType. Any name outside the fifteen constants throws,
        ' so new columns need a case here as well.
        Select Case paramName
            Case Receipt_IDColumnName
                ' The column name is passed on as the parameter name, the same string given to
                ' CreateSqlParameterName when the placeholder text was built.
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case CheckNumColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case DepositDateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
            Case Company_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case PaymentAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case UnallocatedPaymentColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case UnallocatedARColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case UnallocatedARDiscountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case ARAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case ARDiscountAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case ServiceChargeAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case GLAmount1ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case GLAmount2ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case GLAccount1ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)
            Case GLAccount2ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)
            Case Else
                ' This throw is reached only by a paramName that matches none of the cases above.
                Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
        End Select

    End Function

#End Region

End Class

''' <summary>
''' Represents a collection of tblReceiptRow objects.
''' </summary>
Public Class tblReceiptCollection
    Inherits tblReceiptCollection_Base

    ''' <summary>
    ''' Friend limits construction to code in the same assembly.
    ''' </summary>
    Friend Sub New(ByVal db As ITSDB)
        ' The database object is passed straight to the base class, which holds it for every query
        ' and command.
        MyBase.New(db)
    End Sub

End Class
