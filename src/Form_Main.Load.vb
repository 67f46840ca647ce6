' Saves and restores the main window's bounds and display settings under a per-user registry key,
' and arranges the panels and scroll positions that show schedules and to-dos. Form_Main_Load
' reads the key named str_G_Reg & lng_G_Ver and sets the module-level globals (int_G_TimePitch,
' int_G_Cal_*, int_G_DisplayNow, int_G_TimeCursor) and checkboxes from it. It then draws the small
' calendar, sets the scroll bars and fits the window into the primary screen's working area.
' Form_Main_FormClosed writes the same values back through Regkey_Save. ReDraw and
' Form_Main_Resize later read the shared globals (int_G_DisplayMode, dat_G_Cal, lng_PBox1_OffsetY)
' to rebuild the view. Set_BigCal fills the per-day text and colour arrays for a six-week grid
' from the t_ScheduleScope table.
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Private Sub Form_Main_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

        bol_G_ScreenSaverFusenPictureReDraw = False

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:フォームを閉じた時の処理
    '-------------------------------------------------------------------------------
    Private Sub Form_Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If bol_G_Trace = True Then zlog("Form_Main_FormClosed")

        ' Settings are written before the SessionEnding handler is detached, so closing the form
        ' always persists them.
        Regkey_Save()

        ' Detaches the handler attached at the start of Form_Main_Load. SystemEvents is static, so
        ' a handler left attached would keep this form referenced.
        RemoveHandler SystemEvents.SessionEnding, New SessionEndingEventHandler(AddressOf SystemEvents_SessionEnding)

    End Sub

    ''' <summary>
    ''' Only logs, and only when tracing is on. It neither cancels the session end nor saves
    ''' settings, and reasons other than Logoff and SystemShutdown do nothing.
    ''' </summary>
    Private Sub SystemEvents_SessionEnding(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)

        If bol_G_Trace = True Then zlog("●Form_Main SystemEvents_SessionEnding")

        Select Case e.Reason
            Case SessionEndReasons.Logoff
                'ログオフ 
                If bol_G_Trace = True Then zlog("Form_Main SystemEvents_SessionEnding SessionEndReasons.Logoff")

            Case SessionEndReasons.SystemShutdown
                'システムのシャットダウンまたは再起動
                If bol_G_Trace = True Then zlog("Form_Main SystemEvents_SessionEnding SessionEndReasons.SystemShutdown")
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要：レジストリ書込み処理
    '-------------------------------------------------------------------------------
    Public Sub Regkey_Save()

        Dim regkey_Suser As RegistryKey

        ' If the key is missing it is created, so the SetValue calls below always have a writable
        ' key. Each lng_G_Ver value gets its own key.
        regkey_Suser = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)

        If regkey_Suser Is Nothing Then
            regkey_Suser = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        End If

        ' Bounds are written only in Normal state, because a minimized or maximized window's
        ' Bounds are not its restorable size. Closing while maximized therefore keeps the last
        ' saved normal rectangle.
        If Me.WindowState = FormWindowState.Normal Then
            regkey_Suser.SetValue("Main_Left", Me.Bounds.Left)
            regkey_Suser.SetValue("Main_Top", Me.Bounds.Top)
            regkey_Suser.SetValue("Main_Width", Me.Bounds.Width)
            regkey_Suser.SetValue("Main_Height", Me.Bounds.Height)
        End If
        ' These names match the ones Form_Main_Load reads back. Integer values are stored as
        ' DWORDs.
        regkey_Suser.SetValue("Main_DisplayNow", int_G_DisplayNow)
        regkey_Suser.SetValue("Main_TimeCursor", int_G_TimeCursor)
        regkey_Suser.SetValue("Main_TimePitch", int_G_TimePitch)
        regkey_Suser.SetValue("Main_Cal_Schedule", int_G_Cal_Schedule)
        regkey_Suser.SetValue("Main_Cal_ToDo", int_G_Cal_ToDo)

        regkey_Suser.Close()


    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:load
    '-------------------------------------------------------------------------------
    Private Sub Form_Main_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Subscribed first; the matching RemoveHandler is in Form_Main_FormClosed.
        AddHandler SystemEvents.SessionEnding, New SessionEndingEventHandler(AddressOf SystemEvents_SessionEnding)

        Dim regkey_Suser As RegistryKey

        If bol_G_Trace = True Then zlog("Form_Main_Load Start")

        regkey_Suser = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)

        If regkey_Suser Is Nothing Then
            regkey_Suser = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        End If

        ' Main_Visible is set to 1 on every load, whatever it held before.
        regkey_Suser.SetValue("Main_Visible", 1)
        ' Only 40, 60, 90, 120 and 180 are accepted. A missing value gives 60, and any other
        ' stored value, e.g. 100, is replaced by 60.
        int_G_TimePitch = regkey_Suser.GetValue("Main_TimePitch", 60)
        If int_G_TimePitch <> 40 And int_G_TimePitch <> 60 And int_G_TimePitch <> 90 And int_G_TimePitch <> 120 And int_G_TimePitch <> 180 Then
            int_G_TimePitch = 60
        End If
        ' For both calendar flags, any nonzero value checks the box and only 0 unchecks it. The
        ' raw stored value stays in the global.
        int_G_Cal_Schedule = regkey_Suser.GetValue("Main_Cal_Schedule", 1)
        int_G_Cal_ToDo = regkey_Suser.GetValue("Main_Cal_ToDo", 1)
        If int_G_Cal_Schedule = 0 Then
            CheckBox_Cal_Schedule.Checked = False
        Else
            CheckBox_Cal_Schedule.Checked = True
        End If
        If int_G_Cal_ToDo = 0 Then
            CheckBox_Cal_ToDo.Checked = False
        Else
            CheckBox_Cal_ToDo.Checked = True
        End If


        ' Here only exactly 1 checks the box, so a stored 2 leaves it unchecked. A missing value
        ' counts as 1.
        If regkey_Suser.GetValue("Schedule_Visible", 1) = 1 Then
            CheckBox_Scedule.Checked = True
        Else
            CheckBox_Scedule.Checked = False
        End If

        If regkey_Suser.GetValue("ToDo_Visible", 1) = 1 Then
            CheckBox_ToDo.Checked = True
        Else
            CheckBox_ToDo.Checked = False
        End If

        ' Display mode and calendar mode always start as Both and 0. Regkey_Save does not persist
        ' them.
        int_G_DisplayMode = c_int_G_DisplayModeBoth
        int_G_CalMode = 0

        ' Builds PBoxCal_img0, which PictureBox_Cal_Paint later copies to the screen.
        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
        DateChanged(dat_G_Cal)


        ' Scroll ranges are set before the window is sized. Set_VScrollBarValue then scrolls the
        ' time view to the current time.
        Set_VScrollBarMax(VScrollBar1, PictureBox1)
        Call Set_VScrollBarValue(DateAndTime.Now)
        Set_VScrollBarMax2(PBox2_img0, VScrollBar2, PictureBox2)


        ' Cleared before Me.Bounds is assigned. A Resize-triggered ReDraw from that assignment
        ' therefore already behaves as after loading, including the auto-scroll to now.
        bol_Loading = False

        ' Manual start position makes the form use the Bounds assigned below.
        Me.StartPosition = FormStartPosition.Manual
        Dim int_Left As Integer
        Dim int_Top As Integer
        ' The defaults apply only when no position is saved: (20,100) on a working area at least
        ' 700 px tall, otherwise (0,0).
        If My.Computer.Screen.WorkingArea.Height >= 700 Then
            int_Left = regkey_Suser.GetValue("Main_Left", 20)
            int_Top = regkey_Suser.GetValue("Main_Top", 100)
        Else
            int_Left = regkey_Suser.GetValue("Main_Left", 0)
            int_Top = regkey_Suser.GetValue("Main_Top", 0)
        End If

        Dim int_Width As Integer = regkey_Suser.GetValue("Main_Width", 1000)
        Dim int_Height As Integer = regkey_Suser.GetValue("Main_Height", 594)

        int_G_DisplayNow = regkey_Suser.GetValue("Main_DisplayNow", 1)

        int_G_TimeCursor = regkey_Suser.GetValue("Main_TimeCursor", 1)

        Me.Bounds = New Rectangle(int_Left, int_Top, int_Width, int_Height)

        regkey_Suser.Close()

        ' Point is a structure, so pnt is edited as a copy and applied at the end. Size is shrunk
        ' to the working area first, then the position is pulled in. Example: working area 1366
        ' wide, Left 0, saved X 900, width 1000: 900+1000 >= 1366, so X becomes 366.
        Dim pnt As Point = Me.Location

        If Me.Height > My.Computer.Screen.WorkingArea.Height Then
            Me.Height = My.Computer.Screen.WorkingArea.Height
        End If

        If Me.Width > My.Computer.Screen.WorkingArea.Width Then
            Me.Width = My.Computer.Screen.WorkingArea.Width
        End If

        ' The right and bottom limits compare against the working area's Width and Height. The
        ' Left/Top checks after them run last, so they win.
        If pnt.X + Me.Width >= My.Computer.Screen.WorkingArea.Width Then
            pnt.X = My.Computer.Screen.WorkingArea.Width - Me.Width
        End If

        If pnt.Y + Me.Height >= My.Computer.Screen.WorkingArea.Height Then
            pnt.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
        End If

        If pnt.X < My.Computer.Screen.WorkingArea.Left Then
            pnt.X = My.Computer.Screen.WorkingArea.Left
        End If

        If pnt.Y < My.Computer.Screen.WorkingArea.Top Then
            pnt.Y = My.Computer.Screen.WorkingArea.Top
        End If

        Me.Location = pnt

        ' Scrolls to now a second time, once the final size is known, if auto-scroll is checked.
        If CheckBox_AutoScroll.Checked Then Call Set_VScrollBarValue(DateAndTime.Now)

        PictureBox1.Select()
        Call ContextMenuStrip_Set()

        ' Setting TopMost to True and then False raises the window to the front without leaving it
        ' always on top.
        Me.Opacity = 1

        Me.TopMost = True

        Me.TopMost = False

        If bol_G_Trace = True Then zlog("Form_Main_Load End")

    End Sub

    Public Sub ContextMenuStrip_Set()

        If int_G_ToDo_Sort_Priority > 0 Or int_G_ToDo_Sort_Checked > 0 Then
            PictureBox2.ContextMenuStrip = ContextMenuStrip2
        Else
            PictureBox2.ContextMenuStrip = ContextMenuStrip1
        End If

    End Sub

    ''' <summary>
    ''' Stores the values into the globals that Regkey_Save persists. The time pitch is stored as
    ''' given; the 40/60/90/120/180 check runs only in Form_Main_Load. A DisplayNow of 0 resets the
    ''' caption to str_G_AppName.
    ''' </summary>
    Public Sub Setting(ByVal int_DisplayNow As Integer, ByVal int_TimeCursor As Integer, _
              ByVal int_TimePitch As Integer)

        int_G_DisplayNow = int_DisplayNow
        If int_G_DisplayNow = 0 Then Me.Text = str_G_AppName

        int_G_TimeCursor = int_TimeCursor
        int_G_TimePitch = int_TimePitch

    End Sub

    ''' <summary>
    ''' Counterpart of Setting: returns the three globals through ByRef parameters.
    ''' </summary>
    Public Sub Get_Setting(ByRef int_DisplayNow As Integer, ByRef int_TimeCursor As Integer, _
              ByRef int_TimePitch As Integer)
        int_DisplayNow = int_G_DisplayNow
        int_TimeCursor = int_G_TimeCursor
        int_TimePitch = int_G_TimePitch
    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:大カレンダーの表示内容を設定する（現在月）
    '-------------------------------------------------------------------------------
    Private Sub Set_BigCal(ByVal dat_PA As Date, ByVal dSet As DataSet)

        Dim dat_Start As Date
        Dim dat_End As Date
        Dim dat_Work As Date
        ' The first Sunday of the grid.
        Dim dat_Grid_Start As Date
        Dim dat_Disp As Date
        Dim int_Turn As Integer
        Dim int_Find As Integer
        Dim int_J As Integer
        Dim lng_Top As Long

        ' The grid starts on the Sunday on or before the 1st. If the 1st is a Wednesday, the loop
        ' steps back three days.
        dat_Grid_Start = New Date(dat_PA.Year, dat_PA.Month, 1)

        While dat_Grid_Start.DayOfWeek <> DayOfWeek.Sunday
            dat_Grid_Start = dat_Grid_Start.AddDays(-1)
        End While

        dat_Disp = dat_Grid_Start
        ' For an empty table this is -1, so the row loop is skipped and every cell stays blank and
        ' white.
        lng_Top = dSet.Tables("t_ScheduleScope").Rows.Count - 1

        ' Forty-two cells make six weeks. Cell n is the grid start plus n-1 days, and cell indexes
        ' start at 1 while slot indexes start at 0.
        For int_Turn = 1 To 42
            For int_J = 0 To 20
                str_Schedule_BigCal(int_Turn, int_J) = ""
                str_ToDo_BigCal(int_Turn, int_J) = ""
                col_Schedule_BigCal(int_Turn, int_J) = Color.White
                col_ToDo_BigCal(int_Turn, int_J) = Color.White
            Next int_J

            Dim int_ScheduleCount As Integer = 0
            Dim int_ToDoCount As Integer = 0

            For int_J = 0 To lng_Top

                int_Find = 0
                'ToDoモード でなれけば------------------------------------------------------
                If dSet.Tables("t_ScheduleScope").Rows(int_J).Item("ToDo_Mode") = 0 Then
                    dat_Start = dSet.Tables("t_ScheduleScope").Rows(int_J).Item("StartTime")
                    dat_End = dSet.Tables("t_ScheduleScope").Rows(int_J).Item("EndTime")

                    ' A schedule matches a day if it starts in [day, day+1), ends in (day, day+1],
                    ' or spans the whole day. Example: an event from 10:00 on the 3rd to 09:00 on
                    ' the 5th matches the 3rd by start, the 4th by span and the 5th by end. An
                    ' event ending exactly at midnight does not show on the following day.
                    If dat_Disp <= dat_Start And dat_Start < dat_Disp.AddDays(1) Then
                        int_Find = 1
                    End If

                    If dat_Disp < dat_End And dat_End <= dat_Disp.AddDays(1) Then
                        int_Find = 1
                    End If

                    If dat_Start < dat_Disp And dat_Disp.AddDays(1) < dat_End Then
                        int_Find = 1
                    End If

                    ' Each cell holds at most 21 entries (slots 0 to 20); further matches are
                    ' dropped. An empty memo is stored as " ", so a used slot never equals the ""
                    ' used for clearing.
                    If int_Find = 1 And int_ScheduleCount <= 20 Then
                        str_Schedule_BigCal(int_Turn, int_ScheduleCount) = dSet.Tables("t_ScheduleScope").Rows(int_J).Item("SMemo")
                        If str_Schedule_BigCal(int_Turn, int_ScheduleCount) = "" Then
                            str_Schedule_BigCal(int_Turn, int_ScheduleCount) = " "
                        End If
                        ' BackColor holds a Win32 colour integer, which ColorTranslator.FromWin32
                        ' converts to a Color.
                        col_Schedule_BigCal(int_Turn, int_ScheduleCount) = ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(int_J).Item("BackColor"))
                        int_ScheduleCount = int_ScheduleCount + 1
                    End If
                    'ToDoモードならば-----------------------------------------------------------
                Else
                    ' To-do rows match only on the calendar date of StartTime; EndTime is not
                    ' read.
                    dat_Work = dSet.Tables("t_ScheduleScope").Rows(int_J).Item("StartTime")
                    If dat_Work.Date = dat_Disp.Date Then int_Find = 1
                    If int_Find = 1 And int_ToDoCount <= 20 Then
                        str_ToDo_BigCal(int_Turn, int_ToDoCount) = dSet.Tables("t_ScheduleScope").Rows(int_J).Item("SMemo")
                        If str_ToDo_BigCal(int_Turn, int_ToDoCount) = "" Then
                            str_ToDo_BigCal(int_Turn, int_ToDoCount) = " "
                        End If
                        col_ToDo_BigCal(int_Turn, int_ToDoCount) = ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(int_J).Item("BackColor"))
                        int_ToDoCount = int_ToDoCount + 1
                    End If
                End If
            Next int_J
            dat_Disp = dat_Disp.AddDays(1)
        Next int_Turn

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:マウスが外に出た時
    '-------------------------------------------------------------------------------
    Private Sub PictureBox_Cal_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox_Cal.MouseLeave

        ' Rebuilds PBoxCal_img0 with the same arguments as Form_Main_Load, replacing whatever
        ' Cal_MouseMove drew into it.
        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:カレンダーのマウス移動処理
    '-------------------------------------------------------------------------------
    Private Sub PictureBox_Cal_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox_Cal.MouseMove

        Call Cal_MouseMove(int_G_CalMode, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:カレンダーのマウスクリック処理
    '-------------------------------------------------------------------------------
    Private Sub PictureBox_Cal_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox_Cal.MouseClick

        Dim int_BigMode As Integer

        ' Cal_MouseClick receives 1 only in big-calendar display mode.
        If int_G_DisplayMode = c_int_G_DisplayModeBigCal Then
            int_BigMode = 1
        Else
            int_BigMode = 0
        End If

        Call Cal_MouseClick(int_BigMode, int_G_CalMode, 0, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)

        Call DateChanged(dat_G_Cal)
        ' Picking any day other than Today turns auto-scroll off, so ReDraw keeps the chosen
        ' position instead of jumping back to now.
        If dat_G_Cal <> Today Then CheckBox_AutoScroll.Checked = False

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:カレンダーのデータ再描画
    '-------------------------------------------------------------------------------
    Private Sub PictureBox_Cal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Cal.Paint

        ' Copies the cached image at its own size. Nothing is drawn before the first Draw_Cal_img
        ' call.
        If PBoxCal_img0 IsNot Nothing Then
            e.Graphics.DrawImage(PBoxCal_img0, 0, 0, PBoxCal_img0.Width, PBoxCal_img0.Height)
        End If

    End Sub

    Public Sub ReDraw()

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        DateChanged(dat_G_Cal)

        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)

        ' When auto-scroll is not in effect, the offset is clamped to [-int_Part, -19] with
        ' int_Part at least 20. Example: pitch 60 and box height 500 give int_Part 958, so an
        ' offset of -1000 becomes -958 (scroll 958) and 0 becomes -19 (scroll 19).
        If CheckBox_AutoScroll.Checked And bol_Loading = False Then
            Set_VScrollBarValue(DateAndTime.Now)
        Else
            Dim int_Part As Integer
            int_Part = int_G_TimePitch * 24 + 18 - PictureBox1.Height
            If int_Part < 20 Then int_Part = 20
            If lng_PBox1_OffsetY > -19 Then
                lng_PBox1_OffsetY = -19
            End If

            If lng_PBox1_OffsetY < (int_Part * -1) Then
                lng_PBox1_OffsetY = int_Part * -1
            End If

            VScrollBar1.Value = lng_PBox1_OffsetY * -1
            PictureBox1.Invalidate()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '処理概要:スクリーンのサイズ変更
    '-------------------------------------------------------------------------------
    Private Sub Form_Main_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        ' The Static value remembers the previous WindowState between events; 0 is
        ' FormWindowState.Normal. ReDraw runs only when the previous and the current state are
        ' both Normal.
        Static int_WinStatePre As Integer = 0
        Dim int_ScrollBarWidth2 As Integer = 8

        If int_WinStatePre = FormWindowState.Normal And Me.WindowState = FormWindowState.Normal Then
            Call ReDraw()
        End If
        int_WinStatePre = Me.WindowState

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' Sets the scroll-bar allowance to 16 when sng_G_WinVer is at least sng_G_Vista and 12
        ' otherwise; the initial 8 is never used.
        If sng_G_WinVer >= sng_G_Vista Then
            int_ScrollBarWidth2 = 16
        Else
            int_ScrollBarWidth2 = 12
        End If

        Select Case int_G_DisplayMode      'スケジュールモードごとの処理

            Case c_int_G_DisplayModeBoth

                int_DateN = 1

                ' Panel1 gets half of the form width minus the calendar width plus the allowance,
                ' and Panel2 gets the rest minus the allowance. Example: form 1000, calendar 200,
                ' allowance 16 gives 408 and 376. Panels 4 and 5 copy these widths and positions.
                Panel1.Width = (Me.Width - PictureBox_Cal.Width + int_ScrollBarWidth2) / 2
                Panel1.Visible = True

                Panel2.Left = Panel1.Left + Panel1.Width
                Panel2.Width = Me.Width - PictureBox_Cal.Width - Panel1.Width - int_ScrollBarWidth2
                Panel2.Visible = True

                Panel3.Visible = False

                Panel4.Width = Panel1.Width
                Panel4.Visible = True

                Panel5.Left = Panel2.Left
                Panel5.Width = Panel2.Width
                Panel5.Visible = True

            Case c_int_G_DisplayModeSchedule

                int_DateN = 7

                Panel1.Width = Me.Width - PictureBox_Cal.Width - int_ScrollBarWidth2
                Panel1.Visible = True

                Panel2.Visible = False
                Panel3.Visible = False

                Panel4.Left = Panel1.Left
                Panel4.Width = Panel1.Width
                Panel4.Visible = True
                Panel5.Visible = False

            Case c_int_G_DisplayModeToDo

                int_DateN = 7

                Panel1.Visible = False

                ' Panel2 starts at the calendar's width, directly to its right, and Panel5 follows
                ' it.
                Panel2.Left = PictureBox_Cal.Width
                Panel2.Width = Me.Width - PictureBox_Cal.Width - int_ScrollBarWidth2
                Panel2.Visible = True

                Panel3.Visible = False
                Panel4.Visible = False
                Panel5.Left = Panel2.Left
                Panel5.Width = Panel2.Width
                Panel5.Visible = True

            Case c_int_G_DisplayModeBigCal

                ' Only Panel3 is shown here, and int_DateN keeps its previous value.
                Panel1.Visible = False
                Panel2.Visible = False
                Panel3.Width = Me.Width - PictureBox_Cal.Width - int_ScrollBarWidth2
                Panel3.Visible = True
                Panel4.Visible = False
                Panel5.Visible = False

        End Select

    End Sub

    '===============================================================================
    '   部品　定義
    '===============================================================================

End Class
