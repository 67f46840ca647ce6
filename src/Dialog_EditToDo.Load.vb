Imports Microsoft.Win32

Partial Public Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors the disabling block at the end of Load, checking each window's visibility at close
    ''' time.
    ''' </summary>
    Private Sub Dialog_EditToDo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.DialogResult = DialogResult.Cancel

        If Form_Main.Visible = True Then Form_Main.Enabled = True
        If Form_Schedule.Visible = True Then Form_Schedule.Enabled = True
        If Form_ToDo.Visible = True Then Form_ToDo.Enabled = True
        If Dialog_Schedule_List.Visible = True Then Dialog_Schedule_List.Enabled = True
        If Dialog_ToDo_List.Visible = True Then Dialog_ToDo_List.Enabled = True

    End Sub

    ''' <summary>
    ''' Everything here reads shared state set by ShowDialog: lng_G_ID, int_G_Kind, rs_T,
    ''' dat_G_UpdateDate and int_G_Updatemethod.
    ''' </summary>
    Private Sub Dialog_EditToDo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim col_B As Color = Color.AliceBlue
        bol_G_FormLoad = True
        If bol_G_Trace = True Then zlog("Dialog_EditToDo_Load Start")

        'ID=0の場合は削除不能
        If lng_G_ID = 0 Then
            ' ShowDialog only reads a stored record when the ID is above zero, so a zero ID has
            ' nothing to delete.
            Button_Delete.Visible = False
        End If

        '位置調整
        Dim P As Point
        ' Keeps the form inside the working area. With an area width of 1920, a form width of 400
        ' and X = 1700, the right edge would be 2100, so X becomes 1520. The right and bottom
        ' checks run first, so a form larger than the area ends up pinned to the left or top.
        P = Me.Location
        If P.X + Me.Width >= My.Computer.Screen.WorkingArea.Width Then P.X = My.Computer.Screen.WorkingArea.Width - Me.Width
        If P.Y + Me.Height >= My.Computer.Screen.WorkingArea.Height Then P.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
        If P.X < My.Computer.Screen.WorkingArea.Left Then P.X = My.Computer.Screen.WorkingArea.Left
        If P.Y < My.Computer.Screen.WorkingArea.Top Then P.Y = My.Computer.Screen.WorkingArea.Top
        Me.Location = P

        ' This must run before Repeat_CheckBox_Set and ComboBox_Priority_Set, because they set
        ' SelectedIndex on the items it adds.
        ComboBox_Init()

        '色設定
        Draw_ColorPalet(PictureBox_Color, rs_T.BackColor, -1)
        Color_Tran(rs_T.BackColor, col_B)
        Color_Tran(col_B, col_B)
        TextBox_Memo.Text = rs_T.Memo
        TextBox_Memo.BackColor = col_B

        ' Kind 0 fills the repeat panel. Other kinds hide it and shrink the form around the
        ' calendar. With a calendar top of 200 and a height of 180, the form becomes 450 high, OK
        ' and Cancel move to 390, and Delete moves to 350 under Cancel.
        If int_G_Kind = 0 Then
            DateTimePicker_Repeat.Format = DateTimePickerFormat.Custom
            DateTimePicker_Repeat.CustomFormat = "yyyy年M月dd日(ddd)"
            ' For a new entry, ShowDialog has already set RepeatEndDate to the pick-up date. The
            ' value is set again in Repeat_CheckBox_Set and raised to the calendar date near the
            ' end of Load.
            DateTimePicker_Repeat.Value = rs_T.RepeatEndDate
            Label_Set(rs_T.StartTime.Date)

            Repeat_CheckBox_Set(rs_T)
        Else
            Panel1.Visible = False
            Me.Height = PictureBox_Cal.Top + PictureBox_Cal.Height + 70
            Button_OK.Top = PictureBox_Cal.Top + PictureBox_Cal.Height + 10
            Button_Cancel.Top = PictureBox_Cal.Top + PictureBox_Cal.Height + 10
            Button_Delete.Top = PictureBox_Cal.Top + PictureBox_Cal.Height - 30
            Button_Delete.Left = Button_Cancel.Left
        End If

        ComboBox_Priority_Set(rs_T.Priority)
        If rs_T.ToDo_Shift > 0 Then
            CheckBox_ToDo_Shift.Checked = True
        Else
            CheckBox_ToDo_Shift.Checked = False
        End If

        ' In carry-over mode, ShowDialog has replaced StartTime with the pick-up date, so the
        ' calendar opens on that day.
        dat_G_Cal = rs_T.StartTime.Date
        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)

        ' Disabling the other visible windows makes the modeless dialog behave like a modal one
        ' until FormClosed re-enables them.
        If Form_Main.Visible = True Then Form_Main.Enabled = False
        If Form_Schedule.Visible = True Then Form_Schedule.Enabled = False
        If Form_ToDo.Visible = True Then Form_ToDo.Enabled = False
        If Dialog_Schedule_List.Visible = True Then Dialog_Schedule_List.Enabled = False
        If Dialog_ToDo_List.Visible = True Then Dialog_ToDo_List.Enabled = False

        DateTimePicker_UpdateDate.Format = DateTimePickerFormat.Custom
        DateTimePicker_UpdateDate.CustomFormat = "yyyy年M月dd日(ddd)"
        ' This is the pick-up date with its time removed, which ShowDialog stored.
        DateTimePicker_UpdateDate.Value = dat_G_UpdateDate

        '最前面に表示
        Me.TopMost = True
        ' Turning TopMost on and then off brings the dialog to the front without leaving it above
        ' other windows.
        Me.TopMost = False

        'IME ON/OFF
        If int_G_IME_Mode = 1 Then
            TextBox_Memo.ImeMode = ImeMode.Hiragana
        Else
            TextBox_Memo.ImeMode = ImeMode.NoControl
        End If
        '入力カーソルをTextBoxの一番右に
        TextBox_Memo.Select(100000, 0)

        '更新チェックボックス
        If lng_G_ID > 0 And int_G_Kind = 0 And CheckBox_Repeat.Checked = True Then
            Panel_UpdateDate.Visible = True
            If int_G_Updatemethod = 1 Then
                CheckBox_Updatemethod.Checked = True
                DateTimePicker_UpdateDate.Enabled = True
            Else
                CheckBox_Updatemethod.Checked = False
                DateTimePicker_UpdateDate.Enabled = False
            End If
        Else
            Panel_UpdateDate.Visible = False
        End If

        ' The repeat end is never earlier than the calendar date. An end of 3 March with a
        ' calendar date of 10 March becomes 10 March. This also runs for the other kinds, where
        ' the picker is hidden.
        If DateTimePicker_Repeat.Value.Date < dat_G_Cal Then
            DateTimePicker_Repeat.Value = dat_G_Cal
        End If

        bol_G_FormLoad = False

        If bol_G_Trace = True Then zlog("Dialog_EditToDo_Load End")
    End Sub

    ''' <summary>
    ''' Maps a stored priority to a list index. A value that matches none of the four constants
    ''' selects index 4, the "なし" item.
    ''' </summary>
    Private Sub ComboBox_Priority_Set(ByVal lng_Prioritey As Long)

        Select Case lng_Prioritey
            Case int_GConst_PriorityA
                ComboBox_Priority.SelectedIndex = 0
            Case int_GConst_PriorityB
                ComboBox_Priority.SelectedIndex = 1
            Case int_GConst_PriorityC
                ComboBox_Priority.SelectedIndex = 2
            Case int_GConst_PriorityD
                ComboBox_Priority.SelectedIndex = 3
            Case Else
                ComboBox_Priority.SelectedIndex = 4
        End Select

    End Sub
    ''' <summary>
    ''' This is the reverse of ComboBox_Priority_Set, written through ByRef into the caller's
    ''' variable. Index 4 gives int_GConst_PriorityBase. With no selection (-1), no case matches and
    ''' the variable is left unchanged.
    ''' </summary>
    Private Sub Priority_Set(ByRef lng_Prioritey As Long)

        Select Case ComboBox_Priority.SelectedIndex
            Case 0
                lng_Prioritey = int_GConst_PriorityA
            Case 1
                lng_Prioritey = int_GConst_PriorityB
            Case 2
                lng_Prioritey = int_GConst_PriorityC
            Case 3
                lng_Prioritey = int_GConst_PriorityD
            Case 4
                lng_Prioritey = int_GConst_PriorityBase
        End Select

    End Sub
    ''' <summary>
    ''' Clearing first means a repeated load does not duplicate items. bol_ComboBox is True only
    ''' while the lists are rebuilt.
    ''' </summary>
    Private Sub ComboBox_Init()

        bol_ComboBox = True

        '定期コンボボックス
        ComboBox_ARepeat.Items.Clear()
        ' Index order 0 to 3 is day, week, month, year; Repeat_CheckBox_Set puts rs.Unit directly
        ' into this index.
        ComboBox_ARepeat.Items.Add("日ごとにくり返し")
        ComboBox_ARepeat.Items.Add("週ごとにくり返し")
        ComboBox_ARepeat.Items.Add("月ごとにくり返し")
        ComboBox_ARepeat.Items.Add("年ごとにくり返し")
        ComboBox_ARepeat.SelectedIndex = 0

        '優先度
        ComboBox_Priority.Items.Clear()
        ComboBox_Priority.Items.Add("A")
        ComboBox_Priority.Items.Add("B")
        ComboBox_Priority.Items.Add("C")
        ComboBox_Priority.Items.Add("D")
        ComboBox_Priority.Items.Add("なし")
        ComboBox_Priority.SelectedIndex = 4

        bol_ComboBox = False
    End Sub


    ''' <summary>
    ''' Draws ten swatches from col_BC in a grid of 5 columns by 2 rows, with i running from 0 to 9
    ''' row by row. The previous bitmap is disposed before it is replaced. The swatch whose RGB
    ''' matches col_B, ignoring alpha, gets a blue frame, and swatch N gets a gray one; Load passes
    ''' -1, so it gets no gray frame.
    ''' </summary>
    Private Sub Draw_ColorPalet(ByVal PBox As PictureBox, ByVal col_B As Color, ByVal N As Integer)
        Dim col_F As Color
        Dim G As Graphics
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim W_Width As Single
        Dim W_Height As Single

        If PBox_Color_img IsNot Nothing Then PBox_Color_img.Dispose()
        PBox_Color_img = New Bitmap(PBox.Width, PBox.Height)
        G = System.Drawing.Graphics.FromImage(PBox_Color_img)
        ' For a 104×44 box, each cell is 20×20. Cell k=1, j=0 is filled at (24,4) with size 14×14
        ' and framed at (22,2) with size 18×18; Int truncates any fractional sizes.
        W_Width = (PBox_Color_img.Width - 4) / 5
        W_Height = (PBox_Color_img.Height - 4) / 2

        i = 0
        For j = 0 To 1
            For k = 0 To 4
                'パレット描画
                Color_Tran(col_BC(i), col_F)
                Dim br As New SolidBrush(col_F)
                G.FillRectangle(br, k * W_Width + 4, j * W_Height + 4, Int(W_Width - 6), Int(W_Height - 6))
                br.Dispose()
                '標準色は囲う
                If col_BC(i).R = col_B.R And col_BC(i).G = col_B.G And col_BC(i).B = col_B.B Then
                    G.DrawRectangle(Pens.Blue, k * W_Width + 2, j * W_Height + 2, Int(W_Width - 2), Int(W_Height - 2))
                End If
                If i = N Then
                    G.DrawRectangle(Pens.Gray, k * W_Width + 2, j * W_Height + 2, Int(W_Width - 2), Int(W_Height - 2))
                End If
                i = i + 1
            Next k
        Next j
        G.Dispose()
        ' Invalidate makes the box repaint after the new bitmap is drawn.
        PBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Copies the repeat fields of rs into the checkboxes. The month and weekday boxes are only
    ''' ever set to True here, so any box not named by a bit keeps its earlier state.
    ''' </summary>
    Private Sub Repeat_CheckBox_Set(ByVal rs As rs_Schedule)
        Dim W_Month As Long
        Dim W_Sun As Long
        Dim W_Mon As Long
        Dim W_Tue As Long
        Dim W_Wed As Long
        Dim W_Thu As Long
        Dim W_Fri As Long
        Dim W_Sat As Long

        '定期のときの処理 rsが0の場合解除

        If rs.SRepeatCheck > 0 Then
            CheckBox_Repeat.Checked = True
        Else
            CheckBox_Repeat.Checked = False
        End If
        DateTimePicker_Repeat.Value = rs.RepeatEndDate

        '定期のときの処理
        If rs.ARepeatCheck > 0 Then
            CheckBox_ARepeat.Checked = True
        Else
            CheckBox_ARepeat.Checked = False
        End If
        TextBox_ARepeat.Text = rs.Cycle
        ' A Unit outside 0 to 3 other than -1 makes SelectedIndex throw
        ' ArgumentOutOfRangeException.
        ComboBox_ARepeat.SelectedIndex = rs.Unit

        If rs.WeekCheck > 0 Then
            CheckBox_Week.Checked = True
        Else
            CheckBox_Week.Checked = False
        End If


        '月
        W_Month = rs.WeekMonth
        If W_Month And 1 Then
            CheckBox_M1.Checked = True
        End If
        If W_Month And 2 Then
            CheckBox_M2.Checked = True
        End If
        If W_Month And 4 Then
            CheckBox_M3.Checked = True
        End If
        If W_Month And 8 Then
            CheckBox_M4.Checked = True
        End If
        If W_Month And 16 Then
            CheckBox_M5.Checked = True
        End If
        If W_Month And 32 Then
            CheckBox_M6.Checked = True
        End If
        If W_Month And 64 Then
            CheckBox_M7.Checked = True
        End If
        If W_Month And 128 Then
            CheckBox_M8.Checked = True
        End If
        If W_Month And 256 Then
            CheckBox_M9.Checked = True
        End If
        If W_Month And 512 Then
            CheckBox_M10.Checked = True
        End If
        If W_Month And 1024 Then
            CheckBox_M11.Checked = True
        End If
        If W_Month And 2048 Then
            CheckBox_M12.Checked = True
        End If
        If W_Month = 4095 Then
            CheckBox_M0.Checked = True
        End If

        '曜日
        W_Sun = rs.Sun
        If W_Sun And 1 Then
            CheckBox_Sun1.Checked = True
        End If
        If W_Sun And 2 Then
            CheckBox_Sun2.Checked = True
        End If
        If W_Sun And 4 Then
            CheckBox_Sun3.Checked = True
        End If
        If W_Sun And 8 Then
            CheckBox_Sun4.Checked = True
        End If
        If W_Sun And 16 Then
            CheckBox_Sun5.Checked = True
        End If
        If W_Sun = 31 Then
            CheckBox_Sun0.Checked = True
        End If

        W_Mon = rs.Mon
        If W_Mon And 1 Then
            CheckBox_Mon1.Checked = True
        End If
        If W_Mon And 2 Then
            CheckBox_Mon2.Checked = True
        End If
        If W_Mon And 4 Then
            CheckBox_Mon3.Checked = True
        End If
        If W_Mon And 8 Then
            CheckBox_Mon4.Checked = True
        End If
        If W_Mon And 16 Then
            CheckBox_Mon5.Checked = True
        End If
        If W_Mon = 31 Then
            CheckBox_Mon0.Checked = True
        End If

        W_Tue = rs.Tue
        If W_Tue And 1 Then
            CheckBox_Tue1.Checked = True
        End If
        If W_Tue And 2 Then
            CheckBox_Tue2.Checked = True
        End If
        If W_Tue And 4 Then
            CheckBox_Tue3.Checked = True
        End If
        If W_Tue And 8 Then
            CheckBox_Tue4.Checked = True
        End If
        If W_Tue And 16 Then
            CheckBox_Tue5.Checked = True
        End If
        If W_Tue = 31 Then
            CheckBox_Tue0.Checked = True
        End If

        W_Wed = rs.Wed
        If W_Wed And 1 Then
            CheckBox_Wed1.Checked = True
        End If
        If W_Wed And 2 Then
            CheckBox_Wed2.Checked = True
        End If
        If W_Wed And 4 Then
            CheckBox_Wed3.Checked = True
        End If
        If W_Wed And 8 Then
            CheckBox_Wed4.Checked = True
        End If
        If W_Wed And 16 Then
            CheckBox_Wed5.Checked = True
        End If
        If W_Wed = 31 Then
            CheckBox_Wed0.Checked = True
        End If

        W_Thu = rs.Thu
        If W_Thu And 1 Then
            CheckBox_Thu1.Checked = True
        End If
        If W_Thu And 2 Then
            CheckBox_Thu2.Checked = True
        End If
        If W_Thu And 4 Then
            CheckBox_Thu3.Checked = True
        End If
        If W_Thu And 8 Then
            CheckBox_Thu4.Checked = True
        End If
        If W_Thu And 16 Then
            CheckBox_Thu5.Checked = True
        End If
        If W_Thu = 31 Then
            CheckBox_Thu0.Checked = True
        End If

        W_Fri = rs.Fri
        If W_Fri And 1 Then
            CheckBox_Fri1.Checked = True
        End If
        If W_Fri And 2 Then
            CheckBox_Fri2.Checked = True
        End If
        If W_Fri And 4 Then
            CheckBox_Fri3.Checked = True
        End If
        If W_Fri And 8 Then
            CheckBox_Fri4.Checked = True
        End If
        If W_Fri And 16 Then
            CheckBox_Fri5.Checked = True
        End If
        If W_Fri = 31 Then
            CheckBox_Fri0.Checked = True
        End If

        W_Sat = rs.Sat
        If W_Sat And 1 Then
            CheckBox_Sat1.Checked = True
        End If
        If W_Sat And 2 Then
            CheckBox_Sat2.Checked = True
        End If
        If W_Sat And 4 Then
            CheckBox_Sat3.Checked = True
        End If
        If W_Sat And 8 Then
            CheckBox_Sat4.Checked = True
        End If
        If W_Sat And 16 Then
            CheckBox_Sat5.Checked = True
        End If
        If W_Sat = 31 Then
            CheckBox_Sat0.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' This overload takes its own parameters and calls Show, so it returns at once without a
    ''' DialogResult. It opens the key str_G_Reg &amp; lng_G_Ver for writing, creating it if it is
    ''' missing, and reads Updatemethod with a default of 0.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal int_Kind As Integer, ByVal lng_ID As Long, ByVal dat_PickUp As Date, ByVal lng_Display_Order As Long, ByVal int_ToDo_Check As Integer, ByVal dat_ToDoBaseDate As Date, ByVal SLocation As System.Drawing.Point)
        Dim cc As RegistryKey
        cc = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If cc Is Nothing Then cc = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        int_G_Updatemethod = cc.GetValue("Updatemethod", 0)
        cc.Close()
        int_G_Kind = int_Kind
        lng_G_ID = lng_ID
        lng_G_Display_Order = lng_Display_Order
        int_G_ToDo_Check = int_ToDo_Check
        ' The time is removed so that the carry-over test compares whole days.
        dat_G_ToDoBaseDate = dat_ToDoBaseDate.Date
        ' Load puts this into DateTimePicker_UpdateDate, so it must be a real date.
        dat_G_UpdateDate = dat_PickUp.Date
        'データ初期化
        rs_T.Clear()
        rs_T.ToDo_Mode = 1
        If int_G_Kind = 0 Then
            ' The ID goes into the field that matches the kind before DB_Schedule_Read runs.
            rs_T.Schedule_ID = lng_ID
        Else
            rs_T.Unit_ID = lng_ID
        End If
        If lng_ID > 0 Then
            Call DB_Schedule_Read(int_G_Kind, rs_T)
            bol_G_TanpinToDo_Editting = True
            '繰越ToDo：基準日が表示日より前（くり返し全体は除く）
            bol_G_KurikoshiMode = dat_G_ToDoBaseDate < dat_PickUp.Date And (int_G_Kind <> 0 Or rs_T.SRepeatCheck = 0)
            If bol_G_KurikoshiMode Then
                ' The Schedule row keeps the first date; the ToDo stays on the day it was carried to.
                rs_T.StartTime = dat_PickUp.Date
                rs_T.EndTime = dat_PickUp.Date
            End If
        Else
            '新規登録時
            ' A new ToDo starts unticked at the end of its day, whatever ToDo the menu was opened on.
            lng_G_Display_Order = 0
            int_G_ToDo_Check = 0
            rs_T.StartTime = dat_PickUp.Date
            rs_T.EndTime = dat_PickUp.Date
            rs_T.RepeatEndDate = dat_PickUp.Date
        End If
        ' Load later clamps this location into the screen's working area.
        Me.Location = SLocation
        ' Modeless: Load disables the other windows and FormClosed enables them again.
        Me.Show()
    End Sub

End Class
