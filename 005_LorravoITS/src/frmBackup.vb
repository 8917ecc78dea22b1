''' <summary>
''' Manages database backups from a form with three panels: an immediate backup, scheduled backup
''' jobs held by SQL Server Agent in msdb, and restore from a backup file. The immediate backup, job
''' creation, job removal and restore all build T-SQL text and pass it to ExecuteScript, which
''' splits the text at GO separators and runs each batch on the shared connection. Job creation
''' turns the schedule controls into the numeric codes that msdb's sp_add_jobschedule expects, and
''' GenerateJobScript wraps those codes in a script that deletes any job of the same name and then
''' adds it. The schedule list is filled from sp_help_job, and FixDate formats its integer dates. A
''' restore first switches the connection to master, stops the server process and waits until no
''' other hosts are connected, then runs RESTORE, switches back and restarts the server.
''' </summary>
Public Class frmBackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values are the freq_type codes of sp_add_jobschedule and are passed to it unchanged; only
    ''' Daily, Weekly, Monthly and MonthlyRelative are set by this form.
    ''' </summary>
    Private Enum BackupFrequency
        Once = 1
        Daily = 4
        Weekly = 8
        Monthly = 16
        MonthlyRelative = 32
        WhenSAStarts = 64
        WhenIdle = 128
    End Enum

    ''' <summary>
    ''' Bit flags for the weekly freq_interval: each day has its own bit, so a set of days is their
    ''' Or, e.g. Monday and Wednesday give 2 Or 8 = 10.
    ''' </summary>
    Private Enum BackupWeeklyInterval
        Sunday = 1
        Monday = 2
        Tuesday = 4
        Wednesday = 8
        Thursday = 16
        Friday = 32
        Saturday = 64
    End Enum

    ''' <summary>
    ''' Plain codes rather than bit flags, in the order used for the relative-monthly freq_interval;
    ''' index n of cbMonthlyDayOfWeek becomes code n + 1.
    ''' </summary>
    Private Enum MonthlyRelativeInterval
        Sunday = 1
        Monday = 2
        Tuesday = 3
        Wednesday = 4
        Thursday = 5
        Friday = 6
        Saturday = 7
        Day = 8
        Weekday = 9
        WeekendDay = 10
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Form Load "

    ''' <summary>
    ''' Sets default dates and times, then fills the job list, which also makes the schedule panel
    ''' the one shown on open.
    ''' </summary>
    Private Sub frmBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpDurationEnd.Value = Now.AddYears(1)
        dtpDurationStart.Value = Now
        ' Hour 11 in a 24-hour DateTime is 11:59:59 in the morning; later these values are turned
        ' into HHmmss integers such as 115959.
        dtpFreqEveryEnds.Value = New Date(Now.Year, Now.Month, Now.Day, 11, 59, 59)
        dtpFreqEveryStarts.Value = New Date(Now.Year, Now.Month, Now.Day, 12, 0, 0)
        dtpFreqOnce.Value = New Date(Now.Year, Now.Month, Now.Day, 11, 59, 59)

        ' If the job query fails, the exception raised by btnViewSchedule_LinkClicked propagates
        ' out of Load.
        btnViewSchedule_LinkClicked(Nothing, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Runs a one-off full backup of the connection's database into a fixed .BAK file under the
    ''' program's install folder.
    ''' </summary>
    Private Sub btnBackupNow_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnBackupNow.LinkClicked
        Dim dbname As String = Common.Connection.Database
        Try
            Dim ssql As String
            ' WITH INIT overwrites the backup sets already in that file, so the file holds only
            ' the latest backup; STATS = 10 reports progress every 10 percent.
            ssql = "BACKUP DATABASE [" & dbname & "] TO DISK = 'C:\Program Files\Lorravo\Intelligent Trucking Solution\BACKUP\" & dbname & ".BAK' WITH INIT , NOUNLOAD" & vbCrLf _
                & ", NAME = 'ITS:" & Common.Connection.Database & " quick backup', NOSKIP , STATS = 10, NOFORMAT"
            ExecuteScript(ssql)
            MsgBox("The backup job was performed successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Wraps the original exception as the inner exception so that the log keeps the
            ' server's message.
            LogError(New Exception("Exception while backup up database '" & dbname & "'", ex))
            MsgBox("The backup job was not performed successfully.  Please contact Lorravo technical support at (555) 010-0100.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnCreateNewJob_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnShowCreateNewJob.LinkClicked
        pnlNewJob.Visible = True
        pnlSchedule.Visible = False
        pnlRestore.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the job list from sp_help_job, which returns one row per Agent job on the server,
    ''' and then shows the schedule panel.
    ''' </summary>
    Private Sub btnViewSchedule_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnShowViewSchedule.LinkClicked

        Dim reader As SqlClient.SqlDataReader = Nothing
        Try

            lvBackups.Items.Clear()
            Dim ssql As String
            Dim newitem As TreeListViewItem
            Dim nextrun, lastrun, status As String

            ssql = "EXEC msdb..sp_help_job;"
            Dim cmd As New SqlClient.SqlCommand(ssql, Connection)

            reader = cmd.ExecuteReader

            While reader.Read
                ' Appending "" turns a DBNull name into an empty string instead of failing.
                newitem = New TreeListViewItem(reader("Name") & "")
                ' sp_help_job returns dates as yyyyMMdd integers and times as HHmmss integers, so
                ' the two are joined with a space for FixDate to split apart again.
                lastrun = reader("last_run_date") & " " & reader("last_run_time")
                nextrun = reader("next_run_date") & " " & reader("next_run_time")
                ' A last_run_outcome of 1 means the last run succeeded; every other value,
                ' including never run, is shown as Failed here.
                status = IIf(reader("last_run_outcome") = 1, "Success", "Failed")
                lastrun = FixDate(lastrun)
                nextrun = FixDate(nextrun)
                ' A job that never ran has date and time 0 0, which FixDate turns into Never; its
                ' outcome is then meaningless, so N/A replaces it.
                If lastrun = "Never" Then
                    status = "N/A"
                End If
                newitem.SubItems.Add(lastrun)
                newitem.SubItems.Add(nextrun)
                newitem.SubItems.Add(status)
                lvBackups.Items.Add(newitem)
            End While

            reader.Close()
        Catch ex As Exception
            ' Closes the reader before rethrowing so that the shared connection is not left with
            ' an open reader.
            If Not reader Is Nothing Then If Not reader.IsClosed Then reader.Close()
            Throw New Exception("Exception in btnViewSchedule_LinkClicked")
        End Try

        ' The panels switch only when the list loaded, because the Catch block rethrows and leaves
        ' the previous panel showing.
        pnlNewJob.Visible = False
        pnlRestore.Visible = False
        pnlSchedule.Visible = True
    End Sub

    ' The "Restore database" link shows the restore panel, listing this database's backup file (the one that Backup now and
    ' the scheduled jobs write); its Restore button runs the old link handler, which asks for any backup file.
    Private Sub btnShowRestorePanel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnShowRestore.LinkClicked
        TreeListView1.Items.Clear()
        ' Only this one file name is looked for; a missing file leaves the list empty rather than
        ' raising an error.
        Dim f As String = "C:\Program Files\Lorravo\Intelligent Trucking Solution\BACKUP\" & databaseName & ".BAK"
        If IO.File.Exists(f) Then
            Dim item As New TreeListViewItem(f)
            item.SubItems.Add(IO.File.GetLastWriteTime(f).ToString())
            TreeListView1.Items.Add(item)
        End If
        ' Restore is allowed only when ServerIsLocal returns True; otherwise the label explaining
        ' why is shown in its place.
        btnRestore.Enabled = ServerIsLocal()
        lblCannotRestore.Visible = Not btnRestore.Enabled
        pnlNewJob.Visible = False
        pnlSchedule.Visible = False
        pnlRestore.Visible = True
    End Sub

    ''' <summary>
    ''' Lets the user pick any .bak file after a confirmation; the restore proceeds only if the user
    ''' answers Yes and the dialog returns OK.
    ''' </summary>
    Private Sub btnShowRestore_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If ServerIsLocal() Then
            If MsgBox("Are you sure you would like to continue?  Restoring a database will write over all changes made since your last backup.  You will lose all data that has not been backed up.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OpenFileDialog1.Filter = "Intelligent Trucking Solution Backups (*.bak)|*.bak"
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    RestoreDatabase(databaseName, OpenFileDialog1.FileName)
                End If
            End If
        Else
            MsgBox("Please perform the restore operation from the computer with the primary Intelligent Trucking Solution installation.", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Turns the schedule controls into sp_add_jobschedule arguments; any argument left at 0 is
    ''' omitted from the script by GenerateJobScript.
    ''' </summary>
    Private Sub btnCreateJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateJob.Click
        If tbJobName.Text = "" Then
            MsgBox("The job name is a required field.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Variable declarations
        Dim jobname As String = tbJobName.Text
        Dim dbname As String = Connection.Database
        ' Stays 0 if no occurrence radio, or neither monthly sub-option, is checked, and the
        ' @freq_type line is then omitted.
        Dim freq_type As BackupFrequency = 0
        Dim freq_interval As Integer = 0
        Dim freq_subday_type As Integer = 0
        Dim freq_subday_interval As Integer = 0
        Dim freq_relative_interval As Integer = 0
        Dim freq_recurrence_factor As Integer = 0
        ' Formatting as yyyyMMdd and applying Val gives the integer date form that the Agent
        ' stores.
        Dim active_start_date As Integer = Val(dtpDurationStart.Value.ToString("yyyyMMdd"))
        ' 0 means no end date, because GenerateJobScript drops non-positive values; IIf evaluates
        ' both branches, but that is harmless here.
        Dim active_end_date As Integer = IIf(rbDurationEnd.Checked, Val(dtpDurationEnd.Value.ToString("yyyyMMdd")), 0)
        Dim active_start_time As Integer = 0
        Dim active_end_time As Integer = 0

        If rbBackupOccursDaily.Checked Then
            freq_type = BackupFrequency.Daily
            freq_interval = tbDailyDays.Value

        ElseIf rbBackupOccursWeekly.Checked Then
            freq_type = BackupFrequency.Weekly
            ' CInt(True) is -1 in VB, so -CInt(checked) is 1 or 0; multiplication binds tighter
            ' than Or, so each term is its day's bit or 0, and Tue and Fri give 4 Or 32 = 36.
            freq_interval = -CInt(cbWeeklyMon.Checked) * BackupWeeklyInterval.Monday _
                            Or -CInt(cbWeeklyTue.Checked) * BackupWeeklyInterval.Tuesday _
                            Or -CInt(cbWeeklyWed.Checked) * BackupWeeklyInterval.Wednesday _
                            Or -CInt(cbWeeklyThur.Checked) * BackupWeeklyInterval.Thursday _
                            Or -CInt(cbWeeklyFri.Checked) * BackupWeeklyInterval.Friday _
                            Or -CInt(cbWeeklySat.Checked) * BackupWeeklyInterval.Saturday _
                            Or -CInt(cbWeeklySun.Checked) * BackupWeeklyInterval.Sunday
            ' No day checked leaves 0, which sp_add_jobschedule would reject for a weekly
            ' schedule, so the user is told to pick a day.
            If freq_interval <= 0 Then
                MsgBox("You must select at least one day to perform the backup.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            freq_recurrence_factor = tbWeeklyWeeks.Value

        ElseIf rbBackupOccursMonthly.Checked Then
            If rbMonthlyDay1.Checked Then
                freq_type = BackupFrequency.Monthly
                freq_interval = tbMonthlyDay.Value
                freq_recurrence_factor = tbMonthlyDayMonth1.Value
            ElseIf rbMonthlyDay2.Checked Then
                freq_type = BackupFrequency.MonthlyRelative
                ' Index 0 gives code 1, matching the MonthlyRelativeInterval order; no selection
                ' (-1) gives 0, which is then omitted.
                freq_interval = cbMonthlyDayOfWeek.SelectedIndex + 1
                ' Rank bits double per index: index 0 gives 1 and index 4 gives 16; ^ yields a
                ' Double that is converted to Integer on assignment.
                freq_relative_interval = 2 ^ cbMonthlyRank.SelectedIndex
                freq_recurrence_factor = tbMonthlyDayMonth2.Value
            End If

        End If

        If rbFreqOnce.Checked Then
            ' Subday type 1 means one run at active_start_time on each scheduled day; no end time
            ' is sent.
            freq_subday_type = 1
            active_start_time = Val(dtpFreqOnce.Value.ToString("HHmmss"))
        Else
            ' Index 0 gives (0 - 2) * -4 = 8 and index 1 gives 4, the Agent codes for hours and
            ' minutes; index 2 gives 0, which is left out of the script.
            freq_subday_type = (cbFreqEveryUnit.SelectedIndex - 2) * -4
            freq_subday_interval = tbFreqEveryQty.Value
            ' Times become HHmmss integers, so 12:00:00 gives 120000; midnight gives 0 and is
            ' therefore omitted.
            active_start_time = Val(dtpFreqEveryStarts.Value.ToString("HHmmss"))
            active_end_time = Val(dtpFreqEveryEnds.Value.ToString("HHmmss"))
        End If

        Dim script = GenerateJobScript(jobname, dbname, freq_type, freq_interval, freq_subday_type, freq_subday_interval, freq_relative_interval, freq_recurrence_factor, active_start_date, active_end_date, active_start_time, active_end_time)

        Try
            ExecuteScript(script)
            MsgBox("The backup job was added successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            ' The exception is swallowed here and only the message box reports the failure.
            MsgBox("The backup job was not added successfully.  Please contact Lorravo technical support at (555) 010-0100.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a multi-batch script: GO is a client-side separator and not T-SQL, so each piece
    ''' between a line feed and GO is sent as its own command.
    ''' </summary>
    Private Sub ExecuteScript(ByVal ssql As String)
        Try
            StartBusy()
            For Each query As String In SplitString(ssql, vbLf & "GO")
                ' Trimming strips the CR left before each line feed and the CRLF after GO, and
                ' blank pieces, such as the empty one after a trailing GO, are skipped.
                query = query.Trim()
                If query <> String.Empty Then
                    Dim cmd As New SqlClient.SqlCommand(query, Common.Connection)
                    cmd.ExecuteNonQuery()
                End If
            Next
            StopBusy()
        Catch ex As Exception
            ' The busy state ends on both paths before the exception goes back to the caller,
            ' which decides how to report it.
            StopBusy()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so that a value can sit inside a '...' literal, e.g. it's becomes
    ''' it''s; Nothing is returned unchanged.
    ''' </summary>
    Private Function SqlEscape(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    Private Sub rbBackupOccursDaily_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBackupOccursDaily.CheckedChanged
        gbNewDaily.Visible = True
        gbNewWeekly.Visible = False
        gbMonthly.Visible = False
    End Sub

    Private Sub rbBackupOccursWeekly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBackupOccursWeekly.CheckedChanged
        gbNewDaily.Visible = False
        gbNewWeekly.Visible = True
        gbMonthly.Visible = False
    End Sub

    Private Sub rbBackupOccursMonthly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBackupOccursMonthly.CheckedChanged
        gbNewDaily.Visible = False
        gbNewWeekly.Visible = False
        gbMonthly.Visible = True
    End Sub

    Private Sub rbMonthlyDay1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMonthlyDay1.CheckedChanged
        tbMonthlyDay.Enabled = True
        tbMonthlyDayMonth1.Enabled = True
        cbMonthlyDayOfWeek.Enabled = False
        cbMonthlyRank.Enabled = False
        tbMonthlyDayMonth2.Enabled = False
    End Sub

    Private Sub rbMonthlyDay2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMonthlyDay2.CheckedChanged
        tbMonthlyDay.Enabled = False
        tbMonthlyDayMonth1.Enabled = False
        cbMonthlyDayOfWeek.Enabled = True
        cbMonthlyRank.Enabled = True
        tbMonthlyDayMonth2.Enabled = True
    End Sub

    Private Sub rbFreqOnce_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFreqOnce.CheckedChanged
        dtpFreqOnce.Enabled = True
        dtpFreqEveryEnds.Enabled = False
        dtpFreqEveryStarts.Enabled = False
        tbFreqEveryQty.Enabled = False
        cbFreqEveryUnit.Enabled = False
    End Sub

    Private Sub rbFreqEvery_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFreqEvery.CheckedChanged
        dtpFreqOnce.Enabled = False
        dtpFreqEveryEnds.Enabled = True
        dtpFreqEveryStarts.Enabled = True
        tbFreqEveryQty.Enabled = True
        cbFreqEveryUnit.Enabled = True
    End Sub

    Private Sub rbDurationEnd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDurationEnd.CheckedChanged
        dtpDurationEnd.Enabled = True
    End Sub

    Private Sub rbDurationNoEnd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDurationNoEnd.CheckedChanged
        dtpDurationEnd.Enabled = False
    End Sub

    Private Sub btnRemoveJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveJob.Click
        miRemoveJob_Click(Nothing, Nothing)
    End Sub

    Private Sub btnRefreshSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshSchedule.Click
        btnViewSchedule_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub lvBackups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBackups.SelectedIndexChanged
        ' Removal needs a selected job, so the button follows the selection.
        If lvBackups.SelectedItems.Count = 0 Then
            btnRemoveJob.Enabled = False
            Return
        End If

        btnRemoveJob.Enabled = True
    End Sub

    Private Sub lvBackups_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeListViewBeforeLabelEditEventArgs) Handles lvBackups.BeforeLabelEdit
        ' Cancelling every edit keeps job names read-only, because the shown text is the name used
        ' to delete the job.
        e.Cancel = True
    End Sub

    Private Sub miRemoveJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRemoveJob.Click
        If lvBackups.SelectedItems.Count = 0 Then
            Return
        End If

        ' Only the first selected job is removed, even if several are selected.
        Dim jobname As String = lvBackups.SelectedItems(0).Text
        ' The exists guard lets the delete batch run without error when the job is already gone.
        Dim query As String = "if exists (select * from msdb.dbo.sysjobs where name = '" & SqlEscape(jobname) & "')" & vbCrLf _
            & "EXEC msdb..sp_delete_job" & vbCrLf _
            & "@job_name = N'" & SqlEscape(jobname) & "'" & vbCrLf _
            & "GO" & vbCrLf
        ' No Catch here, so an error goes to the caller and skips the success message and the
        ' refresh.
        ExecuteScript(query)
        MsgBox("Job removed successfully.", MsgBoxStyle.Information)

        btnRefreshSchedule_Click(Nothing, Nothing)
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        btnShowRestore_LinkClicked(sender, e)
    End Sub

    Private Sub miRestore_RestoreBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRestore_RestoreBackup.Click
        ' btnRestore.Enabled reflects the ServerIsLocal check made when the panel opened, so the
        ' context menu follows the same rule as the button.
        If TreeListView1.SelectedItems.Count = 0 OrElse Not btnRestore.Enabled Then Return
        If MsgBox("Are you sure you would like to continue?  Restoring a database will write over all changes made since your last backup.  You will lose all data that has not been backed up.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            RestoreDatabase(databaseName, TreeListView1.SelectedItems(0).Text)
        End If
    End Sub

    Private Sub miRestore_DeleteBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRestore_DeleteBackup.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        If MsgBox("Are you sure you would like to delete this backup?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' The list is rebuilt afterwards, so the deleted file no longer appears.
            IO.File.Delete(TreeListView1.SelectedItems(0).Text)
            btnShowRestorePanel_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds a five-batch script: delete any job with this name, add the job, bind it to the local
    ''' server, add one T-SQL backup step, and add the schedule.
    ''' </summary>
    Private Function GenerateJobScript(ByVal jobname As String, ByVal dbname As String, ByVal freq_type As Integer, ByVal freq_interval As Integer, ByVal freq_subday_type As Integer, ByVal freq_subday_interval As Integer, ByVal freq_relative_interval As Integer, ByVal freq_recurrence_factor As Integer, ByVal active_start_date As Integer, ByVal active_end_date As Integer, ByVal active_start_time As Integer, ByVal active_end_time As Integer) As String
        Dim ssql As String

        ' Deleting first makes creating a job with an existing name replace that job rather than
        ' fail.
        ssql = "if exists (select * from msdb.dbo.sysjobs where name = '" & SqlEscape(jobname) & "')" & vbCrLf _
            & "EXEC msdb..sp_delete_job" & vbCrLf _
            & "@job_name = N'" & SqlEscape(jobname) & "'" & vbCrLf _
            & "GO" & vbCrLf

        ssql &= "EXEC msdb..sp_add_job" & vbCrLf _
            & "@job_name = N'" & SqlEscape(jobname) & "'," & vbCrLf _
            & "@enabled = 1," & vbCrLf _
            & "@start_step_id = 1" & vbCrLf _
            & "GO" & vbCrLf

        ssql &= "EXEC msdb..sp_add_jobserver @job_name = '" & SqlEscape(jobname) & "', " & vbCrLf _
            & "   @server_name = '(local)'" & vbCrLf _
            & "GO" & vbCrLf

        ssql &= "EXEC msdb..sp_add_jobstep" & vbCrLf _
            & "@job_name = N'" & SqlEscape(jobname) & "'," & vbCrLf _
            & "@step_id = 1," & vbCrLf _
            & "@step_name = N'Step 1'," & vbCrLf _
            & "@subsystem = N'TSQL'," & vbCrLf _
            & "@command = N'BACKUP DATABASE [" & dbname & "] TO DISK = N''C:\Program Files\Lorravo\Intelligent Trucking Solution\BACKUP\" & dbname & ".BAK'' WITH INIT , NOUNLOAD" & vbCrLf _
            & ", NAME = N''" & SqlEscape(SqlEscape(jobname)) & "'', NOSKIP , STATS = 10, NOFORMAT '," & vbCrLf _
            & "@database_name = N'" & dbname & "'" & vbCrLf _
            & "GO" & vbCrLf

        ssql &= "EXEC msdb..sp_add_jobschedule" & vbCrLf _
            & "@job_name = N'" & SqlEscape(jobname) & "'," & vbCrLf _
            & "@name = N'" & SqlEscape(jobname) & " Schedule'," & vbCrLf

        ' Each parameter is written only if positive, so the procedure's defaults apply to the
        ' rest; every line ends with a comma, CR and LF.
        If freq_type > 0 Then
            ssql &= "@freq_type = " & freq_type & "," & vbCrLf
        End If

        If freq_interval > 0 Then
            ssql &= "@freq_interval = " & freq_interval & "," & vbCrLf
        End If

        If freq_subday_type > 0 Then
            ssql &= "@freq_subday_type = " & freq_subday_type & "," & vbCrLf
        End If

        If freq_subday_interval > 0 Then
            ssql &= "@freq_subday_interval = " & freq_subday_interval & "," & vbCrLf
        End If

        If freq_relative_interval > 0 Then
            ssql &= "@freq_relative_interval = " & freq_relative_interval & "," & vbCrLf
        End If

        If freq_recurrence_factor > 0 Then
            ssql &= "@freq_recurrence_factor = " & freq_recurrence_factor & "," & vbCrLf
        End If

        If active_start_date > 0 Then
            ssql &= "@active_start_date = " & active_start_date & "," & vbCrLf
        End If

        If active_end_date > 0 Then
            ssql &= "@active_end_date = " & active_end_date & "," & vbCrLf
        End If

        If active_start_time > 0 Then
            ssql &= "@active_start_time = " & active_start_time & "," & vbCrLf
        End If

        If active_end_time > 0 Then
            ssql &= "@active_end_time = " & active_end_time & "," & vbCrLf
        End If

        ' Cuts the last three characters, the trailing comma and its CRLF, which always exist
        ' because at least the @name line ends with them.
        ssql = ssql.Substring(0, ssql.Length - 3) & vbCrLf
        ssql &= "GO" & vbCrLf

        Return ssql
    End Function

    Private Sub btnFTPBackupWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnFTPBackupWebsite.LinkClicked
        ' Opens the backup web page by handing the address to StartProcess.
        Dim psi As String = "http://www.vendor.example/ftpbackup/"
        StartProcess(psi)
    End Sub

    ''' <summary>
    ''' The order matters: master must be current and other connections gone before RESTORE can take
    ''' exclusive use of the database.
    ''' </summary>
    Private Sub RestoreDatabase(ByVal dbname As String, ByVal dbpath As String)
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim ssql As String

        'change database pointer to master
        Try
            ' A restore cannot run while this connection is using the target database, so the
            ' connection moves to master first.
            SetActiveDatabase("master")
        Catch ex As Exception
            LogError(New Exception("Exception in RestoreDatabase while changing active database.", ex))
            MsgBox("The database was NOT restored successfully.", MsgBoxStyle.Critical)
        Finally
            If Not reader Is Nothing Then If Not reader.IsClosed Then reader.Close()
        End Try

        'kill ITS Server
        Try
            StopProcess("ITS Server")
        Catch ex As Exception
            LogError(New Exception("Exception in RestoreDatabase while stopping ITS Server.", ex))
            MsgBox("The database was NOT restored successfully.", MsgBoxStyle.Critical)
        End Try

        Try
            Dim bRun As Boolean = True
            While bRun = True
                ' Lists the hosts with sessions on databases matching the LIKE pattern; sessions
                ' with an empty hostname are not counted.
                ssql = "select distinct hostname from master.dbo.sysprocesses where db_name(dbid) LIKE 'ITS%' and hostname <> '';"
                Dim cmd As New SqlClient.SqlCommand(ssql, Connection)
                reader = cmd.ExecuteReader
                ' Starting with a comma and adding one after each host gives ",A,B,"; Trim(",")
                ' then leaves "A,B", or "" when there are no rows.
                Dim hostnames As String = ","
                While reader.Read
                    hostnames &= Trim(reader(0)) & ","
                End While
                reader.Close()
                hostnames = hostnames.Trim(",")
                ' The loop repeats the query after every Retry and stops only when no hosts remain
                ' or the user picks Cancel.
                If hostnames <> "" Then
                    Dim button As MsgBoxResult = MsgBox("There are currently other users using Intelligent Trucking Solution, or else the Intelligent Trucking Solution server is open.  Please have all other users exit out of the program and then hit retry to try again.  If you continue to receive this error, then please restart the computer.  The following computers are still connected: " + hostnames + ".", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Question)
                    If button = MsgBoxResult.Cancel Then
                        ' Cancel returns to the application database, restarts the server and leaves without restoring.
                        SetActiveDatabase(databaseName)
                        StartProcess(IO.Path.Combine(Application.StartupPath, "ITS Server.exe"))
                        Exit Sub
                    End If
                Else
                    bRun = False
                End If
            End While
        Catch ex As Exception
            If Not reader Is Nothing Then If Not reader.IsClosed Then reader.Close()
            LogError(New Exception("Exception in RestoreDatabase while checking for connected users.", ex))
            MsgBox("The database was NOT restored successfully.", MsgBoxStyle.Critical)
            ' On a failed check the same recovery as Cancel runs: back to the application database
            ' and restart the server.
            SetActiveDatabase(databaseName)
            StartProcess(IO.Path.Combine(Application.StartupPath, "ITS Server.exe"))
            Exit Sub
        Finally
            If Not reader Is Nothing Then If Not reader.IsClosed Then reader.Close()
        End Try

        ' The USE master batch runs on its own through ExecuteScript; WITH RECOVERY brings the
        ' restored database online at once.
        ssql = "USE master;" & vbCrLf _
            & "GO" & vbCrLf _
            & "RESTORE DATABASE [" & dbname & "]" & vbCrLf _
            & "FROM DISK = '" & SqlEscape(dbpath) & "'" & vbCrLf _
            & "With RECOVERY;" & vbCrLf _
            & "GO"
        'do the restore
        Try
            ExecuteScript(ssql)
            MsgBox("The database was restored successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            LogError(New Exception("Exception in RestoreDatabase while performing restore.", ex))
            MsgBox("The database was NOT restored successfully.", MsgBoxStyle.Critical)
        End Try

        'return active database pointer to ITS database
        Try
            ' If the connection cannot return to the application database, the application is
            ' ended, because later work would run against master.
            SetActiveDatabase(Database.databaseName)
        Catch ex As Exception
            LogError(New Exception("Exception in RestoreDatabase while changing active database.", ex))
            MsgBox("ITS will now be closed.  Please restart the application to resume.", MsgBoxStyle.Information)
            End
        End Try

        'start ITS Server
        Try
            ' Restarts the server process stopped before the restore, whether or not the restore
            ' succeeded.
            StartProcess(IO.Path.Combine(Application.StartupPath, "ITS Server.exe"))
        Catch ex As Exception
            LogError(New Exception("Exception in RestoreDatabase while starting ITS Server.", ex))
            MsgBox("ITS will now be closed.  Please restart the application to resume.", MsgBoxStyle.Information)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Turns "yyyyMMdd HHmmss" from sp_help_job into "MM/dd/yyyy HH:mm:ss", e.g. time 93000 becomes
    ''' 09:30:00; any input it cannot parse is returned as it came.
    ''' </summary>
    Private Function FixDate(ByVal sqlDate As String) As String
        ' Both parts 0 means the job never ran or has no next run.
        If sqlDate = "0 0" Then
            Return "Never"
        End If

        ' Input with no space has no time part to format and is passed through unchanged.
        If sqlDate.Split(" ").Length = 1 Then
            Return sqlDate
        End If

        Dim ssqldate As String = sqlDate.Split(" ")(0)
        Dim ssqltime As String = sqlDate.Split(" ")(1)

        ' Times before 01:00 have fewer than 5 digits (00:45:00 is 4500) and are padded to six
        ' digits as well.
        If ssqldate.Length < 8 Then Return sqlDate
        ssqltime = ssqltime.PadLeft(6, "0"c)

        Dim strResult As String = ""

        ' Reorders the eight date digits from year-month-day into month/day/year.
        strResult = strResult & ssqldate.Substring(4, 2) & "/" & ssqldate.Substring(6, 2) & "/" & ssqldate.Substring(0, 4)

        strResult &= " "

        strResult = strResult & ssqltime.Substring(0, 2) & ":" & ssqltime.Substring(2, 2) & ":" & ssqltime.Substring(4, 2)

        Return strResult
    End Function

End Class
