<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Fusen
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

    'メモ:  以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新規ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.複製ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全付箋前面表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全付箋の整列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全付箋を非表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メイン画面ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.スケジュールビューアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ＴｏＤｏビューアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ホームページToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button_Finish = New System.Windows.Forms.Button
        Me.PictureBox_Marker1 = New System.Windows.Forms.PictureBox
        Me.PictureBox_Marker2 = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox_Marker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Marker2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規ToolStripMenuItem, Me.複製ToolStripMenuItem, Me.編集ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.全付箋前面表示ToolStripMenuItem, Me.全付箋の整列ToolStripMenuItem, Me.全付箋を非表示ToolStripMenuItem, Me.メイン画面ToolStripMenuItem, Me.スケジュールビューアToolStripMenuItem, Me.ＴｏＤｏビューアToolStripMenuItem, Me.ヘルプToolStripMenuItem, Me.ホームページToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(162, 290)
        '
        '新規ToolStripMenuItem
        '
        Me.新規ToolStripMenuItem.Name = "新規ToolStripMenuItem"
        Me.新規ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.新規ToolStripMenuItem.Text = "新規"
        '
        '複製ToolStripMenuItem
        '
        Me.複製ToolStripMenuItem.Name = "複製ToolStripMenuItem"
        Me.複製ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.複製ToolStripMenuItem.Text = "複製"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.削除ToolStripMenuItem.Text = "削除"
        '
        '全付箋前面表示ToolStripMenuItem
        '
        Me.全付箋前面表示ToolStripMenuItem.Name = "全付箋前面表示ToolStripMenuItem"
        Me.全付箋前面表示ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.全付箋前面表示ToolStripMenuItem.Text = "全付箋前面表示"
        '
        '全付箋の整列ToolStripMenuItem
        '
        Me.全付箋の整列ToolStripMenuItem.Name = "全付箋の整列ToolStripMenuItem"
        Me.全付箋の整列ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.全付箋の整列ToolStripMenuItem.Text = "全付箋の整列"
        '
        '全付箋を非表示ToolStripMenuItem
        '
        Me.全付箋を非表示ToolStripMenuItem.Name = "全付箋を非表示ToolStripMenuItem"
        Me.全付箋を非表示ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.全付箋を非表示ToolStripMenuItem.Text = "全付箋を非表示"
        '
        'メイン画面ToolStripMenuItem
        '
        Me.メイン画面ToolStripMenuItem.Name = "メイン画面ToolStripMenuItem"
        Me.メイン画面ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.メイン画面ToolStripMenuItem.Text = "メイン画面"
        '
        'スケジュールビューアToolStripMenuItem
        '
        Me.スケジュールビューアToolStripMenuItem.Name = "スケジュールビューアToolStripMenuItem"
        Me.スケジュールビューアToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.スケジュールビューアToolStripMenuItem.Text = "スケジュールビューア"
        '
        'ＴｏＤｏビューアToolStripMenuItem
        '
        Me.ＴｏＤｏビューアToolStripMenuItem.Name = "ＴｏＤｏビューアToolStripMenuItem"
        Me.ＴｏＤｏビューアToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ＴｏＤｏビューアToolStripMenuItem.Text = "ＴｏＤｏビューア"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ"
        '
        'ホームページToolStripMenuItem
        '
        Me.ホームページToolStripMenuItem.Name = "ホームページToolStripMenuItem"
        Me.ホームページToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ホームページToolStripMenuItem.Text = "ホームページ"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(2, 20)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(196, 77)
        Me.Panel1.TabIndex = 12
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(184, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(12, 77)
        Me.VScrollBar1.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(196, 77)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Location = New System.Drawing.Point(2, 20)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 77)
        Me.Panel2.TabIndex = 13
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(196, 77)
        Me.TextBox1.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(14, 1)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(158, 19)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Visible = False
        '
        'Button_Finish
        '
        Me.Button_Finish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Finish.Location = New System.Drawing.Point(110, 0)
        Me.Button_Finish.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Finish.Name = "Button_Finish"
        Me.Button_Finish.Size = New System.Drawing.Size(86, 20)
        Me.Button_Finish.TabIndex = 0
        Me.Button_Finish.Text = "位置設定終了"
        Me.Button_Finish.UseVisualStyleBackColor = True
        Me.Button_Finish.Visible = False
        '
        'PictureBox_Marker1
        '
        Me.PictureBox_Marker1.BackColor = System.Drawing.Color.White
        Me.PictureBox_Marker1.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox_Marker1.Name = "PictureBox_Marker1"
        Me.PictureBox_Marker1.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox_Marker1.TabIndex = 14
        Me.PictureBox_Marker1.TabStop = False
        '
        'PictureBox_Marker2
        '
        Me.PictureBox_Marker2.BackColor = System.Drawing.Color.Red
        Me.PictureBox_Marker2.Location = New System.Drawing.Point(4, 6)
        Me.PictureBox_Marker2.Name = "PictureBox_Marker2"
        Me.PictureBox_Marker2.Size = New System.Drawing.Size(8, 8)
        Me.PictureBox_Marker2.TabIndex = 15
        Me.PictureBox_Marker2.TabStop = False
        '
        'Form_Fusen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(200, 100)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox_Marker2)
        Me.Controls.Add(Me.PictureBox_Marker1)
        Me.Controls.Add(Me.Button_Finish)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MinimumSize = New System.Drawing.Size(120, 21)
        Me.Name = "Form_Fusen"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "Form_Fusen"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox_Marker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Marker2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 新規ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 複製ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メイン画面ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button_Finish As System.Windows.Forms.Button
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全付箋前面表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全付箋の整列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents スケジュールビューアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ＴｏＤｏビューアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ホームページToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全付箋を非表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox_Marker1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Marker2 As System.Windows.Forms.PictureBox
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
