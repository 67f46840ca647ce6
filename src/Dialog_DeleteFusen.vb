Public Class Dialog_DeleteFusen
    Inherits System.Windows.Forms.Form
End Class
