
''' <summary>
''' Concrete row type that the journal-entry collection creates when mapping records.
''' </summary>
Public Class tblGLJournalEntriesRow
	
	Inherits tblGLJournalEntriesRow_Base
	
End Class
