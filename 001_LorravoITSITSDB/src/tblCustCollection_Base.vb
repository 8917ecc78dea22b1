Imports System.Collections
Imports System.Data
Imports System.Data.SqlTypes

''' <summary>
''' Base class for reading and writing tblCust records. Command building, mapping and parameter
''' typing are Overridable so a subclass can change them.
''' </summary>
Public MustInherit Class tblCustCollection_Base

#Region "Table and Column Name Constants"
    Public Const Company_IDColumnName As String = "Company_ID"
    Public Const CompanyColumnName As String = "Company"
    Public Const Address1ColumnName As String = "Address1"
    Public Const Address2ColumnName As String = "Address2"
    Public Const CityColumnName As String = "City"
    Public Const StateColumnName As String = "State"
    Public Const ZipColumnName As String = "Zip"
    Public Const PhoneColumnName As String = "Phone"
    Public Const TaxNumberColumnName As String = "TaxNumber"
    Public Const ARContactColumnName As String = "ARContact"
    Public Const SurchargeExemptColumnName As String = "SurchargeExempt"
    Public Const FaxColumnName As String = "Fax"
    Public Const NonTaxableCodeColumnName As String = "NonTaxableCode"
    Public Const ReasonForCodeColumnName As String = "ReasonForCode"
    Public Const LastInvoiceDateColumnName As String = "LastInvoiceDate"
    Public Const FuelSurchargeColumnName As String = "FuelSurcharge"
    Public Const AccountOpenedDateColumnName As String = "AccountOpenedDate"
    Public Const HighestBalanceColumnName As String = "HighestBalance"
    Public Const AverageDaysToPayInvoiceColumnName As String = "AverageDaysToPayInvoice"
    Public Const InvoiceCountColumnName As String = "InvoiceCount"
    Public Const OpeningBalanceColumnName As String = "OpeningBalance"
#End Region

#Region "Private Member Variables"
    Private _db As ITSDB

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Every command and reader in this class goes through db.
    ''' </summary>
    Public Sub New(ByVal db As ITSDB)
        MyBase.New()
        _db = db
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Gives subclasses the same ITSDB instance used by the methods here.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property
#End Region

#Region "GetAll Methods"

    ''' <summary>
    ''' This method selects all of the columns in all of the rows from tblCust and returns them as an array
    ''' of tblCustRow objects.
    ''' </summary>
    Public Overridable Function [GetAll]() As tblCustRow()
        ' Reads every record, with no filter, order or paging.
        Return MapRecords(CreateGetAllCommand())
    End Function

    ''' <summary>
    ''' This method selects all of the columns in all of the rows from tblCust. This method is a good
    ''' method to use if you are simply going to databind a control with the results of your query.
    ''' If you want to generate a typed array of tblCustRow records, then use the GetAll() function instead.
    ''' </summary>
    Public Overridable Function GetAllAsDataTable() As DataTable
        ' Same query as GetAll, but the result is a DataTable shaped by CreateDataTable.
        Return MapRecordsToDataTable(CreateGetAllCommand())
    End Function

    ''' <summary>
    ''' Returns an IDbCommand with the CommandText initialized to select all of the columns 
    ''' in all of the rows.
    ''' </summary>
    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        ' Nothing for both clauses makes CreateGetCommand leave out WHERE and ORDER BY.
        Return CreateGetCommand(Nothing, Nothing)
    End Function

#End Region

#Region "GetAsArray Methods"
    ''' <summary>
    ''' This method returns 1 row from the table using the specified WHERE clause.
    ''' The WHERE clause should be written with the understanding that the table name is not qualified
    ''' with any kind of alias, and thus none of the columns in the table can be qualified.
    ''' This method is useful for queries that you expect to return only 1 record.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be used in the WHERE clause.</param>
    Public Function GetRow(ByVal whereSql As String) As tblCustRow
        Dim arr() As tblCustRow
        Dim dummy As Integer = -1
        ' A length of 1 with a non-zero count makes the reader stop after the first match. Any
        ' further matches are neither read nor reported.
        arr = GetAsArray(whereSql, Nothing, 0, 1, dummy)

        ' No match gives Nothing, not an exception.
        If 0 = arr.Length Then
            Return Nothing
        End If

        Return arr(0)
    End Function

    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblCustRow()
        Dim dummy As Integer = -1
        ' -1 means no total is wanted. With Integer.MaxValue as the length, the early stop
        ' never happens and every matching record is read.
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, dummy)
    End Function

    ''' <summary>
    ''' This method returns an array of tblCustRow objects that are mapped to the
    ''' columns of the table.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be used in the WHERE clause.</param>
    ''' <param name="orderBySql">The SQL expression that will be used in the ORDER BY clause.</param>
    ''' <param name="startIndex">The first row to be returned in the array.</param>
    ''' <param name="length">The maximum number of rows to return.</param>
    ''' <param name="totalRecordCount">If this parameter is 0 or omitted entirely, then
    ''' the total number of records available over the length specified (if any)
    ''' will be returned through this parameter. If this parameter is 0, then
    ''' no additional records were available. If the parameter is any value other
    ''' than 0, then this indicates the total number of records
    ''' available and was possibly greater than what could
    ''' be returned in a single array.</param>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblCustRow()
        ' The reader is disposed when Return leaves the Using block. The array has been fully
        ' built by then.
        Using dr As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return Me.MapRecords(dr, startIndex, length, totalRecordCount)
        End Using
    End Function
