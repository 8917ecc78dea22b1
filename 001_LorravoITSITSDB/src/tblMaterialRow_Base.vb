''' <summary>
''' Holds one material record as an integer ID and a string name in plain get/set properties, and
''' ToString renders both values for display.
''' </summary>
Public MustInherit Class tblMaterialRow_Base
	
	Private _material_ID as Integer
	Private _material as String
	
	Public Property Material_ID() As Integer
		Get
			Return _material_ID
		End Get
		Set(Value as Integer)
			_material_ID = Value
		End Set
	End Property

	Public Property Material() As String
		Get
			Return _material
		End Get
		Set(Value as String)
			_material = Value
		End Set
	End Property

	''' <summary>
	''' Example: ID 3 and name Sand give "tblMaterialRow:  Material_ID=3  Material=Sand"; a Nothing
	''' name leaves the text after "Material=" empty.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim sb As New System.Text.StringBuilder(Me.GetType().Name)
		sb.Append(":")
		sb.Append("  Material_ID=")
		sb.Append(Me.Material_ID)
		sb.Append("  Material=")
		sb.Append(Me.Material)

		Return sb.ToString()
	End Function

End Class
