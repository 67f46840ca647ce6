''' <summary>
''' Asks before a note is deleted. The buttons return the result: OK (削除) deletes as the "keep
''' deleted notes" setting says, Yes (完全に削除) deletes for good, Cancel keeps the note.
''' </summary>
Public Class Dialog_DeleteFusen
End Class
