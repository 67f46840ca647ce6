Imports System.Data.OleDb
Imports Microsoft.Win32
Module Module1
    ''' <summary>
    ''' Shared by every adapter and command in this module. Fill opens a closed connection by itself
    ''' and closes it again, but the DELETE statements sent through ExecuteNonQuery need it to be
    ''' open already.
    ''' </summary>
    Public Cn As New OleDbConnection()

    '共通関数
    '/////////////////////////////////////////////////////////////////////////////////
    Dim dAdp_Schedule As OleDbDataAdapter
    Dim dSet_Schedule As New DataSet
    Dim dAdp_Schedule_Unit As OleDbDataAdapter
    Dim dSet_Schedule_Unit As New DataSet
    ''' <summary>
    ''' Management is read and written only as Rows(0): it carries the Schedule_ID, Unit_ID and
    ''' Fusen_ID counters, the data version Ver, the licence fields and the start, warning and limit
    ''' dates, so an empty Management table makes every routine that touches it throw.
    ''' </summary>
    Dim dAdp_Management As OleDbDataAdapter
    Dim dSet_Management As New DataSet
    ''' <summary>
    ''' Holiday rows pair a Holiday_Date with a memo HMemo and a Win32 colour BColor; Holiday_Check,
    ''' Holiday_Set and Holiday_ReSet match dates by exact equality.
    ''' </summary>
    Dim dAdp_Holiday As OleDbDataAdapter
    Dim dSet_Holiday As New DataSet

    Public Structure rs_Schedule
        ''' <summary>
        ''' 0 marks a unit not yet stored: DB_Schedule_Write with kind 1 and DB_Schedule_Unit_Buffer
        ''' then take the next number from Management and write it back into the caller's record,
        ''' which both receive ByRef.
        ''' </summary>
        Public Unit_ID As Long
        ''' <summary>
        ''' 0 likewise makes DB_Schedule_Write with kind 0 insert a new Schedule row under the next
        ''' Management counter; units carry their schedule's number here, which is how
        ''' DB_Schedule_Unit_AllDelete, DB_Schedule_Unit_Count and DB_IsolationData_Delete find
        ''' them.
        ''' </summary>
        Public Schedule_ID As Long
        Public Group_ID As Long
        Public Display_Order As Long

        Public Edited As Long
        Public ToDo_Mode As Long    'ToDoモード　0:スケジュール 1:一般TODO 2:ループTODO
        Public ToDo_Shift As Long    'ToDoシフト　(ToDo_Mode=2の時有効)　0:非シフト　1：開始点基準シフト　2：完了点基準シフト
        Public ToDo_Check As Long

        ''' <summary>
        ''' TimeCheck stores here the note number it uses for the unit, and later passes this value
        ''' to Form_Start.Fusen_Delete once the unit's EndTime has passed.
        ''' </summary>
        Public Fusen_ID As Long

        Public FCheck As Long


        ''' <summary>
        ''' Unit note flags kept by TimeCheck: FON 0 means the alarm note has not been handled and
        ''' becomes 1 once it has; FOFF 0 means the note still has to be removed when EndTime passes
        ''' and becomes 1 afterwards. DB_Schedule_Write and DB_Schedule_Unit_Buffer set FOFF to 1
        ''' for units that have already ended, and FON too when AlarmTime1 has also passed.
        ''' </summary>
        Public FON As Integer
        Public FOFF As Integer

        ''' <summary>
        ''' Stored through ColorTranslator.ToWin32 in FBackColor and read back with FromWin32, so
        ''' only red, green and blue survive the round trip; TimeCheck gives it to the note it
        ''' creates.
        ''' </summary>
        Public FBackColor As Color
        ''' <summary>
        ''' FPoint and FSPoint are stored as FX, FY and FDX, FDY, and TimeCheck hands both pairs to
        ''' Form_Start.Fusen_Create2 for the note it creates.
        ''' </summary>
        Public FPoint As Point
        Public FSPoint As Point

        Public Name As String   'スケジュール化Title
        Public Memo As String   'スケジュール化Memo
        ''' <summary>
        ''' DB_Schedule_Write stores this value, but DB_Schedule_Unit_Buffer ignores it and stores
        ''' StartTime's date instead, so each unit made by DB_Schedule_Unit_RepeatWrite gets its own
        ''' day here.
        ''' </summary>
        Public ToDoBaseDate As Date   'スケジュール化ToDo基準開始日
        Public StartTime As Date
        Public EndTime As Date
        ''' <summary>
        ''' Only AlarmTime1 drives TimeCheck, which acts once it is at or before the time it is
        ''' given; AlarmTime2 is stored, read and shifted by DB_Schedule_Unit_RepeatWrite but tested
        ''' nowhere in this module.
        ''' </summary>
        Public AlarmTime1 As Date
        Public AlarmTime2 As Date
        ''' <summary>
        ''' Set to the same fixed early date as in Clear whenever the check time is cleared:
        ''' Data_Processing writes it to every unit and DB_Schedule_Write gives it to every unit it
        ''' inserts, while its updates copy this field.
        ''' </summary>
        Public CheckedTime As Date

        Public AlarmMemo1 As String
        Public AlarmMemo2 As String
        ''' <summary>
        ''' TimeCheck plays a sound only when AlarmSound1 is above 0, but the sound it plays is
        ''' chosen by int_G_Sound, not by this value; DB_Unit_ReFitAlarm re-arms only units with a
        ''' value above 0.
        ''' </summary>
        Public AlarmSound1 As Integer
        Public AlarmSound2 As Integer
        ''' <summary>
        ''' 0 means the alarm sound is still due. TimeCheck and DB_Unit_ReFitAlarm turn a Null in
        ''' the table into 0, and TimeCheck sets 1 once the sound has played or been dropped.
        ''' </summary>
        Public AlarmDone As Integer

        ''' <summary>
        ''' Stored as SPriority; DB_Schedule_Unit_ScopeRead sorts on it ascending when
        ''' int_G_ToDo_Sort_Priority is nonzero.
        ''' </summary>
        Public Priority As Long   '重要度(0:重要×: 緊急×, 1:重要○ 緊急×, 2:重要×　緊急 ○, 3:重要○ 緊急○）

        ''' <summary>
        ''' 0 makes DB_Schedule_Unit_RepeatWrite produce one unit on StartTime's day; above 0 it
        ''' uses ARepeatCheck (fixed steps) first, then WeekCheck (calendar masks), and produces
        ''' nothing when both are 0. This flag alone of the repeat fields is also stored on units.
        ''' </summary>
        Public SRepeatCheck As Long
        Public RepeatEndDate As Date
        Public ARepeatCheck As Long
        ''' <summary>
        ''' Cycle is the step count and Unit its size when ARepeatCheck is on: 1 weeks, 2 months, 3
        ''' years and any other value days. With Cycle 2 and Unit 1, step k = 3 lands 7 × 2 × 3 = 42
        ''' days after the first date.
        ''' </summary>
        Public Cycle As Long '2002.01.27
        Public Unit As Long '2002.01.27
        Public WeekCheck As Long '2002.03.05
        ''' <summary>
        ''' DB_Schedule_Unit_RepeatWrite tests bit (month − 1) here, so bit 0 is the first month and
        ''' bit 11 the twelfth; Clear's 4095 is 2^12 − 1, all twelve bits set.
        ''' </summary>
        Public WeekMonth As Long '2002.03.05　Week:0,1, Month0;2,3 Day;4,5,6,7,8,9,10
        ''' <summary>
        ''' Mon to Sun are five-bit masks of the weekday's occurrences within a month: a day falls
        ''' in bit (day − 1) \ 7, so day 15 uses bit 2 (value 4) and days 29 to 31 use bit 4.
        ''' </summary>
        Public Mon As Long '2002.04.02追加
        Public Tue As Long
        Public Wed As Long
        Public Thu As Long
        Public Fri As Long
        Public Sat As Long
        Public Sun As Long

        Public Opacity As Long
        Public ForeColor As Color
        Public BackColor As Color

        Public Sub Clear()
            'v3.0 全面構造再構築
            Dim dat_Today As Date = Now
            Unit_ID = 0
            Schedule_ID = 0
            Group_ID = 0
            Display_Order = 0

            Edited = 0
            ToDo_Mode = 0
            ToDo_Shift = 0
            ToDo_Check = 0

            Fusen_ID = 1
            FCheck = 0

            FON = 0
            FOFF = 0

            FBackColor = col_BC(3)
            FPoint.X = -1
            FPoint.Y = 0
            FSPoint.X = 200
            FSPoint.Y = 100

            Name = ""
            Memo = ""
            ToDoBaseDate = Today
            StartTime = dat_Today
            EndTime = dat_Today
            AlarmTime1 = dat_Today
            AlarmTime2 = dat_Today 'v1.40追加 993ms
            CheckedTime = #1/1/1900#

            AlarmMemo1 = ""
            AlarmMemo2 = ""
            AlarmSound1 = 0
            AlarmSound2 = 0
            ' A cleared record starts with its alarm marked done, so a unit written from it sounds
            ' nothing until the caller sets 0 or DB_Unit_ReFitAlarm re-arms it, which happens only
            ' for a future AlarmTime1 with AlarmSound1 above 0; TimeCheck may still show its note,
            ' since that also depends on FON.
            AlarmDone = 1
            ' Priority_Set writes the same value to every unit.
            Priority = int_GConst_PriorityBase

            SRepeatCheck = 0
            RepeatEndDate = dat_Today.Date
            ARepeatCheck = 0
            ' Cycle 1 with Unit 0 is a step of one day should ARepeatCheck be switched on.
            Cycle = 1
            Unit = 0
            WeekCheck = 0 '2002.03.05
            WeekMonth = 4095 '2002.03.05
            Mon = 0 '2002.04.02追加 
            Tue = 0
            Wed = 0
            Thu = 0
            Fri = 0
            Sat = 0
            Sun = 0
            Opacity = 0
            ForeColor = Color.Black
            BackColor = col_BC(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one note window's state: its IDs and condition, five time stamps, FPoint, FSPoint and
    ''' PDY, opacity, top-most and colour settings, and title and memo text in plain and RTF form.
    ''' Within this module only its own Clear touches it.
    ''' </summary>
    Public Structure rs_Fusen
        Public Fusen_ID As Long
        Public int_Ack As Integer
        Public Group_ID As Long
        Public Unit_ID As Long
        Public Schedule_ID As Long

        Public Condition As Long 'v2.300

        Public DateTime_Create As Date
        Public DateTime_Start As Date     'タイマー起動時刻 2001.12.05 追加
        Public DateTime_End As Date     'タイマー終了時刻 2001.12.05 追加
        Public DateTime_ActionStart As Date
        Public DateTime_ActionEnd As Date

        Public FPoint As System.Drawing.Point      'Point構造体を定義
        Public FSPoint As System.Drawing.Point      'Point構造体を定義
        Public PDY As Long 'v3.001

        Public int_Brink As Integer
        Public int_Opacity As Long '2002.04.02
        Public int_TopMost As Integer
        Public Col_ForeColor As Color
        Public Col_BackColor As Color
        Public str_FTitle As String  'フォームのタイトル 
        Public str_FMemo As String  'フォームのメモRTF
        Public str_FMemoRTF As String  'フォームのメモRTF

        ''' <summary>
        ''' Resets to an unnumbered note stamped with one Now reading in all five time fields, at
        ''' 0,0 with FSPoint 200,100 and PDY 100, black text on palette entry 5.
        ''' </summary>
        Public Sub Clear()
            'v3.0 全面構造再構築
            Dim dat_Today As Date = Now
            Fusen_ID = 0
            int_Ack = 0
            Group_ID = 0
            Unit_ID = 0
            Schedule_ID = 0

            Condition = 0

            DateTime_Create = dat_Today
            DateTime_Start = dat_Today
            DateTime_End = dat_Today
            DateTime_ActionStart = dat_Today
            DateTime_ActionEnd = dat_Today

            FPoint.X = 0
            FPoint.Y = 0
            FSPoint.X = 200
            FSPoint.Y = 100
            PDY = 100
            int_Brink = 0
            int_Opacity = 0
            int_TopMost = 0
            Col_ForeColor = Color.Black
            Col_BackColor = col_BC(5)
            str_FTitle = ""
            str_FMemo = ""
            str_FMemoRTF = ""
        End Sub

    End Structure

    Public bol_Debug As Boolean = False  'デバッグ表示
    ''' <summary>
    ''' When this and bol_G_Trace are both on, TimeCheck also shows a message box each time it meets
    ''' a Null AlarmDone.
    ''' </summary>
    Public bol_G_ErrMsgBox As Boolean = False  'デバッグ表示

    ''' <summary>
    ''' Compared with sng_G_Vista: 6 or more keeps the licence values through Form_Start.Get_Win7
    ''' and Set_Win7, anything lower in the local-machine registry key; Check_License and
    ''' DB_Read_Init read it, so it must hold the real value before they run.
    ''' </summary>
    Public sng_G_WinVer As Single = 5.1


    ''' <summary>
    ''' Fusen_Sound plays one of these three by index 0 to 2 from the application's start-up folder
    ''' and stays silent when the file is absent.
    ''' </summary>
    Public Const str_GConst_SoundFile0 As String = "fusen0.wav"
    Public Const str_GConst_SoundFile1 As String = "fusen1.wav"
    Public Const str_GConst_SoundFile2 As String = "fusen2.wav"

    Public Const str_GConst_AutoBackUpDir As String = "AutoBackUp"
    Public Const str_GConst_BackUpFileName As String = "BackUp.fsc"

    ''' <summary>
    ''' Header of the twelve-column note CSV layout.
    ''' </summary>
    Public Const str_GConst_CSV_F_Head As String = "Num,ID,X,Y,DX,DY,Opacity,TopMost,Brink,Color,Title,Massage"

    Public str_G_Reg As String = "Software\SYVOTRO\SFusen\"
    ''' <summary>
    ''' str_G_RegM followed by lng_G_Ver names the local-machine key used below Windows 6: SN0 holds
    ''' the serial, SN2 the encoded trial limit and SN3 the key that Check_License validates, while
    ''' SN1 gets random digits.
    ''' </summary>
    Public str_G_RegM As String = "SOFTWARE\SYVOTRO\SFusen\"
    ''' <summary>
    ''' lng_G_Ver picks the registry key and the help page path; lng_G_DataVer is written into
    ''' Management.Ver when a database is set up or the licence is saved.
    ''' </summary>
    Public lng_G_Ver As Integer = 200
    Public lng_G_DataVer As Integer = 201
    Public str_G_HelpPage As String = "http://www.vendor.example/sfusen/manual/" & lng_G_Ver & "/"
    Public str_G_PCHelpPage As String = "manual\index.html"
    Public str_G_HomePage As String = "http://www.vendor.example/sfusen/"
    Public str_G_AppName As String = "付箋紙スケジューラ２"

    Public Const sng_G_Vista As Integer = 6

    ''' <summary>
    ''' CSV_Line clears str_S(0) to str_S(50) on every call, so its caller's array needs an upper
    ''' bound of at least 50.
    ''' </summary>
    Public Const lng_GConst_CSVN As Integer = 50
    ''' <summary>
    ''' Raised by many writers for their duration and lowered at their end. It is a plain flag, not
    ''' a count: DB_Unit_KikanDelete lowers it before calling DB_IsolationData_Delete, which raises
    ''' and lowers it itself, so the two never nest.
    ''' </summary>
    Public bol_G_DataFileBusy As Boolean = False
    Public int_G_Sound As Integer = 0 'v2.304
    Public int_G_Gradation As Integer = 0 'v2.304
    ''' <summary>
    ''' 0 means unlicensed. Check_License raises it to 1 when the stored key yields a serial above
    ''' 0, DB_Read_Init copies Management.License into it only while it is still 0, and
    ''' DB_Read_Init's new-database branch resets it to 0 when no serial exists yet.
    ''' </summary>
    Public int_G_License As Integer = 0
    ''' <summary>
    ''' Trial end, 31 days after start-up by default; DB_Read_Init lowers it to Management.LimitDate
    ''' when that is earlier, and Check_License allows an unlicensed copy only while this is still
    ''' after today.
    ''' </summary>
    Public dat_G_Limit As Date = Today.AddDays(31)
    ''' <summary>
    ''' "0" means no serial yet. Check_License replaces it with the stored serial, or "0" when none
    ''' is stored, and DB_Read_Init builds a new 20-digit serial when it finds "0" while setting up
    ''' a new database.
    ''' </summary>
    Public str_G_SN As String = "0"
    Public str_G_License As String = ""
    ''' <summary>
    ''' Local-machine registry keys are created or written only when this is True; reading them does
    ''' not need it.
    ''' </summary>
    Public bol_G_Admin As Boolean = False
    Public int_G_WebHelp As Integer
    Public size_G_Fusen As Size
    ''' <summary>
    ''' zlog writes only while bol_G_Trace is on; bol_G_Trace1 and bol_G_Trace2 make it flush myLog
    ''' and myLog2, which must then have been assigned.
    ''' </summary>
    Public bol_G_Trace As Boolean = False
    Public bol_G_Trace1 As Boolean = False
    Public bol_G_Trace2 As Boolean = False
    Public str_G_MyPath As String
    Public Const str_GConst_TraceFile As String = "00_Fusen_Log.txt"
    Public Const str_GConst_TraceFile2 As String = "00_FusenLog.txt"
    Public myLog As TextWriterTraceListener
    Public myLog2 As TextWriterTraceListener
    Public int_G_IME_Mode As Integer = 1
    Public dat_G_StartDate As Date = Today
    ''' <summary>
    ''' A new database starts with this set to yesterday; Set_WarningDate and DB_License_Write store
    ''' it in Management.
    ''' </summary>
    Public dat_G_WarningDate As Date
    Public int_G_WaitCnt As Integer 'v3.04
    Public bol_G_TimerAck As Boolean = True 'v3.04
    Public bol_G_UserShutdown As Boolean = False 'v3.1
    Public bol_G_Suspending As Boolean = False 'v3.1
    Public bol_G_Suspended As Boolean = False 'v3.1
    Public bol_G_Suspended_for_Timer As Boolean = False 'v3.1

    ''' <summary>
    ''' DB_Schedule_Unit_RepeatWrite writes at most this many units per call but keeps counting
    ''' beyond it, so a caller can compare lng_Count with this limit.
    ''' </summary>
    Public Const lng_G_RepeatLimit As Integer = 3000

    Public Const c_int_G_DisplayModeBoth As Integer = 0
    Public Const c_int_G_DisplayModeSchedule As Integer = 1
    Public Const c_int_G_DisplayModeToDo As Integer = 2
    Public Const c_int_G_DisplayModeBigCal As Integer = 3
    Public Const c_int_G_Dialog_Mode_New As Integer = 0

    Public int_G_ToDo_Sort_Priority As Integer = 0
    Public int_G_ToDo_Sort_Checked As Integer = 0
    ''' <summary>
    ''' These constants are also used outside sorting: PriorityB is the digit offset in
    ''' LicenseKey_Check. Changing its value changes that use too.
    ''' </summary>
    Public Const int_GConst_PriorityBase As Integer = 100
    Public Const int_GConst_PriorityA As Integer = 10
    Public Const int_GConst_PriorityB As Integer = 20
    Public Const int_GConst_PriorityC As Integer = 30
    Public Const int_GConst_PriorityD As Integer = 40

    ''' <summary>
    ''' Passed to Form_Start.Fusen_Create2 for each note TimeCheck creates.
    ''' </summary>
    Public int_G_Schedule_Fusen_TopMost As Integer = 0
    Public Const int_GConst_Fusen_minDX As Integer = 120
    Public Const int_GConst_Fusen_minDY As Integer = 21
    Public int_G_Fusen_LinesUp As Integer = 0

    Public bol_G_ScreenSaverFusenPictureReDraw As Boolean = False

    ''' <summary>
    ''' Passed to Form_Start.Fusen_Delete when TimeCheck removes an ended unit's note.
    ''' </summary>
    Public int_G_Fusen_UnDelete As Integer 'v1.12
    Public int_G_AutoBackUp_Days As Integer = 10
    Public int_G_AutoBackUp_Dirs As Integer = 100

    Public str_G_DataPath As String
    ''' <summary>
    ''' TimeCheck stops creating notes after this many per pass.
    ''' </summary>
    Public Const lng_GConst_AlarmFusenMax As Integer = 30 'v3.08
    Public int_G_ScheduleViewer_OnScreen As Integer
    Public int_G_ToDoViewer_OnScreen As Integer
    Public int_G_Fusen_OnScreen As Integer

    Public Const lng_GConst_ToDo_CnMax As Integer = 300 'v3.09
    Public int_G_XP_WaitCnToDo As Integer = 3 'v3.04

    ''' <summary>
    ''' Ten-colour palette, indexes 0 to 9; both Clear routines take their default colours from it
    ''' by index, so reordering it changes those defaults.
    ''' </summary>
    Public col_BC() As Color = {Color.FromArgb(255, 255, 32, 32) _
        , Color.FromArgb(255, 255, 160, 0) _
        , Color.FromArgb(255, 255, 255, 0) _
        , Color.FromArgb(255, 0, 255, 0) _
        , Color.FromArgb(255, 0, 255, 255) _
        , Color.FromArgb(255, 100, 100, 255) _
        , Color.FromArgb(255, 255, 32, 255) _
        , Color.FromArgb(255, 255, 160, 255) _
        , Color.FromArgb(255, 200, 200, 200) _
        , Color.FromArgb(255, 240, 240, 240) _
        }

    Public Const SPI_GETSCREENSAVERRUNNING As Integer = 114
    ''' <summary>
    ''' pvParam is ByRef so the API writes its answer into the caller's Integer; with
    ''' SPI_GETSCREENSAVERRUNNING that answer is nonzero while the screen saver runs.
    ''' </summary>
    Public Declare Auto Function SystemParametersInfo Lib "user32" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef pvParam As Integer, ByVal fuWinIni As Integer) As Boolean

    ''' <summary>
    ''' Sets int_L to 1 when the program may run, licensed or still inside the trial, and to 0
    ''' otherwise. On Windows 6 and later the four stored values come from Form_Start.Get_Win7,
    ''' below that from the local-machine key; in both cases value 0 becomes str_G_SN and value 3 is
    ''' checked as a licence key.
    ''' </summary>
    Sub Check_License(ByRef int_L As Integer)
        Dim lng_D As Long
        Dim reg_Sfusen As RegistryKey
        Dim str_D2 As String

        If sng_G_WinVer >= sng_G_Vista Then
            ' Pre-filled with "0", the same default the registry branch uses when a value is
            ' absent.
            Dim str_SN() As String = {"0", "0", "0", "0"}
            Form_Start.Get_Win7(str_SN)
            str_G_SN = str_SN(0)
            str_D2 = str_SN(3)

            LicenseKey_Check(str_D2, lng_D)
            ' A valid key can only raise int_G_License here; an invalid one leaves the current
            ' value as it is.
            If lng_D > 0 And int_G_License = 0 Then
                int_G_License = 1
            End If
        Else
            ' Opened read-only. When it is missing and bol_G_Admin is set, the next line creates
            ' it empty, so the GetValue defaults of "0" apply and the one-character key fails
            ' LicenseKey_Check's length test.
            reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(str_G_RegM & CStr(lng_G_Ver), False)
            If reg_Sfusen Is Nothing And bol_G_Admin = True Then reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(str_G_RegM & CStr(lng_G_Ver))
            If Not reg_Sfusen Is Nothing Then
                str_G_SN = CStr(reg_Sfusen.GetValue("SN0", "0"))
                str_D2 = CStr(reg_Sfusen.GetValue("SN3", "0"))
                LicenseKey_Check(str_D2, lng_D)
                If lng_D > 0 And int_G_License = 0 Then
                    int_G_License = 1
                End If
                reg_Sfusen.Close()
            End If
        End If
        ' Strictly after today: on the limit day itself an unlicensed copy already gets int_L 0.
        If int_G_License = 0 Then
            If dat_G_Limit > Today Then
                int_L = 1
            Else
                int_L = 0
            End If
        Else
            int_L = 1
        End If

    End Sub

    ''' <summary>
    ''' Inverse of Check_Date_to_Limit. A value whose remainder by 6469 is not 2010 is rejected;
    ''' otherwise (value − 2010) / 6469 is the packed number M × 1000000 + D × 10000 + Y, whose
    ''' leading digits give the month, the next two the day and the last four the year. Rejection or
    ''' an error from DateSerial sets lng_D to 0 and leaves dat_L as it was.
    ''' </summary>
    Public Sub Check_Limit_to_Date(ByRef lng_D As Long, ByRef dat_L As Date)
        Dim lng_D2 As Long
        Dim int_Date As Integer
        Dim int_Month As Integer
        Dim int_Year As Integer

        On Error GoTo L0

        If (lng_D Mod 6469) = 2010 Then
            ' The division is floating point, but the remainder test above makes it exact before
            ' the result goes back into a Long.
            lng_D2 = (lng_D - 2010) / 6469
            int_Month = lng_D2 \ 1000000
            lng_D2 = lng_D2 Mod 1000000
            ' A packed 3,140,000 + Y splits into month 3 (\ 1,000,000), then day 14 (remainder \
            ' 10,000) and year Y (Mod 10,000).
            int_Date = lng_D2 \ 10000
            int_Year = lng_D2 Mod 10000
            dat_L = DateSerial(int_Year, int_Month, int_Date)
        Else
            lng_D = 0
        End If
        Exit Sub

L0:     lng_D = 0  'Errorならfalseを返す。
    End Sub

    ''' <summary>
    ''' Packs the date as M × 1000000 + D × 10000 + Y, keeping the year in the last four digits and
    ''' the day in the two above them, then multiplies by 6469 and adds 2010. The largest packed
    ''' value, 12,319,999, times 6469 still fits a Long with ample room. DB_Read_Init stores the
    ''' result as licence value 2.
    ''' </summary>
    Public Sub Check_Date_to_Limit(ByRef lng_D As Long, ByVal dat_L As Date)
        Dim lng_D2 As Long

        lng_D2 = dat_L.Month * 1000000
        lng_D2 = lng_D2 + dat_L.Day * 10000
        lng_D2 = lng_D2 + dat_L.Year
        lng_D = lng_D2 * 6469 + 2010
    End Sub

    ' Purpose:   データベース再読込    

    Sub DB_ReData(ByVal str_dSetName As String)
        Dim str_Select As String

        ' Reloads one cached table, named as in its DataSet, through a new adapter on the same
        ' SELECT that DB_Read_Init uses, clearing it first so Fill does not add the rows again on
        ' top of the old ones; unsaved changes in that table are lost. Any other name shows a
        ' message and End stops the whole program at once.
        Select Case str_dSetName
            Case "t_Schedule"
                dSet_Schedule.Clear()
                str_Select = "SELECT * FROM Schedule ORDER BY SID"
                dAdp_Schedule = New OleDb.OleDbDataAdapter(str_Select, Cn)
                dAdp_Schedule.Fill(dSet_Schedule, "t_Schedule")
            Case "t_Schedule_Unit"
                dSet_Schedule_Unit.Clear()
                str_Select = "SELECT * FROM Schedule_Unit ORDER BY Display_Order, SID"
                dAdp_Schedule_Unit = New OleDb.OleDbDataAdapter(str_Select, Cn)
                dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")
            Case "t_Management"
                dSet_Management.Clear()
                str_Select = "SELECT * FROM Management"
                dAdp_Management = New OleDb.OleDbDataAdapter(str_Select, Cn)
                dAdp_Management.Fill(dSet_Management, "t_Management")
            Case "t_Holiday"
                dSet_Holiday.Clear()
                str_Select = "SELECT * FROM Holiday"
                dAdp_Holiday = New OleDb.OleDbDataAdapter(str_Select, Cn)
                dAdp_Holiday.Fill(dSet_Holiday, "t_Holiday")
            Case Else
                MsgBox("データ再取得の失敗　付箋紙スケジューラを終了します")
                End
        End Select
    End Sub

    ''' <summary>
    ''' Fills all four caches, then either sets up a new database (bol_New) or adopts the stored
    ''' licence state. A new database gets a fresh serial when none exists, a 31-day trial limit,
    ''' and a Management row reset to zero counters and the current data version; for an existing
    ''' one an earlier stored LimitDate wins over the in-memory limit, and the encoded copy is
    ''' rewritten to match.
    ''' </summary>
    Sub DB_Read_Init(ByVal bol_New As Boolean)
        Dim dat_Limit As Date
        Dim dat_R As Date
        Dim dat_Today As Date
        Dim lng_L As Long
        Dim str_Select As String
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        Dim rnd_Rand As New Random
        Dim str_SN As String
        Dim lng_Sec As Long
        Dim lng_P As Long
        Dim str_Reg As String
        Dim dat_A As Date
        Dim lng_A As Long
        Dim reg_Sfusen As RegistryKey
        Dim span As TimeSpan

        lng_Sec = -1
        ' Fixed reference point: the seconds from it to dat_A become ten digits of a new serial.
        dat_R = #1/1/2000#

        dat_A = Now
        lng_A = 0

        'データベース取得========================
        dSet_Schedule.Clear()
        str_Select = "SELECT * FROM Schedule ORDER BY SID"
        dAdp_Schedule = New OleDb.OleDbDataAdapter(str_Select, Cn)
        dAdp_Schedule.Fill(dSet_Schedule, "t_Schedule")
        dSet_Schedule_Unit.Clear()
        str_Select = "SELECT * FROM Schedule_Unit ORDER BY Display_Order, SID"
        dAdp_Schedule_Unit = New OleDb.OleDbDataAdapter(str_Select, Cn)
        dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")
        ' Management must be loaded before the branches below, since both read or write its
        ' Rows(0).
        dSet_Management.Clear()
        str_Select = "SELECT * FROM Management"
        dAdp_Management = New OleDb.OleDbDataAdapter(str_Select, Cn)
        dAdp_Management.Fill(dSet_Management, "t_Management")
        dSet_Holiday.Clear()
        str_Select = "SELECT * FROM Holiday"
        dAdp_Holiday = New OleDb.OleDbDataAdapter(str_Select, Cn)
        dAdp_Holiday.Fill(dSet_Holiday, "t_Holiday")

        If bol_New Then
            dat_Today = Today
            dat_G_WarningDate = dat_Today.AddDays(-1) '2002.02.20

            If sng_G_WinVer >= sng_G_Vista Then
                ' Only when Check_License found no stored serial; an existing serial leaves the
                ' stored licence values alone.
                If str_G_SN = "0" Then
                    Dim str_SN2() As String = {"0", "0", "0", "0"}
                    int_G_License = 0
                    dat_G_Limit = dat_Today.AddDays(31)

                    span = dat_A.Subtract(dat_R)
                    ' Whole seconds from dat_R to now, summed from the TimeSpan's parts: 1 day 2 h
                    ' 3 min 4 s gives 86,400 + 7,200 + 180 + 4 = 93,784, padded to "0000093784";
                    ' Right keeps the last ten digits.
                    lng_L = span.Seconds + (span.Minutes * 60) + (span.Hours * 3600) + (span.Days * 3600 * 24)
                    str_Reg = CStr(lng_L)
                    str_Reg = Microsoft.VisualBasic.Right("0000000000" & str_Reg, 10)

                    ' Random.Next excludes its upper bound, so this is always eight digits,
                    ' 10000000 to 99999998.
                    str_G_SN = CStr(rnd_Rand.Next(10000000, 99999999))
                    str_SN = str_G_SN & str_Reg

                    ' The 18 digits of str_SN are read as nine two-digit pairs (characters 1–2,
                    ' 3–4 up to 17–18) and summed; the sum plus 13, cut to its last two digits, is
                    ' appended, so a pair sum of 87 gives 100 and the suffix "00". The serial then
                    ' has 8 + 10 + 2 = 20 digits.
                    For lng_P = 0 To 8
                        lng_A = lng_A + Val(Mid(str_SN, lng_P * 2 + 1, 2))
                    Next
                    str_G_SN = str_G_SN & str_Reg & Microsoft.VisualBasic.Right("00" & CStr(lng_A + 13), 2)

                    ' Values 1 and 3 get two eight-digit random numbers each and value 2 the
                    ' encoded trial limit; Check_License later reads value 3 as the key.
                    str_Reg = CStr(rnd_Rand.Next(10000000, 99999999)) & CStr(rnd_Rand.Next(10000000, 99999999))
                    str_SN2(0) = str_G_SN
                    str_SN2(1) = str_Reg

                    Check_Date_to_Limit(lng_L, dat_G_Limit)
                    str_SN2(2) = CStr(lng_L)

                    str_Reg = CStr(rnd_Rand.Next(10000000, 99999999)) & CStr(rnd_Rand.Next(10000000, 99999999))
                    str_SN2(3) = str_Reg
                    Form_Start.Set_Win7(str_SN2)

                End If
            Else
                ' The registry branch stores the same four values as SN0 to SN3, and only with
                ' administrator rights; without them no serial is made and str_G_SN stays "0".
                If str_G_SN = "0" And bol_G_Admin = True Then
                    reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(str_G_RegM & CStr(lng_G_Ver), True)
                    If reg_Sfusen Is Nothing Then reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(str_G_RegM & CStr(lng_G_Ver))
                    int_G_License = 0
                    dat_G_Limit = dat_Today.AddDays(31)

                    span = dat_A.Subtract(dat_R)
                    lng_L = span.Seconds + (span.Minutes * 60) + (span.Hours * 3600) + (span.Days * 3600 * 24)
                    str_Reg = CStr(lng_L)
                    str_Reg = Microsoft.VisualBasic.Right("0000000000" & str_Reg, 10)

                    str_G_SN = CStr(rnd_Rand.Next(10000000, 99999999))
                    str_SN = str_G_SN & str_Reg

                    For lng_P = 0 To 8
                        lng_A = lng_A + Val(Mid(str_SN, lng_P * 2 + 1, 2))
                    Next
                    str_G_SN = str_G_SN & str_Reg & Microsoft.VisualBasic.Right("00" & CStr(lng_A + 13), 2)

                    str_Reg = CStr(rnd_Rand.Next(10000000, 99999999)) & CStr(rnd_Rand.Next(10000000, 99999999))
                    reg_Sfusen.SetValue("SN0", str_G_SN)
                    reg_Sfusen.SetValue("SN1", str_Reg)

                    Check_Date_to_Limit(lng_L, dat_G_Limit)
                    reg_Sfusen.SetValue("SN2", CStr(lng_L))

                    str_Reg = CStr(rnd_Rand.Next(10000000, 99999999)) & CStr(rnd_Rand.Next(10000000, 99999999))
                    reg_Sfusen.SetValue("SN3", str_Reg)

                    reg_Sfusen.Close()
                End If
            End If

            dat_G_StartDate = dat_Today

            ' Resets the Management row: the counters go to 0 so Get_Schedule_ID,
            ' Get_Schedule_Unit_ID and Get_Fusen_ID hand out 1 first, Ver takes lng_G_DataVer,
            ' Str_License is emptied, and the row is saved at once.
            dSet_Management.Tables("t_Management").Rows(0).Item("StartDate") = dat_Today
            dSet_Management.Tables("t_Management").Rows(0).Item("WarningDate") = dat_G_WarningDate
            dSet_Management.Tables("t_Management").Rows(0).Item("LimitDate") = dat_G_Limit
            dSet_Management.Tables("t_Management").Rows(0).Item("License") = int_G_License
            dSet_Management.Tables("t_Management").Rows(0).Item("Fusen_ID") = 0
            dSet_Management.Tables("t_Management").Rows(0).Item("Schedule_ID") = 0
            dSet_Management.Tables("t_Management").Rows(0).Item("Unit_ID") = 0
            dSet_Management.Tables("t_Management").Rows(0).Item("Ver") = lng_G_DataVer
            dSet_Management.Tables("t_Management").Rows(0).Item("SN") = str_G_SN
            dSet_Management.Tables("t_Management").Rows(0).Item("Str_License") = ""
            adCmdBilder = New OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Management
            dAdp_Management.Update(dSet_Management, "t_Management")
        Else   'v3.1
            ' Existing database: the stored LimitDate can only shorten the in-memory limit, and
            ' when it does the encoded copy in value 2 or SN2 is rewritten so both stores agree.
            dat_Limit = dSet_Management.Tables("t_Management").Rows(0).Item("LimitDate")
            If dat_G_Limit > dat_Limit Then
                dat_G_Limit = dat_Limit
                If sng_G_WinVer >= sng_G_Vista Then
                    Dim str_SN2() As String = {"0", "0", "0", "0"}
                    ' The stored values are read first so that values 0, 1 and 3 go back as read
                    ' and only value 2 changes.
                    Form_Start.Get_Win7(str_SN2)
                    Check_Date_to_Limit(lng_L, dat_G_Limit)
                    str_SN2(2) = CStr(lng_L)
                    Form_Start.Set_Win7(str_SN2)
                Else
                    ' Without administrator rights the registry copy is left as it is.
                    If bol_G_Admin = True Then
                        reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(str_G_RegM & CStr(lng_G_Ver), True)
                        If reg_Sfusen Is Nothing Then reg_Sfusen = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(str_G_RegM & CStr(lng_G_Ver))
                        Check_Date_to_Limit(lng_L, dat_G_Limit)
                        reg_Sfusen.SetValue("SN2", CStr(lng_L))
                        reg_Sfusen.Close()
                    End If
                End If
            End If
            dat_G_WarningDate = dSet_Management.Tables("t_Management").Rows(0).Item("WarningDate")
            dat_G_StartDate = dSet_Management.Tables("t_Management").Rows(0).Item("StartDate")
            ' Management.License fills in only when Check_License left the licence at 0, so the
            ' database cannot lower a licence found in the store.
            If int_G_License = 0 Then int_G_License = dSet_Management.Tables("t_Management").Rows(0).Item("License")
        End If

    End Sub

    ''' <summary>
    ''' Reads the version from the cached Management row, which reflects the database as of that
    ''' table's last Fill.
    ''' </summary>
    Sub DB_Read_DataVer(ByRef int_Ver As Integer)
        int_Ver = dSet_Management.Tables("t_Management").Rows(0).Item("Ver")
    End Sub

    ''' <summary>
    ''' Changes the cached Management row and saves it at once; any other pending change in that row
    ''' is saved with it.
    ''' </summary>
    Sub DB_Write_DataVer(ByRef int_Ver As Integer)

        dSet_Management.Tables("t_Management").Rows(0).Item("Ver") = int_Ver
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
    End Sub

    ''' <summary>
    ''' Re-arms alarm sounds: each cached unit whose AlarmTime1 is now or later and whose
    ''' AlarmSound1 is above 0 gets AlarmDone 0, a Null included, so TimeCheck will sound it again,
    ''' while past alarms are left alone. The table is saved only when a value changed.
    ''' </summary>
    Sub DB_Unit_ReFitAlarm()
        Dim int_Flag As Boolean = False       'Update判断用フラグ
        Dim dat_Now As Date = Now
        bol_G_DataFileBusy = True

        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        Dim lng_P As Long

        For lng_P = 0 To dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows.Count - 1
            If (dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmTime1") >= dat_Now) AndAlso (dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmSound1") > 0) Then
                ' Null is replaced first so the numeric test below compares a number.
                If dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmDone") Is System.DBNull.Value Then
                    dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmDone") = 0
                    int_Flag = True
                End If
                If dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmDone") > 0 Then
                    dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("AlarmDone") = 0
                    int_Flag = True
                End If
            End If
        Next

        If int_Flag = True Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Schedule_Unit
            dAdp_Schedule_Unit.Update(dSet_Schedule_Unit, "t_Schedule_Unit")
        End If

        bol_G_DataFileBusy = False

    End Sub

    ''' <summary>
    ''' Clears the check time of every cached unit and saves the table; with no units nothing is
    ''' written.
    ''' </summary>
    Sub Data_Processing() 'v2.300 全てのデータに処理を施す
        Dim int_Flag As Boolean = False       'Update判断用フラグ
        Dim adapter As OleDbDataAdapter
        Dim dSet As New DataSet
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder

        bol_G_DataFileBusy = True
        ' dSet and adapter refer to the module's own cache and adapter, not copies, so the edits
        ' land in dSet_Schedule_Unit itself; the DataSet made on the Dim line is simply dropped.
        dSet = dSet_Schedule_Unit
        adapter = dAdp_Schedule_Unit
        Dim lng_J As Long

        'v2.300 Schedule_Unit [To_Do_Check]データクリア
        For lng_J = 0 To dSet.Tables("t_Schedule_Unit").Rows.Count - 1
            dSet.Tables("t_Schedule_Unit").Rows(lng_J).Item("CheckedTime") = #1/1/1900#
            int_Flag = True
        Next

        If int_Flag Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = adapter
            adapter.Update(dSet, "t_Schedule_Unit")
        End If

        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Busy-waits until the clock's second changes so the caller continues right at the start of a
    ''' new second; it blocks the calling thread for up to about a second and gives up after
    ''' 100,000,000 loops, logging the loop count when tracing.
    ''' </summary>
    Sub Synchronization_Second()
        Dim lng_Limit As Long = 0
        Dim int_Sec As Integer
        int_Sec = Now.Second
        While int_Sec = Now.Second And lng_Limit < 100000000
            lng_Limit = lng_Limit + 1
        End While
        If bol_G_Trace Then zlog("Synchronization_Second " & lng_Limit)
    End Sub

    ''' <summary>
    ''' Reloads Management from the database, then overwrites the licence fields, Ver and StartDate
    ''' from the globals and saves. Reloading first drops any unsaved edit to the cached row while
    ''' keeping the ID counters as stored.
    ''' </summary>
    Sub DB_License_Write()


        bol_G_DataFileBusy = True
        Dim str_Select As String
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        dSet_Management.Clear()
        str_Select = "SELECT * FROM Management"
        dAdp_Management = New OleDb.OleDbDataAdapter(str_Select, Cn)
        dAdp_Management.Fill(dSet_Management, "t_Management")

        dSet_Management.Tables("t_Management").Rows(0).Item("WarningDate") = dat_G_WarningDate
        dSet_Management.Tables("t_Management").Rows(0).Item("LimitDate") = dat_G_Limit
        dSet_Management.Tables("t_Management").Rows(0).Item("License") = int_G_License
        dSet_Management.Tables("t_Management").Rows(0).Item("SN") = str_G_SN
        dSet_Management.Tables("t_Management").Rows(0).Item("Str_License") = str_G_License
        dSet_Management.Tables("t_Management").Rows(0).Item("Ver") = lng_G_DataVer
        dSet_Management.Tables("t_Management").Rows(0).Item("StartDate") = dat_G_StartDate

        adCmdBilder = New OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
        bol_G_DataFileBusy = False

    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet, after clearing all its tables, with units running at the
    ''' midnight of dat_P's day (StartTime at or before it and EndTime after it) or starting from
    ''' that midnight up to, not including, the midnight int_Date_N days later; with int_Date_N 0
    ''' only the first group remains.
    ''' </summary>
    Sub DB_Schedule_Unit_ScopeRead(ByVal dat_P As Date, ByVal int_Date_N As Integer, ByRef dSet_ScheduleScope As DataSet)
        Dim str_Select As String
        Dim adapter As OleDbDataAdapter
        Dim dat_P2 As Date

        ' Format keeps only the date and writes it month-first, so any time in dat_P is dropped:
        ' with dat_P on day X and int_Date_N 7 the second test covers StartTime from X 00:00 up to
        ' X+7 00:00, exclusive.
        Dim str_Date1 As String = Format(dat_P, "M/d/yyyy")
        dat_P2 = dat_P.AddDays(int_Date_N)
        Dim str_Date2 As String = Format(dat_P2, "M/d/yyyy")

        Dim str_To_Do_Check As String
        Dim str_To_Do_Sort_Priority As String
        If int_G_ToDo_Sort_Priority = 0 Then
            str_To_Do_Sort_Priority = ""
        Else
            str_To_Do_Sort_Priority = "SPriority, "
        End If
        If int_G_ToDo_Sort_Checked = 0 Then
            str_To_Do_Check = ""
        Else
            str_To_Do_Check = "ToDo_Check, "
        End If

        dSet_ScheduleScope.Clear()
        str_Select = "SELECT * FROM Schedule_Unit WHERE (StartTime <= #" & str_Date1 & "# AND #" & str_Date1 & "# < EndTime) OR " & _
                                        "(#" & str_Date1 & "# <= StartTime AND StartTime < #" & str_Date2 & "#) ORDER BY StartTime, " & _
                                        str_To_Do_Check & str_To_Do_Sort_Priority & "Display_Order, Schedule_ID, Unit_ID "
        adapter = New OleDbDataAdapter(str_Select, Cn)
        adapter.Fill(dSet_ScheduleScope, "t_ScheduleScope")
        adapter = Nothing 'v003 2014/1/7追加
    End Sub

    Sub DB_Unit_AllDelete(ByVal int_Kind As Integer)
        Dim str_Select As String
        Dim Cm As OleDbCommand
        Cm = New OleDbCommand()

        bol_G_DataFileBusy = True
        If int_Kind > 0 Then
            str_Select = "DELETE FROM Schedule_Unit WHERE ToDo_Mode > 0"
        Else
            str_Select = "DELETE FROM Schedule_Unit WHERE ToDo_Mode = 0"
        End If
        Cm.Connection = Cn
        Cm.CommandText = str_Select
        Cm.ExecuteNonQuery()
        If int_Kind > 0 Then
            str_Select = "DELETE FROM Schedule WHERE ToDo_Mode > 0"
        Else
            str_Select = "DELETE FROM Schedule WHERE ToDo_Mode = 0"
        End If
        Cm.Connection = Cn
        Cm.CommandText = str_Select
        Cm.ExecuteNonQuery()
        DB_ReData("t_Schedule_Unit")
        DB_ReData("t_Schedule")
        bol_G_DataFileBusy = False
        All_ReDraw()
    End Sub

    Sub DB_Unit_KikanCn(ByVal dat_Start As Date, ByVal dat_End As Date, ByVal int_Kind As Integer, _
                                ByRef lng_Cn As Long)
        Dim adapter As New OleDbDataAdapter
        Dim dSetUnit As New DataSet
        Dim str_Select As String
        Dim str_DateS As String = Format(dat_Start, "M/d/yyyy")
        Dim str_DateE As String

        If int_Kind > 0 Then
            str_DateE = Format(dat_End, "M/d/yyyy")
            str_Select = "SELECT * FROM Schedule_Unit WHERE (StartTime >= #" & str_DateS & "# AND StartTime <= #" & str_DateE & "# AND ToDo_Mode > 0)"
        Else   'v3.1
            str_DateE = Format(dat_End.AddDays(1), "M/d/yyyy")
            str_Select = "SELECT * FROM Schedule_Unit WHERE (StartTime >= #" & str_DateS & "# AND StartTime < #" & str_DateE & "# AND ToDo_Mode = 0)"
        End If

        dSetUnit.Clear()
        adapter = New OleDbDataAdapter(str_Select, Cn)
        ' Whole rows are loaded into a throw-away DataSet only to take their count.
        adapter.Fill(dSetUnit, "t_UnitCn")

        lng_Cn = dSetUnit.Tables("t_UnitCn").Rows.Count

    End Sub

    ''' <summary>
    ''' Deletes in the database the units DB_Unit_KikanCn counts for the same arguments, reloads the
    ''' unit cache, removes schedules of that kind left with no units, and redraws; Cn must be open.
    ''' </summary>
    Sub DB_Unit_KikanDelete(ByVal dat_Start As Date, ByVal dat_End As Date, ByVal int_Kind As Integer)
        Dim str_Select As String
        Dim str_DateE As String 'v3.1
        Dim Cm As OleDbCommand
        Cm = New OleDbCommand()

        bol_G_DataFileBusy = True
        Dim str_DateS As String = Format(dat_Start, "M/d/yyyy")
        If int_Kind > 0 Then
            str_DateE = Format(dat_End, "M/d/yyyy")
            str_Select = "DELETE FROM Schedule_Unit WHERE (StartTime >= #" & str_DateS & "# AND StartTime <= #" & str_DateE & "# AND ToDo_Mode > 0)"
        Else   'v3.1
            str_DateE = Format(dat_End.AddDays(1), "M/d/yyyy")
            str_Select = "DELETE FROM Schedule_Unit WHERE (StartTime >= #" & str_DateS & "# AND StartTime < #" & str_DateE & "# AND ToDo_Mode = 0)"
        End If
        Cm.Connection = Cn
        Cm.CommandText = str_Select
        Cm.ExecuteNonQuery()

        DB_ReData("t_Schedule_Unit")
        ' Lowered here because DB_IsolationData_Delete raises and lowers the flag itself.
        bol_G_DataFileBusy = False

        DB_IsolationData_Delete(int_Kind)  'v1.40

        All_ReDraw()

    End Sub

    Sub DB_IsolationData_Delete(ByVal int_kind As Integer)
        Dim str_Select As String
        Dim adapter As New OleDbDataAdapter
        Dim dSetUnit As New DataSet
        Dim bol_D1 As Boolean
        Dim lng_N As Long
        Dim lng_N2 As Long
        Dim lng_P As Long
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder

        bol_D1 = False
        bol_G_DataFileBusy = True

        For lng_N2 = 0 To dSet_Schedule.Tables("t_Schedule").Rows.Count - 1
            If dSet_Schedule.Tables("t_Schedule").Rows(lng_N2).Item("ToDo_Mode") = int_kind Then
                lng_P = dSet_Schedule.Tables("t_Schedule").Rows(lng_N2).Item("Schedule_ID")
                str_Select = "SELECT * FROM Schedule_Unit WHERE Schedule_ID = " & lng_P
                dSetUnit.Clear()
                adapter = New OleDbDataAdapter(str_Select, Cn)
                adapter.Fill(dSetUnit, "t_UnitCn")

                lng_N = dSetUnit.Tables("t_UnitCn").Rows.Count
                If lng_N = 0 Then
                    ' Delete only marks a row loaded by Fill, so it stays in Rows and the loop's
                    ' indexes keep pointing at the same rows until Update removes it.
                    dSet_Schedule.Tables("t_Schedule").Rows(lng_N2).Delete()
                    bol_D1 = True
                End If
            End If
        Next

        If bol_D1 Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Schedule
            dAdp_Schedule.Update(dSet_Schedule, "t_Schedule")

            DB_ReData("t_Schedule")
        End If
        bol_G_DataFileBusy = False
    End Sub


    Sub ToDo_Replacement(ByVal int_Mode As Integer, ByVal dat_Target As Date, ByVal lng_Unit_ID As Long)
        'v3.06
        Dim str_DateE As String 'v3.1
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter
        Dim dSetUnit As DataSet = New DataSet
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder = New OleDbCommandBuilder
        Dim str_Select As String
        Dim lng_P2 As Long
        Dim lng_P3 As Long
        Dim lng_N As Long
        Dim lng_NV_S As Long = -1
        Dim lng_NV_T As Long = -1
        Dim lng_NV_U As Long = -1
        Dim lng_NV_F As Long = -1

        bol_G_DataFileBusy = True
        str_DateE = Format(dat_Target, "M/d/yyyy")
        str_Select = "SELECT * FROM Schedule_Unit WHERE (StartTime = #" & str_DateE & "# AND ToDo_Mode > 0) ORDER BY Display_Order, Unit_ID "
        adapter = New OleDbDataAdapter(str_Select, Cn)
        adapter.Fill(dSetUnit, "t_ToDo_Unit")
        If dSetUnit.Tables("t_ToDo_Unit").Rows.Count < 1 Then GoTo L_END

        For lng_N = 0 To dSetUnit.Tables("t_ToDo_Unit").Rows.Count - 1
            If lng_Unit_ID = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_N).Item("Unit_ID") Then
                lng_NV_T = lng_N
                ' lng_NV_F still holds the previous row's index at this point, so lng_NV_U ends as
                ' the row just before the target and stays -1 when the target is first.
                If lng_NV_F >= 0 Then lng_NV_U = lng_NV_F
            End If
            If lng_NV_S < 0 Then lng_NV_S = lng_N
            ' After the loop lng_NV_F is the last row's index.
            lng_NV_F = lng_N
        Next
        If lng_NV_T < 0 Then GoTo L_END

        Select Case int_Mode
            ' Mode 0 swaps each row with the one before it, from row 1 up to T: orders a, b, c, d
            ' with T = 2 become b, c, a, d, so the target takes the first value and each row above
            ' it moves down one place.
            Case 0  '1つ上へ
                If lng_NV_T < 1 Then GoTo L_END
                'v3.06とりあえず移動せよ
                For lng_P3 = 1 To lng_NV_T
                    lng_P2 = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3).Item("Display_Order")
                    dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3).Item("Display_Order") = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3 - 1).Item("Display_Order")
                    dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3 - 1).Item("Display_Order") = lng_P2
                Next
                ' The builder is bound to the adapter that loaded this day's rows, so Update
                ' writes only those rows; refilling through dAdp_Schedule_Unit then brings the new
                ' orders into the shared cache.
                adCmdBilder.DataAdapter = adapter
                adapter.Update(dSetUnit, "t_ToDo_Unit")
                dSet_Schedule_Unit.Clear()
                dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")
            ' Mode 1 exchanges the target's value with that of lng_NV_U, the row just before it,
            ' and does nothing when the target is first.
            Case 1  '1つ下へ
                If lng_NV_U < 0 Then GoTo L_END
                lng_P2 = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_NV_U).Item("Display_Order")
                dSetUnit.Tables("t_ToDo_Unit").Rows(lng_NV_U).Item("Display_Order") = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_NV_T).Item("Display_Order")
                dSetUnit.Tables("t_ToDo_Unit").Rows(lng_NV_T).Item("Display_Order") = lng_P2
                adCmdBilder.DataAdapter = adapter
                adapter.Update(dSetUnit, "t_ToDo_Unit")
                dSet_Schedule_Unit.Clear()
                dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")
            ' Mode 2 swaps from the last row down to T + 1: a, b, c, d with T = 1 become a, d, b,
            ' c, giving the target the largest value and moving each later row up one place;
            ' nothing happens when the target is already last.
            Case 2  '最後へ
                If lng_NV_F <= lng_NV_T Then GoTo L_END
                For lng_P3 = lng_NV_F To lng_NV_T + 1 Step -1
                    lng_P2 = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3).Item("Display_Order")
                    dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3).Item("Display_Order") = dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3 - 1).Item("Display_Order")
                    dSetUnit.Tables("t_ToDo_Unit").Rows(lng_P3 - 1).Item("Display_Order") = lng_P2
                Next
                adCmdBilder.DataAdapter = adapter
                adapter.Update(dSetUnit, "t_ToDo_Unit")
                dSet_Schedule_Unit.Clear()
                dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")
        End Select
L_END:
        adapter = Nothing 'v003 2014/1/7追加
        dSetUnit = Nothing 'v003 2014/1/7追加
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Hands out the next Schedule_ID by adding 1 to the cached Management counter and saving at
    ''' once, so a number is used up even if the caller's row is never saved.
    ''' </summary>
    Sub Get_Schedule_ID(ByRef lng_ID As Long)
        lng_ID = dSet_Management.Tables("t_Management").Rows(0).Item("Schedule_ID") + 1
        dSet_Management.Tables("t_Management").Rows(0).Item("Schedule_ID") = lng_ID
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
    End Sub

    ''' <summary>
    ''' Same scheme for Unit_ID; through DB_Schedule_Unit_Buffer, DB_Schedule_Unit_RepeatWrite
    ''' causes one Management save per generated unit.
    ''' </summary>
    Sub Get_Schedule_Unit_ID(ByRef lng_ID As Long)
        lng_ID = dSet_Management.Tables("t_Management").Rows(0).Item("Unit_ID") + 1
        dSet_Management.Tables("t_Management").Rows(0).Item("Unit_ID") = lng_ID
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
    End Sub

    ''' <summary>
    ''' Same scheme for Fusen_ID.
    ''' </summary>
    Sub Get_Fusen_ID(ByRef lng_ID As Long)
        lng_ID = dSet_Management.Tables("t_Management").Rows(0).Item("Fusen_ID") + 1
        dSet_Management.Tables("t_Management").Rows(0).Item("Fusen_ID") = lng_ID
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
    End Sub

    ''' <summary>
    ''' Sets dat_G_WarningDate and stores it in Management at once.
    ''' </summary>
    Sub Set_WarningDate(ByVal dat_P As Date)
        dat_G_WarningDate = dat_P
        dSet_Management.Tables("t_Management").Rows(0).Item("WarningDate") = dat_P
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Management
        dAdp_Management.Update(dSet_Management, "t_Management")
    End Sub

    ''' <summary>
    ''' Inserts or updates one record in the Schedule cache (int_Kind 0) or the Schedule_Unit cache
    ''' (1), inserting when the relevant ID is 0 and handing a new one back in rs_S. Inserts are
    ''' saved, and the cache reloaded, only when int_Buffer is 0; otherwise they wait for
    ''' DB_Schedule_BufferAllWrite or DB_Schedule_UnitBufferAllWrite. Updates change the last row
    ''' with the same ID and are always saved, together with anything else pending in that table.
    ''' </summary>
    Sub DB_Schedule_Write(ByVal int_Kind As Integer, ByRef rs_S As rs_Schedule, ByVal int_Buffer As Integer)
        '0:スケジュールに書き込み
        '1:スケジュールユニットに書き込み

        Dim adapter As OleDbDataAdapter
        Dim dSet As DataSet
        Dim dat_Today As Date
        Dim dRow As System.Data.DataRow 'v2.401
        Dim lng_D As Long
        Dim lng_P As Long
        Dim str_DBName As String
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()

        dSet = New DataSet
        dat_Today = Now

        bol_G_DataFileBusy = True
        ' The "already over" threshold is one minute before now: at 10:00 a unit ending at 09:58
        ' gets FOFF 1, and FON and AlarmDone 1 when its AlarmTime1 is also before 09:59, so
        ' TimeCheck neither shows nor sounds it; one ending at 10:30 keeps the caller's flags.
        dat_Today = dat_Today.AddMinutes(-1)
        If int_Kind = 0 Then
            str_DBName = "t_Schedule"
            dSet = dSet_Schedule
            adapter = dAdp_Schedule
        Else
            str_DBName = "t_Schedule_Unit"
            dSet = dSet_Schedule_Unit
            adapter = dAdp_Schedule_Unit
        End If

        If (rs_S.Schedule_ID = 0 And int_Kind = 0) Or (rs_S.Unit_ID = 0 And int_Kind = 1) Then 'v2.401 dRow前置き
            If int_Kind = 0 Then
                Get_Schedule_ID(rs_S.Schedule_ID)
            Else
                Get_Schedule_Unit_ID(rs_S.Unit_ID)
                ' A nonzero Display_Order chosen by the caller is kept; 0 takes the new Unit_ID.
                If rs_S.Display_Order = 0 Then rs_S.Display_Order = rs_S.Unit_ID
            End If
            dRow = dSet.Tables(str_DBName).NewRow()    'v2.401 変更
            If int_Kind = 1 Then 'v2.401
                dRow("Unit_ID") = rs_S.Unit_ID
                dRow("ToDo_Check") = rs_S.ToDo_Check
                If rs_S.AlarmTime1 < dat_Today Then
                    If rs_S.EndTime < dat_Today Then
                        dRow("FON") = 1
                        dRow("AlarmDone") = 1
                    Else
                        dRow("FON") = rs_S.FON
                        dRow("AlarmDone") = rs_S.AlarmDone
                    End If
                Else
                    dRow("FON") = rs_S.FON
                    dRow("AlarmDone") = rs_S.AlarmDone
                End If

                If rs_S.EndTime < dat_Today Then
                    dRow("FOFF") = 1
                Else
                    dRow("FOFF") = rs_S.FOFF
                End If
                dRow("Display_Order") = rs_S.Display_Order
                dRow("ToDoBaseDate") = rs_S.ToDoBaseDate
                dRow("CheckedTime") = #1/1/1900#
            End If
            dRow("Schedule_ID") = rs_S.Schedule_ID
            dRow("Group_ID") = rs_S.Group_ID
            dRow("ToDo_Mode") = rs_S.ToDo_Mode
            If rs_S.ToDo_Mode > 0 And int_Kind = 1 Then
                If rs_S.StartTime < Today Then
                    dRow("ToDo_Shift") = 0
                Else
                    dRow("ToDo_Shift") = rs_S.ToDo_Shift
                End If

            Else
                dRow("ToDo_Shift") = rs_S.ToDo_Shift
            End If


            dRow("Fusen_ID") = rs_S.Fusen_ID
            dRow("FCheck") = rs_S.FCheck

            dRow("FBackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.FBackColor)
            dRow("FX") = rs_S.FPoint.X
            dRow("FY") = rs_S.FPoint.Y
            dRow("FDX") = rs_S.FSPoint.X
            dRow("FDY") = rs_S.FSPoint.Y
            dRow("SName") = rs_S.Name
            dRow("SMemo") = rs_S.Memo
            dRow("StartTime") = rs_S.StartTime
            dRow("EndTime") = rs_S.EndTime
            dRow("AlarmTime1") = rs_S.AlarmTime1
            dRow("AlarmTime2") = rs_S.AlarmTime2
            dRow("AlarmMemo1") = rs_S.AlarmMemo1
            dRow("AlarmMemo2") = rs_S.AlarmMemo2
            dRow("AlarmSound1") = rs_S.AlarmSound1
            dRow("AlarmSound2") = rs_S.AlarmSound2
            dRow("SPriority") = rs_S.Priority
            dRow("SRepeatCheck") = rs_S.SRepeatCheck
            ' The repeat rule is stored only on Schedule rows; new unit rows leave those columns
            ' unset.
            If int_Kind = 0 Then
                dRow("RepeatEndDate") = rs_S.RepeatEndDate
                dRow("ARepeatCheck") = rs_S.ARepeatCheck
                dRow("SCycle") = rs_S.Cycle
                dRow("SUnit") = rs_S.Unit
                dRow("WeekCheck") = rs_S.WeekCheck  '2002.03.05
                dRow("WeekMonth") = rs_S.WeekMonth  '2002.03.05
                dRow("Mon") = rs_S.Mon  '2002.04.02
                dRow("Tue") = rs_S.Tue
                dRow("Wed") = rs_S.Wed
                dRow("Thu") = rs_S.Thu
                dRow("Fri") = rs_S.Fri
                dRow("Sat") = rs_S.Sat
                dRow("Sun") = rs_S.Sun
            End If
            dRow("Opacity") = rs_S.Opacity
            dRow("ForeColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.ForeColor)
            dRow("BackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.BackColor)
            dSet.Tables(str_DBName).Rows.Add(dRow)
            ' With int_Buffer nonzero the row stays in the cache only, marked as added, until a
            ' later Update saves it.
            If int_Buffer = 0 Then
                adCmdBilder.DataAdapter = adapter
                adapter.Update(dSet, str_DBName)
            End If
        Else
            If int_Kind = 0 Then
                lng_D = -1
                ' No early exit, so with duplicate IDs the last matching row is the one changed;
                ' with no match nothing is written.
                For lng_P = 0 To dSet.Tables(str_DBName).Rows.Count - 1
                    If rs_S.Schedule_ID = dSet.Tables(str_DBName).Rows(lng_P).Item("Schedule_ID") Then lng_D = lng_P
                Next
            Else
                lng_D = -1
                For lng_P = 0 To dSet.Tables(str_DBName).Rows.Count - 1
                    If rs_S.Unit_ID = dSet.Tables(str_DBName).Rows(lng_P).Item("Unit_ID") Then lng_D = lng_P
                Next
            End If

            If lng_D >= 0 Then
                If int_Kind = 1 Then
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Unit_ID") = rs_S.Unit_ID
                    dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Check") = rs_S.ToDo_Check
                    If rs_S.AlarmTime1 < dat_Today Then
                        If rs_S.EndTime < dat_Today Then
                            dSet.Tables(str_DBName).Rows(lng_D).Item("FON") = 1
                            dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmDone") = 1
                        Else
                            dSet.Tables(str_DBName).Rows(lng_D).Item("FON") = rs_S.FON
                            dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmDone") = rs_S.AlarmDone
                        End If
                    Else
                        dSet.Tables(str_DBName).Rows(lng_D).Item("FON") = rs_S.FON
                        dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmDone") = rs_S.AlarmDone
                    End If

                    If rs_S.EndTime < dat_Today Then
                        dSet.Tables(str_DBName).Rows(lng_D).Item("FOFF") = 1
                    Else
                        dSet.Tables(str_DBName).Rows(lng_D).Item("FOFF") = rs_S.FOFF
                    End If
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Display_Order") = rs_S.Display_Order
                    dSet.Tables(str_DBName).Rows(lng_D).Item("ToDoBaseDate") = rs_S.ToDoBaseDate
                    ' Unlike an insert, an update copies CheckedTime from the record.
                    dSet.Tables(str_DBName).Rows(lng_D).Item("CheckedTime") = rs_S.CheckedTime
                End If
                dSet.Tables(str_DBName).Rows(lng_D).Item("Schedule_ID") = rs_S.Schedule_ID
                dSet.Tables(str_DBName).Rows(lng_D).Item("Group_ID") = rs_S.Group_ID
                dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Mode") = rs_S.ToDo_Mode
                dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Shift") = rs_S.ToDo_Shift

                dSet.Tables(str_DBName).Rows(lng_D).Item("Fusen_ID") = rs_S.Fusen_ID
                dSet.Tables(str_DBName).Rows(lng_D).Item("FCheck") = rs_S.FCheck
                dSet.Tables(str_DBName).Rows(lng_D).Item("FBackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.FBackColor)
                dSet.Tables(str_DBName).Rows(lng_D).Item("FX") = rs_S.FPoint.X
                dSet.Tables(str_DBName).Rows(lng_D).Item("FY") = rs_S.FPoint.Y
                dSet.Tables(str_DBName).Rows(lng_D).Item("FDX") = rs_S.FSPoint.X
                dSet.Tables(str_DBName).Rows(lng_D).Item("FDY") = rs_S.FSPoint.Y
                dSet.Tables(str_DBName).Rows(lng_D).Item("SName") = rs_S.Name
                dSet.Tables(str_DBName).Rows(lng_D).Item("SMemo") = rs_S.Memo
                dSet.Tables(str_DBName).Rows(lng_D).Item("StartTime") = rs_S.StartTime
                dSet.Tables(str_DBName).Rows(lng_D).Item("EndTime") = rs_S.EndTime
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmTime1") = rs_S.AlarmTime1
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmTime2") = rs_S.AlarmTime2
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmMemo1") = rs_S.AlarmMemo1
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmMemo2") = rs_S.AlarmMemo2
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmSound1") = rs_S.AlarmSound1
                dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmSound2") = rs_S.AlarmSound2
                dSet.Tables(str_DBName).Rows(lng_D).Item("SPriority") = rs_S.Priority
                dSet.Tables(str_DBName).Rows(lng_D).Item("SRepeatCheck") = rs_S.SRepeatCheck
                If int_Kind = 0 Then
                    dSet.Tables(str_DBName).Rows(lng_D).Item("RepeatEndDate") = rs_S.RepeatEndDate
                    dSet.Tables(str_DBName).Rows(lng_D).Item("ARepeatCheck") = rs_S.ARepeatCheck
                    dSet.Tables(str_DBName).Rows(lng_D).Item("SCycle") = rs_S.Cycle
                    dSet.Tables(str_DBName).Rows(lng_D).Item("SUnit") = rs_S.Unit
                    dSet.Tables(str_DBName).Rows(lng_D).Item("WeekCheck") = rs_S.WeekCheck  '2002.03.05
                    dSet.Tables(str_DBName).Rows(lng_D).Item("WeekMonth") = rs_S.WeekMonth  '2002.03.05
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Mon") = rs_S.Mon  '2002.04.02
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Tue") = rs_S.Tue
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Wed") = rs_S.Wed
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Thu") = rs_S.Thu
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Fri") = rs_S.Fri
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Sat") = rs_S.Sat
                    dSet.Tables(str_DBName).Rows(lng_D).Item("Sun") = rs_S.Sun
                End If

                dSet.Tables(str_DBName).Rows(lng_D).Item("Opacity") = rs_S.Opacity
                dSet.Tables(str_DBName).Rows(lng_D).Item("ForeColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.ForeColor)
                dSet.Tables(str_DBName).Rows(lng_D).Item("BackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.BackColor)
                ' This Update also saves any rows still pending in the same cache from earlier
                ' buffered calls.
                adCmdBilder.DataAdapter = adapter
                adapter.Update(dSet, str_DBName)
            End If
        End If

        ' The reload discards anything still unsaved in the cache, such as rows buffered earlier
        ' when this call ran no Update, as with an update whose ID was not found.
        If int_Buffer = 0 Then
            dSet.Clear()
            adapter.Fill(dSet, str_DBName)
        End If
        If int_Kind = 0 Then
            dSet_Schedule = dSet
        Else
            dSet_Schedule_Unit = dSet
        End If
        dSet = Nothing 'v003 2014/1/7追加
        adapter = Nothing 'v003 2014/1/7追加
        bol_G_DataFileBusy = False
    End Sub

    Sub ToDo_Shift_Check(ByVal dat_P As Date)
        Dim adapter As OleDbDataAdapter
        Dim dat_SubST As Date
        Dim dat_SubED As Date
        Dim int_Flag As Boolean = False
        Dim lng_D As Long
        Dim int_Shift As Integer
        Dim int_ToDo_Check As Integer
        Dim dSet As New DataSet
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        bol_G_DataFileBusy = True
        dSet = dSet_Schedule_Unit
        adapter = dAdp_Schedule_Unit
        For lng_D = 0 To dSet.Tables("t_Schedule_Unit").Rows.Count - 1
            If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("ToDo_Mode") > 0 Then
                int_Shift = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("ToDo_Shift")
                int_ToDo_Check = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("ToDo_Check")
                dat_SubST = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("StartTime")
                dat_SubED = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("EndTime")
                If int_Shift > 0 And int_ToDo_Check = 0 And dat_SubST < dat_P Then
                    dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("StartTime") = dat_P
                    dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("EndTime") = dat_P
                    int_Flag = True
                End If
            End If
        Next

        If int_Flag Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = adapter
            adapter.Update(dSet, "t_Schedule_Unit")
        End If
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Looks dat_P up among the cached holidays by exact equality, so a dat_P carrying a time of
    ''' day matches only a row with that same time. On a match int_L is 1 and str_Memo and
    ''' col_BackColor come from the last matching row; otherwise int_L is 0, str_Memo is empty and
    ''' col_BackColor keeps the caller's value.
    ''' </summary>
    Sub Holiday_Check(ByVal dat_P As Date, ByRef int_L As Integer, ByRef str_Memo As String, ByRef col_BackColor As Color)
        Dim lng_N As Long
        int_L = 0
        str_Memo = ""
        For lng_N = 0 To dSet_Holiday.Tables("t_Holiday").Rows.Count - 1
            If dat_P = dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("Holiday_Date") Then
                str_Memo = dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("HMemo")
                col_BackColor = System.Drawing.ColorTranslator.FromWin32(dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("BColor"))
                int_L = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates every cached holiday row for dat_P or, when there is none, adds one, then saves and
    ''' reloads the Holiday cache. int_L is 1 only when an existing row was changed and 0 when a new
    ''' row was added.
    ''' </summary>
    Sub Holiday_Set(ByVal dat_P As Date, ByRef int_L As Integer, ByVal str_Memo As String, ByVal col_BackColor As Color)
        Dim lng_N As Long
        Dim int_Flag As Boolean = False
        Dim dRow As System.Data.DataRow
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder

        bol_G_DataFileBusy = True
        int_L = 0
        For lng_N = 0 To dSet_Holiday.Tables("t_Holiday").Rows.Count - 1
            If dat_P = dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("Holiday_Date") Then
                dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("HMemo") = str_Memo
                dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("BColor") = System.Drawing.ColorTranslator.ToWin32(col_BackColor)
                int_L = 1
                int_Flag = True
            End If
        Next

        If int_Flag = False Then
            dRow = dSet_Holiday.Tables("t_Holiday").NewRow()
            dRow("Holiday_Date") = dat_P
            dRow("HMemo") = str_Memo
            dRow("BColor") = System.Drawing.ColorTranslator.ToWin32(col_BackColor)
            dSet_Holiday.Tables("t_Holiday").Rows.Add(dRow)
            int_Flag = True
        End If

        ' int_Flag is always True by this point, so the save and reload always run.
        If int_Flag Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Holiday
            dAdp_Holiday.Update(dSet_Holiday, "t_Holiday")
            dSet_Holiday.Clear()
            dAdp_Holiday.Fill(dSet_Holiday, "t_Holiday")
        End If
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Deletes the last cached holiday row for dat_P and saves at once; earlier duplicates for the
    ''' same date stay, and an absent date writes nothing.
    ''' </summary>
    Sub Holiday_ReSet(ByVal dat_P As Date)
        Dim lng_N As Long
        Dim lng_D1 As Long = -1

        bol_G_DataFileBusy = True
        For lng_N = 0 To dSet_Holiday.Tables("t_Holiday").Rows.Count - 1
            If dat_P = dSet_Holiday.Tables("t_Holiday").Rows(lng_N).Item("Holiday_Date") Then
                lng_D1 = lng_N
            End If
        Next
        If lng_D1 >= 0 Then
            dSet_Holiday.Tables("t_Holiday").Rows(lng_D1).Delete()
            Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Holiday
            dAdp_Holiday.Update(dSet_Holiday, "t_Holiday")
        End If

        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Sets SPriority to int_GConst_PriorityBase on every cached unit and saves the table, which
    ''' also writes any rows still pending in it; it leaves bol_G_DataFileBusy alone.
    ''' </summary>
    Sub Priority_Set()

        Dim adapter As OleDbDataAdapter
        Dim dSetUnit As New DataSet
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        Dim lng_P As Long

        dSetUnit = dSet_Schedule_Unit
        adapter = dAdp_Schedule_Unit

        For lng_P = 0 To dSetUnit.Tables("t_Schedule_Unit").Rows.Count - 1
            dSetUnit.Tables("t_Schedule_Unit").Rows(lng_P).Item("SPriority") = int_GConst_PriorityBase
        Next

        adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = adapter
        adapter.Update(dSetUnit, "t_Schedule_Unit")

    End Sub

    Sub TimeCheck(ByVal dat_Now As Date)
        Dim dat_Tar As Date
        Dim dat_End As Date
        Dim dat_Alarm As Date
        Dim bol_Up As Boolean = False
        Dim bol_Delete As Boolean
        Dim AlarmFusenFlag As Boolean
        Dim adapter As OleDbDataAdapter
        Dim str_Schedule_Memo As String
        Dim BackColor As Color
        Dim PFusen_ID As Long
        Dim PSchedule_ID As Long
        Dim lng_D As Long
        Dim dSet As New DataSet
        Dim lng_AlarmCn As Long = 0
        Dim PUnit_ID As Long
        Dim PGroup_ID As Long
        Dim int_Sound As Integer
        Dim int_SoundCn As Integer = 0

        Dim int_Point_XY As Point 'v3.3
        Dim int_Point_DXY As Point 'v3.3

        Dim lng_FNum As Long = 0 'v3.16
        Dim str_Time As String

        dSet = dSet_Schedule_Unit
        adapter = dAdp_Schedule_Unit

        bol_G_DataFileBusy = True
        For lng_D = 0 To dSet.Tables("t_Schedule_Unit").Rows.Count - 1

            ' Once lng_GConst_AlarmFusenMax notes exist in this pass, the remaining units are
            ' skipped altogether, including their Null fix and removal check, until the next call.
            If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("ToDo_Mode") = 0 And lng_AlarmCn < lng_GConst_AlarmFusenMax Then
                bol_Delete = False
                AlarmFusenFlag = False
                ' A Null AlarmDone is made 0 so the comparisons below work; the change is saved
                ' with the rest.
                If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") Is System.DBNull.Value Then
                    dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") = 0
                    bol_Up = True
                    If bol_G_Trace Then
                        zlog("TimeCheck AlarmDone Null " & dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmTime1"))
                        If bol_G_ErrMsgBox Then MsgBox("TimeCheck AlarmDone Null", MsgBoxStyle.Critical)
                    End If
                End If
                ' The note branch runs when the note has not been handled (FON 0) or the sound is
                ' still due (AlarmDone 0), and only once AlarmTime1 is at or before dat_Now.
                If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FON") = 0 Or dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") = 0 Then
                    dat_Alarm = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmTime1") 'v2.306
                    If dat_Alarm <= dat_Now Then
                        dat_Tar = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("StartTime")
                        dat_End = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("EndTime") 'v2.406

                        ' The note text is the start date and time, then the end: 09:05 to 10:30
                        ' on the same day gives "… 09:05 - 10:30", while an end on another day
                        ' adds its month and day as "MM/dd 01:00"; Right("0" & 9, 2) gives "09".
                        str_Time = dat_Tar.Date & " " & Microsoft.VisualBasic.Right("0" & dat_Tar.Hour, 2) & ":" & Microsoft.VisualBasic.Right("0" & dat_Tar.Minute, 2)
                        If dat_Tar.Date = dat_End.Date Then
                            str_Time = str_Time & " - " & Microsoft.VisualBasic.Right("0" & dat_End.Hour, 2) & ":" & Microsoft.VisualBasic.Right("0" & dat_End.Minute, 2)
                        Else
                            str_Time = str_Time & " - " & Microsoft.VisualBasic.Right("0" & dat_End.Month, 2) & "/" & Microsoft.VisualBasic.Right("0" & dat_End.Day, 2) & " " & _
                                                          Microsoft.VisualBasic.Right("0" & dat_End.Hour, 2) & ":" & Microsoft.VisualBasic.Right("0" & dat_End.Minute, 2)
                        End If
                        str_Schedule_Memo = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("SMemo")
                        BackColor = System.Drawing.ColorTranslator.FromWin32(dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FBackColor"))
                        int_Point_XY.X = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FX")
                        int_Point_XY.Y = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FY")
                        int_Point_DXY.X = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FDX")
                        int_Point_DXY.Y = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FDY")
                        int_Sound = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmSound1")

                        PGroup_ID = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("Group_ID")
                        PUnit_ID = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("Unit_ID")
                        PSchedule_ID = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("Schedule_ID")

                        If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FON") = 0 Then

                            ' A note never shown whose EndTime has already passed is not created,
                            ' and FOFF becomes 1 so no removal is tried later; otherwise a note is
                            ' made and counted toward the per-pass limit.
                            If (dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF") = 0) And (dat_End <= dat_Now) Then 'v2.302 Fusen_Off 即消し条件変更
                                dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF") = 1
                            Else
                                lng_AlarmCn = lng_AlarmCn + 1

                                '以下v3.16
                                If bol_G_Trace Then zlog("Fusen_Create2 (" & lng_FNum & ")")
                                Form_Start.Fusen_Create2(0, PGroup_ID, PUnit_ID, PSchedule_ID, PFusen_ID, lng_FNum, str_Time, str_Schedule_Memo, BackColor, int_Point_XY, int_Point_DXY, True, int_G_Schedule_Fusen_TopMost) 'v3.15
                                If bol_G_Trace Then zlog("Fusen_To_DB (" & lng_FNum & ")")
                                Form_Start.Fusen_To_DB(lng_FNum)

                                bol_Delete = True
                            End If
                            ' In both branches the unit is marked FON 1 and AlarmFusenFlag is set,
                            ' which keeps the removal block below from acting on it in this same
                            ' pass.
                            dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("Fusen_ID") = PFusen_ID 'v2.300
                            dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FON") = 1
                            bol_Up = True
                            AlarmFusenFlag = True
                        End If
                        ' Sound handling, only for AlarmSound1 above 0: an alarm more than a day
                        ' old is marked done silently unless a note was just made for it;
                        ' otherwise int_G_Sound is played, at most three times per pass, and
                        ' AlarmDone becomes 1 even when the three-sound cap skipped the playing.
                        If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") = 0 Then
                            If int_Sound > 0 Then
                                ' With dat_Now at 10:00, an AlarmTime1 of 09:00 the day before
                                ' passes this test, since 09:00 plus one day is before 10:00, and
                                ' is dropped when no note was just created.
                                If (dat_Alarm.AddDays(1) < dat_Now) And (bol_Delete = False) Then
                                    If bol_G_Trace Then zlog("TimeCheck AlarmSound Cancel!!! " & dat_Alarm & " FON=" & dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FON") & " FOFF=" & dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF"))
                                    dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") = 1
                                    bol_Up = True
                                Else
                                    If bol_G_Trace Then zlog("TimeCheck AlarmSound " & dat_Alarm & " FON=" & dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FON") & " FOFF=" & dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF"))
                                    If int_SoundCn < 3 Then
                                        int_SoundCn = int_SoundCn + 1
                                        Fusen_Sound(int_G_Sound)
                                    End If
                                    dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("AlarmDone") = 1
                                    bol_Up = True
                                End If
                            End If

                        End If
                    End If
                End If
                'v3.08フォーム生成中のアラームフックを1回にするBlock 
                If dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF") = 0 And AlarmFusenFlag = False Then
                    ' Removal: a unit whose note is still up (FOFF 0) and whose EndTime is at or
                    ' before dat_Now has its note deleted by the stored Fusen_ID, with
                    ' int_G_Fusen_UnDelete passed on, and FOFF set to 1.
                    dat_End = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("EndTime")
                    If dat_End <= dat_Now Then
                        PFusen_ID = dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("Fusen_ID") 'v2.300
                        Form_Start.Fusen_Delete(PFusen_ID, int_G_Fusen_UnDelete, 1) 'v1.12
                        dSet.Tables("t_Schedule_Unit").Rows(lng_D).Item("FOFF") = 1
                        bol_Up = True
                    End If
                End If
            End If
        Next
        If bol_Up Then
            Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = adapter
            adapter.Update(dSet, "t_Schedule_Unit")
        End If
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Adds a new unit row to the unit cache without saving it, and only when rs_S.Unit_ID is 0; a
    ''' record that already has a Unit_ID is ignored. The new Unit_ID is taken at once, Management
    ''' being saved, rs_S receives it, and Display_Order is always set to it;
    ''' DB_Schedule_UnitBufferAllWrite saves the buffered rows.
    ''' </summary>
    Sub DB_Schedule_Unit_Buffer(ByRef rs_S As rs_Schedule)
        '1件書き込み バッファのみ
        'v2.401=================

        Dim dat_Today As Date
        Dim dRow As System.Data.DataRow

        ' Unlike DB_Schedule_Write, the "already over" tests here use now itself, without a
        ' one-minute margin.
        dat_Today = Now

        If rs_S.Unit_ID = 0 Then
            Get_Schedule_Unit_ID(rs_S.Unit_ID)
            rs_S.Display_Order = rs_S.Unit_ID
            dRow = dSet_Schedule_Unit.Tables("t_Schedule_Unit").NewRow()
            dRow("Unit_ID") = rs_S.Unit_ID
            dRow("ToDo_Check") = rs_S.ToDo_Check
            dRow("Schedule_ID") = rs_S.Schedule_ID
            dRow("Group_ID") = rs_S.Group_ID
            dRow("ToDo_Mode") = rs_S.ToDo_Mode
            If rs_S.ToDo_Mode > 0 Then
                If rs_S.StartTime < Today Then
                    dRow("ToDo_Shift") = 0
                Else
                    dRow("ToDo_Shift") = rs_S.ToDo_Shift
                End If
            Else
                dRow("ToDo_Shift") = 0
            End If


            dRow("Fusen_ID") = rs_S.Fusen_ID
            dRow("FCheck") = rs_S.FCheck
            If rs_S.AlarmTime1 < dat_Today Then
                If rs_S.EndTime < dat_Today Then
                    dRow("FON") = 1
                    dRow("AlarmDone") = 1
                Else
                    dRow("FON") = rs_S.FON
                    dRow("AlarmDone") = rs_S.AlarmDone
                End If
            Else
                dRow("FON") = rs_S.FON
                dRow("AlarmDone") = rs_S.AlarmDone
            End If
            If rs_S.EndTime < dat_Today Then
                dRow("FOFF") = 1
            Else
                dRow("FOFF") = rs_S.FOFF
            End If
            dRow("Display_Order") = rs_S.Display_Order
            dRow("FBackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.FBackColor)
            dRow("FX") = rs_S.FPoint.X
            dRow("FY") = rs_S.FPoint.Y
            dRow("FDX") = rs_S.FSPoint.X
            dRow("FDY") = rs_S.FSPoint.Y
            dRow("SName") = rs_S.Name
            dRow("SMemo") = rs_S.Memo
            dRow("ToDoBaseDate") = rs_S.StartTime.Date
            dRow("StartTime") = rs_S.StartTime
            dRow("EndTime") = rs_S.EndTime
            dRow("AlarmTime1") = rs_S.AlarmTime1
            dRow("AlarmTime2") = rs_S.AlarmTime2 'v1.40追加 993ms
            ' CheckedTime is copied from the record here, while DB_Schedule_Write's insert uses
            ' the fixed early date.
            dRow("CheckedTime") = rs_S.CheckedTime
            dRow("AlarmMemo1") = rs_S.AlarmMemo1
            dRow("AlarmMemo2") = rs_S.AlarmMemo2
            dRow("AlarmSound1") = rs_S.AlarmSound1
            dRow("AlarmSound2") = rs_S.AlarmSound2
            dRow("SPriority") = rs_S.Priority
            dRow("SRepeatCheck") = rs_S.SRepeatCheck
            dRow("Opacity") = rs_S.Opacity
            dRow("ForeColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.ForeColor)
            dRow("BackColor") = System.Drawing.ColorTranslator.ToWin32(rs_S.BackColor)
            dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows.Add(dRow)
        End If
    End Sub

    ''' <summary>
    ''' Saves every pending insert, change and delete of the unit cache in one Update, then reloads
    ''' it so the rows carry what the database holds.
    ''' </summary>
    Sub DB_Schedule_UnitBufferAllWrite()
        'バッファUnit全て書き込み
        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Schedule_Unit
        dAdp_Schedule_Unit.Update(dSet_Schedule_Unit, "t_Schedule_Unit")
        dSet_Schedule_Unit.Clear()
        dAdp_Schedule_Unit.Fill(dSet_Schedule_Unit, "t_Schedule_Unit")

    End Sub

    ''' <summary>
    ''' Same as DB_Schedule_UnitBufferAllWrite for the Schedule cache; inserts left pending by
    ''' DB_Schedule_Write with a nonzero int_Buffer are saved here.
    ''' </summary>
    Sub DB_Schedule_BufferAllWrite()
        'バッファSchedule全て書き込み

        Dim adCmdBilder As New System.Data.OleDb.OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Schedule
        dAdp_Schedule.Update(dSet_Schedule, "t_Schedule")
        dSet_Schedule.Clear()
        dAdp_Schedule.Fill(dSet_Schedule, "t_Schedule")

    End Sub

    ''' <summary>
    ''' Copies the last cached row with rs_S's Schedule_ID (kind 0) or Unit_ID (kind 1) into rs_S;
    ''' with no match rs_S is left as it came. Unit-only fields are read only for kind 1 and the
    ''' repeat rule only for kind 0, so the other group keeps the caller's values, and a Null in any
    ''' column read here cannot be converted and throws.
    ''' </summary>
    Sub DB_Schedule_Read(ByVal int_Kind As Integer, ByRef rs_S As rs_Schedule)

        Dim dSet As New DataSet
        Dim adapter As New OleDbDataAdapter
        Dim lng_D As Long
        Dim lng_P As Long
        Dim str_DBName As String
        If int_Kind = 0 Then
            dSet = dSet_Schedule
            adapter = dAdp_Schedule
            str_DBName = "t_Schedule"
            lng_D = -1
            For lng_P = 0 To dSet.Tables(str_DBName).Rows.Count - 1
                If rs_S.Schedule_ID = dSet.Tables(str_DBName).Rows(lng_P).Item("Schedule_ID") Then lng_D = lng_P
            Next
        Else
            dSet = dSet_Schedule_Unit
            adapter = dAdp_Schedule_Unit
            str_DBName = "t_Schedule_Unit"
            lng_D = -1
            For lng_P = 0 To dSet.Tables(str_DBName).Rows.Count - 1
                If rs_S.Unit_ID = dSet.Tables(str_DBName).Rows(lng_P).Item("Unit_ID") Then lng_D = lng_P
            Next
        End If

        If lng_D >= 0 Then
            If int_Kind = 1 Then 'Unitの場合のみ 
                rs_S.Unit_ID = dSet.Tables(str_DBName).Rows(lng_D).Item("Unit_ID")
                rs_S.ToDo_Check = dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Check")
                rs_S.FON = dSet.Tables(str_DBName).Rows(lng_D).Item("FON")
                rs_S.FOFF = dSet.Tables(str_DBName).Rows(lng_D).Item("FOFF")
                rs_S.AlarmDone = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmDone")
                rs_S.Display_Order = dSet.Tables(str_DBName).Rows(lng_D).Item("Display_Order")
                rs_S.ToDoBaseDate = dSet.Tables(str_DBName).Rows(lng_D).Item("ToDoBaseDate")
                rs_S.CheckedTime = dSet.Tables(str_DBName).Rows(lng_D).Item("CheckedTime")
            End If
            rs_S.Schedule_ID = dSet.Tables(str_DBName).Rows(lng_D).Item("Schedule_ID")
            rs_S.Group_ID = dSet.Tables(str_DBName).Rows(lng_D).Item("Group_ID")
            rs_S.ToDo_Mode = dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Mode")
            rs_S.ToDo_Shift = dSet.Tables(str_DBName).Rows(lng_D).Item("ToDo_Shift")
            rs_S.Fusen_ID = dSet.Tables(str_DBName).Rows(lng_D).Item("Fusen_ID")
            rs_S.FCheck = dSet.Tables(str_DBName).Rows(lng_D).Item("FCheck")
            rs_S.FBackColor = System.Drawing.ColorTranslator.FromWin32(dSet.Tables(str_DBName).Rows(lng_D).Item("FBackColor"))
            rs_S.FPoint.X = dSet.Tables(str_DBName).Rows(lng_D).Item("FX")
            rs_S.FPoint.Y = dSet.Tables(str_DBName).Rows(lng_D).Item("FY")
            rs_S.FSPoint.X = dSet.Tables(str_DBName).Rows(lng_D).Item("FDX")
            rs_S.FSPoint.Y = dSet.Tables(str_DBName).Rows(lng_D).Item("FDY")
            rs_S.Name = dSet.Tables(str_DBName).Rows(lng_D).Item("SName")
            rs_S.Memo = dSet.Tables(str_DBName).Rows(lng_D).Item("SMemo")
            rs_S.StartTime = dSet.Tables(str_DBName).Rows(lng_D).Item("StartTime")
            rs_S.EndTime = dSet.Tables(str_DBName).Rows(lng_D).Item("EndTime")
            rs_S.AlarmTime1 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmTime1")
            rs_S.AlarmTime2 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmTime2")  'v1.40追加 993ms
            rs_S.AlarmMemo1 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmMemo1")
            rs_S.AlarmMemo2 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmMemo2")
            rs_S.AlarmSound1 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmSound1")
            rs_S.AlarmSound2 = dSet.Tables(str_DBName).Rows(lng_D).Item("AlarmSound2")
            rs_S.Priority = dSet.Tables(str_DBName).Rows(lng_D).Item("SPriority")
            rs_S.SRepeatCheck = dSet.Tables(str_DBName).Rows(lng_D).Item("SRepeatCheck")
            If int_Kind = 0 Then
                rs_S.RepeatEndDate = dSet.Tables(str_DBName).Rows(lng_D).Item("RepeatEndDate")
                rs_S.ARepeatCheck = dSet.Tables(str_DBName).Rows(lng_D).Item("ARepeatCheck")
                rs_S.Cycle = dSet.Tables(str_DBName).Rows(lng_D).Item("SCycle") '2002.01.27
                rs_S.Unit = dSet.Tables(str_DBName).Rows(lng_D).Item("SUnit") '2002.01.27
                rs_S.WeekCheck = dSet.Tables(str_DBName).Rows(lng_D).Item("WeekCheck") '2002.03.05
                rs_S.WeekMonth = dSet.Tables(str_DBName).Rows(lng_D).Item("WeekMonth") '2002.03.05
                rs_S.Mon = dSet.Tables(str_DBName).Rows(lng_D).Item("Mon") '2002.04.02
                rs_S.Tue = dSet.Tables(str_DBName).Rows(lng_D).Item("Tue")
                rs_S.Wed = dSet.Tables(str_DBName).Rows(lng_D).Item("Wed")
                rs_S.Thu = dSet.Tables(str_DBName).Rows(lng_D).Item("Thu")
                rs_S.Fri = dSet.Tables(str_DBName).Rows(lng_D).Item("Fri")
                rs_S.Sat = dSet.Tables(str_DBName).Rows(lng_D).Item("Sat")
                rs_S.Sun = dSet.Tables(str_DBName).Rows(lng_D).Item("Sun")
            End If

            rs_S.Opacity = dSet.Tables(str_DBName).Rows(lng_D).Item("Opacity")
            rs_S.ForeColor = System.Drawing.ColorTranslator.FromWin32(dSet.Tables(str_DBName).Rows(lng_D).Item("ForeColor"))
            rs_S.BackColor = System.Drawing.ColorTranslator.FromWin32(dSet.Tables(str_DBName).Rows(lng_D).Item("BackColor"))
        End If

    End Sub

    ''' <summary>
    ''' Deletes the last cached Schedule row with this ID and saves at once; its units are not
    ''' touched, DB_Schedule_Unit_AllDelete removes those.
    ''' </summary>
    Sub DB_Schedule_Delete(ByVal lng_Schedule_ID As Long)
        Dim lng_P As Integer
        Dim lng_D As Integer
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder

        bol_G_DataFileBusy = True

        lng_D = -1
        For lng_P = 0 To dSet_Schedule.Tables("t_Schedule").Rows.Count - 1
            If lng_Schedule_ID = dSet_Schedule.Tables("t_Schedule").Rows(lng_P).Item("Schedule_ID") Then lng_D = lng_P
        Next
        If lng_D >= 0 Then
            dSet_Schedule.Tables("t_Schedule").Rows(lng_D).Delete()
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Schedule
            dAdp_Schedule.Update(dSet_Schedule, "t_Schedule")
        End If
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Deletes a schedule's units from the cache and saves. With int_UpdateMode 0 all go; above 0,
    ''' units whose start day is before dat_Update's day are kept and counted in lng_Result,
    ''' matching DB_Schedule_Unit_RepeatWrite, which skips those days for the same arguments. For
    ''' units on days 1 to 10 and dat_Update on day 6, days 1–5 stay (lng_Result 5) and days 6–10
    ''' go.
    ''' </summary>
    Sub DB_Schedule_Unit_AllDelete(ByVal lng_Schedule_ID As Long, ByVal int_UpdateMode As Integer, _
                                   ByVal dat_Update As Date, ByRef lng_Result As Long)
        Dim lng_P As Integer
        Dim lng_D As Integer
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder
        Dim dat_Start As Date

        bol_G_DataFileBusy = True
        lng_Result = 0
        lng_D = -1
        For lng_P = 0 To dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows.Count - 1
            If lng_Schedule_ID = dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("Schedule_ID") Then
                If int_UpdateMode > 0 Then
                    dat_Start = dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("StartTime")
                    If dat_Update.Date <= dat_Start.Date Then
                        dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Delete()
                        lng_D = lng_P
                    Else
                        lng_Result = lng_Result + 1
                    End If
                Else
                    dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Delete()
                    lng_D = lng_P
                End If
            End If
        Next
        If lng_D >= 0 Then
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Schedule_Unit
            dAdp_Schedule_Unit.Update(dSet_Schedule_Unit, "t_Schedule_Unit")
        End If
        bol_G_DataFileBusy = False
    End Sub

    ''' <summary>
    ''' Counts the cached units with this Schedule_ID, rows added but not yet saved included.
    ''' </summary>
    Sub DB_Schedule_Unit_Count(ByVal lng_Schedule_ID As Long, ByRef lng_Cnt As Long)
        Dim lng_P As Integer
        Dim lng_D As Integer

        lng_Cnt = 0
        lng_D = -1
        For lng_P = 0 To dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows.Count - 1
            If lng_Schedule_ID = dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("Schedule_ID") Then
                lng_Cnt = lng_Cnt + 1
                lng_D = lng_P
            End If
        Next


    End Sub


    ''' <summary>
    ''' Deletes the last cached unit with this Unit_ID and saves at once; an unknown ID writes
    ''' nothing.
    ''' </summary>
    Sub DB_Schedule_Unit_Delete(ByVal lng_Unit_ID As Long)
        Dim lng_P As Integer
        Dim lng_D As Integer
        Dim adCmdBilder As System.Data.OleDb.OleDbCommandBuilder

        bol_G_DataFileBusy = True
        lng_D = -1
        For lng_P = 0 To dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows.Count - 1
            If lng_Unit_ID = dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_P).Item("Unit_ID") Then lng_D = lng_P
        Next
        If lng_D >= 0 Then
            dSet_Schedule_Unit.Tables("t_Schedule_Unit").Rows(lng_D).Delete()
            adCmdBilder = New System.Data.OleDb.OleDbCommandBuilder()
            adCmdBilder.DataAdapter = dAdp_Schedule_Unit
            dAdp_Schedule_Unit.Update(dSet_Schedule_Unit, "t_Schedule_Unit")
        End If
        bol_G_DataFileBusy = False
    End Sub
    ''' <summary>
    ''' Moves each channel halfway toward 255 and returns an opaque colour. The halves are floating
    ''' point and are rounded to even on the way into the Integer, so 100 gives 100 + 77.5 = 177.5,
    ''' stored as 178, and 0 gives 127.5, stored as 128.
    ''' </summary>
    Sub Color_Tran(ByVal col_C1 As Color, ByRef col_C2 As Color)
        Dim int_R As Integer
        Dim int_G As Integer
        Dim int_B As Integer

        int_R = col_C1.R
        int_G = col_C1.G
        int_B = col_C1.B

        int_R = int_R + (255 - int_R) / 2
        int_G = int_G + (255 - int_G) / 2
        int_B = int_B + (255 - int_B) / 2

        col_C2 = Color.FromArgb(int_R, int_G, int_B)

    End Sub

    Sub All_ReDraw()
        If Form_Main.Visible = True Then
            Form_Main.ReDraw()
        End If
        If Form_Schedule.Visible = True Then
            Form_Schedule.ReDraw()
            Form_Schedule.OnScreen()
        End If
        If Form_ToDo.Visible = True Then
            Form_ToDo.ReDraw()
            Form_ToDo.OnScreen()
        End If
        If Dialog_Schedule_List.Visible = True Then Dialog_Schedule_List.ReDraw()
        If Dialog_ToDo_List.Visible = True Then Dialog_ToDo_List.ReDraw()

        Form_Start.Fusen_All_OnScreen()

    End Sub

    ''' <summary>
    ''' Classifies a point near a window's border, int_dd being the width of the border zone:
    ''' int_ymode becomes 1 near the top and 2 near the bottom, int_xmode 1 near the left and 2 near
    ''' the right, and int_waku_dir numbers the result clockwise from the top, 1 top, 2 top right, 3
    ''' right, 4 bottom right, 5 bottom, 6 bottom left, 7 left, 8 top left, 0 none. Both modes are
    ''' only ever set, never reset, so the caller must pass them as 0.
    ''' </summary>
    Sub Form_Waku(ByVal int_x As Integer, ByVal int_y As Integer _
                  , ByVal int_wx As Integer, ByVal int_wy As Integer _
                  , ByVal int_dd As Integer _
                  , ByRef int_waku_dir As Integer, ByRef int_xmode As Integer _
                  , ByRef int_ymode As Integer)
        '窓枠に力を加えたときの移動方向を判定する
        If int_y <= int_dd Then int_ymode = 1
        ' Tested after the top, so on a window no taller than 2 × int_dd the bottom wins: with
        ' int_wy 8 and int_dd 5, y = 4 passes both tests and ends as 2.
        If int_y >= (int_wy - int_dd) Then int_ymode = 2
        If int_x <= int_dd Then int_xmode = 1
        ' With int_wx 200 and int_dd 5, x from 195 upward counts as the right edge.
        If int_x >= (int_wx - int_dd) Then int_xmode = 2

        Select Case int_ymode
            Case 1
                Select Case int_xmode
                    Case 1
                        int_waku_dir = 8
                    Case 2
                        int_waku_dir = 2
                    Case Else
                        int_waku_dir = 1
                End Select
            Case 2
                Select Case int_xmode
                    Case 1
                        int_waku_dir = 6
                    Case 2
                        int_waku_dir = 4
                    Case Else
                        int_waku_dir = 5
                End Select
            Case Else
                Select Case int_xmode
                    Case 1
                        int_waku_dir = 7
                        Exit Sub
                    Case 2
                        int_waku_dir = 3
                        Exit Sub
                End Select
                int_waku_dir = 0
        End Select


    End Sub

    ''' <summary>
    ''' Replaces img with a new bitmap the size of PBox, disposing the old one, and draws a calendar
    ''' on nine rows of (height − 2) / 9: row 0 the title, row 1 weekday names, rows 2 to 7 the body
    ''' and row 8 today's date. int_Mode 0 draws six weeks of days in seven columns, 1 the twelve
    ''' months in four columns two rows tall, and 2 eighteen years in three columns; PBox is
    ''' invalidated only when int_Draw is above 0.
    ''' </summary>
    Sub Draw_Cal_img(ByVal int_Mode As Integer, ByVal int_Draw As Integer, ByVal dat_C As Date, ByVal PBox As PictureBox, ByRef img As Bitmap)
        If img IsNot Nothing Then img.Dispose()
        img = New Bitmap(PBox.Width, PBox.Height)
        Dim lng_iW As Integer = img.Width
        Dim lng_iH As Integer = img.Height
        Dim lng_X As Integer, lng_Y As Integer
        Dim g As Graphics = Graphics.FromImage(img)

        Dim str_R As String
        Dim int_Y As Integer, int_M As Integer

        Dim fnt_Cal As Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim fnt_Cal_Bold As Font = New Font("MS UI Gothic", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim sf As SizeF = Nothing
        Dim lng_Cn As Integer = 0
        Dim lng_W As Integer = 0

        Dim dat_Today As Date = Today
        Dim str_Holiday As String = ""

        Dim str_wday() As String = {"日", "月", "火", "水", "木", "金", "土"}

        Dim Color_Back As Color
        Dim sng_OneW As Single = (lng_iW - 2) / 7
        Dim sng_OneC As Single = (lng_iW - 2) / 3
        Dim sng_OneM As Single = (lng_iW - 2) / 4
        Dim sng_OneH As Single = (lng_iH - 2) / 9


        'Clear
        g.Clear(Color.FromArgb(0, 255, 255, 255))
        ' The first two rows get a tinted band; Int truncates the row height first so the band
        ' ends on a whole pixel.
        g.FillRectangle(New SolidBrush(Color.FromArgb(255, 200, 200, 255)), 0, 0, lng_iW, Int(sng_OneH) * 2)

        'Header
        '月
        str_R = CStr(dat_C.Year) + "年" + CStr(dat_C.Month) + "月"
        sf = g.MeasureString(str_R, fnt_Cal)
        lng_X = lng_iW / 2 - sf.Width / 2
        lng_Y = (sng_OneH / 2 - sf.Height / 2)
        g.DrawString(str_R, fnt_Cal, Brushes.Black, lng_X + 1, lng_Y + 1)

        '前後月
        If int_Mode = 0 Then
            ' Day view only: a small arrowhead near each end of the title row, pointing outwards,
            ' over the columns that Cal_MouseClick treats as previous and next month.
            g.DrawLine(Pens.Blue, 26, lng_Y + 2, 16, lng_Y + 6)
            g.DrawLine(Pens.Blue, 16, lng_Y + 6, 26, lng_Y + 10)
            g.DrawLine(Pens.Blue, (lng_iW - 26), lng_Y + 2, (lng_iW - 16), lng_Y + 6)
            g.DrawLine(Pens.Blue, (lng_iW - 16), lng_Y + 6, (lng_iW - 26), lng_Y + 10)
        End If

        'Cal
        Select Case int_Mode
            Case 0
                '曜日
                sf = g.MeasureString(str_wday(lng_Cn), fnt_Cal)
                lng_Y = (sng_OneH + (sng_OneH / 2 - sf.Height / 2))
                For lng_Cn = 0 To 6
                    lng_X = sng_OneW * lng_Cn + (sng_OneW / 2 - sf.Width / 2)
                    g.DrawString(str_wday(lng_Cn), fnt_Cal, Brushes.Black, lng_X + 1, lng_Y)
                Next

                ' The grid starts on the Sunday on or before the first of the month and shows 42
                ' days, so a month starting on a Wednesday shows three days of the previous month
                ' first.
                Dim dat_T As Date = New Date(dat_C.Year, dat_C.Month, 1)
                While dat_T.DayOfWeek <> DayOfWeek.Sunday
                    dat_T = dat_T.AddDays(-1)
                End While

                For lng_Cn = 2 To 7
                    For lng_W = 0 To 6
                        str_R = CStr(dat_T.Day)
                        sf = g.MeasureString(str_R, fnt_Cal)
                        lng_X = sng_OneW * lng_W + (sng_OneW / 2 - sf.Width / 2)
                        lng_Y = (sng_OneH * lng_Cn + (sng_OneH / 2 - sf.Height / 2))

                        ' Exact comparison: dat_C is shaded only when it carries no time of day.
                        If dat_T = dat_C Then
                            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 200, 200, 255)), sng_OneW * lng_W, sng_OneH * lng_Cn + 1, sng_OneW, sng_OneH - 1)
                        End If
                        If dat_T = dat_Today Then
                            g.DrawRectangle(Pens.Red, sng_OneW * lng_W, sng_OneH * lng_Cn, sng_OneW, sng_OneH)
                        End If

                        If dat_T.Month = dat_C.Month Then
                            ' Holiday_Check writes its found flag into the reused int_Y; holidays
                            ' of the shown month are drawn bold red, then Sundays red, Saturdays
                            ' blue and other days black, while days of adjacent months are grey.
                            Call Holiday_Check(dat_T, int_Y, str_Holiday, Color_Back)
                            If int_Y > 0 Then
                                g.DrawString(str_R, fnt_Cal_Bold, Brushes.Red, lng_X + 1, lng_Y + 2)
                            Else
                                Select Case dat_T.DayOfWeek
                                    Case DayOfWeek.Sunday
                                        g.DrawString(str_R, fnt_Cal, Brushes.Red, lng_X + 1, lng_Y + 2)
                                    Case DayOfWeek.Saturday
                                        g.DrawString(str_R, fnt_Cal, Brushes.Blue, lng_X + 1, lng_Y + 2)
                                    Case Else
                                        g.DrawString(str_R, fnt_Cal, Brushes.Black, lng_X + 1, lng_Y + 2)
                                End Select
                            End If
                        Else
                            g.DrawString(str_R, fnt_Cal, Brushes.Gray, lng_X + 1, lng_Y + 2)
                        End If
                        dat_T = dat_T.AddDays(1)
                    Next
                Next
            Case 1
                For lng_W = 0 To 2
                    For lng_Cn = 0 To 3
                        ' Months 1–4 in the first band, 5–8 in the second and 9–12 in the third:
                        ' band × 4 + column + 1.
                        int_M = lng_W * 4 + lng_Cn + 1

                        str_R = int_M & "月"
                        sf = g.MeasureString(str_R, fnt_Cal)
                        lng_X = sng_OneM * lng_Cn + (sng_OneM / 2 - sf.Width / 2)
                        lng_Y = (sng_OneH * (lng_W + 1) * 2 + (sng_OneH - sf.Height / 2))

                        If int_M = dat_C.Month Then
                            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 200, 200, 255)), sng_OneM * lng_Cn + 4, sng_OneH * (lng_W + 1) * 2 + 4, sng_OneM - 8, sng_OneH * 2 - 8)
                        End If

                        g.DrawString(str_R, fnt_Cal, Brushes.Black, lng_X + 1, lng_Y + 2)

                    Next
                Next
            Case 2
                For lng_W = 0 To 5
                    For lng_Cn = 0 To 2
                        ' Years run from dat_C.Year − 4 in the first cell to dat_C.Year + 13 in
                        ' the last (5 × 3 + 2 − 4), three per row over rows 2 to 7.
                        int_Y = lng_W * 3 + lng_Cn + dat_C.Year - 4
                        str_R = int_Y & "年"
                        sf = g.MeasureString(str_R, fnt_Cal)
                        lng_X = sng_OneC * lng_Cn + (sng_OneC / 2 - sf.Width / 2)
                        lng_Y = (sng_OneH * (lng_W + 2) + (sng_OneH / 2 - sf.Height / 2))

                        If int_Y = dat_C.Year Then
                            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 200, 200, 255)), sng_OneC * lng_Cn + 1, sng_OneH * (lng_W + 2) + 1, sng_OneC - 2, sng_OneH - 2)
                        End If

                        g.DrawString(str_R, fnt_Cal, Brushes.Black, lng_X + 1, lng_Y + 2)

                    Next
                Next
        End Select

        '今日
        Dim str_Today() As String = {"今日: ", CStr(dat_Today.Year), "/", CStr(dat_Today.Month), "/", CStr(dat_Today.Day)}
        str_R = String.Concat(str_Today)
        sf = g.MeasureString(str_R, fnt_Cal)
        lng_X = (lng_iW / 2 - sf.Width / 2)
        lng_Y = (sng_OneH * 8) + (sng_OneH / 2 - sf.Height / 2)
        g.DrawString(str_R, fnt_Cal, Brushes.Black, lng_X, lng_Y)

        'Square
        str_R = "□"
        sf = g.MeasureString(str_R, fnt_Cal)

        g.DrawString(str_R, fnt_Cal, Brushes.Red, lng_X - sf.Width, lng_Y)

        g.Dispose()
        fnt_Cal.Dispose()
        fnt_Cal_Bold.Dispose()
        If int_Draw > 0 Then PBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Redraws the plain calendar without invalidating, then outlines in blue the cell under the
    ''' mouse and invalidates once. img must already exist, since its size is read before
    ''' Draw_Cal_img replaces it.
    ''' </summary>
    Sub Cal_MouseMove(ByVal int_CalMode As Integer, ByVal dat_Cal As Date, ByRef PBox As PictureBox, ByRef img As Bitmap, ByVal int_eX As Integer, ByVal int_eY As Integer)

        Dim lng_iW As Integer = img.Width
        Dim lng_iH As Integer = img.Height
        Draw_Cal_img(int_CalMode, 0, dat_Cal, PBox, img)
        Dim g As Graphics = Graphics.FromImage(img)

        Dim int_X As Integer
        Dim int_XB As Integer
        Dim int_XM As Integer
        Dim int_Y As Integer
        Dim int_Y2 As Integer

        Dim sng_OneW As Single = (lng_iW - 2) / 7
        Dim sng_OneC As Single = (lng_iW - 2) / 3
        Dim sng_OneM As Single = (lng_iW - 2) / 4
        Dim sng_OneH As Single = (lng_iH - 2) / 9

        ' Mouse coordinates become cell indexes for the 7-, 3- and 4-column grids and the nine
        ' rows; \ first converts the Single cell sizes to whole numbers. int_Y2 pairs rows for the
        ' month grid and is taken before any row past 8 is clamped to the today row.
        int_X = int_eX \ sng_OneW
        int_XB = int_eX \ sng_OneC
        int_XM = int_eX \ sng_OneM
        int_Y = int_eY \ sng_OneH
        int_Y2 = int_Y \ 2
        If int_Y > 8 Then int_Y = 8

        Select Case int_CalMode
            Case 0
                If 2 <= int_Y And int_Y <= 7 Then g.DrawRectangle(Pens.Blue, sng_OneW * int_X, sng_OneH * int_Y, sng_OneW, sng_OneH)
            Case 1
                If 1 <= int_Y2 And int_Y2 <= 3 Then g.DrawRectangle(Pens.Blue, sng_OneM * int_XM + 4, sng_OneH * int_Y2 * 2 + 4, sng_OneM - 8, sng_OneH * 2 - 8)
            Case 2
                If 2 <= int_Y And int_Y <= 7 Then g.DrawRectangle(Pens.Blue, sng_OneC * int_XB + 1, sng_OneH * int_Y + 1, sng_OneC - 2, sng_OneH - 2)
        End Select

        ' Title row hot spots: columns 0–1 and 5–6 are the month arrows (day view only), columns
        ' 2–3 and 4 the parts that Cal_MouseClick turns into the year and month grids; row 8 is
        ' the today line.
        Select Case int_Y
            Case 0
                Select Case int_X
                    Case 0, 1
                        If int_CalMode = 0 Then g.DrawRectangle(Pens.Blue, 11, sng_OneH * int_Y, sng_OneW, sng_OneH)

                    Case 2, 3
                        g.DrawRectangle(Pens.Blue, sng_OneW * 2, sng_OneH * int_Y, sng_OneW * 2, sng_OneH)
                    Case 4
                        g.DrawRectangle(Pens.Blue, sng_OneW * int_X, sng_OneH * int_Y, sng_OneW, sng_OneH)

                    Case 5, 6
                        If int_CalMode = 0 Then g.DrawRectangle(Pens.Blue, lng_iW - 30, sng_OneH * int_Y, sng_OneW, sng_OneH)

                End Select
            Case 8
                g.DrawRectangle(Pens.Blue, sng_OneW, sng_OneH * int_Y - 1, sng_OneW * 5 - 2, sng_OneH - 2)
        End Select

        g.Dispose()
        PBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Turns a click into a change of int_CalMode, dat_Cal or both and redraws where needed.
    ''' int_DayClick reports 1 for a day cell, -1 for the today row and 0 otherwise; a nonzero
    ''' int_BigMode keeps the current view instead of going back to the day view after today or a
    ''' month is chosen.
    ''' </summary>
    Sub Cal_MouseClick(ByVal int_BigMode As Integer, ByRef int_CalMode As Integer, ByRef int_DayClick As Integer, ByRef dat_Cal As Date, ByRef PBox As PictureBox, ByRef img As Bitmap, ByVal int_eX As Integer, ByVal int_eY As Integer)
        Dim dat_T As Date
        Dim int_M As Integer
        Dim lng_iW As Integer = img.Width
        Dim lng_iH As Integer = img.Height

        int_DayClick = 0

        Dim int_X As Integer
        Dim int_XB As Integer
        Dim int_XM As Integer
        Dim int_Y As Integer
        Dim int_Y2 As Integer
        Dim int_YYY As Integer

        Dim sng_OneW As Single = (lng_iW - 2) / 7
        Dim sng_OneC As Single = (lng_iW - 2) / 3
        Dim sng_OneM As Single = (lng_iW - 2) / 4
        Dim sng_OneH As Single = (lng_iH - 2) / 9

        int_X = int_eX \ sng_OneW
        int_XB = int_eX \ sng_OneC
        int_XM = int_eX \ sng_OneM
        int_Y = int_eY \ sng_OneH
        int_Y2 = int_Y \ 2
        If int_Y > 8 Then int_Y = 8

        ' The first pass handles the spots common to all views: title columns 2–3 switch to the
        ' year grid and column 4 to the month grid, with no redraw here, and row 8 jumps to today.
        Select Case int_Y
            Case 0
                Select Case int_X
                    Case 2, 3 '火水クリック
                        int_CalMode = 2
                    Case 4
                        int_CalMode = 1
                End Select

            Case 8 '今日クリック
                dat_Cal = Today
                If int_BigMode = 0 Then int_CalMode = 0
                Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)
                int_DayClick = -1
        End Select

        Select Case int_CalMode
            Case 0 'CalMode
                Select Case int_Y
                    Case 0 '月クリック
                        Select Case int_X
                            Case 0, 1
                                ' AddMonths clamps the day, so stepping back from a 31st lands on
                                ' the last day of the shorter month.
                                dat_Cal = dat_Cal.AddMonths(-1)
                                Call Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)
                            Case 5, 6
                                dat_Cal = dat_Cal.AddMonths(1)
                                Call Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)
                            Case 2, 3, 4 '火水木クリック
                        End Select

                    ' A day cell is counted from the grid's first Sunday: for a month starting on
                    ' a Wednesday, column 3 of row 2 is AddDays(3), the first of the month, and
                    ' grey cells select dates of the adjacent months.
                    Case 2 To 7 'カレンダークリック
                        dat_T = New Date(dat_Cal.Year, dat_Cal.Month, 1)
                        While dat_T.DayOfWeek <> DayOfWeek.Sunday
                            dat_T = dat_T.AddDays(-1)
                        End While
                        dat_T = dat_T.AddDays(int_X + (int_Y - 2) * 7)
                        dat_Cal = dat_T
                        int_DayClick = 1
                        Call Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)

                End Select
            Case 1 'YMMode
                If 1 <= int_Y2 And int_Y2 <= 3 Then
                    ' For the second band and second column, 1 + (2 − 1) × 4 + 1 = 6; AddMonths by
                    ' the difference keeps the year and the day, clamping the day in shorter
                    ' months.
                    int_M = int_XM + (int_Y2 - 1) * 4 + 1
                    dat_Cal = dat_Cal.AddMonths(int_M - dat_Cal.Month)
                    If int_BigMode = 0 Then int_CalMode = 0
                    Call Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)
                End If
            Case 2 'YearMode
                If 2 <= int_Y And int_Y <= 7 Then
                    ' Offset from the current year as drawn: the top-left cell (column 0, row 2)
                    ' is −4 and the bottom-right (column 2, row 7) is +13; choosing a year opens
                    ' the month grid.
                    int_YYY = int_XB + (int_Y - 2) * 3 - 4
                    dat_Cal = dat_Cal.AddYears(int_YYY)
                    int_CalMode = 1
                    Call Draw_Cal_img(int_CalMode, 1, dat_Cal, PBox, img)
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Plays sound file 0, 1 or 2 from the start-up folder; any other index or a missing file plays
    ''' nothing. My.Computer.Audio.Play returns at once and plays in the background.
    ''' </summary>
    Sub Fusen_Sound(ByVal int_M As Integer)
        Dim str_M As String = ""


        Select Case int_M
            Case 0
                str_M = str_GConst_SoundFile0
            Case 1
                str_M = str_GConst_SoundFile1
            Case 2
                str_M = str_GConst_SoundFile2
        End Select
        If 0 <= int_M And int_M <= 2 Then
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & str_M) Then My.Computer.Audio.Play(Application.StartupPath & "\" & str_M)
        End If
    End Sub

    ''' <summary>
    ''' Returns in lng_Serial the serial a licence key encodes, or 0. With hyphens, underscores and
    ''' spaces removed the key must have 16 characters; these are reordered by the position table
    ''' int_C1, shifted digit by digit, checked against a check digit, and a run of the digits must
    ''' leave a fixed remainder before its quotient becomes the serial.
    ''' </summary>
    Sub LicenseKey_Check(ByVal str_Key As String, ByRef lng_Serial As Long) 'v2.000
        Dim int_P As Integer
        Dim int_V As Integer
        Dim lng_A As Long
        Dim lng_B As Long
        Dim lng_D As Long
        Dim str_Work As String = ""
        Dim int_C1() As Integer = {0, 6, 8, 4, 16, 11, 14, 5, 10, 2, 7, 12, 1, 9, 15, 3, 13}
        Dim str_Str As String
        Dim str_Part(16) As String
        lng_Serial = 0

        str_Str = Trim(str_Key)
        str_Str = Replace(str_Str, "-", "")
        str_Str = Replace(str_Str, "_", "")
        str_Str = Replace(str_Str, " ", "")
        If str_Str.Length = 16 Then
            For int_P = 1 To 16
                ' Character p goes to slot int_C1(p); slot 0 stays unused because p starts at 1,
                ' and slots 1 to 16 are then joined in order.
                str_Part(int_C1(int_P)) = Mid(str_Str, int_P, 1)
            Next int_P
            For int_P = 1 To 16
                str_Work = str_Work & str_Part(int_P)
            Next
            str_Str = str_Work
            str_Work = ""

            For int_P = 1 To 16
                ' Each digit d at position p becomes the last digit of d − p +
                ' int_GConst_PriorityB, which never goes negative: digit 3 at position 5 gives 18,
                ' kept as 8. Val reads a non-digit as 0.
                int_V = Val(Mid(str_Str, int_P, 1))
                int_V = int_V - int_P + int_GConst_PriorityB
                str_Work = str_Work & Microsoft.VisualBasic.Right(CStr(int_V), 1)
            Next

            str_Str = str_Work
            str_Work = ""

            ' The first digit must equal the last digit of the sum of digits 2 to 16; lng_B starts
            ' at 0 as a Long's default.
            lng_A = Val(Microsoft.VisualBasic.Left(str_Str, 1))
            For int_P = 2 To 16
                lng_B = lng_B + Val(Mid(str_Str, int_P, 1))
            Next
            If Microsoft.VisualBasic.Right(CStr(lng_B), 1) = CStr(lng_A) Then
                ' Digits 2 to 12, eleven of them, make a number well inside a Long; only when it
                ' leaves remainder 2010 by 3797 does its quotient become the serial.
                lng_D = Val(Mid(str_Str, 2, 11))
                If lng_D Mod 3797 = 2010 Then
                    lng_Serial = lng_D \ 3797
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits one line at commas into str_S and returns the field count in int_Cn. A field that
    ''' starts with a double quote runs to the next quote-comma pair and keeps its quotes for
    ''' StrD_Mid to strip; a quote elsewhere in a field is plain text. For a,"b,c",d the fields are
    ''' a, "b,c" and d, and int_Cn is 3.
    ''' </summary>
    Sub CSV_Line(ByVal str_Line As String, ByRef str_S() As String, ByRef int_Cn As Integer)
        Dim lng_P As Long
        Dim lng_L As Integer

        For lng_P = 0 To lng_GConst_CSVN
            str_S(lng_P) = ""
        Next

        lng_P = 0
        Dim lng_StL As Integer = Len(str_Line)
        Dim lng_Point1 As Integer
        Dim lng_Point2 As Integer = 1
        lng_Point1 = InStr(lng_Point2, str_Line, ",")
        ' No comma: the whole line, even an empty one, is the single field.
        If lng_Point1 = 0 Then
            str_S(lng_P) = str_Line
            int_Cn = 1
            Exit Sub
        End If
        ' The loop also stops once lng_P passes lng_GConst_CSVN; a last field found in that final
        ' round is written one slot further, to str_S(lng_GConst_CSVN + 1).
        While (lng_Point1 > 0 And lng_P <= lng_GConst_CSVN)
            lng_L = lng_Point1 - lng_Point2
            str_S(lng_P) = Mid(str_Line, lng_Point2, lng_L)
            lng_Point2 = lng_Point1 + 1 'v3.1 ,の次が"かどうか
            If Mid(str_Line, lng_Point2, 1) = """" Then
                ' InStr finds the closing quote of the pair and + 1 points at the comma after it,
                ' so a 0 from InStr becomes 1, meaning no closing pair: the rest of the line is
                ' then the last field.
                lng_Point1 = InStr(lng_Point2, str_Line, """,") + 1
                If lng_Point1 = 1 Then '最後だ
                    lng_L = lng_StL - lng_Point2 + 1
                    str_S(lng_P + 1) = Mid(str_Line, lng_Point2, lng_L)
                    lng_Point1 = 0
                End If
            Else
                lng_Point1 = InStr(lng_Point2, str_Line, ",")
                ' No further comma: the rest of the line becomes the next field, empty after a
                ' trailing comma, and the loop ends.
                If lng_Point1 = 0 Then
                    lng_L = lng_StL - lng_Point2 + 1
                    str_S(lng_P + 1) = Mid(str_Line, lng_Point2, lng_L)
                End If
            End If
            lng_P = lng_P + 1
        End While

        int_Cn = lng_P + 1
    End Sub

    ''' <summary>
    ''' Sets int_Err to 1 when a quoted field opened by a comma and a quote has no closing
    ''' quote-comma pair after it and the line does not end in a quote; after each closing pair the
    ''' search moves on to the next comma-quote. A quoted first field is not checked, since the
    ''' search always looks for a comma before the quote, and at most 100 such fields are looked at.
    ''' </summary>
    Sub CSV_Line_Check(ByVal str_Line As String, ByRef int_Err As Integer)

        Dim lng_Cn As Long = 0
        Dim int_Point1 As Integer
        Dim int_Point2 As Integer

        int_Point2 = 1
        int_Point1 = InStr(int_Point2, str_Line, ",""")
        int_Err = 0
        While (int_Point1 > 0 And lng_Cn < 100)
            int_Err = 1
            lng_Cn = lng_Cn + 1
            ' + 2 skips the comma and the opening quote, so the field's own opening quote is not
            ' taken for a closing one.
            int_Point2 = int_Point1 + 2
            int_Point1 = InStr(int_Point2, str_Line, """,")
            If int_Point1 > 0 Then
                int_Err = 0
                int_Point2 = int_Point1 + 1
            Else
                If Microsoft.VisualBasic.Right(str_Line, 1) = """" Then
                    int_Err = 0
                End If
            End If
            int_Point1 = InStr(int_Point2, str_Line, ",""")
        End While
    End Sub

    ''' <summary>
    ''' Accepts only text split by / into parts of 4, 2 and 2 characters, shaped like yyyy/MM/dd,
    ''' that CDate can convert under the current culture; anything else sets int_Err to 1, including
    ''' fewer than three parts, where the index throws and is caught. A month written with one digit
    ''' fails before CDate runs.
    ''' </summary>
    Sub Date_Check(ByVal str_D As String, ByRef int_Err As Integer)
        Dim dat_D As Date
        Dim ss_str() As String

        int_Err = 0
        Try
            ss_str = str_D.Split("/")
            If ss_str(0).Length = 4 And ss_str(1).Length = 2 And ss_str(2).Length = 2 Then
                dat_D = CDate(str_D)
            Else
                int_Err = 1
            End If
        Catch ex As Exception
            int_Err = 1
        End Try

    End Sub

    ''' <summary>
    ''' Strips one pair of surrounding double quotes in place: "abc" becomes abc and "" becomes an
    ''' empty string. Text shorter than two characters or not quoted at both ends sets int_Err to 1
    ''' and is left unchanged; quotes inside are kept.
    ''' </summary>
    Sub StrD_Mid(ByRef str_D As String, ByRef int_Err As Integer)
        Dim int_L As Long

        int_Err = 0
        int_L = str_D.Length
        If int_L >= 2 Then
            If Microsoft.VisualBasic.Left(str_D, 1) = """" And Microsoft.VisualBasic.Right(str_D, 1) = """" Then
                str_D = Mid(str_D, 2, int_L - 2)
            Else
                int_Err = 1
            End If
        Else
            int_Err = 1
        End If
    End Sub

    ''' <summary>
    ''' Writes now's time and the text through System.Diagnostics.Trace to its listeners, then
    ''' flushes myLog and myLog2 when their flags are on; the callers in this module also test
    ''' bol_G_Trace first, so no text is built while tracing is off.
    ''' </summary>
    Sub zlog(ByVal str_Log As String)
        If bol_G_Trace = True Then
            System.Diagnostics.Trace.WriteLine(Now & " " & str_Log)
            If bol_G_Trace1 Then myLog.Flush()
            If bol_G_Trace2 Then myLog2.Flush()
        End If
    End Sub

    ''' <summary>
    ''' The hit test of the views' Unit_ID_Picker and ToDo_Unit_ID_Picker over the parallel arrays
    ''' of their boxes: the last box that holds the point, edges included, gives its Schedule_ID,
    ''' Unit_ID and SRepeatCheck, and its index is returned; with none, all three are 0 and the
    ''' result is -1. Slots with Unit_ID 0, such as the spare last one, are passed over.
    ''' </summary>
    Function Box_Picker(ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_BX() As Integer, ByVal int_BY() As Integer, ByVal int_DX() As Integer, ByVal int_DY() As Integer, _
                        ByVal lng_BSchedule_ID() As Long, ByVal lng_BUnit_ID() As Long, ByVal int_BSRepeat() As Integer, _
                        ByRef lng_Schedule_ID As Long, ByRef lng_Unit_ID As Long, ByRef int_SRepeat As Integer) As Integer
        Dim int_I As Integer

        Box_Picker = -1
        lng_Schedule_ID = 0
        lng_Unit_ID = 0
        int_SRepeat = 0
        For int_I = 0 To lng_BUnit_ID.Length - 1
            ' The coordinate and ID arrays must be at least as long as lng_BUnit_ID, whose length
            ' alone sets the loop.
            If lng_BUnit_ID(int_I) > 0 And int_BX(int_I) <= int_X And int_X <= int_BX(int_I) + int_DX(int_I) And _
               int_BY(int_I) <= int_Y And int_Y <= int_BY(int_I) + int_DY(int_I) Then
                lng_Schedule_ID = lng_BSchedule_ID(int_I)
                lng_Unit_ID = lng_BUnit_ID(int_I)
                int_SRepeat = int_BSRepeat(int_I)
                Box_Picker = int_I
            End If
        Next
    End Function

    ''' <summary>
    ''' Counts in lng_Count the days of rs_S's occurrences from StartTime's day to RepeatEndDate's
    ''' day: StartTime's day alone without repetition; every Cycle days, weeks, months or years
    ''' counted from StartTime's day (ARepeatCheck), so that a monthly 31st falls on 30 April; or
    ''' each day whose month bit is set in WeekMonth and whose weekday's mask (Sun..Sat, bit 0 for
    ''' the first such weekday of the month, bit 4 for the fifth) holds its week (WeekCheck). With
    ''' int_UpdateMode above 0, days before dat_Update's day are left out, as
    ''' DB_Schedule_Unit_AllDelete keeps their units. Mode 0 also writes one unit per day, at most
    ''' lng_G_RepeatLimit, each with rs_S's time of day, length and alarm lead.
    ''' </summary>
    Public Sub DB_Schedule_Unit_RepeatWrite(ByVal int_Mode As Integer, ByRef lng_Count As Long, ByVal rs_S As rs_Schedule, ByVal int_UpdateMode As Integer, ByVal dat_Update As Date)
        Dim rs_U As rs_Schedule
        ' Only the date part steps; each unit gets StartTime's time of day added back below.
        Dim dat_Base As Date = rs_S.StartTime.Date
        Dim dat_D As Date
        Dim lng_K As Long = 0
        Dim bol_Hit As Boolean
        ' Indexed by DayOfWeek, which numbers Sunday 0 through Saturday 6, so
        ' lng_Week(dat_D.DayOfWeek) picks that weekday's mask.
        Dim lng_Week() As Long = {rs_S.Sun, rs_S.Mon, rs_S.Tue, rs_S.Wed, rs_S.Thu, rs_S.Fri, rs_S.Sat}

        lng_Count = 0
        ' Any int_Mode other than 0 only counts: nothing is buffered or saved and the busy flag is
        ' untouched.
        If int_Mode = 0 Then bol_G_DataFileBusy = True
        Do
            bol_Hit = True
            If rs_S.SRepeatCheck = 0 Then
                ' Without repetition the loop runs once, for k = 0, and RepeatEndDate is not
                ' consulted.
                If lng_K > 0 Then Exit Do
                dat_D = dat_Base
            ElseIf rs_S.ARepeatCheck > 0 Then
                ' Each date is counted from the first one, never from the one before. A step past
                ' the year 9999 ends the list.
                Try
                    Select Case rs_S.Unit
                        Case 1
                            dat_D = dat_Base.AddDays(7 * rs_S.Cycle * lng_K)
                        Case 2
                            dat_D = dat_Base.AddMonths(rs_S.Cycle * lng_K)
                        Case 3
                            dat_D = dat_Base.AddYears(rs_S.Cycle * lng_K)
                        Case Else
                            dat_D = dat_Base.AddDays(rs_S.Cycle * lng_K)
                    End Select
                Catch ex As ArgumentOutOfRangeException
                    Exit Do
                End Try
            ElseIf rs_S.WeekCheck > 0 Then
                ' The calendar mode visits every day from the base one by one, k being the day
                ' offset, until RepeatEndDate ends the loop; a Tuesday on day 15 of month 3 needs
                ' bit 2 (value 4) of WeekMonth and bit 2 of the Tue mask.
                dat_D = dat_Base.AddDays(lng_K)
                bol_Hit = (rs_S.WeekMonth And (1 << (dat_D.Month - 1))) <> 0 And _
                          (lng_Week(dat_D.DayOfWeek) And (1 << ((dat_D.Day - 1) \ 7))) <> 0
            Else
                ' SRepeatCheck on with neither mode chosen ends at once with lng_Count 0.
                Exit Do
            End If
            ' The end is compared by day only, so a date on RepeatEndDate's own day is still
            ' included.
            If rs_S.SRepeatCheck > 0 And dat_D > rs_S.RepeatEndDate.Date Then Exit Do
            If int_UpdateMode > 0 And dat_D < dat_Update.Date Then bol_Hit = False
            If bol_Hit Then
                lng_Count = lng_Count + 1
                If int_Mode = 0 And lng_Count <= lng_G_RepeatLimit Then
                    ' rs_U is a fresh copy of rs_S each time, structures being values; its Unit_ID
                    ' is rs_S's, so rs_S must arrive with Unit_ID 0 or DB_Schedule_Unit_Buffer
                    ' adds nothing.
                    rs_U = rs_S
                    rs_U.StartTime = dat_D.Add(rs_S.StartTime.TimeOfDay)
                    ' Length and alarm lead are kept: a 09:00 start, 10:30 end and 08:45 alarm
                    ' give each copy 09:00, 10:30 and 08:45 on its own day.
                    rs_U.EndTime = rs_U.StartTime.Add(rs_S.EndTime.Subtract(rs_S.StartTime))
                    rs_U.AlarmTime1 = rs_U.StartTime.Add(rs_S.AlarmTime1.Subtract(rs_S.StartTime))
                    rs_U.AlarmTime2 = rs_U.StartTime.Add(rs_S.AlarmTime2.Subtract(rs_S.StartTime))
                    Call DB_Schedule_Unit_Buffer(rs_U)
                End If
            End If
            lng_K = lng_K + 1
        Loop
        If int_Mode = 0 Then
            ' All buffered units are saved by one Update and the cache reloaded; with no hits
            ' nothing is written.
            If lng_Count > 0 Then Call DB_Schedule_UnitBufferAllWrite()
            bol_G_DataFileBusy = False
        End If
    End Sub

End Module
