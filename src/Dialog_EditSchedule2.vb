' Declares the controls and per-dialog state of a Windows Forms dialog, and constructs and
' disposes it. The fields here are shared with the rest of the partial class. Four St_Cursor
' values each pair with a Boolean hit flag, several Bitmap fields start as Nothing, and calendar,
' Fusen and update settings sit beside them. New calls InitializeComponent before anything else.
' Dispose releases the designer container before handing off to the base form.
Imports System.Math
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Dialog_EditSchedule2
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents CheckBox_Sun0 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox_ARepeat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_ARepeat As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Memo As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Color As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_FusenReset As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_FusenSet As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_Fusen As System.Windows.Forms.TextBox
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Cal As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Fusen As System.Windows.Forms.Button
    Friend WithEvents CheckBox_FusenSound As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_UpdateDate As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Updatemethod As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker_UpdateDate As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Declared with Dim at class level, so it is Private to this class.
    ''' </summary>
    Dim rs_S As Module1.rs_Schedule

    Private CursorStart As St_Cursor
    Private CursorEnd As St_Cursor
    Private CursorBody0 As St_Cursor
    Private CursorBody1 As St_Cursor

    ''' <summary>
    ''' Every flag starts False, so no cursor counts as hit until code sets one.
    ''' </summary>
    Private bol_HitCursorStart As Boolean = False
    Private bol_HitCursorEnd As Boolean = False
    Private bol_HitCursorBody0 As Boolean = False
    Private bol_HitCursorBody1 As Boolean = False

    ''' <summary>
    ''' These start as Nothing, so code that reads them has to expect no image yet.
    ''' </summary>
    Private PBox_img As Bitmap = Nothing
    Private PBox_Color_img As Bitmap = Nothing

    Private bol_ComboBox As Boolean = False

    ''' <summary>
    ''' There is no initialiser, so the kind and ID read 0 until they are assigned.
    ''' </summary>
    Private int_G_Kind As Integer
    Private lng_G_ID As Long

    Private PBoxCal_img0 As Bitmap = Nothing
    ''' <summary>
    ''' Initialised from Today when the dialog object is created, so it holds the current date with
    ''' the time at midnight.
    ''' </summary>
    Private dat_G_Cal As DateTime = Today
    Private int_G_CalMode As Integer = 0

    Private bol_Fusen As Boolean = False
    Private lng_G_Fusen_ID As Long

    ''' <summary>
    ''' This starts True for every new dialog; Load sets it back to False when it ends.
    ''' </summary>
    Private bol_G_FormLoad As Boolean = True

    ''' <summary>
    ''' Without initialisers these hold 0 and DateTime.MinValue until assigned.
    ''' </summary>
    Private int_G_Updatemethod As Integer
    Private dat_G_UpdateDate As DateTime

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True) and only when
            ' it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
