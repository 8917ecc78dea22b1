Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl


End Class
