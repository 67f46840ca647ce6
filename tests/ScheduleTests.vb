Imports System.Reflection
Imports SYVOTRO

''' <summary>
''' Schedules: new, edit and delete from the main window, the viewer and the list; repeating
''' series and their editing; the editor's time bar and calendar; the viewer's scale; the repeat
''' rules of DB_Schedule_Unit_RepeatWrite.
''' </summary>
Public Class ScheduleTests

    ''' <summary>
    ''' Returns My.Forms, the same default instances the running application uses.
    ''' </summary>
    Private Shared ReadOnly Property F As Global.SYVOTRO.My.MyProject.MyForms
        Get
            Return Global.SYVOTRO.My.MyProject.Forms
        End Get
    End Property

    Private Shared Function Fld(obj As Object, str_Name As String) As Object
        ' Reads a private instance field by name; a misspelt name makes GetField return Nothing
        ' and GetValue then fails. The result is an Object, so arithmetic on it is late-bound.
        Return obj.GetType().GetField(str_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    Private Shared Function Mouse(pt As Point, Optional btn As MouseButtons = MouseButtons.Left) As MouseEventArgs
        Return New MouseEventArgs(btn, 1, pt.X, pt.Y, 0)
    End Function

    ''' <summary>Where today's time d lies in the main window's timeline, as its boxes are laid out.</summary>
    Private Shared Function MainPoint(d As Date) As Point
        ' y = 18 + pitch × hours + vertical offset at x = 50; with pitch 30 and offset 0, 9:30
        ' gives 18 + 285 = 303.
        Return New Point(50, CInt(18 + Fld(F.Form_Main, "int_G_TimePitch") * d.TimeOfDay.TotalHours + Fld(F.Form_Main, "lng_PBox1_OffsetY")))
    End Function

    ''' <summary>Where today's time d lies in the viewer's first lane.</summary>
    Private Shared Function ViewerPoint(d As Date) As Point
        ' The viewer is shown for today first, since its pitch and offset are read from the open
        ' form.
        If Not F.Form_Schedule.Visible Then F.Form_Schedule.Show(Today)
        ' x = pitch × hours + 60 + horizontal offset; with pitch 30 and offset 0, 9:30 gives 345,
        ' in the lane at y = 30.
        Return New Point(CInt(Fld(F.Form_Schedule, "int_G_TimePitch") * d.TimeOfDay.TotalHours + 60 + Fld(F.Form_Schedule, "lng_PBox_OffsetX")), 30)
    End Function

    ''' <summary>A half past the hour today that no schedule covers.</summary>
    Private Shared Function FreeTime() As Date
        Dim t = App.Query("SELECT StartTime, EndTime FROM Schedule_Unit WHERE ToDo_Mode = 0")
        For int_H = 1 To 22
            Dim d = Today.AddHours(int_H + 0.5)
            ' Half past each hour from 1:30 to 22:30 is tried earliest first.
            If Not t.Rows.Cast(Of DataRow)().Any(Function(r) CDate(r(0)) <= d And d <= CDate(r(1))) Then Return d
        Next
        ' Fails the caller rather than return a time on an existing schedule.
        Throw New Exception("no free hour today")
    End Function

    Private Shared Function Units(str_Memo As String) As DataTable
        ' Ordered by StartTime, so Rows(0) is a series' earliest unit.
        Return App.Query("SELECT * FROM Schedule_Unit WHERE SMemo = '" & str_Memo & "' ORDER BY StartTime")
    End Function

    ''' <summary>The editor as the main window's 新規 スケジュール button opens it.</summary>
    Private Shared Function NewFromButton() As Dialog_EditSchedule2
        ' The click returns before the editor is looked for; WaitForm then picks it up.
        App.Ui(Sub() F.Form_Main.Button_NewSchedule.PerformClick())
        Return App.WaitForm(Of Dialog_EditSchedule2)()
    End Function

    ''' <summary>Waits for the schedule editor, types the memo and presses OK.</summary>
    Private Shared Sub SaveAs(str_Memo As String, Optional act As Action(Of Dialog_EditSchedule2) = Nothing)
        ' act runs on the UI thread after the memo is typed and before OK, so it can change more
        ' fields or assert on them.
        Dim dlg = App.WaitForm(Of Dialog_EditSchedule2)()
        App.Ui(Sub()
                   dlg.TextBox_Memo.Text = str_Memo
                   If act IsNot Nothing Then act(dlg)
                   dlg.Button_OK.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Ticks くり返し, with no rule, in the open editor and presses OK, which it refuses.</summary>
    Private Shared Sub RefuseNoDay(chk As CheckBox, btn As Button)
        App.Ui(Sub() Raise(chk, "Click", EventArgs.Empty))
        ' OK shows a message box here, so it goes through BeginUi; AnswerMsgBox returns the text
        ' and answers OK, and the editor stays open.
        Dim ar = App.BeginUi(Sub() btn.PerformClick())
        Assert.Equal("くり返し期間内に、くり返し条件に該当する日が１日もありません。", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
    End Sub

    ''' <summary>
    ''' Right-clicks on pic at pt, picks item int_Item (0 新規, 1 編集) of the menu that opens and
    ''' returns whether 編集 was enabled.
    ''' </summary>
    Private Shared Function PickMenu(pic As Control, pt As Point, int_Item As Integer) As Boolean
        ' A buttonless move comes first so the box sees the pointer at pt before its menu opens;
        ' 編集's state is read before the chosen item is clicked.
        Raise(pic, "MouseMove", Mouse(pt, MouseButtons.None))
        pic.ContextMenuStrip.Show(pic, pt)
        PickMenu = pic.ContextMenuStrip.Items(1).Enabled
        pic.ContextMenuStrip.Items(int_Item).PerformClick()
        pic.ContextMenuStrip.Close()
    End Function

    ''' <summary>
    ''' Opens the editor for a new schedule through open at a free time today, saves it as str_Memo
    ''' and checks that it starts at that time.
    ''' </summary>
    Private Shared Sub NewAtFreeTime(str_Memo As String, open As Action(Of Date))
        ' Called fresh each time: once the first schedule is saved for an hour from its slot, a
        ' second call in the same test gets a later one.
        Dim d = FreeTime()
        App.Ui(Sub() open(d))
        SaveAs(str_Memo)
        ' The unit must start at exactly the clicked half past.
        Assert.Equal(d, CDate(Units(str_Memo).Rows(0)("StartTime")))
    End Sub

    ''' <summary>Double-clicks on the main window at d's time and answers the selector.</summary>
    Private Shared Sub OpenOccurrence(d As Date, bol_Whole As Boolean)
        ' BeginUi because a repeating schedule first opens Dialog_EditorSelect; RadioButton_All
        ' picks the whole series, otherwise the one occurrence.
        Dim ar = App.BeginUi(Sub() Raise(F.Form_Main.PictureBox1, "MouseDoubleClick", Mouse(MainPoint(d))))
        Dim sel = App.WaitForm(Of Dialog_EditorSelect)()
        App.Ui(Sub()
                   sel.RadioButton_All.Checked = bol_Whole
                   sel.OK_Button.PerformClick()
               End Sub)
        App.EndUi(ar)
    End Sub

    ''' <summary>Writes a schedule as the editor's OK does: the Schedule row, then its units.</summary>
    Private Shared Sub Write(rs As Module1.rs_Schedule)
        App.Ui(Sub()
                   Dim lng_N As Long
                   ' Write passes 0; Count below passes 1 and reads the number of units back
                   ' through lng_N.
                   Module1.DB_Schedule_Write(0, rs, 0)
                   Module1.DB_Schedule_Unit_RepeatWrite(0, lng_N, rs, 0, Today)
                   ' All_ReDraw lets the main window and viewer show the new units before a test
                   ' clicks on them.
                   Module1.All_ReDraw()
               End Sub)
    End Sub

    ''' <summary>
    ''' Builds a one-hour entry with both alarms at its start; the rule tests show int_Unit 0 as
    ''' days, 1 weeks, 2 months and 3 years.
    ''' </summary>
    Private Shared Function Schedule(str_Memo As String, dat_Start As Date, Optional int_Every As Integer = 0, Optional int_Unit As Integer = 0, Optional dat_End As Date = Nothing) As Module1.rs_Schedule
        Dim rs As New Module1.rs_Schedule
        rs.Clear()
        rs.Memo = str_Memo
        rs.StartTime = dat_Start
        rs.EndTime = dat_Start.AddHours(1)
        rs.AlarmTime1 = dat_Start
        rs.AlarmTime2 = dat_Start
        ' A Date's Nothing is its default value, so leaving dat_End out ends the repeat on the
        ' start day.
        rs.RepeatEndDate = If(dat_End = Nothing, dat_Start.Date, dat_End)
        ' No note, as the editor stores an entry with its note box unticked.
        rs.FON = 1
        rs.FOFF = 1
        ' With int_Every 0 the repeat flags are not set here, and the once rule below yields the
        ' start day alone.
        If int_Every > 0 Then
            rs.SRepeatCheck = 1
            rs.ARepeatCheck = 1
            rs.Cycle = int_Every
            rs.Unit = int_Unit
        End If
        Return rs
    End Function

    Private Shared Function Dates(rs As Module1.rs_Schedule) As String()
        Write(rs)
        ' Writes, then lists each unit's start day as yyyy-MM-dd in start order.
        Return Units(rs.Memo).Rows.Cast(Of DataRow)().Select(Function(r) CDate(r("StartTime")).ToString("yyyy-MM-dd")).ToArray()
    End Function

    Private Shared Function Count(rs As Module1.rs_Schedule, Optional int_F As Integer = 0, Optional dat_Up As Date = Nothing) As Long
        Dim lng_N As Long
        ' int_F 1 with dat_Up counts from dat_Up's day on, as the update-date test shows.
        App.Ui(Sub() Module1.DB_Schedule_Unit_RepeatWrite(1, lng_N, rs, int_F, dat_Up))
        Return lng_N
    End Function

    <Fact>
    Public Sub New_schedule_from_the_main_window_button()
        App.Start()
        Dim dat_Now(1) As Date
        App.Ui(Sub()
                   ' Now is read on both sides of the click because the minute can roll over
                   ' between; the start is rounded down to ten minutes, 14:37 giving 14:30.
                   dat_Now(0) = Now
                   F.Form_Main.Button_NewSchedule.PerformClick()
                   dat_Now(1) = Now
               End Sub)
        SaveAs("sc button")
        Dim r = Units("sc button").Rows.Cast(Of DataRow)().Single()
        Assert.Contains(CDate(r("StartTime")), dat_Now.Select(Function(d) d.Date.AddHours(d.Hour).AddMinutes((d.Minute \ 10) * 10)))
        Assert.Equal(CDate(r("StartTime")).AddHours(1), CDate(r("EndTime")))
        ' Saving makes exactly one Schedule row for the unit's Schedule_ID.
        Assert.Equal(1L, App.Query("SELECT COUNT(*) FROM Schedule WHERE Schedule_ID = " & r("Schedule_ID")).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Alarm_note_pops_up_at_the_alarm_after_refused_OKs_and_closes_after_the_end()
        App.Start()
        ' The alarm is at the start, 15 to 75 seconds away, so the clock pops it after the refusals.
        Dim dat_Alarm = Now.AddSeconds(75)
        App.Ui(Sub() F.Form_Main.Button_NewSchedule.PerformClick())
        SaveAs("sc alarm", Sub(d)
                               d.CheckBox_FusenSet.Checked = True
                               d.CheckBox_FusenReset.Checked = True
                               d.CheckBox_FusenSound.Checked = True
                               d.TextBox_Fusen.Text = "0"
                               ' Hour and minute come from dat_Alarm with its seconds dropped,
                               ' which is what puts the start 15 to 75 seconds ahead.
                               d.ComboBox_StartHour.SelectedIndex = dat_Alarm.Hour
                               d.ComboBox_StartMinute.SelectedIndex = dat_Alarm.Minute
                           End Sub)
        ' A refused OK in either editor, then Cancel, leaves the clock running.
        Dim dlg = NewFromButton()
        RefuseNoDay(dlg.CheckBox_Repeat, dlg.Button_OK)
        App.Ui(Sub() dlg.Button_Cancel.PerformClick())
        App.Ui(Sub() F.Form_Main.Button_NewToDo.PerformClick())
        Dim dlg_T = App.WaitForm(Of Dialog_EditToDo)()
        RefuseNoDay(dlg_T.CheckBox_Repeat, dlg_T.Button_OK)
        App.Ui(Sub() dlg_T.Button_Cancel.PerformClick())
        ' The note must not have popped up during the refusals.
        Assert.DoesNotContain("sc alarm", App.Notes().Select(Function(n) App.Ui(Function() n.TextBox1.Text)))

        Dim note As Form_Fusen = Nothing
        ' Polls the open notes for the memo text, with 90000 as the limit.
        App.WaitFor(Function()
                        note = App.Notes().FirstOrDefault(Function(n) App.Ui(Function() n.TextBox1.Text) = "sc alarm")
                        Return note IsNot Nothing
                    End Function, 90000)
        Dim r = Units("sc alarm").Rows(0)
        ' The unit records the note's Fusen_ID, FON 1 and AlarmDone 1.
        Assert.Equal(note.lng_G_Fusen_ID, CLng(r("Fusen_ID")))
        Assert.Equal(1L, CLng(r("FON")))
        Assert.Equal(1L, CLng(r("AlarmDone")))
        ' The title's second space-separated word begins with the start time as HH:mm.
        Assert.StartsWith(CDate(r("StartTime")).ToString("HH:mm"), App.Ui(Function() note.str_G_Title).Split(" "c)(1))

        ' The clock at the end time closes it.
        App.Ui(Sub() Module1.TimeCheck(CDate(r("EndTime")).AddMinutes(1)))
        ' TimeCheck, called with one minute past the end instead of waiting for the clock, has
        ' disposed the note and set FOFF.
        Assert.True(App.Ui(Function() note.IsDisposed))
        Assert.Equal(1L, CLng(Units("sc alarm").Rows(0)("FOFF")))
    End Sub

    <Fact>
    Public Sub New_schedule_from_a_double_click_on_the_main_window_and_on_the_viewer()
        App.Start()
        ' The main window's picture box is hit at MainPoint and the viewer's at ViewerPoint.
        NewAtFreeTime("sc main double-click", Sub(d) Raise(F.Form_Main.PictureBox1, "MouseDoubleClick", Mouse(MainPoint(d))))
        NewAtFreeTime("sc viewer double-click", Sub(d) Raise(F.Form_Schedule.PictureBox_Gr, "MouseDoubleClick", Mouse(ViewerPoint(d))))
    End Sub

    <Fact>
    Public Sub New_schedule_from_the_context_menu_of_the_main_window_and_of_the_viewer()
        App.Start()
        ' 編集 stays disabled where no schedule lies.
        NewAtFreeTime("sc main menu", Sub(d) Assert.False(PickMenu(F.Form_Main.PictureBox1, MainPoint(d), 0)))
        NewAtFreeTime("sc viewer menu", Sub(d) Assert.False(PickMenu(F.Form_Schedule.PictureBox_Gr, ViewerPoint(d), 0)))
    End Sub

    <Fact>
    Public Sub Edit_and_delete_a_one_off_schedule()
        App.Start()
        Dim d = FreeTime()
        Write(Schedule("sc one-off", d))
        ' Ten minutes in lies inside the schedule's box; an existing unit opens the editor with
        ' Button_Delete shown.
        App.Ui(Sub() Raise(F.Form_Main.PictureBox1, "MouseDoubleClick", Mouse(MainPoint(d.AddMinutes(10)))))
        SaveAs("sc one-off edited", Sub(dlg)
                                        Assert.True(dlg.Button_Delete.Visible)
                                        ' d is half past, so EndHour index d.Hour + 2 puts the end
                                        ' at d + 2 h.
                                        dlg.ComboBox_EndHour.SelectedIndex = d.Hour + 2
                                    End Sub)
        Dim r = Units("sc one-off edited").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(d, CDate(r("StartTime")))
        Assert.Equal(d.AddHours(2), CDate(r("EndTime")))
        ' Saving under a new memo replaces the unit instead of adding one.
        Assert.Equal(0, Units("sc one-off").Rows.Count)

        ' The viewer's menu: 編集 on the schedule, then 削除 in the editor.
        Assert.True(App.Ui(Function() PickMenu(F.Form_Schedule.PictureBox_Gr, ViewerPoint(d.AddMinutes(10)), 1)))
        Dim ed = App.WaitForm(Of Dialog_EditSchedule2)()
        Assert.Equal("sc one-off edited", App.Ui(Function() ed.TextBox_Memo.Text))
        Dim ar = App.BeginUi(Sub() ed.Button_Delete.PerformClick())
        ' After OK both the unit and its Schedule row are gone.
        Assert.Equal("スケジュールを１件削除しますか？", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
        Assert.Equal(0, Units("sc one-off edited").Rows.Count)
        Assert.Equal(0L, App.Query("SELECT COUNT(*) FROM Schedule WHERE Schedule_ID = " & r("Schedule_ID")).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Repeating_schedules_from_the_editor_every_n_weeks_and_on_weekdays()
        App.Start()
        App.Ui(Sub() F.Form_Main.Button_NewSchedule.PerformClick())
        SaveAs("sc every 2 weeks", Sub(dlg)
                                       ' 2 with ComboBox index 1 is every two weeks; with the end
                                       ' 28 days on, units fall on days 0, 14 and 28.
                                       Raise(dlg.CheckBox_ARepeat, "Click", EventArgs.Empty)
                                       dlg.TextBox_ARepeat.Text = "2"
                                       dlg.ComboBox_ARepeat.SelectedIndex = 1
                                       dlg.DateTimePicker_Repeat.Value = Today.AddDays(28)
                                   End Sub)
        Dim t = Units("sc every 2 weeks")
        Dim dat_First = CDate(t.Rows(0)("StartTime"))
        Assert.Equal({0, 14, 28}, t.Rows.Cast(Of DataRow)().Select(Function(r) CInt((CDate(r("StartTime")) - dat_First).TotalDays)).ToArray())
        Assert.All(t.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(1L, r("SRepeatCheck")))

        App.Ui(Sub() F.Form_Main.Button_NewSchedule.PerformClick())
        SaveAs("sc mondays", Sub(dlg)
                                 ' Today to today + 27 spans 28 days, which hold each weekday
                                 ' exactly four times: four Mondays.
                                 Raise(dlg.CheckBox_Mon0, "Click", EventArgs.Empty)
                                 dlg.DateTimePicker_Repeat.Value = Today.AddDays(27)
                             End Sub)
        t = Units("sc mondays")
        Assert.Equal(4, t.Rows.Count)
        Assert.All(t.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(DayOfWeek.Monday, CDate(r("StartTime")).DayOfWeek))
    End Sub

    <Fact>
    Public Sub Edit_one_occurrence_the_whole_series_and_the_series_from_a_date_on()
        App.Start()
        Dim d = FreeTime()
        ' Daily from today to today + 2: three units.
        Write(Schedule("sc series", d, 1, 0, Today.AddDays(2)))

        OpenOccurrence(d, False)
        ' One occurrence is edited with Panel1 hidden and split off as its own unit, leaving two
        ' in the series.
        SaveAs("sc series today", Sub(dlg) Assert.False(dlg.Panel1.Visible))
        Assert.Equal(d, CDate(Units("sc series today").Rows.Cast(Of DataRow)().Single()("StartTime")))
        Assert.Equal(2, Units("sc series").Rows.Count)

        OpenOccurrence(d, True)
        ' With CheckBox_Updatemethod clear, a whole-series edit leaves three units under the new
        ' memo.
        SaveAs("sc series all", Sub(dlg) dlg.CheckBox_Updatemethod.Checked = False)
        Assert.Equal(3, Units("sc series all").Rows.Count)

        OpenOccurrence(d, True)
        ' With the update date tomorrow, only units from that day on take the new memo; today's
        ' keeps sc series all.
        SaveAs("sc series later", Sub(dlg)
                                      dlg.CheckBox_Updatemethod.Checked = True
                                      dlg.DateTimePicker_UpdateDate.Value = Today.AddDays(1)
                                  End Sub)
        Assert.Equal(d, CDate(Units("sc series all").Rows.Cast(Of DataRow)().Single()("StartTime")))
        Assert.Equal({d.AddDays(1), d.AddDays(2)}, Units("sc series later").Rows.Cast(Of DataRow)().Select(Function(r) CDate(r("StartTime"))).ToArray())
    End Sub

    <Fact>
    Public Sub The_editors_time_bar_and_calendar_move_the_schedule()
        App.Start()
        Dim dlg = NewFromButton()
        App.Ui(Sub()
                   ' Today 10:00 to 12:00 through the time boxes.
                   dlg.ComboBox_EndDay.SelectedIndex = 1
                   dlg.ComboBox_StartHour.SelectedIndex = 10
                   dlg.ComboBox_StartMinute.SelectedIndex = 0
                   dlg.ComboBox_EndDay.SelectedIndex = 0
                   dlg.ComboBox_EndHour.SelectedIndex = 12
                   dlg.ComboBox_EndMinute.SelectedIndex = 0
                   ' The calendar's 3rd week (row 4 of 9), Wednesday (column 3 of 7).
                   Raise(dlg.PictureBox_Cal, "MouseClick", Mouse(New Point(CInt((dlg.PictureBox_Cal.Width - 2) / 7 * 3.5), CInt((dlg.PictureBox_Cal.Height - 2) / 9 * 4.5))))
                   ' Drags on the bar, sng_H pixels per hour: the start marker 2 h earlier, the end
                   ' marker 3 h later onto the next day's row, then the bar 1 h later.
                   Dim sng_H As Single = (dlg.PictureBox_TrackBar.Width - 124) / 24
                   ' Grabs the marker 30 pixels right of the X in the named private field, moves
                   ' it by sng_Hours × sng_H to row int_Y2, then releases with a buttonless move
                   ' to the corner.
                   Dim drag = Sub(str_Cursor As String, int_Y As Integer, sng_Hours As Single, int_Y2 As Integer)
                                  Dim int_X = Fld(dlg, str_Cursor).X + 30
                                  Raise(dlg.PictureBox_TrackBar, "MouseMove", Mouse(New Point(int_X, int_Y)))
                                  Raise(dlg.PictureBox_TrackBar, "MouseMove", Mouse(New Point(CInt(int_X + sng_Hours * sng_H), int_Y2)))
                                  Raise(dlg.PictureBox_TrackBar, "MouseMove", Mouse(New Point(0, 0), MouseButtons.None))
                              End Sub
                   ' From 10:00 to 12:00 the same day, the start goes to 8:00, the end to 15:00 on
                   ' the next day's row at y = 45, and the bar drag shifts both an hour, giving
                   ' 9:00 and 16:00 with EndDay 1.
                   drag("CursorStart", 9, -2, 9)
                   drag("CursorEnd", 9, 3, 45)
                   drag("CursorBody0", 22, 1, 22)
                   Assert.Equal({9, 0, 1, 16, 0}, {dlg.ComboBox_StartHour.SelectedIndex, dlg.ComboBox_StartMinute.SelectedIndex, dlg.ComboBox_EndDay.SelectedIndex, dlg.ComboBox_EndHour.SelectedIndex, dlg.ComboBox_EndMinute.SelectedIndex})
                   dlg.TextBox_Memo.Text = "sc bar and calendar"
                   dlg.Button_OK.PerformClick()
               End Sub)
        Dim dat_Day = New Date(Today.Year, Today.Month, 1)
        ' With the 1st on a Friday, DayOfWeek 5, this gives 1 − 5 + 3 + 14 = the 13th, a
        ' Wednesday.
        dat_Day = dat_Day.AddDays(-dat_Day.DayOfWeek + 3 + 2 * 7)
        Dim r = Units("sc bar and calendar").Rows(0)
        Assert.Equal(dat_Day.AddHours(9), CDate(r("StartTime")))
        Assert.Equal(dat_Day.AddDays(1).AddHours(16), CDate(r("EndTime")))
    End Sub

    <Fact>
    Public Sub The_schedule_list_shows_a_period_opens_and_deletes()
        App.Start()
        ' 400 days ahead keeps other schedules out of the period; the second one, ten days later,
        ' lies outside it.
        Dim d = Today.AddDays(400).AddHours(9)
        Write(Schedule("sc list", d))
        Write(Schedule("sc list later", d.AddDays(10)))
        Dim ar1 = App.BeginUi(Sub() F.Form_Main.Button_Files.PerformClick())
        Dim files = App.WaitForm(Of Dialog_Files)()
        Dim ar2 = App.BeginUi(Sub() files.Button_Schedule_List.PerformClick())
        Dim lst = App.WaitForm(Of Dialog_Schedule_List)()
        Dim grid = lst.DataGridView_Schedule_List
        Dim int_Row = App.Ui(Function()
                                 ' Each value is followed by a raised CloseUp, after which the
                                 ' grid shows the day before d to the day after.
                                 lst.DateTimePicker_Start.Value = d.Date.AddDays(-1)
                                 Raise(lst.DateTimePicker_Start, "CloseUp", EventArgs.Empty)
                                 lst.DateTimePicker_End.Value = d.Date.AddDays(1)
                                 Raise(lst.DateTimePicker_End, "CloseUp", EventArgs.Empty)
                                 ' Column 14 holds the memo.
                                 Dim str_Memo = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(x) CStr(x.Cells(14).Value)).ToList()
                                 Assert.DoesNotContain("sc list later", str_Memo)
                                 Return str_Memo.IndexOf("sc list")
                             End Function)
        Assert.True(int_Row >= 0)

        ' A double-click on the memo cell opens the editor for that schedule; Cancel leaves it
        ' unchanged.
        App.Ui(Sub() Raise(grid, "CellMouseDoubleClick", New DataGridViewCellMouseEventArgs(14, int_Row, 5, 5, Mouse(New Point(5, 5)))))
        Dim ed = App.WaitForm(Of Dialog_EditSchedule2)()
        Assert.Equal("sc list", App.Ui(Function() ed.TextBox_Memo.Text))
        App.Ui(Sub() ed.Button_Cancel.PerformClick())

        ' "○" in column 0 marks the row; Button_Schedule_Delete removes only marked schedules
        ' after confirming.
        App.Ui(Sub() grid.Rows(int_Row).Cells(0).Value = "○")
        Dim ar3 = App.BeginUi(Sub() lst.Button_Schedule_Delete.PerformClick())
        Assert.Equal("選択したスケジュールを完全に削除しますか？", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar3)
        Assert.Equal(0, Units("sc list").Rows.Count)
        Assert.Equal(1, Units("sc list later").Rows.Count)
        ' The dialogs close innermost first, each EndUi matching its BeginUi.
        App.Ui(Sub() lst.Cancel_Button.PerformClick())
        App.EndUi(ar2)
        App.Ui(Sub() files.Cancel_Button.PerformClick())
        App.EndUi(ar1)
    End Sub

    <Fact>
    Public Sub The_viewer_draws_its_hour_scale_and_the_current_time()
        App.Start()
        App.Ui(Sub()
                   If Not F.Form_Schedule.Visible Then F.Form_Schedule.Show(Today)
                   ' Main_Timer(0) draws the scale into PBox_Scale_img0 and PBox_Scale_img1.
                   F.Form_Schedule.Main_Timer(0)
               End Sub)
        ' Copies are taken on the UI thread so their pixels can be read here while the form keeps
        ' its own bitmaps.
        Dim img0 = App.Ui(Function() CType(CType(Fld(F.Form_Schedule, "PBox_Scale_img0"), Bitmap).Clone(), Bitmap))
        Dim img1 = App.Ui(Function() CType(CType(Fld(F.Form_Schedule, "PBox_Scale_img1"), Bitmap).Clone(), Bitmap))
        Dim int_P As Integer = App.Ui(Function() Fld(F.Form_Schedule, "int_G_TimePitch"))
        Dim int_Y = img0.Height - 2
        ' Hour lines where the bars of that hour begin, under a light yellow band.
        For Each int_H In {0, 7, 24}
            ' Hours 0, 7 and 24 lie at x = pitch × hour + 60: grey in the bottom row, light yellow
            ' in the top row an eighth of the pitch further in.
            Assert.Equal(Color.Gray.ToArgb(), img1.GetPixel(int_P * int_H + 60, int_Y).ToArgb())
            Assert.Equal(Color.LightYellow.ToArgb(), img1.GetPixel(int_P * int_H + 60 + int_P \ 8, 0).ToArgb())
        Next
        ' At that column the bottom row is white.
        Assert.Equal(Color.White.ToArgb(), img1.GetPixel(int_P * 7 + 60 + int_P \ 8, int_Y).ToArgb())
        ' The current time in red in phase 0 only.
        Dim int_X = CInt(int_P * Now.TimeOfDay.TotalHours + 60)
        ' The red mark is looked for in six columns, int_X − 3 to int_X + 2.
        Dim red = Function(img As Bitmap) Enumerable.Range(int_X - 3, 6).Any(Function(x) img.GetPixel(x, int_Y).ToArgb() = Color.Red.ToArgb())
        Assert.True(red(img0))
        Assert.False(red(img1))
    End Sub

    <Fact>
    Public Sub The_editor_rejects_a_repeat_with_no_matching_day_or_over_3000_days()
        App.Start()
        Dim dlg = NewFromButton()
        App.Ui(Sub() dlg.TextBox_Memo.Text = "sc no day")
        ' First the no-day refusal, then ARepeat ticked and 3000 days added to the end date.
        RefuseNoDay(dlg.CheckBox_Repeat, dlg.Button_OK)
        App.Ui(Sub()
                   Raise(dlg.CheckBox_ARepeat, "Click", EventArgs.Empty)
                   dlg.DateTimePicker_Repeat.Value = dlg.DateTimePicker_Repeat.Value.AddDays(3000)
               End Sub)
        Dim ar = App.BeginUi(Sub() dlg.Button_OK.PerformClick())
        ' The start day plus 3000 days makes 3001; the editor stays open, and nothing is written
        ' after Cancel.
        Assert.Equal("くり返し数が 3001個となっています。　くり返し数を3000個以下にしてください。", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
        Assert.True(App.Ui(Function() dlg.Visible))
        App.Ui(Sub() dlg.Button_Cancel.PerformClick())
        Assert.Equal(0, Units("sc no day").Rows.Count)
    End Sub

    <Fact>
    Public Sub Repeat_rules_every_n_days_weeks_months_and_years()
        App.Start()
        ' End dates count: every three days from 1 January reaches 10 January exactly.
        Assert.Equal({"2030-01-01", "2030-01-04", "2030-01-07", "2030-01-10"}, Dates(Schedule("sc rule days", #1/1/2030 9:00#, 3, 0, #1/10/2030#)))
        ' Every two weeks from 1 March to 26 April gives five days.
        Assert.Equal({"2030-03-01", "2030-03-15", "2030-03-29", "2030-04-12", "2030-04-26"}, Dates(Schedule("sc rule weeks", #3/1/2030 9:00#, 2, 1, #4/26/2030#)))
        ' Months and years count from the first date, so month ends and 29 February come back.
        Assert.Equal({"2031-01-31", "2031-02-28", "2031-03-31", "2031-04-30", "2031-05-31", "2031-06-30"}, Dates(Schedule("sc rule months", #1/31/2031 9:00#, 1, 2, #6/30/2031#)))
        ' 29 February falls back to the 28th in common years and returns in 2032.
        Assert.Equal({"2028-02-29", "2029-02-28", "2030-02-28", "2031-02-28", "2032-02-29", "2033-02-28"}, Dates(Schedule("sc rule years", #2/29/2028 9:00#, 1, 3, #2/28/2033#)))
        ' No repetition: the start day alone; repetition with no mode: no day at all.
        Assert.Equal({"2030-07-01"}, Dates(Schedule("sc rule once", #7/1/2030 9:00#, 0, 0, #6/1/2030#)))
        ' SRepeatCheck 1 with ARepeatCheck 0 leaves no rule, so the count is 0.
        Dim rs = Schedule("sc rule no mode", #7/1/2030 9:00#, 1, 0, #7/31/2030#)
        rs.ARepeatCheck = 0
        Assert.Equal(0L, Count(rs))
    End Sub

    <Fact>
    Public Sub Repeat_rules_nth_weekdays_of_chosen_months_keep_time_length_and_alarm()
        App.Start()
        Dim rs = Schedule("sc rule 2nd tuesday", #1/1/2030 23:30#, 0, 0, #12/31/2030#)
        rs.SRepeatCheck = 1
        rs.WeekCheck = 1
        ' The results show bits 4 and 32 as March and June and Tue = 2 as the second Tuesday: 12
        ' March and 11 June 2030.
        rs.WeekMonth = 4 Or 32
        rs.Tue = 2
        ' Each unit keeps the 90-minute length across midnight and the alarm 15 minutes before the
        ' start.
        rs.EndTime = #1/2/2030 1:00#
        rs.AlarmTime1 = #1/1/2030 23:15#
        Assert.Equal({"2030-03-12", "2030-06-11"}, Dates(rs))
        Dim r = Units(rs.Memo).Rows(1)
        Assert.Equal(#6/11/2030 23:30#, CDate(r("StartTime")))
        Assert.Equal(#6/12/2030 1:00#, CDate(r("EndTime")))
        Assert.Equal(#6/11/2030 23:15#, CDate(r("AlarmTime1")))

        rs = Schedule("sc rule 5th friday", #1/1/2030 9:00#, 0, 0, #12/31/2030#)
        rs.SRepeatCheck = 1
        rs.WeekCheck = 1
        ' Fri = 16 picks the fifth Friday; with WeekMonth as Clear leaves it, the four 2030 months
        ' that have one come out.
        rs.Fri = 16
        Assert.Equal({"2030-03-29", "2030-05-31", "2030-08-30", "2030-11-29"}, Dates(rs))
    End Sub

    <Fact>
    Public Sub Repeat_rules_the_update_date_and_the_3000_limit()
        App.Start()
        Dim rs = Schedule("sc rule update", #5/1/2030 9:00#, 1, 0, #5/10/2030#)
        ' Ten daily units, 1 to 10 May.
        Assert.Equal(10L, Count(rs))
        ' From the update date's day on, whatever its time of day.
        Assert.Equal(6L, Count(rs, 1, #5/5/2030 15:00#))

        ' The count goes past the limit, so that the editor can refuse the series.
        Assert.Equal(3001L, Count(Schedule("sc rule limit", #1/1/2030 9:00#, 1, 0, #1/1/2030#.AddDays(3000))))
    End Sub

End Class
