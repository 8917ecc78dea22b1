''' <summary>
''' Concrete pit row type that tblPitCollection_Base creates, fills and returns; all members come
''' from tblPitRow_Base.
''' </summary>
Public Class tblPitRow
	Inherits tblPitRow_Base
End Class
