' Exposes an assembly-only constructor passing its ITSDB argument to the base.
Imports System.Data.SqlTypes

Public Class tblDriverCollection
	Inherits tblDriverCollection_Base

	Friend Sub New(db As ITSDB)
		MyBase.New(db)
	End Sub
End Class
