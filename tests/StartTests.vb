''' <summary>
''' Deletes the data folder and the program's registry tree, then starts the program and checks the
''' first run: a new data file exists, its Management row holds a 20-character SN, a LimitDate 31
''' days after today and Ver 201, and the main window is visible. It then restarts and checks that
''' the same SN and limit are read back from the file rather than made anew.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub First_start_creates_the_data_file_and_a_restart_reopens_it()
        App.Stop()
        If IO.Directory.Exists(IO.Path.GetDirectoryName(App.DataFile)) Then IO.Directory.Delete(IO.Path.GetDirectoryName(App.DataFile), True)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\SYVOTRO", False)

        App.Start()
        Assert.True(IO.File.Exists(App.DataFile))
        Dim row = App.Query("SELECT * FROM Management").Rows(0)
        Dim str_SN = CStr(row("SN"))
        Assert.Equal(20, str_SN.Length)
        Assert.Equal(Today.AddDays(31), CDate(row("LimitDate")))
        Assert.Equal(201L, CLng(row("Ver")))
        Assert.True(App.Ui(Function() Global.SYVOTRO.My.MyProject.Forms.Form_Main.Visible))

        App.Restart()
        row = App.Query("SELECT * FROM Management").Rows(0)
        Assert.Equal(str_SN, CStr(row("SN")))
        Assert.Equal(Today.AddDays(31), CDate(row("LimitDate")))
        Assert.True(App.Ui(Function() Global.SYVOTRO.My.MyProject.Forms.Form_Main.Visible))
    End Sub

End Class
