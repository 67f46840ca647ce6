''' <summary>
''' Dialog_DeleteSchedule for ToDos.
''' </summary>
Public Class Dialog_DeleteToDo
    Inherits Dialog_DeleteSchedule

    Public Sub New()
        MyBase.New()
        int_G_Kind = 1
        Me.Text = "ＴｏＤｏデータ削除"
    End Sub

End Class
