Option Strict Off
Option Explicit On

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    '変数定義

    'スケジュールデータ
    Public Structure St_ScheduleBox
        ''' <summary>
        ''' Each array is one column of a table: index k in every array describes the same schedule
        ''' box, so the arrays must be resized and filled together.
        ''' </summary>
        Dim lng_Schedule_Unit_ID() As Long
        Dim lng_Schedule_ID() As Long
        ''' <summary>
        ''' Repeat flag handed to Box_Picker and returned as int_SRepeat; a nonzero value sends
        ''' SceduleEdit to Dialog_EditorSelect instead of the schedule dialog.
        ''' </summary>
        Dim int_SRepeatCheck() As Integer
        Dim dat_Date() As Date
        Dim dat_Start() As Date
        Dim dat_End() As Date
        Dim str_Text() As String
        Dim col_Back() As Color
        Dim int_X() As Integer 'スケジュールのBox左Top
        Dim int_Y() As Integer
        Dim int_DX() As Integer 'スケジュールのサイズ
        Dim int_DY() As Integer
        Dim int_Pos() As Integer 'スケジュールの位置
        Dim int_Len() As Integer 'スケジュールの幅
        Dim int_Ovn() As Integer 'スケジュールが重ねてあるかどうか

        ''' <summary>
        ''' ReDim without Preserve gives each array upper bound n (n + 1 slots) and drops any
        ''' previous contents, so boxes must be refilled after every call.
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

    'ToDoデータ
    Public Structure St_ToDoBox
        Dim lng_Schedule_Unit_ID() As Long
        Dim lng_Schedule_ID() As Long
        Dim lng_Display_Order() As Long
        Dim int_SRepeatCheck() As Integer
        Dim int_ToDo_Check() As Integer
        Dim int_SPriority() As Integer
        Dim dat_Date() As Date
        Dim dat_BaseDate() As Date
        Dim dat_Start() As Date
        Dim dat_End() As Date
        Dim str_Text() As String
        Dim col_Back() As Color
        Dim int_X() As Integer 'スケジュールのBox左Top
        Dim int_Y() As Integer
        Dim int_DX() As Integer 'スケジュールのサイズ
        Dim int_DY() As Integer
        Dim int_Pos() As Integer 'スケジュールの位置
        Dim int_Len() As Integer 'スケジュールの幅
        Dim int_Ovn() As Integer 'スケジュールが重ねてあるかどうか

        ''' <summary>
        ''' Same rule as St_ScheduleBox.Initialize: n + 1 slots per array, old data cleared.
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

    Private Sub ToDoEdit(ByVal int_Mode As Integer)

        Dim i As Integer
        Dim int_X As Integer
        Dim int_Y As Integer
        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim int_ESMode As Integer
        Dim int_Temp_ToDo_Check As Integer
        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long

        ' Dialog position in screen terms: form location plus Panel2 offset plus pointer, moved
        ' 200 left and 50 up.
        Dim point1 As Point
        point1 = Me.Location
        point1.X = point1.X + Panel2.Left + int_G_MouseX - 200
        point1.Y = point1.Y + Panel2.Top + int_G_MouseY - 50

        'ライセンスの確認
        Call Check_License(i)
        ' Check_License writes its result into i; only 1 proceeds, anything else shows the license
        ' dialog.
        If i = 1 Then
            ' lng_PBox2_OffsetY converts the panel-relative pointer Y into the image coordinates
            ' the picker expects.
            int_Y = int_G_MouseY - lng_PBox2_OffsetY
            Call ToDo_Unit_ID_Picker(int_G_MouseX, int_Y, _
                              int_DateN, _
                              long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                              int_ESMode, dat_Temp, ToDoBox, _
                              long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)

            '新規の場合ESMode = 0
            If int_Mode = 0 Then
                int_DateN = 1
                long_Temp_Schedule_ID = 0
                long_Temp_Unit_ID = 0
                int_ESMode = 0
            End If

            ' int_ESMode carries the picked box's repeat flag, or 0 on a miss or in new mode.
            If int_ESMode = 0 Then  '新規入力モードもしくは編集モードへ
                ' dat_Today is still Today on a miss, or the hit box's base date, because the
                ' picker wrote it ByRef.
                Dialog_EditToDo.ShowDialog(0, long_Temp_Schedule_ID, _
                dat_Temp, long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today, point1)

            Else
                ' Unlike point1, this position has no -200/-50 shift; i is reused as scratch.
                i = Me.Left + Panel2.Left + int_G_MouseX
                int_X = i
                i = Me.Top + Panel2.Top + int_G_MouseY
                int_Y = i

                Dialog_EditorSelect.ShowDialog(int_X, int_Y, long_Temp_Schedule_ID, long_Temp_Unit_ID, dat_Temp, 1, long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)
            End If
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    'この関数は予定の並び替えがある
    Private Sub 先頭へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 先頭へ移動ToolStripMenuItem.Click, 同一優先度内で先頭へ移動ToolStripMenuItem.Click

        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim i As Integer
        Dim int_Y As Integer
        Dim int_ESMode As Integer
        Dim int_Temp_ToDo_Check As Integer
        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long

        'ライセンスの確認
        Call Check_License(i)
        If i = 1 Then
            int_Y = int_G_MouseY - lng_PBox2_OffsetY
            Call ToDo_Unit_ID_Picker(int_G_MouseX, int_Y, _
                              int_DateN, _
                              long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                              int_ESMode, dat_Temp, ToDoBox, _
                              long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)

            ' Mode 0 is used by this handler; the other two handlers pass 1 and 2. On a miss the
            ' unit ID is 0 and is passed on unchanged.
            Call ToDo_Replacement(0, dat_Temp, long_Temp_Unit_ID) 'データの入れ替え
            ' Redraw after the reorder so the shown order matches the data.
            Call All_ReDraw() 'スケジュール再描画
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    'この関数は予定の並び替えがある
    Private Sub 行上へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 行上へ移動ToolStripMenuItem.Click, 同一優先度内で１行上へ移動ToolStripMenuItem.Click

        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim i As Integer
        Dim int_Y As Integer
        Dim int_ESMode As Integer
        Dim int_Temp_ToDo_Check As Integer
        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long

        'ライセンスの確認
        Call Check_License(i)
        If i = 1 Then
            int_Y = int_G_MouseY - lng_PBox2_OffsetY
            Call ToDo_Unit_ID_Picker(int_G_MouseX, int_Y, _
                              int_DateN, _
                              long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                              int_ESMode, dat_Temp, ToDoBox, _
                              long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)

            ' Mode 1, otherwise the same path as the mode 0 handler.
            Call ToDo_Replacement(1, dat_Temp, long_Temp_Unit_ID) 'データの入れ替え
            Call All_ReDraw() 'スケジュール再描画
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    'この関数は予定の並び替えがある
    Private Sub 末尾へ移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 末尾へ移動ToolStripMenuItem.Click, 同一優先度内で末尾へ移動ToolStripMenuItem.Click

        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim i As Integer
        Dim int_Y As Integer
        Dim int_ESMode As Integer
        Dim int_Temp_ToDo_Check As Integer
        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long

        'ライセンスの確認
        Call Check_License(i)
        If i = 1 Then
            int_Y = int_G_MouseY - lng_PBox2_OffsetY
            Call ToDo_Unit_ID_Picker(int_G_MouseX, int_Y, _
                                  int_DateN, _
                                  long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                                  int_ESMode, dat_Temp, ToDoBox, _
                                  long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)

            ' Mode 2, otherwise the same path as the mode 0 handler.
            Call ToDo_Replacement(2, dat_Temp, long_Temp_Unit_ID) 'データの入れ替え
            Call All_ReDraw() 'スケジュール再描画
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening, _
                                                                                                                      ContextMenuStrip2.Opening

        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim int_Y As Integer
        int_Y = int_G_MouseY - lng_PBox2_OffsetY

        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long
        Dim int_ESMode As Integer
        Dim int_Temp_ToDo_Check As Integer

        ' dat_Temp and dat_Today are filled but unused; only the unit ID matters here.
        Call ToDo_Unit_ID_Picker(int_G_MouseX, int_Y, _
                          int_DateN, _
                          long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                          int_ESMode, dat_Temp, ToDoBox, _
                          long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)

        ' Unit ID 0 means nothing was hit, so no menu appears over an empty area.
        If long_Temp_Unit_ID = 0 Then
            e.Cancel = True
        End If

    End Sub

    Private Sub Button_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Help.Click

        Dim PrcInfo As New System.Diagnostics.Process

        ' Cleared before leaving for an external page, as the settings, files and home buttons
        ' also do.
        bol_G_ScreenSaverFusenPictureReDraw = False

        ' A positive int_G_WebHelp uses str_G_HelpPage as given; otherwise the help file name is
        ' taken relative to the application folder.
        If int_G_WebHelp > 0 Then 'WEBの場合
            PrcInfo.StartInfo.FileName = str_G_HelpPage
        Else 'PCの場合
            PrcInfo.StartInfo.FileName = Application.StartupPath & "\" & str_G_PCHelpPage
        End If

        ' The page opens in a separate process; this handler does not wait for it.
        PrcInfo.Start()

    End Sub

    ''' <summary>
    ''' The settings dialog is modal, so the redraw below runs only after it closes.
    ''' </summary>
    Private Sub Button_Setting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Setting.Click

        bol_G_ScreenSaverFusenPictureReDraw = False
        Dialog_Setting.ShowDialog()

        ' Only the views visible in the current display mode are redrawn; Both redraws the small
        ' calendar and both date scales.
        Select Case int_G_DisplayMode
            Case c_int_G_DisplayModeBoth
                Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)

            Case c_int_G_DisplayModeSchedule
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
            Case c_int_G_DisplayModeToDo
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
            Case c_int_G_DisplayModeBigCal
                Call Draw_All_BigCal(PictureBox_BigCal, dat_G_Cal)
        End Select

    End Sub

    ''' <summary>
    ''' Same pattern as the web branch of the help button, with str_G_HomePage.
    ''' </summary>
    Private Sub Button_Home_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Home.Click

        Dim PrcInfo As New System.Diagnostics.Process

        bol_G_ScreenSaverFusenPictureReDraw = False

        PrcInfo.StartInfo.FileName = str_G_HomePage
        PrcInfo.Start()

    End Sub

    ''' <summary>
    ''' Turning auto-scroll off keeps it from moving the calendar away from the month chosen here.
    ''' </summary>
    Private Sub Button_Prev_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Prev.MouseClick

        CheckBox_AutoScroll.Checked = False
        ' AddMonths clamps the day: from 31 March one month back gives 28 or 29 February, and
        ' stepping forward again gives 28 or 29 March, not the 31st.
        dat_G_Cal = dat_G_Cal.AddMonths(-1)
        int_G_DisplayMode = c_int_G_DisplayModeBigCal
        ' Calendar mode 0 is promoted to 1 before drawing, so month stepping always draws with a
        ' nonzero mode.
        If int_G_CalMode = 0 Then int_G_CalMode = 1
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
        Call DateChanged(dat_G_Cal)

        ' Re-running the resize handler relayouts the form for the BigCal mode just set.
        Call Form_Main_Resize(sender, e)

    End Sub

    Private Sub Button_Next_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Next.MouseClick

        CheckBox_AutoScroll.Checked = False
        ' Same path as Button_Prev with +1 month; 31 January becomes 28 or 29 February.
        dat_G_Cal = dat_G_Cal.AddMonths(1)
        int_G_DisplayMode = c_int_G_DisplayModeBigCal
        If int_G_CalMode = 0 Then int_G_CalMode = 1
        Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
        Call DateChanged(dat_G_Cal)

        Call Form_Main_Resize(sender, e)

    End Sub

    ''' <summary>
    ''' Same redraw rules as Button_Setting_Click, run after the modal files dialog closes.
    ''' </summary>
    Private Sub Button_Files_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Files.Click

        bol_G_ScreenSaverFusenPictureReDraw = False
        Dialog_Files.ShowDialog()

        Select Case int_G_DisplayMode
            Case c_int_G_DisplayModeBoth
                Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
            Case c_int_G_DisplayModeSchedule
                Call Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
            Case c_int_G_DisplayModeToDo
                Call Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
            Case c_int_G_DisplayModeBigCal
                Call Draw_All_BigCal(PictureBox_BigCal, dat_G_Cal)
        End Select

    End Sub

    Private Sub ContextMenuStrip_Schedule_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_Schedule.Opening

        ' Freezes the pointer at menu opening so SceduleEdit edits the box under the menu, not
        ' under the later item click.
        int_G_MouseMenuX = int_G_MouseX
        int_G_MouseMenuY = int_G_MouseY

        Dim dat_Temp As Date
        Dim i As Integer
        Dim int_Y As Integer
        int_Y = int_G_MouseY - lng_PBox1_OffsetY

        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long

        Call Unit_ID_Picker(int_G_MouseX, int_Y, _
                          int_DateN, _
                          long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                          i, dat_Temp, ScheduleBox)

        If long_Temp_Unit_ID = 0 Then
            ' Items(1) is addressed by position, so reordering the menu items changes which item
            ' this toggles.
            ContextMenuStrip_Schedule.Items(1).Enabled = False
        Else
            ContextMenuStrip_Schedule.Items(1).Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' int_Mode 0 creates a new schedule at the clicked time; other values edit the box under the
    ''' point frozen when the menu opened.
    ''' </summary>
    Private Sub SceduleEdit(ByVal int_Mode As Integer)

        Dim i As Integer
        Dim int_X As Integer
        Dim int_Y As Integer
        Dim dat_Temp As Date
        Dim dat_Today As Date = Today
        Dim int_Temp_ToDo_Check As Integer
        Dim long_Temp_Schedule_ID As Long
        Dim long_Temp_Unit_ID As Long
        Dim long_Temp_Display_Order As Long
        Dim int_ESMode As Integer

        Dim point1 As Point
        point1 = Me.Location
        ' Built from PictureBox1's position, while the selector branch below uses Panel1's.
        point1.X = point1.X + PictureBox1.Left + int_G_MouseMenuX
        point1.Y = point1.Y + PictureBox1.Top + int_G_MouseMenuY

        Call Check_License(i)
        If i = 1 Then
            int_Y = int_G_MouseMenuY - lng_PBox1_OffsetY
            Call Unit_ID_Picker(int_G_MouseMenuX, int_Y, _
                              int_DateN, _
                              long_Temp_Schedule_ID, long_Temp_Unit_ID, _
                              int_ESMode, dat_Temp, ScheduleBox)

            ' Minutes are rounded down to a 10-minute step and seconds dropped: 9:47 becomes 9:40.
            dat_Temp = New Date(dat_Temp.Year, dat_Temp.Month, dat_Temp.Day, dat_Temp.Hour, Int(dat_Temp.Minute / 10) * 10, 0)

            '新規の場合ESMode = 0
            If int_Mode = 0 Then
                ' New mode discards the hit and forces the schedule dialog, keeping the rounded
                ' time as the start. It also sets the form-level int_DateN to 1.
                int_DateN = 1
                long_Temp_Schedule_ID = 0
                long_Temp_Unit_ID = 0
                int_ESMode = 0
            End If

            ' int_ESMode is the repeat flag of the entry picked, and 0 for a new entry. 0 opens
            ' the schedule dialog, anything else opens the editor selector.
            If int_ESMode = 0 Then  '新規入力モードもしくは編集モードへ
                Dialog_EditSchedule2.ShowDialog(0, long_Temp_Schedule_ID, dat_Temp, point1)
            Else
                ' Screen position for the selector: form, Panel1 and the frozen menu point; i is
                ' reused as scratch.
                i = Me.Left + Panel1.Left + int_G_MouseMenuX
                int_X = i
                i = Me.Top + Panel1.Top + int_G_MouseMenuY
                int_Y = i

                Dialog_EditorSelect.ShowDialog(int_X, int_Y, long_Temp_Schedule_ID, long_Temp_Unit_ID, dat_Temp, 0, long_Temp_Display_Order, int_Temp_ToDo_Check, dat_Today)
            End If
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Mode 0, a new schedule.
    ''' </summary>
    Private Sub 新規ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem.Click

        Call SceduleEdit(0)

    End Sub

    ''' <summary>
    ''' Mode 1, edit the schedule under the frozen menu point.
    ''' </summary>
    Private Sub 編集ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem2.Click

        Call SceduleEdit(1)

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' The schedule box under the point (image coordinates of PictureBox1), as Box_Picker finds
    ''' it. dat_Pick is the day column and time of day under the point, to the minute.
    ''' </summary>
    Private Sub Unit_ID_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_Dat_N As Integer, ByRef lng_Schedule_ID As Long, ByRef lng_Unit_ID As Long, ByRef int_SRepeat As Integer, ByRef dat_Pick As Date, ByVal ScBox As St_ScheduleBox)
        Dim int_Col As Integer
        Dim int_Min As Integer

        ' The hit result comes only from Box_Picker; dat_Pick below is always computed from the
        ' position, even when a box is hit.
        Call Box_Picker(int_X, int_Y, ScBox.int_X, ScBox.int_Y, ScBox.int_DX, ScBox.int_DY, ScBox.lng_Schedule_ID, ScBox.lng_Schedule_Unit_ID, ScBox.int_SRepeatCheck, _
                        lng_Schedule_ID, lng_Unit_ID, int_SRepeat)
        ' Columns and hours as Set_ScheduleBox lays them out: days after the scale, hour h at
        ' int_G_TimePitch * h + 18.
        int_Col = Int((int_X - lng_G_ScaleWidth) / ((PictureBox1.Width - lng_G_ScaleWidth - 16) / int_Dat_N))
        ' Int floors, so a point left of the scale gives a negative column, clamped to 0. Example:
        ' width 716, scale 50, 7 days gives a column width of (716 - 50 - 16) / 7 ≈ 92.9, and X
        ' 300 gives 250 / 92.9 = 2.69, which is column 2.
        If int_Col < 0 Then int_Col = 0
        If int_Col > int_Dat_N - 1 Then int_Col = int_Dat_N - 1
        ' Example: int_G_TimePitch 40 and Y 118 give (118 - 18) * 60 / 40 = 150 minutes, which is
        ' 2:30. The clamp keeps the result within one day, 0:00 to 23:59.
        int_Min = Int((int_Y - 18) * 60 / int_G_TimePitch)
        If int_Min < 0 Then int_Min = 0
        If int_Min > 1439 Then int_Min = 1439
        ' .Date strips dat_G_Cal's time, so the result is the column's day plus the minutes
        ' picked.
        dat_Pick = dat_G_Cal.Date.AddDays(int_Col).AddMinutes(int_Min)
    End Sub

    ''' <summary>
    ''' Finds the ToDo box under (int_X, int_Y), image coordinates, with Box_Picker: edges count and
    ''' the last box wins. On a miss the IDs, repeat flag, order and tick are 0, dat_Pick
    ''' is the date of the column (as wide as in Draw_ToDo) and dat_BaseDate is left as it was.
    ''' </summary>
    Private Sub ToDo_Unit_ID_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_Dat_N As Integer, ByRef lng_Schedule_ID As Long, ByRef lng_Unit_ID As Long, ByRef int_SRepeat As Integer, ByRef dat_Pick As Date, ByVal TDBox As St_ToDoBox, ByRef lng_Display_Order As Long, ByRef int_ToDo_Check As Integer, ByRef dat_BaseDate As Date)
        Dim int_I As Integer
        Dim int_Col As Integer

        ' Reset first so a miss returns 0 for both.
        lng_Display_Order = 0
        int_ToDo_Check = 0
        ' No scale width is subtracted here, unlike the schedule picker. Example: width 716 and 7
        ' days give (716 - 16) / 7 = 100 per column, so X 250 is column 2, dated dat_G_Cal + 2
        ' days.
        int_Col = Int(int_X / ((PictureBox2.Width - 16) / int_Dat_N))
        If int_Col < 0 Then int_Col = 0
        If int_Col > int_Dat_N - 1 Then int_Col = int_Dat_N - 1
        dat_Pick = dat_G_Cal.Date.AddDays(int_Col)
        ' Box_Picker returns the hit index, negative on a miss, and writes the IDs and repeat flag
        ' ByRef.
        int_I = Box_Picker(int_X, int_Y, TDBox.int_X, TDBox.int_Y, TDBox.int_DX, TDBox.int_DY, TDBox.lng_Schedule_ID, TDBox.lng_Schedule_Unit_ID, TDBox.int_SRepeatCheck, _
                           lng_Schedule_ID, lng_Unit_ID, int_SRepeat)
        If int_I >= 0 Then
            ' On a hit the box's own start date replaces the column date, so clicking any column a
            ' box spans yields its start date.
            dat_Pick = TDBox.dat_Start(int_I).Date
            lng_Display_Order = TDBox.lng_Display_Order(int_I)
            int_ToDo_Check = TDBox.int_ToDo_Check(int_I)
            dat_BaseDate = TDBox.dat_BaseDate(int_I)
        End If
    End Sub
End Class
