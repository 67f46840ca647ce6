' Keeps the schedule dialog's controls and its rs_Schedule record in step, and draws two picture
' boxes. Repeat settings move between the record and the check boxes as bit masks:
' Repeat_CheckBox_Set loads the layout and Repeat_CheckBox_To_RS saves the same layout. A
' ten-swatch colour palette and a two-row time bar are each drawn into a form-level bitmap,
' PBox_Color_img or PBox_img, which is disposed and rebuilt on every redraw before the box is
' invalidated. The time bar reads rs_S's start and end times and the CursorStart and CursorEnd
' markers, so Cursor_Init must run before Draw_Cursor. ComboBox_Init fills the time combos so that
' each index equals its value, and ComboBox_DateTime_Set relies on that. A button passes the memo
' and rs_S's settings to Form_Start.Fusen_Create2.
Partial Public Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

#Region "繰り返し"
    ''' <summary>
    ''' Loads the repeat settings of rs into the check boxes, date picker, text box and combo box,
    ''' reading the bit layout that Repeat_CheckBox_To_RS writes. A flag counts as on when it is
    ''' greater than zero. Bits only ever tick boxes: a box whose bit is clear keeps whatever state
    ''' it already had.
    ''' </summary>
    Private Sub Repeat_CheckBox_Set(rs As rs_Schedule)
        '繰り返し・基準日-------------------------------------------------------------
        If rs.SRepeatCheck > 0 Then CheckBox_Repeat.Checked = True Else CheckBox_Repeat.Checked = False
        DateTimePicker_Repeat.Value = rs.RepeatEndDate

        If rs.ARepeatCheck > 0 Then CheckBox_ARepeat.Checked = True Else CheckBox_ARepeat.Checked = False
        TextBox_ARepeat.Text = rs.Cycle
        ' Unit is used directly as an index into the four items that ComboBox_Init adds, so it
        ' must lie between -1 and 3 or the assignment throws.
        ComboBox_ARepeat.SelectedIndex = rs.Unit

        If rs.WeekCheck > 0 Then CheckBox_Week.Checked = True Else CheckBox_Week.Checked = False
        Dim lng_Month, lng_Sun, lng_Mon, lng_Tue, lng_Wed, lng_Thu, lng_Fri, lng_Sat As Long

        ' WeekMonth holds one bit per month, from bit 0 (1) for M1 up to bit 11 (2048) for M12.
        ' For example, 5 = 1 + 4 ticks M1 and M3. Only the exact value 4095, with all twelve bits
        ' set, ticks M0.
        lng_Month = rs.WeekMonth
        If (lng_Month And 1) > 0 Then CheckBox_M1.Checked = True
        If (lng_Month And 2) > 0 Then CheckBox_M2.Checked = True
        If (lng_Month And 4) > 0 Then CheckBox_M3.Checked = True
        If (lng_Month And 8) > 0 Then CheckBox_M4.Checked = True
        If (lng_Month And 16) > 0 Then CheckBox_M5.Checked = True
        If (lng_Month And 32) > 0 Then CheckBox_M6.Checked = True
        If (lng_Month And 64) > 0 Then CheckBox_M7.Checked = True
        If (lng_Month And 128) > 0 Then CheckBox_M8.Checked = True
        If (lng_Month And 256) > 0 Then CheckBox_M9.Checked = True
        If (lng_Month And 512) > 0 Then CheckBox_M10.Checked = True
        If (lng_Month And 1024) > 0 Then CheckBox_M11.Checked = True
        If (lng_Month And 2048) > 0 Then CheckBox_M12.Checked = True
        If lng_Month = 4095 Then CheckBox_M0.Checked = True

        ' Each weekday value uses bits 1, 2, 4, 8 and 16 for its boxes numbered 1 to 5. The box
        ' numbered 0 is ticked only when the value is exactly 31, meaning all five bits are set.
        ' For example, Sun = 10 ticks Sun2 and Sun4.
        lng_Sun = rs.Sun
        If (lng_Sun And 1) > 0 Then CheckBox_Sun1.Checked = True
        If (lng_Sun And 2) > 0 Then CheckBox_Sun2.Checked = True
        If (lng_Sun And 4) > 0 Then CheckBox_Sun3.Checked = True
        If (lng_Sun And 8) > 0 Then CheckBox_Sun4.Checked = True
        If (lng_Sun And 16) > 0 Then CheckBox_Sun5.Checked = True
        If (lng_Sun) = 31 Then CheckBox_Sun0.Checked = True

        lng_Mon = rs.Mon
        If (lng_Mon And 1) > 0 Then CheckBox_Mon1.Checked = True
        If (lng_Mon And 2) > 0 Then CheckBox_Mon2.Checked = True
        If (lng_Mon And 4) > 0 Then CheckBox_Mon3.Checked = True
        If (lng_Mon And 8) > 0 Then CheckBox_Mon4.Checked = True
        If (lng_Mon And 16) > 0 Then CheckBox_Mon5.Checked = True
        If (lng_Mon) = 31 Then CheckBox_Mon0.Checked = True

        lng_Tue = rs.Tue
        If (lng_Tue And 1) > 0 Then CheckBox_Tue1.Checked = True
        If (lng_Tue And 2) > 0 Then CheckBox_Tue2.Checked = True
        If (lng_Tue And 4) > 0 Then CheckBox_Tue3.Checked = True
        If (lng_Tue And 8) > 0 Then CheckBox_Tue4.Checked = True
        If (lng_Tue And 16) > 0 Then CheckBox_Tue5.Checked = True
        If (lng_Tue) = 31 Then CheckBox_Tue0.Checked = True

        lng_Wed = rs.Wed
        If (lng_Wed And 1) > 0 Then CheckBox_Wed1.Checked = True
        If (lng_Wed And 2) > 0 Then CheckBox_Wed2.Checked = True
        If (lng_Wed And 4) > 0 Then CheckBox_Wed3.Checked = True
        If (lng_Wed And 8) > 0 Then CheckBox_Wed4.Checked = True
        If (lng_Wed And 16) > 0 Then CheckBox_Wed5.Checked = True
        If (lng_Wed) = 31 Then CheckBox_Wed0.Checked = True

        lng_Thu = rs.Thu
        If (lng_Thu And 1) > 0 Then CheckBox_Thu1.Checked = True
        If (lng_Thu And 2) > 0 Then CheckBox_Thu2.Checked = True
        If (lng_Thu And 4) > 0 Then CheckBox_Thu3.Checked = True
        If (lng_Thu And 8) > 0 Then CheckBox_Thu4.Checked = True
        If (lng_Thu And 16) > 0 Then CheckBox_Thu5.Checked = True
        If (lng_Thu) = 31 Then CheckBox_Thu0.Checked = True

        lng_Fri = rs.Fri
        If (lng_Fri And 1) > 0 Then CheckBox_Fri1.Checked = True
        If (lng_Fri And 2) > 0 Then CheckBox_Fri2.Checked = True
        If (lng_Fri And 4) > 0 Then CheckBox_Fri3.Checked = True
        If (lng_Fri And 8) > 0 Then CheckBox_Fri4.Checked = True
        If (lng_Fri And 16) > 0 Then CheckBox_Fri5.Checked = True
        If (lng_Fri) = 31 Then CheckBox_Fri0.Checked = True

        lng_Sat = rs.Sat
        If (lng_Sat And 1) > 0 Then CheckBox_Sat1.Checked = True
        If (lng_Sat And 2) > 0 Then CheckBox_Sat2.Checked = True
        If (lng_Sat And 4) > 0 Then CheckBox_Sat3.Checked = True
        If (lng_Sat And 8) > 0 Then CheckBox_Sat4.Checked = True
        If (lng_Sat And 16) > 0 Then CheckBox_Sat5.Checked = True
        If (lng_Sat) = 31 Then CheckBox_Sat0.Checked = True

        '----------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Writes the dialog's repeat controls back into rs and is the inverse of Repeat_CheckBox_Set.
    ''' rs is ByRef, so the changes reach the caller's variable. The M0 box and the day boxes
    ''' numbered 0 are not read; their state is implied when all bits are set.
    ''' </summary>
    Private Sub Repeat_CheckBox_To_RS(ByRef rs As rs_Schedule)
        Dim num As Integer
        Dim lng_Month, lng_Sun, lng_Mon, lng_Tue, lng_Wed, lng_Thu, lng_Fri, lng_Sat As Long
        lng_Month = 0
        lng_Mon = 0
        lng_Thu = 0
        lng_Fri = 0
        lng_Sun = 0
        lng_Tue = 0
        lng_Wed = 0
        lng_Sat = 0
        '繰り返し・基準日-------------------------------------------------------------
        If CheckBox_Repeat.Checked = True Then
            rs.SRepeatCheck = 1
        Else
            rs.SRepeatCheck = 0
        End If
        rs.RepeatEndDate = DateTimePicker_Repeat.Value

        If CheckBox_ARepeat.Checked = True Then
            rs.ARepeatCheck = 1
        Else
            rs.ARepeatCheck = 0
        End If
        ' Val reads the leading number of the text and gives 0 for empty or non-numeric text. So
        ' "", "0" and "-2" all store a Cycle of 1, while "3 days" stores 3.
        num = Val(TextBox_ARepeat.Text)
        If num < 1 Then num = 1
        rs.Cycle = num
        ' SelectedIndex is -1 when nothing is selected, and that value is stored as it is.
        rs.Unit = ComboBox_ARepeat.SelectedIndex
        If CheckBox_Week.Checked = True Then
            rs.WeekCheck = 1
        Else
            rs.WeekCheck = 0
        End If

        ' Each mask starts at 0, and the first box assigns rather than adds, so the result is the
        ' sum of the ticked bits. For example, M1, M2 and M12 give 1 + 2 + 2048 = 2051.
        If CheckBox_M1.Checked = True Then lng_Month = 1
        If CheckBox_M2.Checked = True Then lng_Month = lng_Month + 2
        If CheckBox_M3.Checked = True Then lng_Month = lng_Month + 4
        If CheckBox_M4.Checked = True Then lng_Month = lng_Month + 8
        If CheckBox_M5.Checked = True Then lng_Month = lng_Month + 16
        If CheckBox_M6.Checked = True Then lng_Month = lng_Month + 32
        If CheckBox_M7.Checked = True Then lng_Month = lng_Month + 64
        If CheckBox_M8.Checked = True Then lng_Month = lng_Month + 128
        If CheckBox_M9.Checked = True Then lng_Month = lng_Month + 256
        If CheckBox_M10.Checked = True Then lng_Month = lng_Month + 512
        If CheckBox_M11.Checked = True Then lng_Month = lng_Month + 1024
        If CheckBox_M12.Checked = True Then lng_Month = lng_Month + 2048
        rs.WeekMonth = lng_Month


        ' The day boxes use the same five-bit layout that Repeat_CheckBox_Set reads; for example,
        ' Sun1 and Sun3 ticked give 1 + 4 = 5.
        If CheckBox_Sun1.Checked = True Then lng_Sun = 1
        If CheckBox_Sun2.Checked = True Then lng_Sun = lng_Sun + 2
        If CheckBox_Sun3.Checked = True Then lng_Sun = lng_Sun + 4
        If CheckBox_Sun4.Checked = True Then lng_Sun = lng_Sun + 8
        If CheckBox_Sun5.Checked = True Then lng_Sun = lng_Sun + 16
        rs.Sun = lng_Sun

        If CheckBox_Mon1.Checked = True Then lng_Mon = 1
        If CheckBox_Mon2.Checked = True Then lng_Mon = lng_Mon + 2
        If CheckBox_Mon3.Checked = True Then lng_Mon = lng_Mon + 4
        If CheckBox_Mon4.Checked = True Then lng_Mon = lng_Mon + 8
        If CheckBox_Mon5.Checked = True Then lng_Mon = lng_Mon + 16
        rs.Mon = lng_Mon

        If CheckBox_Tue1.Checked = True Then lng_Tue = 1
        If CheckBox_Tue2.Checked = True Then lng_Tue = lng_Tue + 2
        If CheckBox_Tue3.Checked = True Then lng_Tue = lng_Tue + 4
        If CheckBox_Tue4.Checked = True Then lng_Tue = lng_Tue + 8
        If CheckBox_Tue5.Checked = True Then lng_Tue = lng_Tue + 16
        rs.Tue = lng_Tue

        If CheckBox_Wed1.Checked = True Then lng_Wed = 1
        If CheckBox_Wed2.Checked = True Then lng_Wed = lng_Wed + 2
        If CheckBox_Wed3.Checked = True Then lng_Wed = lng_Wed + 4
        If CheckBox_Wed4.Checked = True Then lng_Wed = lng_Wed + 8
        If CheckBox_Wed5.Checked = True Then lng_Wed = lng_Wed + 16
        rs.Wed = lng_Wed

        If CheckBox_Thu1.Checked = True Then lng_Thu = 1
        If CheckBox_Thu2.Checked = True Then lng_Thu = lng_Thu + 2
        If CheckBox_Thu3.Checked = True Then lng_Thu = lng_Thu + 4
        If CheckBox_Thu4.Checked = True Then lng_Thu = lng_Thu + 8
        If CheckBox_Thu5.Checked = True Then lng_Thu = lng_Thu + 16
        rs.Thu = lng_Thu

        If CheckBox_Fri1.Checked = True Then lng_Fri = 1
        If CheckBox_Fri2.Checked = True Then lng_Fri = lng_Fri + 2
        If CheckBox_Fri3.Checked = True Then lng_Fri = lng_Fri + 4
        If CheckBox_Fri4.Checked = True Then lng_Fri = lng_Fri + 8
        If CheckBox_Fri5.Checked = True Then lng_Fri = lng_Fri + 16
        rs.Fri = lng_Fri

        If CheckBox_Sat1.Checked = True Then lng_Sat = 1
        If CheckBox_Sat2.Checked = True Then lng_Sat = lng_Sat + 2
        If CheckBox_Sat3.Checked = True Then lng_Sat = lng_Sat + 4
        If CheckBox_Sat4.Checked = True Then lng_Sat = lng_Sat + 8
        If CheckBox_Sat5.Checked = True Then lng_Sat = lng_Sat + 16
        rs.Sat = lng_Sat

        '----------------------------------------------------------------------------
    End Sub
#End Region

#Region "予定色の設定(PictureBox)"
    ''' <summary>
    ''' Draws the ten colours col_BC(0) to col_BC(9) as a grid of two rows and five columns into
    ''' PBox_Color_img, disposing the previous bitmap, then invalidates PBox. col_B picks the swatch
    ''' framed in blue, matched on R, G and B only. N is the grid index framed in gray, and -1
    ''' frames none. The bitmap takes PBox's current size.
    ''' </summary>
    Private Sub Draw_ColorPalet(ByVal PBox As PictureBox, ByVal col_B As Color, ByVal N As Integer)
        If PBox_Color_img IsNot Nothing Then PBox_Color_img.Dispose()
        PBox_Color_img = New Bitmap(PBox.Width, PBox.Height)
        Dim g As Graphics = Graphics.FromImage(PBox_Color_img)
        ' The cells share the bitmap less a 4 px margin. For example, a 104 x 54 box gives 20 x 25
        ' cells: swatch i = 1, j = 0 fills 14 x 19 from (24, 4), and its frame starts 2 px further
        ' out at (22, 2).
        Dim w1 As Single = (PBox_Color_img.Width - 4) / 5
        Dim h1 As Single = (PBox_Color_img.Height - 4) / 2
        Dim col As Color
        Dim i, j, num As Integer
        num = 0
        For j = 0 To 1
            For i = 0 To 4
                ' The swatch is painted with col_BC(num) after Color_Tran, while the blue test
                ' below compares the untransformed col_BC(num).
                Color_Tran(col_BC(num), col)
                Dim br As New SolidBrush(col)
                g.FillRectangle(br, i * w1 + 4, j * h1 + 4, Int(w1 - 6), Int(h1 - 6))
                br.Dispose()
                If col_BC(num).R = col_B.R And col_BC(num).G = col_B.G And col_BC(num).B = col_B.B Then
                    g.DrawRectangle(Pens.Blue, i * w1 + 2, j * h1 + 2, Int(w1 - 2), Int(h1 - 2))
                End If
                ' The gray frame is drawn after the blue one over the same rectangle, so a swatch
                ' that is both selected and hovered shows gray.
                If num = N Then
                    g.DrawRectangle(Pens.Gray, i * w1 + 2, j * h1 + 2, Int(w1 - 2), Int(h1 - 2))
                End If
                num = num + 1
            Next
        Next
        g.Dispose()
        PBox.Invalidate() 'ペイントを再描画
    End Sub

    ''' <summary>
    ''' Hit-tests the click against the grid that Draw_ColorPalet drew, stores the chosen colour in
    ''' rs_S.BackColor, tints the memo box and redraws. PBox_Color_img must already exist, because
    ''' the cell size is read from it.
    ''' </summary>
    Private Sub PictureBox_Color_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox_Color.MouseClick
        Dim col As Color
        Dim i, j, num As Integer
        Dim w1 As Single = (PBox_Color_img.Width - 4) / 5
        Dim h1 As Single = (PBox_Color_img.Height - 4) / 2
        ' Dividing by the cell size and clamping to 0..4 and 0..1 gives the column and row, so
        ' clicks on the margin or past the edge fall on the nearest cell. With 20 x 25 cells, a
        ' click at (45, 30) gives i 2, j 1 and index 2 + 1 * 5 = 7.
        i = Int(e.X / w1)
        j = Int(e.Y / h1)
        If i < 0 Then i = 0
        If i > 4 Then i = 4
        If j < 0 Then j = 0
        If j > 1 Then j = 1
        num = i + j * 5
        rs_S.BackColor = col_BC(num)
        ' The memo background is col_BC(num) passed through Color_Tran twice, one pass more than
        ' the swatch colour drawn in the palette.
        Color_Tran(col_BC(num), col)
        Color_Tran(col, col)
        TextBox_Memo.BackColor = col
        ' Passing num frames the clicked cell in gray as well as blue, since it is still under the
        ' pointer.
        Draw_ColorPalet(PictureBox_Color, rs_S.BackColor, num)
    End Sub

    Private Sub PictureBox_Color_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox_Color.MouseLeave
        ' Index -1 matches no cell, so only the blue frame of the current colour remains.
        Draw_ColorPalet(PictureBox_Color, rs_S.BackColor, -1)
    End Sub

    ''' <summary>
    ''' Uses the same clamped hit test as the click handler and redraws the whole palette on every
    ''' move to frame the cell under the pointer. rs_S.BackColor is left unchanged.
    ''' </summary>
    Private Sub PictureBox_Color_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox_Color.MouseMove
        Dim num, i, j As Integer
        Dim w1 As Single = (PBox_Color_img.Width - 4) / 5
        Dim h1 As Single = (PBox_Color_img.Height - 4) / 2
        i = Int(e.X / w1)
        j = Int(e.Y / h1)
        If i < 0 Then i = 0
        If i > 4 Then i = 4
        If j < 0 Then j = 0
        If j > 1 Then j = 1
        num = i + j * 5
        Draw_ColorPalet(PictureBox_Color, rs_S.BackColor, num)

    End Sub
