Partial Class frmDriver
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents ccItem As Lorravo.ITS.DriverControl
	Friend WithEvents btnCancel As System.Windows.Forms.Button

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ccItem = New Lorravo.ITS.DriverControl
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'ccItem
		'
		Me.ccItem.Location = New System.Drawing.Point(0, 0)
		Me.ccItem.Name = "ccItem"
		Me.ccItem.SelectedObject = Nothing
		Me.ccItem.Size = New System.Drawing.Size(560, 360)
		Me.ccItem.TabIndex = 0
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(368, 360)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.TabIndex = 1
		Me.btnSave.Text = "&Save"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(464, 360)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "&Cancel"
		'
		'frmDriver
		'
		Me.AcceptButton = Me.btnSave
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(560, 392)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.ccItem)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDriver"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Driveromer Information"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub

End Class
