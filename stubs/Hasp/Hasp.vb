' Stands in for the HASP dongle API (the vendor module over the native HASP driver) that
' Licensing.vb calls. No dongle is present: CheckHasp is False and every request fails.
Public Structure HaspBuffer
    Public txt As String
End Structure

Public Module HaspApi
    Public Service, SeedCode, LptNum, Passw1, Passw2, p1, p2, p3, p4 As Integer
    Public MemoHaspBuffer As HaspBuffer

    Public Sub SetArgs()
    End Sub

    Public Function CheckHasp() As Boolean
        Return False
    End Function

    Public Function HasMemory() As Boolean
        Return False
    End Function

    Public Function IsHASP4Net() As Boolean
        Return False
    End Function

    ' Status in p3: -1, no dongle found.
    Public Sub hasp(ByVal service As Integer, ByVal seedCode As Integer, ByVal lptNum As Integer, ByVal passw1 As Integer, ByVal passw2 As Integer, ByRef p1 As Integer, ByRef p2 As Integer, ByRef p3 As Integer, ByRef p4 As Integer)
        p3 = -1
    End Sub

    Public Sub ReadHaspBlock(ByVal service As Integer, ByRef buffer As HaspBuffer, ByVal size As Integer)
        buffer.txt = ""
    End Sub
End Module
