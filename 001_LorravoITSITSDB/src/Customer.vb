' WARNING: The code in any _Base file can and will be regenerated. Dont put
' any code you want keep in these files.
'
' The _Base files are always regenerated based on the DB schema.
'
' Put code you want keep in the main table file.

Imports System.Text

''' <summary>
''' Holds one customer record as plain get/set properties with no validation, change tracking or
''' events, plus a ToString that dumps every field for logging or debugging. Being MustInherit, it
''' cannot be created directly; code creates tblCustRow instead, which inherits all of this
''' unchanged.
''' </summary>
Public MustInherit Class tblCustRow_Base
    '*-------------------------------------------------------------------------------------------------
    '*----- Variables
    Private _company_ID As Integer
    ''' <summary>
    ''' String fields stay Nothing until assigned, so readers must allow for Nothing as well as
    ''' empty strings.
    ''' </summary>
    Private _company As String
    Private _address1 As String
    Private _address2 As String
    Private _city As String
    Private _state As String
    Private _zip As String
    Private _phone As String
    Private _taxNumber As String
    Private _aRContact As String
    ''' <summary>
    ''' Defaults to False, so a new row counts as not exempt until set.
    ''' </summary>
    Private _surchargeExempt As Boolean
    Private _fax As String
    Private _nonTaxableCode As String
    Private _reasonForCode As String
    ''' <summary>
    ''' DateTime fields default to DateTime.MinValue rather than Nothing, so an unset date looks
    ''' like a real, very early date.
    ''' </summary>
    Private _lastInvoiceDate As DateTime
    ''' <summary>
    ''' Decimal and Integer fields default to 0, which cannot be told apart from a stored zero.
    ''' </summary>
    Private _fuelSurcharge As Decimal
    Private _accountOpenedDate As DateTime
    Private _highestBalance As Decimal
    Private _averageDaysToPayInvoice As Integer
    Private _invoiceCount As Integer
    Private _openingBalance As Decimal

    '*-------------------------------------------------------------------------------------------------
    '*----- Methods
    Public Sub New()
    End Sub

    '*-------------------------------------------------------------------------------------------------
    '*----- Properties
    Public Property Company_ID() As Integer
        Get
            Return _company_ID
        End Get
        Set(value As Integer)
            ' Setters store the value as given; the "not null" or "nullable" notes are not
            ' enforced here. Assigning Nothing to this Integer stores 0, because VB converts
            ' Nothing to the type's default.
            _company_ID = value ' Company_ID not null
        End Set
    End Property

    Public Property Company() As String
        Get
            Return _company
        End Get
        Set(value As String)
            ' Nothing, empty and whitespace are all kept as given, with no trimming or length
            ' check.
            _company = value ' Company nullable
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return _address1
        End Get
        Set(value As String)
            _address1 = value ' Address1 nullable
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return _address2
        End Get
        Set(value As String)
            _address2 = value ' Address2 nullable
        End Set
    End Property

    Public Property City() As String
        Get
            Return _city
        End Get
        Set(value As String)
            _city = value ' City nullable
        End Set
    End Property

    Public Property State() As String
        Get
            Return _state
        End Get
        Set(value As String)
            _state = value ' State nullable
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return _zip
        End Get
        Set(value As String)
            _zip = value ' Zip nullable
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(value As String)
            _phone = value ' Phone nullable
        End Set
    End Property

    Public Property TaxNumber() As String
        Get
            Return _taxNumber
        End Get
        Set(value As String)
            _taxNumber = value ' TaxNumber nullable
        End Set
    End Property

    Public Property ARContact() As String
        Get
            Return _aRContact
        End Get
        Set(value As String)
            _aRContact = value ' ARContact nullable
        End Set
    End Property

    Public Property SurchargeExempt() As Boolean
        Get
            Return _surchargeExempt
        End Get
        Set(value As Boolean)
            _surchargeExempt = value ' SurchargeExempt not null
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _fax
        End Get
        Set(value As String)
            _fax = value ' Fax nullable
        End Set
    End Property

    Public Property NonTaxableCode() As String
        Get
            Return _nonTaxableCode
        End Get
        Set(value As String)
            _nonTaxableCode = value ' NonTaxableCode nullable
        End Set
    End Property

    Public Property ReasonForCode() As String
        Get
            Return _reasonForCode
        End Get
        Set(value As String)
            _reasonForCode = value ' ReasonForCode nullable
        End Set
    End Property

    Public Property LastInvoiceDate() As DateTime
        Get
            Return _lastInvoiceDate
        End Get
        Set(value As DateTime)
            ' Assigning Nothing here stores DateTime.MinValue, since DateTime is a value type.
            _lastInvoiceDate = value ' LastInvoiceDate not null
        End Set
    End Property

    Public Property FuelSurcharge() As Decimal
        Get
            Return _fuelSurcharge
        End Get
        Set(value As Decimal)
            _fuelSurcharge = value ' FuelSurcharge not null
        End Set
    End Property

    Public Property AccountOpenedDate() As DateTime
        Get
            Return _accountOpenedDate
        End Get
        Set(value As DateTime)
            _accountOpenedDate = value ' AccountOpenedDate not null
        End Set
    End Property

    Public Property HighestBalance() As Decimal
        Get
            Return _highestBalance
        End Get
        Set(value As Decimal)
            _highestBalance = value ' HighestBalance not null
        End Set
    End Property

    Public Property AverageDaysToPayInvoice() As Integer
        Get
            Return _averageDaysToPayInvoice
        End Get
        Set(value As Integer)
            _averageDaysToPayInvoice = value ' AverageDaysToPayInvoice not null
        End Set
    End Property

    Public Property InvoiceCount() As Integer
        Get
            Return _invoiceCount
        End Get
        Set(value As Integer)
            _invoiceCount = value ' InvoiceCount not null
        End Set
    End Property

    Public Property OpeningBalance() As Decimal
        Get
            Return _openingBalance
        End Get
        Set(value As Decimal)
            _openingBalance = value ' OpeningBalance not null
        End Set
    End Property

    '*-------------------------------------------------------------------------------------------------
    '*----- ToString
    Public Overrides Function ToString() As String
        ' GetType().Name gives the runtime type, so a tblCustRow prints as "tblCustRow" rather
        ' than the base class name.
        Dim s As New StringBuilder(Me.GetType().Name)
        s.Append(":")

        s.Append("  Company_ID=")
        s.Append(Company_ID)
        s.Append("  Company=")
        ' Appending a Nothing string adds no characters, so an unset Company shows as "Company="
        ' followed directly by the next two-space separator.
        s.Append(Company)
        s.Append("  Address1=")
        s.Append(Address1)
        s.Append("  Address2=")
        s.Append(Address2)
        s.Append("  City=")
        s.Append(City)
        s.Append("  State=")
        s.Append(State)
        s.Append("  Zip=")
        s.Append(Zip)
        s.Append("  Phone=")
        s.Append(Phone)
        s.Append("  TaxNumber=")
        s.Append(TaxNumber)
        s.Append("  ARContact=")
        s.Append(ARContact)
        s.Append("  SurchargeExempt=")
        ' A Boolean is appended as "True" or "False".
        s.Append(SurchargeExempt)
        s.Append("  Fax=")
        s.Append(Fax)
        s.Append("  NonTaxableCode=")
        s.Append(NonTaxableCode)
        s.Append("  ReasonForCode=")
        s.Append(ReasonForCode)
        s.Append("  LastInvoiceDate=")
        ' CObj boxes the date so the Append(Object) overload is used, and the value is rendered by
        ' DateTime.ToString with the current culture; an unset date prints as the MinValue text.
        s.Append(CObj(LastInvoiceDate))
        s.Append("  FuelSurcharge=")
        ' Decimal values are rendered with the current culture, so the decimal separator can
        ' differ between machines.
        s.Append(FuelSurcharge)
        s.Append("  AccountOpenedDate=")
        s.Append(CObj(AccountOpenedDate))
        s.Append("  HighestBalance=")
        s.Append(HighestBalance)
        s.Append("  AverageDaysToPayInvoice=")
        s.Append(AverageDaysToPayInvoice)
        s.Append("  InvoiceCount=")
        s.Append(InvoiceCount)
        s.Append("  OpeningBalance=")
        s.Append(OpeningBalance)

        ' A fresh tblCustRow gives text starting "tblCustRow:  Company_ID=0  Company=  Address1="
        ' and ending "InvoiceCount=0  OpeningBalance=0", all on one line.
        Return s.ToString()
    End Function
End Class

''' <summary>
''' The concrete customer row that callers instantiate; it adds nothing to the base, so all fields
''' and ToString behave exactly as defined above.
''' </summary>
Public Class tblCustRow
    Inherits tblCustRow_Base
    '*-------------------------------------------------------------------------------------------------
    '*----- Methods
    Public Sub New()
    End Sub
End Class
