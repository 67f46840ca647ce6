Public Class Dialog_Schedule_List

    Private dAdp_Schedule_List As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Cleared and refilled on every query, always into the table "t_Schedule_List", which the grid
    ''' binds to by DataMember.
    ''' </summary>
    Private dSet_Schedule_List As New DataSet
    Private bol_G_Set_DataGridView As Boolean = False
    ''' <summary>
    ''' The range defaults to today through one month later, and both ends are whole dates. The end
    ''' day is included because the query adds one day to it.
    ''' </summary>
    Private dat_G_Start As Date = Today
    Private dat_G_End As Date = Today.AddMonths(1)

    ''' <summary>
    ''' True while Load runs, so the CloseUp handlers ignore picker events until the grid has been
    ''' built once.
    ''' </summary>
    Private bol_G_DialogLoading As Boolean = True
    ''' <summary>
    ''' Index of the first visible grid row. It is saved before edits and deletes, reset to 0 when
    ''' the range changes, and restored (clamped) at the end of SetMark_DataGridView.
    ''' </summary>
    Private int_G_TopRow As Integer = 0

    '終了ボタンをクリックした場合の処理
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog_Schedule_List_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bol_G_DialogLoading = True
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List_Load Start")
        DateTimePicker_Start.Format = DateTimePickerFormat.Custom
        DateTimePicker_Start.CustomFormat = "yyyy年M月dd日(ddd)"
        DateTimePicker_Start.Value = dat_G_Start

        DateTimePicker_End.Format = DateTimePickerFormat.Custom
        DateTimePicker_End.CustomFormat = "yyyy年M月dd日(ddd)"
        DateTimePicker_End.Value = dat_G_End
        ' Mode 0 is used only here, so the extra display columns are inserted exactly once.
        Call DB_To_DataGrid(0, dat_G_Start, dat_G_End)
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List_Load End")
        bol_G_DialogLoading = False
        DataGridView_Schedule_List.Select()
        ' Focuses the grid but leaves no cell selected, so the first click on the select column
        ' counts as a fresh selection for the MouseUp toggle.
        DataGridView_Schedule_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' int_Mode 0 also builds the column layout; any other value only refreshes data and marks.
    ''' Calling mode 0 again would insert six more columns and shift every index that the other
    ''' methods rely on.
    ''' </summary>
    Private Sub DB_To_DataGrid(ByVal int_Mode As Integer, ByVal dat_Start As Date, ByVal dat_End As Date)
        Dim str_Start, str_End As String
        str_Start = Format(dat_Start, "MM/dd/yyyy")
        ' The end bound is the day after dat_End, used with "<" below. For example, a range ending
        ' on day D admits a start of D 23:59 but not D+1 00:00, so the whole end day is listed.
        str_End = Format(dat_End.AddDays(1), "MM/dd/yyyy")
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List DB_To_DataGrid Mode=" & int_Mode & " " _
                                      & str_Start & "～" & str_End)
        Dim str_SortKey_Priority As String
        Dim str_SortKey_Checked As String
        If int_G_ToDo_Sort_Priority = 0 Then
            str_SortKey_Priority = ""
        Else
            str_SortKey_Priority = "SPriority, "
        End If
        If int_G_ToDo_Sort_Checked = 0 Then
            str_SortKey_Checked = ""
        Else
            str_SortKey_Checked = "ToDo_Check, "
        End If
        Dim Sql As String
        ' Clearing first means Fill replaces the rows instead of appending to the previous range's
        ' rows.
        dSet_Schedule_List.Clear()
        ' The dates are written as #MM/dd/yyyy# literals, so the provider reads them in month/day
        ' order whatever the user's locale is.
        Sql = _
            "SELECT Schedule_ID, Unit_ID, StartTime, EndTime, AlarmTime1, AlarmSound1, " _
            & "FCheck, SRepeatCheck, SMemo, BackColor " _
            & "FROM Schedule_Unit " _
            & "WHERE (ToDo_Mode = 0) AND (#" & str_Start & "# <= StartTime) AND " _
            & "(StartTime < #" & str_End & "#) " _
            & "ORDER BY StartTime, " & str_SortKey_Checked & str_SortKey_Priority & "Display_Order, Schedule_ID, Unit_ID "
        If bol_G_Trace Then Call zlog("Dialog_ToDo_List DB_To_DataGrid SQL = " & Sql)
        dAdp_Schedule_List = New OleDb.OleDbDataAdapter(Sql, Cn)
        dAdp_Schedule_List.Fill(dSet_Schedule_List, _
                                    "t_Schedule_List")
        DataGridView_Schedule_List.DataSource = dSet_Schedule_List
        DataGridView_Schedule_List.DataMember = "t_Schedule_List"
        If int_Mode = 0 Then Set_DataGridView(DataGridView_Schedule_List)
        ' Runs after every refill, because the unbound display columns have no data of their own
        ' and must be recomputed from the hidden raw columns.
        SetMark_DataGridView(DataGridView_Schedule_List)
        DataGridView_Schedule_List.ClearSelection()
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List DB_To_DataGrid End")
    End Sub

    Public Sub ReDraw()
        ' Requeries with the currently chosen range without rebuilding the columns.
        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)
    End Sub

    '予定のマークとかメモとか付ける
    Private Sub SetMark_DataGridView( _
            ByRef obj_DataGridView As DataGridView)
        ' Any error jumps to ErrorHandler and is cleared. The remaining rows then stay unmarked
        ' and the scroll position is not restored.
        On Error GoTo ErrorHandler
        obj_DataGridView.AlternatingRowsDefaultCellStyle.BackColor _
            = Color.AliceBlue
        Dim str_AlarmTime As String
        Dim dat_StartTime, dat_EndTime, dat_AlarmTime As Date
        Dim int_Color As Integer
        Dim col_Color As Color
        Dim int_AlarmSound As Integer
        Dim int_FCheck As Integer
        Dim str_Mark As String
        Dim int_SRepeatCheck As Integer
        Dim int_I As Integer
        Dim int_MaxRowCount As Integer

        ' Column indices used below follow the layout built by Set_DataGridView: 1 Schedule_ID, 2
        ' Unit_ID, 5 StartTime, 7 EndTime, 9 AlarmTime1, 10 AlarmSound1, 11 FCheck, 13
        ' SRepeatCheck, 14 SMemo, 15 BackColor. The even display columns 3, 4, 6, 8 and 12, plus
        ' 0, are inserted text columns.
        int_MaxRowCount = obj_DataGridView.RowCount

        For int_I = 0 To int_MaxRowCount - 1
            dat_StartTime = CDate(obj_DataGridView.Item(5, int_I).Value)
            obj_DataGridView.Item(3, int_I).Value = Format(dat_StartTime, "yyyy/MM/dd (ddd)")
            obj_DataGridView.Item(4, int_I).Value = Format(dat_StartTime, "HH:mm")

            dat_EndTime = CDate(obj_DataGridView.Item(7, int_I).Value)
            ' Any end on a later calendar date than the start gets the 翌日 prefix before its time.
            If dat_StartTime.Date = dat_EndTime.Date Then
                obj_DataGridView.Item(6, int_I).Value _
                    = Format(dat_EndTime, "HH:mm")
            Else
                obj_DataGridView.Item(6, int_I).Value _
                    = "翌日 " & Format(dat_EndTime, "HH:mm")
            End If

            dat_AlarmTime = CDate(obj_DataGridView.Item(9, int_I).Value)
            int_AlarmSound = obj_DataGridView.Item(10, int_I).Value
            int_FCheck = obj_DataGridView.Item(11, int_I).Value
            ' Builds a three-character mark: "A" or a space, then "F " or two spaces. For example,
            ' a sound with no FCheck gives "A  ", shown as "A   09:30". When both flags are zero
            ' the mark is three spaces and the alarm cell stays empty.
            If int_AlarmSound > 0 Then
                str_Mark = "A"
            Else
                str_Mark = " "
            End If
            If int_FCheck > 0 Then
                str_AlarmTime = str_Mark & "F "
            Else
                str_AlarmTime = str_Mark & "  "
            End If
            If str_AlarmTime <> "   " Then
                obj_DataGridView.Item(8, int_I).Value = _
                    str_AlarmTime & " " & Format(dat_AlarmTime, "HH:mm")
            End If

            int_SRepeatCheck = obj_DataGridView.Item(13, int_I).Value
            If int_SRepeatCheck > 0 Then
                obj_DataGridView.Item(12, int_I).Value = "○"
            End If

            ' The stored BackColor is a Win32 color integer. It is converted, passed through
            ' Color_Tran twice with the same variable as both arguments, and then painted on the
            ' memo cell only.
            int_Color = obj_DataGridView.Item(15, int_I).Value
            col_Color = System.Drawing.ColorTranslator.FromWin32(int_Color)
            Color_Tran(col_Color, col_Color)
            Color_Tran(col_Color, col_Color)
            obj_DataGridView.Item(14, int_I).Style.BackColor = col_Color
        Next int_I

        ' Clamps the saved top row to the new row count. For example, 3 rows with a saved 10 gives
        ' 2, and 0 rows gives -1, which is then raised to 0.
        If int_MaxRowCount - 1 < int_G_TopRow Then
            int_G_TopRow = int_MaxRowCount - 1
            If int_G_TopRow < 0 Then int_G_TopRow = 0
        End If
        obj_DataGridView.FirstDisplayedScrollingRowIndex = int_G_TopRow
        obj_DataGridView.ClearSelection()
        Exit Sub
ErrorHandler:
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Inserts six unbound text columns around the ten query columns. Each insert shifts the later
    ''' columns right, so the raw fields end up at 1, 2, 5, 7, 9, 10, 11, 13, 14 and 15, and the
    ''' display columns at 0, 3, 4, 6, 8 and 12. The insert order matters: changing one position
    ''' moves every index used elsewhere in the class.
    ''' </summary>
    Private Sub Set_DataGridView(ByRef obj_DataGridView As DataGridView)
        Dim obj_TextCellTemplate As New DataGridViewTextBoxCell()
        obj_DataGridView.RowHeadersVisible = False
        ' Rows grow to fit all cells, so a multi-line memo is shown in full.
        obj_DataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        obj_DataGridView.Columns.Insert(0, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns.Insert(3, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns.Insert(4, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns.Insert(6, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns.Insert(8, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns.Insert(12, _
            (New DataGridViewColumn(obj_TextCellTemplate)))
        obj_DataGridView.Columns(1).Visible = False 'Schedule_ID
        obj_DataGridView.Columns(2).Visible = False 'Unit_ID
        obj_DataGridView.Columns(5).Visible = False 'StartTime
        obj_DataGridView.Columns(7).Visible = False 'EndTime
        obj_DataGridView.Columns(9).Visible = False 'AlarmTime1
        obj_DataGridView.Columns(10).Visible = False 'AlarmSound1
        obj_DataGridView.Columns(11).Visible = False 'FCheck
        obj_DataGridView.Columns(13).Visible = False 'SRepeatCheck
        obj_DataGridView.Columns(15).Visible = False 'BackColor
        obj_DataGridView.ColumnHeadersDefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(0).HeaderText = "選 択"
        obj_DataGridView.Columns(0).Width = 40
        obj_DataGridView.Columns(0).DefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(3).HeaderText = "日 付"
        obj_DataGridView.Columns(3).Width = 110
        obj_DataGridView.Columns(3).DefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(4).HeaderText = "開始時刻"
        obj_DataGridView.Columns(4).Width = 60
        obj_DataGridView.Columns(4).DefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(6).HeaderText = "終了時刻"
        obj_DataGridView.Columns(6).Width = 60
        obj_DataGridView.Columns(6).DefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(8).HeaderText = "アラーム" & vbCrLf & "時 刻"
        obj_DataGridView.Columns(8).Width = 70
        obj_DataGridView.Columns(8).DefaultCellStyle.Alignment _
        = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(12).HeaderText = "くり返し"
        obj_DataGridView.Columns(12).Width = 50
        obj_DataGridView.Columns(12).DefaultCellStyle.Alignment _
            = DataGridViewContentAlignment.MiddleCenter

        obj_DataGridView.Columns(14).HeaderText = "メ　モ"
        obj_DataGridView.Columns(14).Width = 360

        obj_DataGridView.AllowUserToResizeRows = False
        obj_DataGridView.AllowUserToResizeColumns = False
        ' Cell selection lets the MouseUp handler detect which select-column cells were clicked.
        obj_DataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect
    End Sub

    Private Sub DateTimePicker_Start_CloseUp( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles DateTimePicker_Start.CloseUp
        If bol_G_DialogLoading Then Exit Sub
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List DateTimePicker_Start_CloseUp " _
                                      & DateTimePicker_Start.Value)
        ' A new range starts scrolled to the top, because the old row index has no meaning for
        ' different rows.
        int_G_TopRow = 0
        dat_G_Start = DateTimePicker_Start.Value.Date
        ' Keeps start no later than end by pulling the end picker forward to the new start. The
        ' end picker's CloseUp does the reverse.
        If dat_G_Start > dat_G_End Then
            dat_G_End = dat_G_Start
            DateTimePicker_End.Value = dat_G_End
        End If
        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)
    End Sub

    Private Sub DateTimePicker_End_CloseUp( _
            ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles DateTimePicker_End.CloseUp
        If bol_G_DialogLoading Then Exit Sub
        If bol_G_Trace Then Call zlog("Dialog_Schedule_List DateTimePicker_End_CloseUp " _
                                      & DateTimePicker_End.Value)
        int_G_TopRow = 0
        dat_G_End = DateTimePicker_End.Value.Date
        If dat_G_Start > dat_G_End Then
            dat_G_Start = dat_G_End
            DateTimePicker_Start.Value = dat_G_Start
        End If
        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)
    End Sub

    '行のダブルクリック　通常処理
    Private Sub DataGridView_Schedule_List_CellMouseDoubleClick( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
            Handles DataGridView_Schedule_List.CellMouseDoubleClick
        ' The click time and today's date are passed to the edit dialogs.
        Dim dat_Now As Date = Now()
        Dim dat_Today As Date = Today()
        Dim int_License As Integer
        Check_License(int_License)
        ' Only a license result of 1 allows editing; any other value opens the license dialog.
        If int_License = 1 Then
            Dim int_SRepeatCheck As Integer
            Dim long_Schedule_ID As Long
            Dim long_Unit_ID As Long
            Dim long_Parent_ID As Long
            Dim int_WithParent As Integer
            ' Saved before the edit dialog opens, so a later refill can restore the same scroll
            ' position.
            int_G_TopRow = DataGridView_Schedule_List.FirstDisplayedScrollingRowIndex
            ' RowIndex of -1 is the header row, so header double-clicks and non-left buttons do
            ' nothing.
            If e.Button = Windows.Forms.MouseButtons.Left And _
                    e.RowIndex >= 0 Then
                long_Schedule_ID = DataGridView_Schedule_List.Rows(e.RowIndex).Cells(1).Value
                long_Unit_ID = DataGridView_Schedule_List.Rows(e.RowIndex).Cells(2).Value
                int_SRepeatCheck = DataGridView_Schedule_List.Rows(e.RowIndex).Cells(13).Value
                ' Non-repeating entries go straight to Dialog_EditSchedule2, offset 50 pixels from
                ' this dialog. Repeating ones go to Dialog_EditorSelect, offset 150, which also
                ' receives Unit_ID and the parent values (still 0 here).
                If int_SRepeatCheck = 0 Then
                    Dim point_Dialog As Point
                    point_Dialog.X = Me.Left + 50
                    point_Dialog.Y = Me.Top + 50
                    Dialog_EditSchedule2.ShowDialog(0, _
                                                    long_Schedule_ID, _
                                                   dat_Now, _
                                                   point_Dialog)
                Else
                    Dim int_X As Integer = Me.Left + 150
                    Dim int_Y As Integer = Me.Top + 150
                    Dialog_EditorSelect.ShowDialog(int_X, _
                                                   int_Y, _
                                                   long_Schedule_ID, _
                                                   long_Unit_ID, _
                                                   dat_Now, _
                                                   0, _
                                                   long_Parent_ID, _
                                                   int_WithParent, _
                                                   dat_Today)
                End If
            End If
            DataGridView_Schedule_List.ClearSelection()
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the ○ mark for every selected cell in column 0. The cleared mark is "" rather than
    ''' Nothing. Clearing the selection afterwards lets the next click on the same cell toggle it
    ''' back.
    ''' </summary>
    Private Sub DataGridView_Schedule_List_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_Schedule_List.MouseUp
        Dim int_Row As Integer
        Dim int_MaxRowCount As Integer
        int_MaxRowCount = DataGridView_Schedule_List.RowCount
        For int_Row = 0 To int_MaxRowCount - 1
            If DataGridView_Schedule_List.Rows(int_Row).Cells(0).Selected Then
                ' An untouched cell holds Nothing, which VB compares as equal to "", so the first
                ' click sets ○.
                If DataGridView_Schedule_List.Rows(int_Row).Cells(0).Value = "○" Then
                    DataGridView_Schedule_List.Rows(int_Row).Cells(0).Value = ""
                Else
                    DataGridView_Schedule_List.Rows(int_Row).Cells(0).Value = "○"
                End If
            End If
        Next int_Row
        DataGridView_Schedule_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' Sorting by a header rearranges the bound rows, so the display columns are recomputed to
    ''' match the new order.
    ''' </summary>
    Private Sub DataGridView_Schedule_List_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_Schedule_List.Sorted
        SetMark_DataGridView(DataGridView_Schedule_List)
        DataGridView_Schedule_List.ClearSelection()
    End Sub

    Private Sub Select_Count(ByVal obj_DataGridView As DataGridView, ByRef int_Cnt As Integer)
        Dim int_I As Integer
        int_Cnt = 0
        For int_I = 0 To obj_DataGridView.RowCount - 1
            ' VB treats Nothing as equal to "", so both never-marked and unmarked rows are left
            ' out of the count.
            If obj_DataGridView(0, int_I).Value <> "" Then
                int_Cnt += 1
            End If
        Next int_I
    End Sub

    Private Sub Button_Schedule_Delete_Click(sender As Object, e As EventArgs) Handles Button_Schedule_Delete.Click
        Dim int_Cnt As Integer
        Dim int_License As Integer
        Check_License(int_License)
        If int_License = 1 Then
            Select_Count(DataGridView_Schedule_List, int_Cnt)
            If int_Cnt = 0 Then
                MsgBox("スケジュールが選択されていません", MsgBoxStyle.OkOnly, "スケジュールの削除")
            ElseIf MsgBox("選択したスケジュールを完全に削除しますか？", MsgBoxStyle.OkCancel, "スケジュールの削除") = MsgBoxResult.Ok Then
                ' A backup is taken before any row is removed, and only after the user confirms.
                My.Forms.Form_Start.AutoBackUp(Now(), int_G_AutoBackUp_Days)
                Call Select_Schedule_Delete(DataGridView_Schedule_List)
            End If
            DataGridView_Schedule_List.ClearSelection()
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    Private Sub Select_Schedule_Delete(ByVal obj_DataGridView As DataGridView)
        Dim int_Row As Integer
        ' The scroll position is kept so the redraw after deletion returns to roughly the same
        ' place.
        int_G_TopRow = obj_DataGridView.FirstDisplayedScrollingRowIndex
        Dim int_MaxRowCount As Integer = obj_DataGridView.RowCount

        Dim long_Schedule_ID As Long
        Dim long_Unit_ID As Long
        Dim long_Unit_Count As Long
        ' The grid is not refreshed until the loop ends, so row indices stay valid while deleting.
        For int_Row = 0 To int_MaxRowCount - 1
            If DataGridView_Schedule_List.Rows(int_Row).Cells(0).Value = "○" Then
                long_Schedule_ID = obj_DataGridView.Rows(int_Row).Cells(1).Value
                long_Unit_ID = obj_DataGridView.Rows(int_Row).Cells(2).Value
                ' Deletes the unit, then deletes its parent schedule once no units remain. For
                ' example, if a schedule's two units are both marked, the first pass leaves a
                ' count of 1 and the second pass reaches 0, which deletes the schedule.
                Call DB_Schedule_Unit_Delete(long_Unit_ID)
                Call DB_Schedule_Unit_Count(long_Schedule_ID, long_Unit_Count)
                If long_Unit_Count = 0 Then Call DB_Schedule_Delete(long_Schedule_ID)
            End If
        Next int_Row
        ' One redraw after all deletions refreshes the views in a single step.
        Call All_ReDraw()

    End Sub

End Class
