''' <summary>
''' Asks before the program ends; OK (終了) returns OK, and the caller ends the program.
''' </summary>
Public Class Dialog_UserShutdown
End Class
