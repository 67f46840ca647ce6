Public Class Dialog_DeleteToDo
    Inherits System.Windows.Forms.Form
End Class
