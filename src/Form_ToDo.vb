Imports Microsoft.Win32

Public Class Form_ToDo

    ''' <summary>
    ''' WM_NCLBUTTONDOWN with HTCAPTION, sent after ReleaseCapture, makes Windows treat a press in
    ''' the client area as a press on the title bar, so the system's own move loop drags the form.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    Private Declare Function SendMessage Lib "User32.dll" Alias "SendMessageA" (ByVal hWnd As System.IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Long
    Private Declare Sub ReleaseCapture Lib "User32.dll" ()

    ''' <summary>
    ''' Half of this pitch, 30 px, is both the step for one mouse-wheel notch and the scroll bar's
    ''' SmallChange.
    ''' </summary>
    Dim int_TimePitch As Integer = 60

    Dim dat_G_P As Date
    ''' <summary>
    ''' Set to 1 only while the system move loop started in Form_ToDo_MouseMove is running;
    ''' Timer1_Tick lowers sng_G_O only when this is 0, so the form does not fade while being
    ''' dragged.
    ''' </summary>
    Dim lng_Mouse As Long = 0

    Private dSet_SS As New DataSet
    ''' <summary>
    ''' Rendered list images, both drawn by Draw_ToDo from the same data; PictureBox1_Paint draws
    ''' the one chosen by int_Gr_Brink with its top at lng_PBox2_OffsetY, and the scroll range comes
    ''' from PBox2_img0.Height.
    ''' </summary>
    Private PBox2_img0 As Bitmap = Nothing
    Private PBox2_img1 As Bitmap = Nothing
    ''' <summary>
    ''' The 20 px high title strip made by Draw_Top and painted at the form's top-left corner by
    ''' Form_ToDo_Paint.
    ''' </summary>
    Private Form_imgG As Bitmap = Nothing

    Dim bol_MousePictureBox1 As Boolean = False
    Private bol_Loading As Boolean = True
    ''' <summary>
    ''' Vertical position at which the list image is painted: 0 or negative, with -lng_PBox2_OffsetY
    ''' kept equal to VScrollBar1.Value. Hit tests subtract it from the mouse Y to get image
    ''' coordinates.
    ''' </summary>
    Private lng_PBox2_OffsetY As Long = 0
    Private int_Gr_Brink As Integer = 0

    Private rs_ToDo As rs_Schedule
    ''' <summary>
    ''' Last mouse position over PictureBox1, saved by its MouseMove handler; the context-menu
    ''' handlers use it because their click events carry no position.
    ''' </summary>
    Private int_G_MouseX As Integer = 0
    Private int_G_MouseY As Integer = 0

    ''' <summary>
    ''' Base color from which the title strip, the list background and the form background are
    ''' derived through Color_Tran; it is stored in the registry as a Win32 color value.
    ''' </summary>
    Private col_G_BackColor As Color = col_BC(5)
    ''' <summary>
    ''' Fade counter. Opacity_Reset and hovering set it to 1.2, and Timer1_Tick lowers it by 0.01
    ''' per tick but applies it as Opacity only once it is under 1.0, so the extra 0.2 delays the
    ''' start of fading by about 20 ticks.
    ''' </summary>
    Dim sng_G_O As Single = 1.5
    ''' <summary>
    ''' Fade depth in percent: the form fades down to (100 - int_G_Opacity) / 100 opacity. Load
    ''' replaces this value with the stored one, default 20, which gives a floor of 0.8.
    ''' </summary>
    Public int_G_Opacity As Integer = 100

    Dim bol_MouseForm As Boolean = False
    Dim bol_MouseControl As Boolean = False
    Dim bol_MouseVScrollBar1 As Boolean = False

    ''' <summary>
    ''' Last opacity actually applied; it is compared with sng_G_O so that Opacity is assigned only
    ''' when the level changes.
    ''' </summary>
    Dim sng_G_Opacity As Single = 0.99

    Private PBoxCal_img0 As Bitmap = Nothing
    Private dat_G_Cal As Date
    Private int_G_CalMode As Integer = 0
    ''' <summary>
    ''' Blocks a second left click on PictureBox1 from toggling a check while the first click's
    ''' database write and redraw are still running.
    ''' </summary>
    Dim bol_G_PictureBox1_MouseLeftClick As Boolean = False

    ''' <summary>
    ''' Parallel arrays with one index per entry shown. Set_ToDoBox fills the data fields, and
    ''' Draw_ToDo adds each row's rectangle, which the hit tests read.
    ''' </summary>
    Private ToDoBox As St_ToDoBox

    Private Sub Form_ToDo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        bol_G_ScreenSaverFusenPictureReDraw = False
    End Sub

    Private Sub Form_ToDo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saving here covers every way the form closes, including Button_Exit, which calls Close.
        If bol_G_Trace Then zlog("Form_ToDo_FormClosed")
        Call Regkey_Save()
    End Sub

    ''' <summary>
    ''' Writes the bounds, back color and fade depth under the key str_G_Reg &amp; lng_G_Ver in
    ''' HKEY_CURRENT_USER, creating the key if it is absent; Load and ReDraw read the same value
    ''' names back.
    ''' </summary>
    Sub Regkey_Save()

        Dim reg As Microsoft.Win32.RegistryKey

        reg = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        End If
        reg.SetValue("ToDo_Left", Me.Left)
        reg.SetValue("ToDo_Top", Me.Top)
        reg.SetValue("ToDo_Width", Me.Width)
        reg.SetValue("ToDo_Height", Me.Height)
        ' ToWin32 stores the color as an integer, and Load and ReDraw accept it back only when it
        ' lies within 0..&HFFFFFF.
        reg.SetValue("ToDo_BackColor", System.Drawing.ColorTranslator.ToWin32(col_G_BackColor))
        reg.SetValue("ToDo_Opacity", int_G_Opacity)

        reg.Close()

        Exit Sub

    End Sub

    Private Sub Form_ToDo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If bol_G_Trace Then zlog("Form_ToDo_Load Start " & dat_G_P)

        Dim col_B As Color

        Dim reg As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)

        If reg Is Nothing Then reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        reg.SetValue("ToDo_Visible", 1)

        If reg IsNot Nothing Then

            Dim Left As Integer
            Dim Top As Integer
            Dim Width As Integer
            Dim Height As Integer
            Dim col As Long

            ' A manual start position makes the Bounds assigned below take effect instead of a
            ' place chosen by the system.
            Me.StartPosition = FormStartPosition.Manual
            ' Only the default top depends on the screen: 0 on a working area at least 700 px
            ' high, 50 otherwise. Stored values override both defaults.
            If My.Computer.Screen.WorkingArea.Height >= 700 Then
                Left = reg.GetValue("ToDo_Left", 740)
                Top = reg.GetValue("ToDo_Top", 0)
            Else
                Left = reg.GetValue("ToDo_Left", 740)
                Top = reg.GetValue("ToDo_Top", 50)
            End If
            Width = reg.GetValue("ToDo_Width", 200)
            Height = reg.GetValue("ToDo_Height", 200)
            ' With the default of 20, a first run fades to 0.8 opacity.
            int_G_Opacity = reg.GetValue("ToDo_Opacity", 20)

            col = reg.GetValue("ToDo_BackColor", System.Drawing.ColorTranslator.ToWin32(col_BC(5)))
            ' A stored value outside 0..&HFFFFFF, such as -1, is ignored, and col_G_BackColor
            ' keeps its initial col_BC(5).
            If 0 <= col And col <= &HFFFFFF Then col_G_BackColor = ColorTranslator.FromWin32(col)

            Me.Bounds = New Rectangle(Left, Top, Width, Height)

            ' OnScreen pulls the saved bounds back onto the current working area, which may be
            ' smaller than when they were saved.
            Call OnScreen()

        End If

        reg.Close()


        Call Color_Tran(col_G_BackColor, col_B)

        Me.BackColor = col_B

        Call DB_Schedule_Unit_ScopeRead(dat_G_P, 1, dSet_SS)
        Call Set_ToDoBox(dat_G_P, dSet_SS, ToDoBox, PictureBox1, 1)


        bol_Loading = False

        ' Draw_ToDo_All replaces PBox2_img0, so the scroll bar is sized after it, from the new
        ' image height.
        Call Draw_ToDo_All(PictureBox1, VScrollBar1, 1)

        Call Set_VScrollBarMax(VScrollBar1, PictureBox1, PBox2_img0)
        Call Draw_Top()
        PictureBox1.Select()

        Call ContextMenuStrip_Set()

        PictureBox1.Invalidate()

        ' Switching TopMost on and then off raises the form above other windows once without
        ' leaving it topmost.
        Me.TopMost = True
        Me.TopMost = False

        ' With 50 ms ticks and the 0.01 step in Timer1_Tick, a fade from 1.2 to a 0.8 floor takes
        ' about 40 ticks, around 2 s, and the form stays at full opacity for roughly the first
        ' second.
        Timer1.Interval = 50
        Timer1.Enabled = True

        If bol_G_Trace Then zlog("Form_ToDo_Load End " & dat_G_P)

    End Sub

    Sub ContextMenuStrip_Set()

        ' The second menu is used whenever either sort setting is positive, and the first one
        ' otherwise.
        If (int_G_ToDo_Sort_Priority > 0 Or int_G_ToDo_Sort_Checked > 0) Then
            PictureBox1.ContextMenuStrip = ContextMenuStrip2
        Else
            PictureBox1.ContextMenuStrip = ContextMenuStrip1
        End If

    End Sub


    ''' <summary>
    ''' Load runs only on the first showing, and it reads dat_G_P then. On a form that is already
    ''' loaded, this call only sets the date, and a redraw path must run before the new day appears.
    ''' </summary>
    Overloads Sub Show(ByVal dat_P As Date)
        dat_G_P = dat_P
        Me.Show()
    End Sub


    Friend Sub OnScreen()

        Dim p As New Point

        Dim a As Integer

        p = Me.Location

        ' The form is first shrunk to at most the working area's size, so that the position rules
        ' below can fit it.
        If Me.Height > My.Computer.Screen.WorkingArea.Height Then
            Me.Height = My.Computer.Screen.WorkingArea.Height
        End If

        If Me.Width > My.Computer.Screen.WorkingArea.Width Then
            Me.Width = My.Computer.Screen.WorkingArea.Width
        End If

        ' With the global setting at 0, the form may hang off the screen as long as about 10 px
        ' stay inside. Example on a 1280 wide area: X 1275 becomes 1270, and a 200 wide form at X
        ' -250 (right edge at -50) moves to X -190, which leaves 10 px showing.
        If int_G_ToDoViewer_OnScreen = 0 Then

            If p.X + 10 >= My.Computer.Screen.WorkingArea.Width Then p.X = My.Computer.Screen.WorkingArea.Width - 10
            If p.Y + 10 >= My.Computer.Screen.WorkingArea.Height Then p.Y = My.Computer.Screen.WorkingArea.Height - 10
            a = p.X + Me.Width
            If a < My.Computer.Screen.WorkingArea.Left + 10 Then p.X = My.Computer.Screen.WorkingArea.Left - Me.Width + 10

        Else

            ' In the other mode the whole form is kept inside. Example: a 200 wide form at X 1200
            ' on a 1280 wide area moves to 1080, so its right edge meets the area's width.
            If p.X + Me.Width >= My.Computer.Screen.WorkingArea.Width Then p.X = My.Computer.Screen.WorkingArea.Width - Me.Width
            If p.Y + Me.Height >= My.Computer.Screen.WorkingArea.Height Then p.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
            If p.X < My.Computer.Screen.WorkingArea.Left Then p.X = My.Computer.Screen.WorkingArea.Left

        End If

        ' In both modes the top is never above the working area, so the 20 px title strip stays
        ' reachable for dragging.
        If p.Y < My.Computer.Screen.WorkingArea.Top Then p.Y = My.Computer.Screen.WorkingArea.Top


        Me.Location = p

        Exit Sub

    End Sub

    Private Sub Form_ToDo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' A click on the form closes the calendar popup; the list, the date buttons and the scroll
        ' bar handlers do the same.
        PictureBox_Cal.Visible = False
    End Sub

    Private Sub Form_ToDo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        bol_MouseForm = True

        Call Opacity_Reset()
    End Sub

    Private Sub Form_ToDo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        bol_MouseForm = False
    End Sub

    ''' <summary>
    ''' int_Waku_Dir holds the edge zone set by Form_Waku. The cases below treat 3 as right, 4
    ''' as bottom-right, 5 as bottom, 6 as bottom-left and 7 as left; 0 means no edge. The statics
    ''' keep the zone and the anchor from the first move with the button held until st_dx is
    ''' cleared.
    ''' </summary>
    Private Sub Form_ToDo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Static int_Waku_Dir As Integer = 0

        Dim p As Point
        Dim pt As Point
        Dim int_Pos_X As Integer = 0
        Dim int_Pos_Y As Integer = 0

        Static start_p As Point
        Static st_dx As Integer = 0
        Static rcDiff_x As Integer = 0
        Static rcDiff_y As Integer = 0
        Static st_x As Integer = 0
        Static st_y As Integer = 0
        Static st_Width As Integer
        Static st_Height As Integer

        ' The top 20 px is the title strip drawn by Draw_Top. Moving there ends any resize in
        ' progress and shows the normal cursor, so a press there falls through to the drag at the
        ' end of this handler.
        If e.Y < 20 Then
            int_Waku_Dir = 0
            st_dx = 0
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else

            ' Cursor.Position is in screen coordinates. The left-edge cases need it because
            ' changing Left shifts the client coordinates that arrive in e.
            pt = Cursor.Position

            If e.Button = Windows.Forms.MouseButtons.Left And int_Waku_Dir > 0 Then

                ' On the first move with the button held, the grab point is stored: rcDiff_x and
                ' rcDiff_y are the distances from the cursor to the right and bottom edges, so
                ' those edges keep that distance from the cursor.
                If st_dx = 0 Then
                    st_dx = 1
                    start_p = pt
                    rcDiff_x = Me.Width - e.X
                    rcDiff_y = Me.Height - e.Y
                    st_x = e.X
                    st_y = e.Y
                    st_Width = Me.Width
                    st_Height = Me.Height
                End If

                Select Case int_Waku_Dir
                    Case 3
                        ' Example: a 200 wide form grabbed at e.X 197 gives rcDiff_x 3, and moving
                        ' to e.X 247 makes the form 250 wide.
                        Me.Width = e.X + rcDiff_x
                    Case 4
                        p.X = e.X + rcDiff_x
                        p.Y = e.Y + rcDiff_y
                        Me.Size = p
                    Case 5
                        Me.Height = e.Y + rcDiff_y
                    Case 6
                        ' In the left-edge cases, the width grows by how far the cursor has moved
                        ' left in screen coordinates, and Left follows the cursor minus the grab
                        ' offset. Example: start width 200 and the cursor 30 px left of its start
                        ' give width 230 with Left 30 px further left, so the right edge stays
                        ' put.
                        p.X = start_p.X - pt.X + st_Width
                        p.Y = e.Y + rcDiff_y
                        Me.Left = pt.X - st_x
                        Me.Size = p
                    Case 7
                        Me.Left = pt.X - st_x
                        Me.Width = start_p.X - pt.X + st_Width
                End Select

                ' Resizing can make the form larger than the working area, so it is capped here
                ' the same way as in OnScreen.
                If Me.Height > My.Computer.Screen.WorkingArea.Height Then
                    Me.Height = My.Computer.Screen.WorkingArea.Height
                End If

                If Me.Width > My.Computer.Screen.WorkingArea.Width Then
                    Me.Width = My.Computer.Screen.WorkingArea.Width
                End If

            Else
                ' With no button held, Form_Waku reports the edge zone under the point, and the
                ' cursor is set to the matching sizing arrow. st_dx is cleared so that the next
                ' press stores a fresh anchor.
                Call Form_Waku(e.X, e.Y, Me.Width, Me.Height, 4, int_Waku_Dir, int_Pos_X, int_Pos_Y)
                Select Case int_Waku_Dir
                    Case 5
                        Me.Cursor = System.Windows.Forms.Cursors.SizeNS
                    Case 3, 7
                        Me.Cursor = System.Windows.Forms.Cursors.SizeWE
                    Case 6
                        Me.Cursor = System.Windows.Forms.Cursors.SizeNESW
                    Case 4
                        Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                    Case Else
                        '普段の挙動を行う
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                End Select
                st_dx = 0
            End If

        End If

        ' A left press away from any edge starts the system move loop. SendMessage returns only
        ' when the move ends, so lng_Mouse is 1 for the whole drag, and OnScreen then pulls the
        ' dropped form back onto the screen.
        If e.Button = Windows.Forms.MouseButtons.Left And int_Waku_Dir = 0 Then

            lng_Mouse = 1
            ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
            lng_Mouse = 0

            Call OnScreen()

        End If

    End Sub

    Private Sub Form_ToDo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Call OnScreen()
    End Sub

    Sub ReDraw()

        If bol_G_Trace Then zlog("Form_ToDo.ReDraw Start " & dat_G_P)

        Dim col_B As Color
        Dim col As Long

        ' The back color is read from the registry again, so a color saved there since Load takes
        ' effect on the next ReDraw.
        Dim reg As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If reg Is Nothing Then reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)

        col = reg.GetValue("ToDo_BackColor", System.Drawing.ColorTranslator.ToWin32(col_BC(5)))
        If 0 <= col And col <= &HFFFFFF Then col_G_BackColor = ColorTranslator.FromWin32(col)

        reg.Close()

        Call Color_Tran(col_G_BackColor, col_B)
        Me.BackColor = col_B

        ' When the Today box is checked, the shown date moves to the current day, so a ReDraw
        ' after midnight advances the list.
        If CheckBox_Today.Checked Then dat_G_P = Today

        Call DB_Schedule_Unit_ScopeRead(dat_G_P, 1, dSet_SS)
        Call Set_ToDoBox(dat_G_P, dSet_SS, ToDoBox, PictureBox1, 1)

        Call Draw_ToDo_All(PictureBox1, VScrollBar1, 1)

        Call Set_VScrollBarMax(VScrollBar1, PictureBox1, PBox2_img0)

        ' A list that got shorter pulls the offset back as PictureBox1_Resize does, and the scroll
        ' bar follows the offset.
        If PBox2_img0.Height - PictureBox1.Height < -lng_PBox2_OffsetY Then
            ' Example: an image 300 high in a box 176 high allows at most 124, so an offset of
            ' -200 becomes -124. When the image is shorter than the box the result is positive,
            ' and it is set to 0.
            lng_PBox2_OffsetY = -(PBox2_img0.Height - PictureBox1.Height)
            If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
        End If
        ' Here the scroll bar value follows the offset in every case, while ReDraw2 always returns
        ' to the top.
        VScrollBar1.Value = -lng_PBox2_OffsetY

        Call Draw_Top()

        PictureBox1.Select()

        PictureBox1.Invalidate()

        If bol_G_Trace Then zlog("Form_ToDo.ReDraw End")

    End Sub

    Private Sub Draw_ToDo_All(ByVal PBox As PictureBox, ByVal VSBar As VScrollBar, ByVal int_Dat_N As Integer)

        Static bol_Run As Boolean = False
        Dim col As Color

        ' A re-entered call leaves the rows being drawn in place. Otherwise both bitmaps are
        ' replaced before the loading guard, so PBox2_img0 is never Nothing afterwards, even when
        ' drawing is skipped. Set_VScrollBarMax and the mouse handlers read its Height.
        If bol_Run Then Exit Sub
        If PBox2_img0 IsNot Nothing Then PBox2_img0.Dispose()
        If PBox2_img1 IsNot Nothing Then PBox2_img1.Dispose()
        PBox2_img0 = New Bitmap(PBox.Width, 100)
        PBox2_img1 = New Bitmap(PBox.Width, 100)

        If bol_Loading Then Exit Sub
        bol_Run = True

        ' The list background is the base color passed through Color_Tran three times in a row,
        ' each pass starting from the previous result.
        Call Color_Tran(col_G_BackColor, col)
        Call Color_Tran(col, col)
        Call Color_Tran(col, col)

        PBox.BackColor = col

        ' Draw_ToDo assigns a new bitmap, sized to the rows, to its ByRef parameter, and the
        ' copy-back on return sets PBox2_img0 and PBox2_img1 to these new images.
        Call Draw_ToDo(PBox2_img0, dSet_SS, ToDoBox, dat_G_P, int_Dat_N)
        Call Draw_ToDo(PBox2_img1, dSet_SS, ToDoBox, dat_G_P, int_Dat_N)

        PBox.Invalidate()

        bol_Run = False

    End Sub

    Private Sub Draw_ToDo(ByRef img As Image, ByVal dSet As DataSet, ByVal ToDoBox As St_ToDoBox, ByVal dat_P As Date, ByVal int_Dat_N As Integer)

        Dim col2 As Color
        Dim col3 As Color
        Dim g As Graphics

        ' Two passes run over the same entries: the first only measures the rows to total their
        ' height, and the second draws into a new bitmap of that height. The passed-in image is
        ' disposed between the passes, after its graphics are released.
        g = Graphics.FromImage(img)

        Dim n As Long
        Dim X As Integer
        Dim DY As Integer
        Dim Width As Integer

        Width = img.Width

        Dim Font_ToDo As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim Font_ToDoEnd As New Font("MS UI Gothic", 12, FontStyle.Strikeout, GraphicsUnit.Pixel)

        Dim Schedule_Unit_ID As Long
        Dim Rect As Rectangle
        Dim Rect_S As RectangleF
        Dim format As StringFormat

        format = New StringFormat
        format.Alignment = StringAlignment.Near


        Dim Siz As SizeF
        Siz = New SizeF
        Dim Siz2 As SizeF
        Siz2 = New SizeF
        Dim str_Text As String

        Dim n1 As Long
        Dim n2 As Long
        Dim int_IDate As Single

        Dim nHeight As Integer
        Dim nStart As Integer

        ' n1 is the last index. Set_ToDoBox allocates one slot more than there are entries, and
        ' slots whose Schedule_ID is 0 are skipped below.
        n1 = ToDoBox.lng_Schedule_ID.Length - 1
        ' Text wraps at nStart - 10, so a 200 wide image wraps at 189 px, while the rows fill the
        ' full width.
        int_IDate = Width - 1
        nStart = Int(int_IDate)

        '１行分の高さを計算
        Dim dat_Unit As Date
        Dim dat_P1 As Date

        dat_P1 = dat_P

        ' int_Dat_N is the number of days stacked in the image. For each day, the entries whose
        ' start date equals that day are taken in array order; every call shown passes 1.
        For n = 1 To int_Dat_N
            nHeight = 0
            X = Int(int_IDate * (n - 1))
            For n2 = 0 To n1
                Schedule_Unit_ID = ToDoBox.lng_Schedule_ID(n2)
                If Schedule_Unit_ID > 0 Then
                    dat_Unit = ToDoBox.dat_Start(n2).Date
                    If dat_P1 = dat_Unit Then
                        str_Text = ToDoBox.str_Text(n2)

                        Siz2.Width = nStart - 10
                        Siz2.Height = 100000.0F
                        Siz = g.MeasureString(str_Text, Font_ToDo, Siz2, format)

                        Rect_S = New RectangleF(New System.Drawing.Point(0, 3), Siz)

                        ' A row's height is the measured text height plus 5, and at least 18.
                        ' Example: text measured at 10 px gives 15, which is raised to 18; two
                        ' lines measured at 30 give 35.
                        DY = Siz.Height + 5
                        If DY < 18 Then DY = 18

                        nHeight += DY
                    End If
                End If
            Next n2
            dat_P1 = dat_P1.AddDays(1)
        Next n

        g.Dispose()

        '改めて描画
        img.Dispose()
        ' The extra pixel leaves room for the bottom line of the last row's gray frame, which
        ' DrawRectangle draws at nHeight + DY. With no entries, the image is 1 px high.
        img = New Bitmap(Width, nHeight + 1)
        g = Graphics.FromImage(img)

        ' Cleared to transparent, so any area without rows shows the background color that
        ' Draw_ToDo_All gave PictureBox1.
        g.Clear(Color.FromArgb(0, &HFF, &HFF, &HFF))

        dat_P1 = dat_P

        For n = 1 To int_Dat_N
            nHeight = 0
            X = Int(int_IDate * (n - 1))
            For n2 = 0 To n1
                Schedule_Unit_ID = ToDoBox.lng_Schedule_ID(n2)
                If Schedule_Unit_ID > 0 Then
                    dat_Unit = ToDoBox.dat_Start(n2).Date
                    If dat_P1 = dat_Unit Then
                        str_Text = ToDoBox.str_Text(n2)
                        ' col3 is the row color passed twice through Color_Tran, and the bands
                        ' below blend between col2 and col3.
                        col2 = ToDoBox.col_Back(n2)
                        Call Color_Tran(col2, col3)
                        Call Color_Tran(col3, col3)

                        Siz2.Width = nStart - 10
                        Siz2.Height = 100000.0F
                        Siz = g.MeasureString(str_Text, Font_ToDo, Siz2, format)

                        DY = Siz.Height + 5
                        If DY < 18 Then DY = 18

                        Dim th As Integer
                        ' th is half the row height. The result of / is rounded to even when it is
                        ' stored, so DY 35 gives 18 (from 17.5) and DY 19 gives 10 (from 9.5), and
                        ' the lower band takes DY - th.
                        th = DY / 2

                        ' A gradation setting of 0 draws one vertical gradient from col3 at the
                        ' top to col2. A setting of 1 runs from col2 to col3 and back, with a 2 px
                        ' col3 line at the middle. Any other value mirrors case 1, with a col2
                        ' line.
                        Select Case int_G_Gradation
                            Case 0
                                Rect = New Rectangle(X, nHeight, Width, DY)
                                Dim br_G_ToDo As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(Rect, col3, col2, Drawing2D.LinearGradientMode.Vertical)
                                g.FillRectangle(br_G_ToDo, X, nHeight, Width, DY)
                                br_G_ToDo.Dispose()
                            Case 1
                                Rect = New Rectangle(X, nHeight, Width, th)
                                Dim br_G_ToDo As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(Rect, col2, col3, Drawing2D.LinearGradientMode.Vertical)
                                Rect = New Rectangle(X, nHeight + th, Width, DY - th)
                                Dim br_G_ToDoEND As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(Rect, col3, col2, Drawing2D.LinearGradientMode.Vertical)
                                g.FillRectangle(br_G_ToDo, X, nHeight, Width, th)
                                g.FillRectangle(br_G_ToDoEND, X, nHeight + th, Width, DY - th)
                                br_G_ToDo.Dispose()
                                br_G_ToDoEND.Dispose()
                                g.FillRectangle(New SolidBrush(col3), X, nHeight + th - 1, Width, 2)
                            Case Else
                                Rect = New Rectangle(X, nHeight, Width, th)
                                Dim br_G_ToDo As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(Rect, col3, col2, Drawing2D.LinearGradientMode.Vertical)
                                Rect = New Rectangle(X, nHeight + th, Width, DY - th)
                                Dim br_G_ToDoEND As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(Rect, col2, col3, Drawing2D.LinearGradientMode.Vertical)
                                g.FillRectangle(br_G_ToDo, X, nHeight, Width, th)
                                g.FillRectangle(br_G_ToDoEND, X, nHeight + th, Width, DY - th)
                                br_G_ToDo.Dispose()
                                br_G_ToDoEND.Dispose()
                                g.FillRectangle(New SolidBrush(col2), X, nHeight + th - 1, Width, 2)
                        End Select

                        ' The text starts at X + 12, right of the 10 px check box drawn at X + 2,
                        ' and checked entries use the struck-out font.
                        Rect_S = New RectangleF(New System.Drawing.Point(X + 12, nHeight + 2), Siz)
                        If ToDoBox.int_ToDo_Check(n2) > 0 Then
                            g.DrawString(str_Text, Font_ToDoEnd, Brushes.Black, Rect_S, format)
                        Else
                            g.DrawString(str_Text, Font_ToDo, Brushes.Black, Rect_S, format)
                        End If

                        g.DrawRectangle(Pens.Gray, X, nHeight, Width, DY)
                        'チェックボックス作成
                        g.DrawRectangle(Pens.Black, X + 2, nHeight + 2, 10, 10)
                        If ToDoBox.int_ToDo_Check(n2) > 0 Then
                            ' Three lines slope down from the box's left side and three rise to
                            ' the top of the row, forming a thick tick.
                            g.DrawLine(Pens.Black, X + 2, nHeight + 5, X + 6, nHeight + 8)
                            g.DrawLine(Pens.Black, X + 2, nHeight + 5, X + 6, nHeight + 9)
                            g.DrawLine(Pens.Black, X + 2, nHeight + 5, X + 6, nHeight + 10)

                            g.DrawLine(Pens.Black, X + 6, nHeight + 9, X + 12, nHeight)
                            g.DrawLine(Pens.Black, X + 6, nHeight + 10, X + 12, nHeight)
                            g.DrawLine(Pens.Black, X + 6, nHeight + 11, X + 12, nHeight)
                        End If

                        ToDoBox.int_X(n2) = X
                        ToDoBox.int_Y(n2) = nHeight
                        ToDoBox.int_DX(n2) = img.Width
                        ToDoBox.int_DY(n2) = DY

                        nHeight = nHeight + DY
                    End If
                End If
            Next n2
            dat_P1 = dat_P1.AddDays(1)
        Next n

        g.Dispose()
        Font_ToDo.Dispose()
        Font_ToDoEnd.Dispose()
        format.Dispose()

    End Sub

    ''' <summary>
    ''' Parallel arrays with one index per entry shown. Set_ToDoBox fills the data fields from
    ''' t_ScheduleScope, and Draw_ToDo fills int_X, int_Y, int_DX and int_DY in image coordinates.
    ''' </summary>
    Structure St_ToDoBox

        Public lng_Schedule_Unit_ID() As Long
        Public lng_Schedule_ID() As Long

        Public lng_Display_Order() As Long
        Public int_SRepeatCheck() As Integer
        Public int_ToDo_Check() As Integer
        Public int_SPriority() As Integer

        Public dat_Date() As Date
        Public dat_BaseDate() As Date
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
        ''' ReDim with upper bound n gives every array n + 1 elements and discards their old
        ''' contents, so row rectangles from an earlier drawing are cleared as well.
        ''' </summary>
        Public Sub Initialize(ByVal n As Long)

            ReDim lng_Schedule_Unit_ID(n)
            ReDim lng_Schedule_ID(n)

            ReDim lng_Display_Order(n)
            ReDim int_SRepeatCheck(n)
            ReDim int_ToDo_Check(n)
            ReDim int_SPriority(n)

            ReDim dat_Date(n)
            ReDim dat_BaseDate(n)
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

    Private Sub Set_ToDoBox(ByVal dat_P As Date, ByVal dSet As DataSet, ByRef ToDoBox As St_ToDoBox, ByVal PBox As PictureBox, ByVal int_NDate As Integer)

        Dim dat_P2 As Date
        Dim dat_Date As Date
        Dim n1 As Long

        Dim pn As Long

        Dim n As Integer
        Dim int_Pos_Unit_Num As Integer

        Dim str_Pri As String
        Dim Width As Integer

        Width = PBox.Width

        Dim n2 As Long
        Dim max_n1 As Long

        max_n1 = dSet.Tables("t_ScheduleScope").Rows.Count - 1

        dat_P2 = dat_P.Date

        'ToDoの個数をカウント
        n2 = 0

        ' Each pass walks int_NDate days starting from dat_P and checks every row for each day, so
        ' rows dated on other days are never counted.
        For n = 1 To int_NDate

            For n1 = 0 To max_n1

                int_Pos_Unit_Num = 0

                If dSet.Tables("t_ScheduleScope").Rows(n1).Item("ToDo_Mode") > 0 Then

                    dat_Date = dSet.Tables("t_ScheduleScope").Rows(n1).Item("StartTime")

                    If dat_Date.Date = dat_P2.Date Then
                        int_Pos_Unit_Num = 1
                    End If

                End If

                n2 = n2 + int_Pos_Unit_Num

            Next n1

            dat_P2 = dat_P2.AddDays(1)

        Next n

        'ToDo表示データの初期化
        Call ToDoBox.Initialize(n2)


        ' With n2 entries counted, Initialize(n2) has left one spare slot. With no entries, a
        ' single empty slot remains, and drawing skips it.
        dat_P2 = dat_P.Date

        pn = 0

        dat_P = dat_P.Date

        For n = 1 To int_NDate

            For n1 = 0 To max_n1

                int_Pos_Unit_Num = 0

                If dSet.Tables("t_ScheduleScope").Rows(n1).Item("ToDo_Mode") > 0 Then

                    dat_Date = dSet.Tables("t_ScheduleScope").Rows(n1).Item("StartTime")

                    If dat_Date.Date = dat_P.Date Then
                        int_Pos_Unit_Num = 1
                    End If

                End If

                ' Filling stops once pn passes lng_GConst_ToDo_CnMax. Slots beyond that keep
                ' Schedule_ID 0 and are not drawn.
                If int_Pos_Unit_Num = 1 And pn <= lng_GConst_ToDo_CnMax Then

                    ToDoBox.lng_Schedule_ID(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("Schedule_ID")
                    ToDoBox.lng_Schedule_Unit_ID(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("Unit_ID")
                    ToDoBox.lng_Display_Order(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("Display_Order")
                    ToDoBox.int_SRepeatCheck(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("SRepeatCheck")
                    ToDoBox.int_ToDo_Check(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("ToDo_Check")
                    ToDoBox.int_SPriority(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("SPriority")

                    '優先度マーク
                    Select Case ToDoBox.int_SPriority(pn)
                        Case int_GConst_PriorityA
                            str_Pri = "A "
                        Case int_GConst_PriorityB
                            str_Pri = "B "
                        Case int_GConst_PriorityC
                            str_Pri = "C "
                        Case int_GConst_PriorityD
                            str_Pri = "D "
                        Case Else
                            str_Pri = "  "
                    End Select

                    ToDoBox.dat_Date(pn) = dat_P

                    ToDoBox.dat_BaseDate(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("ToDoBaseDate")

                    ToDoBox.dat_Start(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("StartTime")
                    ToDoBox.dat_End(pn) = dSet.Tables("t_ScheduleScope").Rows(n1).Item("EndTime")

                    ' An entry whose base date is earlier than its start date gets an extra first
                    ' line, with the base date and a fixed label, before the memo. Its row is
                    ' therefore measured at least two lines tall.
                    If ToDoBox.dat_BaseDate(pn).Date < ToDoBox.dat_Start(pn).Date Then
                        ToDoBox.str_Text(pn) = str_Pri & " " & _
                                                Format(ToDoBox.dat_BaseDate(pn).Date, "yyyy/MM/dd (ddd)") & " より繰越" & vbCrLf & _
                                                dSet.Tables("t_ScheduleScope").Rows(n1).Item("SMemo")
                    Else
                        ToDoBox.str_Text(pn) = str_Pri & dSet.Tables("t_ScheduleScope").Rows(n1).Item("SMemo")
                    End If
                    ' The stored BackColor is a Win32 color value and is converted as in Load.
                    ToDoBox.col_Back(pn) = ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(n1).Item("BackColor"))
                    ToDoBox.int_Pos(pn) = 1
                    ToDoBox.int_Len(pn) = 1
                    ToDoBox.int_Ovn(pn) = 1

                    pn = pn + 1

                End If

            Next n1

            dat_P = dat_P.AddDays(1)

        Next n

    End Sub

    Private Sub Button_DateDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_DateDown.Click

        bol_G_ScreenSaverFusenPictureReDraw = False

        PictureBox_Cal.Visible = False

        ' The date change goes through ReDraw2, which rereads the rows and scrolls back to the
        ' top. The Today box is cleared afterwards even when the new date is today.
        dat_G_P = dat_G_P.AddDays(-1)

        Call ReDraw2()

        CheckBox_Today.Checked = False
        Call Opacity_Reset()

    End Sub

    Private Sub Button_DateUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_DateUp.Click

        bol_G_ScreenSaverFusenPictureReDraw = False

        PictureBox_Cal.Visible = False

        dat_G_P = dat_G_P.AddDays(1)

        Call ReDraw2()

        CheckBox_Today.Checked = False

        Call Opacity_Reset()

    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click

        bol_G_ScreenSaverFusenPictureReDraw = False

        Dim reg As Microsoft.Win32.RegistryKey

        reg = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        If reg Is Nothing Then
            reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        End If
        reg.SetValue("ToDo_Visible", 0)

        reg.Close()

        ' The main form's matching check box is updated only while the main form is visible.
        If Form_Main.Visible Then Form_Main.CheckBox_ToDo_Checked(False)

        Me.Close()

    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        PictureBox_Cal.Visible = False

        Dim Unit_ID As Long
        Dim Check_Hit As Integer
        Dim y As Integer

        ' The click is converted to image coordinates by undoing the scroll offset: at offset
        ' -120, a click at y 30 falls on image y 150.
        y = e.Y - lng_PBox2_OffsetY


        If e.Button = Windows.Forms.MouseButtons.Left Then

            If bol_G_PictureBox1_MouseLeftClick = False Then

                bol_G_PictureBox1_MouseLeftClick = True

                Call ToDo_Check_Picker(e.X, y, 1, Unit_ID, Check_Hit, ToDoBox)

                If Check_Hit > 0 And Unit_ID > 0 Then

                    rs_ToDo.Clear()

                    rs_ToDo.ToDo_Mode = 1
                    rs_ToDo.Unit_ID = Unit_ID

                    Call DB_Schedule_Read(1, rs_ToDo)

                    If rs_ToDo.ToDo_Check = 0 Then
                        rs_ToDo.ToDo_Check = 1
                    Else
                        rs_ToDo.ToDo_Check = 0
                    End If
                    rs_ToDo.CheckedTime = Now

                    Call DB_Schedule_Write(1, rs_ToDo, 0)

                    Call All_ReDraw()

                End If

                bol_G_PictureBox1_MouseLeftClick = False

            Else
                If bol_G_Trace Then zlog("Form_ToDo PictureBox1 ２重クリック回避")
            End If

        End If

    End Sub

    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick

        Dim Unit_ID As Long

        Dim dat_P As Date
        Dim int_Licence As Integer
        Dim Check_Hit As Integer
        Dim ToDo_Check As Integer

        Dim dat_G_Now1 As Date

        Dim xd As Integer
        Dim yd As Integer

        Dim Schedule_ID As Long

        Dim Display_Order As Long
        Dim SRepeat As Integer

        Dim Location As Point
        Location = Me.Location

        dat_G_Now1 = Today

        ' The dialog is placed 200 px left of and 50 px below the click, in screen coordinates
        ' built from the form and box positions.
        Location.X = Me.Location.X + PictureBox1.Left + e.X - 200
        Location.Y = Me.Location.Y + PictureBox1.Top + e.Y + 50

        Call Check_License(int_Licence)

        If int_Licence = 1 Then

            yd = e.Y - lng_PBox2_OffsetY
            Call ToDo_Check_Picker(e.X, yd, 1, Unit_ID, Check_Hit, ToDoBox)
            ' A double click on a check box is left to the click handler. Elsewhere the entry
            ' under the cursor is looked up: SRepeat 0 opens the entry dialog with that
            ' Schedule_ID and day, and any other value opens the selector dialog at the cursor's
            ' screen position.
            If Check_Hit = 0 Then

                Call ToDo_Unit_ID_Picker(e.X, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Display_Order, ToDo_Check, dat_G_Now1)

                If SRepeat = 0 Then

                    '新規作成
                    Dialog_EditToDo.ShowDialog(0, Schedule_ID, dat_P, Display_Order, ToDo_Check, dat_G_Now1, Location)

                Else

                    '新規編集削除
                    xd = Me.Left + PictureBox1.Left + e.X
                    yd = Me.Top + PictureBox1.Top + e.Y
                    Dialog_EditorSelect.ShowDialog(xd, yd, Schedule_ID, Unit_ID, dat_P, 1, Display_Order, ToDo_Check, dat_G_Now1)

                End If

            End If

        Else

            Dialog_License.ShowDialog()

        End If

    End Sub

    Private Sub ToDo_Check_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_Dat_N As Integer, ByRef lng_Unit_ID As Long, ByRef int_Check_Hit As Integer, ByVal ToDoBox As St_ToDoBox)

        Dim n As Long
        Dim n1 As Integer
        Dim n2 As Integer

        lng_Unit_ID = 0
        int_Check_Hit = 0

        ' Every slot is tested and the last match wins. On the border shared by two rows, where
        ' the upper row's bottom equals the lower row's top, the lower row is chosen. A check-box
        ' hit is the top-left 12 by 12 px of the row.
        For n = 0 To ToDoBox.lng_Schedule_ID.Length - 1
            n1 = ToDoBox.int_X(n) + ToDoBox.int_DX(n)
            n2 = ToDoBox.int_Y(n) + ToDoBox.int_DY(n)
            If ToDoBox.int_X(n) <= int_X And int_X <= n1 And ToDoBox.int_Y(n) <= int_Y Then
                If int_Y <= n2 Then
                    lng_Unit_ID = ToDoBox.lng_Schedule_Unit_ID(n)
                    If int_X <= ToDoBox.int_X(n) + 12 And int_Y <= ToDoBox.int_Y(n) + 12 Then
                        int_Check_Hit = 1
                    End If
                End If
            End If
        Next n

    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter

        bol_MousePictureBox1 = True

        ' Selecting the box gives it the focus, so mouse-wheel events reach
        ' PictureBox1_MouseWheel.
        PictureBox1.Select()
        Me.Cursor = System.Windows.Forms.Cursors.Default

        Call Opacity_Reset()

    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        bol_MousePictureBox1 = False
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' Drag-to-scroll keeps the Y and the offset from the first move with the left button held.
        ' Example: pressed at y 100 with offset -50, moving to y 60 sets the offset to -90, kept
        ' within 0..-int_MaxY.
        Static bol_Drug As Boolean = False
        Static int_P_Y As Integer
        Static lng_ST_Offset As Integer

        Dim Unit_ID As Long
        Dim Check_Hit As Integer
        Dim y As Integer

        int_G_MouseX = e.X
        int_G_MouseY = e.Y

        '表示終点を越えないようにする。
        Dim int_MaxY As Integer
        ' int_MaxY is the furthest the image can scroll: image height minus view height, at least
        ' 0. For example, 500 and 176 give 324, so the offset stays within -324..0.
        int_MaxY = PBox2_img0.Height - PictureBox1.Height
        If int_MaxY < 0 Then int_MaxY = 0

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bol_Drug = False Then
                int_P_Y = e.Y
                lng_ST_Offset = lng_PBox2_OffsetY
                bol_Drug = True
            End If
            lng_PBox2_OffsetY = lng_ST_Offset - (int_P_Y - e.Y)
            If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
            If lng_PBox2_OffsetY < -int_MaxY Then lng_PBox2_OffsetY = -int_MaxY
            VScrollBar1.Value = -lng_PBox2_OffsetY
            PictureBox1.Invalidate()
        Else
            bol_Drug = False
        End If

        y = e.Y - lng_PBox2_OffsetY

        ' The cursor becomes a hand over a check box. This test runs on every move, whether or not
        ' the list is scrolling.
        Call ToDo_Check_Picker(e.X, y, 1, Unit_ID, Check_Hit, ToDoBox)

        If Check_Hit > 0 And Unit_ID > 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.Hand
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel

        '表示終点を越えないようにする。
        Dim int_MaxY As Integer
        Dim t As Integer

        t = VScrollBar1.Value

        PictureBox_Cal.Visible = False

        ' Only while the pointer is over the list. Each notch moves 30 px whatever the size of
        ' Delta, clamped to 0..int_MaxY, and the offset is then taken from the scroll bar value.
        If bol_MousePictureBox1 Then

            int_MaxY = PBox2_img0.Height - PictureBox1.Height
            If int_MaxY < 0 Then int_MaxY = 0

            If e.Delta > 0 Then
                t = t - int_TimePitch / 2
                If t < 0 Then t = 0
            Else
                t = t + int_TimePitch / 2
                If t > int_MaxY Then t = int_MaxY
            End If
            VScrollBar1.Value = t
            lng_PBox2_OffsetY = -VScrollBar1.Value
            PictureBox1.Invalidate()

        End If

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        ' The image is drawn at its full size with its top at the offset, and PictureBox1 clips
        ' whatever lies outside the box.
        Select Case int_Gr_Brink
            Case 0
                If PBox2_img0 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox2_img0, 0, lng_PBox2_OffsetY, PBox2_img0.Width, PBox2_img0.Height)
                End If
            Case 1
                If PBox2_img1 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox2_img1, 0, lng_PBox2_OffsetY, PBox2_img1.Width, PBox2_img1.Height)
                End If
        End Select


    End Sub

    Private Sub PictureBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Resize

        If bol_Loading Then Exit Sub

        ' A new width changes where the text wraps, so the arrays are rebuilt and the images
        ' redrawn before the offset is clamped as in ReDraw. The dataset itself is not reread.
        Call Set_ToDoBox(dat_G_P, dSet_SS, ToDoBox, PictureBox1, 1)

        Call Draw_ToDo_All(PictureBox1, VScrollBar1, 1)

        Call Set_VScrollBarMax(VScrollBar1, PictureBox1, PBox2_img0)

        If PBox2_img0.Height - PictureBox1.Height < -lng_PBox2_OffsetY Then
            lng_PBox2_OffsetY = -(PBox2_img0.Height - PictureBox1.Height)
            If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
            VScrollBar1.Value = -lng_PBox2_OffsetY
        End If

    End Sub

    Private Sub Set_VScrollBarMax(ByVal VSBar As VScrollBar, ByVal PBox As PictureBox, ByVal img As Bitmap)

        Dim d As Long

        d = img.Height
        If d < 0 Then d = 0
        ' Maximum is the image height. When the image is taller than the box, LargeChange is the
        ' box height and the thumb is proportional. Otherwise LargeChange exceeds Maximum and the
        ' bar has no range to move in.
        VSBar.Maximum = d

        If PBox.Height < img.Height Then
            VSBar.LargeChange = PBox.Height
        Else
            VSBar.LargeChange = img.Height + 1
        End If

        VSBar.SmallChange = int_TimePitch / 2

    End Sub

    Private Sub VScrollBar1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.MouseEnter
        Me.Cursor = System.Windows.Forms.Cursors.Default
        bol_MouseVScrollBar1 = True

        Call Opacity_Reset()

    End Sub

    Private Sub VScrollBar1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.MouseLeave
        bol_MouseVScrollBar1 = False
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        bol_G_ScreenSaverFusenPictureReDraw = False

        PictureBox_Cal.Visible = False

        ' Here the scroll bar is the source: its value becomes the negated offset.
        lng_PBox2_OffsetY = -VScrollBar1.Value
        PictureBox1.Invalidate()

    End Sub

    Private Sub ReDraw2()

        ' This is the shared path for date changes. It rereads and redraws like ReDraw but does
        ' not reload the back color, and it always scrolls back to the top.
        If dat_G_P <> Today Then CheckBox_Today.Checked = False

        Call DB_Schedule_Unit_ScopeRead(dat_G_P, 1, dSet_SS)
        Call Set_ToDoBox(dat_G_P, dSet_SS, ToDoBox, PictureBox1, 1)
        Call Draw_ToDo_All(PictureBox1, VScrollBar1, 1)
        Call Draw_Top()

        Call Set_VScrollBarMax(VScrollBar1, PictureBox1, PBox2_img0)

        ' Returning to the top also discards any offset left over from a longer list on another
        ' day.
        VScrollBar1.Value = 0
        lng_PBox2_OffsetY = -VScrollBar1.Value

        PictureBox1.Select()
        PictureBox1.Invalidate()
        Call Opacity_Reset()
    End Sub

    Private Sub CheckBox_Today_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Today.Click

        If bol_G_Trace Then zlog("Form_ToDo CheckBox_Today_Click " & dat_G_P)
        PictureBox_Cal.Visible = False

        If CheckBox_Today.Checked Then

            dat_G_P = Today
            Call ReDraw2()

        End If

    End Sub

    Private Sub Form_ToDo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Form_imgG IsNot Nothing Then e.Graphics.DrawImage(Form_imgG, 0, 0, Form_imgG.Width, Form_imgG.Height)
        Exit Sub
    End Sub

    Private Sub Draw_Top()

        Dim col As Color

        '上の線
        If Form_imgG IsNot Nothing Then Form_imgG.Dispose()
        ' The strip is rebuilt at the form's current width on every resize, and the old bitmap is
        ' disposed first.
        Form_imgG = New Bitmap(Me.Width, 20)

        Dim g As Graphics
        g = Graphics.FromImage(Form_imgG)
        g.Clear(Color.FromArgb(0, &HFF, &HFF, &HFF))

        Dim Font_ToDo As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)


        Call Color_Tran(col_G_BackColor, col)

        Dim br_N As Drawing2D.LinearGradientBrush
        Dim br_S As Drawing2D.LinearGradientBrush

        Dim Rect As Rectangle

        ' Two 10 px vertical gradients meet at y 10, one from the base color to the derived color
        ' and one back, so the derived color runs along the middle of the strip.
        Rect = New Rectangle(0, 0, Form_imgG.Width, 10)
        br_N = New Drawing2D.LinearGradientBrush(Rect, col_G_BackColor, col, Drawing2D.LinearGradientMode.Vertical)

        Rect = New Rectangle(0, 10, Form_imgG.Width, 10)
        br_S = New Drawing2D.LinearGradientBrush(Rect, col, col_G_BackColor, Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(br_N, 0, 0, Form_imgG.Width, 10)
        g.FillRectangle(br_S, 0, 10, Form_imgG.Width, 10)

        ' The shown date sits at x 18 and the fixed label at x 150, both inside the 20 px strip,
        ' and Me.Invalidate has Form_ToDo_Paint draw the new strip.
        g.DrawString(dat_G_P.ToString("yyyy/MM/dd(ddd)"), Font_ToDo, Brushes.Black, 18, 4)

        g.DrawString("今日", Font_ToDo, Brushes.Black, 150, 4)
        g.Dispose()
        Font_ToDo.Dispose()
        br_N.Dispose()
        br_S.Dispose()
        Me.Invalidate()

        Exit Sub

    End Sub

    Private Sub Form_ToDo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Call Draw_Top()

        Exit Sub

    End Sub

    Private Sub 先頭へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 先頭へ移動ToolStripMenuItem.Click, _
                                                                                                                       同一優先度内で先頭へ移動ToolStripMenuItem.Click

        Dim Schedule_ID As Long
        Dim Unit_ID As Long
        Dim dat_P As Date
        Dim SRepeat As Integer

        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim yd As Integer

        ' The menu opened over the entry at the last recorded mouse position, and the same
        ' conversion to image coordinates as the click handler finds it. ContextMenuStrip1_Opening
        ' cancels the menu over empty space.
        yd = int_G_MouseY - lng_PBox2_OffsetY

        ' Nothing is passed for the order and check outputs, which these handlers do not read.
        Call ToDo_Unit_ID_Picker(int_G_MouseX, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Nothing, Nothing, dat_G_Now1)

        Call ToDo_Replacement(0, dat_P, Unit_ID)

        Call All_ReDraw()

    End Sub

    Private Sub 行上へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 行上へ移動ToolStripMenuItem.Click, _
                                                                                                                       同一優先度内で１行上へ移動ToolStripMenuItem.Click

        Dim Schedule_ID As Long
        Dim Unit_ID As Long
        Dim dat_P As Date
        Dim SRepeat As Integer

        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim yd As Integer

        yd = int_G_MouseY - lng_PBox2_OffsetY

        Call ToDo_Unit_ID_Picker(int_G_MouseX, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Nothing, Nothing, dat_G_Now1)

        Call ToDo_Replacement(1, dat_P, Unit_ID)

        Call All_ReDraw()

    End Sub

    Private Sub 末尾へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 末尾へ移動ToolStripMenuItem.Click, _
                                                                                                                       同一優先度内で末尾へ移動ToolStripMenuItem.Click

        Dim Schedule_ID As Long
        Dim Unit_ID As Long
        Dim dat_P As Date
        Dim SRepeat As Integer

        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim yd As Integer

        yd = int_G_MouseY - lng_PBox2_OffsetY

        Call ToDo_Unit_ID_Picker(int_G_MouseX, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Nothing, Nothing, dat_G_Now1)

        Call ToDo_Replacement(2, dat_P, Unit_ID)

        Call All_ReDraw()

    End Sub

    Private Sub 新規ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem.Click, _
                                                                                                                  新規ToolStripMenuItem1.Click
        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim int_Licence As Integer
        Dim ToDo_Check As Integer
        Dim Display_Order As Long

        Dim Location As Point

        Location = Me.Location

        If bol_G_Trace Then zlog("Form_ToDo 新規ＴｏＤｏToolStripMenuItem_Click")

        Call Check_License(int_Licence)

        If int_Licence = 1 Then
            ' The new-entry dialog gets Schedule_ID 0 and the shown date, and it is placed at the
            ' form's own location.
            Call Dialog_EditToDo.ShowDialog(0, 0, dat_G_P, Display_Order, ToDo_Check, dat_G_Now1, Location)
        Else
            Call Dialog_License.ShowDialog()
        End If

    End Sub

    Private Sub 編集ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem1.Click, _
                                                                                                                     編集ToolStripMenuItem.Click

        Dim Schedule_ID As Long
        Dim Unit_ID As Long
        Dim dat_P As Date
        Dim SRepeat As Integer
        Dim Display_Order As Long
        Dim ToDo_Check As Integer

        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim xd As Integer
        Dim yd As Integer

        Dim Location As Point

        Location = Me.Location
        ' The dialog is positioned 200 px left of and 100 px below the list box's top-left corner
        ' on the screen, not at the cursor.
        Location.X = Me.Location.X + PictureBox1.Left - 200
        Location.Y = Me.Location.Y + PictureBox1.Top + 100


        yd = int_G_MouseY - lng_PBox2_OffsetY

        Call ToDo_Unit_ID_Picker(int_G_MouseX, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Display_Order, ToDo_Check, dat_G_Now1)

        ' SRepeat is the row's SRepeatCheck, and 0 over empty space; as in the double-click
        ' handler, 0 opens the new-entry dialog.
        If SRepeat = 0 Then
            '新規作成
            Dialog_EditToDo.ShowDialog(0, Schedule_ID, dat_P, Display_Order, ToDo_Check, dat_G_Now1, Location)
        Else
            '新規編集削除
            xd = Me.Left + PictureBox1.Left + int_G_MouseX
            yd = Me.Top + PictureBox1.Top + int_G_MouseY
            Dialog_EditorSelect.ShowDialog(xd, yd, Schedule_ID, Unit_ID, dat_P, 1, Display_Order, ToDo_Check, dat_G_Now1)
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening, _
                                                                                                                                    ContextMenuStrip2.Opening

        Dim Schedule_ID As Long
        Dim Unit_ID As Long
        Dim dat_P As Date
        Dim SRepeat As Integer

        Dim dat_G_Now1 As Date
        dat_G_Now1 = Today

        Dim yd As Integer


        yd = int_G_MouseY - lng_PBox2_OffsetY
        Call ToDo_Unit_ID_Picker(int_G_MouseX, yd, 1, Schedule_ID, Unit_ID, SRepeat, dat_P, ToDoBox, Nothing, Nothing, dat_G_Now1)

        ' Unit_ID 0 means there is no entry under the last mouse position, and cancelling keeps
        ' either menu from opening there.
        If Unit_ID = 0 Then
            e.Cancel = True
        End If

    End Sub

    Private Sub MouseIn()
        bol_MouseControl = True
        Call Opacity_Reset()
    End Sub

    Private Sub MouseOut()
        bol_MouseControl = False
    End Sub

    Public Sub Opacity_Reset()

        If bol_Debug = False Then On Error GoTo ErrHandle

        '透過タイマーリセット
        sng_G_O = 1.2
        ' Full opacity is restored at once unless bol_G_Suspended_for_Timer is set. Timer1 is
        ' re-enabled because Timer1_Tick disables it at the floor, so the fade starts over from
        ' 1.2.
        If bol_G_Suspended_for_Timer = False Then
            If sng_G_Opacity <> sng_G_O Then
                Me.Opacity = 0.99
                sng_G_Opacity = 0.99
            End If
        End If
        Timer1.Enabled = True

        Exit Sub

' On an error, the log line and the optional message box appear only when tracing is on, and the
' timer is enabled in either case.
ErrHandle:
        Err.Clear()
        If bol_G_Trace Then
            Call zlog("●Form_ToDo Timer1_Tick " & "Error !!!!!!")
            If bol_G_ErrMsgBox Then
                MsgBox("Form_ToDo Timer1_Tick Error", vbCritical)
            End If
        End If
        Timer1.Enabled = True
        Exit Sub

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        '透過タイマー
        If bol_Debug = False Then On Error GoTo ErrHandle

        ' Any hover flag holds the level at 1.2, so the countdown runs only while the pointer is
        ' off the form and all of its tracked controls.
        If bol_MouseForm Or bol_MousePictureBox1 Or bol_MouseControl Or bol_MouseVScrollBar1 Then
            sng_G_O = 1.2
        Else
            If lng_Mouse = 0 Then sng_G_O -= 0.01
            ' Example with a depth of 20: the floor is 0.8, and once it is reached Timer1 stops
            ' until Opacity_Reset. A depth of 100 gives a floor of 0, and the clamp below keeps
            ' the level at 0.01 or more.
            If sng_G_O < (100 - int_G_Opacity) / 100 Then
                sng_G_O = (100 - int_G_Opacity) / 100
                Timer1.Enabled = False
            End If
            If sng_G_O < 0.01 Then sng_G_O = 0.01
        End If

        ' While bol_G_Suspended_for_Timer is set, the level keeps changing but Opacity is left as
        ' it is.
        If bol_G_Suspended_for_Timer = False Then
            ' Every level of 1.0 or above is shown as 0.99.
            If sng_G_O >= 1.0! Then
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

ErrHandle:
        Err.Clear()
        If bol_G_Trace Then
            Call zlog("●Form_ToDo Timer1_Tick " & "Error !!!!!!")
            If bol_G_ErrMsgBox Then
                MsgBox("Form_ToDo Timer1_Tick Error", vbCritical)
            End If
        End If
        Exit Sub

    End Sub


    ''' <summary>
    ''' The date buttons, the Today box, the exit button and the calendar share MouseIn and
    ''' MouseOut, so one flag, bol_MouseControl, covers all of them.
    ''' </summary>
    Private Sub Button_DateDown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateDown.MouseEnter
        Call MouseIn()
    End Sub

    Private Sub Button_DateDown_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateDown.MouseLeave
        Call MouseOut()
    End Sub

    Private Sub Button_DateUp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateUp.MouseEnter
        Call MouseIn()
    End Sub

    Private Sub Button_DateUp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DateUp.MouseLeave
        Call MouseOut()
    End Sub

    Private Sub CheckBox_Today_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Today.MouseEnter
        Call MouseIn()
    End Sub

    Private Sub CheckBox_Today_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Today.MouseLeave
        Call MouseOut()
    End Sub

    Private Sub Button_Exit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Exit.MouseEnter
        Call MouseIn()
    End Sub

    Private Sub Button_Exit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Exit.MouseLeave
        Call MouseOut()
    End Sub

    Private Sub Button_DateChange_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_DateChange.MouseClick

        bol_G_ScreenSaverFusenPictureReDraw = False

        PictureBox_Cal.Visible = True
        ' The calendar starts at the shown date in mode 0, and clicks on it go to
        ' PictureBox_Cal_MouseClick.
        dat_G_Cal = dat_G_P

        int_G_CalMode = 0
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)

    End Sub

    Private Sub PictureBox_Cal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.LostFocus
        PictureBox_Cal.Visible = False
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        bol_G_ScreenSaverFusenPictureReDraw = False
    End Sub

    Private Sub PictureBox_Cal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Cal.Paint

        If PBoxCal_img0 IsNot Nothing Then
            e.Graphics.DrawImage(PBoxCal_img0, 0, 0, PBoxCal_img0.Width, PBoxCal_img0.Height)

        End If

        Exit Sub

    End Sub

    Private Sub PictureBox_Cal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseClick

        Dim int_CalC As Integer = 0
        Dim int_Check As Integer

        Call Cal_MouseClick(int_CalC, int_G_CalMode, int_Check, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)

        ' A nonzero int_Check from Cal_MouseClick makes the calendar's date the shown one.
        ' Otherwise the calendar stays open, with its own state kept in int_G_CalMode and
        ' dat_G_Cal.
        If int_Check Then

            dat_G_P = dat_G_Cal

            PictureBox_Cal.Visible = False
            Call ReDraw2()

        End If

    End Sub

    Private Sub PictureBox_Cal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseMove

        Call Cal_MouseMove(int_G_CalMode, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)

    End Sub

    Private Sub PictureBox_Cal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.MouseLeave

        ' Leaving the calendar redraws its image, and MouseOut lets the form fade again.
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
        Call MouseOut()

    End Sub

    Private Sub PictureBox_Cal_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.MouseEnter
        Call MouseIn()
    End Sub


    ''' <summary>
    ''' The same hit test as Form_Main's. On a miss dat_Pick is the day shown, dat_G_P.
    ''' </summary>
    Private Sub ToDo_Unit_ID_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_Dat_N As Integer, ByRef lng_Schedule_ID As Long, ByRef lng_Unit_ID As Long, ByRef int_SRepeat As Integer, ByRef dat_Pick As Date, ByVal TDBox As St_ToDoBox, ByRef lng_Display_Order As Long, ByRef int_ToDo_Check As Integer, ByRef dat_BaseDate As Date)
        Dim int_I As Integer

        lng_Display_Order = 0
        int_ToDo_Check = 0
        dat_Pick = dat_G_P.Date
        int_I = Box_Picker(int_X, int_Y, TDBox.int_X, TDBox.int_Y, TDBox.int_DX, TDBox.int_DY, TDBox.lng_Schedule_ID, TDBox.lng_Schedule_Unit_ID, TDBox.int_SRepeatCheck, _
                           lng_Schedule_ID, lng_Unit_ID, int_SRepeat)
        If int_I >= 0 Then
            dat_Pick = TDBox.dat_Start(int_I).Date
            lng_Display_Order = TDBox.lng_Display_Order(int_I)
            int_ToDo_Check = TDBox.int_ToDo_Check(int_I)
            dat_BaseDate = TDBox.dat_BaseDate(int_I)
        End If
    End Sub

End Class
