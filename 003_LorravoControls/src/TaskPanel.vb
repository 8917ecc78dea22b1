' Provides a side panel over a DataTable filled by a SqlDataAdapter, with a new-record link, a
' search form built at run time from caller-registered criteria, a result list and a save button.
' The host calls Initialize first, then AddCriterion and AddReturnColumn. Each of these resets
' UIInitialized and redraws the search controls. Searching parses the names of the generated
' controls back into a parameterized SELECT, runs it on a second adapter sharing the first
' adapter's connection, and lists the rows. Picking a result either refills the main table by key
' through LoadRecord or moves the binding position, then raises RecordSelected; the new and save
' actions only raise events for the host to handle.
Imports System.Data.SqlClient

Public Class TaskPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Main table and adapter given to Initialize. LoadRecord refills dt through da, whose select
    ''' command must carry a parameter named "@" plus the key column, and searches reuse da's
    ''' connection.
    ''' </summary>
    Private dt As DataTable
    Private da As SqlDataAdapter
    Private keyColumnName As String
    ''' <summary>
    ''' Separate adapter and table for search results, replaced on each search, so a search never
    ''' refills the main table.
    ''' </summary>
    Private daSearchResults As SqlDataAdapter
    Private dtSearchResults As New DataTable()

    ''' <summary>
    ''' Pixel width of each criterion label; each input control starts at labelWidth + 8.
    ''' </summary>
    Private labelWidth As Integer = 32

    Private recordName As String = "Record"
    ''' <summary>
    ''' Parallel lists with one entry per criterion: index i in each list describes the same
    ''' criterion, and that index is also embedded in the generated control's name and parameter
    ''' name, so these lists are always added to and cleared together.
    ''' </summary>
    Private labels As New ArrayList()
    Private types As New ArrayList()
    Private operations As New ArrayList()
    Private mappedColumns As New ArrayList()
    Private defaultValues As New ArrayList()
    ''' <summary>
    ''' Columns shown in the result list, in order; the search SELECT puts the key first, so these
    ''' land at row positions 1 and up.
    ''' </summary>
    Private returnColumns As New ArrayList()

    ''' <summary>
    ''' When true, picking another search result first asks whether to save; within this class only
    ''' Initialize and DontSaveRecord assign it, both to False.
    ''' </summary>
    Private recordChanged As Boolean = False
    Private recordNumber As Integer = 0

    ''' <summary>
    ''' Read only when the search panel is rebuilt, so a change takes effect at the next Initialize,
    ''' AddCriterion or other call that resets UIInitialized.
    ''' </summary>
    Public AllowNew As Boolean = True
    Public AllowSave As Boolean = True
    Public AllowSearch As Boolean = True

#Region " Events and Delegates"

    ''' <summary>
    ''' Passes the selected row by reference, after LoadRecord or after a result pick moves the
    ''' binding position.
    ''' </summary>
    Public Event RecordSelected(ByRef dr As DataRow)
    Public Event RecordCreated()
    Public Event RecordSaving()
    Public Event recordSaved()

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Must run before any search, load or new-record action, since those use dt, da and
    ''' keyColumnName. It clears criteria and return columns, so register them afterwards.
    ''' </summary>
    Public Sub Initialize(ByRef da As SqlDataAdapter, ByRef dt As DataTable, ByVal keyColumnName As String, ByVal labelWidth As Integer, ByVal recordName As String)


        'save variables
        Me.da = da
        Me.dt = dt
        Me.keyColumnName = keyColumnName
        Me.labelWidth = labelWidth
        Me.recordName = recordName

        'initialize variables
        ClearCriteria()
        ClearReturnColumns()
        recordNumber = 0
        recordChanged = False

        'draw user interface
        pnlNewRecord.Visible = True
        pnlCurrentRecord.Visible = True
        pnlSearchOptions.Visible = True
        pnlSearchResults.Visible = False
        ' The panels were just made visible again, so this forced rebuild re-applies the AllowNew,
        ' AllowSave and AllowSearch hiding at its end.
        UIInitialized = False
        pnlSearchOptions_Paint(Nothing, Nothing)

        Dim dc As DataColumn
        ' Gives each column that is not auto-increment a type-based default, so a freshly added
        ' row holds empty text, False, zero or the time of this call instead of DBNull.
        ' DateTime.Now is taken once here, so every later new row gets the Initialize time. Other
        ' types keep their existing default.
        For Each dc In dt.Columns
            If Not dc.AutoIncrement Then

                'setting defaults to instantiate values
                If dc.DataType Is Type.GetType("System.String") Then
                    dc.DefaultValue = ""
                End If

                If dc.DataType Is Type.GetType("System.Boolean") Then
                    dc.DefaultValue = False
                End If

                If dc.DataType Is Type.GetType("System.DateTime") Then
                    dc.DefaultValue = DateTime.Now
                End If

                If dc.DataType Is Type.GetType("System.Decimal") Then
                    dc.DefaultValue = 0
                End If

                If dc.DataType Is Type.GetType("System.Int16") Then
                    dc.DefaultValue = 0
                End If

                If dc.DataType Is Type.GetType("System.Int32") Then
                    dc.DefaultValue = 0
                End If

                dc.AllowDBNull = True
            End If
        Next

    End Sub


    Public Sub AddCriterion(ByVal label As String, ByVal type As Criteria, ByVal operation As String, ByVal mappedColumn As String, ByVal defaultValue As String)
        labels.Add(label)
        types.Add(type)
        operations.Add(operation)
        mappedColumns.Add(mappedColumn)
        defaultValues.Add(defaultValue)
        UIInitialized = False
        pnlSearchOptions_Paint(Nothing, Nothing)
    End Sub

    Public Sub ClearCriteria()
        labels.Clear()
        types.Clear()
        operations.Clear()
        mappedColumns.Clear()
        defaultValues.Clear()
        UIInitialized = False
        pnlSearchOptions_Paint(Nothing, Nothing)
    End Sub

    Public Sub AddReturnColumn(ByVal name As String)
        returnColumns.Add(name)
        UIInitialized = False
        pnlSearchOptions_Paint(Nothing, Nothing)
    End Sub

    Public Sub ClearReturnColumns()
        returnColumns.Clear()
        UIInitialized = False
        pnlSearchOptions_Paint(Nothing, Nothing)
    End Sub

    Private Sub DataExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'do nothing

    End Sub

    Private UIInitialized As Boolean = False
    ''' <summary>
    ''' Runs on every paint, but UIInitialized limits the rebuild to once after each reset. The
    ''' setup methods call it directly with Nothing arguments, which it never reads.
    ''' </summary>
    Private Sub pnlSearchOptions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSearchOptions.Paint

        'draw user interface only once per initialization
        If UIInitialized Then Exit Sub
        UIInitialized = True

        'clear all previously drawn search options
        pnlSearchOptions.Controls.Clear()

        'resize task panel
        pnlNewRecord.Width = Me.Width
        pnlFindRecords.Width = Me.Width
        pnlCurrentRecord.Width = Me.Width
        ' Stretches the search area over what the header and the bottom current-record panel
        ' leave, with 16 pixels spare: Height 400, pnlFindRecords.Top 60 and
        ' pnlCurrentRecord.Height 80 give 244.
        pnlFindRecords.Height = Me.Height - pnlFindRecords.Top - pnlCurrentRecord.Height - 16
        pnlCurrentRecord.Top = Me.Height - pnlCurrentRecord.Height

        lblName.Text = recordName & " Menu"
        lblName.Width = Me.Width - 2
        lblNewRecord.Text = "New " & recordName
        lblFindRecord.Text = "Search for a " & recordName

        pnlSearchOptions.Width = pnlFindRecords.Width - pnlSearchOptions.Left - 8
        pnlSearchOptions.Height = pnlFindRecords.Height - pnlSearchOptions.Top - btnSearch.Height - 16
        btnSearch.Top = pnlFindRecords.Height - btnSearch.Height

        lblCurrentRecord.Text = "Current " & recordName

        'redraw search options
        Dim i As Integer
        ' Rows are stacked 28 pixels apart, so criterion 2 sits at y 56, with its label at x 0 and
        ' its input filling the width after labelWidth + 8.
        For i = 0 To labels.Count - 1


            Dim optionLabel As Label
            optionLabel = New Label
            optionLabel.Text = labels(i)
            optionLabel.Location = New Point(0, i * 28)
            optionLabel.Size = New Size(labelWidth, 16)
            pnlSearchOptions.Controls.Add(optionLabel)

            Dim typedTextBox As DateTimePicker
            Dim optionTextBox As TextBox
            Dim controlName As String

            ' Encodes kind, index and column in the name, which btnSearch_Click parses back.
            ' Inserting at the first underscore puts the kind right after "dynamic": index 3 and
            ' column OrderDate give "dynamic_3_OrderDate", then "dynamic_sdate_3_OrderDate".
            controlName = "dynamic_" & i & "_" & mappedColumns(i)

            Select Case types(i)

                Case Criteria.StartDateField

                    typedTextBox = New DateTimePicker()
                    typedTextBox.Location = New Point(labelWidth + 8, i * 28)
                    typedTextBox.Size = New Size(pnlSearchOptions.Width - 8 - labelWidth, 16)
                    typedTextBox.Text = defaultValues(i)
                    typedTextBox.Name = controlName.Insert(controlName.IndexOf("_"), "_sdate")
                    typedTextBox.Format = DateTimePickerFormat.Short

                    pnlSearchOptions.Controls.Add(typedTextBox)

                Case Criteria.EndDateField

                    typedTextBox = New DateTimePicker()
                    typedTextBox.Location = New Point(labelWidth + 8, i * 28)
                    typedTextBox.Size = New Size(pnlSearchOptions.Width - 8 - labelWidth, 16)
                    typedTextBox.Text = defaultValues(i)
                    typedTextBox.Name = controlName.Insert(controlName.IndexOf("_"), "_edate")
                    typedTextBox.Format = DateTimePickerFormat.Short

                    pnlSearchOptions.Controls.Add(typedTextBox)

                Case Criteria.TextField

                    optionTextBox = New TextBox()
                    optionTextBox.Location = New Point(labelWidth + 8, i * 28)
                    optionTextBox.Size = New Size(pnlSearchOptions.Width - 8 - labelWidth, 16)
                    optionTextBox.Text = defaultValues(i)
                    optionTextBox.Name = controlName.Insert(controlName.IndexOf("_"), "_text")
                    optionTextBox.BorderStyle = BorderStyle.FixedSingle

                    pnlSearchOptions.Controls.Add(optionTextBox)

            End Select

        Next

        ' Labels get no name, so this notice, like the criterion labels, is skipped when the
        ' search builds its WHERE clause.
        If labels.Count = 0 Then
            Dim optionLabel As Label
            optionLabel = New Label
            optionLabel.Text = "There are no search options, therefore a search will return all items."
            optionLabel.Location = New Point(0, 0)
            optionLabel.Size = New Size(pnlSearchOptions.Width, 48)
            pnlSearchOptions.Controls.Add(optionLabel)
        End If

        ' Only Initialize makes panels hidden here visible again.
        If Not AllowNew Then
            pnlNewRecord.Visible = False
        End If

        If Not AllowSave Then
            pnlCurrentRecord.Visible = False
        End If

        If Not AllowSearch Then
            pnlFindRecords.Visible = False
        End If

    End Sub

#Region " Button and Link Events"

    Private Sub btnNew_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnNew.LinkClicked

        Try
            NewRecord()

        Catch ex As Exception
            'throw exception wrapper for centralized logging process
            Throw New Exception("Exception in btnNew_Click", ex)
        End Try

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try

            'build the search query
            Dim returnString As String = "SELECT " & keyColumnName & ","

            For Each rc As String In returnColumns
                returnString = returnString & rc & ","
            Next

            ' The table name comes from dt after a fixed database and schema prefix, so
            ' dt.TableName must name the server table.
            returnString = returnString.Remove(returnString.Length - 1, 1) & " FROM TRUCKING.dbo." & dt.TableName

            Dim stateChanged As Boolean = False

            Dim sqlString As String
            Dim sqlType As String
            Dim sqlIndex As Integer

            ' Only generated input controls carry the dynamic_ prefix. Continuing the example,
            ' dynamic_sdate_3_OrderDate splits into kind sdate, index 3 and column OrderDate,
            ' adding "OrderDate" & operations(3) & "@OrderDate3 AND ". The index in the parameter
            ' name keeps two criteria on one column apart. The column is everything after the
            ' index, so underscores inside it survive.
            For Each c As Control In pnlSearchOptions.Controls
                If c.Name.StartsWith("dynamic_") Then
                    If Not stateChanged Then
                        stateChanged = True
                        returnString = returnString & " WHERE "
                    End If
                    sqlString = c.Name.Remove(0, "dynamic_".Length)

                    sqlType = sqlString.Substring(0, sqlString.IndexOf("_"))
                    sqlString = sqlString.Remove(0, sqlString.IndexOf("_") + 1)

                    sqlIndex = CType(sqlString.Substring(0, sqlString.IndexOf("_")), Integer)
                    sqlString = sqlString.Remove(0, sqlString.IndexOf("_") + 1)

                    returnString = returnString & (sqlString & operations(sqlIndex) & "@" & sqlString & sqlIndex & " AND ")
                End If
            Next

            ' Drops the final " AND " (5 characters) when a condition was added; with none, the
            ' query returns every row of the table.
            If stateChanged Then
                returnString = returnString.Remove(returnString.Length - 5, 5) & ";"
            Else
                returnString = returnString & ";"
            End If

            ' Fill opens the shared connection itself if it is closed and closes it again
            ' afterwards.
            daSearchResults = New SqlDataAdapter(returnString, da.SelectCommand.Connection)

            With daSearchResults.SelectCommand.Parameters
                ' Second pass over the same controls in the same order, naming parameters exactly
                ' as the first pass did.
                For Each c As Control In pnlSearchOptions.Controls
                    If c.Name.StartsWith("dynamic_") Then

                        sqlString = c.Name.Remove(0, "dynamic_".Length)

                        sqlType = sqlString.Substring(0, sqlString.IndexOf("_"))
                        sqlString = sqlString.Remove(0, sqlString.IndexOf("_") + 1)

                        sqlIndex = CType(sqlString.Substring(0, sqlString.IndexOf("_")), Integer)
                        sqlString = sqlString.Remove(0, sqlString.IndexOf("_") + 1)

                        Select Case sqlType
                            Case "text"
                                ' Text is passed as typed, so an empty box still adds a condition
                                ' comparing against an empty string.
                                .Add("@" & sqlString & sqlIndex, c.Text)
                            Case "sdate"
                                ' Start dates use midnight of the chosen day. End dates move one
                                ' day later, so a picked 5 March becomes midnight 6 March, and
                                ' with a less-than operation all of 5 March matches.
                                .Add("@" & sqlString & sqlIndex, CType(c, DateTimePicker).Value.Date)
                            Case "edate"
                                .Add("@" & sqlString & sqlIndex, DateTime.Parse(c.Text).AddDays(1))
                        End Select

                    End If
                Next
            End With

            dtSearchResults = New DataTable()

            daSearchResults.Fill(dtSearchResults)

            ' Clear removes both items and column headers, so the headers are rebuilt from
            ' returnColumns on each search.
            lvSearchResults.Clear()
            For intentColumn As Integer = 0 To returnColumns.Count - 1
                Dim ch As New ColumnHeader
                ch.Text = returnColumns(intentColumn)
                lvSearchResults.Columns.Add(ch)
            Next

            Dim i As Integer = 0
            If returnColumns.Count > 0 Then
                For Each dr As DataRow In dtSearchResults.Rows
                    ' The first return column (row index 1) becomes the item text, and the key
                    ' goes into Tag as a string. Return columns 2 onward become subitems, read
                    ' from row indexes 2 to returnColumns.Count.
                    Dim lvi As New ListViewItem(CStr(dr(1) & ""))
                    lvi.Tag = dr(keyColumnName) & ""
                    For j As Integer = 2 To returnColumns.Count
                        lvi.SubItems.Add(dr(j) & "")
                    Next
                    lvSearchResults.Items.Add(lvi)
                    i = i + 1

                    ' Stops at 1000 listed rows and warns only when more rows remain; exactly 1000
                    ' rows list silently.
                    If i >= 1000 AndAlso i < dtSearchResults.Rows.Count Then
                        MsgBox("Only the first 1000 search results were returned.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                        Exit For
                    End If
                Next
            End If

            ' The results panel covers the whole control until btnBack hides it.
            pnlSearchResults.Location = New Point(0, 0)
            pnlSearchResults.Size = New Size(Me.Width, Me.Height)
            lvSearchResults.Size = New Size(lvSearchResults.Width, Me.Height - lvSearchResults.Top - 8)
            pnlSearchResults.Visible = True

        Catch ex As Exception

            ' Restores the cursor before rethrowing, since the restore after the Try is skipped on
            ' error.
            Cursor.Current = currentCursor
            'throw exception wrapper for centralized logging process
            Throw New Exception("Exception in btnSearch_Click", ex)

        End Try

        Cursor.Current = currentCursor

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try
            SaveRecord()
        Catch ex As Exception
            'throw exception wrapper for centralized logging process
            Throw New Exception("Exception in btnSave_Click", ex)
        End Try

    End Sub

    Public Sub SetRecordChanged()

    End Sub

    ''' <summary>
    ''' Deletes backward because deleting a row in Added state removes it from Rows at once, which
    ''' would shift later indexes in a forward loop. Rows loaded from the database are untouched,
    ''' and creating the new row is left to RecordCreated handlers.
    ''' </summary>
    Public Sub NewRecord()

        'Delete all new records
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            If dt.Rows(i).RowState = DataRowState.Added Then
                dt.Rows(i).Delete()
            End If
        Next

        'Raise the event to create custom data
        RaiseEvent RecordCreated()

    End Sub

    ''' <summary>
    ''' Skips the database when dt already holds a row with this key, which needs a primary key on
    ''' dt. Otherwise it replaces dt's contents with da's select result, using number as the key
    ''' parameter.
    ''' </summary>
    Public Sub LoadRecord(ByVal number As Integer)

        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        If Not dt.Rows.Contains(number) Then
            Try
                da.SelectCommand.Parameters("@" & keyColumnName).Value = number
                dt.Clear()
                da.Fill(dt)
            Catch ex As Exception
                Cursor.Current = currentCursor
                MsgBox("There was an error while loading a record: " & ex.Message)
                Exit Sub
            End Try
        End If

        ' Raised with whatever row the binding currently points at; a load error returns first.
        RaiseEvent RecordSelected(CType(Me.BindingContext(dt).Current, DataRowView).Row)

        Cursor.Current = currentCursor

    End Sub

    ''' <summary>
    ''' Does no database work itself. It raises RecordSaving and then recordSaved, and reports
    ''' success. An exception from either handler propagates before StopBusy restores the cursor.
    ''' </summary>
    Public Sub SaveRecord()

        StartBusy()

        RaiseEvent RecordSaving()
        RaiseEvent recordSaved()

        MsgBox("The record was saved successfully.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)

        StopBusy()

    End Sub

    Private Sub DontSaveRecord()
        recordChanged = False
    End Sub

    ''' <summary>
    ''' Clearing dtSearchResults leaves the list view's items in place until the next search
    ''' rebuilds them.
    ''' </summary>
    Private Sub btnBack_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnBack.LinkClicked

        pnlSearchResults.Visible = False
        dtSearchResults.Clear()

    End Sub

#End Region

#Region " ListView Events"

    Private Sub lvSearchResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSearchResults.SelectedIndexChanged

        ' Cancel loads nothing and keeps the current record; Yes saves first; No resets
        ' recordChanged and continues.
        If recordChanged Then
            Select Case MsgBox("Would you like to save the changes you have made?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
                Case MsgBoxResult.Cancel
                    'don't save and stop what you're doing
                    Exit Sub
                Case MsgBoxResult.Yes
                    'save
                    SaveRecord()
                Case Else
                    'don't save
                    DontSaveRecord()
            End Select
        End If

        Try
            If lvSearchResults.SelectedItems.Count > 0 Then
                ' With criteria registered, the Tag key string goes to LoadRecord, converted to
                ' its Integer parameter. With none, each dt key is compared as a string to the
                ' Tag. If none matches, the binding position stays where it was before
                ' RecordSelected is raised.
                If labels.Count > 0 Then
                    'load the full binary data and raise the event
                    LoadRecord(lvSearchResults.SelectedItems(0).Tag)

                Else
                    'set the current record for the return columns only and raise the event
                    Me.BindingContext(dt).ResumeBinding()
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If dt.Rows(i).Item(keyColumnName) & "" = lvSearchResults.SelectedItems(0).Tag Then
                            Me.BindingContext(dt).Position = i
                            Exit For
                        End If
                    Next
                    RaiseEvent RecordSelected(CType(Me.BindingContext(dt).Current, DataRowView).Row)
                End If

            End If


        Catch ex As Exception
            'throw exception wrapper for centralized logging process
            Throw New Exception("Exception in lvSearchResults_SelectedIndexChanged", ex)
        End Try

    End Sub

    Private Sub lvSearchResults_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvSearchResults.ColumnClick
    End Sub

#End Region

#Region " Helper Functions"

    ''' <summary>
    ''' StartBusy and StopBusy share the currentCursor field, so the calls must pair in order; a
    ''' second StartBusy before StopBusy would save the wait cursor itself.
    ''' </summary>
    Private Sub StartBusy()
        currentCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Private Sub StopBusy()
        Cursor.Current = currentCursor
    End Sub


    ''' <summary>
    ''' Used only by StartBusy and StopBusy; btnSearch_Click and LoadRecord keep local copies that
    ''' hide this field.
    ''' </summary>
    Private currentCursor As Cursor

#End Region

End Class
