Imports System
Imports System.Text


''' <summary>
''' Plain holder for one tblGLJournalEntries record. It does no validation; the collection
''' classes fill and read it.
''' </summary>
Public MustInherit Class tblGLJournalEntriesRow_Base
	
	Private _transactionID As Integer
	''' <summary>
	''' A Date field starts at Date.MinValue (1 January of year 1, midnight) until it is set. Code
	''' cannot tell that default apart from a real date that was set.
	''' </summary>
	Private _transactionDate As Date
	Private _accountID As Integer
	Private _amount As Decimal
	''' <summary>
	''' Exported starts as False, so a new entry counts as not exported until this flag is set.
	''' </summary>
	Private _exported As Boolean
	
	''' <summary>
	''' Members
	''' </summary>
	Public Property TransactionID() As Integer
		Get
			Return Me._transactionID
		End Get
		Set
			Me._transactionID = Value
		End Set
	End Property
	
	Public Property TransactionDate() As Date
		Get
			Return Me._transactionDate
		End Get
		Set
			Me._transactionDate = Value
		End Set
	End Property
	
	Public Property AccountID() As Integer
		Get
			Return Me._accountID
		End Get
		Set
			Me._accountID = Value
		End Set
	End Property
	
	Public Property Amount() As Decimal
		Get
			Return Me._amount
		End Get
		Set
			Me._amount = Value
		End Set
	End Property
	
	Public Property Exported() As Boolean
		Get
			Return Me._exported
		End Get
		Set
			Me._exported = Value
		End Set
	End Property
	
	''' <summary>
	''' Methods
	''' </summary>
	Public Overrides Function ToString() As String
		' GetType.Name yields the derived class's name, because this MustInherit base is never an
		' object's runtime type. The text reads like "Name:  TransactionID=7
		' TransactionDate=...".
		Dim objStrBuild As System.Text.StringBuilder = New System.Text.StringBuilder(Me.GetType.Name)
		Call objStrBuild.Append(":")
		
		Call objStrBuild.Append("  TransactionID=")
		Call objStrBuild.Append(Me.TransactionID)
		Call objStrBuild.Append("  TransactionDate=")
		' Date has no dedicated StringBuilder.Append overload, so it goes through Append(Object)
		' and its ToString. The date text therefore follows the current culture's format.
		Call objStrBuild.Append(Me.TransactionDate)
		Call objStrBuild.Append("  AccountID=")
		Call objStrBuild.Append(Me.AccountID)
		Call objStrBuild.Append("  Amount=")
		' Decimal text also follows the current culture, so the decimal separator can be a comma
		' on some machines.
		Call objStrBuild.Append(Me.Amount)
		Call objStrBuild.Append("  Exported=")
		' The Boolean is appended as True or False.
		Call objStrBuild.Append(Me.Exported)
		
		Return objStrBuild.ToString
	End Function
	
End Class
