Imports System.Data.OleDb
Partial Public Class Form_Start

    '付箋の管理

    ''' <summary>
    ''' The open note windows by note number (FNum, the n of the window Name "Form_Fusen(n)"),
    ''' Nothing once a note is closed, and the schedule links of each note. Numbers are never given
    ''' out twice, so a closed note's late saves are ignored.
    ''' </summary>
    Private frm_F As New List(Of Form_Fusen)
    Private rs_F As New List(Of rs_Fusen)

    Private dAdp_Fusen As OleDbDataAdapter
    Private dSet_Fusen As DataSet

    Public Sub Fusen_Create(ByVal lng_P As Long, ByRef lng_FNum As Long, ByVal size_F As Size)
        Dim rs As New rs_Fusen

        rs.Clear()
        Call Get_Fusen_ID(rs.Fusen_ID)
        rs.FSPoint = New Point(size_F)
        rs.PDY = size_F.Height
        rs.FPoint = Fusen_DefaultPoint()
        Call Fusen_Window(rs, lng_FNum)
    End Sub

    ''' <summary>
    ''' A schedule's note. FPoint is in desktop coordinates; a negative X means no saved position.
    ''' Mode 1 is the position-setting note of Dialog_EditSchedule2. Nothing is written here.
    ''' </summary>
    Public Sub Fusen_Create2(ByVal int_Mode As Integer, ByVal lng_Group_ID As Long, ByVal lng_Unit_ID As Long, ByVal lng_Schedule_ID As Long, ByRef lng_Fusen_ID As Long, ByRef lng_FNum As Long, ByVal str_Title As String, ByVal str_Memo As String, ByVal col_Back As Color, ByVal FPoint As Point, ByVal FSPoint As Point, ByVal bol_Brink As Boolean, ByVal int_TopMost As Integer)
        Dim rs As New rs_Fusen

        rs.Clear()
        Call Get_Fusen_ID(lng_Fusen_ID)
        rs.Fusen_ID = lng_Fusen_ID
        rs.Group_ID = lng_Group_ID
        rs.Unit_ID = lng_Unit_ID
        rs.Schedule_ID = lng_Schedule_ID
        rs.str_FTitle = str_Title
        rs.str_FMemo = str_Memo
        rs.Col_BackColor = col_Back
        If FPoint.X < 0 Then FPoint = Fusen_DefaultPoint()
        rs.FPoint = FPoint
        rs.FSPoint = FSPoint
        rs.PDY = FSPoint.Y
        If bol_Brink Then rs.int_Brink = 1
        rs.int_TopMost = int_TopMost
        Call Fusen_Window(rs, lng_FNum)
        If int_Mode = 1 Then frm_F(lng_FNum).Button_Finish.Visible = True
    End Sub

    '位置の指定がない付箋の既定の位置（デスクトップ座標）
    Private Function Fusen_DefaultPoint() As Point
        Return New Point(My.Computer.Screen.WorkingArea.Width \ 2, My.Computer.Screen.WorkingArea.Height \ 3)
    End Function

    ''' <summary>
    ''' Opens a note window from rs under the next FNum. Everything Form_Fusen_Load reads is set
    ''' before Show.
    ''' </summary>
    Private Sub Fusen_Window(ByVal rs As rs_Fusen, ByRef lng_FNum As Long)
        Dim f As New Form_Fusen

        lng_FNum = frm_F.Count
        frm_F.Add(f)
        rs_F.Add(rs)
        f.Name = "Form_Fusen(" & lng_FNum & ")"
        f.lng_G_Fusen_ID = rs.Fusen_ID
        f.lng_G_Opacity = rs.int_Opacity
        f.BackColor = rs.Col_BackColor
        f.col_ForeColor = rs.Col_ForeColor
        f.str_G_Title = rs.str_FTitle
        f.TextBox1.Text = rs.str_FMemo
        f.bol_G_Brink = rs.int_Brink > 0
        f.bol_G_TopMost = rs.int_TopMost > 0
        f.lng_G_PDY = rs.PDY
        f.StartPosition = FormStartPosition.Manual
        f.DesktopLocation = rs.FPoint
        f.Size = New Size(rs.FSPoint)
        f.Show()
    End Sub

    ''' <summary>
    ''' Opens the note saved in a Fusen row.
    ''' </summary>
    Private Sub Fusen_Window_Row(ByVal row As DataRow)
        Dim rs As New rs_Fusen
        Dim lng_FNum As Long

        rs.Clear()
        rs.Fusen_ID = row.Item("Fusen_ID")
        rs.FPoint = New Point(row.Item("FX"), row.Item("FY"))
        rs.FSPoint = New Point(row.Item("FDX"), row.Item("FDY"))
        rs.PDY = row.Item("PDY")
        rs.int_Brink = row.Item("Brink")
        rs.int_Opacity = row.Item("Opacity")
        rs.int_TopMost = row.Item("TopMost")
        rs.Col_BackColor = ColorTranslator.FromWin32(row.Item("BackColor"))
        rs.str_FTitle = row.Item("FTitle")
        rs.str_FMemo = row.Item("FMemo")
        Call Fusen_Window(rs, lng_FNum)
    End Sub

    ''' <summary>
    ''' Opens every saved note with FAck &gt; 0 (start-up, and after the data file is replaced).
    ''' Notes do not save on resize meanwhile.
    ''' </summary>
    Public Sub Fusen_Load()
        Dim row As DataRow

        bol_Form_Start_Ack = False
        Call Fusen_Read()
        For Each row In dSet_Fusen.Tables("t_Fusen").Rows
            If row.Item("FAck") > 0 Then Call Fusen_Window_Row(row)
        Next
        bol_Form_Start_Ack = True
    End Sub

    Private Sub Fusen_Read()
        dSet_Fusen = New DataSet
        dAdp_Fusen = New OleDbDataAdapter("SELECT * FROM Fusen ORDER BY SID", Cn)
        dAdp_Fusen.Fill(dSet_Fusen, "t_Fusen")
    End Sub

    ''' <summary>
    ''' Rereads the Fusen table and returns the row of that Fusen_ID, or Nothing.
    ''' </summary>
    Private Function Fusen_Row(ByVal lng_Fusen_ID As Long) As DataRow
        Dim row As DataRow

        Call Fusen_Read()
        For Each row In dSet_Fusen.Tables("t_Fusen").Rows
            If row.Item("Fusen_ID") = lng_Fusen_ID Then Return row
        Next
        Return Nothing
    End Function

    Private Sub Fusen_Update()
        Dim adCmdBilder As New OleDbCommandBuilder()
        adCmdBilder.DataAdapter = dAdp_Fusen
        dAdp_Fusen.Update(dSet_Fusen, "t_Fusen")
    End Sub

    ''' <summary>
    ''' Saves the note into its row by Fusen_ID, inserting the row (FAck 1) if there is none. A
    ''' number no longer in use is ignored, so a note closing after its delete does not come back.
    ''' </summary>
    Public Sub Fusen_To_DB(ByVal lng_FNum As Long)
        Dim f As Form_Fusen = frm_F(lng_FNum)
        Dim row As DataRow

        If f Is Nothing Then Exit Sub
        row = Fusen_Row(f.lng_G_Fusen_ID)
        If row Is Nothing Then
            row = dSet_Fusen.Tables("t_Fusen").NewRow()
            row.Item("Fusen_ID") = f.lng_G_Fusen_ID
            row.Item("FAck") = 1
            row.Item("DateTime_Create") = Now
            dSet_Fusen.Tables("t_Fusen").Rows.Add(row)
        End If
        row.Item("FX") = f.DesktopLocation.X
        row.Item("FY") = f.DesktopLocation.Y
        row.Item("FDX") = f.Width
        row.Item("FDY") = f.Height
        row.Item("PDY") = f.lng_G_PDY
        row.Item("Brink") = If(f.bol_G_Brink, 1, 0)
        row.Item("Opacity") = f.lng_G_Opacity
        row.Item("TopMost") = If(f.bol_G_TopMost, 1, 0)
        row.Item("BackColor") = ColorTranslator.ToWin32(f.col_BackColor)
        row.Item("FTitle") = f.str_G_Title
        row.Item("FMemo") = f.TextBox1.Text
        Call Fusen_Update()
    End Sub

    ''' <summary>
    ''' Closes the note if it is open (its number freed first), then keeps its row in the deleted
    ''' list (FAck 0) when int_UnDelete is not 0, or deletes the row.
    ''' </summary>
    Public Sub Fusen_Delete(ByVal lng_Fusen_ID As Long, ByVal int_UnDelete As Integer, ByVal int_Mode As Integer)
        Dim lng_FNum As Long
        Dim f As Form_Fusen
        Dim row As DataRow

        Call Fusen_ID_To_FNum(lng_Fusen_ID, lng_FNum)
        If lng_FNum >= 0 Then
            f = frm_F(lng_FNum)
            frm_F(lng_FNum) = Nothing
            ' Dispose closes it even while a modal dialog (the note list) disables it, where Mono
            ' ignores Close.
            f.Dispose()
        End If
        row = Fusen_Row(lng_Fusen_ID)
        If row Is Nothing Then Exit Sub
        If int_UnDelete <> 0 Then
            row.Item("FAck") = 0
        Else
            row.Delete()
        End If
        Call Fusen_Update()
    End Sub

    Private Function Fusen_Windows() As List(Of Form_Fusen)
        Return frm_F.Where(Function(f) f IsNot Nothing).ToList()
    End Function

    Public Sub Fusen_AllDelete(ByVal int_UnDelete As Integer)
        For Each f As Form_Fusen In Fusen_Windows()
            Call Fusen_Delete(f.lng_G_Fusen_ID, int_UnDelete, 0)
        Next
    End Sub

    Public Sub Fusen_All_OnScreen()
        For Each f As Form_Fusen In Fusen_Windows()
            f.OnScreen()
        Next
    End Sub

    Public Sub Fusen_All_Display_OFF()
        For Each f As Form_Fusen In Fusen_Windows()
            f.bol_G_Display_ON = False
            f.Opacity_Reset()
        Next
    End Sub

    Public Sub Fusen_Allpopup()
        For Each f As Form_Fusen In Fusen_Windows()
            f.bol_G_Display_ON = True
            f.TopMost = True
            f.TopMost = f.bol_G_TopMost
            f.Opacity_Reset()
        Next
    End Sub

    ''' <summary>
    ''' Lays the notes out in rows from the top left of the working area, starting again at the top
    ''' when the area is full, and saves each.
    ''' </summary>
    Public Sub Fusen_LinesUp()
        Dim lng_FNum As Long
        Dim Pos As Point = My.Computer.Screen.WorkingArea.Location
        Dim int_RowHeight As Integer = 0

        For lng_FNum = 0 To frm_F.Count - 1
            If frm_F(lng_FNum) IsNot Nothing Then
                If Pos.X + frm_F(lng_FNum).Width > My.Computer.Screen.WorkingArea.Right Then
                    Pos = New Point(My.Computer.Screen.WorkingArea.Left, Pos.Y + int_RowHeight)
                    int_RowHeight = 0
                End If
                If Pos.Y + frm_F(lng_FNum).Height > My.Computer.Screen.WorkingArea.Bottom Then Pos.Y = My.Computer.Screen.WorkingArea.Top
                frm_F(lng_FNum).Location = Pos
                Pos.X = Pos.X + frm_F(lng_FNum).Width
                int_RowHeight = Math.Max(int_RowHeight, frm_F(lng_FNum).Height)
                Call Fusen_To_DB(lng_FNum)
            End If
        Next
    End Sub

    Public Sub Fusen_Position_Set(ByVal lng_FNum As Long, ByVal FPoint As Point)
        frm_F(lng_FNum).Location = FPoint
    End Sub

    ''' <summary>
    ''' Position (desktop coordinates) and size of the open note with that Fusen_ID; both are left
    ''' as they are when it is not open.
    ''' </summary>
    Public Sub Fusen_PositionRead(ByVal lng_Fusen_ID As Long, ByRef FPoint As Point, ByRef FSPoint As Point)
        Dim lng_FNum As Long

        Call Fusen_ID_To_FNum(lng_Fusen_ID, lng_FNum)
        If lng_FNum < 0 Then Exit Sub
        FPoint = frm_F(lng_FNum).DesktopLocation
        FSPoint = New Point(frm_F(lng_FNum).Width, frm_F(lng_FNum).Height)
    End Sub

    Public Sub Fusen_TopMost(ByVal lng_FNum As Long)
        frm_F(lng_FNum).TopMost = True
    End Sub

    Public Sub Fusen_Edit(ByVal lng_FNum As Long, ByVal FPoint As Point)
        frm_F(lng_FNum).Fusen_Edit(FPoint)
    End Sub

    ''' <summary>
    ''' FNum of the open note with that Fusen_ID, or -1.
    ''' </summary>
    Public Sub Fusen_ID_To_FNum(ByVal lng_Fusen_ID As Long, ByRef lng_FNum As Long)
        lng_FNum = frm_F.FindIndex(Function(f) f IsNot Nothing AndAlso f.lng_G_Fusen_ID = lng_Fusen_ID)
    End Sub

    ''' <summary>
    ''' 0: closes the note and keeps it in the deleted list. 1: restores it and opens it.
    ''' </summary>
    Public Sub FusenID_To_Fusen_FAck(ByVal lng_Fusen_ID As Long, ByVal int_FAck As Integer)
        Dim row As DataRow

        If int_FAck = 0 Then
            Call Fusen_Delete(lng_Fusen_ID, 1, 0)
        Else
            row = Fusen_Row(lng_Fusen_ID)
            row.Item("FAck") = 1
            Call Fusen_Update()
            Call Fusen_Window_Row(row)
        End If
    End Sub

    Public Sub Set_Fusen(ByVal lng_FNum As Long, ByVal lng_FOpacity As Long, ByVal col_BColor As Color, ByVal col_FColor As Color, ByVal obj_TextBox As Object, ByVal str_Title As String, ByVal bol_Brink As Boolean, ByVal int_TopMost As Integer)
        frm_F(lng_FNum).Set_Fusen(lng_FOpacity, col_BColor, col_FColor, obj_TextBox, str_Title, bol_Brink, int_TopMost)
    End Sub

End Class
