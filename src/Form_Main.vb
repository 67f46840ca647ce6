' Holds the main window's controls and display state: context-menu items and check boxes wired
' through WithEvents, the display, calendar and time-pitch settings, cached bitmaps for each
' picture area, mouse coordinates, and per-day text and colour arrays for the large calendar.
' Field initializers run before the constructor body, so every default is set before
' InitializeComponent builds the controls. Dispose then releases the component container before
' the base form tears down its handle.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each menu item is declared WithEvents so that handler methods with a Handles clause bind to
    ''' it when the designer assigns the field.
    ''' </summary>
    Friend WithEvents 同一優先度内で１行上へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 同一優先度内で末尾へ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Schedule As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 新規ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Scedule As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ToDo As System.Windows.Forms.CheckBox

#Region "***** Form_Main.vb 使用フィールド *****"

    Dim int_G_TimePitch As Integer = 60 '表示区間単位（１０分単位）

    Dim int_DateN As Integer = 1    '現在の日付移動数
    Dim dSet_SS As New DataSet
    Dim bol_Loading As Boolean = True '起動時WaitFlag
    Dim lng_G_ScaleWidth As Long = 36

    'ScheduleBox用ピクチャーデータ
    Dim PBox1_img0 As System.Drawing.Bitmap = Nothing
    Dim PBox1_img1 As System.Drawing.Bitmap = Nothing
    'ToDoBox用ピクチャーデータ
    Dim PBox2_img0 As System.Drawing.Bitmap = Nothing
    Dim PBox2_img1 As System.Drawing.Bitmap = Nothing
    'タイムカーソル用ピクチャーデータ
    Dim PBox3_img0 As System.Drawing.Bitmap = Nothing
    Dim PBox3_img1 As System.Drawing.Bitmap = Nothing
    Dim PBox3_imgC As System.Drawing.Bitmap = Nothing
    'ToDo中日付用ピクチャーデータ
    Dim PBox4_img0 As System.Drawing.Bitmap = Nothing
    Dim PBox5_img0 As System.Drawing.Bitmap = Nothing

    Dim bol_MousePicture1 As Boolean = False  'picturebox1にマウスをOVER
    Dim bol_MousePicture2 As Boolean = False  'picturebox2にマウスをOVER
    Dim lng_PBox1_OffsetY As Long = 0 '表示ピッチのオフセット量
    Dim lng_PBox2_OffsetY As Long = 0 '表示ピッチのオフセット量

    '移動ボタンに関係する変数
    Dim int_Gr_Brink As Integer = 0   '移動日付基準値
    ''' <summary>
    ''' Now() includes the time of day, whereas dat_G_Cal below uses Today(), which is the same date
    ''' at midnight.
    ''' </summary>
    Dim dat_G_Brink As Date = Now() '移動の基準年月日

    'カレンダー関連
    Dim PBoxCal_img0 As System.Drawing.Bitmap = Nothing   'カレンダー部
    Dim dat_G_Cal As Date = Today()
    'カレンダー表示モード　0:月　1:週　2:日
    Dim int_G_CalMode As Integer = 0
    '表示モード 0:スケジュール+ToDo 1:スケジュール 2:ToDo 3:カレンダー
    Dim int_G_DisplayMode As Integer = 0

    '大カレンダー用の配列変数
    Dim str_ToDo_BigCal(42, 20) As String     'ToDoデータ文字配列変数
    ''' <summary>
    ''' A VB array declared (42, 20) has upper bounds 42 and 20, so it holds 43 × 21 = 903 cells
    ''' indexed from 0. The four big-calendar arrays share this shape, so one day and row index
    ''' addresses the matching text and colour.
    ''' </summary>
    Dim str_Schedule_BigCal(42, 20) As String 'Scheduleデータ文字配列変数
    Dim col_ToDo_BigCal(42, 20) As Color      'ToDoデータ色配列変数
    Dim col_Schedule_BigCal(42, 20) As Color  'Scheduleデータ色配列変数

    ''' <summary>
    ''' Read once from the assembly metadata when the form is constructed.
    ''' </summary>
    Dim Ver As Version = My.Application.Info.Version


#End Region

    '****** 表示変数 ******
    Dim int_G_DisplayNow As Integer = 1

    'タイムカーソル用変数
    Dim int_G_TimeCursor As Integer = 1   '１０分毎の止値

    'ScheduleBox ToDoBox用マウス座標LBUTTONDOWN
    Dim int_G_MouseX As Integer = 0    'MouseX座標
    Dim int_G_MouseY As Integer = 0    'MouseY座標
    Dim int_G_MouseMenuX As Integer = 0    'MouseX座標
    Dim int_G_MouseMenuY As Integer = 0    'MouseY座標
    Dim int_G_Cal_Schedule As Integer = 1  ' Scheduleカレンダーチェック値（1=あり 0=なし）
    Dim int_G_Cal_ToDo As Integer = 1      ' ToDoカレンダーチェック値 （1=あり 0=なし）
    Dim bol_CheckBox_AutoScroll_UnChecked As Boolean = False '自動スクロールCHECKのFLAG
    Dim bol_AutoScroll_UnChecked As Boolean = False '自動スクロールCHECKのFLAG
    Dim int_PictureBox1_Y As Integer    'PictureBox1のYの位置

    'PictureBox2のマウス左クリック検出用フラグ
    Dim bol_G_PictureBox2_MouseLeftClick As Boolean = False

    'ScheduleBoxの領域値列挙体
    Dim ScheduleBox As New St_ScheduleBox
    ''' <summary>
    ''' Each form instance creates its own region values.
    ''' </summary>
    Dim ToDoBox As New St_ToDoBox

    Dim rs_ToDo As New rs_Schedule

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls, so none of them may be touched before
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True. components is Nothing
            ' when the designer never created a container, which the check guards against.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running this in Finally means the base form still frees its window resources if
            ' releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
