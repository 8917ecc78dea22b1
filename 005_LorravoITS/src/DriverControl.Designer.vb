<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DriverControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents tbCity As Lorravo.Controls.TextBox
    Friend WithEvents tbAddress1 As Lorravo.Controls.TextBox
    Friend WithEvents tbZip As Lorravo.Controls.TextBox
    Friend WithEvents tbState As Lorravo.Controls.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As Lorravo.Controls.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbDriverIsBroker As System.Windows.Forms.CheckBox
    Friend WithEvents tbBrokerPercent As Lorravo.Controls.TextBox
    Friend WithEvents tbPercent As Lorravo.Controls.TextBox
    Friend WithEvents tbFirstName As Lorravo.Controls.TextBox
    Friend WithEvents cbDriverIsNonEmployee As System.Windows.Forms.CheckBox
    Friend WithEvents tbLastName As Lorravo.Controls.TextBox
    Friend WithEvents dtpHire As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTerminate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbDispatchCode As Lorravo.Controls.TextBox
    Friend WithEvents tbDispatchName As Lorravo.Controls.TextBox
    Friend WithEvents tbTruckNum As Lorravo.Controls.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpBirthDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbLicense As Lorravo.Controls.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DriverControl))
        Me.cbDriverIsBroker = New System.Windows.Forms.CheckBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.tbBrokerPercent = New Lorravo.Controls.TextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.tbZip = New Lorravo.Controls.TextBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.tbState = New Lorravo.Controls.TextBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.tbCity = New Lorravo.Controls.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.tbPercent = New Lorravo.Controls.TextBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.tbAddress1 = New Lorravo.Controls.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.tbFirstName = New Lorravo.Controls.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpTerminate = New System.Windows.Forms.DateTimePicker
        Me.dtpHire = New System.Windows.Forms.DateTimePicker
        Me.cbDriverIsNonEmployee = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New Lorravo.Controls.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dtpBirthDate = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.tbLastName = New Lorravo.Controls.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbDispatchCode = New Lorravo.Controls.TextBox
        Me.tbDispatchName = New Lorravo.Controls.TextBox
        Me.tbTruckNum = New Lorravo.Controls.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.tbLicense = New Lorravo.Controls.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbDriverIsBroker
        '
        Me.cbDriverIsBroker.Location = New System.Drawing.Point(16, 16)
        Me.cbDriverIsBroker.Name = "cbDriverIsBroker"
        Me.cbDriverIsBroker.Size = New System.Drawing.Size(112, 24)
        Me.cbDriverIsBroker.TabIndex = 0
        Me.cbDriverIsBroker.Text = "Driver is Broker?"
        '
        'Label106
        '
        Me.Label106.Location = New System.Drawing.Point(16, 48)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(96, 16)
        Me.Label106.TabIndex = 2
        Me.Label106.Text = "Date of Hire:"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbBrokerPercent
        '
        Me.tbBrokerPercent.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbBrokerPercent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbBrokerPercent.IsCurrency = False
        Me.tbBrokerPercent.IsNumeric = False
        Me.tbBrokerPercent.Location = New System.Drawing.Point(136, 96)
        Me.tbBrokerPercent.MaxLength = 25
        Me.tbBrokerPercent.Name = "tbBrokerPercent"
        Me.tbBrokerPercent.RegularExpression = ".*"
        Me.tbBrokerPercent.Size = New System.Drawing.Size(32, 20)
        Me.tbBrokerPercent.TabIndex = 7
        Me.tbBrokerPercent.Text = ""
        Me.tbBrokerPercent.Value = ""
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(16, 96)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(96, 16)
        Me.Label100.TabIndex = 6
        Me.Label100.Text = "Broker Percent:"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(8, 16)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(96, 16)
        Me.Label99.TabIndex = 0
        Me.Label99.Text = "Birth Date:"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbZip
        '
        Me.tbZip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbZip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbZip.IsCurrency = False
        Me.tbZip.IsNumeric = False
        Me.tbZip.Location = New System.Drawing.Point(112, 88)
        Me.tbZip.MaxLength = 10
        Me.tbZip.Name = "tbZip"
        Me.tbZip.RegularExpression = ".*"
        Me.tbZip.Size = New System.Drawing.Size(136, 20)
        Me.tbZip.TabIndex = 7
        Me.tbZip.Text = ""
        Me.tbZip.Value = ""
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(24, 144)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(88, 16)
        Me.Label97.TabIndex = 2
        Me.Label97.Text = "Dispatch Name:"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbState
        '
        Me.tbState.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbState.IsCurrency = False
        Me.tbState.IsNumeric = False
        Me.tbState.Location = New System.Drawing.Point(112, 64)
        Me.tbState.MaxLength = 2
        Me.tbState.Name = "tbState"
        Me.tbState.RegularExpression = ".*"
        Me.tbState.Size = New System.Drawing.Size(136, 20)
        Me.tbState.TabIndex = 5
        Me.tbState.Text = ""
        Me.tbState.Value = ""
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(24, 120)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(88, 16)
        Me.Label96.TabIndex = 0
        Me.Label96.Text = "Dispatch Code:"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbCity
        '
        Me.tbCity.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbCity.IsCurrency = False
        Me.tbCity.IsNumeric = False
        Me.tbCity.Location = New System.Drawing.Point(112, 40)
        Me.tbCity.MaxLength = 20
        Me.tbCity.Name = "tbCity"
        Me.tbCity.RegularExpression = ".*"
        Me.tbCity.Size = New System.Drawing.Size(136, 20)
        Me.tbCity.TabIndex = 3
        Me.tbCity.Text = ""
        Me.tbCity.Value = ""
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(8, 40)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(112, 16)
        Me.Label95.TabIndex = 2
        Me.Label95.Text = "City:"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbPercent
        '
        Me.tbPercent.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbPercent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPercent.IsCurrency = False
        Me.tbPercent.IsNumeric = False
        Me.tbPercent.Location = New System.Drawing.Point(136, 120)
        Me.tbPercent.MaxLength = 25
        Me.tbPercent.Name = "tbPercent"
        Me.tbPercent.RegularExpression = ".*"
        Me.tbPercent.Size = New System.Drawing.Size(32, 20)
        Me.tbPercent.TabIndex = 13
        Me.tbPercent.Text = ""
        Me.tbPercent.Value = ""
        '
        'Label94
        '
        Me.Label94.Location = New System.Drawing.Point(16, 120)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(96, 16)
        Me.Label94.TabIndex = 12
        Me.Label94.Text = "Percent:"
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
        'tbFirstName
        '
        Me.tbFirstName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbFirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFirstName.IsCurrency = False
        Me.tbFirstName.IsNumeric = False
        Me.tbFirstName.Location = New System.Drawing.Point(80, 96)
        Me.tbFirstName.MaxLength = 30
        Me.tbFirstName.Name = "tbFirstName"
        Me.tbFirstName.RegularExpression = ".*"
        Me.tbFirstName.Size = New System.Drawing.Size(176, 20)
        Me.tbFirstName.TabIndex = 2
        Me.tbFirstName.Text = ""
        Me.tbFirstName.Value = ""
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(16, 96)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(80, 16)
        Me.Label92.TabIndex = 1
        Me.Label92.Text = "First Name:"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(8, 88)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(112, 16)
        Me.Label102.TabIndex = 6
        Me.Label102.Text = "Zip:"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(8, 64)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(112, 16)
        Me.Label101.TabIndex = 4
        Me.Label101.Text = "State:"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dtpTerminate)
        Me.GroupBox1.Controls.Add(Me.dtpHire)
        Me.GroupBox1.Controls.Add(Me.cbDriverIsNonEmployee)
        Me.GroupBox1.Controls.Add(Me.cbDriverIsBroker)
        Me.GroupBox1.Controls.Add(Me.tbBrokerPercent)
        Me.GroupBox1.Controls.Add(Me.Label100)
        Me.GroupBox1.Controls.Add(Me.tbPercent)
        Me.GroupBox1.Controls.Add(Me.Label94)
        Me.GroupBox1.Controls.Add(Me.Label106)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(288, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 152)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Employment:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "%"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "%"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'dtpTerminate
        '
        Me.dtpTerminate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpTerminate.Location = New System.Drawing.Point(136, 72)
        Me.dtpTerminate.Name = "dtpTerminate"
        Me.dtpTerminate.Size = New System.Drawing.Size(104, 20)
        Me.dtpTerminate.TabIndex = 5
        '
        'dtpHire
        '
        Me.dtpHire.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpHire.Location = New System.Drawing.Point(136, 48)
        Me.dtpHire.Name = "dtpHire"
        Me.dtpHire.Size = New System.Drawing.Size(104, 20)
        Me.dtpHire.TabIndex = 3
        '
        'cbDriverIsNonEmployee
        '
        Me.cbDriverIsNonEmployee.Location = New System.Drawing.Point(136, 16)
        Me.cbDriverIsNonEmployee.Name = "cbDriverIsNonEmployee"
        Me.cbDriverIsNonEmployee.Size = New System.Drawing.Size(112, 24)
        Me.cbDriverIsNonEmployee.TabIndex = 1
        Me.cbDriverIsNonEmployee.Text = "Non-employee?"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Termination Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.IsCurrency = False
        Me.TextBox2.IsNumeric = False
        Me.TextBox2.Location = New System.Drawing.Point(120, 240)
        Me.TextBox2.MaxLength = 15
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.RegularExpression = ".*"
        Me.TextBox2.Size = New System.Drawing.Size(136, 20)
        Me.TextBox2.TabIndex = 11
        Me.TextBox2.Text = ""
        Me.TextBox2.Value = ""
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
        Me.GroupBox2.Location = New System.Drawing.Point(8, 232)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 120)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Contact information"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dtpBirthDate)
        Me.GroupBox3.Controls.Add(Me.Label99)
        Me.GroupBox3.Controls.Add(Me.Label97)
        Me.GroupBox3.Controls.Add(Me.Label96)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 48)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Personal information"
        '
        'dtpBirthDate
        '
        Me.dtpBirthDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpBirthDate.Location = New System.Drawing.Point(112, 16)
        Me.dtpBirthDate.Name = "dtpBirthDate"
        Me.dtpBirthDate.Size = New System.Drawing.Size(104, 20)
        Me.dtpBirthDate.TabIndex = 4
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
        Me.Label55.Text = "Driver Information"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbLastName
        '
        Me.tbLastName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbLastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbLastName.IsCurrency = False
        Me.tbLastName.IsNumeric = False
        Me.tbLastName.Location = New System.Drawing.Point(80, 120)
        Me.tbLastName.MaxLength = 30
        Me.tbLastName.Name = "tbLastName"
        Me.tbLastName.RegularExpression = ".*"
        Me.tbLastName.Size = New System.Drawing.Size(176, 20)
        Me.tbLastName.TabIndex = 4
        Me.tbLastName.Text = ""
        Me.tbLastName.Value = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Last Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Truck #:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Dispatch Code:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Dispatch Name:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbDispatchCode
        '
        Me.tbDispatchCode.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbDispatchCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbDispatchCode.IsCurrency = False
        Me.tbDispatchCode.IsNumeric = False
        Me.tbDispatchCode.Location = New System.Drawing.Point(136, 88)
        Me.tbDispatchCode.MaxLength = 14
        Me.tbDispatchCode.Name = "tbDispatchCode"
        Me.tbDispatchCode.RegularExpression = ".*"
        Me.tbDispatchCode.Size = New System.Drawing.Size(104, 20)
        Me.tbDispatchCode.TabIndex = 7
        Me.tbDispatchCode.Text = ""
        Me.tbDispatchCode.Value = ""
        '
        'tbDispatchName
        '
        Me.tbDispatchName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbDispatchName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbDispatchName.IsCurrency = False
        Me.tbDispatchName.IsNumeric = False
        Me.tbDispatchName.Location = New System.Drawing.Point(136, 64)
        Me.tbDispatchName.MaxLength = 14
        Me.tbDispatchName.Name = "tbDispatchName"
        Me.tbDispatchName.RegularExpression = ".*"
        Me.tbDispatchName.Size = New System.Drawing.Size(104, 20)
        Me.tbDispatchName.TabIndex = 5
        Me.tbDispatchName.Text = ""
        Me.tbDispatchName.Value = ""
        '
        'tbTruckNum
        '
        Me.tbTruckNum.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbTruckNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTruckNum.IsCurrency = False
        Me.tbTruckNum.IsNumeric = False
        Me.tbTruckNum.Location = New System.Drawing.Point(136, 16)
        Me.tbTruckNum.MaxLength = 15
        Me.tbTruckNum.Name = "tbTruckNum"
        Me.tbTruckNum.RegularExpression = ".*"
        Me.tbTruckNum.Size = New System.Drawing.Size(104, 20)
        Me.tbTruckNum.TabIndex = 1
        Me.tbTruckNum.Text = ""
        Me.tbTruckNum.Value = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.tbLicense)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.tbTruckNum)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.tbDispatchCode)
        Me.GroupBox4.Controls.Add(Me.tbDispatchName)
        Me.GroupBox4.Location = New System.Drawing.Point(288, 232)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(256, 120)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Truck"
        '
        'tbLicense
        '
        Me.tbLicense.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbLicense.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbLicense.IsCurrency = False
        Me.tbLicense.IsNumeric = False
        Me.tbLicense.Location = New System.Drawing.Point(136, 40)
        Me.tbLicense.MaxLength = 15
        Me.tbLicense.Name = "tbLicense"
        Me.tbLicense.RegularExpression = ".*"
        Me.tbLicense.Size = New System.Drawing.Size(104, 20)
        Me.tbLicense.TabIndex = 3
        Me.tbLicense.Text = ""
        Me.tbLicense.Value = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "License:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DriverControl
        '
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.tbLastName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbFirstName)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DriverControl"
        Me.Size = New System.Drawing.Size(560, 360)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