#End Region

#Region "GetAsDataTable Methods"
    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Dim dummy As Integer = -1
        ' Same as the array overload: all matching records, with no total reported.
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, dummy)
    End Function

    ''' <summary>
    ''' This method returns a DataTable object that are mapped to the
    ''' columns of the table.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be used in the WHERE clause.</param>
    ''' <param name="orderBySql">The SQL expression that will be used in the ORDER BY clause.</param>
    ''' <param name="startIndex">The first row to be returned in the DataTable.</param>
    ''' <param name="length">The maximum number of rows to return.</param>
    ''' <param name="totalRecordCount">If this parameter is 0 or omitted entirely, then
    ''' the total number of records available over the length specified (if any)
    ''' will be returned through this parameter. If this parameter is 0, then
    ''' no additional records were available. If the parameter is any value other
    ''' than 0, then this indicates the total number of records
    ''' available and was possibly greater than what could
    ''' be returned in a single array.</param>
    Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        ' The DataTable is fully loaded before the reader is disposed.
        Using dr As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return Me.MapRecordsToDataTable(dr, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' Creates a command object with a WHERE clause and an ORDER BY clause.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be 
    ''' used in the WHERE clause.</param>
    ''' <param name="orderBySql">The SQL expression that will be used in the ORDER BY clause.</param>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        Dim sql As String = "SELECT * FROM [dbo].[tblCust]"
        ' whereSql and orderBySql are appended to the SQL as they are. Values inside them
        ' should therefore be passed as command parameters, as GetByPrimaryKey does. Nothing
        ' or an empty string leaves the clause out.
        If Not (whereSql Is Nothing) AndAlso (0 < whereSql.Length) Then
            sql += " WHERE " + whereSql
        End If
        If Not (orderBySql Is Nothing) AndAlso (0 < orderBySql.Length) Then
            sql += " ORDER BY " + orderBySql
        End If
        ' Only builds the command; running it and disposing the reader are left to the caller.
        Return _db.CreateCommand(sql)
    End Function
#End Region

#Region "GetByPrimaryKey Methods"

    ''' <summary>
    ''' Returns 1 tblCustRow object based on its primary key.
    ''' </summary>
    Public Overridable Function GetByPrimaryKey(ByVal company_ID As Integer) As tblCustRow
        Dim cmd As IDbCommand
        Dim results() As tblCustRow

        ' The key goes in as a parameter, named through _db so the SQL text and AddParameter
        ' agree on the name.
        Dim whereSql As String = "[Company_ID]=" + _db.CreateSqlParameterName(Company_IDColumnName)
        cmd = CreateGetCommand(whereSql, Nothing)
        AddParameter(cmd, Company_IDColumnName, company_ID)
        results = MapRecords(cmd)

        ' A missing key gives Nothing. Only the first mapped row is returned.
        If 0 = results.Length Then
            Return Nothing
        End If

        Return results(0)
    End Function
#End Region

