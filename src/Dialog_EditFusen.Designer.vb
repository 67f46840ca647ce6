<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_EditFusen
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_Title = New System.Windows.Forms.TextBox()
        Me.TextBox_Memo = New System.Windows.Forms.TextBox()
        Me.PictureBox_Color = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Opacity = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_Brink = New System.Windows.Forms.CheckBox()
        Me.CheckBox_TopMost = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(234, 252)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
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
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "タイトル"
        '
        'TextBox_Title
        '
        Me.TextBox_Title.Location = New System.Drawing.Point(70, 12)
        Me.TextBox_Title.Name = "TextBox_Title"
        Me.TextBox_Title.Size = New System.Drawing.Size(310, 19)
        Me.TextBox_Title.TabIndex = 0
        '
        'TextBox_Memo
        '
        Me.TextBox_Memo.Location = New System.Drawing.Point(12, 40)
        Me.TextBox_Memo.Multiline = True
        Me.TextBox_Memo.Name = "TextBox_Memo"
        Me.TextBox_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Memo.Size = New System.Drawing.Size(368, 140)
        Me.TextBox_Memo.TabIndex = 1
        '
        'PictureBox_Color
        '
        Me.PictureBox_Color.BackColor = System.Drawing.Color.White
        Me.PictureBox_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Color.Location = New System.Drawing.Point(12, 190)
        Me.PictureBox_Color.Name = "PictureBox_Color"
        Me.PictureBox_Color.Size = New System.Drawing.Size(204, 50)
        Me.PictureBox_Color.TabIndex = 8
        Me.PictureBox_Color.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(230, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "透明度"
        '
        'NumericUpDown_Opacity
        '
        Me.NumericUpDown_Opacity.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_Opacity.Location = New System.Drawing.Point(290, 190)
        Me.NumericUpDown_Opacity.Name = "NumericUpDown_Opacity"
        Me.NumericUpDown_Opacity.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown_Opacity.TabIndex = 2
        '
        'CheckBox_Brink
        '
        Me.CheckBox_Brink.AutoSize = True
        Me.CheckBox_Brink.Location = New System.Drawing.Point(230, 221)
        Me.CheckBox_Brink.Name = "CheckBox_Brink"
        Me.CheckBox_Brink.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox_Brink.TabIndex = 3
        Me.CheckBox_Brink.Text = "点滅"
        Me.CheckBox_Brink.UseVisualStyleBackColor = True
        '
        'CheckBox_TopMost
        '
        Me.CheckBox_TopMost.AutoSize = True
        Me.CheckBox_TopMost.Location = New System.Drawing.Point(290, 221)
        Me.CheckBox_TopMost.Name = "CheckBox_TopMost"
        Me.CheckBox_TopMost.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox_TopMost.TabIndex = 4
        Me.CheckBox_TopMost.Text = "前面表示"
        Me.CheckBox_TopMost.UseVisualStyleBackColor = True
        '
        'Dialog_EditFusen
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(392, 288)
        Me.Controls.Add(Me.CheckBox_TopMost)
        Me.Controls.Add(Me.CheckBox_Brink)
        Me.Controls.Add(Me.NumericUpDown_Opacity)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox_Color)
        Me.Controls.Add(Me.TextBox_Memo)
        Me.Controls.Add(Me.TextBox_Title)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_EditFusen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "付箋の編集"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox_Color, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Title As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Memo As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox_Color As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Opacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_Brink As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_TopMost As System.Windows.Forms.CheckBox
End Class
