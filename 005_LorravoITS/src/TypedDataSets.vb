' Stand-ins for the typed DataSets that were generated from the program's .xsd files (missing): only the
' tables, columns and row properties that the program uses. A column is "Name" (String) or "Name:Type";
' "+" after the type makes it an AutoIncrement identity key and the table's primary key.
Public Class TypedTable(Of R As DataRow)
    Inherits DataTable
    Implements IEnumerable

    ''' <summary>
    ''' Parameterless constructor that DataTable relies on when it creates another instance of this
    ''' type itself, as Clone does. A table built this way has no columns and belongs to no DataSet
    ''' until they are added.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the columns from a space-separated spec and then joins the table to ds. Each token
    ''' gets ":String" appended before the split on ":", so a bare name defaults to String and an
    ''' explicit type lands in p(1), with the appended part ignored. Example: "Comment" gives
    ''' {"Comment","String"}, while "Bid_ID:Int32+" gives {"Bid_ID","Int32+","String"}.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet, ByVal name As String, ByVal cols As String)
        MyBase.New(name)
        For Each c As String In cols.Split(" "c)
            Dim p() As String = (c & ":String").Split(":"c)
            ' The "+" is trimmed and "System." prefixed before the lookup, so "Int32+" resolves
            ' System.Int32 and "DateTime" resolves System.DateTime. Every type named in the specs
            ' below is a core library type, which Type.GetType finds by namespace-qualified name
            ' alone.
            Dim col As DataColumn = Columns.Add(p(0), Type.GetType("System." & p(1).TrimEnd("+"c)))
            ' An identity column counts down from -1 (-1, -2, -3, …) for rows added in memory, so
            ' it cannot collide with any non-negative key already loaded. It also becomes the
            ' table's sole primary key; if a spec marked several columns, the last one would win.
            If p(1).EndsWith("+") Then
                col.AutoIncrement = True
                col.AutoIncrementSeed = -1
                col.AutoIncrementStep = -1
                PrimaryKey = New DataColumn() {col}
            End If
        Next
        ' The table is added to ds only after its columns are complete. Adding it throws if ds
        ' already holds a table of the same name.
        ds.Tables.Add(Me)
    End Sub

    ''' <summary>
    ''' Returns Rows(i) as R. The conversion holds because NewRowFromBuilder makes every row of this
    ''' table an R. An index outside 0 to Rows.Count-1 throws.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal i As Integer) As R
        Get
            Return Rows(i)
        End Get
    End Property

    ''' <summary>
    ''' Lets For Each walk the Rows collection directly. Rows come back typed as Object in their
    ''' stored order, and rows marked Deleted but not yet accepted are included.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Rows.GetEnumerator()
    End Function

    ''' <summary>
    ''' Tells DataTable which row class this table holds, matching what NewRowFromBuilder creates.
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
        Return GetType(R)
    End Function

    ''' <summary>
    ''' Every new row this table creates is built by calling R's public constructor that takes a
    ''' DataRowBuilder. Each row class below declares one; a class without it would fail here at run
    ''' time.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal rb As DataRowBuilder) As DataRow
        Return Activator.CreateInstance(GetType(R), rb)
    End Function
End Class

''' <summary>
''' Bid headers, keyed by the local identity Bid_ID. Company_ID is a plain Int32 column: no
''' DataRelation or foreign key constraint is declared here or in any other DataSet in this file.
''' </summary>
Public Class Bids
    Inherits DataSet
    ''' <summary>
    ''' Twelve columns, of which the row class exposes only three as properties. The rest are
    ''' reached by column name through the DataRow indexer.
    ''' </summary>
    Public ReadOnly tblBid As New TypedTable(Of tblBidRow)(Me, "tblBid", "Bid_ID:Int32+ Company_ID:Int32 BidDate:DateTime Comment JobNum PONum FromLocation ToLocation Verify1 Verify2 Verify3 LastActivity")
    ''' <summary>
    ''' Each property reads and writes the column of the same name through the DataRow indexer.
    ''' Reading a column that holds DBNull throws on the conversion to the property type, so such
    ''' values must be set or checked before they are read.
    ''' </summary>
    Public Class tblBidRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Bid_ID() As Integer
            Get
                Return Me("Bid_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Bid_ID") = value
            End Set
        End Property
        Public Property Company_ID() As Integer
            Get
                Return Me("Company_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Company_ID") = value
            End Set
        End Property
        Public Property LastActivity() As String
            Get
                Return Me("LastActivity")
            End Get
            Set(ByVal value As String)
                Me("LastActivity") = value
            End Set
        End Property
    End Class
