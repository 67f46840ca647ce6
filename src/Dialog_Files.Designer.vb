<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Files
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
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button_AutoBackUp = New System.Windows.Forms.Button
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Load = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox_Fusen_UnDelete = New System.Windows.Forms.CheckBox
        Me.Button_Fusen_List = New System.Windows.Forms.Button
        Me.Button_Fusen_AllDelete = New System.Windows.Forms.Button
        Me.Button_CSV_F_Load = New System.Windows.Forms.Button
        Me.Button_CSV_F_Save = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button_Schedule_List = New System.Windows.Forms.Button
        Me.Button_Schedule_Delete = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button_ToDo_List = New System.Windows.Forms.Button
        Me.Button_FP_CSVToDo_Load = New System.Windows.Forms.Button
        Me.Button_ToDo_Delete = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(232, 462)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 0
        Me.Cancel_Button.Text = "閉じる"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Button_AutoBackUp)
        Me.GroupBox5.Controls.Add(Me.Button_Delete)
        Me.GroupBox5.Controls.Add(Me.Button_Save)
        Me.GroupBox5.Controls.Add(Me.Button_Load)
        Me.GroupBox5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(356, 100)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "データ、その他"
        '
        'Button_AutoBackUp
        '
        Me.Button_AutoBackUp.Location = New System.Drawing.Point(21, 59)
        Me.Button_AutoBackUp.Name = "Button_AutoBackUp"
        Me.Button_AutoBackUp.Size = New System.Drawing.Size(136, 24)
        Me.Button_AutoBackUp.TabIndex = 2
        Me.Button_AutoBackUp.Text = "自動保存データの読込"
        Me.Button_AutoBackUp.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(21, 18)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(136, 24)
        Me.Button_Delete.TabIndex = 1
        Me.Button_Delete.Text = "全データ削除"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(227, 59)
        Me.Button_Save.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(103, 24)
        Me.Button_Save.TabIndex = 4
        Me.Button_Save.Text = "データ保存"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Load
        '
        Me.Button_Load.Location = New System.Drawing.Point(227, 18)
        Me.Button_Load.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Load.Name = "Button_Load"
        Me.Button_Load.Size = New System.Drawing.Size(103, 24)
        Me.Button_Load.TabIndex = 3
        Me.Button_Load.Text = "データ読込"
        Me.Button_Load.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Fusen_UnDelete)
        Me.GroupBox1.Controls.Add(Me.Button_Fusen_List)
        Me.GroupBox1.Controls.Add(Me.Button_Fusen_AllDelete)
        Me.GroupBox1.Controls.Add(Me.Button_CSV_F_Load)
        Me.GroupBox1.Controls.Add(Me.Button_CSV_F_Save)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(17, 118)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(356, 121)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "付箋データ"
        '
        'CheckBox_Fusen_UnDelete
        '
        Me.CheckBox_Fusen_UnDelete.AutoSize = True
        Me.CheckBox_Fusen_UnDelete.Location = New System.Drawing.Point(21, 89)
        Me.CheckBox_Fusen_UnDelete.Name = "CheckBox_Fusen_UnDelete"
        Me.CheckBox_Fusen_UnDelete.Size = New System.Drawing.Size(209, 16)
        Me.CheckBox_Fusen_UnDelete.TabIndex = 7
        Me.CheckBox_Fusen_UnDelete.Text = "削除した付箋を削除済みリストに加える"
        Me.CheckBox_Fusen_UnDelete.UseVisualStyleBackColor = True
        '
        'Button_Fusen_List
        '
        Me.Button_Fusen_List.Location = New System.Drawing.Point(21, 59)
        Me.Button_Fusen_List.Name = "Button_Fusen_List"
        Me.Button_Fusen_List.Size = New System.Drawing.Size(136, 24)
        Me.Button_Fusen_List.TabIndex = 6
        Me.Button_Fusen_List.Text = "付箋 リスト"
        Me.Button_Fusen_List.UseVisualStyleBackColor = True
        '
        'Button_Fusen_AllDelete
        '
        Me.Button_Fusen_AllDelete.Location = New System.Drawing.Point(21, 18)
        Me.Button_Fusen_AllDelete.Name = "Button_Fusen_AllDelete"
        Me.Button_Fusen_AllDelete.Size = New System.Drawing.Size(136, 24)
        Me.Button_Fusen_AllDelete.TabIndex = 5
        Me.Button_Fusen_AllDelete.Text = "付箋全データ削除"
        Me.Button_Fusen_AllDelete.UseVisualStyleBackColor = True
        '
        'Button_CSV_F_Load
        '
        Me.Button_CSV_F_Load.Location = New System.Drawing.Point(227, 18)
        Me.Button_CSV_F_Load.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_CSV_F_Load.Name = "Button_CSV_F_Load"
        Me.Button_CSV_F_Load.Size = New System.Drawing.Size(103, 24)
        Me.Button_CSV_F_Load.TabIndex = 8
        Me.Button_CSV_F_Load.Text = "付箋CSV読込"
        Me.Button_CSV_F_Load.UseVisualStyleBackColor = True
        Me.Button_CSV_F_Load.Visible = False
        '
        'Button_CSV_F_Save
        '
        Me.Button_CSV_F_Save.Location = New System.Drawing.Point(227, 59)
        Me.Button_CSV_F_Save.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_CSV_F_Save.Name = "Button_CSV_F_Save"
        Me.Button_CSV_F_Save.Size = New System.Drawing.Size(103, 24)
        Me.Button_CSV_F_Save.TabIndex = 9
        Me.Button_CSV_F_Save.Text = "付箋CSV保存"
        Me.Button_CSV_F_Save.UseVisualStyleBackColor = True
        Me.Button_CSV_F_Save.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Button_Schedule_List)
        Me.GroupBox2.Controls.Add(Me.Button_Schedule_Delete)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(19, 245)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(356, 99)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "スケジュールデータ"
        '
        'Button_Schedule_List
        '
        Me.Button_Schedule_List.Location = New System.Drawing.Point(21, 59)
        Me.Button_Schedule_List.Name = "Button_Schedule_List"
        Me.Button_Schedule_List.Size = New System.Drawing.Size(136, 24)
        Me.Button_Schedule_List.TabIndex = 11
        Me.Button_Schedule_List.Text = "スケジュール リスト"
        Me.Button_Schedule_List.UseVisualStyleBackColor = True
        '
        'Button_Schedule_Delete
        '
        Me.Button_Schedule_Delete.Location = New System.Drawing.Point(21, 18)
        Me.Button_Schedule_Delete.Name = "Button_Schedule_Delete"
        Me.Button_Schedule_Delete.Size = New System.Drawing.Size(136, 24)
        Me.Button_Schedule_Delete.TabIndex = 10
        Me.Button_Schedule_Delete.Text = "スケジュールデータ削除"
        Me.Button_Schedule_Delete.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Button_ToDo_List)
        Me.GroupBox3.Controls.Add(Me.Button_FP_CSVToDo_Load)
        Me.GroupBox3.Controls.Add(Me.Button_ToDo_Delete)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(17, 350)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(356, 99)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ＴｏＤｏデータ"
        '
        'Button_ToDo_List
        '
        Me.Button_ToDo_List.Location = New System.Drawing.Point(21, 59)
        Me.Button_ToDo_List.Name = "Button_ToDo_List"
        Me.Button_ToDo_List.Size = New System.Drawing.Size(136, 24)
        Me.Button_ToDo_List.TabIndex = 13
        Me.Button_ToDo_List.Text = "ＴｏＤｏ リスト"
        Me.Button_ToDo_List.UseVisualStyleBackColor = True
        '
        'Button_FP_CSVToDo_Load
        '
        Me.Button_FP_CSVToDo_Load.Location = New System.Drawing.Point(194, 18)
        Me.Button_FP_CSVToDo_Load.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_FP_CSVToDo_Load.Name = "Button_FP_CSVToDo_Load"
        Me.Button_FP_CSVToDo_Load.Size = New System.Drawing.Size(136, 24)
        Me.Button_FP_CSVToDo_Load.TabIndex = 14
        Me.Button_FP_CSVToDo_Load.Text = "ToDoCSV読込"
        Me.Button_FP_CSVToDo_Load.UseVisualStyleBackColor = True
        Me.Button_FP_CSVToDo_Load.Visible = False
        '
        'Button_ToDo_Delete
        '
        Me.Button_ToDo_Delete.Location = New System.Drawing.Point(21, 18)
        Me.Button_ToDo_Delete.Name = "Button_ToDo_Delete"
        Me.Button_ToDo_Delete.Size = New System.Drawing.Size(136, 24)
        Me.Button_ToDo_Delete.TabIndex = 12
        Me.Button_ToDo_Delete.Text = "ＴｏＤｏデータ削除"
        Me.Button_ToDo_Delete.UseVisualStyleBackColor = True
        '
        'Dialog_Files
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(390, 500)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Files"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "データ管理"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Load As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_CSV_F_Load As System.Windows.Forms.Button
    Friend WithEvents Button_CSV_F_Save As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Fusen_AllDelete As System.Windows.Forms.Button
    Friend WithEvents Button_Schedule_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_FP_CSVToDo_Load As System.Windows.Forms.Button
    Friend WithEvents Button_ToDo_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Fusen_List As System.Windows.Forms.Button
    Friend WithEvents Button_Schedule_List As System.Windows.Forms.Button
    Friend WithEvents Button_ToDo_List As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Fusen_UnDelete As System.Windows.Forms.CheckBox
    Friend WithEvents Button_AutoBackUp As System.Windows.Forms.Button
End Class
