''' <summary>
''' Deletes all schedules, ToDos and notes after a backup.
''' </summary>
Public Class Dialog_Delete

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Call Form_Start.AutoBackUp(Now, int_G_AutoBackUp_Days)
        Call DB_Unit_AllDelete(0)
        Call DB_Unit_AllDelete(1)
        Call Form_Start.Fusen_AllDelete(0)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
