Partial Public Class JobDetailControl
	Inherits System.Windows.Forms.UserControl

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cbBrokerUnit = New System.Windows.Forms.ComboBox
		Me.cbOTUnit = New System.Windows.Forms.ComboBox
		Me.cbDriverUnit = New System.Windows.Forms.ComboBox
		Me.cbTruckUnit = New System.Windows.Forms.ComboBox
		Me.cbMaterialUnit = New System.Windows.Forms.ComboBox
		Me.Label53 = New System.Windows.Forms.Label
		Me.cbType = New Lorravo.Controls.ComboBox
		Me.Label54 = New System.Windows.Forms.Label
		Me.tbBidDetailMaterialRate = New Lorravo.Controls.TextBox
		Me.tbBidDetailTruckRate = New Lorravo.Controls.TextBox
		Me.Label69 = New System.Windows.Forms.Label
		Me.Label57 = New System.Windows.Forms.Label
		Me.tbBidDetailDriverRate = New Lorravo.Controls.TextBox
		Me.tbBidDetailOTRate = New Lorravo.Controls.TextBox
		Me.Label70 = New System.Windows.Forms.Label
		Me.tbBidDetailBrokerRate = New Lorravo.Controls.TextBox
		Me.Label71 = New System.Windows.Forms.Label
		Me.tbBidDetailMiles = New Lorravo.Controls.TextBox
		Me.Label56 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cbBrokerUnit
		'
		Me.cbBrokerUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbBrokerUnit.Items.AddRange(New Object() {"Hours", "Loads", "Tons", "Yards"})
		Me.cbBrokerUnit.Location = New System.Drawing.Point(328, 56)
		Me.cbBrokerUnit.Name = "cbBrokerUnit"
		Me.cbBrokerUnit.Size = New System.Drawing.Size(64, 21)
		Me.cbBrokerUnit.Sorted = True
		Me.cbBrokerUnit.TabIndex = 16
		'
		'cbOTUnit
		'
		Me.cbOTUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbOTUnit.Items.AddRange(New Object() {"Hours", "Loads", "Tons", "Yards"})
		Me.cbOTUnit.Location = New System.Drawing.Point(328, 32)
		Me.cbOTUnit.Name = "cbOTUnit"
		Me.cbOTUnit.Size = New System.Drawing.Size(64, 21)
		Me.cbOTUnit.Sorted = True
		Me.cbOTUnit.TabIndex = 13
		'
		'cbDriverUnit
		'
		Me.cbDriverUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbDriverUnit.Items.AddRange(New Object() {"Hours", "Loads", "Tons", "Yards"})
		Me.cbDriverUnit.Location = New System.Drawing.Point(136, 80)
		Me.cbDriverUnit.Name = "cbDriverUnit"
		Me.cbDriverUnit.Size = New System.Drawing.Size(64, 21)
		Me.cbDriverUnit.Sorted = True
		Me.cbDriverUnit.TabIndex = 10
		'
		'cbTruckUnit
		'
		Me.cbTruckUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbTruckUnit.Items.AddRange(New Object() {"Hours", "Loads", "Tons", "Yards"})
		Me.cbTruckUnit.Location = New System.Drawing.Point(136, 56)
		Me.cbTruckUnit.Name = "cbTruckUnit"
		Me.cbTruckUnit.Size = New System.Drawing.Size(64, 21)
		Me.cbTruckUnit.Sorted = True
		Me.cbTruckUnit.TabIndex = 7
		'
		'cbMaterialUnit
		'
		Me.cbMaterialUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbMaterialUnit.Items.AddRange(New Object() {"Hours", "Loads", "Tons", "Yards"})
		Me.cbMaterialUnit.Location = New System.Drawing.Point(136, 32)
		Me.cbMaterialUnit.Name = "cbMaterialUnit"
		Me.cbMaterialUnit.Size = New System.Drawing.Size(64, 21)
		Me.cbMaterialUnit.Sorted = True
		Me.cbMaterialUnit.TabIndex = 4
		'
		'Label53
		'
		Me.Label53.Location = New System.Drawing.Point(8, 8)
		Me.Label53.Name = "Label53"
		Me.Label53.Size = New System.Drawing.Size(60, 16)
		Me.Label53.TabIndex = 0
		Me.Label53.Text = "Job Type:"
		Me.Label53.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'cbType
		'
		Me.cbType.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.cbType.Location = New System.Drawing.Point(80, 8)
		Me.cbType.MaxLength = 30
		Me.cbType.Name = "cbType"
		Me.cbType.Size = New System.Drawing.Size(312, 21)
		Me.cbType.Sorted = True
		Me.cbType.TabIndex = 1
		'
		'Label54
		'
		Me.Label54.Location = New System.Drawing.Point(8, 32)
		Me.Label54.Name = "Label54"
		Me.Label54.Size = New System.Drawing.Size(76, 16)
		Me.Label54.TabIndex = 2
		Me.Label54.Text = "Material Rate:"
		Me.Label54.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'tbBidDetailMaterialRate
		'
		Me.tbBidDetailMaterialRate.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailMaterialRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailMaterialRate.IsCurrency = True
		Me.tbBidDetailMaterialRate.Location = New System.Drawing.Point(80, 32)
		Me.tbBidDetailMaterialRate.MaxLength = 30
		Me.tbBidDetailMaterialRate.Name = "tbBidDetailMaterialRate"
		Me.tbBidDetailMaterialRate.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailMaterialRate.TabIndex = 3
		Me.tbBidDetailMaterialRate.Text = "$0.00"
		Me.tbBidDetailMaterialRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailMaterialRate.Value = "0"
		'
		'tbBidDetailTruckRate
		'
		Me.tbBidDetailTruckRate.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailTruckRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailTruckRate.IsCurrency = True
		Me.tbBidDetailTruckRate.Location = New System.Drawing.Point(80, 56)
		Me.tbBidDetailTruckRate.MaxLength = 30
		Me.tbBidDetailTruckRate.Name = "tbBidDetailTruckRate"
		Me.tbBidDetailTruckRate.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailTruckRate.TabIndex = 6
		Me.tbBidDetailTruckRate.Text = "$0.00"
		Me.tbBidDetailTruckRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailTruckRate.Value = "0"
		'
		'Label69
		'
		Me.Label69.Location = New System.Drawing.Point(8, 56)
		Me.Label69.Name = "Label69"
		Me.Label69.Size = New System.Drawing.Size(64, 16)
		Me.Label69.TabIndex = 5
		Me.Label69.Text = "Truck Rate:"
		Me.Label69.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'Label57
		'
		Me.Label57.Location = New System.Drawing.Point(8, 80)
		Me.Label57.Name = "Label57"
		Me.Label57.Size = New System.Drawing.Size(72, 16)
		Me.Label57.TabIndex = 8
		Me.Label57.Text = "Driver Rate:"
		Me.Label57.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'tbBidDetailDriverRate
		'
		Me.tbBidDetailDriverRate.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailDriverRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailDriverRate.IsCurrency = True
		Me.tbBidDetailDriverRate.Location = New System.Drawing.Point(80, 80)
		Me.tbBidDetailDriverRate.MaxLength = 30
		Me.tbBidDetailDriverRate.Name = "tbBidDetailDriverRate"
		Me.tbBidDetailDriverRate.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailDriverRate.TabIndex = 9
		Me.tbBidDetailDriverRate.Text = "$0.00"
		Me.tbBidDetailDriverRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailDriverRate.Value = "0"
		'
		'tbBidDetailOTRate
		'
		Me.tbBidDetailOTRate.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailOTRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailOTRate.IsCurrency = True
		Me.tbBidDetailOTRate.Location = New System.Drawing.Point(272, 32)
		Me.tbBidDetailOTRate.MaxLength = 30
		Me.tbBidDetailOTRate.Name = "tbBidDetailOTRate"
		Me.tbBidDetailOTRate.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailOTRate.TabIndex = 12
		Me.tbBidDetailOTRate.Text = "$0.00"
		Me.tbBidDetailOTRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailOTRate.Value = "0"
		'
		'Label70
		'
		Me.Label70.Location = New System.Drawing.Point(208, 32)
		Me.Label70.Name = "Label70"
		Me.Label70.Size = New System.Drawing.Size(64, 16)
		Me.Label70.TabIndex = 11
		Me.Label70.Text = "OT Rate:"
		Me.Label70.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'tbBidDetailBrokerRate
		'
		Me.tbBidDetailBrokerRate.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailBrokerRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailBrokerRate.IsCurrency = True
		Me.tbBidDetailBrokerRate.Location = New System.Drawing.Point(272, 56)
		Me.tbBidDetailBrokerRate.MaxLength = 30
		Me.tbBidDetailBrokerRate.Name = "tbBidDetailBrokerRate"
		Me.tbBidDetailBrokerRate.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailBrokerRate.TabIndex = 15
		Me.tbBidDetailBrokerRate.Text = "$0.00"
		Me.tbBidDetailBrokerRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailBrokerRate.Value = "0"
		'
		'Label71
		'
		Me.Label71.Location = New System.Drawing.Point(208, 56)
		Me.Label71.Name = "Label71"
		Me.Label71.Size = New System.Drawing.Size(72, 16)
		Me.Label71.TabIndex = 14
		Me.Label71.Text = "Broker Rate:"
		Me.Label71.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'tbBidDetailMiles
		'
		Me.tbBidDetailMiles.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tbBidDetailMiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tbBidDetailMiles.IsCurrency = False
		Me.tbBidDetailMiles.Location = New System.Drawing.Point(272, 80)
		Me.tbBidDetailMiles.MaxLength = 30
		Me.tbBidDetailMiles.Name = "tbBidDetailMiles"
		Me.tbBidDetailMiles.Size = New System.Drawing.Size(48, 20)
		Me.tbBidDetailMiles.TabIndex = 18
		Me.tbBidDetailMiles.Text = "0"
		Me.tbBidDetailMiles.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tbBidDetailMiles.Value = "0"
		'
		'Label56
		'
		Me.Label56.Location = New System.Drawing.Point(208, 80)
		Me.Label56.Name = "Label56"
		Me.Label56.Size = New System.Drawing.Size(36, 16)
		Me.Label56.TabIndex = 17
		Me.Label56.Text = "Miles:"
		Me.Label56.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'JobDetailControl
		'
		Me.Controls.Add(Me.tbBidDetailMaterialRate)
		Me.Controls.Add(Me.cbBrokerUnit)
		Me.Controls.Add(Me.cbOTUnit)
		Me.Controls.Add(Me.cbDriverUnit)
		Me.Controls.Add(Me.cbTruckUnit)
		Me.Controls.Add(Me.cbMaterialUnit)
		Me.Controls.Add(Me.Label53)
		Me.Controls.Add(Me.cbType)
		Me.Controls.Add(Me.Label54)
		Me.Controls.Add(Me.tbBidDetailTruckRate)
		Me.Controls.Add(Me.Label69)
		Me.Controls.Add(Me.Label57)
		Me.Controls.Add(Me.tbBidDetailDriverRate)
		Me.Controls.Add(Me.tbBidDetailOTRate)
		Me.Controls.Add(Me.Label70)
		Me.Controls.Add(Me.tbBidDetailBrokerRate)
		Me.Controls.Add(Me.Label71)
		Me.Controls.Add(Me.tbBidDetailMiles)
		Me.Controls.Add(Me.Label56)
		Me.Name = "JobDetailControl"
		Me.Size = New System.Drawing.Size(400, 112)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents tbBidDetailOTRate As Lorravo.Controls.TextBox
	Friend WithEvents cbType As Lorravo.Controls.ComboBox
	Friend WithEvents Label70 As System.Windows.Forms.Label
	Friend WithEvents cbMaterialUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbTruckUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbDriverUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbOTUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbBrokerUnit As System.Windows.Forms.ComboBox
	Friend WithEvents Label53 As System.Windows.Forms.Label
	Friend WithEvents Label54 As System.Windows.Forms.Label
	Friend WithEvents tbBidDetailMaterialRate As Lorravo.Controls.TextBox
	Friend WithEvents tbBidDetailTruckRate As Lorravo.Controls.TextBox
	Friend WithEvents Label69 As System.Windows.Forms.Label
	Friend WithEvents tbBidDetailMiles As Lorravo.Controls.TextBox
	Friend WithEvents Label57 As System.Windows.Forms.Label
	Friend WithEvents Label56 As System.Windows.Forms.Label
	Friend WithEvents tbBidDetailDriverRate As Lorravo.Controls.TextBox
	Friend WithEvents tbBidDetailBrokerRate As Lorravo.Controls.TextBox
	Friend WithEvents Label71 As System.Windows.Forms.Label

End Class