#End Region

#Region "カーソル表示(PictureBox)"
    ''' <summary>
    ''' Draws into PBox_img a two-row 24-hour bar, the upper row for dat_P and the lower row for the
    ''' next day. It then draws rs_S's yellow span and the two labelled markers. Along the way it
    ''' updates the markers' X, CursorEnd.Y, both labels, and the CursorBody0 and CursorBody1
    ''' rectangles of the span. DX and DY of both markers, and CursorStart.Y, must be set
    ''' beforehand, as Cursor_Init does.
    ''' </summary>
    Private Sub Draw_Cursor(ByVal PBox As PictureBox, ByVal dat_P As Date)
        If PBox_img IsNot Nothing Then PBox_img.Dispose()
        PBox_img = New Bitmap(PBox.Width, PBox.Height)
        Dim g As Graphics = Graphics.FromImage(PBox_img)
        Dim col As Color
        Dim ft As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim i, hour, minute, xw, x0, y0, w1, h0 As Integer
        x0 = CursorStart.DX
        ' With DY 14 the upper row starts at y 18, and the lower row sits 24 px further down. That
        ' leaves a 14 px gap for the hour numbers drawn at y0 + h0 + 2.
        y0 = CursorStart.DY + 4
        ' The bar leaves room for both marker boxes plus a 4 px margin. For example, a 604 px box
        ' with DX 60 for each marker gives w1 480 and sng_HourWidth 20 px per hour.
        w1 = PBox_img.Width - CursorStart.DX - CursorEnd.DX - 4
        h0 = 10
        Dim sng_HourWidth As Single = w1 / 24
        g.FillRectangle(Brushes.LightGreen, x0, y0, w1, h0)
        g.FillRectangle(Brushes.LightGreen, x0, y0 + h0 + 14, w1, h0)
        '枠の日付
        Dim str1 As String = Strings.Right("0" & (dat_P.Month), 2) & "月" & Strings.Right("0" & dat_P.Day, 2) & "日"
        Dim str2 As String = Strings.Right("0" & (dat_P.AddDays(1).Month), 2) & "月" & Strings.Right("0" & dat_P.AddDays(1).Day, 2) & "日"

        g.DrawString(str1, ft, Brushes.Black, 4, y0)
        g.DrawString(str2, ft, Brushes.Black, 4, y0 + h0 + 14)
        '目盛
        For i = 0 To 24
            xw = sng_HourWidth * i + x0
            g.DrawString(CStr(i), ft, Brushes.Black, xw, y0 + h0 + 2)
        Next
        '------------------------------------
        hour = rs_S.StartTime.Hour
        minute = rs_S.StartTime.Minute
        ' CursorStart.X has no x0 added because the start marker box is DX wide and its right edge
        ' at X + DX, where DX equals x0, is the start time. The end marker box starts at its time
        ' instead. For example, with DX 60 and sng_HourWidth 20, 09:30 gives X 190 and a time
        ' line at 250.
        CursorStart.X = (hour + minute / 60) * sng_HourWidth
        ' The start label takes its day from dat_P, whereas the end label takes its day from
        ' rs_S.EndTime.
        CursorStart.str_Time = Strings.Right("0" & dat_P.Day, 2) & "日 " & Strings.Right("0" & hour, 2) & ":" & Strings.Right("0" & minute, 2)
        hour = rs_S.EndTime.Hour
        minute = rs_S.EndTime.Minute
        ' Unlike the start marker, the end marker's left edge is its time, so x0 is added. With x0
        ' 60 and 20 px per hour, 17:00 gives X 400.
        CursorEnd.X = (hour + minute / 60) * sng_HourWidth + x0
        ' Any end date later than the start date, not only the next day, selects the two-row
        ' layout. The end marker then moves below the lower row: with CursorStart.Y 2, h0 10 and
        ' DY 14, Y is 2 + 20 + 28 + 4 = 54, just under the lower row, which ends at 52.
        If rs_S.StartTime.Date < (rs_S.EndTime.Date) Then
            CursorEnd.Y = CursorStart.Y + h0 * 2 + CursorEnd.DY * 2 + 4
        Else
            CursorEnd.Y = CursorStart.Y
        End If
        CursorEnd.str_Time = Strings.Right("0" & rs_S.EndTime.Day, 2) & "日 " & Strings.Right("0" & rs_S.EndTime.Hour, 2) & ":" & Strings.Right("0" & rs_S.EndTime.Minute, 2)
        '----------------------------------------
        col = Color.Yellow
        Dim br As New SolidBrush(col)
        ' Across midnight, the upper piece runs from the start line to the row's right edge,
        ' because X + DX + (w1 - X) = x0 + w1. The lower piece runs from x0 to the end time. For
        ' 09:30 to 17:00 the next day, that is 250 to 540 on top and 60 to 400 below.
        If rs_S.StartTime.Date < (rs_S.EndTime.Date) Then
            g.FillRectangle(br, CursorStart.X + CursorStart.DX, y0, w1 - CursorStart.X, h0 + 1)
            CursorBody0.X = CursorStart.X + CursorStart.DX
            CursorBody0.Y = y0
            CursorBody0.DX = w1 - CursorStart.X
            CursorBody0.DY = h0 + 1
            g.FillRectangle(br, x0, y0 + h0 + 14, CursorEnd.X - x0, h0 + 1)
            CursorBody1.X = x0
            CursorBody1.Y = y0 + h0 + 14
            CursorBody1.DX = CursorEnd.X - x0
            CursorBody1.DY = h0 + 1
        Else
            ' On a single day the width is the end line minus the start line: 400 - 190 - 60 = 150
            ' px, which is 7.5 hours at 20 px per hour.
            g.FillRectangle(br, CursorStart.X + CursorStart.DX, y0, CursorEnd.X - CursorStart.X - CursorStart.DX, h0 + 1)
            CursorBody0.X = CursorStart.X + CursorStart.DX
            CursorBody0.Y = y0
            CursorBody0.DX = CursorEnd.X - CursorStart.X - CursorStart.DX
            CursorBody0.DY = h0 + 1
            ' CursorBody1 is zeroed so that no lower piece from an earlier two-row draw remains.
            CursorBody1.X = 0
            CursorBody1.Y = 0
            CursorBody1.DX = 0
            CursorBody1.DY = 0
        End If

        g.DrawRectangle(Pens.Gray, x0, y0, w1, h0)
        g.DrawRectangle(Pens.Gray, x0, y0 + h0 + 14, w1, h0)
        '破線
        For i = 0 To 24
            xw = sng_HourWidth * i + x0
            g.DrawLine(Pens.Gray, xw, y0, xw, y0 + h0 * 2 + 14)
        Next

        'カーソル(開始)
        g.FillRectangle(Brushes.MistyRose, CursorStart.X, CursorStart.Y, CursorStart.DX, CursorStart.DY)
        g.DrawRectangle(Pens.Red, CursorStart.X, CursorStart.Y, CursorStart.DX, CursorStart.DY)
        ' The vertical line at the marker's right edge marks the start time and reaches the bottom
        ' of the upper row.
        g.DrawLine(Pens.Red, CursorStart.X + CursorStart.DX, CursorStart.Y, CursorStart.X + CursorStart.DX, y0 + h0)
        g.DrawString(CursorStart.str_Time, ft, Brushes.Black, CursorStart.X + 2, CursorStart.Y + 2)

        'カーソル(終了)
        g.FillRectangle(Brushes.LightBlue, CursorEnd.X, CursorEnd.Y, CursorEnd.DX, CursorEnd.DY)
        g.DrawRectangle(Pens.Blue, CursorEnd.X, CursorEnd.Y, CursorEnd.DX, CursorEnd.DY)
        ' On a later end date, the end line runs from the marker up to the top of the lower row.
        ' Otherwise it runs down to the bottom of the upper row.
        If rs_S.StartTime.Date < (rs_S.EndTime.Date) Then
            g.DrawLine(Pens.Blue, CursorEnd.X, CursorEnd.Y, CursorEnd.X, y0 + h0 + 14)
        Else
            g.DrawLine(Pens.Blue, CursorEnd.X, CursorEnd.Y, CursorEnd.X, y0 + h0)
        End If
        g.DrawString(CursorEnd.str_Time, ft, Brushes.Black, CursorEnd.X + 2, CursorEnd.Y + 2)

        ' Only the graphics, font and brush created here are disposed; the members of Pens and
        ' Brushes are shared system objects.
        g.Dispose()
        ft.Dispose()
        br.Dispose()
        PBox.Invalidate() 'ペイントを再描画
    End Sub

    ''' <summary>
    ''' Paints the cached bitmap. Until Draw_Cursor has run there is nothing to draw, and the box
    ''' stays blank.
    ''' </summary>
    Private Sub PictureBox_TrackBar_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_TrackBar.Paint
        If PBox_img IsNot Nothing Then e.Graphics.DrawImage(PBox_img, 0, 0, PBox_img.Width, PBox_img.Height)
    End Sub

    ''' <summary>
    ''' Sets both markers to 60 x 14 and sets the Y of the start row, which Draw_Cursor builds its
    ''' layout from. The next Draw_Cursor call replaces both X values and CursorEnd.Y.
    ''' </summary>
    Private Sub Cursor_Init()
        CursorStart.X = 100
        CursorStart.Y = 2
        CursorStart.DX = 60
        CursorStart.DY = 14
        CursorStart.str_Time = ""
        CursorEnd.X = 300
        CursorEnd.Y = 2
        CursorEnd.DX = 60
        CursorEnd.DY = 14
        CursorEnd.str_Time = ""
    End Sub
#End Region

#Region "ComboBox操作"
    ''' <summary>
    ''' Fills the time combos so that each item's index equals its value: 0 to 23 for hours and 0 to
    ''' 59 for minutes. bol_ComboBox stays True for the whole method, covering every Items and
    ''' SelectedIndex change made here.
    ''' </summary>
    Private Sub ComboBox_Init()
        Dim i As Long
        bol_ComboBox = True
        ComboBox_StartHour.Items.Clear()
        For i = 0 To 23
            ComboBox_StartHour.Items.Add(Strings.Right("0" & i, 2))
        Next i
        ComboBox_StartHour.SelectedIndex = 0
        ComboBox_StartHour.DropDownHeight = 300

        ComboBox_StartMinute.Items.Clear()
        For i = 0 To 59
            ComboBox_StartMinute.Items.Add(Strings.Right("0" & i, 2))
        Next i
        ComboBox_StartMinute.SelectedIndex = 0
        ComboBox_StartMinute.DropDownHeight = 400

        ' End day has two items: index 0 for the start day and index 1 for the following day.
        ComboBox_EndDay.Items.Clear()
        ComboBox_EndDay.Items.Add("当日")
        ComboBox_EndDay.Items.Add("翌日")
        ComboBox_EndDay.SelectedIndex = 0

        ComboBox_EndHour.Items.Clear()
        For i = 0 To 23
            ComboBox_EndHour.Items.Add(Strings.Right("0" & i, 2))
        Next i
        ComboBox_EndHour.SelectedIndex = 0

        ComboBox_EndMinute.Items.Clear()
        For i = 0 To 59
            ComboBox_EndMinute.Items.Add(Strings.Right("0" & i, 2))
        Next i
        ComboBox_EndMinute.SelectedIndex = 0

        ' The four repeat units are indexed 0 to 3 in the order day, week, month, year, and that
        ' index is the value stored in rs.Unit.
        ComboBox_ARepeat.Items.Clear()
        ComboBox_ARepeat.Items.Add("日ごとにくり返し")
        ComboBox_ARepeat.Items.Add("週ごとにくり返し")
        ComboBox_ARepeat.Items.Add("月ごとにくり返し")
        ComboBox_ARepeat.Items.Add("年ごとにくり返し")
        ComboBox_ARepeat.SelectedIndex = 0

        bol_ComboBox = False
    End Sub

    ''' <summary>
    ''' Shows rs_S's times in the combos under the same bol_ComboBox guard as ComboBox_Init.
    ''' ComboBox_Init must have filled the combos first, or these index assignments throw. For
    ''' example, 23:45 selects hour index 23 and minute index 45.
    ''' </summary>
    Private Sub ComboBox_DateTime_Set()
        bol_ComboBox = True
        ComboBox_StartHour.SelectedIndex = rs_S.StartTime.Hour
        ComboBox_StartMinute.SelectedIndex = rs_S.StartTime.Minute
        ComboBox_EndHour.SelectedIndex = rs_S.EndTime.Hour
        ComboBox_EndMinute.SelectedIndex = rs_S.EndTime.Minute
        ' Any end on a later date, even several days later, selects index 1.
        If rs_S.StartTime.Date = rs_S.EndTime.Date Then
            ComboBox_EndDay.SelectedIndex = 0
        Else
            ComboBox_EndDay.SelectedIndex = 1
        End If

        bol_ComboBox = False
    End Sub

#End Region

#Region "付箋の表示"
    ''' <summary>
    ''' Passes the trimmed memo, the start time, the colour and the positions of rs_S to
    ''' Form_Start.Fusen_Create2, then records lng_G_Fusen_ID in rs_S.Fusen_ID. bol_Fusen keeps a
    ''' second click from creating another window.
    ''' </summary>
    Private Sub Button_Fusen_MouseClick(sender As Object, e As MouseEventArgs) Handles Button_Fusen.MouseClick
        'メモの内容を表示する付箋ウィンドウを作成
        Dim str_Memo, str_date As String
        Dim bac As Color
        Dim dat As Date
        Dim pt, pfs As Point, num As Long
        str_Memo = Trim(TextBox_Memo.Text)

        '付箋のチェックを強制
        If CheckBox_FusenSet.Checked = False Then
            ' The sound and reset boxes are ticked only when FusenSet was unticked, and FusenSet
            ' is always ticked from here on.
            CheckBox_FusenSet.Checked = True
            CheckBox_FusenSound.Checked = True
            CheckBox_FusenReset.Checked = True
        End If
        dat = rs_S.StartTime
        ' dat.Date carries a midnight time, so concatenating it yields only the date, in the
        ' current culture's short format. The hour and minute are then appended, padded to two
        ' digits, such as 09:05.
        str_date = dat.Date & " " & Strings.Right("0" & dat.Hour, 2) & ":" & Strings.Right("0" & dat.Minute, 2)
        ' A negative FPoint.X is treated as no stored position. The window is then placed at the
        ' dialog's DesktopLocation offset by the button's Left and Top, plus 50 px down.
        If rs_S.FPoint.X < 0 Then
            pt.X = DesktopLocation.X + Button_Fusen.Left
            pt.Y = DesktopLocation.Y + Button_Fusen.Top + 50
        Else
            pt = rs_S.FPoint
        End If
        pfs = rs_S.FSPoint
        bac = rs_S.BackColor

        ' After the forcing above this test always passes, so bol_Fusen alone decides whether a
        ' window is created.
        If CheckBox_FusenSet.Checked = True Then
            If bol_Fusen = False Then
                ' num starts at 0 and is passed both here and to Fusen_TopMost.
                Form_Start.Fusen_Create2(1, 0, 0, 0, lng_G_Fusen_ID, num, str_date, str_Memo, bac, pt, pfs, True, 0)
                rs_S.Fusen_ID = lng_G_Fusen_ID
                Form_Start.Fusen_TopMost(num)
                bol_Fusen = True
            End If
        End If

    End Sub
#End Region

End Class
