Public Class Dialog_AutoBackUp
    Inherits System.Windows.Forms.Form
End Class
