' Concrete subclass of tblGLJournalEntriesCollection_Base whose Friend constructor only passes the
' ITSDB to its base.
Imports System.Data.SqlClient


Public Class tblGLJournalEntriesCollection
	Inherits tblGLJournalEntriesCollection_Base
	
	Friend Sub New(ByVal db As Global.Lorravo.ITS.ITSDB.ITSDB)
		MyBase.New(db)
	End Sub
	
End Class
