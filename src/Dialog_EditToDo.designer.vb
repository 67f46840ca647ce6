Partial Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog_EditToDo))
        Me.Label21 = New System.Windows.Forms.Label
        Me.PictureBox_Color = New System.Windows.Forms.PictureBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox_Memo = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CheckBox_Sat5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun5 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckBox_Sat4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sat3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sat2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sat1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sat0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Fri0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M12 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M11 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M10 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M9 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M8 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M7 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M6 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M5 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M4 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M3 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M2 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_M0 = New System.Windows.Forms.CheckBox
        Me.CheckBox_Week = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ComboBox_ARepeat = New System.Windows.Forms.ComboBox
        Me.TextBox_ARepeat = New System.Windows.Forms.TextBox
        Me.CheckBox_ARepeat = New System.Windows.Forms.CheckBox
        Me.DateTimePicker_Repeat = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.CheckBox_Repeat = New System.Windows.Forms.CheckBox
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.Button_OK = New System.Windows.Forms.Button
        Me.PictureBox_Cal = New System.Windows.Forms.PictureBox
        Me.CheckBox_ToDo_Shift = New System.Windows.Forms.CheckBox
        Me.Panel_UpdateDate = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox_Updatemethod = New System.Windows.Forms.CheckBox
        Me.DateTimePicker_UpdateDate = New System.Windows.Forms.DateTimePicker
        Me.ComboBox_Priority = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_UpdateDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(145, 5)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 12)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "カラー"
        '
        'PictureBox_Color
        '
        Me.PictureBox_Color.BackColor = System.Drawing.Color.White
        Me.PictureBox_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Color.Location = New System.Drawing.Point(146, 21)
        Me.PictureBox_Color.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_Color.Name = "PictureBox_Color"
        Me.PictureBox_Color.Size = New System.Drawing.Size(96, 50)
        Me.PictureBox_Color.TabIndex = 48
        Me.PictureBox_Color.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(246, 5)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 12)
        Me.Label20.TabIndex = 82
        Me.Label20.Text = "ＴｏＤｏ 内容"
        '
        'TextBox_Memo
        '
        Me.TextBox_Memo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.TextBox_Memo.Location = New System.Drawing.Point(248, 21)
        Me.TextBox_Memo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_Memo.Multiline = True
        Me.TextBox_Memo.Name = "TextBox_Memo"
        Me.TextBox_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Memo.Size = New System.Drawing.Size(264, 107)
        Me.TextBox_Memo.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.DateTimePicker_Repeat)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.CheckBox_Repeat)
        Me.Panel1.Location = New System.Drawing.Point(4, 168)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(508, 264)
        Me.Panel1.TabIndex = 98
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat5)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri5)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu5)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed5)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue5)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon5)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat4)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat3)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat2)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat1)
        Me.Panel3.Controls.Add(Me.CheckBox_Sat0)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri4)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri3)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri2)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri1)
        Me.Panel3.Controls.Add(Me.CheckBox_Fri0)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu4)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu3)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu2)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu1)
        Me.Panel3.Controls.Add(Me.CheckBox_Thu0)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed4)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed3)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed2)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed1)
        Me.Panel3.Controls.Add(Me.CheckBox_Wed0)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue4)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue3)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue2)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue1)
        Me.Panel3.Controls.Add(Me.CheckBox_Tue0)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon4)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon3)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon2)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon1)
        Me.Panel3.Controls.Add(Me.CheckBox_Mon0)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun4)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun3)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun2)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun1)
        Me.Panel3.Controls.Add(Me.CheckBox_Sun0)
        Me.Panel3.Controls.Add(Me.CheckBox_M12)
        Me.Panel3.Controls.Add(Me.CheckBox_M11)
        Me.Panel3.Controls.Add(Me.CheckBox_M10)
        Me.Panel3.Controls.Add(Me.CheckBox_M9)
        Me.Panel3.Controls.Add(Me.CheckBox_M8)
        Me.Panel3.Controls.Add(Me.CheckBox_M7)
        Me.Panel3.Controls.Add(Me.CheckBox_M6)
        Me.Panel3.Controls.Add(Me.CheckBox_M5)
        Me.Panel3.Controls.Add(Me.CheckBox_M4)
        Me.Panel3.Controls.Add(Me.CheckBox_M3)
        Me.Panel3.Controls.Add(Me.CheckBox_M2)
        Me.Panel3.Controls.Add(Me.CheckBox_M1)
        Me.Panel3.Controls.Add(Me.CheckBox_M0)
        Me.Panel3.Controls.Add(Me.CheckBox_Week)
        Me.Panel3.Location = New System.Drawing.Point(169, 25)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(328, 231)
        Me.Panel3.TabIndex = 100
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.Location = New System.Drawing.Point(80, 61)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(228, 3)
        Me.PictureBox2.TabIndex = 70
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(120, 33)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(2, 161)
        Me.PictureBox1.TabIndex = 69
        Me.PictureBox1.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(275, 43)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 12)
        Me.Label18.TabIndex = 96
        Me.Label18.Text = "土"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(252, 43)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 95
        Me.Label17.Text = "金"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(229, 43)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 94
        Me.Label16.Text = "木"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(206, 43)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 93
        Me.Label15.Text = "水"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(183, 43)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = "火"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(160, 43)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = "月"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(137, 43)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "日"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(78, 179)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 12)
        Me.Label11.TabIndex = 89
        Me.Label11.Text = "第５週"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(78, 157)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 12)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "第４週"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(78, 137)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 12)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "第３週"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(78, 117)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 12)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "第２週"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(78, 97)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 12)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "第１週"
        '
        'CheckBox_Sat5
        '
        Me.CheckBox_Sat5.AutoSize = True
        Me.CheckBox_Sat5.Location = New System.Drawing.Point(277, 177)
        Me.CheckBox_Sat5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat5.Name = "CheckBox_Sat5"
        Me.CheckBox_Sat5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat5.TabIndex = 64
        Me.CheckBox_Sat5.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri5
        '
        Me.CheckBox_Fri5.AutoSize = True
        Me.CheckBox_Fri5.Location = New System.Drawing.Point(254, 177)
        Me.CheckBox_Fri5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri5.Name = "CheckBox_Fri5"
        Me.CheckBox_Fri5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri5.TabIndex = 58
        Me.CheckBox_Fri5.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu5
        '
        Me.CheckBox_Thu5.AutoSize = True
        Me.CheckBox_Thu5.Location = New System.Drawing.Point(231, 177)
        Me.CheckBox_Thu5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu5.Name = "CheckBox_Thu5"
        Me.CheckBox_Thu5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu5.TabIndex = 52
        Me.CheckBox_Thu5.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed5
        '
        Me.CheckBox_Wed5.AutoSize = True
        Me.CheckBox_Wed5.Location = New System.Drawing.Point(208, 177)
        Me.CheckBox_Wed5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed5.Name = "CheckBox_Wed5"
        Me.CheckBox_Wed5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed5.TabIndex = 46
        Me.CheckBox_Wed5.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue5
        '
        Me.CheckBox_Tue5.AutoSize = True
        Me.CheckBox_Tue5.Location = New System.Drawing.Point(185, 177)
        Me.CheckBox_Tue5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue5.Name = "CheckBox_Tue5"
        Me.CheckBox_Tue5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue5.TabIndex = 40
        Me.CheckBox_Tue5.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon5
        '
        Me.CheckBox_Mon5.AutoSize = True
        Me.CheckBox_Mon5.Location = New System.Drawing.Point(162, 177)
        Me.CheckBox_Mon5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon5.Name = "CheckBox_Mon5"
        Me.CheckBox_Mon5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon5.TabIndex = 34
        Me.CheckBox_Mon5.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun5
        '
        Me.CheckBox_Sun5.AutoSize = True
        Me.CheckBox_Sun5.Location = New System.Drawing.Point(139, 177)
        Me.CheckBox_Sun5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun5.Name = "CheckBox_Sun5"
        Me.CheckBox_Sun5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun5.TabIndex = 28
        Me.CheckBox_Sun5.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(78, 77)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "毎週"
        '
        'CheckBox_Sat4
        '
        Me.CheckBox_Sat4.AutoSize = True
        Me.CheckBox_Sat4.Location = New System.Drawing.Point(277, 157)
        Me.CheckBox_Sat4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat4.Name = "CheckBox_Sat4"
        Me.CheckBox_Sat4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat4.TabIndex = 63
        Me.CheckBox_Sat4.UseVisualStyleBackColor = True
        '
        'CheckBox_Sat3
        '
        Me.CheckBox_Sat3.AutoSize = True
        Me.CheckBox_Sat3.Location = New System.Drawing.Point(277, 137)
        Me.CheckBox_Sat3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat3.Name = "CheckBox_Sat3"
        Me.CheckBox_Sat3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat3.TabIndex = 62
        Me.CheckBox_Sat3.UseVisualStyleBackColor = True
        '
        'CheckBox_Sat2
        '
        Me.CheckBox_Sat2.AutoSize = True
        Me.CheckBox_Sat2.Location = New System.Drawing.Point(277, 117)
        Me.CheckBox_Sat2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat2.Name = "CheckBox_Sat2"
        Me.CheckBox_Sat2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat2.TabIndex = 61
        Me.CheckBox_Sat2.UseVisualStyleBackColor = True
        '
        'CheckBox_Sat1
        '
        Me.CheckBox_Sat1.AutoSize = True
        Me.CheckBox_Sat1.Location = New System.Drawing.Point(277, 97)
        Me.CheckBox_Sat1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat1.Name = "CheckBox_Sat1"
        Me.CheckBox_Sat1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat1.TabIndex = 60
        Me.CheckBox_Sat1.UseVisualStyleBackColor = True
        '
        'CheckBox_Sat0
        '
        Me.CheckBox_Sat0.AutoSize = True
        Me.CheckBox_Sat0.Location = New System.Drawing.Point(277, 77)
        Me.CheckBox_Sat0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sat0.Name = "CheckBox_Sat0"
        Me.CheckBox_Sat0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sat0.TabIndex = 59
        Me.CheckBox_Sat0.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri4
        '
        Me.CheckBox_Fri4.AutoSize = True
        Me.CheckBox_Fri4.Location = New System.Drawing.Point(254, 157)
        Me.CheckBox_Fri4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri4.Name = "CheckBox_Fri4"
        Me.CheckBox_Fri4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri4.TabIndex = 57
        Me.CheckBox_Fri4.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri3
        '
        Me.CheckBox_Fri3.AutoSize = True
        Me.CheckBox_Fri3.Location = New System.Drawing.Point(254, 137)
        Me.CheckBox_Fri3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri3.Name = "CheckBox_Fri3"
        Me.CheckBox_Fri3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri3.TabIndex = 56
        Me.CheckBox_Fri3.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri2
        '
        Me.CheckBox_Fri2.AutoSize = True
        Me.CheckBox_Fri2.Location = New System.Drawing.Point(254, 117)
        Me.CheckBox_Fri2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri2.Name = "CheckBox_Fri2"
        Me.CheckBox_Fri2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri2.TabIndex = 55
        Me.CheckBox_Fri2.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri1
        '
        Me.CheckBox_Fri1.AutoSize = True
        Me.CheckBox_Fri1.Location = New System.Drawing.Point(254, 97)
        Me.CheckBox_Fri1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri1.Name = "CheckBox_Fri1"
        Me.CheckBox_Fri1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri1.TabIndex = 54
        Me.CheckBox_Fri1.UseVisualStyleBackColor = True
        '
        'CheckBox_Fri0
        '
        Me.CheckBox_Fri0.AutoSize = True
        Me.CheckBox_Fri0.Location = New System.Drawing.Point(254, 77)
        Me.CheckBox_Fri0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Fri0.Name = "CheckBox_Fri0"
        Me.CheckBox_Fri0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Fri0.TabIndex = 53
        Me.CheckBox_Fri0.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu4
        '
        Me.CheckBox_Thu4.AutoSize = True
        Me.CheckBox_Thu4.Location = New System.Drawing.Point(231, 157)
        Me.CheckBox_Thu4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu4.Name = "CheckBox_Thu4"
        Me.CheckBox_Thu4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu4.TabIndex = 51
        Me.CheckBox_Thu4.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu3
        '
        Me.CheckBox_Thu3.AutoSize = True
        Me.CheckBox_Thu3.Location = New System.Drawing.Point(231, 137)
        Me.CheckBox_Thu3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu3.Name = "CheckBox_Thu3"
        Me.CheckBox_Thu3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu3.TabIndex = 50
        Me.CheckBox_Thu3.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu2
        '
        Me.CheckBox_Thu2.AutoSize = True
        Me.CheckBox_Thu2.Location = New System.Drawing.Point(231, 117)
        Me.CheckBox_Thu2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu2.Name = "CheckBox_Thu2"
        Me.CheckBox_Thu2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu2.TabIndex = 49
        Me.CheckBox_Thu2.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu1
        '
        Me.CheckBox_Thu1.AutoSize = True
        Me.CheckBox_Thu1.Location = New System.Drawing.Point(231, 97)
        Me.CheckBox_Thu1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu1.Name = "CheckBox_Thu1"
        Me.CheckBox_Thu1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu1.TabIndex = 48
        Me.CheckBox_Thu1.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu0
        '
        Me.CheckBox_Thu0.AutoSize = True
        Me.CheckBox_Thu0.Location = New System.Drawing.Point(231, 77)
        Me.CheckBox_Thu0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Thu0.Name = "CheckBox_Thu0"
        Me.CheckBox_Thu0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Thu0.TabIndex = 47
        Me.CheckBox_Thu0.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed4
        '
        Me.CheckBox_Wed4.AutoSize = True
        Me.CheckBox_Wed4.Location = New System.Drawing.Point(208, 157)
        Me.CheckBox_Wed4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed4.Name = "CheckBox_Wed4"
        Me.CheckBox_Wed4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed4.TabIndex = 45
        Me.CheckBox_Wed4.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed3
        '
        Me.CheckBox_Wed3.AutoSize = True
        Me.CheckBox_Wed3.Location = New System.Drawing.Point(208, 137)
        Me.CheckBox_Wed3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed3.Name = "CheckBox_Wed3"
        Me.CheckBox_Wed3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed3.TabIndex = 44
        Me.CheckBox_Wed3.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed2
        '
        Me.CheckBox_Wed2.AutoSize = True
        Me.CheckBox_Wed2.Location = New System.Drawing.Point(208, 117)
        Me.CheckBox_Wed2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed2.Name = "CheckBox_Wed2"
        Me.CheckBox_Wed2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed2.TabIndex = 43
        Me.CheckBox_Wed2.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed1
        '
        Me.CheckBox_Wed1.AutoSize = True
        Me.CheckBox_Wed1.Location = New System.Drawing.Point(208, 97)
        Me.CheckBox_Wed1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed1.Name = "CheckBox_Wed1"
        Me.CheckBox_Wed1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed1.TabIndex = 42
        Me.CheckBox_Wed1.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed0
        '
        Me.CheckBox_Wed0.AutoSize = True
        Me.CheckBox_Wed0.Location = New System.Drawing.Point(208, 77)
        Me.CheckBox_Wed0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Wed0.Name = "CheckBox_Wed0"
        Me.CheckBox_Wed0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Wed0.TabIndex = 41
        Me.CheckBox_Wed0.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue4
        '
        Me.CheckBox_Tue4.AutoSize = True
        Me.CheckBox_Tue4.Location = New System.Drawing.Point(185, 157)
        Me.CheckBox_Tue4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue4.Name = "CheckBox_Tue4"
        Me.CheckBox_Tue4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue4.TabIndex = 39
        Me.CheckBox_Tue4.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue3
        '
        Me.CheckBox_Tue3.AutoSize = True
        Me.CheckBox_Tue3.Location = New System.Drawing.Point(185, 137)
        Me.CheckBox_Tue3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue3.Name = "CheckBox_Tue3"
        Me.CheckBox_Tue3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue3.TabIndex = 38
        Me.CheckBox_Tue3.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue2
        '
        Me.CheckBox_Tue2.AutoSize = True
        Me.CheckBox_Tue2.Location = New System.Drawing.Point(185, 117)
        Me.CheckBox_Tue2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue2.Name = "CheckBox_Tue2"
        Me.CheckBox_Tue2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue2.TabIndex = 37
        Me.CheckBox_Tue2.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue1
        '
        Me.CheckBox_Tue1.AutoSize = True
        Me.CheckBox_Tue1.Location = New System.Drawing.Point(185, 97)
        Me.CheckBox_Tue1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue1.Name = "CheckBox_Tue1"
        Me.CheckBox_Tue1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue1.TabIndex = 36
        Me.CheckBox_Tue1.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue0
        '
        Me.CheckBox_Tue0.AutoSize = True
        Me.CheckBox_Tue0.Location = New System.Drawing.Point(185, 77)
        Me.CheckBox_Tue0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Tue0.Name = "CheckBox_Tue0"
        Me.CheckBox_Tue0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Tue0.TabIndex = 35
        Me.CheckBox_Tue0.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon4
        '
        Me.CheckBox_Mon4.AutoSize = True
        Me.CheckBox_Mon4.Location = New System.Drawing.Point(162, 157)
        Me.CheckBox_Mon4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon4.Name = "CheckBox_Mon4"
        Me.CheckBox_Mon4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon4.TabIndex = 33
        Me.CheckBox_Mon4.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon3
        '
        Me.CheckBox_Mon3.AutoSize = True
        Me.CheckBox_Mon3.Location = New System.Drawing.Point(162, 137)
        Me.CheckBox_Mon3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon3.Name = "CheckBox_Mon3"
        Me.CheckBox_Mon3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon3.TabIndex = 32
        Me.CheckBox_Mon3.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon2
        '
        Me.CheckBox_Mon2.AutoSize = True
        Me.CheckBox_Mon2.Location = New System.Drawing.Point(162, 117)
        Me.CheckBox_Mon2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon2.Name = "CheckBox_Mon2"
        Me.CheckBox_Mon2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon2.TabIndex = 31
        Me.CheckBox_Mon2.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon1
        '
        Me.CheckBox_Mon1.AutoSize = True
        Me.CheckBox_Mon1.Location = New System.Drawing.Point(162, 97)
        Me.CheckBox_Mon1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon1.Name = "CheckBox_Mon1"
        Me.CheckBox_Mon1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon1.TabIndex = 30
        Me.CheckBox_Mon1.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon0
        '
        Me.CheckBox_Mon0.AutoSize = True
        Me.CheckBox_Mon0.Location = New System.Drawing.Point(162, 77)
        Me.CheckBox_Mon0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Mon0.Name = "CheckBox_Mon0"
        Me.CheckBox_Mon0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Mon0.TabIndex = 29
        Me.CheckBox_Mon0.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun4
        '
        Me.CheckBox_Sun4.AutoSize = True
        Me.CheckBox_Sun4.Location = New System.Drawing.Point(139, 157)
        Me.CheckBox_Sun4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun4.Name = "CheckBox_Sun4"
        Me.CheckBox_Sun4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun4.TabIndex = 27
        Me.CheckBox_Sun4.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun3
        '
        Me.CheckBox_Sun3.AutoSize = True
        Me.CheckBox_Sun3.Location = New System.Drawing.Point(139, 137)
        Me.CheckBox_Sun3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun3.Name = "CheckBox_Sun3"
        Me.CheckBox_Sun3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun3.TabIndex = 26
        Me.CheckBox_Sun3.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun2
        '
        Me.CheckBox_Sun2.AutoSize = True
        Me.CheckBox_Sun2.Location = New System.Drawing.Point(139, 117)
        Me.CheckBox_Sun2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun2.Name = "CheckBox_Sun2"
        Me.CheckBox_Sun2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun2.TabIndex = 25
        Me.CheckBox_Sun2.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun1
        '
        Me.CheckBox_Sun1.AutoSize = True
        Me.CheckBox_Sun1.Location = New System.Drawing.Point(139, 97)
        Me.CheckBox_Sun1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun1.Name = "CheckBox_Sun1"
        Me.CheckBox_Sun1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun1.TabIndex = 24
        Me.CheckBox_Sun1.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun0
        '
        Me.CheckBox_Sun0.AutoSize = True
        Me.CheckBox_Sun0.Location = New System.Drawing.Point(139, 77)
        Me.CheckBox_Sun0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Sun0.Name = "CheckBox_Sun0"
        Me.CheckBox_Sun0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Sun0.TabIndex = 23
        Me.CheckBox_Sun0.UseVisualStyleBackColor = True
        '
        'CheckBox_M12
        '
        Me.CheckBox_M12.AutoSize = True
        Me.CheckBox_M12.Location = New System.Drawing.Point(20, 205)
        Me.CheckBox_M12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M12.Name = "CheckBox_M12"
        Me.CheckBox_M12.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox_M12.TabIndex = 22
        Me.CheckBox_M12.Text = "12月"
        Me.CheckBox_M12.UseVisualStyleBackColor = True
        '
        'CheckBox_M11
        '
        Me.CheckBox_M11.AutoSize = True
        Me.CheckBox_M11.Location = New System.Drawing.Point(20, 189)
        Me.CheckBox_M11.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M11.Name = "CheckBox_M11"
        Me.CheckBox_M11.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox_M11.TabIndex = 21
        Me.CheckBox_M11.Text = "11月"
        Me.CheckBox_M11.UseVisualStyleBackColor = True
        '
        'CheckBox_M10
        '
        Me.CheckBox_M10.AutoSize = True
        Me.CheckBox_M10.Location = New System.Drawing.Point(20, 175)
        Me.CheckBox_M10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M10.Name = "CheckBox_M10"
        Me.CheckBox_M10.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox_M10.TabIndex = 20
        Me.CheckBox_M10.Text = "10月"
        Me.CheckBox_M10.UseVisualStyleBackColor = True
        '
        'CheckBox_M9
        '
        Me.CheckBox_M9.AutoSize = True
        Me.CheckBox_M9.Location = New System.Drawing.Point(20, 160)
        Me.CheckBox_M9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M9.Name = "CheckBox_M9"
        Me.CheckBox_M9.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M9.TabIndex = 19
        Me.CheckBox_M9.Text = "９月"
        Me.CheckBox_M9.UseVisualStyleBackColor = True
        '
        'CheckBox_M8
        '
        Me.CheckBox_M8.AutoSize = True
        Me.CheckBox_M8.Location = New System.Drawing.Point(20, 145)
        Me.CheckBox_M8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M8.Name = "CheckBox_M8"
        Me.CheckBox_M8.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M8.TabIndex = 18
        Me.CheckBox_M8.Text = "８月"
        Me.CheckBox_M8.UseVisualStyleBackColor = True
        '
        'CheckBox_M7
        '
        Me.CheckBox_M7.AutoSize = True
        Me.CheckBox_M7.Location = New System.Drawing.Point(20, 131)
        Me.CheckBox_M7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M7.Name = "CheckBox_M7"
        Me.CheckBox_M7.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M7.TabIndex = 17
        Me.CheckBox_M7.Text = "７月"
        Me.CheckBox_M7.UseVisualStyleBackColor = True
        '
        'CheckBox_M6
        '
        Me.CheckBox_M6.AutoSize = True
        Me.CheckBox_M6.Location = New System.Drawing.Point(20, 115)
        Me.CheckBox_M6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M6.Name = "CheckBox_M6"
        Me.CheckBox_M6.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M6.TabIndex = 16
        Me.CheckBox_M6.Text = "６月"
        Me.CheckBox_M6.UseVisualStyleBackColor = True
        '
        'CheckBox_M5
        '
        Me.CheckBox_M5.AutoSize = True
        Me.CheckBox_M5.Location = New System.Drawing.Point(20, 100)
        Me.CheckBox_M5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M5.Name = "CheckBox_M5"
        Me.CheckBox_M5.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M5.TabIndex = 15
        Me.CheckBox_M5.Text = "５月"
        Me.CheckBox_M5.UseVisualStyleBackColor = True
        '
        'CheckBox_M4
        '
        Me.CheckBox_M4.AutoSize = True
        Me.CheckBox_M4.Location = New System.Drawing.Point(20, 85)
        Me.CheckBox_M4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M4.Name = "CheckBox_M4"
        Me.CheckBox_M4.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M4.TabIndex = 14
        Me.CheckBox_M4.Text = "４月"
        Me.CheckBox_M4.UseVisualStyleBackColor = True
        '
        'CheckBox_M3
        '
        Me.CheckBox_M3.AutoSize = True
        Me.CheckBox_M3.Location = New System.Drawing.Point(20, 69)
        Me.CheckBox_M3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M3.Name = "CheckBox_M3"
        Me.CheckBox_M3.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M3.TabIndex = 13
        Me.CheckBox_M3.Text = "３月"
        Me.CheckBox_M3.UseVisualStyleBackColor = True
        '
        'CheckBox_M2
        '
        Me.CheckBox_M2.AutoSize = True
        Me.CheckBox_M2.Location = New System.Drawing.Point(20, 55)
        Me.CheckBox_M2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M2.Name = "CheckBox_M2"
        Me.CheckBox_M2.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M2.TabIndex = 12
        Me.CheckBox_M2.Text = "２月"
        Me.CheckBox_M2.UseVisualStyleBackColor = True
        '
        'CheckBox_M1
        '
        Me.CheckBox_M1.AutoSize = True
        Me.CheckBox_M1.Location = New System.Drawing.Point(20, 40)
        Me.CheckBox_M1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M1.Name = "CheckBox_M1"
        Me.CheckBox_M1.Size = New System.Drawing.Size(44, 16)
        Me.CheckBox_M1.TabIndex = 11
        Me.CheckBox_M1.Text = "１月"
        Me.CheckBox_M1.UseVisualStyleBackColor = True
        '
        'CheckBox_M0
        '
        Me.CheckBox_M0.AutoSize = True
        Me.CheckBox_M0.Location = New System.Drawing.Point(20, 25)
        Me.CheckBox_M0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_M0.Name = "CheckBox_M0"
        Me.CheckBox_M0.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox_M0.TabIndex = 10
        Me.CheckBox_M0.Text = "毎月"
        Me.CheckBox_M0.UseVisualStyleBackColor = True
        '
        'CheckBox_Week
        '
        Me.CheckBox_Week.AutoSize = True
        Me.CheckBox_Week.Location = New System.Drawing.Point(6, 3)
        Me.CheckBox_Week.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Week.Name = "CheckBox_Week"
        Me.CheckBox_Week.Size = New System.Drawing.Size(96, 16)
        Me.CheckBox_Week.TabIndex = 9
        Me.CheckBox_Week.Text = "第何曜日設定"
        Me.CheckBox_Week.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ComboBox_ARepeat)
        Me.Panel2.Controls.Add(Me.TextBox_ARepeat)
        Me.Panel2.Controls.Add(Me.CheckBox_ARepeat)
        Me.Panel2.Location = New System.Drawing.Point(2, 25)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(160, 63)
        Me.Panel2.TabIndex = 99
        '
        'ComboBox_ARepeat
        '
        Me.ComboBox_ARepeat.FormattingEnabled = True
        Me.ComboBox_ARepeat.Location = New System.Drawing.Point(44, 27)
        Me.ComboBox_ARepeat.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ComboBox_ARepeat.Name = "ComboBox_ARepeat"
        Me.ComboBox_ARepeat.Size = New System.Drawing.Size(102, 20)
        Me.ComboBox_ARepeat.TabIndex = 8
        Me.ComboBox_ARepeat.Text = "日ごとにくり返し"
        '
        'TextBox_ARepeat
        '
        Me.TextBox_ARepeat.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox_ARepeat.Location = New System.Drawing.Point(2, 27)
        Me.TextBox_ARepeat.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_ARepeat.Name = "TextBox_ARepeat"
        Me.TextBox_ARepeat.Size = New System.Drawing.Size(36, 19)
        Me.TextBox_ARepeat.TabIndex = 7
        Me.TextBox_ARepeat.Text = "1"
        Me.TextBox_ARepeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox_ARepeat
        '
        Me.CheckBox_ARepeat.AutoSize = True
        Me.CheckBox_ARepeat.Location = New System.Drawing.Point(2, 3)
        Me.CheckBox_ARepeat.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_ARepeat.Name = "CheckBox_ARepeat"
        Me.CheckBox_ARepeat.Size = New System.Drawing.Size(59, 16)
        Me.CheckBox_ARepeat.TabIndex = 6
        Me.CheckBox_ARepeat.Text = "くり返し"
        Me.CheckBox_ARepeat.UseVisualStyleBackColor = True
        '
        'DateTimePicker_Repeat
        '
        Me.DateTimePicker_Repeat.Location = New System.Drawing.Point(306, 1)
        Me.DateTimePicker_Repeat.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DateTimePicker_Repeat.Name = "DateTimePicker_Repeat"
        Me.DateTimePicker_Repeat.Size = New System.Drawing.Size(144, 19)
        Me.DateTimePicker_Repeat.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(103, 4)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 12)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "くり返し期間　2010年03月25日（日）　～　"
        '
        'CheckBox_Repeat
        '
        Me.CheckBox_Repeat.AutoSize = True
        Me.CheckBox_Repeat.Location = New System.Drawing.Point(2, 3)
        Me.CheckBox_Repeat.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Repeat.Name = "CheckBox_Repeat"
        Me.CheckBox_Repeat.Size = New System.Drawing.Size(83, 16)
        Me.CheckBox_Repeat.TabIndex = 4
        Me.CheckBox_Repeat.Text = "くり返し設定"
        Me.CheckBox_Repeat.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Delete.Location = New System.Drawing.Point(602, 371)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(66, 21)
        Me.Button_Delete.TabIndex = 3
        Me.Button_Delete.Text = "削除"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Cancel.Location = New System.Drawing.Point(602, 411)
        Me.Button_Cancel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(66, 21)
        Me.Button_Cancel.TabIndex = 2
        Me.Button_Cancel.Text = "キャンセル"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_OK.Location = New System.Drawing.Point(530, 411)
        Me.Button_OK.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(66, 21)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'PictureBox_Cal
        '
        Me.PictureBox_Cal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Cal.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox_Cal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_Cal.Name = "PictureBox_Cal"
        Me.PictureBox_Cal.Size = New System.Drawing.Size(135, 127)
        Me.PictureBox_Cal.TabIndex = 58
        Me.PictureBox_Cal.TabStop = False
        '
        'CheckBox_ToDo_Shift
        '
        Me.CheckBox_ToDo_Shift.AutoSize = True
        Me.CheckBox_ToDo_Shift.Location = New System.Drawing.Point(248, 134)
        Me.CheckBox_ToDo_Shift.Name = "CheckBox_ToDo_Shift"
        Me.CheckBox_ToDo_Shift.Size = New System.Drawing.Size(254, 16)
        Me.CheckBox_ToDo_Shift.TabIndex = 66
        Me.CheckBox_ToDo_Shift.Text = "チェックされていないToDoを翌日以降に自動繰越"
        Me.CheckBox_ToDo_Shift.UseVisualStyleBackColor = True
        '
        'Panel_UpdateDate
        '
        Me.Panel_UpdateDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel_UpdateDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_UpdateDate.Controls.Add(Me.Label1)
        Me.Panel_UpdateDate.Controls.Add(Me.CheckBox_Updatemethod)
        Me.Panel_UpdateDate.Controls.Add(Me.DateTimePicker_UpdateDate)
        Me.Panel_UpdateDate.Location = New System.Drawing.Point(515, 307)
        Me.Panel_UpdateDate.Name = "Panel_UpdateDate"
        Me.Panel_UpdateDate.Size = New System.Drawing.Size(166, 49)
        Me.Panel_UpdateDate.TabIndex = 101
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 12)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "以降だけを上書、削除する"
        '
        'CheckBox_Updatemethod
        '
        Me.CheckBox_Updatemethod.AutoSize = True
        Me.CheckBox_Updatemethod.Location = New System.Drawing.Point(3, 6)
        Me.CheckBox_Updatemethod.Name = "CheckBox_Updatemethod"
        Me.CheckBox_Updatemethod.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Updatemethod.TabIndex = 64
        Me.CheckBox_Updatemethod.UseVisualStyleBackColor = True
        '
        'DateTimePicker_UpdateDate
        '
        Me.DateTimePicker_UpdateDate.Location = New System.Drawing.Point(19, 3)
        Me.DateTimePicker_UpdateDate.Name = "DateTimePicker_UpdateDate"
        Me.DateTimePicker_UpdateDate.Size = New System.Drawing.Size(144, 19)
        Me.DateTimePicker_UpdateDate.TabIndex = 65
        '
        'ComboBox_Priority
        '
        Me.ComboBox_Priority.FormattingEnabled = True
        Me.ComboBox_Priority.Location = New System.Drawing.Point(192, 80)
        Me.ComboBox_Priority.Name = "ComboBox_Priority"
        Me.ComboBox_Priority.Size = New System.Drawing.Size(50, 20)
        Me.ComboBox_Priority.TabIndex = 65
        Me.ComboBox_Priority.Text = "なし"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(145, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "優先度"
        '
        'Dialog_EditToDo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(684, 442)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox_Priority)
        Me.Controls.Add(Me.Panel_UpdateDate)
        Me.Controls.Add(Me.CheckBox_ToDo_Shift)
        Me.Controls.Add(Me.PictureBox_Cal)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.PictureBox_Color)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox_Memo)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_EditToDo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ＴｏＤｏの設定"
        CType(Me.PictureBox_Color, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_UpdateDate.ResumeLayout(False)
        Me.Panel_UpdateDate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
