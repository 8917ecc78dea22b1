''' <summary>
''' Methods to manage a strongly typed collection of <see cref="tblInvPaymentRow"/>
''' </summary>
Public MustInherit Class tblInvPaymentCollection_Base

    ''' <summary>
    ''' The associated <see cref="ITSDB"/> object.
    ''' </summary>
    Private _db As ITSDB

    ''' <summary>
    ''' Your implementation can also call this base constructor to inherit the common
    ''' methods provided by this class.
    ''' </summary>
    Public Sub New(db As ITSDB)
        ' Kept for the object's lifetime. Every command this class builds, and every parameter
        ' name it embeds in SQL, comes from this one ITSDB.
        _db = db
    End Sub

    ''' <summary>
    ''' Exposes the same ITSDB to derived classes, which cannot see the private field, so overrides
    ''' of the Create…Command methods can build commands through the same object.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

    ''' <summary>
    ''' Returns every row of the table as typed objects, in no stated order, by running the
    ''' unfiltered SELECT through MapRecords. An empty table yields a zero-length array, not
    ''' Nothing.
    ''' </summary>
    Public Overridable Function GetAll() As tblInvPaymentRow()
        Return MapRecords(CreateGetAllCommand())
    End Function

    ''' <summary>
    ''' Runs the same query as GetAll but loads it into the DataTable shaped by CreateDataTable.
    ''' Rows come back Unchanged, so a later Update(DataTable) ignores them until they are edited.
    ''' </summary>
    Public Overridable Function GetAllAsDataTable() As DataTable
        Return MapRecordsToDataTable(CreateGetAllCommand())
    End Function

    ''' <summary>
    ''' Single point for the unfiltered query; overriding it changes both GetAll variants together.
    ''' </summary>
    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        Return CreateGetCommand(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Reads with length 1 and a non-zero totalRecordCount, so MapRecords stops after the first
    ''' match instead of reading the rest. With no orderBySql, the chosen row is whatever the
    ''' database returns first. No match gives Nothing.
    ''' </summary>
    Public Function GetRow(Byval whereSql As String) As tblInvPaymentRow
        Dim rows() As tblInvPaymentRow = GetAsArray(whereSql, Nothing, 0, 1, -1)
        If 0 = rows.Length Then
            Return Nothing
        Else
            Return rows(0)
        End If
    End Function

    ''' <summary>
    ''' Convenience form that returns all matching rows from position 0, passing -1 so no total
    ''' count is taken.
    ''' </summary>
    Public Function GetAsArray(Byval whereSql As String, Byval orderBySql As String) As tblInvPaymentRow()
        Return GetAsArray(whereSql, orderBySql, 0, Int32.MaxValue, -1)
    End Function

    ''' <summary>
    ''' Pages over the reader rather than in SQL, so every row before startIndex is still fetched
    ''' and skipped. Passing totalRecordCount as 0 asks for the full count of matching rows, which
    ''' forces the reader to be read to the end; any other value comes back as -1. Using closes the
    ''' reader once mapping returns.
    ''' </summary>
    Public Overridable Function GetAsArray(Byval whereSql As String, Byval orderBySql As String, ByVal startIndex As Int32, ByVal length As Int32, ByRef totalRecordCount As Int32) As tblInvPaymentRow()
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' DataTable counterpart of the two-argument GetAsArray, with the same defaults.
    ''' </summary>
    Public Function GetAsDataTable(Byval whereSql As String, Byval orderBySql As String) As DataTable
        Return GetAsDataTable(whereSql, orderBySql, 0, Int32.MaxValue, -1)
    End Function

    ''' <summary>
    ''' Keeps the same paging and counting contract as the five-argument GetAsArray, but fills a
    ''' DataTable instead of an array.
    ''' </summary>
    Public Overridable Function GetAsDataTable(Byval whereSql As String, Byval orderBySql As String, ByVal startIndex As Int32, ByVal length As Int32, ByRef totalRecordCount As Int32) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' whereSql and orderBySql are appended as text without their keywords; Nothing or an empty
    ''' string drops the clause. The caller must add any parameter names they reference to the
    ''' returned command, as GetByPrimaryKey does.
    ''' </summary>
    Protected Overridable Function CreateGetCommand(Byval whereSql As String, Byval orderBySql As String) As IDbCommand
        Dim sql As String = "SELECT * FROM [dbo].[tblInvPayment]"
        If whereSql IsNot Nothing AndAlso 0 < whereSql.Length Then
            sql = sql & " WHERE " & whereSql
        End If
        If orderBySql IsNot Nothing AndAlso 0 < orderBySql.Length Then
            sql = sql & " ORDER BY " & orderBySql
        End If

        Return _db.CreateCommand(sql)
    End Function

    ''' <summary>
    ''' Builds the filter with the provider's parameter name, then binds the key value, so the id
    ''' never enters the SQL text. Returns the first mapped row, or Nothing when no row has that
    ''' key.
    ''' </summary>
    Public Overridable Function GetByPrimaryKey(ByVal invPayment_ID As Int32) As tblInvPaymentRow

        Dim whereSql As String = "[InvPayment_ID]=" & _db.CreateSqlParameterName("InvPayment_ID")
        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        AddParameter(cmd, "InvPayment_ID", invPayment_ID)
        Dim rows() As tblInvPaymentRow = MapRecords(cmd)
        If 0 = rows.Length Then
            Return Nothing
        Else
            Return rows(0)
        End If
    End Function

    ''' <summary>
    ''' Sends the insert and the identity query as one batch, so ExecuteScalar returns the single
    ''' value of the trailing SELECT. Whatever InvPayment_ID held before is not sent. Each name
    ''' given to AddParameter must match one embedded in the SQL.
    ''' </summary>
    Public Overridable Sub Insert(ByVal value As tblInvPaymentRow)
        Dim cmd As IDbCommand = _db.CreateCommand( _
              "INSERT INTO [dbo].[tblInvPayment] ([InvoiceNum], [PaymentRN], [PaymentDate], [PaymentAmount], [DiscountTaken], [CheckNum], [IsCredit], [CustomerID]) VALUES (" & _
              _db.CreateSqlParameterName("InvoiceNum") & _
              ", " & _db.CreateSqlParameterName("PaymentRN") & _
              ", " & _db.CreateSqlParameterName("PaymentDate") & _
              ", " & _db.CreateSqlParameterName("PaymentAmount") & _
              ", " & _db.CreateSqlParameterName("DiscountTaken") & _
              ", " & _db.CreateSqlParameterName("CheckNum") & _
              ", " & _db.CreateSqlParameterName("IsCredit") & _
              ", " & _db.CreateSqlParameterName("CustomerID") & _
              ");SELECT @@IDENTITY")

        AddParameter(cmd, "InvoiceNum", value.InvoiceNum)
        AddParameter(cmd, "PaymentRN", value.PaymentRN)
        AddParameter(cmd, "PaymentDate", value.PaymentDate)
        AddParameter(cmd, "PaymentAmount", value.PaymentAmount)
        AddParameter(cmd, "DiscountTaken", value.DiscountTaken)
        AddParameter(cmd, "CheckNum", value.CheckNum)
        AddParameter(cmd, "IsCredit", value.IsCredit)
        AddParameter(cmd, "CustomerID", value.CustomerID)

        Dim val As Object = cmd.ExecuteScalar()

        ' Writes the new key back into the caller's object, which is how Update(DataTable) learns
        ' the key of an added row.
        value.InvPayment_ID = Convert.ToInt32(val)
    End Sub

    ''' <summary>
    ''' Writes every non-key column from value to the row whose InvPayment_ID matches. Returns True
    ''' when at least one row was affected, and False when no row has that key, in which case
    ''' nothing is inserted.
    ''' </summary>
    Public Overridable Overloads Function Update(ByVal value As tblInvPaymentRow) As Boolean
        Dim cmd As IDbCommand = _db.CreateCommand( _
              "UPDATE [dbo].[tblInvPayment] SET [InvoiceNum]=" & _
              _db.CreateSqlParameterName("InvoiceNum") & _
              ", " & "[PaymentRN]=" & _db.CreateSqlParameterName("PaymentRN") & _
              ", " & "[PaymentDate]=" & _db.CreateSqlParameterName("PaymentDate") & _
              ", " & "[PaymentAmount]=" & _db.CreateSqlParameterName("PaymentAmount") & _
              ", " & "[DiscountTaken]=" & _db.CreateSqlParameterName("DiscountTaken") & _
              ", " & "[CheckNum]=" & _db.CreateSqlParameterName("CheckNum") & _
              ", " & "[IsCredit]=" & _db.CreateSqlParameterName("IsCredit") & _
              ", " & "[CustomerID]=" & _db.CreateSqlParameterName("CustomerID") & _
              " WHERE " & "[InvPayment_ID]=" & _db.CreateSqlParameterName("InvPayment_ID") _
              )

        AddParameter(cmd, "InvoiceNum", value.InvoiceNum)
        AddParameter(cmd, "PaymentRN", value.PaymentRN)
        AddParameter(cmd, "PaymentDate", value.PaymentDate)
        AddParameter(cmd, "PaymentAmount", value.PaymentAmount)
        AddParameter(cmd, "DiscountTaken", value.DiscountTaken)
        AddParameter(cmd, "CheckNum", value.CheckNum)
        AddParameter(cmd, "IsCredit", value.IsCredit)
        AddParameter(cmd, "CustomerID", value.CustomerID)
        ' The key is bound last and is used only in the WHERE clause, so this method never changes
        ' a row's key.
        AddParameter(cmd, "InvPayment_ID", value.InvPayment_ID)

        Return cmd.ExecuteNonQuery() <> 0
    End Function

    ''' <summary>
    ''' Applies all pending DataTable changes and accepts them afterwards.
    ''' </summary>
    Public Overloads Sub Update(ByVal table As DataTable)
        Update(table, True)
    End Sub

    ''' <summary>
    ''' Pushes each Added, Modified or Deleted row to the database according to its state, and skips
    ''' Unchanged and Detached rows. When acceptChanges is False the rows keep their states, so a
    ''' second call would repeat the same work.
    ''' </summary>
    Public Overridable Overloads Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim rows As DataRowCollection = table.Rows
        Dim i As Int32
        ' Walks from the end because AcceptChanges on a Deleted row removes it from the
        ' collection; going backwards keeps the indexes of the rows still to visit valid.
        For i = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    ' Insert sets InvPayment_ID on the object built by MapRow; it is then copied
                    ' back into the DataRow, replacing the local key.
                    Dim inserted As tblInvPaymentRow = MapRow(row)
                    Insert(inserted)
                    ITSDB.SetInsertedKey(row, "InvPayment_ID", inserted.InvPayment_ID)
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Deleted
                    ' A Deleted row's current values cannot be read, so the deletion is undone
                    ' briefly to read the key from the restored row.
                    row.RejectChanges()
                    Try
                        DeleteByPrimaryKey( _
                            CType(row("InvPayment_ID"), Integer))
                    Finally
                        ' Sits in Finally so the row is marked Deleted again even when the
                        ' database delete throws, leaving the table as the caller had it.
                        row.Delete()
                    End Try
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Modified
                    ' MapRow reads current values, so the WHERE clause uses the row's current
                    ' InvPayment_ID. That column is ReadOnly in tables from CreateDataTable, which
                    ' keeps it equal to the stored key.
                    Update(MapRow(row))
                    If acceptChanges Then row.AcceptChanges()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Deletes by InvPayment_ID alone; the other fields of value are ignored.
    ''' </summary>
    Public Function Delete(ByVal value As tblInvPaymentRow) As Boolean
        Return DeleteByPrimaryKey( _
              value.InvPayment_ID _
               )
    End Function

    ''' <summary>
    ''' Returns True when at least one row was removed; a missing key gives False rather than an
    ''' error.
    ''' </summary>
    Public Overridable Function DeleteByPrimaryKey(ByVal invPayment_ID As Int32) As Boolean

        Dim whereSql As String = "[InvPayment_ID]=" & _db.CreateSqlParameterName("InvPayment_ID")
        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        AddParameter(cmd, "InvPayment_ID", invPayment_ID)
        Return (0 < cmd.ExecuteNonQuery())
    End Function

    ''' <summary>
    ''' Returns the number of rows removed. An empty or Nothing whereSql leaves the DELETE
    ''' unfiltered and empties the table.
    ''' </summary>
    Public Function Delete(ByVal whereSql As String) As Int32
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
    End Function

    Protected Overridable Function CreateDeleteCommand(Byval whereSql As String) As IDbCommand
        Dim sql As String = "DELETE FROM [dbo].[tblInvPayment]"
        If whereSql IsNot Nothing AndAlso 0 < whereSql.Length Then
            sql = sql & " WHERE " & whereSql
        End If

        Return _db.CreateCommand(sql)
    End Function

    ''' <summary>
    ''' Relies on the empty filter in Delete(String) meaning no WHERE clause, and returns the number
    ''' of rows removed.
    ''' </summary>
    Public Function DeleteAll() As Int32
        Return Delete("")
    End Function

    ''' <summary>
    ''' Reads all rows of command and closes the reader before returning.
    ''' </summary>
    Protected Function MapRecords(ByVal command As IDbCommand) As tblInvPaymentRow()
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(reader)
        End Using
    End Function

    ''' <summary>
    ''' Maps the whole result with counting off (-1), so nothing is read past the last mapped row.
    ''' </summary>
    Protected Function MapRecords(ByVal reader As IDataReader) As tblInvPaymentRow()
        Return MapRecords(reader, 0, Int32.MaxValue, -1)

    End Function

    ''' <summary>
    ''' startIndex counts rows to skip and length caps the rows kept; _index starts at -startIndex
    ''' so it reaches 1 on the first kept row. Example with startIndex 10, length 5, 30 rows and
    ''' totalRecordCount 0: rows 11 to 15 are mapped, reading continues to the end, _index ends at
    ''' 20 and totalRecordCount becomes 30. With totalRecordCount -1 the loop exits after row 15 and
    ''' -1 is returned.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Int32, ByVal length As Int32, ByRef totalRecordCount As Int32) As tblInvPaymentRow()
        If startIndex < 0 Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If length < 0 Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        ' Ordinals are looked up once by name, so the column order of SELECT * does not matter
        ' here. A missing column throws before any row is read.
        Dim invPayment_IDColumn As Int32 = reader.GetOrdinal("InvPayment_ID")
        Dim invoiceNumColumn As Int32 = reader.GetOrdinal("InvoiceNum")
        Dim paymentRNColumn As Int32 = reader.GetOrdinal("PaymentRN")
        Dim paymentDateColumn As Int32 = reader.GetOrdinal("PaymentDate")
        Dim paymentAmountColumn As Int32 = reader.GetOrdinal("PaymentAmount")
        Dim discountTakenColumn As Int32 = reader.GetOrdinal("DiscountTaken")
        Dim checkNumColumn As Int32 = reader.GetOrdinal("CheckNum")
        Dim isCreditColumn As Int32 = reader.GetOrdinal("IsCredit")
        Dim customerIDColumn As Int32 = reader.GetOrdinal("CustomerID")

        Dim _rows As New ArrayList()
        Dim _index As Int32 = -startIndex
        Do While reader.Read()
            _index += 1
            If (_index > 0 And _index <= length) Then
                Dim _record As New tblInvPaymentRow()
                _rows.Add(_record)

                ' Each value goes through Convert, so a DBNull in any column throws instead of
                ' mapping to a default.
                _record.InvPayment_ID = Convert.ToInt32(reader.GetValue(invPayment_IDColumn))
                _record.InvoiceNum = Convert.ToInt32(reader.GetValue(invoiceNumColumn))
                _record.PaymentRN = Convert.ToInt32(reader.GetValue(paymentRNColumn))
                _record.PaymentDate = Convert.ToDateTime(reader.GetValue(paymentDateColumn))
                _record.PaymentAmount = Convert.ToDecimal(reader.GetValue(paymentAmountColumn))
                _record.DiscountTaken = Convert.ToDecimal(reader.GetValue(discountTakenColumn))
                _record.CheckNum = Convert.ToInt32(reader.GetValue(checkNumColumn))
                _record.IsCredit = Convert.ToBoolean(reader.GetValue(isCreditColumn))
                _record.CustomerID = Convert.ToInt32(reader.GetValue(customerIDColumn))

                ' Exits early only when the caller did not ask for a count; otherwise the loop
                ' keeps reading, without mapping, to count the remaining rows.
                If _index = length And totalRecordCount <> 0 Then
                    Exit Do
                End If
            End If
        Loop

        ' _index + startIndex equals the number of rows read.
        If totalRecordCount = 0 Then
            totalRecordCount = _index + startIndex
        Else
            totalRecordCount = -1
        End If

        ' ArrayList.ToArray with the element type builds the typed array; zero rows gives an empty
        ' array.
        Return CType(_rows.ToArray(GetType(tblInvPaymentRow)), tblInvPaymentRow())
    End Function

    ''' <summary>
    ''' DataTable counterpart of MapRecords(IDbCommand); the reader is closed before the table is
    ''' returned.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecordsToDataTable(reader)
        End Using
    End Function

    ''' <summary>
    ''' Passes 0 for the count, so the whole reader is read; with length at Int32.MaxValue these are
    ''' the same rows the -1 form would map.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        Return MapRecordsToDataTable(reader, 0, Int32.MaxValue, 0)
    End Function

    ''' <summary>
    ''' Follows the same skip, cap and count rules as the array form of MapRecords. Values are
    ''' copied by position, so the reader's columns must come in the same order as the columns
    ''' CreateDataTable defines.
    ''' </summary>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Int32, ByVal length As Int32, ByRef totalRecordCount As Int32) As DataTable
        If startIndex < 0 Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If length < 0 Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        Dim _fieldCount As Int32 = reader.FieldCount

        Dim _index As Int32 = -startIndex
        Dim _table As DataTable = CreateDataTable()
        ' BeginLoadData suspends notifications, index upkeep and constraint checks during the
        ' load; EndLoadData turns them back on and checks the constraints once.
        _table.BeginLoadData()

        ' One buffer, sized to the reader's field count, is refilled for each row.
        Dim _values(_fieldCount - 1) As Object

        Do While reader.Read()
            _index += 1
            If (_index > 0 And _index <= length) Then
                reader.GetValues(_values)
                ' Passing True accepts each row at once, so loaded rows are Unchanged. With no
                ' primary key on the table, each call appends a new row.
                _table.LoadDataRow(_values, True)

                If _index = length And totalRecordCount <> 0 Then
                    Exit Do
                End If
            End If
        Loop

        _table.EndLoadData()
        If totalRecordCount = 0 Then
            totalRecordCount = _index + startIndex
        Else
            totalRecordCount = -1
        End If

        Return _table
    End Function

    ''' <summary>
    ''' Copies current values into a new object. A null column is skipped and leaves its property at
    ''' the type default (0, False, DateTime.MinValue). Columns are looked up by name, so the
    ''' DataRow may come from any table that uses these column names.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblInvPaymentRow
        Dim mappedObject As New tblInvPaymentRow()
        Dim dataTable As DataTable = row.Table
        Dim c As DataColumn

        c = dataTable.Columns("InvPayment_ID")
        If Not row.IsNull(c) Then
            mappedObject.InvPayment_ID = CType(row(c), Int32)
        End If

        c = dataTable.Columns("InvoiceNum")
        If Not row.IsNull(c) Then
            mappedObject.InvoiceNum = CType(row(c), Int32)
        End If

        c = dataTable.Columns("PaymentRN")
        If Not row.IsNull(c) Then
            mappedObject.PaymentRN = CType(row(c), Int32)
        End If

        c = dataTable.Columns("PaymentDate")
        If Not row.IsNull(c) Then
            mappedObject.PaymentDate = CType(row(c), DateTime)
        End If

        c = dataTable.Columns("PaymentAmount")
        If Not row.IsNull(c) Then
            mappedObject.PaymentAmount = CType(row(c), Decimal)
        End If

        c = dataTable.Columns("DiscountTaken")
        If Not row.IsNull(c) Then
            mappedObject.DiscountTaken = CType(row(c), Decimal)
        End If

        c = dataTable.Columns("CheckNum")
        If Not row.IsNull(c) Then
            mappedObject.CheckNum = CType(row(c), Int32)
        End If

        c = dataTable.Columns("IsCredit")
        If Not row.IsNull(c) Then
            mappedObject.IsCredit = CType(row(c), Boolean)
        End If

        c = dataTable.Columns("CustomerID")
        If Not row.IsNull(c) Then
            mappedObject.CustomerID = CType(row(c), Int32)
        End If


        Return mappedObject
    End Function

    ''' <summary>
    ''' Defines the shape that MapRecordsToDataTable fills and Update(DataTable) reads: nine columns
    ''' in the table's order, none accepting nulls.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        Dim _table As New DataTable("tblInvPayment")
        Dim _column As DataColumn

        _column = _table.Columns.Add("InvPayment_ID", GetType(Int32))
        _column.AllowDBNull = False
        _column.ReadOnly = True
        _column.Unique = True
        _column.AutoIncrement = True
        ' A seed and step of -1 give locally added rows the keys -1, -2, -3 and so on, kept
        ' negative until Update swaps in the database key.
        _column.AutoIncrementSeed = -1
        _column.AutoIncrementStep = -1
        _column = _table.Columns.Add("InvoiceNum", GetType(Int32))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("PaymentRN", GetType(Int32))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("PaymentDate", GetType(DateTime))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("PaymentAmount", GetType(Decimal))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("DiscountTaken", GetType(Decimal))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("CheckNum", GetType(Int32))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("IsCredit", GetType(Boolean))
        _column.AllowDBNull = False
        _column = _table.Columns.Add("CustomerID", GetType(Int32))
        _column.AllowDBNull = False

        Return _table
    End Function

    ''' <summary>
    ''' Maps each column name to its DbType before handing off to ITSDB, sending the two money
    ''' columns as Currency. A name not listed throws, so a new column needs a case here as well as
    ''' in the SQL, MapRecords, MapRow and CreateDataTable.
    ''' </summary>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        Select Case paramName
            Case "InvPayment_ID"
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case "InvoiceNum"
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case "PaymentRN"
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case "PaymentDate"
                Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
            Case "PaymentAmount"
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case "DiscountTaken"
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case "CheckNum"
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case "IsCredit"
                Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
            Case "CustomerID"
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case Else
                Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
        End Select
    End Function

    ''' <summary>
    ''' Public names of the nine columns, matching the literals used in the SQL and mapping above;
    ''' usable when building whereSql or orderBySql.
    ''' </summary>
    Public Const InvPayment_IDColumnName As String = "InvPayment_ID"
    Public Const InvoiceNumColumnName As String = "InvoiceNum"
    Public Const PaymentRNColumnName As String = "PaymentRN"
    Public Const PaymentDateColumnName As String = "PaymentDate"
    Public Const PaymentAmountColumnName As String = "PaymentAmount"
    Public Const DiscountTakenColumnName As String = "DiscountTaken"
    Public Const CheckNumColumnName As String = "CheckNum"
    Public Const IsCreditColumnName As String = "IsCredit"
    Public Const CustomerIDColumnName As String = "CustomerID"

End Class

''' <summary>
''' Adds nothing to the base. Its Friend constructor means only code in this assembly can create
''' one.
''' </summary>
Public Class tblInvPaymentCollection
    Inherits tblInvPaymentCollection_Base

    ''' <summary>
    ''' Intended for internal use only.
    ''' </summary>
    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub

End Class
