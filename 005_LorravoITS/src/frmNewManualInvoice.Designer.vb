Partial Public Class frmNewManualInvoice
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbTotal As Lorravo.Controls.TextBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents tbInvoiceName As Lorravo.Controls.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbTax2 As Lorravo.Controls.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbAmount As Lorravo.Controls.TextBox
    Friend WithEvents tbTax1 As Lorravo.Controls.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewManualInvoice))
        Me.tbTotal = New Lorravo.Controls.TextBox
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.btnCreate = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbInvoiceName = New Lorravo.Controls.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbTax2 = New Lorravo.Controls.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.tbAmount = New Lorravo.Controls.TextBox
        Me.tbTax1 = New Lorravo.Controls.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbTotal
        '
        Me.tbTotal.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTotal.Enabled = False
        Me.tbTotal.IsCurrency = True
        Me.tbTotal.IsNumeric = True
        Me.tbTotal.Location = New System.Drawing.Point(128, 248)
        Me.tbTotal.MaxLength = 25
        Me.tbTotal.Name = "tbTotal"
        Me.tbTotal.RegularExpression = ".*"
        Me.tbTotal.Size = New System.Drawing.Size(136, 20)
        Me.tbTotal.TabIndex = 13
        Me.tbTotal.Text = "$0.00"
        Me.tbTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTotal.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDate.Location = New System.Drawing.Point(128, 120)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(136, 20)
        Me.dtpDate.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(40, 120)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(80, 16)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "Date:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(40, 248)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(56, 16)
        Me.Label43.TabIndex = 12
        Me.Label43.Text = "Total:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(306, 64)
        Me.Panel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(51, Byte), CType(51, Byte), CType(51, Byte))
        Me.Label6.Location = New System.Drawing.Point(88, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 24)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Use this screen to create a new manual invoice for a customer."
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
        Me.Label55.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Label55.Location = New System.Drawing.Point(72, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(304, 32)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "New invoice"
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(104, 312)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.TabIndex = 15
        Me.btnCreate.Text = "&Create"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(192, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(24, 288)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 8)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'tbInvoiceName
        '
        Me.tbInvoiceName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbInvoiceName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbInvoiceName.Enabled = False
        Me.tbInvoiceName.IsCurrency = False
        Me.tbInvoiceName.IsNumeric = False
        Me.tbInvoiceName.Location = New System.Drawing.Point(128, 80)
        Me.tbInvoiceName.MaxLength = 25
        Me.tbInvoiceName.Name = "tbInvoiceName"
        Me.tbInvoiceName.RegularExpression = ".*"
        Me.tbInvoiceName.Size = New System.Drawing.Size(136, 20)
        Me.tbInvoiceName.TabIndex = 2
        Me.tbInvoiceName.Text = "Opening Balance"
        Me.tbInvoiceName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbInvoiceName.Value = "Opening Balance"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Invoice Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTax2
        '
        Me.tbTax2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTax2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTax2.IsCurrency = True
        Me.tbTax2.IsNumeric = True
        Me.tbTax2.Location = New System.Drawing.Point(128, 208)
        Me.tbTax2.MaxLength = 25
        Me.tbTax2.Name = "tbTax2"
        Me.tbTax2.RegularExpression = ".*"
        Me.tbTax2.Size = New System.Drawing.Size(136, 20)
        Me.tbTax2.TabIndex = 10
        Me.tbTax2.Text = "$0.00"
        Me.tbTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTax2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(40, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Tax 2:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(40, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Tax 1:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Amount:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(40, 232)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(224, 8)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'tbAmount
        '
        Me.tbAmount.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAmount.IsCurrency = True
        Me.tbAmount.IsNumeric = True
        Me.tbAmount.Location = New System.Drawing.Point(128, 160)
        Me.tbAmount.MaxLength = 25
        Me.tbAmount.Name = "tbAmount"
        Me.tbAmount.RegularExpression = ".*"
        Me.tbAmount.Size = New System.Drawing.Size(136, 20)
        Me.tbAmount.TabIndex = 6
        Me.tbAmount.Text = "$0.00"
        Me.tbAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'tbTax1
        '
        Me.tbTax1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTax1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTax1.IsCurrency = True
        Me.tbTax1.IsNumeric = True
        Me.tbTax1.Location = New System.Drawing.Point(128, 184)
        Me.tbTax1.MaxLength = 25
        Me.tbTax1.Name = "tbTax1"
        Me.tbTax1.RegularExpression = ".*"
        Me.tbTax1.Size = New System.Drawing.Size(136, 20)
        Me.tbTax1.TabIndex = 8
        Me.tbTax1.Text = "$0.00"
        Me.tbTax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTax1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'frmNewManualInvoice
        '
        Me.AcceptButton = Me.btnCreate
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(306, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.tbTax1)
        Me.Controls.Add(Me.tbAmount)
        Me.Controls.Add(Me.tbTax2)
        Me.Controls.Add(Me.tbInvoiceName)
        Me.Controls.Add(Me.tbTotal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewManualInvoice"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New invoice"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
