Public Class Dialog_Setting
    Inherits System.Windows.Forms.Form
End Class
