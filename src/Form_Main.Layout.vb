Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports Microsoft.VisualBasic

Partial Public Class Form_Main
	Inherits System.Windows.Forms.Form
#Region "フォーム内変数定義"

#End Region
#Region "フォーム内処理 : Private "
    Private Sub Set_ToDoBox(ByVal dat_P As Date, ByVal dSet As DataSet, ByRef ToDoBox As St_ToDoBox, _
                   ByVal PBox As PictureBox, ByVal int_NDate As Integer)
        Dim dat_T, dat_BD, dat_S As Date
        Dim lng_Idx, lng_I, lng_Count As Long
        Dim int_I, int_J, int_S, int_P As Integer
        Dim int_WH As Integer
        Dim int_width As Integer
        Dim str_Pri As String

        int_WH = int_G_TimePitch * 24 + 20                                      'Picture Height 計算
        int_width = PBox.Width
        lng_Count = dSet.Tables("t_ScheduleScope").Rows.Count - 1

        'First Pass: Count Schedule_ID No.
        dat_T = dat_P.Date
        lng_Idx = 0
        For int_I = 1 To int_NDate
            For lng_I = 0 To lng_Count
                int_S = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDo_Mode") > 0 Then
                    dat_S = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    If dat_S.Date = dat_T.Date Then                                             'Same Day => OK
                        int_S = 1
                    End If
                End If
                lng_Idx = lng_Idx + int_S
            Next lng_I
            dat_T = dat_T.AddDays(1)
        Next int_I
        ' The count from the first pass must equal the number of entries written below, so both
        ' passes have to keep identical match conditions.
        ToDoBox.Initialize(lng_Idx)

        'Second Pass: Get Schedule_ID detail
        dat_BD = dat_P.Date
        lng_Idx = 0
        dat_T = dat_P.Date
        For int_I = 1 To int_NDate
            For lng_I = 0 To lng_Count
                int_S = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDo_Mode") > 0 Then
                    dat_S = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    If dat_S.Date = dat_T.Date Then                                             'Same Day => OK
                        int_S = 1
                    End If
                End If
                If int_S = 1 Then
                    ToDoBox.lng_Schedule_ID(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("Schedule_ID")
                    ToDoBox.lng_Schedule_Unit_ID(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("Unit_ID")
                    ToDoBox.lng_Display_Order(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("Display_Order")
                    ToDoBox.int_SRepeatCheck(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SRepeatCheck")
                    ToDoBox.int_ToDo_Check(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDo_Check")
                    ToDoBox.int_SPriority(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SPriority")
                    int_P = ToDoBox.int_SPriority(lng_Idx)
                    ' Maps the priority value to a two-character prefix for the display text, with
                    ' blanks when it matches none of the four constants. For example, a PriorityB
                    ' row with memo "Call" becomes "B Call".
                    Select Case int_P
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
                    ToDoBox.dat_Date(lng_Idx) = dat_T
                    ToDoBox.dat_BaseDate(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDoBaseDate")
                    ToDoBox.dat_Start(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    ToDoBox.dat_End(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("EndTime")
                    ' A base date earlier than the start date marks an item carried over from that
                    ' day. Its text gets the original date plus "より繰越" and a line break before the
                    ' memo.
                    If ToDoBox.dat_BaseDate(lng_Idx).Date < ToDoBox.dat_Start(lng_Idx).Date Then                  '繰越ToDoか？
                        ToDoBox.str_Text(lng_Idx) = str_Pri & " " & ToDoBox.dat_BaseDate(lng_Idx).Date & "より繰越" & vbCrLf & dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SMemo")
                    Else
                        ToDoBox.str_Text(lng_Idx) = str_Pri & dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SMemo")
                    End If
                    ' BackColor is stored as a Win32 color integer, so it is converted to a .NET
                    ' Color here.
                    ToDoBox.col_Back(lng_Idx) = System.Drawing.ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("BackColor"))
                    ToDoBox.int_Pos(lng_Idx) = 1
                    ToDoBox.int_Len(lng_Idx) = 1
                    ToDoBox.int_Ovn(lng_Idx) = 1
                    lng_Idx = lng_Idx + 1
                End If
            Next lng_I
            dat_T = dat_T.AddDays(1)
        Next int_I
    End Sub

    Private Sub Set_ScheduleBox(ByVal dat_P As Date, ByVal dSet As DataSet, ByRef ScBox As St_ScheduleBox, _
                   ByVal PBox As PictureBox, ByVal int_NDate As Integer)

        Dim int_J, int_WH As Integer
        Dim dat_S, dat_E, dat_T, dat_D As Date
        Dim lng_I, lng_Idx, lng_Count, lng_Y, lng_YE, lng_X, lng_Ovn As Long
        Dim flt_SH, flt_EH, flt_Unit, flt_W, flt_XP As Single
        Dim str_Pri As String
        Dim int_S, int_P, int_wid As Integer

        int_WH = int_G_TimePitch * 24 + 20                                      'Picture Height 計算
        int_wid = PBox.Width
        lng_Count = dSet.Tables("t_ScheduleScope").Rows.Count - 1

        'First Pass: Count Schedule_ID No.
        dat_T = dat_P
        lng_Idx = 0
        For int_J = 1 To int_NDate
            For lng_I = 0 To lng_Count
                int_S = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDo_Mode") = 0 Then
                    dat_S = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    dat_E = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("EndTime")
                    ' A row belongs to the day [dat_T, dat_T+1) if it starts inside it, ends
                    ' inside it (end exactly at midnight counts for the earlier day), or covers
                    ' the whole day. For example, 22:00 Mon to 02:00 Wed matches Mon by start, Tue
                    ' by covering, and Wed by end.
                    If dat_T <= dat_S And dat_S < dat_T.AddDays(1) Then int_S = 1       'Same Day => OK
                    If dat_T < dat_E And dat_E <= dat_T.AddDays(1) Then int_S = 1       'Same Day => OK
                    If dat_S < dat_T And dat_T.AddDays(1) < dat_E Then int_S = 1        'Same Day => OK
                End If
                lng_Idx = lng_Idx + int_S
            Next lng_I
            dat_T = dat_T.AddDays(1)
        Next int_J
        ' As in Set_ToDoBox, this count must match the entries the second pass writes.
        ScBox.Initialize(lng_Idx)

        'Second Pass: Get Schedule_ID detail
        flt_Unit = (int_WH - 20) / 24                                           '１時間のドット数               : 19px = ( Picture Height - 20 ) / 24
        ' Example: width 816, lng_G_ScaleWidth 50 and 5 days give (816 - 50 - 16) / 5 = 150 px per
        ' day column.
        flt_W = (int_wid - lng_G_ScaleWidth - 16) / int_NDate                   '１日の幅 flt_W px              : ScrollBar分（v16）の幅を引く必要あり
        dat_D = dat_P                                                           '表示開始日付をセット（内部基準日付）
        lng_Idx = 0
        dat_T = dat_P
        For int_J = 1 To int_NDate
            For lng_I = 0 To lng_Count
                int_S = 0
                If dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("ToDo_Mode") = 0 Then
                    dat_S = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    dat_E = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("EndTime")
                    If dat_T <= dat_S And dat_S < dat_T.AddDays(1) Then int_S = 1       'Same Day => OK
                    If dat_T < dat_E And dat_E <= dat_T.AddDays(1) Then int_S = 1       'Same Day => OK
                    If dat_S < dat_T And dat_T.AddDays(1) < dat_E Then int_S = 1        'Same Day => OK
                End If
                If int_S = 1 Then
                    ScBox.lng_Schedule_ID(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("Schedule_ID")
                    ScBox.lng_Schedule_Unit_ID(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("Unit_ID")
                    ScBox.int_SRepeatCheck(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SRepeatCheck")
                    ScBox.dat_Date(lng_Idx) = dat_T
                    ScBox.dat_Start(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("StartTime")
                    ScBox.dat_End(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("EndTime")
                    ScBox.str_Text(lng_Idx) = dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("SMemo")
                    ScBox.col_Back(lng_Idx) = System.Drawing.ColorTranslator.FromWin32(dSet.Tables("t_ScheduleScope").Rows(lng_I).Item("BackColor"))
                    ScBox.int_Pos(lng_Idx) = 1
                    ScBox.int_Len(lng_Idx) = 1
                    ScBox.int_Ovn(lng_Idx) = 1
                    lng_Idx = lng_Idx + 1
                End If
            Next lng_I
            dat_T = dat_T.AddDays(1)
        Next int_J

        'Third Pass: Make ovn flag
        Dim ary_ovn(0 To 1000) As Integer
        Dim lng_J, lng_K As Long
        ' Entry 0 keeps position 1 and count 1 from the second pass. Each later entry looks only
        ' at earlier ones to find a free column.
        For lng_I = 1 To lng_Idx
            lng_K = 0
            Do
                ' The whole occupancy table is cleared before each entry, because it records only
                ' columns taken by entries overlapping the current one.
                ary_ovn(lng_K) = 0
                lng_K = lng_K + 1
            Loop Until lng_K > 1000
            int_S = 1
            ' An earlier entry on the same day overlaps when it starts no later than this one and
            ' ends after this one starts. Its column is marked taken, and int_S counts this entry
            ' plus its overlaps.
            For lng_J = 0 To lng_I - 1
                If ScBox.dat_Date(lng_J) = ScBox.dat_Date(lng_I) _
                          And ScBox.dat_Start(lng_J) <= ScBox.dat_Start(lng_I) And ScBox.dat_Start(lng_I) < ScBox.dat_End(lng_J) Then
                    lng_K = ScBox.int_Pos(lng_J)
                    ' The cap keeps the index inside ary_ovn.
                    If lng_K > 1000 Then lng_K = 1000
                    ary_ovn(lng_K) = 1
                    int_S = int_S + 1
                End If
            Next lng_J
            ScBox.int_Ovn(lng_I) = int_S
            lng_K = 1
            ' Takes the lowest free column from 1 upward. Example: A 9:00-11:00, B 9:30-10:00, C
            ' 10:00-10:30 gives A column 1, B column 2, and C column 2, because B has ended at
            ' 10:00.
            Do Until ary_ovn(lng_K) = 0 Or lng_K = 1000
                lng_K = lng_K + 1
            Loop
            ScBox.int_Pos(lng_I) = lng_K
            ScBox.int_Len(lng_I) = 1
            ' Spreads the larger overlap count between this entry and each overlapping earlier
            ' entry, so both get the same width divisor.
            For lng_J = 0 To lng_I - 1
                If ScBox.dat_Date(lng_J) = ScBox.dat_Date(lng_I) _
                          And ScBox.dat_Start(lng_J) <= ScBox.dat_Start(lng_I) And ScBox.dat_Start(lng_I) < ScBox.dat_End(lng_J) Then
                    If ScBox.int_Ovn(lng_J) < int_S Then ScBox.int_Ovn(lng_J) = int_S
                    If ScBox.int_Ovn(lng_J) > int_S Then ScBox.int_Ovn(lng_I) = ScBox.int_Ovn(lng_J)
                End If
            Next lng_J
        Next lng_I

        'Fourth Pass: Re-calc int_Ovn
        For lng_I = lng_Idx To 1 Step -1
            ' Walks backwards and checks overlaps in both directions against every other entry,
            ' pushing raised counts back to entries earlier in the list.
            int_S = ScBox.int_Ovn(lng_I)
            For lng_J = 0 To lng_Idx
                ' Unlike the third pass, lng_J runs over all entries, including ones after lng_I.
                If lng_I <> lng_J _
                          AndAlso (ScBox.dat_Date(lng_J) = ScBox.dat_Date(lng_I) _
                          And ScBox.dat_Start(lng_J) <= ScBox.dat_Start(lng_I) And ScBox.dat_Start(lng_I) < ScBox.dat_End(lng_J)) Then
                    If ScBox.int_Ovn(lng_J) < int_S Then ScBox.int_Ovn(lng_J) = int_S
                    If ScBox.int_Ovn(lng_J) > int_S Then ScBox.int_Ovn(lng_I) = ScBox.int_Ovn(lng_J)
                End If
            Next lng_J
        Next lng_I

        'Fifth Pass: calc X, Y ,DX ,DY
        dat_T = dat_P                                                           '表示開始日付をセット（内部基準日付）
        ' Only entries tagged with the current day window get rectangles for that day's column.
        For int_J = 1 To int_NDate
            For lng_I = 0 To lng_Idx
                If dat_T = ScBox.dat_Date(lng_I) Then
                    ' An entry that began before this day is drawn from the top of the day (hour
                    ' 0). One that runs past midnight is drawn to hour 24.
                    If ScBox.dat_Start(lng_I) < dat_T Then
                        flt_SH = 0
                    Else
                        flt_SH = ScBox.dat_Start(lng_I).Hour + ScBox.dat_Start(lng_I).Minute / 60
                    End If
                    If dat_T.AddDays(1) <= ScBox.dat_End(lng_I) Then
                        flt_EH = 24
                    Else
                        flt_EH = ScBox.dat_End(lng_I).Hour + ScBox.dat_End(lng_I).Minute / 60
                    End If
                    ' 18 is the top margin of the timeline bitmap. With pitch 19, 9:30 gives 19 *
                    ' 9.5 + 18 = 198.5, which rounds to 198.
                    lng_Y = flt_Unit * flt_SH + 18                              '19px + Px * 19
                    ' With pitch 19, 9:00 to 11:00 gives Y 189 and YE 227, so DY is 38 px.
                    lng_YE = flt_Unit * flt_EH + 18
                    ' The day column is split evenly by the overlap count, so entries sharing a
                    ' count share the width.
                    flt_XP = flt_W / ScBox.int_Ovn(lng_I)                       'flt_XP px / Ovn
                    ' Example: flt_W 150, count 2, position 2 on day 3, scale width 50 gives X =
                    ' 50 + 75 + 300 = 425 and DX = 75.
                    ScBox.int_X(lng_I) = lng_G_ScaleWidth + _
                                   flt_XP * (ScBox.int_Pos(lng_I) - 1) + flt_W * (int_J - 1)
                    'X 位置
                    ScBox.int_Y(lng_I) = lng_Y
                    'Y 位置
                    ScBox.int_DX(lng_I) = flt_XP * ScBox.int_Len(lng_I)         'X 幅
                    'Y 幅
                    ScBox.int_DY(lng_I) = lng_YE - lng_Y
                End If
            Next lng_I
            dat_T = dat_T.AddDays(1)
        Next int_J
    End Sub

    ''' <summary>
    ''' Sets the scroll bar range and steps for the timeline view from int_G_TimePitch and the
    ''' picture box height.
    ''' </summary>
    Private Sub Set_VScrollBarMax(ByRef VSBar As VScrollBar, ByVal PBox As PictureBox)

        Dim lng_New As Long

        lng_New = int_G_TimePitch * 24 + 18                                     'Max値をセット 18px Top, bottom offset分加算 
        ' With pitch 19 the maximum is 19 * 24 + 18 = 474. Only very small pitches hit the 100
        ' floor.
        If lng_New < 100 Then lng_New = 100                                     'Max値 < 100  => 100px Set ( Minimum )
        VSBar.Maximum = lng_New
        VSBar.Minimum = 19
        ' The large step is the full timeline height when the box is taller than it, otherwise the
        ' visible box height. A WinForms scroll bar then stops its Value at Maximum - LargeChange
        ' + 1.
        If PBox.Height > int_G_TimePitch * 24 + 20 Then                         'Large Change Value Set
            VSBar.LargeChange = int_G_TimePitch * 24 + 20
        Else
            VSBar.LargeChange = PBox.Height
        End If
        ' Half an hour's pixels. Pitch 19 gives 9.5, which rounds to 10 when stored as an Integer.
        VSBar.SmallChange = int_G_TimePitch / 2                                 '1 Time ( i.e. < 15min ) Change
    End Sub

    Private Sub Set_VScrollBarMax2(ByVal img As Image, ByRef VSBar As VScrollBar, ByVal PBox As PictureBox)

        Dim lng_New As Long

        lng_New = img.Height                                                    'Max値をセット
        If lng_New < 0 Then lng_New = 0
        VSBar.Maximum = lng_New
        VSBar.Minimum = 0
        ' When the whole image fits in the box, the large step covers the full range.
        If PBox.Height > img.Height Then                                        'Large Change Value Set
            VSBar.LargeChange = img.Height
        Else
            VSBar.LargeChange = PBox.Height + 1
        End If
        VSBar.SmallChange = 100                                                 'Fixed : No need to change dynamically
    End Sub

    ''' <summary>
    ''' Makes dat_P's date the calendar base date and scrolls the timeline so that dat_P's time
    ''' minus two hours sits at the top.
    ''' </summary>
    Private Sub Set_VScrollBarValue(ByVal dat_P As Date)

        Dim int_Ovn, flt_Unit, flt_Hour As Single
        Dim int_WH, int_new As Integer

        dat_G_Cal = dat_P.Date                                                  'スケジュール表示 基準日時を更新
        ' Upper bound for the scroll position, so the last hour is not scrolled past the bottom.
        ' Example: pitch 19 and box height 300 give 474 - 300 = 174.
        int_WH = int_G_TimePitch * 24 + 18 - PictureBox1.Height                 'Picture Height 計算
        If int_WH < 20 Then int_WH = 20                                         'Picture Height < 20  =>  20px Set ( Minimum )
        ' Example: 9:30 gives 7.5 hours, so 19 * 7.5 = 142.5 is stored as 142. A 1:00 start gives
        ' -1 hour and is lifted to 19 below.
        flt_Hour = dat_P.Hour + dat_P.Minute / 60 - 2                           '２時間前に移動 ( 1013 )
        int_new = int_G_TimePitch * flt_Hour                                    'Scroll Barの位置を計算
        ' 19 matches the Minimum set by Set_VScrollBarMax. Assigning a Value outside
        ' Minimum..Maximum makes the scroll bar throw.
        If int_new < 19 Then int_new = 19                                       '19px + Px * 19 
        If int_new > int_WH Then int_new = int_WH                               'Scroll Barの位置を再設定
        ' Guards the Maximum side of that range when the box-based bound exceeds it.
        If int_new > VScrollBar1.Maximum Then int_new = VScrollBar1.Maximum     'Change.Maximumのチェック
        VScrollBar1.Value = int_new
        lng_PBox1_OffsetY = -VScrollBar1.Value                                  'Top Y Offset を設定
        ' The offset always follows the scroll bar, but a repaint is requested only when the
        ' schedule timeline is one of the displayed modes.
        If (int_G_DisplayMode = c_int_G_DisplayModeBoth Or int_G_DisplayMode = c_int_G_DisplayModeSchedule) Then
            PictureBox1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both timeline bitmaps from dat_G_Cal and the current ScheduleBox entries, then
    ''' resets the scroll range and repaints the box. ScheduleBox must already hold positions
    ''' computed for the same date range and box width.
    ''' </summary>
    Private Sub Draw_All(ByVal PBox As PictureBox, ByVal VSBar As VScrollBar, ByVal int_Dat_N As Integer)
        Static bol_Drawing As Boolean = False

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub             'Add-20060210
        ' A re-entered call leaves the page being drawn in place.
        If bol_Drawing Then Exit Sub
        ' Old bitmaps are disposed before replacement to release their GDI memory.
        If PBox1_img0 IsNot Nothing Then PBox1_img0.Dispose()
        If PBox1_img1 IsNot Nothing Then PBox1_img1.Dispose()
        ' Both bitmaps use the full timeline height rather than the box height, because the box
        ' shows a scrolled window onto them.
        PBox1_img0 = New Bitmap(PBox.Width, int_G_TimePitch * 24 + 20)          'Create Bitmap to Draw on
        PBox1_img1 = New Bitmap(PBox.Width, int_G_TimePitch * 24 + 20)          'Create Bitmap to Draw on

        'ﾃﾞｰﾀｰを基に、ﾋﾞｯﾄマップに描画
        'bol_Drawing Flag :=> TRUE   ( PictureBox1_Paint() を抑止 )
        'VScrollBar1.Max の更新で PictureBox1_Paint() を使用
        '描画処理終了後に前回のVScrollBar1.Value でLine を描画
        If bol_Loading Then Exit Sub
        ' bol_Drawing blocks re-entry, because changing the scroll bar range can raise paint or
        ' scroll events that call back here while drawing.
        bol_Drawing = True
        ' Each bitmap gets the scale first and the schedule on top. The trailing 0 or 1 selects a
        ' variant of the scale.
        Draw_Scale(PBox1_img0, PBox.BackColor, dat_G_Cal, int_Dat_N, 0)
        Draw_Scale(PBox1_img1, PBox.BackColor, dat_G_Cal, int_Dat_N, 1)
        Draw_Schedule(PBox1_img0, ScheduleBox, dat_G_Cal, int_Dat_N)
        Draw_Schedule(PBox1_img1, ScheduleBox, dat_G_Cal, int_Dat_N)
        ' The offset is read from VSBar after the range is reset, so the bitmap is drawn at the
        ' scroll position as it stands after that update.
        Set_VScrollBarMax(VScrollBar1, PictureBox1)                             'Set_VScrollBar1Max() で copy complete
        lng_PBox1_OffsetY = -(VSBar.Value)
        PBox.Invalidate()
        bol_Drawing = False
    End Sub
    Private Sub Draw_ToDo_All(ByVal PBox As PictureBox, ByVal VSBar As VScrollBar, ByVal int_Dat_N As Integer)
        Static bol_Drawing As Boolean = False
        Dim int_H As Integer

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub             'Add-20060210
        If bol_Drawing Then Exit Sub
        If PBox2_img0 IsNot Nothing Then PBox2_img0.Dispose()
        If PBox2_img1 IsNot Nothing Then PBox2_img1.Dispose()
        PBox2_img0 = New Bitmap(PBox.Width, PBox.Height)                        'Create Bitmap to Draw on
        PBox2_img1 = New Bitmap(PBox.Width, PBox.Height)                        'Create Bitmap to Draw on

        'ﾃﾞｰﾀｰを基に、ﾋﾞｯﾄマップに描画
        'bol_Drawing Flag :=> TRUE   ( PictureBox2_Paint() を抑止 )
        'VScrollBar2.Max の更新で PictureBox2_Paint() を使用
        '描画処理終了後に前回のVScrollBar2.Value でLine を描画
        If bol_Loading Then Exit Sub
        ' bol_Drawing guards re-entry the same way as in Draw_All.
        bol_Drawing = True
        Draw_ToDo(PBox2_img0, dSet_SS, ToDoBox, dat_G_Cal, int_Dat_N)
        Draw_ToDo(PBox2_img1, dSet_SS, ToDoBox, dat_G_Cal, int_Dat_N)
        ' Here items are drawn first and the scale is painted over them, the reverse of Draw_All.
        Draw_ToDo_Scale(PBox2_img0, PBox.BackColor, dat_G_Cal, int_Dat_N, 0)
        Draw_ToDo_Scale(PBox2_img1, PBox.BackColor, dat_G_Cal, int_Dat_N, 1)
        Set_VScrollBarMax2(PBox2_img0, VSBar, PBox)
        'Picture Box への copy で更新済み 
        int_H = PBox2_img0.Height - PictureBox2.Height
        ' Example: image 600 px, box 400 px gives a range of 0 to -200, so an old offset of -250
        ' becomes -200 and the scroll value 200.
        If int_H < 0 Then int_H = 0
        If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
        If lng_PBox2_OffsetY < -int_H Then lng_PBox2_OffsetY = -int_H
        ' The scroll value is the positive form of the clamped offset, keeping the bar and the
        ' drawing in step.
        VScrollBar2.Value = -lng_PBox2_OffsetY
        PBox.Invalidate()
        bol_Drawing = False
    End Sub
#End Region


End Class
