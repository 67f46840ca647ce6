' Handles the events of a to-do editing dialog. It keeps the repeat checkboxes consistent with
' each other, packs them into bitmask fields of the record in rs_T, and on OK or Delete writes or
' removes schedule and unit rows through the DB_ helpers. The global int_G_Kind picks the path: 0
' takes the repeat-aware branch, and any other value treats the record as a single to-do unit.
' Both buttons store the update-method choice under the current user's registry key before
' touching the database. The colour palette and calendar picture boxes turn mouse positions into
' cells and redraw through shared drawing helpers, while their Paint handlers only copy the cached
' images.
Imports Microsoft.Win32

Partial Public Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form
#Region " 各コントロールから、くり返し設定データへ 代入 "
    ''' <summary>
    ''' Copies the repeat section of the dialog into rs, which is ByRef so the writes reach the
    ''' caller's variable (rs_T from Button_OK_Click) whether rs_Schedule is a class or a structure.
    ''' Check boxes become 0 or 1, and the month and day boxes become bitmasks.
    ''' </summary>
    Private Sub Repeat_CheckBox_To_RS(ByRef rs As rs_Schedule)
        Dim int_Cycle As Integer
        Dim lng_Month As Long
        Dim lng_Sun As Long = 0
        Dim lng_Mon As Long = 0
        Dim lng_Tue As Long = 0
        Dim lng_Wed As Long = 0
        Dim lng_Thu As Long = 0
        Dim lng_Fri As Long = 0
        Dim lng_Sat As Long = 0
        '
        If CheckBox_Repeat.Checked Then
            rs.SRepeatCheck = 1
        Else
            rs.SRepeatCheck = 0
        End If
        ' Stored as the picker's full Value with its time part, while the update date used by the
        ' buttons keeps only .Date.
        rs.RepeatEndDate = DateTimePicker_Repeat.Value
        '
        If CheckBox_ARepeat.Checked Then
            rs.ARepeatCheck = 1
        Else
            rs.ARepeatCheck = 0
        End If
        ' Val reads only the leading number, so "3x" gives 3 and "abc" gives 0. The Double is
        ' rounded when it is assigned to Integer, so "2.5" becomes 2 under banker's rounding.
        ' Anything below 1, including an empty box, is then raised to 1.
        int_Cycle = Val(TextBox_ARepeat.Text)
        If int_Cycle < 1 Then int_Cycle = 1
        rs.Cycle = int_Cycle
        ' SelectedIndex is -1 when no unit is selected, and that value is stored as it is.
        rs.Unit = ComboBox_ARepeat.SelectedIndex
        '
        If CheckBox_Week.Checked Then
            rs.WeekCheck = 1
        Else
            rs.WeekCheck = 0
        End If
        ' Month mask: CheckBox_M1 is bit 0, up to CheckBox_M12 at bit 11. M1 and M3 give 1 + 4 =
        ' 5, and all twelve give 4095. lng_Month starts at 0 on each call, so an unchecked M1
        ' leaves bit 0 clear.
        If CheckBox_M1.Checked Then lng_Month = 1
        If CheckBox_M2.Checked Then lng_Month = lng_Month + 2
        If CheckBox_M3.Checked Then lng_Month = lng_Month + 4
        If CheckBox_M4.Checked Then lng_Month = lng_Month + 8
        If CheckBox_M5.Checked Then lng_Month = lng_Month + 16
        If CheckBox_M6.Checked Then lng_Month = lng_Month + 32
        If CheckBox_M7.Checked Then lng_Month = lng_Month + 64
        If CheckBox_M8.Checked Then lng_Month = lng_Month + 128
        If CheckBox_M9.Checked Then lng_Month = lng_Month + 256
        If CheckBox_M10.Checked Then lng_Month = lng_Month + 512
        If CheckBox_M11.Checked Then lng_Month = lng_Month + 1024
        If CheckBox_M12.Checked Then lng_Month = lng_Month + 2048
        rs.WeekMonth = lng_Month
        '
        If CheckBox_Sun1.Checked Then lng_Sun = 1
        If CheckBox_Sun2.Checked Then lng_Sun = lng_Sun + 2
        If CheckBox_Sun3.Checked Then lng_Sun = lng_Sun + 4
        If CheckBox_Sun4.Checked Then lng_Sun = lng_Sun + 8
        If CheckBox_Sun5.Checked Then lng_Sun = lng_Sun + 16
        rs.Sun = lng_Sun
        If CheckBox_Mon1.Checked Then lng_Mon = 1
        If CheckBox_Mon2.Checked Then lng_Mon = lng_Mon + 2
        If CheckBox_Mon3.Checked Then lng_Mon = lng_Mon + 4
        If CheckBox_Mon4.Checked Then lng_Mon = lng_Mon + 8
        If CheckBox_Mon5.Checked Then lng_Mon = lng_Mon + 16
        rs.Mon = lng_Mon
        If CheckBox_Tue1.Checked Then lng_Tue = 1
        If CheckBox_Tue2.Checked Then lng_Tue = lng_Tue + 2
        If CheckBox_Tue3.Checked Then lng_Tue = lng_Tue + 4
        If CheckBox_Tue4.Checked Then lng_Tue = lng_Tue + 8
        If CheckBox_Tue5.Checked Then lng_Tue = lng_Tue + 16
        rs.Tue = lng_Tue
        If CheckBox_Wed1.Checked Then lng_Wed = 1
        If CheckBox_Wed2.Checked Then lng_Wed = lng_Wed + 2
        If CheckBox_Wed3.Checked Then lng_Wed = lng_Wed + 4
        If CheckBox_Wed4.Checked Then lng_Wed = lng_Wed + 8
        If CheckBox_Wed5.Checked Then lng_Wed = lng_Wed + 16
        rs.Wed = lng_Wed
        If CheckBox_Thu1.Checked Then lng_Thu = 1
        If CheckBox_Thu2.Checked Then lng_Thu = lng_Thu + 2
        If CheckBox_Thu3.Checked Then lng_Thu = lng_Thu + 4
        If CheckBox_Thu4.Checked Then lng_Thu = lng_Thu + 8
        If CheckBox_Thu5.Checked Then lng_Thu = lng_Thu + 16
        rs.Thu = lng_Thu
        If CheckBox_Fri1.Checked Then lng_Fri = 1
        If CheckBox_Fri2.Checked Then lng_Fri = lng_Fri + 2
        If CheckBox_Fri3.Checked Then lng_Fri = lng_Fri + 4
        If CheckBox_Fri4.Checked Then lng_Fri = lng_Fri + 8
        If CheckBox_Fri5.Checked Then lng_Fri = lng_Fri + 16
        rs.Fri = lng_Fri
        If CheckBox_Sat1.Checked Then lng_Sat = 1
        If CheckBox_Sat2.Checked Then lng_Sat = lng_Sat + 2
        If CheckBox_Sat3.Checked Then lng_Sat = lng_Sat + 4
        If CheckBox_Sat4.Checked Then lng_Sat = lng_Sat + 8
        If CheckBox_Sat5.Checked Then lng_Sat = lng_Sat + 16
        rs.Sat = lng_Sat
    End Sub
#End Region
#Region " [月]のチェックボックスイベント "
    ''' <summary>
    ''' Runs on a user click, after Checked has already toggled, and ticks CheckBox_M0 only when all
    ''' twelve months are ticked. Setting Checked from code raises no Click, so CheckBox_M0_Click
    ''' setting the months does not call back into this handler.
    ''' </summary>
    Private Sub CheckBox_YRep_MonthClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_M12.Click, CheckBox_M11.Click, CheckBox_M10.Click, CheckBox_M9.Click, CheckBox_M8.Click, CheckBox_M7.Click, CheckBox_M6.Click, CheckBox_M5.Click, CheckBox_M4.Click, CheckBox_M3.Click, CheckBox_M2.Click, CheckBox_M1.Click
        If CheckBox_M1.Checked And CheckBox_M2.Checked And CheckBox_M3.Checked And CheckBox_M4.Checked And CheckBox_M5.Checked And CheckBox_M6.Checked And CheckBox_M7.Checked And CheckBox_M8.Checked And CheckBox_M9.Checked And CheckBox_M10.Checked And CheckBox_M11.Checked And CheckBox_M12.Checked Then
            CheckBox_M0.Checked = True
        Else
            CheckBox_M0.Checked = False
        End If
    End Sub
    ' [月]の[全て]のチェックボックスイベント
    Private Sub CheckBox_M0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_M0.Click
        Dim bool_Temp As Boolean
        ' The all-months box's new state is copied to every month box. The month boxes are not
        ' wired to CheckBox_Array_CheckedChanged, so this does not switch the weekly repeat on.
        bool_Temp = CheckBox_M0.Checked
        CheckBox_M1.Checked = bool_Temp
        CheckBox_M2.Checked = bool_Temp
        CheckBox_M3.Checked = bool_Temp
        CheckBox_M4.Checked = bool_Temp
        CheckBox_M5.Checked = bool_Temp
        CheckBox_M6.Checked = bool_Temp
        CheckBox_M7.Checked = bool_Temp
        CheckBox_M8.Checked = bool_Temp
        CheckBox_M9.Checked = bool_Temp
        CheckBox_M10.Checked = bool_Temp
        CheckBox_M11.Checked = bool_Temp
        CheckBox_M12.Checked = bool_Temp
    End Sub
