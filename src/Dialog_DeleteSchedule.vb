''' <summary>
''' Deletes all schedules, or those of a period, after a count and a confirmation; a backup is
''' taken first. Dialog_DeleteToDo does the same for ToDos.
''' </summary>
Public Class Dialog_DeleteSchedule

    Protected int_G_Kind As Integer = 0     '0:スケジュール 1:ToDo

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim lng_Cn As Long

        If RadioButton_Kikan.Checked Then
            Call DB_Unit_KikanCn(DateTimePicker_Start.Value.Date, DateTimePicker_End.Value.Date, int_G_Kind, lng_Cn)
            If lng_Cn = 0 Then
                Call MsgBox("指定した期間に該当するデータがありません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If MsgBox(lng_Cn & "件のデータを削除します。よろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Ok Then Exit Sub
        End If

        Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
        If RadioButton_Kikan.Checked Then
            Call DB_Unit_KikanDelete(DateTimePicker_Start.Value.Date, DateTimePicker_End.Value.Date, int_G_Kind)
        Else
            Call DB_Unit_AllDelete(int_G_Kind)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
