' Keeps the program's per-machine settings under the HKEY_LOCAL_MACHINE key Software\Lorravo\ITS,
' reading them into public fields when an instance is built and writing them back on Save. Callers
' change the fields and then call Save to persist them. AccountingSoftware comes from a database
' row passed to InitDBPrefs instead of the registry, and Save never writes it. Registry errors are
' rethrown wrapped, with the method name in the message.
Imports Microsoft.Win32

Public Class Preferences
	Private drConfig As DataRow
	Public AutoPrintTicket As Boolean = False
    Public PrintTicketTemplate As Integer = 0
    Public UseBidScreen As Boolean = False
    Public Ticket_FromIsPit As Boolean = False
    Public Ticket_ToIsPit As Boolean = False
    Public Ticket_EnterDriverPay As Boolean = True
    Public QuickBooksFileName As String = ""
    Public AccountingSoftware As Integer
    Public BetaSoftwareMode As Boolean = False

    ''' <summary>
    ''' Of all the settings, only AccountingSoftware is taken from the row, so it must be set again
    ''' each run.
    ''' </summary>
    Public Sub InitDBPrefs(ByRef drConfig As DataRow)
		AccountingSoftware = drConfig("AccountingSoftware")
    End Sub

	''' <summary>
	''' A new instance already holds the stored settings, or each field's default where none is
	''' stored.
	''' </summary>
	Public Sub New()
        Load()
    End Sub

	Public Sub Load()
		Try
			Dim localKey As RegistryKey
			Dim value As Object

			' This opens the key read-only, which is enough for GetValue.
			localKey = Registry.LocalMachine.OpenSubKey("Software\Lorravo\ITS")
			' On first run the key does not exist, so it is created empty and every GetValue below
			' returns its default.
			If (localKey Is Nothing) Then
                localKey = Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
            End If
			
			AutoPrintTicket = localKey.GetValue("AutoPrintTicket", False)
            PrintTicketTemplate = localKey.GetValue("PrintTicketTemplate", 0)
            ' The default 0 is converted to False when it is assigned to the Boolean field.
            UseBidScreen = localKey.GetValue("UseBidScreen", 0)
            Ticket_FromIsPit = localKey.GetValue("Ticket_FromIsPit", False)
            Ticket_ToIsPit = localKey.GetValue("Ticket_ToIsPit", False)
            Ticket_EnterDriverPay = localKey.GetValue("Ticket_EnterDriverPay", True)
            QuickBooksFileName = localKey.GetValue("QuickBooksFileName", "")
            BetaSoftwareMode = localKey.GetValue("BetaSoftwareMode", False)
            localKey.Close()

        Catch ex As Exception
            Throw New Exception("Exception in Preferences.Load()", ex)
        End Try
	End Sub

    Public Sub Save()
        Try
            Dim localKey As RegistryKey

            ' The second argument, True, asks for write access, which SetValue needs.
            localKey = Registry.LocalMachine.OpenSubKey("Software\Lorravo\ITS", True)
            If (localKey Is Nothing) Then
                localKey = Registry.LocalMachine.CreateSubKey("Software\Lorravo\ITS")
            End If
            localKey.SetValue("AutoPrintTicket", AutoPrintTicket)
            localKey.SetValue("PrintTicketTemplate", PrintTicketTemplate)
            localKey.SetValue("UseBidScreen", UseBidScreen)
            localKey.SetValue("Ticket_FromIsPit", Ticket_FromIsPit)
            localKey.SetValue("Ticket_ToIsPit", Ticket_ToIsPit)
            localKey.SetValue("Ticket_EnterDriverPay", Ticket_EnterDriverPay)
            localKey.SetValue("QuickBooksFileName", QuickBooksFileName)
            localKey.SetValue("BetaSoftwareMode", BetaSoftwareMode)
            localKey.Close()
        Catch ex As Exception
            Throw New Exception("Exception in Preferences.Save()", ex)
        End Try
    End Sub

End Class
