Public Class Dialog_UserShutdown
    Inherits System.Windows.Forms.Form
End Class
