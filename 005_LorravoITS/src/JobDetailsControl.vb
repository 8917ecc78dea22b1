' The detail rows of the job (bid) on frmMain's Bids page (the class is missing): a list of the bid's
' tblBid_Detail rows, an Add button, and a JobDetailControl that edits the picked row.
Public Class JobDetailsControl
    Inherits System.Windows.Forms.UserControl

    Public BidID As Integer
    Private table As DataTable
    Private WithEvents lbDetails As New ListBox With {.Dock = DockStyle.Left, .Width = 100}
    Private WithEvents btnAdd As New Button With {.Text = "Add detail", .Dock = DockStyle.Bottom}
    Private ccDetail As New JobDetailControl With {.Dock = DockStyle.Fill}

    Public Sub New()
        Size = New Size(500, 140)
        Controls.AddRange(New Control() {ccDetail, lbDetails, btnAdd})
    End Sub

    Public WriteOnly Property SelectedObject() As DataTable
        Set(ByVal value As DataTable)
            table = value
            ShowRows(0)
        End Set
    End Property

    ' Lists the rows and picks row i, if there is one.
    Private Sub ShowRows(ByVal i As Integer)
        ccDetail.SelectedObject = Nothing
        lbDetails.Items.Clear()
        For n As Integer = 1 To table.Rows.Count
            lbDetails.Items.Add("Detail " & n)
        Next
        If i < table.Rows.Count Then lbDetails.SelectedIndex = i
    End Sub

    ' The edits of the row shown so far are written back before the picked row is shown.
    Private Sub lbDetails_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbDetails.SelectedIndexChanged
        If lbDetails.SelectedIndex < 0 Then Return
        ccDetail.IsValid()
        ccDetail.SelectedObject = table.Rows(lbDetails.SelectedIndex)
    End Sub

    ' A new row has no material yet: its Type (the material ID as text) starts as "0".
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        If Not ccDetail.IsValid() Then Return
        Dim r As DataRow = table.NewRow()
        ' Rates start at 0 and units empty (a table that LoadBid filled has no such defaults).
        For Each c As DataColumn In table.Columns
            If c.DataType Is GetType(Decimal) OrElse (c.DataType Is GetType(Integer) And Not c.AutoIncrement) Then r(c) = 0
            If c.DataType Is GetType(String) Then r(c) = ""
        Next
        r("Bid_ID") = BidID
        r("Type") = "0"
        table.Rows.Add(r)
        ShowRows(table.Rows.Count - 1)
    End Sub

    Public Function IsValid() As Boolean
        Return ccDetail.IsValid()
    End Function
End Class