#End Region
#Region " [日]のチェックボックスイベント "
    ''' <summary>
    ''' Sets the five Sunday boxes to the state of CheckBox_Sun0. The change of CheckBox_Sun0
    ''' itself, and of each box that actually flips, raises CheckedChanged. That runs
    ''' CheckBox_Array_CheckedChanged, which forces the weekly repeat on even when the boxes are
    ''' being cleared.
    ''' </summary>
    Private Sub CheckBox_Sun0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sun0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Sun0.Checked
        CheckBox_Sun1.Checked = bool_Temp
        CheckBox_Sun2.Checked = bool_Temp
        CheckBox_Sun3.Checked = bool_Temp
        CheckBox_Sun4.Checked = bool_Temp
        CheckBox_Sun5.Checked = bool_Temp
    End Sub
    ''' <summary>
    ''' Keeps CheckBox_Sun0 ticked only while all five Sunday boxes are ticked. The Monday to
    ''' Saturday pairs below follow the same pattern with their own boxes.
    ''' </summary>
    Private Sub CheckBox_Sun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sun5.Click, CheckBox_Sun4.Click, CheckBox_Sun3.Click, CheckBox_Sun2.Click, CheckBox_Sun1.Click
        If CheckBox_Sun1.Checked And CheckBox_Sun2.Checked And CheckBox_Sun3.Checked And CheckBox_Sun4.Checked And CheckBox_Sun5.Checked Then
            CheckBox_Sun0.Checked = True
        Else
            CheckBox_Sun0.Checked = False
        End If
    End Sub
