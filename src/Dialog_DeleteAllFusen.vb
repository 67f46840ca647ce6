Public Class Dialog_DeleteAllFusen
    Inherits System.Windows.Forms.Form
End Class
