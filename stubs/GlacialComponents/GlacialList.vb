' Stand-in for the GlacialComponents GlacialList grid (GlacialList, GLItem) used by the Accounting page
' of the ITS main window, built on the WinForms ListView in Details view. Only the members the page
' calls: Items (Clear/Add/For Each), SelectedItems.Count, GLItem.New(), SubItems(i).Text, Tag.
' A double-click on a cell asks for its new text, so the G/L account cells can be edited.
Namespace GlacialComponents.Controls

    Public Class GlacialList
        Inherits ListView

        Public Sub New()
            View = View.Details
            FullRowSelect = True
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim hit As ListViewHitTestInfo = HitTest(e.Location)
            If hit.SubItem Is Nothing Then Return
            Dim s As String = InputBox("", "", hit.SubItem.Text)
            If s <> "" Then hit.SubItem.Text = s
        End Sub
    End Class

    Public Class GLItem
        Inherits ListViewItem

        ' Sub-items are made as they are first asked for, as the item does not know its list's columns.
        Public Shadows ReadOnly Property SubItems As GLSubItems
            Get
                Return New GLSubItems(Me)
            End Get
        End Property

        Public Class GLSubItems
            Private ReadOnly owner As GLItem

            Friend Sub New(ByVal item As GLItem)
                owner = item
            End Sub

            Default Public ReadOnly Property Item(ByVal index As Integer) As ListViewItem.ListViewSubItem
                Get
                    Dim all As ListViewItem.ListViewSubItemCollection = CType(owner, ListViewItem).SubItems
                    While all.Count <= index
                        all.Add("")
                    End While
                    Return all(index)
                End Get
            End Property
        End Class
    End Class
End Namespace
