Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip_Schedule = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新規ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.VScrollBar2 = New System.Windows.Forms.VScrollBar()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.先頭へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.行上へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.末尾へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新規ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox_Cal = New System.Windows.Forms.PictureBox()
        Me.RadioButton_Schedule = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ToDo = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Calendar = New System.Windows.Forms.RadioButton()
        Me.Button_NewSchedule = New System.Windows.Forms.Button()
        Me.Button_NewToDo = New System.Windows.Forms.Button()
        Me.RadioButton_Top = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button_Prev = New System.Windows.Forms.Button()
        Me.Button_Next = New System.Windows.Forms.Button()
        Me.CheckBox_Cal_ToDo = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Cal_Schedule = New System.Windows.Forms.CheckBox()
        Me.PictureBox_BigCal = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.CheckBox_AutoScroll = New System.Windows.Forms.CheckBox()
        Me.Button_NewFusen = New System.Windows.Forms.Button()
        Me.Button_Setting = New System.Windows.Forms.Button()
        Me.Button_Help = New System.Windows.Forms.Button()
        Me.Button_Home = New System.Windows.Forms.Button()
        Me.Button_Files = New System.Windows.Forms.Button()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.同一優先度内で先頭へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.同一優先度内で１行上へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.同一優先度内で末尾へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新規ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox_Scedule = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ToDo = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Schedule.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox_BigCal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(135, 20)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 540)
        Me.Panel1.TabIndex = 1
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(185, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(15, 540)
        Me.VScrollBar1.SmallChange = 5
        Me.VScrollBar1.TabIndex = 18
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip_Schedule
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 540)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'ContextMenuStrip_Schedule
        '
        Me.ContextMenuStrip_Schedule.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規ToolStripMenuItem, Me.編集ToolStripMenuItem2})
        Me.ContextMenuStrip_Schedule.Name = "ContextMenuStrip_Schedule"
        Me.ContextMenuStrip_Schedule.Size = New System.Drawing.Size(95, 48)
        '
        '新規ToolStripMenuItem
        '
        Me.新規ToolStripMenuItem.Name = "新規ToolStripMenuItem"
        Me.新規ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.新規ToolStripMenuItem.Text = "新規"
        '
        '編集ToolStripMenuItem2
        '
        Me.編集ToolStripMenuItem2.Name = "編集ToolStripMenuItem2"
        Me.編集ToolStripMenuItem2.Size = New System.Drawing.Size(94, 22)
        Me.編集ToolStripMenuItem2.Text = "編集"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.VScrollBar2)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Location = New System.Drawing.Point(500, 20)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 540)
        Me.Panel2.TabIndex = 2
        '
        'VScrollBar2
        '
        Me.VScrollBar2.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar2.Location = New System.Drawing.Point(185, 0)
        Me.VScrollBar2.Name = "VScrollBar2"
        Me.VScrollBar2.Size = New System.Drawing.Size(15, 540)
        Me.VScrollBar2.TabIndex = 19
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(200, 540)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.先頭へ移動ToolStripMenuItem, Me.行上へ移動ToolStripMenuItem, Me.末尾へ移動ToolStripMenuItem, Me.新規ToolStripMenuItem1, Me.編集ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 114)
        '
        '先頭へ移動ToolStripMenuItem
        '
        Me.先頭へ移動ToolStripMenuItem.Name = "先頭へ移動ToolStripMenuItem"
        Me.先頭へ移動ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.先頭へ移動ToolStripMenuItem.Text = "先頭へ移動"
        '
        '行上へ移動ToolStripMenuItem
        '
        Me.行上へ移動ToolStripMenuItem.Name = "行上へ移動ToolStripMenuItem"
        Me.行上へ移動ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.行上へ移動ToolStripMenuItem.Text = "１行上へ移動"
        '
        '末尾へ移動ToolStripMenuItem
        '
        Me.末尾へ移動ToolStripMenuItem.Name = "末尾へ移動ToolStripMenuItem"
        Me.末尾へ移動ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.末尾へ移動ToolStripMenuItem.Text = "末尾へ移動"
        '
        '新規ToolStripMenuItem1
        '
        Me.新規ToolStripMenuItem1.Name = "新規ToolStripMenuItem1"
        Me.新規ToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.新規ToolStripMenuItem1.Text = "新規"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        'PictureBox_Cal
        '
        Me.PictureBox_Cal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Cal.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox_Cal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_Cal.Name = "PictureBox_Cal"
        Me.PictureBox_Cal.Size = New System.Drawing.Size(135, 127)
        Me.PictureBox_Cal.TabIndex = 6
        Me.PictureBox_Cal.TabStop = False
        '
        'RadioButton_Schedule
        '
        Me.RadioButton_Schedule.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton_Schedule.Location = New System.Drawing.Point(1, 178)
        Me.RadioButton_Schedule.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RadioButton_Schedule.Name = "RadioButton_Schedule"
        Me.RadioButton_Schedule.Size = New System.Drawing.Size(133, 21)
        Me.RadioButton_Schedule.TabIndex = 1
        Me.RadioButton_Schedule.Text = "スケジュール"
        Me.RadioButton_Schedule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Schedule.UseVisualStyleBackColor = True
        '
        'RadioButton_ToDo
        '
        Me.RadioButton_ToDo.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton_ToDo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.RadioButton_ToDo.Location = New System.Drawing.Point(1, 199)
        Me.RadioButton_ToDo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RadioButton_ToDo.Name = "RadioButton_ToDo"
        Me.RadioButton_ToDo.Size = New System.Drawing.Size(133, 21)
        Me.RadioButton_ToDo.TabIndex = 2
        Me.RadioButton_ToDo.TabStop = True
        Me.RadioButton_ToDo.Text = "ＴｏＤｏ"
        Me.RadioButton_ToDo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_ToDo.UseVisualStyleBackColor = True
        '
        'RadioButton_Calendar
        '
        Me.RadioButton_Calendar.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton_Calendar.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.RadioButton_Calendar.Location = New System.Drawing.Point(1, 220)
        Me.RadioButton_Calendar.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RadioButton_Calendar.Name = "RadioButton_Calendar"
        Me.RadioButton_Calendar.Size = New System.Drawing.Size(133, 21)
        Me.RadioButton_Calendar.TabIndex = 3
        Me.RadioButton_Calendar.TabStop = True
        Me.RadioButton_Calendar.Text = "カレンダー"
        Me.RadioButton_Calendar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Calendar.UseVisualStyleBackColor = True
        '
        'Button_NewSchedule
        '
        Me.Button_NewSchedule.Location = New System.Drawing.Point(1, 305)
        Me.Button_NewSchedule.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_NewSchedule.Name = "Button_NewSchedule"
        Me.Button_NewSchedule.Size = New System.Drawing.Size(133, 21)
        Me.Button_NewSchedule.TabIndex = 6
        Me.Button_NewSchedule.Text = "新規 スケジュール"
        Me.Button_NewSchedule.UseVisualStyleBackColor = True
        '
        'Button_NewToDo
        '
        Me.Button_NewToDo.Location = New System.Drawing.Point(1, 328)
        Me.Button_NewToDo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_NewToDo.Name = "Button_NewToDo"
        Me.Button_NewToDo.Size = New System.Drawing.Size(133, 21)
        Me.Button_NewToDo.TabIndex = 7
        Me.Button_NewToDo.Text = "新規 ＴｏＤｏ"
        Me.Button_NewToDo.UseVisualStyleBackColor = True
        '
        'RadioButton_Top
        '
        Me.RadioButton_Top.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton_Top.Checked = True
        Me.RadioButton_Top.Location = New System.Drawing.Point(1, 157)
        Me.RadioButton_Top.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RadioButton_Top.Name = "RadioButton_Top"
        Me.RadioButton_Top.Size = New System.Drawing.Size(133, 21)
        Me.RadioButton_Top.TabIndex = 0
        Me.RadioButton_Top.TabStop = True
        Me.RadioButton_Top.Text = "トップ"
        Me.RadioButton_Top.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton_Top.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.Button_Prev)
        Me.Panel3.Controls.Add(Me.Button_Next)
        Me.Panel3.Controls.Add(Me.CheckBox_Cal_ToDo)
        Me.Panel3.Controls.Add(Me.CheckBox_Cal_Schedule)
        Me.Panel3.Controls.Add(Me.PictureBox_BigCal)
        Me.Panel3.Location = New System.Drawing.Point(135, 1)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(145, 559)
        Me.Panel3.TabIndex = 16
        '
        'Button_Prev
        '
        Me.Button_Prev.Location = New System.Drawing.Point(34, 3)
        Me.Button_Prev.Name = "Button_Prev"
        Me.Button_Prev.Size = New System.Drawing.Size(41, 24)
        Me.Button_Prev.TabIndex = 16
        Me.Button_Prev.Text = "＜"
        Me.Button_Prev.UseVisualStyleBackColor = True
        '
        'Button_Next
        '
        Me.Button_Next.Location = New System.Drawing.Point(101, 3)
        Me.Button_Next.Name = "Button_Next"
        Me.Button_Next.Size = New System.Drawing.Size(41, 24)
        Me.Button_Next.TabIndex = 17
        Me.Button_Next.Text = "＞"
        Me.Button_Next.UseVisualStyleBackColor = True
        '
        'CheckBox_Cal_ToDo
        '
        Me.CheckBox_Cal_ToDo.AutoSize = True
        Me.CheckBox_Cal_ToDo.BackColor = System.Drawing.Color.White
        Me.CheckBox_Cal_ToDo.Checked = True
        Me.CheckBox_Cal_ToDo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Cal_ToDo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.CheckBox_Cal_ToDo.Location = New System.Drawing.Point(20, 15)
        Me.CheckBox_Cal_ToDo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Cal_ToDo.Name = "CheckBox_Cal_ToDo"
        Me.CheckBox_Cal_ToDo.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox_Cal_ToDo.TabIndex = 15
        Me.CheckBox_Cal_ToDo.Text = "ＴｏＤｏ 表示"
        Me.CheckBox_Cal_ToDo.UseVisualStyleBackColor = False
        '
        'CheckBox_Cal_Schedule
        '
        Me.CheckBox_Cal_Schedule.AutoSize = True
        Me.CheckBox_Cal_Schedule.BackColor = System.Drawing.Color.White
        Me.CheckBox_Cal_Schedule.Checked = True
        Me.CheckBox_Cal_Schedule.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Cal_Schedule.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.CheckBox_Cal_Schedule.Location = New System.Drawing.Point(20, 1)
        Me.CheckBox_Cal_Schedule.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Cal_Schedule.Name = "CheckBox_Cal_Schedule"
        Me.CheckBox_Cal_Schedule.Size = New System.Drawing.Size(108, 16)
        Me.CheckBox_Cal_Schedule.TabIndex = 14
        Me.CheckBox_Cal_Schedule.Text = "スケジュール 表示"
        Me.CheckBox_Cal_Schedule.UseVisualStyleBackColor = False
        '
        'PictureBox_BigCal
        '
        Me.PictureBox_BigCal.BackColor = System.Drawing.Color.White
        Me.PictureBox_BigCal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_BigCal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_BigCal.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_BigCal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_BigCal.Name = "PictureBox_BigCal"
        Me.PictureBox_BigCal.Size = New System.Drawing.Size(145, 559)
        Me.PictureBox_BigCal.TabIndex = 0
        Me.PictureBox_BigCal.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PictureBox4)
        Me.Panel4.Location = New System.Drawing.Point(135, 1)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 20)
        Me.Panel4.TabIndex = 18
        '
        'PictureBox4
        '
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(200, 20)
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel5.Controls.Add(Me.PictureBox5)
        Me.Panel5.Location = New System.Drawing.Point(500, 1)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 20)
        Me.Panel5.TabIndex = 19
        '
        'PictureBox5
        '
        Me.PictureBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox5.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(200, 20)
        Me.PictureBox5.TabIndex = 0
        Me.PictureBox5.TabStop = False
        '
        'CheckBox_AutoScroll
        '
        Me.CheckBox_AutoScroll.AutoSize = True
        Me.CheckBox_AutoScroll.Checked = True
        Me.CheckBox_AutoScroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AutoScroll.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.CheckBox_AutoScroll.Location = New System.Drawing.Point(12, 135)
        Me.CheckBox_AutoScroll.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_AutoScroll.Name = "CheckBox_AutoScroll"
        Me.CheckBox_AutoScroll.Size = New System.Drawing.Size(97, 16)
        Me.CheckBox_AutoScroll.TabIndex = 13
        Me.CheckBox_AutoScroll.Text = "オートスクロール"
        Me.CheckBox_AutoScroll.UseVisualStyleBackColor = True
        '
        'Button_NewFusen
        '
        Me.Button_NewFusen.Location = New System.Drawing.Point(1, 351)
        Me.Button_NewFusen.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_NewFusen.Name = "Button_NewFusen"
        Me.Button_NewFusen.Size = New System.Drawing.Size(133, 21)
        Me.Button_NewFusen.TabIndex = 8
        Me.Button_NewFusen.Text = "新規 付箋"
        Me.Button_NewFusen.UseVisualStyleBackColor = True
        '
        'Button_Setting
        '
        Me.Button_Setting.Location = New System.Drawing.Point(1, 374)
        Me.Button_Setting.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Setting.Name = "Button_Setting"
        Me.Button_Setting.Size = New System.Drawing.Size(133, 21)
        Me.Button_Setting.TabIndex = 9
        Me.Button_Setting.Text = "設定、その他"
        Me.Button_Setting.UseVisualStyleBackColor = True
        '
        'Button_Help
        '
        Me.Button_Help.Location = New System.Drawing.Point(1, 420)
        Me.Button_Help.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Help.Name = "Button_Help"
        Me.Button_Help.Size = New System.Drawing.Size(133, 21)
        Me.Button_Help.TabIndex = 11
        Me.Button_Help.Text = "ヘルプ"
        Me.Button_Help.UseVisualStyleBackColor = True
        '
        'Button_Home
        '
        Me.Button_Home.Location = New System.Drawing.Point(1, 443)
        Me.Button_Home.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Home.Name = "Button_Home"
        Me.Button_Home.Size = New System.Drawing.Size(133, 21)
        Me.Button_Home.TabIndex = 12
        Me.Button_Home.Text = "ホームページ"
        Me.Button_Home.UseVisualStyleBackColor = True
        '
        'Button_Files
        '
        Me.Button_Files.Location = New System.Drawing.Point(1, 397)
        Me.Button_Files.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Files.Name = "Button_Files"
        Me.Button_Files.Size = New System.Drawing.Size(133, 21)
        Me.Button_Files.TabIndex = 10
        Me.Button_Files.Text = "データ管理"
        Me.Button_Files.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.同一優先度内で先頭へ移動ToolStripMenuItem, Me.同一優先度内で１行上へ移動ToolStripMenuItem, Me.同一優先度内で末尾へ移動ToolStripMenuItem, Me.新規ToolStripMenuItem2, Me.編集ToolStripMenuItem1})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(219, 114)
        '
        '同一優先度内で先頭へ移動ToolStripMenuItem
        '
        Me.同一優先度内で先頭へ移動ToolStripMenuItem.Name = "同一優先度内で先頭へ移動ToolStripMenuItem"
        Me.同一優先度内で先頭へ移動ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.同一優先度内で先頭へ移動ToolStripMenuItem.Text = "同一優先度内で先頭へ移動"
        '
        '同一優先度内で１行上へ移動ToolStripMenuItem
        '
        Me.同一優先度内で１行上へ移動ToolStripMenuItem.Name = "同一優先度内で１行上へ移動ToolStripMenuItem"
        Me.同一優先度内で１行上へ移動ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.同一優先度内で１行上へ移動ToolStripMenuItem.Text = "同一優先度内で１行上へ移動"
        '
        '同一優先度内で末尾へ移動ToolStripMenuItem
        '
        Me.同一優先度内で末尾へ移動ToolStripMenuItem.Name = "同一優先度内で末尾へ移動ToolStripMenuItem"
        Me.同一優先度内で末尾へ移動ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.同一優先度内で末尾へ移動ToolStripMenuItem.Text = "同一優先度内で末尾へ移動"
        '
        '新規ToolStripMenuItem2
        '
        Me.新規ToolStripMenuItem2.Name = "新規ToolStripMenuItem2"
        Me.新規ToolStripMenuItem2.Size = New System.Drawing.Size(218, 22)
        Me.新規ToolStripMenuItem2.Text = "新規"
        '
        '編集ToolStripMenuItem1
        '
        Me.編集ToolStripMenuItem1.Name = "編集ToolStripMenuItem1"
        Me.編集ToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.編集ToolStripMenuItem1.Text = "編集"
        '
        'CheckBox_Scedule
        '
        Me.CheckBox_Scedule.AutoSize = True
        Me.CheckBox_Scedule.Location = New System.Drawing.Point(12, 261)
        Me.CheckBox_Scedule.Name = "CheckBox_Scedule"
        Me.CheckBox_Scedule.Size = New System.Drawing.Size(119, 16)
        Me.CheckBox_Scedule.TabIndex = 4
        Me.CheckBox_Scedule.Text = "スケジュール ビューア"
        Me.CheckBox_Scedule.UseVisualStyleBackColor = True
        '
        'CheckBox_ToDo
        '
        Me.CheckBox_ToDo.AutoSize = True
        Me.CheckBox_ToDo.Location = New System.Drawing.Point(12, 283)
        Me.CheckBox_ToDo.Name = "CheckBox_ToDo"
        Me.CheckBox_ToDo.Size = New System.Drawing.Size(93, 16)
        Me.CheckBox_ToDo.TabIndex = 5
        Me.CheckBox_ToDo.Text = "ＴｏＤｏ ビューア"
        Me.CheckBox_ToDo.UseVisualStyleBackColor = True
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(992, 560)
        Me.Controls.Add(Me.CheckBox_ToDo)
        Me.Controls.Add(Me.CheckBox_Scedule)
        Me.Controls.Add(Me.CheckBox_AutoScroll)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Button_Files)
        Me.Controls.Add(Me.PictureBox_Cal)
        Me.Controls.Add(Me.Button_Home)
        Me.Controls.Add(Me.Button_Help)
        Me.Controls.Add(Me.Button_Setting)
        Me.Controls.Add(Me.Button_NewFusen)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.RadioButton_Top)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.RadioButton_Calendar)
        Me.Controls.Add(Me.Button_NewToDo)
        Me.Controls.Add(Me.Button_NewSchedule)
        Me.Controls.Add(Me.RadioButton_ToDo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RadioButton_Schedule)
        Me.Controls.Add(Me.Panel4)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MinimumSize = New System.Drawing.Size(540, 510)
        Me.Name = "Form_Main"
        Me.Opacity = 0R
        Me.Text = "付箋紙スケジューラ"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Schedule.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox_BigCal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
