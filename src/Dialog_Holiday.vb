''' <summary>
''' A dialog that draws a month calendar into an off-screen bitmap, toggles a clicked day as a
''' holiday, and imports holidays from a Shift-JIS CSV file. The selected date dat_G_Cal, the
''' display mode int_G_CalMode and the bitmap PBoxCal_img0 are shared by the mouse handlers and
''' passed to the module routines that draw and hit-test, while Paint only copies the bitmap onto
''' the box. Load runs first, setting the date to today and drawing once. The import reads the file
''' twice: a validation pass, then a writing pass that runs only when validation threw nothing and
''' reported no bad dates.
''' </summary>
Public Class Dialog_Holiday

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Paint draws this only when it is not Nothing, so nothing is copied to the box until a
    ''' drawing call has set it.
    ''' </summary>
    Private PBoxCal_img0 As Bitmap = Nothing
    Private dat_G_Cal As Date                           'カレンダー選択日

    Private Sub Dialog_Holiday_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dat_G_Cal = Today
        ' Clicks toggle holidays only while this is 0 (see the click handler), so Load starts in
        ' that mode.
        int_G_CalMode = 0                               '表示年月モード 0:表示日付の年月 1:それ以前 2:それ以降
        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
    End Sub

    Private Sub PictureBox_Cal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.Click

    End Sub

    Private int_G_CalMode As Integer = 0

    Private Sub PictureBox_Cal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseClick
        Dim int_Cel_Date As Integer = 0
        Dim str_Cel_Date As String = ""
        Dim int_ClickFlag As Integer                        'クリック判断フラグ
        Dim Col1 As Color

        ' int_ClickFlag has no initializer, so it is 0 unless this call sets it; the test below
        ' reads both it and int_G_CalMode after the call.
        Call Cal_MouseClick(0, int_G_CalMode, int_ClickFlag, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)

        If int_G_CalMode = 0 And int_ClickFlag > 0 Then
            Call Holiday_Check(dat_G_Cal, int_Cel_Date, str_Cel_Date, Col1)             '休日チェック

            ' A zero from Holiday_Check sends the day to Holiday_Set and any other value to
            ' Holiday_ReSet, so each click flips the day, and the redraw shows the result.
            If int_Cel_Date = 0 Then
                Call Holiday_Set(dat_G_Cal, int_Cel_Date, "", col_BC(0))                '休日設定
            Else
                Call Holiday_ReSet(dat_G_Cal)
            End If
            Call Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0) '休日表示
        End If

    End Sub

    Private Sub PictureBox_Cal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Cal.MouseLeave
        ' Redraws with the same arguments as Load and the click handler.
        Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)
    End Sub

    Private Sub PictureBox_Cal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Cal.MouseMove
        Call Cal_MouseMove(int_G_CalMode, dat_G_Cal, PictureBox_Cal, PBoxCal_img0, e.X, e.Y)
    End Sub

    Private Sub PictureBox_Cal_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Cal.Paint
        'イメージ処理
        If PBoxCal_img0 IsNot Nothing Then
            e.Graphics.DrawImage(PBoxCal_img0, 0, 0, PBoxCal_img0.Width, PBoxCal_img0.Height)
        End If
    End Sub

    Private Sub Button_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Load.Click
        Dim CSV_LoadFile As String

        Dim int_Ret As Integer
        ' Only int_Ret = 1 opens the file picker; any other value shows the license dialog
        ' instead.
        Call Check_License(int_Ret)
        If int_Ret = 1 Then
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            OpenFileDialog1.Filter = "fscﾌｧｲﾙ(*.CSV)|*.csv"
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CSV_LoadFile = OpenFileDialog1.FileName
                Call Holiday_CSV_Load(CSV_LoadFile)                         'CSV読込
                ' After an import the dialog closes with Cancel, not the OK result the OK button
                ' sets.
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            Dialog_License.ShowDialog()

        End If
    End Sub

    Private Sub Holiday_CSV_Load(ByVal str_CSV_LoadFile As String)

        Dim dat1 As Date
        Dim str_HolidayNameData As String
        Dim bol_LoadError As Boolean = False
        Dim int_i As Long = 1
        Dim int_j As Long = 0

        Dim str_DateChk As String()
        Dim str_CSV_Line As String()
        Dim str_Line As String
        Dim str_Text As String

        Dim reader As New System.IO.StreamReader(str_CSV_LoadFile, System.Text.Encoding.GetEncoding("Shift-JIS"))

        str_Text = reader.ReadLine

        Dim rs_G_S As rs_Schedule = Nothing
        Dim str_G_Msg1 As String = ""

        Dim int_Updated As Integer          ' Holiday_Set returns 1 here when it updated a stored day
        Dim str_Memo As String              'メモ
        ' Every Holiday_Set call in the import gets this same starting value, whereas the click
        ' handler passes int_Cel_Date.
        int_Updated = 1

        'データチェック
        Try
            ' int_i starts at 1 and rises once per line, so it matches the file's line number in
            ' the messages.
            Do Until IsNothing(str_Text)                             '行をすべて読むまで繰り返す
                str_CSV_Line = str_Text.Split(",")     '読込行をデータ毎分割
                str_Line = str_CSV_Line(0)
                str_Line = str_Line.Replace("""", "")
                str_DateChk = str_Line.Split("/")

                ' Only rows whose first field, after quotes are removed, has a four-character year
                ' starting with "2" are used. For example, "2024/1/1" is used and a header such as
                ' "Date" is skipped silently. A bare "2024" has no month part, so reading index 1
                ' throws and the Catch reports that line.
                If str_DateChk(0).Length = 4 And Microsoft.VisualBasic.Left(str_DateChk(0), 1) = "2" Then
                    ' An empty month or day, as in "2024//5", adds a line-numbered message instead
                    ' of throwing.
                    If str_DateChk(1).Length >= 1 And str_DateChk(2).Length >= 1 Then           '日の有無
                        ' An impossible date such as 2024/2/30 throws here. So does a row with
                        ' fewer than five fields, such as "2024/1/1,New Year", when field 3 is
                        ' read. Either one ends the pass in the Catch.
                        dat1 = New Date(Val(str_DateChk(0)), Val(str_DateChk(1)), Val(str_DateChk(2)))
                        str_HolidayNameData = str_CSV_Line(1).Replace("""", "")
                        str_Memo = str_CSV_Line(3).Replace("""", "") & vbCrLf & str_CSV_Line(4).Replace("""", "")
                    Else
                        ' int_j counts from 0, so at most 21 messages (int_j 0 to 20) are kept
                        ' while the count keeps rising.
                        If int_j <= 20 Then
                            str_G_Msg1 = str_G_Msg1 & int_i & "行目の日付にエラーがあります" & vbCrLf
                        End If
                        int_j = int_j + 1
                    End If
                End If

                str_Text = reader.ReadLine
                int_i = int_i + 1
            Loop
            reader.Close()
        Catch ex As Exception
            reader.Close()
            MsgBox(int_i & "行目でファイル読込みエラーとなりました")
            bol_LoadError = True
        End Try

        ' Any exception or any collected message stops the write pass, so no holiday from the file
        ' is saved.
        If bol_LoadError = False Then
            If Not str_G_Msg1 = "" Then
                MsgBox(str_G_Msg1)
            Else

                ' The file is reopened from its first line and the same row filter is applied.
                Dim reader2 As New System.IO.StreamReader(str_CSV_LoadFile, System.Text.Encoding.GetEncoding("Shift-JIS"))

                str_Text = reader2.ReadLine

                Do Until IsNothing(str_Text)                            '行をすべて読むまで繰り返す
                    str_CSV_Line = str_Text.Split(",")                  '読込行をデータ毎分割
                    str_Line = str_CSV_Line(0)                          '日付
                    str_Line = str_Line.Replace("""", "")

                    str_DateChk = str_Line.Split("/")

                    If str_DateChk(0).Length = 4 And Microsoft.VisualBasic.Left(str_DateChk(0), 1) = "2" Then
                        If str_DateChk(1).Length >= 1 And str_DateChk(2).Length >= 1 Then       '日の有無
                            dat1 = New Date(Val(str_DateChk(0)), Val(str_DateChk(1)), Val(str_DateChk(2)))
                            str_HolidayNameData = str_CSV_Line(1).Replace("""", "")                                                          '休日名
                            str_Memo = str_CSV_Line(3).Replace("""", "")
                            ' Only field 3 is stored as the text.
                            Call Holiday_Set(dat1, int_Updated, str_Memo, col_BC(0))
                        Else
                            If int_j <= 20 Then
                                str_G_Msg1 = str_G_Msg1 & int_i & "行目の日付にエラーがあります" & vbCrLf
                            End If
                            int_j = int_j + 1
                        End If
                    End If

                    str_Text = reader2.ReadLine                         '次行読込
                    int_i = int_i + 1

                Loop
                reader2.Close()
            End If

        End If

    End Sub

End Class
