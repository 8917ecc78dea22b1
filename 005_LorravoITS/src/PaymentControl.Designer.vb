<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbCustomerName As Lorravo.Controls.ComboBox
    Friend WithEvents tbCustomerAvailableOverpayments As Lorravo.Controls.TextBox
    Friend WithEvents tbCustomerAvailableCredit As Lorravo.Controls.TextBox
    Friend WithEvents pnlInvoices As System.Windows.Forms.Panel
    Friend WithEvents lvCustomerInvoices As System.Windows.Forms.TreeListView
    Friend WithEvents chInvoiceDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDetail As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBalance As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents menuInvoice As System.Windows.Forms.ContextMenu
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnViewPaymentDetails As System.Windows.Forms.Button
    Friend WithEvents cbPaymentType As Lorravo.Controls.ComboBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tbCustomerBalance As Lorravo.Controls.TextBox
    Friend WithEvents tbInvoiceBalance As Lorravo.Controls.TextBox
    Friend WithEvents gbNewPayment As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbShowPaidInvoices As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PaymentControl))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbCustomerBalance = New Lorravo.Controls.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbInvoiceBalance = New Lorravo.Controls.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbCustomerAvailableOverpayments = New Lorravo.Controls.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tbCustomerAvailableCredit = New Lorravo.Controls.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbCustomerName = New Lorravo.Controls.ComboBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.pnlInvoices = New System.Windows.Forms.Panel
        Me.cbShowPaidInvoices = New System.Windows.Forms.CheckBox
        Me.lvCustomerInvoices = New System.Windows.Forms.TreeListView
        Me.chDetail = New System.Windows.Forms.ColumnHeader
        Me.chInvoiceDate = New System.Windows.Forms.ColumnHeader
        Me.chAmount = New System.Windows.Forms.ColumnHeader
        Me.chBalance = New System.Windows.Forms.ColumnHeader
        Me.menuInvoice = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnViewPaymentDetails = New System.Windows.Forms.Button
        Me.cbPaymentType = New Lorravo.Controls.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.gbNewPayment = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel1.SuspendLayout()
        Me.pnlInvoices.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbNewPayment.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 64)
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
        Me.Label55.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(72, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(464, 48)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Customer payments"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(16, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 4)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'tbCustomerBalance
        '
        Me.tbCustomerBalance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbCustomerBalance.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCustomerBalance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCustomerBalance.IsCurrency = True
        Me.tbCustomerBalance.IsNumeric = False
        Me.tbCustomerBalance.Location = New System.Drawing.Point(136, 72)
        Me.tbCustomerBalance.MaxLength = 25
        Me.tbCustomerBalance.Name = "tbCustomerBalance"
        Me.tbCustomerBalance.ReadOnly = True
        Me.tbCustomerBalance.RegularExpression = ".*"
        Me.tbCustomerBalance.Size = New System.Drawing.Size(56, 13)
        Me.tbCustomerBalance.TabIndex = 11
        Me.tbCustomerBalance.TabStop = False
        Me.tbCustomerBalance.Text = "$0.00"
        Me.tbCustomerBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbCustomerBalance.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Balance"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbInvoiceBalance
        '
        Me.tbInvoiceBalance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbInvoiceBalance.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbInvoiceBalance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbInvoiceBalance.IsCurrency = True
        Me.tbInvoiceBalance.IsNumeric = False
        Me.tbInvoiceBalance.Location = New System.Drawing.Point(136, 16)
        Me.tbInvoiceBalance.MaxLength = 25
        Me.tbInvoiceBalance.Name = "tbInvoiceBalance"
        Me.tbInvoiceBalance.ReadOnly = True
        Me.tbInvoiceBalance.RegularExpression = ".*"
        Me.tbInvoiceBalance.Size = New System.Drawing.Size(56, 13)
        Me.tbInvoiceBalance.TabIndex = 2
        Me.tbInvoiceBalance.TabStop = False
        Me.tbInvoiceBalance.Text = "$0.00"
        Me.tbInvoiceBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbInvoiceBalance.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Outstanding Invoices"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Customer overview"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbCustomerAvailableOverpayments
        '
        Me.tbCustomerAvailableOverpayments.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbCustomerAvailableOverpayments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCustomerAvailableOverpayments.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCustomerAvailableOverpayments.IsCurrency = True
        Me.tbCustomerAvailableOverpayments.IsNumeric = False
        Me.tbCustomerAvailableOverpayments.Location = New System.Drawing.Point(136, 32)
        Me.tbCustomerAvailableOverpayments.MaxLength = 25
        Me.tbCustomerAvailableOverpayments.Name = "tbCustomerAvailableOverpayments"
        Me.tbCustomerAvailableOverpayments.ReadOnly = True
        Me.tbCustomerAvailableOverpayments.RegularExpression = ".*"
        Me.tbCustomerAvailableOverpayments.Size = New System.Drawing.Size(56, 13)
        Me.tbCustomerAvailableOverpayments.TabIndex = 2
        Me.tbCustomerAvailableOverpayments.TabStop = False
        Me.tbCustomerAvailableOverpayments.Text = "$0.00"
        Me.tbCustomerAvailableOverpayments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbCustomerAvailableOverpayments.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(16, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Unapplied payments"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbCustomerAvailableCredit
        '
        Me.tbCustomerAvailableCredit.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbCustomerAvailableCredit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCustomerAvailableCredit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCustomerAvailableCredit.IsCurrency = True
        Me.tbCustomerAvailableCredit.IsNumeric = False
        Me.tbCustomerAvailableCredit.Location = New System.Drawing.Point(136, 48)
        Me.tbCustomerAvailableCredit.MaxLength = 25
        Me.tbCustomerAvailableCredit.Name = "tbCustomerAvailableCredit"
        Me.tbCustomerAvailableCredit.ReadOnly = True
        Me.tbCustomerAvailableCredit.RegularExpression = ".*"
        Me.tbCustomerAvailableCredit.Size = New System.Drawing.Size(56, 13)
        Me.tbCustomerAvailableCredit.TabIndex = 4
        Me.tbCustomerAvailableCredit.TabStop = False
        Me.tbCustomerAvailableCredit.Text = "$0.00"
        Me.tbCustomerAvailableCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbCustomerAvailableCredit.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(16, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Available credit"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbCustomerName
        '
        Me.cbCustomerName.AutoComplete = True
        Me.cbCustomerName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbCustomerName.FindMatchOnLostFocus = True
        Me.cbCustomerName.DoNotAllowNonMatches = True
        Me.cbCustomerName.Location = New System.Drawing.Point(16, 88)
        Me.cbCustomerName.MaxLength = 30
        Me.cbCustomerName.Name = "cbCustomerName"
        Me.cbCustomerName.NoMatchFoundText = ""
        Me.cbCustomerName.Size = New System.Drawing.Size(344, 21)
        Me.cbCustomerName.Sorted = True
        Me.cbCustomerName.TabIndex = 2
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(16, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(72, 16)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "Customer:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlInvoices
        '
        Me.pnlInvoices.Controls.Add(Me.cbShowPaidInvoices)
        Me.pnlInvoices.Controls.Add(Me.lvCustomerInvoices)
        Me.pnlInvoices.Controls.Add(Me.Label3)
        Me.pnlInvoices.Enabled = False
        Me.pnlInvoices.Location = New System.Drawing.Point(16, 224)
        Me.pnlInvoices.Name = "pnlInvoices"
        Me.pnlInvoices.Size = New System.Drawing.Size(560, 208)
        Me.pnlInvoices.TabIndex = 6
        '
        'cbShowPaidInvoices
        '
        Me.cbShowPaidInvoices.Checked = True
        Me.cbShowPaidInvoices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowPaidInvoices.Location = New System.Drawing.Point(440, 0)
        Me.cbShowPaidInvoices.Name = "cbShowPaidInvoices"
        Me.cbShowPaidInvoices.Size = New System.Drawing.Size(128, 16)
        Me.cbShowPaidInvoices.TabIndex = 2
        Me.cbShowPaidInvoices.Text = "Show paid invoices"
        '
        'lvCustomerInvoices
        '
        Me.lvCustomerInvoices.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvCustomerInvoices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDetail, Me.chInvoiceDate, Me.chAmount, Me.chBalance})
        Me.lvCustomerInvoices.ContextMenu = Me.menuInvoice
        Me.lvCustomerInvoices.ExpandMethod = CType(0, System.Windows.Forms.TreeListViewExpandMethod)
        Me.lvCustomerInvoices.LabelEdit = True
        Me.lvCustomerInvoices.Location = New System.Drawing.Point(0, 16)
        Me.lvCustomerInvoices.Name = "lvCustomerInvoices"
        Me.lvCustomerInvoices.Size = New System.Drawing.Size(560, 160)
        Me.lvCustomerInvoices.SmallImageList = Me.imageList1
        Me.lvCustomerInvoices.TabIndex = 1
        '
        'chDetail
        '
        Me.chDetail.Text = "Details"
        Me.chDetail.Width = 243
        '
        'chInvoiceDate
        '
        Me.chInvoiceDate.Text = "Date"
        Me.chInvoiceDate.Width = 92
        '
        'chAmount
        '
        Me.chAmount.Text = "Amount"
        Me.chAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chAmount.Width = 100
        '
        'chBalance
        '
        Me.chBalance.Text = "Invoice Balance"
        Me.chBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chBalance.Width = 100
        '
        'menuInvoice
        '
        Me.menuInvoice.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = ""
        '
        'imageList1
        '
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(368, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer invoices and payments (select or right click to modify):"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.tbCustomerAvailableCredit)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.tbCustomerAvailableOverpayments)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.tbInvoiceBalance)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.tbCustomerBalance)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Location = New System.Drawing.Point(376, 88)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 96)
        Me.Panel2.TabIndex = 3
        '
        'btnViewPaymentDetails
        '
        Me.btnViewPaymentDetails.Image = CType(resources.GetObject("btnViewPaymentDetails.Image"), System.Drawing.Image)
        Me.btnViewPaymentDetails.Location = New System.Drawing.Point(256, 24)
        Me.btnViewPaymentDetails.Name = "btnViewPaymentDetails"
        Me.btnViewPaymentDetails.Size = New System.Drawing.Size(24, 24)
        Me.btnViewPaymentDetails.TabIndex = 3
        Me.btnViewPaymentDetails.Tag = "View the details of this payment."
        '
        'cbPaymentType
        '
        Me.cbPaymentType.AutoComplete = False
        Me.cbPaymentType.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbPaymentType.DoNotAllowNonMatches = True
        Me.cbPaymentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPaymentType.Items.AddRange(New Object() {"Cash", "Check", "Discover", "Mastercard", "Visa"})
        Me.cbPaymentType.Location = New System.Drawing.Point(88, 24)
        Me.cbPaymentType.MaxLength = 30
        Me.cbPaymentType.Name = "cbPaymentType"
        Me.cbPaymentType.NoMatchFoundText = ""
        Me.cbPaymentType.Size = New System.Drawing.Size(160, 21)
        Me.cbPaymentType.Sorted = True
        Me.cbPaymentType.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Payment type:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'gbNewPayment
        '
        Me.gbNewPayment.Controls.Add(Me.btnViewPaymentDetails)
        Me.gbNewPayment.Controls.Add(Me.cbPaymentType)
        Me.gbNewPayment.Controls.Add(Me.Label11)
        Me.gbNewPayment.Enabled = False
        Me.gbNewPayment.Location = New System.Drawing.Point(16, 120)
        Me.gbNewPayment.Name = "gbNewPayment"
        Me.gbNewPayment.Size = New System.Drawing.Size(344, 64)
        Me.gbNewPayment.TabIndex = 4
        Me.gbNewPayment.TabStop = False
        Me.gbNewPayment.Text = "New payment from customer"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(16, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(560, 8)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'PaymentControl
        '
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbNewPayment)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlInvoices)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cbCustomerName)
        Me.Controls.Add(Me.Label47)
        Me.Name = "PaymentControl"
        Me.Size = New System.Drawing.Size(592, 448)
        Me.Panel1.ResumeLayout(False)
        Me.pnlInvoices.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbNewPayment.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
