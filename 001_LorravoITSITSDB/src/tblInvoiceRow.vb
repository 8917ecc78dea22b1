' Holds one invoice record as a plain in-memory object: each private field sits behind a public
' read/write property, and ToString renders all of them on one line. tblInvoiceRow_Base carries
' every field and the formatting, while tblInvoiceRow only adds a public constructor, so both
' expose the same members. Setters store what they are given without checks, and no field is
' derived from another here, so totals, balances and trucking figures stay consistent only if the
' caller keeps them so. System.Text is imported for the StringBuilder that ToString uses.
Imports System.Text

''' <summary>
''' Declared MustInherit, so it cannot be created directly. A new instance starts with every number
''' at 0, the date at DateTime.MinValue and every string at Nothing.
''' </summary>
Public MustInherit Class tblInvoiceRow_Base
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Integer identifiers default to 0, which cannot be told apart from a value that was never
    ''' set.
    ''' </summary>
    Private _invoiceNum As Int32
    Private _invoiceDate As DateTime
    Private _bid_ID As Int32
    ''' <summary>
    ''' String fields stay Nothing until assigned.
    ''' </summary>
    Private _to_Location As String
    Private _pit_ID As Int32
    Private _from_Pit As String
    Private _company_ID As Int32
    ''' <summary>
    ''' Every money and quantity field is Decimal, so sums of them keep exact decimal fractions.
    ''' </summary>
    Private _invoiceAmount As Decimal
    Private _tax As Decimal
    Private _totalAmount As Decimal
    Private _payments As Decimal
    Private _discounts As Decimal
    Private _invoiceBalance As Decimal
    Private _fuelSurcharge As Decimal
    Private _tons As Decimal
    Private _yards As Decimal
    Private _hours As Decimal
    Private _loads As Decimal
    Private _truckingTotal As Decimal
    Private _materialTotal As Decimal
    Private _truckingTons As Decimal
    Private _truckingYards As Decimal
    Private _truckingHours As Decimal
    Private _truckingLoads As Decimal
    Private _tax2 As Decimal
    Private _invoiceName As String

    ''' <summary>
    ''' Each property passes straight through to its field, with no validation or change
    ''' notification.
    ''' </summary>
    Public Property InvoiceNum() As Int32
        Get
            Return Me._invoiceNum
        End Get
        Set(ByVal value As Int32)
            Me._invoiceNum = value
        End Set
    End Property

    Public Property InvoiceDate() As DateTime
        Get
            Return Me._invoiceDate
        End Get
        Set(ByVal value As DateTime)
            Me._invoiceDate = value
        End Set
    End Property

    Public Property Bid_ID() As Int32
        Get
            Return Me._bid_ID
        End Get
        Set(ByVal value As Int32)
            Me._bid_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts Nothing or text of any length, stored without trimming.
    ''' </summary>
    Public Property To_Location() As String
        Get
            Return Me._to_Location
        End Get
        Set(ByVal value As String)
            Me._to_Location = value
        End Set
    End Property

    Public Property Pit_ID() As Int32
        Get
            Return Me._pit_ID
        End Get
        Set(ByVal value As Int32)
            Me._pit_ID = value
        End Set
    End Property

    Public Property From_Pit() As String
        Get
            Return Me._from_Pit
        End Get
        Set(ByVal value As String)
            Me._from_Pit = value
        End Set
    End Property

    Public Property Company_ID() As Int32
        Get
            Return Me._company_ID
        End Get
        Set(ByVal value As Int32)
            Me._company_ID = value
        End Set
    End Property

    Public Property InvoiceAmount() As Decimal
        Get
            Return Me._invoiceAmount
        End Get
        Set(ByVal value As Decimal)
            Me._invoiceAmount = value
        End Set
    End Property

    Public Property Tax() As Decimal
        Get
            Return Me._tax
        End Get
        Set(ByVal value As Decimal)
            Me._tax = value
        End Set
    End Property

    ''' <summary>
    ''' TotalAmount is stored as set and is not recomputed from InvoiceAmount, Tax, Tax2 or
    ''' FuelSurcharge.
    ''' </summary>
    Public Property TotalAmount() As Decimal
        Get
            Return Me._totalAmount
        End Get
        Set(ByVal value As Decimal)
            Me._totalAmount = value
        End Set
    End Property

    Public Property Payments() As Decimal
        Get
            Return Me._payments
        End Get
        Set(ByVal value As Decimal)
            Me._payments = value
        End Set
    End Property

    Public Property Discounts() As Decimal
        Get
            Return Me._discounts
        End Get
        Set(ByVal value As Decimal)
            Me._discounts = value
        End Set
    End Property

    ''' <summary>
    ''' InvoiceBalance is likewise not kept in step with TotalAmount, Payments or Discounts.
    ''' </summary>
    Public Property InvoiceBalance() As Decimal
        Get
            Return Me._invoiceBalance
        End Get
        Set(ByVal value As Decimal)
            Me._invoiceBalance = value
        End Set
    End Property

    Public Property FuelSurcharge() As Decimal
        Get
            Return Me._fuelSurcharge
        End Get
        Set(ByVal value As Decimal)
            Me._fuelSurcharge = value
        End Set
    End Property

    Public Property Tons() As Decimal
        Get
            Return Me._tons
        End Get
        Set(ByVal value As Decimal)
            Me._tons = value
        End Set
    End Property

    Public Property Yards() As Decimal
        Get
            Return Me._yards
        End Get
        Set(ByVal value As Decimal)
            Me._yards = value
        End Set
    End Property

    Public Property Hours() As Decimal
        Get
            Return Me._hours
        End Get
        Set(ByVal value As Decimal)
            Me._hours = value
        End Set
    End Property

    Public Property Loads() As Decimal
        Get
            Return Me._loads
        End Get
        Set(ByVal value As Decimal)
            Me._loads = value
        End Set
    End Property

    Public Property TruckingTotal() As Decimal
        Get
            Return Me._truckingTotal
        End Get
        Set(ByVal value As Decimal)
            Me._truckingTotal = value
        End Set
    End Property

    Public Property MaterialTotal() As Decimal
        Get
            Return Me._materialTotal
        End Get
        Set(ByVal value As Decimal)
            Me._materialTotal = value
        End Set
    End Property

    Public Property TruckingTons() As Decimal
        Get
            Return Me._truckingTons
        End Get
        Set(ByVal value As Decimal)
            Me._truckingTons = value
        End Set
    End Property

    Public Property TruckingYards() As Decimal
        Get
            Return Me._truckingYards
        End Get
        Set(ByVal value As Decimal)
            Me._truckingYards = value
        End Set
    End Property

    Public Property TruckingHours() As Decimal
        Get
            Return Me._truckingHours
        End Get
        Set(ByVal value As Decimal)
            Me._truckingHours = value
        End Set
    End Property

    Public Property TruckingLoads() As Decimal
        Get
            Return Me._truckingLoads
        End Get
        Set(ByVal value As Decimal)
            Me._truckingLoads = value
        End Set
    End Property

    Public Property Tax2() As Decimal
        Get
            Return Me._tax2
        End Get
        Set(ByVal value As Decimal)
            Me._tax2 = value
        End Set
    End Property

    Public Property InvoiceName() As String
        Get
            Return Me._invoiceName
        End Get
        Set(ByVal value As String)
            Me._invoiceName = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a single line that starts with the runtime type name and a colon, followed by
    ''' name=value pairs each preceded by two spaces, such as "tblInvoiceRow:  InvoiceNum=12
    ''' InvoiceDate=…". Dates and decimals are formatted with the current culture, so the same
    ''' record can print differently on different machines.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' GetType() reports the actual type, so a tblInvoiceRow prints its own name rather than
        ' tblInvoiceRow_Base.
        Dim sb As New StringBuilder(Me.GetType().Name)
        sb.Append(":")

        sb.Append("  InvoiceNum")
        sb.Append("=")
        sb.Append(Me.InvoiceNum)

        sb.Append("  InvoiceDate")
        sb.Append("=")
        ' An unset date prints as DateTime.MinValue in the current culture's format.
        sb.Append(Me.InvoiceDate)

        sb.Append("  Bid_ID")
        sb.Append("=")
        sb.Append(Me.Bid_ID)

        sb.Append("  To_Location")
        sb.Append("=")
        ' A Nothing string appends nothing, leaving "To_Location=" followed directly by the next
        ' pair.
        sb.Append(Me.To_Location)

        sb.Append("  Pit_ID")
        sb.Append("=")
        sb.Append(Me.Pit_ID)

        sb.Append("  From_Pit")
        sb.Append("=")
        ' Same as To_Location: Nothing gives an empty value after the equals sign.
        sb.Append(Me.From_Pit)

        sb.Append("  Company_ID")
        sb.Append("=")
        sb.Append(Me.Company_ID)

        sb.Append("  InvoiceAmount")
        sb.Append("=")
        ' Decimal values print with their stored scale, so 12.50 set as 12.50 keeps both decimal
        ' places.
        sb.Append(Me.InvoiceAmount)

        sb.Append("  Tax")
        sb.Append("=")
        sb.Append(Me.Tax)

        sb.Append("  TotalAmount")
        sb.Append("=")
        sb.Append(Me.TotalAmount)

        sb.Append("  Payments")
        sb.Append("=")
        sb.Append(Me.Payments)

        sb.Append("  Discounts")
        sb.Append("=")
        sb.Append(Me.Discounts)

        sb.Append("  InvoiceBalance")
        sb.Append("=")
        sb.Append(Me.InvoiceBalance)

        sb.Append("  FuelSurcharge")
        sb.Append("=")
        sb.Append(Me.FuelSurcharge)

        sb.Append("  Tons")
        sb.Append("=")
        sb.Append(Me.Tons)

        sb.Append("  Yards")
        sb.Append("=")
        sb.Append(Me.Yards)

        sb.Append("  Hours")
        sb.Append("=")
        sb.Append(Me.Hours)

        sb.Append("  Loads")
        sb.Append("=")
        sb.Append(Me.Loads)

        sb.Append("  TruckingTotal")
        sb.Append("=")
        sb.Append(Me.TruckingTotal)

        sb.Append("  MaterialTotal")
        sb.Append("=")
        sb.Append(Me.MaterialTotal)

        sb.Append("  TruckingTons")
        sb.Append("=")
        sb.Append(Me.TruckingTons)

        sb.Append("  TruckingYards")
        sb.Append("=")
        sb.Append(Me.TruckingYards)

        sb.Append("  TruckingHours")
        sb.Append("=")
        sb.Append(Me.TruckingHours)

        sb.Append("  TruckingLoads")
        sb.Append("=")
        sb.Append(Me.TruckingLoads)

        sb.Append("  Tax2")
        sb.Append("=")
        sb.Append(Me.Tax2)

        sb.Append("  InvoiceName")
        sb.Append("=")
        ' InvoiceName is the last pair, so when it is Nothing the line ends with "InvoiceName=".
        sb.Append(Me.InvoiceName)

        Return sb.ToString()
    End Function

End Class

''' <summary>
''' Concrete, publicly constructible form of the row, with no members of its own.
''' </summary>
Public Class tblInvoiceRow
    Inherits tblInvoiceRow_Base

    Public Sub New()
        MyBase.New()
    End Sub

End Class
