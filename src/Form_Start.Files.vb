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

    ''' <summary>
    ''' Replaces the data file with str_File and reads it as at start-up. The open notes close
    ''' unsaved.
    ''' </summary>
    Public Sub Data_Load(ByVal str_File As String)
        Dim lng_FNum As Long
        Dim f As Form_Fusen

        bol_Form_Start_Ack = False
        For lng_FNum = 0 To frm_F.Count - 1
            f = frm_F(lng_FNum)
            frm_F(lng_FNum) = Nothing
            If f IsNot Nothing Then f.Dispose()
        Next
        Call Data_Copy(str_File, Data_File())
        Call Data_Read(False)
    End Sub

    ''' <summary>
    ''' Saves the open notes, then copies the data file to str_File.
    ''' </summary>
    Public Sub Data_Save(ByVal str_File As String)
        Dim lng_FNum As Long

        For lng_FNum = 0 To frm_F.Count - 1
            Call Fusen_To_DB(lng_FNum)
        Next
        Call Data_Copy(Data_File(), str_File)
    End Sub

    ''' <summary>
    ''' Replaces the notes with those of a note CSV file (str_GConst_CSV_F_Head and one line per
    ''' note, title and memo in quotes, a memo possibly over several lines). Each gets a new ID.
    ''' </summary>
    Public Sub Data_CSV_F_Load(ByVal str_File As String)
        Dim str_S(lng_GConst_CSVN + 1) As String
        Dim int_Cn As Integer
        Dim int_Err As Integer
        Dim lng_FNum As Long
        Dim rs As New rs_Fusen

        Call Fusen_AllDelete(0)
        bol_Form_Start_Ack = False
        Using sr As New IO.StreamReader(str_File)
            sr.ReadLine()
            While Not sr.EndOfStream
                Call CSV_Line(CSV_ReadLine(sr), str_S, int_Cn)
                Call StrD_Mid(str_S(10), int_Err)
                Call StrD_Mid(str_S(11), int_Err)
                rs.Clear()
                Call Get_Fusen_ID(rs.Fusen_ID)
                rs.FPoint = New Point(Val(str_S(2)), Val(str_S(3)))
                rs.FSPoint = New Point(Val(str_S(4)), Val(str_S(5)))
                rs.PDY = rs.FSPoint.Y
                rs.int_Opacity = Val(str_S(6))
                rs.int_TopMost = Val(str_S(7))
                rs.int_Brink = Val(str_S(8))
                rs.Col_BackColor = ColorTranslator.FromWin32(Val(str_S(9)))
                rs.str_FTitle = str_S(10)
                rs.str_FMemo = str_S(11)
                Call Fusen_Window(rs, lng_FNum)
                Call Fusen_To_DB(lng_FNum)
            End While
        End Using
        bol_Form_Start_Ack = True
    End Sub

    ''' <summary>
    ''' Writes the open notes as CSV under the header str_GConst_CSV_F_Head.
    ''' </summary>
    Public Sub Data_CSV_F_Save(ByVal str_File As String)
        Dim lng_Num As Long = 0

        Using sw As New IO.StreamWriter(str_File)
            sw.WriteLine(str_GConst_CSV_F_Head)
            For Each f As Form_Fusen In Fusen_Windows()
                lng_Num = lng_Num + 1
                sw.WriteLine(lng_Num & "," & f.lng_G_Fusen_ID & "," & f.DesktopLocation.X & "," & f.DesktopLocation.Y & "," & f.Width & "," & f.Height & "," & _
                             f.lng_G_Opacity & "," & If(f.bol_G_TopMost, 1, 0) & "," & If(f.bol_G_Brink, 1, 0) & "," & ColorTranslator.ToWin32(f.col_BackColor) & "," & _
                             """" & f.str_G_Title & """,""" & f.TextBox1.Text & """")
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Reads one CSV line, joining the next lines while a quoted field runs on.
    ''' </summary>
    Private Function CSV_ReadLine(ByVal sr As IO.StreamReader) As String
        Dim str_Line As String = sr.ReadLine()
        Dim int_Err As Integer

        Call CSV_Line_Check(str_Line, int_Err)
        While int_Err = 1 And Not sr.EndOfStream
            str_Line = str_Line & vbCrLf & sr.ReadLine()
            Call CSV_Line_Check(str_Line, int_Err)
        End While
        Return str_Line
    End Function

    ''' <summary>
    ''' Replaces all ToDos with those of a CSV file: one ToDo per line, the date (yyyy/MM/dd) first,
    ''' then the memo in quotes. Lines whose date does not pass Date_Check are skipped.
    ''' </summary>
    Public Sub ToDo_FP_CSV_Load(ByVal str_File As String)
        Dim str_S(lng_GConst_CSVN + 1) As String
        Dim str_Memo As String
        Dim int_Cn As Integer
        Dim int_Err As Integer
        Dim rs_T As New rs_Schedule

        Call DB_Unit_AllDelete(1)
        Using sr As New IO.StreamReader(str_File)
            While Not sr.EndOfStream
                Call CSV_Line(CSV_ReadLine(sr), str_S, int_Cn)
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
