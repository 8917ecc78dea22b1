''' <summary>
''' Runs frmMain as the main window on an STA thread, returning once that form closes.
''' </summary>
Module Main

    <STAThread()>
    Public Sub Main()
        Application.Run(New frmMain)
    End Sub
End Module
