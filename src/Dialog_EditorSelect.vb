Public Class Dialog_EditorSelect

    ''' <summary>
    ''' For one occurrence of a repeating schedule (int_Kind 0) or ToDo (1): asks whether this
    ''' occurrence alone (the editor with kind 1 and lng_Unit_ID) or the whole series (kind 0 and
    ''' lng_Schedule_ID) is edited. The editor opens only after this dialog's own modal loop has
    ''' ended, because the editors are modeless and lock the other windows in their Load. The last
    ''' three values go on to Dialog_EditToDo unchanged.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal lng_Schedule_ID As Long, ByVal lng_Unit_ID As Long, ByVal dat_PickUp As Date, ByVal int_Kind As Integer, ByVal lng_Display_Order As Long, ByVal int_Sub As Integer, ByVal dat_Base As Date)
        Dim int_EditKind As Integer = 0
        Dim lng_ID As Long = lng_Schedule_ID
        ' The editors open 200 px left of and 50 px below the click, as the callers place them.
        Dim point_Editor As New Point(int_X - 200, int_Y + 50)

        ' At the click, kept inside the working area on the right and at the bottom.
        Me.Location = New Point(Math.Min(int_X, My.Computer.Screen.WorkingArea.Right - Me.Width), Math.Min(int_Y, My.Computer.Screen.WorkingArea.Bottom - Me.Height))
        RadioButton_Unit.Checked = True
        If MyBase.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If RadioButton_Unit.Checked Then
            int_EditKind = 1
            lng_ID = lng_Unit_ID
        End If
        If int_Kind = 0 Then
            Dialog_EditSchedule2.ShowDialog(int_EditKind, lng_ID, dat_PickUp, point_Editor)
        Else
            Dialog_EditToDo.ShowDialog(int_EditKind, lng_ID, dat_PickUp, lng_Display_Order, int_Sub, dat_Base, point_Editor)
        End If
    End Sub

End Class
