<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ToDo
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
        Me.components = New System.ComponentModel.Container
        Me.Button_DateDown = New System.Windows.Forms.Button
        Me.Button_DateUp = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.先頭へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.行上へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.末尾へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.新規ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.Button_Exit = New System.Windows.Forms.Button
        Me.CheckBox_Today = New System.Windows.Forms.CheckBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.同一優先度内で先頭へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.同一優先度内で１行上へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.同一優先度内で末尾へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.新規ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.編集ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Button_DateChange = New System.Windows.Forms.Button
        Me.PictureBox_Cal = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_DateDown
        '
        Me.Button_DateDown.Location = New System.Drawing.Point(1, 1)
        Me.Button_DateDown.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_DateDown.Name = "Button_DateDown"
        Me.Button_DateDown.Size = New System.Drawing.Size(18, 18)
        Me.Button_DateDown.TabIndex = 1
        Me.Button_DateDown.Text = "＜"
        Me.Button_DateDown.UseVisualStyleBackColor = True
        '
        'Button_DateUp
        '
        Me.Button_DateUp.Location = New System.Drawing.Point(119, 1)
        Me.Button_DateUp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_DateUp.Name = "Button_DateUp"
        Me.Button_DateUp.Size = New System.Drawing.Size(18, 18)
        Me.Button_DateUp.TabIndex = 3
        Me.Button_DateUp.Text = "＞"
        Me.Button_DateUp.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBox1.Location = New System.Drawing.Point(4, 20)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(175, 176)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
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
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(180, 20)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 176)
        Me.VScrollBar1.TabIndex = 6
        '
        'Button_Exit
        '
        Me.Button_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Exit.Location = New System.Drawing.Point(178, 1)
        Me.Button_Exit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(20, 19)
        Me.Button_Exit.TabIndex = 5
        Me.Button_Exit.Text = "X"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'CheckBox_Today
        '
        Me.CheckBox_Today.AutoSize = True
        Me.CheckBox_Today.Checked = True
        Me.CheckBox_Today.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Today.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.CheckBox_Today.Location = New System.Drawing.Point(138, 3)
        Me.CheckBox_Today.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_Today.Name = "CheckBox_Today"
        Me.CheckBox_Today.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Today.TabIndex = 4
        Me.CheckBox_Today.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.同一優先度内で先頭へ移動ToolStripMenuItem, Me.同一優先度内で１行上へ移動ToolStripMenuItem, Me.同一優先度内で末尾へ移動ToolStripMenuItem, Me.新規ToolStripMenuItem, Me.編集ToolStripMenuItem1})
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
        '新規ToolStripMenuItem
        '
        Me.新規ToolStripMenuItem.Name = "新規ToolStripMenuItem"
        Me.新規ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.新規ToolStripMenuItem.Text = "新規"
        '
        '編集ToolStripMenuItem1
        '
        Me.編集ToolStripMenuItem1.Name = "編集ToolStripMenuItem1"
        Me.編集ToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.編集ToolStripMenuItem1.Text = "編集"
        '
        'Button_DateChange
        '
        Me.Button_DateChange.Location = New System.Drawing.Point(102, 1)
        Me.Button_DateChange.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_DateChange.Name = "Button_DateChange"
        Me.Button_DateChange.Size = New System.Drawing.Size(18, 18)
        Me.Button_DateChange.TabIndex = 2
        Me.Button_DateChange.Text = "▼"
        Me.Button_DateChange.UseVisualStyleBackColor = True
        '
        'PictureBox_Cal
        '
        Me.PictureBox_Cal.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictureBox_Cal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Cal.Location = New System.Drawing.Point(22, 20)
        Me.PictureBox_Cal.Name = "PictureBox_Cal"
        Me.PictureBox_Cal.Size = New System.Drawing.Size(135, 127)
        Me.PictureBox_Cal.TabIndex = 14
        Me.PictureBox_Cal.TabStop = False
        Me.PictureBox_Cal.Visible = False
        '
        'Form_ToDo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(200, 200)
        Me.Controls.Add(Me.PictureBox_Cal)
        Me.Controls.Add(Me.Button_DateChange)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.CheckBox_Today)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button_DateUp)
        Me.Controls.Add(Me.Button_DateDown)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MinimumSize = New System.Drawing.Size(200, 150)
        Me.Name = "Form_ToDo"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "ToDo"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.PictureBox_Cal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_DateDown As System.Windows.Forms.Button
    Friend WithEvents Button_DateUp As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Today As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 先頭へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行上へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 末尾へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 同一優先度内で先頭へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 同一優先度内で１行上へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 同一優先度内で末尾へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_DateChange As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Cal As System.Windows.Forms.PictureBox
    Friend WithEvents 新規ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
