Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TicketControl))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.tbFromTicket = New Lorravo.Controls.TextBox
        Me.tbToTicket = New Lorravo.Controls.TextBox
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.tbTruckQty = New Lorravo.Controls.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.tbTruckRate = New Lorravo.Controls.TextBox
        Me.cbTruckUnit = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.tbTruckID = New Lorravo.Controls.TextBox
        Me.gbDriver = New System.Windows.Forms.GroupBox
        Me.lblDriverCommissionLable = New System.Windows.Forms.Label
        Me.tbDriverTruckingPercent = New Lorravo.Controls.TextBox
        Me.lblDriverHourlyLabel = New System.Windows.Forms.Label
        Me.tbDriverHourlyRate = New Lorravo.Controls.TextBox
        Me.cbDriverPayHourly = New System.Windows.Forms.CheckBox
        Me.cbDriverPayPercentOfTrucking = New System.Windows.Forms.CheckBox
        Me.tbDriverHours = New Lorravo.Controls.TextBox
        Me.cbDriverName = New Lorravo.Controls.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblDriverHours = New System.Windows.Forms.Label
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.cbTaxMaterial = New System.Windows.Forms.CheckBox
        Me.btnUseScale = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.tbMaterialQty = New Lorravo.Controls.TextBox
        Me.tbMaterialRate = New Lorravo.Controls.TextBox
        Me.cbMaterialUnit = New System.Windows.Forms.ComboBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.cbMaterial = New Lorravo.Controls.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbCustomerName = New Lorravo.Controls.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tbGrossDriverEarnings = New Lorravo.Controls.TextBox
        Me.lblDriverGross = New System.Windows.Forms.Label
        Me.lblDriverEarnings = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbTotal = New Lorravo.Controls.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbTax2 = New Lorravo.Controls.TextBox
        Me.lblTax2Label = New System.Windows.Forms.Label
        Me.tbTax1 = New Lorravo.Controls.TextBox
        Me.lblTax1Label = New System.Windows.Forms.Label
        Me.tbSubtotal = New Lorravo.Controls.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbTruckingCharge = New Lorravo.Controls.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbMaterialCharge = New Lorravo.Controls.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblCustomerInfo = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbFrom = New Lorravo.Controls.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbTo = New Lorravo.Controls.ComboBox
        Me.tbPONum = New Lorravo.Controls.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnFromDetails = New System.Windows.Forms.Button
        Me.btnToDetails = New System.Windows.Forms.Button
        Me.cbFromIsPit = New System.Windows.Forms.CheckBox
        Me.cbToIsPit = New System.Windows.Forms.CheckBox
        Me.cbTaxTrucking = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.gbDriver.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        Me.Label55.Size = New System.Drawing.Size(328, 48)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Ticket"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbFromTicket
        '
        Me.tbFromTicket.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbFromTicket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFromTicket.IsCurrency = False
        Me.tbFromTicket.IsNumeric = True
        Me.tbFromTicket.Location = New System.Drawing.Point(496, 120)
        Me.tbFromTicket.MaxLength = 10
        Me.tbFromTicket.Name = "tbFromTicket"
        Me.tbFromTicket.RegularExpression = ".*"
        Me.tbFromTicket.Size = New System.Drawing.Size(88, 20)
        Me.tbFromTicket.TabIndex = 12
        Me.tbFromTicket.Text = "0"
        Me.tbFromTicket.Value = 0
        '
        'tbToTicket
        '
        Me.tbToTicket.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbToTicket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbToTicket.IsCurrency = False
        Me.tbToTicket.IsNumeric = True
        Me.tbToTicket.Location = New System.Drawing.Point(496, 144)
        Me.tbToTicket.MaxLength = 25
        Me.tbToTicket.Name = "tbToTicket"
        Me.tbToTicket.RegularExpression = ".*"
        Me.tbToTicket.Size = New System.Drawing.Size(88, 20)
        Me.tbToTicket.TabIndex = 17
        Me.tbToTicket.Text = "0"
        Me.tbToTicket.Value = 0
        '
        'Label105
        '
        Me.Label105.Location = New System.Drawing.Point(448, 120)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(56, 16)
        Me.Label105.TabIndex = 11
        Me.Label105.Text = "Ticket #:"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(448, 144)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 16
        Me.Label28.Text = "Ticket #:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(312, 80)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 16)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Date:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'dtpDate
        '
        Me.dtpDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDate.Location = New System.Drawing.Point(344, 80)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpDate.TabIndex = 4
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.cbTaxTrucking)
        Me.GroupBox18.Controls.Add(Me.tbTruckQty)
        Me.GroupBox18.Controls.Add(Me.Label18)
        Me.GroupBox18.Controls.Add(Me.Label19)
        Me.GroupBox18.Controls.Add(Me.Label20)
        Me.GroupBox18.Controls.Add(Me.tbTruckRate)
        Me.GroupBox18.Controls.Add(Me.cbTruckUnit)
        Me.GroupBox18.Controls.Add(Me.Label21)
        Me.GroupBox18.Controls.Add(Me.tbTruckID)
        Me.GroupBox18.Location = New System.Drawing.Point(8, 256)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(432, 72)
        Me.GroupBox18.TabIndex = 19
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Trucking"
        '
        'tbTruckQty
        '
        Me.tbTruckQty.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTruckQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTruckQty.IsCurrency = False
        Me.tbTruckQty.IsNumeric = True
        Me.tbTruckQty.Location = New System.Drawing.Point(168, 16)
        Me.tbTruckQty.MaxLength = 30
        Me.tbTruckQty.Name = "tbTruckQty"
        Me.tbTruckQty.RegularExpression = ".*"
        Me.tbTruckQty.Size = New System.Drawing.Size(56, 20)
        Me.tbTruckQty.TabIndex = 3
        Me.tbTruckQty.Text = "0"
        Me.tbTruckQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTruckQty.Value = 0
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(320, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 16)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "per"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(240, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "@"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(120, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 16)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Amount:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbTruckRate
        '
        Me.tbTruckRate.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTruckRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTruckRate.IsCurrency = True
        Me.tbTruckRate.IsNumeric = True
        Me.tbTruckRate.Location = New System.Drawing.Point(264, 16)
        Me.tbTruckRate.MaxLength = 30
        Me.tbTruckRate.Name = "tbTruckRate"
        Me.tbTruckRate.RegularExpression = ".*"
        Me.tbTruckRate.Size = New System.Drawing.Size(48, 20)
        Me.tbTruckRate.TabIndex = 5
        Me.tbTruckRate.Text = "$0.00"
        Me.tbTruckRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTruckRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cbTruckUnit
        '
        Me.cbTruckUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTruckUnit.Items.AddRange(New Object() {"Hours", "Kilograms", "Loads", "Pounds", "Tons", "Yards"})
        Me.cbTruckUnit.Location = New System.Drawing.Point(344, 16)
        Me.cbTruckUnit.Name = "cbTruckUnit"
        Me.cbTruckUnit.Size = New System.Drawing.Size(72, 21)
        Me.cbTruckUnit.Sorted = True
        Me.cbTruckUnit.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 16)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Truck ID:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbTruckID
        '
        Me.tbTruckID.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTruckID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTruckID.IsCurrency = False
        Me.tbTruckID.IsNumeric = False
        Me.tbTruckID.Location = New System.Drawing.Point(64, 16)
        Me.tbTruckID.MaxLength = 25
        Me.tbTruckID.Name = "tbTruckID"
        Me.tbTruckID.RegularExpression = ".*"
        Me.tbTruckID.Size = New System.Drawing.Size(48, 20)
        Me.tbTruckID.TabIndex = 1
        Me.tbTruckID.Text = ""
        Me.tbTruckID.Value = ""
        '
        'gbDriver
        '
        Me.gbDriver.Controls.Add(Me.lblDriverCommissionLable)
        Me.gbDriver.Controls.Add(Me.tbDriverTruckingPercent)
        Me.gbDriver.Controls.Add(Me.lblDriverHourlyLabel)
        Me.gbDriver.Controls.Add(Me.tbDriverHourlyRate)
        Me.gbDriver.Controls.Add(Me.cbDriverPayHourly)
        Me.gbDriver.Controls.Add(Me.cbDriverPayPercentOfTrucking)
        Me.gbDriver.Controls.Add(Me.tbDriverHours)
        Me.gbDriver.Controls.Add(Me.cbDriverName)
        Me.gbDriver.Controls.Add(Me.Label32)
        Me.gbDriver.Controls.Add(Me.lblDriverHours)
        Me.gbDriver.Location = New System.Drawing.Point(8, 328)
        Me.gbDriver.Name = "gbDriver"
        Me.gbDriver.Size = New System.Drawing.Size(432, 80)
        Me.gbDriver.TabIndex = 20
        Me.gbDriver.TabStop = False
        Me.gbDriver.Text = "Driver"
        '
        'lblDriverCommissionLable
        '
        Me.lblDriverCommissionLable.Location = New System.Drawing.Point(384, 48)
        Me.lblDriverCommissionLable.Name = "lblDriverCommissionLable"
        Me.lblDriverCommissionLable.Size = New System.Drawing.Size(24, 16)
        Me.lblDriverCommissionLable.TabIndex = 9
        Me.lblDriverCommissionLable.Text = "%"
        Me.lblDriverCommissionLable.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbDriverTruckingPercent
        '
        Me.tbDriverTruckingPercent.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbDriverTruckingPercent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbDriverTruckingPercent.Enabled = False
        Me.tbDriverTruckingPercent.IsCurrency = False
        Me.tbDriverTruckingPercent.IsNumeric = True
        Me.tbDriverTruckingPercent.Location = New System.Drawing.Point(344, 48)
        Me.tbDriverTruckingPercent.MaxLength = 30
        Me.tbDriverTruckingPercent.Name = "tbDriverTruckingPercent"
        Me.tbDriverTruckingPercent.RegularExpression = ".*"
        Me.tbDriverTruckingPercent.Size = New System.Drawing.Size(40, 20)
        Me.tbDriverTruckingPercent.TabIndex = 8
        Me.tbDriverTruckingPercent.Text = "0"
        Me.tbDriverTruckingPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbDriverTruckingPercent.Value = 0
        '
        'lblDriverHourlyLabel
        '
        Me.lblDriverHourlyLabel.Location = New System.Drawing.Point(200, 48)
        Me.lblDriverHourlyLabel.Name = "lblDriverHourlyLabel"
        Me.lblDriverHourlyLabel.Size = New System.Drawing.Size(24, 16)
        Me.lblDriverHourlyLabel.TabIndex = 6
        Me.lblDriverHourlyLabel.Text = "/hr"
        Me.lblDriverHourlyLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbDriverHourlyRate
        '
        Me.tbDriverHourlyRate.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbDriverHourlyRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbDriverHourlyRate.Enabled = False
        Me.tbDriverHourlyRate.IsCurrency = True
        Me.tbDriverHourlyRate.IsNumeric = True
        Me.tbDriverHourlyRate.Location = New System.Drawing.Point(152, 48)
        Me.tbDriverHourlyRate.MaxLength = 30
        Me.tbDriverHourlyRate.Name = "tbDriverHourlyRate"
        Me.tbDriverHourlyRate.RegularExpression = ".*"
        Me.tbDriverHourlyRate.Size = New System.Drawing.Size(48, 20)
        Me.tbDriverHourlyRate.TabIndex = 5
        Me.tbDriverHourlyRate.Text = "$0.00"
        Me.tbDriverHourlyRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbDriverHourlyRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cbDriverPayHourly
        '
        Me.cbDriverPayHourly.Location = New System.Drawing.Point(64, 48)
        Me.cbDriverPayHourly.Name = "cbDriverPayHourly"
        Me.cbDriverPayHourly.Size = New System.Drawing.Size(96, 16)
        Me.cbDriverPayHourly.TabIndex = 4
        Me.cbDriverPayHourly.Text = "Pay hourly @"
        '
        'cbDriverPayPercentOfTrucking
        '
        Me.cbDriverPayPercentOfTrucking.Location = New System.Drawing.Point(232, 48)
        Me.cbDriverPayPercentOfTrucking.Name = "cbDriverPayPercentOfTrucking"
        Me.cbDriverPayPercentOfTrucking.Size = New System.Drawing.Size(120, 16)
        Me.cbDriverPayPercentOfTrucking.TabIndex = 7
        Me.cbDriverPayPercentOfTrucking.Text = "Pay commision @"
        '
        'tbDriverHours
        '
        Me.tbDriverHours.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbDriverHours.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbDriverHours.IsCurrency = False
        Me.tbDriverHours.IsNumeric = True
        Me.tbDriverHours.Location = New System.Drawing.Point(392, 16)
        Me.tbDriverHours.MaxLength = 20
        Me.tbDriverHours.Name = "tbDriverHours"
        Me.tbDriverHours.RegularExpression = ".*"
        Me.tbDriverHours.Size = New System.Drawing.Size(32, 20)
        Me.tbDriverHours.TabIndex = 3
        Me.tbDriverHours.Text = "0"
        Me.tbDriverHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbDriverHours.Value = 0
        '
        'cbDriverName
        '
        Me.cbDriverName.AutoComplete = True
        Me.cbDriverName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbDriverName.DoNotAllowNonMatches = False
        Me.cbDriverName.Location = New System.Drawing.Point(64, 16)
        Me.cbDriverName.MaxLength = 30
        Me.cbDriverName.Name = "cbDriverName"
        Me.cbDriverName.NoMatchFoundText = ""
        Me.cbDriverName.Size = New System.Drawing.Size(280, 21)
        Me.cbDriverName.Sorted = True
        Me.cbDriverName.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(16, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 16)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Driver:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblDriverHours
        '
        Me.lblDriverHours.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDriverHours.Location = New System.Drawing.Point(352, 16)
        Me.lblDriverHours.Name = "lblDriverHours"
        Me.lblDriverHours.Size = New System.Drawing.Size(40, 16)
        Me.lblDriverHours.TabIndex = 2
        Me.lblDriverHours.Text = "Hours:"
        Me.lblDriverHours.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.cbTaxMaterial)
        Me.GroupBox22.Controls.Add(Me.btnUseScale)
        Me.GroupBox22.Controls.Add(Me.Label16)
        Me.GroupBox22.Controls.Add(Me.tbMaterialQty)
        Me.GroupBox22.Controls.Add(Me.tbMaterialRate)
        Me.GroupBox22.Controls.Add(Me.cbMaterialUnit)
        Me.GroupBox22.Controls.Add(Me.Label54)
        Me.GroupBox22.Controls.Add(Me.cbMaterial)
        Me.GroupBox22.Controls.Add(Me.Label13)
        Me.GroupBox22.Controls.Add(Me.Label17)
        Me.GroupBox22.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(432, 80)
        Me.GroupBox22.TabIndex = 18
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Material"
        '
        'cbTaxMaterial
        '
        Me.cbTaxMaterial.Checked = True
        Me.cbTaxMaterial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTaxMaterial.Location = New System.Drawing.Point(312, 48)
        Me.cbTaxMaterial.Name = "cbTaxMaterial"
        Me.cbTaxMaterial.TabIndex = 9
        Me.cbTaxMaterial.Text = "Taxable?"
        '
        'btnUseScale
        '
        Me.btnUseScale.Enabled = False
        Me.btnUseScale.Location = New System.Drawing.Point(312, 16)
        Me.btnUseScale.Name = "btnUseScale"
        Me.btnUseScale.TabIndex = 2
        Me.btnUseScale.Text = "Use scale"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(200, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 16)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "per"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbMaterialQty
        '
        Me.tbMaterialQty.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbMaterialQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbMaterialQty.IsCurrency = False
        Me.tbMaterialQty.IsNumeric = True
        Me.tbMaterialQty.Location = New System.Drawing.Point(64, 48)
        Me.tbMaterialQty.MaxLength = 30
        Me.tbMaterialQty.Name = "tbMaterialQty"
        Me.tbMaterialQty.RegularExpression = ".*"
        Me.tbMaterialQty.Size = New System.Drawing.Size(48, 20)
        Me.tbMaterialQty.TabIndex = 4
        Me.tbMaterialQty.Text = "0"
        Me.tbMaterialQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbMaterialQty.Value = 0
        '
        'tbMaterialRate
        '
        Me.tbMaterialRate.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbMaterialRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbMaterialRate.IsCurrency = True
        Me.tbMaterialRate.IsNumeric = True
        Me.tbMaterialRate.Location = New System.Drawing.Point(144, 48)
        Me.tbMaterialRate.MaxLength = 30
        Me.tbMaterialRate.Name = "tbMaterialRate"
        Me.tbMaterialRate.RegularExpression = ".*"
        Me.tbMaterialRate.Size = New System.Drawing.Size(48, 20)
        Me.tbMaterialRate.TabIndex = 6
        Me.tbMaterialRate.Text = "$0.00"
        Me.tbMaterialRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbMaterialRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cbMaterialUnit
        '
        Me.cbMaterialUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMaterialUnit.Items.AddRange(New Object() {"Hours", "Kilograms", "Loads", "Pounds", "Tons", "Yards"})
        Me.cbMaterialUnit.Location = New System.Drawing.Point(224, 48)
        Me.cbMaterialUnit.Name = "cbMaterialUnit"
        Me.cbMaterialUnit.Size = New System.Drawing.Size(72, 21)
        Me.cbMaterialUnit.Sorted = True
        Me.cbMaterialUnit.TabIndex = 8
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(120, 48)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(16, 16)
        Me.Label54.TabIndex = 5
        Me.Label54.Text = "@"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbMaterial
        '
        Me.cbMaterial.AutoComplete = True
        Me.cbMaterial.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbMaterial.DoNotAllowNonMatches = False
        Me.cbMaterial.Location = New System.Drawing.Point(64, 16)
        Me.cbMaterial.MaxLength = 30
        Me.cbMaterial.Name = "cbMaterial"
        Me.cbMaterial.NoMatchFoundText = ""
        Me.cbMaterial.Size = New System.Drawing.Size(232, 21)
        Me.cbMaterial.Sorted = True
        Me.cbMaterial.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Name:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 16)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Amount:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbCustomerName
        '
        Me.cbCustomerName.AutoComplete = True
        Me.cbCustomerName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbCustomerName.DoNotAllowNonMatches = False
        Me.cbCustomerName.Location = New System.Drawing.Point(72, 80)
        Me.cbCustomerName.MaxLength = 30
        Me.cbCustomerName.Name = "cbCustomerName"
        Me.cbCustomerName.NoMatchFoundText = ""
        Me.cbCustomerName.Size = New System.Drawing.Size(232, 21)
        Me.cbCustomerName.Sorted = True
        Me.cbCustomerName.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.tbGrossDriverEarnings)
        Me.Panel2.Controls.Add(Me.lblDriverGross)
        Me.Panel2.Controls.Add(Me.lblDriverEarnings)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.tbTotal)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.tbTax2)
        Me.Panel2.Controls.Add(Me.lblTax2Label)
        Me.Panel2.Controls.Add(Me.tbTax1)
        Me.Panel2.Controls.Add(Me.lblTax1Label)
        Me.Panel2.Controls.Add(Me.tbSubtotal)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.tbTruckingCharge)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.tbMaterialCharge)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(448, 184)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(136, 224)
        Me.Panel2.TabIndex = 21
        '
        'tbGrossDriverEarnings
        '
        Me.tbGrossDriverEarnings.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbGrossDriverEarnings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbGrossDriverEarnings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbGrossDriverEarnings.IsCurrency = True
        Me.tbGrossDriverEarnings.IsNumeric = False
        Me.tbGrossDriverEarnings.Location = New System.Drawing.Point(64, 152)
        Me.tbGrossDriverEarnings.MaxLength = 25
        Me.tbGrossDriverEarnings.Name = "tbGrossDriverEarnings"
        Me.tbGrossDriverEarnings.ReadOnly = True
        Me.tbGrossDriverEarnings.RegularExpression = ".*"
        Me.tbGrossDriverEarnings.Size = New System.Drawing.Size(56, 13)
        Me.tbGrossDriverEarnings.TabIndex = 17
        Me.tbGrossDriverEarnings.Text = "$0.00"
        Me.tbGrossDriverEarnings.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbGrossDriverEarnings.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblDriverGross
        '
        Me.lblDriverGross.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverGross.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDriverGross.Location = New System.Drawing.Point(16, 152)
        Me.lblDriverGross.Name = "lblDriverGross"
        Me.lblDriverGross.Size = New System.Drawing.Size(56, 16)
        Me.lblDriverGross.TabIndex = 16
        Me.lblDriverGross.Text = "Gross"
        Me.lblDriverGross.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDriverEarnings
        '
        Me.lblDriverEarnings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriverEarnings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDriverEarnings.Location = New System.Drawing.Point(0, 136)
        Me.lblDriverEarnings.Name = "lblDriverEarnings"
        Me.lblDriverEarnings.Size = New System.Drawing.Size(96, 16)
        Me.lblDriverEarnings.TabIndex = 15
        Me.lblDriverEarnings.Text = "Driver earnings"
        Me.lblDriverEarnings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Ticket charges"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(16, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(104, 4)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(16, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 4)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'tbTotal
        '
        Me.tbTotal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbTotal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTotal.IsCurrency = True
        Me.tbTotal.IsNumeric = False
        Me.tbTotal.Location = New System.Drawing.Point(64, 112)
        Me.tbTotal.MaxLength = 25
        Me.tbTotal.Name = "tbTotal"
        Me.tbTotal.ReadOnly = True
        Me.tbTotal.RegularExpression = ".*"
        Me.tbTotal.Size = New System.Drawing.Size(56, 13)
        Me.tbTotal.TabIndex = 14
        Me.tbTotal.Text = "$0.00"
        Me.tbTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTotal.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Total"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTax2
        '
        Me.tbTax2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbTax2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbTax2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTax2.IsCurrency = True
        Me.tbTax2.IsNumeric = False
        Me.tbTax2.Location = New System.Drawing.Point(64, 88)
        Me.tbTax2.MaxLength = 25
        Me.tbTax2.Name = "tbTax2"
        Me.tbTax2.ReadOnly = True
        Me.tbTax2.RegularExpression = ".*"
        Me.tbTax2.Size = New System.Drawing.Size(56, 13)
        Me.tbTax2.TabIndex = 11
        Me.tbTax2.Text = "$0.00"
        Me.tbTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTax2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTax2Label
        '
        Me.lblTax2Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTax2Label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTax2Label.Location = New System.Drawing.Point(16, 88)
        Me.lblTax2Label.Name = "lblTax2Label"
        Me.lblTax2Label.Size = New System.Drawing.Size(56, 16)
        Me.lblTax2Label.TabIndex = 10
        Me.lblTax2Label.Text = "Tax2"
        Me.lblTax2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTax1
        '
        Me.tbTax1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbTax1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbTax1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTax1.IsCurrency = True
        Me.tbTax1.IsNumeric = False
        Me.tbTax1.Location = New System.Drawing.Point(64, 72)
        Me.tbTax1.MaxLength = 25
        Me.tbTax1.Name = "tbTax1"
        Me.tbTax1.ReadOnly = True
        Me.tbTax1.RegularExpression = ".*"
        Me.tbTax1.Size = New System.Drawing.Size(56, 13)
        Me.tbTax1.TabIndex = 9
        Me.tbTax1.Text = "$0.00"
        Me.tbTax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTax1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTax1Label
        '
        Me.lblTax1Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTax1Label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTax1Label.Location = New System.Drawing.Point(16, 72)
        Me.lblTax1Label.Name = "lblTax1Label"
        Me.lblTax1Label.Size = New System.Drawing.Size(56, 16)
        Me.lblTax1Label.TabIndex = 8
        Me.lblTax1Label.Text = "Tax1"
        Me.lblTax1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbSubtotal
        '
        Me.tbSubtotal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbSubtotal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSubtotal.IsCurrency = True
        Me.tbSubtotal.IsNumeric = False
        Me.tbSubtotal.Location = New System.Drawing.Point(64, 56)
        Me.tbSubtotal.MaxLength = 25
        Me.tbSubtotal.Name = "tbSubtotal"
        Me.tbSubtotal.ReadOnly = True
        Me.tbSubtotal.RegularExpression = ".*"
        Me.tbSubtotal.Size = New System.Drawing.Size(56, 13)
        Me.tbSubtotal.TabIndex = 7
        Me.tbSubtotal.Text = "$0.00"
        Me.tbSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbSubtotal.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Subtotal"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTruckingCharge
        '
        Me.tbTruckingCharge.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbTruckingCharge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbTruckingCharge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTruckingCharge.IsCurrency = True
        Me.tbTruckingCharge.IsNumeric = False
        Me.tbTruckingCharge.Location = New System.Drawing.Point(64, 32)
        Me.tbTruckingCharge.MaxLength = 25
        Me.tbTruckingCharge.Name = "tbTruckingCharge"
        Me.tbTruckingCharge.ReadOnly = True
        Me.tbTruckingCharge.RegularExpression = ".*"
        Me.tbTruckingCharge.Size = New System.Drawing.Size(56, 13)
        Me.tbTruckingCharge.TabIndex = 4
        Me.tbTruckingCharge.Text = "$0.00"
        Me.tbTruckingCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTruckingCharge.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Trucking"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbMaterialCharge
        '
        Me.tbMaterialCharge.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbMaterialCharge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMaterialCharge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMaterialCharge.IsCurrency = True
        Me.tbMaterialCharge.IsNumeric = False
        Me.tbMaterialCharge.Location = New System.Drawing.Point(64, 16)
        Me.tbMaterialCharge.MaxLength = 25
        Me.tbMaterialCharge.Name = "tbMaterialCharge"
        Me.tbMaterialCharge.ReadOnly = True
        Me.tbMaterialCharge.RegularExpression = ".*"
        Me.tbMaterialCharge.Size = New System.Drawing.Size(56, 13)
        Me.tbMaterialCharge.TabIndex = 2
        Me.tbMaterialCharge.Text = "$0.00"
        Me.tbMaterialCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbMaterialCharge.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Material"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(16, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Customer:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCustomerInfo
        '
        Me.lblCustomerInfo.Location = New System.Drawing.Point(80, 104)
        Me.lblCustomerInfo.Name = "lblCustomerInfo"
        Me.lblCustomerInfo.Size = New System.Drawing.Size(224, 16)
        Me.lblCustomerInfo.TabIndex = 7
        Me.lblCustomerInfo.Text = "customer information"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "From:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbFrom
        '
        Me.cbFrom.AutoComplete = True
        Me.cbFrom.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbFrom.DoNotAllowNonMatches = False
        Me.cbFrom.Location = New System.Drawing.Point(72, 120)
        Me.cbFrom.MaxLength = 30
        Me.cbFrom.Name = "cbFrom"
        Me.cbFrom.NoMatchFoundText = ""
        Me.cbFrom.Size = New System.Drawing.Size(232, 21)
        Me.cbFrom.Sorted = True
        Me.cbFrom.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 144)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 16)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "To:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbTo
        '
        Me.cbTo.AutoComplete = True
        Me.cbTo.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbTo.DoNotAllowNonMatches = False
        Me.cbTo.Location = New System.Drawing.Point(72, 144)
        Me.cbTo.MaxLength = 30
        Me.cbTo.Name = "cbTo"
        Me.cbTo.NoMatchFoundText = ""
        Me.cbTo.Size = New System.Drawing.Size(232, 21)
        Me.cbTo.Sorted = True
        Me.cbTo.TabIndex = 14
        '
        'tbPONum
        '
        Me.tbPONum.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbPONum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPONum.IsCurrency = False
        Me.tbPONum.IsNumeric = False
        Me.tbPONum.Location = New System.Drawing.Point(496, 80)
        Me.tbPONum.MaxLength = 10
        Me.tbPONum.Name = "tbPONum"
        Me.tbPONum.RegularExpression = ".*"
        Me.tbPONum.Size = New System.Drawing.Size(88, 20)
        Me.tbPONum.TabIndex = 6
        Me.tbPONum.Text = ""
        Me.tbPONum.Value = ""
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(448, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 16)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "PO #:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnFromDetails
        '
        Me.btnFromDetails.Enabled = False
        Me.btnFromDetails.Location = New System.Drawing.Point(312, 120)
        Me.btnFromDetails.Name = "btnFromDetails"
        Me.btnFromDetails.Size = New System.Drawing.Size(56, 23)
        Me.btnFromDetails.TabIndex = 10
        Me.btnFromDetails.Text = "Details"
        '
        'btnToDetails
        '
        Me.btnToDetails.Enabled = False
        Me.btnToDetails.Location = New System.Drawing.Point(312, 144)
        Me.btnToDetails.Name = "btnToDetails"
        Me.btnToDetails.Size = New System.Drawing.Size(56, 23)
        Me.btnToDetails.TabIndex = 15
        Me.btnToDetails.Text = "Details"
        '
        'cbFromIsPit
        '
        Me.cbFromIsPit.Checked = True
        Me.cbFromIsPit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFromIsPit.Location = New System.Drawing.Point(376, 120)
        Me.cbFromIsPit.Name = "cbFromIsPit"
        Me.cbFromIsPit.Size = New System.Drawing.Size(64, 16)
        Me.cbFromIsPit.TabIndex = 9
        Me.cbFromIsPit.TabStop = False
        Me.cbFromIsPit.Text = "Is pi&t?"
        Me.cbFromIsPit.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbToIsPit
        '
        Me.cbToIsPit.Checked = True
        Me.cbToIsPit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbToIsPit.Location = New System.Drawing.Point(376, 144)
        Me.cbToIsPit.Name = "cbToIsPit"
        Me.cbToIsPit.Size = New System.Drawing.Size(64, 16)
        Me.cbToIsPit.TabIndex = 22
        Me.cbToIsPit.TabStop = False
        Me.cbToIsPit.Text = "Is p&it?"
        Me.cbToIsPit.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbTaxTrucking
        '
        Me.cbTaxTrucking.Checked = True
        Me.cbTaxTrucking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTaxTrucking.Location = New System.Drawing.Point(344, 40)
        Me.cbTaxTrucking.Name = "cbTaxTrucking"
        Me.cbTaxTrucking.Size = New System.Drawing.Size(72, 24)
        Me.cbTaxTrucking.TabIndex = 10
        Me.cbTaxTrucking.Text = "Taxable?"
        '
        'TicketControl
        '
        Me.Controls.Add(Me.cbToIsPit)
        Me.Controls.Add(Me.btnToDetails)
        Me.Controls.Add(Me.btnFromDetails)
        Me.Controls.Add(Me.tbPONum)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.gbDriver)
        Me.Controls.Add(Me.GroupBox22)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cbTo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbFrom)
        Me.Controls.Add(Me.lblCustomerInfo)
        Me.Controls.Add(Me.cbCustomerName)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.tbFromTicket)
        Me.Controls.Add(Me.tbToTicket)
        Me.Controls.Add(Me.Label105)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cbFromIsPit)
        Me.Name = "TicketControl"
        Me.Size = New System.Drawing.Size(592, 416)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.gbDriver.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
