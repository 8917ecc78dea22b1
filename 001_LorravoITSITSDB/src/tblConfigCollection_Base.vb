' Reads and writes the tblConfig table, returning rows as tblConfigRow objects or as a DataTable.
' Every statement is built as SQL text through the ITSDB instance passed to the constructor, which
' creates the commands, parameter placeholders and readers. AddParameter then attaches typed
' values under the same column-name constants used in that text. Reads go from CreateGetCommand
' through a reader into MapRecords or MapRecordsToDataTable, which share the same paging rules for
' startIndex, length and the ByRef totalRecordCount. Writes go through Insert, Update and
' DeleteByPrimaryKey, and Update(DataTable) sends each changed DataRow to one of them according to
' its RowState.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Collections

''' <summary>
''' Holds no state besides the database helper, so each method builds a fresh command and nothing
''' carries over between calls; most members are Overridable so a derived class can change the SQL,
''' mapping or parameter typing.
''' </summary>
Public MustInherit Class tblConfigCollection_Base

	''' <summary>
	''' These constants serve as parameter names, reader ordinal lookups, DataTable column names and
	''' the keys of AddParameter's Select Case. The SQL text spells the bracketed column names out
	''' separately, so renaming a column means changing both places.
	''' </summary>
	Public Const Config_IDColumnName As String = "Config_ID"
	Public Const TitleOfCompanyColumnName As String = "TitleOfCompany"
	Public Const Address1ColumnName As String = "Address1"
	Public Const Address2ColumnName As String = "Address2"
	Public Const CityStateZipColumnName As String = "CityStateZip"
	Public Const CheckbookBalanceColumnName As String = "CheckbookBalance"
	Public Const SecondBalanceColumnName As String = "SecondBalance"
	Public Const PayrollBalanceColumnName As String = "PayrollBalance"
	Public Const CreditInvoiceColumnName As String = "CreditInvoice"
	Public Const InvoiceNumberColumnName As String = "InvoiceNumber"
	Public Const MonthEndDateColumnName As String = "MonthEndDate"
	Public Const NonTaxableSalesColumnName As String = "NonTaxableSales"
	Public Const TaxableSalesColumnName As String = "TaxableSales"
	Public Const SalesTaxPayableColumnName As String = "SalesTaxPayable"
	Public Const PurchasesAccountColumnName As String = "PurchasesAccount"
	Public Const RetainedEarningsColumnName As String = "RetainedEarnings"
	Public Const CashColumnName As String = "Cash"
	Public Const SecondaryColumnName As String = "Secondary"
	Public Const PayrollColumnName As String = "Payroll"
	Public Const FiscalYearBeginsColumnName As String = "FiscalYearBegins"
	Public Const SeperateCheckbooksColumnName As String = "SeperateCheckbooks"
	Public Const MtdYtdColumnName As String = "MtdYtd"
	Public Const FuelSurchargeColumnName As String = "FuelSurcharge"
	Public Const SurchargeDescriptionColumnName As String = "SurchargeDescription"
	Public Const PhoneColumnName As String = "Phone"
	Public Const FaxColumnName As String = "Fax"
	Public Const EMailColumnName As String = "EMail"
	Public Const WebsiteColumnName As String = "Website"
	Public Const AccountingSoftwareColumnName As String = "AccountingSoftware"
	Public Const LicenseKeyColumnName As String = "LicenseKey"
	Public Const LicenseTimeColumnName As String = "LicenseTime"
	Public Const Tax1LabelColumnName As String = "Tax1Label"
	Public Const Tax2LabelColumnName As String = "Tax2Label"
	Public Const Tax1PercentColumnName As String = "Tax1Percent"
	Public Const Tax2PercentColumnName As String = "Tax2Percent"

	''' <summary>
	''' Every method dereferences _db, so the instance given here must be usable before any query
	''' runs.
	''' </summary>
	Public Sub New(ByVal db As ITSDB)
		_db = db
	End Sub


	''' <summary>
	''' Lets derived classes issue their own commands through the same ITSDB instance.
	''' </summary>
	Protected ReadOnly Property Database() As ITSDB
		Get
			Return _db
		End Get
	End Property

#Region "GetAll"

	''' <summary>
	''' Reads every row of tblConfig with no filter or ordering; an empty table yields an empty
	''' array, not Nothing.
	''' </summary>
	Public Overridable Function GetAll() As tblConfigRow()
		Return MapRecords(CreateGetAllCommand)
	End Function

	''' <summary>
	''' Same unfiltered query loaded into the table shape from CreateDataTable; this path passes a
	''' count of 0, so the reader is always read to its end.
	''' </summary>
	Public Overridable Function GetAllAsDataTable() As DataTable
		Return MapRecordsToDataTable(CreateGetAllCommand)
	End Function

	''' <summary>
	''' Passing Nothing for both clauses makes CreateGetCommand emit a bare SELECT with neither
	''' WHERE nor ORDER BY.
	''' </summary>
	Protected Overridable Function CreateGetAllCommand() As IDbCommand
		Return CreateGetCommand(Nothing, Nothing)
	End Function

#End Region

#Region "GetByParam"
    ''' <summary>
    ''' Returns the first row matching whereSql, or Nothing when none match. Length 1 with a count
    ''' of -1 makes MapRecords stop right after the first mapped row instead of scanning the rest.
    ''' whereSql is a condition without the WHERE keyword and goes into the statement as written.
    ''' </summary>
    Public Function GetRow(whereSql As String) As tblConfigRow
      Dim rows As tblConfigRow() = Me.GetAsArray(whereSql, Nothing, 0, 1, -1)

      ' An empty result array means no row matched, which becomes Nothing for the caller.
      If rows.Length = 0 Then
        Return Nothing
      End If

      Return rows(0)
    End Function


