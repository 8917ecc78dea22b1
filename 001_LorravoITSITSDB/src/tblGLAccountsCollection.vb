''' <summary>
''' Only code in this assembly can construct it, and the inherited methods run all tblGLAccounts SQL
''' through the database it is given.
''' </summary>
Public Class tblGLAccountsCollection
    Inherits tblGLAccountsCollection_Base

    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub
End Class
