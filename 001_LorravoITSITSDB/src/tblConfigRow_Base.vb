' Holds one set of configuration values in memory as plain fields. Each field is exposed through a
' property that reads and writes it directly, with no validation or conversion. LicenseTime is the
' only value with a null state: a separate flag, true on a new instance, makes its getter throw
' until a date is assigned. ToString walks every property in declaration order into one diagnostic
' line, and it checks that flag so it never throws. The class is abstract, so instances come from
' derived types, and it is compiled only when PocketPC is not defined.
#If Not PocketPC Then
Public MustInherit Class tblConfigRow_Base

#Region " Column Variables "

    ''' <summary>
    ''' Defaults to 0 until assigned; the property checks neither uniqueness nor sign.
    ''' </summary>
    Private _config_ID As Integer
    Private _titleOfCompany As String
    Private _address1 As String
    Private _address2 As String
    Private _cityStateZip As String
    ''' <summary>
    ''' The three balances are Decimal, so amounts keep exact decimal digits; each starts at 0 on a
    ''' new instance.
    ''' </summary>
    Private _checkbookBalance As Decimal
    Private _secondBalance As Decimal
    Private _payrollBalance As Decimal
    ''' <summary>
    ''' Plain Integers set only through their properties; nothing here increments or checks them,
    ''' and both start at 0.
    ''' </summary>
    Private _creditInvoice As Integer
    Private _invoiceNumber As Integer
    ''' <summary>
    ''' Not nullable and has no flag, so an unassigned month-end reads as Date.MinValue (0001-01-01)
    ''' instead of throwing as LicenseTime does.
    ''' </summary>
    Private _monthEndDate As Date
    ''' <summary>
    ''' String fields default to Nothing and are returned exactly as stored, so callers must handle
    ''' Nothing as well as empty text.
    ''' </summary>
    Private _nonTaxableSales As String
    Private _taxableSales As String
    Private _salesTaxPayable As String
    Private _purchasesAccount As String
    Private _retainedEarnings As String
    Private _cash As String
    Private _secondary As String
    Private _payroll As String
    ''' <summary>
    ''' Byte limits the stored value to 0–255; no narrower range is enforced here.
    ''' </summary>
    Private _fiscalYearBegins As Byte
    ''' <summary>
    ''' Defaults to False on a new instance.
    ''' </summary>
    Private _seperateCheckbooks As Boolean
    Private _mtdYtd As String
    ''' <summary>
    ''' Decimal like the balances; stored as assigned with no sign or range check.
    ''' </summary>
    Private _fuelSurcharge As Decimal
    Private _surchargeDescription As String
    Private _phone As String
    Private _fax As String
    Private _eMail As String
    Private _website As String
    ''' <summary>
    ''' Byte like _fiscalYearBegins, accepting 0–255 with no further check.
    ''' </summary>
    Private _accountingSoftware As Byte
    Private _licenseKey As String
    ''' <summary>
    ''' Holds the last assigned date; it is meaningful only while _licenseTimeNull is False.
    ''' </summary>
    Private _licenseTime As Date
    ''' <summary>
    ''' Starts True so a fresh row reports LicenseTime as null; only the LicenseTime setter and the
    ''' IsLicenseTimeNull setter change it.
    ''' </summary>
    Private _licenseTimeNull As Boolean = True
    Private _tax1Label As String
    Private _tax2Label As String
    ''' <summary>
    ''' Stored exactly as assigned; nothing here scales the percents, so whether 7 or 0.07 means
    ''' seven percent is left to the code that reads them.
    ''' </summary>
    Private _tax1Percent As Decimal
    Private _tax2Percent As Decimal
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Empty: every field keeps its type default (0, False, Nothing, Date.MinValue) except the
    ''' license-time flag, which its initialiser sets to True.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Class Variable Property Accessors"

    ''' <summary>
    ''' Like every property here except LicenseTime, a direct field read and write with no
    ''' validation or change notification.
    ''' </summary>
    Public Property Config_ID() As Integer
        Get
            Return _config_ID
        End Get
        Set(ByVal _value As Integer)
            _config_ID = _value
        End Set
    End Property


    Public Property TitleOfCompany() As String
        Get
            Return _titleOfCompany
        End Get
        Set(ByVal _value As String)
            _titleOfCompany = _value
        End Set
    End Property


    Public Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal _value As String)
            _address1 = _value
        End Set
    End Property


    Public Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal _value As String)
            _address2 = _value
        End Set
    End Property


    Public Property CityStateZip() As String
        Get
            Return _cityStateZip
        End Get
        Set(ByVal _value As String)
            _cityStateZip = _value
        End Set
    End Property


    Public Property CheckbookBalance() As Decimal
        Get
            Return _checkbookBalance
        End Get
        Set(ByVal _value As Decimal)
            _checkbookBalance = _value
        End Set
    End Property


    Public Property SecondBalance() As Decimal
        Get
            Return _secondBalance
        End Get
        Set(ByVal _value As Decimal)
            _secondBalance = _value
        End Set
    End Property


    Public Property PayrollBalance() As Decimal
        Get
            Return _payrollBalance
        End Get
        Set(ByVal _value As Decimal)
            _payrollBalance = _value
        End Set
    End Property


    Public Property CreditInvoice() As Integer
        Get
            Return _creditInvoice
        End Get
        Set(ByVal _value As Integer)
            _creditInvoice = _value
        End Set
    End Property


    Public Property InvoiceNumber() As Integer
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal _value As Integer)
            _invoiceNumber = _value
        End Set
    End Property


    Public Property MonthEndDate() As Date
        Get
            Return _monthEndDate
        End Get
        Set(ByVal _value As Date)
            _monthEndDate = _value
        End Set
    End Property


    Public Property NonTaxableSales() As String
        Get
            Return _nonTaxableSales
        End Get
        Set(ByVal _value As String)
            _nonTaxableSales = _value
        End Set
    End Property


    Public Property TaxableSales() As String
        Get
            Return _taxableSales
        End Get
        Set(ByVal _value As String)
            _taxableSales = _value
        End Set
    End Property


    Public Property SalesTaxPayable() As String
        Get
            Return _salesTaxPayable
        End Get
        Set(ByVal _value As String)
            _salesTaxPayable = _value
        End Set
    End Property


    Public Property PurchasesAccount() As String
        Get
            Return _purchasesAccount
        End Get
        Set(ByVal _value As String)
            _purchasesAccount = _value
        End Set
    End Property


    Public Property RetainedEarnings() As String
        Get
            Return _retainedEarnings
        End Get
        Set(ByVal _value As String)
            _retainedEarnings = _value
        End Set
    End Property


    Public Property Cash() As String
        Get
            Return _cash
        End Get
        Set(ByVal _value As String)
            _cash = _value
        End Set
    End Property


    Public Property Secondary() As String
        Get
            Return _secondary
        End Get
        Set(ByVal _value As String)
            _secondary = _value
        End Set
    End Property


    Public Property Payroll() As String
        Get
            Return _payroll
        End Get
        Set(ByVal _value As String)
            _payroll = _value
        End Set
    End Property


    Public Property FiscalYearBegins() As Byte
        Get
            Return _fiscalYearBegins
        End Get
        Set(ByVal _value As Byte)
            _fiscalYearBegins = _value
        End Set
    End Property


    Public Property SeperateCheckbooks() As Boolean
        Get
            Return _seperateCheckbooks
        End Get
        Set(ByVal _value As Boolean)
            _seperateCheckbooks = _value
        End Set
    End Property


    Public Property MtdYtd() As String
        Get
            Return _mtdYtd
        End Get
        Set(ByVal _value As String)
            _mtdYtd = _value
        End Set
    End Property

    Public Property FuelSurcharge() As Decimal
        Get
            Return _fuelSurcharge
        End Get
        Set(ByVal _value As Decimal)
            _fuelSurcharge = _value
        End Set
    End Property

    Public Property SurchargeDescription() As String
        Get
            Return _surchargeDescription
        End Get
        Set(ByVal _value As String)
            _surchargeDescription = _value
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal _value As String)
            _phone = _value
        End Set
    End Property


    Public Property Fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal _value As String)
            _fax = _value
        End Set
    End Property


    Public Property EMail() As String
        Get
            Return _eMail
        End Get
        Set(ByVal _value As String)
            _eMail = _value
        End Set
    End Property


    Public Property Website() As String
        Get
            Return _website
        End Get
        Set(ByVal _value As String)
            _website = _value
        End Set
    End Property


    Public Property AccountingSoftware() As Byte
        Get
            Return _accountingSoftware
        End Get
        Set(ByVal _value As Byte)
            _accountingSoftware = _value
        End Set
    End Property


    Public Property LicenseKey() As String
        Get
            Return _licenseKey
        End Get
        Set(ByVal _value As String)
            _licenseKey = _value
        End Set
    End Property


    ''' <summary>
    ''' Guarded by the null flag; read IsLicenseTimeNull first, as ToString does, to avoid the
    ''' exception.
    ''' </summary>
    Public Property LicenseTime() As Date
        Get
            ' Throws while the flag is True, which includes any new instance before a date has
            ' been assigned.
            If (Me.IsLicenseTimeNull) Then Throw New InvalidOperationException("Cannot get value because it is DBNull.")
            Return _licenseTime
        End Get
        Set(ByVal _value As Date)
            ' Assigning a date always clears the flag, so after LicenseTime = d the getter returns
            ' d.
            _licenseTimeNull = False
            _licenseTime = _value
        End Set
    End Property

    ''' <summary>
    ''' Setting True marks the value null without clearing _licenseTime; setting False on a fresh
    ''' row exposes Date.MinValue, since no date was ever stored.
    ''' </summary>
    Public Property IsLicenseTimeNull() As Boolean
        Get
            Return _licenseTimeNull
        End Get
        Set(ByVal Value As Boolean)
            ' Order matters: assigning LicenseTime and then IsLicenseTimeNull = True leaves the
            ' date stored but makes the getter throw, while the reverse order ends non-null.
            _licenseTimeNull = Value
        End Set
    End Property

    Public Property Tax1Label() As String
        Get
            Return _tax1Label
        End Get
        Set(ByVal _value As String)
            _tax1Label = _value
        End Set
    End Property


    Public Property Tax2Label() As String
        Get
            Return _tax2Label
        End Get
        Set(ByVal _value As String)
            _tax2Label = _value
        End Set
    End Property


    Public Property Tax1Percent() As Decimal
        Get
            Return _tax1Percent
        End Get
        Set(ByVal _value As Decimal)
            _tax1Percent = _value
        End Set
    End Property

    Public Property Tax2Percent() As Decimal
        Get
            Return _tax2Percent
        End Get
        Set(ByVal _value As Decimal)
            _tax2Percent = _value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Reads through the public properties in field order, separating each name=value pair with two
    ''' spaces.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Seeded with the runtime type name, so a tblConfigRow prints as "tblConfigRow:
        ' Config_ID=..." rather than showing the base class name.
        Dim sb As New Text.StringBuilder(Me.GetType().Name)
        sb.Append(":")

        sb.Append("  Config_ID=")
        sb.Append(Me.Config_ID)
        sb.Append("  TitleOfCompany=")
        ' A Nothing string appends nothing, leaving "TitleOfCompany=" followed directly by the
        ' next separator.
        sb.Append(Me.TitleOfCompany)
        sb.Append("  Address1=")
        sb.Append(Me.Address1)
        sb.Append("  Address2=")
        sb.Append(Me.Address2)
        sb.Append("  CityStateZip=")
        sb.Append(Me.CityStateZip)
        sb.Append("  CheckbookBalance=")
        ' Decimal and Date values are formatted with the current culture, so the same row can
        ' print differently on different machines.
        sb.Append(Me.CheckbookBalance)
        sb.Append("  SecondBalance=")
        sb.Append(Me.SecondBalance)
        sb.Append("  PayrollBalance=")
        sb.Append(Me.PayrollBalance)
        sb.Append("  CreditInvoice=")
        sb.Append(Me.CreditInvoice)
        sb.Append("  InvoiceNumber=")
        sb.Append(Me.InvoiceNumber)
        sb.Append("  MonthEndDate=")
        ' Prints the text of Date.MinValue when the month-end date was never assigned.
        sb.Append(Me.MonthEndDate)
        sb.Append("  NonTaxableSales=")
        sb.Append(Me.NonTaxableSales)
        sb.Append("  TaxableSales=")
        sb.Append(Me.TaxableSales)
        sb.Append("  SalesTaxPayable=")
        sb.Append(Me.SalesTaxPayable)
        sb.Append("  PurchasesAccount=")
        sb.Append(Me.PurchasesAccount)
        sb.Append("  RetainedEarnings=")
        sb.Append(Me.RetainedEarnings)
        sb.Append("  Cash=")
        sb.Append(Me.Cash)
        sb.Append("  Secondary=")
        sb.Append(Me.Secondary)
        sb.Append("  Payroll=")
        sb.Append(Me.Payroll)
        sb.Append("  FiscalYearBegins=")
        sb.Append(Me.FiscalYearBegins)
        sb.Append("  SeperateCheckbooks=")
        ' Booleans append as True or False.
        sb.Append(Me.SeperateCheckbooks)
        sb.Append("  MtdYtd=")
        sb.Append(Me.MtdYtd)
        sb.Append("  FuelSurcharge=")
        sb.Append(Me.FuelSurcharge)
        sb.Append("  SurchargeDescription=")
        sb.Append(Me.SurchargeDescription)
        sb.Append("  Phone=")
        sb.Append(Me.Phone)
        sb.Append("  Fax=")
        sb.Append(Me.Fax)
        sb.Append("  EMail=")
        sb.Append(Me.EMail)
        sb.Append("  Website=")
        sb.Append(Me.Website)
        sb.Append("  AccountingSoftware=")
        sb.Append(Me.AccountingSoftware)
        sb.Append("  LicenseKey=")
        sb.Append(Me.LicenseKey)
        sb.Append("  LicenseTime=")
        ' Checked first because reading LicenseTime while it is null would throw out of ToString.
        If Me.IsLicenseTimeNull Then
            ' The marker text tells a null license time apart from an empty or Nothing string
            ' field, which prints nothing.
            sb.Append("<NULL>")
        Else
            sb.Append(Me.LicenseTime)
        End If
        sb.Append("  Tax1Label=")
        sb.Append(Me.Tax1Label)
        sb.Append("  Tax2Label=")
        sb.Append(Me.Tax2Label)
        sb.Append("  Tax1Percent=")
        sb.Append(Me.Tax1Percent)
        sb.Append("  Tax2Percent=")
        sb.Append(Me.Tax2Percent)
        ' Returns one line with no trailing newline.
        Return sb.ToString
    End Function
End Class
#End If
