Partial Public Class Form_Start

    'データファイルの保存・読込・自動バックアップ・CSV

    Public Sub AutoBackUp(ByVal dat_Now As Date, ByVal int_Days As Integer)
    End Sub

    Public Sub Data_Load(ByVal str_File As String)
    End Sub

    Public Sub Data_Save(ByVal str_File As String)
    End Sub

    Public Sub Data_CSV_F_Load(ByVal str_File As String)
    End Sub

    Public Sub Data_CSV_F_Save(ByVal str_File As String)
    End Sub

    Public Sub ToDo_FP_CSV_Load(ByVal str_File As String)
    End Sub

End Class
