Partial Public Class Form_Start

    '付箋の管理

    Public Sub Fusen_Create(ByVal lng_P As Long, ByRef lng_FNum As Long, ByVal size_F As Size)
    End Sub

    Public Sub Fusen_Create2(ByVal int_Mode As Integer, ByVal lng_Group_ID As Long, ByVal lng_Unit_ID As Long, ByVal lng_Schedule_ID As Long, ByRef lng_Fusen_ID As Long, ByRef lng_FNum As Long, ByVal str_Title As String, ByVal str_Memo As String, ByVal col_Back As Color, ByVal FPoint As Point, ByVal FSPoint As Point, ByVal bol_Brink As Boolean, ByVal int_TopMost As Integer)
    End Sub

    Public Sub Fusen_To_DB(ByVal lng_FNum As Long)
    End Sub

    Public Sub Fusen_Delete(ByVal lng_Fusen_ID As Long, ByVal int_UnDelete As Integer, ByVal int_Mode As Integer)
    End Sub

    Public Sub Fusen_AllDelete(ByVal int_UnDelete As Integer)
    End Sub

    Public Sub Fusen_All_OnScreen()
    End Sub

    Public Sub Fusen_All_Display_OFF()
    End Sub

    Public Sub Fusen_Allpopup()
    End Sub

    Public Sub Fusen_LinesUp()
    End Sub

    Public Sub Fusen_Position_Set(ByVal lng_FNum As Long, ByVal FPoint As Point)
    End Sub

    Public Sub Fusen_PositionRead(ByVal lng_Fusen_ID As Long, ByRef FPoint As Point, ByRef FSPoint As Point)
    End Sub

    Public Sub Fusen_TopMost(ByVal lng_FNum As Long)
    End Sub

    Public Sub Fusen_Edit(ByVal lng_FNum As Long, ByVal FPoint As Point)
    End Sub

    Public Sub Fusen_ID_To_FNum(ByVal lng_Fusen_ID As Long, ByRef lng_FNum As Long)
    End Sub

    Public Sub FusenID_To_Fusen_FAck(ByVal lng_Fusen_ID As Long, ByVal int_FAck As Integer)
    End Sub

    Public Sub Set_Fusen(ByVal lng_FNum As Long, ByVal lng_FOpacity As Long, ByVal col_BColor As Color, ByVal col_FColor As Color, ByVal obj_TextBox As Object, ByVal str_Title As String, ByVal bol_Brink As Boolean, ByVal int_TopMost As Integer)
    End Sub

End Class
