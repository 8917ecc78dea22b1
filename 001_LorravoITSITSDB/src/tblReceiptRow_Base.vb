'   This class is meant to be overridden to add additional
'	  functionality.  Therefore, do not modify this file.
Imports System.Text

Imports System.Data.SqlClient

''' <summary>
''' Holds the values of one receipt in private fields, each reached through a matching public
''' property whose getter returns the field and whose setter stores the given value without any
''' check, so negative amounts or mismatched totals are accepted as given.
''' </summary>
Public MustInherit Class tblReceiptRow_Base
	
#Region "Variables"
	''' <summary>
	''' Value-type fields start at zero until set, so an unset row reports 0 for every ID, check
	''' number and amount.
	''' </summary>
	Private _receipt_ID As Integer
	Private _checkNum As Integer
	''' <summary>
	''' DepositDate keeps DateTime's default value (DateTime.MinValue) until a caller assigns a real
	''' date.
	''' </summary>
	Private _depositDate As DateTime
	Private _company_ID As Integer
	Private _paymentAmount As Decimal
	Private _unallocatedPayment As Decimal
	Private _unallocatedAR As Decimal
	Private _unallocatedARDiscount As Decimal
	Private _aRAmount As Decimal
	Private _aRDiscountAmount As Decimal
	Private _serviceChargeAmount As Decimal
	Private _gLAmount1 As Decimal
	Private _gLAmount2 As Decimal
	''' <summary>
	''' The two account strings start as Nothing, unlike the numeric fields, so code reading them
	''' must allow for a missing value.
	''' </summary>
	Private _gLAccount1 As String
	Private _gLAccount2 As String
#End Region
	
#Region "Constructors"
    ''' <summary>
    ''' Sets nothing itself, so a new row keeps all the defaults above until its properties are
    ''' assigned.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region
	
#Region "Methods"
	''' <summary>
	''' Builds one line listing every property as Name=value in declaration order, each pair
	''' preceded by two spaces, such as "tblReceiptRow:  Receipt_ID=0  CheckNum=0 ..." for a new
	''' row.
	''' </summary>
	Public Overrides Function ToString() As String
		' Uses the runtime type's name rather than a fixed name, so an instance of the derived
		' class prints "tblReceiptRow" instead of the base name.
		Dim result As New StringBuilder(Me.GetType.Name)
		result.Append(":")
		result.Append("  Receipt_ID=")
		result.Append(Receipt_ID)
		result.Append("  CheckNum=")
		result.Append(CheckNum)
		result.Append("  DepositDate=")
		' The date and the decimal amounts are turned into text with the current culture's
		' formatting, so the output can differ between machines.
		result.Append(DepositDate)
		result.Append("  Company_ID=")
		result.Append(Company_ID)
		result.Append("  PaymentAmount=")
		result.Append(PaymentAmount)
		result.Append("  UnallocatedPayment=")
		result.Append(UnallocatedPayment)
		result.Append("  UnallocatedAR=")
		result.Append(UnallocatedAR)
		result.Append("  UnallocatedARDiscount=")
		result.Append(UnallocatedARDiscount)
		result.Append("  ARAmount=")
		result.Append(ARAmount)
		result.Append("  ARDiscountAmount=")
		result.Append(ARDiscountAmount)
		result.Append("  ServiceChargeAmount=")
		result.Append(ServiceChargeAmount)
		result.Append("  GLAmount1=")
		result.Append(GLAmount1)
		result.Append("  GLAmount2=")
		result.Append(GLAmount2)
		result.Append("  GLAccount1=")
		' StringBuilder appends nothing for a Nothing string, so an unset account shows as
		' "GLAccount1=" followed directly by the next label.
		result.Append(GLAccount1)
		result.Append("  GLAccount2=")
		result.Append(GLAccount2)
		Return result.ToString
	End Function
#End Region
	
#Region "Properties"
	''' <summary>
	''' Every property below follows the same pattern: the getter returns its private field and the
	''' setter overwrites it, with no side effects on the other fields.
	''' </summary>
	Public Property Receipt_ID() As Integer
		Get
			Return _receipt_ID
		End Get
		Set(Byval Value As Integer)
						_receipt_ID = Value
		End Set
	End Property

	Public Property CheckNum() As Integer
		Get
			Return _checkNum
		End Get
		Set(Byval Value As Integer)
						_checkNum = Value
		End Set
	End Property

	Public Property DepositDate() As DateTime
		Get
			Return _depositDate
		End Get
		Set(Byval Value As DateTime)
						_depositDate = Value
		End Set
	End Property

	Public Property Company_ID() As Integer
		Get
			Return _company_ID
		End Get
		Set(Byval Value As Integer)
						_company_ID = Value
		End Set
	End Property

	Public Property PaymentAmount() As Decimal
		Get
			Return _paymentAmount
		End Get
		Set(Byval Value As Decimal)
						_paymentAmount = Value
		End Set
	End Property

	Public Property UnallocatedPayment() As Decimal
		Get
			Return _unallocatedPayment
		End Get
		Set(Byval Value As Decimal)
						_unallocatedPayment = Value
		End Set
	End Property

	Public Property UnallocatedAR() As Decimal
		Get
			Return _unallocatedAR
		End Get
		Set(Byval Value As Decimal)
						_unallocatedAR = Value
		End Set
	End Property

	Public Property UnallocatedARDiscount() As Decimal
		Get
			Return _unallocatedARDiscount
		End Get
		Set(Byval Value As Decimal)
						_unallocatedARDiscount = Value
		End Set
	End Property

	Public Property ARAmount() As Decimal
		Get
			Return _aRAmount
		End Get
		Set(Byval Value As Decimal)
						_aRAmount = Value
		End Set
	End Property

	Public Property ARDiscountAmount() As Decimal
		Get
			Return _aRDiscountAmount
		End Get
		Set(Byval Value As Decimal)
						_aRDiscountAmount = Value
		End Set
	End Property

	Public Property ServiceChargeAmount() As Decimal
		Get
			Return _serviceChargeAmount
		End Get
		Set(Byval Value As Decimal)
						_serviceChargeAmount = Value
		End Set
	End Property

	Public Property GLAmount1() As Decimal
		Get
			Return _gLAmount1
		End Get
		Set(Byval Value As Decimal)
						_gLAmount1 = Value
		End Set
	End Property

	Public Property GLAmount2() As Decimal
		Get
			Return _gLAmount2
		End Get
		Set(Byval Value As Decimal)
						_gLAmount2 = Value
		End Set
	End Property

	Public Property GLAccount1() As String
		Get
			Return _gLAccount1
		End Get
		Set(Byval Value As String)
						_gLAccount1 = Value
		End Set
	End Property

	Public Property GLAccount2() As String
		Get
			Return _gLAccount2
		End Get
		Set(Byval Value As String)
						_gLAccount2 = Value
		End Set
	End Property

#End Region
	
End Class
