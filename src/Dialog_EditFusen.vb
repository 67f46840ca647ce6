Public Class Dialog_EditFusen
    Inherits System.Windows.Forms.Form

    Public Sub Set_Data(ByVal lng_FNum As Long, ByVal lng_Opacity As Long, ByVal obj_TextBox As Object, ByVal frm_Fusen As Form_Fusen, ByVal FPoint As Point)
    End Sub
End Class
