<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Schedule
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
        Me.components = New System.ComponentModel.Container()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox_Gr = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新規ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateTimePicker_Schedule = New System.Windows.Forms.DateTimePicker()
        Me.Button_DateUp = New System.Windows.Forms.Button()
        Me.Button_DateDown = New System.Windows.Forms.Button()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.CheckBox_AutoScroll = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox_Gr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Exit
        '
        Me.Button_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Exit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.Button_Exit.Location = New System.Drawing.Point(979, 1)
        Me.Button_Exit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(20, 19)
        Me.Button_Exit.TabIndex = 6
        Me.Button_Exit.Text = "X"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(934, 1)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 19)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "←→"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox_Gr
        '
        Me.PictureBox_Gr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Gr.BackColor = System.Drawing.Color.White
        Me.PictureBox_Gr.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBox_Gr.Location = New System.Drawing.Point(4, 20)
        Me.PictureBox_Gr.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_Gr.Name = "PictureBox_Gr"
        Me.PictureBox_Gr.Size = New System.Drawing.Size(992, 127)
        Me.PictureBox_Gr.TabIndex = 2
        Me.PictureBox_Gr.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規ToolStripMenuItem, Me.編集ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 48)
        '
        '新規ToolStripMenuItem
        '
        Me.新規ToolStripMenuItem.Name = "新規ToolStripMenuItem"
        Me.新規ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.新規ToolStripMenuItem.Text = "新規"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        'DateTimePicker_Schedule
        '
        Me.DateTimePicker_Schedule.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.DateTimePicker_Schedule.Location = New System.Drawing.Point(22, 1)
        Me.DateTimePicker_Schedule.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DateTimePicker_Schedule.Name = "DateTimePicker_Schedule"
        Me.DateTimePicker_Schedule.Size = New System.Drawing.Size(144, 19)
        Me.DateTimePicker_Schedule.TabIndex = 2
        '
        'Button_DateUp
        '
        Me.Button_DateUp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.Button_DateUp.Location = New System.Drawing.Point(167, 1)
        Me.Button_DateUp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_DateUp.Name = "Button_DateUp"
        Me.Button_DateUp.Size = New System.Drawing.Size(20, 19)
        Me.Button_DateUp.TabIndex = 3
        Me.Button_DateUp.Text = "＞"
        Me.Button_DateUp.UseVisualStyleBackColor = True
        '
        'Button_DateDown
        '
        Me.Button_DateDown.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.Button_DateDown.Location = New System.Drawing.Point(1, 1)
        Me.Button_DateDown.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_DateDown.Name = "Button_DateDown"
        Me.Button_DateDown.Size = New System.Drawing.Size(20, 19)
        Me.Button_DateDown.TabIndex = 1
        Me.Button_DateDown.Text = "＜"
        Me.Button_DateDown.UseVisualStyleBackColor = True
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(4, 131)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(992, 16)
        Me.HScrollBar1.TabIndex = 7
        '
        'CheckBox_AutoScroll
        '
        Me.CheckBox_AutoScroll.AutoSize = True
        Me.CheckBox_AutoScroll.Checked = True
        Me.CheckBox_AutoScroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AutoScroll.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.CheckBox_AutoScroll.Location = New System.Drawing.Point(191, 3)
        Me.CheckBox_AutoScroll.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CheckBox_AutoScroll.Name = "CheckBox_AutoScroll"
        Me.CheckBox_AutoScroll.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_AutoScroll.TabIndex = 4
        Me.CheckBox_AutoScroll.UseVisualStyleBackColor = True
        '
        'Form_Schedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 149)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.Button_DateDown)
        Me.Controls.Add(Me.Button_DateUp)
        Me.Controls.Add(Me.DateTimePicker_Schedule)
        Me.Controls.Add(Me.PictureBox_Gr)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.CheckBox_AutoScroll)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MinimumSize = New System.Drawing.Size(350, 60)
        Me.Name = "Form_Schedule"
        Me.Opacity = 0.0R
        Me.ShowInTaskbar = False
        Me.Text = "スケジュール"
        CType(Me.PictureBox_Gr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Gr As System.Windows.Forms.PictureBox
    Friend WithEvents DateTimePicker_Schedule As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button_DateUp As System.Windows.Forms.Button
    Friend WithEvents Button_DateDown As System.Windows.Forms.Button
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents CheckBox_AutoScroll As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 新規ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
