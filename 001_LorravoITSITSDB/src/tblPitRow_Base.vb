''' <summary>
''' Holds one tblPit record as an integer key and eight strings, each a field behind a get/set
''' property with no checks. tblPitCollection_Base.MapRecords fills every property from a reader,
''' and MapRow fills only the non-null DataRow columns. Insert and Update send the eight strings as
''' parameters, and Insert then writes the database-assigned identity into Pit_ID. ToString joins
''' all nine values into one line for display.
''' </summary>
Public MustInherit Class tblPitRow_Base
	
	''' <summary>
	''' Stays 0 on a new object until Insert or a read sets it; Update and DeleteByPrimaryKey find
	''' the database row by this value.
	''' </summary>
	Private _pit_ID As Integer
	''' <summary>
	''' Strings start as Nothing; MapRecords turns a DBNull column into an empty string, while
	''' MapRow leaves a null column as Nothing.
	''' </summary>
	Private _pitName as String
	Private _address1 as String
   Private _address2 As String
   Private _city As String
	''' <summary>
	''' Length is not checked here, although the DataTable from CreateDataTable limits State to 2
	''' characters.
	''' </summary>
	Private _state as String
	Private _zip as String
	Private _phone as String
	Private _contact As String
	
	Public Property Pit_ID() As Integer
		Get
			Return _pit_ID
		End Get
		Set(Value as Integer)
			_pit_ID = Value
		End Set
   End Property

   Public Property PitName() As String
      Get
         Return _pitName
      End Get
      Set(ByVal Value As String)
         _pitName = Value
      End Set
   End Property

   Public Property Address1() As String
      Get
         Return _address1
      End Get
      Set(ByVal Value As String)
         _address1 = Value
      End Set
   End Property

   Public Property Address2() As String
      Get
         Return _address2
      End Get
      Set(ByVal Value As String)
         _address2 = Value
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

   Public Property Phone() As String
      Get
         Return _phone
      End Get
      Set(ByVal Value As String)
         _phone = Value
      End Set
   End Property

	Public Property Contact() As String
		Get
			Return _contact
		End Get
		Set(ByVal Value As String)
			_contact = Value
		End Set
   End Property

   Public Overrides Function ToString() As String
      ' GetType().Name gives the runtime type, so a tblPitRow prints "tblPitRow:  Pit_ID=4
      ' PitName=North ..."; a Nothing field prints as empty text.
      Dim sb As New System.Text.StringBuilder(Me.GetType().Name)
      sb.Append(":")
      sb.Append("  Pit_ID=")
      sb.Append(Me.Pit_ID)
      sb.Append("  PitName=")
      sb.Append(Me.PitName)
      sb.Append("  Address1=")
      sb.Append(Me.Address1)
      sb.Append("  Address2=")
      sb.Append(Me.Address2)
      sb.Append("  City=")
      sb.Append(Me.City)
      sb.Append("  State=")
      sb.Append(Me.State)
      sb.Append("  Zip=")
      sb.Append(Me.Zip)
      sb.Append("  Phone=")
      sb.Append(Me.Phone)
      sb.Append("  Contact=")
      sb.Append(Me.Contact)

      Return sb.ToString()
   End Function

End Class