#Region "Insert Methods"

    Public Overridable Sub Insert(ByVal value As tblCustRow)
        Dim cmd As IDbCommand
        Dim sql As String

        ' Company_ID is not in the column list because the database assigns it. Whatever
        ' Company_ID the row holds before the call is overwritten.
        sql = "INSERT INTO [dbo].[tblCust] (" & _
            "[Company], " & _
            "[Address1], " & _
            "[Address2], " & _
            "[City], " & _
            "[State], " & _
            "[Zip], " & _
            "[Phone], " & _
            "[TaxNumber], " & _
            "[ARContact], " & _
            "[SurchargeExempt], " & _
            "[Fax], " & _
            "[NonTaxableCode], " & _
            "[ReasonForCode], " & _
            "[LastInvoiceDate], " & _
            "[FuelSurcharge], " & _
            "[AccountOpenedDate], " & _
            "[HighestBalance], " & _
            "[AverageDaysToPayInvoice], " & _
            "[InvoiceCount], " & _
            "[OpeningBalance]" & _
            ") VALUES (" & _
            _db.CreateSqlParameterName(CompanyColumnName) & ", " & _
            _db.CreateSqlParameterName(Address1ColumnName) & ", " & _
            _db.CreateSqlParameterName(Address2ColumnName) & ", " & _
            _db.CreateSqlParameterName(CityColumnName) & ", " & _
            _db.CreateSqlParameterName(StateColumnName) & ", " & _
            _db.CreateSqlParameterName(ZipColumnName) & ", " & _
            _db.CreateSqlParameterName(PhoneColumnName) & ", " & _
            _db.CreateSqlParameterName(TaxNumberColumnName) & ", " & _
            _db.CreateSqlParameterName(ARContactColumnName) & ", " & _
            _db.CreateSqlParameterName(SurchargeExemptColumnName) & ", " & _
            _db.CreateSqlParameterName(FaxColumnName) & ", " & _
            _db.CreateSqlParameterName(NonTaxableCodeColumnName) & ", " & _
            _db.CreateSqlParameterName(ReasonForCodeColumnName) & ", " & _
            _db.CreateSqlParameterName(LastInvoiceDateColumnName) & ", " & _
            _db.CreateSqlParameterName(FuelSurchargeColumnName) & ", " & _
            _db.CreateSqlParameterName(AccountOpenedDateColumnName) & ", " & _
            _db.CreateSqlParameterName(HighestBalanceColumnName) & ", " & _
            _db.CreateSqlParameterName(AverageDaysToPayInvoiceColumnName) & ", " & _
            _db.CreateSqlParameterName(InvoiceCountColumnName) & ", " & _
            _db.CreateSqlParameterName(OpeningBalanceColumnName) & _
            ");SELECT @@IDENTITY"

        cmd = _db.CreateCommand(sql)

        AddParameter(cmd, CompanyColumnName, value.Company)
        AddParameter(cmd, Address1ColumnName, value.Address1)
        AddParameter(cmd, Address2ColumnName, value.Address2)
        AddParameter(cmd, CityColumnName, value.City)
        AddParameter(cmd, StateColumnName, value.State)
        AddParameter(cmd, ZipColumnName, value.Zip)
        AddParameter(cmd, PhoneColumnName, value.Phone)
        AddParameter(cmd, TaxNumberColumnName, value.TaxNumber)
        AddParameter(cmd, ARContactColumnName, value.ARContact)
        AddParameter(cmd, SurchargeExemptColumnName, value.SurchargeExempt)
        AddParameter(cmd, FaxColumnName, value.Fax)
        AddParameter(cmd, NonTaxableCodeColumnName, value.NonTaxableCode)
        AddParameter(cmd, ReasonForCodeColumnName, value.ReasonForCode)
        AddParameter(cmd, LastInvoiceDateColumnName, value.LastInvoiceDate)
        AddParameter(cmd, FuelSurchargeColumnName, value.FuelSurcharge)
        AddParameter(cmd, AccountOpenedDateColumnName, value.AccountOpenedDate)
        AddParameter(cmd, HighestBalanceColumnName, value.HighestBalance)
        AddParameter(cmd, AverageDaysToPayInvoiceColumnName, value.AverageDaysToPayInvoice)
        AddParameter(cmd, InvoiceCountColumnName, value.InvoiceCount)
        AddParameter(cmd, OpeningBalanceColumnName, value.OpeningBalance)

        ' The batch ends with SELECT @@IDENTITY, and ExecuteScalar returns that value, which
        ' becomes the new row's Company_ID. The INSERT itself returns no result set, so the
        ' first value read is the identity.
        value.Company_ID = Convert.ToInt32(cmd.ExecuteScalar())
    End Sub
#End Region

