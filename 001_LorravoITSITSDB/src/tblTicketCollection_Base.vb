''' <summary>
'''   A strongly-typed collection of <see cref="tblTicketRow"/> objects.
''' </summary>
Public MustInherit Class tblTicketCollection_Base

	''' <summary>
	''' Each constant is used both as a column name and as a parameter name. Insert, Update,
	''' GetByPrimaryKey and DeleteByPrimaryKey pass it to CreateSqlParameterName for the placeholder
	''' and to AddParameter for the value, and AddParameter picks the DbType by matching the same
	''' string. MapRecords finds reader ordinals with it, and CreateDataTable and MapRow name
	''' DataColumns with it. Changing one constant therefore changes the parameter name, the reader
	''' lookup and the DataTable column together. The bracketed column names written into the SQL
	''' literals are separate text and do not follow. Ticket_ID is the key: it is left out of the
	''' INSERT column list and used as the WHERE of update, delete and key lookup.
	''' </summary>
	Public Const Ticket_IDColumnName As String = "Ticket_ID"
	Public Const Company_IDColumnName As String = "Company_ID"
	Public Const JobNumColumnName As String = "JobNum"
	Public Const Driver_IDColumnName As String = "Driver_ID"
	Public Const TruckNumColumnName As String = "TruckNum"
	Public Const TypeofLoadColumnName As String = "TypeofLoad"
	Public Const RateColumnName As String = "Rate"
	Public Const TareColumnName As String = "Tare"
	Public Const GrossColumnName As String = "Gross"
	Public Const NetColumnName As String = "Net"
	Public Const JobDateColumnName As String = "JobDate"
	Public Const FromLocationColumnName As String = "FromLocation"
	Public Const ToLocationColumnName As String = "ToLocation"
	Public Const Load_TimeTicketNumColumnName As String = "Load_TimeTicketNum"
	Public Const TaxColumnName As String = "Tax"
	Public Const TotalColumnName As String = "Total"
	''' <summary>
	''' Yards_Tons is the one column the code treats as nullable. Insert and Update send DBNull when
	''' IsYards_TonsNull is True, MapRecords skips the assignment when the reader holds DBNull, and
	''' CreateDataTable leaves its AllowDBNull at the DataColumn default of True.
	''' </summary>
	Public Const Yards_TonsColumnName As String = "Yards_Tons"
	Public Const DriverRateColumnName As String = "DriverRate"
	Public Const DriverGrossColumnName As String = "DriverGross"
	Public Const Pit_IDColumnName As String = "Pit_ID"
	Public Const PaymentAmountColumnName As String = "PaymentAmount"
	Public Const MilesColumnName As String = "Miles"
	Public Const TonsOnlyColumnName As String = "TonsOnly"
	Public Const MaterialColumnName As String = "Material"
	Public Const ShipperNumColumnName As String = "ShipperNum"
	Public Const InvoicedColumnName As String = "Invoiced"
	Public Const ARAmountColumnName As String = "ARAmount"
	Public Const ServiceAmountColumnName As String = "ServiceAmount"
	Public Const Account1ColumnName As String = "Account1"
	Public Const Account2ColumnName As String = "Account2"
	Public Const Amount1ColumnName As String = "Amount1"
	Public Const Amount2ColumnName As String = "Amount2"
	Public Const CheckNumColumnName As String = "CheckNum"
	Public Const FuelColumnName As String = "Fuel"
	Public Const BillingNumColumnName As String = "BillingNum"
	Public Const InvoiceNumColumnName As String = "InvoiceNum"
	Public Const PayrollHoursColumnName As String = "PayrollHours"
	Public Const BrokerTruckingColumnName As String = "BrokerTrucking"
	Public Const PaymentDiscountColumnName As String = "PaymentDiscount"
	Public Const TicketDiscountColumnName As String = "TicketDiscount"
	Public Const MaterialTotalColumnName As String = "MaterialTotal"
	Public Const TruckingTotalColumnName As String = "TruckingTotal"
	Public Const CategoryColumnName As String = "Category"
	Public Const IncomeAmountColumnName As String = "IncomeAmount"
	Public Const PayrollAmountColumnName As String = "PayrollAmount"
	Public Const ChargeUnitColumnName As String = "ChargeUnit"
	Public Const ChargeQtyColumnName As String = "ChargeQty"
	Public Const MaterialQtyColumnName As String = "MaterialQty"
	Public Const DriverQtyColumnName As String = "DriverQty"
	Public Const TruckQtyColumnName As String = "TruckQty"
	Public Const OTQtyColumnName As String = "OTQty"
	Public Const BrokerQtyColumnName As String = "BrokerQty"
	Public Const MaterialRateColumnName As String = "MaterialRate"
	Public Const TruckRateColumnName As String = "TruckRate"
	Public Const OTRateColumnName As String = "OTRate"
	Public Const BrokerRateColumnName As String = "BrokerRate"
	Public Const MaterialRateUnitColumnName As String = "MaterialRateUnit"
	Public Const DriverRateUnitColumnName As String = "DriverRateUnit"
	Public Const TruckRateUnitColumnName As String = "TruckRateUnit"
	Public Const OTRateUnitColumnName As String = "OTRateUnit"
	Public Const BrokerRateUnitColumnName As String = "BrokerRateUnit"
	Public Const DriverMaterialPercentColumnName As String = "DriverMaterialPercent"
	Public Const DriverTruckingPercentColumnName As String = "DriverTruckingPercent"
	Public Const DriverHourlyRateColumnName As String = "DriverHourlyRate"
	Public Const Tax2ColumnName As String = "Tax2"
	''' <summary>
	''' The four IsTruckingTaxed and IsMaterialTaxed columns are handled as Boolean everywhere:
	''' converted with Convert.ToBoolean when read, typed Boolean in CreateDataTable, and bound as
	''' DbType.Boolean by AddParameter.
	''' </summary>
	Public Const IsTruckingTaxed1ColumnName As String = "IsTruckingTaxed1"
	Public Const IsTruckingTaxed2ColumnName As String = "IsTruckingTaxed2"
	Public Const IsMaterialTaxed1ColumnName As String = "IsMaterialTaxed1"
	Public Const IsMaterialTaxed2ColumnName As String = "IsMaterialTaxed2"

	''' <summary>
	''' Every command, reader and parameter in this class is created through this ITSDB. It is
	''' assigned once by the constructor and never replaced, so all work done by one collection
	''' instance goes through the same database helper.
	''' </summary>
	Private _db As ITSDB

	Public Sub New(ByVal db As ITSDB)
		' The argument is stored without a check. A Nothing here only shows up at the first query,
		' as a NullReferenceException when _db is dereferenced.
		_db = db
	End Sub

	Protected ReadOnly Property Database() As ITSDB
		Get
			' Gives derived classes the same ITSDB the base methods use, so an override of
			' CreateGetCommand, CreateDeleteCommand or AddParameter can build its commands and
			' parameters through it.
			Return _db
		End Get
	End Property

	''' <summary>Gets all records from the database for this table.</summary>
	Public Overridable Function [GetAll]() As tblTicketRow()
		' MapRecords(command) executes the unfiltered SELECT and reads every row with no paging
		' and no count. Rows come back in whatever order the database returns, since no ORDER BY
		' is added.
		Return MapRecords(CreateGetAllCommand())
	End Function

	''' <summary>Gets all records from the database for this table.</summary>
	Public Overridable Function GetAllAsDataTable() As DataTable
		' Runs the same unfiltered command, but loads the rows into a DataTable shaped by
		' CreateDataTable instead of into tblTicketRow objects.
		Return MapRecordsToDataTable(CreateGetAllCommand())
	End Function

	Protected Overridable Function CreateGetAllCommand() As IDbCommand
		' Passing Nothing for both clauses makes CreateGetCommand emit a bare SELECT. Because this
		' method is Overridable, it is the single place where a derived class changes the query
		' behind both GetAll and GetAllAsDataTable.
		Return CreateGetCommand(Nothing, Nothing)
	End Function

	''' <summary>Gets a single record from the database for this table.  If more
	'''   than one record matches the given criteria, the first one is returned.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the SELECT statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	''' <returns>A row from the database.  If no records match, then <c>null</c> is returned.</returns>
	Public Function GetRow(ByVal whereSql As String) As tblTicketRow

		' The page is startIndex 0 and length 1, with totalRecordCount -1 (a nonzero value, so no
		' count is taken). MapRecords keeps the first row and, since the window is then full and
		' no count is wanted, stops reading right after it. Which row is first depends on the
		' database's order, because no ORDER BY is given. The -1 is passed to a ByRef parameter
		' and the value written back is discarded.
		Dim rows As tblTicketRow() = Me.GetAsArray(whereSql, Nothing, 0, 1, -1)

		' MapRecords returns an empty array, never Nothing, when no row matches. This length test
		' is what turns "no match" into a Nothing result.
		If 0 = rows.Length Then
			Return Nothing
		Else
			Return rows(0)
		End If

	End Function

	''' <summary>Gets an array of records from the database for this table.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the SELECT statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblTicketRow()
		' A length of Integer.MaxValue sets no practical upper limit. A totalRecordCount of -1
		' means no count is taken, so reading ends only when the reader runs out of rows.
		Return Me.GetAsArray(whereSql, orderBySql, 0, [Integer].MaxValue, -1)
	End Function

	''' <summary>Gets an array of records from the database for this table.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the SELECT statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblTicketRow()
		' Using disposes the reader whether MapRecords returns normally or throws partway, for
		' example on a failed conversion.
		Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
			' totalRecordCount is both input and output. Pass 0 to get back the number of matching
			' rows; the reader is then read to its end. Any other value comes back as -1, and
			' reading may stop once the page is full. Example: with 10 matching rows, startIndex
			' 4, length 3 and totalRecordCount 0, this returns the 5th, 6th and 7th rows and sets
			' the count to 10.
			Return MapRecords(reader, startIndex, length, totalRecordCount)
		End Using
	End Function

	''' <summary>Gets the records from the database for this table as a DataTable.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the SELECT statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
		' Same whole-result defaults as GetAsArray. Because -1 is nonzero, MapRecordsToDataTable
		' may stop early, but only after Integer.MaxValue rows, so in practice it reads to the end
		' and the count comes back as -1.
		Return Me.GetAsDataTable(whereSql, orderBySql, 0, [Integer].MaxValue, -1)
	End Function

	''' <summary>Gets the records from the database for this table as a DataTable.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the SELECT statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
		' The DataTable path copies each reader row by position through GetValues. whereSql may
		' filter and orderBySql may sort, but the column order of SELECT * must line up with the
		' columns CreateDataTable defines.
		Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
			' Paging and counting follow the same rules as MapRecords. Rows arrive in Unchanged
			' state because MapRecordsToDataTable calls LoadDataRow with acceptChanges True.
			Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
		End Using
	End Function

	Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand

		' SELECT * takes the column set and order from the table itself. MapRecords does not
		' depend on that order because it looks columns up by name, but MapRecordsToDataTable
		' copies by position and does.
		Dim sql As String = "SELECT * FROM [dbo].[tblTicket]"

		' AndAlso short-circuits, so Length is never read on Nothing. Nothing and an empty string
		' both leave the WHERE clause out; any other text is appended verbatim after the keyword.
		' Example: "[Driver_ID]=3" gives SELECT * FROM [dbo].[tblTicket] WHERE [Driver_ID]=3.
		If Not (whereSql Is Nothing) AndAlso 0 < whereSql.Length Then
			sql = String.Concat(sql, " WHERE ", whereSql)
		End If

		' ORDER BY is handled the same way and always comes after WHERE. Example: whereSql
		' "[Driver_ID]=3" with orderBySql "[JobDate] DESC" yields ... WHERE [Driver_ID]=3 ORDER BY
		' [JobDate] DESC.
		If Not (orderBySql Is Nothing) AndAlso 0 < orderBySql.Length Then
			sql = String.Concat(sql, " ORDER BY ", orderBySql)
		End If

		' The command is created by ITSDB, so that class decides which connection it runs on.
		' Parameters, when needed, are attached afterward by the caller through AddParameter.
		Return _db.CreateCommand(sql)

	End Function

	''' <summary>Gets a single record from the database.  If no records matches, null is returned.</summary>
	Public Overridable Function [GetByPrimaryKey](ByVal ticket_ID As Integer) As tblTicketRow

		' The key goes into the SQL as a placeholder named by
		' CreateSqlParameterName(Ticket_IDColumnName), not as literal text. The AddParameter call
		' below uses the same constant, and the two must stay paired for the value to bind.
		Dim where As String = String.Concat("[Ticket_ID]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Ticket_IDColumnName))

		' Building through CreateGetCommand means an override of that hook also shapes the key
		' lookup. The placeholder text passes through as the WHERE clause.
		Dim cmd As IDbCommand = Me.CreateGetCommand(where, Nothing)

		' AddParameter maps Ticket_ID to DbType.Int32 and attaches the value to the command built
		' above.
		AddParameter(cmd, tblTicketCollection_Base.Ticket_IDColumnName, ticket_ID)

		' This reads every row that matches rather than asking for a page of one. Ticket_ID is the
		' key used for update and delete and is Unique in CreateDataTable, so at most one row is
		' normally expected, and only the first is returned.
		Dim results As tblTicketRow() = Me.MapRecords(cmd)

		' A key with no record yields an empty array, so the method returns Nothing instead of
		' throwing.
		If 0 = results.Length Then
			Return Nothing
		Else
			Return results(0)
		End If

	End Function

	''' <summary>Inserts a record into the database.</summary>
	Public Overridable Sub Insert(ByVal value As tblTicketRow)

		Dim cmd As IDbCommand
		Dim sql As String

		' The column list leaves out Ticket_ID, so the database supplies it. The VALUES
		' placeholders follow the column list one for one, each named from the matching constant.
		' The batch ends with SELECT @@IDENTITY, so one ExecuteScalar both inserts the row and
		' returns its new key. A column added to the list needs a placeholder at the same position
		' here and an AddParameter call below.
		sql = String.Concat("INSERT INTO [dbo].[tblTicket] ([Company_ID], [JobNum], [Driver_ID], [TruckNum], [TypeofLoad], [Rate], [Tare], [Gross], [Net], [JobDate], [FromLocation], [ToLocation], [Load_TimeTicketNum], [Tax], [Total], [Yards_Tons], [DriverRate], [DriverGross], [Pit_ID], [PaymentAmount], [Miles], [TonsOnly], [Material], [ShipperNum], [Invoiced], [ARAmount], [ServiceAmount], [Account1], [Account2], [Amount1], [Amount2], [CheckNum], [Fuel], [BillingNum], [InvoiceNum], [PayrollHours], [BrokerTrucking], [PaymentDiscount], [TicketDiscount], [MaterialTotal], [TruckingTotal], [Category], [IncomeAmount], [PayrollAmount], [ChargeUnit], [ChargeQty], [MaterialQty], [DriverQty], [TruckQty], [OTQty], [BrokerQty], [MaterialRate], [TruckRate], [OTRate], [BrokerRate], [MaterialRateUnit], [DriverRateUnit], [TruckRateUnit], [OTRateUnit], [BrokerRateUnit], [DriverMaterialPercent], [DriverTruckingPercent], [DriverHourlyRate], [Tax2], [IsTruckingTaxed1], [IsTruckingTaxed2], [IsMaterialTaxed1], [IsMaterialTaxed2]) VALUES (", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Company_IDColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.JobNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Driver_IDColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TypeofLoadColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.RateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TareColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.GrossColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.NetColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.JobDateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.FromLocationColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ToLocationColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Load_TimeTicketNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TaxColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TotalColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Yards_TonsColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverGrossColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Pit_IDColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.PaymentAmountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MilesColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TonsOnlyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ShipperNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.InvoicedColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ARAmountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ServiceAmountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Account1ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Account2ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Amount1ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Amount2ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.CheckNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.FuelColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.BillingNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.InvoiceNumColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.PayrollHoursColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerTruckingColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.PaymentDiscountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TicketDiscountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialTotalColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckingTotalColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.CategoryColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.IncomeAmountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.PayrollAmountColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ChargeUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.ChargeQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerQtyColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialRateUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverRateUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckRateUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTRateUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerRateUnitColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverMaterialPercentColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverTruckingPercentColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverHourlyRateColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.Tax2ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsTruckingTaxed1ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsTruckingTaxed2ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsMaterialTaxed1ColumnName), ", ", _
			Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsMaterialTaxed2ColumnName), ");SELECT @@IDENTITY")

		' The command is built from the finished SQL text. Each placeholder then gets exactly one
		' parameter, added under the same constant that produced its name.
		cmd = _db.CreateCommand(sql)

		' Values are sent exactly as they sit on the row object. Apart from Yards_Tons there is no
		' null path, so every other property is written with its current value, including whatever
		' default tblTicketRow gives an unset property.
		AddParameter(cmd, tblTicketCollection_Base.Company_IDColumnName, value.Company_ID)
		AddParameter(cmd, tblTicketCollection_Base.JobNumColumnName, value.JobNum)
		AddParameter(cmd, tblTicketCollection_Base.Driver_IDColumnName, value.Driver_ID)
		AddParameter(cmd, tblTicketCollection_Base.TruckNumColumnName, value.TruckNum)
		AddParameter(cmd, tblTicketCollection_Base.TypeofLoadColumnName, value.TypeofLoad)
		AddParameter(cmd, tblTicketCollection_Base.RateColumnName, value.Rate)
		AddParameter(cmd, tblTicketCollection_Base.TareColumnName, value.Tare)
		AddParameter(cmd, tblTicketCollection_Base.GrossColumnName, value.Gross)
		AddParameter(cmd, tblTicketCollection_Base.NetColumnName, value.Net)
		AddParameter(cmd, tblTicketCollection_Base.JobDateColumnName, value.JobDate)
		AddParameter(cmd, tblTicketCollection_Base.FromLocationColumnName, value.FromLocation)
		AddParameter(cmd, tblTicketCollection_Base.ToLocationColumnName, value.ToLocation)
		AddParameter(cmd, tblTicketCollection_Base.Load_TimeTicketNumColumnName, value.Load_TimeTicketNum)
		AddParameter(cmd, tblTicketCollection_Base.TaxColumnName, value.Tax)
		AddParameter(cmd, tblTicketCollection_Base.TotalColumnName, value.Total)

		' When IsYards_TonsNull is True, DBNull.Value is bound and the column is stored as NULL.
		' Otherwise the property's decimal value is bound.
		If value.IsYards_TonsNull Then
			AddParameter(cmd, tblTicketCollection_Base.Yards_TonsColumnName, DBNull.Value)
		Else
			AddParameter(cmd, tblTicketCollection_Base.Yards_TonsColumnName, value.Yards_Tons)
		End If

		AddParameter(cmd, tblTicketCollection_Base.DriverRateColumnName, value.DriverRate)
		AddParameter(cmd, tblTicketCollection_Base.DriverGrossColumnName, value.DriverGross)
		AddParameter(cmd, tblTicketCollection_Base.Pit_IDColumnName, value.Pit_ID)
		AddParameter(cmd, tblTicketCollection_Base.PaymentAmountColumnName, value.PaymentAmount)
		AddParameter(cmd, tblTicketCollection_Base.MilesColumnName, value.Miles)
		AddParameter(cmd, tblTicketCollection_Base.TonsOnlyColumnName, value.TonsOnly)
		AddParameter(cmd, tblTicketCollection_Base.MaterialColumnName, value.Material)
		AddParameter(cmd, tblTicketCollection_Base.ShipperNumColumnName, value.ShipperNum)
		AddParameter(cmd, tblTicketCollection_Base.InvoicedColumnName, value.Invoiced)
		AddParameter(cmd, tblTicketCollection_Base.ARAmountColumnName, value.ARAmount)
		AddParameter(cmd, tblTicketCollection_Base.ServiceAmountColumnName, value.ServiceAmount)
		AddParameter(cmd, tblTicketCollection_Base.Account1ColumnName, value.Account1)
		AddParameter(cmd, tblTicketCollection_Base.Account2ColumnName, value.Account2)
		AddParameter(cmd, tblTicketCollection_Base.Amount1ColumnName, value.Amount1)
		AddParameter(cmd, tblTicketCollection_Base.Amount2ColumnName, value.Amount2)
		AddParameter(cmd, tblTicketCollection_Base.CheckNumColumnName, value.CheckNum)
		AddParameter(cmd, tblTicketCollection_Base.FuelColumnName, value.Fuel)
		AddParameter(cmd, tblTicketCollection_Base.BillingNumColumnName, value.BillingNum)
		AddParameter(cmd, tblTicketCollection_Base.InvoiceNumColumnName, value.InvoiceNum)
		AddParameter(cmd, tblTicketCollection_Base.PayrollHoursColumnName, value.PayrollHours)
		AddParameter(cmd, tblTicketCollection_Base.BrokerTruckingColumnName, value.BrokerTrucking)
		AddParameter(cmd, tblTicketCollection_Base.PaymentDiscountColumnName, value.PaymentDiscount)
		AddParameter(cmd, tblTicketCollection_Base.TicketDiscountColumnName, value.TicketDiscount)
		AddParameter(cmd, tblTicketCollection_Base.MaterialTotalColumnName, value.MaterialTotal)
		AddParameter(cmd, tblTicketCollection_Base.TruckingTotalColumnName, value.TruckingTotal)
		AddParameter(cmd, tblTicketCollection_Base.CategoryColumnName, value.Category)
		AddParameter(cmd, tblTicketCollection_Base.IncomeAmountColumnName, value.IncomeAmount)
		AddParameter(cmd, tblTicketCollection_Base.PayrollAmountColumnName, value.PayrollAmount)
		AddParameter(cmd, tblTicketCollection_Base.ChargeUnitColumnName, value.ChargeUnit)
		AddParameter(cmd, tblTicketCollection_Base.ChargeQtyColumnName, value.ChargeQty)
		AddParameter(cmd, tblTicketCollection_Base.MaterialQtyColumnName, value.MaterialQty)
		AddParameter(cmd, tblTicketCollection_Base.DriverQtyColumnName, value.DriverQty)
		AddParameter(cmd, tblTicketCollection_Base.TruckQtyColumnName, value.TruckQty)
		AddParameter(cmd, tblTicketCollection_Base.OTQtyColumnName, value.OTQty)
		AddParameter(cmd, tblTicketCollection_Base.BrokerQtyColumnName, value.BrokerQty)
		AddParameter(cmd, tblTicketCollection_Base.MaterialRateColumnName, value.MaterialRate)
		AddParameter(cmd, tblTicketCollection_Base.TruckRateColumnName, value.TruckRate)
		AddParameter(cmd, tblTicketCollection_Base.OTRateColumnName, value.OTRate)
		AddParameter(cmd, tblTicketCollection_Base.BrokerRateColumnName, value.BrokerRate)
		AddParameter(cmd, tblTicketCollection_Base.MaterialRateUnitColumnName, value.MaterialRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.DriverRateUnitColumnName, value.DriverRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.TruckRateUnitColumnName, value.TruckRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.OTRateUnitColumnName, value.OTRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.BrokerRateUnitColumnName, value.BrokerRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.DriverMaterialPercentColumnName, value.DriverMaterialPercent)
		AddParameter(cmd, tblTicketCollection_Base.DriverTruckingPercentColumnName, value.DriverTruckingPercent)
		AddParameter(cmd, tblTicketCollection_Base.DriverHourlyRateColumnName, value.DriverHourlyRate)
		AddParameter(cmd, tblTicketCollection_Base.Tax2ColumnName, value.Tax2)
		AddParameter(cmd, tblTicketCollection_Base.IsTruckingTaxed1ColumnName, value.IsTruckingTaxed1)
		AddParameter(cmd, tblTicketCollection_Base.IsTruckingTaxed2ColumnName, value.IsTruckingTaxed2)
		AddParameter(cmd, tblTicketCollection_Base.IsMaterialTaxed1ColumnName, value.IsMaterialTaxed1)
		AddParameter(cmd, tblTicketCollection_Base.IsMaterialTaxed2ColumnName, value.IsMaterialTaxed2)

		' ExecuteScalar returns the first column of the first row the batch produces, which is
		' @@IDENTITY from the trailing SELECT. Convert.ToInt32 turns that into an Integer and
		' writes it into value.Ticket_ID, so the caller's object carries the new key after the
		' call. Update(DataTable) reads the key back from here. An identity beyond the Integer
		' range would throw OverflowException after the row was already inserted.
		value.Ticket_ID = Convert.ToInt32(cmd.ExecuteScalar())

	End Sub

	''' <summary>Updates a record in the database.</summary>
	Public Overridable Function Update(ByVal value As tblTicketRow) As Boolean

		Dim cmd As IDbCommand
		Dim sql As String

		' Every column except Ticket_ID is SET, and Ticket_ID appears only in the WHERE. This is a
		' full overwrite from the row object: a column not meant to change must still hold its
		' stored value on value. The placeholder names are the ones Insert uses, built from the
		' same constants.
		sql = String.Concat("UPDATE [dbo].[tblTicket] SET [Company_ID]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Company_IDColumnName), ", ", "[JobNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.JobNumColumnName), ", ", "[Driver_ID]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Driver_IDColumnName), ", ", "[TruckNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckNumColumnName), ", ", "[TypeofLoad]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TypeofLoadColumnName), ", ", "[Rate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.RateColumnName), ", ", "[Tare]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TareColumnName), ", ", "[Gross]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.GrossColumnName), ", ", "[Net]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.NetColumnName), ", ", "[JobDate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.JobDateColumnName), ", ", "[FromLocation]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.FromLocationColumnName), ", ", "[ToLocation]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ToLocationColumnName), ", ", "[Load_TimeTicketNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Load_TimeTicketNumColumnName), ", ", "[Tax]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TaxColumnName), ", ", "[Total]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TotalColumnName), ", ", "[Yards_Tons]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Yards_TonsColumnName), ", ", "[DriverRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverRateColumnName), ", ", "[DriverGross]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverGrossColumnName), ", ", "[Pit_ID]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Pit_IDColumnName), ", ", "[PaymentAmount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.PaymentAmountColumnName), ", ", "[Miles]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MilesColumnName), ", ", "[TonsOnly]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TonsOnlyColumnName), ", ", "[Material]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialColumnName), ", ", "[ShipperNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ShipperNumColumnName), ", ", "[Invoiced]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.InvoicedColumnName), ", ", "[ARAmount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ARAmountColumnName), ", ", "[ServiceAmount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ServiceAmountColumnName), ", ", "[Account1]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Account1ColumnName), ", ", "[Account2]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Account2ColumnName), ", ", "[Amount1]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Amount1ColumnName), ", ", "[Amount2]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Amount2ColumnName), ", ", "[CheckNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.CheckNumColumnName), ", ", "[Fuel]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.FuelColumnName), ", ", "[BillingNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.BillingNumColumnName), ", ", "[InvoiceNum]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.InvoiceNumColumnName), ", ", "[PayrollHours]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.PayrollHoursColumnName), ", ", "[BrokerTrucking]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerTruckingColumnName), ", ", "[PaymentDiscount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.PaymentDiscountColumnName), ", ", "[TicketDiscount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TicketDiscountColumnName), ", ", "[MaterialTotal]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialTotalColumnName), ", ", "[TruckingTotal]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckingTotalColumnName), ", ", "[Category]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.CategoryColumnName), ", ", "[IncomeAmount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.IncomeAmountColumnName), ", ", "[PayrollAmount]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.PayrollAmountColumnName), ", ", "[ChargeUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ChargeUnitColumnName), ", ", "[ChargeQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.ChargeQtyColumnName), ", ", "[MaterialQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialQtyColumnName), ", ", "[DriverQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverQtyColumnName), ", ", "[TruckQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckQtyColumnName), ", ", "[OTQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTQtyColumnName), ", ", "[BrokerQty]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerQtyColumnName), ", ", "[MaterialRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialRateColumnName), ", ", "[TruckRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckRateColumnName), ", ", "[OTRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTRateColumnName), ", ", "[BrokerRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerRateColumnName), ", ", "[MaterialRateUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.MaterialRateUnitColumnName), ", ", "[DriverRateUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverRateUnitColumnName), ", ", "[TruckRateUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.TruckRateUnitColumnName), ", ", "[OTRateUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.OTRateUnitColumnName), ", ", "[BrokerRateUnit]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.BrokerRateUnitColumnName), ", ", "[DriverMaterialPercent]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverMaterialPercentColumnName), ", ", "[DriverTruckingPercent]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverTruckingPercentColumnName), ", ", "[DriverHourlyRate]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.DriverHourlyRateColumnName), ", ", "[Tax2]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Tax2ColumnName), ", ", "[IsTruckingTaxed1]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsTruckingTaxed1ColumnName), ", ", "[IsTruckingTaxed2]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsTruckingTaxed2ColumnName), ", ", "[IsMaterialTaxed1]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsMaterialTaxed1ColumnName), ", ", "[IsMaterialTaxed2]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.IsMaterialTaxed2ColumnName), " WHERE ", "[Ticket_ID]=", Me._db.CreateSqlParameterName(tblTicketCollection_Base.Ticket_IDColumnName))

		cmd = _db.CreateCommand(sql)

		' As in Insert, each SET placeholder gets one AddParameter call, keyed by the same
		' constant that named it.
		AddParameter(cmd, tblTicketCollection_Base.Company_IDColumnName, value.Company_ID)
		AddParameter(cmd, tblTicketCollection_Base.JobNumColumnName, value.JobNum)
		AddParameter(cmd, tblTicketCollection_Base.Driver_IDColumnName, value.Driver_ID)
		AddParameter(cmd, tblTicketCollection_Base.TruckNumColumnName, value.TruckNum)
		AddParameter(cmd, tblTicketCollection_Base.TypeofLoadColumnName, value.TypeofLoad)
		AddParameter(cmd, tblTicketCollection_Base.RateColumnName, value.Rate)
		AddParameter(cmd, tblTicketCollection_Base.TareColumnName, value.Tare)
		AddParameter(cmd, tblTicketCollection_Base.GrossColumnName, value.Gross)
		AddParameter(cmd, tblTicketCollection_Base.NetColumnName, value.Net)
		AddParameter(cmd, tblTicketCollection_Base.JobDateColumnName, value.JobDate)
		AddParameter(cmd, tblTicketCollection_Base.FromLocationColumnName, value.FromLocation)
		AddParameter(cmd, tblTicketCollection_Base.ToLocationColumnName, value.ToLocation)
		AddParameter(cmd, tblTicketCollection_Base.Load_TimeTicketNumColumnName, value.Load_TimeTicketNum)
		AddParameter(cmd, tblTicketCollection_Base.TaxColumnName, value.Tax)
		AddParameter(cmd, tblTicketCollection_Base.TotalColumnName, value.Total)

		' Yards_Tons is the only column with a NULL path here as well, mirroring Insert. Every
		' other property is written as it stands.
		If value.IsYards_TonsNull Then
			AddParameter(cmd, tblTicketCollection_Base.Yards_TonsColumnName, DBNull.Value)
		Else
			AddParameter(cmd, tblTicketCollection_Base.Yards_TonsColumnName, value.Yards_Tons)
		End If

		AddParameter(cmd, tblTicketCollection_Base.DriverRateColumnName, value.DriverRate)
		AddParameter(cmd, tblTicketCollection_Base.DriverGrossColumnName, value.DriverGross)
		AddParameter(cmd, tblTicketCollection_Base.Pit_IDColumnName, value.Pit_ID)
		AddParameter(cmd, tblTicketCollection_Base.PaymentAmountColumnName, value.PaymentAmount)
		AddParameter(cmd, tblTicketCollection_Base.MilesColumnName, value.Miles)
		AddParameter(cmd, tblTicketCollection_Base.TonsOnlyColumnName, value.TonsOnly)
		AddParameter(cmd, tblTicketCollection_Base.MaterialColumnName, value.Material)
		AddParameter(cmd, tblTicketCollection_Base.ShipperNumColumnName, value.ShipperNum)
		AddParameter(cmd, tblTicketCollection_Base.InvoicedColumnName, value.Invoiced)
		AddParameter(cmd, tblTicketCollection_Base.ARAmountColumnName, value.ARAmount)
		AddParameter(cmd, tblTicketCollection_Base.ServiceAmountColumnName, value.ServiceAmount)
		AddParameter(cmd, tblTicketCollection_Base.Account1ColumnName, value.Account1)
		AddParameter(cmd, tblTicketCollection_Base.Account2ColumnName, value.Account2)
		AddParameter(cmd, tblTicketCollection_Base.Amount1ColumnName, value.Amount1)
		AddParameter(cmd, tblTicketCollection_Base.Amount2ColumnName, value.Amount2)
		AddParameter(cmd, tblTicketCollection_Base.CheckNumColumnName, value.CheckNum)
		AddParameter(cmd, tblTicketCollection_Base.FuelColumnName, value.Fuel)
		AddParameter(cmd, tblTicketCollection_Base.BillingNumColumnName, value.BillingNum)
		AddParameter(cmd, tblTicketCollection_Base.InvoiceNumColumnName, value.InvoiceNum)
		AddParameter(cmd, tblTicketCollection_Base.PayrollHoursColumnName, value.PayrollHours)
		AddParameter(cmd, tblTicketCollection_Base.BrokerTruckingColumnName, value.BrokerTrucking)
		AddParameter(cmd, tblTicketCollection_Base.PaymentDiscountColumnName, value.PaymentDiscount)
		AddParameter(cmd, tblTicketCollection_Base.TicketDiscountColumnName, value.TicketDiscount)
		AddParameter(cmd, tblTicketCollection_Base.MaterialTotalColumnName, value.MaterialTotal)
		AddParameter(cmd, tblTicketCollection_Base.TruckingTotalColumnName, value.TruckingTotal)
		AddParameter(cmd, tblTicketCollection_Base.CategoryColumnName, value.Category)
		AddParameter(cmd, tblTicketCollection_Base.IncomeAmountColumnName, value.IncomeAmount)
		AddParameter(cmd, tblTicketCollection_Base.PayrollAmountColumnName, value.PayrollAmount)
		AddParameter(cmd, tblTicketCollection_Base.ChargeUnitColumnName, value.ChargeUnit)
		AddParameter(cmd, tblTicketCollection_Base.ChargeQtyColumnName, value.ChargeQty)
		AddParameter(cmd, tblTicketCollection_Base.MaterialQtyColumnName, value.MaterialQty)
		AddParameter(cmd, tblTicketCollection_Base.DriverQtyColumnName, value.DriverQty)
		AddParameter(cmd, tblTicketCollection_Base.TruckQtyColumnName, value.TruckQty)
		AddParameter(cmd, tblTicketCollection_Base.OTQtyColumnName, value.OTQty)
		AddParameter(cmd, tblTicketCollection_Base.BrokerQtyColumnName, value.BrokerQty)
		AddParameter(cmd, tblTicketCollection_Base.MaterialRateColumnName, value.MaterialRate)
		AddParameter(cmd, tblTicketCollection_Base.TruckRateColumnName, value.TruckRate)
		AddParameter(cmd, tblTicketCollection_Base.OTRateColumnName, value.OTRate)
		AddParameter(cmd, tblTicketCollection_Base.BrokerRateColumnName, value.BrokerRate)
		AddParameter(cmd, tblTicketCollection_Base.MaterialRateUnitColumnName, value.MaterialRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.DriverRateUnitColumnName, value.DriverRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.TruckRateUnitColumnName, value.TruckRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.OTRateUnitColumnName, value.OTRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.BrokerRateUnitColumnName, value.BrokerRateUnit)
		AddParameter(cmd, tblTicketCollection_Base.DriverMaterialPercentColumnName, value.DriverMaterialPercent)
		AddParameter(cmd, tblTicketCollection_Base.DriverTruckingPercentColumnName, value.DriverTruckingPercent)
		AddParameter(cmd, tblTicketCollection_Base.DriverHourlyRateColumnName, value.DriverHourlyRate)
		AddParameter(cmd, tblTicketCollection_Base.Tax2ColumnName, value.Tax2)
		AddParameter(cmd, tblTicketCollection_Base.IsTruckingTaxed1ColumnName, value.IsTruckingTaxed1)
		AddParameter(cmd, tblTicketCollection_Base.IsTruckingTaxed2ColumnName, value.IsTruckingTaxed2)
		AddParameter(cmd, tblTicketCollection_Base.IsMaterialTaxed1ColumnName, value.IsMaterialTaxed1)
		AddParameter(cmd, tblTicketCollection_Base.IsMaterialTaxed2ColumnName, value.IsMaterialTaxed2)
		' This parameter feeds the WHERE. A row object whose Ticket_ID matches no record makes the
		' statement change nothing.
		AddParameter(cmd, tblTicketCollection_Base.Ticket_IDColumnName, value.Ticket_ID)

		' ExecuteNonQuery reports the number of rows affected. True means the key matched at least
		' one row. False means it matched none, for example because the record was deleted or the
		' object's Ticket_ID was never set by Insert or a read.
		Return (0 <> cmd.ExecuteNonQuery())

	End Function

	''' <summary>Persists all updates to the database.</summary>
	Public Sub Update(ByVal table As DataTable)
		' Passes True, so each row written to the database ends in Unchanged state, and rows
		' deleted from the DataTable are removed from it entirely.
		Me.Update(table, True)
	End Sub

	''' <summary>
	''' Pushes each Added, Deleted or Modified row to the database one statement at a time, walking
	''' from the last row to the first. The backward walk matters because AcceptChanges on a deleted
	''' row removes it from table.Rows, which would shift the indices of rows not yet visited in a
	''' forward walk. If a statement throws, rows already handled keep their new state and the rest
	''' are untouched. With acceptChanges False, row states stay as they were, so calling again
	''' sends the same rows again.
	''' </summary>
	Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)

		Dim rows As DataRowCollection = table.Rows
		' Starts at the last index. An empty table gives -1, so the loop body never runs.
		Dim i As Integer = rows.Count - 1

		Do While (0 <= i)

			Dim row As DataRow = rows(i)

			' Rows in any other state, such as Unchanged, match no Case and are skipped without
			' any database call.
			Select Case row.RowState

				Case DataRowState.Added
					' MapRow builds a new object, so the identity value Insert assigns goes to
					' that object. It is then copied back into the Ticket_ID cell of the DataRow,
					' replacing the local key.
					Dim inserted As tblTicketRow = MapRow(row)
					Me.Insert(inserted)
					ITSDB.SetInsertedKey(row, tblTicketCollection_Base.Ticket_IDColumnName, inserted.Ticket_ID)
					' AcceptChanges turns the Added row into Unchanged, so a second call to Update
					' with the same table does not insert it again.
					If acceptChanges Then
						row.AcceptChanges()
					End If
				Case DataRowState.Deleted
					' The values of a Deleted row cannot be read, so RejectChanges first restores
					' it to its original values. Only then can the Ticket_ID cell be read for the
					' delete.
					row.RejectChanges()
					Try
						' CInt converts the restored Ticket_ID cell, which for a row loaded from
						' the database holds its stored key.
						Me.DeleteByPrimaryKey(CInt(row(tblTicketCollection_Base.Ticket_IDColumnName)))
					Finally
						' Finally marks the row Deleted again whether or not DeleteByPrimaryKey
						' threw. A failed delete therefore leaves the row still pending deletion
						' rather than looking Unchanged after the RejectChanges above.
						row.Delete()
					End Try
					If acceptChanges Then
						' AcceptChanges on a Deleted row removes it from table.Rows. This is why
						' the loop counts down instead of up.
						row.AcceptChanges()
					End If
				Case DataRowState.Modified
					' MapRow copies the row's current values, including Ticket_ID for the WHERE,
					' and Update(value) rewrites every column. A row whose key matches no record
					' changes nothing in the database, and with acceptChanges True it is still
					' marked Unchanged.
					Me.Update(MapRow(row))
					If acceptChanges Then
						' After this call the DataRow's original values equal its current ones, so
						' editing the row later marks it Modified again from this baseline.
						row.AcceptChanges()
					End If

			End Select

			i -= 1

		Loop

	End Sub

	''' <summary>Deletes a record from the database.</summary>
	Public Function Delete(ByVal value As tblTicketRow) As Boolean
		' Only value.Ticket_ID takes part; the object's other properties are ignored.
		Return DeleteByPrimaryKey(value.Ticket_ID)
	End Function

	''' <summary>Deletes a single record from the database by its primary key.</summary>
	Public Overridable Function [DeleteByPrimaryKey](ByVal ticket_ID As Integer) As Boolean

		Dim cmd As IDbCommand
		Dim where As String
		
		' Same parameterized key predicate as GetByPrimaryKey, with the key bound as a parameter
		' rather than placed in the SQL text.
		where = String.Concat("[Ticket_ID]=", _db.CreateSqlParameterName(tblTicketCollection_Base.Ticket_IDColumnName))

		' Routing through CreateDeleteCommand means an override of that hook also applies to
		' deletes by key.
		cmd = Me.CreateDeleteCommand(where)
		
		Me.AddParameter(cmd, tblTicketCollection_Base.Ticket_IDColumnName, ticket_ID)
		
		' True when the statement removed at least one row. False when no record had that key.
		Return 0 < cmd.ExecuteNonQuery()

	End Function

	''' <summary>Deletes the records from the database that match a specified criteria.</summary>
	''' <param name="whereSql">The query criteria.  This will be injected into the WHERE clause
	'''   of the DELETE statement that is executed against the database.  Do not include
	'''   the string "WHERE".  If you have parameters, use the at-sign "@" followed by the
	'''   column name as the parameter name.</param>
	Public Function [Delete](ByVal whereSql As String) As Integer
		' whereSql is spliced into the DELETE the same way CreateGetCommand splices it into the
		' SELECT. Nothing or an empty string means no WHERE, which deletes every row in the table.
		' The return value is the count ExecuteNonQuery reports.
		Dim command As IDbCommand = Me.CreateDeleteCommand(whereSql)
		Return command.ExecuteNonQuery()
	End Function

	Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
		
		' Unlike the SELECT, this statement never takes an ORDER BY; only the optional WHERE is
		' appended.
		Dim sql As String = "DELETE FROM [dbo].[tblTicket]"
		
		' AndAlso keeps Length from being read on Nothing. An absent or empty filter produces a
		' DELETE with no WHERE.
		If Not (whereSql Is Nothing) AndAlso 0 < whereSql.Length Then
			sql = String.Concat(sql, " WHERE ", whereSql)
		End If
		
		Return _db.CreateCommand(sql)
		
	End Function

	''' <summary>Deletes all records in the associated database table.</summary>
	Public Function [DeleteAll]() As Integer
		' Passes an empty string, which makes CreateDeleteCommand drop the WHERE. Every row of
		' tblTicket is removed, and the number deleted is returned.
		Return Me.Delete("")
	End Function

	Protected Function MapRecords(ByVal command As IDbCommand) As tblTicketRow()
		' Executes the command and maps every row of the result. Using closes the reader once
		' mapping finishes or throws.
		Using reader As IDataReader = _db.ExecuteReader(command)
			Return MapRecords(reader)
		End Using
	End Function

	Protected Function MapRecords(ByVal reader As IDataReader) As tblTicketRow()
		' Integer.MaxValue as length and -1 as totalRecordCount: every row is kept, no count is
		' taken, and the count value written back is discarded.
		Return MapRecords(reader, 0, [Integer].MaxValue, -1)
	End Function

	''' <summary>
	''' Turns reader rows into tblTicketRow objects, keeping only those at zero-based positions
	''' startIndex through startIndex+length-1. totalRecordCount is an input and an output. An input
	''' of 0 asks for the total number of rows and forces reading to the end. Any other input lets
	''' reading stop once the window is full, and comes back as -1.
	''' </summary>
	Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblTicketRow()

		' Sanity check the input parameters.
		If (0 > startIndex) Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		' A length of zero is allowed. No rows are kept, and because the early exit can only fire
		' inside the window, the reader is then read to its end either way.
		If (0 > length) Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")

		' Skip ahead to the first record the user requested.  This moves
		' forward to the correct record set by calling Read() in a loop because
		' some IDataReader implementations don't have the ability to skip ahead
		' automatically.
		Dim ticket_IDColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Ticket_IDColumnName)
		' All ordinals are resolved once before the loop, so each row costs index lookups only.
		' The result set must carry every column named here.
		Dim company_IDColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Company_IDColumnName)
		Dim jobNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.JobNumColumnName)
		Dim driver_IDColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Driver_IDColumnName)
		Dim truckNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TruckNumColumnName)
		Dim typeofLoadColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TypeofLoadColumnName)
		Dim rateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.RateColumnName)
		Dim tareColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TareColumnName)
		Dim grossColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.GrossColumnName)
		Dim netColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.NetColumnName)
		Dim jobDateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.JobDateColumnName)
		Dim fromLocationColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.FromLocationColumnName)
		Dim toLocationColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ToLocationColumnName)
		Dim load_TimeTicketNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Load_TimeTicketNumColumnName)
		Dim taxColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TaxColumnName)
		Dim totalColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TotalColumnName)
		Dim yards_TonsColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Yards_TonsColumnName)
		Dim driverRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverRateColumnName)
		Dim driverGrossColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverGrossColumnName)
		Dim pit_IDColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Pit_IDColumnName)
		Dim paymentAmountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.PaymentAmountColumnName)
		Dim milesColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MilesColumnName)
		Dim tonsOnlyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TonsOnlyColumnName)
		Dim materialColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MaterialColumnName)
		Dim shipperNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ShipperNumColumnName)
		Dim invoicedColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.InvoicedColumnName)
		Dim aRAmountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ARAmountColumnName)
		Dim serviceAmountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ServiceAmountColumnName)
		Dim account1ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Account1ColumnName)
		Dim account2ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Account2ColumnName)
		Dim amount1ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Amount1ColumnName)
		Dim amount2ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Amount2ColumnName)
		Dim checkNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.CheckNumColumnName)
		Dim fuelColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.FuelColumnName)
		Dim billingNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.BillingNumColumnName)
		Dim invoiceNumColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.InvoiceNumColumnName)
		Dim payrollHoursColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.PayrollHoursColumnName)
		Dim brokerTruckingColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.BrokerTruckingColumnName)
		Dim paymentDiscountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.PaymentDiscountColumnName)
		Dim ticketDiscountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TicketDiscountColumnName)
		Dim materialTotalColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MaterialTotalColumnName)
		Dim truckingTotalColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TruckingTotalColumnName)
		Dim categoryColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.CategoryColumnName)
		Dim incomeAmountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.IncomeAmountColumnName)
		Dim payrollAmountColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.PayrollAmountColumnName)
		Dim chargeUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ChargeUnitColumnName)
		Dim chargeQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.ChargeQtyColumnName)
		Dim materialQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MaterialQtyColumnName)
		Dim driverQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverQtyColumnName)
		Dim truckQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TruckQtyColumnName)
		Dim oTQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.OTQtyColumnName)
		Dim brokerQtyColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.BrokerQtyColumnName)
		Dim materialRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MaterialRateColumnName)
		Dim truckRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TruckRateColumnName)
		Dim oTRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.OTRateColumnName)
		Dim brokerRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.BrokerRateColumnName)
		Dim materialRateUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.MaterialRateUnitColumnName)
		Dim driverRateUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverRateUnitColumnName)
		Dim truckRateUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.TruckRateUnitColumnName)
		Dim oTRateUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.OTRateUnitColumnName)
		Dim brokerRateUnitColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.BrokerRateUnitColumnName)
		Dim driverMaterialPercentColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverMaterialPercentColumnName)
		Dim driverTruckingPercentColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverTruckingPercentColumnName)
		Dim driverHourlyRateColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.DriverHourlyRateColumnName)
		Dim tax2ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.Tax2ColumnName)
		Dim isTruckingTaxed1ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.IsTruckingTaxed1ColumnName)
		Dim isTruckingTaxed2ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.IsTruckingTaxed2ColumnName)
		Dim isMaterialTaxed1ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.IsMaterialTaxed1ColumnName)
		Dim isMaterialTaxed2ColumnIndex As Integer = reader.GetOrdinal(tblTicketCollection_Base.IsMaterialTaxed2ColumnName)

		' An ArrayList gathers the records because their number is not known until the reader is
		' exhausted. It is converted to a typed array at the end.
		Dim records As New ArrayList()
		' currentIndex counts rows relative to the window. It starts at -startIndex, so after the
		' nth row read it equals n - startIndex, and a row is kept when that lies in 1 to length.
		' Example: startIndex 2 and length 3 keep the 3rd, 4th and 5th rows read.
		Dim currentIndex As Integer = (0 - startIndex)

		Do While reader.Read

			' The increment runs for every row read, including rows skipped before the window. The
			' final count calculation depends on that.
			currentIndex = (currentIndex + 1)

			' Rows before the window are read and dropped. Rows after it are also read and dropped
			' when the caller asked for a total.
			If (0 < currentIndex) And (currentIndex <= length) Then

				Dim record As New tblTicketRow()

				' The record joins the list before its fields are set. If a conversion below
				' throws, the exception leaves the method, so the half-filled record never reaches
				' a caller.
				records.Add(record)

				' Every value goes through a Convert.To method, so a provider that returns a
				' different numeric type for a column still lands in the property. A DBNull in a
				' numeric, date or Boolean column other than Yards_Tons makes the conversion throw
				' InvalidCastException. Convert.ToString turns a DBNull into an empty string.
				record.Ticket_ID = Convert.ToInt32(reader.GetValue(ticket_IDColumnIndex))
				record.Company_ID = Convert.ToInt32(reader.GetValue(company_IDColumnIndex))
				record.JobNum = Convert.ToInt32(reader.GetValue(jobNumColumnIndex))
				record.Driver_ID = Convert.ToInt32(reader.GetValue(driver_IDColumnIndex))
				record.TruckNum = Convert.ToString(reader.GetValue(truckNumColumnIndex))
				record.TypeofLoad = Convert.ToInt32(reader.GetValue(typeofLoadColumnIndex))
				record.Rate = Convert.ToDecimal(reader.GetValue(rateColumnIndex))
				record.Tare = Convert.ToDecimal(reader.GetValue(tareColumnIndex))
				record.Gross = Convert.ToDecimal(reader.GetValue(grossColumnIndex))
				record.Net = Convert.ToDecimal(reader.GetValue(netColumnIndex))
				record.JobDate = Convert.ToDateTime(reader.GetValue(jobDateColumnIndex))
				record.FromLocation = Convert.ToString(reader.GetValue(fromLocationColumnIndex))
				record.ToLocation = Convert.ToString(reader.GetValue(toLocationColumnIndex))
				record.Load_TimeTicketNum = Convert.ToInt32(reader.GetValue(load_TimeTicketNumColumnIndex))
				record.Tax = Convert.ToDecimal(reader.GetValue(taxColumnIndex))
				record.Total = Convert.ToDecimal(reader.GetValue(totalColumnIndex))
				' Only Yards_Tons is checked with IsDBNull. When it is NULL the assignment is
				' skipped, and the property keeps whatever a new tblTicketRow holds.
				If Not reader.IsDBNull(yards_TonsColumnIndex) Then
					record.Yards_Tons = Convert.ToDecimal(reader.GetValue(yards_TonsColumnIndex))
				End If
				record.DriverRate = Convert.ToDecimal(reader.GetValue(driverRateColumnIndex))
				record.DriverGross = Convert.ToDecimal(reader.GetValue(driverGrossColumnIndex))
				record.Pit_ID = Convert.ToInt32(reader.GetValue(pit_IDColumnIndex))
				record.PaymentAmount = Convert.ToDecimal(reader.GetValue(paymentAmountColumnIndex))
				record.Miles = Convert.ToDecimal(reader.GetValue(milesColumnIndex))
				record.TonsOnly = Convert.ToDecimal(reader.GetValue(tonsOnlyColumnIndex))
				record.Material = Convert.ToBoolean(reader.GetValue(materialColumnIndex))
				record.ShipperNum = Convert.ToInt32(reader.GetValue(shipperNumColumnIndex))
				record.Invoiced = Convert.ToBoolean(reader.GetValue(invoicedColumnIndex))
				record.ARAmount = Convert.ToDecimal(reader.GetValue(aRAmountColumnIndex))
				record.ServiceAmount = Convert.ToDecimal(reader.GetValue(serviceAmountColumnIndex))
				record.Account1 = Convert.ToString(reader.GetValue(account1ColumnIndex))
				record.Account2 = Convert.ToString(reader.GetValue(account2ColumnIndex))
				record.Amount1 = Convert.ToDecimal(reader.GetValue(amount1ColumnIndex))
				record.Amount2 = Convert.ToDecimal(reader.GetValue(amount2ColumnIndex))
				record.CheckNum = Convert.ToInt32(reader.GetValue(checkNumColumnIndex))
				record.Fuel = Convert.ToDecimal(reader.GetValue(fuelColumnIndex))
				record.BillingNum = Convert.ToString(reader.GetValue(billingNumColumnIndex))
				record.InvoiceNum = Convert.ToInt32(reader.GetValue(invoiceNumColumnIndex))
				record.PayrollHours = Convert.ToDecimal(reader.GetValue(payrollHoursColumnIndex))
				record.BrokerTrucking = Convert.ToDecimal(reader.GetValue(brokerTruckingColumnIndex))
				record.PaymentDiscount = Convert.ToDecimal(reader.GetValue(paymentDiscountColumnIndex))
				record.TicketDiscount = Convert.ToDecimal(reader.GetValue(ticketDiscountColumnIndex))
				record.MaterialTotal = Convert.ToDecimal(reader.GetValue(materialTotalColumnIndex))
				record.TruckingTotal = Convert.ToDecimal(reader.GetValue(truckingTotalColumnIndex))
				record.Category = Convert.ToString(reader.GetValue(categoryColumnIndex))
				record.IncomeAmount = Convert.ToDecimal(reader.GetValue(incomeAmountColumnIndex))
				record.PayrollAmount = Convert.ToDecimal(reader.GetValue(payrollAmountColumnIndex))
				record.ChargeUnit = Convert.ToString(reader.GetValue(chargeUnitColumnIndex))
				record.ChargeQty = Convert.ToDecimal(reader.GetValue(chargeQtyColumnIndex))
				record.MaterialQty = Convert.ToDecimal(reader.GetValue(materialQtyColumnIndex))
				record.DriverQty = Convert.ToDecimal(reader.GetValue(driverQtyColumnIndex))
				record.TruckQty = Convert.ToDecimal(reader.GetValue(truckQtyColumnIndex))
				record.OTQty = Convert.ToDecimal(reader.GetValue(oTQtyColumnIndex))
				record.BrokerQty = Convert.ToDecimal(reader.GetValue(brokerQtyColumnIndex))
				record.MaterialRate = Convert.ToDecimal(reader.GetValue(materialRateColumnIndex))
				record.TruckRate = Convert.ToDecimal(reader.GetValue(truckRateColumnIndex))
				record.OTRate = Convert.ToDecimal(reader.GetValue(oTRateColumnIndex))
				record.BrokerRate = Convert.ToDecimal(reader.GetValue(brokerRateColumnIndex))
				record.MaterialRateUnit = Convert.ToString(reader.GetValue(materialRateUnitColumnIndex))
				record.DriverRateUnit = Convert.ToString(reader.GetValue(driverRateUnitColumnIndex))
				record.TruckRateUnit = Convert.ToString(reader.GetValue(truckRateUnitColumnIndex))
				record.OTRateUnit = Convert.ToString(reader.GetValue(oTRateUnitColumnIndex))
				record.BrokerRateUnit = Convert.ToString(reader.GetValue(brokerRateUnitColumnIndex))
				record.DriverMaterialPercent = Convert.ToDecimal(reader.GetValue(driverMaterialPercentColumnIndex))
				record.DriverTruckingPercent = Convert.ToDecimal(reader.GetValue(driverTruckingPercentColumnIndex))
				record.DriverHourlyRate = Convert.ToDecimal(reader.GetValue(driverHourlyRateColumnIndex))
				record.Tax2 = Convert.ToDecimal(reader.GetValue(tax2ColumnIndex))
				record.IsTruckingTaxed1 = Convert.ToBoolean(reader.GetValue(isTruckingTaxed1ColumnIndex))
				record.IsTruckingTaxed2 = Convert.ToBoolean(reader.GetValue(isTruckingTaxed2ColumnIndex))
				record.IsMaterialTaxed1 = Convert.ToBoolean(reader.GetValue(isMaterialTaxed1ColumnIndex))
				record.IsMaterialTaxed2 = Convert.ToBoolean(reader.GetValue(isMaterialTaxed2ColumnIndex))

				' Early exit needs both a full window and a caller who did not ask for the total.
				' With totalRecordCount 0 the loop keeps reading so the count covers every row.
				If (currentIndex = length) And (0 <> totalRecordCount) Then
					' No need to read more records.  Our collection is full.
					Exit Do
				End If

			End If

		Loop

		' After the loop, currentIndex + startIndex is the number of rows read. When counting, the
		' loop ran to the end, so that number is the total. Example: 10 rows with startIndex 2
		' leave currentIndex at 8, giving 10. With startIndex 15 against those 10 rows,
		' currentIndex ends at -5, the total is still 10, and the array is empty.
		If 0 = totalRecordCount Then
			totalRecordCount = (currentIndex + startIndex)
		Else
			' Without counting, reading may have stopped at the window's end, so the rows read are
			' not the total. -1 marks the count as unknown.
			totalRecordCount = -1
		End If

		' ToArray(Type) builds an array whose element type is tblTicketRow, so DirectCast
		' succeeds. An empty list gives an empty array rather than Nothing.
		Return DirectCast(records.ToArray(GetType(tblTicketRow)), tblTicketRow())

	End Function

	Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
		' Executes the command and loads the whole result. Using closes the reader once loading
		' finishes or throws.
		Using reader As IDataReader = _db.ExecuteReader(command)
			Return Me.MapRecordsToDataTable(reader)
		End Using
	End Function

	Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
		' Unlike MapRecords(reader), this passes 0, so the count is taken and the reader is read
		' to its end. With a length of Integer.MaxValue the result is the same either way, and the
		' count written back is discarded.
		Return MapRecordsToDataTable(reader, 0, [Integer].MaxValue, 0)
	End Function

	''' <summary>
	''' Same window and counting rules as MapRecords, but each row is copied by position into a
	''' DataTable from CreateDataTable, with no per-column conversion. Type mismatches between
	''' reader values and column types are handled by the DataTable.
	''' </summary>
	Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable

		' Sanity check the input parameters.
		If (0 > startIndex) Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
		If (0 > length) Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")

		' fieldCount comes from the reader, not from the table. LoadDataRow fills columns by
		' position, so reader columns must line up one for one, in order and type, with
		' CreateDataTable's columns.
		Dim fieldCount As Integer = reader.FieldCount
		' Same window arithmetic as MapRecords: after the nth row read, currentIndex is n -
		' startIndex, and rows with a value from 1 to length are loaded.
		Dim currentIndex As Integer = (0 - startIndex)
		Dim table As DataTable = CreateDataTable()
		' BeginLoadData suspends notifications, index maintenance and constraint checks for the
		' bulk load. EndLoadData turns them back on, so constraint violations such as a NULL in a
		' non-null column or a duplicate Ticket_ID are raised there rather than at the row that
		' caused them.
		table.BeginLoadData()
		' One buffer is refilled for every row. LoadDataRow copies its values into the new
		' DataRow, so reusing the buffer does not alter rows already loaded.
		Dim values(fieldCount - 1) As Object

		Do While reader.Read

			currentIndex = (currentIndex + 1)

			If (0 < currentIndex) And (currentIndex <= length) Then

				reader.GetValues(values)
				' With acceptChanges True, loaded rows are Unchanged. Passing this table straight
				' back to Update(DataTable) writes nothing until rows are edited, added or
				' deleted. The table defines no PrimaryKey, so LoadDataRow always adds a new row
				' rather than updating an existing one.
				table.LoadDataRow(values, True)

				' Same early-exit rule as MapRecords: stop once the window is full, unless a total
				' was requested.
				If (currentIndex = length) And (0 <> totalRecordCount) Then
					' No need to read more records.  Our collection is full.
					Exit Do
				End If

			End If

		Loop

		' Constraints and indexes come back into force here, and any violation collected during
		' the load is raised now.
		table.EndLoadData()

		' Same count rule as MapRecords. When totalRecordCount was 0, the rows read plus
		' startIndex give the total; otherwise -1 is written back.
		If 0 = totalRecordCount Then
			totalRecordCount = (currentIndex + startIndex)
		Else
			totalRecordCount = -1
		End If

		' The table is returned even when empty, and it always has the columns CreateDataTable
		' defines.
		Return table

	End Function

	''' <summary>
	''' Converts one DataRow into a new tblTicketRow, finding each column by name, so column order
	''' does not matter here. NULL cells are skipped and keep the new object's defaults. CType
	''' performs a Visual Basic conversion from Object, so a cell of another convertible type still
	''' maps. The result is a separate object, which is why Update(DataTable) copies an inserted key
	''' back into the row itself.
	''' </summary>
	Protected Overridable Function MapRow(ByVal row As DataRow) As tblTicketRow

		Dim mappedObject As New tblTicketRow()
		Dim dataTable As DataTable = row.Table
		Dim dataColumn As DataColumn

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Ticket_IDColumnName)
		If Not row.IsNull(dataColumn) Then
			' For a row added in memory, this is the negative AutoIncrement value (-1, -2 and so
			' on). Insert never sends Ticket_ID and replaces it with the database identity.
			mappedObject.Ticket_ID = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Company_IDColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Company_ID = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.JobNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.JobNum = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Driver_IDColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Driver_ID = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TruckNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TruckNum = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TypeofLoadColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TypeofLoad = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.RateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Rate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TareColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tare = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.GrossColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Gross = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.NetColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Net = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.JobDateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.JobDate = CType(row(dataColumn), Date)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.FromLocationColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.FromLocation = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ToLocationColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ToLocation = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Load_TimeTicketNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Load_TimeTicketNum = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TaxColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TotalColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Total = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Yards_TonsColumnName)
		If Not row.IsNull(dataColumn) Then
			' For tables built by CreateDataTable, Yards_Tons is the only column that can hold
			' NULL, so this check is what leaves Yards_Tons unset. The checks on the other columns
			' matter only for tables with a looser schema.
			mappedObject.Yards_Tons = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverGrossColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverGross = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Pit_IDColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Pit_ID = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.PaymentAmountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PaymentAmount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MilesColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Miles = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TonsOnlyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TonsOnly = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MaterialColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Material = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ShipperNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ShipperNum = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.InvoicedColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Invoiced = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ARAmountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ARAmount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ServiceAmountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ServiceAmount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Account1ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Account1 = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Account2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Account2 = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Amount1ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Amount1 = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Amount2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Amount2 = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.CheckNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.CheckNum = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.FuelColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Fuel = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.BillingNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.BillingNum = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.InvoiceNumColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.InvoiceNum = CType(row(dataColumn), Integer)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.PayrollHoursColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PayrollHours = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.BrokerTruckingColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.BrokerTrucking = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.PaymentDiscountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PaymentDiscount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TicketDiscountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TicketDiscount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MaterialTotalColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MaterialTotal = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TruckingTotalColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TruckingTotal = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.CategoryColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Category = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.IncomeAmountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.IncomeAmount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.PayrollAmountColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.PayrollAmount = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ChargeUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ChargeUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.ChargeQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.ChargeQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MaterialQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MaterialQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TruckQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TruckQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.OTQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.OTQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.BrokerQtyColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.BrokerQty = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MaterialRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MaterialRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TruckRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TruckRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.OTRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.OTRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.BrokerRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.BrokerRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.MaterialRateUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.MaterialRateUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverRateUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverRateUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.TruckRateUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.TruckRateUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.OTRateUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.OTRateUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.BrokerRateUnitColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.BrokerRateUnit = CType(row(dataColumn), String)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverMaterialPercentColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverMaterialPercent = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverTruckingPercentColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverTruckingPercent = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.DriverHourlyRateColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.DriverHourlyRate = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.Tax2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.Tax2 = CType(row(dataColumn), Decimal)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.IsTruckingTaxed1ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.IsTruckingTaxed1 = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.IsTruckingTaxed2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.IsTruckingTaxed2 = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.IsMaterialTaxed1ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.IsMaterialTaxed1 = CType(row(dataColumn), Boolean)
		End If

		dataColumn = dataTable.Columns(tblTicketCollection_Base.IsMaterialTaxed2ColumnName)
		If Not row.IsNull(dataColumn) Then
			mappedObject.IsMaterialTaxed2 = CType(row(dataColumn), Boolean)
		End If

		Return mappedObject

	End Function

	''' <summary>
	''' Builds the empty schema used by MapRecordsToDataTable: one column per constant, typed like
	''' the tblTicketRow properties, with the NOT NULL flags and string lengths set here. The order
	''' of the Columns.Add calls is the positional layout LoadDataRow fills from the reader. Adding,
	''' removing or moving a column here must match the SELECT * column order.
	''' </summary>
	Protected Overridable Function CreateDataTable() As DataTable

		Dim dataTable As New DataTable()
		Dim column As DataColumn

		' The table is named after the database table it mirrors, [dbo].[tblTicket].
		dataTable.TableName = "tblTicket"

		column = dataTable.Columns.Add(tblTicketCollection_Base.Ticket_IDColumnName, GetType(Integer))
		column.AllowDBNull = False
		' ReadOnly keeps Ticket_ID from being edited through the DataTable once a row exists.
		' Unique rejects two rows with the same key.
		column.ReadOnly = True
		column.Unique = True
		column.AutoIncrement = True
		' A seed of -1 and a step of -1 give rows added in memory the keys -1, -2, -3 and so on.
		' These stay unique among themselves and apart from the nonnegative keys loaded from the
		' database, until Update(DataTable) puts the identity from Insert in their place.
		column.AutoIncrementSeed = -1
		column.AutoIncrementStep = -1

		column = dataTable.Columns.Add(tblTicketCollection_Base.Company_IDColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.JobNumColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Driver_IDColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TruckNumColumnName, GetType(String))
		' MaxLength 4 is enforced by the DataTable. Setting a longer string in this column throws
		' before anything reaches the database.
		column.MaxLength = 4
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TypeofLoadColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.RateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TareColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.GrossColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.NetColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.JobDateColumnName, GetType(Date))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.FromLocationColumnName, GetType(String))
		' FromLocation and ToLocation are each limited to 50 characters in the DataTable.
		column.MaxLength = 50
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ToLocationColumnName, GetType(String))
		column.MaxLength = 50
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Load_TimeTicketNumColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TaxColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TotalColumnName, GetType(Decimal))
		column.AllowDBNull = False

		' AllowDBNull is left at its default of True, making Yards_Tons the only nullable column
		' in this schema.
		column = dataTable.Columns.Add(tblTicketCollection_Base.Yards_TonsColumnName, GetType(Decimal))

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverGrossColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Pit_IDColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.PaymentAmountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MilesColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TonsOnlyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MaterialColumnName, GetType(Boolean))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ShipperNumColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.InvoicedColumnName, GetType(Boolean))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ARAmountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ServiceAmountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Account1ColumnName, GetType(String))
		' Account1, Account2, BillingNum, ChargeUnit and the five RateUnit columns are limited to
		' 10 characters in the DataTable.
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Account2ColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Amount1ColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Amount2ColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.CheckNumColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.FuelColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.BillingNumColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.InvoiceNumColumnName, GetType(Integer))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.PayrollHoursColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.BrokerTruckingColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.PaymentDiscountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TicketDiscountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MaterialTotalColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TruckingTotalColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.CategoryColumnName, GetType(String))
		' Category is limited to 30 characters in the DataTable.
		column.MaxLength = 30
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.IncomeAmountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.PayrollAmountColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ChargeUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.ChargeQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MaterialQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TruckQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.OTQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.BrokerQtyColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MaterialRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TruckRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.OTRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.BrokerRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.MaterialRateUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverRateUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.TruckRateUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.OTRateUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.BrokerRateUnitColumnName, GetType(String))
		column.MaxLength = 10
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverMaterialPercentColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverTruckingPercentColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.DriverHourlyRateColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.Tax2ColumnName, GetType(Decimal))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.IsTruckingTaxed1ColumnName, GetType(Boolean))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.IsTruckingTaxed2ColumnName, GetType(Boolean))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.IsMaterialTaxed1ColumnName, GetType(Boolean))
		column.AllowDBNull = False

		column = dataTable.Columns.Add(tblTicketCollection_Base.IsMaterialTaxed2ColumnName, GetType(Boolean))
		column.AllowDBNull = False

		Return dataTable

	End Function

	''' <summary>
	''' Chooses the DbType for each known parameter name and hands the command, name, type and value
	''' to ITSDB.AddParameter, which creates and attaches the parameter. Int32 goes to the id and
	''' number columns, and Boolean to the flag columns. Currency goes to rates, tax, totals and
	''' amounts. Decimal goes to Yards_Tons, Miles, TonsOnly, Fuel, PayrollHours, the Qty columns,
	''' the percentages and DriverHourlyRate. String goes to text columns, except the RateUnit
	''' columns, which go as AnsiString.
	''' </summary>
	Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter

		' Select Case on strings follows the project's Option Compare setting. Under the default
		' Binary comparison the match is case-sensitive, so a name must be spelled exactly like
		' its constant.
		Select Case paramName
			Case tblTicketCollection_Base.Ticket_IDColumnName
				' Ticket_ID is bound as Int32, both for the key lookups and for the WHERE of
				' Update.
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.Company_IDColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.JobNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.Driver_IDColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.TruckNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.TypeofLoadColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.RateColumnName
				' Rate is sent as DbType.Currency, as are the other amount columns listed with it.
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.TareColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.GrossColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.NetColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.JobDateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.DateTime, value)
			Case tblTicketCollection_Base.FromLocationColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.ToLocationColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.Load_TimeTicketNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.TaxColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.TotalColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.Yards_TonsColumnName
				' Yards_Tons goes as DbType.Decimal, and the value may be DBNull.Value when Insert
				' or Update found IsYards_TonsNull set.
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.DriverRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.DriverGrossColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.Pit_IDColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.PaymentAmountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.MilesColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.TonsOnlyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.MaterialColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case tblTicketCollection_Base.ShipperNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.InvoicedColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case tblTicketCollection_Base.ARAmountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.ServiceAmountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.Account1ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.Account2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.Amount1ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.Amount2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.CheckNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.FuelColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.BillingNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.InvoiceNumColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Int32, value)
			Case tblTicketCollection_Base.PayrollHoursColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.BrokerTruckingColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.PaymentDiscountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.TicketDiscountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.MaterialTotalColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.TruckingTotalColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.CategoryColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.IncomeAmountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.PayrollAmountColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.ChargeUnitColumnName
				Return _db.AddParameter(cmd, paramName, DbType.String, value)
			Case tblTicketCollection_Base.ChargeQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.MaterialQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.DriverQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.TruckQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.OTQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.BrokerQtyColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.MaterialRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.TruckRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.OTRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.BrokerRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.MaterialRateUnitColumnName
				' The five RateUnit columns are the only text columns sent as DbType.AnsiString;
				' all other text columns go as DbType.String.
				Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
			Case tblTicketCollection_Base.DriverRateUnitColumnName
				Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
			Case tblTicketCollection_Base.TruckRateUnitColumnName
				Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
			Case tblTicketCollection_Base.OTRateUnitColumnName
				Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
			Case tblTicketCollection_Base.BrokerRateUnitColumnName
				Return _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
			Case tblTicketCollection_Base.DriverMaterialPercentColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.DriverTruckingPercentColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.DriverHourlyRateColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Decimal, value)
			Case tblTicketCollection_Base.Tax2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Currency, value)
			Case tblTicketCollection_Base.IsTruckingTaxed1ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case tblTicketCollection_Base.IsTruckingTaxed2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case tblTicketCollection_Base.IsMaterialTaxed1ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case tblTicketCollection_Base.IsMaterialTaxed2ColumnName
				Return _db.AddParameter(cmd, paramName, DbType.Boolean, value)
			Case Else
				' An unrecognized name throws ArgumentException before any parameter is added. A
				' mismatched name at a call site therefore fails while the command is being built,
				' before it is executed.
				Throw New ArgumentException(String.Concat("Unknown parameter name (", paramName, ")."))
		End Select

	End Function

End Class
