Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs SYVOTRO as its own entry point starts it (My.MyApplication, main form Form_Start), on a
''' thread of its own, with HOME, Mono's registry and the data folder in a fresh temporary folder.
''' Test code reaches the program's forms on that thread through Ui.
''' </summary>
Public Module App
    Public ReadOnly Home As String = IO.Path.Combine(IO.Path.GetTempPath(), "syvotro-test-" & Guid.NewGuid().ToString("N"))
    Private thr_Ui As Thread
    Private ctl_Ui As Control
    Private ex_Ui As Exception

    Sub New()
        IO.Directory.CreateDirectory(Home)
        Environment.SetEnvironmentVariable("HOME", Home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(Home, ".config"))
        ' Mono keeps the home folder of the process start; its registry store is pointed here.
        Type.GetType("Microsoft.Win32.KeyHandler").GetField("user_store", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, IO.Path.Combine(Home, ".mono", "registry"))
    End Sub

    Public ReadOnly Property DataFile As String
        Get
            Return IO.Path.Combine(Home, ".config", "SYVOTRO", "SFusen", "SFusen.fsc")
        End Get
    End Property

    ''' <summary>Starts the program unless it runs; returns once Form_Start's Load has run.</summary>
    Public Sub Start()
        If thr_Ui IsNot Nothing AndAlso thr_Ui.IsAlive Then Exit Sub
        Dim evt_Ready As New ManualResetEvent(False)
        ex_Ui = Nothing
        thr_Ui = New Thread(
            Sub()
                AddHandler Application.ThreadException, Sub(sender, e) ex_Ui = e.Exception
                ctl_Ui = New Control()
                ctl_Ui.CreateControl()
                evt_Ready.Set()
                Try
                    GetType(Global.SYVOTRO.Form_Start).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                Catch ex As Exception
                    ex_Ui = ex
                End Try
            End Sub)
        thr_Ui.SetApartmentState(ApartmentState.STA)
        thr_Ui.IsBackground = True
        thr_Ui.Start()
        evt_Ready.WaitOne()
        WaitFor(Function()
                    If Not thr_Ui.IsAlive Then Throw New Exception("the program ended: " & If(ex_Ui Is Nothing, "", ex_Ui.ToString()), ex_Ui)
                    Return Ui(Function() Global.SYVOTRO.My.MyProject.Forms.Form_Start.Timer1.Enabled)
                End Function)
    End Sub

    ''' <summary>Ends the program as its 終了 menu does (Application.Exit) and waits for it.</summary>
    Public Sub [Stop]()
        If thr_Ui Is Nothing OrElse Not thr_Ui.IsAlive Then Exit Sub
        Ui(Sub() Application.Exit())
        Ended()
    End Sub

    ''' <summary>Waits for the program, told to end, to end.</summary>
    Public Sub Ended()
        Assert.True(thr_Ui.Join(30000), "the program did not end")
        ' The end of the process would release the data file; this process goes on.
        Global.SYVOTRO.Module1.Cn.Close()
        If ex_Ui IsNot Nothing Then Throw ex_Ui
    End Sub

    Public Sub Restart()
        [Stop]()
        Start()
    End Sub

    ''' <summary>Reads the data file (or another data file) with SQL of the test's own.</summary>
    Public Function Query(str_Sql As String, Optional str_File As String = Nothing) As DataTable
        Dim dt As New DataTable()
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & If(str_File, DataFile))
            Using adp As New Mono.Data.Sqlite.SqliteDataAdapter(str_Sql, cn)
                adp.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>Changes the data file with SQL of the test's own.</summary>
    Public Sub Exec(str_Sql As String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataFile)
            cn.Open()
            Using cm As New Mono.Data.Sqlite.SqliteCommand(str_Sql, cn)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Raises a control's event through its own On... method, as the user's action does.</summary>
    Public Sub Raise(ctl As Object, str_Event As String, e As EventArgs)
        ctl.GetType().GetMethod("On" & str_Event, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(ctl, {e})
    End Sub

    ''' <summary>Runs code on the program's thread and waits for it.</summary>
    Public Function Ui(Of T)(f As Func(Of T)) As T
        Dim r = CType(ctl_Ui.Invoke(f), T)
        Check()
        Return r
    End Function

    Public Sub Ui(a As Action)
        ctl_Ui.Invoke(a)
        Check()
    End Sub

    ''' <summary>Fails with any exception the program's thread left unhandled.</summary>
    Private Sub Check()
        Dim ex = ex_Ui
        ex_Ui = Nothing
        If ex IsNot Nothing Then Throw New Exception("unhandled in the program: " & ex.ToString(), ex)
    End Sub

    ''' <summary>
    ''' Starts code on the program's thread without waiting: for a step that opens a modal window.
    ''' Finish with EndUi.
    ''' </summary>
    Public Function BeginUi(a As Action) As IAsyncResult
        Return ctl_Ui.BeginInvoke(a)
    End Function

    Public Sub EndUi(ar As IAsyncResult)
        Assert.True(ar.AsyncWaitHandle.WaitOne(30000), "the step did not end")
        ctl_Ui.EndInvoke(ar)
        Check()
    End Sub

    Public Sub WaitFor(f As Func(Of Boolean), Optional int_ms As Integer = 30000)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While Not f()
            If sw.ElapsedMilliseconds > int_ms Then Throw New TimeoutException("condition not met")
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Waits for an open, visible window of type F (a modal one included) and returns it.</summary>
    Public Function WaitForm(Of F As Form)() As F
        Dim frm As F = Nothing
        WaitFor(Function()
                    frm = Ui(Function() Application.OpenForms.OfType(Of F)().FirstOrDefault(Function(x) x.Visible))
                    Return frm IsNot Nothing
                End Function)
        Return frm
    End Function

    ''' <summary>
    ''' The open notes, in FNum order, from Form_Start's own list: Mono leaves a note out of
    ''' Application.OpenForms for a moment while its fading opacity renews its window.
    ''' </summary>
    Public Function Notes() As List(Of Global.SYVOTRO.Form_Fusen)
        Return Ui(Function() CType(GetType(Global.SYVOTRO.Form_Start).GetField("frm_F", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Global.SYVOTRO.My.MyProject.Forms.Form_Start), List(Of Global.SYVOTRO.Form_Fusen)).Where(Function(f) f IsNot Nothing AndAlso Not f.IsDisposed).ToList())
    End Function

    ''' <summary>Answers the open message box (MsgBox) with r and returns its text.</summary>
    Public Function AnswerMsgBox(r As DialogResult) As String
        Dim frm As Form = Nothing
        WaitFor(Function()
                    frm = Ui(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm" And x.Visible))
                    Return frm IsNot Nothing
                End Function)
        Return Ui(Function()
                      Dim str_Msg = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                      frm.DialogResult = r
                      Return str_Msg
                  End Function)
    End Function
End Module
