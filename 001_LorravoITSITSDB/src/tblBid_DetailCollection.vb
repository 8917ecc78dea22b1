''' <summary>
''' Concrete bid detail collection; all of its behaviour comes from tblBid_DetailCollection_Base.
''' </summary>
Public Class tblBid_DetailCollection
    Inherits tblBid_DetailCollection_Base

    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub
End Class
