Imports System.Reflection
Imports Microsoft.Win32
Imports P = SYVOTRO.My.MyProject
Imports M = SYVOTRO.Module1

''' <summary>
''' Settings: 設定、その他 (Dialog_Setting), holidays, the trial licence, help and home page.
''' </summary>
Public Class SettingTests

    ''' <summary>The registry values the settings tests change; Defaults removes them again.</summary>
    Private Shared ReadOnly str_Names As String() = {"Main_TimePitch", "Main_TimeCursor", "Main_DisplayNow",
        "Schedule_TimePitch", "Schedule_TimeCursor", "Schedule_ScrollBar_Visible", "Schedule_BackColor", "Schedule_Opacity",
        "ToDo_BackColor", "ToDo_Opacity", "Schedule_Color", "ScheduleViewer_OnScreen", "ToDoViewer_OnScreen",
        "ToDo_Sort_Priority", "ToDo_Sort_Checked", "Fusen_Width", "Fusen_Height", "Fusen_OnScreen",
        "Schedule_Fusen_TopMost", "Sound", "Gradation", "IME_Mode", "WebHelp", "AutoBackUp_Days", "AutoBackUp_Dirs"}

    ''' <summary>Opens 設定、その他 from the main window, runs act on the dialog, then OK or Cancel.</summary>
    Private Shared Sub Setting(act As Action(Of Global.SYVOTRO.Dialog_Setting), bol_OK As Boolean)
        ' The click is begun without waiting because it returns only once the dialog has closed.
        ' This thread goes on to find the dialog, and EndUi below waits for the click to return.
        Dim ar = App.BeginUi(Sub() P.Forms.Form_Main.Button_Setting.PerformClick())
        Dim dlg = App.WaitForm(Of Global.SYVOTRO.Dialog_Setting)()
        App.Ui(Sub()
                   act(dlg)
                   ' OK or Cancel is pressed in the same call on the program's thread as act, so
                   ' the dialog closes with exactly the values act left in it.
                   If bol_OK Then dlg.OK_Button.PerformClick() Else dlg.Cancel_Button.PerformClick()
               End Sub)
        ' Waits for the Button_Setting click begun above to return, so the caller sees whatever OK
        ' applied or Cancel left.
        App.EndUi(ar)
    End Sub

    ''' <summary>A mouse click at (x, y) through the control's own OnMouseClick.</summary>
    Private Shared Sub Click(ctl As Control, x As Integer, y As Integer)
        ' One left click with no wheel delta; the handler receives only the x and y given here.
        App.Raise(ctl, "MouseClick", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>Clicks colour n (0 to 9) of a palette in Dialog_Setting.</summary>
    Private Shared Sub ClickColor(pb As PictureBox, n As Integer)
        ' The palette is treated as ten equal cells across Width - 4, and the click goes to the
        ' middle of cell n at height 12. For example, Width 204 gives cells 20 wide, so n = 2
        ' clicks at x = 50.
        Click(pb, CInt((n + 0.5) * (pb.Width - 4) / 10), 12)
    End Sub

    ''' <summary>
    ''' Expected colours are built with the same Color_Tran call the program uses, not written as
    ''' fixed values. col is passed in both positions, and whatever the call leaves in col is
    ''' returned.
    ''' </summary>
    Private Shared Function Tran(col As Color) As Color
        M.Color_Tran(col, col)
        Return col
    End Function

    ''' <summary>Ends the program, removes the settings above and starts it again.</summary>
    Private Shared Sub Defaults()
        ' The program is stopped before the values are removed and started afterwards, so the new
        ' run reads the key without the test values.
        App.Stop()
        ' CreateSubKey opens the key, or makes it if it is absent, so the loop below always has a
        ' key to work on.
        Using reg = Registry.CurrentUser.CreateSubKey(M.str_G_Reg & M.lng_G_Ver)
            For Each str_Name In str_Names
                ' With False, a value that a test never wrote is skipped instead of throwing.
                reg.DeleteValue(str_Name, False)
            Next
        End Using
        App.Start()
    End Sub

    ''' <summary>Ends the program, changes its data file with sql and starts it again.</summary>
    Private Shared Sub ChangeData(str_Sql As String)
        ' The data file is changed only while the program is stopped, and the next start reads the
        ' edited rows.
        App.Stop()
        App.Exec(str_Sql)
        App.Start()
    End Sub

    ''' <summary>Names of this test's ToDos on 2099/1/1 in the order the viewers read them.</summary>
    Private Shared Function ToDoOrder() As String
        ' The rows are read through the program's own DB_Schedule_Unit_ScopeRead, so they come
        ' back in whatever order the current sort settings give. The "st-" filter keeps only the
        ' two rows this test writes on a far-off day.
        Return App.Ui(Function()
                          Dim ds As New DataSet
                          M.DB_Schedule_Unit_ScopeRead(#1/1/2099#, 1, ds)
                          Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("SName"))).Where(Function(s) s.StartsWith("st-")))
                      End Function)
    End Function

    <Fact>
    Public Sub Each_group_of_settings_takes_effect_and_holds_after_a_restart()
        App.Start()
        App.Ui(Sub()
                   If Not P.Forms.Form_ToDo.Visible Then P.Forms.Form_ToDo.Show(Today)
                   ' Priorities 30 and 10 are written in that order. The unsorted order
                   ' st-30,st-10 therefore differs from the order after sorting by priority.
                   For Each int_P In {30, 10}
                       Dim rs As M.rs_Schedule
                       rs.Clear()
                       rs.ToDo_Mode = 1 : rs.Name = "st-" & int_P : rs.Priority = int_P
                       rs.StartTime = #1/1/2099 9:00:00 AM# : rs.EndTime = rs.StartTime
                       M.DB_Schedule_Write(1, rs, 0)
                   Next
               End Sub)
        ' This is the order before the settings change, which the assertion after OK must reverse.
        Assert.Equal("st-30,st-10", ToDoOrder())
        Try
            Setting(Sub(d)
                        d.ComboBox_Main_TimePitch.SelectedItem = "120"
                        ClickColor(d.PictureBox_ToDo_Color, 2)
                        ClickColor(d.PictureBox_Schedule_DefaultColor, 0)
                        d.CheckBox_ToDo_Sort_Priority.Checked = True
                        d.NumericUpDown_Fusen_Width.Value = 260
                        d.NumericUpDown_Fusen_Height.Value = 140
                    End Sub, True)
            ' The checks run twice: once right after OK and once after App.Restart. This shows
            ' that each setting is both applied at once and read back from storage.
            For int_Run = 0 To 1
                ' The main window's scroll range follows the time pitch: 120 × 24 + 18 = 2898.
                Assert.Equal(120 * 24 + 18, App.Ui(Function() P.Forms.Form_Main.VScrollBar1.Maximum))
                Assert.Equal(Tran(M.col_BC(2)), App.Ui(Function() P.Forms.Form_ToDo.BackColor))
                App.Ui(Sub() P.Forms.Form_Main.Button_NewSchedule.PerformClick())
                ' The new-schedule editor's memo box is expected to carry the default colour
                ' passed through Color_Tran twice.
                Assert.Equal(Tran(Tran(M.col_BC(0))), App.Ui(Function() P.Forms.Dialog_EditSchedule2.TextBox_Memo.BackColor))
                App.Ui(Sub() P.Forms.Dialog_EditSchedule2.Button_Cancel.PerformClick())
                Assert.True(App.Ui(Function() P.Forms.Form_Main.PictureBox2.ContextMenuStrip Is P.Forms.Form_Main.ContextMenuStrip2 And P.Forms.Form_ToDo.PictureBox1.ContextMenuStrip Is P.Forms.Form_ToDo.ContextMenuStrip2))
                ' Sorted by priority, st-10 now comes before st-30.
                Assert.Equal("st-10,st-30", ToDoOrder())
                Assert.Equal(New Size(260, 140), M.size_G_Fusen)
                ' The program is restarted only after the first pass, so the second pass checks
                ' the stored values.
                If int_Run = 0 Then App.Restart()
            Next
        Finally
            ' Runs in Finally so the following tests start without these settings even when an
            ' assertion fails.
            Defaults()
        End Try
    End Sub

    <Fact>
    Public Sub Every_setting_is_read_back_at_start_up_and_Cancel_changes_nothing()
        App.Start()
        ' The schedule viewer must be open so that its scroll bar, opacity and colour can be
        ' checked.
        App.Ui(Sub() If Not P.Forms.Form_Schedule.Visible Then P.Forms.Form_Schedule.Show(Today))
        Try
            Setting(Sub(d)
                        d.CheckBox_Main_TimeCursor.Checked = False
                        d.CheckBox_Main_DisplayNow.Checked = False
                        d.ComboBox_Schedule_TimePitch.SelectedItem = "40"
                        d.CheckBox_Schedule_TimeCursor.Checked = False
                        d.CheckBox_Schedule_ScrollBar.Checked = True
                        d.NumericUpDown_Schedule_Opacity.Value = 50
                        ClickColor(d.PictureBox_Schedule_Color, 4)
                        d.NumericUpDown_ToDo_Opacity.Value = 60
                        d.CheckBox_ScheduleViewer_OnScreen.Checked = True
                        d.CheckBox_ToDoViewer_OnScreen.Checked = True
                        d.CheckBox_ToDo_Sort_Checked.Checked = True
                        d.CheckBox_Fusen_OnScreen.Checked = True
                        d.CheckBox_Schedule_Fusen_TopMost.Checked = True
                        d.ComboBox_Sound.SelectedIndex = 2
                        d.ComboBox_Gradation.SelectedIndex = 1
                        d.CheckBox_IME.Checked = False
                        d.CheckBox_WebHelp.Checked = True
                        d.NumericUpDown_AutoBackUp_Days.Value = 5
                        d.NumericUpDown_AutoBackUp_Dirs.Value = 20
                    End Sub, True)
            ' The scroll bar is read only when the viewer opens, so the viewer was opened again.
            Assert.True(App.Ui(Function() P.Forms.Form_Schedule.HScrollBar1.Visible))
            ' After the restart, every value below comes from what OK stored, not from the running
            ' dialog.
            App.Restart()

            Dim int_Want = {1, 1, 0, 1, 1, 1, 2, 1, 0, 1, 5, 20, 50, 60}
            Assert.Equal(int_Want, {M.int_G_ScheduleViewer_OnScreen, M.int_G_ToDoViewer_OnScreen, M.int_G_ToDo_Sort_Priority,
                M.int_G_ToDo_Sort_Checked, M.int_G_Fusen_OnScreen, M.int_G_Schedule_Fusen_TopMost, M.int_G_Sound, M.int_G_Gradation,
                M.int_G_IME_Mode, M.int_G_WebHelp, M.int_G_AutoBackUp_Days, M.int_G_AutoBackUp_Dirs,
                App.Ui(Function() P.Forms.Form_Schedule.int_G_Opacity), App.Ui(Function() P.Forms.Form_ToDo.int_G_Opacity)})
            Assert.True(App.Ui(Function() P.Forms.Form_Schedule.HScrollBar1.Visible And P.Forms.Form_Main.PictureBox2.ContextMenuStrip Is P.Forms.Form_Main.ContextMenuStrip2))
            ' Palette colour 4, after Color_Tran, becomes the schedule viewer's back colour.
            Assert.Equal(Tran(M.col_BC(4)), App.Ui(Function() P.Forms.Form_Schedule.BackColor))

            ' The dialog shows what was read back; a change left with Cancel is not kept.
            Dim str_Shown As String = ""
            ' The dialog's shown values are captured before anything is changed, then three
            ' settings are changed and the dialog is left with Cancel.
            Setting(Sub(d)
                        str_Shown = String.Join(",", d.CheckBox_Main_TimeCursor.Checked, d.CheckBox_Main_DisplayNow.Checked,
                            d.ComboBox_Schedule_TimePitch.SelectedItem, d.CheckBox_Schedule_TimeCursor.Checked, d.CheckBox_Schedule_ScrollBar.Checked,
                            d.ComboBox_Sound.SelectedIndex, d.NumericUpDown_AutoBackUp_Days.Value)
                        d.ComboBox_Sound.SelectedIndex = 0
                        d.NumericUpDown_Schedule_Opacity.Value = 10
                        d.CheckBox_WebHelp.Checked = False
                    End Sub, False)
            ' String.Join writes the Booleans as True or False, the combo item as its text "40",
            ' and the numeric box's Decimal 5 as "5".
            Assert.Equal("False,False,40,False,True,2,5", str_Shown)
            ' After Cancel, the sound, web help and opacity still hold the values stored before.
            Assert.Equal({2, 1, 50}, {M.int_G_Sound, M.int_G_WebHelp, App.Ui(Function() P.Forms.Form_Schedule.int_G_Opacity)})
            ' The Sound value in the registry key is also still 2.
            Assert.Equal(2, CInt(Registry.CurrentUser.OpenSubKey(M.str_G_Reg & M.lng_G_Ver).GetValue("Sound")))
        Finally
            Defaults()
        End Try
        ' Without the sort settings the main window's ToDo menu is the plain one again.
        Assert.True(App.Ui(Function() P.Forms.Form_Main.PictureBox2.ContextMenuStrip Is P.Forms.Form_Main.ContextMenuStrip1))
    End Sub

    <Fact>
    Public Sub A_holiday_set_and_cleared_in_Dialog_Holiday_shows_in_the_calendars()
        ' A Wednesday of this month other than today.
        Dim dat As Date = Enumerable.Range(1, 28).Select(Function(i) New Date(Today.Year, Today.Month, i)).First(Function(d) d.DayOfWeek = DayOfWeek.Wednesday And d <> Today)
        ' Reads the main window's private calendar bitmap and saves it as BMP to a Base64 string.
        ' Two drawings can then be compared as plain strings.
        Dim MainCal = Function() App.Ui(Function()
                                            Dim ms As New IO.MemoryStream
                                            CType(GetType(Global.SYVOTRO.Form_Main).GetField("PBoxCal_img0", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(P.Forms.Form_Main), Bitmap).Save(ms, Imaging.ImageFormat.Bmp)
                                            Return Convert.ToBase64String(ms.ToArray())
                                        End Function)
        ' Opens Dialog_Holiday from the settings dialog, with both dialogs open one above the
        ' other, and clicks dat with OK. The settings dialog is then cancelled, so the holiday is
        ' stored by Dialog_Holiday's OK alone. Clicking the same day again clears it.
        Dim Toggle = Sub()
                         Dim ar = App.BeginUi(Sub() P.Forms.Form_Main.Button_Setting.PerformClick())
                         Dim dlg = App.WaitForm(Of Global.SYVOTRO.Dialog_Setting)()
                         Dim ar2 = App.BeginUi(Sub() dlg.Button_Holiday.PerformClick())
                         Dim hol = App.WaitForm(Of Global.SYVOTRO.Dialog_Holiday)()
                         App.Ui(Sub()
                                    ' int_N counts days from the Sunday on or before the 1st. For
                                    ' example, if the 1st is a Thursday (DayOfWeek 4) and dat is
                                    ' the 7th, int_N = 6 + 4 = 10.
                                    Dim int_N = (dat - New Date(dat.Year, dat.Month, 1).AddDays(-New Date(dat.Year, dat.Month, 1).DayOfWeek)).Days
                                    ' The calendar is taken as 7 columns across Width - 2 and 9
                                    ' rows down Height - 2, with the weeks starting at the third
                                    ' row. int_N = 10 therefore clicks column 3 of week row 1, at
                                    ' x = 3.5 × (W - 2) / 7 and y = 3.5 × (H - 2) / 9.
                                    Click(hol.PictureBox_Cal, CInt((int_N Mod 7 + 0.5) * (hol.PictureBox_Cal.Width - 2) / 7), CInt((int_N \ 7 + 2.5) * (hol.PictureBox_Cal.Height - 2) / 9))
                                    hol.OK_Button.PerformClick()
                                End Sub)
                         App.EndUi(ar2)
                         App.Ui(Sub() dlg.Cancel_Button.PerformClick())
                         App.EndUi(ar)
                     End Sub
        ' Counts the Holiday rows whose date equals dat, read straight from the data file.
        Dim Holidays = Function() App.Query("SELECT Holiday_Date FROM Holiday").Rows.Cast(Of DataRow)().Count(Function(r) CDate(r(0)) = dat)

        App.Start()
        ' The main window's calendar goes to this month through its today line.
        App.Ui(Sub() Click(P.Forms.Form_Main.PictureBox_Cal, 5, CInt(8.5 * (P.Forms.Form_Main.PictureBox_Cal.Height - 2) / 9)))
        ' This is the drawing without the holiday, kept for both comparisons below.
        Dim str_Plain = MainCal()
        Assert.Equal(0, Holidays())

        Toggle()
        ' The first Toggle stores exactly one row for dat, and the calendar is drawn differently.
        Assert.Equal(1, Holidays())
        Assert.NotEqual(str_Plain, MainCal())
        App.Restart()
        ' After the restart, Holiday_Check finds dat in the holidays read back, and it leaves 1 in
        ' int_L.
        Assert.Equal(1, App.Ui(Function()
                                   Dim int_L As Integer
                                   M.Holiday_Check(dat, int_L, "", Color.Empty)
                                   Return int_L
                               End Function))

        ' The second click on the same day removes the row, and the calendar is drawn exactly as
        ' before.
        Toggle()
        Assert.Equal(0, Holidays())
        Assert.Equal(str_Plain, MainCal())
    End Sub

    <Fact>
    Public Sub The_trial_reminder_shows_the_days_left_and_a_wrong_key_is_refused()
        App.Start()
        ' A WarningDate far in the past makes the next start open Form_License.
        ChangeData("UPDATE Management SET WarningDate = '2000-01-01 00:00:00'")
        ' Days left are worked out as LimitDate minus today. A file made today, with its limit 31
        ' days ahead, gives 31.
        Dim int_Days = (CDate(App.Query("SELECT LimitDate FROM Management").Rows(0)(0)) - Today).Days
        Dim frm = App.WaitForm(Of Global.SYVOTRO.Form_License)()
        Assert.Contains("あと " & int_Days & "日", App.Ui(Function() frm.Label_Msg0.Text))

        App.Ui(Sub() frm.TextBox_License.Text = "1234-5678")
        ' The OK click is begun without waiting because it shows a message box, which AnswerMsgBox
        ' answers and returns the text of.
        Dim ar = App.BeginUi(Sub() frm.Button_OK.PerformClick())
        Assert.StartsWith("入力されたライセンスキーが違います", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar)
        ' The refused key leaves the form open and int_G_License at 0.
        Assert.True(App.Ui(Function() frm.Visible))
        Assert.Equal(0, M.int_G_License)
        App.Ui(Sub() frm.Button_Cancel.PerformClick())
    End Sub

    <Fact>
    Public Sub An_ended_trial_blocks_a_new_schedule_and_opens_Dialog_License()
        App.Start()
        Try
            ' A limit of today at midnight is already treated as ended, so the new-schedule button
            ' opens Dialog_License.
            ChangeData("UPDATE Management SET LimitDate = '" & Today.ToString("yyyy-MM-dd") & " 00:00:00'")
            ' Begun without waiting because Dialog_License stays open until it is cancelled below.
            Dim ar = App.BeginUi(Sub() P.Forms.Form_Main.Button_NewSchedule.PerformClick())
            Dim dlg = App.WaitForm(Of Global.SYVOTRO.Dialog_License)()
            Dim str_Msg = App.Ui(Function() dlg.Label_Msg0.Text)
            App.Ui(Sub() dlg.Cancel_Button.PerformClick())
            App.EndUi(ar)
            Assert.Contains("試用期限が過ぎています", str_Msg)
            ' No visible schedule editor may have been opened behind the licence dialog.
            Assert.False(App.Ui(Function() Application.OpenForms.OfType(Of Global.SYVOTRO.Dialog_EditSchedule2)().Any(Function(x) x.Visible)))
        Finally
            ' The stored limit only ever moves earlier: a new data file and licence slots give a new trial.
            App.Stop()
            ' Deleting the data folder and the program's registry tree makes the next start create
            ' a new data file, as StartTests checks.
            IO.Directory.Delete(IO.Path.GetDirectoryName(App.DataFile), True)
            Registry.CurrentUser.DeleteSubKeyTree("Software\SYVOTRO", False)
            App.Start()
        End Try
    End Sub

    <Fact>
    Public Sub Help_and_home_page_are_handed_to_the_desktop_opener()
        ' A stand-in xdg-open that writes down what it is asked to open.
        Dim str_Dir = IO.Path.Combine(App.Home, "opener")
        ' Each call of the opener script appends its first argument as one line to this file.
        Dim str_Log = IO.Path.Combine(str_Dir, "opened")
        IO.Directory.CreateDirectory(str_Dir)
        ' The script is written with LF line ends, and it quotes both the argument and the log
        ' path, so a path with spaces still works.
        IO.File.WriteAllText(IO.Path.Combine(str_Dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & str_Log & """" & vbLf)
        ' Shell waits (True) for chmod, so the script is executable before the program can call
        ' it.
        Shell("chmod +x " & IO.Path.Combine(str_Dir, "xdg-open"), AppWinStyle.Hide, True)
        ' Putting the directory first on PATH makes it win over any other xdg-open, for this
        ' process and the processes it starts afterwards.
        Environment.SetEnvironmentVariable("PATH", str_Dir & ":" & Environment.GetEnvironmentVariable("PATH"))

        App.Start()
        Try
            App.Ui(Sub()
                       ' With web help off, Help opens the local manual. With it on, Help opens
                       ' the help page, and Home adds a third call.
                       M.int_G_WebHelp = 0
                       P.Forms.Form_Main.Button_Help.PerformClick()
                       M.int_G_WebHelp = 1
                       P.Forms.Form_Main.Button_Help.PerformClick()
                       P.Forms.Form_Main.Button_Home.PerformClick()
                   End Sub)
        Finally
            ' Reset in Finally so later tests do not start with web help on.
            M.int_G_WebHelp = 0
        End Try
        ' The opener runs outside the program's thread, so the test waits until all three lines
        ' have been written.
        App.WaitFor(Function() IO.File.Exists(str_Log) AndAlso IO.File.ReadAllLines(str_Log).Length = 3)
        Dim str_Opened = IO.File.ReadAllLines(str_Log)
        Assert.Contains(M.str_G_HelpPage, str_Opened)
        Assert.Contains(M.str_G_HomePage, str_Opened)
        ' The local manual is opened as a path below the program's start-up folder.
        Assert.Contains(Application.StartupPath & "/manual/index.html", str_Opened)
    End Sub

End Class
