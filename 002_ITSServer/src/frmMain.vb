' Main form of a server process that lives in the notification area. On load it hides to a tray
' icon and connects through Database.ConnectToServer. It then starts a one-minute timer that
' checks the local license and updates a network license over the shared connection, and asks the
' server to start SQL Agent. Failures in these steps are written to the log, not shown. The tray
' menu either restores the window or closes the connection and ends the process; minimizing or
' activating the form hides it again.
Imports Licensing
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports ITS_Server.Common

Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Fires every 60 seconds once frmMain_Load enables it.
    ''' </summary>
    Private WithEvents timerUpdateLicense As New Timer
    Dim sProduct As String = "ITS"
    ''' <summary>
    ''' The product name and this version, taken from the application's product version, are passed
    ''' to the local license check.
    ''' </summary>
    Dim sVersion As String = Application.ProductVersion
    Private WithEvents oIcon As New NotifyIcon

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            HideMe()
            ' Must come before the timer and StartSqlAgent, because both use the connection opened
            ' here. If it throws, the remaining steps are skipped and the error is only logged.
            Database.ConnectToServer()
            timerUpdateLicense.Interval = 60000
            timerUpdateLicense.Enabled = True
            ' Called directly so the license is checked at startup, not a minute later.
            timerUpdateLicense_Tick(Nothing, Nothing)

            'start the sql agent
            StartSqlAgent()

        Catch ex As Exception
            Log(GetExceptionString(New Exception("Exception in frmMain_Load", ex)))
        End Try

    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Hiding again on activation keeps the form in the tray whenever it is brought forward.
        HideMe()
    End Sub

    Private Sub timerUpdateLicense_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerUpdateLicense.Tick
        Try
            ' A new Licensing object is created on every tick.
            Dim oLic As New Licensing.Licensing
            oLic.CheckLocalLicense(sProduct, sVersion)
            oLic.SetNetLicense(Connection)
        Catch ex As Exception
            Log(GetExceptionString(New Exception("Exception in timerUpdateLicense_Tick", ex)))
        End Try

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closes the connection only if it exists and is open; it stays Nothing if the connection
        ' was never made.
        If Not Connection Is Nothing AndAlso Connection.State = ConnectionState.Open Then
            Connection.Close()
        End If


    End Sub

    Private Sub StartSqlAgent()
        Try
            Dim sSql As String = "EXEC master..AutoStart_SQLAgent"
            Dim oCmd As New SqlCommand(sSql, Connection)
            oCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Only ex.Message is kept, so the logged text shows the original message but not its
            ' stack trace.
            Log(GetExceptionString(New Exception("Exception running AutoStartSqlAgent:" & ex.Message)))
        End Try
    End Sub

    Private Sub oicon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles oIcon.DoubleClick
    End Sub

    Private Sub miTaskbar_Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTaskbar_Restore.Click
        ShowMe()
    End Sub

    Private Sub miTaskbar_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTaskbar_Exit.Click
        If Not Connection Is Nothing AndAlso Connection.State = ConnectionState.Open Then
            Connection.Close()
        End If
        ' The icon is disposed first because End stops the process without running the form's
        ' Closing handler.
        oIcon.Dispose()

        End
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If WindowState = FormWindowState.Minimized Then
            HideMe()
        End If
    End Sub

    Private Sub HideMe()
        ' The tray entry uses the form's own icon and taskbar menu.
        oIcon.Icon = Icon
        oIcon.Visible = True
        oIcon.ContextMenu = menuTaskbar
        ' Setting Visible to False also removes the form from the taskbar; ShowMe reverses this
        ' and hides the tray icon.
        Visible = False
    End Sub

    Private Sub ShowMe()
        Visible = True
        oIcon.Visible = False
    End Sub

End Class
