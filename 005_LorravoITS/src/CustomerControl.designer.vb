<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerControl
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

    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbCompaniesName As Lorravo.Controls.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents tbFax As Lorravo.Controls.TextBox
    Friend WithEvents tbPhone As Lorravo.Controls.TextBox
    Friend WithEvents tbCity As Lorravo.Controls.TextBox
    Friend WithEvents tbAddress2 As Lorravo.Controls.TextBox
    Friend WithEvents tbAddress1 As Lorravo.Controls.TextBox
    Friend WithEvents cbExempt As System.Windows.Forms.CheckBox
    Friend WithEvents tbARContact As Lorravo.Controls.TextBox
    Friend WithEvents tbReason As Lorravo.Controls.TextBox
    Friend WithEvents tbNonTaxable As Lorravo.Controls.TextBox
    Friend WithEvents tbTaxNumber As Lorravo.Controls.TextBox
    Friend WithEvents tbZip As Lorravo.Controls.TextBox
    Friend WithEvents tbState As Lorravo.Controls.TextBox
    Friend WithEvents btnAddCredit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCreditBalance As System.Windows.Forms.Label
    Friend WithEvents btnManualInvoice As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CustomerControl))
        Me.cbExempt = New System.Windows.Forms.CheckBox
        Me.tbARContact = New Lorravo.Controls.TextBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.tbReason = New Lorravo.Controls.TextBox
        Me.tbNonTaxable = New Lorravo.Controls.TextBox
        Me.tbTaxNumber = New Lorravo.Controls.TextBox
        Me.tbFax = New Lorravo.Controls.TextBox
        Me.tbPhone = New Lorravo.Controls.TextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.tbZip = New Lorravo.Controls.TextBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.tbState = New Lorravo.Controls.TextBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.tbCity = New Lorravo.Controls.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.tbAddress2 = New Lorravo.Controls.TextBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.tbAddress1 = New Lorravo.Controls.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.tbCompaniesName = New Lorravo.Controls.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.lblCreditBalance = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnAddCredit = New System.Windows.Forms.Button
        Me.btnManualInvoice = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbExempt
        '
        Me.cbExempt.Location = New System.Drawing.Point(24, 112)
        Me.cbExempt.Name = "cbExempt"
        Me.cbExempt.Size = New System.Drawing.Size(196, 24)
        Me.cbExempt.TabIndex = 8
        Me.cbExempt.Text = "Exempt from Trucking Surcharge?"
        '
        'tbARContact
        '
        Me.tbARContact.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbARContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbARContact.IsCurrency = False
        Me.tbARContact.IsNumeric = False
        Me.tbARContact.Location = New System.Drawing.Point(112, 88)
        Me.tbARContact.MaxLength = 15
        Me.tbARContact.Name = "tbARContact"
        Me.tbARContact.RegularExpression = ".*"
        Me.tbARContact.Size = New System.Drawing.Size(136, 20)
        Me.tbARContact.TabIndex = 7
        Me.tbARContact.Text = ""
        Me.tbARContact.Value = ""
        '
        'Label106
        '
        Me.Label106.Location = New System.Drawing.Point(8, 88)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(112, 16)
        Me.Label106.TabIndex = 6
        Me.Label106.Text = "A/R Contact:"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbReason
        '
        Me.tbReason.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbReason.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbReason.Enabled = False
        Me.tbReason.IsCurrency = False
        Me.tbReason.IsNumeric = False
        Me.tbReason.Location = New System.Drawing.Point(112, 64)
        Me.tbReason.MaxLength = 20
        Me.tbReason.Name = "tbReason"
        Me.tbReason.RegularExpression = ".*"
        Me.tbReason.Size = New System.Drawing.Size(136, 20)
        Me.tbReason.TabIndex = 5
        Me.tbReason.Text = ""
        Me.tbReason.Value = ""
        '
        'tbNonTaxable
        '
        Me.tbNonTaxable.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbNonTaxable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbNonTaxable.IsCurrency = False
        Me.tbNonTaxable.IsNumeric = False
        Me.tbNonTaxable.Location = New System.Drawing.Point(112, 40)
        Me.tbNonTaxable.MaxLength = 1
        Me.tbNonTaxable.Name = "tbNonTaxable"
        Me.tbNonTaxable.RegularExpression = ".*"
        Me.tbNonTaxable.Size = New System.Drawing.Size(136, 20)
        Me.tbNonTaxable.TabIndex = 3
        Me.tbNonTaxable.Text = ""
        Me.tbNonTaxable.Value = ""
        '
        'tbTaxNumber
        '
        Me.tbTaxNumber.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTaxNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTaxNumber.IsCurrency = False
        Me.tbTaxNumber.IsNumeric = False
        Me.tbTaxNumber.Location = New System.Drawing.Point(112, 16)
        Me.tbTaxNumber.MaxLength = 12
        Me.tbTaxNumber.Name = "tbTaxNumber"
        Me.tbTaxNumber.RegularExpression = ".*"
        Me.tbTaxNumber.Size = New System.Drawing.Size(136, 20)
        Me.tbTaxNumber.TabIndex = 1
        Me.tbTaxNumber.Text = ""
        Me.tbTaxNumber.Value = ""
        '
        'tbFax
        '
        Me.tbFax.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbFax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFax.IsCurrency = False
        Me.tbFax.IsNumeric = False
        Me.tbFax.Location = New System.Drawing.Point(112, 40)
        Me.tbFax.MaxLength = 14
        Me.tbFax.Name = "tbFax"
        Me.tbFax.RegularExpression = ".*"
        Me.tbFax.Size = New System.Drawing.Size(136, 20)
        Me.tbFax.TabIndex = 3
        Me.tbFax.Text = ""
        Me.tbFax.Value = ""
        '
        'tbPhone
        '
        Me.tbPhone.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPhone.IsCurrency = False
        Me.tbPhone.IsNumeric = False
        Me.tbPhone.Location = New System.Drawing.Point(112, 16)
        Me.tbPhone.MaxLength = 14
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.RegularExpression = ".*"
        Me.tbPhone.Size = New System.Drawing.Size(136, 20)
        Me.tbPhone.TabIndex = 1
        Me.tbPhone.Text = ""
        Me.tbPhone.Value = ""
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(8, 64)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(112, 16)
        Me.Label100.TabIndex = 4
        Me.Label100.Text = "Reason:"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(8, 40)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(112, 16)
        Me.Label98.TabIndex = 2
        Me.Label98.Text = "Non-taxable Code:"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(8, 16)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(112, 16)
        Me.Label99.TabIndex = 0
        Me.Label99.Text = "Tax Number:"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbZip
        '
        Me.tbZip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbZip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbZip.IsCurrency = False
        Me.tbZip.IsNumeric = False
        Me.tbZip.Location = New System.Drawing.Point(112, 112)
        Me.tbZip.MaxLength = 10
        Me.tbZip.Name = "tbZip"
        Me.tbZip.RegularExpression = ".*"
        Me.tbZip.Size = New System.Drawing.Size(136, 20)
        Me.tbZip.TabIndex = 9
        Me.tbZip.Text = ""
        Me.tbZip.Value = ""
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(8, 40)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(112, 16)
        Me.Label97.TabIndex = 2
        Me.Label97.Text = "Fax #:"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbState
        '
        Me.tbState.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbState.IsCurrency = False
        Me.tbState.IsNumeric = False
        Me.tbState.Location = New System.Drawing.Point(112, 88)
        Me.tbState.MaxLength = 2
        Me.tbState.Name = "tbState"
        Me.tbState.RegularExpression = ".*"
        Me.tbState.Size = New System.Drawing.Size(136, 20)
        Me.tbState.TabIndex = 7
        Me.tbState.Text = ""
        Me.tbState.Value = ""
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(8, 16)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(112, 16)
        Me.Label96.TabIndex = 0
        Me.Label96.Text = "Phone:"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbCity
        '
        Me.tbCity.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbCity.IsCurrency = False
        Me.tbCity.IsNumeric = False
        Me.tbCity.Location = New System.Drawing.Point(112, 64)
        Me.tbCity.MaxLength = 20
        Me.tbCity.Name = "tbCity"
        Me.tbCity.RegularExpression = ".*"
        Me.tbCity.Size = New System.Drawing.Size(136, 20)
        Me.tbCity.TabIndex = 5
        Me.tbCity.Text = ""
        Me.tbCity.Value = ""
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(8, 64)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(112, 16)
        Me.Label95.TabIndex = 4
        Me.Label95.Text = "City:"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbAddress2
        '
        Me.tbAddress2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAddress2.IsCurrency = False
        Me.tbAddress2.IsNumeric = False
        Me.tbAddress2.Location = New System.Drawing.Point(112, 40)
        Me.tbAddress2.MaxLength = 25
        Me.tbAddress2.Name = "tbAddress2"
        Me.tbAddress2.RegularExpression = ".*"
        Me.tbAddress2.Size = New System.Drawing.Size(136, 20)
        Me.tbAddress2.TabIndex = 3
        Me.tbAddress2.Text = ""
        Me.tbAddress2.Value = ""
        '
        'Label94
        '
        Me.Label94.Location = New System.Drawing.Point(8, 40)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(112, 16)
        Me.Label94.TabIndex = 2
        Me.Label94.Text = "Address 2:"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbAddress1
        '
        Me.tbAddress1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAddress1.IsCurrency = False
        Me.tbAddress1.IsNumeric = False
        Me.tbAddress1.Location = New System.Drawing.Point(112, 16)
        Me.tbAddress1.MaxLength = 25
        Me.tbAddress1.Name = "tbAddress1"
        Me.tbAddress1.RegularExpression = ".*"
        Me.tbAddress1.Size = New System.Drawing.Size(136, 20)
        Me.tbAddress1.TabIndex = 1
        Me.tbAddress1.Text = ""
        Me.tbAddress1.Value = ""
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(8, 16)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(112, 16)
        Me.Label93.TabIndex = 0
        Me.Label93.Text = "Address:"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbCompaniesName
        '
        Me.tbCompaniesName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbCompaniesName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbCompaniesName.IsCurrency = False
        Me.tbCompaniesName.IsNumeric = False
        Me.tbCompaniesName.Location = New System.Drawing.Point(120, 88)
        Me.tbCompaniesName.MaxLength = 30
        Me.tbCompaniesName.Name = "tbCompaniesName"
        Me.tbCompaniesName.RegularExpression = ".*"
        Me.tbCompaniesName.Size = New System.Drawing.Size(416, 20)
        Me.tbCompaniesName.TabIndex = 2
        Me.tbCompaniesName.Text = ""
        Me.tbCompaniesName.Value = ""
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(16, 80)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(112, 16)
        Me.Label92.TabIndex = 1
        Me.Label92.Text = "Customer Name:"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(8, 112)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(112, 16)
        Me.Label102.TabIndex = 8
        Me.Label102.Text = "Zip:"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(8, 88)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(112, 16)
        Me.Label101.TabIndex = 6
        Me.Label101.Text = "State:"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbFax)
        Me.GroupBox1.Controls.Add(Me.Label97)
        Me.GroupBox1.Controls.Add(Me.tbPhone)
        Me.GroupBox1.Controls.Add(Me.Label96)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 72)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Phone Numbers"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbState)
        Me.GroupBox2.Controls.Add(Me.tbAddress1)
        Me.GroupBox2.Controls.Add(Me.Label93)
        Me.GroupBox2.Controls.Add(Me.Label101)
        Me.GroupBox2.Controls.Add(Me.tbZip)
        Me.GroupBox2.Controls.Add(Me.Label102)
        Me.GroupBox2.Controls.Add(Me.tbCity)
        Me.GroupBox2.Controls.Add(Me.Label95)
        Me.GroupBox2.Controls.Add(Me.tbAddress2)
        Me.GroupBox2.Controls.Add(Me.Label94)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 160)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Addresses"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnManualInvoice)
        Me.GroupBox3.Controls.Add(Me.tbARContact)
        Me.GroupBox3.Controls.Add(Me.tbReason)
        Me.GroupBox3.Controls.Add(Me.tbNonTaxable)
        Me.GroupBox3.Controls.Add(Me.tbTaxNumber)
        Me.GroupBox3.Controls.Add(Me.Label100)
        Me.GroupBox3.Controls.Add(Me.Label106)
        Me.GroupBox3.Controls.Add(Me.Label98)
        Me.GroupBox3.Controls.Add(Me.Label99)
        Me.GroupBox3.Controls.Add(Me.cbExempt)
        Me.GroupBox3.Controls.Add(Me.btnAddCredit)
        Me.GroupBox3.Controls.Add(Me.lblCreditBalance)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(288, 120)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 232)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Accounting"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 64)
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
        Me.Label55.Size = New System.Drawing.Size(328, 48)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Customer Information"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCreditBalance
        '
        Me.lblCreditBalance.Location = New System.Drawing.Point(112, 144)
        Me.lblCreditBalance.Name = "lblCreditBalance"
        Me.lblCreditBalance.Size = New System.Drawing.Size(128, 16)
        Me.lblCreditBalance.TabIndex = 3
        Me.lblCreditBalance.Text = "$0.00"
        Me.lblCreditBalance.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Credit balance:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnAddCredit
        '
        Me.btnAddCredit.Location = New System.Drawing.Point(32, 184)
        Me.btnAddCredit.Name = "btnAddCredit"
        Me.btnAddCredit.Size = New System.Drawing.Size(80, 24)
        Me.btnAddCredit.TabIndex = 0
        Me.btnAddCredit.Text = "Add credit"
        '
        'btnManualInvoice
        '
        Me.btnManualInvoice.Location = New System.Drawing.Point(136, 184)
        Me.btnManualInvoice.Name = "btnManualInvoice"
        Me.btnManualInvoice.Size = New System.Drawing.Size(88, 24)
        Me.btnManualInvoice.TabIndex = 9
        Me.btnManualInvoice.Text = "Create Invoice"
        '
        'CustomerControl
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbCompaniesName)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CustomerControl"
        Me.Size = New System.Drawing.Size(560, 360)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
