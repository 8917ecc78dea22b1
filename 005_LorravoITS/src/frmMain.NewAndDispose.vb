' Sets up and tears down the main form: the constructor builds its designer controls, and Dispose
' frees the component container only on explicit disposal, then lets the base form clean up.
Imports Lorravo.ITS.ITSDB
Imports Lorravo.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every instance of this form uses the same licensing object.
    ''' </summary>
    Public Shared license As New Licensing.Licensing

    Private debugMode As Boolean = True
    Private hasChanges As Boolean = False
    Private sProduct As String = "ITS"
    Private sVersion As String = Application.ProductVersion
    Private isNewBid As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents sbMain As System.Windows.Forms.StatusBar

End Class
