' Handles the events of the schedule editing dialog, keeping the record rs_S in step with its
' controls and saving it. The time combo boxes, the calendar picture and the drag bar in
' PictureBox_TrackBar each change rs_S.StartTime and rs_S.EndTime and redraw the bar through
' Draw_Cursor; the flags bol_ComboBox and bol_G_FormLoad keep handlers from reacting to values
' that other handlers set. The month and weekday check boxes keep one master box per group in step
' with its members, and any weekday change selects weekly repetition. OK copies the rest of the
' form into rs_S and writes it, Delete removes it, Cancel writes nothing, and all three drop the
' sticky note when bol_Fusen is set. When int_G_Kind is 0 the schedule's repeat units are deleted
' and rewritten as a whole; otherwise OK makes a single DB_Schedule_Write call and Delete removes
' one unit.
Partial Public Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rectangle of a track-bar marker or bar part: X and Y are its top-left corner and DX and DY
    ''' its width and height, as the hit tests in PictureBox_TrackBar_MouseMove build them.
    ''' </summary>
    Public Structure St_Cursor
        Public X As Integer
        Public Y As Integer
        Public DX As Integer
        Public DY As Integer
        Public str_Time As String
    End Structure

    ''' <summary>
    ''' Copies the form into rs_S, derives the alarm and sticky-note fields, closes any open sticky
    ''' note, checks the repeat count and writes the schedule. A refused repeat count returns early
    ''' with the dialog still open and nothing written.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Dim lng_MaxRecCnt As Long
        Dim dat_Up As Date
        Dim lng_C As Long = 0
        ' Val reads the leading number of the text, so an empty or non-numeric box gives 0 minutes
        ' of alarm lead.
        Dim int_AlarmLead As Integer = Val(TextBox_Fusen.Text)
        Dim int_UpdateMode As Integer = 0

        ' Timer handling is held off while the entry is saved. It is switched back on, and
        ' TimeCheck is run for the current time, after the redraw at the end; a refused entry
        ' switches it back on as it returns.
        bol_G_TimerAck = False
        If bol_G_Trace Then zlog("Dialog_EditSchedule2 Button_OK_Click")

        ' The update method is saved to the registry only while its check box is shown.
        ' int_UpdateMode stays 0 whenever the box is hidden or unchecked.
        If CheckBox_Updatemethod.Visible Then '繰り返し用スケジュール更新[20131121]
            Dim regkey As Microsoft.Win32.RegistryKey
            ' The key is opened writable; CreateSubKey is the fallback when the key named by
            ' str_G_Reg & lng_G_Ver does not exist yet. The value is written as 1 or 0, and the
            ' key is closed before the rest of the save runs.
            regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
            If regkey Is Nothing Then
                regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
            End If

            If CheckBox_Updatemethod.Checked Then
                regkey.SetValue("Updatemethod", 1)
                int_UpdateMode = 1
            Else
                regkey.SetValue("Updatemethod", 0)
            End If
            regkey.Close()
        End If

        ' Only the date part is kept; the same day goes to both unit calls below.
        dat_Up = DateTimePicker_UpdateDate.Value.Date

        ' A negative lead would put the alarm after the start, so it is raised to 0 and the alarm
        ' falls on the start itself.
        If int_AlarmLead < 0 Then int_AlarmLead = 0

        rs_S.Memo = Trim(TextBox_Memo.Text)
        ' The to-do base date is always the start's day, whatever it held before.
        rs_S.ToDoBaseDate = rs_S.StartTime.Date

        ' Leaves FCheck at 0, 1 or 3, which the Select Case below maps to FON and FOFF.
        Call CheckBox_Fusen_Read(rs_S.FCheck)

        ' The repeat settings are taken from the form only for int_G_Kind 0, before SRepeatCheck
        ' is tested below.
        If Me.int_G_Kind = 0 Then
            Call Repeat_CheckBox_To_RS(rs_S)
        End If

        ' FCheck 1 gives FON 0 and FOFF 1, FCheck 3 gives both 0, and any other value, in practice
        ' 0, gives both 1.
        Select Case rs_S.FCheck
            Case 1
                rs_S.FON = 0
                rs_S.FOFF = 1
            Case 3
                rs_S.FON = 0
                rs_S.FOFF = 0
            Case Else
                rs_S.FON = 1
                rs_S.FOFF = 1
        End Select

        zlog("rs_S.AlarmDone=" & rs_S.AlarmDone)
        ' A checked sound box sets AlarmSound1 and clears AlarmDone; an unchecked one leaves
        ' AlarmDone as the log above shows it.
        If CheckBox_FusenSound.Checked Then
            rs_S.AlarmSound1 = 1
            rs_S.AlarmDone = False
        Else
            rs_S.AlarmSound1 = 0
        End If

        rs_S.FBackColor = rs_S.BackColor '付箋色は背景色と同じにする(20110517)
        ' Example: a start of 09:00 with a lead of 15 gives AlarmTime1 08:45; with a lead of 0 the
        ' alarm is at the start.
        rs_S.AlarmTime1 = rs_S.StartTime.AddMinutes(-int_AlarmLead)

        ' The open note's position and size are read into rs_S before the note is deleted, so the
        ' write below keeps them. After Fusen_Position has run, bol_Fusen is False and both calls
        ' are skipped.
        If bol_Fusen Then
            Call Form_Start.Fusen_PositionRead(lng_G_Fusen_ID, rs_S.FPoint, rs_S.FSPoint)
            Call Form_Start.Fusen_Delete(lng_G_Fusen_ID, 0, 0)
        End If

        If Me.int_G_Kind = 0 Then
            ' With SRepeatCheck at 0 no count is taken and lng_MaxRecCnt stays at its default 0
            ' for the final write.
            If rs_S.SRepeatCheck > 0 Then
                ' This first call passes 1. Here it is used for the count it leaves in
                ' lng_MaxRecCnt: 0 aborts, 1 asks for confirmation, and more than lng_G_RepeatLimit
                ' aborts.
                Call DB_Schedule_Unit_RepeatWrite(1, lng_MaxRecCnt, rs_S, int_UpdateMode, dat_Up)
                If lng_MaxRecCnt = 0 Then
                    Call MsgBox("くり返し期間内に、くり返し条件に該当する日が１日もありません。", MsgBoxStyle.Exclamation, Me.Text)
                    bol_G_TimerAck = True
                    Exit Sub
                End If
                ' The single-day question is only asked while the update-method box is unchecked;
                ' answering OK goes on to the limit check.
                If lng_MaxRecCnt = 1 And CheckBox_Updatemethod.Checked = False Then
                    If MessageBox.Show("くり返し期間内に、くり返し条件に該当する日が１日しかありません。" & vbCrLf & _
                                       "このスケジュールを設定しますか？", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) _
                                       = Windows.Forms.DialogResult.Cancel Then
                        bol_G_TimerAck = True
                        Exit Sub
                    End If
                End If
                ' Runs after the zero and single-day checks, so a count above lng_G_RepeatLimit is
                ' refused even after the user has confirmed.
                If lng_MaxRecCnt > lng_G_RepeatLimit Then
                    Call MsgBox("くり返し数が " & lng_MaxRecCnt & "個となっています。　くり返し数を" & lng_G_RepeatLimit & "個以下にしてください。", MsgBoxStyle.Exclamation, Me.Text)
                    bol_G_TimerAck = True
                    Exit Sub
                End If
            End If
            ' Order matters: old units go first, then the schedule row is written, then the units
            ' are written again with mode 0. int_UpdateMode and dat_Up are passed to both unit
            ' calls.
            Call DB_Schedule_Unit_AllDelete(rs_S.Schedule_ID, int_UpdateMode, dat_Up, lng_C)
            ' Kind 0 passes 0 as the first argument here and kind 1 passes 1 below; the repeat
            ' units are written only on the kind 0 path.
            Call DB_Schedule_Write(0, rs_S, 0)
            Call DB_Schedule_Unit_RepeatWrite(0, lng_MaxRecCnt, rs_S, int_UpdateMode, dat_Up)
        Else
            Call DB_Schedule_Write(1, rs_S, 0)
        End If

        ' The dialog is closed before the redraw, so All_ReDraw and TimeCheck run with the saved
        ' record in place; Form_Main is enabled again only if it is visible.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call Me.Close()
        If Form_Main.Visible Then Form_Main.Enabled = True
        Call All_ReDraw()
        bol_G_TimerAck = True
        Call TimeCheck(Now)
    End Sub

    ''' <summary>
    ''' Closes without writing rs_S. An open sticky note is deleted with int_G_Fusen_UnDelete as its
    ''' second argument where OK passes 0, and bol_G_TimerAck is left as it was.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call Me.Close()
        If bol_Fusen Then
            Call Form_Start.Fusen_Delete(lng_G_Fusen_ID, int_G_Fusen_UnDelete, 0)
        End If
        If Form_Main.Visible Then Form_Main.Enabled = True
    End Sub

    ''' <summary>
    ''' Bit 1 of lng_C checks the set box and bit 2 the reset box. Example: 3 checks both, 2 checks
    ''' only reset, 0 clears both.
    ''' </summary>
    Private Sub CheckBox_Fusen_Set(ByRef lng_C As Long)
        If (lng_C And 1) > 0 Then
            CheckBox_FusenSet.Checked = True
        Else
            CheckBox_FusenSet.Checked = False
        End If
        If (lng_C And 2) > 0 Then
            CheckBox_FusenReset.Checked = True
        Else
            CheckBox_FusenReset.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The reverse of CheckBox_Fusen_Set, giving only 0, 1 or 3: an unchecked set box gives 0 even
    ''' when reset is checked, so 2 never comes out.
    ''' </summary>
    Private Sub CheckBox_Fusen_Read(ByRef lng_C As Long)
        If CheckBox_FusenSet.Checked Then
            lng_C = 1
            If CheckBox_FusenReset.Checked Then
                lng_C = 3
            End If
        Else
            lng_C = 0
        End If
    End Sub

    ''' <summary>
    ''' The all-months box M0 is checked exactly when all twelve months are. Click, not
    ''' CheckedChanged, is handled, so M0_Click setting the months from code does not bring this
    ''' handler back.
    ''' </summary>
    Private Sub CheckBox_YRep_MonthClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_M1.Click, _
                                                                                                             CheckBox_M2.Click, _
                                                                                                             CheckBox_M3.Click, _
                                                                                                             CheckBox_M4.Click, _
                                                                                                             CheckBox_M5.Click, _
                                                                                                             CheckBox_M6.Click, _
                                                                                                             CheckBox_M7.Click, _
                                                                                                             CheckBox_M8.Click, _
                                                                                                             CheckBox_M9.Click, _
                                                                                                             CheckBox_M10.Click, _
                                                                                                             CheckBox_M11.Click, _
                                                                                                             CheckBox_M12.Click
        If CheckBox_M1.Checked = True And _
           CheckBox_M2.Checked = True And _
           CheckBox_M3.Checked = True And _
           CheckBox_M4.Checked = True And _
           CheckBox_M5.Checked = True And _
           CheckBox_M6.Checked = True And _
           CheckBox_M7.Checked = True And _
           CheckBox_M8.Checked = True And _
           CheckBox_M9.Checked = True And _
           CheckBox_M10.Checked = True And _
           CheckBox_M11.Checked = True And _
           CheckBox_M12.Checked = True Then
            CheckBox_M0.Checked = True
        Else
            CheckBox_M0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Copies M0's new state to every month box; the months' Click handlers are not raised by this.
    ''' </summary>
    Private Sub CheckBox_M0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_M0.Click
        CheckBox_M1.Checked = CheckBox_M0.Checked
        CheckBox_M2.Checked = CheckBox_M0.Checked
        CheckBox_M3.Checked = CheckBox_M0.Checked
        CheckBox_M4.Checked = CheckBox_M0.Checked
        CheckBox_M5.Checked = CheckBox_M0.Checked
        CheckBox_M6.Checked = CheckBox_M0.Checked
        CheckBox_M7.Checked = CheckBox_M0.Checked
        CheckBox_M8.Checked = CheckBox_M0.Checked
        CheckBox_M9.Checked = CheckBox_M0.Checked
        CheckBox_M10.Checked = CheckBox_M0.Checked
        CheckBox_M11.Checked = CheckBox_M0.Checked
        CheckBox_M12.Checked = CheckBox_M0.Checked
    End Sub

    ''' <summary>
    ''' Sun0 is the master of the five Sunday boxes Sun1 to Sun5, and the other weekdays follow the
    ''' same pattern. Each change raises CheckedChanged, which selects weekly repetition.
    ''' </summary>
    Private Sub CheckBox_Sun0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sun0.Click
        CheckBox_Sun1.Checked = CheckBox_Sun0.Checked
        CheckBox_Sun2.Checked = CheckBox_Sun0.Checked
        CheckBox_Sun3.Checked = CheckBox_Sun0.Checked
        CheckBox_Sun4.Checked = CheckBox_Sun0.Checked
        CheckBox_Sun5.Checked = CheckBox_Sun0.Checked
    End Sub
    ''' <summary>
    ''' Sun0 follows the five Sunday boxes: checked only when all five are.
    ''' </summary>
    Private Sub CheckBox_Sun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sun1.Click, _
                                                                                                        CheckBox_Sun2.Click, _
                                                                                                        CheckBox_Sun3.Click, _
                                                                                                        CheckBox_Sun4.Click, _
                                                                                                        CheckBox_Sun5.Click
        If CheckBox_Sun1.Checked = True And _
           CheckBox_Sun2.Checked = True And _
           CheckBox_Sun3.Checked = True And _
           CheckBox_Sun4.Checked = True And _
           CheckBox_Sun5.Checked = True Then
            CheckBox_Sun0.Checked = True
        Else
            CheckBox_Sun0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Monday master: copies Mon0 to Mon1 to Mon5, as for Sunday.
    ''' </summary>
    Private Sub CheckBox_Mon0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Mon0.Click
        CheckBox_Mon1.Checked = CheckBox_Mon0.Checked
        CheckBox_Mon2.Checked = CheckBox_Mon0.Checked
        CheckBox_Mon3.Checked = CheckBox_Mon0.Checked
        CheckBox_Mon4.Checked = CheckBox_Mon0.Checked
        CheckBox_Mon5.Checked = CheckBox_Mon0.Checked
    End Sub
    ''' <summary>
    ''' Mon0 is checked only when all five Monday boxes are.
    ''' </summary>
    Private Sub CheckBox_Mon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Mon1.Click, _
                                                                                                        CheckBox_Mon2.Click, _
                                                                                                        CheckBox_Mon3.Click, _
                                                                                                        CheckBox_Mon4.Click, _
                                                                                                        CheckBox_Mon5.Click
        If CheckBox_Mon1.Checked = True And _
           CheckBox_Mon2.Checked = True And _
           CheckBox_Mon3.Checked = True And _
           CheckBox_Mon4.Checked = True And _
           CheckBox_Mon5.Checked = True Then
            CheckBox_Mon0.Checked = True
        Else
            CheckBox_Mon0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Tuesday master: copies Tue0 to Tue1 to Tue5.
    ''' </summary>
    Private Sub CheckBox_Tue0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Tue0.Click
        CheckBox_Tue1.Checked = CheckBox_Tue0.Checked
        CheckBox_Tue2.Checked = CheckBox_Tue0.Checked
        CheckBox_Tue3.Checked = CheckBox_Tue0.Checked
        CheckBox_Tue4.Checked = CheckBox_Tue0.Checked
        CheckBox_Tue5.Checked = CheckBox_Tue0.Checked
    End Sub
    ''' <summary>
    ''' Tue0 is checked only when all five Tuesday boxes are.
    ''' </summary>
    Private Sub CheckBox_Tue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Tue1.Click, _
                                                                                                        CheckBox_Tue2.Click, _
                                                                                                        CheckBox_Tue3.Click, _
                                                                                                        CheckBox_Tue4.Click, _
                                                                                                        CheckBox_Tue5.Click
        If CheckBox_Tue1.Checked = True And _
           CheckBox_Tue2.Checked = True And _
           CheckBox_Tue3.Checked = True And _
           CheckBox_Tue4.Checked = True And _
           CheckBox_Tue5.Checked = True Then
            CheckBox_Tue0.Checked = True
        Else
            CheckBox_Tue0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Wednesday master: copies Wed0 to Wed1 to Wed5.
    ''' </summary>
    Private Sub CheckBox_Wed0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Wed0.Click
        CheckBox_Wed1.Checked = CheckBox_Wed0.Checked
        CheckBox_Wed2.Checked = CheckBox_Wed0.Checked
        CheckBox_Wed3.Checked = CheckBox_Wed0.Checked
        CheckBox_Wed4.Checked = CheckBox_Wed0.Checked
        CheckBox_Wed5.Checked = CheckBox_Wed0.Checked
    End Sub
    ''' <summary>
    ''' Wed0 is checked only when all five Wednesday boxes are.
    ''' </summary>
    Private Sub CheckBox_Wed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Wed1.Click, _
                                                                                                        CheckBox_Wed2.Click, _
                                                                                                        CheckBox_Wed3.Click, _
                                                                                                        CheckBox_Wed4.Click, _
                                                                                                        CheckBox_Wed5.Click
        If CheckBox_Wed1.Checked = True And _
           CheckBox_Wed2.Checked = True And _
           CheckBox_Wed3.Checked = True And _
           CheckBox_Wed4.Checked = True And _
           CheckBox_Wed5.Checked = True Then
            CheckBox_Wed0.Checked = True
        Else
            CheckBox_Wed0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Thursday master: copies Thu0 to Thu1 to Thu5.
    ''' </summary>
    Private Sub CheckBox_Thu0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Thu0.Click
        CheckBox_Thu1.Checked = CheckBox_Thu0.Checked
        CheckBox_Thu2.Checked = CheckBox_Thu0.Checked
        CheckBox_Thu3.Checked = CheckBox_Thu0.Checked
        CheckBox_Thu4.Checked = CheckBox_Thu0.Checked
        CheckBox_Thu5.Checked = CheckBox_Thu0.Checked
    End Sub
    ''' <summary>
    ''' Thu0 is checked only when all five Thursday boxes are.
    ''' </summary>
    Private Sub CheckBox_Thu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Thu1.Click, _
                                                                                                        CheckBox_Thu2.Click, _
                                                                                                        CheckBox_Thu3.Click, _
                                                                                                        CheckBox_Thu4.Click, _
                                                                                                        CheckBox_Thu5.Click
        If CheckBox_Thu1.Checked = True And _
           CheckBox_Thu2.Checked = True And _
           CheckBox_Thu3.Checked = True And _
           CheckBox_Thu4.Checked = True And _
           CheckBox_Thu5.Checked = True Then
            CheckBox_Thu0.Checked = True
        Else
            CheckBox_Thu0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Friday master: copies Fri0 to Fri1 to Fri5.
    ''' </summary>
    Private Sub CheckBox_Fri0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Fri0.Click
        CheckBox_Fri1.Checked = CheckBox_Fri0.Checked
        CheckBox_Fri2.Checked = CheckBox_Fri0.Checked
        CheckBox_Fri3.Checked = CheckBox_Fri0.Checked
        CheckBox_Fri4.Checked = CheckBox_Fri0.Checked
        CheckBox_Fri5.Checked = CheckBox_Fri0.Checked
    End Sub
    ''' <summary>
    ''' Fri0 is checked only when all five Friday boxes are.
    ''' </summary>
    Private Sub CheckBox_Fri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Fri1.Click, _
                                                                                                        CheckBox_Fri2.Click, _
                                                                                                        CheckBox_Fri3.Click, _
                                                                                                        CheckBox_Fri4.Click, _
                                                                                                        CheckBox_Fri5.Click
        If CheckBox_Fri1.Checked = True And _
           CheckBox_Fri2.Checked = True And _
           CheckBox_Fri3.Checked = True And _
           CheckBox_Fri4.Checked = True And _
           CheckBox_Fri5.Checked = True Then
            CheckBox_Fri0.Checked = True
        Else
            CheckBox_Fri0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Saturday master: copies Sat0 to Sat1 to Sat5.
    ''' </summary>
    Private Sub CheckBox_Sat0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sat0.Click
        CheckBox_Sat1.Checked = CheckBox_Sat0.Checked
        CheckBox_Sat2.Checked = CheckBox_Sat0.Checked
        CheckBox_Sat3.Checked = CheckBox_Sat0.Checked
        CheckBox_Sat4.Checked = CheckBox_Sat0.Checked
        CheckBox_Sat5.Checked = CheckBox_Sat0.Checked
    End Sub
    ''' <summary>
    ''' Sat0 is checked only when all five Saturday boxes are.
    ''' </summary>
    Private Sub CheckBox_Sat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Sat1.Click, _
                                                                                                        CheckBox_Sat2.Click, _
                                                                                                        CheckBox_Sat3.Click, _
                                                                                                        CheckBox_Sat4.Click, _
                                                                                                        CheckBox_Sat5.Click
        If CheckBox_Sat1.Checked = True And _
           CheckBox_Sat2.Checked = True And _
           CheckBox_Sat3.Checked = True And _
           CheckBox_Sat4.Checked = True And _
           CheckBox_Sat5.Checked = True Then
            CheckBox_Sat0.Checked = True
        Else
            CheckBox_Sat0.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecking repetition clears the weekday grid and both repeat kinds. Clearing boxes raises
    ''' CheckBox_Array_CheckedChanged, which checks Week and Repeat again, so both are set back to
    ''' False after the clear; that is why Repeat is unchecked a second time.
    ''' </summary>
    Private Sub CheckBox_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Repeat.Click
        If CheckBox_Repeat.Checked = False Then
            Call CheckBox_Week_AllClear()
            CheckBox_ARepeat.Checked = False
            CheckBox_Week.Checked = False
            CheckBox_Repeat.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecks all 42 weekday boxes. Each box that was checked raises CheckedChanged, so callers
    ''' must reset the repeat boxes afterwards.
    ''' </summary>
    Private Sub CheckBox_Week_AllClear()
        Dim bol As Boolean = False
        CheckBox_Sun0.Checked = bol
        CheckBox_Sun1.Checked = bol
        CheckBox_Sun2.Checked = bol
        CheckBox_Sun3.Checked = bol
        CheckBox_Sun4.Checked = bol
        CheckBox_Sun5.Checked = bol
        CheckBox_Mon0.Checked = bol
        CheckBox_Mon1.Checked = bol
        CheckBox_Mon2.Checked = bol
        CheckBox_Mon3.Checked = bol
        CheckBox_Mon4.Checked = bol
        CheckBox_Mon5.Checked = bol

        CheckBox_Tue0.Checked = bol
        CheckBox_Tue1.Checked = bol
        CheckBox_Tue2.Checked = bol
        CheckBox_Tue3.Checked = bol
        CheckBox_Tue4.Checked = bol
        CheckBox_Tue5.Checked = bol

        CheckBox_Wed0.Checked = bol
        CheckBox_Wed1.Checked = bol
        CheckBox_Wed2.Checked = bol
        CheckBox_Wed3.Checked = bol
        CheckBox_Wed4.Checked = bol
        CheckBox_Wed5.Checked = bol

        CheckBox_Thu0.Checked = bol
        CheckBox_Thu1.Checked = bol
        CheckBox_Thu2.Checked = bol
        CheckBox_Thu3.Checked = bol
        CheckBox_Thu4.Checked = bol
        CheckBox_Thu5.Checked = bol

        CheckBox_Fri0.Checked = bol
        CheckBox_Fri1.Checked = bol
        CheckBox_Fri2.Checked = bol
        CheckBox_Fri3.Checked = bol
        CheckBox_Fri4.Checked = bol
        CheckBox_Fri5.Checked = bol

        CheckBox_Sat0.Checked = bol
        CheckBox_Sat1.Checked = bol
        CheckBox_Sat2.Checked = bol
        CheckBox_Sat3.Checked = bol
        CheckBox_Sat4.Checked = bol
        CheckBox_Sat5.Checked = bol
    End Sub
    ''' <summary>
    ''' ARepeat and Week exclude each other: checking either one checks Repeat and unchecks the
    ''' other. Unchecking ARepeat changes nothing else.
    ''' </summary>
    Private Sub CheckBox_ARepeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_ARepeat.Click
        If CheckBox_ARepeat.Checked = True Then
            CheckBox_Repeat.Checked = True
            CheckBox_Week.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ARepeat, seen from the weekly side; unchecking Week leaves the weekday boxes as
    ''' they are.
    ''' </summary>
    Private Sub CheckBox_Week_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Week.Click
        If CheckBox_Week.Checked = True Then
            CheckBox_Repeat.Checked = True
            CheckBox_ARepeat.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Shows dat_P as the first day of the repeat period, formatted with year, month, two-digit day
    ''' and short weekday name; the calendar click calls it with the picked day.
    ''' </summary>
    Private Sub Label_Set(ByVal dat_P As Date)
        Me.Label5.Text = Format(dat_P, "くり返し期間　yyyy年 M月dd日(ddd)　～")
    End Sub

    ''' <summary>
    ''' Keeps the start before the end when both are in the same hour of the same day. Example: hour
    ''' 9 for both, start minute 30 and end minute 15 moves the start to minute 14; an end minute of
    ''' 0 gives start 0 and end 1. bol_ComboBox makes the handlers raised by these changes exit at
    ''' once.
    ''' </summary>
    Private Sub ComboBox_StartHour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_StartHour.SelectedIndexChanged
        If bol_ComboBox Then Exit Sub
        bol_ComboBox = True
        If (Me.ComboBox_StartHour.SelectedIndex = Me.ComboBox_EndHour.SelectedIndex And _
            Me.ComboBox_EndDay.SelectedIndex = 0 And Me.ComboBox_StartMinute.SelectedIndex >= Me.ComboBox_EndMinute.SelectedIndex) Then
            If Me.ComboBox_EndMinute.SelectedIndex = 0 Then
                Me.ComboBox_StartMinute.SelectedIndex = 0
                Me.ComboBox_EndMinute.SelectedIndex = 1
            Else
                Me.ComboBox_StartMinute.SelectedIndex = Me.ComboBox_EndMinute.SelectedIndex - 1
            End If
        End If
        bol_ComboBox = False
        ' Called after the guard is released, so the data update is not skipped.
        Call ComboBox_StartTime_To_DataSet()
    End Sub

    ''' <summary>
    ''' No adjustment here; ComboBox_StartTime_To_DataSet pushes the end when it is no longer after
    ''' the start.
    ''' </summary>
    Private Sub ComboBox_StartMinute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_StartMinute.SelectedIndexChanged
        If bol_ComboBox Then Exit Sub
        Call ComboBox_StartTime_To_DataSet()
    End Sub

    ''' <summary>
    ''' Index 0 is the start's day and 1 the next day, as ComboBox_EndTime_To_DataSet adds it in
    ''' days.
    ''' </summary>
    Private Sub ComboBox_EndDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_EndDay.SelectedIndexChanged
        If bol_ComboBox Then Exit Sub
        Call ComboBox_EndTime_To_DataSet()
    End Sub

    ''' <summary>
    ''' The end-side mirror of the start hour handler: the end minute becomes start plus one.
    ''' Example: start minute 40 gives end 41; start 59 has no later minute, so start 58 and end 59
    ''' are used.
    ''' </summary>
    Private Sub ComboBox_EndHour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_EndHour.SelectedIndexChanged
        If bol_ComboBox Then Exit Sub
        bol_ComboBox = True
        If (Me.ComboBox_StartHour.SelectedIndex = Me.ComboBox_EndHour.SelectedIndex And _
            Me.ComboBox_EndDay.SelectedIndex = 0 And Me.ComboBox_StartMinute.SelectedIndex >= Me.ComboBox_EndMinute.SelectedIndex) Then
            If Me.ComboBox_StartMinute.SelectedIndex = 59 Then
                Me.ComboBox_StartMinute.SelectedIndex = 58
                Me.ComboBox_EndMinute.SelectedIndex = 59
            Else
                Me.ComboBox_EndMinute.SelectedIndex = Me.ComboBox_StartMinute.SelectedIndex + 1
            End If
        End If
        bol_ComboBox = False
        Call ComboBox_EndTime_To_DataSet()
    End Sub

    ''' <summary>
    ''' Like the start minute, this only recomputes; ComboBox_EndTime_To_DataSet moves an end that
    ''' is not after the start.
    ''' </summary>
    Private Sub ComboBox_EndMinute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_EndMinute.SelectedIndexChanged
        If bol_ComboBox Then Exit Sub
        Call ComboBox_EndTime_To_DataSet()
    End Sub

    ''' <summary>
    ''' Draws the prepared colour image at its own size; nothing is drawn while PBox_Color_img is
    ''' Nothing.
    ''' </summary>
    Private Sub PictureBox_Color_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Color.Paint
        If PBox_Color_img IsNot Nothing Then
            e.Graphics.DrawImage(PBox_Color_img, 0, 0, PBox_Color_img.Width, PBox_Color_img.Height)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while bol_G_FormLoad is set, both during loading and when the calendar click moves
    ''' the picker. A user change checks Repeat; setting Checked from code does not raise
    ''' CheckBox_Repeat_Click.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_Repeat.ValueChanged
        If bol_G_FormLoad Then
            Exit Sub
        End If
        If CheckBox_Repeat.Checked = False And bol_G_FormLoad = False Then
            CheckBox_Repeat.Checked = True
        End If
        ' A repeat end before the schedule's day is moved up to that day. This raises ValueChanged
        ' again, which then finds the date in range and changes nothing.
        If DateTimePicker_Repeat.Value.Date < dat_G_Cal Then
            DateTimePicker_Repeat.Value = dat_G_Cal.Date
        End If
    End Sub
    ''' <summary>
    ''' Asks first, with a stronger warning when repetition is on for kind 0, and does nothing on
    ''' Cancel. Unlike OK, it leaves bol_G_TimerAck alone and does not call TimeCheck.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim dat_Up As Date
        Dim int_S As Integer
        Dim int_UpdateMode As Integer = 0

        If Me.int_G_Kind = 0 And Me.CheckBox_Repeat.Checked Then
            int_S = MsgBox("スケジュールを削除しますか？" & vbCrLf & vbCrLf & "※くり返し設定されていたスケジュール全てが削除されます", MsgBoxStyle.OkCancel, "スケジュールの削除")
        Else
            int_S = MsgBox("スケジュールを１件削除しますか？", MsgBoxStyle.OkCancel, "スケジュールの削除")
        End If
        ' Read before the answer is known, but only the kind 0 path uses it.
        dat_Up = DateTimePicker_UpdateDate.Value.Date
        ' Cancel leaves everything unchanged.
        If int_S = MsgBoxResult.Ok Then
            ' Same registry save as in Button_OK_Click, done only after the user confirms.
            If CheckBox_Updatemethod.Visible Then '繰り返し用スケジュール更新[20131121]
                Dim regkey As Microsoft.Win32.RegistryKey
                regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
                If regkey Is Nothing Then
                    regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
                End If

                If CheckBox_Updatemethod.Checked Then
                    regkey.SetValue("Updatemethod", 1)
                    int_UpdateMode = 1
                Else
                    regkey.SetValue("Updatemethod", 0)
                End If
                regkey.Close()
            End If
            ' The note goes before the database rows, with the same second argument as in Cancel.
            If bol_Fusen Then
                Call Form_Start.Fusen_Delete(lng_G_Fusen_ID, int_G_Fusen_UnDelete, 0)
            End If
            If Me.int_G_Kind = 0 Then
                Dim lng_MaxRecCnt As Long

                ' The schedule row itself is deleted only when the call leaves lng_MaxRecCnt at 0.
                Call DB_Schedule_Unit_AllDelete(rs_S.Schedule_ID, int_UpdateMode, dat_Up, lng_MaxRecCnt)
                If lng_MaxRecCnt = 0 Then
                    Call DB_Schedule_Delete(rs_S.Schedule_ID)
                End If
            Else
                ' For other kinds only this unit goes, and the schedule row goes with it once its
                ' unit count reaches 0.
                Dim lng_UnitCount As Long

                Call DB_Schedule_Unit_Delete(rs_S.Unit_ID)
                Call DB_Schedule_Unit_Count(rs_S.Schedule_ID, lng_UnitCount)
                If lng_UnitCount = 0 Then
                    Call DB_Schedule_Delete(rs_S.Schedule_ID)
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Call Me.Close()
            If Form_Main.Visible Then Form_Main.Enabled = True
            Call All_ReDraw()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the calendar redraws it into PBoxCal_img0 through Draw_Cal_img; moves pass the
    ''' pointer to Cal_MouseMove, which works on the same image that the Paint handler copies to the
    ''' screen.
    ''' </summary>
    Private Sub PictureBox_Cal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.MouseLeave
        Call Draw_Cal_img(Me.int_G_CalMode, 1, Me.dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
    End Sub

    Private Sub PictureBox_Cal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseMove
        Call Cal_MouseMove(Me.int_G_CalMode, Me.dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)
    End Sub
    Private Sub PictureBox_Cal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Cal.Paint
        If PBoxCal_img0 IsNot Nothing Then
            e.Graphics.DrawImage(PBoxCal_img0, 0, 0, PBoxCal_img0.Width, PBoxCal_img0.Height)
        End If
    End Sub
    ''' <summary>
    ''' Stores a note position and size in rs_S and clears bol_Fusen. After this, OK no longer reads
    ''' the position from Form_Start, and none of OK, Cancel or Delete deletes the note.
    ''' </summary>
    Public Sub Fusen_Position(ByVal FPosition As Point, ByVal FSize As Point)
        Me.bol_Fusen = False
        Me.rs_S.FPoint = FPosition
        Me.rs_S.FSPoint = FSize
    End Sub

    Private Sub CheckBox_FusenSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_FusenSound.Click

    End Sub
    ''' <summary>
    ''' Any change to any weekday box, including changes made by code in the master, row and
    ''' AllClear handlers, selects weekly repetition and turns ARepeat off.
    ''' </summary>
    Private Sub CheckBox_Array_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        CheckBox_Sat5.CheckedChanged, CheckBox_Sat4.CheckedChanged, CheckBox_Sat3.CheckedChanged, CheckBox_Sat2.CheckedChanged, CheckBox_Sat1.CheckedChanged, CheckBox_Sat0.CheckedChanged, _
        CheckBox_Fri5.CheckedChanged, CheckBox_Fri4.CheckedChanged, CheckBox_Fri3.CheckedChanged, CheckBox_Fri2.CheckedChanged, CheckBox_Fri1.CheckedChanged, CheckBox_Fri0.CheckedChanged, _
        CheckBox_Thu5.CheckedChanged, CheckBox_Thu4.CheckedChanged, CheckBox_Thu3.CheckedChanged, CheckBox_Thu2.CheckedChanged, CheckBox_Thu1.CheckedChanged, CheckBox_Thu0.CheckedChanged, _
        CheckBox_Wed5.CheckedChanged, CheckBox_Wed4.CheckedChanged, CheckBox_Wed3.CheckedChanged, CheckBox_Wed2.CheckedChanged, CheckBox_Wed1.CheckedChanged, CheckBox_Wed0.CheckedChanged, _
        CheckBox_Tue5.CheckedChanged, CheckBox_Tue4.CheckedChanged, CheckBox_Tue3.CheckedChanged, CheckBox_Tue2.CheckedChanged, CheckBox_Tue1.CheckedChanged, CheckBox_Tue0.CheckedChanged, _
        CheckBox_Mon5.CheckedChanged, CheckBox_Mon4.CheckedChanged, CheckBox_Mon3.CheckedChanged, CheckBox_Mon2.CheckedChanged, CheckBox_Mon1.CheckedChanged, CheckBox_Mon0.CheckedChanged, _
        CheckBox_Sun5.CheckedChanged, CheckBox_Sun4.CheckedChanged, CheckBox_Sun3.CheckedChanged, CheckBox_Sun2.CheckedChanged, CheckBox_Sun1.CheckedChanged, CheckBox_Sun0.CheckedChanged

        If bol_G_Trace Then zlog("Dialog_EditSchedule2 CheckBox_Array_CheckedChanged")
        CheckBox_Week.Checked = True
        CheckBox_Repeat.Checked = True
        CheckBox_ARepeat.Checked = False
    End Sub

    ''' <summary>
    ''' The update date can only be edited while the update method is checked. OK and Delete read
    ''' the picker either way but pass it together with the update mode.
    ''' </summary>
    Private Sub CheckBox_Updatemethod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Updatemethod.CheckedChanged
        If CheckBox_Updatemethod.Checked Then
            DateTimePicker_UpdateDate.Enabled = True
        Else
            DateTimePicker_UpdateDate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reset needs set, because CheckBox_Fusen_Read ignores reset without set; unchecking reset
    ''' leaves set alone.
    ''' </summary>
    Private Sub CheckBox_FusenReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_FusenReset.Click
        If CheckBox_FusenReset.Checked Then
            CheckBox_FusenSet.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Reset follows set both ways, so checking set gives FCheck 3 until reset is unchecked;
    ''' checking set also turns the sound on.
    ''' </summary>
    Private Sub CheckBox_FusenSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_FusenSet.Click
        CheckBox_FusenReset.Checked = CheckBox_FusenSet.Checked
        If CheckBox_FusenSet.Checked Then
            CheckBox_FusenSound.Checked = True
        End If
    End Sub

    Private Sub CheckBox_Repeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Repeat.CheckedChanged

    End Sub

    ''' <summary>
    ''' The reverse of ComboBox_DateTime_Set for the start: the day stays, and the end is only
    ''' touched when it would no longer come after the start.
    ''' </summary>
    Private Sub ComboBox_StartTime_To_DataSet()
        ' The combo indices are used directly as hours and minutes on the start's existing day.
        ' Example: indices 9 and 30 give 09:30 on that day.
        rs_S.StartTime = rs_S.StartTime.Date.AddHours(ComboBox_StartHour.SelectedIndex).AddMinutes(ComboBox_StartMinute.SelectedIndex)
        ' Example: with the end at 10:00, a new start of 10:00 rereads the end combos and, if the
        ' end is still not later, makes it 10:01; ComboBox_EndTime_To_DataSet then draws the bar.
        If rs_S.EndTime <= rs_S.StartTime Then
            Call ComboBox_EndTime_To_DataSet()
        Else
            Call Draw_Cursor(PictureBox_TrackBar, rs_S.StartTime.Date)
        End If
    End Sub

    ''' <summary>
    ''' The end is read as the start day or the next day (ComboBox_EndDay) plus hour and minute. An
    ''' end not after the start becomes the start plus one minute, as the hour handlers do.
    ''' </summary>
    Private Sub ComboBox_EndTime_To_DataSet()
        ' Example: on start day D, end-day index 1, hour 2 and minute 0 give D+1 02:00.
        rs_S.EndTime = rs_S.StartTime.Date.AddDays(ComboBox_EndDay.SelectedIndex).AddHours(ComboBox_EndHour.SelectedIndex).AddMinutes(ComboBox_EndMinute.SelectedIndex)
        If rs_S.EndTime <= rs_S.StartTime Then
            ' The one-minute end is written back to the combo boxes through ComboBox_DateTime_Set,
            ' so form and record agree.
            rs_S.EndTime = rs_S.StartTime.AddMinutes(1)
            Call ComboBox_DateTime_Set()
        End If
        Call Draw_Cursor(PictureBox_TrackBar, rs_S.StartTime.Date)
    End Sub

    ''' <summary>
    ''' A day picked on the calendar moves the schedule there with its time of day and length. The
    ''' repeat end is kept on or after it without the picker switching repetition on.
    ''' </summary>
    Private Sub PictureBox_Cal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseClick
        Dim int_Day As Integer
        ' The length is taken before the click changes anything, so it survives the move.
        Dim ts As TimeSpan = rs_S.EndTime.Subtract(rs_S.StartTime)

        Call Cal_MouseClick(0, int_G_CalMode, int_Day, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)
        ' int_Day stays 0 when the click hit no day, and then rs_S is left unchanged.
        If int_Day <> 0 Then
            ' Example: 09:30 to 11:00 moved to day D becomes D 09:30 to D 11:00, keeping the 90
            ' minutes.
            rs_S.StartTime = dat_G_Cal.Date.Add(rs_S.StartTime.TimeOfDay)
            rs_S.EndTime = rs_S.StartTime.Add(ts)
            If int_G_Kind = 0 Then
                Call Label_Set(dat_G_Cal)
                If DateTimePicker_Repeat.Value.Date < dat_G_Cal Then
                    ' The flag makes DateTimePicker1_ValueChanged exit at once for this change.
                    bol_G_FormLoad = True
                    DateTimePicker_Repeat.Value = dat_G_Cal
                    bol_G_FormLoad = False
                End If
            End If
            Call Draw_Cursor(PictureBox_TrackBar, rs_S.StartTime.Date)
        End If
    End Sub

    ''' <summary>
    ''' Dragging with the left button moves the start marker (its right edge is the start), the end
    ''' marker (its left edge is the end; the lower row is the next day) or the bar, which moves
    ''' the start and keeps the length. Times go in 10-minute steps on the start's day, and the
    ''' start stays before the end. The first move with the button held picks what is dragged.
    ''' </summary>
    Private Sub PictureBox_TrackBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_TrackBar.MouseMove
        ' Static, so the offset taken on the first move of a drag is kept for the later moves of
        ' the same drag.
        Static int_Off As Integer
        ' Pixels per hour across the area between the two markers. Example: a width of 700 and
        ' markers 60 wide give (700 - 60 - 60 - 4) / 24 = 24.
        Dim sng_H As Single = (PBox_img.Width - CursorStart.DX - CursorEnd.DX - 4) / 24
        Dim int_Min As Integer
        Dim dat_New As Date

        ' Any move without the left button ends a drag by clearing all hit flags, so the next
        ' press tests again.
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            bol_HitCursorStart = False
            bol_HitCursorEnd = False
            bol_HitCursorBody0 = False
            bol_HitCursorBody1 = False
            Exit Sub
        End If
        ' Hit tests run only at the start of a drag; afterwards the pointer may leave the part and
        ' the drag goes on.
        If Not (bol_HitCursorStart Or bol_HitCursorEnd Or bol_HitCursorBody0 Or bol_HitCursorBody1) Then
            ' The markers are drawn over the bar, so they are tried first.
            bol_HitCursorStart = New Rectangle(CursorStart.X, CursorStart.Y, CursorStart.DX, CursorStart.DY).Contains(e.Location)
            bol_HitCursorEnd = Not bol_HitCursorStart And New Rectangle(CursorEnd.X, CursorEnd.Y, CursorEnd.DX, CursorEnd.DY).Contains(e.Location)
            bol_HitCursorBody0 = Not (bol_HitCursorStart Or bol_HitCursorEnd) And New Rectangle(CursorBody0.X, CursorBody0.Y, CursorBody0.DX, CursorBody0.DY).Contains(e.Location)
            bol_HitCursorBody1 = Not (bol_HitCursorStart Or bol_HitCursorEnd Or bol_HitCursorBody0) And New Rectangle(CursorBody1.X, CursorBody1.Y, CursorBody1.DX, CursorBody1.DY).Contains(e.Location)
            If Not (bol_HitCursorStart Or bol_HitCursorEnd Or bol_HitCursorBody0 Or bol_HitCursorBody1) Then Exit Sub
            ' The distance from the pointer to the line it drags, so the line does not jump.
            If bol_HitCursorEnd Then
                int_Off = CursorEnd.X - e.X
            Else
                int_Off = CursorStart.X + CursorStart.DX - e.X
            End If
        End If
        ' The line is at CursorStart.DX plus hours times sng_H. Example: 22.9 px per hour and a
        ' line at 60 + 206 give 9 h, so 540 minutes.
        int_Min = CInt((e.X + int_Off - CursorStart.DX) / sng_H * 6) * 10
        If int_Min < 0 Then int_Min = 0
        If bol_HitCursorEnd Then
            ' The end may reach 1440, midnight after the start's day; the start and the bar stop
            ' at 1430 below.
            If int_Min > 1440 Then int_Min = 1440
            dat_New = rs_S.StartTime.Date.AddMinutes(int_Min)
            ' Below the middle between the two rows (y 28 and 42) is the next day.
            If e.Y > 35 Then dat_New = dat_New.AddDays(1)
            ' An end that would not come after the start is ignored and the old end stays.
            If dat_New > rs_S.StartTime Then rs_S.EndTime = dat_New
        Else
            If int_Min > 1430 Then int_Min = 1430
            dat_New = rs_S.StartTime.Date.AddMinutes(int_Min)
            If bol_HitCursorStart Then
                ' A start that would reach the end is ignored.
                If dat_New < rs_S.EndTime Then rs_S.StartTime = dat_New
            Else
                ' The new end is taken from the old start before StartTime is overwritten; in the
                ' other order the length would be lost.
                rs_S.EndTime = dat_New.Add(rs_S.EndTime.Subtract(rs_S.StartTime))
                rs_S.StartTime = dat_New
            End If
        End If
        ' Every drag step updates the combo boxes and redraws the bar.
        Call ComboBox_DateTime_Set()
        Call Draw_Cursor(PictureBox_TrackBar, rs_S.StartTime.Date)
    End Sub
End Class