#End Region
#Region " [月]のチェックボックスイベント "
    ''' <summary>
    ''' Same pairing as for Sunday: the "0" box drives the five Monday boxes, and the handler below
    ''' keeps it in step with them.
    ''' </summary>
    Private Sub CheckBox_Mon0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Mon0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Mon0.Checked
        CheckBox_Mon1.Checked = bool_Temp
        CheckBox_Mon2.Checked = bool_Temp
        CheckBox_Mon3.Checked = bool_Temp
        CheckBox_Mon4.Checked = bool_Temp
        CheckBox_Mon5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Mon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Mon5.Click, CheckBox_Mon4.Click, CheckBox_Mon3.Click, CheckBox_Mon2.Click, CheckBox_Mon1.Click
        If CheckBox_Mon1.Checked And CheckBox_Mon2.Checked And CheckBox_Mon3.Checked And CheckBox_Mon4.Checked And CheckBox_Mon5.Checked Then
            CheckBox_Mon0.Checked = True
        Else
            CheckBox_Mon0.Checked = False
        End If
    End Sub
#End Region
#Region " [火]のチェックボックスイベント "
    Private Sub CheckBox_Tue0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Tue0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Tue0.Checked
        CheckBox_Tue1.Checked = bool_Temp
        CheckBox_Tue2.Checked = bool_Temp
        CheckBox_Tue3.Checked = bool_Temp
        CheckBox_Tue4.Checked = bool_Temp
        CheckBox_Tue5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Tue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Tue5.Click, CheckBox_Tue4.Click, CheckBox_Tue3.Click, CheckBox_Tue2.Click, CheckBox_Tue1.Click
        If CheckBox_Tue1.Checked And CheckBox_Tue2.Checked And CheckBox_Tue3.Checked And CheckBox_Tue4.Checked And CheckBox_Tue5.Checked Then
            CheckBox_Tue0.Checked = True
        Else
            CheckBox_Tue0.Checked = False
        End If
    End Sub
#End Region
#Region " [水]のチェックボックスイベント "
    Private Sub CheckBox_Wed0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Wed0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Wed0.Checked
        CheckBox_Wed1.Checked = bool_Temp
        CheckBox_Wed2.Checked = bool_Temp
        CheckBox_Wed3.Checked = bool_Temp
        CheckBox_Wed4.Checked = bool_Temp
        CheckBox_Wed5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Wed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Wed5.Click, CheckBox_Wed4.Click, CheckBox_Wed3.Click, CheckBox_Wed2.Click, CheckBox_Wed1.Click
        If CheckBox_Wed1.Checked And CheckBox_Wed2.Checked And CheckBox_Wed3.Checked And CheckBox_Wed4.Checked And CheckBox_Wed5.Checked Then
            CheckBox_Wed0.Checked = True
        Else
            CheckBox_Wed0.Checked = False
        End If
    End Sub
#End Region
#Region " [木]のチェックボックスイベント "
    Private Sub CheckBox_Thu0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Thu0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Thu0.Checked
        CheckBox_Thu1.Checked = bool_Temp
        CheckBox_Thu2.Checked = bool_Temp
        CheckBox_Thu3.Checked = bool_Temp
        CheckBox_Thu4.Checked = bool_Temp
        CheckBox_Thu5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Thu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Thu5.Click, CheckBox_Thu4.Click, CheckBox_Thu3.Click, CheckBox_Thu2.Click, CheckBox_Thu1.Click
        If CheckBox_Thu1.Checked And CheckBox_Thu2.Checked And CheckBox_Thu3.Checked And CheckBox_Thu4.Checked And CheckBox_Thu5.Checked Then
            CheckBox_Thu0.Checked = True
        Else
            CheckBox_Thu0.Checked = False
        End If
    End Sub
#End Region
#Region " [金]のチェックボックスイベント "
    Private Sub CheckBox_Fri0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Fri0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Fri0.Checked
        CheckBox_Fri1.Checked = bool_Temp
        CheckBox_Fri2.Checked = bool_Temp
        CheckBox_Fri3.Checked = bool_Temp
        CheckBox_Fri4.Checked = bool_Temp
        CheckBox_Fri5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Fri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Fri5.Click, CheckBox_Fri4.Click, CheckBox_Fri3.Click, CheckBox_Fri2.Click, CheckBox_Fri1.Click
        If CheckBox_Fri1.Checked And CheckBox_Fri2.Checked And CheckBox_Fri3.Checked And CheckBox_Fri4.Checked And CheckBox_Fri5.Checked Then
            CheckBox_Fri0.Checked = True
        Else
            CheckBox_Fri0.Checked = False
        End If
    End Sub
