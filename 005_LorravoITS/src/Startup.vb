''' <summary>
''' Application entry point that runs the main form and routes unhandled exceptions to an error
''' dialog. UI-thread exceptions arrive through the ThreadException handler, registered before
''' Application.Run, while ones escaping Run reach the Catch in main. Both paths go through
''' OpenErrorForm to OpenFriendlyErrorForm, which logs the error, shows FriendlyExceptionDisplay
''' modally, then closes the shared main form.
''' </summary>
Public Class Startup
    Private Shared frmMain As New frmMain()
    Private Shared mxmlHints As System.Xml.XmlDocument

    Const vbcrlf = Microsoft.VisualBasic.ControlChars.CrLf
    <STAThread()> _
    Shared Sub main()

        Try
            AddHandler Application.ThreadException, AddressOf OnThreadException

            Application.Run(frmMain)

        Catch ex As Exception
            OpenErrorForm(ex)
        Finally
            Application.Exit()
        End Try

    End Sub

    Public Shared Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
        OpenErrorForm(t.Exception)
    End Sub

    Public Shared Sub OpenErrorForm(ByRef ex As Exception)
        Dim debug As Boolean
        Try
            ' Appending an empty string turns a missing setting (Nothing) into "", so debug is
            ' True only when the value is exactly "Developer".
            debug = (System.Configuration.ConfigurationSettings.AppSettings("DisplayExceptions") & "" = "Developer")
        Catch e As Exception
            MsgBox("Fatal error while reading app.config", MsgBoxStyle.Critical)
            Application.Exit()
        End Try
        If debug = True Then
            OpenFriendlyErrorForm(ex)
            Return
        Else
            OpenFriendlyErrorForm(ex)
        End If
    End Sub

    Shared Sub OpenFriendlyErrorForm(ByRef ex As Exception)
        Try
            Common.LogError(ex)
        Catch e As Exception

            MessageBox.Show("There was a problem while logging error information.  The " + _
                             "error is as follows:" + vbcrlf + Common.ExceptionToString(e))
        End Try
        Try
            Dim myfriendlyform As New FriendlyExceptionDisplay(ex)
            myfriendlyform.ShowDialog()
            ' Closing the form passed to Application.Run ends the application's message loop once
            ' the dialog is dismissed.
            frmMain.Close()
        Catch e As Exception
            MessageBox.Show("There was a problem while displaying error information.  The " + _
                            "error is as follows:" + vbcrlf + Common.ExceptionToString(e))
        End Try
    End Sub
End Class
