' Shows the rows of the Fusen table in a grid split over two tabs: rows with FAck above zero on
' the first tab and rows with FAck of zero on the second, each tab caption carrying its row count.
' DB_To_DataGrid reloads the shared DataSet and rebinds the grid after every change. It builds the
' extra mark columns only on the first load, then hands off to SetMark_DataGridView for marks,
' colors and scroll position. Clicking column 0 toggles a ○ mark that the move and delete buttons
' read, and double-clicking a first-tab row opens it through Form_Start. int_G_Tab and
' int_G_TopRow carry the current tab and saved top row between reloads, and each user action first
' passes Check_License.
Option Explicit On

Imports System.Data.OleDb

Public Class Dialog_Fusen_List

    ''' <summary>
    ''' The adapter is replaced for every query, while the DataSet is reused and cleared before each
    ''' fill.
    ''' </summary>
    Dim dAdp_Fusen_List As OleDbDataAdapter
    Dim dSet_Fusen_List As New DataSet

    Dim bol_G_Set_DataGridView As Boolean = False
    ''' <summary>
    ''' Index of the selected tab, passed back as int_Kind on reloads: 0 loads FAck &gt; 0 rows, any
    ''' other value loads FAck = 0 rows.
    ''' </summary>
    Dim int_G_Tab As Integer = 0
    ''' <summary>
    ''' Top visible row saved before an action, so that a mode 1 reload can scroll back to it.
    ''' </summary>
    Dim int_G_TopRow As Integer = 0

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog_Fusen_List_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Kind 0 and mode 0 load the first tab, build the column layout and scroll to the last
        ' row.
        DB_To_DataGrid(0, 0, 0)
        Me.DataGridView_Fusen_List.Select()
        ' Starting with no cell selected keeps the MouseUp toggle from acting on a cell the user
        ' never clicked.
        Me.DataGridView_Fusen_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' int_Kind picks the tab's rows, int_Mode 0 adds the column layout, and int_Selected above
    ''' zero forces a scroll to the last row instead of restoring int_G_TopRow.
    ''' </summary>
    Private Sub DB_To_DataGrid(int_Kind As Integer, int_Mode As Integer, int_Selected As Integer)

        Dim strSQL As String
        Dim lng_List_Ack_Cnt As Long
        Dim lng_List_Delete_Cnt As Long

        ' Clear empties the rows of every table in the set but keeps the tables, so each Fill
        ' starts from zero and Rows.Count gives only that query's count.
        dSet_Fusen_List.Clear()

        strSQL = "SELECT Fusen_ID, DateTime_Create FROM Fusen WHERE FAck > 0 ORDER BY SID"
        dAdp_Fusen_List = New OleDbDataAdapter(strSQL, Cn)
        dAdp_Fusen_List.Fill(dSet_Fusen_List, "t_Fusen_List_Ack")
        lng_List_Ack_Cnt = dSet_Fusen_List.Tables("t_Fusen_List_Ack").Rows.Count
        dSet_Fusen_List.Clear()

        strSQL = "SELECT Fusen_ID, DateTime_Create FROM Fusen WHERE FAck = 0 ORDER BY SID"
        dAdp_Fusen_List = New OleDbDataAdapter(strSQL, Cn)
        dAdp_Fusen_List.Fill(dSet_Fusen_List, "t_Fusen_List_Delete")
        lng_List_Delete_Cnt = dSet_Fusen_List.Tables("t_Fusen_List_Delete").Rows.Count
        ' With 3 rows having FAck > 0 and 2 with FAck = 0, the captions end in (3) and (2).
        TabControl1.TabPages(0).Text = "付箋リスト （" & lng_List_Ack_Cnt & "）"
        TabControl1.TabPages(1).Text = "削除済み付箋リスト （" & lng_List_Delete_Cnt & "）"
        dSet_Fusen_List.Clear()

        If int_Kind = 0 Then
            strSQL = "SELECT Fusen_ID, DateTime_Create, Brink, Opacity, TopMost, BackColor, FTitle, FMemo FROM Fusen WHERE FAck > 0 ORDER BY SID"
        Else
            strSQL = "SELECT Fusen_ID, DateTime_Create, Brink, Opacity, TopMost, BackColor, FTitle, FMemo FROM Fusen WHERE FAck = 0 ORDER BY SID"
        End If

        dAdp_Fusen_List = New OleDbDataAdapter(strSQL, Cn)
        dAdp_Fusen_List.Fill(dSet_Fusen_List, "t_Fusen_List")
        DataGridView_Fusen_List.DataSource = dSet_Fusen_List
        DataGridView_Fusen_List.DataMember = "t_Fusen_List"

        ' Only the load passes mode 0; later reloads pass 1 so the three unbound columns are not
        ' inserted again.
        If int_Mode = 0 Then
            Set_DataGridView(DataGridView_Fusen_List)
        End If

        SetMark_DataGridView(DataGridView_Fusen_List, int_Mode, int_Selected)

    End Sub

    ''' <summary>
    ''' Column indexes follow the Set_DataGridView layout: 3 marks Brink from hidden 4, 6 marks
    ''' TopMost from hidden 7, and hidden 8 holds BackColor painted onto memo column 10.
    ''' </summary>
    Private Sub SetMark_DataGridView(ByRef obj_DataGridView As DataGridView, int_Mode As Integer, int_Selected As Integer)

        ' Any runtime error abandons the remaining rows and the scroll step without a message.
        On Error GoTo Err_SetColors

        Dim l_RowCount As Integer
        Dim RowNumber As Integer
        Dim lng_Store_Color As Integer
        Dim obj_Store_Color As Color

        obj_DataGridView.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue

        l_RowCount = obj_DataGridView.RowCount

        For RowNumber = 0 To l_RowCount - 1

            ' A mark is written only for values above zero; a zero leaves the cell empty.
            If obj_DataGridView(4, RowNumber).Value > 0 Then obj_DataGridView(3, RowNumber).Value = "○"
            If obj_DataGridView(7, RowNumber).Value > 0 Then obj_DataGridView(6, RowNumber).Value = "○"

            ' BackColor is stored as a Win32 color integer; FromWin32 turns it into a Color, which
            ' passes through Color_Tran twice before coloring the memo cell.
            lng_Store_Color = obj_DataGridView(8, RowNumber).Value
            obj_Store_Color = System.Drawing.ColorTranslator.FromWin32(lng_Store_Color)
            Color_Tran(obj_Store_Color, obj_Store_Color)
            Color_Tran(obj_Store_Color, obj_Store_Color)
            obj_DataGridView(10, RowNumber).Style.BackColor = obj_Store_Color
        Next

        ' For a fresh load or a tab switch, scroll to the last row: with 12 rows the index and
        ' saved top row become 11. An empty grid is clamped to index 0.
        If int_Mode = 0 Or int_Selected > 0 Then
            If l_RowCount < 1 Then l_RowCount = 1
            obj_DataGridView.FirstDisplayedScrollingRowIndex = l_RowCount - 1
            int_G_TopRow = l_RowCount - 1
        Else
            ' Otherwise restore the saved top row, clamped to the rows now present: 5 rows with a
            ' saved 7 gives 4, and 0 rows gives 0.
            If l_RowCount - 1 < int_G_TopRow Then
                int_G_TopRow = l_RowCount - 1
                If int_G_TopRow < 0 Then int_G_TopRow = 0
            End If
            obj_DataGridView.FirstDisplayedScrollingRowIndex = int_G_TopRow
        End If

        obj_DataGridView.ClearSelection()

Exit_SetColors:

        Exit Sub

Err_SetColors:

        Err.Clear()
        GoTo Exit_SetColors

    End Sub

    ''' <summary>
    ''' Each insert index counts the earlier inserts, so the bound columns land at 1 Fusen_ID, 2
    ''' DateTime_Create, 4 Brink, 5 Opacity, 7 TopMost, 8 BackColor, 9 FTitle and 10 FMemo.
    ''' </summary>
    Private Sub Set_DataGridView(ByRef obj_DataGridView As DataGridView)

        Dim obj_TextCellTemplate As New DataGridViewTextBoxCell

        obj_DataGridView.RowHeadersVisible = False

        obj_DataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        obj_DataGridView.Columns.Insert(0, New DataGridViewColumn(obj_TextCellTemplate))
        obj_DataGridView.Columns.Insert(3, New DataGridViewColumn(obj_TextCellTemplate))
        obj_DataGridView.Columns.Insert(6, New DataGridViewColumn(obj_TextCellTemplate))

        ' Hidden columns keep their values, which the handlers still read by index.
        obj_DataGridView.Columns(1).Visible = False
        obj_DataGridView.Columns(4).Visible = False
        obj_DataGridView.Columns(7).Visible = False
        obj_DataGridView.Columns(8).Visible = False

        obj_DataGridView.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        obj_DataGridView.Columns(0).HeaderText = "選 択"
        obj_DataGridView.Columns(0).Width = 40
        obj_DataGridView.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        obj_DataGridView.Columns(2).HeaderText = "作成 日時"
        obj_DataGridView.Columns(2).Width = 130
        obj_DataGridView.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(2).DefaultCellStyle.Format = "yyyy/MM/dd (ddd) HH:mm"

        obj_DataGridView.Columns(3).Width = 40
        obj_DataGridView.Columns(3).HeaderText = "点 滅"
        obj_DataGridView.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        obj_DataGridView.Columns(5).Width = 40
        obj_DataGridView.Columns(5).HeaderText = "透明度"
        obj_DataGridView.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        obj_DataGridView.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable

        obj_DataGridView.Columns(6).Width = 40
        obj_DataGridView.Columns(6).HeaderText = "前面表示"
        obj_DataGridView.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        obj_DataGridView.Columns(9).Width = 140
        obj_DataGridView.Columns(9).HeaderText = "タイトル"

        obj_DataGridView.Columns(10).Width = 320
        obj_DataGridView.Columns(10).HeaderText = "メ　モ"

        obj_DataGridView.AllowUserToResizeRows = False
        obj_DataGridView.AllowUserToResizeColumns = False
        ' CellSelect lets a single column 0 cell be selected, which the MouseUp handler then
        ' toggles.
        obj_DataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect

    End Sub

    Private Sub DataGridView_Fusen_List_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_Fusen_List.CellMouseDoubleClick

        Dim int_Check As Integer

        ' Check_License sets int_Check to 1 when the action may go ahead; any other value opens
        ' the license dialog instead.
        Check_License(int_Check)

        If int_Check = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If e.RowIndex >= 0 Then
                    ' Saved so the mode 1 reload below returns to the same scroll position.
                    int_G_TopRow = DataGridView_Fusen_List.FirstDisplayedScrollingRowIndex
                    ' Val yields 0 for an empty or non-numeric ID, which the > 0 test then
                    ' rejects.
                    Dim lng_Fusen_ID As Long = Val(DataGridView_Fusen_List(1, e.RowIndex).Value)
                    Dim lng_FNum As Long
                    Dim p As Point
                    ' Only first-tab rows can be opened for editing.
                    If lng_Fusen_ID > 0 And int_G_Tab = 0 Then

                        Form_Start.Fusen_ID_To_FNum(lng_Fusen_ID, lng_FNum)
                        ' A negative FNum skips the edit.
                        If lng_FNum >= 0 Then
                            ' Opens the editor 50 pixels right of and below the dialog's top-left
                            ' corner.
                            p.X = Me.Left + 50
                            p.Y = Me.Top + 50
                            Form_Start.Fusen_Edit(lng_FNum, p)
                            DB_To_DataGrid(int_G_Tab, 1, 0)
                        End If
                    End If
                End If
            End If
            DataGridView_Fusen_List.ClearSelection()
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Flips the ○ mark in every selected column 0 cell, then clears the selection so the next
    ''' click on the same cell flips it back; cells in other columns are ignored.
    ''' </summary>
    Private Sub DataGridView_Fusen_List_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView_Fusen_List.MouseUp
        Dim RowNumber As Integer
        Dim l_RowCount As Integer

        l_RowCount = DataGridView_Fusen_List.RowCount

        For RowNumber = 0 To l_RowCount - 1
            If DataGridView_Fusen_List.Rows(RowNumber).Cells(0).Selected = True Then
                If DataGridView_Fusen_List.Rows(RowNumber).Cells(0).Value = "○" Then
                    DataGridView_Fusen_List.Rows(RowNumber).Cells(0).Value = ""
                Else
                    DataGridView_Fusen_List.Rows(RowNumber).Cells(0).Value = "○"
                End If
            End If
        Next
        DataGridView_Fusen_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' After a user sort, marks and memo colors are reapplied with mode 1, which restores
    ''' int_G_TopRow rather than jumping to the last row.
    ''' </summary>
    Private Sub DataGridView_Fusen_List_Sorted(sender As Object, e As System.EventArgs) Handles DataGridView_Fusen_List.Sorted
        SetMark_DataGridView(DataGridView_Fusen_List, 1, 0)
        DataGridView_Fusen_List.ClearSelection()
    End Sub

    Private Sub TabControl1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseClick
        DataGridView_Fusen_List.Select()
        DataGridView_Fusen_List.ClearSelection()
    End Sub

    ''' <summary>
    ''' A tab switch resets the saved row, relabels the move button for its direction, and reloads
    ''' with int_Selected 1, so the new tab opens at its last row.
    ''' </summary>
    Private Sub TabControl1_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected

        int_G_TopRow = 0
        int_G_Tab = e.TabPageIndex
        If int_G_Tab = 0 Then
            Button_Fusen_Move.Text = "選択した付箋を削除リストへ移動"
        Else
            Button_Fusen_Move.Text = "選択した付箋を付箋リストへ戻す"
        End If
        DB_To_DataGrid(int_G_Tab, 1, 1)

    End Sub

    Private Sub Button_Fusen_Move_Click(sender As Object, e As System.EventArgs) Handles Button_Fusen_Move.Click
        Dim lng_Cnt As Integer
        Dim int_Check As Integer

        Check_License(int_Check)

        If int_Check = 1 Then

            ' Saves the scroll position, needs at least one marked row and an OK on the
            ' confirmation before anything is moved.
            int_G_TopRow = DataGridView_Fusen_List.FirstDisplayedScrollingRowIndex
            Select_Count(DataGridView_Fusen_List, lng_Cnt)
            If lng_Cnt = 0 Then
                MsgBox("付箋が選択されていません", MsgBoxStyle.OkOnly, "付箋の移動")
                Exit Sub
            End If

            If int_G_Tab = 0 Then
                If MsgBox("選択した付箋を削除リストへ移動しますか？", MsgBoxStyle.OkCancel, "付箋の移動") = MsgBoxResult.Ok Then
                    Select_Fusen_Move(DataGridView_Fusen_List, int_G_Tab)
                    Exit Sub
                End If
            Else
                If MsgBox("選択した付箋を付箋リストへ移動しますか", MsgBoxStyle.OkCancel, "付箋の移動") = MsgBoxResult.Ok Then
                    Select_Fusen_Move(DataGridView_Fusen_List, int_G_Tab)
                    Exit Sub
                End If
            End If
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Nothing compares equal to "" in Visual Basic, so untouched cells and cells toggled back to
    ''' "" are both left out of the count.
    ''' </summary>
    Private Sub Select_Count(obj_DataGridView As DataGridView, ByRef int_Cnt As Integer)

        Dim int_C As Integer

        int_Cnt = 0

        For int_C = 0 To obj_DataGridView.RowCount - 1
            If obj_DataGridView(0, int_C).Value <> "" Then
                int_Cnt = int_Cnt + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' On tab 0 each marked row gets FAck 0, moving it to the second tab; on the other tab it gets
    ''' FAck 1, moving it back. The grid is reloaded once, after all updates.
    ''' </summary>
    Private Sub Select_Fusen_Move(obj_DataGridView As DataGridView, int_Tab As Integer)

        Dim int_C As Integer
        Dim lng_Fusen_ID As Long

        For int_C = 0 To obj_DataGridView.RowCount - 1
            If obj_DataGridView(0, int_C).Value = "○" Then
                lng_Fusen_ID = Val(obj_DataGridView(1, int_C).Value)
                If lng_Fusen_ID > 0 Then
                    If int_Tab = 0 Then
                        Form_Start.FusenID_To_Fusen_FAck(lng_Fusen_ID, 0)
                    Else
                        Form_Start.FusenID_To_Fusen_FAck(lng_Fusen_ID, 1)
                    End If
                End If
            End If
        Next
        DB_To_DataGrid(int_G_Tab, 1, 0)

    End Sub

    ''' <summary>
    ''' Passes each marked row with a positive ID to Form_Start.Fusen_Delete, then reloads the
    ''' current tab once.
    ''' </summary>
    Private Sub Select_Fusen_Delete(obj_DataGridView As DataGridView, int_Tab As Integer)

        Dim int_C As Integer
        Dim lng_Fusen_ID As Long

        For int_C = 0 To obj_DataGridView.RowCount - 1
            If obj_DataGridView(0, int_C).Value = "○" Then
                lng_Fusen_ID = Val(obj_DataGridView(1, int_C).Value)
                If lng_Fusen_ID > 0 Then
                    Form_Start.Fusen_Delete(lng_Fusen_ID, 0, 0)
                End If
            End If
        Next
        DB_To_DataGrid(int_G_Tab, 1, 0)

    End Sub

    Private Sub Button_Fusen_Delete_Click(sender As Object, e As System.EventArgs) Handles Button_Fusen_Delete.Click

        Dim lng_Cnt As Integer
        Dim int_Check As Integer

        Check_License(int_Check)

        If int_Check = 1 Then
            int_G_TopRow = DataGridView_Fusen_List.FirstDisplayedScrollingRowIndex
            Select_Count(DataGridView_Fusen_List, lng_Cnt)
            If lng_Cnt = 0 Then
                MsgBox("付箋が選択されていません", MsgBoxStyle.OkOnly, "付箋の削除")
                Exit Sub
            End If

            If MsgBox("選択した付箋を完全に削除しますか？", MsgBoxStyle.OkCancel, "付箋の削除") = MsgBoxResult.Ok Then
                ' A backup is taken with the current time and int_G_AutoBackUp_Days before any row
                ' is deleted; deletion is offered on both tabs.
                Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
                Select_Fusen_Delete(DataGridView_Fusen_List, int_G_Tab)
                Exit Sub
            End If
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

End Class