#End Region
#Region " 土のチェックボックスイベント "
    Private Sub CheckBox_Sat0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sat0.Click
        Dim bool_Temp As Boolean
        bool_Temp = CheckBox_Sat0.Checked
        CheckBox_Sat1.Checked = bool_Temp
        CheckBox_Sat2.Checked = bool_Temp
        CheckBox_Sat3.Checked = bool_Temp
        CheckBox_Sat4.Checked = bool_Temp
        CheckBox_Sat5.Checked = bool_Temp
    End Sub
    Private Sub CheckBox_Sat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sat5.Click, CheckBox_Sat4.Click, CheckBox_Sat3.Click, CheckBox_Sat2.Click, CheckBox_Sat1.Click
        If CheckBox_Sat1.Checked And CheckBox_Sat2.Checked And CheckBox_Sat3.Checked And CheckBox_Sat4.Checked And CheckBox_Sat5.Checked Then
            CheckBox_Sat0.Checked = True
        Else
            CheckBox_Sat0.Checked = False
        End If
    End Sub
#End Region
#Region " [くり返す]のチェックボックスイベント "
    ''' <summary>
    ''' Acts only when the box has just been unticked; ticking it changes nothing else here.
    ''' </summary>
    Private Sub CheckBox_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Repeat.Click
        If CheckBox_Repeat.Checked = False Then
            '全てクリア
            CheckBox_Week_AllClear()
            ' These assignments come after the clear for a reason. Each day box that the clear
            ' unticks runs CheckBox_Array_CheckedChanged, which ticks CheckBox_Week and
            ' CheckBox_Repeat again. The two later assignments undo that, leaving every repeat
            ' option off.
            CheckBox_ARepeat.Checked = False
            CheckBox_Week.Checked = False
            CheckBox_Repeat.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Unticks all 42 day boxes, six per weekday including the "0" box. The month boxes are left as
    ''' they are.
    ''' </summary>
    Private Sub CheckBox_Week_AllClear()
        Dim bool_Temp As Boolean = False
        CheckBox_Sun0.Checked = bool_Temp
        CheckBox_Sun1.Checked = bool_Temp
        CheckBox_Sun2.Checked = bool_Temp
        CheckBox_Sun3.Checked = bool_Temp
        CheckBox_Sun4.Checked = bool_Temp
        CheckBox_Sun5.Checked = bool_Temp
        CheckBox_Mon0.Checked = bool_Temp
        CheckBox_Mon1.Checked = bool_Temp
        CheckBox_Mon2.Checked = bool_Temp
        CheckBox_Mon3.Checked = bool_Temp
        CheckBox_Mon4.Checked = bool_Temp
        CheckBox_Mon5.Checked = bool_Temp
        CheckBox_Tue0.Checked = bool_Temp
        CheckBox_Tue1.Checked = bool_Temp
        CheckBox_Tue2.Checked = bool_Temp
        CheckBox_Tue3.Checked = bool_Temp
        CheckBox_Tue4.Checked = bool_Temp
        CheckBox_Tue5.Checked = bool_Temp
        CheckBox_Wed0.Checked = bool_Temp
        CheckBox_Wed1.Checked = bool_Temp
        CheckBox_Wed2.Checked = bool_Temp
        CheckBox_Wed3.Checked = bool_Temp
        CheckBox_Wed4.Checked = bool_Temp
        CheckBox_Wed5.Checked = bool_Temp
        CheckBox_Thu0.Checked = bool_Temp
        CheckBox_Thu1.Checked = bool_Temp
        CheckBox_Thu2.Checked = bool_Temp
        CheckBox_Thu3.Checked = bool_Temp
        CheckBox_Thu4.Checked = bool_Temp
        CheckBox_Thu5.Checked = bool_Temp
        CheckBox_Fri0.Checked = bool_Temp
        CheckBox_Fri1.Checked = bool_Temp
        CheckBox_Fri2.Checked = bool_Temp
        CheckBox_Fri3.Checked = bool_Temp
        CheckBox_Fri4.Checked = bool_Temp
        CheckBox_Fri5.Checked = bool_Temp
        CheckBox_Sat0.Checked = bool_Temp
        CheckBox_Sat1.Checked = bool_Temp
        CheckBox_Sat2.Checked = bool_Temp
        CheckBox_Sat3.Checked = bool_Temp
        CheckBox_Sat4.Checked = bool_Temp
        CheckBox_Sat5.Checked = bool_Temp
    End Sub
    ''' <summary>
    ''' Ticking the interval repeat switches the overall repeat on and the weekly repeat off.
    ''' CheckBox_Week_Click does the reverse, so a click leaves at most one of the two ticked.
    ''' Unticking either box changes nothing else.
    ''' </summary>
    Private Sub CheckBox_ARepeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_ARepeat.Click
        If CheckBox_ARepeat.Checked Then
            CheckBox_Repeat.Checked = True
            CheckBox_Week.Checked = False
        End If
    End Sub
    Private Sub CheckBox_Week_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Week.Click
        If CheckBox_Week.Checked Then
            CheckBox_Repeat.Checked = True
            CheckBox_ARepeat.Checked = False
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Saves the edited record. It reads the dialog into rs_T, then picks one of three paths: a
    ''' repeating ordinary entry, a non-repeating ordinary entry, or a to-do kind. Each refusal
    ''' exits before any database write, and the dialog stays open.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Dim dat_UpdateDate As Date
        Dim lng_Temp1 As Long
        Dim lng_MaxRecCnt As Long
        Dim int_UpdateMode As Integer
        '
        bol_G_TimerAck = False
        '
        int_UpdateMode = 0
        ' The preference is saved before any check below, so it stays in the registry even when
        ' the save is then refused. int_UpdateMode becomes 1 only when the box is both visible and
        ' checked.
        If CheckBox_Updatemethod.Visible = True Then
            Dim regkey As RegistryKey
            ' Opened writable (True) because SetValue follows, and created when it does not exist
            ' yet. The Integer 1 or 0 is stored as a DWORD value.
            regkey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
            If regkey Is Nothing Then '存在しない時
                regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
            End If
            If CheckBox_Updatemethod.Checked Then
                regkey.SetValue("Updatemethod", 1)
                int_UpdateMode = 1
            Else
                regkey.SetValue("Updatemethod", 0)
            End If
            regkey.Close()
        End If
        '
        dat_UpdateDate = DateTimePicker_UpdateDate.Value.Date
        rs_T.Memo = Trim(TextBox_Memo.Text)
        Call Priority_Set(rs_T.Priority)
        ' For any other kind, the repeat fields of rs_T keep whatever values they already held.
        If int_G_Kind = 0 Then                  '編集モードが、通常予定(0) の時
            Call Repeat_CheckBox_To_RS(rs_T)
        End If
        rs_T.ToDo_Mode = 1
        If CheckBox_ToDo_Shift.Checked Then
            rs_T.ToDo_Shift = 1
        Else
            rs_T.ToDo_Shift = 0
        End If
        '------------------------------------------------------------------------------------------------
        If int_G_Kind = 0 Then                           '編集モードが、通常予定 の時
            ' SRepeatCheck is 1 only when CheckBox_Repeat was ticked, as Repeat_CheckBox_To_RS has
            ' just recorded.
            If rs_T.SRepeatCheck > 0 Then                   '終日予定にくり返し設定がある時
                rs_T.ToDoBaseDate = rs_T.StartTime.Date
                ' The first call passes 1 and comes before anything is deleted. The count it
                ' returns in lng_MaxRecCnt decides whether the save goes on. The routine is called
                ' again with 0 only after the old units have been removed.
                Call DB_Schedule_Unit_RepeatWrite(1, lng_MaxRecCnt, rs_T, int_UpdateMode, dat_UpdateDate)
                ' The tests run in this order. A count of 1 with the update-method box ticked
                ' skips the confirmation and goes on to the limit test. A count above
                ' lng_G_RepeatLimit is refused, but a count equal to it is accepted.
                If lng_MaxRecCnt = 0 Then '繰り返す日が１日もない時
                    Call MsgBox("くり返し期間内に、くり返し条件に該当する日が１日もありません。", MsgBoxStyle.Exclamation, Me.Text)
                    bol_G_TimerAck = True
                    Exit Sub
                ElseIf lng_MaxRecCnt = 1 And Not CheckBox_Updatemethod.Checked Then '繰り返す日がただの１日の時
                    If MessageBox.Show("くり返し期間内に、くり返し条件に該当する日が１日しかありません。" & vbCrLf & _
                                       "このＴｏＤｏを設定しますか？", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        bol_G_TimerAck = True
                        Exit Sub
                    End If
                ElseIf lng_MaxRecCnt > lng_G_RepeatLimit Then   'スケジュール作成数が多すぎる時
                    Call MsgBox("くり返し数が " & lng_MaxRecCnt & "個となっています。　くり返し数を" & _
                                lng_G_RepeatLimit & "個以下にしてください。", MsgBoxStyle.Exclamation, Me.Text)
                    bol_G_TimerAck = True
                    Exit Sub
                End If
                ' Old units for this ID are deleted before the schedule row and the new units are
                ' written. int_UpdateMode and dat_UpdateDate carry the update-method choice to the
                ' delete as well as to the write.
                Call DB_Schedule_Unit_AllDelete(rs_T.Schedule_ID, int_UpdateMode, dat_UpdateDate, lng_Temp1)       '同じＩＤの全てのユニットデータを 削除する
                Call DB_Schedule_Write(0, rs_T, False)      '終日予定データを 書き込む
                Call DB_Schedule_Unit_RepeatWrite(0, lng_MaxRecCnt, rs_T, int_UpdateMode, dat_UpdateDate)
            Else
                ' Without repeat, the existing units are removed and the schedule row is written
                ' with mode 0. Then a single record is written with mode 1, after its display
                ' order, check state and base date are filled in from globals.
                Call DB_Schedule_Unit_AllDelete(rs_T.Schedule_ID, int_UpdateMode, dat_UpdateDate, lng_Temp1)       '同じＩＤの全てのユニットデータを 削除する
                Call DB_Schedule_Write(0, rs_T, False)      '終日予定データを 書き込む
                rs_T.Display_Order = lng_G_Display_Order
                rs_T.ToDo_Check = int_G_ToDo_Check
                ' When bol_G_TanpinToDo_Editting is set, the base date is dat_G_ToDoBaseDate if
                ' bol_G_KurikoshiMode is on, or else the start time. Otherwise it is the
                ' calendar's current day.
                If bol_G_TanpinToDo_Editting Then
                    If bol_G_KurikoshiMode = True Then
                        rs_T.ToDoBaseDate = dat_G_ToDoBaseDate
                    Else
                        rs_T.ToDoBaseDate = rs_T.StartTime
                    End If
                Else
                    rs_T.ToDoBaseDate = dat_G_Cal.Date
                End If
                Call DB_Schedule_Write(1, rs_T, False)     'スケジュールに１件書き込む
            End If
        Else                                        'ＴｏＤｏの時
            ' For a to-do kind there is no unit delete and no repeat count: the record gets its
            ' display order, check state and base date, then one write with mode 1.
            rs_T.Display_Order = lng_G_Display_Order
            rs_T.ToDo_Check = int_G_ToDo_Check
            If bol_G_KurikoshiMode Then
                rs_T.ToDoBaseDate = dat_G_ToDoBaseDate
            Else
                rs_T.ToDoBaseDate = rs_T.StartTime
            End If
            Call DB_Schedule_Write(1, rs_T, False)     'スケジュールに１件書き込む
        End If
        ' DialogResult is set before Close so the caller sees OK. The main window is re-enabled
        ' only if it is showing, and All_ReDraw runs after the dialog has closed.
        DialogResult = Windows.Forms.DialogResult.OK
        Call Me.Close()
        If Form_Main.Visible = True Then Form_Main.Enabled = True
        Call All_ReDraw()
        ' The flag is set back to True here, after a completed save, and by each refusal above.
        bol_G_TimerAck = True
    End Sub
    ''' <summary>
    ''' Touches neither the database nor the registry, does not redraw, and leaves bol_G_TimerAck as
    ''' it is. Only the main window is re-enabled.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Call Me.Close()
        If Form_Main.Visible = True Then Form_Main.Enabled = True
    End Sub
    ''' <summary>
    ''' Deletes after confirmation. An ordinary entry loses all its units, while a to-do kind loses
    ''' only the unit in rs_T.Unit_ID. In both cases the schedule row is removed once no units are
    ''' left.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim int_Ret As Integer
        Dim dat_UpdateDate As Date
        Dim lng_UnitCount As Long
        Dim lng_MaxRecCnt As Long
        Dim int_UpdateMode As Integer
        '
        If int_G_Kind = 0 And CheckBox_Repeat.Checked Then
            int_Ret = MsgBox("ＴｏＤｏを削除しますか？" & vbCrLf & vbCrLf & "※くり返し設定されていたＴｏＤｏ全てが削除されます", MsgBoxStyle.OkCancel, "ＴｏＤｏの削除")
        Else
            int_Ret = MsgBox("ＴｏＤｏを１件削除しますか？", MsgBoxStyle.OkCancel, "ＴｏＤｏの削除")
        End If
        dat_UpdateDate = DateTimePicker_UpdateDate.Value.Date
        If int_Ret = MsgBoxResult.Ok Then
            int_UpdateMode = 0
            ' Same registry save as in Button_OK_Click, but here it happens only after the user
            ' confirms.
            If CheckBox_Updatemethod.Visible = True Then
                Dim regkey As RegistryKey
                regkey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
                If regkey Is Nothing Then '存在しない時
                    regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
                End If
                If CheckBox_Updatemethod.Checked Then
                    regkey.SetValue("Updatemethod", 1)
                    int_UpdateMode = 1
                Else
                    regkey.SetValue("Updatemethod", 0)
                End If
                regkey.Close()
            End If
            If int_G_Kind = 0 Then                  '編集モードが、通常予定(0) の時
                ' lng_MaxRecCnt is handed to DB_Schedule_Unit_AllDelete to fill in, and the
                ' schedule row is deleted only when it comes back 0.
                Call DB_Schedule_Unit_AllDelete(rs_T.Schedule_ID, int_UpdateMode, dat_UpdateDate, lng_MaxRecCnt)       '同じＩＤの全てのユニットデータを 削除する
                If lng_MaxRecCnt = 0 Then
                    Call DB_Schedule_Delete(rs_T.Schedule_ID)                    'スケジュールテーブルを、指定IDで削除
                End If
            Else
                Call DB_Schedule_Unit_Delete(rs_T.Unit_ID)              'スケジュールテーブルの、指定ユニットデータを 削除
                ' Counts the units still under the schedule ID after the removal. With three
                ' units, deleting one leaves two and the schedule row stays; deleting the last
                ' leaves 0, and the row goes too.
                Call DB_Schedule_Unit_Count(rs_T.Schedule_ID, lng_UnitCount)
                If lng_UnitCount = 0 Then
                    Call DB_Schedule_Delete(rs_T.Schedule_ID)                    'スケジュールテーブルを、指定IDで削除
                End If
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Call Me.Close()
            If Form_Main.Visible = True Then Form_Main.Enabled = True
            Call All_ReDraw()
        End If
    End Sub
#Region " [Color_PictureBox] "
    Private Sub PictureBox_Color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Color.Click
    End Sub
    ''' <summary>
    ''' Picks a colour from a palette of 5 columns by 2 rows, with 4 pixels taken off the image
    ''' before it is split into equal cells. With a 104 × 44 image each cell is 20 × 20. A click at
    ''' (45, 30) gives column 2, row 1 and index 2 + 1 × 5 = 7. Clamping keeps the index between 0
    ''' and 9 at the edges.
    ''' </summary>
    Private Sub PictureBox_Color_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Color.MouseClick
        '終パレットインデックス番号を 取得
        Dim col1 As Color
        Dim int1 As Integer
        Dim W_Width As Single
        Dim W_Height As Single
        Dim int_Col As Integer
        Dim int_Row As Integer
        '
        W_Width = (PBox_Color_img.Width - 4) / 5
        W_Height = (PBox_Color_img.Height - 4) / 2
        int_Col = Int(e.X / W_Width)
        int_Row = Int(e.Y / W_Height)
        If int_Col < 0 Then int_Col = 0
        If int_Col > 4 Then int_Col = 4
        If int_Row < 0 Then int_Row = 0
        If int_Row > 1 Then int_Row = 1
        int1 = int_Col + int_Row * 5
        ' rs_T keeps the palette colour itself. The memo box shows the colour after two passes
        ' through Color_Tran, the second pass taking the first result as its input.
        rs_T.BackColor = col_BC(int1)
        Call Color_Tran(col_BC(int1), col1)
        Call Color_Tran(col1, col1)
        TextBox_Memo.BackColor = col1
        '
        Call Draw_ColorPalet(PictureBox_Color, rs_T.BackColor, int1)
    End Sub
    Private Sub PictureBox_Color_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Color.MouseLeave
        ' Passes -1 as the index, a value MouseMove and MouseClick never produce because they
        ' clamp theirs to 0–9.
        Call Draw_ColorPalet(PictureBox_Color, rs_T.BackColor, -1)    '正常画面
    End Sub
    ''' <summary>
    ''' Uses the same cell arithmetic as MouseClick but only redraws with the hovered index. rs_T
    ''' and the memo colour stay unchanged.
    ''' </summary>
    Private Sub PictureBox_Color_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Color.MouseMove
        Dim int1 As Integer
        Dim W_Width As Single
        Dim W_Height As Single
        Dim int_Col As Integer
        Dim int_Row As Integer
        '
        W_Width = (PBox_Color_img.Width - 4) / 5
        W_Height = (PBox_Color_img.Height - 4) / 2
        int_Col = Int(e.X / W_Width)
        int_Row = Int(e.Y / W_Height)
        If int_Col < 0 Then int_Col = 0
        If int_Col > 4 Then int_Col = 4
        If int_Row < 0 Then int_Row = 0
        If int_Row > 1 Then int_Row = 1
        int1 = int_Col + int_Row * 5
        Call Draw_ColorPalet(PictureBox_Color, rs_T.BackColor, int1)
    End Sub
    Private Sub PictureBox_Color_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Color.Paint
        ' Only copies PBox_Color_img at its own size; nothing is drawn while the image is still
        ' Nothing.
        If PBox_Color_img Is Nothing Then Exit Sub
        Call e.Graphics.DrawImage(PBox_Color_img, 0, 0, PBox_Color_img.Width, PBox_Color_img.Height)
    End Sub
#End Region
#Region " [ラベル設定] "
    Private Sub Label_Set(ByVal dat_P As Date)
        ' The Japanese text in the pattern holds no date-format letters, so Format keeps it as
        ' literal text. ddd gives the short day name for the current culture.
        Label5.Text = Format(dat_P, "くり返し期間　yyyy年 M月dd日(ddd)　～")
    End Sub
#End Region
    Private Sub DateTimePicker_Repeat_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_Repeat.ValueChanged
        ' Ignored while bol_G_FormLoad is set, so code can move the picker without side effects. A
        ' user change ticks the overall repeat. A date earlier than dat_G_Cal is pulled up to it,
        ' and that assignment raises this event again.
        If bol_G_FormLoad = True Then Exit Sub
        If CheckBox_Repeat.Checked = False And bol_G_FormLoad = False Then
            CheckBox_Repeat.Checked = True
        End If
        '前日より 前に 設定した時
        If DateTimePicker_Repeat.Value.Date < dat_G_Cal Then
            DateTimePicker_Repeat.Value = dat_G_Cal
        End If
    End Sub
#Region " [PictureBox_Cal] "
    Private Sub PictureBox_Cal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseClick
        Dim int_Day As Integer
        ' Cal_MouseClick is given int_Day and dat_G_Cal to fill; a nonzero int_Day means a day or
        ' today was chosen.
        Call Cal_MouseClick(0, int_G_CalMode, int_Day, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)
        '日付（または今日）を選んだ時、ToDoをその日へ
        If int_Day <> 0 Then
            ' Start and end both become the chosen day with no time part.
            rs_T.StartTime = dat_G_Cal.Date
            rs_T.EndTime = dat_G_Cal.Date
            If int_G_Kind = 0 Then
                ' Only the ordinary entry kind shows the repeat period, so the label and the
                ' repeat end date are updated for it alone. The end date is raised so it never
                ' lies before the newly chosen day.
                Call Label_Set(dat_G_Cal)
                ' As in Load: the flag keeps DateTimePicker_Repeat_ValueChanged from switching repeat on.
                If DateTimePicker_Repeat.Value.Date < dat_G_Cal Then
                    bol_G_FormLoad = True
                    DateTimePicker_Repeat.Value = dat_G_Cal
                    bol_G_FormLoad = False
                End If
            End If
        End If
    End Sub
    Private Sub PictureBox_Cal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.MouseLeave
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
    End Sub
    Private Sub PictureBox_Cal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseMove
        ' Hover handling is passed to Cal_MouseMove with the same image and current date that
        ' MouseLeave redraws from.
        Call Cal_MouseMove(int_G_CalMode, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)
    End Sub
    Private Sub PictureBox_Cal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Cal.Paint
        ' Only copies the cached calendar image; nothing is drawn while PBoxCal_img0 is Nothing.
        If PBoxCal_img0 Is Nothing Then Exit Sub
        Call e.Graphics.DrawImage(PBoxCal_img0, 0, 0, PBoxCal_img0.Width, PBoxCal_img0.Height)
    End Sub
#End Region
    '
    Private Sub CheckBox_Array_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sat5.CheckedChanged, _
        CheckBox_Sat4.CheckedChanged, CheckBox_Sat3.CheckedChanged, CheckBox_Sat2.CheckedChanged, CheckBox_Sat1.CheckedChanged, _
        CheckBox_Sat0.CheckedChanged, CheckBox_Fri5.CheckedChanged, CheckBox_Fri4.CheckedChanged, CheckBox_Fri3.CheckedChanged, _
        CheckBox_Fri2.CheckedChanged, CheckBox_Fri1.CheckedChanged, CheckBox_Fri0.CheckedChanged, CheckBox_Thu5.CheckedChanged, _
        CheckBox_Thu4.CheckedChanged, CheckBox_Thu3.CheckedChanged, CheckBox_Thu2.CheckedChanged, CheckBox_Thu1.CheckedChanged, _
        CheckBox_Thu0.CheckedChanged, CheckBox_Wed5.CheckedChanged, CheckBox_Wed4.CheckedChanged, CheckBox_Wed3.CheckedChanged, _
        CheckBox_Wed2.CheckedChanged, CheckBox_Wed1.CheckedChanged, CheckBox_Wed0.CheckedChanged, CheckBox_Tue5.CheckedChanged, _
        CheckBox_Tue4.CheckedChanged, CheckBox_Tue3.CheckedChanged, CheckBox_Tue2.CheckedChanged, CheckBox_Tue1.CheckedChanged, _
        CheckBox_Tue0.CheckedChanged, CheckBox_Sun5.CheckedChanged, CheckBox_Sun4.CheckedChanged, CheckBox_Sun3.CheckedChanged, _
        CheckBox_Sun2.CheckedChanged, CheckBox_Sun1.CheckedChanged, CheckBox_Sun0.CheckedChanged, CheckBox_Mon5.CheckedChanged, _
        CheckBox_Mon4.CheckedChanged, CheckBox_Mon3.CheckedChanged, CheckBox_Mon2.CheckedChanged, CheckBox_Mon1.CheckedChanged, CheckBox_Mon0.CheckedChanged
        ' Any change to a weekday box, including those made from code by the "0" handlers and
        ' CheckBox_Week_AllClear, forces the weekly and overall repeat on and the interval repeat
        ' off. Setting these from code raises no Click, so the Click handlers above do not run
        ' from here. Month boxes are not in this list, so ticking months alone leaves the weekly
        ' repeat as it was.
        If bol_G_Trace Then zlog("Dialog_EditToDo CheckBox_Array_CheckedChanged")
        CheckBox_Week.Checked = True    '繰り返す オンにする
        CheckBox_Repeat.Checked = True  '終日くり返し オンにする
        CheckBox_ARepeat.Checked = False
    End Sub
    Private Sub CheckBox_Updatemethod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Updatemethod.CheckedChanged
        ' The update date can be edited only while the update-method box is ticked, but OK and
        ' Delete read its value either way.
        If CheckBox_Updatemethod.Checked Then
            DateTimePicker_UpdateDate.Enabled = True
        Else
            DateTimePicker_UpdateDate.Enabled = False
        End If
    End Sub

    Private Sub CheckBox_Repeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Repeat.CheckedChanged

    End Sub
End Class
