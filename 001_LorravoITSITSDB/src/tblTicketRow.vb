''' <summary>
''' Holds one ticket record as a set of private fields, each behind a plain get/set property that
''' stores whatever it is given, with no validation and no derived values. Yards_Tons is the only
''' column with a companion null flag, so it alone can tell "no value" apart from zero; its getter
''' refuses to read while the flag is set. ToString writes every column, in declaration order, as
''' one diagnostic line. The base is MustInherit, so rows are created as the empty tblTicketRow
''' subclass, and anything else would have to derive from the base the same way.
''' </summary>
Public MustInherit Class tblTicketRow_Base

	''' <summary>
	''' Until a property is assigned, each field keeps its type's default: 0 for numbers, Nothing
	''' for strings, False for flags and DateTime.MinValue for _jobDate. Apart from Yards_Tons, an
	''' unset column therefore looks the same as one set to zero, Nothing or False.
	''' </summary>
	Private _ticket_ID As Integer
	Private _company_ID As Integer
	Private _jobNum As Integer
	Private _driver_ID As Integer
	Private _truckNum As String
	Private _typeofLoad As Integer
	Private _rate As Decimal
	Private _tare As Decimal
	Private _gross As Decimal
	''' <summary>
	''' Net is stored on its own and is never computed from Gross and Tare. Setting Gross to 30 and
	''' Tare to 10 leaves Net at whatever value was last assigned, or 0.
	''' </summary>
	Private _net As Decimal
	Private _jobDate As DateTime
	Private _fromLocation As String
	Private _toLocation As String
	Private _load_TimeTicketNum As Integer
	Private _tax As Decimal
	''' <summary>
	''' Total is also stored as given; nothing here sums Tax, Tax2 or any of the amounts into it.
	''' </summary>
	Private _total As Decimal
	''' <summary>
	''' This field is meaningful only while _yards_TonsNull is False. Otherwise it may hold 0 or a
	''' value left over from an earlier assignment.
	''' </summary>
	Private _yards_Tons As Decimal
	''' <summary>
	''' The flag starts as True, so a new row reads Yards_Tons as null and its getter throws until a
	''' value is assigned.
	''' </summary>
	Private _yards_TonsNull As Boolean = True
	Private _driverRate As Decimal
	Private _driverGross As Decimal
	Private _pit_ID As Integer
	Private _paymentAmount As Decimal
	Private _miles As Decimal
	Private _tonsOnly As Decimal
	Private _material As Boolean
	Private _shipperNum As Integer
	Private _invoiced As Boolean
	Private _aRAmount As Decimal
	Private _serviceAmount As Decimal
	Private _account1 As String
	Private _account2 As String
	Private _amount1 As Decimal
	Private _amount2 As Decimal
	Private _checkNum As Integer
	Private _fuel As Decimal
	Private _billingNum As String
	Private _invoiceNum As Integer
	Private _payrollHours As Decimal
	Private _brokerTrucking As Decimal
	Private _paymentDiscount As Decimal
	Private _ticketDiscount As Decimal
	Private _materialTotal As Decimal
	Private _truckingTotal As Decimal
	Private _category As String
	Private _incomeAmount As Decimal
	Private _payrollAmount As Decimal
	Private _chargeUnit As String
	Private _chargeQty As Decimal
	Private _materialQty As Decimal
	Private _driverQty As Decimal
	Private _truckQty As Decimal
	Private _oTQty As Decimal
	Private _brokerQty As Decimal
	Private _materialRate As Decimal
	Private _truckRate As Decimal
	Private _oTRate As Decimal
	Private _brokerRate As Decimal
	Private _materialRateUnit As String
	Private _driverRateUnit As String
	Private _truckRateUnit As String
	Private _oTRateUnit As String
	Private _brokerRateUnit As String
	Private _driverMaterialPercent As Decimal
	Private _driverTruckingPercent As Decimal
	Private _driverHourlyRate As Decimal
	Private _tax2 As Decimal
	Private _isTruckingTaxed1 As Boolean
	Private _isTruckingTaxed2 As Boolean
	Private _isMaterialTaxed1 As Boolean
	Private _isMaterialTaxed2 As Boolean


	''' <summary>
	''' Every property follows the same pattern: Get returns the backing field and Set overwrites
	''' it. Any value in the type's range is accepted, including negatives and zero.
	''' </summary>
	Public Property [Ticket_ID]() As Integer
		Get
			Return _ticket_ID
		End Get
		Set(ByVal value As Integer)
			' Visual Basic is case-insensitive, so "Value" here is the setter's "value" parameter
			' and not a separate identifier.
			_ticket_ID = Value
		End Set
	End Property

	Public Property [Company_ID]() As Integer
		Get
			Return _company_ID
		End Get
		Set(ByVal value As Integer)
			_company_ID = Value
		End Set
	End Property

	Public Property [JobNum]() As Integer
		Get
			Return _jobNum
		End Get
		Set(ByVal value As Integer)
			_jobNum = Value
		End Set
	End Property

	Public Property [Driver_ID]() As Integer
		Get
			Return _driver_ID
		End Get
		Set(ByVal value As Integer)
			_driver_ID = Value
		End Set
	End Property

	''' <summary>
	''' TruckNum may be Nothing. Callers that format or compare it must allow for that, although
	''' ToString copes, as noted there.
	''' </summary>
	Public Property [TruckNum]() As String
		Get
			Return _truckNum
		End Get
		Set(ByVal value As String)
			_truckNum = Value
		End Set
	End Property

	Public Property [TypeofLoad]() As Integer
		Get
			Return _typeofLoad
		End Get
		Set(ByVal value As Integer)
			_typeofLoad = Value
		End Set
	End Property

	Public Property [Rate]() As Decimal
		Get
			Return _rate
		End Get
		Set(ByVal value As Decimal)
			_rate = Value
		End Set
	End Property

	Public Property [Tare]() As Decimal
		Get
			Return _tare
		End Get
		Set(ByVal value As Decimal)
			_tare = Value
		End Set
	End Property

	Public Property [Gross]() As Decimal
		Get
			Return _gross
		End Get
		Set(ByVal value As Decimal)
			_gross = Value
		End Set
	End Property

	Public Property [Net]() As Decimal
		Get
			Return _net
		End Get
		Set(ByVal value As Decimal)
			_net = Value
		End Set
	End Property

	''' <summary>
	''' An unassigned JobDate reads as DateTime.MinValue instead of signalling a missing date, so
	''' callers cannot tell "no date" apart from that value.
	''' </summary>
	Public Property [JobDate]() As DateTime
		Get
			Return _jobDate
		End Get
		Set(ByVal value As DateTime)
			_jobDate = Value
		End Set
	End Property

	Public Property [FromLocation]() As String
		Get
			Return _fromLocation
		End Get
		Set(ByVal value As String)
			_fromLocation = Value
		End Set
	End Property

	Public Property [ToLocation]() As String
		Get
			Return _toLocation
		End Get
		Set(ByVal value As String)
			_toLocation = Value
		End Set
	End Property

	Public Property [Load_TimeTicketNum]() As Integer
		Get
			Return _load_TimeTicketNum
		End Get
		Set(ByVal value As Integer)
			_load_TimeTicketNum = Value
		End Set
	End Property

	Public Property [Tax]() As Decimal
		Get
			Return _tax
		End Get
		Set(ByVal value As Decimal)
			_tax = Value
		End Set
	End Property

	Public Property [Total]() As Decimal
		Get
			Return _total
		End Get
		Set(ByVal value As Decimal)
			_total = Value
		End Set
	End Property

	''' <summary>
	''' Reads are guarded by the null flag. After Yards_Tons = 12.5 the getter returns 12.5, but on
	''' a fresh row it throws.
	''' </summary>
	Public Property [Yards_Tons]() As Decimal
		Get
			' Throwing, instead of returning 0, stops a database null from passing silently as
			' zero tons. Callers should test IsYards_TonsNull before reading.
			If IsYards_TonsNull Then
				Throw New InvalidOperationException("Cannot get value because it is DBNull.")
			End If
			Return _yards_Tons
		End Get
		Set(ByVal value As Decimal)
			' Any assignment, including 0, marks the column as present. Storing a value is
			' therefore the only way, apart from setting IsYards_TonsNull directly, to make the
			' getter usable.
			_yards_TonsNull = False
			_yards_Tons = Value
		End Set
	End Property

	''' <summary>
	''' Setting this flag to True marks the column null but leaves the stored number in place. For
	''' example, after Yards_Tons = 12.5 and then IsYards_TonsNull = True, the getter throws;
	''' setting the flag back to False makes it return 12.5 again.
	''' </summary>
	Public Property [IsYards_TonsNull]() As Boolean
		Get
			Return _yards_TonsNull
		End Get
		Set(ByVal value As Boolean)
			' Setting False here without also assigning Yards_Tons exposes whatever _yards_Tons
			' holds, which is 0 on a fresh row.
			_yards_TonsNull = Value
		End Set
	End Property

	Public Property [DriverRate]() As Decimal
		Get
			Return _driverRate
		End Get
		Set(ByVal value As Decimal)
			_driverRate = Value
		End Set
	End Property

	Public Property [DriverGross]() As Decimal
		Get
			Return _driverGross
		End Get
		Set(ByVal value As Decimal)
			_driverGross = Value
		End Set
	End Property

	Public Property [Pit_ID]() As Integer
		Get
			Return _pit_ID
		End Get
		Set(ByVal value As Integer)
			_pit_ID = Value
		End Set
	End Property

	Public Property [PaymentAmount]() As Decimal
		Get
			Return _paymentAmount
		End Get
		Set(ByVal value As Decimal)
			_paymentAmount = Value
		End Set
	End Property

	Public Property [Miles]() As Decimal
		Get
			Return _miles
		End Get
		Set(ByVal value As Decimal)
			_miles = Value
		End Set
	End Property

	Public Property [TonsOnly]() As Decimal
		Get
			Return _tonsOnly
		End Get
		Set(ByVal value As Decimal)
			_tonsOnly = Value
		End Set
	End Property

	''' <summary>
	''' This flag is independent of MaterialQty, MaterialRate and MaterialTotal. Nothing in this
	''' class keeps them consistent with each other.
	''' </summary>
	Public Property [Material]() As Boolean
		Get
			Return _material
		End Get
		Set(ByVal value As Boolean)
			_material = Value
		End Set
	End Property

	Public Property [ShipperNum]() As Integer
		Get
			Return _shipperNum
		End Get
		Set(ByVal value As Integer)
			_shipperNum = Value
		End Set
	End Property

	''' <summary>
	''' Invoiced and InvoiceNum are separate columns. Setting one does not touch the other, so a row
	''' can be marked invoiced while its InvoiceNum is still 0.
	''' </summary>
	Public Property [Invoiced]() As Boolean
		Get
			Return _invoiced
		End Get
		Set(ByVal value As Boolean)
			_invoiced = Value
		End Set
	End Property

	Public Property [ARAmount]() As Decimal
		Get
			Return _aRAmount
		End Get
		Set(ByVal value As Decimal)
			_aRAmount = Value
		End Set
	End Property

	Public Property [ServiceAmount]() As Decimal
		Get
			Return _serviceAmount
		End Get
		Set(ByVal value As Decimal)
			_serviceAmount = Value
		End Set
	End Property

	Public Property [Account1]() As String
		Get
			Return _account1
		End Get
		Set(ByVal value As String)
			_account1 = Value
		End Set
	End Property

	Public Property [Account2]() As String
		Get
			Return _account2
		End Get
		Set(ByVal value As String)
			_account2 = Value
		End Set
	End Property

	Public Property [Amount1]() As Decimal
		Get
			Return _amount1
		End Get
		Set(ByVal value As Decimal)
			_amount1 = Value
		End Set
	End Property

	Public Property [Amount2]() As Decimal
		Get
			Return _amount2
		End Get
		Set(ByVal value As Decimal)
			_amount2 = Value
		End Set
	End Property

	Public Property [CheckNum]() As Integer
		Get
			Return _checkNum
		End Get
		Set(ByVal value As Integer)
			_checkNum = Value
		End Set
	End Property

	Public Property [Fuel]() As Decimal
		Get
			Return _fuel
		End Get
		Set(ByVal value As Decimal)
			_fuel = Value
		End Set
	End Property

	Public Property [BillingNum]() As String
		Get
			Return _billingNum
		End Get
		Set(ByVal value As String)
			_billingNum = Value
		End Set
	End Property

	Public Property [InvoiceNum]() As Integer
		Get
			Return _invoiceNum
		End Get
		Set(ByVal value As Integer)
			_invoiceNum = Value
		End Set
	End Property

	Public Property [PayrollHours]() As Decimal
		Get
			Return _payrollHours
		End Get
		Set(ByVal value As Decimal)
			_payrollHours = Value
		End Set
	End Property

	Public Property [BrokerTrucking]() As Decimal
		Get
			Return _brokerTrucking
		End Get
		Set(ByVal value As Decimal)
			_brokerTrucking = Value
		End Set
	End Property

	Public Property [PaymentDiscount]() As Decimal
		Get
			Return _paymentDiscount
		End Get
		Set(ByVal value As Decimal)
			_paymentDiscount = Value
		End Set
	End Property

	Public Property [TicketDiscount]() As Decimal
		Get
			Return _ticketDiscount
		End Get
		Set(ByVal value As Decimal)
			_ticketDiscount = Value
		End Set
	End Property

	''' <summary>
	''' MaterialTotal and TruckingTotal are stored values, not products of the matching quantities
	''' and rates. Changing MaterialQty or MaterialRate leaves MaterialTotal unchanged.
	''' </summary>
	Public Property [MaterialTotal]() As Decimal
		Get
			Return _materialTotal
		End Get
		Set(ByVal value As Decimal)
			_materialTotal = Value
		End Set
	End Property

	Public Property [TruckingTotal]() As Decimal
		Get
			Return _truckingTotal
		End Get
		Set(ByVal value As Decimal)
			_truckingTotal = Value
		End Set
	End Property

	Public Property [Category]() As String
		Get
			Return _category
		End Get
		Set(ByVal value As String)
			_category = Value
		End Set
	End Property

	Public Property [IncomeAmount]() As Decimal
		Get
			Return _incomeAmount
		End Get
		Set(ByVal value As Decimal)
			_incomeAmount = Value
		End Set
	End Property

	Public Property [PayrollAmount]() As Decimal
		Get
			Return _payrollAmount
		End Get
		Set(ByVal value As Decimal)
			_payrollAmount = Value
		End Set
	End Property

	Public Property [ChargeUnit]() As String
		Get
			Return _chargeUnit
		End Get
		Set(ByVal value As String)
			_chargeUnit = Value
		End Set
	End Property

	Public Property [ChargeQty]() As Decimal
		Get
			Return _chargeQty
		End Get
		Set(ByVal value As Decimal)
			_chargeQty = Value
		End Set
	End Property

	''' <summary>
	''' The quantities here, the rates from MaterialRate onward and the units from MaterialRateUnit
	''' onward form parallel families. Only the code that fills the row keeps each quantity, rate
	''' and unit in step.
	''' </summary>
	Public Property [MaterialQty]() As Decimal
		Get
			Return _materialQty
		End Get
		Set(ByVal value As Decimal)
			_materialQty = Value
		End Set
	End Property

	''' <summary>
	''' DriverQty has a matching DriverRate and DriverRateUnit, declared separately from the other
	''' rate families further down the class.
	''' </summary>
	Public Property [DriverQty]() As Decimal
		Get
			Return _driverQty
		End Get
		Set(ByVal value As Decimal)
			_driverQty = Value
		End Set
	End Property

	Public Property [TruckQty]() As Decimal
		Get
			Return _truckQty
		End Get
		Set(ByVal value As Decimal)
			_truckQty = Value
		End Set
	End Property

	Public Property [OTQty]() As Decimal
		Get
			Return _oTQty
		End Get
		Set(ByVal value As Decimal)
			_oTQty = Value
		End Set
	End Property

	Public Property [BrokerQty]() As Decimal
		Get
			Return _brokerQty
		End Get
		Set(ByVal value As Decimal)
			_brokerQty = Value
		End Set
	End Property

	Public Property [MaterialRate]() As Decimal
		Get
			Return _materialRate
		End Get
		Set(ByVal value As Decimal)
			_materialRate = Value
		End Set
	End Property

	Public Property [TruckRate]() As Decimal
		Get
			Return _truckRate
		End Get
		Set(ByVal value As Decimal)
			_truckRate = Value
		End Set
	End Property

	Public Property [OTRate]() As Decimal
		Get
			Return _oTRate
		End Get
		Set(ByVal value As Decimal)
			_oTRate = Value
		End Set
	End Property

	Public Property [BrokerRate]() As Decimal
		Get
			Return _brokerRate
		End Get
		Set(ByVal value As Decimal)
			_brokerRate = Value
		End Set
	End Property

	Public Property [MaterialRateUnit]() As String
		Get
			Return _materialRateUnit
		End Get
		Set(ByVal value As String)
			_materialRateUnit = Value
		End Set
	End Property

	Public Property [DriverRateUnit]() As String
		Get
			Return _driverRateUnit
		End Get
		Set(ByVal value As String)
			_driverRateUnit = Value
		End Set
	End Property

	Public Property [TruckRateUnit]() As String
		Get
			Return _truckRateUnit
		End Get
		Set(ByVal value As String)
			_truckRateUnit = Value
		End Set
	End Property

	Public Property [OTRateUnit]() As String
		Get
			Return _oTRateUnit
		End Get
		Set(ByVal value As String)
			_oTRateUnit = Value
		End Set
	End Property

	Public Property [BrokerRateUnit]() As String
		Get
			Return _brokerRateUnit
		End Get
		Set(ByVal value As String)
			_brokerRateUnit = Value
		End Set
	End Property

	''' <summary>
	''' The percent columns have no range check. A value such as 150 or -5 is stored and returned
	''' unchanged.
	''' </summary>
	Public Property [DriverMaterialPercent]() As Decimal
		Get
			Return _driverMaterialPercent
		End Get
		Set(ByVal value As Decimal)
			_driverMaterialPercent = Value
		End Set
	End Property

	Public Property [DriverTruckingPercent]() As Decimal
		Get
			Return _driverTruckingPercent
		End Get
		Set(ByVal value As Decimal)
			_driverTruckingPercent = Value
		End Set
	End Property

	Public Property [DriverHourlyRate]() As Decimal
		Get
			Return _driverHourlyRate
		End Get
		Set(ByVal value As Decimal)
			_driverHourlyRate = Value
		End Set
	End Property

	''' <summary>
	''' Tax2 is a second stored tax figure next to Tax. Neither one is calculated here from the
	''' amounts or from the IsTruckingTaxed and IsMaterialTaxed flags.
	''' </summary>
	Public Property [Tax2]() As Decimal
		Get
			Return _tax2
		End Get
		Set(ByVal value As Decimal)
			_tax2 = Value
		End Set
	End Property

	''' <summary>
	''' The four taxed flags are plain Booleans that default to False. Nothing in this class reads
	''' them.
	''' </summary>
	Public Property [IsTruckingTaxed1]() As Boolean
		Get
			Return _isTruckingTaxed1
		End Get
		Set(ByVal value As Boolean)
			_isTruckingTaxed1 = Value
		End Set
	End Property

	Public Property [IsTruckingTaxed2]() As Boolean
		Get
			Return _isTruckingTaxed2
		End Get
		Set(ByVal value As Boolean)
			_isTruckingTaxed2 = Value
		End Set
	End Property

	Public Property [IsMaterialTaxed1]() As Boolean
		Get
			Return _isMaterialTaxed1
		End Get
		Set(ByVal value As Boolean)
			_isMaterialTaxed1 = Value
		End Set
	End Property

	Public Property [IsMaterialTaxed2]() As Boolean
		Get
			Return _isMaterialTaxed2
		End Get
		Set(ByVal value As Boolean)
			_isMaterialTaxed2 = Value
		End Set
	End Property


	''' <summary>
	''' Builds one line that starts with the runtime type name and a colon, followed by two spaces
	''' and Name=value for each column. A derived row with Ticket_ID 5 and Company_ID 2 starts
	''' "tblTicketRow:  Ticket_ID=5  Company_ID=2". The output is for display and logging, not for
	''' parsing back.
	''' </summary>
	Public Overrides Function ToString() As String
		' GetType returns the runtime type, so an instance of tblTicketRow prints that name and
		' not tblTicketRow_Base.
		Dim str As New Text.StringBuilder(Me.GetType.Name)
		str.Append(":")
		str.Append("  Ticket_ID=")
		str.Append(Ticket_ID)
		str.Append("  Company_ID=")
		str.Append(Company_ID)
		str.Append("  JobNum=")
		str.Append(JobNum)
		str.Append("  Driver_ID=")
		str.Append(Driver_ID)
		str.Append("  TruckNum=")
		' StringBuilder.Append with a Nothing string adds nothing, so an unset TruckNum gives
		' "TruckNum=" followed directly by the next separator.
		str.Append(TruckNum)
		str.Append("  TypeofLoad=")
		str.Append(TypeofLoad)
		str.Append("  Rate=")
		str.Append(Rate)
		str.Append("  Tare=")
		str.Append(Tare)
		str.Append("  Gross=")
		str.Append(Gross)
		str.Append("  Net=")
		str.Append(Net)
		str.Append("  JobDate=")
		' The date and the Decimal values are formatted with the current culture, so date order
		' and decimal separators in this text can differ from one machine to another.
		str.Append(JobDate)
		str.Append("  FromLocation=")
		str.Append(FromLocation)
		str.Append("  ToLocation=")
		str.Append(ToLocation)
		str.Append("  Load_TimeTicketNum=")
		str.Append(Load_TimeTicketNum)
		str.Append("  Tax=")
		str.Append(Tax)
		str.Append("  Total=")
		str.Append(Total)
		str.Append("  Yards_Tons=")
		' The flag is tested here, instead of reading Yards_Tons, because the getter would throw
		' on a null column and make the whole ToString call fail.
		If IsYards_TonsNull Then
			str.Append("<NULL>")
		Else
			str.Append(Yards_Tons)
		End If
		str.Append("  DriverRate=")
		str.Append(DriverRate)
		str.Append("  DriverGross=")
		str.Append(DriverGross)
		str.Append("  Pit_ID=")
		str.Append(Pit_ID)
		str.Append("  PaymentAmount=")
		str.Append(PaymentAmount)
		str.Append("  Miles=")
		str.Append(Miles)
		str.Append("  TonsOnly=")
		str.Append(TonsOnly)
		str.Append("  Material=")
		' Boolean columns print as True or False.
		str.Append(Material)
		str.Append("  ShipperNum=")
		str.Append(ShipperNum)
		str.Append("  Invoiced=")
		str.Append(Invoiced)
		str.Append("  ARAmount=")
		str.Append(ARAmount)
		str.Append("  ServiceAmount=")
		str.Append(ServiceAmount)
		str.Append("  Account1=")
		str.Append(Account1)
		str.Append("  Account2=")
		str.Append(Account2)
		str.Append("  Amount1=")
		str.Append(Amount1)
		str.Append("  Amount2=")
		str.Append(Amount2)
		str.Append("  CheckNum=")
		str.Append(CheckNum)
		str.Append("  Fuel=")
		str.Append(Fuel)
		str.Append("  BillingNum=")
		str.Append(BillingNum)
		str.Append("  InvoiceNum=")
		str.Append(InvoiceNum)
		str.Append("  PayrollHours=")
		str.Append(PayrollHours)
		str.Append("  BrokerTrucking=")
		str.Append(BrokerTrucking)
		str.Append("  PaymentDiscount=")
		str.Append(PaymentDiscount)
		str.Append("  TicketDiscount=")
		str.Append(TicketDiscount)
		str.Append("  MaterialTotal=")
		str.Append(MaterialTotal)
		str.Append("  TruckingTotal=")
		str.Append(TruckingTotal)
		str.Append("  Category=")
		str.Append(Category)
		str.Append("  IncomeAmount=")
		str.Append(IncomeAmount)
		str.Append("  PayrollAmount=")
		str.Append(PayrollAmount)
		str.Append("  ChargeUnit=")
		str.Append(ChargeUnit)
		str.Append("  ChargeQty=")
		str.Append(ChargeQty)
		str.Append("  MaterialQty=")
		str.Append(MaterialQty)
		str.Append("  DriverQty=")
		str.Append(DriverQty)
		str.Append("  TruckQty=")
		str.Append(TruckQty)
		str.Append("  OTQty=")
		str.Append(OTQty)
		str.Append("  BrokerQty=")
		str.Append(BrokerQty)
		str.Append("  MaterialRate=")
		str.Append(MaterialRate)
		str.Append("  TruckRate=")
		str.Append(TruckRate)
		str.Append("  OTRate=")
		str.Append(OTRate)
		str.Append("  BrokerRate=")
		str.Append(BrokerRate)
		str.Append("  MaterialRateUnit=")
		str.Append(MaterialRateUnit)
		str.Append("  DriverRateUnit=")
		str.Append(DriverRateUnit)
		str.Append("  TruckRateUnit=")
		str.Append(TruckRateUnit)
		str.Append("  OTRateUnit=")
		str.Append(OTRateUnit)
		str.Append("  BrokerRateUnit=")
		str.Append(BrokerRateUnit)
		str.Append("  DriverMaterialPercent=")
		str.Append(DriverMaterialPercent)
		str.Append("  DriverTruckingPercent=")
		str.Append(DriverTruckingPercent)
		str.Append("  DriverHourlyRate=")
		str.Append(DriverHourlyRate)
		str.Append("  Tax2=")
		str.Append(Tax2)
		str.Append("  IsTruckingTaxed1=")
		str.Append(IsTruckingTaxed1)
		str.Append("  IsTruckingTaxed2=")
		str.Append(IsTruckingTaxed2)
		str.Append("  IsMaterialTaxed1=")
		str.Append(IsMaterialTaxed1)
		str.Append("  IsMaterialTaxed2=")
		str.Append(IsMaterialTaxed2)
		' Every column appears, even when it still holds its default, so the string always lists
		' the same names in the same order.
		Return str.ToString
	End Function


End Class

''' <summary>
''' This is the concrete row type used for instances, because the base cannot be created directly.
''' It adds nothing, so a column added here would not appear in ToString unless ToString were
''' overridden.
''' </summary>
Public Class tblTicketRow
	Inherits tblTicketRow_Base

End Class
