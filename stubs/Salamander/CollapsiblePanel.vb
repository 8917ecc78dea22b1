' Stand-in for the Salamander.Windows.Forms collapsible panels (CollapsiblePanel, CollapsiblePanelBar,
' PanelState) that the backup window's designer sets up, built on WinForms panels. Only the members
' frmBackup.Designer.vb sets; the panel paints its title text, nothing collapses.
Namespace Salamander.Windows.Forms

    Public Enum PanelState
        Expanded
        Collapsed
    End Enum

    Public Class CollapsiblePanel
        Inherits Panel

        Public Property StartColour As Color
        Public Property EndColour As Color
        Public Property Image As Image
        Public Property PanelState As PanelState
        Public Property TitleFont As Font = New Font("Tahoma", 9)
        Public Property TitleFontColour As Color = Color.Navy
        Public Property TitleText As String = ""

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using b As New SolidBrush(TitleFontColour)
                e.Graphics.DrawString(TitleText, TitleFont, b, 4, 4)
            End Using
        End Sub
    End Class

    Public Class CollapsiblePanelBar
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        Public Property Border As Integer
        Public Property Spacing As Integer

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
