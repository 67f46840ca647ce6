Public Class Dialog_EditorSelect
    Inherits System.Windows.Forms.Form

    Public Overloads Sub ShowDialog(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal lng_Schedule_ID As Long, ByVal lng_Unit_ID As Long, ByVal dat_PickUp As Date, ByVal int_Kind As Integer, ByVal lng_Display_Order As Long, ByVal int_Sub As Integer, ByVal dat_Base As Date)
    End Sub
End Class
