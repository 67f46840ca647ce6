<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Setting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox_Main_TimePitch = New System.Windows.Forms.ComboBox
        Me.CheckBox_Main_TimeCursor = New System.Windows.Forms.CheckBox
        Me.CheckBox_Main_DisplayNow = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox_Schedule_TimePitch = New System.Windows.Forms.ComboBox
        Me.CheckBox_Schedule_TimeCursor = New System.Windows.Forms.CheckBox
        Me.CheckBox_Schedule_ScrollBar = New System.Windows.Forms.CheckBox
        Me.CheckBox_ScheduleViewer_OnScreen = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumericUpDown_Schedule_Opacity = New System.Windows.Forms.NumericUpDown
        Me.PictureBox_Schedule_Color = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox_ToDo_Sort_Priority = New System.Windows.Forms.CheckBox
        Me.CheckBox_ToDo_Sort_Checked = New System.Windows.Forms.CheckBox
        Me.CheckBox_ToDoViewer_OnScreen = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumericUpDown_ToDo_Opacity = New System.Windows.Forms.NumericUpDown
        Me.PictureBox_ToDo_Color = New System.Windows.Forms.PictureBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.NumericUpDown_Fusen_Width = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Fusen_Height = New System.Windows.Forms.NumericUpDown
        Me.CheckBox_Fusen_OnScreen = New System.Windows.Forms.CheckBox
        Me.CheckBox_Schedule_Fusen_TopMost = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox_Sound = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox_Schedule_DefaultColor = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox_Gradation = New System.Windows.Forms.ComboBox
        Me.CheckBox_IME = New System.Windows.Forms.CheckBox
        Me.CheckBox_WebHelp = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.NumericUpDown_AutoBackUp_Days = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_AutoBackUp_Dirs = New System.Windows.Forms.NumericUpDown
        Me.Button_Holiday = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown_Schedule_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Schedule_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown_ToDo_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_ToDo_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NumericUpDown_Fusen_Width, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Fusen_Height, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox_Schedule_DefaultColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_AutoBackUp_Days, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_AutoBackUp_Dirs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(438, 396)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Main_TimePitch)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Main_TimeCursor)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Main_DisplayNow)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 95)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "メイン画面"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "１時間の幅(px)"
        '
        'ComboBox_Main_TimePitch
        '
        Me.ComboBox_Main_TimePitch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Main_TimePitch.Items.AddRange(New Object() {"40", "60", "90", "120", "180"})
        Me.ComboBox_Main_TimePitch.Location = New System.Drawing.Point(120, 20)
        Me.ComboBox_Main_TimePitch.Name = "ComboBox_Main_TimePitch"
        Me.ComboBox_Main_TimePitch.Size = New System.Drawing.Size(60, 20)
        Me.ComboBox_Main_TimePitch.TabIndex = 1
        '
        'CheckBox_Main_TimeCursor
        '
        Me.CheckBox_Main_TimeCursor.AutoSize = True
        Me.CheckBox_Main_TimeCursor.Location = New System.Drawing.Point(12, 48)
        Me.CheckBox_Main_TimeCursor.Name = "CheckBox_Main_TimeCursor"
        Me.CheckBox_Main_TimeCursor.Size = New System.Drawing.Size(130, 16)
        Me.CheckBox_Main_TimeCursor.TabIndex = 2
        Me.CheckBox_Main_TimeCursor.Text = "時刻カーソルを点滅"
        '
        'CheckBox_Main_DisplayNow
        '
        Me.CheckBox_Main_DisplayNow.AutoSize = True
        Me.CheckBox_Main_DisplayNow.Location = New System.Drawing.Point(12, 70)
        Me.CheckBox_Main_DisplayNow.Name = "CheckBox_Main_DisplayNow"
        Me.CheckBox_Main_DisplayNow.Size = New System.Drawing.Size(160, 16)
        Me.CheckBox_Main_DisplayNow.TabIndex = 3
        Me.CheckBox_Main_DisplayNow.Text = "タイトルに現在日時を表示"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ComboBox_Schedule_TimePitch)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Schedule_TimeCursor)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Schedule_ScrollBar)
        Me.GroupBox2.Controls.Add(Me.CheckBox_ScheduleViewer_OnScreen)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown_Schedule_Opacity)
        Me.GroupBox2.Controls.Add(Me.PictureBox_Schedule_Color)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 170)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "スケジュールビューア"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "１時間の幅(px)"
        '
        'ComboBox_Schedule_TimePitch
        '
        Me.ComboBox_Schedule_TimePitch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Schedule_TimePitch.Items.AddRange(New Object() {"40", "60", "90", "120", "180"})
        Me.ComboBox_Schedule_TimePitch.Location = New System.Drawing.Point(120, 20)
        Me.ComboBox_Schedule_TimePitch.Name = "ComboBox_Schedule_TimePitch"
        Me.ComboBox_Schedule_TimePitch.Size = New System.Drawing.Size(60, 20)
        Me.ComboBox_Schedule_TimePitch.TabIndex = 1
        '
        'CheckBox_Schedule_TimeCursor
        '
        Me.CheckBox_Schedule_TimeCursor.AutoSize = True
        Me.CheckBox_Schedule_TimeCursor.Location = New System.Drawing.Point(12, 48)
        Me.CheckBox_Schedule_TimeCursor.Name = "CheckBox_Schedule_TimeCursor"
        Me.CheckBox_Schedule_TimeCursor.Size = New System.Drawing.Size(130, 16)
        Me.CheckBox_Schedule_TimeCursor.TabIndex = 2
        Me.CheckBox_Schedule_TimeCursor.Text = "時刻カーソルを点滅"
        '
        'CheckBox_Schedule_ScrollBar
        '
        Me.CheckBox_Schedule_ScrollBar.AutoSize = True
        Me.CheckBox_Schedule_ScrollBar.Location = New System.Drawing.Point(12, 70)
        Me.CheckBox_Schedule_ScrollBar.Name = "CheckBox_Schedule_ScrollBar"
        Me.CheckBox_Schedule_ScrollBar.Size = New System.Drawing.Size(140, 16)
        Me.CheckBox_Schedule_ScrollBar.TabIndex = 3
        Me.CheckBox_Schedule_ScrollBar.Text = "スクロールバーを表示"
        '
        'CheckBox_ScheduleViewer_OnScreen
        '
        Me.CheckBox_ScheduleViewer_OnScreen.AutoSize = True
        Me.CheckBox_ScheduleViewer_OnScreen.Location = New System.Drawing.Point(12, 92)
        Me.CheckBox_ScheduleViewer_OnScreen.Name = "CheckBox_ScheduleViewer_OnScreen"
        Me.CheckBox_ScheduleViewer_OnScreen.Size = New System.Drawing.Size(110, 16)
        Me.CheckBox_ScheduleViewer_OnScreen.TabIndex = 4
        Me.CheckBox_ScheduleViewer_OnScreen.Text = "画面内に収める"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "透明度(%)・背景色"
        '
        'NumericUpDown_Schedule_Opacity
        '
        Me.NumericUpDown_Schedule_Opacity.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_Schedule_Opacity.Location = New System.Drawing.Point(120, 114)
        Me.NumericUpDown_Schedule_Opacity.Name = "NumericUpDown_Schedule_Opacity"
        Me.NumericUpDown_Schedule_Opacity.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_Schedule_Opacity.TabIndex = 6
        '
        'PictureBox_Schedule_Color
        '
        Me.PictureBox_Schedule_Color.Location = New System.Drawing.Point(12, 138)
        Me.PictureBox_Schedule_Color.Name = "PictureBox_Schedule_Color"
        Me.PictureBox_Schedule_Color.Size = New System.Drawing.Size(254, 24)
        Me.PictureBox_Schedule_Color.TabIndex = 7
        Me.PictureBox_Schedule_Color.TabStop = False
        Me.PictureBox_Schedule_Color.Tag = "0"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox_ToDo_Sort_Priority)
        Me.GroupBox3.Controls.Add(Me.CheckBox_ToDo_Sort_Checked)
        Me.GroupBox3.Controls.Add(Me.CheckBox_ToDoViewer_OnScreen)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown_ToDo_Opacity)
        Me.GroupBox3.Controls.Add(Me.PictureBox_ToDo_Color)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 289)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 140)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ＴｏＤｏビューア"
        '
        'CheckBox_ToDo_Sort_Priority
        '
        Me.CheckBox_ToDo_Sort_Priority.AutoSize = True
        Me.CheckBox_ToDo_Sort_Priority.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox_ToDo_Sort_Priority.Name = "CheckBox_ToDo_Sort_Priority"
        Me.CheckBox_ToDo_Sort_Priority.Size = New System.Drawing.Size(120, 16)
        Me.CheckBox_ToDo_Sort_Priority.TabIndex = 0
        Me.CheckBox_ToDo_Sort_Priority.Text = "重要度順に並べる"
        '
        'CheckBox_ToDo_Sort_Checked
        '
        Me.CheckBox_ToDo_Sort_Checked.AutoSize = True
        Me.CheckBox_ToDo_Sort_Checked.Location = New System.Drawing.Point(12, 42)
        Me.CheckBox_ToDo_Sort_Checked.Name = "CheckBox_ToDo_Sort_Checked"
        Me.CheckBox_ToDo_Sort_Checked.Size = New System.Drawing.Size(190, 16)
        Me.CheckBox_ToDo_Sort_Checked.TabIndex = 1
        Me.CheckBox_ToDo_Sort_Checked.Text = "完了したＴｏＤｏを後ろに並べる"
        '
        'CheckBox_ToDoViewer_OnScreen
        '
        Me.CheckBox_ToDoViewer_OnScreen.AutoSize = True
        Me.CheckBox_ToDoViewer_OnScreen.Location = New System.Drawing.Point(12, 64)
        Me.CheckBox_ToDoViewer_OnScreen.Name = "CheckBox_ToDoViewer_OnScreen"
        Me.CheckBox_ToDoViewer_OnScreen.Size = New System.Drawing.Size(110, 16)
        Me.CheckBox_ToDoViewer_OnScreen.TabIndex = 2
        Me.CheckBox_ToDoViewer_OnScreen.Text = "画面内に収める"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "透明度(%)・背景色"
        '
        'NumericUpDown_ToDo_Opacity
        '
        Me.NumericUpDown_ToDo_Opacity.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_ToDo_Opacity.Location = New System.Drawing.Point(120, 86)
        Me.NumericUpDown_ToDo_Opacity.Name = "NumericUpDown_ToDo_Opacity"
        Me.NumericUpDown_ToDo_Opacity.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_ToDo_Opacity.TabIndex = 4
        '
        'PictureBox_ToDo_Color
        '
        Me.PictureBox_ToDo_Color.Location = New System.Drawing.Point(12, 110)
        Me.PictureBox_ToDo_Color.Name = "PictureBox_ToDo_Color"
        Me.PictureBox_ToDo_Color.Size = New System.Drawing.Size(254, 24)
        Me.PictureBox_ToDo_Color.TabIndex = 5
        Me.PictureBox_ToDo_Color.TabStop = False
        Me.PictureBox_ToDo_Color.Tag = "1"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown_Fusen_Width)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown_Fusen_Height)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Fusen_OnScreen)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Schedule_Fusen_TopMost)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.ComboBox_Sound)
        Me.GroupBox4.Location = New System.Drawing.Point(304, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(280, 125)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "付箋"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "新規付箋の幅・高さ"
        '
        'NumericUpDown_Fusen_Width
        '
        Me.NumericUpDown_Fusen_Width.Location = New System.Drawing.Point(140, 20)
        Me.NumericUpDown_Fusen_Width.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown_Fusen_Width.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.NumericUpDown_Fusen_Width.Name = "NumericUpDown_Fusen_Width"
        Me.NumericUpDown_Fusen_Width.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_Fusen_Width.TabIndex = 1
        Me.NumericUpDown_Fusen_Width.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'NumericUpDown_Fusen_Height
        '
        Me.NumericUpDown_Fusen_Height.Location = New System.Drawing.Point(206, 20)
        Me.NumericUpDown_Fusen_Height.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown_Fusen_Height.Minimum = New Decimal(New Integer() {21, 0, 0, 0})
        Me.NumericUpDown_Fusen_Height.Name = "NumericUpDown_Fusen_Height"
        Me.NumericUpDown_Fusen_Height.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_Fusen_Height.TabIndex = 2
        Me.NumericUpDown_Fusen_Height.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'CheckBox_Fusen_OnScreen
        '
        Me.CheckBox_Fusen_OnScreen.AutoSize = True
        Me.CheckBox_Fusen_OnScreen.Location = New System.Drawing.Point(12, 48)
        Me.CheckBox_Fusen_OnScreen.Name = "CheckBox_Fusen_OnScreen"
        Me.CheckBox_Fusen_OnScreen.Size = New System.Drawing.Size(110, 16)
        Me.CheckBox_Fusen_OnScreen.TabIndex = 3
        Me.CheckBox_Fusen_OnScreen.Text = "画面内に収める"
        '
        'CheckBox_Schedule_Fusen_TopMost
        '
        Me.CheckBox_Schedule_Fusen_TopMost.AutoSize = True
        Me.CheckBox_Schedule_Fusen_TopMost.Location = New System.Drawing.Point(12, 70)
        Me.CheckBox_Schedule_Fusen_TopMost.Name = "CheckBox_Schedule_Fusen_TopMost"
        Me.CheckBox_Schedule_Fusen_TopMost.Size = New System.Drawing.Size(170, 16)
        Me.CheckBox_Schedule_Fusen_TopMost.TabIndex = 4
        Me.CheckBox_Schedule_Fusen_TopMost.Text = "アラーム付箋を前面に表示"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "アラーム音"
        '
        'ComboBox_Sound
        '
        Me.ComboBox_Sound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Sound.Items.AddRange(New Object() {"サウンド１", "サウンド２", "サウンド３"})
        Me.ComboBox_Sound.Location = New System.Drawing.Point(140, 94)
        Me.ComboBox_Sound.Name = "ComboBox_Sound"
        Me.ComboBox_Sound.Size = New System.Drawing.Size(126, 20)
        Me.ComboBox_Sound.TabIndex = 6
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.PictureBox_Schedule_DefaultColor)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.ComboBox_Gradation)
        Me.GroupBox5.Controls.Add(Me.CheckBox_IME)
        Me.GroupBox5.Controls.Add(Me.CheckBox_WebHelp)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown_AutoBackUp_Days)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown_AutoBackUp_Dirs)
        Me.GroupBox5.Controls.Add(Me.Button_Holiday)
        Me.GroupBox5.Location = New System.Drawing.Point(304, 143)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(280, 240)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "その他"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "新規スケジュールの色"
        '
        'PictureBox_Schedule_DefaultColor
        '
        Me.PictureBox_Schedule_DefaultColor.Location = New System.Drawing.Point(12, 40)
        Me.PictureBox_Schedule_DefaultColor.Name = "PictureBox_Schedule_DefaultColor"
        Me.PictureBox_Schedule_DefaultColor.Size = New System.Drawing.Size(254, 24)
        Me.PictureBox_Schedule_DefaultColor.TabIndex = 1
        Me.PictureBox_Schedule_DefaultColor.TabStop = False
        Me.PictureBox_Schedule_DefaultColor.Tag = "2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 12)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "グラデーション"
        '
        'ComboBox_Gradation
        '
        Me.ComboBox_Gradation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Gradation.Items.AddRange(New Object() {"タイプ１", "タイプ２", "タイプ３"})
        Me.ComboBox_Gradation.Location = New System.Drawing.Point(140, 72)
        Me.ComboBox_Gradation.Name = "ComboBox_Gradation"
        Me.ComboBox_Gradation.Size = New System.Drawing.Size(126, 20)
        Me.ComboBox_Gradation.TabIndex = 3
        '
        'CheckBox_IME
        '
        Me.CheckBox_IME.AutoSize = True
        Me.CheckBox_IME.Location = New System.Drawing.Point(12, 100)
        Me.CheckBox_IME.Name = "CheckBox_IME"
        Me.CheckBox_IME.Size = New System.Drawing.Size(170, 16)
        Me.CheckBox_IME.TabIndex = 4
        Me.CheckBox_IME.Text = "入力時に日本語入力をオン"
        '
        'CheckBox_WebHelp
        '
        Me.CheckBox_WebHelp.AutoSize = True
        Me.CheckBox_WebHelp.Location = New System.Drawing.Point(12, 122)
        Me.CheckBox_WebHelp.Name = "CheckBox_WebHelp"
        Me.CheckBox_WebHelp.Size = New System.Drawing.Size(140, 16)
        Me.CheckBox_WebHelp.TabIndex = 5
        Me.CheckBox_WebHelp.Text = "ヘルプをＷＥＢで表示"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 12)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "自動保存の日数・最大数"
        '
        'NumericUpDown_AutoBackUp_Days
        '
        Me.NumericUpDown_AutoBackUp_Days.Location = New System.Drawing.Point(140, 146)
        Me.NumericUpDown_AutoBackUp_Days.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown_AutoBackUp_Days.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_AutoBackUp_Days.Name = "NumericUpDown_AutoBackUp_Days"
        Me.NumericUpDown_AutoBackUp_Days.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_AutoBackUp_Days.TabIndex = 7
        Me.NumericUpDown_AutoBackUp_Days.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NumericUpDown_AutoBackUp_Dirs
        '
        Me.NumericUpDown_AutoBackUp_Dirs.Location = New System.Drawing.Point(206, 146)
        Me.NumericUpDown_AutoBackUp_Dirs.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown_AutoBackUp_Dirs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_AutoBackUp_Dirs.Name = "NumericUpDown_AutoBackUp_Dirs"
        Me.NumericUpDown_AutoBackUp_Dirs.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_AutoBackUp_Dirs.TabIndex = 8
        Me.NumericUpDown_AutoBackUp_Dirs.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Button_Holiday
        '
        Me.Button_Holiday.Location = New System.Drawing.Point(12, 180)
        Me.Button_Holiday.Name = "Button_Holiday"
        Me.Button_Holiday.Size = New System.Drawing.Size(120, 24)
        Me.Button_Holiday.TabIndex = 9
        Me.Button_Holiday.Text = "休日の設定"
        Me.Button_Holiday.UseVisualStyleBackColor = True
        '
        'Dialog_Setting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(596, 435)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Setting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown_Schedule_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Schedule_Color, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown_ToDo_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_ToDo_Color, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NumericUpDown_Fusen_Width, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Fusen_Height, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox_Schedule_DefaultColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_AutoBackUp_Days, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_AutoBackUp_Dirs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Main_TimePitch As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_Main_TimeCursor As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Main_DisplayNow As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Schedule_TimePitch As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_Schedule_TimeCursor As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Schedule_ScrollBar As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ScheduleViewer_OnScreen As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Schedule_Opacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox_Schedule_Color As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_ToDo_Sort_Priority As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ToDo_Sort_Checked As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ToDoViewer_OnScreen As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_ToDo_Opacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox_ToDo_Color As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Fusen_Width As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Fusen_Height As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_Fusen_OnScreen As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Schedule_Fusen_TopMost As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Sound As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Schedule_DefaultColor As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Gradation As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_IME As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_WebHelp As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_AutoBackUp_Days As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_AutoBackUp_Dirs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button_Holiday As System.Windows.Forms.Button

End Class