#Region "Update Methods"

    Public Overridable Function Update(ByVal value As tblCustRow) As Boolean
        Dim cmd As IDbCommand
        Dim sql As String

        sql = "UPDATE [dbo].[tblCust] SET " & _
            "[Company]=" & _db.CreateSqlParameterName(CompanyColumnName) & ", " & _
            "[Address1]=" & _db.CreateSqlParameterName(Address1ColumnName) & ", " & _
            "[Address2]=" & _db.CreateSqlParameterName(Address2ColumnName) & ", " & _
            "[City]=" & _db.CreateSqlParameterName(CityColumnName) & ", " & _
            "[State]=" & _db.CreateSqlParameterName(StateColumnName) & ", " & _
            "[Zip]=" & _db.CreateSqlParameterName(ZipColumnName) & ", " & _
            "[Phone]=" & _db.CreateSqlParameterName(PhoneColumnName) & ", " & _
            "[TaxNumber]=" & _db.CreateSqlParameterName(TaxNumberColumnName) & ", " & _
            "[ARContact]=" & _db.CreateSqlParameterName(ARContactColumnName) & ", " & _
            "[SurchargeExempt]=" & _db.CreateSqlParameterName(SurchargeExemptColumnName) & ", " & _
            "[Fax]=" & _db.CreateSqlParameterName(FaxColumnName) & ", " & _
            "[NonTaxableCode]=" & _db.CreateSqlParameterName(NonTaxableCodeColumnName) & ", " & _
            "[ReasonForCode]=" & _db.CreateSqlParameterName(ReasonForCodeColumnName) & ", " & _
            "[LastInvoiceDate]=" & _db.CreateSqlParameterName(LastInvoiceDateColumnName) & ", " & _
            "[FuelSurcharge]=" & _db.CreateSqlParameterName(FuelSurchargeColumnName) & ", " & _
            "[AccountOpenedDate]=" & _db.CreateSqlParameterName(AccountOpenedDateColumnName) & ", " & _
            "[HighestBalance]=" & _db.CreateSqlParameterName(HighestBalanceColumnName) & ", " & _
            "[AverageDaysToPayInvoice]=" & _db.CreateSqlParameterName(AverageDaysToPayInvoiceColumnName) & ", " & _
            "[InvoiceCount]=" & _db.CreateSqlParameterName(InvoiceCountColumnName) & ", " & _
            "[OpeningBalance]=" & _db.CreateSqlParameterName(OpeningBalanceColumnName) & _
            " WHERE " & _
            "[Company_ID]=" & _db.CreateSqlParameterName(Company_IDColumnName)

        cmd = _db.CreateCommand(sql)

        AddParameter(cmd, CompanyColumnName, value.Company)
        AddParameter(cmd, Address1ColumnName, value.Address1)
        AddParameter(cmd, Address2ColumnName, value.Address2)
        AddParameter(cmd, CityColumnName, value.City)
        AddParameter(cmd, StateColumnName, value.State)
        AddParameter(cmd, ZipColumnName, value.Zip)
        AddParameter(cmd, PhoneColumnName, value.Phone)
        AddParameter(cmd, TaxNumberColumnName, value.TaxNumber)
        AddParameter(cmd, ARContactColumnName, value.ARContact)
        AddParameter(cmd, SurchargeExemptColumnName, value.SurchargeExempt)
        AddParameter(cmd, FaxColumnName, value.Fax)
        AddParameter(cmd, NonTaxableCodeColumnName, value.NonTaxableCode)
        AddParameter(cmd, ReasonForCodeColumnName, value.ReasonForCode)
        AddParameter(cmd, LastInvoiceDateColumnName, value.LastInvoiceDate)
        AddParameter(cmd, FuelSurchargeColumnName, value.FuelSurcharge)
        AddParameter(cmd, AccountOpenedDateColumnName, value.AccountOpenedDate)
        AddParameter(cmd, HighestBalanceColumnName, value.HighestBalance)
        AddParameter(cmd, AverageDaysToPayInvoiceColumnName, value.AverageDaysToPayInvoice)
        AddParameter(cmd, InvoiceCountColumnName, value.InvoiceCount)
        AddParameter(cmd, OpeningBalanceColumnName, value.OpeningBalance)
        ' Company_ID is the only key in the WHERE clause. All twenty other columns are
        ' overwritten with the row's values, including ones the caller did not change.
        AddParameter(cmd, Company_IDColumnName, value.Company_ID)

        ' Returns False when no record has this Company_ID; that case is not an error.
        Return Not (0 = cmd.ExecuteNonQuery())
    End Function

    ''' <summary>
    ''' This method persists all of the records in the DataTable to the database.
    ''' It does this by comparing each row's RowState property to determine if it
    ''' has been changed. DataRowState.Added rows are inserted, DataRowState.Modified
    ''' rows are updated, and DataRowState.Deleted rows are deleted from the database.
    ''' After the row has been persisted to the database, the RowState is set to 
    ''' DataRowState.Unchanged.
    ''' </summary>
    ''' <param name="table">The DataTable to persist to the database.</param>
    Public Sub Update(ByVal table As DataTable)
        Me.Update(table, True)
    End Sub

    ''' <summary>
    ''' This method persists all of the records in the DataTable to the database.
    ''' It does this by comparing each row's RowState property to determine if it
    ''' has been changed. DataRowState.Added rows are inserted, DataRowState.Modified
    ''' rows are updated, and DataRowState.Deleted rows are deleted from the database.
    ''' After the row has been persisted to the database, the RowState is set to 
    ''' DataRowState.Unchanged.
    ''' </summary>
    ''' <param name="table">The DataTable to persist to the database.</param>
    ''' <param name="acceptChanges">Determines whether or not AcceptChanges() is called
    ''' on a DataRow after it is updated in the database.</param>
    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        ' Added, Modified and Deleted rows are sent one statement at a time. Rows in any other
        ' state are skipped.
        Dim rows As DataRowCollection = table.Rows

        Dim i As Integer
        Dim row As DataRow
        ' Rows are walked from the end on purpose. A deleted row that gets AcceptChanges is
        ' removed from the collection, and going backwards keeps the indices of the rows not
        ' yet visited unchanged.
        For i = rows.Count - 1 To 0 Step -1
            row = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    ' Insert writes the new Company_ID into the tblCustRow built by MapRow,
                    ' and that value is then copied back into the DataRow's key column.
                    Dim insertedRow As tblCustRow = MapRow(row)
                    Me.Insert(insertedRow)
                    ITSDB.SetInsertedKey(row, Company_IDColumnName, insertedRow.Company_ID)
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                    Exit Select
                Case DataRowState.Deleted
                    ' Need to call RejectChanges() because you can't
                    ' delete a row unless it's RowState is Unchanged,
                    ' and since it is currently Deleted, calling Delete()
                    ' will cause an exception to be thrown.
                    row.RejectChanges()
                    ' RejectChanges restored the row's original values, so the Company_ID read
                    ' here is the one the row was loaded with. The Finally marks the row
                    ' Deleted again even if the database call throws. That exception then ends
                    ' the loop, and rows at lower indices are not saved.
                    Try
                        Me.DeleteByPrimaryKey(CInt(row(Company_IDColumnName)))
                    Finally
                        row.Delete()
                    End Try
                    ' With acceptChanges False, a deleted row stays in the table as Deleted. A
                    ' later call deletes the same key again, and DeleteByPrimaryKey then just
                    ' returns False because no row is affected.
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                    Exit Select
                Case DataRowState.Modified
                    ' The Boolean result of Update is not checked here. A row whose Company_ID
                    ' no longer exists in the database passes without an error.
                    Me.Update(MapRow(row))
                    If acceptChanges Then
                        row.AcceptChanges()
                    End If
                    Exit Select
                Case Else
                    ' Do Nothing
                    Exit Select
            End Select
        Next
    End Sub
