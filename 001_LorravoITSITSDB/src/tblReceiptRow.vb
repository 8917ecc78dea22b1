''' <summary>
''' Concrete receipt row class whose stored values and text output all come from tblReceiptRow_Base.
''' </summary>
Public Class tblReceiptRow
	Inherits tblReceiptRow_Base
End Class
