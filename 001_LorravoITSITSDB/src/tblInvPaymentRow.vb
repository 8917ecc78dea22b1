''' <summary>
''' Holds the column values of one invoice payment record as plain read/write properties with no
''' validation, and renders them as a single diagnostic line; the empty derived class below is the
''' concrete type callers create.
''' </summary>
Public MustInherit Class tblInvPaymentRow_Base

	#Region "Member Variables"
	''' <summary>
	''' Every field starts at its type default (0, False, DateTime.MinValue) until set, so a zero or
	''' minimum date cannot be told apart from a value that was never assigned.
	''' </summary>
	Private _invPayment_ID As Integer
	Private _invoiceNum As Integer
	Private _paymentRN As Integer
	Private _paymentDate As DateTime
	Private _paymentAmount As Decimal
	Private _discountTaken As Decimal
	Private _checkNum As Integer
	Private _isCredit As Boolean
	Private _customerID As Integer
	#End Region 

	Public Property InvPayment_ID() As Integer
		Get
			Return _invPayment_ID
		End Get
		Set(Value As Integer)
			_invPayment_ID = Value
		End Set
	End Property
	
	Public Property InvoiceNum() As Integer
		Get
			Return _invoiceNum
		End Get
		Set(Value As Integer)
			_invoiceNum = Value
		End Set
	End Property
	
	Public Property PaymentRN() As Integer
		Get
			Return _paymentRN
		End Get
		Set(Value As Integer)
			_paymentRN = Value
		End Set
	End Property
	
	Public Property PaymentDate() As DateTime
		Get
			Return _paymentDate
		End Get
		Set(Value As DateTime)
			_paymentDate = Value
		End Set
	End Property
	
	Public Property PaymentAmount() As Decimal
		Get
			Return _paymentAmount
		End Get
		Set(Value As Decimal)
			_paymentAmount = Value
		End Set
	End Property
	
	Public Property DiscountTaken() As Decimal
		Get
			Return _discountTaken
		End Get
		Set(Value As Decimal)
			_discountTaken = Value
		End Set
	End Property
	
	Public Property CheckNum() As Integer
		Get
			Return _checkNum
		End Get
		Set(Value As Integer)
			_checkNum = Value
		End Set
	End Property
	
	Public Property IsCredit() As Boolean
		Get
			Return _isCredit
		End Get
		Set(Value As Boolean)
			_isCredit = Value
		End Set
	End Property
	
	Public Property CustomerID() As Integer
		Get
			Return _customerID
		End Get
		Set(Value As Integer)
			_customerID = Value
		End Set
	End Property
	
	Public Overrides Function ToString() As String
		' Starting from GetType().Name makes an instance of the derived class print its own name,
		' e.g. "tblInvPaymentRow:  InvPayment_ID=7  InvoiceNum=1001  ..." with two spaces before
		' each field.
		Dim results As New System.Text.StringBuilder(Me.GetType().Name)
		results.Append(":")
		results.Append("  InvPayment_ID=")
		results.Append(InvPayment_ID)
		results.Append("  InvoiceNum=")
		results.Append(InvoiceNum)
		results.Append("  PaymentRN=")
		results.Append(PaymentRN)
		results.Append("  PaymentDate=")
		' The date and the decimal amounts are formatted with the current culture, so this text
		' suits logs and display but should not be parsed back into values.
		results.Append(PaymentDate)
		results.Append("  PaymentAmount=")
		results.Append(PaymentAmount)
		results.Append("  DiscountTaken=")
		results.Append(DiscountTaken)
		results.Append("  CheckNum=")
		results.Append(CheckNum)
		results.Append("  IsCredit=")
		' Booleans append as True or False.
		results.Append(IsCredit)
		results.Append("  CustomerID=")
		results.Append(CustomerID)
		Return results.ToString()
	End Function

End Class


''' <summary>
''' This class is an auto-generated extension to the tblInvPaymentRow_Base 
''' class which provides storage and override capabilities.
''' </summary>
Public Class tblInvPaymentRow
	Inherits tblInvPaymentRow_Base


 End Class
