''' <summary>
''' Lists the automatic backups, newest first, and loads the chosen one in place of the data.
''' </summary>
Public Class Dialog_AutoBackUp

    ''' <summary>
    ''' Holds the backup folder paths in the same order as the list box items, so SelectedIndex
    ''' picks the matching folder.
    ''' </summary>
    Private str_G_Dirs As New List(Of String)

    Private Sub Dialog_AutoBackUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim str_Dir As String
        Dim dat_D As Date
        Dim str_BackUpDir As String = IO.Path.Combine(str_G_DataPath, str_GConst_AutoBackUpDir)

        If IO.Directory.Exists(str_BackUpDir) Then
            ' Folder names are yyyyMMddHHmmss timestamps under one parent, so descending text
            ' order puts the newest first.
            For Each str_Dir In IO.Directory.GetDirectories(str_BackUpDir).OrderByDescending(Function(x) x)
                ' A folder is listed only if it holds the backup file and its name parses as that
                ' timestamp.
                If IO.File.Exists(IO.Path.Combine(str_Dir, str_GConst_BackUpFileName)) And _
                   Date.TryParseExact(IO.Path.GetFileName(str_Dir), "yyyyMMddHHmmss", Nothing, Globalization.DateTimeStyles.None, dat_D) Then
                    str_G_Dirs.Add(str_Dir)
                    ListBox_BackUp.Items.Add(Format(dat_D, "yyyy/MM/dd (ddd) HH:mm:ss"))
                End If
            Next
        End If
        If ListBox_BackUp.Items.Count > 0 Then ListBox_BackUp.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim int_LicenseOK As Integer

        ' With an empty list nothing is selected, so OK does nothing.
        If ListBox_BackUp.SelectedIndex < 0 Then Exit Sub
        Call Check_License(int_LicenseOK)
        If int_LicenseOK = 1 Then
            ' The data is loaded before All_ReDraw, so the views are redrawn from the backup's
            ' data.
            Form_Start.Data_Load(IO.Path.Combine(str_G_Dirs(ListBox_BackUp.SelectedIndex), str_GConst_BackUpFileName))
            Call All_ReDraw()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

End Class
