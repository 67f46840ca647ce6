' Shows one borderless note window: a 20-pixel title strip with a close cross and a collapse
' arrow, a picture box that shows the note text as pre-rendered bitmaps with scrolling, and a text
' box for editing. Draw_All and Draw_Top build the bitmaps, the Paint handlers only copy them, and
' any change to size, text or title must be followed by a redraw. Timer1, every 50 ms, fades the
' window toward a floor while nothing is hovered or edited and toggles a blink phase from the
' clock. Mouse handlers resize the window by hand, or hand a drag to the system move loop. After
' moves, resizes and edits the note is saved through Form_Start.Fusen_To_DB with the number parsed
' from the form name, and the context menu hands its work to other forms.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Public Class Form_Fusen

    ''' <summary>
    ''' SendMessage and ReleaseCapture are used together: releasing mouse capture and then sending a
    ''' non-client left-button-down on the caption makes the system run its own window-move loop,
    ''' which stands in for a title bar on this borderless form.
    ''' </summary>
    Private Declare Function SendMessage Lib "User32.dll" Alias "SendMessageA" _
       (ByVal hWnd As IntPtr, _
         ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Long
    Private Declare Sub ReleaseCapture Lib "User32.dll" ()
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' Fade level driven by Timer1. Values of 1 or more show the note at 0.99. Hovering resets it
    ''' to 1.2, so at 0.01 per 50 ms tick the note stays fully shown for 21 ticks, about one second,
    ''' before it visibly fades.
    ''' </summary>
    Private sng_G_O As Single = 1.5
    ''' <summary>
    ''' Last value written to Opacity, so Opacity is only assigned when it changes. Opacity is
    ''' never set above 0.99.
    ''' </summary>
    Private sng_G_Opacity As Single = 0.99
    ''' <summary>
    ''' Note number parsed from the form Name in Load. It is the key for every Form_Start call and
    ''' log line made by this form.
    ''' </summary>
    Private lng_FNum As Long
    ''' <summary>
    ''' Set to 1 only while the system move loop runs, so Timer1 keeps the fade level from dropping
    ''' while the note is being dragged.
    ''' </summary>
    Private lng_Mouse As Long = 0

    ''' <summary>
    ''' Percentage that sets the fade floor as (100 - value) / 100. For example, 40 lets the note
    ''' fade down to opacity 0.6.
    ''' </summary>
    Public lng_G_Opacity As Long
    Public col_BackColor As Color
    Public col_ForeColor As Color
    Public str_G_Title As String
    Public lng_G_Fusen_ID As Long
    ''' <summary>
    ''' Blink switch. When set, Timer1 keeps running past the fade floor and alternates the markers
    ''' and the title image every half second.
    ''' </summary>
    Public bol_G_Brink As Boolean
    Public bol_G_TopMost As Boolean
    ''' <summary>
    ''' When False, Timer1 forces the window opacity to 0 whatever the fade level is.
    ''' </summary>
    Public bol_G_Display_ON As Boolean = True

    ''' <summary>
    ''' Remembered expanded height, restored when the collapse arrow is clicked. The Resize handler
    ''' only updates it while the height is above 21, so collapsing keeps the earlier value.
    ''' </summary>
    Public lng_G_PDY As Long
    ''' <summary>
    ''' 1 while the note is expanded and 0 while it is collapsed to the title strip (height at or
    ''' below int_Const_TopMinHeight). It picks the arrow direction in Draw_Top and the action of
    ''' the collapse click.
    ''' </summary>
    Public int_G_PDown As Integer

    ''' <summary>
    ''' Hover flags for the form and three child controls. While any of them is set, Timer1 holds
    ''' the fade level at 1.2.
    ''' </summary>
    Private bol_Mouse_Resize As Boolean = False
    Private bol_MouseFormFusen As Boolean = False
    Private bol_MouseTextBox1 As Boolean = False
    Private bol_MousePictureBox1 As Boolean = False
    Private bol_MouseVScrollBar1 As Boolean = False

    ''' <summary>
    ''' PBox1_imgG is the gradient background, sized to the picture box. PBox1_img0 and PBox1_img1
    ''' are text layers as tall as the wrapped text, chosen by the blink phase. Form_img0 and
    ''' Form_img1 are the title strips. Each bitmap is disposed before it is replaced.
    ''' </summary>
    Private PBox1_img0 As Bitmap = Nothing
    Private PBox1_img1 As Bitmap = Nothing
    Private PBox1_imgG As Bitmap = Nothing
    Private Form_img0 As Bitmap = Nothing
    Private Form_img1 As Bitmap = Nothing
    ''' <summary>
    ''' Blink phase from Timer1: 0 in the first half of each second, 1 in the second half. It picks
    ''' which bitmap the Paint handlers draw.
    ''' </summary>
    Private int_G_Brink As Integer = 0
    ''' <summary>
    ''' Vertical draw offset of the text layer, always the negative of VScrollBar1.Value. For
    ''' example, a scroll value of 36 draws the text 36 pixels higher.
    ''' </summary>
    Private int_PBox1_OffsetY As Integer = 0

    ''' <summary>
    ''' The close and collapse buttons are placed relative to the right edge. With a width of 200,
    ''' the close box spans x 186 to 193 and y 6 to 13, and the collapse box starts at x 173.
    ''' </summary>
    Private Const int_Const_CloseButton_X As Integer = -14
    Private Const int_Const_CloseButton_Y As Integer = 6
    Private Const int_Const_CloseButton_Size As Integer = 7
    ''' <summary>
    ''' A height at or below this counts as collapsed to the title strip, and a collapse click sets
    ''' exactly this height.
    ''' </summary>
    Private Const int_Const_TopMinHeight As Integer = 21
    Private Const int_Const_PDownButton_X As Integer = -27
    Private Const int_Const_PDownButton_Y As Integer = 5
    Private Const int_Const_PDownButton_Size As Integer = 8


    ''' <summary>
    ''' Keeps the Resize handlers from drawing or saving before Load has finished setting up the
    ''' form.
    ''' </summary>
    Private bol_Loading As Boolean = True
    ''' <summary>
    ''' Set when the note should be topmost but a screensaver was running at load. Timer1 applies
    ''' TopMost once the screensaver stops, then clears the flag.
    ''' </summary>
    Private bol_G_ScreenSaverTopMost As Boolean = False


    ''' <summary>
    ''' Clicking the form body clears the shared picture-redraw request set during screensaver
    ''' handling and takes focus.
    ''' </summary>
    Private Sub Form_Fusen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        bol_G_ScreenSaverFusenPictureReDraw = False
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Setup order matters: the number is parsed first, so later logs and saves use it. The bitmaps
    ''' are drawn before the position is clamped, and the timer starts last.
    ''' </summary>
    Private Sub Form_Fusen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lng_Paren_Open As Long = 0
        Dim lng_Paren_Close As Long = 0

        lng_Paren_Open = Name.IndexOf("(")
        lng_Paren_Close = Name.IndexOf(")")
        col_BackColor = BackColor

        ' Takes the digits between the parentheses of the form Name. For "Form_Fusen(12)", "(" is
        ' at index 10 and ")" at 13, so Mid starts at 1-based position 12 and takes 2 characters,
        ' giving 12. Val yields 0 for non-numeric text.
        lng_FNum = Val(Mid(Me.Name, lng_Paren_Open + 2, lng_Paren_Close - lng_Paren_Open - 1))
        If bol_G_Trace Then zlog("Form_Fusen_Load No." & lng_FNum)

        Panel1.Visible = True
        Panel2.Visible = False
        ' Cleared before the drawing calls, so that size changes caused by OnScreen below run the
        ' normal Resize handlers.
        bol_Loading = False
        Draw_All()
        ' Both title images are built at once, so the Paint handler can switch between them on
        ' each blink without redrawing.
        Draw_Top(0, Form_img0)
        Draw_Top(1, Form_img1)
        Marker_Visible(False)

        OnScreen()

        ' Keeps the remembered expanded height within the working area, so a later collapse click
        ' cannot restore an oversized window.
        If lng_G_PDY > My.Computer.Screen.WorkingArea.Height Then lng_G_PDY = My.Computer.Screen.WorkingArea.Height


        ' Derives the collapse state from the loaded height, because the Resize handler skipped
        ' this while bol_Loading was set.
        If Me.Height <= int_Const_TopMinHeight Then
            int_G_PDown = 0
        Else
            int_G_PDown = 1
        End If

        Dim re As Integer
        ' SPI_GETSCREENSAVERRUNNING writes a nonzero value into re while a screensaver is active.
        ' Topmost notes then defer TopMost and request periodic picture redraws until Timer1 sees
        ' the screensaver end.
        If SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, re, 0) Then
            If re <> 0 Then
                Me.Activate()
                If bol_G_TopMost = True Then
                    bol_G_ScreenSaverTopMost = True
                    bol_G_ScreenSaverFusenPictureReDraw = True
                Else
                    bol_G_ScreenSaverTopMost = False
                End If
                If bol_G_Trace Then zlog("Form_Fusen_Load No." & lng_FNum & " SCREENSAVERRUNNING Me.Activate()")
            End If
        End If

        If bol_G_TopMost = True Then
            If bol_G_ScreenSaverTopMost = False Then
                Me.TopMost = True
            End If
        Else
            ' Turning TopMost on and straight off brings a non-pinned note to the front without
            ' leaving it topmost.
            Me.TopMost = True
            Me.TopMost = False
        End If

        ' A 50 ms tick drives both the 0.01-per-tick fade and the half-second blink.
        Timer1.Interval = 50
        Timer1.Enabled = True
        If bol_G_Trace Then zlog("Form_Fusen_Load No." & lng_FNum & " End")

    End Sub

    ''' <summary>
    ''' Pulls the window back onto the working area. The size is first limited to the working area.
    ''' With int_G_Fusen_OnScreen = 0 the note may sit mostly off screen as long as 10 pixels stay
    ''' visible; otherwise it is kept entirely inside. Right and bottom limits are measured from 0
    ''' using the working area's width and height.
    ''' </summary>
    Friend Sub OnScreen()

        Dim Pos As Point = Location

        If Me.Height > My.Computer.Screen.WorkingArea.Height Then
            Me.Height = My.Computer.Screen.WorkingArea.Height
        End If
        If Me.Width > My.Computer.Screen.WorkingArea.Width Then
            Me.Width = My.Computer.Screen.WorkingArea.Width
        End If

        If int_G_Fusen_OnScreen = 0 Then
            ' In the loose mode, with a working width of 1920, a note at X 1915 is pulled back to
            ' 1910 so that 10 pixels remain visible.
            If Pos.X + 10 >= My.Computer.Screen.WorkingArea.Width Then
                Pos.X = My.Computer.Screen.WorkingArea.Width - 10
            End If
            If Pos.Y + 10 >= My.Computer.Screen.WorkingArea.Height Then
                Pos.Y = My.Computer.Screen.WorkingArea.Height - 10
            End If
            ' For a note 200 wide with the working area starting at 0, X -300 becomes -190,
            ' leaving its rightmost 10 pixels on screen.
            If Pos.X + Width < My.Computer.Screen.WorkingArea.Left + 10 Then
                Pos.X = My.Computer.Screen.WorkingArea.Left - Width + 10
            End If
        Else
            If Pos.X + Width >= My.Computer.Screen.WorkingArea.Width Then
                Pos.X = My.Computer.Screen.WorkingArea.Width - Me.Width
            End If
            If Pos.Y + Height >= My.Computer.Screen.WorkingArea.Height Then
                Pos.Y = My.Computer.Screen.WorkingArea.Height - Me.Height
            End If
            If Pos.X < My.Computer.Screen.WorkingArea.Left Then
                Pos.X = My.Computer.Screen.WorkingArea.Left
            End If
        End If

        ' The top edge is always kept inside in both modes, so the title strip used for dragging
        ' stays reachable.
        If Pos.Y < My.Computer.Screen.WorkingArea.Top Then
            Pos.Y = My.Computer.Screen.WorkingArea.Top
        End If

        Me.Location = Pos

    End Sub

    Private Sub Marker_Visible(ByVal bol_Ack As Boolean)
        PictureBox_Marker1.Visible = bol_Ack
        PictureBox_Marker2.Visible = bol_Ack

    End Sub

    ''' <summary>
    ''' Applies stored settings from outside: opacity percentage, colors, text, title, blink and
    ''' topmost flag. It then makes the note fully visible again and rebuilds all bitmaps.
    ''' obj_TextBox is read late-bound, so any object with a Text property works.
    ''' </summary>
    Public Sub Set_Fusen(ByVal lng_FOpacity As Long, _
                         ByVal col_BColor As Color, _
                         ByVal col_FColor As Color, _
                         ByVal obj_TextBox As Object, _
                         ByVal str_Title As String, _
                         ByVal bol_Brink As Boolean, _
                         ByVal int_TopMost As Integer)


        Dim col_Temp As Color

        lng_G_Opacity = lng_FOpacity
        col_BackColor = col_BColor
        col_ForeColor = col_FColor
        str_G_Title = str_Title
        bol_G_Brink = bol_Brink

        Color_Tran(col_BackColor, col_Temp)

        ' Called before the colors change, so the note is shown at 0.99 and Timer1 restarts its
        ' fade from the hold level.
        Opacity_Reset()
        BackColor = col_BackColor
        TextBox1.ForeColor = col_ForeColor
        TextBox1.BackColor = col_Temp
        TextBox1.Text = obj_TextBox.Text

        Draw_All()
        Draw_Top(0, Form_img0)
        Draw_Top(1, Form_img1)


        ' Any positive int_TopMost pins the note. Otherwise the on/off flip only raises it once.
        If int_TopMost > 0 Then
            Me.TopMost = True
            bol_G_TopMost = True
        Else
            Me.TopMost = True
            Me.TopMost = False
            bol_G_TopMost = False
        End If


    End Sub

    ''' <summary>
    ''' Resizes the window by hand. While the button is up, Form_Waku maps the pointer position to
    ''' an edge mode and the matching cursor. While the left button is down, that frozen mode picks
    ''' which edge follows the pointer. Static locals keep the anchors between events.
    ''' </summary>
    Private Sub Form_Fusen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Static int_Mode As Integer = 0
        Static bol_Resize As Integer = 0
        Static int_Press_X As Integer = 0
        Static int_Press_Y As Integer = 0
        Static int_Gap_Right As Integer = 0
        Static int_Gap_Bottom As Integer = 0
        Static MP_Press As Point
        Static int_Size_Width1 As Integer
        Static int_Size_Height1 As Integer

        Dim MP As Point
        Dim Pos As Point
        Dim FSPoint As Point

        MP = Cursor.Position
        ' The mode is only taken while the button is up (the Else branch), so an edge drag keeps
        ' its mode even when the pointer leaves the border band.
        If e.Button = Windows.Forms.MouseButtons.Left And int_Mode > 0 Then
            ' The first move of a drag records the anchors: the pointer's screen position, the
            ' distance to the right and bottom edges, and the starting size. Later moves size the
            ' window from these.
            If bol_Resize = 0 Then
                bol_Resize = 1
                MP_Press = MP
                int_Gap_Right = Me.Width - e.X
                int_Gap_Bottom = Me.Height - e.Y
                int_Press_X = e.X
                int_Press_Y = e.Y
                int_Size_Width1 = Me.Width
                int_Size_Height1 = Me.Height
            End If

            ' Example for mode 4 (bottom-right): pressing at e.X 195 on a 200-wide note gives a
            ' right gap of 5, and moving to e.X 250 makes the width 255. Left-edge modes use
            ' screen coordinates, because moving the window shifts e.X.
            Select Case int_Mode
                Case 2
                    FSPoint.Y = MP_Press.Y - MP.Y + int_Size_Height1
                    FSPoint.X = e.X + int_Gap_Right
                    Me.Top = MP.Y - int_Press_Y
                    Me.Size = FSPoint
                    lng_G_PDY = FSPoint.Y
                Case 3
                    Me.Width = e.X + int_Gap_Right
                Case 4
                    FSPoint.X = e.X + int_Gap_Right
                    FSPoint.Y = e.Y + int_Gap_Bottom
                    Me.Size = FSPoint
                    lng_G_PDY = FSPoint.Y
                Case 5
                    Me.Height = e.Y + int_Gap_Bottom
                    lng_G_PDY = e.Y + int_Gap_Bottom
                Case 6
                    FSPoint.X = MP_Press.X - MP.X + int_Size_Width1
                    FSPoint.Y = e.Y + int_Gap_Bottom
                    Me.Left = MP.X - int_Press_X
                    Me.Size = FSPoint
                    lng_G_PDY = FSPoint.Y
                ' Left edge: with the press at screen X 500 and width 200, a pointer at 450 gives
                ' width 250, and the window's Left follows the pointer.
                Case 7
                    Me.Left = MP.X - int_Press_X
                    Me.Width = MP_Press.X - MP.X + int_Size_Width1
                Case 8
                    Pos.X = MP.X - int_Press_X
                    Pos.Y = MP.Y - int_Press_Y
                    FSPoint.X = MP_Press.X - MP.X + int_Size_Width1
                    FSPoint.Y = MP_Press.Y - MP.Y + int_Size_Height1
                    Me.Location = Pos
                    Me.Size = FSPoint
                    lng_G_PDY = FSPoint.Y
            End Select

            ' The same size limit as OnScreen, applied during the drag so the window never grows
            ' past the working area.
            If Me.Height > My.Computer.Screen.WorkingArea.Height Then
                Me.Height = My.Computer.Screen.WorkingArea.Height
            End If
            If Me.Width > My.Computer.Screen.WorkingArea.Width Then
                Me.Width = My.Computer.Screen.WorkingArea.Width
            End If


        Else
            ' Hover only. Modes not listed (including 0) reset the cursor and the mode. bol_Resize
            ' is cleared so the next press records new anchors.
            Form_Waku(e.X, e.Y, Me.Width, Me.Height, 5, int_Mode, 0, 0)
            Select Case int_Mode
                Case 5
                    Me.Cursor = Cursors.SizeNS
                Case 3, 7
                    Me.Cursor = Cursors.SizeWE
                Case 6
                    Me.Cursor = Cursors.SizeNESW
                Case 4
                    Me.Cursor = Cursors.SizeNWSE
                Case Else
                    Me.Cursor = Cursors.Default
                    int_Mode = 0
            End Select
            bol_Resize = 0
        End If

        ' A left drag outside the resize band and left of the collapse button starts the system
        ' move loop. SendMessage returns when the move ends, after which the note is clamped on
        ' screen and saved.
        If e.Button = Windows.Forms.MouseButtons.Left And int_Mode = 0 Then
            If e.X < Me.Width + int_Const_PDownButton_X Then
                lng_Mouse = 1
                Me.ReleaseCapture()
                SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
                lng_Mouse = 0
                OnScreen()
                Form_Start.Fusen_To_DB(lng_FNum)
            End If
        End If

        ' Shows the hand cursor over the close-cross box drawn by Draw_Top.
        If Me.Width + int_Const_CloseButton_X <= e.X And e.X <= Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size _
         And int_Const_CloseButton_Y <= e.Y And e.Y <= int_Const_CloseButton_Y + int_Const_CloseButton_Size Then
            Me.Cursor = Cursors.Hand
        End If

        ' Shows the hand cursor over the collapse-arrow box.
        If Me.Width + int_Const_PDownButton_X <= e.X And e.X <= Me.Width + int_Const_PDownButton_X + int_Const_PDownButton_Size _
         And int_Const_PDownButton_Y <= e.Y And e.Y <= int_Const_CloseButton_Y + int_Const_CloseButton_Size Then
            Me.Cursor = Cursors.Hand
        End If

    End Sub

    ''' <summary>
    ''' Makes the note fully visible straight away and restarts the fade. The fade level is set to
    ''' the 1.2 hold value, the opacity to 0.99 unless timers are suspended, and Timer1 is
    ''' re-enabled in both the normal and the error path.
    ''' </summary>
    Public Sub Opacity_Reset()

        If bol_G_Trace Then zlog("Form_Fusen(" & lng_FNum & ") Opacity_Reset")

        ' The error handler is installed only outside debug mode, so errors surface while
        ' debugging.
        If Not bol_Debug Then On Error GoTo Command1_Click_False

        sng_G_O = 1.2
        If Not bol_G_Suspended_for_Timer Then
            If sng_G_Opacity <> sng_G_O Then
                Me.Opacity = 0.99
                sng_G_Opacity = 0.99
            End If
        End If

        Timer1.Enabled = True
        Exit Sub
