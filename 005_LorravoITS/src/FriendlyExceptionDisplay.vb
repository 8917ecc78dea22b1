' Dialog that shows an exception as text and lets the user email or dismiss it; the constructor
' stores the exception for emailing and fills tbError up front, so showing details only enlarges
' the form.
Partial Public Class FriendlyExceptionDisplay
    Dim ex As Exception
    Public Sub New(ByRef ex As Exception)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.ex = ex
        tbError.Text = Common.ExceptionToString(ex)
    End Sub

    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        btnEmail.Enabled = False
        btnCancel.Enabled = False
        Try
            Common.EmailError(ex)
        Finally
            Close()
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewDetails.Click
        ' Disabling the button afterward keeps repeated clicks from growing the form again.
        Me.Height = Me.Height + tbError.Height + 32
        btnViewDetails.Enabled = False
    End Sub

    Private Sub FriendlyExceptionDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
