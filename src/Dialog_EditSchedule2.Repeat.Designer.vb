Partial Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox_TrackBar As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_StartHour As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_EndDay As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_EndHour As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_StartMinute As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_EndMinute As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Repeat As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker_Repeat As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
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
    Friend WithEvents CheckBox_ARepeat As System.Windows.Forms.CheckBox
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
End Class
