' Concrete data access class for tblPit rows; its Friend constructor only hands the database to
' the base class.
Imports System.Data.SqlTypes

Public Class tblPitCollection
	Inherits tblPitCollection_Base
	
	Friend Sub New(ByVal db As ITSDB)
		MyBase.New(db)
	End Sub
End Class
