Partial Class frmError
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblErrorDetails As System.Windows.Forms.Label
    Friend WithEvents btnErrorOkay As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblErrorDetails = New System.Windows.Forms.Label
        Me.btnErrorOkay = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "There was an error in the application.  Please call techical support for this pr" & _
        "oduct.  The error details are below."
        '
        'lblErrorDetails
        '
        Me.lblErrorDetails.Location = New System.Drawing.Point(16, 96)
        Me.lblErrorDetails.Name = "lblErrorDetails"
        Me.lblErrorDetails.Size = New System.Drawing.Size(264, 112)
        Me.lblErrorDetails.TabIndex = 1
        Me.lblErrorDetails.Text = "Error Details:"
        '
        'btnErrorOkay
        '
        Me.btnErrorOkay.Location = New System.Drawing.Point(112, 232)
        Me.btnErrorOkay.Name = "btnErrorOkay"
        Me.btnErrorOkay.TabIndex = 2
        Me.btnErrorOkay.Text = "OK"
        '
        'frmError
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.btnErrorOkay)
        Me.Controls.Add(Me.lblErrorDetails)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmError"
        Me.Text = "frmError"
        Me.ResumeLayout(False)

    End Sub

End Class
