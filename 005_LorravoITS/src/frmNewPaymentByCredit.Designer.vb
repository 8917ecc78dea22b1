Partial Public Class frmNewPaymentByCredit
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           If disposing Then
               If Not (components Is Nothing) Then
                   components.Dispose()
               End If
           End If
           MyBase.Dispose(disposing)
       End Sub

       Private components As System.ComponentModel.IContainer

	Friend WithEvents Label35 As System.Windows.Forms.Label
       Friend WithEvents Label43 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label55 As System.Windows.Forms.Label
       Friend WithEvents btnApply As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents tbAmount As Lorravo.Controls.TextBox
	Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
       Friend WithEvents cbAutoApply As System.Windows.Forms.CheckBox
       Friend WithEvents Label1 As System.Windows.Forms.Label
       Friend WithEvents lblCustomerName As System.Windows.Forms.Label
       Friend WithEvents Label2 As System.Windows.Forms.Label
       Friend WithEvents lblAvailableCredit As System.Windows.Forms.Label
       Friend WithEvents lblInvoiceBalance As System.Windows.Forms.Label
       Friend WithEvents Label4 As System.Windows.Forms.Label
       'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewPaymentByCredit))
           Me.tbAmount = New Lorravo.Controls.TextBox
           Me.dtpDate = New System.Windows.Forms.DateTimePicker
           Me.Label35 = New System.Windows.Forms.Label
           Me.Label43 = New System.Windows.Forms.Label
           Me.Panel1 = New System.Windows.Forms.Panel
           Me.PictureBox1 = New System.Windows.Forms.PictureBox
           Me.Label55 = New System.Windows.Forms.Label
           Me.btnApply = New System.Windows.Forms.Button
           Me.btnCancel = New System.Windows.Forms.Button
           Me.GroupBox1 = New System.Windows.Forms.GroupBox
           Me.cbAutoApply = New System.Windows.Forms.CheckBox
           Me.Label1 = New System.Windows.Forms.Label
           Me.lblCustomerName = New System.Windows.Forms.Label
           Me.Label2 = New System.Windows.Forms.Label
           Me.lblAvailableCredit = New System.Windows.Forms.Label
           Me.lblInvoiceBalance = New System.Windows.Forms.Label
           Me.Label4 = New System.Windows.Forms.Label
           Me.Panel1.SuspendLayout()
           Me.SuspendLayout()
           '
           'tbAmount
           '
           Me.tbAmount.BackColor = System.Drawing.SystemColors.ControlLightLight
           Me.tbAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
           Me.tbAmount.IsCurrency = True
           Me.tbAmount.IsNumeric = True
           Me.tbAmount.Location = New System.Drawing.Point(112, 176)
           Me.tbAmount.MaxLength = 25
           Me.tbAmount.Name = "tbAmount"
           Me.tbAmount.RegularExpression = ".*"
           Me.tbAmount.Size = New System.Drawing.Size(88, 20)
           Me.tbAmount.TabIndex = 10
           Me.tbAmount.Text = "$0.00"
           Me.tbAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
           Me.tbAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
           '
           'dtpDate
           '
           Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
           Me.dtpDate.Location = New System.Drawing.Point(112, 104)
           Me.dtpDate.Name = "dtpDate"
           Me.dtpDate.Size = New System.Drawing.Size(88, 20)
           Me.dtpDate.TabIndex = 4
           '
           'Label35
           '
           Me.Label35.Location = New System.Drawing.Point(24, 104)
           Me.Label35.Name = "Label35"
           Me.Label35.Size = New System.Drawing.Size(80, 16)
           Me.Label35.TabIndex = 3
           Me.Label35.Text = "Date:"
           '
           'Label43
           '
           Me.Label43.Location = New System.Drawing.Point(24, 176)
           Me.Label43.Name = "Label43"
           Me.Label43.Size = New System.Drawing.Size(104, 16)
           Me.Label43.TabIndex = 9
           Me.Label43.Text = "Amount to apply:"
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
           Me.Label55.Font = New System.Drawing.Font("Arial", 24!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Label55.Location = New System.Drawing.Point(72, 8)
           Me.Label55.Name = "Label55"
           Me.Label55.Size = New System.Drawing.Size(352, 48)
           Me.Label55.TabIndex = 0
           Me.Label55.Text = "Apply open credit"
           Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'btnApply
           '
           Me.btnApply.Location = New System.Drawing.Point(248, 216)
           Me.btnApply.Name = "btnApply"
           Me.btnApply.TabIndex = 13
           Me.btnApply.Text = "Apply"
           '
           'btnCancel
           '
           Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.btnCancel.Location = New System.Drawing.Point(336, 216)
           Me.btnCancel.Name = "btnCancel"
           Me.btnCancel.TabIndex = 14
           Me.btnCancel.Text = "Cancel"
           '
           'GroupBox1
           '
           Me.GroupBox1.Location = New System.Drawing.Point(16, 200)
           Me.GroupBox1.Name = "GroupBox1"
           Me.GroupBox1.Size = New System.Drawing.Size(400, 8)
           Me.GroupBox1.TabIndex = 11
           Me.GroupBox1.TabStop = False
           '
           'cbAutoApply
           '
           Me.cbAutoApply.Checked = True
           Me.cbAutoApply.CheckState = System.Windows.Forms.CheckState.Checked
           Me.cbAutoApply.Location = New System.Drawing.Point(16, 224)
           Me.cbAutoApply.Name = "cbAutoApply"
           Me.cbAutoApply.Size = New System.Drawing.Size(40, 24)
           Me.cbAutoApply.TabIndex = 12
           Me.cbAutoApply.Text = "Apply to invoices automatically"
           Me.cbAutoApply.Visible = False
           '
           'Label1
           '
           Me.Label1.Location = New System.Drawing.Point(24, 80)
           Me.Label1.Name = "Label1"
           Me.Label1.Size = New System.Drawing.Size(64, 23)
           Me.Label1.TabIndex = 1
           Me.Label1.Text = "Customer:"
           '
           'lblCustomerName
           '
           Me.lblCustomerName.Location = New System.Drawing.Point(120, 80)
           Me.lblCustomerName.Name = "lblCustomerName"
           Me.lblCustomerName.Size = New System.Drawing.Size(296, 23)
           Me.lblCustomerName.TabIndex = 2
           '
           'Label2
           '
           Me.Label2.Location = New System.Drawing.Point(24, 152)
           Me.Label2.Name = "Label2"
           Me.Label2.Size = New System.Drawing.Size(88, 23)
           Me.Label2.TabIndex = 7
           Me.Label2.Text = "Available credit:"
           '
           'lblAvailableCredit
           '
           Me.lblAvailableCredit.Location = New System.Drawing.Point(120, 152)
           Me.lblAvailableCredit.Name = "lblAvailableCredit"
           Me.lblAvailableCredit.Size = New System.Drawing.Size(80, 23)
           Me.lblAvailableCredit.TabIndex = 8
           Me.lblAvailableCredit.TextAlign = System.Drawing.ContentAlignment.TopRight
           '
           'lblInvoiceBalance
           '
           Me.lblInvoiceBalance.Location = New System.Drawing.Point(120, 128)
           Me.lblInvoiceBalance.Name = "lblInvoiceBalance"
           Me.lblInvoiceBalance.Size = New System.Drawing.Size(80, 23)
           Me.lblInvoiceBalance.TabIndex = 6
           Me.lblInvoiceBalance.TextAlign = System.Drawing.ContentAlignment.TopRight
           '
           'Label4
           '
           Me.Label4.Location = New System.Drawing.Point(24, 128)
           Me.Label4.Name = "Label4"
           Me.Label4.Size = New System.Drawing.Size(88, 23)
           Me.Label4.TabIndex = 5
           Me.Label4.Text = "Invoice balance:"
           '
           'frmNewPaymentByCredit
           '
           Me.AcceptButton = Me.btnApply
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.CancelButton = Me.btnCancel
           Me.ClientSize = New System.Drawing.Size(434, 256)
           Me.ControlBox = False
           Me.Controls.Add(Me.lblInvoiceBalance)
           Me.Controls.Add(Me.Label4)
           Me.Controls.Add(Me.lblAvailableCredit)
           Me.Controls.Add(Me.Label2)
           Me.Controls.Add(Me.lblCustomerName)
           Me.Controls.Add(Me.Label1)
           Me.Controls.Add(Me.cbAutoApply)
           Me.Controls.Add(Me.GroupBox1)
           Me.Controls.Add(Me.btnCancel)
           Me.Controls.Add(Me.btnApply)
           Me.Controls.Add(Me.Panel1)
           Me.Controls.Add(Me.tbAmount)
           Me.Controls.Add(Me.dtpDate)
           Me.Controls.Add(Me.Label35)
           Me.Controls.Add(Me.Label43)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "frmNewPaymentByCredit"
           Me.ShowInTaskbar = False
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
           Me.Text = "Apply credit to invoice"
           Me.TopMost = True
           Me.Panel1.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub

#End Region

   End Class
