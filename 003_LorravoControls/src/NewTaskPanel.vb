' Stacks SubPanels in a vertical column and forwards their button clicks. AddPanel creates,
' registers and adds each one, and every invalidation lays them out top to bottom. GetControlValue
' asks each panel in turn for a named control's value, and ClearPanel removes and disposes them.
Imports System.Windows.Forms

Public Class NewTaskPanel
    Public Event OnButtonClick(ByVal name As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private panels As New ArrayList
    Private heights As New ArrayList

    Public Function AddPanel(ByVal title As String, ByVal fillsSpace As Boolean) As SubPanel
        Dim p As New SubPanel
        ' panels keeps insertion order, which is the top-to-bottom order the layout uses.
        panels.Add(p)
        heights.Add(fillsSpace)
        p.Title = title
        Me.Controls.Add(p)
        AddHandler p.OnButtonClick, AddressOf ButtonClicked
        Return p
    End Function

    Public Sub ClearPanel()
        For Each p As SubPanel In panels
            If p.Name = "lblNewRecord" Then
            ElseIf p.Name = "Label1" Then
            ElseIf p.Name = "Label2" Then
            Else
                Me.Controls.Remove(p)
                RemoveHandler p.OnButtonClick, AddressOf ButtonClicked
                ' A link of this sub-panel may be the one whose click cleared the panel, so it is
                ' disposed once that click is done.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf p.Dispose)) Else p.Dispose()
            End If
        Next
        panels.Clear()
        heights.Clear()
    End Sub

    Public Function GetControlValue(ByVal name As String) As Object
        For Each subpanel As SubPanel In panels
            Dim o As Object = subpanel.GetControlValue(name)
            ' The first sub-panel that gives a non-Nothing value wins; if none does, the function
            ' returns Nothing.
            If Not o Is Nothing Then
                Return o
            End If
        Next
    End Function

    Private Sub ButtonClicked(ByVal name As String)
        RaiseEvent OnButtonClick(name)
    End Sub

    Private Sub NewTaskPanel_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles MyBase.Invalidated
        Trace.Write("Invalidated")
        'stack the panels down
        Dim totalheight As Integer = 24
        For Each p As SubPanel In panels
            p.Location = New Point(0, totalheight)
            If p.Visible Then
                totalheight += p.Height
                p.Refresh()
            End If
        Next
    End Sub

    Private Sub NewTaskPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paint refreshes every child, so the sub-panels redraw along with the panel.
        For Each c As Control In Me.Controls
            c.Refresh()
        Next
    End Sub

    Private Sub NewTaskPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the title label 2 pixels narrower than the panel.
        lblName.Width = Me.Width - 2
    End Sub

    Public Property Title() As String
        Get
            Return lblName.Text
        End Get
        Set(ByVal value As String)
            lblName.Text = value
        End Set
    End Property
End Class
