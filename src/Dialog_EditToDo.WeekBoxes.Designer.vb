Partial Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Color As System.Windows.Forms.PictureBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Memo As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Sat5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Wed5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun5 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Sat4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sat3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sat2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sat1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sat0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Fri0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Thu0 As System.Windows.Forms.CheckBox
End Class
