Public Class Dialog_DeleteSchedule
    Inherits System.Windows.Forms.Form
End Class