#Region "GetAsArray"

	''' <summary>
	''' No paging window (start 0, up to Integer.MaxValue rows) and -1 for the count, so no total is
	''' computed.
	''' </summary>
	Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblConfigRow()
		Return Me.GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, -1)
	End Function

	''' <summary>
	''' Filtered, ordered and paged read. Pass totalRecordCount as 0 to get back the total number of
	''' rows the query returns; any other value skips the counting scan and comes back as -1. For
	''' example, startIndex 20 and length 10 return rows 21 to 30 of the result, in query order.
	''' </summary>
	Public Overridable Function GetAsArray( _
				ByVal whereSql As String, _
				ByVal orderBySql As String, _
				ByVal startIndex As Integer, _
				ByVal length As Integer, _
				ByRef totalRecordCount As Integer) As tblConfigRow()

		' The Using block disposes the reader once the wanted rows are copied into the array,
		' including when mapping throws.
		Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))

			Return MapRecords(reader, startIndex, length, totalRecordCount)

		End Using

	End Function

#End Region

#Region "GetAsDataTable"

	''' <summary>
	''' DataTable counterpart of the two-argument GetAsArray, with the same defaults.
	''' </summary>
	Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
		Return Me.GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, -1)
	End Function

	''' <summary>
	''' Same paging and totalRecordCount contract as the array overload, but the rows are loaded
	''' into the DataTable built by CreateDataTable.
	''' </summary>
	Public Overridable Function GetAsDataTable( _
				ByVal whereSql As String, _
				ByVal orderBySql As String, _
				ByVal startIndex As Integer, _
				ByVal length As Integer, _
				ByRef totalRecordCount As Integer) As DataTable

		Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))

			Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)

		End Using

	End Function

	''' <summary>
	''' Builds the SELECT text, appending each clause only when its argument is non-empty, so
	''' Nothing and an empty string behave the same. Both arguments are SQL fragments without their
	''' keywords, for example whereSql "[InvoiceNumber] &gt; 100" and orderBySql "[Config_ID] DESC".
	''' </summary>
	Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand

		' SELECT * fixes the column order that MapRecordsToDataTable copies by position into
		' CreateDataTable's columns, so the table's column order and CreateDataTable must agree.
		Dim commandText As String = "SELECT * FROM [dbo].[tblConfig]"

		' Nothing is tested first and AndAlso short-circuits, so a Nothing argument never reaches
		' .Length.
		If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then
			commandText &= " WHERE " & whereSql
		End If

		If Not orderBySql Is Nothing AndAlso 0 < orderBySql.Length Then
			commandText &= " ORDER BY " & orderBySql
		End If

		' The helper only turns the text into a command; callers add any parameters and execute
		' it.
		Return _db.CreateCommand(commandText)

	End Function

#End Region

#End Region

#Region "GetByPrimaryKey"

	''' <summary>
	''' Looks up one row by Config_ID through a parameter rather than literal text, and returns
	''' Nothing when no row has that key.
	''' </summary>
	Public Overridable Function GetByPrimaryKey(ByVal config_ID As Integer) As tblConfigRow

		' The placeholder comes from CreateSqlParameterName with the same constant later passed to
		' AddParameter, which pairs the value with this placeholder.
		Dim sql As String = _
				"[Config_ID]=" & _db.CreateSqlParameterName(Config_IDColumnName)

		' The parameter must be added to this same command object before MapRecords executes it.
		Dim command As IDbCommand = CreateGetCommand(sql, Nothing)

		AddParameter(command, Config_IDColumnName, config_ID)

		Dim records As tblConfigRow() = MapRecords(command)

		If records.Length = 0 Then
			Return Nothing
		End If

		Return records(0)

	End Function

#End Region

   #Region "Insert"

	''' <summary>
	''' Inserts one row with every column, Config_ID included, so the key value comes from the
	''' caller. Nothing is returned; a failed insert surfaces as an exception from ExecuteNonQuery.
	''' </summary>
	Public Overridable Sub Insert(ByVal value As tblConfigRow)

    ' Column list and placeholder list are in the same order, one placeholder for each of the 35
    ' columns.
    Dim commandText As String = "INSERT INTO [dbo].[tblConfig] ([Config_ID], [TitleOfCompany], [Address1], [Address2], [CityStateZip], [CheckbookBalance], [SecondBalance], [PayrollBalance], [CreditInvoice], [InvoiceNumber], [MonthEndDate], [NonTaxableSales], [TaxableSales], [SalesTaxPayable], [PurchasesAccount], [RetainedEarnings], [Cash], [Secondary], [Payroll], [FiscalYearBegins], [SeperateCheckbooks], [MtdYtd], [FuelSurcharge], [SurchargeDescription], [Phone], [Fax], [EMail], [Website], [AccountingSoftware], [LicenseKey], [LicenseTime], [Tax1Label], [Tax2Label], [Tax1Percent], [Tax2Percent]) VALUES (" _
			& _db.CreateSqlParameterName(Config_IDColumnName) _
			& ", " & _db.CreateSqlParameterName(TitleOfCompanyColumnName) _
			& ", " & _db.CreateSqlParameterName(Address1ColumnName) _
			& ", " & _db.CreateSqlParameterName(Address2ColumnName) _
			& ", " & _db.CreateSqlParameterName(CityStateZipColumnName) _
			& ", " & _db.CreateSqlParameterName(CheckbookBalanceColumnName) _
			& ", " & _db.CreateSqlParameterName(SecondBalanceColumnName) _
			& ", " & _db.CreateSqlParameterName(PayrollBalanceColumnName) _
			& ", " & _db.CreateSqlParameterName(CreditInvoiceColumnName) _
			& ", " & _db.CreateSqlParameterName(InvoiceNumberColumnName) _
			& ", " & _db.CreateSqlParameterName(MonthEndDateColumnName) _
			& ", " & _db.CreateSqlParameterName(NonTaxableSalesColumnName) _
			& ", " & _db.CreateSqlParameterName(TaxableSalesColumnName) _
			& ", " & _db.CreateSqlParameterName(SalesTaxPayableColumnName) _
			& ", " & _db.CreateSqlParameterName(PurchasesAccountColumnName) _
			& ", " & _db.CreateSqlParameterName(RetainedEarningsColumnName) _
			& ", " & _db.CreateSqlParameterName(CashColumnName) _
			& ", " & _db.CreateSqlParameterName(SecondaryColumnName) _
			& ", " & _db.CreateSqlParameterName(PayrollColumnName) _
			& ", " & _db.CreateSqlParameterName(FiscalYearBeginsColumnName) _
			& ", " & _db.CreateSqlParameterName(SeperateCheckbooksColumnName) _
			& ", " & _db.CreateSqlParameterName(MtdYtdColumnName) _
			& ", " & _db.CreateSqlParameterName(FuelSurchargeColumnName) _
			& ", " & _db.CreateSqlParameterName(SurchargeDescriptionColumnName) _
			& ", " & _db.CreateSqlParameterName(PhoneColumnName) _
			& ", " & _db.CreateSqlParameterName(FaxColumnName) _
			& ", " & _db.CreateSqlParameterName(EMailColumnName) _
			& ", " & _db.CreateSqlParameterName(WebsiteColumnName) _
			& ", " & _db.CreateSqlParameterName(AccountingSoftwareColumnName) _
			& ", " & _db.CreateSqlParameterName(LicenseKeyColumnName) _
			& ", " & _db.CreateSqlParameterName(LicenseTimeColumnName) _
			& ", " & _db.CreateSqlParameterName(Tax1LabelColumnName) _
			& ", " & _db.CreateSqlParameterName(Tax2LabelColumnName) _
			& ", " & _db.CreateSqlParameterName(Tax1PercentColumnName) _
			& ", " & _db.CreateSqlParameterName(Tax2PercentColumnName) _
			& ")"

		Dim command As IDbCommand = _db.CreateCommand(commandText)

		' Parameters are added in the order the placeholders appear, each under its column
		' constant so AddParameter can pick its DbType.
		AddParameter(command, Config_IDColumnName, value.Config_ID)
		AddParameter(command, TitleOfCompanyColumnName, value.TitleOfCompany)
		AddParameter(command, Address1ColumnName, value.Address1)
		AddParameter(command, Address2ColumnName, value.Address2)
		AddParameter(command, CityStateZipColumnName, value.CityStateZip)
		AddParameter(command, CheckbookBalanceColumnName, value.CheckbookBalance)
		AddParameter(command, SecondBalanceColumnName, value.SecondBalance)
		AddParameter(command, PayrollBalanceColumnName, value.PayrollBalance)
		AddParameter(command, CreditInvoiceColumnName, value.CreditInvoice)
		AddParameter(command, InvoiceNumberColumnName, value.InvoiceNumber)
		AddParameter(command, MonthEndDateColumnName, value.MonthEndDate)
		AddParameter(command, NonTaxableSalesColumnName, value.NonTaxableSales)
		AddParameter(command, TaxableSalesColumnName, value.TaxableSales)
		AddParameter(command, SalesTaxPayableColumnName, value.SalesTaxPayable)
		AddParameter(command, PurchasesAccountColumnName, value.PurchasesAccount)
		AddParameter(command, RetainedEarningsColumnName, value.RetainedEarnings)
		AddParameter(command, CashColumnName, value.Cash)
		AddParameter(command, SecondaryColumnName, value.Secondary)
		AddParameter(command, PayrollColumnName, value.Payroll)
		AddParameter(command, FiscalYearBeginsColumnName, value.FiscalYearBegins)
		AddParameter(command, SeperateCheckbooksColumnName, value.SeperateCheckbooks)
		AddParameter(command, MtdYtdColumnName, value.MtdYtd)
		AddParameter(command, FuelSurchargeColumnName, value.FuelSurcharge)
		AddParameter(command, SurchargeDescriptionColumnName, value.SurchargeDescription)
		AddParameter(command, PhoneColumnName, value.Phone)
		AddParameter(command, FaxColumnName, value.Fax)
		AddParameter(command, EMailColumnName, value.EMail)
		AddParameter(command, WebsiteColumnName, value.Website)
		AddParameter(command, AccountingSoftwareColumnName, value.AccountingSoftware)
		AddParameter(command, LicenseKeyColumnName, value.LicenseKey)
		' LicenseTime is the one column handled as nullable here; when the row flags it null,
		' DBNull is sent so the column is stored as NULL instead of a date.
		If value.IsLicenseTimeNull Then
			AddParameter(command, LicenseTimeColumnName, DBNull.Value)
		Else
			AddParameter(command, LicenseTimeColumnName, value.LicenseTime)
		End If
		AddParameter(command, Tax1LabelColumnName, value.Tax1Label)
		AddParameter(command, Tax2LabelColumnName, value.Tax2Label)
		AddParameter(command, Tax1PercentColumnName, value.Tax1Percent)
		AddParameter(command, Tax2PercentColumnName, value.Tax2Percent)
	  command.ExecuteNonQuery

	End Sub

   #End Region

	#Region "Update"

	''' <summary>
	''' Overwrites every non-key column of the row whose Config_ID equals value.Config_ID and
	''' reports whether any row matched; the key itself is not changed by this statement.
	''' </summary>
	Public Overridable Function Update(ByVal value As tblConfigRow) As Boolean
    ' Config_ID appears only in the WHERE clause, after the 34 SET assignments.
    Dim commandText As String = "UPDATE [dbo].[tblConfig] SET " _
			  & "[TitleOfCompany]=" & _db.CreateSqlParameterName(TitleOfCompanyColumnName) _
			  & ", " & "[Address1]=" & _db.CreateSqlParameterName(Address1ColumnName) _
			  & ", " & "[Address2]=" & _db.CreateSqlParameterName(Address2ColumnName) _
			  & ", " & "[CityStateZip]=" & _db.CreateSqlParameterName(CityStateZipColumnName) _
			  & ", " & "[CheckbookBalance]=" & _db.CreateSqlParameterName(CheckbookBalanceColumnName) _
			  & ", " & "[SecondBalance]=" & _db.CreateSqlParameterName(SecondBalanceColumnName) _
			  & ", " & "[PayrollBalance]=" & _db.CreateSqlParameterName(PayrollBalanceColumnName) _
			  & ", " & "[CreditInvoice]=" & _db.CreateSqlParameterName(CreditInvoiceColumnName) _
			  & ", " & "[InvoiceNumber]=" & _db.CreateSqlParameterName(InvoiceNumberColumnName) _
			  & ", " & "[MonthEndDate]=" & _db.CreateSqlParameterName(MonthEndDateColumnName) _
			  & ", " & "[NonTaxableSales]=" & _db.CreateSqlParameterName(NonTaxableSalesColumnName) _
			  & ", " & "[TaxableSales]=" & _db.CreateSqlParameterName(TaxableSalesColumnName) _
			  & ", " & "[SalesTaxPayable]=" & _db.CreateSqlParameterName(SalesTaxPayableColumnName) _
			  & ", " & "[PurchasesAccount]=" & _db.CreateSqlParameterName(PurchasesAccountColumnName) _
			  & ", " & "[RetainedEarnings]=" & _db.CreateSqlParameterName(RetainedEarningsColumnName) _
			  & ", " & "[Cash]=" & _db.CreateSqlParameterName(CashColumnName) _
			  & ", " & "[Secondary]=" & _db.CreateSqlParameterName(SecondaryColumnName) _
			  & ", " & "[Payroll]=" & _db.CreateSqlParameterName(PayrollColumnName) _
			  & ", " & "[FiscalYearBegins]=" & _db.CreateSqlParameterName(FiscalYearBeginsColumnName) _
			  & ", " & "[SeperateCheckbooks]=" & _db.CreateSqlParameterName(SeperateCheckbooksColumnName) _
			  & ", " & "[MtdYtd]=" & _db.CreateSqlParameterName(MtdYtdColumnName) _
			  & ", " & "[FuelSurcharge]=" & _db.CreateSqlParameterName(FuelSurchargeColumnName) _
			  & ", " & "[SurchargeDescription]=" & _db.CreateSqlParameterName(SurchargeDescriptionColumnName) _
			  & ", " & "[Phone]=" & _db.CreateSqlParameterName(PhoneColumnName) _
			  & ", " & "[Fax]=" & _db.CreateSqlParameterName(FaxColumnName) _
			  & ", " & "[EMail]=" & _db.CreateSqlParameterName(EMailColumnName) _
			  & ", " & "[Website]=" & _db.CreateSqlParameterName(WebsiteColumnName) _
			  & ", " & "[AccountingSoftware]=" & _db.CreateSqlParameterName(AccountingSoftwareColumnName) _
			  & ", " & "[LicenseKey]=" & _db.CreateSqlParameterName(LicenseKeyColumnName) _
			  & ", " & "[LicenseTime]=" & _db.CreateSqlParameterName(LicenseTimeColumnName) _
			  & ", " & "[Tax1Label]=" & _db.CreateSqlParameterName(Tax1LabelColumnName) _
			  & ", " & "[Tax2Label]=" & _db.CreateSqlParameterName(Tax2LabelColumnName) _
			  & ", " & "[Tax1Percent]=" & _db.CreateSqlParameterName(Tax1PercentColumnName) _
			  & ", " & "[Tax2Percent]=" & _db.CreateSqlParameterName(Tax2PercentColumnName) _
			  & " WHERE " & "[Config_ID]=" & _db.CreateSqlParameterName(Config_IDColumnName)

    Dim command As IDbCommand = _db.CreateCommand(commandText)

		' Parameters follow the placeholder order: the 34 SET values first, then Config_ID last
		' for the WHERE clause.
		AddParameter(command, TitleOfCompanyColumnName, value.TitleOfCompany)
		AddParameter(command, Address1ColumnName, value.Address1)
		AddParameter(command, Address2ColumnName, value.Address2)
		AddParameter(command, CityStateZipColumnName, value.CityStateZip)
		AddParameter(command, CheckbookBalanceColumnName, value.CheckbookBalance)
		AddParameter(command, SecondBalanceColumnName, value.SecondBalance)
		AddParameter(command, PayrollBalanceColumnName, value.PayrollBalance)
		AddParameter(command, CreditInvoiceColumnName, value.CreditInvoice)
		AddParameter(command, InvoiceNumberColumnName, value.InvoiceNumber)
		AddParameter(command, MonthEndDateColumnName, value.MonthEndDate)
		AddParameter(command, NonTaxableSalesColumnName, value.NonTaxableSales)
		AddParameter(command, TaxableSalesColumnName, value.TaxableSales)
		AddParameter(command, SalesTaxPayableColumnName, value.SalesTaxPayable)
		AddParameter(command, PurchasesAccountColumnName, value.PurchasesAccount)
		AddParameter(command, RetainedEarningsColumnName, value.RetainedEarnings)
		AddParameter(command, CashColumnName, value.Cash)
		AddParameter(command, SecondaryColumnName, value.Secondary)
		AddParameter(command, PayrollColumnName, value.Payroll)
		AddParameter(command, FiscalYearBeginsColumnName, value.FiscalYearBegins)
		AddParameter(command, SeperateCheckbooksColumnName, value.SeperateCheckbooks)
		AddParameter(command, MtdYtdColumnName, value.MtdYtd)
		AddParameter(command, FuelSurchargeColumnName, value.FuelSurcharge)
		AddParameter(command, SurchargeDescriptionColumnName, value.SurchargeDescription)
		AddParameter(command, PhoneColumnName, value.Phone)
		AddParameter(command, FaxColumnName, value.Fax)
		AddParameter(command, EMailColumnName, value.EMail)
		AddParameter(command, WebsiteColumnName, value.Website)
		AddParameter(command, AccountingSoftwareColumnName, value.AccountingSoftware)
		AddParameter(command, LicenseKeyColumnName, value.LicenseKey)
		' Same LicenseTime null handling as in Insert.
		If value.IsLicenseTimeNull Then
			AddParameter(command, LicenseTimeColumnName, DBNull.Value)
		Else
			AddParameter(command, LicenseTimeColumnName, value.LicenseTime)
		End If
		AddParameter(command, Tax1LabelColumnName, value.Tax1Label)
		AddParameter(command, Tax2LabelColumnName, value.Tax2Label)
		AddParameter(command, Tax1PercentColumnName, value.Tax1Percent)
		AddParameter(command, Tax2PercentColumnName, value.Tax2Percent)
		AddParameter(command, Config_IDColumnName, value.Config_ID)

		' True when at least one row was updated; False means no row had that Config_ID, which
		' Update(DataTable) uses to leave the DataRow Modified.
		Dim affected As Integer = command.ExecuteNonQuery
		Return (0 <> affected)

	End Function

	''' <summary>
	''' Writes the table's pending changes and accepts them on each row that was written.
	''' </summary>
	Public Sub Update(table As DataTable)

    Me.Update(table, True)

  End Sub

	''' <summary>
	''' Sends each Added, Deleted or Modified row to Insert, DeleteByPrimaryKey or Update; Unchanged
	''' and Detached rows match no case and are left alone. Each row is written by its own command
	''' with no transaction here, so an exception partway leaves earlier rows written and, when
	''' acceptChanges is set, accepted.
	''' </summary>
	Public Overridable Sub Update(table As DataTable, acceptChanges As Boolean)
    Dim rows As DataRowCollection = table.Rows

    ' Counts down from the last row because accepting a Deleted row removes it from the
    ' collection; going backwards keeps the remaining indexes valid.
    For i As Integer = rows.Count - 1 To 0 Step -1

      Dim row As DataRow = rows(i)

      Select Case row.RowState

        Case DataRowState.Added

          ' MapRow reads the row's current values, so the inserted Config_ID is whatever the row
          ' holds now.
          Me.Insert(Me.MapRow(row))

          If acceptChanges Then
            ' AcceptChanges turns the Added row Unchanged, so a second Update call will not insert
            ' it again.
            row.AcceptChanges()
          End If

        Case DataRowState.Deleted

          ' A Deleted DataRow cannot return its current values, so the deletion is undone just
          ' long enough to read Config_ID.
          row.RejectChanges()

          Try

            ' If this throws, the Finally block still marks the row Deleted again and the
            ' exception propagates before AcceptChanges, so the row stays pending.
            Me.DeleteByPrimaryKey(CType(row(tblConfigCollection_Base.Config_IDColumnName), Integer))

          Finally

            ' Restores the Deleted state on every path, so the table again reflects what the
            ' caller handed in.
            row.Delete()

          End Try

          If acceptChanges Then
            ' Accepting a Deleted row removes it from the table, which is why the loop runs
            ' backwards.
            row.AcceptChanges()
          End If

        Case DataRowState.Modified

          ' MapRow reads the current values, but the WHERE clause uses the row's original Config_ID,
          ' so an edited key still targets the database row that was loaded.
          Dim mappedRow As tblConfigRow = Me.MapRow(row)
          mappedRow.Config_ID = CType(row(tblConfigCollection_Base.Config_IDColumnName, DataRowVersion.Original), Integer)
          Dim updated As Boolean = Me.Update(mappedRow)

          ' A row that matched nothing in the database is left Modified.
          If acceptChanges AndAlso updated Then
            row.AcceptChanges()
          End If

      End Select

    Next

  End Sub

