Imports Microsoft.Win32
''' <summary>
''' 設定、その他：メイン画面・ビューア・付箋の設定と、休日の設定。OKで書き込み、全画面を再描画する。
''' Module1の設定は str_G_Reg と lng_G_Ver のキーに置き、Form_Startが起動時に読み込む。
''' </summary>
Public Class Dialog_Setting

    ' 0:スケジュールビューアの背景色 1:ＴｏＤｏビューアの背景色 2:新規スケジュールの色
    Private col_Color(2) As Color
    ' スクロールバーはスケジュールビューアのLoadでしか読まれないので、変わったら開き直す
    Private int_ScrollBar_Visible As Integer

    ''' <summary>
    ''' Load fills the controls from three sources: Form_Main's own settings, values read from the
    ''' registry key with defaults, and the shared globals. col_Color and int_ScrollBar_Visible keep
    ''' the loaded values for the swatch boxes and for the OK handler's comparison.
    ''' </summary>
    Private Sub Dialog_Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim int_DisplayNow As Integer
        Dim int_TimeCursor As Integer
        Dim int_TimePitch As Integer
        Dim reg_Sfusen As RegistryKey

        'メイン画面
        Form_Main.Get_Setting(int_DisplayNow, int_TimeCursor, int_TimePitch)
        ComboBox_Main_TimePitch.SelectedItem = CStr(int_TimePitch)
        CheckBox_Main_TimeCursor.Checked = int_TimeCursor > 0
        CheckBox_Main_DisplayNow.Checked = int_DisplayNow > 0

        'ビューアと新規スケジュール（各画面がレジストリから読む値）
        reg_Sfusen = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        ' GetValue returns the stored value, or the default when the name is absent. CStr turns
        ' that number into text so it can match the combo's text items, and OK turns it back with
        ' CInt.
        ComboBox_Schedule_TimePitch.SelectedItem = CStr(reg_Sfusen.GetValue("Schedule_TimePitch", 90))
        CheckBox_Schedule_TimeCursor.Checked = reg_Sfusen.GetValue("Schedule_TimeCursor", 1) > 0
        int_ScrollBar_Visible = reg_Sfusen.GetValue("Schedule_ScrollBar_Visible", 0)
        CheckBox_Schedule_ScrollBar.Checked = int_ScrollBar_Visible > 0
        ' NumericUpDown.Value throws if it is set outside the control's Minimum and Maximum, so a
        ' stored opacity must lie within that range.
        NumericUpDown_Schedule_Opacity.Value = reg_Sfusen.GetValue("Schedule_Opacity", 20)
        NumericUpDown_ToDo_Opacity.Value = reg_Sfusen.GetValue("ToDo_Opacity", 20)
        ' Colours are stored as Win32 integers, and all three fall back to col_BC(5) when the key
        ' holds no value.
        col_Color(0) = ColorTranslator.FromWin32(reg_Sfusen.GetValue("Schedule_BackColor", ColorTranslator.ToWin32(col_BC(5))))
        col_Color(1) = ColorTranslator.FromWin32(reg_Sfusen.GetValue("ToDo_BackColor", ColorTranslator.ToWin32(col_BC(5))))
        col_Color(2) = ColorTranslator.FromWin32(reg_Sfusen.GetValue("Schedule_Color", ColorTranslator.ToWin32(col_BC(5))))
        reg_Sfusen.Close()

        'Module1の設定
        CheckBox_ScheduleViewer_OnScreen.Checked = int_G_ScheduleViewer_OnScreen > 0
        CheckBox_ToDoViewer_OnScreen.Checked = int_G_ToDoViewer_OnScreen > 0
        CheckBox_ToDo_Sort_Priority.Checked = int_G_ToDo_Sort_Priority > 0
        CheckBox_ToDo_Sort_Checked.Checked = int_G_ToDo_Sort_Checked > 0
        NumericUpDown_Fusen_Width.Value = size_G_Fusen.Width
        NumericUpDown_Fusen_Height.Value = size_G_Fusen.Height
        CheckBox_Fusen_OnScreen.Checked = int_G_Fusen_OnScreen > 0
        CheckBox_Schedule_Fusen_TopMost.Checked = int_G_Schedule_Fusen_TopMost > 0
        ' SelectedIndex takes the stored global as it is, so it must be a valid item index for the
        ' combo.
        ComboBox_Sound.SelectedIndex = int_G_Sound
        ComboBox_Gradation.SelectedIndex = int_G_Gradation
        ' IME is ticked only for exactly 1, while the other flags here count any positive value as
        ' on.
        CheckBox_IME.Checked = int_G_IME_Mode = 1
        CheckBox_WebHelp.Checked = int_G_WebHelp > 0
        NumericUpDown_AutoBackUp_Days.Value = int_G_AutoBackUp_Days
        NumericUpDown_AutoBackUp_Dirs.Value = int_G_AutoBackUp_Dirs
    End Sub

    ''' <summary>
    ''' OK works in a fixed order: the main screen, the viewer's reopen decision and opacities, the
    ''' globals, the registry, and last the redraw. Cancel never reaches these writes, so nothing
    ''' changes.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim reg_Sfusen As RegistryKey
        Dim bol_ReOpen As Boolean

        'メイン画面
        Form_Main.Setting(If(CheckBox_Main_DisplayNow.Checked, 1, 0), If(CheckBox_Main_TimeCursor.Checked, 1, 0), ComboBox_Main_TimePitch.SelectedItem)
        ' Form_Main saves its three settings itself, and the key block below does not write them.
        Form_Main.Regkey_Save()

        ' ビューアは閉じるときに今の値を書くので、書き込む前に保存して破棄する（モーダル表示中は無効になった画面のCloseが効かない）
        bol_ReOpen = Form_Schedule.Visible And int_ScrollBar_Visible <> If(CheckBox_Schedule_ScrollBar.Checked, 1, 0)
        If bol_ReOpen Then
            Form_Schedule.Regkey_Save()
            Form_Schedule.Dispose()
        End If
        ' The opacities go into the viewers' fields first, and the registry writes further down
        ' read them back from there.
        Form_Schedule.int_G_Opacity = NumericUpDown_Schedule_Opacity.Value
        Form_ToDo.int_G_Opacity = NumericUpDown_ToDo_Opacity.Value

        'Module1の設定
        int_G_ScheduleViewer_OnScreen = If(CheckBox_ScheduleViewer_OnScreen.Checked, 1, 0)
        int_G_ToDoViewer_OnScreen = If(CheckBox_ToDoViewer_OnScreen.Checked, 1, 0)
        int_G_ToDo_Sort_Priority = If(CheckBox_ToDo_Sort_Priority.Checked, 1, 0)
        int_G_ToDo_Sort_Checked = If(CheckBox_ToDo_Sort_Checked.Checked, 1, 0)
        size_G_Fusen = New Size(NumericUpDown_Fusen_Width.Value, NumericUpDown_Fusen_Height.Value)
        int_G_Fusen_OnScreen = If(CheckBox_Fusen_OnScreen.Checked, 1, 0)
        int_G_Schedule_Fusen_TopMost = If(CheckBox_Schedule_Fusen_TopMost.Checked, 1, 0)
        ' Sound and gradation are stored as item indices, so the combos' item order defines the
        ' stored numbers.
        int_G_Sound = ComboBox_Sound.SelectedIndex
        int_G_Gradation = ComboBox_Gradation.SelectedIndex
        int_G_IME_Mode = If(CheckBox_IME.Checked, 1, 0)
        int_G_WebHelp = If(CheckBox_WebHelp.Checked, 1, 0)
        int_G_AutoBackUp_Days = NumericUpDown_AutoBackUp_Days.Value
        int_G_AutoBackUp_Dirs = NumericUpDown_AutoBackUp_Dirs.Value

        'レジストリ書き込み
        reg_Sfusen = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        reg_Sfusen.SetValue("Schedule_TimePitch", CInt(ComboBox_Schedule_TimePitch.SelectedItem))
        reg_Sfusen.SetValue("Schedule_TimeCursor", If(CheckBox_Schedule_TimeCursor.Checked, 1, 0))
        reg_Sfusen.SetValue("Schedule_ScrollBar_Visible", If(CheckBox_Schedule_ScrollBar.Checked, 1, 0))
        reg_Sfusen.SetValue("Schedule_BackColor", ColorTranslator.ToWin32(col_Color(0)))
        reg_Sfusen.SetValue("Schedule_Opacity", Form_Schedule.int_G_Opacity)
        reg_Sfusen.SetValue("ToDo_BackColor", ColorTranslator.ToWin32(col_Color(1)))
        reg_Sfusen.SetValue("ToDo_Opacity", Form_ToDo.int_G_Opacity)
        reg_Sfusen.SetValue("Schedule_Color", ColorTranslator.ToWin32(col_Color(2)))
        reg_Sfusen.SetValue("ScheduleViewer_OnScreen", int_G_ScheduleViewer_OnScreen)
        reg_Sfusen.SetValue("ToDoViewer_OnScreen", int_G_ToDoViewer_OnScreen)
        reg_Sfusen.SetValue("ToDo_Sort_Priority", int_G_ToDo_Sort_Priority)
        reg_Sfusen.SetValue("ToDo_Sort_Checked", int_G_ToDo_Sort_Checked)
        reg_Sfusen.SetValue("Fusen_Width", size_G_Fusen.Width)
        reg_Sfusen.SetValue("Fusen_Height", size_G_Fusen.Height)
        reg_Sfusen.SetValue("Fusen_OnScreen", int_G_Fusen_OnScreen)
        reg_Sfusen.SetValue("Schedule_Fusen_TopMost", int_G_Schedule_Fusen_TopMost)
        reg_Sfusen.SetValue("Sound", int_G_Sound)
        reg_Sfusen.SetValue("Gradation", int_G_Gradation)
        reg_Sfusen.SetValue("IME_Mode", int_G_IME_Mode)
        reg_Sfusen.SetValue("WebHelp", int_G_WebHelp)
        reg_Sfusen.SetValue("AutoBackUp_Days", int_G_AutoBackUp_Days)
        reg_Sfusen.SetValue("AutoBackUp_Dirs", int_G_AutoBackUp_Dirs)
        reg_Sfusen.Close()

        '再表示
        If bol_ReOpen Then Form_Schedule.Show(Today)
        ' The context menus are rebuilt before All_ReDraw, so every screen repaints with the new
        ' globals.
        Form_Main.ContextMenuStrip_Set()
        Form_ToDo.ContextMenuStrip_Set()
        Call All_ReDraw()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button_Holiday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Holiday.Click
        ' The holiday settings open in their own modal dialog on top of this one. This handler
        ' writes nothing itself.
        Dialog_Holiday.ShowDialog()
    End Sub

    '--------------------------------------------------------------------
    '  色の選択：col_BC(0)～(9)を横に並べ、選ばれた色を青枠で示す
    '--------------------------------------------------------------------
    Private Sub PictureBox_Color_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Schedule_Color.Paint, PictureBox_ToDo_Color.Paint, PictureBox_Schedule_DefaultColor.Paint
        ' After a 4-pixel margin, the box is split into ten equal swatches. Example: a width of
        ' 304 gives sng_W = 30, so swatch 3 is filled from x = 94 with width 24, and its frame
        ' starts at x = 92 with width 28.
        Dim sng_W As Single = (sender.Width - 4) / 10
        Dim col As Color
        Dim int_N As Integer

        For int_N = 0 To 9
            ' Each swatch is painted with the Color_Tran form of its palette colour, but the
            ' selection test below compares the untranslated col_BC entry.
            Color_Tran(col_BC(int_N), col)
            e.Graphics.FillRectangle(New SolidBrush(col), int_N * sng_W + 4, 4, sng_W - 6, sender.Height - 8)
            ' sender.Tag chooses which col_Color slot this box shows, so the Tag of each of the
            ' three boxes must hold 0, 1 or 2.
            If col_BC(int_N).ToArgb() = col_Color(CInt(sender.Tag)).ToArgb() Then
                e.Graphics.DrawRectangle(New Pen(Color.Blue), int_N * sng_W + 2, 2, sng_W - 2, sender.Height - 5)
            End If
        Next
    End Sub

    Private Sub PictureBox_Color_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Schedule_Color.MouseClick, PictureBox_ToDo_Color.MouseClick, PictureBox_Schedule_DefaultColor.MouseClick
        ' The click x is mapped back to a swatch with the same width. With sng_W = 30, x = 95
        ' gives Int(95/30) = 3. Clicks in the right-hand margin, such as x = 303, give 10, which
        ' Math.Min clamps to 9. Invalidate then moves the blue frame to the new choice.
        col_Color(CInt(sender.Tag)) = col_BC(Math.Min(9, Int(e.X / ((sender.Width - 4) / 10))))
        sender.Invalidate()
    End Sub

End Class
