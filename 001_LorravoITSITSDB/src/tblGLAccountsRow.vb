
''' <summary>
''' Empty subclass of tblGLAccountsRow_Base; every member comes from that base class.
''' </summary>
Public Class tblGLAccountsRow
	
	Inherits tblGLAccountsRow_Base
	
End Class