#End Region

   #Region "Delete"

	''' <summary>
	''' Deletes by the key held in value; no other field of the object is consulted.
	''' </summary>
	Public Function Delete(ByVal value As tblConfigRow) As Boolean
		Return DeleteByPrimaryKey(value.Config_ID)
	End Function

	''' <summary>
	''' Deletes the row with the given key through a parameterized WHERE, returning True when at
	''' least one row was removed and False when the key did not exist.
	''' </summary>
	Public Overridable Function DeleteByPrimaryKey(ByVal config_ID As Integer) As Boolean

		Dim sql As String = "[Config_ID]=" & _db.CreateSqlParameterName(Config_IDColumnName)
		Dim command As IDbCommand = CreateDeleteCommand(sql)
		AddParameter(command, Config_IDColumnName, config_ID)

		Dim affected As Integer = command.ExecuteNonQuery
		Return (0 < affected)

	End Function

	''' <summary>
	''' Deletes all rows matching whereSql and returns the number affected; Nothing or an empty
	''' string drops the WHERE clause, so every row in the table is deleted.
	''' </summary>
	Public Function Delete(ByVal whereSql As String) As Integer
		Return CreateDeleteCommand(whereSql).ExecuteNonQuery
	End Function

	''' <summary>
	''' Same rule as CreateGetCommand: the condition is appended only when non-empty and goes in as
	''' written.
	''' </summary>
	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand

		Dim commandText As String = "DELETE FROM [dbo].[tblConfig]"

		If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then
			commandText &= " WHERE " & whereSql
		End If

		Return _db.CreateCommand(commandText)

	End Function

#End Region

	''' <summary>
	''' Passes an empty condition, which CreateDeleteCommand turns into an unfiltered DELETE, and
	''' returns the number of rows removed.
	''' </summary>
	Public Function DeleteAll() As Integer
		Return Delete("")
	End Function

#Region "Map"

	''' <summary>
	''' Executes the command, maps every returned row, and disposes the reader through the Using
	''' block.
	''' </summary>
	Protected Function MapRecords(ByVal command As IDbCommand) As tblConfigRow()
		Using reader As IDataReader = _db.ExecuteReader(command)
			Return MapRecords(reader)
		End Using
	End Function

	''' <summary>
	''' No window and a count of -1, so no total is computed; the whole result is still read because
	''' length is Integer.MaxValue.
	''' </summary>
	Protected Function MapRecords(ByVal reader As IDataReader) As tblConfigRow()
		Return MapRecords(reader, 0, Integer.MaxValue, -1)
	End Function

	''' <summary>
	''' Copies the rows inside a paging window out of the reader. rowIndex starts at -startIndex and
	''' rises by one per row read, so only rows whose rowIndex falls from 1 to length are mapped. A
	''' count of 0 on entry keeps the loop reading past the window so the total can be computed; any
	''' other value lets it stop once the window is full.
	''' </summary>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblConfigRow()
    ' Negative bounds are rejected before the reader is touched; length 0 is allowed and yields an
    ' empty array.
    If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
    If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")

    ' Ordinals are looked up once by name, so the loop below does not depend on the order of the
    ' SELECT's columns.
    Dim Config_IDColumnIndex As Integer = reader.GetOrdinal(Config_IDColumnName)
    Dim TitleOfCompanyColumnIndex As Integer = reader.GetOrdinal(TitleOfCompanyColumnName)
    Dim Address1ColumnIndex As Integer = reader.GetOrdinal(Address1ColumnName)
    Dim Address2ColumnIndex As Integer = reader.GetOrdinal(Address2ColumnName)
    Dim CityStateZipColumnIndex As Integer = reader.GetOrdinal(CityStateZipColumnName)
    Dim CheckbookBalanceColumnIndex As Integer = reader.GetOrdinal(CheckbookBalanceColumnName)
    Dim SecondBalanceColumnIndex As Integer = reader.GetOrdinal(SecondBalanceColumnName)
    Dim PayrollBalanceColumnIndex As Integer = reader.GetOrdinal(PayrollBalanceColumnName)
    Dim CreditInvoiceColumnIndex As Integer = reader.GetOrdinal(CreditInvoiceColumnName)
    Dim InvoiceNumberColumnIndex As Integer = reader.GetOrdinal(InvoiceNumberColumnName)
    Dim MonthEndDateColumnIndex As Integer = reader.GetOrdinal(MonthEndDateColumnName)
    Dim NonTaxableSalesColumnIndex As Integer = reader.GetOrdinal(NonTaxableSalesColumnName)
    Dim TaxableSalesColumnIndex As Integer = reader.GetOrdinal(TaxableSalesColumnName)
    Dim SalesTaxPayableColumnIndex As Integer = reader.GetOrdinal(SalesTaxPayableColumnName)
    Dim PurchasesAccountColumnIndex As Integer = reader.GetOrdinal(PurchasesAccountColumnName)
    Dim RetainedEarningsColumnIndex As Integer = reader.GetOrdinal(RetainedEarningsColumnName)
    Dim CashColumnIndex As Integer = reader.GetOrdinal(CashColumnName)
    Dim SecondaryColumnIndex As Integer = reader.GetOrdinal(SecondaryColumnName)
    Dim PayrollColumnIndex As Integer = reader.GetOrdinal(PayrollColumnName)
    Dim FiscalYearBeginsColumnIndex As Integer = reader.GetOrdinal(FiscalYearBeginsColumnName)
    Dim SeperateCheckbooksColumnIndex As Integer = reader.GetOrdinal(SeperateCheckbooksColumnName)
    Dim MtdYtdColumnIndex As Integer = reader.GetOrdinal(MtdYtdColumnName)
    Dim FuelSurchargeColumnIndex As Integer = reader.GetOrdinal(FuelSurchargeColumnName)
    Dim SurchargeDescriptionColumnIndex As Integer = reader.GetOrdinal(SurchargeDescriptionColumnName)
    Dim PhoneColumnIndex As Integer = reader.GetOrdinal(PhoneColumnName)
    Dim FaxColumnIndex As Integer = reader.GetOrdinal(FaxColumnName)
    Dim EMailColumnIndex As Integer = reader.GetOrdinal(EMailColumnName)
    Dim WebsiteColumnIndex As Integer = reader.GetOrdinal(WebsiteColumnName)
    Dim AccountingSoftwareColumnIndex As Integer = reader.GetOrdinal(AccountingSoftwareColumnName)
    Dim LicenseKeyColumnIndex As Integer = reader.GetOrdinal(LicenseKeyColumnName)
    Dim LicenseTimeColumnIndex As Integer = reader.GetOrdinal(LicenseTimeColumnName)
    Dim Tax1LabelColumnIndex As Integer = reader.GetOrdinal(Tax1LabelColumnName)
    Dim Tax2LabelColumnIndex As Integer = reader.GetOrdinal(Tax2LabelColumnName)
    Dim Tax1PercentColumnIndex As Integer = reader.GetOrdinal(Tax1PercentColumnName)
    Dim Tax2PercentColumnIndex As Integer = reader.GetOrdinal(Tax2PercentColumnName)

    ' ArrayList collects the mapped rows because their number is unknown until the reader ends.
    Dim results As New ArrayList()
    ' Worked example: startIndex 10 and length 5 start rowIndex at -10; the 11th row read brings
    ' it to 1 and the 15th to 5, so rows 11 to 15 are mapped.
    Dim rowIndex As Integer = -startIndex

    Do While reader.Read
      rowIndex += 1

      If rowIndex > 0 And rowIndex <= length Then
        Dim record As New tblConfigRow()
        results.Add(record)

        ' A NULL in a numeric, date or Boolean column other than LicenseTime makes its Convert
        ' call throw, while Convert.ToString turns a NULL into an empty string.
        record.Config_ID = Convert.ToInt32(reader.GetValue(Config_IDColumnIndex))
        record.TitleOfCompany = Convert.ToString(reader.GetValue(TitleOfCompanyColumnIndex))
        record.Address1 = Convert.ToString(reader.GetValue(Address1ColumnIndex))
        record.Address2 = Convert.ToString(reader.GetValue(Address2ColumnIndex))
        record.CityStateZip = Convert.ToString(reader.GetValue(CityStateZipColumnIndex))
        record.CheckbookBalance = Convert.ToDecimal(reader.GetValue(CheckbookBalanceColumnIndex))
        record.SecondBalance = Convert.ToDecimal(reader.GetValue(SecondBalanceColumnIndex))
        record.PayrollBalance = Convert.ToDecimal(reader.GetValue(PayrollBalanceColumnIndex))
        record.CreditInvoice = Convert.ToInt32(reader.GetValue(CreditInvoiceColumnIndex))
        record.InvoiceNumber = Convert.ToInt32(reader.GetValue(InvoiceNumberColumnIndex))
        record.MonthEndDate = Convert.ToDateTime(reader.GetValue(MonthEndDateColumnIndex))
        record.NonTaxableSales = Convert.ToString(reader.GetValue(NonTaxableSalesColumnIndex))
        record.TaxableSales = Convert.ToString(reader.GetValue(TaxableSalesColumnIndex))
        record.SalesTaxPayable = Convert.ToString(reader.GetValue(SalesTaxPayableColumnIndex))
        record.PurchasesAccount = Convert.ToString(reader.GetValue(PurchasesAccountColumnIndex))
        record.RetainedEarnings = Convert.ToString(reader.GetValue(RetainedEarningsColumnIndex))
        record.Cash = Convert.ToString(reader.GetValue(CashColumnIndex))
        record.Secondary = Convert.ToString(reader.GetValue(SecondaryColumnIndex))
        record.Payroll = Convert.ToString(reader.GetValue(PayrollColumnIndex))
        record.FiscalYearBegins = Convert.ToByte(reader.GetValue(FiscalYearBeginsColumnIndex))
        record.SeperateCheckbooks = Convert.ToBoolean(reader.GetValue(SeperateCheckbooksColumnIndex))
        record.MtdYtd = Convert.ToString(reader.GetValue(MtdYtdColumnIndex))
        record.FuelSurcharge = Convert.ToDecimal(reader.GetValue(FuelSurchargeColumnIndex))
        record.SurchargeDescription = Convert.ToString(reader.GetValue(SurchargeDescriptionColumnIndex))
        record.Phone = Convert.ToString(reader.GetValue(PhoneColumnIndex))
        record.Fax = Convert.ToString(reader.GetValue(FaxColumnIndex))
        record.EMail = Convert.ToString(reader.GetValue(EMailColumnIndex))
        record.Website = Convert.ToString(reader.GetValue(WebsiteColumnIndex))
        record.AccountingSoftware = Convert.ToByte(reader.GetValue(AccountingSoftwareColumnIndex))
        record.LicenseKey = Convert.ToString(reader.GetValue(LicenseKeyColumnIndex))
        ' LicenseTime is checked for DBNull first; when NULL it is simply not assigned on the new
        ' record.
        If Not reader.IsDBNull(LicenseTimeColumnIndex) Then
          record.LicenseTime = Convert.ToDateTime(reader.GetValue(LicenseTimeColumnIndex))
        End If
        record.Tax1Label = Convert.ToString(reader.GetValue(Tax1LabelColumnIndex))
        record.Tax2Label = Convert.ToString(reader.GetValue(Tax2LabelColumnIndex))
        record.Tax1Percent = Convert.ToDecimal(reader.GetValue(Tax1PercentColumnIndex))
        record.Tax2Percent = Convert.ToDecimal(reader.GetValue(Tax2PercentColumnIndex))

			' if we are full, then exit
      If rowIndex = length And totalRecordCount <> 0 Then Exit Do

    End If

    Loop

    ' With a count of 0 the loop read every row, so rowIndex + startIndex is the full result size:
    ' 40 rows with startIndex 10 leave rowIndex at 30, giving 40. Otherwise the loop may have
    ' stopped early, and -1 signals that no total is known.
    If totalRecordCount = 0 Then
      totalRecordCount = rowIndex + startIndex
    Else
      totalRecordCount = -1
    End If

    ' ToArray with the element type produces a typed tblConfigRow array rather than an Object
    ' array.
    Return CType(results.ToArray(GetType(tblConfigRow)), tblConfigRow())

  End Function

	''' <summary>
	''' Executes the command, loads every row into a new DataTable and disposes the reader.
	''' </summary>
	Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
		Using reader As IDataReader = _db.ExecuteReader(command)
			Return MapRecordsToDataTable(reader)
		End Using
	End Function

	''' <summary>
	''' Unlike MapRecords(reader), this passes 0 for the count, so the reader is always read to the
	''' end; this overload then discards the computed total.
	''' </summary>
	Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
		Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, 0)
	End Function

	''' <summary>
	''' Same window arithmetic as MapRecords, but values are copied by position: the reader's Nth
	''' field goes into CreateDataTable's Nth column, so the SELECT's column order must match that
	''' table.
	''' </summary>
	Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
    If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
    If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")

    ' The value buffer is sized to the reader's field count, not to the table's columns.
    Dim fieldCount As Integer = reader.FieldCount

		Dim rowIndex As Integer = -startIndex
		Dim table As DataTable = CreateDataTable()

		' BeginLoadData suspends notifications, index maintenance and constraint checks while rows
		' load; EndLoadData below turns them back on.
		table.BeginLoadData()

		' One buffer serves every row; LoadDataRow copies its contents into the new row, so the
		' next GetValues does not alter rows already loaded.
		Dim values(fieldCount - 1) As Object

    Do While reader.Read
      rowIndex += 1

      ' Rows before the window are read and skipped; rows after it are read only when a total
      ' count was requested.
      If rowIndex > 0 And rowIndex <= length Then
        reader.GetValues(values)
        ' The table has no primary key, so LoadDataRow adds a new row each time, and True marks it
        ' Unchanged so a later Update(DataTable) sends only rows the caller edits.
        table.LoadDataRow(values, True)

        ' if we are full, then exit
        If rowIndex = length And totalRecordCount <> 0 Then Exit Do

      End If

		Loop

		table.EndLoadData()

    ' Same count rule as MapRecords: only an incoming 0 is replaced by the full row count.
    If totalRecordCount = 0 Then
      totalRecordCount = rowIndex + startIndex
    Else
      totalRecordCount = -1
    End If

    Return table
	End Function

	''' <summary>
	''' Builds a tblConfigRow from a DataRow's current values, finding columns by name; null columns
	''' are skipped and leave that property unassigned. Update(DataTable) uses this for Added and
	''' Modified rows.
	''' </summary>
	Protected Overridable Function MapRow(ByVal row As DataRow) As tblConfigRow
		Dim mappedObject As New tblConfigRow
		Dim dataTable As DataTable = row.Table
		Dim dataColumn As DataColumn

		' Each column is fetched by name, so MapRow works with any table that has these columns,
		' whatever their order.
		dataColumn = dataTable.Columns(Config_IDColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Config_ID = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(TitleOfCompanyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TitleOfCompany = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(Address1ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Address1 = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(Address2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Address2 = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(CityStateZipColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.CityStateZip = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(CheckbookBalanceColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.CheckbookBalance = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(SecondBalanceColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.SecondBalance = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(PayrollBalanceColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PayrollBalance = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(CreditInvoiceColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.CreditInvoice = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(InvoiceNumberColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.InvoiceNumber = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(MonthEndDateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MonthEndDate = CType(row(dataColumn), Date)
		End If

		dataColumn = dataTable.Columns(NonTaxableSalesColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.NonTaxableSales = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(TaxableSalesColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TaxableSales = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(SalesTaxPayableColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.SalesTaxPayable = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(PurchasesAccountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PurchasesAccount = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(RetainedEarningsColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.RetainedEarnings = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(CashColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Cash = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(SecondaryColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Secondary = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(PayrollColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Payroll = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(FiscalYearBeginsColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.FiscalYearBegins = CType(row(dataColumn), Byte)
		End If

		dataColumn = dataTable.Columns(SeperateCheckbooksColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.SeperateCheckbooks = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(MtdYtdColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MtdYtd = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(FuelSurchargeColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.FuelSurcharge = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(SurchargeDescriptionColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.SurchargeDescription = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(PhoneColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Phone = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(FaxColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Fax = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(EMailColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.EMail = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(WebsiteColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Website = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(AccountingSoftwareColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.AccountingSoftware = CType(row(dataColumn), Byte)
		End If

		dataColumn = dataTable.Columns(LicenseKeyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.LicenseKey = CType(row(dataColumn), String)
		End If

		' LicenseTime is the one column CreateDataTable lets hold null, so this is the check that
		' normally meets DBNull.
		dataColumn = dataTable.Columns(LicenseTimeColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.LicenseTime = CType(row(dataColumn), Date)
		End If

		dataColumn = dataTable.Columns(Tax1LabelColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax1Label = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(Tax2LabelColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax2Label = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(Tax1PercentColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax1Percent = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(Tax2PercentColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax2Percent = CType(row(dataColumn), Decimal)
		End If

		Return mappedObject
	End Function

	''' <summary>
	''' Defines the in-memory shape for DataTable results: one typed column per table column in
	''' SELECT * order, with AllowDBNull False on all but LicenseTime and MaxLength on the strings.
	''' No primary key is set, which is why LoadDataRow always adds rather than merging.
	''' </summary>
	Protected Overridable Function CreateDataTable() As DataTable

    Dim resultTable As New DataTable("tblConfig")
    Dim dataColumn As DataColumn

		dataColumn = resultTable.Columns.Add(Config_IDColumnName, GetType(Integer))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(TitleOfCompanyColumnName, GetType(String))
		' A string longer than MaxLength is rejected by the DataTable when assigned to a row,
		' before any write reaches the database.
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(Address1ColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(Address2ColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(CityStateZipColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(CheckbookBalanceColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(SecondBalanceColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(PayrollBalanceColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(CreditInvoiceColumnName, GetType(Integer))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(InvoiceNumberColumnName, GetType(Integer))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(MonthEndDateColumnName, GetType(Date))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(NonTaxableSalesColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(TaxableSalesColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(SalesTaxPayableColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(PurchasesAccountColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(RetainedEarningsColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(CashColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(SecondaryColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(PayrollColumnName, GetType(String))
		dataColumn.MaxLength = 10
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(FiscalYearBeginsColumnName, GetType(Byte))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(SeperateCheckbooksColumnName, GetType(Boolean))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(MtdYtdColumnName, GetType(String))
		dataColumn.MaxLength = 3
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(FuelSurchargeColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(SurchargeDescriptionColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(PhoneColumnName, GetType(String))
		dataColumn.MaxLength = 28
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(FaxColumnName, GetType(String))
		dataColumn.MaxLength = 28
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(EMailColumnName, GetType(String))
		dataColumn.MaxLength = 75
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(WebsiteColumnName, GetType(String))
		dataColumn.MaxLength = 100
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(AccountingSoftwareColumnName, GetType(Byte))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(LicenseKeyColumnName, GetType(String))
		dataColumn.MaxLength = 16
		dataColumn.AllowDBNull = False

		' No AllowDBNull or MaxLength setting here, so LicenseTime accepts DBNull, matching its
		' null handling in Insert, Update and both mappers.
		dataColumn = resultTable.Columns.Add(LicenseTimeColumnName, GetType(Date))

		dataColumn = resultTable.Columns.Add(Tax1LabelColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(Tax2LabelColumnName, GetType(String))
		dataColumn.MaxLength = 50
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(Tax1PercentColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		dataColumn = resultTable.Columns.Add(Tax2PercentColumnName, GetType(Decimal))
		dataColumn.AllowDBNull = False

		Return resultTable
	End Function

#End Region

	''' <summary>
	''' Picks the DbType for each column by its name constant and hands the value to the database
	''' helper, which returns the created parameter. A name not listed throws ArgumentException, so
	''' a new column needs a case here as well as in the SQL text. The value is passed through as
	''' given, including DBNull.Value for a null LicenseTime.
	''' </summary>
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
		Select Case paramName

      Case Config_IDColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
      Case TitleOfCompanyColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case Address1ColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case Address2ColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case CityStateZipColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case CheckbookBalanceColumnName
        ' The three balances go out as Currency while FuelSurcharge and both tax percents use
        ' Decimal, though all six are Decimal on the row object.
        Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
      Case SecondBalanceColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
      Case PayrollBalanceColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
      Case CreditInvoiceColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
      Case InvoiceNumberColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
      Case MonthEndDateColumnName
        Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
      Case NonTaxableSalesColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case TaxableSalesColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case SalesTaxPayableColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case PurchasesAccountColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case RetainedEarningsColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case CashColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case SecondaryColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case PayrollColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case FiscalYearBeginsColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Byte, value)
      Case SeperateCheckbooksColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
      Case MtdYtdColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case FuelSurchargeColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
      Case SurchargeDescriptionColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case PhoneColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case FaxColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case EMailColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case WebsiteColumnName
        Return _db.AddParameter(cmd, paramName, DbType.String, value)
      Case AccountingSoftwareColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Byte, value)
      Case LicenseKeyColumnName
        ' LicenseKey and the two tax labels are sent as AnsiString; the other text columns use
        ' String.
        Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
      Case LicenseTimeColumnName
        Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
      Case Tax1LabelColumnName
        Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
      Case Tax2LabelColumnName
        Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
      Case Tax1PercentColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
      Case Tax2PercentColumnName
        Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
      Case Else
        Throw New ArgumentException("Unknown parameter name (" & paramName & ").")
		End Select
	End Function

	''' <summary>
	''' Set once by the constructor and used by every command builder and reader in the class.
	''' </summary>
	Private _db As ITSDB
End Class