End Class

''' <summary>
''' Bid_ID repeats a bid's key by value only, so keeping detail lines consistent with tblBid is left
''' to the code that fills and saves them.
''' </summary>
Public Class BidDetails
    Inherits DataSet
    ''' <summary>
    ''' Each rate is a Decimal paired with a free-text unit column, such as TruckRate with
    ''' TruckRateUnit. Type is a String and Miles an Int32.
    ''' </summary>
    Public ReadOnly tblBid_Detail As New TypedTable(Of tblBid_DetailRow)(Me, "tblBid_Detail", "Bid_Detail_ID:Int32+ Bid_ID:Int32 Type MaterialCode:Int32 MaterialRate:Decimal MaterialRateUnit TruckRate:Decimal TruckRateUnit DriverRate:Decimal DriverRateUnit OTRate:Decimal OTRateUnit BrokerRate:Decimal BrokerRateUnit Miles:Int32")
    ''' <summary>
    ''' Exposes every column except the identity key Bid_Detail_ID. The Decimal setters do no
    ''' rounding or range check before the value reaches the column.
    ''' </summary>
    Public Class tblBid_DetailRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Bid_ID() As Integer
            Get
                Return Me("Bid_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Bid_ID") = value
            End Set
        End Property
        Public Property Type() As String
            Get
                Return Me("Type")
            End Get
            Set(ByVal value As String)
                Me("Type") = value
            End Set
        End Property
        Public Property MaterialCode() As Integer
            Get
                Return Me("MaterialCode")
            End Get
            Set(ByVal value As Integer)
                Me("MaterialCode") = value
            End Set
        End Property
        Public Property MaterialRate() As Decimal
            Get
                Return Me("MaterialRate")
            End Get
            Set(ByVal value As Decimal)
                Me("MaterialRate") = value
            End Set
        End Property
        Public Property MaterialRateUnit() As String
            Get
                Return Me("MaterialRateUnit")
            End Get
            Set(ByVal value As String)
                Me("MaterialRateUnit") = value
            End Set
        End Property
        Public Property TruckRate() As Decimal
            Get
                Return Me("TruckRate")
            End Get
            Set(ByVal value As Decimal)
                Me("TruckRate") = value
            End Set
        End Property
        Public Property TruckRateUnit() As String
            Get
                Return Me("TruckRateUnit")
            End Get
            Set(ByVal value As String)
                Me("TruckRateUnit") = value
            End Set
        End Property
        Public Property DriverRate() As Decimal
            Get
                Return Me("DriverRate")
            End Get
            Set(ByVal value As Decimal)
                Me("DriverRate") = value
            End Set
        End Property
        Public Property DriverRateUnit() As String
            Get
                Return Me("DriverRateUnit")
            End Get
            Set(ByVal value As String)
                Me("DriverRateUnit") = value
            End Set
        End Property
        Public Property OTRate() As Decimal
            Get
                Return Me("OTRate")
            End Get
            Set(ByVal value As Decimal)
                Me("OTRate") = value
            End Set
        End Property
        Public Property OTRateUnit() As String
            Get
                Return Me("OTRateUnit")
            End Get
            Set(ByVal value As String)
                Me("OTRateUnit") = value
            End Set
        End Property
        Public Property BrokerRate() As Decimal
            Get
                Return Me("BrokerRate")
            End Get
            Set(ByVal value As Decimal)
                Me("BrokerRate") = value
            End Set
        End Property
        Public Property BrokerRateUnit() As String
            Get
                Return Me("BrokerRateUnit")
            End Get
            Set(ByVal value As String)
                Me("BrokerRateUnit") = value
            End Set
        End Property
        Public Property Miles() As Integer
            Get
                Return Me("Miles")
            End Get
            Set(ByVal value As Integer)
                Me("Miles") = value
            End Set
        End Property
    End Class
