''' <summary>
''' Concrete material row type; all fields and ToString come from tblMaterialRow_Base.
''' </summary>
Public Class tblMaterialRow
	Inherits tblMaterialRow_Base
End Class
