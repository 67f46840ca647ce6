Imports System.Data.OleDb
Imports Microsoft.Win32
''' <summary>
''' The program's start and its hidden main form: it prepares the data file and the settings,
''' shows the windows, and runs the clock. Every caller reaches it as the default instance.
''' </summary>
Public Class Form_Start

    ''' <summary>
    ''' Set to False here and never read or written by the code shown in this class.
    ''' </summary>
    Public bol_Form_Start_Ack As Boolean = False

    ''' <summary>
    ''' Data_File joins this name to str_G_DataPath; the test helpers expect the result at
    ''' HOME/.config/SYVOTRO/SFusen/SFusen.fsc.
    ''' </summary>
    Private Const str_DataFileName As String = "SFusen.fsc"
    ''' <summary>
    ''' The schema is read from the program's own folder (str_G_MyPath), not from the data folder,
    ''' and only when the data file did not exist yet.
    ''' </summary>
    Private Const str_SchemaFileName As String = "Schema.sql"

    ''' <summary>
    ''' Flips between 0 and 1 on each tick, so the steps guarded by a value of 0 run on every second
    ''' tick.
    ''' </summary>
    Private int_Brink As Integer = 0
    ''' <summary>
    ''' The date the clock last saw; a difference from Today marks a day change.
    ''' </summary>
    Private dat_Day As Date

    ''' <summary>
    ''' The data file: SFusen.fsc in str_G_DataPath.
    ''' </summary>
    Friend Function Data_File() As String
        ' Correct only after Load has set str_G_DataPath, so nothing may call this before that
        ' step.
        Return IO.Path.Combine(str_G_DataPath, str_DataFileName)
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: settings are read before the licence check, and the data
    ''' file is read before any window is shown. Timer1 is enabled last, and the test helpers take
    ''' that as the sign that Load has finished.
    ''' </summary>
    Private Sub Form_Start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim int_L As Integer
        Dim bol_New As Boolean
        Dim reg_Sfusen As RegistryKey

        '動作環境
        sng_G_WinVer = CSng(Environment.OSVersion.Version.Major + Environment.OSVersion.Version.Minor / 10)
        bol_G_Admin = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)

        'フォルダ
        str_G_MyPath = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        str_G_DataPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SYVOTRO", "SFusen")
        ' CreateDirectory also makes any missing parent folders and does nothing if the folder
        ' exists, so the data file can be created in it on the first run.
        IO.Directory.CreateDirectory(str_G_DataPath)

        '設定読込
        reg_Sfusen = Registry.CurrentUser.CreateSubKey(str_G_Reg & lng_G_Ver)
        ' CreateSubKey opens the key or creates it. On the first run every GetValue therefore
        ' returns its default, for example a note size of 200 × 100 and backups of 10 days and 100
        ' folders.
        int_G_Fusen_UnDelete = reg_Sfusen.GetValue("Fusen_UnDelete", 0)
        int_G_ScheduleViewer_OnScreen = reg_Sfusen.GetValue("ScheduleViewer_OnScreen", 0)
        int_G_ToDoViewer_OnScreen = reg_Sfusen.GetValue("ToDoViewer_OnScreen", 0)
        int_G_ToDo_Sort_Priority = reg_Sfusen.GetValue("ToDo_Sort_Priority", 0)
        int_G_ToDo_Sort_Checked = reg_Sfusen.GetValue("ToDo_Sort_Checked", 0)
        size_G_Fusen = New Size(reg_Sfusen.GetValue("Fusen_Width", 200), reg_Sfusen.GetValue("Fusen_Height", 100))
        int_G_Fusen_OnScreen = reg_Sfusen.GetValue("Fusen_OnScreen", 0)
        int_G_Schedule_Fusen_TopMost = reg_Sfusen.GetValue("Schedule_Fusen_TopMost", 0)
        int_G_Sound = reg_Sfusen.GetValue("Sound", 0)
        int_G_Gradation = reg_Sfusen.GetValue("Gradation", 0)
        int_G_IME_Mode = reg_Sfusen.GetValue("IME_Mode", 1)
        int_G_WebHelp = reg_Sfusen.GetValue("WebHelp", 0)
        int_G_AutoBackUp_Days = reg_Sfusen.GetValue("AutoBackUp_Days", 10)
        int_G_AutoBackUp_Dirs = reg_Sfusen.GetValue("AutoBackUp_Dirs", 100)
        reg_Sfusen.Close()

        'ライセンス確認（DB_Read_Initより前）
        Call Check_License(int_L)

        'データファイル
        bol_New = Not IO.File.Exists(Data_File())
        ' bol_New is taken before this open. A file that the open itself may create still counts
        ' as new and so gets the schema.
        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Data_File()
        Cn.Open()
        If bol_New Then
            Dim Cm As New OleDbCommand()
            Cm.Connection = Cn
            ' The whole schema file runs as one command text on the connection that was just
            ' opened.
            Cm.CommandText = IO.File.ReadAllText(IO.Path.Combine(str_G_MyPath, str_SchemaFileName))
            Cm.ExecuteNonQuery()
        End If
        ' The flag is passed on, and DB_Read_Init receives it unchanged.
        Call Data_Read(bol_New)

        '画面表示
        Form_Main.Show()
        ' Opened read-only. The key exists because CreateSubKey made it above. Both visibility
        ' values default to 1, so a first run shows both windows.
        reg_Sfusen = Registry.CurrentUser.OpenSubKey(str_G_Reg & lng_G_Ver, False)
        If reg_Sfusen.GetValue("Schedule_Visible", 1) = 1 Then Form_Schedule.Show(Today)
        If reg_Sfusen.GetValue("ToDo_Visible", 1) = 1 Then Form_ToDo.Show(Today)
        reg_Sfusen.Close()

        '試用期間のお知らせ
        If int_G_License = 0 And dat_G_WarningDate < Today Then
            Form_License.Show()
            Call Set_WarningDate(Today)
        End If

        'タイマー開始
        dat_Day = Today
        Call Synchronization_Second()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the open data file, at start-up and after Data_Load: the tables, an older data
    ''' version brought up, the alarms, the ToDos carried over to today, and the notes.
    ''' </summary>
    Private Sub Data_Read(ByVal bol_New As Boolean)
        Dim int_Ver As Integer

        Call DB_Read_Init(bol_New)
        Call DB_Read_DataVer(int_Ver)
        If int_Ver < lng_G_DataVer Then
            Call Data_Processing()
            Call DB_Write_DataVer(lng_G_DataVer)
        End If
        Call DB_Unit_ReFitAlarm()
        Call ToDo_Shift_Check(Today)

        '付箋の読込
        Call Fusen_Load()
    End Sub

    Private Sub Form_Start_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The form stays hidden for the whole run. Closing it ends the program, and FormClosed
        ' then releases the data file.
        Me.Hide()
    End Sub

    Private Sub Form_Start_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is stopped before the connection closes, so no tick can reach a closed
        ' connection.
        Timer1.Enabled = False
        Cn.Close()
    End Sub

    '--------------------------------------------------------------------
    '  時計：点滅の切替、画面の時刻表示、アラーム確認、日付の変化
    '--------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' 1 - x maps 0 to 1 and 1 to 0.
        int_Brink = 1 - int_Brink

        If Form_Main.Visible Then Form_Main.Main_Timer(int_Brink)
        If Form_Schedule.Visible Then Form_Schedule.Main_Timer(int_Brink)

        ' Alarms are checked on every second tick only, and only while bol_G_TimerAck is set and
        ' the data file is not marked busy.
        If int_Brink = 0 And bol_G_TimerAck And Not bol_G_DataFileBusy Then
            Call TimeCheck(Now)
        End If

        If dat_Day <> Today Then
            dat_Day = Today
            Call ToDo_Shift_Check(Today)
            Call All_ReDraw()
        End If
    End Sub

    '--------------------------------------------------------------------
    '  シリアル・ライセンスの保存場所（SN0～SN3）
    '--------------------------------------------------------------------
    Public Sub Get_Win7(ByRef str_SN() As String)
        Dim reg_Sfusen As RegistryKey
        Dim int_P As Integer

        ' OpenSubKey returns Nothing when the key is missing, and all four entries then become
        ' "0". The caller's array must have indexes 0 to 3.
        reg_Sfusen = Registry.CurrentUser.OpenSubKey(str_G_Reg & CStr(lng_G_Ver), False)
        For int_P = 0 To 3
            If reg_Sfusen Is Nothing Then
                str_SN(int_P) = "0"
            Else
                str_SN(int_P) = CStr(reg_Sfusen.GetValue("SN" & CStr(int_P), "0"))
            End If
        Next
        If Not reg_Sfusen Is Nothing Then reg_Sfusen.Close()
    End Sub

    Public Sub Set_Win7(ByRef str_SN() As String)
        Dim reg_Sfusen As RegistryKey
        Dim int_P As Integer

        ' CreateSubKey makes the key if needed. str_SN must hold at least four entries, SN0 to
        ' SN3.
        reg_Sfusen = Registry.CurrentUser.CreateSubKey(str_G_Reg & CStr(lng_G_Ver))
        For int_P = 0 To 3
            reg_Sfusen.SetValue("SN" & CStr(int_P), str_SN(int_P))
        Next
        reg_Sfusen.Close()
    End Sub

End Class
