<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewPaymentFromOverpayment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbAutoApply As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvOverpayments As System.Windows.Forms.ListView
    Friend WithEvents chDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDetails As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBalance As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewPaymentFromOverpayment))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cbAutoApply = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvOverpayments = New System.Windows.Forms.ListView
        Me.chDate = New System.Windows.Forms.ColumnHeader
        Me.chAmount = New System.Windows.Forms.ColumnHeader
        Me.chBalance = New System.Windows.Forms.ColumnHeader
        Me.chDetails = New System.Windows.Forms.ColumnHeader
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 64)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Arial", 18.0!)
        Me.Label55.Location = New System.Drawing.Point(72, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(352, 48)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Apply payment to invoice"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(248, 224)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.TabIndex = 7
        Me.btnApply.Text = "Apply"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(336, 224)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'cbAutoApply
        '
        Me.cbAutoApply.Checked = True
        Me.cbAutoApply.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutoApply.Location = New System.Drawing.Point(24, 224)
        Me.cbAutoApply.Name = "cbAutoApply"
        Me.cbAutoApply.Size = New System.Drawing.Size(192, 24)
        Me.cbAutoApply.TabIndex = 10
        Me.cbAutoApply.Text = "Apply to invoices automatically"
        Me.cbAutoApply.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 23)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Please select a customer payment:"
        '
        'lvOverpayments
        '
        Me.lvOverpayments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDate, Me.chAmount, Me.chBalance, Me.chDetails})
        Me.lvOverpayments.FullRowSelect = True
        Me.lvOverpayments.GridLines = True
        Me.lvOverpayments.HideSelection = False
        Me.lvOverpayments.Location = New System.Drawing.Point(16, 104)
        Me.lvOverpayments.MultiSelect = False
        Me.lvOverpayments.Name = "lvOverpayments"
        Me.lvOverpayments.Size = New System.Drawing.Size(400, 97)
        Me.lvOverpayments.TabIndex = 12
        Me.lvOverpayments.View = System.Windows.Forms.View.Details
        '
        'chDate
        '
        Me.chDate.Text = "Date"
        Me.chDate.Width = 79
        '
        'chAmount
        '
        Me.chAmount.Text = "Amount"
        Me.chAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chAmount.Width = 74
        '
        'chBalance
        '
        Me.chBalance.Text = "Balance"
        Me.chBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chBalance.Width = 75
        '
        'chDetails
        '
        Me.chDetails.Text = "Details"
        Me.chDetails.Width = 151
        '
        'frmNewPaymentFromOverpayment
        '
        Me.AcceptButton = Me.btnApply
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(434, 264)
        Me.ControlBox = False
        Me.Controls.Add(Me.lvOverpayments)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbAutoApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewPaymentFromOverpayment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Apply payment to invoice"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