End Class

''' <summary>
''' Load tickets, keyed by the identity Ticket_ID. Besides the keys and job data, each ticket
''' carries its own copies of the rate/unit pairs seen in BidDetails, along with weights, quantities
''' and total columns.
''' </summary>
Public Class Tickets
    Inherits DataSet
    ''' <summary>
    ''' Columns written without a type, such as TruckNum, BillingNum and Category, default to
    ''' String. Gross, Tare, Net, the quantities and the total columns have no property and are
    ''' reached by name.
    ''' </summary>
    Public ReadOnly tblTicket As New TypedTable(Of tblTicketRow)(Me, "tblTicket", "Ticket_ID:Int32+ Company_ID:Int32 JobNum:Int32 JobDate:DateTime Driver_ID:Int32 Pit_ID:Int32 TypeofLoad:Int32 Material:Boolean TruckNum BillingNum ShipperNum:Int32 Load_TimeTicketNum:Int32 FromLocation ToLocation Gross:Decimal Tare:Decimal Net:Decimal MaterialQty:Decimal TruckQty:Decimal PayrollHours:Decimal MaterialRate:Decimal MaterialRateUnit TruckRate:Decimal TruckRateUnit DriverRate:Decimal DriverRateUnit OTRate:Decimal OTRateUnit BrokerRate:Decimal BrokerRateUnit BrokerTrucking:Decimal MaterialTotal:Decimal TruckingTotal:Decimal Tax:Decimal Tax2:Decimal Total:Decimal DriverGross:Decimal DriverHourlyRate:Decimal DriverMaterialPercent:Decimal Invoiced:Boolean InvoiceNum:Int32 Category IncomeAmount:Decimal PayrollAmount:Decimal")
    ''' <summary>
    ''' Ticket_Dataset reuses this row class for a table with far fewer columns, so these properties
    ''' only work on rows whose table actually has the named column.
    ''' </summary>
    Public Class tblTicketRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Ticket_ID() As Integer
            Get
                Return Me("Ticket_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Ticket_ID") = value
            End Set
        End Property
        Public Property Company_ID() As Integer
            Get
                Return Me("Company_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Company_ID") = value
            End Set
        End Property
        Public Property JobNum() As Integer
            Get
                Return Me("JobNum")
            End Get
            Set(ByVal value As Integer)
                Me("JobNum") = value
            End Set
        End Property
        Public Property JobDate() As Date
            Get
                Return Me("JobDate")
            End Get
            Set(ByVal value As Date)
                Me("JobDate") = value
            End Set
        End Property
        Public Property Driver_ID() As Integer
            Get
                Return Me("Driver_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Driver_ID") = value
            End Set
        End Property
        Public Property Pit_ID() As Integer
            Get
                Return Me("Pit_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Pit_ID") = value
            End Set
        End Property
        Public Property TypeofLoad() As Integer
            Get
                Return Me("TypeofLoad")
            End Get
            Set(ByVal value As Integer)
                Me("TypeofLoad") = value
            End Set
        End Property
        ''' <summary>
        ''' Material is a Boolean flag on the ticket, unrelated by type to the String column of the
        ''' same name in the Material DataSet.
        ''' </summary>
        Public Property Material() As Boolean
            Get
                Return Me("Material")
            End Get
            Set(ByVal value As Boolean)
                Me("Material") = value
            End Set
        End Property
        Public Property FromLocation() As String
            Get
                Return Me("FromLocation")
            End Get
            Set(ByVal value As String)
                Me("FromLocation") = value
            End Set
        End Property
        Public Property ToLocation() As String
            Get
                Return Me("ToLocation")
            End Get
            Set(ByVal value As String)
                Me("ToLocation") = value
            End Set
        End Property
        Public Property MaterialRate() As Decimal
            Get
                Return Me("MaterialRate")
            End Get
            Set(ByVal value As Decimal)
                Me("MaterialRate") = value
            End Set
        End Property
        Public Property MaterialRateUnit() As String
            Get
                Return Me("MaterialRateUnit")
            End Get
            Set(ByVal value As String)
                Me("MaterialRateUnit") = value
            End Set
        End Property
        Public Property TruckRate() As Decimal
            Get
                Return Me("TruckRate")
            End Get
            Set(ByVal value As Decimal)
                Me("TruckRate") = value
            End Set
        End Property
        Public Property TruckRateUnit() As String
            Get
                Return Me("TruckRateUnit")
            End Get
            Set(ByVal value As String)
                Me("TruckRateUnit") = value
            End Set
        End Property
        Public Property DriverRate() As Decimal
            Get
                Return Me("DriverRate")
            End Get
            Set(ByVal value As Decimal)
                Me("DriverRate") = value
            End Set
        End Property
        Public Property DriverRateUnit() As String
            Get
                Return Me("DriverRateUnit")
            End Get
            Set(ByVal value As String)
                Me("DriverRateUnit") = value
            End Set
        End Property
        Public Property OTRate() As Decimal
            Get
                Return Me("OTRate")
            End Get
            Set(ByVal value As Decimal)
                Me("OTRate") = value
            End Set
        End Property
        Public Property OTRateUnit() As String
            Get
                Return Me("OTRateUnit")
            End Get
            Set(ByVal value As String)
                Me("OTRateUnit") = value
            End Set
        End Property
        Public Property BrokerRate() As Decimal
            Get
                Return Me("BrokerRate")
            End Get
            Set(ByVal value As Decimal)
                Me("BrokerRate") = value
            End Set
        End Property
        Public Property BrokerRateUnit() As String
            Get
                Return Me("BrokerRateUnit")
            End Get
            Set(ByVal value As String)
                Me("BrokerRateUnit") = value
            End Set
        End Property
        Public Property DriverGross() As Decimal
            Get
                Return Me("DriverGross")
            End Get
            Set(ByVal value As Decimal)
                Me("DriverGross") = value
            End Set
        End Property
        Public Property DriverHourlyRate() As Decimal
            Get
                Return Me("DriverHourlyRate")
            End Get
            Set(ByVal value As Decimal)
                Me("DriverHourlyRate") = value
            End Set
        End Property
        Public Property DriverMaterialPercent() As Decimal
            Get
                Return Me("DriverMaterialPercent")
            End Get
            Set(ByVal value As Decimal)
                Me("DriverMaterialPercent") = value
            End Set
        End Property
        ''' <summary>
        ''' Invoiced is a Boolean; InvoiceNum, which sits beside it in the table, has no property.
        ''' </summary>
        Public Property Invoiced() As Boolean
            Get
                Return Me("Invoiced")
            End Get
            Set(ByVal value As Boolean)
                Me("Invoiced") = value
            End Set
        End Property
        Public Property Category() As String
            Get
                Return Me("Category")
            End Get
            Set(ByVal value As String)
                Me("Category") = value
            End Set
        End Property
        Public Property IncomeAmount() As Decimal
            Get
                Return Me("IncomeAmount")
            End Get
            Set(ByVal value As Decimal)
                Me("IncomeAmount") = value
            End Set
        End Property
        Public Property PayrollAmount() As Decimal
            Get
                Return Me("PayrollAmount")
            End Get
            Set(ByVal value As Decimal)
                Me("PayrollAmount") = value
            End Set
        End Property
    End Class
End Class

Public Class Companies
    Inherits DataSet
    ''' <summary>
    ''' Company_ID is the identity key and SurchargeExempt a Boolean, but the row class exposes only
    ''' Company and TaxNumber.
    ''' </summary>
    Public ReadOnly tblCust As New TypedTable(Of tblCustRow)(Me, "tblCust", "Company_ID:Int32+ Company Address1 Address2 City State Zip Phone TaxNumber SurchargeExempt:Boolean")
    Public Class tblCustRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Company() As String
            Get
                Return Me("Company")
            End Get
            Set(ByVal value As String)
                Me("Company") = value
            End Set
        End Property
        Public Property TaxNumber() As String
            Get
                Return Me("TaxNumber")
            End Get
            Set(ByVal value As String)
                Me("TaxNumber") = value
            End Set
        End Property
    End Class
End Class

Public Class Drivers
    Inherits DataSet
    ''' <summary>
    ''' Percentage is a Decimal stored as given; no scaling happens in this class.
    ''' </summary>
    Public ReadOnly tblDriver As New TypedTable(Of tblDriverRow)(Me, "tblDriver", "Driver_ID:Int32+ FirstName LastName TruckNum Percentage:Decimal")
    Public Class tblDriverRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property FirstName() As String
            Get
                Return Me("FirstName")
            End Get
            Set(ByVal value As String)
                Me("FirstName") = value
            End Set
        End Property
        Public Property LastName() As String
            Get
                Return Me("LastName")
            End Get
            Set(ByVal value As String)
                Me("LastName") = value
            End Set
        End Property
        Public Property TruckNum() As String
            Get
                Return Me("TruckNum")
            End Get
            Set(ByVal value As String)
                Me("TruckNum") = value
            End Set
        End Property
        Public Property Percentage() As Decimal
            Get
                Return Me("Percentage")
            End Get
            Set(ByVal value As Decimal)
                Me("Percentage") = value
            End Set
        End Property
    End Class
