' Shows one day as a horizontal timeline of schedule bars, with window position, size, time scale,
' colour and opacity settings kept in the registry. Data flows from DB_Schedule_Unit_ScopeRead
' into dSet_SS, then Set_ScheduleBox turns it into bar rectangles and lanes in ScheduleBox.
' Draw_Scale_All and Draw_All2 then render a scale bitmap and a bar bitmap for each of two blink
' phases, and Paint draws the pair chosen by int_Gr_Brink at lng_PBox_OffsetX. That offset is kept
' equal to minus HScrollBar1.Value by scrolling, dragging, the wheel and Set_Now. Main_Timer,
' called from outside with a phase, refreshes the scale and keeps auto-scroll on today and the
' current hour, while Timer1 fades the window when the mouse is away.
Imports Microsoft.Win32

Partial Public Class Form_Schedule

    ' カーソルがタイトルバー上にあることをシステムに通知する
    Private Declare Function SendMessage Lib "User32.dll" _
        Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Int32, _
        ByVal wParam As Int32, ByVal lParam As Int32) As Long

    ' マウスボタンが解放されたことをシステムに通知する
    Private Declare Sub ReleaseCapture Lib "User32.dll" ()

    ' 定数宣言
    Private Const WM_NCLBUTTONDOWN As Int32 = &HA1
    ''' <summary>
    ''' WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat a press on the form body as a press on
    ''' the caption, so the window-move loop takes over the drag started in Form_Schedule_MouseMove.
    ''' </summary>
    Private Const HTCAPTION As Int32 = 2

    'グローバル変数宣言
    Private int_G_TimePitch As Integer = 90
    ''' <summary>
    ''' Set to 1 only while that caption drag runs inside SendMessage; Timer1_Tick skips the fade
    ''' step while it is non-zero, so the window does not dim during a move.
    ''' </summary>
    Private lng_Mouse As Long = 0
    Private lng_HStart As Long = 7
    Private lng_HEnd As Long = 24

    ''' <summary>
    ''' Filled by DB_Schedule_Unit_ScopeRead; Set_ScheduleBox reads its t_ScheduleScope table.
    ''' </summary>
    Private dSet_SS As New DataSet
    Private PBoxGr_img As Bitmap = Nothing
    ''' <summary>
    ''' Stays True until Form_Schedule_Load is nearly done. Draw_All2, Draw_Scale_All, both Resize
    ''' handlers and Main_Timer return early while it is set, because they read the bitmaps below,
    ''' which are still Nothing.
    ''' </summary>
    Private bol_Loading As Boolean = True

    ''' <summary>
    ''' Number of consecutive days Set_ScheduleBox lays out from the shown date; all of them map
    ''' onto the same 0 to 24 hour x range.
    ''' </summary>
    Private int_Date_N As Integer = 1
    ''' <summary>
    ''' The shown day. It is set by Show(dat_P), the date picker, the date buttons, Set_Now and the
    ''' auto-scroll check in Main_Timer.
    ''' </summary>
    Private dat_G_P As Date
    ''' <summary>
    ''' Bar layers for blink phases 0 and 1, int_G_TimePitch * 24 + int_G_Offset_Left + 20 px wide.
    ''' With pitch 90 and offset 50 that is 2160 + 50 + 20 = 2230 px.
    ''' </summary>
    Private PBox_img0 As Bitmap = Nothing
    Private PBox_img1 As Bitmap = Nothing
    ''' <summary>
    ''' Scale layers for the two phases, 10 px wider than the bar layers (2240 px at pitch 90).
    ''' Paint draws them under the bar layers.
    ''' </summary>
    Private PBox_Scale_img0 As Bitmap = Nothing
    Private PBox_Scale_img1 As Bitmap = Nothing
    ''' <summary>
    ''' Header strip rebuilt by Draw_Top and painted at the form's top left by Form_Schedule_Paint.
    ''' </summary>
    Private Form_imgG As Bitmap = Nothing

    ''' <summary>
    ''' Parallel arrays holding one slot per bar, so index i of every array describes the same bar.
    ''' Set_ScheduleBox fills the data fields first, then the lane fields int_Pos and int_Ovn, then
    ''' the pixel rectangle int_X, int_Y, int_DX and int_DY.
    ''' </summary>
    Public Structure St_ScheduleBox
        Public lng_Schedule_Unit_ID() As Long
        Public lng_Schedule_ID() As Long
        Public int_SRepeatCheck() As Integer

        Public dat_Date() As Date
        Public dat_Start() As Date
        Public dat_End() As Date
        Public str_Text() As String
        Public col_Back() As Color

        Public int_X() As Integer
        Public int_Y() As Integer
        Public int_DX() As Integer
        Public int_DY() As Integer

        Public int_Pos() As Integer
        Public int_Len() As Integer
        Public int_Ovn() As Integer

        ''' <summary>
        ''' ReDim without Preserve gives n + 1 elements and clears earlier contents, so each call
        ''' starts the bar list afresh.
        ''' </summary>
        Public Sub Initialize(ByVal n As Long)
            ReDim lng_Schedule_Unit_ID(n)
            ReDim lng_Schedule_ID(n)
            ReDim int_SRepeatCheck(n)

            ReDim dat_Date(n)
            ReDim dat_Start(n)
            ReDim dat_End(n)
            ReDim str_Text(n)
            ReDim col_Back(n)

            ReDim int_X(n)
            ReDim int_Y(n)
            ReDim int_DX(n)
            ReDim int_DY(n)

            ReDim int_Pos(n)
            ReDim int_Len(n)
            ReDim int_Ovn(n)
        End Sub

    End Structure
    ''' <summary>
    ''' Rebuilt on load, on ReDraw and on each date change; Draw_Schedule and Unit_ID_Picker read
    ''' it.
    ''' </summary>
    Private ScheduleBox As St_ScheduleBox

    ''' <summary>
    ''' True while the pointer is over PictureBox_Gr. It gates wheel scrolling and holds the window
    ''' opaque in Timer1_Tick.
    ''' </summary>
    Private bol_MousePictureBox_Gr As Boolean = False
    ''' <summary>
    ''' Draw offset of the timeline, 0 or negative, kept equal to minus HScrollBar1.Value. Scrolling
    ''' 90 px to the right draws both layers at x = -90.
    ''' </summary>
    Private lng_PBox_OffsetX As Long = 0
    ''' <summary>
    ''' Blink phase last passed to Main_Timer. Paint draws the phase 0 or phase 1 bitmaps, and draws
    ''' nothing for any other value.
    ''' </summary>
    Private int_Gr_Brink As Integer = 0
    ''' <summary>
    ''' Height of the hour scale band; bar lane 1 starts at this y.
    ''' </summary>
    Private lng_G_ScaleHeight As Long = 20
    ''' <summary>
    ''' Lane count returned ByRef by Set_ScheduleBox. The form height is int_G_Scell_Height * lanes
    ''' + 20 + 44, which is 116 px for 2 lanes with the scroll bar hidden.
    ''' </summary>
    Private int_G_SLines As Integer = 1
    Private int_G_Scell_Height As Integer = 26
    Private col_G_BackColor As Color = col_BC(5)
    ''' <summary>
    ''' When 0, Paint always uses phase 0, so the red time line on the scale stays steady instead of
    ''' blinking.
    ''' </summary>
    Private int_G_TimeCursor As Integer = 1
    ''' <summary>
    ''' When 0, HScrollBar1 is hidden and the form gets 44 px of extra height; any other value shows
    ''' it and adds 60 px.
    ''' </summary>
    Private int_G_ScrollBar_Visible As Integer = 0

    ''' <summary>
    ''' Working opacity. Values of 1 or more are applied as 0.99, so the 1.2 set on hover holds the
    ''' window opaque for about 20 ticks (about 1 s at 50 ms) before any fade shows.
    ''' </summary>
    Private sng_G_O As Single = 1.5
    ''' <summary>
    ''' Percentage that sets the fade floor (100 - int_G_Opacity) / 100. The registry default 20
    ''' stops the fade at 0.8, and 100 would reach 0 but is held at 0.01.
    ''' </summary>
    Public int_G_Opacity As Integer = 100
    Private bol_MouseForm As Boolean = False
    Private bol_MouseControl As Boolean = False
    ''' <summary>
    ''' Last value applied to Me.Opacity; compared so an unchanged value is not set again.
    ''' </summary>
    Private sng_G_Opacity As Single = 0.99
    ''' <summary>
    ''' Both are set when a drag turns auto-scroll off. PictureBox_Gr_MouseUp uses them to turn it
    ''' back on when the pointer moved no more than 8 px.
    ''' </summary>
    Private bol_CheckBox_AutoScroll_UnChecked As Boolean = False
    Private bol_AutoScroll_UnChecked As Boolean = False

    ''' <summary>
    ''' Pointer x on the first dragged move that turned auto-scroll off; MouseUp measures the drag
    ''' distance from it.
    ''' </summary>
    Private int_PictureBox_Gr_X As Integer

    ''' <summary>
    ''' Left and right window edges saved when Button1 widens the form to the full working area. The
    ''' next click restores them, and they are persisted in the registry.
    ''' </summary>
    Private int_X_Right As Integer = 1000
    Private int_X_Left As Integer = 0

    ''' <summary>
    ''' Left margin of the timeline. Hour h is drawn at int_G_TimePitch * h + int_G_Offset_Left +
    ''' 10, so 00:00 is at x = 60.
    ''' </summary>
    Private int_G_Offset_Left As Integer = 50
    ''' <summary>
    ''' Last pointer position inside PictureBox_Gr, in picture box coordinates, updated on every
    ''' move.
    ''' </summary>
    Private int_G_MouseX As Integer = 0
    Private int_G_MouseY As Integer = 0
    ''' <summary>
    ''' Copy of the pointer position taken when the context menu opens, so menu items act on the
    ''' right-clicked point and not on wherever the pointer has moved.
    ''' </summary>
    Private int_G_MouseMenuX As Integer = 0
    Private int_G_MouseMenuY As Integer = 0

    ''' <summary>
    ''' Shared by Draw_Scale2 for the hour labels; stringSize_Scale holds the last label size
    ''' measured there.
    ''' </summary>
    Dim font_Scale As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    Dim stringSize_Scale As New SizeF

    ''' <summary>
    ''' Clicking the form or the timeline clears the shared flag
    ''' bol_G_ScreenSaverFusenPictureReDraw.
    ''' </summary>
    Private Sub Form_Schedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        bol_G_ScreenSaverFusenPictureReDraw = False
    End Sub

    ''' <summary>
    ''' Persists geometry and settings on every close, including the one from Button_Exit.
    ''' </summary>
    Private Sub Form_Schedule_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If bol_G_Trace Then zlog("Form_Schedule_FormClosed")
        Regkey_Save()
    End Sub

    ''' <summary>
    ''' Writes under HKEY_CURRENT_USER at str_G_Reg &amp; lng_G_Ver, creating the key when it is
    ''' missing. Form_Schedule_Load and ReDraw read the same value names back, so renaming one side
    ''' breaks the round trip.
    ''' </summary>
    Public Sub Regkey_Save()
        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If regkey Is Nothing Then regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)

        regkey.SetValue("Schedule_Left", Me.Left)
        regkey.SetValue("Schedule_Top", Me.Top)
        regkey.SetValue("Schedule_Width", Me.Width)

        regkey.SetValue("Schedule_TimePitch", int_G_TimePitch)
        regkey.SetValue("Schedule_TimeCursor", int_G_TimeCursor)
        ' ToWin32 stores the colour as an integer without alpha; the loaders accept it back only
        ' in the 0 to 16777215 range.
        regkey.SetValue("Schedule_BackColor", System.Drawing.ColorTranslator.ToWin32(col_G_BackColor))
        regkey.SetValue("Schedule_ScrollBar_Visible", int_G_ScrollBar_Visible)

        regkey.SetValue("Schedule_Opacity", int_G_Opacity)
        regkey.SetValue("Schedule_X_Left", int_X_Left)
        regkey.SetValue("Schedule_X_Right", int_X_Right)

        regkey.Close()
    End Sub

    ''' <summary>
    ''' The order of steps matters. Settings are read first, then the data is loaded and laid out,
    ''' which sets the form height; bol_Loading is cleared only after that, and the bitmaps must
    ''' exist before the first draw and before Set_Now scrolls.
    ''' </summary>
    Private Sub Form_Schedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If bol_G_Trace Then zlog("Form_Schedule_Load Start")

        Dim int_Left As Integer
        Dim int_Top As Integer
        Dim int_Width As Integer
        Dim col_BackColor As Color

        ' dat_G_P comes from Show(dat_P), which stores it before Me.Show raises Load.
        Dim Date_W As Date = dat_G_P
        DateTimePicker_Schedule.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DateTimePicker_Schedule.CustomFormat = "yyyy年M月dd日(ddd)"

        If bol_G_Trace Then zlog("Form_Schedule_Load DateTimePicker_Schedule.Value Set")
        ' Setting Value can raise ValueChanged, which loads the data and lays it out. Its
        ' Draw_All2 call returns at once because bol_Loading is still True.
        DateTimePicker_Schedule.Value = dat_G_P

        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If regkey Is Nothing Then regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        ' Marks the viewer as open; Button_Exit writes 0 here.
        regkey.SetValue("Schedule_Visible", 1)

        ' Manual start position so that the saved Left and Top below take effect.
        Me.StartPosition = FormStartPosition.Manual
        int_Left = regkey.GetValue("Schedule_Left", 20)
        int_Top = regkey.GetValue("Schedule_Top", 0)
        int_Width = regkey.GetValue("Schedule_Width", 700)

        int_X_Left = regkey.GetValue("Schedule_X_Left", 200)
        int_X_Right = regkey.GetValue("Schedule_X_Right", 700)
        ' The registry default of 20 gives a fade floor of 0.8 in Timer1_Tick.
        int_G_Opacity = regkey.GetValue("Schedule_Opacity", 20)

        int_G_TimePitch = regkey.GetValue("Schedule_TimePitch", 90)
        int_G_TimeCursor = regkey.GetValue("Schedule_TimeCursor", 1)
        int_G_ScrollBar_Visible = regkey.GetValue("Schedule_ScrollBar_Visible", 0)

        ' Only 40, 60, 90, 120 and 180 px per hour are accepted; any other value, such as a stored
        ' 100, loads as 90.
        If int_G_TimePitch <> 40 And int_G_TimePitch <> 60 And int_G_TimePitch <> 90 And int_G_TimePitch <> 120 And int_G_TimePitch <> 180 Then int_G_TimePitch = 90

        Dim RegColor As Long
        RegColor = regkey.GetValue("Schedule_BackColor", System.Drawing.ColorTranslator.ToWin32(col_BC(5)))
        ' Only values in the 24-bit colour range are taken; anything else keeps the current
        ' col_G_BackColor.
        If 0 <= RegColor And RegColor <= 16777215 Then
            col_G_BackColor = System.Drawing.ColorTranslator.FromWin32(RegColor)
        End If

        Me.Left = int_Left
        Me.Top = int_Top
        Me.Width = int_Width

        ' Clamps the restored size and position to the working area before the window appears.
        OnScreen()
        regkey.Close()

        ' The read fills dSet_SS for the day. Set_ScheduleBox then builds the bars and writes the
        ' lane count into int_G_SLines, which the height just below depends on.
        DB_Schedule_Unit_ScopeRead(Date_W, int_Date_N, dSet_SS)
        Set_ScheduleBox(Date_W, dSet_SS, ScheduleBox, PictureBox_Gr, int_Date_N, int_G_SLines)
        If int_G_ScrollBar_Visible = 0 Then
            ' With 3 lanes: 26 * 3 + 20 + 44 = 142 px.
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 44
            HScrollBar1.Visible = False
        Else
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 60
            HScrollBar1.Visible = True
        End If

        ' The form background is the colour Color_Tran returns from col_G_BackColor, not
        ' col_G_BackColor itself.
        Color_Tran(col_G_BackColor, col_BackColor)
        Me.BackColor = col_BackColor

        ' The drawing routines run from here on, so the four bitmaps are created next, before
        ' anything draws.
        bol_Loading = False

        ' These widths are the ones Draw_Scale_All and Draw_All2 compare against, so the first
        ' draw keeps these bitmaps unless the picture box height has changed.
        PBox_Scale_img0 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 30, PictureBox_Gr.Height)
        PBox_Scale_img1 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 30, PictureBox_Gr.Height)

        PBox_img0 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 20, PictureBox_Gr.Height)
        PBox_img1 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 20, PictureBox_Gr.Height)

        ' Draws both scale layers and both bar layers; Draw_Top builds the header strip.
        Draw_All2(PictureBox_Gr)
        Draw_Top()

        ' The scroll bar range must be set before Set_Now writes HScrollBar1.Value, because a
        ' Value outside Minimum to Maximum throws.
        Set_HScrollBarMax(HScrollBar1, PictureBox_Gr)

        If bol_G_Trace Then zlog("Form_Schedule_Load Call Set_Now")
        Set_Now()

        ' Setting TopMost on and then off brings the window to the front without leaving it always
        ' on top.
        Me.TopMost = True
        Me.TopMost = False

        ' The button text shows the direction of the next click: "→←" when the form fills the
        ' working-area width, "←→" otherwise.
        If Me.Left = My.Computer.Screen.WorkingArea.Left And Me.Width = My.Computer.Screen.WorkingArea.Width Then
            Button1.Text = "→←"
        Else
            Button1.Text = "←→"
        End If

        ' Timer1 drives the opacity fade in steps of 0.01 every 50 ms.
        Timer1.Interval = 50
        Timer1.Enabled = True

        ' Focus on PictureBox_Gr lets it receive mouse wheel events.
        PictureBox_Gr.Select()
        If bol_G_Trace Then zlog("Form_Schedule_Load End")
    End Sub

    ''' <summary>
    ''' Stores the day to show so that Load, raised by the first Show, lays out that day.
    ''' </summary>
    Public Overloads Sub Show(ByVal dat_P As Date)
        dat_G_P = dat_P
        Me.Show()
    End Sub

    ''' <summary>
    ''' First shrinks the form to fit the working area, then moves it according to
    ''' int_G_ScheduleViewer_OnScreen. The top edge is never above the working area.
    ''' </summary>
    Friend Sub OnScreen()
        Dim point As Point = Me.Location

        If Me.Height > My.Computer.Screen.WorkingArea.Height Then Me.Height = My.Computer.Screen.WorkingArea.Height
        If Me.Width > My.Computer.Screen.WorkingArea.Width Then Me.Width = My.Computer.Screen.WorkingArea.Width

        ' In mode 0 the window may hang off the sides or bottom as long as about 10 px stay
        ' visible. For example, a 700 px wide form at x = -800 ends at -100, so it is moved to 0 -
        ' 700 + 10 = -690.
        If int_G_ScheduleViewer_OnScreen = 0 Then
            If point.X + 10 >= My.Computer.Screen.WorkingArea.Width Then point.X = My.Computer.Screen.WorkingArea.Width - 10
            If point.Y + 10 >= My.Computer.Screen.WorkingArea.Height Then point.Y = My.Computer.Screen.WorkingArea.Height - 10
            If point.X + Me.Width < My.Computer.Screen.WorkingArea.Left + 10 Then point.X = My.Computer.Screen.WorkingArea.Left - Me.Width + 10
        Else
            ' In any other mode the whole window is kept inside the working area.
            If point.X + Me.Width >= My.Computer.Screen.WorkingArea.Width Then point.X = My.Computer.Screen.WorkingArea.Width - Me.Width
            If point.Y + Me.Height >= My.Computer.Screen.WorkingArea.Height Then point.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
            If point.X < My.Computer.Screen.WorkingArea.Left Then point.X = My.Computer.Screen.WorkingArea.Left
        End If

        If point.Y < My.Computer.Screen.WorkingArea.Top Then point.Y = My.Computer.Screen.WorkingArea.Top

        Me.Location = point
    End Sub

    ''' <summary>
    ''' Switches the view to today and scrolls so the visible area starts one hour before the
    ''' current time. At 14:30 with pitch 90 the scroll is (14 + 0.5 - 1) * 90 = 1215 px, clamped to
    ''' int_MaxL.
    ''' </summary>
    Private Sub Set_Now()
        Dim dat_Now As Date = Now()
        ' Largest scroll that still fills the box: the scale bitmap width minus the box width, so
        ' 2240 - 700 = 1540. It is held at 0 when the box is wider than the bitmap.
        Dim int_MaxL As Integer = int_G_TimePitch * 24 + int_G_Offset_Left + 30 - PictureBox_Gr.Width
        If int_MaxL < 0 Then int_MaxL = 0

        If bol_G_Trace Then zlog("Form_Schedule.Set_Now()  " & dat_G_P & "  " & DateTimePicker_Schedule.Value)
        ' Writing the picker Value raises ValueChanged when the date changes, which reloads the
        ' day's data.
        dat_G_P = Today()

        DateTimePicker_Schedule.Value = dat_G_P
        DateTimePicker_Schedule.Enabled = False
        DateTimePicker_Schedule.Enabled = True

        Dim int_Scroll As Integer = (dat_Now.Hour + dat_Now.Minute / 60 - 1) * int_G_TimePitch
        If int_Scroll < 0 Then int_Scroll = 0
        If int_Scroll > int_MaxL Then int_Scroll = int_MaxL

        ' Setting Value in code does not raise HScrollBar1.Scroll, so auto-scroll stays on.
        HScrollBar1.Value = int_Scroll

        lng_PBox_OffsetX = 0 - HScrollBar1.Value
        PictureBox_Gr.Invalidate()
    End Sub

    ''' <summary>
    ''' Ignored during load. A width change alters the scroll range and the header width, so both
    ''' are recomputed.
    ''' </summary>
    Private Sub Form_Schedule_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bol_Loading Then Exit Sub
        ' Any move or resize away from the full working-area width resets the button to "←→".
        If Me.Left <> My.Computer.Screen.WorkingArea.Left Or Me.Width <> My.Computer.Screen.WorkingArea.Width Then
            Button1.Text = "←→"
        End If
        Set_HScrollBarMax(HScrollBar1, PictureBox_Gr)
        lng_PBox_OffsetX = 0 - HScrollBar1.Value
        PictureBox_Gr.Invalidate()
        Draw_Top()
    End Sub

    ''' <summary>
    ''' Public refresh. It re-reads pitch, background colour and time cursor from the registry,
    ''' reloads the shown day (today when auto-scroll is on), redraws, and keeps the scroll position
    ''' valid for a possibly changed pitch. Opacity and scroll bar visibility are not re-read here.
    ''' </summary>
    Public Sub ReDraw()
        If bol_G_Trace Then zlog("Form_Schedule.ReDraw() Start " & dat_G_P)

        Dim col_BackColor As Color

        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If regkey Is Nothing Then regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)

        ' The same pitch whitelist as in Load; other values fall back to 90.
        int_G_TimePitch = regkey.GetValue("Schedule_TimePitch", 90)
        If int_G_TimePitch <> 40 And int_G_TimePitch <> 60 And int_G_TimePitch <> 90 And int_G_TimePitch <> 120 And int_G_TimePitch <> 180 Then int_G_TimePitch = 90

        Dim RegColor As Long
        RegColor = regkey.GetValue("Schedule_BackColor", System.Drawing.ColorTranslator.ToWin32(col_BC(5)))
        If 0 <= RegColor And RegColor <= 16777215 Then
            col_G_BackColor = System.Drawing.ColorTranslator.FromWin32(RegColor)
        End If

        int_G_TimeCursor = regkey.GetValue("Schedule_TimeCursor", 1)
        regkey.Close()

        Color_Tran(col_G_BackColor, col_BackColor)
        Me.BackColor = col_BackColor

        ' With auto-scroll on, the shown day is moved to today before loading, so the data matches
        ' what Set_Now will show.
        If CheckBox_AutoScroll.Checked Then
            If bol_G_Trace Then zlog("Form_Schedule.ReDraw CheckBox_AutoScroll.Checked " & dat_G_P)
            dat_G_P = Today()
        End If

        Dim dat_W As Date = dat_G_P

        DB_Schedule_Unit_ScopeRead(dat_W, int_Date_N, dSet_SS)
        Set_ScheduleBox(dat_W, dSet_SS, ScheduleBox, PictureBox_Gr, int_Date_N, int_G_SLines)
        If int_G_ScrollBar_Visible = 0 Then
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 44
            HScrollBar1.Visible = False
        Else
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 60
            HScrollBar1.Visible = True
        End If

        ' Draw_All2 reallocates the bitmaps when the pitch changed their required width.
        Draw_All2(PictureBox_Gr)

        Set_HScrollBarMax(HScrollBar1, PictureBox_Gr)
        Draw_Top()

        If CheckBox_AutoScroll.Checked Then
            If bol_G_Trace Then zlog("Form_Schedule.ReDraw  Call Set_Now()")
            Set_Now()
        Else
            ' The pitch may have shrunk, so the old offset can point past the new bitmap's end.
            ' Going from pitch 180 to 90 while scrolled to 3000 px with a 700 px box clamps the
            ' offset to -1540.
            Dim int_MaxL As Integer = int_G_TimePitch * 24 + int_G_Offset_Left + 30 - PictureBox_Gr.Width
            If int_MaxL < 0 Then int_MaxL = 0
            If lng_PBox_OffsetX < 0 - int_MaxL Then
                lng_PBox_OffsetX = 0 - int_MaxL
                HScrollBar1.Value = int_MaxL
            End If
            PictureBox_Gr.Invalidate()
        End If

        If bol_G_Trace Then zlog("Form_Schedule.ReDraw() End")
    End Sub

    Private Sub Set_ScheduleBox(ByVal dat_P As Date, ByVal dSet As DataSet, ByRef ScBox As St_ScheduleBox, _
                                ByVal PBox As PictureBox, ByVal int_NDate As Integer, ByRef int_SLines As Integer)
        Dim dat_Start As Date
        Dim dat_End As Date
        Dim dat_Sc As Date
        Dim dat_Se As Date

        Dim int_MH As Integer = int_G_TimePitch * 24 + 20
        Dim X1 As Integer
        Dim X2 As Integer
        Dim DX As Integer
        Dim DY As Integer
        Dim D1() As Integer

        Dim int_P As Long
        Dim int_Pbox_Width As Integer = PBox.Width
        Dim lng_N As Long
        ' Index of the last row. It is -1 for an empty table, so both row loops do nothing and
        ' Initialize(0) leaves a single unused slot.
        Dim lng_Ncount As Long = dSet.Tables("t_ScheduleScope").Rows.Count - 1
        Dim dat_St As Date = dat_P

        Dim int_SCount As Integer = 0
        For lng_D = 1 To int_NDate
            For lng_N = 0 To lng_Ncount
                Dim int_SCh As Integer = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("ToDo_Mode") = 0 Then
                    dat_Sc = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("StartTime")
                    dat_Se = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("EndTime")

                    ' A row belongs to the day when it starts in [day, day + 1), ends in (day, day
                    ' + 1], or starts before the day and ends after it. A row from 23:00 to 01:00
                    ' the next morning passes the first test for its start day and the second test
                    ' for the next day.
                    If dat_St <= dat_Sc And dat_Sc < dat_St.AddDays(1) Then int_SCh = 1
                    If dat_St < dat_Se And dat_Se <= dat_St.AddDays(1) Then int_SCh = 1
                    If dat_Sc < dat_St And dat_St.AddDays(1) < dat_Se Then int_SCh = 1
                End If
                int_SCount += int_SCh
            Next
            dat_St = dat_St.AddDays(1)
        Next
        ' The first pass only counts matches so the arrays can be sized once.
        ' Initialize(int_SCount) gives int_SCount + 1 slots, and the second pass fills 0 to
        ' int_SCount - 1. Both passes must use the same test.
        ScBox.Initialize(int_SCount)

        Dim sng_SH As Single
        Dim sng_EH As Single
        ' X positions use the same pixels-per-hour as Draw_Scale2, so bars line up with the hour
        ' lines.
        Dim sng_DotsPerHour As Single = int_G_TimePitch
        Dim dat_StartOne As Date = dat_P

        Dim int_SIdx As Integer = 0
        dat_St = dat_P
        For lng_D = 1 To int_NDate
            For lng_N = 0 To lng_Ncount
                Dim int_SCh As Integer = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("ToDo_Mode") = 0 Then
                    dat_Sc = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("StartTime")
                    dat_Se = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("EndTime")

                    If dat_St <= dat_Sc And dat_Sc < dat_St.AddDays(1) Then int_SCh = 1
                    If dat_St < dat_Se And dat_Se <= dat_St.AddDays(1) Then int_SCh = 1
                    If dat_Sc < dat_St And dat_St.AddDays(1) < dat_Se Then int_SCh = 1
                End If

                ' Uses the same test as the counting pass, so int_SIdx never passes int_SCount -
                ' 1.
                If int_SCh = 1 Then
                    ScBox.lng_Schedule_ID(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("Schedule_ID")
                    ScBox.lng_Schedule_Unit_ID(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("Unit_ID")
                    ScBox.int_SRepeatCheck(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("SRepeatCheck")

                    ' dat_Date is the day the bar is drawn on, not the row's own date; the lane
                    ' and geometry passes group bars by this value.
                    ScBox.dat_Date(int_SIdx) = dat_St
                    ScBox.dat_Start(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("StartTime")
                    ScBox.dat_End(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("EndTime")
                    ScBox.str_Text(int_SIdx) = dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("SMemo")
                    ' BackColor is stored as a Win32 colour integer.
                    ScBox.col_Back(int_SIdx) = System.Drawing.ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(lng_N).Item("BackColor"))

                    ' Defaults: the lane pass overwrites int_Pos and int_Ovn for every index from
                    ' 1 on, and int_Len stays 1.
                    ScBox.int_Pos(int_SIdx) = 1
                    ScBox.int_Len(int_SIdx) = 1
                    ScBox.int_Ovn(int_SIdx) = 1

                    int_SIdx += 1
                End If

            Next
            dat_St = dat_St.AddDays(1)
        Next

        ' Lane occupancy for the current bar. Indexes 1 to 100 are lanes; index 0 is cleared but
        ' never used as a lane.
        ReDim D1(100)

        int_SLines = 1
        ' Index 0 keeps lane 1 from the fill pass. The loop runs to int_SCount, one slot past
        ' the filled ones. That slot keeps its default date, so it matches no day below and stays
        ' 0 wide.
        For lng_N = 1 To int_SCount
            For int_P = 0 To 100
                D1(int_P) = 0
            Next
            DY = 1

            ' An earlier bar on the same day overlaps when its span contains this bar's start. Its
            ' lane is marked taken and DY counts it. Only earlier slots are checked, so lanes
            ' follow the order in which the rows were read.
            For lng_I = 0 To lng_N - 1
                If ScBox.dat_Date(lng_I) = ScBox.dat_Date(lng_N) And _
                   ScBox.dat_Start(lng_I) <= ScBox.dat_Start(lng_N) And ScBox.dat_Start(lng_N) < ScBox.dat_End(lng_I) Then
                    int_P = ScBox.int_Pos(lng_I)
                    D1(int_P) = 1
                    DY += 1
                End If
            Next

            ' DY is 1 plus the number of earlier bars covering this start.
            ScBox.int_Ovn(lng_N) = DY

            ' Takes the lowest free lane from 1 up, stopping at 100. If lanes 1 and 2 are taken by
            ' bars covering this start, the bar gets lane 3 with DY = 3.
            int_P = 1
            Do Until D1(int_P) = 0 Or int_P = 100
                int_P += 1
            Loop
            ScBox.int_Pos(lng_N) = int_P

            ScBox.int_Len(lng_N) = 1

            ' Raises each overlapping earlier bar to the new count, lifts this bar to any larger
            ' count already held, and tracks the maximum in int_SLines. The three-deep example
            ' above makes int_SLines 3.
            For lng_I = 0 To lng_N - 1
                If ScBox.dat_Date(lng_I) = ScBox.dat_Date(lng_N) And _
                   ScBox.dat_Start(lng_I) <= ScBox.dat_Start(lng_N) And ScBox.dat_Start(lng_N) < ScBox.dat_End(lng_I) Then

                    If ScBox.int_Ovn(lng_I) < DY Then ScBox.int_Ovn(lng_I) = DY
                    If ScBox.int_Ovn(lng_I) > DY Then ScBox.int_Ovn(lng_N) = ScBox.int_Ovn(lng_I)
                    If int_SLines < ScBox.int_Ovn(lng_N) Then int_SLines = ScBox.int_Ovn(lng_N)
                End If
            Next
        Next

        Dim sng_S1 As Single
        dat_St = dat_P
        For lng_D = 1 To int_NDate
            ' Runs to int_SCount, which includes the unfilled last slot, as the lane pass does.
            For lng_N = 0 To int_SCount
                If dat_St = ScBox.dat_Date(lng_N) Then
                    ' A bar that began on an earlier day is clipped to 0:00; one ending at or
                    ' after the next midnight is clipped to 24:00.
                    If ScBox.dat_Start(lng_N) < dat_St Then
                        sng_S1 = 0
                    Else
                        sng_S1 = ScBox.dat_Start(lng_N).Hour + ScBox.dat_Start(lng_N).Minute / 60
                    End If
                    If dat_St.AddDays(1) <= ScBox.dat_End(lng_N) Then
                        sng_EH = 24
                    Else
                        sng_EH = ScBox.dat_End(lng_N).Hour + ScBox.dat_End(lng_N).Minute / 60
                    End If
                    ' A 9:30 to 11:00 bar at pitch 90 gets X1 = 90 * 9.5 + 50 + 10 = 915 and X2 =
                    ' 1050, so DX = 135.
                    X1 = sng_DotsPerHour * sng_S1 + int_G_Offset_Left + 10
                    X2 = sng_DotsPerHour * sng_EH + int_G_Offset_Left + 10

                    ScBox.int_X(lng_N) = X1
                    ' Lane 1 sits directly under the scale band; lane 2 is at 20 + 26 = 46.
                    ScBox.int_Y(lng_N) = lng_G_ScaleHeight + int_G_Scell_Height * (ScBox.int_Pos(lng_N) - 1)

                    ScBox.int_DX(lng_N) = X2 - X1
                    ScBox.int_DY(lng_N) = int_G_Scell_Height
                End If
            Next
            dat_St = dat_St.AddDays(1)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the scale layers and then both bar layers. The Static flag returns at once when the
    ''' routine is entered again while a draw is already running.
    ''' </summary>
    Private Sub Draw_All2(ByVal PBox As PictureBox)
        Static bol_Drawing As Boolean = False

        If bol_Drawing Or bol_Loading Then Exit Sub
        bol_Drawing = True
        Draw_Scale_All(PBox)

        ' The bar bitmaps are replaced (old ones disposed) when the pitch or the picture box
        ' height no longer matches their size.
        If PBox_img0.Width <> int_G_TimePitch * 24 + int_G_Offset_Left + 20 Or PBox_img0.Height <> PBox.Height Then
            PBox_img0.Dispose()
            PBox_img1.Dispose()
            PBox_img0 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 20, PBox.Height)
            PBox_img1 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 20, PBox.Height)
        End If

        ' Both phases get bars from the same ScheduleBox; the phases differ in the scale layer,
        ' where Draw_Scale2 draws the red time line only for phase 0.
        Draw_Schedule(PBox_img0, ScheduleBox, dat_G_P, int_Date_N, 0, 0)
        Draw_Schedule(PBox_img1, ScheduleBox, dat_G_P, int_Date_N, 1, 0)

        PictureBox_Gr.Invalidate()
        bol_Drawing = False
    End Sub

    ''' <summary>
    ''' Redraws both scale phases. Main_Timer also calls it on each phase-0 tick, so the red time
    ''' line follows the clock.
    ''' </summary>
    Private Sub Draw_Scale_All(ByVal PBox As PictureBox)
        Static bol_Drawing As Boolean = False

        If bol_Drawing Or bol_Loading Then Exit Sub
        bol_Drawing = True

        ' The same size check as Draw_All2, but for the scale width of + 30.
        If PBox_Scale_img0.Width <> int_G_TimePitch * 24 + int_G_Offset_Left + 30 Or PBox_Scale_img0.Height <> PBox.Height Then
            PBox_Scale_img0.Dispose()
            PBox_Scale_img1.Dispose()
            PBox_Scale_img0 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 30, PBox.Height)
            PBox_Scale_img1 = New Bitmap(int_G_TimePitch * 24 + int_G_Offset_Left + 30, PBox.Height)
        End If

        Draw_Scale2(PBox_Scale_img0, dat_G_P, 0)
        Draw_Scale2(PBox_Scale_img1, dat_G_P, 1)

        bol_Drawing = False
    End Sub

    ''' <summary>
    ''' Paints every bar whose width and height are both positive onto a cleared, transparent image,
    ''' so the scale layer drawn first in Paint shows between the bars. The fill style comes from
    ''' int_G_Gradation, and text is added only when the bar is large enough.
    ''' </summary>
    Private Sub Draw_Schedule(ByRef img As Image, ByVal ScBox As St_ScheduleBox, ByVal dat_P As Date, _
                              ByVal int_Dat_N As Integer, ByVal int_Image As Integer, ByVal int_Mode As Integer)
        Dim col_Border As Color
        Dim col_BackColor As Color
        Dim cur_Date_S As Date
        Dim cur_Date_E As Date

        Dim gbr1 As System.Drawing.Drawing2D.LinearGradientBrush
        Dim gbr2 As System.Drawing.Drawing2D.LinearGradientBrush
        Dim g As Graphics
        Dim D As Long
        Dim lng_H As Integer
        Dim lng_W As Integer
        Dim lng_PX0 As Integer
        Dim lng_PY0 As Integer
        Dim lng_PX1 As Integer
        Dim int_S As Long

        Dim int_Height As Long = img.Height
        Dim lng_K As Long
        Dim lng_WW As Long
        Dim lng_SScale As Long = img.Width
        Dim lng_Width As Long
        Dim sng_Pitch As Single

        lng_WW = 40

        g = Graphics.FromImage(img)
        ' A fully transparent clear; an opaque colour here would hide the scale layer underneath.
        g.Clear(Color.FromArgb(0, 255, 255, 255))
        ' Upper bound of the arrays, which includes the unfilled last slot; that slot has zero
        ' size and is skipped below.
        D = (ScBox.lng_Schedule_ID.Length - 1)

        Dim sng_HPitch As Single = (int_Height - 20) / 24

        Dim font As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim rect_Text As RectangleF
        Dim StrForm As New System.Drawing.StringFormat()
        StrForm.Alignment = System.Drawing.StringAlignment.Near

        Dim int_N As Long
        Dim sng_Times As Single

        sng_Pitch = ((lng_SScale - lng_WW - 15) / int_Dat_N)

        Dim str_TextWrite As String
        Dim stringSize As New SizeF
        For int_N = 0 To D

            Dim lng_SID As Long = ScBox.lng_Schedule_ID(int_N)
            Dim dat_Start As Date = ScBox.dat_Start(int_N)
            Dim dat_End As Date = ScBox.dat_End(int_N)
            Dim str_Text As String = ScBox.str_Text(int_N)
            lng_PX0 = ScBox.int_X(int_N)
            lng_PY0 = ScBox.int_Y(int_N)
            lng_PX1 = ScBox.int_DX(int_N)
            lng_H = ScBox.int_DY(int_N)

            ' Bars whose day was not laid out, and the unfilled last slot, have zero width and are
            ' skipped here.
            If lng_PX1 > 0 And lng_H > 0 Then
                Dim sng_St As Single
                Dim sng_Ed As Single
                Dim lng_SY As Long

                sng_St = (dat_Start.Hour + (dat_Start.Minute / 60))
                sng_Ed = (dat_End.Hour + (dat_End.Minute / 60))

                int_S = (sng_HPitch * sng_St + 18)
                lng_SY = (sng_HPitch * sng_Ed + 18)

                col_BackColor = ScBox.col_Back(int_N)
                Color_Tran(col_BackColor, col_Border)

                Color_Tran(col_Border, col_Border)

                ' Half the bar height, where the two-part gradients meet. A 26 px bar splits into
                ' 13 + 13; for a 25 px bar, 12.5 rounds to even, giving 12 + 13.
                lng_W = ((lng_H) / 2)

                If lng_PX1 = 0 Then
                    g.FillRectangle(New SolidBrush(col_Border), lng_PX0, lng_PY0, 1, lng_H)
                    GoTo Draw_noGra

                End If

                ' Mode 0 uses one vertical gradient from the border colour to the bar colour over
                ' the full height. Mode 1 blends bar colour to border colour on the top half and
                ' back again on the bottom half, with a 2 px border-coloured seam. Any other mode
                ' reverses this and draws the seam in the bar colour.
                Select Case int_G_Gradation
                    Case 0

                        gbr1 = New System.Drawing.Drawing2D.LinearGradientBrush( _
                            New System.Drawing.Rectangle(lng_PX0, lng_PY0, lng_PX1, lng_H), col_Border, _
                            col_BackColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

                        g.FillRectangle(gbr1, lng_PX0, lng_PY0, lng_PX1, _
                            lng_H)
                        gbr1.Dispose()

                    Case 1
                        gbr1 = New System.Drawing.Drawing2D.LinearGradientBrush( _
                            New System.Drawing.Rectangle(lng_PX0, lng_PY0, lng_PX1, lng_W), col_BackColor, _
                            col_Border, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

                        gbr2 = New System.Drawing.Drawing2D.LinearGradientBrush( _
                            New System.Drawing.Rectangle(lng_PX0, lng_PY0 + lng_W, lng_PX1, _
                            lng_H - lng_W), col_Border, col_BackColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

                        g.FillRectangle(gbr1, lng_PX0, lng_PY0, lng_PX1, lng_W)
                        g.FillRectangle(gbr2, lng_PX0, lng_PY0 + lng_W, lng_PX1, _
                            lng_H - lng_W)
                        gbr1.Dispose()
                        gbr2.Dispose()
                        ' The seam starts 1 px above the split, so it covers the last row of the
                        ' top half and the first row of the bottom half.
                        g.FillRectangle(New SolidBrush(col_Border), lng_PX0, lng_PY0 + lng_W - 1, lng_PX1, 2)
                    Case Else
                        gbr1 = New System.Drawing.Drawing2D.LinearGradientBrush( _
                        New System.Drawing.Rectangle(lng_PX0, lng_PY0, lng_PX1, _
                        lng_W), col_Border, col_BackColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

                        gbr2 = New System.Drawing.Drawing2D.LinearGradientBrush( _
                        New System.Drawing.Rectangle(lng_PX0, lng_PY0 + lng_W, lng_PX1, _
                        lng_H - lng_W), col_BackColor, col_Border, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

                        g.FillRectangle(gbr1, lng_PX0, lng_PY0, lng_PX1, lng_W)
                        g.FillRectangle(gbr2, lng_PX0, lng_PY0 + lng_W, lng_PX1, _
                        lng_H - lng_W)
                        gbr1.Dispose()
                        gbr2.Dispose()
                        g.FillRectangle(New SolidBrush(col_BackColor), lng_PX0, lng_PY0 + lng_W - 1, lng_PX1, 2)
                End Select
Draw_noGra:

                ' Text needs more than 6 px in both directions and is clipped to a rectangle 1 px
                ' inside the bar.
                If lng_PX1 > 6 And lng_H > 6 Then
                    rect_Text = New RectangleF(lng_PX0 + 1, lng_PY0 + 1, lng_PX1, lng_H - 2)
                    g.DrawString(str_Text, font, Brushes.Black, rect_Text, StrForm)
                End If

                ' The gray outline is drawn last so the fill and text do not cover it.
                g.DrawRectangle(Pens.Gray, lng_PX0, lng_PY0, lng_PX1, lng_H)
            End If
        Next
        g.Dispose()
        font.Dispose()
        StrForm.Dispose()

    End Sub

    ''' <summary>
    ''' Sets Maximum to the full scale width (at least 100) and LargeChange to the visible width,
    ''' capped at the full width. A scroll bar's thumb then stops near the point where the bitmap's
    ''' right end meets the box edge, close to the int_MaxL limit used elsewhere.
    ''' </summary>
    Private Sub Set_HScrollBarMax(ByVal HSBar As HScrollBar, ByVal PBox As PictureBox)
        Dim int_MaxL As Long = int_G_TimePitch * 24 + int_G_Offset_Left + 30
        If int_MaxL < 100 Then int_MaxL = 100

        HSBar.Maximum = int_MaxL

        If PBox.Width < int_G_TimePitch * 24 + int_G_Offset_Left + 30 Then
            HSBar.LargeChange = PBox.Width
        Else
            HSBar.LargeChange = int_G_TimePitch * 24 + int_G_Offset_Left + 30
        End If

        ' SmallChange is half an hour, 45 px at pitch 90, the same step the mouse wheel uses.
        HSBar.SmallChange = int_G_TimePitch / 2
    End Sub

    ''' <summary>
    ''' Records in the registry that the viewer is closed, updates the main form's checkbox when
    ''' that form is visible, then closes; FormClosed saves the geometry.
    ''' </summary>
    Private Sub Button_Exit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Exit.Click
        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If regkey Is Nothing Then regkey = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        regkey.SetValue("Schedule_Visible", 0)
        regkey.Close()

        If Form_Main.Visible Then Form_Main.CheckBox_Scedule_Checked(False)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles resizing from the side edges and moving the window by dragging its body. The Static
    ''' values hold the drag's starting geometry between events.
    ''' </summary>
    Private Sub Form_Schedule_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Static int_G_MoveR As Integer = 0
        Dim int_X As Integer = 0
        Dim int_Y As Integer = 0

        Static int_G_MM_X0 As Point
        Static int_G_MM_Started As Integer = 0
        Static int_G_MM_W0 As Integer = 0
        Static int_G_MM_H0 As Integer = 0
        Static int_G_MM_L0 As Integer = 0
        Static int_G_MM_T0 As Integer = 0
        Static int_G_MM_K0W As Integer
        Static int_G_MM_K0H As Integer

        ' The top 20 px are the Draw_Top header. Here any resize state is cleared, so a left drag
        ' there falls through to the window move below.
        If e.Y < 20 Then
            int_G_MM_Started = 0
            int_G_MoveR = 0
            Me.Cursor = Cursors.Default

        Else
            Dim curMPos As Point = Cursor.Position
            ' Resize only continues when the button is held and an edge was found on an earlier
            ' hover. The first dragged event records the starting size and grab offsets.
            If e.Button = Windows.Forms.MouseButtons.Left And int_G_MoveR > 0 Then
                If int_G_MM_Started = 0 Then
                    int_G_MM_Started = 1
                    int_G_MM_X0 = curMPos
                    int_G_MM_W0 = Me.Width - e.X
                    int_G_MM_H0 = Me.Height - e.Y
                    int_G_MM_L0 = e.X
                    int_G_MM_T0 = e.Y
                    int_G_MM_K0W = Me.Width
                    int_G_MM_K0H = Me.Height
                End If

                Select Case int_G_MoveR
                    Case 3
                        ' Case 3 moves the right edge: the width follows the pointer plus the
                        ' distance that was kept to the old right edge.
                        Me.Width = e.X + int_G_MM_W0

                    ' Case 7 moves the left edge and keeps the right edge fixed. With a start
                    ' width of 700 and a press at screen x 100, moving to x 80 gives a width of
                    ' 100 - 80 + 700 = 720.
                    Case 7
                        Me.Left = curMPos.X - int_G_MM_L0
                        Me.Width = int_G_MM_X0.X - curMPos.X + int_G_MM_K0W

                    Case 4
                    Case 5
                    Case 6

                End Select

            Else
                ' While hovering, Form_Waku fills int_G_MoveR from the pointer position and the
                ' form size. Only 3 and 7 are acted on in this handler.
                Form_Waku(e.X, e.Y, Me.Width, Me.Height, 4, int_G_MoveR, int_X, int_Y)
                Select Case int_G_MoveR
                    Case 3, 7
                        Me.Cursor = Cursors.SizeWE
                    Case Else
                        Me.Cursor = Cursors.Default
                End Select

                int_G_MM_Started = 0
            End If
        End If
        ' A left drag away from any edge hands the drag to Windows' move loop. SendMessage returns
        ' after the button is released, and OnScreen then pulls the window back into view.
        If e.Button = Windows.Forms.MouseButtons.Left And int_G_MoveR = 0 Then
            lng_Mouse = 1
            ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
            lng_Mouse = 0
            OnScreen()
        End If

    End Sub

    Private Sub Form_Schedule_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        OnScreen()
    End Sub

    ''' <summary>
    ''' Toggles between full working-area width and the saved span.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Me.Left = My.Computer.Screen.WorkingArea.Left And Me.Width = My.Computer.Screen.WorkingArea.Width Then
            Me.Left = int_X_Left

            ' Restores the saved span, clamped between MinimumSize.Width and the working-area
            ' width. The registry defaults of 200 and 700 give a width of 500.
            If int_X_Right - int_X_Left < Me.MinimumSize.Width Then
                Me.Width = Me.MinimumSize.Width
            ElseIf My.Computer.Screen.WorkingArea.Width < int_X_Right - int_X_Left Then
                Me.Width = My.Computer.Screen.WorkingArea.Width
            Else
                Me.Width = int_X_Right - int_X_Left
            End If
            Button1.Text = "←→"
        Else
            ' Saves the current edges before widening, so the next click can restore them.
            int_X_Left = Me.Left
            int_X_Right = Me.Left + Me.Width
            Me.Left = My.Computer.Screen.WorkingArea.Left
            Me.Width = My.Computer.Screen.WorkingArea.Width
            Button1.Text = "→←"
        End If
        Opacity_Reset()

    End Sub

    Private Sub PictureBox_Gr_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Gr.MouseClick
        bol_G_ScreenSaverFusenPictureReDraw = False
    End Sub

    ''' <summary>
    ''' Requires Check_License to return 1; otherwise the license dialog is shown. The clicked point
    ''' is turned into timeline coordinates and a time, and an edit dialog is opened for it.
    ''' </summary>
    Private Sub PictureBox_Gr_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Gr.MouseDoubleClick
        Dim dat As Date
        Dim dat_D As Date = Today()

        Dim int_License As Integer
        Dim int_E As Integer
        Dim int_Trg As Integer
        Dim lng_UID As Long
        Dim lng_S As Long
        Dim int_SRepeat As Integer
        Dim int_Sub As Integer
        Dim lng_Display_Order As Long
        Dim Text_P As Point = Me.Location

        ' Places the dialog 200 px left of and 50 px below the click, starting from the form's
        ' location.
        Text_P.X = Text_P.X + PictureBox_Gr.Left + e.X - 200
        Text_P.Y = Text_P.Y + PictureBox_Gr.Top + e.Y + 50
        Call Check_License(int_License)

        If int_License = 1 Then
            ' Adds the scroll back in: with an offset of -1215, a click at x 300 is timeline x
            ' 1515.
            Dim int_X As Integer = e.X - lng_PBox_OffsetX
            Unit_ID_Picker(int_X, e.Y, int_Date_N, lng_S, lng_UID, int_SRepeat, dat, ScheduleBox)
            ' Rounds the picked time down to a 10-minute step, so 14:37 becomes 14:30.
            dat = New Date(dat.Year, dat.Month, dat.Day, dat.Hour, Int(dat.Minute / 10) * 10, 0)

            ' When Unit_ID_Picker returns an int_SRepeat of 0, Dialog_EditSchedule2 opens. Any
            ' other value opens Dialog_EditorSelect at the screen position of the click.
            If int_SRepeat = 0 Then
                Dialog_EditSchedule2.ShowDialog(0, lng_S, dat, Text_P) '新規
            Else
                Dim int_X0 As Integer = Me.Left + PictureBox_Gr.Left + e.X
                Dim int_Y0 As Integer = Me.Top + PictureBox_Gr.Top + e.Y
                Dialog_EditorSelect.ShowDialog(int_X0, int_Y0, lng_S, lng_UID, dat, 0, lng_Display_Order, int_Sub, dat_D)
            End If
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the bar under the right-clicked point to enable or disable the edit item, and
    ''' stores the point for SceduleEdit.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        int_G_MouseMenuX = int_G_MouseX
        int_G_MouseMenuY = int_G_MouseY
        Dim dat As Date
        Dim int_SRepeat As Integer
        Dim int_X As Integer = int_G_MouseX - lng_PBox_OffsetX
        Dim lng_S As Long
        Dim lng_UID As Long
        Unit_ID_Picker(int_X, int_G_MouseY, int_Date_N, lng_S, lng_UID, int_SRepeat, dat, ScheduleBox)
        ' Item 1 is 編集. It is disabled when Unit_ID_Picker leaves lng_UID at 0.
        If lng_UID = 0 Then
            ContextMenuStrip1.Items.Item(1).Enabled = False
        Else
            ContextMenuStrip1.Items.Item(1).Enabled = True
        End If
    End Sub

    Private Sub 新規ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem.Click
        SceduleEdit(0)
    End Sub

    Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        SceduleEdit(1)
    End Sub

    ''' <summary>
    ''' Mode 1 acts like a double-click at the stored menu point. Mode 0 always opens a new schedule
    ''' at the clicked time.
    ''' </summary>
    Private Sub SceduleEdit(ByVal int_Mode As Integer)
        Dim dat As Date
        Dim dat_D0 As Date = Today()
        Dim int_Sub As Integer
        Dim int_License As Integer
        Dim int_E As Integer
        Dim int_Trg As Integer
        Dim lng_UID As Long
        Dim lng_S As Long
        Dim int_SRepeat As Integer
        Dim lng_Display_Order As Long

        Dim Text_P As Point = Me.Location
        Text_P.X = Text_P.X + PictureBox_Gr.Left + int_G_MouseMenuX - 200
        Text_P.Y = Text_P.Y + PictureBox_Gr.Top + int_G_MouseMenuY + 50
        Call Check_License(int_License)
        If int_License = 1 Then
            Dim int_X As Integer = int_G_MouseMenuX - lng_PBox_OffsetX
            Unit_ID_Picker(int_X, int_G_MouseMenuY, int_Date_N, lng_S, lng_UID, int_SRepeat, dat, ScheduleBox)
            dat = New Date(dat.Year, dat.Month, dat.Day, dat.Hour, Int(dat.Minute / 10) * 10, 0)
            ' For a new entry the hit results are discarded, and int_Date_N is reset to 1.
            If int_Mode = 0 Then
                int_Date_N = 1
                lng_S = 0
                lng_UID = 0
                int_SRepeat = 0
            End If
            If int_SRepeat = 0 Then
                Dialog_EditSchedule2.ShowDialog(0, lng_S, dat, Text_P)
            Else
                Dim int_X0 As Integer = Me.Left + PictureBox_Gr.Left + int_G_MouseMenuX
                Dim int_Y0 As Integer = Me.Top + PictureBox_Gr.Top + int_G_MouseMenuY
                Dialog_EditorSelect.ShowDialog(int_X0, int_Y0, lng_S, lng_UID, dat, 0, lng_Display_Order, int_Sub, dat_D0)
            End If
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' A left drag scrolls the timeline directly. The Static values hold the drag's start x and the
    ''' offset at that moment.
    ''' </summary>
    Private Sub PictureBox_Gr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Gr.MouseMove
        Static bol_PBox_MouseMove As Boolean = False
        Static int_PBox_MouseMove_X As Integer
        Static lng_PBox_Start_X As Integer

        int_G_MouseX = e.X
        int_G_MouseY = e.Y

        Dim int_MaxL As Integer = int_G_TimePitch * 24 + int_G_Offset_Left + 30 - PictureBox_Gr.Width
        If int_MaxL < 0 Then int_MaxL = 0

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If CheckBox_AutoScroll.Checked Then
                bol_CheckBox_AutoScroll_UnChecked = True
                bol_AutoScroll_UnChecked = True
                CheckBox_AutoScroll.Checked = False
                int_PictureBox_Gr_X = e.X
            End If

            ' The first dragged move records the anchor; it stays until a move arrives with the
            ' button up.
            If bol_PBox_MouseMove = False Then
                int_PBox_MouseMove_X = e.X
                lng_PBox_Start_X = lng_PBox_OffsetX
                bol_PBox_MouseMove = True
            End If
            ' Dragging left by 100 px from an offset of -500 gives -600.
            lng_PBox_OffsetX = lng_PBox_Start_X - (int_PBox_MouseMove_X - e.X)

            ' Keeps the offset between -int_MaxL and 0, the same range Set_Now and the wheel use.
            If lng_PBox_OffsetX > 0 Then lng_PBox_OffsetX = 0
            If lng_PBox_OffsetX < 0 - int_MaxL Then lng_PBox_OffsetX = 0 - int_MaxL

            ' Mirrors the offset into the scroll bar; setting Value in code does not raise
            ' HScrollBar1.Scroll.
            HScrollBar1.Value = (0 - lng_PBox_OffsetX)
            PictureBox_Gr.Invalidate()
        Else
            ' Any move without the left button ends the drag, so the next drag takes a fresh
            ' anchor.
            bol_PBox_MouseMove = False
        End If
    End Sub

    ''' <summary>
    ''' Treats a press that turned auto-scroll off but moved at most 8 px as a click. Auto-scroll
    ''' comes back on and the view jumps to now; for example, x 300 on the first dragged move and x
    ''' 305 on release restores it.
    ''' </summary>
    Private Sub PictureBox_Gr_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Gr.MouseUp
        If bol_CheckBox_AutoScroll_UnChecked Then
            If Math.Abs(int_PictureBox_Gr_X - e.X) > 8 Then
                bol_CheckBox_AutoScroll_UnChecked = False
            Else
                If bol_AutoScroll_UnChecked Then
                    bol_AutoScroll_UnChecked = False
                    CheckBox_AutoScroll.Checked = True
                    Set_Now()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the opaque scale layer and then the transparent bar layer, both at lng_PBox_OffsetX,
    ''' choosing the phase from int_Gr_Brink unless the time cursor is off.
    ''' </summary>
    Private Sub PictureBox_Gr_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Gr.Paint
        Dim int_B As Integer
        If int_G_TimeCursor > 0 Then
            int_B = int_Gr_Brink
        Else
            int_B = 0
        End If

        ' Only the bar bitmap is tested for Nothing; Load creates the scale and bar bitmaps
        ' together.
        Select Case int_B
            Case 0
                If PBox_img0 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox_Scale_img0, lng_PBox_OffsetX, 0, PBox_Scale_img0.Width, PBox_Scale_img0.Height)
                    e.Graphics.DrawImage(PBox_img0, lng_PBox_OffsetX, 0, PBox_img0.Width, PBox_img0.Height)
                End If
            Case 1
                If PBox_img1 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox_Scale_img1, lng_PBox_OffsetX, 0, PBox_Scale_img1.Width, PBox_Scale_img1.Height)
                    e.Graphics.DrawImage(PBox_img1, lng_PBox_OffsetX, 0, PBox_img1.Width, PBox_img1.Height)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' When the box grows so far that its right side would pass the end of the bar bitmap, the
    ''' offset is pulled back. With a 2230 px bitmap, an 800 px box and an offset of -1500, it
    ''' becomes -1430. The offset never goes above 0.
    ''' </summary>
    Private Sub PictureBox_Gr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Gr.Resize
        If bol_Loading Then Exit Sub

        If PBox_img0.Width - PictureBox_Gr.Width < 0 - lng_PBox_OffsetX Then
            lng_PBox_OffsetX = 0 - (PBox_img0.Width - PictureBox_Gr.Width)
            If lng_PBox_OffsetX > 0 Then lng_PBox_OffsetX = 0
            HScrollBar1.Value = (0 - lng_PBox_OffsetX)
        End If

        ' With auto-scroll on, the view is re-centred on the current time for the new width.
        If CheckBox_AutoScroll.Checked Then
            If bol_G_Trace Then zlog("Form_Schedule PictureBox_Gr_Resize Call Set_Now")
            Set_Now()
        End If

    End Sub

    Private Sub DateTimePicker_Schedule_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_Schedule.MouseEnter
        MouseIn()
    End Sub

    Private Sub DateTimePicker_Schedule_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_Schedule.MouseLeave
        MouseOut()
    End Sub

    ''' <summary>
    ''' Any date change, whether by the picker, the buttons, Set_Now or Main_Timer, reloads the data
    ''' for that day, lays it out, resizes the form and redraws it. The scroll position is kept.
    ''' </summary>
    Private Sub DateTimePicker_Schedule_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_Schedule.ValueChanged
        If bol_G_Trace Then zlog("Form_Schedule.DateTimePicker_Schedule_ValueChanged " & DateTimePicker_Schedule.Value)
        dat_G_P = DateTimePicker_Schedule.Value

        ' Showing any other day turns auto-scroll off; otherwise Main_Timer would switch back to
        ' today.
        If dat_G_P <> Today() Then CheckBox_AutoScroll.Checked = False
        DB_Schedule_Unit_ScopeRead(dat_G_P, int_Date_N, dSet_SS)
        Set_ScheduleBox(dat_G_P, dSet_SS, ScheduleBox, PictureBox_Gr, int_Date_N, int_G_SLines)
        If int_G_ScrollBar_Visible = 0 Then
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 44
            HScrollBar1.Visible = False
        Else
            Me.Height = int_G_Scell_Height * int_G_SLines + lng_G_ScaleHeight + 60
            HScrollBar1.Visible = True
        End If

        Draw_All2(PictureBox_Gr)
        Opacity_Reset()
    End Sub

    ''' <summary>
    ''' Auto-scroll is turned off first so neither ValueChanged nor Main_Timer pulls the view back
    ''' to today. Setting the picker Value then triggers the reload.
    ''' </summary>
    Private Sub Button_DateUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateUp.Click
        CheckBox_AutoScroll.Checked = False
        dat_G_P = dat_G_P.AddDays(1)
        DateTimePicker_Schedule.Value = dat_G_P
        Opacity_Reset()
    End Sub

    Private Sub Button_DateDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateDown.Click
        CheckBox_AutoScroll.Checked = False
        dat_G_P = dat_G_P.AddDays(0 - 1)
        DateTimePicker_Schedule.Value = dat_G_P
        Opacity_Reset()
    End Sub

    Private Sub HScrollBar1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.MouseEnter
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scrolling by hand turns auto-scroll off, and the draw offset follows the bar.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        CheckBox_AutoScroll.Checked = False

        lng_PBox_OffsetX = 0 - HScrollBar1.Value
        PictureBox_Gr.Invalidate()
    End Sub

    ''' <summary>
    ''' Called from outside with the blink phase; does nothing while loading. Errors are cleared and
    ''' dropped unless bol_Debug is set.
    ''' </summary>
    Public Sub Main_Timer(ByVal int_Brink As Integer)
        ' The Static minute is first taken at the first call, so the first Set_Now from here
        ' happens at the next minute change.
        Static int_G_Min As Integer = Now.Minute
        Static int_G_Timercnt As Integer = 4

        If Not bol_Debug Then On Error GoTo Err_Main_Timer
        If bol_Loading Then Exit Sub

        int_Gr_Brink = int_Brink
        ' Only phase 0 redraws the scale, which moves the red time line.
        If int_Gr_Brink = 0 Then Draw_Scale_All(PictureBox_Gr)
        PictureBox_Gr.Invalidate()

        ' Once per clock minute, auto-scroll re-centres the view on now.
        If int_G_Min <> Now.Minute Then
            int_G_Min = Now.Minute
            If CheckBox_AutoScroll.Checked Then
                If bol_G_Trace Then zlog("Form_Schedule Main_Timer Call Set_Now")
                Set_Now()
            End If
        End If

        ' With auto-scroll on, a picker date other than today (for example after midnight) is
        ' reset to today; ValueChanged then reloads the new day.
        If CheckBox_AutoScroll.Checked Then
            If DateTimePicker_Schedule.Value <> Today() Then
                If bol_G_Trace Then zlog("Form_Schedule.Main_Timer()  DateTimePicker_Schedule.Value <> Today ■■■■■■■■")

                dat_G_P = Today()
                If int_G_Timercnt > 0 Then
                    int_G_Timercnt = int_G_Timercnt - 1
                    If bol_G_Trace Then zlog(DateTimePicker_Schedule.Value & " " & Today() & " Form_Schedule.Main_Timer()")
                End If
                If bol_G_Trace Then zlog("Form_Schedule.Main_Timer DateTimePicker_Schedule.Value Set " & Today())
                DateTimePicker_Schedule.Value = Today()

                DateTimePicker_Schedule.Enabled = False
                DateTimePicker_Schedule.Enabled = True
            End If
        End If
        Exit Sub

Err_Main_Timer:
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Focus lets the wheel reach PictureBox_Gr; the mouse-over flag and Opacity_Reset keep the
    ''' window opaque while hovering.
    ''' </summary>
    Private Sub PictureBox_Gr_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Gr.MouseEnter
        bol_MousePictureBox_Gr = True

        Me.Cursor = Cursors.Default
        PictureBox_Gr.Select()

        Opacity_Reset()
    End Sub

    ''' <summary>
    ''' Each wheel event moves half an hour (45 px at pitch 90), whatever the Delta size. Wheeling
    ''' up moves to earlier times, and the scroll is clamped to 0 to int_MaxL.
    ''' </summary>
    Private Sub PictureBox_Gr_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Gr.MouseWheel
        Dim int_MaxL As Integer
        Dim int_Scroll As Integer = HScrollBar1.Value

        If bol_MousePictureBox_Gr Then
            int_MaxL = int_G_TimePitch * 24 + int_G_Offset_Left + 30 - PictureBox_Gr.Width
            If int_MaxL < 0 Then int_MaxL = 0
            CheckBox_AutoScroll.Checked = False

            If e.Delta > 0 Then
                int_Scroll = int_Scroll - (int_G_TimePitch / 2)
                If int_Scroll < 0 Then int_Scroll = 0
            Else
                int_Scroll = int_Scroll + (int_G_TimePitch / 2)
                If int_Scroll > int_MaxL Then int_Scroll = int_MaxL
            End If

            HScrollBar1.Value = int_Scroll

            lng_PBox_OffsetX = 0 - HScrollBar1.Value
            PictureBox_Gr.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Checking the box jumps to now. Unchecking leaves the view where it is.
    ''' </summary>
    Private Sub CheckBox_AutoScroll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_AutoScroll.Click
        If bol_G_Trace Then zlog("Form_Schedule CheckBox_AutoScroll_Click")
        If CheckBox_AutoScroll.Checked Then
            If bol_G_Trace Then zlog("Form_Schedule CheckBox_AutoScroll_Click Call Set_Now")
            Set_Now()
        End If
        Opacity_Reset()

    End Sub

    ''' <summary>
    ''' Paints the header strip built by Draw_Top; the controls are drawn over it.
    ''' </summary>
    Private Sub Form_Schedule_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Form_imgG IsNot Nothing Then
            e.Graphics.DrawImage(Form_imgG, 0, 0, Form_imgG.Width, Form_imgG.Height)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the 20 px header to the current form width. Two 10 px gradients run from the
    ''' background colour to the Color_Tran colour and back, with the auto-scroll label at (6 + 200,
    ''' 4).
    ''' </summary>
    Private Sub Draw_Top()
        If Form_imgG IsNot Nothing Then Form_imgG.Dispose()
        ' The old bitmap is disposed first because a new one is made on every call, including
        ' every Resize.
        Form_imgG = New Bitmap(Me.Width, 24 - 4)
        Dim g As Graphics = Graphics.FromImage(Form_imgG)
        Dim col As Color
        Dim col_R As Color

        g.Clear(Color.FromArgb(0, 255, 255, 255))

        Dim font As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim gbr1 As System.Drawing.Drawing2D.LinearGradientBrush
        Dim gbr2 As System.Drawing.Drawing2D.LinearGradientBrush

        col = col_G_BackColor
        Color_Tran(col, col_R)
        gbr1 = New System.Drawing.Drawing2D.LinearGradientBrush( _
            New System.Drawing.Rectangle(0, 0, Form_imgG.Width, 10), col, col_R, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

        gbr2 = New System.Drawing.Drawing2D.LinearGradientBrush( _
            New System.Drawing.Rectangle(0, 10, Form_imgG.Width, 10), col_R, col, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(gbr1, 0, 0, Form_imgG.Width, 10)
        g.FillRectangle(gbr2, 0, 10, Form_imgG.Width, 10)

        g.DrawString("オートスクロール", font, Brushes.Black, 206, 4)

        g.Dispose()
        font.Dispose()
        gbr1.Dispose()
        gbr2.Dispose()
        Me.Invalidate()
    End Sub

    Private Sub PictureBox_Gr_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Gr.MouseLeave
        bol_MousePictureBox_Gr = False
    End Sub

    ''' <summary>
    ''' Hovering over the date and window controls also keeps the window opaque; MouseOut only
    ''' clears the flag and lets Timer1 resume fading.
    ''' </summary>
    Private Sub MouseIn()
        bol_MouseControl = True
        Opacity_Reset()

    End Sub

    Private Sub MouseOut()
        bol_MouseControl = False
    End Sub

    ''' <summary>
    ''' Makes the window opaque at once, unless bol_G_Suspended_for_Timer is set. Setting sng_G_O to
    ''' 1.2 holds it opaque for about 1 s, and Timer1 is restarted because it stops itself at the
    ''' fade floor.
    ''' </summary>
    Public Sub Opacity_Reset()
        If Not bol_Debug Then On Error GoTo Err_Opacity_Reset

        sng_G_O = 1.2
        If bol_G_Suspended_for_Timer = False Then
            If sng_G_Opacity <> sng_G_O Then
                Me.Opacity = 0.99
                sng_G_Opacity = 0.99
            End If
        End If
        Timer1.Enabled = True
        Exit Sub

Err_Opacity_Reset:
        Err.Clear()
        If bol_G_Trace Then zlog("●Form_Schedule Opacity_Reset Error")
        If bol_G_ErrMsgBox Then MsgBox("Form_Schedule Opacity_Reset Error", MsgBoxStyle.Critical)
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Every 50 ms either holds the window opaque while the pointer is over the form, the picture
    ''' box or a control, or lowers opacity by 0.01. With int_G_Opacity 20 the fade runs from 1.2 to
    ''' 0.8 in 40 ticks, about 2 s.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Not bol_Debug Then On Error GoTo Err_Timer1_Tick
        If bol_MouseForm Or bol_MousePictureBox_Gr Or bol_MouseControl Then
            sng_G_O = 1.2
        Else
            ' No fade step while a caption drag is in progress.
            If lng_Mouse = 0 Then
                sng_G_O = sng_G_O - 0.01
            End If
            ' At the floor the value is pinned and the timer stops until Opacity_Reset restarts
            ' it.
            If sng_G_O < (100 - int_G_Opacity) / 100 Then
                sng_G_O = (100 - int_G_Opacity) / 100
                Timer1.Enabled = False
            End If
            ' Keeps the window from reaching opacity 0 when int_G_Opacity is 100.
            If sng_G_O < 0.01 Then sng_G_O = 0.01
        End If

        ' While bol_G_Suspended_for_Timer is set, the working value still changes but nothing is
        ' applied to the window.
        If bol_G_Suspended_for_Timer = False Then
            If sng_G_O >= 1 Then
                If sng_G_Opacity <> sng_G_O Then
                    Me.Opacity = 0.99
                    sng_G_Opacity = 0.99
                End If

            Else
                If sng_G_Opacity <> sng_G_O Then
                    Me.Opacity = sng_G_O
                    sng_G_Opacity = sng_G_O
                End If
            End If
        End If
        Exit Sub

Err_Timer1_Tick:
        Err.Clear()
        If bol_G_Trace Then zlog("●Form_Schedule Timer1_Tick  Error !!!!!!")
        If bol_G_ErrMsgBox Then MsgBox("Form_Schedule Timer1_Tick  Error", MsgBoxStyle.Critical)

    End Sub

    ''' <summary>
    ''' Entering the form sets its hover flag and restores full opacity; leaving only clears the
    ''' flag.
    ''' </summary>
    Private Sub Form_Schedule_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        bol_MouseForm = True
        Opacity_Reset()

    End Sub

    Private Sub Form_Schedule_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        bol_MouseForm = False

    End Sub

    Private Sub Button_DateDown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateDown.MouseEnter
        MouseIn()
    End Sub

    Private Sub Button_DateDown_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateDown.MouseLeave
        MouseOut()
    End Sub

    Private Sub Button_DateUp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateUp.MouseEnter
        MouseIn()
    End Sub

    Private Sub Button_DateUp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateUp.MouseLeave
        MouseOut()
    End Sub

    Private Sub CheckBox_AutoScroll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_AutoScroll.MouseEnter
        MouseIn()
    End Sub

    Private Sub CheckBox_AutoScroll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_AutoScroll.MouseLeave
        MouseOut()
    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        MouseIn()
    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        MouseOut()
    End Sub

    Private Sub Button_Exit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Exit.MouseEnter
        MouseIn()
    End Sub

    Private Sub Button_Exit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Exit.MouseLeave
        MouseOut()
    End Sub

    ''' <summary>
    ''' The bar under the point (timeline coordinates), as Box_Picker finds it. dat_Pick is
    ''' dat_G_P's day at the time under the point, to the minute.
    ''' </summary>
    Private Sub Unit_ID_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_Dat_N As Integer, ByRef lng_Schedule_ID As Long, ByRef lng_Unit_ID As Long, ByRef int_SRepeat As Integer, ByRef dat_Pick As Date, ByVal ScBox As St_ScheduleBox)
        Dim int_Min As Integer

        Call Box_Picker(int_X, int_Y, ScBox.int_X, ScBox.int_Y, ScBox.int_DX, ScBox.int_DY, ScBox.lng_Schedule_ID, ScBox.lng_Schedule_Unit_ID, ScBox.int_SRepeatCheck, _
                        lng_Schedule_ID, lng_Unit_ID, int_SRepeat)
        ' Hour h is at int_G_TimePitch * h + int_G_Offset_Left + 10, as in Set_ScheduleBox.
        int_Min = Int((int_X - int_G_Offset_Left - 10) * 60 / int_G_TimePitch)
        ' At pitch 90, x 915 gives (915 - 60) * 60 / 90 = 570 minutes, which is 9:30. Points in
        ' the left margin give 00:00, and points past the end give 23:59.
        If int_Min < 0 Then int_Min = 0
        If int_Min > 1439 Then int_Min = 1439
        ' The time is always placed on dat_G_P's date, even when int_Date_N covers more days.
        dat_Pick = dat_G_P.Date.AddMinutes(int_Min)
    End Sub

    ''' <summary>
    ''' The opaque ground under the bars: a light yellow band with the hours centred on their lines
    ''' and quarter-hour ticks, hour lines at the bars' x (int_G_TimePitch * h + int_G_Offset_Left
    ''' + 10), and, in blink phase 0, the current time in red, down the whole height when dat_P is
    ''' today.
    ''' </summary>
    Private Sub Draw_Scale2(ByVal img As Image, ByVal dat_P As Date, ByVal int_Brink As Integer)
        Dim g As Graphics = Graphics.FromImage(img)
        Dim int_H, int_X, int_Q, int_L As Integer
        Dim str_H As String

        ' The scale layer is opaque and carries the background colour that the transparent bar
        ' layer is drawn over.
        g.Clear(PictureBox_Gr.BackColor)
        g.FillRectangle(Brushes.LightYellow, 0, 0, img.Width, lng_G_ScaleHeight)
        g.DrawLine(Pens.Gray, 0, lng_G_ScaleHeight, img.Width, lng_G_ScaleHeight)
        For int_H = 0 To 24
            int_X = int_G_TimePitch * int_H + int_G_Offset_Left + 10
            g.DrawLine(Pens.Gray, int_X, lng_G_ScaleHeight, int_X, img.Height)
            str_H = int_H & ":00"
            ' The label is centred on its hour line by its measured width.
            stringSize_Scale = g.MeasureString(str_H, font_Scale)
            g.DrawString(str_H, font_Scale, Brushes.Black, int_X - stringSize_Scale.Width / 2, 2)
            If int_H < 24 Then
                ' 5, 10 and 5 px ticks at a quarter, a half and three quarters of the hour.
                For int_Q = 1 To 3
                    int_L = 5
                    If int_Q = 2 Then int_L = 10
                    ' Integer division keeps ticks on whole pixels: at pitch 90 they fall 22, 45
                    ' and 67 px after the hour line.
                    g.DrawLine(Pens.Gray, int_X + int_G_TimePitch * int_Q \ 4, lng_G_ScaleHeight - int_L, int_X + int_G_TimePitch * int_Q \ 4, lng_G_ScaleHeight)
                Next
            End If
        Next
        If int_Brink = 0 Then
            ' 14:30 at pitch 90 puts the line at 90 * 14.5 + 60 = 1365.
            int_X = int_G_TimePitch * (Now.Hour + Now.Minute / 60) + int_G_Offset_Left + 10
            ' On other days the current time is marked only inside the scale band.
            If dat_P.Date = Today Then
                g.DrawLine(Pens.Red, int_X, 0, int_X, img.Height)
            Else
                g.DrawLine(Pens.Red, int_X, 0, int_X, lng_G_ScaleHeight)
            End If
        End If
        g.Dispose()
    End Sub

End Class
