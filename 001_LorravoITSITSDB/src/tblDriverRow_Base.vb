Imports System.Text

''' <summary>
''' Plain holder for one driver's values, with no validation. Setters accept any value, including
''' negative rates and dates out of order.
''' </summary>
Public MustInherit Class tblDriverRow_Base

    ''' <summary>
    ''' Until assigned, strings are Nothing, decimals are 0 and flags are False.
    ''' </summary>
    Private _driver_ID As Integer
    ''' <summary>
    ''' Each string field accepts Nothing, empty or any length text. No trimming or format check
    ''' happens here, so the getter and ToString return exactly what the setter received.
    ''' </summary>
    Private _firstName As String
    Private _lastName As String
    ''' <summary>
    ''' Percentage, BrokerPercentage and NewPercent are three separate fields. Setting one never
    ''' changes another, and the class computes nothing from them.
    ''' </summary>
    Private _percentage As Decimal
    Private _address As String
    Private _city As String
    Private _state As String
    ''' <summary>
    ''' Held as text rather than a number, so leading zeros and any characters survive unchanged.
    ''' For example, "02134" stays "02134".
    ''' </summary>
    Private _zip As String
    Private _license As String
    ''' <summary>
    ''' Unset dates read as DateTime.MinValue, because DateTime cannot hold Nothing. Code reading
    ''' TerminationDate cannot tell "unset" from that value.
    ''' </summary>
    Private _birthDate As DateTime
    Private _dateofHire As DateTime
    Private _terminationDate As DateTime
    ''' <summary>
    ''' PayScale and HourlyRate are independent decimals. Nothing here derives one from the other or
    ''' from the percentages.
    ''' </summary>
    Private _payScale As Decimal
    Private _brokerPercentage As Decimal
    Private _newPercent As Decimal
    ''' <summary>
    ''' NonEmployee and Broker are independent flags, so both may be True at once. Setting Broker to
    ''' False does not clear BrokerPercentage.
    ''' </summary>
    Private _nonEmployee As Boolean
    Private _broker As Boolean
    ''' <summary>
    ''' DispatchCode and DispatchName are stored separately. Changing the code leaves the name as it
    ''' was, so the two can disagree.
    ''' </summary>
    Private _dispatchCode As String
    Private _dispatchName As String
    Private _hourlyRate As Decimal
    ''' <summary>
    ''' ToString lists each property by hand rather than by reflection. A field added here needs its
    ''' own label and Append there, or it will not appear in the text.
    ''' </summary>
    Private _truckNum As String

    ''' <summary>
    ''' Initializes a new instance of the tblDriverRow_Base class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Defaults to 0 until set. This class neither checks nor assigns uniqueness, so two rows can
    ''' carry the same value.
    ''' </summary>
    Public Property Driver_ID() As Integer
        Get
            Return _driver_ID
        End Get
        Set(ByVal Value As Integer)
            _driver_ID = Value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal Value As String)
            _firstName = Value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal Value As String)
            _lastName = Value
        End Set
    End Property

    Public Property Percentage() As Decimal
        Get
            Return _percentage
        End Get
        Set(ByVal Value As Decimal)
            _percentage = Value
        End Set
    End Property

    Public Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal Value As String)
            _address = Value
        End Set
    End Property

    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
        End Set
    End Property

    Public Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal Value As String)
            _state = Value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return _zip
        End Get
        Set(ByVal Value As String)
            _zip = Value
        End Set
    End Property

    Public Property License() As String
        Get
            Return _license
        End Get
        Set(ByVal Value As String)
            _license = Value
        End Set
    End Property

    Public Property BirthDate() As DateTime
        Get
            Return _birthDate
        End Get
        Set(ByVal Value As DateTime)
            _birthDate = Value
        End Set
    End Property

    Public Property DateofHire() As DateTime
        Get
            Return _dateofHire
        End Get
        Set(ByVal Value As DateTime)
            _dateofHire = Value
        End Set
    End Property

    Public Property TerminationDate() As DateTime
        Get
            Return _terminationDate
        End Get
        Set(ByVal Value As DateTime)
            _terminationDate = Value
        End Set
    End Property

    Public Property PayScale() As Decimal
        Get
            Return _payScale
        End Get
        Set(ByVal Value As Decimal)
            _payScale = Value
        End Set
    End Property

    Public Property BrokerPercentage() As Decimal
        Get
            Return _brokerPercentage
        End Get
        Set(ByVal Value As Decimal)
            _brokerPercentage = Value
        End Set
    End Property

    Public Property NewPercent() As Decimal
        Get
            Return _newPercent
        End Get
        Set(ByVal Value As Decimal)
            _newPercent = Value
        End Set
    End Property

    Public Property NonEmployee() As Boolean
        Get
            Return _nonEmployee
        End Get
        Set(ByVal Value As Boolean)
            _nonEmployee = Value
        End Set
    End Property

    Public Property Broker() As Boolean
        Get
            Return _broker
        End Get
        Set(ByVal Value As Boolean)
            _broker = Value
        End Set
    End Property

    Public Property DispatchCode() As String
        Get
            Return _dispatchCode
        End Get
        Set(ByVal Value As String)
            _dispatchCode = Value
        End Set
    End Property

    Public Property DispatchName() As String
        Get
            Return _dispatchName
        End Get
        Set(ByVal Value As String)
            _dispatchName = Value
        End Set
    End Property

    Public Property HourlyRate() As Decimal
        Get
            Return _hourlyRate
        End Get
        Set(ByVal Value As Decimal)
            _hourlyRate = Value
        End Set
    End Property

    Public Property TruckNum() As String
        Get
            Return _truckNum
        End Get
        Set(ByVal Value As String)
            _truckNum = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns properties and values of the tblDriverRow as a String.
    ''' </summary>
    ''' <returns>A String containing properties of the object.</returns>
    Public Overrides Function ToString() As String
        ' GetType.Name gives the runtime class name, such as tblDriverRow rather than this base.
        ' Strings that are Nothing add nothing after their label. Dates and decimals are formatted
        ' with the current culture, so the text differs between machines.
        Dim str As New StringBuilder(Me.GetType.Name)
        ' Every label below begins with two spaces. A freshly created derived row therefore prints
        ' as "tblDriverRow:  Driver_ID=0  FirstName=  LastName=  Percentage=0 ..." and so on in
        ' fixed order.
        str.Append(":")
        str.Append("  Driver_ID=")
        str.Append(Me.Driver_ID)
        str.Append("  FirstName=")
        str.Append(Me.FirstName)
        str.Append("  LastName=")
        str.Append(Me.LastName)
        str.Append("  Percentage=")
        ' Decimal keeps its scale, so a Percentage set to 12.50D appends "12.50" while 12.5D
        ' appends "12.5". In each case the culture's decimal separator is used.
        str.Append(Me.Percentage)
        str.Append("  Address=")
        str.Append(Me.Address)
        str.Append("  City=")
        str.Append(Me.City)
        str.Append("  State=")
        str.Append(Me.State)
        str.Append("  Zip=")
        str.Append(Me.Zip)
        str.Append("  License=")
        str.Append(Me.License)
        str.Append("  BirthDate=")
        ' StringBuilder has no DateTime overload, so this goes through Append(Object) and
        ' DateTime.ToString(), which includes the time of day. An unset date shows the minimum
        ' value, e.g. "1/1/0001 12:00:00 AM" under en-US.
        str.Append(Me.BirthDate)
        str.Append("  DateofHire=")
        str.Append(Me.DateofHire)
        str.Append("  TerminationDate=")
        str.Append(Me.TerminationDate)
        str.Append("  PayScale=")
        str.Append(Me.PayScale)
        str.Append("  BrokerPercentage=")
        str.Append(Me.BrokerPercentage)
        str.Append("  NewPercent=")
        str.Append(Me.NewPercent)
        str.Append("  NonEmployee=")
        ' Booleans append as "True" or "False" whatever the current culture.
        str.Append(Me.NonEmployee)
        str.Append("  Broker=")
        str.Append(Me.Broker)
        str.Append("  DispatchCode=")
        str.Append(Me.DispatchCode)
        str.Append("  DispatchName=")
        str.Append(Me.DispatchName)
        str.Append("  HourlyRate=")
        str.Append(Me.HourlyRate)
        str.Append("  TruckNum=")
        str.Append(Me.TruckNum)
        ' Values are appended without quoting or escaping, so the whole result is one line in
        ' fixed label order. A value that itself holds two spaces or "=" looks like a label
        ' boundary.
        Return str.ToString
    End Function
End Class