End Class

Public Class Pits
    Inherits DataSet
    ''' <summary>
    ''' Just an identity key and a name; the row class exposes only the name.
    ''' </summary>
    Public ReadOnly tblPit As New TypedTable(Of tblPitRow)(Me, "tblPit", "Pit_ID:Int32+ PitName")
    Public Class tblPitRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property PitName() As String
            Get
                Return Me("PitName")
            End Get
            Set(ByVal value As String)
                Me("PitName") = value
            End Set
        End Property
    End Class
End Class

Public Class Material
    Inherits DataSet
    ''' <summary>
    ''' Unlike most tables here, the identity key has a property, so a newly added row reads back
    ''' -1, -2 and so on through Material_ID.
    ''' </summary>
    Public ReadOnly tblMaterial As New TypedTable(Of tblMaterialRow)(Me, "tblMaterial", "Material_ID:Int32+ Material")
    Public Class tblMaterialRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Material_ID() As Integer
            Get
                Return Me("Material_ID")
            End Get
            Set(ByVal value As Integer)
                Me("Material_ID") = value
            End Set
        End Property
        Public Property Material() As String
            Get
                Return Me("Material")
            End Get
            Set(ByVal value As String)
                Me("Material") = value
            End Set
        End Property
    End Class
End Class

Public Class Invoices
    Inherits DataSet
    ''' <summary>
    ''' No column carries "+", so this table has neither an identity column nor a primary key, and
    ''' duplicate InvoiceNum values are accepted in memory. The row class adds no properties.
    ''' </summary>
    Public ReadOnly tblInvoice As New TypedTable(Of tblInvoiceRow)(Me, "tblInvoice", "InvoiceNum:Int32 InvoiceDate:DateTime Company_ID:Int32 Bid_ID:Int32 To_Location From_Pit Loads:Decimal Tons:Decimal Yards:Decimal Hours:Decimal InvoiceAmount:Decimal Tax:Decimal FuelSurcharge:Decimal TotalAmount:Decimal Discounts:Decimal Payments:Decimal InvoiceBalance:Decimal")
    Public Class tblInvoiceRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Public Class Config
    Inherits DataSet
    ''' <summary>
    ''' SaveAccounting reads only Rows(0) of this table. Tax1Percent and Tax2Percent hold whole
    ''' percentages that SaveAccounting divides by 100 (7.5 becomes 0.075). AccountingSoftware is a
    ''' Byte holding the integer 0 to 6 that SaveAccounting writes.
    ''' </summary>
    Public ReadOnly tblConfig As New TypedTable(Of tblConfigRow)(Me, "tblConfig", "Config_ID:Int32+ TitleOfCompany Address1 Address2 CityStateZip Phone Fax EMail Website FuelSurcharge:Decimal Tax1Label Tax2Label Tax1Percent:Decimal Tax2Percent:Decimal AccountingSoftware:Byte")
    Public Class tblConfigRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
        Public Property Tax1Label() As String
            Get
                Return Me("Tax1Label")
            End Get
            Set(ByVal value As String)
                Me("Tax1Label") = value
            End Set
        End Property
        Public Property Tax2Label() As String
            Get
                Return Me("Tax2Label")
            End Get
            Set(ByVal value As String)
                Me("Tax2Label") = value
            End Set
        End Property
        Public Property Tax1Percent() As Decimal
            Get
                Return Me("Tax1Percent")
            End Get
            Set(ByVal value As Decimal)
                Me("Tax1Percent") = value
            End Set
        End Property
        Public Property Tax2Percent() As Decimal
            Get
                Return Me("Tax2Percent")
            End Get
            Set(ByVal value As Decimal)
                Me("Tax2Percent") = value
            End Set
        End Property
    End Class
