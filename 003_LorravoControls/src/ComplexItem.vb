' Pairs a display string with an integer ID and any object, so a list shows the text while callers
' read the ID and object.
Option Explicit On 
Option Strict On

Public Class ComplexItem
    Private _Display As String
    Public ID As Integer
    Public Item As Object

    Public Sub New(ByVal display As String, ByVal ID As Integer, ByVal item As Object)
        _Display = display
        Me.ID = ID
        Me.Item = item
    End Sub

    ' Override the default ToString Method
    Public Overrides Function ToString() As String
        Return _Display
    End Function

End Class 'ComplexItem
