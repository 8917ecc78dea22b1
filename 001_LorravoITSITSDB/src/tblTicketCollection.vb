''' <summary>
''' Collection class that passes the ITSDB object it is given to tblTicketCollection_Base.
''' </summary>
Public Class tblTicketCollection
    Inherits tblTicketCollection_Base
    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub

End Class
