Imports System
Imports System.Text


''' <summary>
''' Plain holder for one tblGLAccounts record. All three text fields start as Nothing and are
''' not validated.
''' </summary>
Public MustInherit Class tblGLAccountsRow_Base
	
	Private _accountID As Integer
	Private _accountDescription As String
	Private _accountName As String
	Private _accountNum As String
	
	''' <summary>
	''' Members
	''' </summary>
	Public Property AccountID() As Integer
		Get
			Return Me._accountID
		End Get
		Set
			Me._accountID = Value
		End Set
	End Property
	
	Public Property AccountDescription() As String
		Get
			Return Me._accountDescription
		End Get
		Set
			Me._accountDescription = Value
		End Set
	End Property
	
	Public Property AccountName() As String
		Get
			Return Me._accountName
		End Get
		Set
			Me._accountName = Value
		End Set
	End Property
	
	Public Property AccountNum() As String
		Get
			Return Me._accountNum
		End Get
		Set
			Me._accountNum = Value
		End Set
	End Property
	
	''' <summary>
	''' Methods
	''' </summary>
	Public Overrides Function ToString() As String
		' Seeding the builder with GetType.Name gives the derived class's name, never
		' tblGLAccountsRow_Base, because a MustInherit class cannot be the runtime type of an
		' object. The result reads like "Name:  AccountID=5  AccountDescription=...".
		Dim objStrBuild As System.Text.StringBuilder = New System.Text.StringBuilder(Me.GetType.Name)
		Call objStrBuild.Append(":")
		
		Call objStrBuild.Append("  AccountID=")
		' AccountID is an Integer, so an unset record prints 0 here.
		Call objStrBuild.Append(Me.AccountID)
		Call objStrBuild.Append("  AccountDescription=")
		' Appending a Nothing string adds no text, so an unset description leaves its label
		' followed directly by the next label's two spaces.
		Call objStrBuild.Append(Me.AccountDescription)
		Call objStrBuild.Append("  AccountName=")
		Call objStrBuild.Append(Me.AccountName)
		Call objStrBuild.Append("  AccountNum=")
		Call objStrBuild.Append(Me.AccountNum)
		
		Return objStrBuild.ToString
	End Function
	
End Class
