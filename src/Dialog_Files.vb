Public Class Dialog_Files

    ''' <summary>
    ''' Closes without doing anything, and the caller gets DialogResult.Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ' 読込  
    Private Sub Button_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Load.Click
        Dim int_LicenseOK As Integer
        ' Check_License fills int_LicenseOK by reference. Only the value 1 allows loading; any
        ' other value opens Dialog_License instead, and this form stays open.
        Call Check_License(int_LicenseOK)
        If int_LicenseOK = 1 Then
            ' OpenFileDialog1 is shared by all three load handlers, so the name, filter and folder
            ' are reset on every click and never carry over from the previous use.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            OpenFileDialog1.Filter = "fscﾌｧｲﾙ(*.fsc)|*.fsc"
            OpenFileDialog1.RestoreDirectory = True

            ' If the file dialog is cancelled, nothing is loaded and this form stays open.
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim str_File As String
                str_File = OpenFileDialog1.FileName
                If bol_G_Trace = True Then Call zlog("Dialog_Files Data_Load " & str_File)
                ' All_ReDraw is called after Data_Load returns, so the redraw runs on the data
                ' that was just read.
                Form_Start.Data_Load(str_File)
                Call All_ReDraw()

                'フォームの破棄
                Me.DialogResult = DialogResult.Cancel
                ' Even after a successful load the form reports Cancel, so the result does not
                ' show whether a file was loaded.
                Me.Close()
            End If
        Else
            Dialog_License.ShowDialog()
        End If
       
    End Sub
    '保存
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        ' Saving has no license check. Unlike the load handlers, the previous FileName is not
        ' cleared here.
        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
        SaveFileDialog1.Filter = "fscﾌｧｲﾙ(*.fsc)|*.fsc"
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim str_File As String
            str_File = SaveFileDialog1.FileName
            Form_Start.Data_Save(str_File)

            'フォームの破棄
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    '全データ削除
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
        ' This form is marked closed before Dialog_Delete is shown, and the result of that dialog
        ' is not used here.
        Dialog_Delete.ShowDialog()
    End Sub
    '付箋CSVデータ読込
    Private Sub Button_CSV_F_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CSV_F_Load.Click
        Dim int_LicenseOK As Integer
        Call Check_License(int_LicenseOK)
        If int_LicenseOK = 1 Then
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            OpenFileDialog1.Filter = "付箋CSVﾌｧｲﾙ(*.CSV)|*.csv"
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim str_File As String
                str_File = OpenFileDialog1.FileName
                ' 付箋データ初期化後、付箋読込
                Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
                Form_Start.Data_CSV_F_Load(str_File)
                Call All_ReDraw()
                'フォームの破棄
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub
    '付箋CSVデータ保存
    Private Sub Button_CSV_F_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CSV_F_Save.Click
        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
        SaveFileDialog1.Filter = "付箋CSVﾌｧｲﾙ(*.CSV)|*.csv"
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim str_File As String
            ' Export only writes the file, so no backup or redraw is needed.
            str_File = SaveFileDialog1.FileName
            ' 付箋データ保存
            Form_Start.Data_CSV_F_Save(str_File)
            'フォームの破棄
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub Button_Fusen_AllDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Fusen_AllDelete.Click
        Dim bol_Fusen_AllDelete As DialogResult
        ' The result chooses the delete mode. OK passes the current int_G_Fusen_UnDelete, and Yes
        ' passes 0. For example, with the checkbox ticked, OK passes 1 and Yes passes 0. Any other
        ' result skips both the backup and the delete. This form stays open in every case.
        bol_Fusen_AllDelete = Dialog_DeleteAllFusen.ShowDialog()
        Select Case bol_Fusen_AllDelete
            Case Windows.Forms.DialogResult.OK
                ' 付箋全データ削除
                Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
                Form_Start.Fusen_AllDelete(int_G_Fusen_UnDelete)
            Case Windows.Forms.DialogResult.Yes
                ' 付箋全データ削除
                Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
                Form_Start.Fusen_AllDelete(0)
        End Select

    End Sub

    Private Sub Button_ToDo_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ToDo_Delete.Click
        Dialog_DeleteToDo.ShowDialog()
    End Sub

    Private Sub Button_Schedule_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Schedule_Delete.Click
        Dialog_DeleteSchedule.ShowDialog()
    End Sub

    '  ToDoCSV読込  ****************************
    Private Sub Button_FP_CSVToDo_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FP_CSVToDo_Load.Click
        Dim int_LicenseOK As Integer
        Call Check_License(int_LicenseOK)
        If int_LicenseOK = 1 Then
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            OpenFileDialog1.Filter = "CSVﾌｧｲﾙ(*.CSV)|*.csv"
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim str_File As String
                str_File = OpenFileDialog1.FileName
                ' ToDoデータ初期化後、ToDo読込
                Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
                ' This follows the same backup, load and redraw order as the Fusen CSV import, but
                ' with a plain CSV filter.
                Form_Start.ToDo_FP_CSV_Load(str_File)
                Call All_ReDraw()
                'フォームの破棄
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    ' 付箋一覧  ********************************
    Private Sub Button_Fusen_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Fusen_List.Click
        Dialog_Fusen_List.ShowDialog()
        ' Disposing the default form instance makes the next click build a new Dialog_Fusen_List
        ' rather than reuse the closed one.
        Call Dialog_Fusen_List.Dispose()
    End Sub

    ' 削除時の処理)  付箋削除リストに移動する  ****************************************
    Private Sub Dialog_Files_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only 0 leaves the box unchecked; any other value checks it.
        If int_G_Fusen_UnDelete = 0 Then        ' 削除時の処理)  付箋削除リストに移動しない
            Me.CheckBox_Fusen_UnDelete.Checked = False
        Else                                    ' 削除時の処理)  付箋削除リストに移動する
            Me.CheckBox_Fusen_UnDelete.Checked = True
        End If
        ' Setting TopMost on and then off brings the form to the front once without keeping it
        ' above other windows.
        Me.TopMost = True         'トップに表示
        Me.TopMost = False
    End Sub

    ' 削除時の処理)  付箋削除リストに移動する
    Private Sub CheckBox_Fusen_UnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Fusen_UnDelete.Click
        ' 削除時の処理)  付箋削除リストに移動する
        If Me.CheckBox_Fusen_UnDelete.Checked = True Then   '' 削除時の処理)  付箋削除リスト
            ' Checked already holds the new state when Click fires, so the global always matches
            ' the box: ticked gives 1, unticked gives 0.
            int_G_Fusen_UnDelete = 1
        Else
            int_G_Fusen_UnDelete = 0
        End If
        ' Registryに書き込む
        Dim reg_Sfusen As Microsoft.Win32.RegistryKey
        ' The key path joins str_G_Reg with lng_G_Ver, so the setting is stored separately for
        ' each lng_G_Ver value. The key is opened writable and created if it is missing.
        reg_Sfusen = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, True)
        'キーが存在しないときは、作成する
        If reg_Sfusen Is Nothing Then
            reg_Sfusen = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        End If
        '値を保存する
        reg_Sfusen.SetValue("Fusen_UnDelete", int_G_Fusen_UnDelete)
        '閉じる
        reg_Sfusen.Close()
    End Sub

    ' ToDo一覧  ********************************
    Private Sub Button_ToDo_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ToDo_List.Click
        Dialog_ToDo_List.ShowDialog()
        Call Dialog_ToDo_List.Dispose()

    End Sub

    ' スケジュール一覧  ************************
    Private Sub Button_Schedule_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Schedule_List.Click
        ' This is the same pattern as the other list buttons: show modally, then dispose so the
        ' next click gets a new instance.
        Dialog_Schedule_List.ShowDialog()
        Call Dialog_Schedule_List.Dispose()

    End Sub

    ' 自動保存データからの読込 
    Private Sub Button_AutoBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_AutoBackUp.Click
        ' ダイアログボックスを表示する
        Dim bol_AutoBackUp As DialogResult
        ' Only OK closes this form. Dialog_AutoBackUp is disposed after any result, so its next
        ' use starts fresh.
        bol_AutoBackUp = Dialog_AutoBackUp.ShowDialog()
        Select Case bol_AutoBackUp
            Case Windows.Forms.DialogResult.OK
                'フォームの破棄
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
        End Select
        Call Dialog_AutoBackUp.Dispose()
    End Sub

End Class
