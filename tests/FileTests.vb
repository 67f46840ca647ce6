Imports System.Reflection

''' <summary>
''' Files: save and load, automatic backups, CSV, deleting data (Dialog_Files and its dialogs).
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' Used to reach the private fields of the file dialog, its form and controls, by reflection.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>Adds a one-off schedule (ToDo_Mode 0) or ToDo (1) as the editors write one.</summary>
    Private Shared Sub AddUnit(int_Mode As Integer, dat_Start As Date, str_Memo As String)
        ' Runs on the program's thread. It calls DB_Schedule_Write twice, first with 0 and then
        ' with 1. The unit ends one hour after it starts, its base date is the start's date, and
        ' its first alarm is at the start.
        App.Ui(Sub()
                   Dim rs As New Module1.rs_Schedule
                   rs.Clear()
                   rs.ToDo_Mode = int_Mode
                   rs.StartTime = dat_Start
                   rs.EndTime = dat_Start.AddHours(1)
                   rs.ToDoBaseDate = dat_Start.Date
                   rs.AlarmTime1 = dat_Start
                   rs.Memo = str_Memo
                   ' The editor's mapping of an unticked note box (FCheck 0).
                   rs.FON = 1
                   rs.FOFF = 1
                   Module1.DB_Schedule_Write(0, rs, 0)
                   Module1.DB_Schedule_Write(1, rs, 0)
               End Sub)
    End Sub

    Private Shared Function Memos(int_Mode As Integer) As List(Of String)
        Return App.Query("SELECT SMemo FROM Schedule_Unit WHERE ToDo_Mode " & If(int_Mode = 0, "= 0", "> 0") & " ORDER BY StartTime").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
    End Function

    Private Shared Function BackUps() As String()
        Dim str_Dir = IO.Path.Combine(IO.Path.GetDirectoryName(App.DataFile), "AutoBackUp")
        ' Returns an empty array when no backup has been made, so BackUpMemos (through Max) fails
        ' in that case. The folder names are yyyyMMddHHmmss stamps, so the greatest name is the
        ' newest backup.
        Return If(IO.Directory.Exists(str_Dir), IO.Directory.GetDirectories(str_Dir), New String() {})
    End Function

    ''' <summary>The memos of the units in the newest automatic backup.</summary>
    Private Shared Function BackUpMemos() As List(Of String)
        Return App.Query("SELECT SMemo FROM Schedule_Unit", IO.Path.Combine(BackUps().Max(), "BackUp.fsc")).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
    End Function

    ''' <summary>Opens Dialog_Files as the main window's データ管理 button does.</summary>
    Private Shared Function OpenFiles(ByRef ar As IAsyncResult) As Dialog_Files
        ' BeginUi is used because the button opens a modal dialog and would block. The caller must
        ' finish ar with EndUi once the dialog has closed.
        ar = App.BeginUi(Sub() Global.SYVOTRO.My.MyProject.Forms.Form_Main.Button_Files.PerformClick())
        Return App.WaitForm(Of Dialog_Files)()
    End Function

    ''' <summary>Answers the program's open or save file dialog with a path.</summary>
    Private Shared Sub AnswerFileDialog(dlg As FileDialog, str_Path As String)
        ' Waits until the dialog's own form is visible, then types the path and presses its open
        ' or save button.
        App.WaitFor(Function() App.Ui(Function() CType(GetType(FileDialog).GetField("form", Flags).GetValue(dlg), Form).Visible))
        App.Ui(Sub()
                   CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), ComboBox).Text = str_Path
                   CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
               End Sub)
    End Sub

    Private Shared Function Notes() As List(Of Form_Fusen)
        ' Ordered by ID, and NewNote takes the last one as the note it has just made.
        Return App.Notes().OrderBy(Function(f) f.lng_G_Fusen_ID).ToList()
    End Function

    ''' <summary>A note from the main window's 新規 付箋 button, with a memo typed in.</summary>
    Private Shared Function NewNote(str_Memo As String) As Form_Fusen
        App.Ui(Sub() Global.SYVOTRO.My.MyProject.Forms.Form_Main.Button_NewFusen.PerformClick())
        Dim f = Notes().Last()
        App.Ui(Sub()
                   f.TextBox1.Text = str_Memo
                   ' Setting Text alone does not leave the box; LostFocus is raised as leaving it
                   ' would.
                   App.Raise(f.TextBox1, "LostFocus", EventArgs.Empty)
               End Sub)
        Return f
    End Function

    <Fact>
    Public Sub ToDo_CSV_load_replaces_the_ToDos_and_keeps_the_schedules()
        App.Start()
        AddUnit(1, Today, "CSV前のToDo")
        AddUnit(0, Today.AddHours(9), "CSV前の予定")
        Dim str_Csv = IO.Path.Combine(App.Home, "todo.csv")
        ' The file holds a header, a quoted memo with a comma, a quoted memo spanning two lines,
        ' and a row whose date has a one-digit month.
        IO.File.WriteAllText(str_Csv, "日付,メモ" & vbCrLf &
                                      "2026/12/20,""買い物, 牛乳""" & vbCrLf &
                                      "2026/12/21,""一行目" & vbCrLf & "二行目""" & vbCrLf &
                                      "2026/1/5,""日付の形が違う""" & vbCrLf)
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)
        ' Two modal levels are open: ar2 is the click that shows the file dialog inside
        ' Dialog_Files (ar), so ar2 is ended first.
        Dim ar2 = App.BeginUi(Sub() App.Raise(d.Button_FP_CSVToDo_Load, "Click", EventArgs.Empty))
        AnswerFileDialog(d.OpenFileDialog1, str_Csv)
        App.EndUi(ar2)
        App.EndUi(ar)

        Assert.Equal({"買い物, 牛乳", "一行目" & vbCrLf & "二行目"}, Memos(1))
        Assert.Contains("CSV前の予定", Memos(0))
        Dim row = App.Query("SELECT StartTime, ToDoBaseDate FROM Schedule_Unit WHERE ToDo_Mode > 0 ORDER BY StartTime").Rows(0)
        Assert.Equal(#12/20/2026#, CDate(row(0)))
        Assert.Equal(#12/20/2026#, CDate(row(1)))
    End Sub

    <Fact>
    Public Sub Deleting_ToDos_of_a_period_backs_up_first_and_keeps_the_rest()
        App.Start()
        ' The period 3/1–3/2 used below covers the first unit but not the one on 3/3.
        AddUnit(1, #3/1/2027#, "期間内")
        AddUnit(1, #3/3/2027#, "期間外")
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)

        ' A period with nothing in it: the dialog says so and stays open.
        Dim ar2 = App.BeginUi(Sub() d.Button_ToDo_Delete.PerformClick())
        Dim del = App.WaitForm(Of Dialog_DeleteToDo)()
        Dim ar3 = App.BeginUi(Sub()
                                  del.RadioButton_Kikan.Checked = True
                                  del.DateTimePicker_Start.Value = #3/10/2027#
                                  del.DateTimePicker_End.Value = #3/12/2027#
                                  del.OK_Button.PerformClick()
                              End Sub)
        ' OK closes the message box, and only then does the OK click started by ar3 return.
        Assert.Contains("該当するデータがありません", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar3)
        Assert.True(App.Ui(Function() del.Visible))

        ar3 = App.BeginUi(Sub()
                              del.DateTimePicker_Start.Value = #3/1/2027#
                              del.DateTimePicker_End.Value = #3/2/2027#
                              del.OK_Button.PerformClick()
                          End Sub)
        Assert.StartsWith("1件", App.AnswerMsgBox(DialogResult.OK))
        App.EndUi(ar3)
        ' ar2, the delete dialog's own call, ends only after that dialog has closed.
        App.EndUi(ar2)
        App.Ui(Sub() d.Cancel_Button.PerformClick())
        App.EndUi(ar)

        Assert.DoesNotContain("期間内", Memos(1))
        Assert.Contains("期間外", Memos(1))
        Assert.Contains("期間内", BackUpMemos())
    End Sub

    <Fact>
    Public Sub Deleting_all_schedules_then_restoring_the_backup_brings_them_back()
        App.Start()
        AddUnit(0, Today.AddDays(2).AddHours(10), "復元される予定")
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)
        Dim ar2 = App.BeginUi(Sub() d.Button_Schedule_Delete.PerformClick())
        Dim del = App.WaitForm(Of Dialog_DeleteSchedule)()
        App.Ui(Sub() del.OK_Button.PerformClick())
        App.EndUi(ar2)
        Assert.Empty(Memos(0))

        ' The OK button is pressed with the dialog's preset choice. The next assertion expects
        ' that choice to be the backup made by the deletion above.
        ar2 = App.BeginUi(Sub() d.Button_AutoBackUp.PerformClick())
        Dim dlg = App.WaitForm(Of Dialog_AutoBackUp)()
        App.Ui(Sub() dlg.OK_Button.PerformClick())
        App.EndUi(ar2)
        App.EndUi(ar)
        Assert.Contains("復元される予定", Memos(0))
        ' The restore must leave the program's connection open again.
        Assert.True(App.Ui(Function() Module1.Cn.State = ConnectionState.Open))
    End Sub

    <Fact>
    Public Sub Save_then_load_drops_the_changes_made_between()
        App.Start()
        AddUnit(0, Today.AddDays(3).AddHours(8), "保存時の予定")
        NewNote("保存時の付箋")
        Dim str_File = IO.Path.Combine(App.Home, "save.fsc")
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)
        Dim ar2 = App.BeginUi(Sub() d.Button_Save.PerformClick())
        AnswerFileDialog(d.SaveFileDialog1, str_File)
        App.EndUi(ar2)
        App.EndUi(ar)

        ' Same day as the saved schedule, at 11:00 instead of 8:00, so only this unit and this
        ' note postdate the save.
        AddUnit(0, Today.AddDays(3).AddHours(11), "保存後の予定")
        NewNote("保存後の付箋")
        d = OpenFiles(ar)
        ar2 = App.BeginUi(Sub() d.Button_Load.PerformClick())
        AnswerFileDialog(d.OpenFileDialog1, str_File)
        App.EndUi(ar2)
        App.EndUi(ar)

        Assert.Contains("保存時の予定", Memos(0))
        Assert.DoesNotContain("保存後の予定", Memos(0))
        ' The loaded file hands out the later note's ID again, so the notes are told by their memos.
        Dim lst = App.Ui(Function() Notes().Select(Function(f) f.TextBox1.Text).ToList())
        Assert.Contains("保存時の付箋", lst)
        Assert.DoesNotContain("保存後の付箋", lst)
        ' The later note is gone from the file itself as well as from the screen.
        Assert.Empty(App.Query("SELECT * FROM Fusen WHERE FMemo = '保存後の付箋'").Rows)
    End Sub

    <Fact>
    Public Sub Note_CSV_save_then_load_gives_the_same_notes()
        App.Start()
        ' A comma and a line break inside the memo test the CSV quoting both ways.
        NewNote("メモ, カンマ" & vbCrLf & "二行目")
        Dim f = NewNote("二枚目")
        App.Ui(Sub()
                   ' Title, size, position and topmost are changed from their defaults so that the
                   ' round trip has values to keep.
                   f.str_G_Title = "題名"
                   f.Size = New Size(230, 140)
                   f.SetDesktopLocation(40, 60)
                   f.bol_G_TopMost = True
               End Sub)
        ' Other notes (alarm notes of other tests' schedules among them) may come and go meanwhile.
        Dim Mine = Function() Notes().Where(Function(n) App.Ui(Function() n.TextBox1.Text.StartsWith("メモ, カンマ") Or n.TextBox1.Text = "二枚目")).ToList()
        ' Each note becomes one string of its visible properties joined by "|"; the lists before
        ' and after the load must be equal.
        Dim Shape = Function() App.Ui(Function() Mine().Select(Function(n) String.Join("|", n.TextBox1.Text, n.str_G_Title, n.Width, n.Height, n.DesktopLocation, n.bol_G_TopMost, n.bol_G_Brink, n.lng_G_Opacity, n.col_BackColor.ToArgb())).ToList())
        Dim lst_Before = Shape()
        ' Kept to check that the loaded notes receive new IDs, none shared with these.
        Dim lng_IDs = Mine().Select(Function(n) n.lng_G_Fusen_ID).ToList()
        Dim str_Csv = IO.Path.Combine(App.Home, "notes.csv")
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)
        Dim ar2 = App.BeginUi(Sub() App.Raise(d.Button_CSV_F_Save, "Click", EventArgs.Empty))
        AnswerFileDialog(d.SaveFileDialog1, str_Csv)
        App.EndUi(ar2)
        App.EndUi(ar)
        ' Carriage returns are removed so the header check does not depend on the line endings.
        Assert.StartsWith("Num,ID,X,Y,DX,DY,Opacity,TopMost,Brink,Color,Title,Massage" & vbLf, IO.File.ReadAllText(str_Csv).Replace(vbCr, ""))

        d = OpenFiles(ar)
        ar2 = App.BeginUi(Sub() App.Raise(d.Button_CSV_F_Load, "Click", EventArgs.Empty))
        AnswerFileDialog(d.OpenFileDialog1, str_Csv)
        App.EndUi(ar2)
        App.EndUi(ar)

        Assert.Equal(lst_Before, Shape())
        Assert.Empty(Mine().Select(Function(n) n.lng_G_Fusen_ID).Intersect(lng_IDs))
        ' After the load, exactly one active (FAck > 0) row has the memo 二枚目.
        Assert.Single(App.Query("SELECT * FROM Fusen WHERE FAck > 0 AND FMemo = '二枚目'").Rows)
    End Sub

    <Fact>
    Public Sub Deleting_all_notes_keeps_them_in_the_deleted_list_or_deletes_them_for_good()
        App.Start()
        ' The setting is saved here and put back after the loop, and it is 1 for both passes. If
        ' an assertion fails, the loop ends before it is put back.
        Dim int_UnDelete = App.Ui(Function() Module1.int_G_Fusen_UnDelete)
        App.Ui(Sub() Module1.int_G_Fusen_UnDelete = 1)
        For Each r In {DialogResult.OK, DialogResult.Yes}
            Dim lng_ID = NewNote("全削除").lng_G_Fusen_ID
            Dim ar As IAsyncResult = Nothing
            Dim d = OpenFiles(ar)
            Dim ar2 = App.BeginUi(Sub() d.Button_Fusen_AllDelete.PerformClick())
            Dim del = App.WaitForm(Of Dialog_DeleteAllFusen)()
            App.Ui(Sub() If r = DialogResult.OK Then del.OK_Button.PerformClick() Else del.Button_Delete_Complete.PerformClick())
            App.EndUi(ar2)
            App.Ui(Sub() d.Cancel_Button.PerformClick())
            App.EndUi(ar)
            Assert.Empty(Notes())
            ' OK keeps one FAck = 0 row for the note; Button_Delete_Complete (the Yes pass) leaves
            ' none.
            Assert.Equal(If(r = DialogResult.OK, 1, 0), App.Query("SELECT * FROM Fusen WHERE FAck = 0 AND Fusen_ID = " & lng_ID).Rows.Count)
        Next
        App.Ui(Sub() Module1.int_G_Fusen_UnDelete = int_UnDelete)
    End Sub

    <Fact>
    Public Sub Deleting_all_data_clears_schedules_ToDos_and_notes()
        App.Start()
        AddUnit(0, Today.AddHours(7), "全データ")
        AddUnit(1, Today, "全データ")
        NewNote("全データ")
        Dim ar As IAsyncResult = Nothing
        Dim d = OpenFiles(ar)
        Dim ar2 = App.BeginUi(Sub() d.Button_Delete.PerformClick())
        Dim del = App.WaitForm(Of Dialog_Delete)()
        App.Ui(Sub() del.OK_Button.PerformClick())
        App.EndUi(ar2)
        App.EndUi(ar)
        Assert.Empty(App.Query("SELECT * FROM Schedule_Unit").Rows)
        Assert.Empty(App.Query("SELECT * FROM Schedule").Rows)
        Assert.Empty(Notes())
        ' No active note rows remain, though rows with FAck = 0 are not checked.
        Assert.Empty(App.Query("SELECT * FROM Fusen WHERE FAck > 0").Rows)
        Assert.Contains("全データ", BackUpMemos())
    End Sub

    <Fact>
    Public Sub AutoBackUp_prunes_by_age_and_by_count()
        App.Start()
        Dim str_Dir = IO.Path.Combine(IO.Path.GetDirectoryName(App.DataFile), "AutoBackUp")
        ' Existing backups are removed so that the folder counts below are exact.
        For Each str_Old In BackUps()
            IO.Directory.Delete(str_Old, True)
        Next
        Dim dat_Now = Now
        For Each int_Days In {20, 9, 8, 7}
            Dim str_Old = IO.Path.Combine(str_Dir, Format(dat_Now.AddDays(-int_Days), "yyyyMMddHHmmss"))
            IO.Directory.CreateDirectory(str_Old)
            ' An empty BackUp.fsc is enough for a folder to take part in the pruning.
            IO.File.WriteAllText(IO.Path.Combine(str_Old, "BackUp.fsc"), "")
        Next
        Dim int_Dirs = App.Ui(Function() Module1.int_G_AutoBackUp_Dirs)
        App.Ui(Sub()
                   ' The folder limit is lowered and restored within the same call on the
                   ' program's thread.
                   Module1.int_G_AutoBackUp_Dirs = 3
                   Global.SYVOTRO.My.MyProject.Forms.Form_Start.AutoBackUp(dat_Now, 10)
                   Module1.int_G_AutoBackUp_Dirs = int_Dirs
               End Sub)

        ' 20 days is past the 10 days kept; of the rest, the newest three stay.
        Assert.Equal({8, 7, 0}.Select(Function(n) Format(dat_Now.AddDays(-n), "yyyyMMddHHmmss")),
                     BackUps().Select(Function(x) IO.Path.GetFileName(x)).OrderBy(Function(x) x))
        ' The new backup file has the same length as the live data file.
        Assert.Equal(New IO.FileInfo(App.DataFile).Length, New IO.FileInfo(IO.Path.Combine(str_Dir, Format(dat_Now, "yyyyMMddHHmmss"), "BackUp.fsc")).Length)
    End Sub

End Class
