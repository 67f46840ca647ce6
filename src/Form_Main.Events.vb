' Handles drawing and mouse, scroll, timer and menu input for the main form's schedule and to-do
' views. Both views paint a cached bitmap shifted up by a shared offset (lng_PBox1_OffsetY or
' lng_PBox2_OffsetY), and the drag, wheel, scroll bar and resize handlers each change that offset
' and set the matching VScrollBar value to its negative so the two stay in step. DateChanged
' reloads a six-week range into dSet_SS and rebuilds only the boxes and images that the current
' int_G_DisplayMode shows. Main_Timer does the heavier redraw once per minute change and, with
' auto scroll on, moves the selection to today when the date rolls over. The radio buttons set the
' mode and day count first, then call DateChanged and the form resize, because both read those
' globals.
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces img, which is ByRef so the caller's field receives the new bitmap, with a
    ''' transparent bitmap the size of PBox. It then paints one gradient header cell per day
    ''' starting at dat_P, plus a label and a separator line. Each column is (img.Width - 16) /
    ''' int_Dat_N wide: a 716-pixel image with 7 days gives 100-pixel columns. PBox must have a
    ''' positive width and height, or the Bitmap constructor throws.
    ''' </summary>
    Private Sub Draw_ToDo_DateScale(ByRef img As Image, _
                                          ByVal dat_P As Date, _
                                          ByVal PBox As PictureBox, _
                                          ByVal int_Dat_N As Integer, _
                                          ByVal int_Brink As Integer)

        Dim Unit_Dat As Date

        Dim sngDX As Single
        Dim brushUpper As Drawing2D.LinearGradientBrush
        Dim brushLower As Drawing2D.LinearGradientBrush
        Dim tc As Color, tc2 As Color, tc3 As Color
        Dim MainFont As Font
        Dim i As Integer
        Dim str_Holiday_Title As String

        ' Indexed by DayOfWeek, whose values run from Sunday = 0 to Saturday = 6, the same order
        ' as this array.
        Dim str_Week() As String = _
            New String() {"日", "月", "火", "水", "木", "金", "土"}

        Dim str_Week_AllTitle As String
        Dim DayTitleMesW0 As SizeF
        Dim DayTitleX As Integer
        Dim DayTitleY As Integer
        Dim int_Holiday_Hit As Integer = 0
        Dim X As Integer, Y As Integer
        Dim rect As Rectangle
        Dim DayTitleHeight As Single


        str_Holiday_Title = ""
        ' Disposing first frees the old bitmap before the reference is overwritten. Only the
        ' replacement stays reachable through the caller's variable.
        If img IsNot Nothing Then img.Dispose()
        img = New Bitmap(PBox.Width, PBox.Height)
        'GraphicsオブジェクトのClearメソッドを呼び、透明にする
        Dim g As Graphics = Graphics.FromImage(img)
        g.Clear(Color.FromArgb(0, 255, 255, 255))

        ' 1列のX軸サイズ
        sngDX = (img.Width - 16) / int_Dat_N

        '基本文字フォント
        MainFont = New Font("MS UI Gothic", 12, FontStyle.Regular, _
                            GraphicsUnit.Pixel)

        ' 列の高さ
        DayTitleHeight = 19
        ' 9.5 rounds to the even number 10, so the upper band is 10 pixels tall.
        DayTitleY = DayTitleHeight / 2

        ' Day行を塗る
        For i = 0 To int_Dat_N

            ' Assigning the Single product to an Integer rounds it, so with 14.3-pixel columns, i
            ' = 3 gives 43. Separator lines and fills start on whole pixels.
            DayTitleX = sngDX * i
            ' The loop runs to int_Dat_N inclusive. The extra pass skips the fill and label and
            ' only draws the closing line at the right edge of the last column.
            If i < int_Dat_N Then

                Unit_Dat = dat_P.AddDays(i)
                ' The variables are handed to Holiday_Check, and a positive int_Holiday_Hit
                ' afterwards takes precedence over the weekday colours.
                Call Holiday_Check(Unit_Dat, int_Holiday_Hit, str_Holiday_Title, tc3)

                ' Holidays use the same red pair as Sundays.
                If int_Holiday_Hit > 0 Then

                    '色の設定
                    tc = Color.FromArgb(255, 255, 100, 100)
                    tc2 = Color.FromArgb(255, 255, 200, 200)
                    ' グラデーションのブラシを作成
                    rect = New Rectangle(DayTitleX, 0, CInt(sngDX), _
                                         DayTitleY)
                    ' The upper band fades from the strong colour to the pale one going down. The
                    ' lower band fades back, so each cell is pale in the middle and darker at its
                    ' top and bottom edges.
                    brushUpper = New Drawing2D.LinearGradientBrush(rect, tc, tc2, _
                                                                 Drawing2D.LinearGradientMode.Vertical)

                    ' With DayTitleY = 10 and a height of 19, the lower band starts at row 9 and
                    ' is 19 - 10 + 1 = 10 rows tall, ending at row 19. It overlaps the upper band
                    ' by one row, so no gap shows between the two gradients.
                    rect = New Rectangle(DayTitleX, DayTitleY - 1, _
                                         CInt(sngDX), _
                                         CInt(DayTitleHeight - DayTitleY + 1))
                    brushLower = New Drawing2D.LinearGradientBrush(rect, tc2, tc, _
                                                                 Drawing2D.LinearGradientMode.Vertical)

                    g.FillRectangle(brushUpper, DayTitleX, 0, sngDX, DayTitleY)
                    g.FillRectangle(brushLower, DayTitleX, DayTitleY - 1, sngDX, DayTitleHeight - DayTitleY + 1)

                Else
                    ' For non-holidays the colour comes from the weekday: Sunday red, Saturday
                    ' blue, and every other day green.
                    Select Case Unit_Dat.DayOfWeek
                        Case DayOfWeek.Sunday
                            '色の設定
                            tc = Color.FromArgb(255, 255, 100, 100)
                            tc2 = Color.FromArgb(255, 255, 200, 200)
                            ' グラデーションのブラシを作成
                            rect = New Rectangle(DayTitleX, 0, CInt(sngDX), _
                                                 DayTitleY)
                            brushUpper = New Drawing2D.LinearGradientBrush(rect, tc, tc2, _
                                                                         Drawing2D.LinearGradientMode.Vertical)

                            rect = New Rectangle(DayTitleX, DayTitleY - 1, _
                                                 CInt(sngDX), _
                                                 CInt(DayTitleHeight - DayTitleY + 1))
                            brushLower = New Drawing2D.LinearGradientBrush(rect, tc2, tc, _
                                                                         Drawing2D.LinearGradientMode.Vertical)


                            g.FillRectangle(brushUpper, DayTitleX, 0, sngDX, DayTitleY)
                            g.FillRectangle(brushLower, DayTitleX, DayTitleY - 1, sngDX, DayTitleHeight - DayTitleY + 1)

                        Case DayOfWeek.Saturday
                            '色の設定
                            tc = Color.FromArgb(255, 100, 100, 255)
                            tc2 = Color.FromArgb(255, 200, 200, 255)
                            rect = New Rectangle(DayTitleX, 0, CInt(sngDX), _
                                                 DayTitleY)
                            brushUpper = New Drawing2D.LinearGradientBrush(rect, tc, tc2, _
                                                                         Drawing2D.LinearGradientMode.Vertical)

                            rect = New Rectangle(DayTitleX, DayTitleY - 1, _
                                                 CInt(sngDX), _
                                                 CInt(DayTitleHeight - DayTitleY + 1))
                            brushLower = New Drawing2D.LinearGradientBrush(rect, tc2, tc, _
                                                                         Drawing2D.LinearGradientMode.Vertical)


                            g.FillRectangle(brushUpper, DayTitleX, 0, sngDX, DayTitleY)
                            g.FillRectangle(brushLower, DayTitleX, DayTitleY - 1, sngDX, DayTitleHeight - DayTitleY + 1)

                        Case Else
                            '色の設定
                            tc = Color.FromArgb(255, 150, 255, 150)
                            tc2 = Color.FromArgb(255, 230, 255, 230)
                            rect = New Rectangle(DayTitleX, 0, CInt(sngDX), _
                                                 DayTitleY)
                            brushUpper = New Drawing2D.LinearGradientBrush(rect, tc, tc2, _
                                                                         Drawing2D.LinearGradientMode.Vertical)

                            rect = New Rectangle(DayTitleX, DayTitleY - 1, _
                                                 CInt(sngDX), _
                                                 CInt(DayTitleHeight - DayTitleY + 1))
                            brushLower = New Drawing2D.LinearGradientBrush(rect, tc2, tc, _
                                                                         Drawing2D.LinearGradientMode.Vertical)

                            g.FillRectangle(brushUpper, DayTitleX, 0, sngDX, DayTitleY)
                            g.FillRectangle(brushLower, DayTitleX, DayTitleY - 1, sngDX, DayTitleHeight - DayTitleY + 1)

                    End Select
                End If
                ' Every branch above creates both brushes, so both are always set here. They are
                ' rebuilt for every column because the gradient rectangle moves with DayTitleX.
                brushUpper.Dispose()
                brushLower.Dispose()

                ' Builds a label such as "3/5 (火)" from month, day and the weekday character.
                str_Week_AllTitle = Unit_Dat.Month & "/" & _
                                    Unit_Dat.Day & " (" & _
                                    str_Week(Unit_Dat.DayOfWeek) & ")"

                ' In the combined view the header gets a suffix, making the label wider, which the
                ' centring below accounts for.
                If int_G_DisplayMode = c_int_G_DisplayModeBoth Then
                    str_Week_AllTitle &= " のＴｏＤｏ"
                End If

                ' 文字の大きさを測る
                DayTitleMesW0 = g.MeasureString(str_Week_AllTitle, MainFont)
                ' Centres the text in its column using the unrounded i * sngDX. With 100-pixel
                ' columns, i = 2 and a 60-pixel label, X = 200 + 20 = 220. A label wider than the
                ' column starts left of the column's edge.
                X = i * sngDX + (sngDX - DayTitleMesW0.Width) / 2
                ' For a 19-pixel header and text about 14 pixels tall, (19 - 14) / 2 = 2.5 rounds
                ' to 2.
                Y = (DayTitleHeight - DayTitleMesW0.Height) / 2
                g.DrawString(str_Week_AllTitle, MainFont, _
                             Brushes.Black, X, Y)
            End If

            ' Drawn on every pass, including the extra last one, so int_Dat_N days get int_Dat_N +
            ' 1 lines running the full bitmap height.
            g.DrawLine(Pens.Gray, _
                       DayTitleX, 0, _
                       DayTitleX, img.Height)

        Next

        ' Only the Graphics and the font are disposed here. The bitmap stays alive in the caller's
        ' variable.
        g.Dispose()
        MainFont.Dispose()

        ' Only queues a repaint. Putting the new bitmap on screen is left to PBox's Paint
        ' handling.
        PBox.Invalidate()

    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        ' Like the other click handlers in this form, a click clears
        ' bol_G_ScreenSaverFusenPictureReDraw.
        bol_G_ScreenSaverFusenPictureReDraw = False

    End Sub

    ''' <summary>
    ''' Opens a schedule dialog at the double-clicked spot, or the editor chooser when a repeating
    ''' entry is hit. Dialogs open only when Check_License returns 1; otherwise the license dialog
    ''' is shown.
    ''' </summary>
    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        Dim bytApc As Integer
        Dim dat_Start_Time As Date
        Dim now_dat As Date = Today
        Dim intX As Integer, intY As Integer
        Dim lng_Schedule_ID As Long, lng_Schedule_Unit_ID As Long
        Dim Parent_Disp_X As Integer, Parent_Disp_Y As Integer
        Dim locate As Point
        Dim lng_J As Long
        Dim int_L As Integer
        Dim int_ESMode As Integer

        ' Screen position for the dialog: the form's location plus the PictureBox offset plus the
        ' click point.
        locate = Me.Location
        locate.X += PictureBox1.Left + e.X
        locate.Y += PictureBox1.Top + e.Y

        'クリックした位置にスケジュール
        Call Check_License(bytApc)

        If bytApc = 1 Then

            intX = e.X
            ' Converts the click into bitmap coordinates. The offset is negative while scrolled,
            ' so e.Y = 50 with an offset of -300 gives 350.
            intY = e.Y - lng_PBox1_OffsetY
            Call Unit_ID_Picker(intX, intY, int_DateN, lng_Schedule_ID, lng_Schedule_Unit_ID, _
                                int_ESMode, dat_Start_Time, ScheduleBox)

            ' Rounds the start time down to ten minutes and clears the seconds: 14:37:42 becomes
            ' 14:30:00, because Int(37 / 10) * 10 = 30.
            dat_Start_Time = New Date(dat_Start_Time.Year, dat_Start_Time.Month, dat_Start_Time.Day, _
                                      dat_Start_Time.Hour, _
                                      Int(dat_Start_Time.Minute / 10) * 10, 0)

            ' int_ESMode is the repeat flag of the entry under the point, and 0 when there is none.
            ' Zero opens the schedule dialog, for a new schedule when nothing was hit. Otherwise
            ' the user chooses what to do with the repeating entry.
            If int_ESMode = 0 Then
                '新規スケジュールダイヤログ呼び出し
                Dialog_EditSchedule2.ShowDialog(c_int_G_Dialog_Mode_New, _
                                               lng_Schedule_ID, _
                                               dat_Start_Time, _
                                               locate)
            Else
                ' This chooser is positioned from Panel1, not PictureBox1, unlike the new-schedule
                ' dialog above.
                Parent_Disp_X = Me.Left + Panel1.Left + e.X
                Parent_Disp_Y = Me.Top + Panel1.Top + e.Y
                ' Passes 0 in the argument where the to-do double-click passes 1.
                Dialog_EditorSelect.ShowDialog(Parent_Disp_X, Parent_Disp_Y, _
                                               lng_Schedule_ID, lng_Schedule_Unit_ID, _
                                               dat_Start_Time, 0, _
                                               lng_J, int_L, now_dat)
            End If

        Else
            '１６０日を越えていたら
            Dialog_License.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Dragging with the left button scrolls the schedule. The Static variables keep the drag's
    ''' start point and start offset across MouseMove events until the button is released.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim lng_Max As Integer
        Static bol_Drag As Boolean = False
        Static int_Drag_StartY As Integer, int_Drag_StartX As Integer
        Static int_Drag_StartOffsetY As Integer

        int_G_MouseX = e.X
        int_G_MouseY = e.Y

        ' The largest scroll is the full day height (int_G_TimePitch * 24 plus 18) minus the
        ' visible height. With a pitch of 40 and a 500-pixel box that is 978 - 500 = 478, and it
        ' never goes below 20.
        lng_Max = (int_G_TimePitch * 24) + 18 - PictureBox1.Height
        If lng_Max < 20 Then lng_Max = 20

        If e.Button = MouseButtons.Left Then
            '単に、クリックした時は lng_PBox1_OffsetY の値は変わらず。なので，
            'OffsetYが負けどーとした判断では駄目。
            If CheckBox_AutoScroll.Checked = True Then
                ' The first left-button move turns auto scroll off, sets both flags and records
                ' the Y position. MouseUp uses them to tell a drag from a click.
                bol_CheckBox_AutoScroll_UnChecked = True
                bol_AutoScroll_UnChecked = True
                CheckBox_AutoScroll.Checked = False
                int_PictureBox1_Y = e.Y
            End If

            ' Captures the start only on the first move of a drag, so the offset follows the total
            ' distance dragged, not the last step.
            If bol_Drag = False Then
                int_Drag_StartY = e.Y
                int_Drag_StartX = e.X
                int_Drag_StartOffsetY = lng_PBox1_OffsetY
                bol_Drag = True
            End If

            ' Moving the mouse 30 pixels up from the start puts the offset 30 further negative,
            ' which scrolls the content up with the pointer.
            lng_PBox1_OffsetY = int_Drag_StartOffsetY - (int_Drag_StartY - e.Y)

            ' Keeps the offset between -lng_Max and -19, so the top 19 rows of the bitmap stay
            ' scrolled out of view. The scroll bar receives the positive value.
            If lng_PBox1_OffsetY > -19 Then lng_PBox1_OffsetY = -19
            If lng_PBox1_OffsetY < -lng_Max Then lng_PBox1_OffsetY = -lng_Max
            VScrollBar1.Value = -lng_PBox1_OffsetY

            PictureBox1.Invalidate()
        Else
            ' Any move without the left button ends the drag, so the next press captures a fresh
            ' start.
            bol_Drag = False
        End If

    End Sub

    ''' <summary>
    ''' Decides whether a press that turned auto scroll off was a real drag. A vertical travel over
    ''' 8 pixels leaves auto scroll off. Otherwise it is treated as a click: auto scroll is turned
    ''' back on and the view scrolls to the current time. For example, pressing at Y 100 and
    ''' releasing at 105 gives a travel of 5, which turns auto scroll back on.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

        'マウスアップ
        If bol_CheckBox_AutoScroll_UnChecked = True Then
            If Math.Abs(int_PictureBox1_Y - e.Y) > 8 Then
                bol_CheckBox_AutoScroll_UnChecked = False
            Else
                If bol_AutoScroll_UnChecked = True Then
                    bol_AutoScroll_UnChecked = False
                    CheckBox_AutoScroll.Checked = True
                    Call Set_VScrollBarValue(Now)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When int_G_TimeCursor is positive, the image is picked by the blink phase that Main_Timer
    ''' stores. Otherwise PBox1_img1 is always used. A phase other than 0 or 1 draws nothing.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim int_Gr_I As Integer

        If int_G_TimeCursor > 0 Then
            int_Gr_I = int_Gr_Brink
        Else
            int_Gr_I = 1
        End If

        Select Case int_Gr_I
            Case 0
                If PBox1_img0 IsNot Nothing Then
                    ' Drawing at the negative offset shifts the bitmap up, which is how scrolling
                    ' is shown.
                    e.Graphics.DrawImage(PBox1_img0, 0, lng_PBox1_OffsetY, PBox1_img0.Width, PBox1_img0.Height)
                End If
            Case 1
                If PBox1_img1 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox1_img1, 0, lng_PBox1_OffsetY, PBox1_img1.Width, PBox1_img1.Height)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the schedule layout and bitmap for the new size. Nothing happens while loading or
    ''' minimised. Draw_All must leave PBox1_img0 set, because its height is read directly
    ''' afterwards.
    ''' </summary>
    Private Sub PictureBox1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Resize
        Dim lng_Max As Integer

        'スケジュールピクチャーリサイズ
        If bol_Loading Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        Call Set_ScheduleBox(dat_G_Cal, dSet_SS, ScheduleBox, PictureBox1, int_DateN)
        Call Draw_All(PictureBox1, VScrollBar1, int_DateN)

        lng_Max = PBox1_img0.Height - PictureBox1.Height

        ' Pulls the view back if the old offset would scroll past the bottom of the new bitmap.
        ' With a 978-pixel image and a 600-pixel box the maximum is 378, so an offset of -450
        ' becomes -378, and it is still held at -19 or below.
        If lng_Max < -lng_PBox1_OffsetY Then
            lng_PBox1_OffsetY = -(PBox1_img0.Height - PictureBox1.Height)
            If lng_PBox1_OffsetY > -19 Then lng_PBox1_OffsetY = -19
            VScrollBar1.Value = -lng_PBox1_OffsetY
            PictureBox1.Invalidate()
        End If

    End Sub


    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        ' Scrolling by hand always turns auto scroll off before the offset follows the bar.
        CheckBox_AutoScroll.Checked = False
        lng_PBox1_OffsetY = -VScrollBar1.Value
        PictureBox1.Invalidate()

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

        ' Rebuilds and redraws the schedule on every paint of Panel1.
        Call Set_ScheduleBox(dat_G_Cal, dSet_SS, ScheduleBox, PictureBox1, int_DateN)
        Call Draw_All(PictureBox1, VScrollBar1, int_DateN)

    End Sub

    ''' <summary>
    ''' Reloads data around dat_PA and redraws whichever parts the current display mode shows.
    ''' </summary>
    Private Sub DateChanged(ByVal dat_PA As DateTime)
        Dim dat_A As Date

        ' Steps back from the first of the month to the Sunday on or before it. A month starting
        ' on a Wednesday steps back three days.
        dat_A = New Date(dat_PA.Year, dat_PA.Month, 1)
        While dat_A.DayOfWeek <> DayOfWeek.Sunday
            dat_A = dat_A.AddDays(-1)
        End While

        ' 42 days is six full weeks, enough to cover a month grid that starts on that Sunday.
        Call DB_Schedule_Unit_ScopeRead(dat_A, 42, dSet_SS)

        Select Case int_G_DisplayMode
            Case c_int_G_DisplayModeBoth
                ' The boxes are laid out for dat_PA, while the date scales use dat_G_Cal. The
                ' callers in this file pass dat_G_Cal, so the two match there.
                Call Set_ScheduleBox(dat_PA, dSet_SS, ScheduleBox, PictureBox1, int_DateN)
                Call Set_ToDoBox(dat_PA, dSet_SS, ToDoBox, PictureBox2, int_DateN)
                Call Draw_All(PictureBox1, VScrollBar1, int_DateN)
                Call Draw_ToDo_All(PictureBox2, VScrollBar2, int_DateN)
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
            Case c_int_G_DisplayModeSchedule
                Call Set_ScheduleBox(dat_PA, dSet_SS, ScheduleBox, PictureBox1, int_DateN)
                Call Draw_All(PictureBox1, VScrollBar1, int_DateN)
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
            Case c_int_G_DisplayModeToDo
                Call Set_ToDoBox(dat_PA, dSet_SS, ToDoBox, PictureBox2, int_DateN)
                Call Draw_ToDo_All(PictureBox2, VScrollBar2, int_DateN)
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
            Case c_int_G_DisplayModeBigCal
                Call Set_BigCal(dat_G_Cal, dSet_SS)
                Call Draw_All_BigCal(PictureBox_BigCal, dat_G_Cal)
        End Select

    End Sub
    '--------------------------------------------------------------------
    '							タイマーのメイン
    '--------------------------------------------------------------------
    Public Sub Main_Timer(ByVal int_Brink As Integer)
        ' Called with the current blink phase. The minute-level redraws run once per change of
        ' minute, while the title clock, phase and repaint run on every call.
        Dim dat_Now As Date
        Dim str_Week() As String = {"日", "月", "火", "水", "木", "金", "土"}


        ' Outside debug mode any runtime error jumps to the label at the end, ending this call
        ' without rethrowing.
        If bol_Debug = False Then On Error GoTo TimerErrGo

        If bol_Loading Then Exit Sub

        dat_Now = Now

        ' dat_G_Brink holds the time of the last processed call. Going from 10:15:59 to 10:16:00
        ' changes the minute and triggers the redraw.
        If dat_G_Brink.Minute <> dat_Now.Minute Then

            ' With auto scroll on, the selected date is reset to today and, in the modes showing
            ' the schedule, the view scrolls to the current time. Without auto scroll it only
            ' redraws.
            If CheckBox_AutoScroll.Checked Then
                'クリアだけされるのを回避
                dat_G_Cal = Today

                Select Case int_G_DisplayMode
                    Case c_int_G_DisplayModeBoth, c_int_G_DisplayModeSchedule
                        Call Set_VScrollBarValue(Now)
                        Call Draw_All(PictureBox1, VScrollBar1, int_DateN)
                End Select
            Else

                Call Draw_All(PictureBox1, VScrollBar1, int_DateN)
            End If

            ' On a date change with auto scroll on, the calendar is redrawn and DateChanged
            ' reloads the data around the new day.
            If dat_G_Brink.Date <> dat_Now.Date Then

                If CheckBox_AutoScroll.Checked Then

                    '日付が変わったら，その日付を選択する
                    dat_G_Cal = Today

                    Call Draw_Cal_img(int_G_CalMode, 1, _
                                      dat_G_Cal, _
                                      PictureBox_Cal, PBoxCal_img0)

                    Call DateChanged(dat_G_Cal)
                End If
            End If

            ' Updated only after both comparisons, so each compares against the previous call.
            dat_G_Brink = dat_Now

        End If

        If int_G_DisplayNow > 0 Then
            ' When int_G_DisplayNow is positive, the title shows the clock down to the second on
            ' every call.
            Me.Text = str_G_AppName & "　　" & _
                          Format(dat_Now, "M月d日(ddd) HH:mm:ss")
        End If
        ' Stores the phase read by the Paint handlers, then queues a repaint. The to-do-only mode
        ' gets no Invalidate here.
        int_Gr_Brink = int_Brink

        Select Case int_G_DisplayMode
            Case c_int_G_DisplayModeBoth,
                 c_int_G_DisplayModeSchedule
                PictureBox1.Invalidate()
            Case c_int_G_DisplayModeBigCal
                PictureBox_BigCal.Invalidate()
        End Select

TimerErrGo:

    End Sub

    ''' <summary>
    ''' Hit-tests (int_X, int_Y), in bitmap coordinates, against every to-do box, with the edges
    ''' counted as inside. lng_Unit_ID comes from the last box that contains the point, because the
    ''' loop never stops early. An empty array leaves both outputs at 0.
    ''' </summary>
    Private Sub ToDo_Check_Picker( _
                         ByVal int_X As Integer, _
                         ByVal int_Y As Integer, _
                         ByVal int_Dat_N As Integer, _
                         ByRef lng_Unit_ID As Long, _
                         ByRef int_Check_Hit As Integer, _
                         ByVal ToDoBox As St_ToDoBox)

        Dim int_I As Long
        Dim int_X3 As Integer, int_Y3 As Integer
        Dim int_S As Long, int_E As Long

        lng_Unit_ID = 0
        int_Check_Hit = 0

        int_S = 0
        int_E = ToDoBox.lng_Schedule_ID.Length - 1
        For int_I = int_S To int_E

            int_X3 = ToDoBox.int_X(int_I) + ToDoBox.int_DX(int_I)
            int_Y3 = ToDoBox.int_Y(int_I) + ToDoBox.int_DY(int_I)
            If (ToDoBox.int_X(int_I) <= int_X And int_X <= int_X3 And _
                ToDoBox.int_Y(int_I) <= int_Y) And int_Y <= int_Y3 Then

                lng_Unit_ID = ToDoBox.lng_Schedule_Unit_ID(int_I)
                ' The 12-by-12 square at a box's top-left corner counts as the check area. For a
                ' box at (10, 40), a click at (15, 45) is inside it, since 15 <= 22 and 45 <= 52.
                If int_X <= ToDoBox.int_X(int_I) + 12 And _
                   int_Y <= ToDoBox.int_Y(int_I) + 12 Then

                    int_Check_Hit = 1
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' A left click on a to-do's check square flips its stored check state. It then writes the
    ''' record back with the current time and redraws everything.
    ''' </summary>
    Private Sub PictureBox2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseClick
        Dim int_Check_Hit As Integer
        Dim int_Y As Integer
        Dim lng_Unit_ID As Long

        bol_G_ScreenSaverFusenPictureReDraw = False

        ' Moves the click into bitmap coordinates, the same way as the schedule double-click.
        int_Y = e.Y - lng_PBox2_OffsetY

        If e.Button = MouseButtons.Left Then
            If bol_G_PictureBox2_MouseLeftClick = False Then
                'これをやっておかないと、チェック動作中、ToDo書き換え中にも、
                ' もう一度入ってきて、えらい事になる。

                bol_G_PictureBox2_MouseLeftClick = True

                ' The flag stays set until the read, write and redraw finish. A click arriving
                ' meanwhile is only logged when tracing is on.
                Call ToDo_Check_Picker(e.X, int_Y, 1, lng_Unit_ID, int_Check_Hit, ToDoBox)

                If int_Check_Hit > 0 And lng_Unit_ID > 0 Then
                    rs_ToDo.Clear()
                    rs_ToDo.ToDo_Mode = 1
                    rs_ToDo.Unit_ID = lng_Unit_ID
                    Call DB_Schedule_Read(1, rs_ToDo)
                    ' Zero becomes 1, and any other value becomes 0.
                    If rs_ToDo.ToDo_Check = 0 Then
                        rs_ToDo.ToDo_Check = 1
                    Else
                        rs_ToDo.ToDo_Check = 0
                    End If
                    rs_ToDo.CheckedTime = Now
                    Call DB_Schedule_Write(1, rs_ToDo, 0)
                    Call All_ReDraw()
                End If

                bol_G_PictureBox2_MouseLeftClick = False

            ElseIf bol_G_Trace = True Then
                zlog("Form_Main PictureBox2 ２重クリック回避")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Acts only when the double-click missed every check square, so double-clicking a square just
    ''' toggles it through the click handler. Otherwise it opens the new to-do dialog, or the
    ''' chooser for a repeating to-do.
    ''' </summary>
    Private Sub PictureBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDoubleClick

        Dim dat_Start_Date As Date
        Dim dat_Day As Date = Today
        Dim int_Ti As Integer
        Dim int_Check_Hit As Integer, lng_Unit_ID As Long
        Dim intDay As Integer
        Dim int_Y As Integer
        Dim lng_Day_All_Schedule_ID As Long
        Dim lng_J As Long
        Dim int_ESMode As Integer
        Dim locate As Point

        locate = Me.Location
        ' The dialog opens 200 pixels left of and 50 below the click, measured from Panel2.
        locate.X += Panel2.Left + e.X - 200
        locate.Y += Panel2.Top + e.Y + 50

        Call Check_License(intDay)

        If intDay = 1 Then

            int_Y = e.Y - lng_PBox2_OffsetY

            ' クリックした場所にトゥドゥーがある場合
            Call ToDo_Check_Picker(e.X, int_Y, 1, lng_Unit_ID, int_Check_Hit, ToDoBox)

            If int_Check_Hit = 0 Then

                Call ToDo_Unit_ID_Picker(e.X, int_Y, int_DateN, _
                                         lng_Day_All_Schedule_ID, lng_Unit_ID, _
                                         int_ESMode, dat_Start_Date, _
                                         ToDoBox, lng_J, int_Ti, dat_Day)

                ' int_ESMode is the repeat flag of the to-do under the point, and 0 when there is
                ' none. Zero opens the to-do dialog, for a new to-do when nothing was hit.
                If int_ESMode = 0 Then
                    '新規トゥードゥーダイヤログ呼び出し
                    Dialog_EditToDo.ShowDialog(c_int_G_Dialog_Mode_New, _
                                               lng_Day_All_Schedule_ID, _
                                               dat_Start_Date, lng_J, _
                                               int_Ti, dat_Day, locate)

                Else

                    Dialog_EditorSelect.ShowDialog(Me.Left + Panel2.Left + e.X, Me.Top + Panel2.Top + e.Y, _
                                                   lng_Day_All_Schedule_ID, lng_Unit_ID, _
                                                   dat_Start_Date, 1, _
                                                   lng_J, int_Ti, dat_Day)

                End If
            End If
        Else
            '１６日を越えていたら
            Dialog_License.ShowDialog()
        End If
    End Sub
    '
    '       PictureBox1_MouseEnter()，PictureBox2_MouseEnter()同じ
    '
    Private Sub PictureBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        ' The flag gates the wheel handler below.
        bol_MousePicture2 = True
        PictureBox2.Select()
    End Sub
    '***************************************************
    ' picturebox2上でマウスホイールの動き
    '***************************************************
    Private Sub PictureBox2_MouseWheel(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseWheel
        ' Each wheel notch moves half a time pitch. A negative Delta scrolls down, and the value
        ' is held between 0 and the bitmap height minus the visible height. With a pitch of 40, a
        ' notch down from 100 gives 120.
        Dim lng_Scroll As Long
        Dim lng_Max As Integer

        lng_Scroll = VScrollBar2.Value
        If bol_MousePicture2 Then
            '現在のスクロールバーの位置から一定値までスクロールバーを動かす
            lng_Max = PBox2_img0.Height - PictureBox2.Height
            ' When the bitmap is shorter than the box, lng_Max is 0, so the view stays at the top.
            If lng_Max < 0 Then lng_Max = 0
            If e.Delta < 0 Then
                lng_Scroll = lng_Scroll + int_G_TimePitch / 2
                If lng_Scroll > lng_Max Then lng_Scroll = lng_Max
            Else
                lng_Scroll = lng_Scroll - int_G_TimePitch / 2
                If lng_Scroll < 0 Then lng_Scroll = 0
            End If
            VScrollBar2.Value = lng_Scroll
            lng_PBox2_OffsetY = -VScrollBar2.Value
            PictureBox2.Invalidate()
        End If
    End Sub

    Private Sub PictureBox2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint

        ' Unlike PictureBox1, this uses the blink phase directly, without checking
        ' int_G_TimeCursor.
        Select Case int_Gr_Brink
            Case 0
                If PBox2_img0 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox2_img0, 0, lng_PBox2_OffsetY, PBox2_img0.Width, PBox2_img0.Height)
                End If
            Case 1
                If PBox2_img1 IsNot Nothing Then _
                    e.Graphics.DrawImage(PBox2_img1, 0, lng_PBox2_OffsetY, PBox2_img1.Width, PBox2_img1.Height)
        End Select

    End Sub

    ''' <summary>
    ''' Same as the PictureBox1 resize, but the to-do view may scroll up to offset 0 rather than
    ''' -19.
    ''' </summary>
    Private Sub PictureBox2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Resize
        Dim lng_Max As Integer

        If bol_Loading Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        Call Set_ToDoBox(dat_G_Cal, dSet_SS, ToDoBox, PictureBox2, int_DateN)
        Call Draw_ToDo_All(PictureBox2, VScrollBar2, int_DateN)

        lng_Max = PBox2_img0.Height - PictureBox2.Height
        If lng_Max < -lng_PBox2_OffsetY Then
            lng_PBox2_OffsetY = -(PBox2_img0.Height - PictureBox2.Height)
            If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
            VScrollBar2.Value = -lng_PBox2_OffsetY
            PictureBox2.Invalidate()
        End If

    End Sub

    '***************************************************
    ' picturebox1上でマウスホイールの動き
    '***************************************************
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        ' Wheel scrolling for the schedule turns auto scroll off and moves in steps of half a time
        ' pitch, snapped to a grid that starts at 18.
        Dim int_Scroll As Integer
        Dim lng_Max As Integer
        Dim lng_Sp As Integer

        If bol_MousePicture1 Then

            '現在のスクロールバーの位置から一定値までスクロールバーを動かす
            CheckBox_AutoScroll.Checked = False

            lng_Max = (int_G_TimePitch * 24) + 18 - PictureBox1.Height
            If lng_Max < 0 Then lng_Max = 0

            lng_Sp = int_G_TimePitch / 2

            ' Snaps the current value down onto the grid. With a pitch of 40 the step is 20, and a
            ' value of 57 becomes Int(39 / 20) * 20 + 18 = 38. A notch down then gives 58.
            int_Scroll = Int((VScrollBar1.Value - 18) / lng_Sp) * lng_Sp + 18

            If e.Delta < 0 Then
                int_Scroll += lng_Sp
                If int_Scroll > lng_Max Then int_Scroll = lng_Max
            Else
                int_Scroll = int_Scroll - lng_Sp
                ' The lower limit of 19 matches the offset ceiling of -19 used by the drag and
                ' resize code.
                If int_Scroll < 19 Then int_Scroll = 19
            End If

            VScrollBar1.Value = int_Scroll
            lng_PBox1_OffsetY = -VScrollBar1.Value
            PictureBox1.Invalidate()

        End If

    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' The flag gates the schedule wheel handler, and MouseLeave clears it.
        bol_MousePicture1 = True
        PictureBox1.Select()
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        bol_MousePicture1 = False
    End Sub


    ''' <summary>
    ''' Setting Checked in code does not raise Click. These setters let other forms update the box
    ''' without showing or closing the companion form again.
    ''' </summary>
    Friend Sub CheckBox_Scedule_Checked(bol_Checked As Boolean)
        CheckBox_Scedule.Checked = bol_Checked
    End Sub

    Friend Sub CheckBox_ToDo_Checked(bol_Checked As Boolean)
        CheckBox_ToDo.Checked = bol_Checked
    End Sub


    ''' <summary>
    ''' Shows the schedule form for today, or closes it and writes Schedule_Visible = 0 under a
    ''' per-version key in HKEY_CURRENT_USER. The key is created if it is missing.
    ''' </summary>
    Private Sub CheckBox_Scedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Scedule.Click
        Dim Reg As RegistryKey

        bol_G_ScreenSaverFusenPictureReDraw = False

        If CheckBox_Scedule.Checked Then
            Form_Schedule.Show(Today)

        Else
            Form_Schedule.Close()

            '次回のスタート時のために位置を記憶
            Reg = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
            If Reg Is Nothing Then Reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
            Reg.SetValue("Schedule_Visible", 0)
            Reg.Close()
        End If
    End Sub

    Private Sub CheckBox_ToDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_ToDo.Click
        Dim Reg As RegistryKey

        bol_G_ScreenSaverFusenPictureReDraw = False

        If CheckBox_ToDo.Checked Then
            Form_ToDo.Show(Today)

        Else
            Form_ToDo.Close()

            '次回のスタート時のために位置を記憶
            Reg = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
            If Reg Is Nothing Then Reg = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
            Reg.SetValue("ToDo_Visible", 0)
            Reg.Close()
        End If

    End Sub

    '----------------------------------------------------------------------
    ' メニュー
    '----------------------------------------------------------------------
    Private Sub Button_NewSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NewSchedule.Click
        Dim locate As Point
        Dim bytApc As Integer

        ' The new-schedule dialog opens 200 pixels right of and below the form's corner, with id 0
        ' and the current time, and only when Check_License returns 1.
        locate = Me.Location

        bol_G_ScreenSaverFusenPictureReDraw = False

        locate.X += 200
        locate.Y += 200

        Call Check_License(bytApc)

        If bytApc = 1 Then
            Dialog_EditSchedule2.ShowDialog(c_int_G_Dialog_Mode_New, _
                                           0, _
                                           Now, locate)

        Else

            Dialog_License.ShowDialog()

        End If
    End Sub

    Private Sub Button_NewToDo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NewToDo.Click
        ' Opens a new to-do for today at the same offset and under the same license check as the
        ' schedule button.
        Dim dat_Day As Date = Today
        Dim int_Title As Integer
        Dim bytApc As Integer, lng_Check As Long
        Dim locate As Point

        locate = Me.Location

        bol_G_ScreenSaverFusenPictureReDraw = False

        locate.X += 200
        locate.Y += 200

        Call Check_License(bytApc)
        If bytApc = 1 Then
            Dialog_EditToDo.ShowDialog(c_int_G_Dialog_Mode_New, 0, _
                                       Today, lng_Check, int_Title, dat_Day, locate)
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    Private Sub RadioButton_Top_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_Top.MouseClick
        bol_G_ScreenSaverFusenPictureReDraw = False

        ' The mode and day count are set before DateChanged because it dispatches on them. The
        ' combined view shows one day, while the schedule and to-do views show seven.
        int_G_DisplayMode = c_int_G_DisplayModeBoth
        int_G_CalMode = 0
        int_DateN = 1
        Call Draw_Cal_img(int_G_CalMode, 1, _
                          dat_G_Cal, _
                          PictureBox_Cal, PBoxCal_img0)

        Call DateChanged(dat_G_Cal)

        ' Called directly so the layout fits the new mode.
        Call Form_Main_Resize(sender, e)


    End Sub

    Private Sub RadioButton_Schedule_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_Schedule.MouseClick

        bol_G_ScreenSaverFusenPictureReDraw = False

        ' Schedule-only view over seven days, rebuilt in the same order as the combined view.
        int_G_DisplayMode = c_int_G_DisplayModeSchedule
        int_G_CalMode = 0
        int_DateN = 7

        Call Draw_Cal_img(int_G_CalMode, 1, _
                          dat_G_Cal, _
                          PictureBox_Cal, PBoxCal_img0)

        Call DateChanged(dat_G_Cal)

        Call Form_Main_Resize(sender, e)

    End Sub

    Private Sub RadioButton_ToDo_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_ToDo.MouseClick

        bol_G_ScreenSaverFusenPictureReDraw = False

        ' To-do-only view over seven days. DateChanged then redraws only the to-do box and its
        ' date scale.
        int_G_DisplayMode = c_int_G_DisplayModeToDo
        int_G_CalMode = 0
        int_DateN = 7
        Call Draw_Cal_img(int_G_CalMode, 1, _
                          dat_G_Cal, _
                          PictureBox_Cal, PBoxCal_img0)

        Call DateChanged(dat_G_Cal)

        Call Form_Main_Resize(sender, e)

    End Sub


End Class
