Partial Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox_Wed4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Wed3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Wed2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Wed1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Wed0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tue0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Mon0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sun0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_M0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Week As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox_ARepeat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_ARepeat As System.Windows.Forms.TextBox

End Class
