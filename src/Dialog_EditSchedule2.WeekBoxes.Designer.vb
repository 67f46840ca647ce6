Partial Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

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
End Class
