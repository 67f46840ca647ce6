''' <summary>
''' Edits a note's title, memo, colour (the col_BC palette), idle transparency, blink and top-most.
''' OK applies them through the note's Set_Fusen and saves the note before the dialog returns.
''' </summary>
Public Class Dialog_EditFusen

    Private lng_G_FNum As Long
    Private frm_G_Fusen As Form_Fusen
    Private col_G_BackColor As Color

    ''' <summary>
    ''' Fills the dialog from the note before ShowDialog and places it at FPoint, kept inside the
    ''' working area.
    ''' </summary>
    Public Sub Set_Data(ByVal lng_FNum As Long, ByVal lng_Opacity As Long, ByVal obj_TextBox As Object, ByVal frm_Fusen As Form_Fusen, ByVal FPoint As Point)
        lng_G_FNum = lng_FNum
        frm_G_Fusen = frm_Fusen
        col_G_BackColor = frm_Fusen.col_BackColor
        TextBox_Title.Text = frm_Fusen.str_G_Title
        TextBox_Memo.Text = obj_TextBox.Text
        NumericUpDown_Opacity.Value = lng_Opacity
        CheckBox_Brink.Checked = frm_Fusen.bol_G_Brink
        CheckBox_TopMost.Checked = frm_Fusen.bol_G_TopMost
        Me.Location = New Point(Math.Min(FPoint.X, My.Computer.Screen.WorkingArea.Right - Me.Width), Math.Min(FPoint.Y, My.Computer.Screen.WorkingArea.Bottom - Me.Height))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        frm_G_Fusen.Set_Fusen(NumericUpDown_Opacity.Value, col_G_BackColor, frm_G_Fusen.col_ForeColor, TextBox_Memo, TextBox_Title.Text, CheckBox_Brink.Checked, If(CheckBox_TopMost.Checked, 1, 0))
        Form_Start.Fusen_To_DB(lng_G_FNum)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The palette: col_BC(0) to col_BC(9) in 5 by 2 cells, the note's colour framed in blue.
    ''' </summary>
    Private Sub PictureBox_Color_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Color.Paint
        Dim w1 As Single = (PictureBox_Color.Width - 4) / 5
        Dim h1 As Single = (PictureBox_Color.Height - 4) / 2
        Dim col As Color
        Dim num As Integer

        For num = 0 To 9
            Color_Tran(col_BC(num), col)
            e.Graphics.FillRectangle(New SolidBrush(col), (num Mod 5) * w1 + 4, (num \ 5) * h1 + 4, Int(w1 - 6), Int(h1 - 6))
            If col_BC(num).ToArgb() = col_G_BackColor.ToArgb() Then
                e.Graphics.DrawRectangle(Pens.Blue, (num Mod 5) * w1 + 2, (num \ 5) * h1 + 2, Int(w1 - 2), Int(h1 - 2))
            End If
        Next
    End Sub

    Private Sub PictureBox_Color_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Color.MouseClick
        Dim i As Integer = Math.Min(Int(e.X / ((PictureBox_Color.Width - 4) / 5)), 4)
        Dim j As Integer = Math.Min(Int(e.Y / ((PictureBox_Color.Height - 4) / 2)), 1)

        col_G_BackColor = col_BC(i + j * 5)
        PictureBox_Color.Invalidate()
    End Sub

End Class