End Class

Public Class dsAccounting
    Inherits DataSet
    ''' <summary>
    ''' AccountID has no "+", so it is neither auto-numbered nor a primary key. The row class has no
    ''' properties, and SaveAccounting edits accounts through ITSDB.tblGLAccountsRow instead.
    ''' </summary>
    Public ReadOnly tblGLAccounts As New TypedTable(Of tblGLAccountsRow)(Me, "tblGLAccounts", "AccountID:Int32 AccountName AccountDescription AccountNum")
    Public Class tblGLAccountsRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Public Class Receipts
    Inherits DataSet
    ''' <summary>
    ''' Only the identity column is declared; any other columns come from whatever fills the table.
    ''' </summary>
    Public ReadOnly tblReceipt As New TypedTable(Of tblReceiptRow)(Me, "tblReceipt", "Receipt_ID:Int32+")
    Public Class tblReceiptRow
        Inherits DataRow
        Public Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Public Class Trucks
    Inherits DataSet
    ''' <summary>
    ''' Tables.Add(name) creates and returns an empty untyped table with no columns. Field
    ''' initializers run inside the DataSet constructor after the base constructor, so Tables
    ''' already exists here.
    ''' </summary>
    Public ReadOnly tblTruck As DataTable = Tables.Add("tblTruck")
