''' <summary>
''' Holds the login state and per-user delete permissions; all of them start false.
''' </summary>
Public Class User

    Friend Shared isLoggedIn As Boolean = False
    Friend Shared username As String
    Friend Shared password As String
    Friend Shared AllowDelBids As Boolean = False
    Friend Shared AllowDelCompany As Boolean = False
    Friend Shared AllowDelTicket As Boolean = False

End Class
