Partial Public Class FriendlyExceptionDisplay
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnViewDetails As System.Windows.Forms.Button
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents tbError As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FriendlyExceptionDisplay))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnViewDetails = New System.Windows.Forms.Button
        Me.btnEmail = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.tbError = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "There was a problem performing the requested action.  Please contact Lorravo Info" & _
        "rmation Technologies at (555) 010-0100."
        '
        'btnViewDetails
        '
        Me.btnViewDetails.Location = New System.Drawing.Point(8, 176)
        Me.btnViewDetails.Name = "btnViewDetails"
        Me.btnViewDetails.TabIndex = 1
        Me.btnViewDetails.Text = "&View Details"
        '
        'btnEmail
        '
        Me.btnEmail.Location = New System.Drawing.Point(184, 176)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.TabIndex = 2
        Me.btnEmail.Text = "&Continue"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(264, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "C&ancel"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(336, 56)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "If you click continue, this program will attempt to contact Lorravo technical sup" & _
        "port automatically, and inform the support team of this error.  Click cancel if y" & _
        "ou do not wish to do this or if you do not have a dedicated internet connection." & _
        ""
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
        Me.Panel1.Size = New System.Drawing.Size(352, 64)
        Me.Panel1.TabIndex = 5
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
        Me.Label55.Size = New System.Drawing.Size(264, 48)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Error in program"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbError
        '
        Me.tbError.Location = New System.Drawing.Point(8, 224)
        Me.tbError.Multiline = True
        Me.tbError.Name = "tbError"
        Me.tbError.ReadOnly = True
        Me.tbError.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbError.Size = New System.Drawing.Size(328, 248)
        Me.tbError.TabIndex = 6
        Me.tbError.Text = ""
        '
        'FriendlyExceptionDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 214)
        Me.Controls.Add(Me.tbError)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.btnViewDetails)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FriendlyExceptionDisplay"
        Me.Text = "Error in program"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
