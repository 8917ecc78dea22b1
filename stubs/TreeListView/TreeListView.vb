' Stand-in for the TreeListView control (namespace System.Windows.Forms: TreeListView, TreeListViewItem,
' TreeListViewExpandMethod and the label-edit event args) used by PaymentControl and frmBackup, built on
' the WinForms ListView. Only the members those callers use. Child items are always shown, each under
' its parent and indented; Expand does nothing more.
Namespace System.Windows.Forms

    Public Enum TreeListViewExpandMethod
        ItemClick
    End Enum

    Public Class TreeListViewLabelEditEventArgs
        Inherits EventArgs
        Public Property Label As String
        Public Property Cancel As Boolean
    End Class

    Public Class TreeListViewBeforeLabelEditEventArgs
        Inherits TreeListViewLabelEditEventArgs
        Public Property ColumnIndex As Integer
    End Class

    Public Class TreeListView
        Inherits ListView

        Public Shadows Event BeforeLabelEdit(ByVal sender As Object, ByVal e As TreeListViewBeforeLabelEditEventArgs)
        Public Shadows Event AfterLabelEdit(ByVal sender As Object, ByVal e As TreeListViewLabelEditEventArgs)

        Public Property ExpandMethod As TreeListViewExpandMethod

        Public Sub New()
            View = View.Details
            FullRowSelect = True
        End Sub

        Public Shadows ReadOnly Property SelectedItems As List(Of TreeListViewItem)
            Get
                Return MyBase.SelectedItems.Cast(Of TreeListViewItem).ToList()
            End Get
        End Property

        ' Mono's ListView begins an edit on a click and ends it inside a nested message loop, which breaks
        ' the context menu that click opens; so its own editing stays off and LabelEdit is only kept here.
        Public Shadows Property LabelEdit As Boolean

        Friend Sub AskBeforeLabelEdit(ByVal e As LabelEditEventArgs)
            OnBeforeLabelEdit(e)
        End Sub

        Protected Overrides Sub OnBeforeLabelEdit(ByVal e As LabelEditEventArgs)
            Dim a As New TreeListViewBeforeLabelEditEventArgs With {.Label = e.Label}
            RaiseEvent BeforeLabelEdit(Me, a)
            e.CancelEdit = a.Cancel
        End Sub

        Protected Overrides Sub OnAfterLabelEdit(ByVal e As LabelEditEventArgs)
            Dim a As New TreeListViewLabelEditEventArgs With {.Label = e.Label}
            RaiseEvent AfterLabelEdit(Me, a)
            e.CancelEdit = a.Cancel
        End Sub
    End Class

    Public Class TreeListViewItem
        Inherits ListViewItem

        Public ReadOnly Items As New TreeListViewItemCollection(Me)
        Public Property Parent As TreeListViewItem

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
            MyBase.New(text, imageIndex)
        End Sub

        Public Sub Expand()
        End Sub

        ' Asks BeforeLabelEdit, as the real control does; every caller cancels, so no edit box is offered.
        Public Shadows Sub BeginEdit()
            Dim lv As TreeListView = CType(ListView, TreeListView)
            If lv.LabelEdit Then lv.AskBeforeLabelEdit(New LabelEditEventArgs(Index))
        End Sub
    End Class

    Public Class TreeListViewItemCollection
        Inherits List(Of TreeListViewItem)

        Private ReadOnly owner As TreeListViewItem

        Public Sub New(ByVal owner As TreeListViewItem)
            Me.owner = owner
        End Sub

        ' A child goes into the owner's list view right below the owner and its earlier children.
        Public Shadows Sub Add(ByVal child As TreeListViewItem)
            MyBase.Add(child)
            child.Parent = owner
            child.IndentCount = 1
            If owner.ListView IsNot Nothing Then owner.ListView.Items.Insert(owner.Index + Count, child)
        End Sub
    End Class
End Namespace
