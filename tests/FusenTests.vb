Imports SYVOTRO

''' <summary>
''' Notes (Form_Fusen) made, kept, saved and deleted through Form_Start, and the note dialogs.
''' </summary>
Public Class FusenTests

    ''' <summary>
    ''' Hands back the project's My.Forms collection, so helpers reach the same default instances of
    ''' Form_Main, Form_Start and the dialogs that the running application uses.
    ''' </summary>
    Private Shared Function Forms() As Global.SYVOTRO.My.MyProject.MyForms
        Return Global.SYVOTRO.My.MyProject.Forms
    End Function

    ''' <summary>A new note from the main window's 新規 付箋 button.</summary>
    Private Shared Function NewNote() As Form_Fusen
        ' App.Start runs before the click, so a test may begin with NewNote alone; the new window
        ' is then found through Newest rather than from the click.
        App.Start()
        App.Ui(Sub() Forms.Form_Main.Button_NewFusen.PerformClick())
        Return Newest()
    End Function

    ''' <summary>The open note with the highest Fusen_ID: the one made last.</summary>
    Private Shared Function Newest() As Form_Fusen
        ' With no note open, Last throws InvalidOperationException rather than returning Nothing.
        Return App.Ui(Function() Notes().OrderBy(Function(f) f.lng_G_Fusen_ID).Last())
    End Function

    Private Shared Function Notes() As IEnumerable(Of Form_Fusen)
        Return App.Notes()
    End Function

    Private Shared Function IsOpen(lng_ID As Long) As Boolean
        Return App.Ui(Function() Notes().Any(Function(f) f.lng_G_Fusen_ID = lng_ID))
    End Function

    Private Shared Function FNumOf(lng_ID As Long) As Long
        Return App.Ui(Function()
                          Dim lng_FNum As Long = 0
                          ' Fusen_ID_To_FNum fills lng_FNum with the note's window number; the
                          ' tests below show -1 when no window shows that ID, as for ID 0 or a
                          ' note in the deleted list.
                          Forms.Form_Start.Fusen_ID_To_FNum(lng_ID, lng_FNum)
                          Return lng_FNum
                      End Function)
    End Function

    Private Shared Function Row(lng_ID As Long) As DataRow
        ' Reads the table rather than a form, so assertions check what was saved; an ID with no
        ' row yields Nothing, which Assert.Null uses for a complete deletion.
        Dim dt = App.Query("SELECT * FROM Fusen WHERE Fusen_ID = " & lng_ID)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
    End Function

    ''' <summary>Presses a button of the open dialog F.</summary>
    Private Shared Sub Press(Of F As Form)(btn As Func(Of F, Button))
        ' The dialog is modal, so the caller starts its opening click with App.BeginUi; WaitForm
        ' blocks until a form of type F is open before the button is clicked.
        Dim dlg = App.WaitForm(Of F)()
        App.Ui(Sub() btn(dlg).PerformClick())
    End Sub

    Private Shared Function Mouse(btn As MouseButtons, x As Integer, y As Integer) As MouseEventArgs
        Return New MouseEventArgs(btn, 1, x, y, 0)
    End Function

    <Fact>
    Public Sub New_note_from_the_main_window()
        Dim f = NewNote()
        Dim r = Row(f.lng_G_Fusen_ID)
        ' FAck 1 marks a live note, 0 one kept in the deleted list.
        Assert.Equal(1L, CLng(r("FAck")))
        Assert.Equal(200L, CLng(r("FDX")))
        Assert.Equal(100L, CLng(r("FDY")))
        ' Colours are stored as Win32 values, so col_BC(5) goes through ColorTranslator.ToWin32
        ' before the comparison.
        Assert.Equal(ColorTranslator.ToWin32(col_BC(5)), CInt(r("BackColor")))
        Assert.True(App.Ui(Function() f.Visible))
    End Sub

    <Fact>
    Public Sub New_and_duplicate_from_a_note_menu()
        Dim f = NewNote()
        App.Ui(Sub()
                   f.TextBox1.Text = "複製元"
                   f.str_G_Title = "元"
                   f.Size = New Size(240, 150)
                   ' Text and size are set first so the duplicate below has something to copy; 新規
                   ' starts blank at the default width, 100 pixels left of and above this note.
                   f.新規ToolStripMenuItem.PerformClick()
               End Sub)
        Dim n = Newest()
        Assert.True(n.lng_G_Fusen_ID > f.lng_G_Fusen_ID)
        Assert.Equal(App.Ui(Function() f.Location - New Size(100, 100)), App.Ui(Function() n.Location))
        Assert.Equal("", CStr(Row(n.lng_G_Fusen_ID)("FMemo")))
        Assert.Equal(200L, CLng(Row(n.lng_G_Fusen_ID)("FDX")))

        App.Ui(Sub() f.複製ToolStripMenuItem.PerformClick())
        Dim d = Newest()
        Dim r = Row(d.lng_G_Fusen_ID)
        Assert.Equal("複製元", CStr(r("FMemo")))
        Assert.Equal("元", CStr(r("FTitle")))
        Assert.Equal(240L, CLng(r("FDX")))
        Assert.Equal(150L, CLng(r("FDY")))
    End Sub

    <Fact>
    Public Sub Typing_a_memo_and_a_title()
        Dim f = NewNote()
        ' The double-click shows Panel2 with the memo box; the memo reaches the row only when the
        ' box loses focus, so LostFocus is raised by hand.
        App.Ui(Sub() App.Raise(f.PictureBox1, "MouseDoubleClick", Mouse(MouseButtons.Left, 10, 10)))
        Assert.True(App.Ui(Function() f.Panel2.Visible))
        App.Ui(Sub() f.TextBox1.Text = "買い物" & vbCrLf & "牛乳")
        App.Ui(Sub() App.Raise(f.TextBox1, "LostFocus", EventArgs.Empty))
        Assert.Equal("買い物" & vbCrLf & "牛乳", CStr(Row(f.lng_G_Fusen_ID)("FMemo")))

        ' (20, 8) lies in the note's top strip, where a double-click opens TextBox2; Enter,
        ' character 13, saves the title and hides the box.
        App.Ui(Sub() App.Raise(f, "MouseDoubleClick", Mouse(MouseButtons.Left, 20, 8)))
        Assert.True(App.Ui(Function() f.TextBox2.Visible))
        App.Ui(Sub() f.TextBox2.Text = "今日")
        App.Ui(Sub() App.Raise(f.TextBox2, "KeyPress", New KeyPressEventArgs(ChrW(13))))
        Assert.Equal("今日", CStr(Row(f.lng_G_Fusen_ID)("FTitle")))
        Assert.False(App.Ui(Function() f.TextBox2.Visible))
    End Sub

    <Fact>
    Public Sub Edit_dialog()
        Dim f = NewNote()
        ' The menu opens Dialog_EditFusen modally, so a plain App.Ui call would block; EndUi waits
        ' for the click to return after OK.
        Dim ar = App.BeginUi(Sub() f.編集ToolStripMenuItem.PerformClick())
        Dim dlg = App.WaitForm(Of Dialog_EditFusen)()
        App.Ui(Sub()
                   dlg.TextBox_Title.Text = "編集後"
                   dlg.TextBox_Memo.Text = "編集したメモ"
                   dlg.NumericUpDown_Opacity.Value = 40
                   dlg.CheckBox_Brink.Checked = True
                   dlg.CheckBox_TopMost.Checked = True
               End Sub)
        ' the second cell of the palette's second row: col_BC(6)
        Dim sz = App.Ui(Function() dlg.PictureBox_Color.Size)
        ' The point scales with the box: on a 100 by 40 palette the click lands at (30, 30).
        App.Ui(Sub() App.Raise(dlg.PictureBox_Color, "MouseClick", Mouse(MouseButtons.Left, sz.Width * 3 \ 10, sz.Height * 3 \ 4)))
        App.Ui(Sub() dlg.OK_Button.PerformClick())
        App.EndUi(ar)

        Dim r = Row(f.lng_G_Fusen_ID)
        Assert.Equal("編集後", CStr(r("FTitle")))
        Assert.Equal("編集したメモ", CStr(r("FMemo")))
        Assert.Equal(40L, CLng(r("Opacity")))
        Assert.Equal(1L, CLng(r("Brink")))
        Assert.Equal(1L, CLng(r("TopMost")))
        Assert.Equal(ColorTranslator.ToWin32(col_BC(6)), CInt(r("BackColor")))
        Assert.True(App.Ui(Function() f.TopMost And f.BackColor = col_BC(6) And f.TextBox1.Text = "編集したメモ"))
    End Sub

    <Fact>
    Public Sub Collapse_and_expand()
        Dim f = NewNote()
        ' x = 176 is 24 pixels in from the right edge of the default 200-wide note; the same click
        ' toggles collapse and expand.
        Dim act As Action = Sub() App.Raise(f, "MouseClick", Mouse(MouseButtons.Left, 200 - 24, 8))
        App.Ui(act)
        Assert.Equal(21, App.Ui(Function() f.Height))
        ' Collapsing stores 21 in FDY and keeps the earlier 100 in PDY, the height the second
        ' click restores.
        Assert.Equal(21L, CLng(Row(f.lng_G_Fusen_ID)("FDY")))
        Assert.Equal(100L, CLng(Row(f.lng_G_Fusen_ID)("PDY")))
        App.Ui(act)
        Assert.Equal(100, App.Ui(Function() f.Height))
        Assert.Equal(100L, CLng(Row(f.lng_G_Fusen_ID)("FDY")))
    End Sub

    <Fact>
    Public Sub Resize_by_the_corner()
        Dim f = NewNote()
        ' The buttonless move puts the pointer on the corner of the 200 by 100 note; dragging to
        ' (248, 128) adds 50 and 30, giving 250 by 130.
        App.Ui(Sub() App.Raise(f, "MouseMove", Mouse(MouseButtons.None, 198, 98)))
        App.Ui(Sub() App.Raise(f, "MouseMove", Mouse(MouseButtons.Left, 198, 98)))
        App.Ui(Sub() App.Raise(f, "MouseMove", Mouse(MouseButtons.Left, 248, 128)))
        Dim r = Row(f.lng_G_Fusen_ID)
        Assert.Equal(250L, CLng(r("FDX")))
        Assert.Equal(130L, CLng(r("FDY")))
        ' PDY follows the new height, so a later expand comes back to 130.
        Assert.Equal(130L, CLng(r("PDY")))
    End Sub

    <Fact>
    Public Sub Hide_all_and_bring_all_to_front()
        Dim f = NewNote()
        Dim g = NewNote()
        App.Ui(Sub() f.全付箋を非表示ToolStripMenuItem.PerformClick())
        ' Every flag flips at once, while opacity reaches 0 only later, hence the polling.
        Assert.True(App.Ui(Function() Notes().All(Function(x) Not x.bol_G_Display_ON)))
        App.WaitFor(Function() App.Ui(Function() f.Opacity = 0 And g.Opacity = 0))

        App.Ui(Sub() g.全付箋前面表示ToolStripMenuItem.PerformClick())
        Assert.True(App.Ui(Function() Notes().All(Function(x) x.bol_G_Display_ON)))
        App.WaitFor(Function() App.Ui(Function() f.Opacity > 0.9 And g.Opacity > 0.9))
    End Sub

    <Fact>
    Public Sub Line_up_all()
        Dim f = NewNote()
        Dim g = NewNote()
        App.Ui(Sub() g.全付箋の整列ToolStripMenuItem.PerformClick())
        For Each x In {f, g}
            Dim rect = App.Ui(Function() x.Bounds)
            ' Each note must lie wholly inside the primary working area, its new position written
            ' to FX and FY.
            Assert.True(Screen.PrimaryScreen.WorkingArea.Contains(rect))
            Assert.Equal(CLng(rect.X), CLng(Row(x.lng_G_Fusen_ID)("FX")))
            Assert.Equal(CLng(rect.Y), CLng(Row(x.lng_G_Fusen_ID)("FY")))
        Next
        Assert.False(App.Ui(Function() f.Bounds.IntersectsWith(g.Bounds)))
    End Sub

    <Fact>
    Public Sub Delete_to_the_deleted_list_and_for_good()
        App.Start()
        ' Set before the note is made; with it at 1 the × click below opens Dialog_DeleteFusen,
        ' whose OK keeps the row.
        App.Ui(Sub() Module1.int_G_Fusen_UnDelete = 1)
        ' the × button, 削除: kept in the deleted list
        Dim f = NewNote()
        ' (190, 9) is 10 pixels in from the right edge of the top strip.
        Dim ar = App.BeginUi(Sub() App.Raise(f, "MouseClick", Mouse(MouseButtons.Left, 200 - 10, 9)))
        Press(Of Dialog_DeleteFusen)(Function(d) d.OK_Button)
        App.EndUi(ar)
        Assert.False(IsOpen(f.lng_G_Fusen_ID))
        Assert.Equal(0L, CLng(Row(f.lng_G_Fusen_ID)("FAck")))

        ' the menu's 削除, キャンセル: kept; 完全に削除: gone
        Dim g = NewNote()
        ar = App.BeginUi(Sub() g.削除ToolStripMenuItem.PerformClick())
        ' Cancel leaves the note open; Button_Delete_Complete below removes window and row.
        Press(Of Dialog_DeleteFusen)(Function(d) d.Cancel_Button)
        App.EndUi(ar)
        Assert.True(IsOpen(g.lng_G_Fusen_ID))
        ar = App.BeginUi(Sub() g.削除ToolStripMenuItem.PerformClick())
        Press(Of Dialog_DeleteFusen)(Function(d) d.Button_Delete_Complete)
        App.EndUi(ar)
        Assert.False(IsOpen(g.lng_G_Fusen_ID))
        Assert.Null(Row(g.lng_G_Fusen_ID))
    End Sub

    <Fact>
    Public Sub Note_list()
        Dim f = NewNote()
        Dim lng_ID = f.lng_G_Fusen_ID
        ' Disposing after the dialog closes makes a later My.Forms access build a fresh list.
        Dim ar = App.BeginUi(Sub()
                                 Forms.Dialog_Fusen_List.ShowDialog()
                                 Forms.Dialog_Fusen_List.Dispose()
                             End Sub)
        Dim lst = App.WaitForm(Of Dialog_Fusen_List)()
        Dim grid = lst.DataGridView_Fusen_List
        ' The grid reloads after each action, so the index is found again each time by the ID in
        ' column 1; First throws once the note is not listed.
        Dim RowOf = Function() App.Ui(Function() grid.Rows.Cast(Of DataGridViewRow)().First(Function(x) Val(x.Cells(1).Value) = lng_ID).Index)
        ' Selects a cell of the row and raises MouseUp on the grid, which marks the row for the
        ' list's buttons.
        Dim Mark = Sub()
                       Dim i = RowOf()
                       App.Ui(Sub() grid(0, i).Selected = True)
                       App.Ui(Sub() App.Raise(grid, "MouseUp", Mouse(MouseButtons.Left, 5, 5)))
                   End Sub
        ' The buttons confirm through a message box, so the press runs through BeginUi, the box is
        ' answered OK, and EndUi waits for the handler.
        Dim Answer = Sub(btn As Button)
                         Dim ar2 = App.BeginUi(Sub() btn.PerformClick())
                         App.AnswerMsgBox(DialogResult.OK)
                         App.EndUi(ar2)
                     End Sub

        ' edit (double-click on the active tab)
        Dim ar3 = App.BeginUi(Sub() App.Raise(grid, "CellMouseDoubleClick", New DataGridViewCellMouseEventArgs(2, RowOf(), 5, 5, Mouse(MouseButtons.Left, 5, 5))))
        Dim dlg = App.WaitForm(Of Dialog_EditFusen)()
        App.Ui(Sub()
                   dlg.TextBox_Title.Text = "一覧から編集"
                   dlg.OK_Button.PerformClick()
               End Sub)
        App.EndUi(ar3)
        ' Column 9 shows the title just saved.
        Assert.Equal("一覧から編集", App.Ui(Function() CStr(grid(9, RowOf()).Value)))

        ' move to the deleted list
        Mark()
        ' On the first tab the move button sends the note to the deleted list: FAck 0, window
        ' closed.
        Answer(lst.Button_Fusen_Move)
        Assert.Equal(0L, CLng(Row(lng_ID)("FAck")))
        Assert.False(IsOpen(lng_ID))

        ' restore from the deleted list's tab
        App.Ui(Sub() lst.TabControl1.SelectedIndex = 1)
        Mark()
        ' On tab 1 the same button moves it back, reopening the window.
        Answer(lst.Button_Fusen_Move)
        Assert.Equal(1L, CLng(Row(lng_ID)("FAck")))
        Assert.True(IsOpen(lng_ID))

        ' delete for good
        App.Ui(Sub() lst.TabControl1.SelectedIndex = 0)
        Mark()
        Answer(lst.Button_Fusen_Delete)
        Assert.Null(Row(lng_ID))
        Assert.False(IsOpen(lng_ID))

        App.Ui(Sub() lst.Cancel_Button.PerformClick())
        ' Cancel closes the list; EndUi waits for the ShowDialog and Dispose started above.
        App.EndUi(ar)
    End Sub

    <Fact>
    Public Sub Notes_come_back_after_a_restart()
        Dim f = NewNote()
        Dim g = NewNote()
        Dim lng_ID = f.lng_G_Fusen_ID
        Dim lng_FNum = FNumOf(lng_ID)
        App.Ui(Sub()
                   f.Location = New Point(123, 234)
                   f.Size = New Size(180, 120)
                   ' From the assertions after the restart, the arguments carry opacity 30, colour
                   ' col_BC(2), the memo, the title and the Brink flag; Fusen_To_DB writes them
                   ' with the new bounds.
                   Forms.Form_Start.Set_Fusen(lng_FNum, 30, col_BC(2), Color.Black, New TextBox With {.Text = "残るメモ"}, "残る", True, 0)
                   Forms.Form_Start.Fusen_To_DB(lng_FNum)
                   ' g goes to the deleted list so the restart shows that FAck 0 notes are not
                   ' reopened.
                   Forms.Form_Start.FusenID_To_Fusen_FAck(g.lng_G_Fusen_ID, 0)
               End Sub)

        App.Restart()
        Assert.False(IsOpen(g.lng_G_Fusen_ID))
        ' Single also fails if two windows opened for the ID.
        Dim h = App.Ui(Function() Notes().Single(Function(x) x.lng_G_Fusen_ID = lng_ID))
        Assert.True(App.Ui(Function() h.Location = New Point(123, 234) And h.Size = New Size(180, 120) And h.BackColor.ToArgb() = col_BC(2).ToArgb()))
        Assert.True(App.Ui(Function() h.TextBox1.Text = "残るメモ" And h.str_G_Title = "残る" And h.bol_G_Brink And h.lng_G_Opacity = 30))
    End Sub

    <Fact>
    Public Sub Exit_with_confirmation()
        Dim f = NewNote()
        Dim ar = App.BeginUi(Sub() f.終了ToolStripMenuItem.PerformClick())
        Press(Of Dialog_UserShutdown)(Function(d) d.Cancel_Button)
        App.EndUi(ar)
        Assert.True(App.Ui(Function() Forms.Form_Main.Visible))

        ar = App.BeginUi(Sub() f.終了ToolStripMenuItem.PerformClick())
        Press(Of Dialog_UserShutdown)(Function(d) d.OK_Button)
        App.EndUi(ar)
        ' App.Ended waits out the shutdown; App.Start brings the application back for later tests.
        App.Ended()
        App.Start()
    End Sub

    <Fact>
    Public Sub Saves_go_to_the_row_of_the_Fusen_ID_and_a_stale_number_is_ignored()
        Dim f = NewNote()
        Dim lng_ID = f.lng_G_Fusen_ID
        Dim lng_FNum = FNumOf(lng_ID)
        Dim dat = CDate(Row(lng_ID)("DateTime_Create"))
        App.Ui(Sub()
                   f.TextBox1.Text = "二回目"
                   ' Saving by window number updates the Fusen_ID's row: one row, new memo,
                   ' creation time unchanged.
                   Forms.Form_Start.Fusen_To_DB(lng_FNum)
               End Sub)
        Dim dt = App.Query("SELECT * FROM Fusen WHERE Fusen_ID = " & lng_ID)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("二回目", CStr(dt.Rows(0)("FMemo")))
        Assert.Equal(dat, CDate(dt.Rows(0)("DateTime_Create")))

        ' a note closing after its delete saves under its old number: ignored
        App.Ui(Sub()
                   Forms.Form_Start.Fusen_Delete(lng_ID, 0, 0)
                   ' The old number must not bring the deleted row back.
                   Forms.Form_Start.Fusen_To_DB(lng_FNum)
               End Sub)
        Assert.Null(Row(lng_ID))
    End Sub

    <Fact>
    Public Sub FAck_and_the_number_of_a_note()
        Dim f = NewNote()
        Dim lng_ID = f.lng_G_Fusen_ID
        ' A name such as X(3) splits into X, 3 and an empty string, so element 1 is the window
        ' number.
        Assert.Equal(CLng(App.Ui(Function() f.Name).Split("("c, ")"c)(1)), FNumOf(lng_ID))
        Assert.Equal(-1L, FNumOf(0))

        App.Ui(Sub() Forms.Form_Start.FusenID_To_Fusen_FAck(lng_ID, 0))
        Assert.Equal(0L, CLng(Row(lng_ID)("FAck")))
        ' With FAck 0 there is no window, so -1; FAck 1 opens one again.
        Assert.Equal(-1L, FNumOf(lng_ID))
        App.Ui(Sub() Forms.Form_Start.FusenID_To_Fusen_FAck(lng_ID, 1))
        Assert.Equal(1L, CLng(Row(lng_ID)("FAck")))
        Assert.True(FNumOf(lng_ID) >= 0)

        ' delete with a window, with no window, with no row
        App.Ui(Sub() Forms.Form_Start.Fusen_Delete(lng_ID, 1, 0))
        ' Fusen_Delete(ID, 1, 0) closes the window and leaves the row with FAck 0.
        Assert.Equal(-1L, FNumOf(lng_ID))
        Assert.Equal(0L, CLng(Row(lng_ID)("FAck")))
        ' Fusen_Delete(ID, 0, 1) drops the row.
        App.Ui(Sub() Forms.Form_Start.Fusen_Delete(lng_ID, 0, 1))
        Assert.Null(Row(lng_ID))
        ' Deleting an ID with neither window nor row must not throw.
        App.Ui(Sub() Forms.Form_Start.Fusen_Delete(lng_ID, 0, 0))
    End Sub

End Class
