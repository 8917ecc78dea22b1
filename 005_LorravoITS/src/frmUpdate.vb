' The Tools > Check for updates window (its files are missing): the program and database versions, the
' licence serial, and whether tblUpdate offers a newer program (Update.IsClientCurrent); an older database is updated first.
Public Class frmUpdate
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal license As Licensing.Licensing)
        Text = "Check for updates"
        Lorravo.ITS.Update.UpdateDatabase()
        Dim lbl As New Label With {.Dock = DockStyle.Fill, .Text = "Program version: " & Application.ProductVersion & vbCrLf & _
            "Database version: " & Database.databaseVersion & vbCrLf & "Serial number: " & license.SerialNumber & vbCrLf & vbCrLf & _
            If(Lorravo.ITS.Update.IsClientCurrent(), "This program is up to date.", "A newer version of this program is available.")}
        Controls.Add(lbl)
        Controls.Add(New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK})
    End Sub
End Class
