<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocationControl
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents tbContact As Lorravo.Controls.TextBox
    Friend WithEvents tbPhone As Lorravo.Controls.TextBox
    Friend WithEvents tbZip As Lorravo.Controls.TextBox
    Friend WithEvents tbAddress1 As Lorravo.Controls.TextBox
    Friend WithEvents tbState As Lorravo.Controls.TextBox
    Friend WithEvents tbCity As Lorravo.Controls.TextBox
    Friend WithEvents tbAddress2 As Lorravo.Controls.TextBox
    Friend WithEvents tbName As Lorravo.Controls.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LocationControl))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.tbContact = New Lorravo.Controls.TextBox
        Me.tbPhone = New Lorravo.Controls.TextBox
        Me.tbZip = New Lorravo.Controls.TextBox
        Me.Label119 = New System.Windows.Forms.Label
        Me.Label120 = New System.Windows.Forms.Label
        Me.tbAddress1 = New Lorravo.Controls.TextBox
        Me.tbState = New Lorravo.Controls.TextBox
        Me.tbCity = New Lorravo.Controls.TextBox
        Me.Label131 = New System.Windows.Forms.Label
        Me.tbAddress2 = New Lorravo.Controls.TextBox
        Me.Label132 = New System.Windows.Forms.Label
        Me.tbName = New Lorravo.Controls.TextBox
        Me.Label133 = New System.Windows.Forms.Label
        Me.Label134 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.Panel1.Size = New System.Drawing.Size(424, 64)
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
        Me.Label55.Text = "Location Information"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbContact
        '
        Me.tbContact.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbContact.IsCurrency = False
        Me.tbContact.IsNumeric = False
        Me.tbContact.Location = New System.Drawing.Point(120, 224)
        Me.tbContact.MaxLength = 15
        Me.tbContact.Name = "tbContact"
        Me.tbContact.RegularExpression = ".*"
        Me.tbContact.Size = New System.Drawing.Size(104, 20)
        Me.tbContact.TabIndex = 5
        Me.tbContact.Text = ""
        Me.tbContact.Value = ""
        '
        'tbPhone
        '
        Me.tbPhone.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPhone.IsCurrency = False
        Me.tbPhone.IsNumeric = False
        Me.tbPhone.Location = New System.Drawing.Point(296, 224)
        Me.tbPhone.MaxLength = 14
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.RegularExpression = ".*"
        Me.tbPhone.Size = New System.Drawing.Size(104, 20)
        Me.tbPhone.TabIndex = 7
        Me.tbPhone.Text = ""
        Me.tbPhone.Value = ""
        '
        'tbZip
        '
        Me.tbZip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbZip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbZip.IsCurrency = False
        Me.tbZip.IsNumeric = False
        Me.tbZip.Location = New System.Drawing.Point(312, 64)
        Me.tbZip.MaxLength = 10
        Me.tbZip.Name = "tbZip"
        Me.tbZip.RegularExpression = ".*"
        Me.tbZip.Size = New System.Drawing.Size(72, 20)
        Me.tbZip.TabIndex = 7
        Me.tbZip.Text = ""
        Me.tbZip.Value = ""
        '
        'Label119
        '
        Me.Label119.Location = New System.Drawing.Point(24, 224)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(112, 16)
        Me.Label119.TabIndex = 4
        Me.Label119.Text = "Contact:"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label120
        '
        Me.Label120.Location = New System.Drawing.Point(248, 224)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(56, 16)
        Me.Label120.TabIndex = 6
        Me.Label120.Text = "Phone:"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbAddress1
        '
        Me.tbAddress1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAddress1.IsCurrency = False
        Me.tbAddress1.IsNumeric = False
        Me.tbAddress1.Location = New System.Drawing.Point(104, 16)
        Me.tbAddress1.MaxLength = 30
        Me.tbAddress1.Name = "tbAddress1"
        Me.tbAddress1.RegularExpression = ".*"
        Me.tbAddress1.Size = New System.Drawing.Size(280, 20)
        Me.tbAddress1.TabIndex = 1
        Me.tbAddress1.Text = ""
        Me.tbAddress1.Value = ""
        '
        'tbState
        '
        Me.tbState.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbState.IsCurrency = False
        Me.tbState.IsNumeric = False
        Me.tbState.Location = New System.Drawing.Point(248, 64)
        Me.tbState.MaxLength = 2
        Me.tbState.Name = "tbState"
        Me.tbState.RegularExpression = ".*"
        Me.tbState.Size = New System.Drawing.Size(56, 20)
        Me.tbState.TabIndex = 6
        Me.tbState.Text = ""
        Me.tbState.Value = ""
        '
        'tbCity
        '
        Me.tbCity.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbCity.IsCurrency = False
        Me.tbCity.IsNumeric = False
        Me.tbCity.Location = New System.Drawing.Point(104, 64)
        Me.tbCity.MaxLength = 15
        Me.tbCity.Name = "tbCity"
        Me.tbCity.RegularExpression = ".*"
        Me.tbCity.Size = New System.Drawing.Size(136, 20)
        Me.tbCity.TabIndex = 5
        Me.tbCity.Text = ""
        Me.tbCity.Value = ""
        '
        'Label131
        '
        Me.Label131.Location = New System.Drawing.Point(8, 64)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(112, 16)
        Me.Label131.TabIndex = 4
        Me.Label131.Text = "City, State, Zip:"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbAddress2
        '
        Me.tbAddress2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAddress2.IsCurrency = False
        Me.tbAddress2.IsNumeric = False
        Me.tbAddress2.Location = New System.Drawing.Point(104, 40)
        Me.tbAddress2.MaxLength = 30
        Me.tbAddress2.Name = "tbAddress2"
        Me.tbAddress2.RegularExpression = ".*"
        Me.tbAddress2.Size = New System.Drawing.Size(280, 20)
        Me.tbAddress2.TabIndex = 3
        Me.tbAddress2.Text = ""
        Me.tbAddress2.Value = ""
        '
        'Label132
        '
        Me.Label132.Location = New System.Drawing.Point(8, 40)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(112, 16)
        Me.Label132.TabIndex = 2
        Me.Label132.Text = "Address 2:"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbName
        '
        Me.tbName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbName.IsCurrency = False
        Me.tbName.IsNumeric = False
        Me.tbName.Location = New System.Drawing.Point(120, 88)
        Me.tbName.MaxLength = 30
        Me.tbName.Name = "tbName"
        Me.tbName.RegularExpression = ".*"
        Me.tbName.Size = New System.Drawing.Size(280, 20)
        Me.tbName.TabIndex = 2
        Me.tbName.Text = ""
        Me.tbName.Value = ""
        '
        'Label133
        '
        Me.Label133.Location = New System.Drawing.Point(24, 88)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(112, 16)
        Me.Label133.TabIndex = 1
        Me.Label133.Text = "Name:"
        Me.Label133.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label134
        '
        Me.Label134.Location = New System.Drawing.Point(8, 16)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(112, 16)
        Me.Label134.TabIndex = 0
        Me.Label134.Text = "Address:"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbState)
        Me.GroupBox1.Controls.Add(Me.tbCity)
        Me.GroupBox1.Controls.Add(Me.tbZip)
        Me.GroupBox1.Controls.Add(Me.tbAddress2)
        Me.GroupBox1.Controls.Add(Me.tbAddress1)
        Me.GroupBox1.Controls.Add(Me.Label134)
        Me.GroupBox1.Controls.Add(Me.Label131)
        Me.GroupBox1.Controls.Add(Me.Label132)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 96)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Addresses"
        '
        'LocationControl
        '
        Me.Controls.Add(Me.tbContact)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tbName)
        Me.Controls.Add(Me.Label133)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tbPhone)
        Me.Controls.Add(Me.Label119)
        Me.Controls.Add(Me.Label120)
        Me.Name = "LocationControl"
        Me.Size = New System.Drawing.Size(424, 256)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
