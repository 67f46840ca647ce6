Imports Microsoft.Win32

Partial Public Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closing by any route reports Cancel and enables again each window that Load disabled.
    ''' </summary>
    Private Sub Dialog_EditSchedule2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        If Form_Main.Visible Then Form_Main.Enabled = True
        If Form_Schedule.Visible Then Form_Schedule.Enabled = True
        If Form_ToDo.Visible Then Form_ToDo.Enabled = True
        If Dialog_Schedule_List.Visible Then Dialog_Schedule_List.Enabled = True
        If Dialog_ToDo_List.Visible Then Dialog_ToDo_List.Enabled = True
    End Sub

    ''' <summary>
    ''' Calls Show rather than a modal show, so it returns at once; other windows are blocked by
    ''' disabling them in Load instead.
    ''' </summary>
    Public Sub ShowDialog(ByVal int_Kind As Integer, ByVal lng_ID As Long, ByVal dat_PickUp As Date, ByVal SLocation As System.Drawing.Point)
        Dim col As Color = col_BC(5)
        If bol_G_Trace = True Then Call zlog("Dialog_EditSchedule2 ShowDialog Start")
        Dim int_Min As Integer
        Dim lng_Color As Long, cc As RegistryKey
        cc = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If cc Is Nothing Then cc = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        ' The stored value is a Win32 BGR integer, and the default is the Win32 form of col_BC(5).
        lng_Color = cc.GetValue("Schedule_Color", (System.Drawing.ColorTranslator.ToWin32(col_BC(5))))
        ' Only values in the 24-bit range replace the default colour; anything outside it leaves
        ' col as col_BC(5).
        If (&H0& <= lng_Color And lng_Color <= &HFFFFFF) Then
            col = System.Drawing.ColorTranslator.FromWin32(lng_Color)
        End If
        ' Missing value gives 0; Load checks for 1 to tick CheckBox_Updatemethod.
        int_G_Updatemethod = cc.GetValue("Updatemethod", 0)
        cc.Close()
        int_G_Kind = int_Kind
        lng_G_ID = lng_ID
        ' Rounds the minute down to a multiple of ten and drops the seconds, e.g. 9:47:30 gives
        ' Int(4.7)*10 = 40, so the time becomes 9:40:00.
        int_Min = Int(dat_PickUp.Minute / 10) * 10
        dat_PickUp = New Date(dat_PickUp.Year, dat_PickUp.Month, dat_PickUp.Day, dat_PickUp.Hour, int_Min, 0)
        dat_G_UpdateDate = dat_PickUp.Date
        'データ初期化
        rs_S.Clear()
        ' Kind 0 keys the record by Schedule_ID, and any other kind keys it by Unit_ID.
        If int_G_Kind = 0 Then
            '予定関連の場合
            rs_S.Schedule_ID = lng_ID
        Else
            'ToDo関連の場合
            rs_S.Unit_ID = lng_ID
        End If
        ' An ID of 0 or less is treated as a new entry and gets default values instead of a
        ' database read.
        If lng_ID > 0 Then
            Call DB_Schedule_Read(int_G_Kind, rs_S)
        Else
            '新規登録時
            rs_S.StartTime = dat_PickUp
            rs_S.RepeatEndDate = dat_PickUp
            rs_S.CheckedTime = #1/1/1900#
            ' With a start of 9:40 the defaults are an end of 10:40 and both alarms at 9:35, which
            ' Load later shows as 5 minutes.
            rs_S.EndTime = dat_PickUp.AddHours(1)
            rs_S.AlarmTime1 = dat_PickUp.AddMinutes(-5)
            rs_S.AlarmTime2 = dat_PickUp.AddMinutes(-5)
            rs_S.BackColor = col
        End If
        Me.Location = SLocation
        Me.Show()
        If bol_G_Trace = True Then Call zlog("Dialog_EditSchedule2 ShowDialog End")
    End Sub

    Private Sub Dialog_EditSchedule2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays True while the controls are being filled and is cleared at the end of Load.
        bol_G_FormLoad = True
        If bol_G_Trace = True Then Call zlog("Dialog_EditSchedule2_Load Start")
        If lng_G_ID = 0 Then
            Button_Delete.Visible = False
        End If
        Dim col As Color
        Dim setLocation As System.Drawing.Point = Me.Location
        ' The right and bottom edges are pulled inside the working area first, e.g. with a width
        ' of 1920 and a form 400 wide, X = 1700 becomes 1520. The left and top checks run
        ' afterwards, so they win when the form is larger than the screen.
        If setLocation.X + Me.Width >= My.Computer.Screen.WorkingArea.Width Then
            setLocation.X = My.Computer.Screen.WorkingArea.Width - Me.Width
        End If
        If setLocation.Y + Me.Height >= My.Computer.Screen.WorkingArea.Height Then
            setLocation.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
        End If
        If setLocation.X < My.Computer.Screen.WorkingArea.Left Then
            setLocation.X = My.Computer.Screen.WorkingArea.Left
        End If
        If setLocation.Y < My.Computer.Screen.WorkingArea.Top Then
            setLocation.Y = My.Computer.Screen.WorkingArea.Top
        End If
        Me.Location = setLocation

        Call ComboBox_Init()
        Call Cursor_Init()
        Call ComboBox_DateTime_Set()
        Call Draw_Cursor(Me.PictureBox_TrackBar, rs_S.StartTime.Date())
        Call Draw_ColorPalet(Me.PictureBox_Color, rs_S.BackColor, -1)
        Call CheckBox_Fusen_Set(rs_S.FCheck)
        If rs_S.AlarmSound1 = 0 Then
            Me.CheckBox_FusenSound.Checked = False
        Else
            Me.CheckBox_FusenSound.Checked = True
        End If
        Call Color_Tran(rs_S.BackColor, col)
        Call Color_Tran(col, col)
        Me.TextBox_Memo.BackColor = col
        Me.TextBox_Memo.Text = rs_S.Memo
        If int_G_Kind = 0 Then
            Me.DateTimePicker_Repeat.Format = DateTimePickerFormat.Custom
            Me.DateTimePicker_Repeat.CustomFormat = "yyyy年M月dd日(ddd)"
            Me.DateTimePicker_Repeat.Value = rs_S.RepeatEndDate
            Call Label_Set(rs_S.StartTime.Date)
            Call Repeat_CheckBox_Set(rs_S)
        Else
            Me.Panel1.Visible = False
            Me.Height = (Me.PictureBox_TrackBar.Top + Me.PictureBox_TrackBar.Height) + 70
            Me.Button_OK.Top = (Me.PictureBox_TrackBar.Top + Me.PictureBox_TrackBar.Height) + 10
            Me.Button_Cancel.Top = (Me.PictureBox_TrackBar.Top + Me.PictureBox_TrackBar.Height) + 10
            Me.Button_Delete.Top = (Me.PictureBox_TrackBar.Top + Me.PictureBox_TrackBar.Height) + 10
            Me.Button_Delete.Left = Me.Button_OK.Left - Me.Button_Delete.Width - 20
        End If
        dat_G_Cal = rs_S.StartTime.Date
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, Me.PictureBox_Cal, PBoxCal_img0)
        Dim int_Min2 As Integer
        Dim ts As TimeSpan
        ts = rs_S.StartTime.Subtract(rs_S.AlarmTime1)
        ' Whole minutes from alarm to start, ignoring seconds; the value is positive when the
        ' alarm comes before the start.
        int_Min2 = ts.Minutes + ts.Hours * 60 + ts.Days * 60 * 24
        Me.TextBox_Fusen.Text = CStr(int_Min2)
        ' These windows stay disabled until FormClosed enables them again.
        If Form_Main.Visible Then Form_Main.Enabled = False
        If Form_Schedule.Visible Then Form_Schedule.Enabled = False
        If Form_ToDo.Visible Then Form_ToDo.Enabled = False
        If Dialog_Schedule_List.Visible Then Dialog_Schedule_List.Enabled = False
        If Dialog_ToDo_List.Visible Then Dialog_ToDo_List.Enabled = False

        DateTimePicker_UpdateDate.Format = DateTimePickerFormat.Custom
        DateTimePicker_UpdateDate.CustomFormat = "yyyy年M月dd日(ddd)"
        'dat_G_UpdateDateの値が日付型ではないと、クリアで1900/1/1となり、
        'FormのDateTimePickerの初期値では MinDate より小さい日付であるため、Errorになります。
        DateTimePicker_UpdateDate.Value = dat_G_UpdateDate

        If int_G_IME_Mode = 1 Then
            Me.TextBox_Memo.ImeMode = Windows.Forms.ImeMode.Hiragana
        Else
            Me.TextBox_Memo.ImeMode = Windows.Forms.ImeMode.NoControl
        End If
        ' A start far past any memo length puts the caret at the end of the text.
        TextBox_Memo.Select(100000, 0)
        '個別更新するときにラックする可能性がある日付を設定
        If lng_G_ID > 0 And int_G_Kind = 0 And CheckBox_Repeat.Checked = True Then
            Panel_UpdateDate.Visible = True
            If int_G_Updatemethod = 1 Then
                CheckBox_Updatemethod.Checked = True
                Me.DateTimePicker_UpdateDate.Enabled = True
            Else
                CheckBox_Updatemethod.Checked = False
                Me.DateTimePicker_UpdateDate.Enabled = False
            End If
        Else
            Panel_UpdateDate.Visible = False
        End If
        '破線でなくなる不具合修正
        If Me.DateTimePicker_Repeat.Value.Date < dat_G_Cal Then Me.DateTimePicker_Repeat.Value = dat_G_Cal.Date
        ' Setting TopMost on and then off brings the form to the front without leaving it always
        ' on top.
        Me.TopMost = True
        Me.TopMost = False
        bol_G_FormLoad = False
        If bol_G_Trace = True Then Call zlog("Dialog_EditSchedule2_Load End")
    End Sub

End Class
