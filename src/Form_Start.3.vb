Partial Public Class Form_Start

    'データファイルの保存・読込・自動バックアップ・CSV

    ''' <summary>
    ''' Copies the data file to AutoBackUp\<yyyyMMddHHmmss>\BackUp.fsc, then removes the backups
    ''' older than int_Days days and all but the newest int_G_AutoBackUp_Dirs.
    ''' </summary>
    Public Sub AutoBackUp(ByVal dat_Now As Date, ByVal int_Days As Integer)
        Dim str_BackUpDir As String = IO.Path.Combine(str_G_DataPath, str_GConst_AutoBackUpDir)
        Dim str_Dirs() As String
        Dim dat_D As Date
        Dim int_P As Integer

        Call Data_Copy(Data_File(), IO.Path.Combine(str_BackUpDir, Format(dat_Now, "yyyyMMddHHmmss"), str_GConst_BackUpFileName))

        '古い自動保存データの削除
        str_Dirs = IO.Directory.GetDirectories(str_BackUpDir)
        Array.Sort(str_Dirs)
        For int_P = 0 To str_Dirs.Length - 1
            If Date.TryParseExact(IO.Path.GetFileName(str_Dirs(int_P)), "yyyyMMddHHmmss", Nothing, Globalization.DateTimeStyles.None, dat_D) Then
                If dat_D < dat_Now.AddDays(-int_Days) Or int_P < str_Dirs.Length - int_G_AutoBackUp_Dirs Then
                    IO.Directory.Delete(str_Dirs(int_P), True)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies a data file with the connection closed, then opens it again.
    ''' </summary>
    Private Sub Data_Copy(ByVal str_From As String, ByVal str_To As String)
        Cn.Close()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(str_To))
        IO.File.Copy(str_From, str_To, True)
        Cn.Open()
    End Sub

    Public Sub Data_Load(ByVal str_File As String)
    End Sub

    Public Sub Data_Save(ByVal str_File As String)
    End Sub

    Public Sub Data_CSV_F_Load(ByVal str_File As String)
    End Sub

    Public Sub Data_CSV_F_Save(ByVal str_File As String)
    End Sub

    ''' <summary>
    ''' Replaces all ToDos with those of a CSV file: one ToDo per line, the date (yyyy/MM/dd) first,
    ''' then the memo in quotes. Lines whose date does not pass Date_Check are skipped.
    ''' </summary>
    Public Sub ToDo_FP_CSV_Load(ByVal str_File As String)
        Dim str_S(lng_GConst_CSVN + 1) As String
        Dim str_Line As String
        Dim str_Memo As String
        Dim int_Cn As Integer
        Dim int_Err As Integer
        Dim rs_T As New rs_Schedule

        Call DB_Unit_AllDelete(1)
        Using sr As New IO.StreamReader(str_File)
            While Not sr.EndOfStream
                str_Line = sr.ReadLine()
                Call CSV_Line_Check(str_Line, int_Err)
                While int_Err = 1 And Not sr.EndOfStream
                    str_Line = str_Line & vbCrLf & sr.ReadLine()
                    Call CSV_Line_Check(str_Line, int_Err)
                End While
                Call CSV_Line(str_Line, str_S, int_Cn)
                Call Date_Check(str_S(0), int_Err)
                If int_Err = 0 Then
                    str_Memo = str_S(1)
                    Call StrD_Mid(str_Memo, int_Err)
                    rs_T.Clear()
                    rs_T.ToDo_Mode = 1
                    rs_T.StartTime = CDate(str_S(0))
                    rs_T.EndTime = rs_T.StartTime
                    rs_T.ToDoBaseDate = rs_T.StartTime
                    rs_T.AlarmTime1 = rs_T.StartTime
                    rs_T.AlarmTime2 = rs_T.StartTime
                    rs_T.RepeatEndDate = rs_T.StartTime
                    rs_T.Memo = str_Memo
                    Call DB_Schedule_Write(0, rs_T, 1)
                    Call DB_Schedule_Write(1, rs_T, 1)
                End If
            End While
        End Using
        Call DB_Schedule_BufferAllWrite()
        Call DB_Schedule_UnitBufferAllWrite()
    End Sub

End Class
