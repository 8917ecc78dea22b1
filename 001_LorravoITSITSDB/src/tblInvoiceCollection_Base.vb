' Maps the dbo.tblInvoice table to tblInvoiceRow objects and to DataTables through the ITSDB
' object passed to the constructor. Reads build a SELECT from optional WHERE and ORDER BY text,
' open a reader through ITSDB, and page through it with MapRecords or MapRecordsToDataTable, which
' share one startIndex, length and totalRecordCount protocol. Writes build parameterized INSERT,
' UPDATE and DELETE statements whose placeholders come from CreateSqlParameterName and whose
' values are attached by AddParameter, which picks a DbType per column name. Update(DataTable)
' joins the two sides: it turns the pending row states of a table, such as one built by
' CreateDataTable, into Insert, Update and DeleteByPrimaryKey calls through MapRow. The
' column-name constants are the one key shared by SQL text, parameter names, reader ordinals and
' DataTable columns.
Imports System
Imports System.Data

Public MustInherit Class tblInvoiceCollection_Base
    
    ''' <summary>
    ''' Each ColumnName constant is used in four places at once: as the bracketed column in SQL
    ''' text, as the name given to CreateSqlParameterName and AddParameter, as the reader ordinal
    ''' lookup in MapRecords, and as the DataTable column name in CreateDataTable and MapRow.
    ''' Renaming one changes all four.
    ''' </summary>
    Public Const InvoiceNumColumnName As String = "InvoiceNum"
    
    Public Const InvoiceDateColumnName As String = "InvoiceDate"
    
    Public Const Bid_IDColumnName As String = "Bid_ID"
    
    Public Const To_LocationColumnName As String = "To_Location"
    
    Public Const Pit_IDColumnName As String = "Pit_ID"
    
    Public Const From_PitColumnName As String = "From_Pit"
    
    Public Const Company_IDColumnName As String = "Company_ID"
    
    Public Const InvoiceAmountColumnName As String = "InvoiceAmount"
    
    Public Const TaxColumnName As String = "Tax"
    
    Public Const TotalAmountColumnName As String = "TotalAmount"
    
    Public Const PaymentsColumnName As String = "Payments"
    
    Public Const DiscountsColumnName As String = "Discounts"
    
    Public Const InvoiceBalanceColumnName As String = "InvoiceBalance"
    
    Public Const FuelSurchargeColumnName As String = "FuelSurcharge"
    
    Public Const TonsColumnName As String = "Tons"
    
    Public Const YardsColumnName As String = "Yards"
    
    Public Const HoursColumnName As String = "Hours"
    
    Public Const LoadsColumnName As String = "Loads"
    
    Public Const TruckingTotalColumnName As String = "TruckingTotal"
    
    Public Const MaterialTotalColumnName As String = "MaterialTotal"
    
    Public Const TruckingTonsColumnName As String = "TruckingTons"
    
    Public Const TruckingYardsColumnName As String = "TruckingYards"
    
    Public Const TruckingHoursColumnName As String = "TruckingHours"
    
    Public Const TruckingLoadsColumnName As String = "TruckingLoads"
    
    Public Const Tax2ColumnName As String = "Tax2"
    
    Public Const InvoiceNameColumnName As String = "InvoiceName"
    
    ''' <summary>
    ''' Every command in this class is created through this object, and every reader comes from its
    ''' ExecuteReader; non-query commands are run directly on the command it returns.
    ''' </summary>
    Private _db As ITSDB
    
    ''' <summary>
    ''' The value is stored without a check, so passing Nothing only fails, with a
    ''' NullReferenceException, on the first call that builds a command.
    ''' </summary>
    Public Sub New(ByVal db As ITSDB)
        MyBase.New
        _db = db
    End Sub
    
    ''' <summary>
    ''' Gives subclasses the same ITSDB instance, so an override of CreateGetCommand or
    ''' CreateDeleteCommand can build commands the same way.
    ''' </summary>
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property
    
    ''' <summary>
    ''' Reads every row with no filter; with no ORDER BY, the row order is whatever the database
    ''' returns.
    ''' </summary>
    Public Overridable Function [GetAll]() As tblInvoiceRow()
        Return MapRecords(CreateGetAllCommand)
    End Function
    
    ''' <summary>
    ''' Same unfiltered read, but into a table from CreateDataTable whose rows are loaded in the
    ''' Unchanged state.
    ''' </summary>
    Public Overridable Function GetAllAsDataTable() As DataTable
        Return MapRecordsToDataTable(CreateGetAllCommand)
    End Function
    
    ''' <summary>
    ''' Shared hook for both GetAll variants; passing Nothing for both arguments makes
    ''' CreateGetCommand omit the WHERE and ORDER BY clauses.
    ''' </summary>
    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        Return CreateGetCommand(Nothing, Nothing)
    End Function
    
    ''' <summary>
    ''' Asks MapRecords for at most one row starting at index 0. Passing -1 as the count means no
    ''' total is wanted, so MapRecords stops reading as soon as the first match is mapped instead of
    ''' draining the reader. Returns Nothing when nothing matches; with several matches and no ORDER
    ''' BY, which one comes back depends on the database.
    ''' </summary>
    Public Function GetRow(ByVal whereSql As String) As tblInvoiceRow
        Dim vals() As tblInvoiceRow
        Dim tmp As Integer = -1
        vals = GetAsArray(whereSql, Nothing, 0, 1, tmp)
        If (0 = vals.Length) Then
            Return Nothing
        Else
            Return vals(0)
        End If
    End Function
    
    ''' <summary>
    ''' Convenience overload: all matching rows from index 0, with -1 so no total count is computed.
    ''' </summary>
    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblInvoiceRow()
        Dim tmp As Integer = -1
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, tmp)
    End Function
    
    ''' <summary>
    ''' Paged read: pass 0 in totalRecordCount to get back the full match count, or any other value
    ''' to skip counting and get -1 back. The reader is disposed in the Finally block even when
    ''' mapping throws, so a failed conversion does not leave it open.
    ''' </summary>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblInvoiceRow()
        Dim reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
        Try 
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        Finally
            reader.Dispose
        End Try
    End Function
    
    ''' <summary>
    ''' DataTable counterpart of the two-argument GetAsArray: all matching rows, no total count.
    ''' </summary>
    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Dim tmp As Integer = -1
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, tmp)
    End Function
    
    ''' <summary>
    ''' DataTable counterpart of the paged GetAsArray, with the same totalRecordCount protocol and
    ''' the same reader disposal in Finally.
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
    ''' whereSql and orderBySql are appended as-is after the keywords, so callers pass the bare
    ''' condition or sort list; for example "[Company_ID]=5" yields "SELECT * FROM
    ''' [dbo].[tblInvoice] WHERE [Company_ID]=5". Nothing or an empty string leaves the clause out.
    ''' SELECT * means the column order comes from the table itself, which MapRecordsToDataTable
    ''' relies on.
    ''' </summary>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        Dim sqlCmd As String
        sqlCmd = "SELECT * FROM [dbo].[tblInvoice]"
        If ((Not (whereSql) Is Nothing)  _
                    AndAlso (0 < whereSql.Length)) Then
            sqlCmd = (sqlCmd + (" WHERE " + whereSql))
        End If
        If ((Not (orderBySql) Is Nothing)  _
                    AndAlso (0 < orderBySql.Length)) Then
            sqlCmd = (sqlCmd + (" ORDER BY " + orderBySql))
        End If
        Return _db.CreateCommand(sqlCmd)
    End Function
    
    ''' <summary>
    ''' The placeholder in the WHERE text and the parameter added below both take their name from
    ''' InvoiceNumColumnName, so they match. MapRecords reads every returned row, and only the first
    ''' is returned; Nothing when no row has this number.
    ''' </summary>
    Public Overridable Function GetByPrimaryKey(ByVal invoiceNum As Integer) As tblInvoiceRow
        Dim whereSql As String = ("[InvoiceNum]=" + _db.CreateSqlParameterName(InvoiceNumColumnName))
        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        Me.AddParameter(cmd, InvoiceNumColumnName, invoiceNum)
        Dim results() As tblInvoiceRow = MapRecords(cmd)
        If (0 = results.Length) Then
            Return Nothing
        Else
            Return results(0)
        End If
    End Function
    
    ''' <summary>
    ''' Writes every column, including InvoiceNum, so the caller must supply the key. The column
    ''' list, the placeholder list and the AddParameter calls below all follow the same column
    ''' order; a new column has to be added to all three and to the Select Case in AddParameter.
    ''' </summary>
    Public Overridable Sub Insert(ByVal value As tblInvoiceRow)
        Dim cmd As IDbCommand
        Dim sqlCmd As String = _
            "INSERT INTO [dbo].[tblInvoice] ([InvoiceNum], [InvoiceDate], [Bid_ID]" + _
            ", [To_Location], [Pit_ID], [From_Pit], [Company_ID], [InvoiceAmount]" + _
            ", [Tax], [TotalAmount], [Payments], [Discounts], [InvoiceBalance], [FuelSurcharge]" + _
            ", [Tons], [Yards], [Hours], [Loads], [TruckingTotal], [MaterialTotal], [TruckingTons]" + _
            ", [TruckingYards], [TruckingHours], [TruckingLoads], [Tax2], [InvoiceName])" + " VALUES ("
        sqlCmd = sqlCmd + _db.CreateSqlParameterName(InvoiceNumColumnName) + ", " + _
            _db.CreateSqlParameterName(InvoiceDateColumnName) + ", " + _
            _db.CreateSqlParameterName(Bid_IDColumnName) + ", " + _
            _db.CreateSqlParameterName(To_LocationColumnName) + ", " + _
            _db.CreateSqlParameterName(Pit_IDColumnName) + ", " + _
            _db.CreateSqlParameterName(From_PitColumnName) + ", " + _
            _db.CreateSqlParameterName(Company_IDColumnName) + ", " + _
            _db.CreateSqlParameterName(InvoiceAmountColumnName) + ", " + _
            _db.CreateSqlParameterName(TaxColumnName) + ", " + _
            _db.CreateSqlParameterName(TotalAmountColumnName) + ", " + _
            _db.CreateSqlParameterName(PaymentsColumnName) + ", " + _
            _db.CreateSqlParameterName(DiscountsColumnName) + ", " + _
            _db.CreateSqlParameterName(InvoiceBalanceColumnName) + ", " + _
            _db.CreateSqlParameterName(FuelSurchargeColumnName) + ", " + _
            _db.CreateSqlParameterName(TonsColumnName) + ", " + _
            _db.CreateSqlParameterName(YardsColumnName) + ", " + _
            _db.CreateSqlParameterName(HoursColumnName) + ", " + _
            _db.CreateSqlParameterName(LoadsColumnName) + ", " + _
            _db.CreateSqlParameterName(TruckingTotalColumnName) + ", " + _
            _db.CreateSqlParameterName(MaterialTotalColumnName) + ", " + _
            _db.CreateSqlParameterName(TruckingTonsColumnName) + ", " + _
            _db.CreateSqlParameterName(TruckingYardsColumnName) + ", " + _
            _db.CreateSqlParameterName(TruckingHoursColumnName) + ", " + _
            _db.CreateSqlParameterName(TruckingLoadsColumnName) + ", " + _
            _db.CreateSqlParameterName(Tax2ColumnName) + ", " + _
            _db.CreateSqlParameterName(InvoiceNameColumnName) + ")"
        ' Placeholders are finished, so the command can be created and its parameters attached in
        ' the same order as they appear in the text.
        cmd = _db.CreateCommand(sqlCmd)
        Me.AddParameter(cmd, InvoiceNumColumnName, value.InvoiceNum)
        Me.AddParameter(cmd, InvoiceDateColumnName, value.InvoiceDate)
        Me.AddParameter(cmd, Bid_IDColumnName, value.Bid_ID)
        Me.AddParameter(cmd, To_LocationColumnName, value.To_Location)
        Me.AddParameter(cmd, Pit_IDColumnName, value.Pit_ID)
        Me.AddParameter(cmd, From_PitColumnName, value.From_Pit)
        Me.AddParameter(cmd, Company_IDColumnName, value.Company_ID)
        Me.AddParameter(cmd, InvoiceAmountColumnName, value.InvoiceAmount)
        Me.AddParameter(cmd, TaxColumnName, value.Tax)
        Me.AddParameter(cmd, TotalAmountColumnName, value.TotalAmount)
        Me.AddParameter(cmd, PaymentsColumnName, value.Payments)
        Me.AddParameter(cmd, DiscountsColumnName, value.Discounts)
        Me.AddParameter(cmd, InvoiceBalanceColumnName, value.InvoiceBalance)
        Me.AddParameter(cmd, FuelSurchargeColumnName, value.FuelSurcharge)
        Me.AddParameter(cmd, TonsColumnName, value.Tons)
        Me.AddParameter(cmd, YardsColumnName, value.Yards)
        Me.AddParameter(cmd, HoursColumnName, value.Hours)
        Me.AddParameter(cmd, LoadsColumnName, value.Loads)
        Me.AddParameter(cmd, TruckingTotalColumnName, value.TruckingTotal)
        Me.AddParameter(cmd, MaterialTotalColumnName, value.MaterialTotal)
        Me.AddParameter(cmd, TruckingTonsColumnName, value.TruckingTons)
        Me.AddParameter(cmd, TruckingYardsColumnName, value.TruckingYards)
        Me.AddParameter(cmd, TruckingHoursColumnName, value.TruckingHours)
        Me.AddParameter(cmd, TruckingLoadsColumnName, value.TruckingLoads)
        Me.AddParameter(cmd, Tax2ColumnName, value.Tax2)
        Me.AddParameter(cmd, InvoiceNameColumnName, value.InvoiceName)
        ' The affected-row count is discarded; any database error surfaces as an exception from
        ' ExecuteNonQuery, and there is no return value to check.
        cmd.ExecuteNonQuery
    End Sub
    
    ''' <summary>
    ''' Sets every non-key column from value and matches the row by InvoiceNum, so the key itself
    ''' cannot be changed here. Returns True when at least one row was changed and False when no row
    ''' has that number; nothing is inserted in that case.
    ''' </summary>
    Public Overridable Function Update(ByVal value As tblInvoiceRow) As Boolean
        Dim cmd As IDbCommand
        Dim sqlCmd As String = _
            "UPDATE [dbo].[tblInvoice] SET [InvoiceDate]=" + _
            _db.CreateSqlParameterName(InvoiceDateColumnName) + ", " + _
            "[Bid_ID]=" + _
            _db.CreateSqlParameterName(Bid_IDColumnName) + ", " + _
            "[To_Location]=" + _
            _db.CreateSqlParameterName(To_LocationColumnName) + ", " + _
            "[Pit_ID]=" + _
            _db.CreateSqlParameterName(Pit_IDColumnName) + ", " + _
            "[From_Pit]=" + _
            _db.CreateSqlParameterName(From_PitColumnName) + ", " + _
            "[Company_ID]=" + _
            _db.CreateSqlParameterName(Company_IDColumnName) + ", " + _
            "[InvoiceAmount]=" + _
            _db.CreateSqlParameterName(InvoiceAmountColumnName) + ", " + _
            "[Tax]=" + _
            _db.CreateSqlParameterName(TaxColumnName) + ", " + _
            "[TotalAmount]=" + _
            _db.CreateSqlParameterName(TotalAmountColumnName) + ", " + _
            "[Payments]=" + _
            _db.CreateSqlParameterName(PaymentsColumnName) + ", " + _
            "[Discounts]=" + _
            _db.CreateSqlParameterName(DiscountsColumnName) + ", " + _
            "[InvoiceBalance]=" + _
            _db.CreateSqlParameterName(InvoiceBalanceColumnName) + ", " + _
            "[FuelSurcharge]=" + _
            _db.CreateSqlParameterName(FuelSurchargeColumnName) + ", " + _
            "[Tons]=" + _
            _db.CreateSqlParameterName(TonsColumnName) + ", " + _
            "[Yards]=" + _
            _db.CreateSqlParameterName(YardsColumnName) + ", " + _
            "[Hours]=" + _
            _db.CreateSqlParameterName(HoursColumnName) + ", " + _
            "[Loads]=" + _
            _db.CreateSqlParameterName(LoadsColumnName) + ", " + _
            "[TruckingTotal]=" + _
            _db.CreateSqlParameterName(TruckingTotalColumnName) + ", " + _
            "[MaterialTotal]=" + _
            _db.CreateSqlParameterName(MaterialTotalColumnName) + ", " + _
            "[TruckingTons]=" + _
            _db.CreateSqlParameterName(TruckingTonsColumnName) + ", " + _
            "[TruckingYards]=" + _
            _db.CreateSqlParameterName(TruckingYardsColumnName) + ", " + _
            "[TruckingHours]=" + _
            _db.CreateSqlParameterName(TruckingHoursColumnName) + ", " + _
            "[TruckingLoads]=" + _
            _db.CreateSqlParameterName(TruckingLoadsColumnName) + ", " + _
            "[Tax2]=" + _
            _db.CreateSqlParameterName(Tax2ColumnName) + ", " + _
            "[InvoiceName]=" + _
            _db.CreateSqlParameterName(InvoiceNameColumnName) + " WHERE " + _
            "[InvoiceNum]=" + _
            _db.CreateSqlParameterName(InvoiceNumColumnName)
        ' Parameters are attached in the order their placeholders appear in the statement: the SET
        ' columns first, the key last.
        cmd = _db.CreateCommand(sqlCmd)
        Me.AddParameter(cmd, InvoiceDateColumnName, value.InvoiceDate)
        Me.AddParameter(cmd, Bid_IDColumnName, value.Bid_ID)
        Me.AddParameter(cmd, To_LocationColumnName, value.To_Location)
        Me.AddParameter(cmd, Pit_IDColumnName, value.Pit_ID)
        Me.AddParameter(cmd, From_PitColumnName, value.From_Pit)
        Me.AddParameter(cmd, Company_IDColumnName, value.Company_ID)
        Me.AddParameter(cmd, InvoiceAmountColumnName, value.InvoiceAmount)
        Me.AddParameter(cmd, TaxColumnName, value.Tax)
        Me.AddParameter(cmd, TotalAmountColumnName, value.TotalAmount)
        Me.AddParameter(cmd, PaymentsColumnName, value.Payments)
        Me.AddParameter(cmd, DiscountsColumnName, value.Discounts)
        Me.AddParameter(cmd, InvoiceBalanceColumnName, value.InvoiceBalance)
        Me.AddParameter(cmd, FuelSurchargeColumnName, value.FuelSurcharge)
        Me.AddParameter(cmd, TonsColumnName, value.Tons)
        Me.AddParameter(cmd, YardsColumnName, value.Yards)
        Me.AddParameter(cmd, HoursColumnName, value.Hours)
        Me.AddParameter(cmd, LoadsColumnName, value.Loads)
        Me.AddParameter(cmd, TruckingTotalColumnName, value.TruckingTotal)
        Me.AddParameter(cmd, MaterialTotalColumnName, value.MaterialTotal)
        Me.AddParameter(cmd, TruckingTonsColumnName, value.TruckingTons)
        Me.AddParameter(cmd, TruckingYardsColumnName, value.TruckingYards)
        Me.AddParameter(cmd, TruckingHoursColumnName, value.TruckingHours)
        Me.AddParameter(cmd, TruckingLoadsColumnName, value.TruckingLoads)
        Me.AddParameter(cmd, Tax2ColumnName, value.Tax2)
        Me.AddParameter(cmd, InvoiceNameColumnName, value.InvoiceName)
        ' The key parameter comes last because its placeholder is the last one in the text, after
        ' WHERE.
        Me.AddParameter(cmd, InvoiceNumColumnName, value.InvoiceNum)
        ' Any nonzero count, including more than one row, is reported as True.
        Return (0 <> cmd.ExecuteNonQuery)
    End Function
    
    ''' <summary>
    ''' Same as the two-argument overload with acceptChanges set to True, so processed rows are
    ''' committed in the DataTable after each database call.
    ''' </summary>
    Public Sub Update(ByVal table As DataTable)
        Me.Update(table, true)
    End Sub
    
    ''' <summary>
    ''' Pushes a DataTable's pending changes to the database row by row: Added rows are inserted,
    ''' Modified rows updated, Deleted rows deleted by key. Unchanged and Detached rows fall through
    ''' the Select Case and are skipped. With acceptChanges False, rows keep their state, so a
    ''' second call sends the same changes again.
    ''' </summary>
    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim i As Integer
        Dim rows As DataRowCollection = table.Rows
        Dim row As DataRow
        ' Walks from the last row to the first because AcceptChanges on a Deleted row removes it
        ' from the Rows collection; going forward would shift the later rows down and skip one.
        ' For example, with 3 rows, removing row 2 while at index 2 leaves indexes 0 and 1
        ' unchanged for the next steps.
        For i = (rows.Count - 1) To 0 Step -1
            row = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    ' MapRow copies the row's current values, so the row must already hold its
                    ' InvoiceNum, since Insert writes the key column explicitly.
                    Me.Insert(Me.MapRow(row))
                    If acceptChanges Then
                        row.AcceptChanges
                    End If
                ' A Deleted row's current values cannot be read, so RejectChanges first restores
                ' it to read its InvoiceNum.
                Case DataRowState.Deleted
                    row.RejectChanges
                    Try 
                        Me.DeleteByPrimaryKey(CType(row.Item(InvoiceNumColumnName),Integer))
                    Finally
                        row.Delete
                    End Try
                    If acceptChanges Then
                        ' On a Deleted row, AcceptChanges removes it from the table, which is why
                        ' the loop runs backward.
                        row.AcceptChanges
                    End If
                Case DataRowState.Modified
                    ' The Boolean from Update is ignored, so a modified row whose key no longer
                    ' exists in the database is still accepted below.
                    Me.Update(Me.MapRow(row))
                    If acceptChanges Then
                        row.AcceptChanges
                    End If
            End Select
        Next
    End Sub
    
    ''' <summary>
    ''' Only value.InvoiceNum is used; the other fields are not compared against the stored row.
    ''' </summary>
    Public Function Delete(ByVal value As tblInvoiceRow) As Boolean
        Return Me.DeleteByPrimaryKey(value.InvoiceNum)
    End Function
    
    ''' <summary>
    ''' Deletes by key through a parameterized WHERE and returns True when at least one row was
    ''' removed, False when no row had that number.
    ''' </summary>
    Public Overridable Function DeleteByPrimaryKey(ByVal invoiceNum As Integer) As Boolean
        Dim whereSql As String = ("[InvoiceNum]=" + _db.CreateSqlParameterName(InvoiceNumColumnName))
        Dim cmd As IDbCommand = Me.CreateDeleteCommand(whereSql)
        Me.AddParameter(cmd, InvoiceNumColumnName, invoiceNum)
        Return (0 < cmd.ExecuteNonQuery)
    End Function
    
    ''' <summary>
    ''' Returns the number of rows deleted. whereSql is appended as-is after WHERE; Nothing or an
    ''' empty string produces a DELETE with no WHERE, which removes every row in the table.
    ''' </summary>
    Public Function Delete(ByVal whereSql As String) As Integer
        Return Me.CreateDeleteCommand(whereSql).ExecuteNonQuery
    End Function
    
    ''' <summary>
    ''' Same clause rule as CreateGetCommand: the condition is appended as-is, and a missing or
    ''' empty one leaves the statement without a WHERE.
    ''' </summary>
    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim sqlCmd As String
        sqlCmd = "DELETE FROM [dbo].[tblInvoice]"
        If ((Not (whereSql) Is Nothing)  _
                    AndAlso (0 < whereSql.Length)) Then
            sqlCmd = (sqlCmd + (" WHERE " + whereSql))
        End If
        Return _db.CreateCommand(sqlCmd)
    End Function
    
    ''' <summary>
    ''' The empty string makes CreateDeleteCommand omit WHERE, so every row is removed and the count
    ''' is returned.
    ''' </summary>
    Public Function DeleteAll() As Integer
        Return Me.Delete("")
    End Function
    
    ''' <summary>
    ''' Runs the command, maps all rows, and disposes the reader in Finally even when mapping
    ''' throws.
    ''' </summary>
    Protected Function MapRecords(ByVal command As IDbCommand) As tblInvoiceRow()
        Dim reader As IDataReader = _db.ExecuteReader(command)
        Try 
            Return MapRecords(reader)
        Finally
            reader.Dispose
        End Try
    End Function
    
    ''' <summary>
    ''' Maps every row from index 0; -1 means no total count is wanted.
    ''' </summary>
    Protected Function MapRecords(ByVal reader As IDataReader) As tblInvoiceRow()
        Dim tmp As Integer = -1
        Return MapRecords(reader, 0, Integer.MaxValue, tmp)
    End Function
    
    ''' <summary>
    ''' Skips the first startIndex rows, keeps up to length rows, and reports through
    ''' totalRecordCount. Passing 0 asks for a count: the reader is read to the end and the total
    ''' number of rows is returned. Any other value lets the loop stop after the last kept row, and
    ''' -1 is returned. For example, with 23 rows, startIndex 10, length 5 and count 0, rows 11 to
    ''' 15 are returned and the count becomes 23.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblInvoiceRow()
        ' Negative arguments are rejected before any row is read, so the reader is left untouched.
        If (0 > startIndex) Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If (0 > length) Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If
        ' Ordinals are resolved once, before the loop, and the loop reads by position; GetOrdinal
        ' fails here if the result set lacks any of these columns, for example when a subclass
        ' changes the SELECT list.
        Dim invoiceNumColumn As Integer = reader.GetOrdinal(InvoiceNumColumnName)
        Dim invoiceDateColumn As Integer = reader.GetOrdinal(InvoiceDateColumnName)
        Dim bid_IDColumn As Integer = reader.GetOrdinal(Bid_IDColumnName)
        Dim to_LocationColumn As Integer = reader.GetOrdinal(To_LocationColumnName)
        Dim pit_IDColumn As Integer = reader.GetOrdinal(Pit_IDColumnName)
        Dim from_PitColumn As Integer = reader.GetOrdinal(From_PitColumnName)
        Dim company_IDColumn As Integer = reader.GetOrdinal(Company_IDColumnName)
        Dim invoiceAmountColumn As Integer = reader.GetOrdinal(InvoiceAmountColumnName)
        Dim taxColumn As Integer = reader.GetOrdinal(TaxColumnName)
        Dim totalAmountColumn As Integer = reader.GetOrdinal(TotalAmountColumnName)
        Dim paymentsColumn As Integer = reader.GetOrdinal(PaymentsColumnName)
        Dim discountsColumn As Integer = reader.GetOrdinal(DiscountsColumnName)
        Dim invoiceBalanceColumn As Integer = reader.GetOrdinal(InvoiceBalanceColumnName)
        Dim fuelSurchargeColumn As Integer = reader.GetOrdinal(FuelSurchargeColumnName)
        Dim tonsColumn As Integer = reader.GetOrdinal(TonsColumnName)
        Dim yardsColumn As Integer = reader.GetOrdinal(YardsColumnName)
        Dim hoursColumn As Integer = reader.GetOrdinal(HoursColumnName)
        Dim loadsColumn As Integer = reader.GetOrdinal(LoadsColumnName)
        Dim truckingTotalColumn As Integer = reader.GetOrdinal(TruckingTotalColumnName)
        Dim materialTotalColumn As Integer = reader.GetOrdinal(MaterialTotalColumnName)
        Dim truckingTonsColumn As Integer = reader.GetOrdinal(TruckingTonsColumnName)
        Dim truckingYardsColumn As Integer = reader.GetOrdinal(TruckingYardsColumnName)
        Dim truckingHoursColumn As Integer = reader.GetOrdinal(TruckingHoursColumnName)
        Dim truckingLoadsColumn As Integer = reader.GetOrdinal(TruckingLoadsColumnName)
        Dim tax2Column As Integer = reader.GetOrdinal(Tax2ColumnName)
        Dim invoiceNameColumn As Integer = reader.GetOrdinal(InvoiceNameColumnName)
        ' Rows are collected in an untyped list and turned into a typed array at the end.
        Dim results As ArrayList = New ArrayList
        ' currentIndex starts at minus startIndex, so after each Read it is the 1-based position
        ' within the requested window; with startIndex 10, the eleventh row read gives 1.
        Dim currentIndex As Integer = (0 - startIndex)
        Do While reader.Read
            currentIndex = (currentIndex + 1)
            ' Only rows in the window 1 to length are mapped; rows before the window are still
            ' read but skipped. A length of 0 keeps nothing.
            If ((0 < currentIndex)  _
                        And (currentIndex <= length)) Then
                ' The row is added to the list before its fields are filled, but a failing
                ' conversion aborts the whole call, so a partly filled row is never returned.
                ' Converting DBNull to a number or a date throws, so a NULL in one of those
                ' columns makes the call fail.
                Dim c As tblInvoiceRow = New tblInvoiceRow
                results.Add(c)
                c.InvoiceNum = Convert.ToInt32(reader.GetValue(invoiceNumColumn))
                c.InvoiceDate = Convert.ToDateTime(reader.GetValue(invoiceDateColumn))
                c.Bid_ID = Convert.ToInt32(reader.GetValue(bid_IDColumn))
                c.To_Location = Convert.ToString(reader.GetValue(to_LocationColumn))
                c.Pit_ID = Convert.ToInt32(reader.GetValue(pit_IDColumn))
                c.From_Pit = Convert.ToString(reader.GetValue(from_PitColumn))
                c.Company_ID = Convert.ToInt32(reader.GetValue(company_IDColumn))
                c.InvoiceAmount = Convert.ToDecimal(reader.GetValue(invoiceAmountColumn))
                c.Tax = Convert.ToDecimal(reader.GetValue(taxColumn))
                c.TotalAmount = Convert.ToDecimal(reader.GetValue(totalAmountColumn))
                c.Payments = Convert.ToDecimal(reader.GetValue(paymentsColumn))
                c.Discounts = Convert.ToDecimal(reader.GetValue(discountsColumn))
                c.InvoiceBalance = Convert.ToDecimal(reader.GetValue(invoiceBalanceColumn))
                c.FuelSurcharge = Convert.ToDecimal(reader.GetValue(fuelSurchargeColumn))
                c.Tons = Convert.ToDecimal(reader.GetValue(tonsColumn))
                c.Yards = Convert.ToDecimal(reader.GetValue(yardsColumn))
                c.Hours = Convert.ToDecimal(reader.GetValue(hoursColumn))
                c.Loads = Convert.ToDecimal(reader.GetValue(loadsColumn))
                c.TruckingTotal = Convert.ToDecimal(reader.GetValue(truckingTotalColumn))
                c.MaterialTotal = Convert.ToDecimal(reader.GetValue(materialTotalColumn))
                c.TruckingTons = Convert.ToDecimal(reader.GetValue(truckingTonsColumn))
                c.TruckingYards = Convert.ToDecimal(reader.GetValue(truckingYardsColumn))
                c.TruckingHours = Convert.ToDecimal(reader.GetValue(truckingHoursColumn))
                c.TruckingLoads = Convert.ToDecimal(reader.GetValue(truckingLoadsColumn))
                c.Tax2 = Convert.ToDecimal(reader.GetValue(tax2Column))
                c.InvoiceName = Convert.ToString(reader.GetValue(invoiceNameColumn))
                ' Early exit only when no count was requested, once the last row of the window is
                ' mapped; when counting, the loop keeps reading to the end so the total is exact.
                If ((currentIndex = length)  _
                            And (0 <> totalRecordCount)) Then
                    Exit Do
                End If
            End If
        Loop
        ' When counting, the loop ran to the end, so currentIndex plus startIndex is the number of
        ' rows read. With 23 rows and startIndex 10: minus 10 plus 23 gives 13, and 13 plus 10
        ' gives 23. With startIndex 30, the window is never reached and the count is still minus
        ' 30 plus 23 plus 30, which is 23.
        If (0 = totalRecordCount) Then
            totalRecordCount = (currentIndex + startIndex)
        Else
            totalRecordCount = -1
        End If
        ' An empty list gives an empty array, never Nothing, which GetRow and GetByPrimaryKey rely
        ' on when they check Length.
        Return CType(results.ToArray(GetType(tblInvoiceRow)),tblInvoiceRow())
    End Function
    
    ''' <summary>
    ''' Runs the command, loads all rows into a new DataTable, and disposes the reader in Finally.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Dim reader As IDataReader = _db.ExecuteReader(command)
        Try 
            Return MapRecordsToDataTable(reader)
        Finally
            reader.Dispose
        End Try
    End Function
    
    ''' <summary>
    ''' Here the count argument is 0, so the total is computed and then discarded. With length at
    ''' Integer.MaxValue, the reader is read to the end either way.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        Dim tmp As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, tmp)
    End Function
    
    ''' <summary>
    ''' DataTable version of MapRecords, with the same argument checks, window arithmetic and
    ''' totalRecordCount protocol; values are copied by position instead of by named ordinal.
    ''' </summary>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        If (0 > startIndex) Then
            Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        End If
        If (0 > length) Then
            Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        End If
        ' The value buffer is sized from the reader's actual column count, not from the table
        ' schema.
        Dim reportedColumnCount As Integer = reader.FieldCount
        Dim dt As DataTable
        Dim currentIndex As Integer = (0 - startIndex)
        Dim values() As Object
        ' The schema comes from CreateDataTable, and BeginLoadData suspends notifications, index
        ' upkeep and constraint checks while the rows are loaded.
        dt = Me.CreateDataTable
        dt.BeginLoadData
        ' One buffer is reused for every row, because LoadDataRow copies the values into the new
        ' row.
        values = New Object((reportedColumnCount - 1)) {}
        Do While reader.Read
            currentIndex = (currentIndex + 1)
            If ((0 < currentIndex)  _
                        And (currentIndex <= length)) Then
                ' GetValues fills the buffer by column position, so the order returned by SELECT *
                ' must match the column order in CreateDataTable; a mismatch lands values in the
                ' wrong columns or fails on type conversion.
                reader.GetValues(values)
                ' With True, each loaded row is accepted and starts as Unchanged, so
                ' Update(DataTable) later sends only the edits made afterward. CreateDataTable
                ' sets no primary key, so every call adds a new row rather than updating an
                ' existing one.
                dt.LoadDataRow(values, true)
                If ((currentIndex = length)  _
                            And (0 <> totalRecordCount)) Then
                    Exit Do
                End If
            End If
        Loop
        ' Checks suspended by BeginLoadData resume here, so a violation in the loaded data is
        ' reported at this point rather than on the row that caused it.
        dt.EndLoadData
        ' Same count arithmetic as in MapRecords.
        If (0 = totalRecordCount) Then
            totalRecordCount = (currentIndex + startIndex)
        Else
            totalRecordCount = -1
        End If
        Return dt
    End Function
    
    ''' <summary>
    ''' Copies a DataRow's current values into a new tblInvoiceRow by column name, so the table must
    ''' contain every named column. NULL columns are skipped, which leaves those fields at whatever
    ''' tblInvoiceRow gives a new object. Each CType needs a value convertible to the field's type,
    ''' which holds for tables built by CreateDataTable.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblInvoiceRow
        Dim c As tblInvoiceRow = New tblInvoiceRow
        Dim dt As DataTable = row.Table
        Dim column As DataColumn
        column = dt.Columns(InvoiceNumColumnName)
        If Not (row.IsNull(column)) Then
            c.InvoiceNum = CType(row.Item(column),Integer)
        End If
        column = dt.Columns(InvoiceDateColumnName)
        If Not (row.IsNull(column)) Then
            c.InvoiceDate = CType(row.Item(column),Date)
        End If
        column = dt.Columns(Bid_IDColumnName)
        If Not (row.IsNull(column)) Then
            c.Bid_ID = CType(row.Item(column),Integer)
        End If
        column = dt.Columns(To_LocationColumnName)
        If Not (row.IsNull(column)) Then
            c.To_Location = CType(row.Item(column),String)
        End If
        column = dt.Columns(Pit_IDColumnName)
        If Not (row.IsNull(column)) Then
            c.Pit_ID = CType(row.Item(column),Integer)
        End If
        column = dt.Columns(From_PitColumnName)
        If Not (row.IsNull(column)) Then
            c.From_Pit = CType(row.Item(column),String)
        End If
        column = dt.Columns(Company_IDColumnName)
        If Not (row.IsNull(column)) Then
            c.Company_ID = CType(row.Item(column),Integer)
        End If
        column = dt.Columns(InvoiceAmountColumnName)
        If Not (row.IsNull(column)) Then
            c.InvoiceAmount = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TaxColumnName)
        If Not (row.IsNull(column)) Then
            c.Tax = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TotalAmountColumnName)
        If Not (row.IsNull(column)) Then
            c.TotalAmount = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(PaymentsColumnName)
        If Not (row.IsNull(column)) Then
            c.Payments = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(DiscountsColumnName)
        If Not (row.IsNull(column)) Then
            c.Discounts = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(InvoiceBalanceColumnName)
        If Not (row.IsNull(column)) Then
            c.InvoiceBalance = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(FuelSurchargeColumnName)
        If Not (row.IsNull(column)) Then
            c.FuelSurcharge = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TonsColumnName)
        If Not (row.IsNull(column)) Then
            c.Tons = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(YardsColumnName)
        If Not (row.IsNull(column)) Then
            c.Yards = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(HoursColumnName)
        If Not (row.IsNull(column)) Then
            c.Hours = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(LoadsColumnName)
        If Not (row.IsNull(column)) Then
            c.Loads = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TruckingTotalColumnName)
        If Not (row.IsNull(column)) Then
            c.TruckingTotal = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(MaterialTotalColumnName)
        If Not (row.IsNull(column)) Then
            c.MaterialTotal = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TruckingTonsColumnName)
        If Not (row.IsNull(column)) Then
            c.TruckingTons = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TruckingYardsColumnName)
        If Not (row.IsNull(column)) Then
            c.TruckingYards = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TruckingHoursColumnName)
        If Not (row.IsNull(column)) Then
            c.TruckingHours = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(TruckingLoadsColumnName)
        If Not (row.IsNull(column)) Then
            c.TruckingLoads = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(Tax2ColumnName)
        If Not (row.IsNull(column)) Then
            c.Tax2 = CType(row.Item(column),Decimal)
        End If
        column = dt.Columns(InvoiceNameColumnName)
        If Not (row.IsNull(column)) Then
            c.InvoiceName = CType(row.Item(column),String)
        End If
        Return c
    End Function
    
    ''' <summary>
    ''' Builds the DataTable schema used by MapRecordsToDataTable, in the column order the
    ''' positional load expects. Every column is non-null, so the IsNull checks in MapRow never skip
    ''' a field for tables built here.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        Dim column As DataColumn
        ' No primary key is set on this table; see the LoadDataRow note in MapRecordsToDataTable.
        Dim dt As DataTable = New DataTable("tblInvoice")
        column = dt.Columns.Add(InvoiceNumColumnName, GetType(Integer))
        column.AllowDBNull = false
        column = dt.Columns.Add(InvoiceDateColumnName, GetType(Date))
        column.AllowDBNull = false
        column = dt.Columns.Add(Bid_IDColumnName, GetType(Integer))
        column.AllowDBNull = false
        column = dt.Columns.Add(To_LocationColumnName, GetType(String))
        ' Setting a longer string on this column throws when the value is assigned, before any
        ' database call.
        column.MaxLength = 50
        column.AllowDBNull = false
        column = dt.Columns.Add(Pit_IDColumnName, GetType(Integer))
        column.AllowDBNull = false
        column = dt.Columns.Add(From_PitColumnName, GetType(String))
        column.MaxLength = 50
        column.AllowDBNull = false
        column = dt.Columns.Add(Company_IDColumnName, GetType(Integer))
        column.AllowDBNull = false
        column = dt.Columns.Add(InvoiceAmountColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TaxColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TotalAmountColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(PaymentsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(DiscountsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(InvoiceBalanceColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(FuelSurchargeColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TonsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(YardsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(HoursColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(LoadsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TruckingTotalColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(MaterialTotalColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TruckingTonsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TruckingYardsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TruckingHoursColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(TruckingLoadsColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(Tax2ColumnName, GetType(Decimal))
        column.AllowDBNull = false
        column = dt.Columns.Add(InvoiceNameColumnName, GetType(String))
        ' This column allows 100 characters, twice the limit of the two location columns.
        column.MaxLength = 100
        column.AllowDBNull = false
        Return dt
    End Function
    
    ''' <summary>
    ''' Attaches a parameter with the DbType that fits each column: Int32 for the key and id
    ''' columns, DateTime for the date, String for text, Currency for money amounts and Decimal for
    ''' quantities. Every insert, update and key lookup in this class goes through here, so a new
    ''' column needs its own Case.
    ''' </summary>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        Select Case paramName
            Case InvoiceNumColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case InvoiceDateColumnName
                Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
            Case Bid_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case To_LocationColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)
            Case Pit_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case From_PitColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)
            Case Company_IDColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
            Case InvoiceAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case TaxColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case TotalAmountColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case PaymentsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case DiscountsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case InvoiceBalanceColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case FuelSurchargeColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case TonsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case YardsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case HoursColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case LoadsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case TruckingTotalColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case MaterialTotalColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case TruckingTonsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case TruckingYardsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case TruckingHoursColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case TruckingLoadsColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
            Case Tax2ColumnName
                Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case InvoiceNameColumnName
                Return _db.AddParameter(cmd, paramName, DbType.String, value)
            Case Else
                ' Any name not listed above throws instead of being attached untyped, so a
                ' mistyped or newly added column name fails at the first call that uses it.
                Throw New ArgumentException(("Unknown parameter name ("+ (paramName + ").")))
        End Select
    End Function
End Class
