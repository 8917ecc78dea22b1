<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPanel
    Inherits System.Windows.Forms.UserControl

    'Usercontrol overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlSearchOptions As System.Windows.Forms.Panel
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblNewRecord As System.Windows.Forms.Label
    Friend WithEvents lblFindRecord As System.Windows.Forms.Label
    Friend WithEvents lblCurrentRecord As System.Windows.Forms.Label
    Friend WithEvents pnlSearchResults As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.LinkLabel
    Friend WithEvents lvSearchResults As System.Windows.Forms.ListView
    Friend WithEvents lblNoResults As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pnlNewRecord As System.Windows.Forms.Panel
    Friend WithEvents pnlCurrentRecord As System.Windows.Forms.Panel
    Friend WithEvents pnlFindRecords As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnNew = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNewRecord = New System.Windows.Forms.Label()
        Me.lblFindRecord = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCurrentRecord = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlSearchOptions = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.pnlSearchResults = New System.Windows.Forms.Panel()
        Me.lvSearchResults = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNoResults = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.LinkLabel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlNewRecord = New System.Windows.Forms.Panel()
        Me.pnlCurrentRecord = New System.Windows.Forms.Panel()
        Me.pnlFindRecords = New System.Windows.Forms.Panel()
        Me.pnlSearchResults.SuspendLayout()
        Me.pnlNewRecord.SuspendLayout()
        Me.pnlCurrentRecord.SuspendLayout()
        Me.pnlFindRecords.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNew
        '
        Me.btnNew.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnNew.Location = New System.Drawing.Point(16, 24)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(136, 16)
        Me.btnNew.TabIndex = 0
        Me.btnNew.TabStop = True
        Me.btnNew.Text = "Create a new record"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Location = New System.Drawing.Point(8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, -8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblNewRecord
        '
        Me.lblNewRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewRecord.Location = New System.Drawing.Point(8, 0)
        Me.lblNewRecord.Name = "lblNewRecord"
        Me.lblNewRecord.Size = New System.Drawing.Size(160, 15)
        Me.lblNewRecord.TabIndex = 3
        Me.lblNewRecord.Text = "New Record"
        Me.lblNewRecord.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFindRecord
        '
        Me.lblFindRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFindRecord.Location = New System.Drawing.Point(8, 0)
        Me.lblFindRecord.Name = "lblFindRecord"
        Me.lblFindRecord.Size = New System.Drawing.Size(160, 16)
        Me.lblFindRecord.TabIndex = 7
        Me.lblFindRecord.Text = "Find Records"
        Me.lblFindRecord.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label6.Location = New System.Drawing.Point(8, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCurrentRecord
        '
        Me.lblCurrentRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentRecord.Location = New System.Drawing.Point(8, 0)
        Me.lblCurrentRecord.Name = "lblCurrentRecord"
        Me.lblCurrentRecord.Size = New System.Drawing.Size(160, 16)
        Me.lblCurrentRecord.TabIndex = 11
        Me.lblCurrentRecord.Text = "Current Record"
        Me.lblCurrentRecord.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 16)
        Me.Label8.TabIndex = 10
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label9.Location = New System.Drawing.Point(8, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlSearchOptions
        '
        Me.pnlSearchOptions.Location = New System.Drawing.Point(16, 40)
        Me.pnlSearchOptions.Name = "pnlSearchOptions"
        Me.pnlSearchOptions.Size = New System.Drawing.Size(152, 168)
        Me.pnlSearchOptions.TabIndex = 12
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Location = New System.Drawing.Point(88, 32)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Location = New System.Drawing.Point(88, 216)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 14
        Me.btnSearch.Text = "Search"
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Controls.Add(Me.lvSearchResults)
        Me.pnlSearchResults.Controls.Add(Me.Label3)
        Me.pnlSearchResults.Controls.Add(Me.lblNoResults)
        Me.pnlSearchResults.Controls.Add(Me.btnBack)
        Me.pnlSearchResults.Location = New System.Drawing.Point(0, 336)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Size = New System.Drawing.Size(176, 168)
        Me.pnlSearchResults.TabIndex = 15
        Me.pnlSearchResults.Visible = False
        '
        'lvSearchResults
        '
        Me.lvSearchResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvSearchResults.FullRowSelect = True
        Me.lvSearchResults.GridLines = True
        Me.lvSearchResults.HideSelection = False
        Me.lvSearchResults.LabelWrap = False
        Me.lvSearchResults.Location = New System.Drawing.Point(8, 40)
        Me.lvSearchResults.MultiSelect = False
        Me.lvSearchResults.Name = "lvSearchResults"
        Me.lvSearchResults.Size = New System.Drawing.Size(160, 97)
        Me.lvSearchResults.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvSearchResults.TabIndex = 2
        Me.lvSearchResults.View = System.Windows.Forms.View.Details
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "No results found!"
        '
        'lblNoResults
        '
        Me.lblNoResults.Location = New System.Drawing.Point(16, 72)
        Me.lblNoResults.Name = "lblNoResults"
        Me.lblNoResults.Size = New System.Drawing.Size(144, 72)
        Me.lblNoResults.TabIndex = 3
        Me.lblNoResults.Text = "Sorry, but your search did not return any results.  Please go back and broden your" & _
        " search criteria."
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(16, 16)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(136, 16)
        Me.btnBack.TabIndex = 0
        Me.btnBack.TabStop = True
        Me.btnBack.Text = "<< Go back"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(1, 1)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(176, 16)
        Me.lblName.TabIndex = 16
        Me.lblName.Text = "Record Menu"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlNewRecord
        '
        Me.pnlNewRecord.Controls.Add(Me.btnNew)
        Me.pnlNewRecord.Controls.Add(Me.lblNewRecord)
        Me.pnlNewRecord.Controls.Add(Me.Label2)
        Me.pnlNewRecord.Controls.Add(Me.Label1)
        Me.pnlNewRecord.Location = New System.Drawing.Point(0, 24)
        Me.pnlNewRecord.Name = "pnlNewRecord"
        Me.pnlNewRecord.Size = New System.Drawing.Size(176, 48)
        Me.pnlNewRecord.TabIndex = 17
        '
        'pnlCurrentRecord
        '
        Me.pnlCurrentRecord.Controls.Add(Me.btnSave)
        Me.pnlCurrentRecord.Controls.Add(Me.lblCurrentRecord)
        Me.pnlCurrentRecord.Controls.Add(Me.Label9)
        Me.pnlCurrentRecord.Controls.Add(Me.Label8)
        Me.pnlCurrentRecord.Location = New System.Drawing.Point(0, 336)
        Me.pnlCurrentRecord.Name = "pnlCurrentRecord"
        Me.pnlCurrentRecord.Size = New System.Drawing.Size(184, 64)
        Me.pnlCurrentRecord.TabIndex = 18
        '
        'pnlFindRecords
        '
        Me.pnlFindRecords.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlFindRecords.Controls.Add(Me.pnlSearchOptions)
        Me.pnlFindRecords.Controls.Add(Me.lblFindRecord)
        Me.pnlFindRecords.Controls.Add(Me.Label6)
        Me.pnlFindRecords.Controls.Add(Me.Label5)
        Me.pnlFindRecords.Controls.Add(Me.btnSearch)
        Me.pnlFindRecords.Location = New System.Drawing.Point(0, 80)
        Me.pnlFindRecords.Name = "pnlFindRecords"
        Me.pnlFindRecords.Size = New System.Drawing.Size(176, 248)
        Me.pnlFindRecords.TabIndex = 19
        '
        'TaskPanel
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlFindRecords)
        Me.Controls.Add(Me.pnlCurrentRecord)
        Me.Controls.Add(Me.pnlNewRecord)
        Me.Controls.Add(Me.lblName)
        Me.Name = "TaskPanel"
        Me.Size = New System.Drawing.Size(176, 400)
        Me.pnlSearchResults.ResumeLayout(False)
        Me.pnlNewRecord.ResumeLayout(False)
        Me.pnlCurrentRecord.ResumeLayout(False)
        Me.pnlFindRecords.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
