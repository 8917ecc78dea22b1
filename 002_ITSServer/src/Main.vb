Module Main

    Public Sub Main()

    End Sub
End Module
