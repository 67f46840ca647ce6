Public Class Dialog_Delete
    Inherits System.Windows.Forms.Form
End Class