#End Region

#Region "Delete Methods"

    Public Function Delete(ByVal value As tblCustRow) As Boolean
        Return DeleteByPrimaryKey(value.Company_ID)
    End Function

    Public Overridable Function DeleteByPrimaryKey(ByVal company_ID As Integer) As Boolean
        Dim cmd As IDbCommand

        Dim whereSql As String = "[Company_ID]=" + _db.CreateSqlParameterName(Company_IDColumnName)
        cmd = CreateDeleteCommand(whereSql)
        AddParameter(cmd, Company_IDColumnName, company_ID)

        ' True when at least one record was deleted. A key that does not exist gives False
        ' without an error.
        Return 0 < cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' This method deletes rows from the <see cref="tblCust" /> table that meet the criteria of the
    ''' <i>whereSql</i> expression.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be 
    ''' used in the WHERE clause.</param>
    ''' <returns>An integer indicating the number of rows that were deleted.</returns>
    Public Function Delete(ByVal whereSql As String) As Integer
        ' Returns the affected-row count reported by the command, 0 when nothing matched.
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Creates a command object with a WHERE clause.
    ''' </summary>
    ''' <param name="whereSql">The SQL expression that will be 
    ''' used in the WHERE clause.</param>
    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim sql As String = "DELETE FROM [dbo].[tblCust]"
        ' An empty or Nothing whereSql builds a DELETE with no WHERE clause, which removes
        ' every record in tblCust.
        If Not (whereSql Is Nothing) AndAlso (0 < whereSql.Length) Then
            sql += " WHERE " + whereSql
        End If
        Return _db.CreateCommand(sql)
    End Function

    ''' <summary>
    ''' This method deletes all of the rows from the <see cref="tblCust" /> table.
    ''' </summary>
    ''' <returns>An integer indicating the number of rows that were deleted.</returns>
    Public Function DeleteAll() As Integer
        ' The empty string relies on CreateDeleteCommand leaving out the WHERE clause, so this
        ' deletes every record.
        Return Delete("")
    End Function

#End Region

