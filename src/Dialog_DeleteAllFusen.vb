''' <summary>
''' Dialog_DeleteFusen for all notes: OK deletes as the keep-deleted-notes setting says, Yes
''' deletes for good (Dialog_Files does the deleting).
''' </summary>
Public Class Dialog_DeleteAllFusen
    Inherits Dialog_DeleteFusen

    Public Sub New()
        MyBase.New()
        Me.Text = "付箋全データ削除"
        Label_Msg0.Text = "全ての付箋を削除しますか？" & vbCrLf & vbCrLf & "「完全に削除」は削除済み付箋リストに残しません"
    End Sub

End Class
