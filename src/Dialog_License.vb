''' <summary>
''' A license-entry dialog. On load it shows the trial days left, or that the trial has expired,
''' based on dat_G_Limit. It also offers a link that opens the purchase page. On OK, a non-empty key
''' is validated by LicenseKey_Check. A valid key is normalized into global state, saved through
''' DB_License_Write, and then stored either through Form_Start's Win7 getter and setter (version 6
''' or later) or in the HKLM value SN3 when running as admin.
''' </summary>
Public Class Dialog_License

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim lng_License As Long
        lng_License = 0
        ' An empty box skips validation, and the dialog still closes with OK.
        If (TextBox_License.Text <> "") Then
            LicenseKey_Check((TextBox_License.Text), lng_License)

            ' The flag starts at 0, so a check that leaves it unchanged rejects the key.
            If lng_License > 0 Then
                ' For example, " AB-12_C3 " becomes "AB12C3" after trimming and removing hyphens,
                ' underscores and spaces.
                str_G_License = Replace(Trim(TextBox_License.Text), "-", "")                    'License KeyをGroval変数に入れる
                str_G_License = Replace(str_G_License, "_", "")
                str_G_License = Replace(str_G_License, " ", "")
                int_G_License = 1
                'License Keyをファイルに書き込み
                DB_License_Write()

                If sng_G_WinVer >= 6 Then
                    ' Slots are preset to "0" before Get_Win7 fills them. Only slot 3 is replaced,
                    ' so the other three go back to Set_Win7 as Get_Win7 left them.
                    Dim str(3) As String
                    str(0) = "0"
                    str(1) = "0"
                    str(2) = "0"
                    str(3) = "0"
                    Form_Start.Get_Win7(str)
                    str(3) = str_G_License

                    Form_Start.Set_Win7(str)

                Else
                    ' Without admin rights on older Windows, the registry copy is silently
                    ' skipped.
                    If bol_G_Admin = True Then
                        'レジストリ書き込み
                        Dim regkey2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(str_G_RegM & lng_G_Ver, True)    'True:書き込み可能状態で開く

                        If regkey2 Is Nothing Then
                            regkey2 = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(str_G_RegM & lng_G_Ver)
                        End If

                        regkey2.SetValue("SN3", (str_G_License))
                        regkey2.Close()
                    End If
                End If
                MsgBox("付箋紙スケジューラ２のお買い上げありがとうございます", MsgBoxStyle.OkOnly, "付箋紙スケジューラ")
            Else
                MsgBox("入力されたライセンスキーが違います。　もう一度確認して入力してください。", MsgBoxStyle.OkOnly, "付箋紙スケジューラ")
                ' Returning here keeps the dialog open so the user can retry.
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub Dialog_License_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox_License.Text = ""
        TextBox_License.Select()

        Dim lng_days As Integer

        ' A limit of today or earlier counts as expired.
        If dat_G_Limit <= Today Then
            Label_Msg0.Text = "付箋紙スケジューラ２の試用期限が過ぎています" & vbCrLf & vbCrLf &
                "継続してご利用の場合はライセンスキーを購入して入力してください。"
        Else
            ' For example, a limit ten days ahead shows 10.
            lng_days = dat_G_Limit.Subtract(Today).Days
            Label_Msg0.Text = "付箋紙スケジューラ２のご試用ありがとうございます" & vbCrLf & vbCrLf &
                "試用期限まで、あと " & lng_days & "日です。" & vbCrLf & vbCrLf &
                "試用期限後も継続してご利用の場合は、ライセンスキーを購入して入力してください。"
        End If

        LinkLabel1.Text = "http://www.sticky-scheduler.example/sfusen/reg/　＜－詳細はここをクリック"
        LinkLabel1.Links(0).LinkData = "http://www.sticky-scheduler.example/sfusen/reg/"
        Me.TopMost = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim webclick As System.Diagnostics.Process

        ' The dialog stops being topmost so the opened page can appear above it.
        Me.TopMost = False

        webclick = New System.Diagnostics.Process()
        webclick.StartInfo.FileName = e.Link.LinkData.ToString()

        webclick.Start()
    End Sub

End Class