#Region "MapRecords Methods"

    Protected Function MapRecords(ByVal command As IDbCommand) As tblCustRow()
        Using dr As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(dr)
        End Using
    End Function

    ''' <summary>
    ''' This method is used by the class during fetch operations to load the specified
    ''' reader's data into an array of tblCustRow objects.
    ''' </summary>
    Protected Function MapRecords(ByVal reader As IDataReader) As tblCustRow()
        ' -1 means no total is needed. With Integer.MaxValue as the length, all records are
        ' mapped anyway.
        Dim totalRecordCount As Integer = -1
        Return MapRecords(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' This method is used by the class during fetch operations to load the specified
    ''' reader's data into an array of tblCustRow objects.
    ''' </summary>
    ''' <param name="reader">The IDataReader to read from.</param>
    ''' <param name="startIndex">The first row to be returned in the array.</param>
    ''' <param name="length">The maximum number of rows to return.</param>
    ''' <param name="totalRecordCount">If this parameter is 0 or omitted entirely, then
    ''' the total number of records available over the length specified (if any)
    ''' will be returned through this parameter. If this parameter is 0, then
    ''' no additional records were available. If the parameter is any value other
    ''' than 0, then this indicates the total number of records
    ''' available and was possibly greater than what could
    ''' be returned in a single array.</param>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblCustRow()
        If 0 > startIndex Then
            ' Negative paging values are rejected before anything is read. A length of 0
            ' returns no rows but still scans the reader.
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If 0 > length Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        ' Ordinals are looked up once, before the loop. GetOrdinal throws if the reader lacks
        ' any of these columns, so the query must return every one of them.
        Dim Company_IDColumnIndex As Integer = reader.GetOrdinal(Company_IDColumnName)
        Dim CompanyColumnIndex As Integer = reader.GetOrdinal(CompanyColumnName)
        Dim Address1ColumnIndex As Integer = reader.GetOrdinal(Address1ColumnName)
        Dim Address2ColumnIndex As Integer = reader.GetOrdinal(Address2ColumnName)
        Dim CityColumnIndex As Integer = reader.GetOrdinal(CityColumnName)
        Dim StateColumnIndex As Integer = reader.GetOrdinal(StateColumnName)
        Dim ZipColumnIndex As Integer = reader.GetOrdinal(ZipColumnName)
        Dim PhoneColumnIndex As Integer = reader.GetOrdinal(PhoneColumnName)
        Dim TaxNumberColumnIndex As Integer = reader.GetOrdinal(TaxNumberColumnName)
        Dim ARContactColumnIndex As Integer = reader.GetOrdinal(ARContactColumnName)
        Dim SurchargeExemptColumnIndex As Integer = reader.GetOrdinal(SurchargeExemptColumnName)
        Dim FaxColumnIndex As Integer = reader.GetOrdinal(FaxColumnName)
        Dim NonTaxableCodeColumnIndex As Integer = reader.GetOrdinal(NonTaxableCodeColumnName)
        Dim ReasonForCodeColumnIndex As Integer = reader.GetOrdinal(ReasonForCodeColumnName)
        Dim LastInvoiceDateColumnIndex As Integer = reader.GetOrdinal(LastInvoiceDateColumnName)
        Dim FuelSurchargeColumnIndex As Integer = reader.GetOrdinal(FuelSurchargeColumnName)
        Dim AccountOpenedDateColumnIndex As Integer = reader.GetOrdinal(AccountOpenedDateColumnName)
        Dim HighestBalanceColumnIndex As Integer = reader.GetOrdinal(HighestBalanceColumnName)
        Dim AverageDaysToPayInvoiceColumnIndex As Integer = reader.GetOrdinal(AverageDaysToPayInvoiceColumnName)
        Dim InvoiceCountColumnIndex As Integer = reader.GetOrdinal(InvoiceCountColumnName)
        Dim OpeningBalanceColumnIndex As Integer = reader.GetOrdinal(OpeningBalanceColumnName)

        Dim results As ArrayList = New ArrayList()
        ' currentIndex counts rows relative to the page, and only rows 1 to length are kept.
        ' With startIndex 10 and length 5 it starts at -10: records 1 to 10 reach 0 at most
        ' and are skipped, and records 11 to 15 become 1 to 5 and are mapped.
        Dim currentIndex As Integer = -startIndex
        While reader.Read()
            currentIndex += 1
            If (currentIndex > 0) And (currentIndex <= length) Then
                Dim ResultRow As New tblCustRow()
                results.Add(ResultRow)

                ' Convert.ToString turns a DBNull into an empty string. The integer, decimal,
                ' date and Boolean conversions throw on DBNull, so a null in those columns
                ' fails the whole fetch.
                ResultRow.Company_ID = Convert.ToInt32(reader.GetValue(Company_IDColumnIndex))
                ResultRow.Company = Convert.ToString(reader.GetValue(CompanyColumnIndex))
                ResultRow.Address1 = Convert.ToString(reader.GetValue(Address1ColumnIndex))
                ResultRow.Address2 = Convert.ToString(reader.GetValue(Address2ColumnIndex))
                ResultRow.City = Convert.ToString(reader.GetValue(CityColumnIndex))
                ResultRow.State = Convert.ToString(reader.GetValue(StateColumnIndex))
                ResultRow.Zip = Convert.ToString(reader.GetValue(ZipColumnIndex))
                ResultRow.Phone = Convert.ToString(reader.GetValue(PhoneColumnIndex))
                ResultRow.TaxNumber = Convert.ToString(reader.GetValue(TaxNumberColumnIndex))
                ResultRow.ARContact = Convert.ToString(reader.GetValue(ARContactColumnIndex))
                ResultRow.SurchargeExempt = Convert.ToBoolean(reader.GetValue(SurchargeExemptColumnIndex))
                ResultRow.Fax = Convert.ToString(reader.GetValue(FaxColumnIndex))
                ResultRow.NonTaxableCode = Convert.ToString(reader.GetValue(NonTaxableCodeColumnIndex))
                ResultRow.ReasonForCode = Convert.ToString(reader.GetValue(ReasonForCodeColumnIndex))
                ResultRow.LastInvoiceDate = Convert.ToDateTime(reader.GetValue(LastInvoiceDateColumnIndex))
                ResultRow.FuelSurcharge = Convert.ToDecimal(reader.GetValue(FuelSurchargeColumnIndex))
                ResultRow.AccountOpenedDate = Convert.ToDateTime(reader.GetValue(AccountOpenedDateColumnIndex))
                ResultRow.HighestBalance = Convert.ToDecimal(reader.GetValue(HighestBalanceColumnIndex))
                ResultRow.AverageDaysToPayInvoice = Convert.ToInt32(reader.GetValue(AverageDaysToPayInvoiceColumnIndex))
                ResultRow.InvoiceCount = Convert.ToInt32(reader.GetValue(InvoiceCountColumnIndex))
                ResultRow.OpeningBalance = Convert.ToDecimal(reader.GetValue(OpeningBalanceColumnIndex))
                ' The scan stops at the end of the page only when no total is wanted. A caller
                ' that passes 0 in totalRecordCount makes the reader run to the last record so
                ' the whole result can be counted.
                If currentIndex = length And Not (0 = totalRecordCount) Then
                    Exit While
                End If
            End If
        End While

        ' A requested total is the number of records read. With startIndex 10, a page of 5 and
        ' 40 matching records, currentIndex ends at 30, so 30 + 10 = 40. Any other input value
        ' comes back as -1.
        If totalRecordCount = 0 Then
            totalRecordCount = currentIndex + startIndex
        Else
            totalRecordCount = -1
        End If

        ' The ArrayList is copied to a typed array. No records, or a page past the end, gives
        ' an empty array, not Nothing.
        Return CType(results.ToArray(GetType(tblCustRow)), tblCustRow())
    End Function

    ''' <summary>
    ''' This method is used by the class during fetch operations to load the specified
    ''' reader's data into a DataTable object.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using dr As IDataReader = _db.ExecuteReader(command)
            Return MapRecordsToDataTable(dr)
        End Using
    End Function

    ''' <summary>
    ''' This method is used by the class during fetch operations to load the specified
    ''' reader's data into a DataTable object.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        ' Passing 0 asks for a total, unlike MapRecords(reader), which passes -1. With
        ' Integer.MaxValue as the length, both still read every record.
        Dim totalRecordCount As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' This method is used by the class during fetch operations to load the specified
    ''' reader's data into a DataTable object.
    '''	</summary>
    ''' <param name="reader">The IDataReader to read from.</param>
    ''' <param name="startIndex">The first row to be returned in the DataTable.</param>
    ''' <param name="length">The maximum number of rows to return.</param>
    ''' <param name="totalRecordCount">If this parameter is 0 or omitted entirely, then
    ''' the total number of records available over the length specified (if any)
    ''' will be returned through this parameter. If this parameter is 0, then
    ''' no additional records were available. If the parameter is any value other
    ''' than 0, then this indicates the total number of records
    ''' available and was possibly greater than what could
    ''' be returned in a single DataTable.</param>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        ' Same argument rules as MapRecords.
        If 0 > startIndex Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If 0 > length Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If

        Dim fieldCount As Integer = reader.FieldCount
        Dim results As DataTable
        Dim currentIndex As Integer = -startIndex
        results = CreateDataTable()
        ' BeginLoadData suspends constraint checks and notifications while many rows are
        ' loaded.
        results.BeginLoadData()

        ' The buffer is sized to the reader's FieldCount and reused for every record. A reader
        ' with more columns than the table makes LoadDataRow throw.
        Dim fields() As Object = New Object(fieldCount - 1) {}
        While reader.Read()
            currentIndex += 1
            If currentIndex > 0 And currentIndex <= length Then
                reader.GetValues(fields)
                ' LoadDataRow maps values by position, not by name. The column order of SELECT
                ' * must therefore match the order in which CreateDataTable adds its columns.
                ' Passing True loads rows as Unchanged, so a later Update(table) sees only
                ' edits made after the fetch.
                results.LoadDataRow(fields, True)
                If (currentIndex = length) And Not (0 = totalRecordCount) Then
                    Exit While
                End If
            End If
        End While

        ' Constraints are checked here, so a null in an AllowDBNull False column or a
        ' duplicate Company_ID raises an exception at this point, not during the loop.
        results.EndLoadData()
        If totalRecordCount = 0 Then
            totalRecordCount = currentIndex + startIndex
        Else
            totalRecordCount = -1
        End If

        Return results
    End Function

    ''' <summary>
    ''' This method maps the data in the DataRow to a new tblCustRow object.
    ''' Columns that hold a null value are left at their default value.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblCustRow
        Dim result As New tblCustRow()
        Dim column As DataColumn
        Dim table As DataTable = row.Table

        column = table.Columns(Company_IDColumnName)
        ' Each column is looked up by name, so the row's table must contain every column named
        ' here. Null columns keep the default values of a new tblCustRow.
        If Not row.IsNull(column) Then
            result.Company_ID = CInt(row(column))
        End If

        column = table.Columns(CompanyColumnName)
        If Not row.IsNull(column) Then
            result.Company = CStr(row(column))
        End If

        column = table.Columns(Address1ColumnName)
        If Not row.IsNull(column) Then
            result.Address1 = CStr(row(column))
        End If

        column = table.Columns(Address2ColumnName)
        If Not row.IsNull(column) Then
            result.Address2 = CStr(row(column))
        End If

        column = table.Columns(CityColumnName)
        If Not row.IsNull(column) Then
            result.City = CStr(row(column))
        End If

        column = table.Columns(StateColumnName)
        If Not row.IsNull(column) Then
            result.State = CStr(row(column))
        End If

        column = table.Columns(ZipColumnName)
        If Not row.IsNull(column) Then
            result.Zip = CStr(row(column))
        End If

        column = table.Columns(PhoneColumnName)
        If Not row.IsNull(column) Then
            result.Phone = CStr(row(column))
        End If

        column = table.Columns(TaxNumberColumnName)
        If Not row.IsNull(column) Then
            result.TaxNumber = CStr(row(column))
        End If

        column = table.Columns(ARContactColumnName)
        If Not row.IsNull(column) Then
            result.ARContact = CStr(row(column))
        End If

        column = table.Columns(SurchargeExemptColumnName)
        If Not row.IsNull(column) Then
            result.SurchargeExempt = CBool(row(column))
        End If

        column = table.Columns(FaxColumnName)
        If Not row.IsNull(column) Then
            result.Fax = CStr(row(column))
        End If

        column = table.Columns(NonTaxableCodeColumnName)
        If Not row.IsNull(column) Then
            result.NonTaxableCode = CStr(row(column))
        End If

        column = table.Columns(ReasonForCodeColumnName)
        If Not row.IsNull(column) Then
            result.ReasonForCode = CStr(row(column))
        End If

        column = table.Columns(LastInvoiceDateColumnName)
        If Not row.IsNull(column) Then
            result.LastInvoiceDate = CDate(row(column))
        End If

        column = table.Columns(FuelSurchargeColumnName)
        If Not row.IsNull(column) Then
            result.FuelSurcharge = CDec(row(column))
        End If

        column = table.Columns(AccountOpenedDateColumnName)
        If Not row.IsNull(column) Then
            result.AccountOpenedDate = CDate(row(column))
        End If

        column = table.Columns(HighestBalanceColumnName)
        If Not row.IsNull(column) Then
            result.HighestBalance = CDec(row(column))
        End If

        column = table.Columns(AverageDaysToPayInvoiceColumnName)
        If Not row.IsNull(column) Then
            result.AverageDaysToPayInvoice = CInt(row(column))
        End If

        column = table.Columns(InvoiceCountColumnName)
        If Not row.IsNull(column) Then
            result.InvoiceCount = CInt(row(column))
        End If

        column = table.Columns(OpeningBalanceColumnName)
        If Not row.IsNull(column) Then
            result.OpeningBalance = CDec(row(column))
        End If

        Return result
    End Function

    ''' <summary>
    ''' This method creates a DataTable object and initializes it by adding all of the
    ''' columns that will be returned by this collection class's fetch methods. The name
    ''' of the table is initialized to "tblCust" and the each column
    ''' initialized matches the corresponding properties in the tblCustRow.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        Dim table As New DataTable()
        Dim column As DataColumn
        table.TableName = "tblCust"

        ' Company_ID is unique, read-only and auto-incrementing in the table. Rows added on
        ' the client get a local value there, while Insert lets the database assign the stored
        ' one.
        column = table.Columns.Add(Company_IDColumnName, GetType(Integer))
        column.AllowDBNull = False
        column.ReadOnly = True
        column.Unique = True
        column.AutoIncrement = True
        column.AutoIncrementSeed = -1
        column.AutoIncrementStep = -1

        column = table.Columns.Add(CompanyColumnName, GetType(String))
        ' The MaxLength values limit what the DataTable accepts when a value is set. A longer
        ' string is rejected there, before any database call.
        column.MaxLength = 30
        column.AllowDBNull = False

        column = table.Columns.Add(Address1ColumnName, GetType(String))
        column.MaxLength = 25
        column.AllowDBNull = False

        column = table.Columns.Add(Address2ColumnName, GetType(String))
        column.MaxLength = 25
        column.AllowDBNull = False

        column = table.Columns.Add(CityColumnName, GetType(String))
        column.MaxLength = 20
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

        column = table.Columns.Add(TaxNumberColumnName, GetType(String))
        column.MaxLength = 12
        column.AllowDBNull = False

        column = table.Columns.Add(ARContactColumnName, GetType(String))
        column.MaxLength = 15
        column.AllowDBNull = False

        column = table.Columns.Add(SurchargeExemptColumnName, GetType(Boolean))
        column.AllowDBNull = False

        column = table.Columns.Add(FaxColumnName, GetType(String))
        column.MaxLength = 14
        column.AllowDBNull = False

        column = table.Columns.Add(NonTaxableCodeColumnName, GetType(String))
        column.MaxLength = 1
        column.AllowDBNull = False

        column = table.Columns.Add(ReasonForCodeColumnName, GetType(String))
        column.MaxLength = 20
        column.AllowDBNull = False

        column = table.Columns.Add(LastInvoiceDateColumnName, GetType(Date))
        column.AllowDBNull = False

        column = table.Columns.Add(FuelSurchargeColumnName, GetType(Decimal))
        column.AllowDBNull = False

        column = table.Columns.Add(AccountOpenedDateColumnName, GetType(Date))
        column.AllowDBNull = False

        column = table.Columns.Add(HighestBalanceColumnName, GetType(Decimal))
        column.AllowDBNull = False

        column = table.Columns.Add(AverageDaysToPayInvoiceColumnName, GetType(Integer))
        column.AllowDBNull = False

        column = table.Columns.Add(InvoiceCountColumnName, GetType(Integer))
        column.AllowDBNull = False

        column = table.Columns.Add(OpeningBalanceColumnName, GetType(Decimal))
        column.AllowDBNull = False

        Return table
    End Function

#End Region

#Region "AddParameter Method"

    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter

        ' paramName must be one of the column name constants; any other name throws
        ' ArgumentException. The DbType for each column is chosen here, so a new column needs
        ' a case added.
        Select Case paramName
        Case Company_IDColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
        Case CompanyColumnName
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
        Case TaxNumberColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
        Case ARContactColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
        Case SurchargeExemptColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
        Case FaxColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
        Case NonTaxableCodeColumnName
            ' NonTaxableCode is sent as a fixed-length string, matching its one-character
            ' MaxLength in CreateDataTable.
            Return _db.AddParameter(cmd, paramName, DbType.StringFixedLength, value)
        Case ReasonForCodeColumnName
            Return _db.AddParameter(cmd, paramName, DbType.String, value)
        Case LastInvoiceDateColumnName
            Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
        Case FuelSurchargeColumnName
            ' FuelSurcharge, HighestBalance and OpeningBalance are all sent as
            ' DbType.Currency.
            Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
        Case AccountOpenedDateColumnName
            Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
        Case HighestBalanceColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
        Case AverageDaysToPayInvoiceColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
        Case InvoiceCountColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
        Case OpeningBalanceColumnName
            Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
        Case Else
            Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
        End Select

    End Function
#End Region

End Class
