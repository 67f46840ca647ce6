Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Cal As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton_Schedule As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ToDo As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Calendar As System.Windows.Forms.RadioButton
    Friend WithEvents Button_NewSchedule As System.Windows.Forms.Button
    Friend WithEvents Button_NewToDo As System.Windows.Forms.Button
    Friend WithEvents RadioButton_Top As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_BigCal As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox_Cal_ToDo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Cal_Schedule As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox_AutoScroll As System.Windows.Forms.CheckBox
    Friend WithEvents Button_NewFusen As System.Windows.Forms.Button
    Friend WithEvents Button_Setting As System.Windows.Forms.Button
    Friend WithEvents Button_Help As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 先頭へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行上へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 末尾へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_Home As System.Windows.Forms.Button
    Friend WithEvents Button_Prev As System.Windows.Forms.Button
    Friend WithEvents Button_Next As System.Windows.Forms.Button
    Friend WithEvents Button_Files As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 同一優先度内で先頭へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