Command1_Click_False:
        Err.Clear()
        If bol_G_Trace Then
            zlog("●Form_Fusen(" & lng_FNum & ") Opacity_Reset Error !!!!!!")
            If bol_G_ErrMsgBox Then MsgBox("Form_Fusen(" & lng_FNum & ") Opacity_Reset Error", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
        End If
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Each tick updates the fade level, applies it to Opacity only when it changed, updates the
    ''' blink phase, checks whether a screensaver has ended, and requests periodic picture redraws.
    ''' Errors are logged and the timer is kept running.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Static int_Brink As Integer
        Static int_Count As Integer

        Dim now1 As Date

        If Not bol_Debug Then On Error GoTo Timer1_Tick_False

        ' Hovering any part of the note, or having the title editor or the edit panel open, pins
        ' the fade level at the hold value.
        If bol_MouseFormFusen Or bol_MouseTextBox1 Or bol_MousePictureBox1 Or bol_MouseVScrollBar1 Or TextBox2.Visible Or Panel2.Visible Then
            sng_G_O = 1.2
        Else
            If lng_Mouse = 0 Then
                sng_G_O = sng_G_O - 0.01
            End If
            ' With lng_G_Opacity 40 the floor is 0.6, reached from 1.2 after 60 ticks (3 s).
            ' Without blinking the timer then stops until a hover or Opacity_Reset re-enables it.
            If sng_G_O < ((100 - lng_G_Opacity) / 100) Then
                sng_G_O = (100 - lng_G_Opacity) / 100
                If bol_G_Brink = False Then
                    Timer1.Enabled = False
                End If
            End If
            ' Keeps the fade level above 0 when lng_G_Opacity is 100 or more, which would
            ' otherwise give a floor of 0 or below.
            If sng_G_O < 0.01 Then
                sng_G_O = 0.01
            End If
        End If

        If Not bol_G_Suspended_for_Timer Then
            If bol_G_Display_ON Then
                ' Hold values of 1 or more map to 0.99. The sng_G_Opacity cache avoids setting
                ' Opacity again on every tick.
                If sng_G_O >= 1 Then
                    If sng_G_Opacity <> sng_G_O Then
                        Me.Opacity = 0.99
                        sng_G_Opacity = 0.99
                    End If
                Else
                    If sng_G_Opacity <> sng_G_O Then
                        Me.Opacity = sng_G_O
                        sng_G_Opacity = sng_G_O
                    End If
                End If
            Else
                If sng_G_Opacity <> sng_G_O Then
                    Me.Opacity = 0
                    sng_G_Opacity = 0
                End If
            End If
        End If

        now1 = Now
        ' The phase comes from the wall clock: milliseconds 0 to 500 give 0 and 501 to 999 give 1.
        ' With blinking off it stays 0.
        If now1.Millisecond <= 500 Or bol_G_Brink = False Then
            int_G_Brink = 0
        Else
            int_G_Brink = 1
        End If
        ' The markers are only touched when the phase changes, not on every 50 ms tick.
        If int_Brink <> int_G_Brink Then
            int_Brink = int_G_Brink
            If int_G_Brink = 1 And bol_G_Brink Then
                Marker_Visible(True)
            Else
                Marker_Visible(False)
            End If
        End If

        ' Applies the deferred TopMost once SystemParametersInfo reports that no screensaver is
        ' running.
        If bol_G_ScreenSaverTopMost Then
            Dim re As Integer
            If SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, re, 0) Then
                If re = 0 Then
                    Me.TopMost = True
                    bol_G_ScreenSaverTopMost = False
                End If
            End If
        End If

        ' The counter resets after passing 10, so a requested redraw happens every 11 ticks, about
        ' 550 ms.
        int_Count = int_Count + 1
        If int_Count > 10 Then
            int_Count = 0
            If bol_G_ScreenSaverFusenPictureReDraw Then
                Me.PictureBox1.Invalidate()
            End If
        End If

        Exit Sub

