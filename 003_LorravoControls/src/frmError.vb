' Shows an exception and its inner exceptions as a list of messages on a form that the OK button
' closes.
Option Strict On
Imports System.Windows.Forms

Public Class frmError

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub DisplayError(ByRef e As Exception)
        lblErrorDetails.Text = "Error Details:" & ControlChars.NewLine & EnumException(e)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Recurses through InnerException with one message per line; a Nothing exception ends the
    ''' chain and adds nothing.
    ''' </summary>
    Private Function EnumException(ByRef e As Exception) As String
        If Not e Is Nothing Then
            Return e.Message & ControlChars.NewLine & EnumException(e.InnerException)
        End If
    End Function

    Private Sub btnErrorOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErrorOkay.Click
        Me.Close()
    End Sub
End Class
