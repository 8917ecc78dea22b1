' Holds one bid detail record in memory as typed fields: identifiers, a type, several money rates
' each paired with a unit string, a material code, miles and a trucking tax flag. Most fields are
' plain values that default to 0 or Nothing. Rate2 and TaxTrucking carry a separate null flag
' each, so a missing value differs from 0 or False. ToString prints every field on one line and
' shows flagged fields as <NULL>. The abstract base holds all of this, and the empty derived class
' is the type that code can actually create.
Option Strict On
Option Explicit On

Imports System
Imports System.Text


''' <summary>
''' MustInherit, so code cannot create this type directly; it is always used through a subclass such
''' as tblBid_DetailRow.
''' </summary>
Public MustInherit Class tblBid_DetailRow_Base

   Private _bid_Detail_ID As Int32
   Private _bid_ID As Int32
   Private _type As String
   Private _materialRate As Decimal
   Private _rate2 As Decimal
   ''' <summary>
   ''' Starts True, so a new row reports Rate2 as null until a value is assigned.
   ''' </summary>
   Private _rate2Null As Boolean = true
   Private _miles As Int32
   Private _driverRate As Decimal
   Private _materialCode As Int32
   Private _truckRate As Decimal
   Private _oTRate As Decimal
   Private _brokerRate As Decimal
   Private _taxTrucking As Boolean
   ''' <summary>
   ''' Starts True for the same reason as _rate2Null, so TaxTrucking counts as null on a new row.
   ''' </summary>
   Private _taxTruckingNull As Boolean = true
   Private _materialRateUnit As String
   Private _driverRateUnit As String
   Private _truckRateUnit As String
   Private _oTRateUnit As String
   Private _brokerRateUnit As String

   Public Sub New()
   End Sub

   Public Property Bid_Detail_ID As Int32
      Get
         Return _bid_Detail_ID
      End Get
      Set
         _bid_Detail_ID = value
      End Set
   End Property

   Public Property Bid_ID As Int32
      Get
         Return _bid_ID
      End Get
      Set
         _bid_ID = value
      End Set
   End Property

   Public Property Type As String
      Get
         Return _type
      End Get
      Set
         _type = value
      End Set
   End Property

   Public Property MaterialRate As Decimal
      Get
         Return _materialRate
      End Get
      Set
         _materialRate = value
      End Set
   End Property

   Public Property Rate2 As Decimal
      Get
         ' Callers must check IsRate2Null first, because reading a null Rate2 throws instead of
         ' returning a default.
         If _rate2Null Then
            Throw New InvalidOperationException("Cannot get value because it is DBNull.")
         Else
            Return _rate2
         End If
      End Get
      Set
         ' Any assignment, even 0, marks the value as present.
         _rate2Null = False
         _rate2 = value
      End Set
   End Property

   Public Property IsRate2Null As Boolean
      Get
         Return _rate2Null
      End Get
      Set
         ' Setting this to True does not clear _rate2. Setting it to False without assigning Rate2
         ' exposes whatever is stored, which is 0 on a new row.
         _rate2Null = value
      End Set
   End Property

   Public Property Miles As Int32
      Get
         Return _miles
      End Get
      Set
         _miles = value
      End Set
   End Property

   Public Property DriverRate As Decimal
      Get
         Return _driverRate
      End Get
      Set
         _driverRate = value
      End Set
   End Property

   Public Property MaterialCode As Int32
      Get
         Return _materialCode
      End Get
      Set
         _materialCode = value
      End Set
   End Property

   Public Property TruckRate As Decimal
      Get
         Return _truckRate
      End Get
      Set
         _truckRate = value
      End Set
   End Property

   Public Property OTRate As Decimal
      Get
         Return _oTRate
      End Get
      Set
         _oTRate = value
      End Set
   End Property

   Public Property BrokerRate As Decimal
      Get
         Return _brokerRate
      End Get
      Set
         _brokerRate = value
      End Set
   End Property

   Public Property TaxTrucking As Boolean
      Get
         If _taxTruckingNull Then
            ' Reading a null TaxTrucking throws, so check IsTaxTruckingNull before reading it.
            Throw New InvalidOperationException("Cannot get value because it is DBNull.")
         Else
            Return _taxTrucking
         End If
      End Get
      Set
         _taxTruckingNull = False
         _taxTrucking = value
      End Set
   End Property

   Public Property IsTaxTruckingNull As Boolean
      Get
         Return _taxTruckingNull
      End Get
      Set
         ' As with IsRate2Null, this only toggles the flag. Setting False on a new row makes
         ' TaxTrucking read False.
         _taxTruckingNull = value
      End Set
   End Property

   Public Property MaterialRateUnit As String
      Get
         Return _materialRateUnit
      End Get
      Set
         _materialRateUnit = value
      End Set
   End Property

   Public Property DriverRateUnit As String
      Get
         Return _driverRateUnit
      End Get
      Set
         _driverRateUnit = value
      End Set
   End Property

   Public Property TruckRateUnit As String
      Get
         Return _truckRateUnit
      End Get
      Set
         _truckRateUnit = value
      End Set
   End Property

   Public Property OTRateUnit As String
      Get
         Return _oTRateUnit
      End Get
      Set
         _oTRateUnit = value
      End Set
   End Property

   Public Property BrokerRateUnit As String
      Get
         Return _brokerRateUnit
      End Get
      Set
         _brokerRateUnit = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      
      ' GetType returns the runtime type, so a tblBid_DetailRow instance prints
      ' "tblBid_DetailRow:" even though this code is in the base.
      Dim builder As New StringBuilder(Me.GetType.Name)
      builder.Append(":")
         
         builder.Append("  Bid_Detail_ID=")
         builder.Append(Bid_Detail_ID)
         
         builder.Append("  Bid_ID=")
         builder.Append(Bid_ID)
         
         builder.Append("  Type=")
         builder.Append(Type)
         
         builder.Append("  MaterialRate=")
         builder.Append(MaterialRate)
         
         builder.Append("  Rate2=")
         ' Tests the flag instead of reading Rate2, because the getter would throw here. A new row
         ' prints "Rate2=<NULL>".
         If IsRate2Null Then
            builder.Append("<NULL>")
         Else
            builder.Append(Rate2)
         End If
         
         builder.Append("  Miles=")
         builder.Append(Miles)
         
         builder.Append("  DriverRate=")
         builder.Append(DriverRate)
         
         builder.Append("  MaterialCode=")
         builder.Append(MaterialCode)
         
         builder.Append("  TruckRate=")
         builder.Append(TruckRate)
         
         builder.Append("  OTRate=")
         builder.Append(OTRate)
         
         builder.Append("  BrokerRate=")
         builder.Append(BrokerRate)
         
         builder.Append("  TaxTrucking=")
         If IsTaxTruckingNull Then
            builder.Append("<NULL>")
         Else
            ' A Boolean appends as "True" or "False".
            builder.Append(TaxTrucking)
         End If
         
         builder.Append("  MaterialRateUnit=")
         ' Unset string fields are Nothing and append no text, so a new row ends with
         ' "MaterialRateUnit=  DriverRateUnit=" and so on, with empty values.
         builder.Append(MaterialRateUnit)
         
         builder.Append("  DriverRateUnit=")
         builder.Append(DriverRateUnit)
         
         builder.Append("  TruckRateUnit=")
         builder.Append(TruckRateUnit)
         
         builder.Append("  OTRateUnit=")
         builder.Append(OTRateUnit)
         
         builder.Append("  BrokerRateUnit=")
         builder.Append(BrokerRateUnit)
         
      Return builder.ToString

   End Function 'ToString

End Class 'tblBid_DetailRow_Base

'''<summary>
'''This is a simple, non-abstract class. 
'''</summary>
Public Class tblBid_DetailRow
   Inherits tblBid_DetailRow_Base

   ''' <summary>
   ''' Exists only so code can create instances. It adds no members to the base.
   ''' </summary>
   Public Sub New()
   End Sub

End Class 'tblBid_DetailRow