Timer1_Tick_False:
        Err.Clear()
        If bol_G_Trace Then
            zlog("●Form_Fusen(" & lng_FNum & ") Timer1_Tick  Error !!!!!!")
            If bol_G_ErrMsgBox Then MsgBox("Form_Fusen(" & lng_FNum & ") Timer1_Tick  Error", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Escape ends text editing by running the lost-focus steps directly. Focus itself does not
    ''' move.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Escape)
                TextBox1_LostFocus(sender, e)
        End Select


    End Sub

    ''' <summary>
    ''' Leaves edit mode: restores the derived background color and the note's context menu, and
    ''' saves. It then swaps back to the picture panel, scrolls to the top and re-renders the text
    ''' bitmaps from the edited text.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Dim col_Temp As Color
        Dim Font12_1 As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)

        Color_Tran(col_BackColor, col_Temp)
        TextBox1.BackColor = col_Temp

        TextBox1.ContextMenuStrip = ContextMenuStrip1
        Form_Start.Fusen_To_DB(lng_FNum)

        Panel1.Visible = True
        Panel2.Visible = False
        int_PBox1_OffsetY = 0
        VScrollBar1.Value = 0

        Draw_All()


    End Sub


    ''' <summary>
    ''' Enters text editing: a white background, the IME mode chosen by int_G_IME_Mode, and the
    ''' caret at the end (a start position past the text end puts it there). The note's context menu
    ''' is detached while editing.
    ''' </summary>
    Private Sub TextBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDoubleClick

        TextBox1.BackColor = Color.White
        TextBox1.Focus()
        If int_G_IME_Mode = 1 Then
            TextBox1.ImeMode = Windows.Forms.ImeMode.Hiragana
        Else
            TextBox1.ImeMode = Windows.Forms.ImeMode.NoControl
        End If
        TextBox1.Select(100000, 0)
        TextBox1.ContextMenuStrip = Nothing

    End Sub

    ''' <summary>
    ''' Hover restarts Timer1, which may have stopped at the fade floor.
    ''' </summary>
    Private Sub TextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseEnter
        bol_MouseTextBox1 = True
        Timer1.Enabled = True
    End Sub

    Private Sub TextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseLeave
        bol_MouseTextBox1 = False
    End Sub

    ''' <summary>
    ''' Updates the collapse state after any size change. The expanded height is remembered only
    ''' above the collapsed height. The note is saved only once Form_Start reports ready, and the
    ''' title strips are redrawn because both buttons are placed from the width.
    ''' </summary>
    Private Sub Form_Fusen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If bol_Loading Then Exit Sub

        If Me.Height <= int_Const_TopMinHeight Then
            int_G_PDown = 0
        Else
            int_G_PDown = 1
            lng_G_PDY = Me.Height
        End If

        If Form_Start.bol_Form_Start_Ack Then
            ' Clears the text selection before the save triggered by the resize.
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = 0
            Form_Start.Fusen_To_DB(lng_FNum)
        End If

        Draw_Top(0, Form_img0)
        Draw_Top(1, Form_img1)

    End Sub

    Private Sub Form_Fusen_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        bol_MouseFormFusen = True
        Timer1.Enabled = True
    End Sub

    Private Sub Form_Fusen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        bol_MouseFormFusen = False
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        bol_G_ScreenSaverFusenPictureReDraw = False
        PictureBox1.Select()
    End Sub

    ''' <summary>
    ''' With a valid license, double-clicking the rendered text swaps to the edit panel and starts
    ''' editing, unless Button_Finish is visible. Otherwise the license dialog is shown.
    ''' </summary>
    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        Dim int_Mode As Integer
        Check_License(int_Mode)
        If int_Mode = 1 Then
            If Not Button_Finish.Visible Then
                Panel2.Visible = True
                Panel1.Visible = False
                TextBox1_MouseDoubleClick(sender, e)
            End If
        Else
            Dialog_License.ShowDialog()
        End If
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter

        bol_MousePictureBox1 = True
        Timer1.Enabled = True

        ' Selecting the picture box lets it receive mouse-wheel events. This is skipped while the
        ' title editor is open so its focus is not taken.
        If Not TextBox2.Visible Then PictureBox1.Select()

    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        bol_MousePictureBox1 = False
    End Sub

    ''' <summary>
    ''' A left drag on the text area starts the system move loop like the form body does, then
    ''' clamps the note on screen and saves it.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        Static int_Mode As Integer = 0
        Static bol_Resize As Integer = 0

        Dim x As Integer = 0
        Dim y As Integer = 0


        If e.Button = Windows.Forms.MouseButtons.Left And int_Mode = 0 Then
            Me.Cursor = Cursors.Default
            lng_Mouse = 1
            Me.ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
            lng_Mouse = 0
            OnScreen()
            Form_Start.Fusen_To_DB(lng_FNum)
        Else
            Form_Waku(e.X, e.Y, Me.Width, Me.Height, 2, int_Mode, x, y)
            int_Mode = 0
            Select Case int_Mode
                Case 5
                    Me.Cursor = Cursors.SizeNS
                Case 3, 7
                    Me.Cursor = Cursors.SizeWE
                Case 6
                    Me.Cursor = Cursors.SizeNESW
                Case 4
                    Me.Cursor = Cursors.SizeNWSE
                Case Else
                    Me.Cursor = Cursors.Default
            End Select
            bol_Resize = 0
        End If

    End Sub

    ''' <summary>
    ''' Scrolls the text layer 12 pixels per wheel event, only while the pointer is over the picture
    ''' box. Example: text 300 high in a 200-high box allows values 0 to 100, so a value of 95
    ''' scrolled down becomes 100.
    ''' </summary>
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel

        Dim int_Temp As Integer
        Dim int_Scroll As Integer

        int_Scroll = VScrollBar1.Value

        If bol_MousePictureBox1 = False Then Exit Sub
        int_Temp = PBox1_img0.Height - PictureBox1.Height
        If int_Temp < 0 Then int_Temp = 0

        If e.Delta > 0 Then
            int_Scroll = int_Scroll - 12
            If int_Scroll < 0 Then int_Scroll = 0
        Else
            int_Scroll = int_Scroll + 12
            If int_Scroll > int_Temp Then int_Scroll = int_Temp
        End If
        VScrollBar1.Value = int_Scroll
        int_PBox1_OffsetY = 0 - VScrollBar1.Value
        PictureBox1.Invalidate()

    End Sub

    ''' <summary>
    ''' Draws the gradient background fixed, then the text layer for the current blink phase shifted
    ''' by the scroll offset.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        Select Case int_G_Brink
            Case 0
                If PBox1_imgG IsNot Nothing Then
                    e.Graphics.DrawImage(PBox1_imgG, 0, 0, PBox1_imgG.Width, PBox1_imgG.Height)
                End If
                If PBox1_img0 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox1_img0, 0, int_PBox1_OffsetY, PBox1_img0.Width, PBox1_img0.Height)
                End If
            Case 1
                If PBox1_imgG IsNot Nothing Then
                    e.Graphics.DrawImage(PBox1_imgG, 0, 0, PBox1_imgG.Width, PBox1_imgG.Height)
                End If
                If PBox1_img1 IsNot Nothing Then
                    e.Graphics.DrawImage(PBox1_img1, 0, int_PBox1_OffsetY, PBox1_img1.Width, PBox1_img1.Height)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Re-renders at the new size and pulls the scroll back when it now runs past the end. Example:
    ''' text 300 high with the box grown to 250 allows an offset of -50, so an offset of -100
    ''' becomes -50. Text shorter than the box resets the offset to 0.
    ''' </summary>
    Private Sub PictureBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Resize

        If bol_Loading Then Exit Sub
        Draw_All()
        If PictureBox1.Height > 0 And PBox1_img0 IsNot Nothing Then
            If PBox1_img0.Height - PictureBox1.Height < 0 - int_PBox1_OffsetY Then
                int_PBox1_OffsetY = 0 - (PBox1_img0.Height - PictureBox1.Height)
                If int_PBox1_OffsetY > 0 Then
                    int_PBox1_OffsetY = 0
                End If
                VScrollBar1.Value = 0 - int_PBox1_OffsetY
            End If
        End If

    End Sub

    Private Sub VScrollBar1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.MouseEnter
        bol_MouseVScrollBar1 = True
        Timer1.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VScrollBar1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.MouseLeave
        bol_MouseVScrollBar1 = False
    End Sub

    ''' <summary>
    ''' Keeps the draw offset in step with the scroll bar and repaints.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        int_PBox1_OffsetY = 0 - VScrollBar1.Value
        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Rebuilds the picture-box bitmaps: a vertical gradient from two Color_Tran passes over the
    ''' form color, and two transparent text layers. The text is wrapped to the box width minus 10
    ''' and is as tall as measured plus 5. The scroll bar is shown only when the text is taller than
    ''' the box.
    ''' </summary>
    Private Sub Draw_All()


        Dim col_BackColor2 As Color
        Dim col_BackColor1 As Color
        Dim int_Height As Integer = 0
        Dim Font12_1 As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim RectF1 As RectangleF
        Dim StrF1 As New StringFormat
        Dim newGraphics As Graphics
        Dim brush0 As LinearGradientBrush
        Dim rect0 As Rectangle
        StrF1.Alignment = StringAlignment.Near

        ' Very small boxes are skipped, because the text layer is 10 pixels narrower than the box
        ' and a bitmap needs a positive size.
        If PictureBox1.Width <= 12 Then Exit Sub
        If PictureBox1.Height <= 2 Then Exit Sub

        If PBox1_imgG IsNot Nothing Then PBox1_imgG.Dispose()
        PBox1_imgG = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        newGraphics = Graphics.FromImage(PBox1_imgG)
        newGraphics.Clear(Color.FromArgb(0, 255, 255, 255))
        col_BackColor1 = BackColor
        Color_Tran(col_BackColor1, col_BackColor1)
        Color_Tran(col_BackColor1, col_BackColor2)
        rect0 = New Rectangle(0, 0, PBox1_imgG.Width, PBox1_imgG.Height)
        brush0 = New LinearGradientBrush(rect0, col_BackColor2, col_BackColor1, LinearGradientMode.Vertical)
        newGraphics.FillRectangle(brush0, 0, 0, PBox1_imgG.Width, PBox1_imgG.Height)
        brush0.Dispose()
        Dim Size0, SizeT As SizeF
        Dim Strtmp As String
        Size0 = New SizeF()
        SizeT = New SizeF()
        Strtmp = TextBox1.Text
        SizeT.Width = PictureBox1.Width - 10
        ' A very large height lets MeasureString wrap only by width and report the full text
        ' height.
        SizeT.Height = 100000
        Size0 = newGraphics.MeasureString(Strtmp, Font12_1, SizeT, StrF1)

        RectF1 = New RectangleF(New Point(0, 3), Size0)
        int_Height = Size0.Height + 5
        newGraphics.Dispose()
        If PBox1_img0 IsNot Nothing Then PBox1_img0.Dispose()
        If PBox1_img1 IsNot Nothing Then PBox1_img1.Dispose()
        PBox1_img0 = New Bitmap(PictureBox1.Width - 10, int_Height)
        PBox1_img1 = New Bitmap(PictureBox1.Width - 10, int_Height)
        newGraphics = Graphics.FromImage(PBox1_img0)
        newGraphics.Clear(Color.FromArgb(0, 255, 255, 255))

        newGraphics.DrawString(Strtmp, Font12_1, Brushes.Black, RectF1, StrF1)

        newGraphics.Dispose()
        newGraphics = Graphics.FromImage(PBox1_img1)
        newGraphics.Clear(Color.FromArgb(0, 255, 255, 255))
        newGraphics.DrawString(Strtmp, Font12_1, Brushes.Black, RectF1, StrF1)

        newGraphics.Dispose()
        Font12_1.Dispose()
        StrF1.Dispose()

        ' Maximum is the full text height and LargeChange is the visible height, so the thumb size
        ' matches the visible part of the text.
        If PBox1_img0.Height > PictureBox1.Height Then
            VScrollBar1.Visible = True
            int_Height = PBox1_img0.Height
            If int_Height < 0 Then int_Height = 0
            VScrollBar1.Maximum = int_Height
            VScrollBar1.LargeChange = PictureBox1.Height
            VScrollBar1.SmallChange = 12
        Else
            VScrollBar1.Visible = False
        End If

        PictureBox1.Invalidate()

    End Sub

    ''' <summary>
    ''' Rebuilds a 20-pixel title strip as wide as the form into img, disposing the previous bitmap.
    ''' It draws two mirrored vertical gradients meeting at y 10, the title text, the close cross
    ''' and the collapse arrow. It also refreshes int_G_PDown from the height, then invalidates the
    ''' form.
    ''' </summary>
    Private Sub Draw_Top(ByVal int_Mode As Integer, ByRef img As Image)

        Dim col_BackColor00 As Color
        Dim col_BackColor01 As Color
        Dim Font12_1 As New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim RectF As RectangleF
        Dim SizeT As SizeF
        Dim newGraphics As Graphics
        Dim brush0 As LinearGradientBrush
        Dim brush1 As LinearGradientBrush
        Dim rect0 As Rectangle
        Dim rect1 As Rectangle

        If img IsNot Nothing Then img.Dispose()
        img = New Bitmap(Width, 20)

        newGraphics = Graphics.FromImage(img)
        newGraphics.Clear(Color.FromArgb(0, 255, 255, 255))

        If Me.Height <= int_Const_TopMinHeight Then
            int_G_PDown = 0
        Else
            int_G_PDown = 1
        End If
        col_BackColor00 = BackColor
        Color_Tran(col_BackColor00, col_BackColor01)
        rect0 = New Rectangle(0, 0, img.Width, 10)
        rect1 = New Rectangle(0, 10, img.Width, 10)

        brush0 = New LinearGradientBrush(rect0, col_BackColor00, col_BackColor01, LinearGradientMode.Vertical)
        brush1 = New LinearGradientBrush(rect1, col_BackColor01, col_BackColor00, LinearGradientMode.Vertical)

        newGraphics.FillRectangle(brush0, 0, 0, img.Width, 10)

        newGraphics.FillRectangle(brush1, 0, 10, img.Width, 10)
        brush0.Dispose()
        brush1.Dispose()

        SizeT.Height = 12
        ' The title is clipped before the collapse button: for a width of 200 the text box is 158
        ' pixels wide, starting at x 14.
        SizeT.Width = Me.Width + int_Const_PDownButton_X - 15
        RectF = New RectangleF(New Point(14, 4), SizeT)
        ' In debug mode the strip also shows the note number and ID in front of the title.
        If bol_Debug Then
            newGraphics.DrawString("(" & lng_FNum & "," & lng_G_Fusen_ID & ") " + str_G_Title, Font12_1, Brushes.Black, RectF)
        Else
            newGraphics.DrawString(str_G_Title, Font12_1, Brushes.Black, RectF)
        End If
        Font12_1.Dispose()

        ' The cross is two diagonals, each drawn twice one pixel apart for a 2-pixel stroke,
        ' within the same box that the click and cursor tests use.
        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_CloseButton_X, 6, Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size, 13)
        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_CloseButton_X + 1, 6, Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size + 1, 13)
        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_CloseButton_X, 13, Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size, 6)
        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_CloseButton_X + 1, 13, Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size + 1, 6)

        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 3, 5, Me.Width + int_Const_PDownButton_X + 3, 13)
        newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 4, 5, Me.Width + int_Const_PDownButton_X + 4, 13)

        ' Expanded notes get an upward arrowhead on the stem, meaning collapse. Collapsed notes
        ' get a downward one, meaning expand.
        If int_G_PDown > 0 Then
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 3, 5, Me.Width + int_Const_PDownButton_X, 8)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 3, 6, Me.Width + int_Const_PDownButton_X, 9)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 4, 5, Me.Width + int_Const_PDownButton_X + 7, 8)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 4, 6, Me.Width + int_Const_PDownButton_X + 7, 9)
        Else
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X, 10, Me.Width + int_Const_PDownButton_X + 3, 13)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X, 9, Me.Width + int_Const_PDownButton_X + 3, 12)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 7, 10, Me.Width + int_Const_PDownButton_X + 4, 13)
            newGraphics.DrawLine(Pens.Black, Me.Width + int_Const_PDownButton_X + 7, 9, Me.Width + int_Const_PDownButton_X + 4, 12)

        End If

        newGraphics.Dispose()

        Me.Invalidate()
    End Sub


    ''' <summary>
    ''' With a valid license, a left double-click on the title strip away from the buttons opens
    ''' TextBox2 with the current title. Timer1 is enabled so the visible editor keeps the note
    ''' opaque.
    ''' </summary>
    Private Sub Form_Fusen_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

        Dim int_Mode As Integer
        Check_License(int_Mode)
        If int_Mode = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Left And e.X < Me.Width - 30 Then
                If Not Button_Finish.Visible Then
                    TextBox2.Text = str_G_Title
                    TextBox2.Visible = True
                    Timer1.Enabled = True
                    TextBox2.Focus()
                    If int_G_IME_Mode = 1 Then
                        TextBox2.ImeMode = Windows.Forms.ImeMode.Hiragana
                    Else
                        TextBox2.ImeMode = Windows.Forms.ImeMode.NoControl
                    End If
                    TextBox2.Select(1000, 0)
                End If
            End If
        Else
            Dialog_License.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Enter or Escape commits the title. Marking the key handled keeps the character out of the
    ''' single-line box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            TextBox2_LostFocus(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Commits the title, hides the editor, saves, and redraws both title strips so the new text
    ''' shows.
    ''' </summary>
    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        str_G_Title = TextBox2.Text
        TextBox2.Visible = False

        Form_Start.Fusen_To_DB(lng_FNum)

        Draw_Top(0, Form_img0)
        Draw_Top(1, Form_img1)


    End Sub

    ''' <summary>
    ''' The second title image is used only during the blink's second half while blinking is on.
    ''' </summary>
    Private Sub Form_Fusen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If int_G_Brink = 0 Or bol_G_Brink = False Then
            If Form_img0 IsNot Nothing Then
                e.Graphics.DrawImage(Form_img0, 0, 0, Form_img0.Width, Form_img0.Height)
            End If
        Else
            If Form_img1 IsNot Nothing Then
                e.Graphics.DrawImage(Form_img1, 0, 0, Form_img1.Width, Form_img1.Height)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the form first ends any text edit. A left click on the close box asks for
    ''' confirmation: OK deletes with the int_G_Fusen_UnDelete setting, Yes deletes passing 0. A
    ''' click on the collapse box toggles the height.
    ''' </summary>
    Private Sub Form_Fusen_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        If TextBox1.Visible = True Then
            TextBox1_LostFocus(sender, e)
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.Width + int_Const_CloseButton_X <= e.X And e.X <= Me.Width + int_Const_CloseButton_X + int_Const_CloseButton_Size _
            And int_Const_CloseButton_Y <= e.Y And e.Y <= int_Const_CloseButton_Y + int_Const_CloseButton_Size Then
                Select Case Dialog_DeleteFusen.ShowDialog()
                    Case Windows.Forms.DialogResult.OK
                        Form_Start.Fusen_Delete(lng_G_Fusen_ID, int_G_Fusen_UnDelete, 0)
                    Case Windows.Forms.DialogResult.Yes
                        Form_Start.Fusen_Delete(lng_G_Fusen_ID, 0, 0)
                End Select
            End If

            If Me.Width + int_Const_PDownButton_X <= e.X And e.X <= Me.Width + int_Const_PDownButton_X + int_Const_PDownButton_Size _
            And int_Const_PDownButton_Y <= e.Y And e.Y <= int_Const_CloseButton_Y + int_Const_CloseButton_Size Then
                ' Collapsing sets the height to 21, so the Resize handler keeps lng_G_PDY.
                ' Expanding restores lng_G_PDY if it is above 23, otherwise 100, limited to the
                ' working-area height.
                If int_G_PDown > 0 Then
                    Me.Height = int_Const_TopMinHeight
                Else
                    If lng_G_PDY > 23 Then
                        Me.Height = lng_G_PDY
                    Else
                        Me.Height = 100
                    End If
                    If Me.Height > My.Computer.Screen.WorkingArea.Height Then
                        Me.Height = My.Computer.Screen.WorkingArea.Height
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Passes this note's position and size to Dialog_EditSchedule2, then deletes the note and
    ''' closes the form.
    ''' </summary>
    Private Sub Button_Finish_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Finish.MouseClick

        Dialog_EditSchedule2.Fusen_Position(DesktopLocation, Size)
        Form_Start.Fusen_Delete(lng_G_Fusen_ID, 0, 0)
        Me.Close()
    End Sub

    Private Sub Button_Finish_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Finish.MouseEnter
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' While Button_Finish is shown, the note's context menu is suppressed.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If Button_Finish.Visible Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Places a new note 100 pixels up and left of FPoint, kept within the working area for
    ''' size_G_Fusen. If that lands past the left or top edge it jumps 200 back, ending 100 on the
    ''' other side. For example, X 50 with Left 0 gives -50, then 150.
    ''' </summary>
    Private Sub NewFusen_Position(ByRef FPoint As Point)
        FPoint.X = FPoint.X - 100
        FPoint.Y = FPoint.Y - 100

        If FPoint.X + size_G_Fusen.Width >= My.Computer.Screen.WorkingArea.Width Then
            FPoint.X = My.Computer.Screen.WorkingArea.Width - size_G_Fusen.Width
        End If
        If FPoint.Y + size_G_Fusen.Height >= My.Computer.Screen.WorkingArea.Height Then
            FPoint.Y = My.Computer.Screen.WorkingArea.Height - size_G_Fusen.Height
        End If

        If FPoint.X < My.Computer.Screen.WorkingArea.Left Then
            FPoint.X = FPoint.X + 200
        End If
        If FPoint.X < My.Computer.Screen.WorkingArea.Left Then
            FPoint.X = My.Computer.Screen.WorkingArea.Left
        End If
        If FPoint.Y < My.Computer.Screen.WorkingArea.Top Then
            FPoint.Y = FPoint.Y + 200
        End If
        If FPoint.Y < My.Computer.Screen.WorkingArea.Top Then
            FPoint.Y = My.Computer.Screen.WorkingArea.Top
        End If

    End Sub

    ''' <summary>
    ''' With a valid license, a note of the default size is created through Form_Start. lng_FNum1,
    ''' passed to Fusen_Create, is then used as the key to position and save it.
    ''' </summary>
    Private Sub 新規ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem.Click
        Dim Pos As Point
        Dim int_Mode As Integer
        Dim lng_FNum1 As Long
        Dim lng_FNum2 As Long = 0

        If bol_G_Trace Then zlog("Form_Fusen 新規ToolStripMenuItem_Click")

        Check_License(int_Mode)
        If int_Mode = 1 Then
            Form_Start.Fusen_Create(lng_FNum2, lng_FNum1, size_G_Fusen)

            Pos = Location
            NewFusen_Position(Pos)
            Form_Start.Fusen_Position_Set(lng_FNum1, Pos)
            Form_Start.Fusen_To_DB(lng_FNum1)
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    Private Sub 複製ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 複製ToolStripMenuItem.Click

        Dim Pos As Point
        Dim int_Mode As Integer
        Dim lng_FNum1 As Long
        Dim lng_FNum2 As Long = 0
        Dim int_Popup As Integer

        If bol_G_Trace Then zlog("Form_Fusen 複製ToolStripMenuItem_Click")

        ' The duplicate keeps the source's topmost state, passed on as 1 or 0.
        If Me.TopMost = True Then
            int_Popup = 1
        Else
            int_Popup = 0
        End If
        Check_License(int_Mode)
        If int_Mode = 1 Then
            ' Creates a note of this note's size, positions it like a new note, then copies
            ' opacity, colors, text, title, blink and topmost into it before saving.
            Form_Start.Fusen_Create(lng_FNum2, lng_FNum1, Me.Size)
            Pos = Location
            NewFusen_Position(Pos)
            Form_Start.Fusen_Position_Set(lng_FNum1, Pos)
            Form_Start.Set_Fusen(lng_FNum1, _
                                 lng_G_Opacity, _
                                 col_BackColor, _
                                 col_ForeColor, _
                                 TextBox1, _
                                 str_G_Title, _
                                 bol_G_Brink, _
                                 int_Popup)
            Form_Start.Fusen_To_DB(lng_FNum1)
        Else
            Dialog_License.ShowDialog()
        End If


    End Sub

    Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen 編集ToolStripMenuItem_Click")
        Fusen_Edit(DesktopLocation)
    End Sub
    ''' <summary>
    ''' Opens the edit dialog for this note at FPoint after a license check, passing the note
    ''' number, opacity, text box and this form.
    ''' </summary>
    Public Sub Fusen_Edit(ByVal FPoint As Point)
        Dim int_Mode As Integer

        Check_License(int_Mode)
        If int_Mode = 1 Then
            Dialog_EditFusen.Set_Data(lng_FNum, lng_G_Opacity, TextBox1, Me, FPoint)
            Dialog_EditFusen.ShowDialog()
        Else
            Dialog_License.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Same confirmation and delete choices as the close-box click.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        Select Case Dialog_DeleteFusen.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                Form_Start.Fusen_Delete(lng_G_Fusen_ID, int_G_Fusen_UnDelete, 0)
            Case Windows.Forms.DialogResult.Yes
                Form_Start.Fusen_Delete(lng_G_Fusen_ID, 0, 0)
        End Select
    End Sub

    Private Sub 全付箋前面表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全付箋前面表示ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen 全付箋前面表示ToolStripMenuItem_Click")
        Form_Start.Fusen_Allpopup()
    End Sub

    Private Sub 全付箋の整列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全付箋の整列ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen 全付箋の整列ToolStripMenuItem_Click")
        Form_Start.Fusen_LinesUp()

    End Sub

    Private Sub 全付箋を非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全付箋を非表示ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen 全付箋を非表示ToolStripMenuItem_Click")
        Form_Start.Fusen_All_Display_OFF()
    End Sub

    ''' <summary>
    ''' Shows the main window, raises it with the TopMost flip and restores it if minimized.
    ''' </summary>
    Private Sub メイン画面ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メイン画面ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen メイン画面ToolStripMenuItem_Click")
        Form_Main.Show()
        If Form_Main.Visible = True Then
            Form_Main.TopMost = True
            Form_Main.TopMost = False
            If Form_Main.WindowState = FormWindowState.Minimized Then
                Form_Main.WindowState = FormWindowState.Normal
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the schedule viewer for today, raises it, makes it fully visible, and ticks the
    ''' matching check box on the main window if that window is shown.
    ''' </summary>
    Private Sub スケジュールビューアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スケジュールビューアToolStripMenuItem.Click

        If bol_G_Trace Then zlog("Form_Fusen スケジュールビューアToolStripMenuItem_Click")
        Form_Schedule.Show(Today)
        If Form_Schedule.Visible = True Then
            Form_Schedule.TopMost = True
            Form_Schedule.TopMost = False
            Form_Schedule.Opacity_Reset()
        End If
        If Form_Main.Visible = True Then
            Form_Main.CheckBox_Scedule_Checked(True)
        End If


    End Sub

    Private Sub ＴｏＤｏビューアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ＴｏＤｏビューアToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen ＴｏＤｏビューアToolStripMenuItem_Click")

        Form_ToDo.Show(Today)
        If Form_ToDo.Visible = True Then
            Form_ToDo.TopMost = True
            Form_ToDo.TopMost = False
            Form_ToDo.Opacity_Reset()
        End If
        If Form_Main.Visible = True Then
            Form_Main.CheckBox_ToDo_Checked(True)
        End If

    End Sub

    ''' <summary>
    ''' Opens the web help address when int_G_WebHelp is positive, otherwise the local help page
    ''' under the application's startup folder.
    ''' </summary>
    Private Sub ヘルプToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプToolStripMenuItem.Click
        Dim p As New System.Diagnostics.Process

        If bol_G_Trace Then zlog("Form_Fusen ヘルプToolStripMenuItem_Click")

        If int_G_WebHelp > 0 Then
            p.StartInfo.FileName = str_G_HelpPage
        Else
            p.StartInfo.FileName = Application.StartupPath & "\" & str_G_PCHelpPage
        End If
        p.Start()

    End Sub

    Private Sub ホームページToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ホームページToolStripMenuItem.Click
        Dim p As New System.Diagnostics.Process

        If bol_G_Trace Then zlog("Form_Fusen ホームページToolStripMenuItem_Click")
        p.StartInfo.FileName = str_G_HomePage
        p.Start()

    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        If bol_G_Trace Then zlog("Form_Fusen 終了ToolStripMenuItem_Click")
        ' Ignores the request while the shutdown dialog is already open, so it cannot be shown
        ' twice.
        If Dialog_UserShutdown.Visible = True Then Exit Sub

        If Dialog_UserShutdown.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If bol_G_Trace Then zlog("Form_Start Application.Exit()")
            ' The shutdown flag is set before Application.Exit, so code run during exit can tell a
            ' user shutdown from other closes.
            bol_G_UserShutdown = True
            Application.Exit()
        End If
    End Sub
End Class
