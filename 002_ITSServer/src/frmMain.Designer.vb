Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents menuTaskbar As System.Windows.Forms.ContextMenu
    Friend WithEvents miTaskbar_Restore As System.Windows.Forms.MenuItem
    Friend WithEvents miTaskbar_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.menuTaskbar = New System.Windows.Forms.ContextMenu
        Me.miTaskbar_Restore = New System.Windows.Forms.MenuItem
        Me.miTaskbar_Exit = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'menuTaskbar
        '
        Me.menuTaskbar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miTaskbar_Restore, Me.miTaskbar_Exit})
        '
        'miTaskbar_Restore
        '
        Me.miTaskbar_Restore.Index = 0
        Me.miTaskbar_Restore.Text = "Restore"
        Me.miTaskbar_Restore.Visible = False
        '
        'miTaskbar_Exit
        '
        Me.miTaskbar_Exit.Index = 1
        Me.miTaskbar_Exit.Text = "Shut down ITS server"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(352, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This is the Intelligent Trucking Solution server application.  This program is re" & _
        "quired to run the Intelligent Trucking Solution software."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 70)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lorravo Intelligent Trucking Solution Server"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
