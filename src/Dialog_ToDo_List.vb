''' <summary>
''' A modal dialog lists to-do entries from the Schedule_Unit table whose StartTime falls in a date
''' range picked with two DateTimePickers. The user can mark rows, delete the marked entries, or
''' double-click a row to open an editor. Load calls DB_To_DataGrid in mode 0, which adds the
''' unbound display columns once through Set_DataGridView. Later reloads (ReDraw and the picker
''' CloseUp handlers) use mode 1. After every fill or sort, SetMark_DataGridView fills the display
''' columns from the hidden raw columns and scrolls back to the shared int_G_TopRow.
''' </summary>
Public Class Dialog_ToDo_List

    '----------------------------------------------------------------------
    '    オブジェクト変数
    '----------------------------------------------------------------------
    Private dAdp_ToDo_List As System.Data.OleDb.OleDbDataAdapter

    '----------------------------------------------------------------------
    '    変数
    ' --------------------------------------------------- dSet_ToDo_List --
    Private dSet_ToDo_List As New DataSet
    Private bol_G_Set_DataGridView As Boolean = False
    ''' <summary>
    ''' The range starts as today through one month ahead. Both CloseUp handlers keep dat_G_Start no
    ''' later than dat_G_End.
    ''' </summary>
    Private dat_G_Start As Date = Today
    Private dat_G_End As Date = Today.AddMonths(1)
    ''' <summary>
    ''' While this is True, both CloseUp handlers return at once, so picker activity during Load
    ''' cannot start a second reload.
    ''' </summary>
    Private bol_G_DialogLoading As Boolean = True   ' ダイアログをロード中は「True」
    ''' <summary>
    ''' Row index shown as the first visible row after each SetMark_DataGridView. The edit and
    ''' delete paths save the current scroll here, and a date change resets it to 0.
    ''' </summary>
    Private int_G_TopRow As Integer = 0

    ''' <summary>
    ''' The dialog closes with a Cancel result.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '----------------------------------------------------------------------
    '    ダイアログロードイベント                           Dialog_ToDo_List
    '----------------------------------------------------------------------
    Private Sub Dialog_ToDo_List_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The flag is raised before the pickers are touched and lowered only after the first load
        ' has finished.
        bol_G_DialogLoading = True

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List_Load Start")
        End If

        ' 開始日付項目の設定
        DateTimePicker_Start.Format = DateTimePickerFormat.Custom
        ' The date is written year, month, day and weekday in Japanese; the month has no leading
        ' zero and the day has one.
        DateTimePicker_Start.CustomFormat = "yyyy年M月dd日(ddd)"
        DateTimePicker_Start.Value = dat_G_Start

        ' 終了日付項目の設定
        DateTimePicker_End.Format = DateTimePickerFormat.Custom
        DateTimePicker_End.CustomFormat = "yyyy年M月dd日(ddd)"
        DateTimePicker_End.Value = dat_G_End

        ' データグリッドに読み込む。
        DB_To_DataGrid(0, dat_G_Start, dat_G_End)

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List_Load End")
        End If

        ' From here on, picker CloseUp events trigger reloads.
        bol_G_DialogLoading = False

        ' Select gives the grid focus, and ClearSelection then removes the highlight that the
        ' current cell would otherwise show.
        DataGridView_ToDo_List.Select()
        DataGridView_ToDo_List.ClearSelection()

    End Sub

    ''' <summary>
    ''' Runs the query for the range, refills the t_ToDo_List table and rebinds the grid. Mode 0
    ''' also inserts the extra display columns, so it must run only once per grid, because a second
    ''' mode 0 would insert another set. Every call ends in SetMark_DataGridView.
    ''' </summary>
    Private Sub DB_To_DataGrid(ByVal int_Mode As Integer, ByVal dat_Start As Date, ByVal dat_End As Date)

        ' Schedule_Unit テーブルから データセットに指定された期間のＴｏＤｏリストを取り出す。

        Dim str_SQL As String
        ' The two sort fragments are optional ORDER BY keys, spliced in between StartTime and
        ' Display_Order.
        Dim str_ToDo_Check_Sort As String
        Dim str_SPriority_Sort As String
        Dim str_Start As String
        Dim str_End As String

        ' 検索範囲を編集
        str_Start = Format(dat_Start, "MM/dd/yyyy")
        ' Dates go month-first between # marks, as a Jet/Access date literal. The end literal has
        ' no time part, so it stands for the start of the end day.
        str_End = Format(dat_End, "MM/dd/yyyy")

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List DB_To_DataGrid Mode=" & int_Mode & " " & str_Start & "～" & str_End)
        End If

        ' SPriority ソート条件を編集
        If int_G_ToDo_Sort_Priority = 0 Then
            ' An empty fragment drops priority from the ordering entirely.
            str_SPriority_Sort = ""
        Else

            str_SPriority_Sort = "SPriority, "
        End If

        ' ToDo_Check ソート条件を編集
        If int_G_ToDo_Sort_Checked = 0 Then
            str_ToDo_Check_Sort = ""
        Else
            ' The same splicing applies here, so the check state sorts ahead of priority when both
            ' are enabled.
            str_ToDo_Check_Sort = "ToDo_Check, "
        End If

        ' データセットをクリア
        dSet_ToDo_List.Clear()

        ' SQL 文の設定
        str_SQL = "SELECT Schedule_ID, Unit_ID, ToDoBaseDate, StartTime, CheckedTime, ToDo_Check, SRepeatCheck, SPriority, " & _
                  "SMemo, BackColor " & _
                  "FROM Schedule_Unit " & _
                  "WHERE (ToDo_Mode > 0) AND " & _
                  "(#" & str_Start & "# <= StartTime) AND " & _
                  "(StartTime <= #" & str_End & "#) " & _
                  "ORDER BY StartTime, " & _
                  str_ToDo_Check_Sort & _
                  str_SPriority_Sort & _
                  "Display_Order, Schedule_ID, Unit_ID "

        ' The full SQL text is logged, including the date literals, when tracing is on.
        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List DB_To_DataGrid SQL = " & str_SQL)
        End If

        ' アダプタへSQL 文を設定
        dAdp_ToDo_List = New System.Data.OleDb.OleDbDataAdapter(str_SQL, Cn)

        ' データセットに読み込む
        dAdp_ToDo_List.Fill(dSet_ToDo_List, "t_ToDo_List")

        ' データグリッドに設定する。
        DataGridView_ToDo_List.DataSource = dSet_ToDo_List
        ' Binding to the dataset and naming the table lets the grid generate one bound column per
        ' selected field, ten in all, in SELECT order.
        DataGridView_ToDo_List.DataMember = "t_ToDo_List"

        ' フォーム初期化では列の設定
        If int_Mode = 0 Then
            ' Only the first load reshapes the columns. Reloads keep the layout already built.
            Call Set_DataGridView(DataGridView_ToDo_List)
        End If

        ' データグリッドを設定
        Call SetMark_DataGridView(DataGridView_ToDo_List)

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List DB_To_DataGrid End")
        End If

    End Sub

    ''' <summary>
    ''' Reloads the current range without inserting columns again.
    ''' </summary>
    Public Sub ReDraw()

        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)

    End Sub

    ''' <summary>
    ''' Fills the unbound display columns from the hidden raw ones: the carried-over date, the check
    ''' time, the ○ marks, the priority letter and the memo colour. It then restores the scroll row.
    ''' On Error hands any exception to Error_Proc, which abandons the remaining rows.
    ''' </summary>
    Private Sub SetMark_DataGridView(ByRef obj_DataGridView As DataGridView)

        On Error GoTo Error_Proc

        obj_DataGridView.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.AliceBlue

        Dim dat_Check_Date As Date                  ' チェック日時格納用
        Dim dat_ToDo_Date As Date                  ' ＴｏＤｏ日付格納用
        Dim int_Color As Integer
        Dim col_Color As Color
        Dim int_Priority As Integer
        Dim int_Rec As Integer

        For int_Rec = 0 To obj_DataGridView.RowCount - 1
            If obj_DataGridView(3, int_Rec).Value <> obj_DataGridView(5, int_Rec).Value Then
                dat_ToDo_Date = CDate(obj_DataGridView(5, int_Rec).Value)
                obj_DataGridView(4, int_Rec).Value = Format(dat_ToDo_Date, "yyyy/MM/dd (ddd)")
            End If
            ' A check time not later than the threshold literal counts as never checked, and
            ' column 6 stays blank.
            If #1/1/1900# < obj_DataGridView(7, int_Rec).Value Then
                dat_Check_Date = CDate(obj_DataGridView(7, int_Rec).Value)
                obj_DataGridView(6, int_Rec).Value = Format(dat_Check_Date, "yyyy/MM/dd (ddd) HH:mm")
            End If
            If obj_DataGridView(9, int_Rec).Value > 0 Then
                obj_DataGridView(8, int_Rec).Value = "○"
            End If
            ' Any positive SRepeatCheck value shows ○ in the visible repeat column.
            If obj_DataGridView(11, int_Rec).Value > 0 Then
                obj_DataGridView(10, int_Rec).Value = "○"
            End If

            int_Priority = obj_DataGridView(13, int_Rec).Value
            ' A priority matching one of the four constants becomes A to D. Any other value shows
            ' blank.
            Select Case int_Priority
                Case Is = int_GConst_PriorityA
                    obj_DataGridView(12, int_Rec).Value = "A"
                Case Is = int_GConst_PriorityB
                    obj_DataGridView(12, int_Rec).Value = "B"
                Case Is = int_GConst_PriorityC
                    obj_DataGridView(12, int_Rec).Value = "C"
                Case Is = int_GConst_PriorityD
                    obj_DataGridView(12, int_Rec).Value = "D"
                Case Else
                    obj_DataGridView(12, int_Rec).Value = ""
            End Select

            int_Color = obj_DataGridView(15, int_Rec).Value
            ' BackColor is stored as a Win32 colour integer and converted to a Color here.
            col_Color = System.Drawing.ColorTranslator.FromWin32(int_Color)
            ' The colour is passed through Color_Tran twice, and each output feeds the next call.
            Call Color_Tran(col_Color, col_Color)
            Call Color_Tran(col_Color, col_Color)
            ' Only the memo cell takes the stored colour.
            obj_DataGridView(14, int_Rec).Style.BackColor = col_Color

        Next

        ' Clamps the saved top row to the last row. For example, a top row of 8 with 5 rows
        ' becomes 4, and with 0 rows it goes to -1 and then to 0.
        If obj_DataGridView.RowCount - 1 < int_G_TopRow Then
            int_G_TopRow = obj_DataGridView.RowCount - 1
            If int_G_TopRow < 0 Then
                int_G_TopRow = 0
            End If
        End If
        obj_DataGridView.FirstDisplayedScrollingRowIndex = int_G_TopRow
        obj_DataGridView.ClearSelection()

        Exit Sub

        '------------------------------------------------------------------
        '   エラー
        '------------------------------------------------------------------
Error_Proc:
        ' Errors are cleared and swallowed, so rows after the failing one keep empty display
        ' cells.
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Turns the ten bound columns into the sixteen-column layout that the rest of the class
    ''' indexes by number, then hides the raw columns and sets headers and widths.
    ''' </summary>
    Private Sub Set_DataGridView(ByRef obj_DataGridView As DataGridView)

        Dim obj_TextCellTemplate As New System.Windows.Forms.DataGridViewTextBoxCell()

        obj_DataGridView.RowHeadersVisible = False ' 行の乗っているグレー列を無くす

        obj_DataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        obj_DataGridView.Columns.Insert(0, New DataGridViewColumn(obj_TextCellTemplate))      '選択
        obj_DataGridView.Columns.Insert(4, New DataGridViewColumn(obj_TextCellTemplate))      '元の日付:dat_G_ToDo_Orignal
        obj_DataGridView.Columns.Insert(6, New DataGridViewColumn(obj_TextCellTemplate))      'チェック日時
        obj_DataGridView.Columns.Insert(8, New DataGridViewColumn(obj_TextCellTemplate))      'ToDo_Check:チェック
        obj_DataGridView.Columns.Insert(10, New DataGridViewColumn(obj_TextCellTemplate))     'SRepeatCheck:くり返し 
        obj_DataGridView.Columns.Insert(12, New DataGridViewColumn(obj_TextCellTemplate))     'SPriority:優先順位

        ' The raw columns stay in the grid so their values can be read by index, but they are
        ' hidden.
        obj_DataGridView.Columns(1).Visible = False             'Schedule_ID
        obj_DataGridView.Columns(2).Visible = False             'Unit_ID
        obj_DataGridView.Columns(5).Visible = False             '日付:dat_ToDo_Date
        obj_DataGridView.Columns(7).Visible = False             'チェック日時
        obj_DataGridView.Columns(9).Visible = False             'ToDo_Check:チェック
        obj_DataGridView.Columns(11).Visible = False            'SRepeatCheck:くり返し 
        obj_DataGridView.Columns(13).Visible = False            'SPriority:優先順位
        obj_DataGridView.Columns(15).Visible = False            'BackColor

        obj_DataGridView.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '列見出しのTextAlign
        obj_DataGridView.Columns(0).HeaderText = "選 択"
        obj_DataGridView.Columns(0).Width = 40                  '選択
        obj_DataGridView.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(3).HeaderText = " 日 付"       'dat_G_ToDo_Orignal:ToDo日付
        obj_DataGridView.Columns(3).Width = 100
        obj_DataGridView.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The bound date column formats itself. The other visible dates are text written by
        ' SetMark_DataGridView.
        obj_DataGridView.Columns(3).DefaultCellStyle.Format = "yyyy/MM/dd (ddd)"
        obj_DataGridView.Columns(4).HeaderText = "繰越 日付"    '元の日付:dat_G_ToDo_Orignal
        obj_DataGridView.Columns(4).Width = 100
        obj_DataGridView.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(6).HeaderText = "チェック 日時" 'チェック日時
        obj_DataGridView.Columns(6).Width = 130
        obj_DataGridView.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(8).HeaderText = "チェック"     'ToDo_Check:チェック
        obj_DataGridView.Columns(8).Width = 50
        obj_DataGridView.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(10).HeaderText = "くり返し"    'SRepeatCheck:くり返し 
        obj_DataGridView.Columns(10).Width = 50
        obj_DataGridView.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(12).HeaderText = "優先度"      'SPriority:優先順位
        obj_DataGridView.Columns(12).Width = 40
        obj_DataGridView.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(14).HeaderText = "メ　モ"
        obj_DataGridView.Columns(14).Width = 240

        obj_DataGridView.AllowUserToResizeRows = False
        obj_DataGridView.AllowUserToResizeColumns = False
        ' Cell selection lets a click select just one cell in the mark column, which the MouseUp
        ' handler depends on.
        obj_DataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect

    End Sub

    ''' <summary>
    ''' After a license check, the handler saves the scroll row and reads the row's ids, dates and
    ''' repeat flag. It opens the to-do editor for a non-repeating entry and the editor-select
    ''' dialog for a repeating one.
    ''' </summary>
    Private Sub DataGridView_ToDo_List_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_ToDo_List.CellMouseDoubleClick

        Dim dat_G_Now As Date = Now()
        Dim dat_G_Today As Date = Today()
        Dim int_License As Integer
        Dim int_SRepeatCheck As Integer
        Dim lng_Schedule_ID As Long
        Dim lng_Unit_ID As Long
        Dim dat_Start_Date As Date
        Dim dat_Start_Time As Date
        Dim point As New Point

        ' シリアルナンバー　＋　ライセンスチェック
        Call Check_License(int_License)

        ' Only a license result of 1 allows editing. Any other value shows the license dialog
        ' instead.
        If int_License = 1 Then

            ' 初回読み取り行のTOP行を取得
            int_G_TopRow = DataGridView_ToDo_List.FirstDisplayedScrollingRowIndex

            ' A RowIndex of -1 is the header row, so header double-clicks do nothing.
            If e.Button = MouseButtons.Left And e.RowIndex >= 0 Then

                ' Schedule_ID を取得
                lng_Schedule_ID = DataGridView_ToDo_List.Rows(e.RowIndex).Cells(1).Value

                ' Unit_ID を取得
                lng_Unit_ID = DataGridView_ToDo_List.Rows(e.RowIndex).Cells(2).Value

                ' SRepeatCheck を取得
                int_SRepeatCheck = DataGridView_ToDo_List.Rows(e.RowIndex).Cells(11).Value

                ' 開始の日付を取得
                dat_Start_Date = DataGridView_ToDo_List.Rows(e.RowIndex).Cells(3).Value

                ' 開始時刻を取得
                dat_Start_Time = DataGridView_ToDo_List.Rows(e.RowIndex).Cells(5).Value

                ' くり返しの有無によって「ToDoダイアログ」「選択ダイアログ」を制御
                If int_SRepeatCheck = 0 Then
                    ' 初期表示位置を編集
                    point.X = Left + 50
                    ' The editor opens 50 pixels right of and below this dialog's top-left corner.
                    point.Y = Top + 50
                    ' ToDO編集ダイアログオープン
                    Dialog_EditToDo.ShowDialog(0, lng_Schedule_ID, dat_Start_Time, 0, 0, dat_Start_Date, point)
                Else
                    ' ToDo単体の編集
                    Dialog_EditorSelect.ShowDialog(Left + 150, Top + 150, lng_Schedule_ID, lng_Unit_ID, dat_Start_Time, 1, 0, 0, dat_Start_Date)
                End If
            End If

            ' マウス　ダウン及びシングルクリックだと行選択を消せない為
            DataGridView_ToDo_List.ClearSelection()
        Else

            ' This branch is reached for any license result other than 1.
            Dialog_License.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Toggles the mark in column 0 for each row whose mark cell is selected. Clearing the
    ''' selection afterwards lets the next click on the same cell toggle it back.
    ''' </summary>
    Private Sub DataGridView_ToDo_List_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_ToDo_List.MouseUp

        Dim int_Rec As Integer

        For int_Rec = 0 To DataGridView_ToDo_List.RowCount - 1
            If DataGridView_ToDo_List.Rows(int_Rec).Cells(0).Selected = True Then
                If DataGridView_ToDo_List.Rows(int_Rec).Cells(0).Value = "○" Then
                    DataGridView_ToDo_List.Rows(int_Rec).Cells(0).Value = ""
                Else
                    DataGridView_ToDo_List.Rows(int_Rec).Cells(0).Value = "○"
                End If
            End If
        Next
        DataGridView_ToDo_List.ClearSelection()

    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the display columns are rebuilt from the raw columns in the
    ''' new order.
    ''' </summary>
    Private Sub DataGridView_ToDo_List_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_ToDo_List.Sorted
        Call SetMark_DataGridView(DataGridView_ToDo_List)
        DataGridView_ToDo_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' Counts rows whose mark cell is not empty and returns the count through int_Cnt. A
    ''' never-clicked cell holds Nothing, which compares equal to an empty string, so it is not
    ''' counted.
    ''' </summary>
    Private Sub Select_Count(ByVal obj_DataGridView As DataGridView, ByRef int_Cnt As Integer)

        Dim int_Rec As Integer

        int_Cnt = 0
        For int_Rec = 0 To obj_DataGridView.RowCount - 1
            If obj_DataGridView(0, int_Rec).Value <> "" Then
                int_Cnt += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes marked to-dos after a license check, a non-empty count and an OK on the
    ''' confirmation.
    ''' </summary>
    Private Sub Button_ToDo_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ToDo_Delete.Click

        Dim int_Cnt As Integer
        Dim int_License As Integer

        ' シリアルナンバー　＋　ライセンスチェック
        Call Check_License(int_License)


        If int_License = 1 Then

            ' チェックのある行数チェック
            Call Select_Count(DataGridView_ToDo_List, int_Cnt)
            If int_Cnt = 0 Then
                MsgBox("ＴｏＤｏが選択されていません", vbOKOnly, "ＴｏＤｏの削除")

            Else
                If MsgBox("選択したＴｏＤｏを完全に削除しますか？", MsgBoxStyle.OkCancel, "ＴｏＤｏの削除") = MsgBoxResult.Ok Then
                    ' The backup is taken before any row is deleted.
                    Call Form_Start.AutoBackUp(Now(), int_G_AutoBackUp_Days)
                    Call Select_ToDo_Delete(DataGridView_ToDo_List)
                End If
            End If
        Else

            Dialog_License.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' For each marked row, deletes the Schedule_Unit by Unit_ID, then recounts the units left
    ''' under the row's Schedule_ID and deletes the Schedule once none remain. The grid is not
    ''' edited here, so every row stays readable throughout the loop.
    ''' </summary>
    Private Sub Select_ToDo_Delete(ByVal obj_DataGridView As DataGridView)

        Dim int_Rec As Integer                     ' １行
        Dim lng_Schedule_ID As Long
        Dim lng_Unit_ID As Long
        Dim int_Count As Integer
        Dim lng_Schedule_Unit_Count As Long

        ' 行数を取得
        int_Count = obj_DataGridView.RowCount

        ' 初回読み取り行のTOP行を取得
        int_G_TopRow = obj_DataGridView.FirstDisplayedScrollingRowIndex

        ' The row count is read once before the loop. This is workable because only database rows
        ' are deleted, not grid rows.
        For int_Rec = 0 To int_Count - 1

            ' チェックマークを取得
            If DataGridView_ToDo_List.Rows(int_Rec).Cells(0).Value = "○" Then

                ' Schedule_ID を取得
                lng_Schedule_ID = obj_DataGridView.Rows(int_Rec).Cells(1).Value

                ' Unit_ID を取得
                lng_Unit_ID = obj_DataGridView.Rows(int_Rec).Cells(2).Value

                ' Schedule_Unitを削除
                Call DB_Schedule_Unit_Delete(lng_Unit_ID)

                ' Unit数取得
                Call DB_Schedule_Unit_Count(lng_Schedule_ID, lng_Schedule_Unit_Count)

                ' 一行削除
                If lng_Schedule_Unit_Count = 0 Then
                    ' A schedule with two units survives the first deletion (count 1) and is
                    ' removed only when its last unit goes.
                    Call DB_Schedule_Delete(lng_Schedule_ID)
                End If

            End If
        Next

        ' メイン　カレンダー再描画
        Call All_ReDraw()

    End Sub

    ''' <summary>
    ''' Runs when the Start drop-down closes. It ignores the event during Load, resets the scroll to
    ''' the top and keeps only the date part. If the new start passes the end, the end is moved up
    ''' to it, so picking the 15th against an end of the 10th sets both to the 15th.
    ''' </summary>
    Private Sub DateTimePicker_Start_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_Start.CloseUp

        If bol_G_DialogLoading = True Then
            Exit Sub
        End If

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List DateTimePicker_Start_CloseUp " & DateTimePicker_Start.Value)
        End If

        int_G_TopRow = 0

        dat_G_Start = DateTimePicker_Start.Value.Date

        If dat_G_Start > dat_G_End Then
            dat_G_End = dat_G_Start

            DateTimePicker_End.Value = dat_G_End

        End If

        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)

    End Sub

    ''' <summary>
    ''' Mirrors the Start handler: an end earlier than the start pulls the start down to the end,
    ''' and that picker is updated before the reload.
    ''' </summary>
    Private Sub DateTimePicker_End_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_End.CloseUp

        If bol_G_DialogLoading = True Then
            Exit Sub
        End If

        If bol_G_Trace = True Then
            zlog("Dialog_ToDo_List DateTimePicker_End_CloseUp " & DateTimePicker_End.Value)
        End If

        int_G_TopRow = 0

        dat_G_End = DateTimePicker_End.Value.Date

        If dat_G_Start > dat_G_End Then
            dat_G_Start = dat_G_End

            DateTimePicker_Start.Value = dat_G_Start

        End If

        Call DB_To_DataGrid(1, dat_G_Start, dat_G_End)

    End Sub

End Class
