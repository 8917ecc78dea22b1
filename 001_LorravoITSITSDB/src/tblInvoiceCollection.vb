Imports System.Data.SqlClient


''' <summary>
''' Concrete invoice collection. The constructor is Friend, so it can only be created inside
''' this assembly.
''' </summary>
Public Class tblInvoiceCollection
	Inherits tblInvoiceCollection_Base
	
	Friend Sub New(ByVal db As Global.Lorravo.ITS.ITSDB.ITSDB)
		MyBase.New(db)
	End Sub
	
End Class
