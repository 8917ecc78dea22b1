''' <summary>
''' Collection over an ITSDB, constructible only inside its own assembly.
''' </summary>
Public Class tblCustCollection
    Inherits tblCustCollection_Base

    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub
End Class
