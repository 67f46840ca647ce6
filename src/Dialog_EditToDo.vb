' Holds the to-do editing dialog's controls and its per-dialog state: kind, ID, display order,
' completion check, base date, priority, repeat, calendar and load-smoothing settings. The
' constructor builds the controls and Dispose releases them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Dialog_EditToDo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and moves those
    ''' handlers to any new control assigned to the field.
    ''' </summary>
    Friend WithEvents CheckBox_ARepeat As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker_Repeat As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Repeat As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Cal As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox_ToDo_Shift As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_UpdateDate As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Updatemethod As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker_UpdateDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBox_Priority As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Nothing gives the structure's default values; ShowDialog clears and fills it.
    ''' </summary>
    Dim rs_T As rs_Schedule = Nothing               '表示する変数
    Dim int_G_Kind As Integer                       'ToDoの種類
    Dim lng_G_ID As Long                            'ToDoのID
    Dim bol_ComboBox As Boolean = False    'True=繰返単位コンボボックスイベントが走っている間
    Dim PBox_Color_img As Bitmap = Nothing
    Dim PBoxCal_img0 As Bitmap = Nothing
    ''' <summary>
    ''' Today is read once, when the dialog instance is created, so a dialog created before midnight
    ''' keeps the earlier date.
    ''' </summary>
    Dim dat_G_Cal As Date = Today
    Dim int_G_CalMode As Integer = 0
    Dim lng_G_Display_Order As Long    'ToDo並び替え用
    Dim int_G_ToDo_Check As Integer     'ToDo完了チェック
    Dim dat_G_ToDoBaseDate As Date      '追加編集の基準日
    Dim bol_G_FormLoad As Boolean = True    'フォームロード中True
    Dim int_G_Updatemethod As Integer   '負荷の均し
    Dim dat_G_UpdateDate As Date        '負荷の均し
    Dim bol_G_TanpinToDo_Editting As Boolean = False    '短縮ToDo編集中かどうか
    Dim int_G_Priority As Integer       '優先度

    Dim bol_G_KurikoshiMode As Boolean = False  'T20140726

    ''' <summary>
    ''' VB runs field initializers such as dat_G_Cal and bol_G_FormLoad before this body, so they
    ''' are already set when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if components.Dispose throws.
        Try
            ' When disposing is False, as on finalization, the component container is left alone;
            ' a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
