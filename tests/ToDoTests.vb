Imports System.Reflection

''' <summary>
''' ToDos: the editor Dialog_EditToDo, the ToDo areas of the main window (Form_Main) and of
''' the ToDo viewer (Form_ToDo), their menus and pickers, the carry-over and the ToDo list.
''' </summary>
Public Class ToDoTests

    ' Default instances are kept per thread: take them on the program's.
    Private Shared Function MainForm() As Global.SYVOTRO.Form_Main
        Return App.Ui(Function() Global.SYVOTRO.My.MyProject.Forms.Form_Main)
    End Function

    ''' <summary>
    ''' Like MainForm, the viewer's default instance is taken on the program's thread.
    ''' </summary>
    Private Shared Function Viewer() As Global.SYVOTRO.Form_ToDo
        Return App.Ui(Function() Global.SYVOTRO.My.MyProject.Forms.Form_ToDo)
    End Function

    ''' <summary>The ToDo area of the main window or of the viewer.</summary>
    Private Shared Function Area(frm As Form) As PictureBox
        Return If(TypeOf frm Is Global.SYVOTRO.Form_Main, CType(frm, Global.SYVOTRO.Form_Main).PictureBox2, CType(frm, Global.SYVOTRO.Form_ToDo).PictureBox1)
    End Function

    Private Shared Function Tag(str_Name As String) As String
        ' Gives memos such as "td A 1a2b3c4d". The eight random hex digits keep memos apart across
        ' runs that share a data file. Shown and Order take the second word, so a name used with
        ' them must be a single word.
        Return "td " & str_Name & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Function Mouse(int_X As Integer, int_Y As Integer, Optional int_Clicks As Integer = 1) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, int_Clicks, int_X, int_Y, 0)
    End Function

    ''' <summary>The boxes the form drew for its ToDos (its ToDoBox), by Unit_ID; image coordinates.</summary>
    Private Shared Function Boxes(frm As Form) As Dictionary(Of Long, Rectangle)
        Return App.Ui(Function()
                          Dim box = frm.GetType().GetField("ToDoBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
                          Dim f = Function(str_Name As String) box.GetType().GetField(str_Name).GetValue(box)
                          Dim dic As New Dictionary(Of Long, Rectangle)
                          For i = 0 To f("lng_Schedule_Unit_ID").Length - 1
                              ' Slots with ID 0 or less are unused and are skipped. Each box is
                              ' built from int_X, int_Y, int_DX and int_DY.
                              If f("lng_Schedule_Unit_ID")(i) > 0 Then dic(f("lng_Schedule_Unit_ID")(i)) = New Rectangle(f("int_X")(i), f("int_Y")(i), f("int_DX")(i), f("int_DY")(i))
                          Next
                          Return dic
                      End Function)
    End Function

    ''' <summary>A point on the ToDo's row, right of its tick box.</summary>
    Private Shared Function OnRow(frm As Form, row As DataRow) As Point
        Dim rc = Boxes(frm)(CLng(row("Unit_ID")))
        ' The point is 30 pixels right of the box's left edge, halfway down. For example, a box at
        ' (4, 40) with height 20 gives (34, 50).
        Return New Point(rc.X + 30, rc.Y + rc.Height \ 2)
    End Function

    ''' <summary>A point just below the last ToDo, where none is.</summary>
    Private Shared Function BelowRows(frm As Form) As Point
        Return New Point(30, Boxes(frm).Values.Select(Function(r) r.Bottom).DefaultIfEmpty(0).Max() + 2)
    End Function

    Private Shared Sub DoubleClick(frm As Form, pt As Point)
        ' A click count of 2 is passed to the area's MouseDoubleClick handler at the given point.
        App.Ui(Sub() Raise(Area(frm), "MouseDoubleClick", Mouse(pt.X, pt.Y, 2)))
    End Sub

    ''' <summary>The items of both ToDo menus of both forms, in their order.</summary>
    Private Enum Item
        Top
        Up
        [End]
        [New]
        Edit
    End Enum

    ''' <summary>Moves the pointer over the ToDo area and clicks an item of the menu the area shows.</summary>
    Private Shared Sub Menu(frm As Form, pt As Point, int_Item As Item)
        App.Ui(Sub()
                   Raise(Area(frm), "MouseMove", New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
                   ' The Item value is used as the index into the menu's items, so the enum must
                   ' keep the menu's item order.
                   Area(frm).ContextMenuStrip.Items(int_Item).PerformClick()
               End Sub)
    End Sub

    Private Shared Function Editor() As Global.SYVOTRO.Dialog_EditToDo
        Return App.WaitForm(Of Global.SYVOTRO.Dialog_EditToDo)()
    End Function

    ''' <summary>Writes the memo into the open editor and presses OK; a message box fails the test.</summary>
    Private Shared Sub Save(str_Memo As String, Optional set_Up As Action(Of Global.SYVOTRO.Dialog_EditToDo) = Nothing)
        Dim dlg = Editor()
        App.Ui(Sub()
                   dlg.TextBox_Memo.Text = str_Memo
                   If set_Up IsNot Nothing Then set_Up(dlg)
               End Sub)
        ' OK is begun without waiting, because a message box would keep the click from returning.
        Dim ar = App.BeginUi(Sub() dlg.Button_OK.PerformClick())
        ' If the click has not returned after 10 seconds, a message box is taken to be open. Its
        ' text is read while it is answered with Cancel, the editor is closed, and the test fails
        ' with that text.
        If Not ar.AsyncWaitHandle.WaitOne(10000) Then
            Dim str_Msg = App.AnswerMsgBox(DialogResult.Cancel)
            App.EndUi(ar)
            App.Ui(Sub() dlg.Button_Cancel.PerformClick())
            Assert.Fail(str_Msg)
        End If
        App.EndUi(ar)
    End Sub

    ''' <summary>A new ToDo through the main window's button.</summary>
    Private Shared Function NewToDo(str_Memo As String, Optional set_Up As Action(Of Global.SYVOTRO.Dialog_EditToDo) = Nothing) As DataRow
        App.Ui(Sub() MainForm().Button_NewToDo.PerformClick())
        Save(str_Memo, set_Up)
        ' Single fails the test unless the memo was saved exactly once.
        Return Units(str_Memo).Single()
    End Function

    Private Shared Function Units(str_Memo As String) As DataRow()
        ' The memo goes into the SQL as a quoted literal, so it must contain no single quote, and
        ' the memos from Tag contain none. Rows come sorted by StartTime.
        Return App.Query("SELECT * FROM Schedule_Unit WHERE SMemo = '" & str_Memo & "' ORDER BY StartTime").Rows.Cast(Of DataRow)().ToArray()
    End Function

    Private Shared Function Unit(row As DataRow) As DataRow
        ' SingleOrDefault returns Nothing once the row is gone, which the edit tests assert after
        ' an edit has replaced the row.
        Return App.Query("SELECT * FROM Schedule_Unit WHERE Unit_ID = " & row("Unit_ID").ToString()).Rows.Cast(Of DataRow)().SingleOrDefault()
    End Function

    ''' <summary>The memos of the rows in the order the form shows them.</summary>
    Private Shared Function Shown(frm As Form, ParamArray rows() As DataRow) As String
        Dim dic = Boxes(frm)
        ' Rows are sorted by the Y of their drawn boxes, and a row the form did not draw throws
        ' KeyNotFoundException. "td B 9f8e7d6c" yields "B".
        Return String.Join(",", rows.OrderBy(Function(r) dic(CLng(r("Unit_ID"))).Y).Select(Function(r) CStr(r("SMemo")).Split(" "c)(1)))
    End Function

    ''' <summary>Where a day is in a month calendar drawn by Draw_Cal_img for dat_Shown.</summary>
    Private Shared Function CalDay(pic As PictureBox, dat_Shown As Date, dat As Date) As MouseEventArgs
        Dim dat_0 = New Date(dat_Shown.Year, dat_Shown.Month, 1)
        ' Uses the same grid as the holiday calendar: n counts days from the Sunday on or before
        ' the 1st of dat_Shown's month. The weeks start at the third of nine rows.
        Dim n = (dat - dat_0.AddDays(-dat_0.DayOfWeek)).Days
        Return Mouse(CInt((n Mod 7 + 0.5) * (pic.Width - 2) / 7), CInt((n \ 7 + 2.5) * (pic.Height - 2) / 9))
    End Function

    ''' <summary>Puts the ToDo on yesterday in the data file, as if it had been made then.</summary>
    Private Shared Sub ToYesterday(row As DataRow)
        ' The date is written as invariant "yyyy-MM-dd HH:mm:ss" text for the SQL, at midnight
        ' yesterday.
        Dim str_D = "'" & Today.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        Exec("UPDATE Schedule_Unit SET StartTime = " & str_D & ", EndTime = " & str_D & ", ToDoBaseDate = " & str_D & " WHERE Unit_ID = " & row("Unit_ID").ToString())
        Exec("UPDATE Schedule SET StartTime = " & str_D & ", EndTime = " & str_D & " WHERE Schedule_ID = " & row("Schedule_ID").ToString())
    End Sub

    ''' <summary>Clicks tomorrow in the editor's calendar.</summary>
    Private Shared Sub OnTomorrow(dlg As Global.SYVOTRO.Dialog_EditToDo)
        ' The editor's calendar is taken to be showing today's month.
        Raise(dlg.PictureBox_Cal, "MouseClick", CalDay(dlg.PictureBox_Cal, Today, Today.AddDays(1)))
    End Sub

    '--------------------------------------------------------------------
    '  Jobs
    '--------------------------------------------------------------------

    <Fact>
    Public Sub New_ToDo_from_the_main_windows_button_on_a_day_of_the_editors_calendar()
        App.Start()
        Dim str_Memo = Tag("button")
        Dim row = NewToDo(str_Memo, AddressOf OnTomorrow)
        ' Clicking tomorrow in the editor sets both the start and the base date.
        Assert.Equal(Today.AddDays(1), CDate(row("StartTime")))
        Assert.Equal(Today.AddDays(1), CDate(row("ToDoBaseDate")))
        Assert.Equal(1L, CLng(row("ToDo_Mode")))
        ' The parent Schedule row carries the same memo as its unit.
        Assert.Equal(str_Memo, CStr(App.Query("SELECT SMemo FROM Schedule WHERE Schedule_ID = " & row("Schedule_ID").ToString()).Rows(0)(0)))
        ' The main window is enabled again once the editor has closed.
        Assert.True(App.Ui(Function() MainForm().Enabled))
    End Sub

    <Fact>
    Public Sub New_ToDo_from_a_double_click_on_the_ToDo_area()
        App.Start()
        For Each frm As Form In New Form() {MainForm(), Viewer()}
            Dim str_Memo = Tag("double-click")
            DoubleClick(frm, BelowRows(frm))
            Save(str_Memo)
            Dim row = Units(str_Memo).Single()
            Assert.Equal(Today, CDate(row("StartTime")))
            Assert.True(Boxes(frm).ContainsKey(CLng(row("Unit_ID"))))
        Next
    End Sub

    <Fact>
    Public Sub New_ToDo_from_the_menus()
        App.Start()
        ' The main window's ToDo menu opens on a ToDo only: the new one must not take its tick.
        Dim row_On = NewToDo(Tag("ticked"))
        Dim pt = OnRow(MainForm(), row_On)
        ' The click lands 25 pixels left of and 4 pixels above the OnRow point, which is 5 pixels
        ' into the box, on the tick box. This ticks row_On.
        App.Ui(Sub() Raise(MainForm().PictureBox2, "MouseClick", Mouse(pt.X - 25, pt.Y - 4)))
        Dim str_Memo = Tag("menu")
        Menu(MainForm(), OnRow(MainForm(), row_On), Item.New)
        Save(str_Memo)
        Dim row = Units(str_Memo).Single()
        Assert.Equal(Today, CDate(row("StartTime")))
        Assert.Equal(0L, CLng(row("ToDo_Check")))
        Assert.Equal(CLng(row("Unit_ID")), CLng(row("Display_Order")))

        str_Memo = Tag("viewer menu")
        Menu(Viewer(), OnRow(Viewer(), row_On), Item.New)
        Save(str_Memo)
        Assert.Equal(Today, CDate(Units(str_Memo).Single()("StartTime")))
    End Sub

    <Fact>
    Public Sub Edit_a_ToDo_in_the_main_window_and_delete_it_in_the_viewer()
        App.Start()
        Dim row = NewToDo(Tag("edit"))
        DoubleClick(MainForm(), OnRow(MainForm(), row))
        Assert.Equal(CStr(row("SMemo")), App.Ui(Function() Editor().TextBox_Memo.Text))
        Dim str_Memo = Tag("edited")
        Save(str_Memo)
        Dim row_New = Units(str_Memo).Single()
        ' The edit keeps the Schedule_ID but writes a new unit row. Unit(row) is therefore Nothing
        ' afterwards.
        Assert.Equal(CLng(row("Schedule_ID")), CLng(row_New("Schedule_ID")))
        Assert.Equal(Today, CDate(row_New("StartTime")))
        Assert.Null(Unit(row))

        Menu(Viewer(), OnRow(Viewer(), row_New), Item.Edit)
        Dim dlg = Editor()
        Dim ar = App.BeginUi(Sub() dlg.Button_Delete.PerformClick())
        ' Delete asks for confirmation, answered here with OK.
        Assert.Equal("ＴｏＤｏを１件削除しますか？", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
        Assert.Empty(Units(str_Memo))
        ' Deleting the one unit also removes its Schedule row.
        Assert.Equal(0, App.Query("SELECT * FROM Schedule WHERE Schedule_ID = " & row("Schedule_ID").ToString()).Rows.Count)
        Assert.False(Boxes(Viewer()).ContainsKey(CLng(row_New("Unit_ID"))))
    End Sub

    ''' <summary>Needs Module1.DB_Schedule_Unit_RepeatWrite.</summary>
    <Fact>
    Public Sub Repeating_ToDo_then_one_occurrence_and_the_whole_series()
        App.Start()
        Dim str_Memo = Tag("daily")
        App.Ui(Sub() MainForm().Button_NewToDo.PerformClick())
        Save(str_Memo, Sub(dlg)
                           ' A daily repeat up to today + 2 gives exactly three units: today,
                           ' tomorrow and the day after.
                           dlg.CheckBox_Repeat.Checked = True
                           dlg.CheckBox_ARepeat.Checked = True
                           dlg.DateTimePicker_Repeat.Value = Today.AddDays(2)
                       End Sub)
        Dim rows = Units(str_Memo)
        Assert.Equal({Today, Today.AddDays(1), Today.AddDays(2)}, rows.Select(Function(r) CDate(r("StartTime"))).ToArray())
        Assert.All(rows, Sub(r) Assert.Equal(1L, CLng(r("SRepeatCheck"))))
        Dim lng_Schedule_ID = CLng(rows(0)("Schedule_ID"))

        ' As Dialog_EditorSelect does for "this ToDo only" (kind 1) and "the whole series" (kind 0).
        Dim str_One = Tag("one day")
        ' Kind 1 edits the single unit found by its Unit_ID on its own date, keeping its
        ' Display_Order.
        App.Ui(Sub() Global.SYVOTRO.My.MyProject.Forms.Dialog_EditToDo.ShowDialog(1, CLng(rows(1)("Unit_ID")), Today.AddDays(1), CLng(rows(1)("Display_Order")), 0, Today.AddDays(1), Point.Empty))
        Save(str_One)
        Assert.Equal(Today.AddDays(1), CDate(Units(str_One).Single()("StartTime")))
        ' The single-day edit takes that unit out of the series under the old memo, so two units
        ' are left.
        Assert.Equal(2, Units(str_Memo).Length)

        Dim str_All = Tag("series")
        ' Kind 0 with the Schedule_ID rewrites the whole series.
        App.Ui(Sub() Global.SYVOTRO.My.MyProject.Forms.Dialog_EditToDo.ShowDialog(0, lng_Schedule_ID, Today, 0, 0, Today, Point.Empty))
        Save(str_All)
        Assert.Equal(3, Units(str_All).Length)
        ' The series edit also rewrites the unit edited on its own, so none keeps the one-day
        ' memo.
        Assert.Empty(Units(str_One))
    End Sub

    <Fact>
    Public Sub Tick_a_ToDo_done_and_undo_it()
        App.Start()
        Dim row = NewToDo(Tag("tick"))
        ' Ticked in the main window, unticked in the viewer.
        Dim lng_Check As Long = 0
        For Each frm As Form In New Form() {MainForm(), Viewer()}
            Dim rc = Boxes(frm)(CLng(row("Unit_ID")))
            App.Ui(Sub() Raise(Area(frm), "MouseClick", Mouse(rc.X + 5, rc.Y + 5)))
            ' Toggles between 1 and 0, so the viewer's click is expected to untick what the main
            ' window's click ticked.
            lng_Check = 1 - lng_Check
            Assert.Equal(lng_Check, CLng(Unit(row)("ToDo_Check")))
            ' CheckedTime is set again on both the tick and the untick.
            Assert.True(CDate(Unit(row)("CheckedTime")) > Now.AddMinutes(-1))
        Next
    End Sub

    <Fact>
    Public Sub Move_a_ToDo_to_the_top_up_one_line_and_to_the_end()
        App.Start()
        Dim a = NewToDo(Tag("A")), b = NewToDo(Tag("B")), c = NewToDo(Tag("C"))
        Dim frm = MainForm()
        ' Starting from A,B,C: Top on C gives C,A,B, then Up on B gives C,B,A, then End on C gives
        ' B,A,C.
        Menu(frm, OnRow(frm, c), Item.Top)
        Assert.Equal("C,A,B", Shown(frm, a, b, c))
        Menu(frm, OnRow(frm, b), Item.Up)
        Assert.Equal("C,B,A", Shown(frm, a, b, c))
        Menu(frm, OnRow(frm, c), Item.End)
        Assert.Equal("B,A,C", Shown(frm, a, b, c))
        Assert.Equal("B,A,C", Shown(Viewer(), a, b, c))
    End Sub

    <Fact>
    Public Sub Move_a_ToDo_within_its_priority_in_the_viewer()
        App.Start()
        Dim frm = Viewer()
        ' Y has priority index 0, while X and Z share index 1.
        Dim y = NewToDo(Tag("Y"), Sub(dlg) dlg.ComboBox_Priority.SelectedIndex = 0)
        Dim x = NewToDo(Tag("X"), Sub(dlg) dlg.ComboBox_Priority.SelectedIndex = 1)
        Dim z = NewToDo(Tag("Z"), Sub(dlg) dlg.ComboBox_Priority.SelectedIndex = 1)
        Try
            App.Ui(Sub()
                       ' Sorting by priority is switched directly on the program's thread, and the
                       ' menus and drawings are refreshed to match.
                       Global.SYVOTRO.Module1.int_G_ToDo_Sort_Priority = 1
                       frm.ContextMenuStrip_Set()
                       Global.SYVOTRO.Module1.All_ReDraw()
                   End Sub)
            Assert.Equal("Y,X,Z", Shown(frm, x, y, z))
            ' Moves stay within a priority: Up and Top on Z never pass Y, and End keeps Z last
            ' among X and Z.
            Menu(frm, OnRow(frm, z), Item.Up)
            Assert.Equal("Y,Z,X", Shown(frm, x, y, z))
            Menu(frm, OnRow(frm, z), Item.End)
            Assert.Equal("Y,X,Z", Shown(frm, x, y, z))
            Menu(frm, OnRow(frm, z), Item.Top)
            Assert.Equal("Y,Z,X", Shown(frm, x, y, z))
        Finally
            ' Sorting is turned off and redrawn even when an assertion fails.
            App.Ui(Sub()
                       Global.SYVOTRO.Module1.int_G_ToDo_Sort_Priority = 0
                       frm.ContextMenuStrip_Set()
                       Global.SYVOTRO.Module1.All_ReDraw()
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Unfinished_shifting_ToDo_is_carried_over_to_today_at_start_up()
        App.Start()
        Dim row = NewToDo(Tag("carried"), Sub(dlg) dlg.CheckBox_ToDo_Shift.Checked = True)
        Dim dat_Yesterday = Today.AddDays(-1)
        ' The data file is edited only while the program is stopped, so the start that follows
        ' does the carry-over.
        App.Stop()
        ToYesterday(row)
        App.Start()
        Assert.Equal(Today, CDate(Unit(row)("StartTime")))
        Assert.Equal(dat_Yesterday, CDate(Unit(row)("ToDoBaseDate")))

        ' Edited where it is shown, it stays on today and keeps its first day.
        DoubleClick(MainForm(), OnRow(MainForm(), row))
        Save(CStr(row("SMemo")))
        Dim row_New = Units(CStr(row("SMemo"))).Single()
        Assert.Equal(Today, CDate(row_New("StartTime")))
        Assert.Equal(dat_Yesterday, CDate(row_New("ToDoBaseDate")))
        Assert.Equal(1L, CLng(row_New("ToDo_Shift")))
    End Sub

    <Fact>
    Public Sub ToDo_list_period_open_tick_and_delete()
        App.Start()
        Dim row_A = NewToDo(Tag("list A"))
        Dim row_B = NewToDo(Tag("list B"), AddressOf OnTomorrow)
        Dim ar_Files = App.BeginUi(Sub() MainForm().Button_Files.PerformClick())
        Dim dlg_Files = App.WaitForm(Of Global.SYVOTRO.Dialog_Files)()
        Dim ar_List = App.BeginUi(Sub() dlg_Files.Button_ToDo_List.PerformClick())
        Dim dlg = App.WaitForm(Of Global.SYVOTRO.Dialog_ToDo_List)()
        Dim grid = App.Ui(Function() dlg.DataGridView_ToDo_List)
        ' Returns the grid index of the row whose column 14 holds the memo, or -1 when there is
        ' none.
        Dim Find = Function(str_M As String) App.Ui(Function() grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(14).Value) = str_M).Select(Function(r) r.Index).DefaultIfEmpty(-1).First())

        App.Ui(Sub()
                   dlg.DateTimePicker_End.Value = Today
                   ' The list is read again on the picker's CloseUp event. With the end set to
                   ' today, B on tomorrow must be left out.
                   Raise(dlg.DateTimePicker_End, "CloseUp", EventArgs.Empty)
               End Sub)
        Assert.True(Find(CStr(row_A("SMemo"))) >= 0)
        Assert.Equal(-1, Find(CStr(row_B("SMemo"))))
        App.Ui(Sub()
                   dlg.DateTimePicker_End.Value = Today.AddDays(1)
                   Raise(dlg.DateTimePicker_End, "CloseUp", EventArgs.Empty)
               End Sub)
        Assert.True(Find(CStr(row_B("SMemo"))) >= 0)

        Dim i = Find(CStr(row_A("SMemo")))
        ' A double-click on the memo cell of A's row opens A in the editor.
        App.Ui(Sub() Raise(grid, "CellMouseDoubleClick", New DataGridViewCellMouseEventArgs(14, i, 5, 5, Mouse(5, 5, 2))))
        Dim str_Memo = Tag("list opened")
        Save(str_Memo)
        i = Find(str_Memo)
        Assert.True(i >= 0)

        App.Ui(Sub()
                   grid.Rows(i).Cells(0).Selected = True
                   ' Selecting column 0 and releasing the mouse marks the row with "○", and the
                   ' delete button acts on the marked rows.
                   Raise(grid, "MouseUp", Mouse(5, 5))
               End Sub)
        Assert.Equal("○", App.Ui(Function() CStr(grid.Rows(i).Cells(0).Value)))
        Dim ar = App.BeginUi(Sub() dlg.Button_ToDo_Delete.PerformClick())
        Assert.Equal("選択したＴｏＤｏを完全に削除しますか？", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
        Assert.Empty(Units(str_Memo))
        ' Only the marked row is deleted, and B is untouched.
        Assert.Single(Units(CStr(row_B("SMemo"))))
        Assert.Equal(-1, Find(str_Memo))

        ' The dialogs are closed in reverse order, each followed by EndUi for the click that
        ' opened it.
        App.Ui(Sub() dlg.Cancel_Button.PerformClick())
        App.EndUi(ar_List)
        App.Ui(Sub() dlg_Files.Cancel_Button.PerformClick())
        App.EndUi(ar_Files)
    End Sub

    '--------------------------------------------------------------------
    '  Rules
    '--------------------------------------------------------------------

    <Fact>
    Public Sub ToDo_Replacement_moves_nothing_past_the_ends_or_for_a_ToDo_not_on_the_day()
        App.Start()
        ' A day of this test's own.
        Dim dat = Today.AddDays(200)
        Dim rows = {"A", "B", "C"}.Select(Function(s)
                                              Dim str_Memo = Tag(s)
                                              App.Ui(Sub() Global.SYVOTRO.My.MyProject.Forms.Dialog_EditToDo.ShowDialog(0, 0, dat, 0, 0, Today, Point.Empty))
                                              Save(str_Memo)
                                              Return Units(str_Memo).Single()
                                          End Function).ToArray()
        Dim Order = Function() String.Join(",", rows.Select(Function(r) Unit(r)).OrderBy(Function(r) CLng(r("Display_Order"))).Select(Function(r) CStr(r("SMemo")).Split(" "c)(1)))
        Dim Move = Sub(int_Mode As Integer, dat_Day As Date, lng_Unit As Long) App.Ui(Sub() Global.SYVOTRO.Module1.ToDo_Replacement(int_Mode, dat_Day, lng_Unit))

        ' A is already first and C already last, Unit_ID 0 matches nothing, and C is not on dat +
        ' 1, so none of these five moves changes the order.
        Move(0, dat, CLng(rows(0)("Unit_ID")))
        Move(1, dat, CLng(rows(0)("Unit_ID")))
        Move(2, dat, CLng(rows(2)("Unit_ID")))
        Move(0, dat, 0)
        Move(0, dat.AddDays(1), CLng(rows(2)("Unit_ID")))
        Assert.Equal("A,B,C", Order())
        ' End on A gives B,C,A, and then Up on A gives B,A,C.
        Move(2, dat, CLng(rows(0)("Unit_ID")))
        Assert.Equal("B,C,A", Order())
        Move(1, dat, CLng(rows(0)("Unit_ID")))
        Assert.Equal("B,A,C", Order())
    End Sub

    <Fact>
    Public Sub ToDo_Shift_Check_moves_only_unticked_shifting_ToDos_from_before_the_day()
        App.Start()
        Dim dat_Yesterday = Today.AddDays(-1)
        Dim Shifting = Sub(dlg As Global.SYVOTRO.Dialog_EditToDo) dlg.CheckBox_ToDo_Shift.Checked = True
        Dim row_Moved = NewToDo(Tag("moved"), Shifting)
        Dim row_Ticked = NewToDo(Tag("ticked"), Shifting)
        Dim row_Fixed = NewToDo(Tag("fixed"))
        Dim row_Later = NewToDo(Tag("later"), Shifting)
        For Each row In {row_Moved, row_Ticked, row_Fixed}
            ToYesterday(row)
        Next
        ' The tick is set behind the program's back with SQL.
        Exec("UPDATE Schedule_Unit SET ToDo_Check = 1 WHERE Unit_ID = " & row_Ticked("Unit_ID").ToString())
        App.Ui(Sub()
                   Global.SYVOTRO.Module1.DB_ReData("t_Schedule_Unit")
                   Global.SYVOTRO.Module1.ToDo_Shift_Check(Today)
               End Sub)
        Assert.Equal(Today, CDate(Unit(row_Moved)("StartTime")))
        Assert.Equal(Today, CDate(Unit(row_Moved)("EndTime")))
        Assert.Equal(dat_Yesterday, CDate(Unit(row_Moved)("ToDoBaseDate")))
        Assert.Equal(dat_Yesterday, CDate(Unit(row_Ticked)("StartTime")))
        Assert.Equal(dat_Yesterday, CDate(Unit(row_Fixed)("StartTime")))
        Assert.Equal(Today, CDate(Unit(row_Later)("StartTime")))
        App.Ui(Sub() Global.SYVOTRO.Module1.All_ReDraw())
    End Sub

    <Fact>
    Public Sub The_viewer_scrolled_to_the_end_stays_within_a_list_that_got_shorter()
        App.Start()
        ' A memo of 30 lines is taller than the viewer's list.
        Dim row = NewToDo(Tag("tall") & String.Concat(Enumerable.Repeat(vbCrLf & "-", 29)))
        Dim frm = Viewer()
        Dim Field = Function(str_Name As String) GetType(Global.SYVOTRO.Form_ToDo).GetField(str_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
        Dim Offset = Function() CLng(App.Ui(Function() Field("lng_PBox2_OffsetY")))
        Try
            App.Ui(Sub()
                       ' Maximum - LargeChange + 1 is the largest value a user can scroll a
                       ' WinForms scroll bar to, which is the end of the list.
                       frm.VScrollBar1.Value = frm.VScrollBar1.Maximum - frm.VScrollBar1.LargeChange + 1
                       Raise(frm.VScrollBar1, "Scroll", New ScrollEventArgs(ScrollEventType.EndScroll, frm.VScrollBar1.Value))
                   End Sub)
            Assert.True(Offset() < -100)

            ' Deleted in the main window, the tall row leaves the viewer's list.
            DoubleClick(MainForm(), OnRow(MainForm(), row))
            Dim dlg = Editor()
            Dim ar = App.BeginUi(Sub() dlg.Button_Delete.PerformClick())
            App.AnswerMsgBox(DialogResult.OK)
            App.EndUi(ar)
            ' The furthest the list can scroll is its image height minus the box height, and never
            ' below 0.
            Dim int_End = App.Ui(Function() Math.Max(0, CType(Field("PBox2_img0"), Bitmap).Height - frm.PictureBox1.Height))
            Assert.InRange(-Offset(), 0, int_End)
            ' The scroll bar is brought back in step with the drawing offset.
            Assert.Equal(-Offset(), App.Ui(Function() CLng(frm.VScrollBar1.Value)))
        Finally
            App.Ui(Sub()
                       ' The scroll bar is reset even on failure, so other viewer tests start at
                       ' the top.
                       frm.VScrollBar1.Value = 0
                       Raise(frm.VScrollBar1, "Scroll", New ScrollEventArgs(ScrollEventType.EndScroll, 0))
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Pickers_miss_and_hit()
        App.Start()
        Dim row = NewToDo(Tag("picked"))
        For Each frm As Form In New Form() {MainForm(), Viewer()}
            ' The ToDo menu opens on a ToDo only.
            Dim bol_Miss = True
            ' The point below the rows must cancel the menu's Opening, and the point on the row
            ' must not.
            For Each pt In {BelowRows(frm), OnRow(frm, row)}
                Dim e As New ComponentModel.CancelEventArgs()
                App.Ui(Sub()
                           Raise(Area(frm), "MouseMove", New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
                           Raise(Area(frm).ContextMenuStrip, "Opening", e)
                       End Sub)
                Assert.Equal(bol_Miss, e.Cancel)
                bol_Miss = False
            Next
        Next

        ' A hit hands its tick and order to the editor, which keeps them.
        Dim pt_Main = OnRow(MainForm(), row)
        App.Ui(Sub() Raise(MainForm().PictureBox2, "MouseClick", Mouse(pt_Main.X - 25, pt_Main.Y - 4)))
        DoubleClick(MainForm(), OnRow(MainForm(), row))
        Assert.Equal(CStr(row("SMemo")), App.Ui(Function() Editor().TextBox_Memo.Text))
        Save(CStr(row("SMemo")))
        Dim row_New = Units(CStr(row("SMemo"))).Single()
        Assert.Equal(1L, CLng(row_New("ToDo_Check")))
        Assert.Equal(CLng(row("Display_Order")), CLng(row_New("Display_Order")))

        ' A miss in the seven-day ToDo view gives the day of its column.
        Try
            App.Ui(Sub() Raise(MainForm().RadioButton_ToDo, "MouseClick", Mouse(1, 1)))
            ' The columns are taken as (Width - 16) / 7 wide.
            Dim int_W = App.Ui(Function() (MainForm().PictureBox2.Width - 16) / 7)
            DoubleClick(MainForm(), New Point(CInt(int_W * 3.5), BelowRows(MainForm()).Y))
            Dim dlg = Editor()
            Assert.Equal(Today.AddDays(3), App.Ui(Function() dlg.DateTimePicker_UpdateDate.Value.Date))
            App.Ui(Sub() dlg.Button_Cancel.PerformClick())
        Finally
            ' The main window is put back on its top view even when an assertion fails.
            App.Ui(Sub() Raise(MainForm().RadioButton_Top, "MouseClick", Mouse(1, 1)))
        End Try
    End Sub

End Class
