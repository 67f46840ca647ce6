''' <summary>
''' Shows how many trial days remain (or that the trial has ended), then checks a typed license key
''' and stores it. A valid key is normalized, marked in Module1, written through DB_License_Write,
''' and also saved to the registry. On Windows 6 or later it goes through Form_Start's Win7 helpers;
''' on earlier Windows it goes to a LocalMachine key, and only with admin rights. The link label
''' turns off TopMost before opening its target, so the opened page is not hidden behind this form.
''' </summary>
Public Class Form_License

    Private Sub Form_License_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox_License.Text = ""                               ' ライセンステキスト
        TextBox_License.Select()

        ' A limit equal to today already counts as expired, so the countdown branch only ever
        ' shows one day or more.
        If Module1.dat_G_Limit <= Today Then

            Label_Msg0.Text = "付箋紙スケジューラ２の試用期限が過ぎています" & vbCrLf & vbCrLf & "継続してご利用の場合はライセンスキーを購入して入力してください。"

        Else

            ' For example, a limit ten days after today gives 10.
            Dim age As Integer = Module1.dat_G_Limit.Subtract(Today).Days
            Label_Msg0.Text = "付箋紙スケジューラ２のご試用ありがとうございます" & vbCrLf & vbCrLf & "試用期限まで、あと " & age & "日です。" & vbCrLf & vbCrLf & "試用期限後も継続してご利用の場合は、ライセンスキーを購入して入力してください。"
        End If

        LinkLabel1.Text = "http://www.vendor.example/sfusen/reg/　＜－詳細はここをクリック"
        LinkLabel1.Links(0).LinkData = "http://www.vendor.example/sfusen/reg/"

        Me.TopMost = True                                       ' メッセージウィンドウのフォームを最優先にする

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    ' 処理：OKキーの処理
    '-----------------------------------------------------------------------------------------------------------
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click

        Dim hflg As Long = 0

        ' An empty box skips the check and reaches Close, so the form shuts without changing any
        ' license state.
        If TextBox_License.Text <> "" Then

            Module1.LicenseKey_Check(TextBox_License.Text, hflg)

            ' The check's outcome is read back from hflg; only a value above zero is treated as a
            ' valid key.
            If hflg > 0 Then                    ' ライセンスOKの時
                ' Trimming and then removing hyphens, underscores and spaces turns " AB-CD_EF GH "
                ' into "ABCDEFGH" before it is stored.
                Module1.str_G_License = Replace(Trim(TextBox_License.Text), "-", "")              ' ユーザーライセンス
                Module1.str_G_License = Replace(Module1.str_G_License, "_", "")
                Module1.str_G_License = Replace(Module1.str_G_License, " ", "")
                Module1.int_G_License = 1
                Module1.DB_License_Write()                      ' ライセンス書き込み
                If Module1.sng_G_WinVer >= 6 Then               ' WindowsVista＆７はWindows７関数へ
                    Dim str_list(3) As String
                    ' Each slot defaults to "0"; Get_Win7 is called before Set_Win7, so slots 0 to
                    ' 2 are written back with whatever it loaded and only slot 3 takes the key.
                    str_list(0) = "0" : str_list(1) = "0" : str_list(2) = "0" : str_list(3) = "0"
                    Form_Start.Get_Win7(str_list)
                    str_list(3) = Module1.str_G_License
                    Form_Start.Set_Win7(str_list)               ' レジストに書き込み
                Else
                    Dim regkey As Microsoft.Win32.RegistryKey
                    If Module1.bol_G_Admin Then                                                              ' 管理者権限がある時
                        ' The key is opened writable and created if absent, so SN3 can always be
                        ' set.
                        regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Module1.str_G_RegM & Module1.lng_G_Ver, True)
                        If regkey Is Nothing Then
                            regkey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Module1.str_G_RegM & Module1.lng_G_Ver)
                        End If
                        regkey.SetValue("SN3", Module1.str_G_License)
                        regkey.Close()
                    End If
                End If
                MsgBox("付箋紙スケジューラ２のお買い上げありがとうございます", , "付箋紙スケジューラ")
            Else                                ' 違うとき
                MsgBox("入力されたライセンスキーが違います。　もう一度確認して入力してください。", , "付箋紙スケジューラ")
                ' Returning here keeps the form open so the user can retry.
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    ' 処理：キャンセルキーの処理
    '-----------------------------------------------------------------------------------------------------------
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    ' 処理：ホームページへジャンプ
    '-----------------------------------------------------------------------------------------------------------
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim pro As New System.Diagnostics.Process()
        ' TopMost is cleared so the launched target can appear above this form.
        Me.TopMost = False                                       ' メッセージウィンドウのフォームを最優先にしない

        pro.StartInfo.FileName = e.Link.LinkData.ToString
        pro.Start()
    End Sub
End Class
