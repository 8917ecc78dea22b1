' Instantiable row over its abstract base, excluded when PocketPC is defined.
#If Not PocketPC Then
Public Class tblConfigRow
    Inherits tblConfigRow_Base

    Public Sub New()
        MyBase.New()
    End Sub
End Class
#End If
