Partial Class frmBackup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents dtpFreqEveryStarts As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDurationStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents gbMonthly As System.Windows.Forms.GroupBox
    Friend WithEvents gbNewWeekly As System.Windows.Forms.GroupBox
    Friend WithEvents gbDuration As System.Windows.Forms.GroupBox
    Friend WithEvents lvBackups As System.Windows.Forms.TreeListView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chDatabase As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents chLastRun As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CollapsiblePanel1 As Salamander.Windows.Forms.CollapsiblePanel
    Friend WithEvents CollapsiblePanelBar1 As Salamander.Windows.Forms.CollapsiblePanelBar
    Friend WithEvents rbDurationNoEnd As System.Windows.Forms.RadioButton
    Friend WithEvents CollapsiblePanel2 As Salamander.Windows.Forms.CollapsiblePanel
    Friend WithEvents gbNewDaily As System.Windows.Forms.GroupBox
    Friend WithEvents rbBackupOccursMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents btnBackupNow As System.Windows.Forms.LinkLabel
    Friend WithEvents tbFreqEveryQty As Lorravo.Controls.TextBox
    Friend WithEvents miRestore_RestoreBackup As System.Windows.Forms.MenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents miRestore_DeleteBackup As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents menuRestore As System.Windows.Forms.ContextMenu
    Friend WithEvents menuSchedule As System.Windows.Forms.ContextMenu
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents gbOccurs As System.Windows.Forms.GroupBox
    Friend WithEvents rbDurationEnd As System.Windows.Forms.RadioButton
    Friend WithEvents rbBackupOccursWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents lblCannotRestore As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TreeListView1 As System.Windows.Forms.TreeListView
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlRestore As System.Windows.Forms.Panel
    Friend WithEvents rbFreqOnce As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDurationEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnCreateJob As System.Windows.Forms.Button
    Friend WithEvents tbDailyDays As Lorravo.Controls.TextBox
    Friend WithEvents tbWeeklyWeeks As Lorravo.Controls.TextBox
    Friend WithEvents rbBackupOccursDaily As System.Windows.Forms.RadioButton
    Friend WithEvents cbWeeklyMon As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbWeeklyTue As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbWeeklyWed As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbWeeklyFri As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbWeeklySat As System.Windows.Forms.CheckBox
    Friend WithEvents cbWeeklySun As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowViewSchedule As System.Windows.Forms.LinkLabel
    Friend WithEvents cbWeeklyThur As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbMonthlyDay As Lorravo.Controls.TextBox
    Friend WithEvents cbFreqEveryUnit As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents rbMonthlyDay1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents rbMonthlyDay2 As System.Windows.Forms.RadioButton
    Friend WithEvents tbMonthlyDayMonth1 As Lorravo.Controls.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbMonthlyRank As System.Windows.Forms.ComboBox
    Friend WithEvents btnShowCreateNewJob As System.Windows.Forms.LinkLabel
    Friend WithEvents cbMonthlyDayOfWeek As System.Windows.Forms.ComboBox
    Friend WithEvents tbMonthlyDayMonth2 As Lorravo.Controls.TextBox
    Friend WithEvents tbJobName As Lorravo.Controls.TextBox
    Friend WithEvents chNextRun As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnShowRestore As System.Windows.Forms.LinkLabel
    Friend WithEvents rbFreqEvery As System.Windows.Forms.RadioButton
    Friend WithEvents dtpFreqOnce As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnRemoveJob As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dtpFreqEveryEnds As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlNewJob As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRefreshSchedule As System.Windows.Forms.Button
    Friend WithEvents miRemoveJob As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnFTPBackupWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBackup))
        Me.lvBackups = New System.Windows.Forms.TreeListView
        Me.chDatabase = New System.Windows.Forms.ColumnHeader
        Me.chLastRun = New System.Windows.Forms.ColumnHeader
        Me.chNextRun = New System.Windows.Forms.ColumnHeader
        Me.chStatus = New System.Windows.Forms.ColumnHeader
        Me.menuSchedule = New System.Windows.Forms.ContextMenu
        Me.miRemoveJob = New System.Windows.Forms.MenuItem
        Me.CollapsiblePanel1 = New Salamander.Windows.Forms.CollapsiblePanel
        Me.btnBackupNow = New System.Windows.Forms.LinkLabel
        Me.btnShowCreateNewJob = New System.Windows.Forms.LinkLabel
        Me.CollapsiblePanelBar1 = New Salamander.Windows.Forms.CollapsiblePanelBar
        Me.CollapsiblePanel2 = New Salamander.Windows.Forms.CollapsiblePanel
        Me.btnFTPBackupWebsite = New System.Windows.Forms.LinkLabel
        Me.btnShowRestore = New System.Windows.Forms.LinkLabel
        Me.btnShowViewSchedule = New System.Windows.Forms.LinkLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlSchedule = New System.Windows.Forms.Panel
        Me.btnRemoveJob = New System.Windows.Forms.Button
        Me.btnRefreshSchedule = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnlNewJob = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbJobName = New Lorravo.Controls.TextBox
        Me.gbDuration = New System.Windows.Forms.GroupBox
        Me.dtpDurationEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpDurationStart = New System.Windows.Forms.DateTimePicker
        Me.Label12 = New System.Windows.Forms.Label
        Me.rbDurationNoEnd = New System.Windows.Forms.RadioButton
        Me.rbDurationEnd = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtpFreqEveryEnds = New System.Windows.Forms.DateTimePicker
        Me.dtpFreqOnce = New System.Windows.Forms.DateTimePicker
        Me.dtpFreqEveryStarts = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbFreqEveryUnit = New System.Windows.Forms.ComboBox
        Me.tbFreqEveryQty = New Lorravo.Controls.TextBox
        Me.rbFreqEvery = New System.Windows.Forms.RadioButton
        Me.rbFreqOnce = New System.Windows.Forms.RadioButton
        Me.btnCreateJob = New System.Windows.Forms.Button
        Me.gbOccurs = New System.Windows.Forms.GroupBox
        Me.rbBackupOccursMonthly = New System.Windows.Forms.RadioButton
        Me.rbBackupOccursWeekly = New System.Windows.Forms.RadioButton
        Me.rbBackupOccursDaily = New System.Windows.Forms.RadioButton
        Me.gbNewWeekly = New System.Windows.Forms.GroupBox
        Me.cbWeeklyThur = New System.Windows.Forms.CheckBox
        Me.cbWeeklySun = New System.Windows.Forms.CheckBox
        Me.cbWeeklySat = New System.Windows.Forms.CheckBox
        Me.cbWeeklyFri = New System.Windows.Forms.CheckBox
        Me.cbWeeklyWed = New System.Windows.Forms.CheckBox
        Me.cbWeeklyTue = New System.Windows.Forms.CheckBox
        Me.cbWeeklyMon = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbWeeklyWeeks = New Lorravo.Controls.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.gbMonthly = New System.Windows.Forms.GroupBox
        Me.tbMonthlyDayMonth2 = New Lorravo.Controls.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbMonthlyDayOfWeek = New System.Windows.Forms.ComboBox
        Me.cbMonthlyRank = New System.Windows.Forms.ComboBox
        Me.tbMonthlyDayMonth1 = New Lorravo.Controls.TextBox
        Me.rbMonthlyDay2 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbMonthlyDay = New Lorravo.Controls.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.rbMonthlyDay1 = New System.Windows.Forms.RadioButton
        Me.gbNewDaily = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbDailyDays = New Lorravo.Controls.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlRestore = New System.Windows.Forms.Panel
        Me.lblCannotRestore = New System.Windows.Forms.Label
        Me.btnRestore = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TreeListView1 = New System.Windows.Forms.TreeListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.menuRestore = New System.Windows.Forms.ContextMenu
        Me.miRestore_RestoreBackup = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miRestore_DeleteBackup = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.CollapsiblePanel1.SuspendLayout()
        CType(Me.CollapsiblePanelBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CollapsiblePanelBar1.SuspendLayout()
        Me.CollapsiblePanel2.SuspendLayout()
        Me.pnlSchedule.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlNewJob.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbDuration.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbOccurs.SuspendLayout()
        Me.gbNewWeekly.SuspendLayout()
        Me.gbMonthly.SuspendLayout()
        Me.gbNewDaily.SuspendLayout()
        Me.pnlRestore.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvBackups
        '
        Me.lvBackups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvBackups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvBackups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDatabase, Me.chLastRun, Me.chNextRun, Me.chStatus})
        Me.lvBackups.ContextMenu = Me.menuSchedule
        Me.lvBackups.ExpandMethod = System.Windows.Forms.TreeListViewExpandMethod.ItemClick
        Me.lvBackups.LabelEdit = True
        Me.lvBackups.Location = New System.Drawing.Point(8, 88)
        Me.lvBackups.Name = "lvBackups"
        Me.lvBackups.Size = New System.Drawing.Size(464, 272)
        Me.lvBackups.TabIndex = 2
        '
        'chDatabase
        '
        Me.chDatabase.Text = "Database"
        Me.chDatabase.Width = 81
        '
        'chLastRun
        '
        Me.chLastRun.Text = "Last Run"
        Me.chLastRun.Width = 150
        '
        'chNextRun
        '
        Me.chNextRun.Text = "Next run"
        Me.chNextRun.Width = 150
        '
        'chStatus
        '
        Me.chStatus.Text = "Status"
        '
        'menuSchedule
        '
        Me.menuSchedule.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRemoveJob})
        '
        'miRemoveJob
        '
        Me.miRemoveJob.Index = 0
        Me.miRemoveJob.Text = "&Remove Job"
        '
        'CollapsiblePanel1
        '
        Me.CollapsiblePanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CollapsiblePanel1.BackColor = System.Drawing.Color.White
        Me.CollapsiblePanel1.Controls.Add(Me.btnBackupNow)
        Me.CollapsiblePanel1.Controls.Add(Me.btnShowCreateNewJob)
        Me.CollapsiblePanel1.EndColour = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CollapsiblePanel1.Image = CType(resources.GetObject("CollapsiblePanel1.Image"), System.Drawing.Image)
        Me.CollapsiblePanel1.Location = New System.Drawing.Point(8, 8)
        Me.CollapsiblePanel1.Name = "CollapsiblePanel1"
        Me.CollapsiblePanel1.PanelState = Salamander.Windows.Forms.PanelState.Expanded
        Me.CollapsiblePanel1.Size = New System.Drawing.Size(184, 104)
        Me.CollapsiblePanel1.StartColour = System.Drawing.Color.White
        Me.CollapsiblePanel1.TabIndex = 0
        Me.CollapsiblePanel1.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CollapsiblePanel1.TitleFontColour = System.Drawing.Color.Navy
        Me.CollapsiblePanel1.TitleText = "New backup"
        '
        'btnBackupNow
        '
        Me.btnBackupNow.Location = New System.Drawing.Point(8, 56)
        Me.btnBackupNow.Name = "btnBackupNow"
        Me.btnBackupNow.Size = New System.Drawing.Size(136, 16)
        Me.btnBackupNow.TabIndex = 0
        Me.btnBackupNow.TabStop = True
        Me.btnBackupNow.Text = "Backup now!"
        '
        'btnShowCreateNewJob
        '
        Me.btnShowCreateNewJob.Location = New System.Drawing.Point(8, 72)
        Me.btnShowCreateNewJob.Name = "btnShowCreateNewJob"
        Me.btnShowCreateNewJob.Size = New System.Drawing.Size(136, 16)
        Me.btnShowCreateNewJob.TabIndex = 1
        Me.btnShowCreateNewJob.TabStop = True
        Me.btnShowCreateNewJob.Text = "Create new job"
        '
        'CollapsiblePanelBar1
        '
        Me.CollapsiblePanelBar1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.CollapsiblePanelBar1.Border = 8
        Me.CollapsiblePanelBar1.Controls.Add(Me.CollapsiblePanel2)
        Me.CollapsiblePanelBar1.Controls.Add(Me.CollapsiblePanel1)
        Me.CollapsiblePanelBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.CollapsiblePanelBar1.Location = New System.Drawing.Point(0, 0)
        Me.CollapsiblePanelBar1.Name = "CollapsiblePanelBar1"
        Me.CollapsiblePanelBar1.Size = New System.Drawing.Size(200, 430)
        Me.CollapsiblePanelBar1.Spacing = 8
        Me.CollapsiblePanelBar1.TabIndex = 0
        '
        'CollapsiblePanel2
        '
        Me.CollapsiblePanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CollapsiblePanel2.BackColor = System.Drawing.Color.White
        Me.CollapsiblePanel2.Controls.Add(Me.btnFTPBackupWebsite)
        Me.CollapsiblePanel2.Controls.Add(Me.btnShowRestore)
        Me.CollapsiblePanel2.Controls.Add(Me.btnShowViewSchedule)
        Me.CollapsiblePanel2.EndColour = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CollapsiblePanel2.Image = CType(resources.GetObject("CollapsiblePanel2.Image"), System.Drawing.Image)
        Me.CollapsiblePanel2.Location = New System.Drawing.Point(8, 120)
        Me.CollapsiblePanel2.Name = "CollapsiblePanel2"
        Me.CollapsiblePanel2.PanelState = Salamander.Windows.Forms.PanelState.Expanded
        Me.CollapsiblePanel2.Size = New System.Drawing.Size(184, 136)
        Me.CollapsiblePanel2.StartColour = System.Drawing.Color.White
        Me.CollapsiblePanel2.TabIndex = 1
        Me.CollapsiblePanel2.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CollapsiblePanel2.TitleFontColour = System.Drawing.Color.Navy
        Me.CollapsiblePanel2.TitleText = "Current backups"
        '
        'btnFTPBackupWebsite
        '
        Me.btnFTPBackupWebsite.Location = New System.Drawing.Point(8, 88)
        Me.btnFTPBackupWebsite.Name = "btnFTPBackupWebsite"
        Me.btnFTPBackupWebsite.Size = New System.Drawing.Size(144, 32)
        Me.btnFTPBackupWebsite.TabIndex = 2
        Me.btnFTPBackupWebsite.TabStop = True
        Me.btnFTPBackupWebsite.Text = "Purchase Lorravo FTP backup option"
        '
        'btnShowRestore
        '
        Me.btnShowRestore.Location = New System.Drawing.Point(8, 72)
        Me.btnShowRestore.Name = "btnShowRestore"
        Me.btnShowRestore.Size = New System.Drawing.Size(136, 16)
        Me.btnShowRestore.TabIndex = 1
        Me.btnShowRestore.TabStop = True
        Me.btnShowRestore.Text = "Restore database"
        '
        'btnShowViewSchedule
        '
        Me.btnShowViewSchedule.Location = New System.Drawing.Point(8, 56)
        Me.btnShowViewSchedule.Name = "btnShowViewSchedule"
        Me.btnShowViewSchedule.Size = New System.Drawing.Size(136, 16)
        Me.btnShowViewSchedule.TabIndex = 0
        Me.btnShowViewSchedule.TabStop = True
        Me.btnShowViewSchedule.Text = "View job schedule"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlSchedule
        '
        Me.pnlSchedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSchedule.Controls.Add(Me.btnRemoveJob)
        Me.pnlSchedule.Controls.Add(Me.btnRefreshSchedule)
        Me.pnlSchedule.Controls.Add(Me.Panel2)
        Me.pnlSchedule.Controls.Add(Me.lvBackups)
        Me.pnlSchedule.Location = New System.Drawing.Point(200, 0)
        Me.pnlSchedule.Name = "pnlSchedule"
        Me.pnlSchedule.Size = New System.Drawing.Size(480, 432)
        Me.pnlSchedule.TabIndex = 6
        '
        'btnRemoveJob
        '
        Me.btnRemoveJob.Enabled = False
        Me.btnRemoveJob.Location = New System.Drawing.Point(16, 392)
        Me.btnRemoveJob.Name = "btnRemoveJob"
        Me.btnRemoveJob.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveJob.TabIndex = 5
        Me.btnRemoveJob.Text = "R&emove Job"
        '
        'btnRefreshSchedule
        '
        Me.btnRefreshSchedule.Location = New System.Drawing.Point(392, 392)
        Me.btnRefreshSchedule.Name = "btnRefreshSchedule"
        Me.btnRefreshSchedule.Size = New System.Drawing.Size(72, 23)
        Me.btnRefreshSchedule.TabIndex = 4
        Me.btnRefreshSchedule.Text = "&Refresh"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Location = New System.Drawing.Point(-8, -8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(504, 80)
        Me.Panel2.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(80, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(392, 32)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "This is a list of the currently scheduled backup jobs.  To add a new job schedule" & _
            ", click ""Create new job""."
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(72, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(400, 24)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Intelligent Backup Schedule"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNewJob
        '
        Me.pnlNewJob.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNewJob.Controls.Add(Me.Panel1)
        Me.pnlNewJob.Controls.Add(Me.Label11)
        Me.pnlNewJob.Controls.Add(Me.tbJobName)
        Me.pnlNewJob.Controls.Add(Me.gbDuration)
        Me.pnlNewJob.Controls.Add(Me.GroupBox1)
        Me.pnlNewJob.Controls.Add(Me.btnCreateJob)
        Me.pnlNewJob.Controls.Add(Me.gbOccurs)
        Me.pnlNewJob.Controls.Add(Me.gbNewWeekly)
        Me.pnlNewJob.Controls.Add(Me.gbMonthly)
        Me.pnlNewJob.Controls.Add(Me.gbNewDaily)
        Me.pnlNewJob.Location = New System.Drawing.Point(200, 0)
        Me.pnlNewJob.Name = "pnlNewJob"
        Me.pnlNewJob.Size = New System.Drawing.Size(480, 432)
        Me.pnlNewJob.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Location = New System.Drawing.Point(-8, -8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(512, 80)
        Me.Panel1.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(80, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(392, 32)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "This is where you create new backup job schedules.  To create an instant backup, " & _
            "click ""Backup now!"""
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.White
        Me.Label55.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(72, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(368, 32)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "New Intelligent Backup"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 392)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 24)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Backup Job Name:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbJobName
        '
        Me.tbJobName.IsCurrency = False
        Me.tbJobName.IsNumeric = False
        Me.tbJobName.Location = New System.Drawing.Point(128, 392)
        Me.tbJobName.Name = "tbJobName"
        Me.tbJobName.RegularExpression = ".*"
        Me.tbJobName.Size = New System.Drawing.Size(240, 20)
        Me.tbJobName.TabIndex = 5
        Me.tbJobName.Text = "ITS Backup"
        Me.tbJobName.Value = "ITS Backup"
        '
        'gbDuration
        '
        Me.gbDuration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDuration.Controls.Add(Me.dtpDurationEnd)
        Me.gbDuration.Controls.Add(Me.dtpDurationStart)
        Me.gbDuration.Controls.Add(Me.Label12)
        Me.gbDuration.Controls.Add(Me.rbDurationNoEnd)
        Me.gbDuration.Controls.Add(Me.rbDurationEnd)
        Me.gbDuration.Location = New System.Drawing.Point(8, 312)
        Me.gbDuration.Name = "gbDuration"
        Me.gbDuration.Size = New System.Drawing.Size(464, 72)
        Me.gbDuration.TabIndex = 3
        Me.gbDuration.TabStop = False
        Me.gbDuration.Text = "Duration"
        '
        'dtpDurationEnd
        '
        Me.dtpDurationEnd.Enabled = False
        Me.dtpDurationEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDurationEnd.Location = New System.Drawing.Point(264, 24)
        Me.dtpDurationEnd.Name = "dtpDurationEnd"
        Me.dtpDurationEnd.Size = New System.Drawing.Size(96, 20)
        Me.dtpDurationEnd.TabIndex = 3
        Me.dtpDurationEnd.Value = New Date(2004, 4, 15, 0, 0, 0, 0)
        '
        'dtpDurationStart
        '
        Me.dtpDurationStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDurationStart.Location = New System.Drawing.Point(88, 24)
        Me.dtpDurationStart.Name = "dtpDurationStart"
        Me.dtpDurationStart.Size = New System.Drawing.Size(96, 20)
        Me.dtpDurationStart.TabIndex = 1
        Me.dtpDurationStart.Value = New Date(2004, 4, 15, 0, 0, 0, 0)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 24)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "&Start date:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbDurationNoEnd
        '
        Me.rbDurationNoEnd.Checked = True
        Me.rbDurationNoEnd.Location = New System.Drawing.Point(192, 48)
        Me.rbDurationNoEnd.Name = "rbDurationNoEnd"
        Me.rbDurationNoEnd.Size = New System.Drawing.Size(104, 16)
        Me.rbDurationNoEnd.TabIndex = 4
        Me.rbDurationNoEnd.TabStop = True
        Me.rbDurationNoEnd.Text = "No end d&ate"
        '
        'rbDurationEnd
        '
        Me.rbDurationEnd.Location = New System.Drawing.Point(192, 24)
        Me.rbDurationEnd.Name = "rbDurationEnd"
        Me.rbDurationEnd.Size = New System.Drawing.Size(80, 16)
        Me.rbDurationEnd.TabIndex = 2
        Me.rbDurationEnd.Text = "&End date:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.dtpFreqEveryEnds)
        Me.GroupBox1.Controls.Add(Me.dtpFreqOnce)
        Me.GroupBox1.Controls.Add(Me.dtpFreqEveryStarts)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cbFreqEveryUnit)
        Me.GroupBox1.Controls.Add(Me.tbFreqEveryQty)
        Me.GroupBox1.Controls.Add(Me.rbFreqEvery)
        Me.GroupBox1.Controls.Add(Me.rbFreqOnce)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 200)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 104)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Daily frequency"
        '
        'dtpFreqEveryEnds
        '
        Me.dtpFreqEveryEnds.Enabled = False
        Me.dtpFreqEveryEnds.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFreqEveryEnds.Location = New System.Drawing.Point(312, 72)
        Me.dtpFreqEveryEnds.Name = "dtpFreqEveryEnds"
        Me.dtpFreqEveryEnds.Size = New System.Drawing.Size(96, 20)
        Me.dtpFreqEveryEnds.TabIndex = 8
        Me.dtpFreqEveryEnds.Value = New Date(2004, 4, 15, 0, 0, 0, 0)
        '
        'dtpFreqOnce
        '
        Me.dtpFreqOnce.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFreqOnce.Location = New System.Drawing.Point(120, 24)
        Me.dtpFreqOnce.Name = "dtpFreqOnce"
        Me.dtpFreqOnce.Size = New System.Drawing.Size(96, 20)
        Me.dtpFreqOnce.TabIndex = 1
        Me.dtpFreqOnce.Value = New Date(2004, 4, 15, 0, 0, 0, 0)
        '
        'dtpFreqEveryStarts
        '
        Me.dtpFreqEveryStarts.Enabled = False
        Me.dtpFreqEveryStarts.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFreqEveryStarts.Location = New System.Drawing.Point(312, 48)
        Me.dtpFreqEveryStarts.Name = "dtpFreqEveryStarts"
        Me.dtpFreqEveryStarts.Size = New System.Drawing.Size(96, 20)
        Me.dtpFreqEveryStarts.TabIndex = 6
        Me.dtpFreqEveryStarts.Value = New Date(2004, 4, 15, 0, 0, 0, 0)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(256, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 24)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "E&nding at:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(256, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 24)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Star&ting at:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbFreqEveryUnit
        '
        Me.cbFreqEveryUnit.Enabled = False
        Me.cbFreqEveryUnit.Items.AddRange(New Object() {"Hour(s)", "Minute(s)"})
        Me.cbFreqEveryUnit.Location = New System.Drawing.Point(168, 48)
        Me.cbFreqEveryUnit.Name = "cbFreqEveryUnit"
        Me.cbFreqEveryUnit.Size = New System.Drawing.Size(72, 21)
        Me.cbFreqEveryUnit.TabIndex = 4
        Me.cbFreqEveryUnit.Text = "Hour(s)"
        '
        'tbFreqEveryQty
        '
        Me.tbFreqEveryQty.Enabled = False
        Me.tbFreqEveryQty.IsCurrency = False
        Me.tbFreqEveryQty.IsNumeric = False
        Me.tbFreqEveryQty.Location = New System.Drawing.Point(120, 48)
        Me.tbFreqEveryQty.Name = "tbFreqEveryQty"
        Me.tbFreqEveryQty.RegularExpression = ".*"
        Me.tbFreqEveryQty.Size = New System.Drawing.Size(40, 20)
        Me.tbFreqEveryQty.TabIndex = 3
        Me.tbFreqEveryQty.Text = "1"
        Me.tbFreqEveryQty.Value = "1"
        '
        'rbFreqEvery
        '
        Me.rbFreqEvery.Location = New System.Drawing.Point(16, 48)
        Me.rbFreqEvery.Name = "rbFreqEvery"
        Me.rbFreqEvery.TabIndex = 2
        Me.rbFreqEvery.Text = "Occu&rs every:"
        '
        'rbFreqOnce
        '
        Me.rbFreqOnce.Checked = True
        Me.rbFreqOnce.Location = New System.Drawing.Point(16, 24)
        Me.rbFreqOnce.Name = "rbFreqOnce"
        Me.rbFreqOnce.Size = New System.Drawing.Size(112, 24)
        Me.rbFreqOnce.TabIndex = 0
        Me.rbFreqOnce.TabStop = True
        Me.rbFreqOnce.Text = "Occ&urs once at:"
        '
        'btnCreateJob
        '
        Me.btnCreateJob.Location = New System.Drawing.Point(384, 392)
        Me.btnCreateJob.Name = "btnCreateJob"
        Me.btnCreateJob.TabIndex = 6
        Me.btnCreateJob.Text = "Create job"
        '
        'gbOccurs
        '
        Me.gbOccurs.Controls.Add(Me.rbBackupOccursMonthly)
        Me.gbOccurs.Controls.Add(Me.rbBackupOccursWeekly)
        Me.gbOccurs.Controls.Add(Me.rbBackupOccursDaily)
        Me.gbOccurs.Location = New System.Drawing.Point(8, 80)
        Me.gbOccurs.Name = "gbOccurs"
        Me.gbOccurs.Size = New System.Drawing.Size(104, 112)
        Me.gbOccurs.TabIndex = 0
        Me.gbOccurs.TabStop = False
        Me.gbOccurs.Text = "Backup occurs"
        '
        'rbBackupOccursMonthly
        '
        Me.rbBackupOccursMonthly.Location = New System.Drawing.Point(24, 72)
        Me.rbBackupOccursMonthly.Name = "rbBackupOccursMonthly"
        Me.rbBackupOccursMonthly.Size = New System.Drawing.Size(64, 24)
        Me.rbBackupOccursMonthly.TabIndex = 2
        Me.rbBackupOccursMonthly.Text = "Montly"
        '
        'rbBackupOccursWeekly
        '
        Me.rbBackupOccursWeekly.Location = New System.Drawing.Point(24, 48)
        Me.rbBackupOccursWeekly.Name = "rbBackupOccursWeekly"
        Me.rbBackupOccursWeekly.Size = New System.Drawing.Size(64, 24)
        Me.rbBackupOccursWeekly.TabIndex = 1
        Me.rbBackupOccursWeekly.Text = "Weekly"
        '
        'rbBackupOccursDaily
        '
        Me.rbBackupOccursDaily.Checked = True
        Me.rbBackupOccursDaily.Location = New System.Drawing.Point(24, 24)
        Me.rbBackupOccursDaily.Name = "rbBackupOccursDaily"
        Me.rbBackupOccursDaily.Size = New System.Drawing.Size(64, 24)
        Me.rbBackupOccursDaily.TabIndex = 0
        Me.rbBackupOccursDaily.TabStop = True
        Me.rbBackupOccursDaily.Text = "Daily"
        '
        'gbNewWeekly
        '
        Me.gbNewWeekly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklyThur)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklySun)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklySat)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklyFri)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklyWed)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklyTue)
        Me.gbNewWeekly.Controls.Add(Me.cbWeeklyMon)
        Me.gbNewWeekly.Controls.Add(Me.Label3)
        Me.gbNewWeekly.Controls.Add(Me.tbWeeklyWeeks)
        Me.gbNewWeekly.Controls.Add(Me.Label4)
        Me.gbNewWeekly.Location = New System.Drawing.Point(120, 80)
        Me.gbNewWeekly.Name = "gbNewWeekly"
        Me.gbNewWeekly.Size = New System.Drawing.Size(352, 112)
        Me.gbNewWeekly.TabIndex = 9
        Me.gbNewWeekly.TabStop = False
        Me.gbNewWeekly.Text = "Weekly"
        '
        'cbWeeklyThur
        '
        Me.cbWeeklyThur.Location = New System.Drawing.Point(200, 56)
        Me.cbWeeklyThur.Name = "cbWeeklyThur"
        Me.cbWeeklyThur.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklyThur.TabIndex = 3
        Me.cbWeeklyThur.Text = "Thur"
        '
        'cbWeeklySun
        '
        Me.cbWeeklySun.Location = New System.Drawing.Point(80, 80)
        Me.cbWeeklySun.Name = "cbWeeklySun"
        Me.cbWeeklySun.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklySun.TabIndex = 6
        Me.cbWeeklySun.Text = "Sun"
        '
        'cbWeeklySat
        '
        Me.cbWeeklySat.Location = New System.Drawing.Point(16, 80)
        Me.cbWeeklySat.Name = "cbWeeklySat"
        Me.cbWeeklySat.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklySat.TabIndex = 5
        Me.cbWeeklySat.Text = "Sat"
        '
        'cbWeeklyFri
        '
        Me.cbWeeklyFri.Location = New System.Drawing.Point(256, 56)
        Me.cbWeeklyFri.Name = "cbWeeklyFri"
        Me.cbWeeklyFri.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklyFri.TabIndex = 4
        Me.cbWeeklyFri.Text = "Fri"
        '
        'cbWeeklyWed
        '
        Me.cbWeeklyWed.Location = New System.Drawing.Point(144, 56)
        Me.cbWeeklyWed.Name = "cbWeeklyWed"
        Me.cbWeeklyWed.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklyWed.TabIndex = 2
        Me.cbWeeklyWed.Text = "Wed"
        '
        'cbWeeklyTue
        '
        Me.cbWeeklyTue.Location = New System.Drawing.Point(80, 56)
        Me.cbWeeklyTue.Name = "cbWeeklyTue"
        Me.cbWeeklyTue.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklyTue.TabIndex = 1
        Me.cbWeeklyTue.Text = "Tue"
        '
        'cbWeeklyMon
        '
        Me.cbWeeklyMon.Location = New System.Drawing.Point(16, 56)
        Me.cbWeeklyMon.Name = "cbWeeklyMon"
        Me.cbWeeklyMon.Size = New System.Drawing.Size(56, 24)
        Me.cbWeeklyMon.TabIndex = 0
        Me.cbWeeklyMon.Text = "Mon"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 24)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Every"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbWeeklyWeeks
        '
        Me.tbWeeklyWeeks.IsCurrency = False
        Me.tbWeeklyWeeks.IsNumeric = False
        Me.tbWeeklyWeeks.Location = New System.Drawing.Point(72, 24)
        Me.tbWeeklyWeeks.Name = "tbWeeklyWeeks"
        Me.tbWeeklyWeeks.RegularExpression = ".*"
        Me.tbWeeklyWeeks.Size = New System.Drawing.Size(40, 20)
        Me.tbWeeklyWeeks.TabIndex = 0
        Me.tbWeeklyWeeks.Text = "1"
        Me.tbWeeklyWeeks.Value = "1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "week(s) on:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbMonthly
        '
        Me.gbMonthly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMonthly.Controls.Add(Me.tbMonthlyDayMonth2)
        Me.gbMonthly.Controls.Add(Me.Label7)
        Me.gbMonthly.Controls.Add(Me.Label8)
        Me.gbMonthly.Controls.Add(Me.cbMonthlyDayOfWeek)
        Me.gbMonthly.Controls.Add(Me.cbMonthlyRank)
        Me.gbMonthly.Controls.Add(Me.tbMonthlyDayMonth1)
        Me.gbMonthly.Controls.Add(Me.rbMonthlyDay2)
        Me.gbMonthly.Controls.Add(Me.Label5)
        Me.gbMonthly.Controls.Add(Me.tbMonthlyDay)
        Me.gbMonthly.Controls.Add(Me.Label6)
        Me.gbMonthly.Controls.Add(Me.rbMonthlyDay1)
        Me.gbMonthly.Location = New System.Drawing.Point(120, 80)
        Me.gbMonthly.Name = "gbMonthly"
        Me.gbMonthly.Size = New System.Drawing.Size(352, 112)
        Me.gbMonthly.TabIndex = 10
        Me.gbMonthly.TabStop = False
        Me.gbMonthly.Text = "Monthly"
        '
        'tbMonthlyDayMonth2
        '
        Me.tbMonthlyDayMonth2.Enabled = False
        Me.tbMonthlyDayMonth2.IsCurrency = False
        Me.tbMonthlyDayMonth2.IsNumeric = False
        Me.tbMonthlyDayMonth2.Location = New System.Drawing.Point(256, 56)
        Me.tbMonthlyDayMonth2.Name = "tbMonthlyDayMonth2"
        Me.tbMonthlyDayMonth2.RegularExpression = ".*"
        Me.tbMonthlyDayMonth2.Size = New System.Drawing.Size(32, 20)
        Me.tbMonthlyDayMonth2.TabIndex = 9
        Me.tbMonthlyDayMonth2.Text = "1"
        Me.tbMonthlyDayMonth2.Value = "1"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(288, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 24)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "month(s)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(208, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 23)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "of every"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMonthlyDayOfWeek
        '
        Me.cbMonthlyDayOfWeek.Enabled = False
        Me.cbMonthlyDayOfWeek.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Day", "Weekday", "Weekend day"})
        Me.cbMonthlyDayOfWeek.Location = New System.Drawing.Point(120, 56)
        Me.cbMonthlyDayOfWeek.Name = "cbMonthlyDayOfWeek"
        Me.cbMonthlyDayOfWeek.Size = New System.Drawing.Size(88, 21)
        Me.cbMonthlyDayOfWeek.TabIndex = 7
        Me.cbMonthlyDayOfWeek.Text = "Sunday"
        '
        'cbMonthlyRank
        '
        Me.cbMonthlyRank.Enabled = False
        Me.cbMonthlyRank.Items.AddRange(New Object() {"1st", "2nd", "3rd", "4th", "Last"})
        Me.cbMonthlyRank.Location = New System.Drawing.Point(64, 56)
        Me.cbMonthlyRank.Name = "cbMonthlyRank"
        Me.cbMonthlyRank.Size = New System.Drawing.Size(48, 21)
        Me.cbMonthlyRank.TabIndex = 6
        Me.cbMonthlyRank.Text = "1st"
        '
        'tbMonthlyDayMonth1
        '
        Me.tbMonthlyDayMonth1.IsCurrency = False
        Me.tbMonthlyDayMonth1.IsNumeric = False
        Me.tbMonthlyDayMonth1.Location = New System.Drawing.Point(168, 24)
        Me.tbMonthlyDayMonth1.Name = "tbMonthlyDayMonth1"
        Me.tbMonthlyDayMonth1.RegularExpression = ".*"
        Me.tbMonthlyDayMonth1.Size = New System.Drawing.Size(40, 20)
        Me.tbMonthlyDayMonth1.TabIndex = 3
        Me.tbMonthlyDayMonth1.Text = "1"
        Me.tbMonthlyDayMonth1.Value = "1"
        '
        'rbMonthlyDay2
        '
        Me.rbMonthlyDay2.Location = New System.Drawing.Point(16, 56)
        Me.rbMonthlyDay2.Name = "rbMonthlyDay2"
        Me.rbMonthlyDay2.Size = New System.Drawing.Size(56, 24)
        Me.rbMonthlyDay2.TabIndex = 5
        Me.rbMonthlyDay2.Text = "&The"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(216, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 24)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "month(s)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbMonthlyDay
        '
        Me.tbMonthlyDay.IsCurrency = False
        Me.tbMonthlyDay.IsNumeric = False
        Me.tbMonthlyDay.Location = New System.Drawing.Point(64, 24)
        Me.tbMonthlyDay.Name = "tbMonthlyDay"
        Me.tbMonthlyDay.RegularExpression = ".*"
        Me.tbMonthlyDay.Size = New System.Drawing.Size(40, 20)
        Me.tbMonthlyDay.TabIndex = 1
        Me.tbMonthlyDay.Text = "1"
        Me.tbMonthlyDay.Value = "1"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(112, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 23)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "of every"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbMonthlyDay1
        '
        Me.rbMonthlyDay1.Checked = True
        Me.rbMonthlyDay1.Location = New System.Drawing.Point(16, 24)
        Me.rbMonthlyDay1.Name = "rbMonthlyDay1"
        Me.rbMonthlyDay1.Size = New System.Drawing.Size(48, 24)
        Me.rbMonthlyDay1.TabIndex = 0
        Me.rbMonthlyDay1.TabStop = True
        Me.rbMonthlyDay1.Text = "Da&y"
        '
        'gbNewDaily
        '
        Me.gbNewDaily.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbNewDaily.Controls.Add(Me.Label1)
        Me.gbNewDaily.Controls.Add(Me.tbDailyDays)
        Me.gbNewDaily.Controls.Add(Me.Label2)
        Me.gbNewDaily.Location = New System.Drawing.Point(120, 80)
        Me.gbNewDaily.Name = "gbNewDaily"
        Me.gbNewDaily.Size = New System.Drawing.Size(352, 112)
        Me.gbNewDaily.TabIndex = 1
        Me.gbNewDaily.TabStop = False
        Me.gbNewDaily.Text = "Daily"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Every"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbDailyDays
        '
        Me.tbDailyDays.IsCurrency = False
        Me.tbDailyDays.IsNumeric = False
        Me.tbDailyDays.Location = New System.Drawing.Point(72, 24)
        Me.tbDailyDays.Name = "tbDailyDays"
        Me.tbDailyDays.RegularExpression = ".*"
        Me.tbDailyDays.Size = New System.Drawing.Size(40, 20)
        Me.tbDailyDays.TabIndex = 1
        Me.tbDailyDays.Text = "1"
        Me.tbDailyDays.Value = "1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(120, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "day(s)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRestore
        '
        Me.pnlRestore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRestore.Controls.Add(Me.lblCannotRestore)
        Me.pnlRestore.Controls.Add(Me.btnRestore)
        Me.pnlRestore.Controls.Add(Me.Panel4)
        Me.pnlRestore.Controls.Add(Me.TreeListView1)
        Me.pnlRestore.Location = New System.Drawing.Point(200, 0)
        Me.pnlRestore.Name = "pnlRestore"
        Me.pnlRestore.Size = New System.Drawing.Size(480, 432)
        Me.pnlRestore.TabIndex = 7
        '
        'lblCannotRestore
        '
        Me.lblCannotRestore.Location = New System.Drawing.Point(264, 392)
        Me.lblCannotRestore.Name = "lblCannotRestore"
        Me.lblCannotRestore.TabIndex = 6
        Me.lblCannotRestore.Text = "Database restoration can only be done from a computer acting as the Intelligent T" & _
            "rucking Solution server.  Please try this operation again from the server."
        Me.lblCannotRestore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCannotRestore.Visible = False
        '
        'btnRestore
        '
        Me.btnRestore.Enabled = False
        Me.btnRestore.Location = New System.Drawing.Point(384, 392)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(80, 23)
        Me.btnRestore.TabIndex = 5
        Me.btnRestore.Text = "R&estore"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.PictureBox3)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Location = New System.Drawing.Point(-8, -8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(504, 80)
        Me.Panel4.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(80, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(392, 32)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "This is where you restore previous backups.  Restoring a database will overwrite " & _
            "the current copy."
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.White
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 9
        Me.PictureBox3.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(72, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(400, 24)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Intelligent Database Recovery"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TreeListView1
        '
        Me.TreeListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.TreeListView1.ContextMenu = Me.menuRestore
        Me.TreeListView1.ExpandMethod = System.Windows.Forms.TreeListViewExpandMethod.ItemClick
        Me.TreeListView1.LabelEdit = True
        Me.TreeListView1.Location = New System.Drawing.Point(8, 88)
        Me.TreeListView1.Name = "TreeListView1"
        Me.TreeListView1.Size = New System.Drawing.Size(464, 272)
        Me.TreeListView1.TabIndex = 2
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name of Backup"
        Me.ColumnHeader1.Width = 294
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Backup Date"
        Me.ColumnHeader2.Width = 150
        '
        'menuRestore
        '
        Me.menuRestore.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRestore_RestoreBackup, Me.MenuItem3, Me.miRestore_DeleteBackup})
        '
        'miRestore_RestoreBackup
        '
        Me.miRestore_RestoreBackup.Index = 0
        Me.miRestore_RestoreBackup.Text = "&Restore Backup"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'miRestore_DeleteBackup
        '
        Me.miRestore_DeleteBackup.Index = 2
        Me.miRestore_DeleteBackup.Text = "&Delete Backup"
        '
        'frmBackup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 430)
        Me.Controls.Add(Me.CollapsiblePanelBar1)
        Me.Controls.Add(Me.pnlNewJob)
        Me.Controls.Add(Me.pnlRestore)
        Me.Controls.Add(Me.pnlSchedule)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmBackup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Intelligent Backup"
        Me.TopMost = True
        Me.CollapsiblePanel1.ResumeLayout(False)
        CType(Me.CollapsiblePanelBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CollapsiblePanelBar1.ResumeLayout(False)
        Me.CollapsiblePanel2.ResumeLayout(False)
        Me.pnlSchedule.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlNewJob.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.gbDuration.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbOccurs.ResumeLayout(False)
        Me.gbNewWeekly.ResumeLayout(False)
        Me.gbMonthly.ResumeLayout(False)
        Me.gbNewDaily.ResumeLayout(False)
        Me.pnlRestore.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