End Class

Public Class InvPayments
    Inherits DataSet
    ''' <summary>
    ''' Same pattern: a bare named table whose columns come from whatever fills it.
    ''' </summary>
    Public ReadOnly tblInvPayment As DataTable = Tables.Add("tblInvPayment")
End Class

Public Class InvoicesByJob
    Inherits DataSet
    ''' <summary>
    ''' These three bare tables share names with the typed tables in Invoices, Bids and Companies,
    ''' but they are separate objects with no columns until filled.
    ''' </summary>
    Public ReadOnly tblInvoice As DataTable = Tables.Add("tblInvoice")
    Public ReadOnly tblBid As DataTable = Tables.Add("tblBid")
    Public ReadOnly tblCust As DataTable = Tables.Add("tblCust")
End Class

' The tables of the load ticket report (Report.ProcessTicketReport).
Public Class Ticket_Dataset
    Inherits DataSet
    ''' <summary>
    ''' Reuses the Tickets row class but declares only five columns, none marked "+", so this table
    ''' has no identity column or primary key. Row properties such as JobDate or MaterialRate fail
    ''' on its rows because those columns are absent.
    ''' </summary>
    Public ReadOnly tblTicket As New TypedTable(Of Tickets.tblTicketRow)(Me, "tblTicket", "Ticket_ID:Int32 Company_ID:Int32 Driver_ID:Int32 Pit_ID:Int32 TypeofLoad:Int32")
    ''' <summary>
    ''' The remaining four tables are bare and untyped; their columns come from whatever fills them.
    ''' </summary>
    Public ReadOnly tblDriver As DataTable = Tables.Add("tblDriver")
    Public ReadOnly tblMaterial As DataTable = Tables.Add("tblMaterial")
    Public ReadOnly tblCust As DataTable = Tables.Add("tblCust")
    Public ReadOnly tblPit As DataTable = Tables.Add("tblPit")
End Class
