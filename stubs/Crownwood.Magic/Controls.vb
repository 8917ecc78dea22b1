' Stand-in for the Crownwood DotNetMagic library's tab controls (Crownwood.Magic.Controls.TabControl
' and TabPage), built on the WinForms TabControl/TabPage so the pages really switch. Only the members
' the ITS main window calls: TabPage.Title, TabControl.SelectedTab and the SelectionChanged event.
Namespace Crownwood.Magic.Controls

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl

        Public Event SelectionChanged As EventHandler

        Public Shadows Property SelectedTab As TabPage
            Get
                Return CType(MyBase.SelectedTab, TabPage)
            End Get
            Set(ByVal value As TabPage)
                MyBase.SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectionChanged(Me, e)
        End Sub
    End Class
End Namespace
