Imports System.Data.OleDb

Partial Public Class Form_Main
	Inherits System.Windows.Forms.Form

	'---------------------------------------------------------------------
	'		Callendar
	'---------------------------------------------------------------------
	Private Sub RadioButton_Calendar_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_Calendar.MouseClick
		bol_G_ScreenSaverFusenPictureReDraw = False
		' Switches to big-calendar mode; the hover overlay and cached layers are not touched here.
		int_G_DisplayMode = c_int_G_DisplayModeBigCal
		' int_G_CalMode 0 is what the big-calendar click and the auto-scroll handler set outside
		' big-calendar mode; entering this mode raises 0 to 1 but keeps any other nonzero value.
		If int_G_CalMode = 0 Then
			int_G_CalMode = 1
		End If
		Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)		'＜Module1＞
		DateChanged(dat_G_Cal)				'＜Form_Main＞
		' Form_Main_Resize is called directly with this handler's sender and args, so the layout
		' is recomputed for the new display mode without an actual resize.
		Form_Main_Resize(sender, e)

	End Sub



	'---------------------------------------------------------------------
	'		大きいカレンダークリック
	'---------------------------------------------------------------------
	Private Sub PictureBox_BigCal_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_BigCal.MouseClick
		bol_G_ScreenSaverFusenPictureReDraw = False
		Dim dat_W3 As Date
		Dim int_W_x, int_W_y, int_W_d As Integer

		Dim X_Solt_W As Single
		Dim Y_Solt_W As Single

		' Same grid as Draw_BigCal: the box minus 2 pixels is split into 7 columns and 6.5 rows,
		' the top half row being the heading. E.g. a 702x652 box gives 100x100 cells and a
		' 50-pixel heading.
		X_Solt_W = (PictureBox_BigCal.Width - 2) / 7
		Y_Solt_W = (PictureBox_BigCal.Height - 2) / 6.5
		' Clicks in the heading band, where the previous and next buttons sit, select no date.
		If e.Y <= (Y_Solt_W / 2) Then
			Exit Sub
		End If

		' Worked example with 100-pixel cells: a click at (350, 260) gives column 350\100 = 3 and
		' row (260-50)\100 = 2, so cell 3 + 2*7 = 17.
		int_W_x = e.X \ X_Solt_W
		int_W_y = (e.Y - Y_Solt_W / 2) \ Y_Solt_W
		' Clicks on the last pixels past the seventh column or sixth row are clamped into the
		' grid.
		If int_W_y > 5 Then int_W_y = 5
		If int_W_x > 6 Then int_W_x = 6
		int_W_d = int_W_x + int_W_y * 7

		' The grid starts on the Sunday on or before the 1st, as Draw_BigCal lays it out, so the
		' cell index is a day offset from that Sunday. If the 1st is a Wednesday the walk goes
		' back 3 days and cell 17 lands on the 15th; cells outside the month give dates in the
		' adjacent months.
		dat_W3 = New Date(dat_G_Cal.Year, dat_G_Cal.Month, 1)
		Do Until dat_W3.DayOfWeek = DayOfWeek.Sunday
			dat_W3 = dat_W3.AddDays(-1)
		Loop
		dat_W3 = dat_W3.AddDays(int_W_d)
		dat_G_Cal = dat_W3

		' Picking a date leaves the big calendar: the top view is re-checked, the combined display
		' mode set, the small calendar returned to mode 0 and int_DateN reset to 1.
		RadioButton_Top.Checked = True
		int_G_DisplayMode = c_int_G_DisplayModeBoth
		int_G_CalMode = 0
		int_DateN = 1

		' Auto-scroll is unchecked when any day other than today is picked; picking today leaves
		' its state unchanged.
		If dat_G_Cal <> Today Then
			CheckBox_AutoScroll.Checked = False
		End If
		DateChanged(dat_G_Cal)
		Form_Main_Resize(sender, e)

		' The small calendar is redrawn last, after the relayout, with the new date and mode 0.
		Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)		'＜Module1＞

	End Sub


	Private Sub PictureBox_BigCal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_BigCal.MouseLeave
		' Mode 1 only forgets the remembered hover cell so the next move into the box redraws; the
		' overlay is then replaced by a blank transparent bitmap and the box repainted without the
		' rectangle.
		BigCal_MouseMove(1, dat_G_Cal, PictureBox_BigCal, PBox3_imgC, 0, 0)
		BigCal_Cimg_Clear(PictureBox_BigCal, PBox3_imgC)
		PictureBox_BigCal.Invalidate()
	End Sub

	Private Sub PictureBox_BigCal_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_BigCal.MouseMove
		BigCal_MouseMove(0, dat_G_Cal, PictureBox_BigCal, PBox3_imgC, e.X, e.Y)
	End Sub

	''' <summary>
	''' Frees the old overlay and replaces it with a fully transparent bitmap sized to the box. img
	''' is ByRef, so passing the PBox3_imgC field replaces the field itself.
	''' </summary>
	Private Sub BigCal_Cimg_Clear(ByRef PBox As PictureBox, ByRef img As Bitmap)
		Dim g As System.Drawing.Graphics
		If img IsNot Nothing Then img.Dispose()
		img = New Bitmap(PBox.Width, PBox.Height)
		g = Graphics.FromImage(img)
		g.Clear(Color.FromArgb(0, 255, 255, 255))
		g.Dispose()
	End Sub

	''' <summary>
	''' Draws the hover rectangle on the transparent overlay. The static pair int_W_xx/int_W_yy
	''' remembers the last highlighted cell across calls, so the bitmap is rebuilt only when the
	''' pointer reaches another cell or the heading; -1 means no cell is remembered. img must
	''' already hold a bitmap, created by Draw_All_BigCal or the leave handler, because it is
	''' disposed before being replaced through ByRef.
	''' </summary>
	Private Sub BigCal_MouseMove(ByVal int_Mode As Integer, ByVal dat_P As Date, ByRef PBox As PictureBox, ByRef img As Bitmap, ByVal int_eX As Integer, ByVal int_eY As Integer)
		Static int_W_xx As Integer = -1
		Static int_W_yy As Integer = -1
		Dim long_X, long_Y As Integer
		Dim g As System.Drawing.Graphics
		Dim int_W_x, int_W_y As Integer
		Dim int_Px, int_Py As Integer

		Dim X_Solt_W As Single
		Dim Y_Solt_W As Single

		If int_Mode > 0 Then
			int_W_xx = -1
			Exit Sub
		End If

		' Geometry comes from the overlay's own size, which matches the box as long as the overlay
		' was recreated after the last resize.
		X_Solt_W = (img.Width - 2) / 7
		Y_Solt_W = (img.Height - 2) / 6.5
		int_W_x = int_eX \ X_Solt_W
		int_W_y = (int_eY - Y_Solt_W / 2) \ Y_Solt_W

		If int_W_y > 5 Then int_W_y = 5
		If int_W_x > 6 Then int_W_x = 6

		'マウス移動した場所を再描画して移動
		If int_W_x = int_W_xx And int_W_y = int_W_yy And int_eY > Y_Solt_W / 2 Then Exit Sub
		int_W_xx = int_W_x
		int_W_yy = int_W_y

		img.Dispose()
		img = New Bitmap(PBox.Width, PBox.Height)
		g = Graphics.FromImage(img)
		g.Clear(Color.FromArgb(0, 255, 255, 255))

		'マウスが移動した場所を描画
		If int_eY <= (Y_Solt_W / 2) Then
			' Over the heading the overlay stays blank and the memory is reset, so moving back
			' down into the same cell draws its rectangle again.
			int_W_xx = -1
			int_W_yy = -1
			g.Dispose()
			PBox.Invalidate()
			Exit Sub
		End If

		'枠を書く
		int_Px = int_W_x * X_Solt_W
		' Rectangle corner is the column times cell width and the row plus the half-row heading
		' times cell height; e.g. cell (3, 2) with 100-pixel cells starts at (300, 250).
		int_Py = (int_W_y + 0.5) * Y_Solt_W
		long_X = X_Solt_W
		long_Y = Y_Solt_W
		Dim pen_W As New Pen(Color.Blue, 2)
		g.DrawRectangle(pen_W, int_Px, int_Py, long_X, long_Y)
		pen_W.Dispose()
		g.Dispose()
		PBox.Invalidate()

	End Sub
	Private Sub PictureBox_BigCal_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_BigCal.Paint
		' int_Gr_Brink picks layer 0 or 1, which differ only in how today's cell is marked; any
		' other value draws no base layer. The hover overlay, when present, is drawn on top.
		Select Case int_Gr_Brink
			Case 0
				If PBox3_img0 IsNot Nothing Then e.Graphics.DrawImage(PBox3_img0, 0, 0, PBox3_img0.Width, PBox3_img0.Height)
			Case 1
				If PBox3_img1 IsNot Nothing Then e.Graphics.DrawImage(PBox3_img1, 0, 0, PBox3_img1.Width, PBox3_img1.Height)
		End Select
		If PBox3_imgC IsNot Nothing Then e.Graphics.DrawImage(PBox3_imgC, 0, 0, PBox3_imgC.Width, PBox3_imgC.Height)
	End Sub

	Private Sub PictureBox_BigCal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_BigCal.Resize
		If Me.WindowState = FormWindowState.Minimized Then Exit Sub
		Draw_All_BigCal(PictureBox_BigCal, dat_G_Cal)
	End Sub

	''' <summary>
	''' Rebuilds both calendar layers and the hover overlay at the box's current size for the month
	''' of dat_P.
	''' </summary>
	Private Sub Draw_All_BigCal(ByVal PBox As PictureBox, ByVal dat_P As Date)
		Static bol_W As Boolean = False

		If Me.WindowState = FormWindowState.Minimized Then
			Exit Sub
		End If

		' bol_W is static and stops a second draw from starting while one is in progress, so a
		' nested call leaves the layers being drawn in place. Otherwise both layers are recreated
		' at the box's current size before the loading guard, so a draw skipped while loading
		' leaves them blank rather than at the old size.
		If bol_W = True Then Exit Sub
		If PBox3_img0 IsNot Nothing Then PBox3_img0.Dispose()
		If PBox3_img1 IsNot Nothing Then PBox3_img1.Dispose()
		PBox3_img0 = New Bitmap(PBox.Width, PBox.Height)
		PBox3_img1 = New Bitmap(PBox.Width, PBox.Height)

		If bol_Loading = True Then
			Exit Sub
		Else
			bol_W = True
		End If

		' Layer 0 is drawn with int_Brink 0 and layer 1 with 1; each Draw_BigCal pass also
		' repositions Button_Prev and Button_Next, identically both times.
		BigCal_Cimg_Clear(PBox, PBox3_imgC)
		Draw_BigCal(PBox3_img0, dat_P, 0)
		Draw_BigCal(PBox3_img1, dat_P, 1)
		PBox.Invalidate()
		' The re-entry flag is cleared only on this path; the loading exit returns before it is
		' ever set.
		bol_W = False
	End Sub

	''' <summary>
	''' Renders one full month into img: the heading, 42 day cells starting on a Sunday, up to
	''' int_W_Int entry lines per cell, then the grid lines. int_Brink 1 changes only today's
	''' marking. Which lists appear is read straight from the two checkboxes, not from
	''' int_G_Cal_Schedule or int_G_Cal_ToDo.
	''' </summary>
	Private Sub Draw_BigCal(ByRef img As Image, ByVal dat_PA As Date, ByVal int_Brink As Integer)
		Dim int_W_Hol As Integer
		Dim str_W_C As String
		Dim col_Holiday As Color
		Dim i_W, i_W2 As Integer

		'色のテーブル変数
		Dim col_W_Color_H() As Color
		Dim col_W_Color_H2() As Color
		Dim col_W_Color_HL As Color
		Dim col_W_Color_HL2 As Color
		Dim col_W_Color_M() As Color
		Dim col_W_Color_M_D As Color
		Dim col_W_Color_M_D2 As Color

		'月の変数
		Dim dat_W1 As Date

		'フォント
		Dim font_W As Font
		Dim font_W_s As Font
		Dim font_b As Font
		Dim brs_W As Brush

		'サイズ、場所
		Dim str_W_D As String
		Dim long_W_x, long_W_y, int_W_Int As Integer
		Dim long_W_i As Integer
		Dim int_A As Integer
		Dim objGr As Graphics
		Dim long_W_X1, long_W_Y1 As Integer
		Dim long_Width, long_Height As Integer
		Dim long_W_ix, long_W_iy As Single

		'曜日の文字配列
		Dim str_Week() As String = {"日", "月", "火", "水", "木", "金", "土"}
		Dim int_W As Integer

		Dim rec_W As Rectangle
		Dim recF_W As RectangleF
		Dim pb_W1 As Drawing2D.LinearGradientBrush
		Dim pb_W2 As Drawing2D.LinearGradientBrush
		Dim StrFormat As System.Drawing.StringFormat
		Dim int_W_Draw_Flags As Integer
		Dim col_W3 As Color
		Dim col_W4 As Color

		long_Width = img.Width
		long_Height = img.Height
		Dim long_font_Xs, long_font_Ys As Integer
		Dim size1 As New SizeF

		font_W = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
		font_W_s = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
		font_b = New Font("MS UI Gothic", 30, FontStyle.Regular, GraphicsUnit.Pixel)

		int_W_Hol = 0
		str_W_C = ""

		'グラフィックオブジェクト
		objGr = Graphics.FromImage(img)

		'色のグラデーション
		ReDim col_W_Color_H(2)
		ReDim col_W_Color_H2(2)
		ReDim col_W_Color_M(3)
		' Three shade tables: red for Sundays and holidays, blue for Saturdays, and green with
		' four entries for other days; each entry after the first is made by Color_Tran from the
		' one before it.
		col_W_Color_H(0) = Color.FromArgb(255, 255, 50, 50)
		Color_Tran(col_W_Color_H(0), col_W_Color_H(1))
		Color_Tran(col_W_Color_H(1), col_W_Color_H(2))

		col_W_Color_H2(0) = Color.FromArgb(255, 50, 50, 255)
		Color_Tran(col_W_Color_H2(0), col_W_Color_H2(1))
		Color_Tran(col_W_Color_H2(1), col_W_Color_H2(2))

		col_W_Color_M(0) = Color.FromArgb(255, 0, 255, 0)
		Color_Tran(col_W_Color_M(0), col_W_Color_M(1))
		Color_Tran(col_W_Color_M(1), col_W_Color_M(2))
		Color_Tran(col_W_Color_M(2), col_W_Color_M(3))

		objGr.Clear(Color.FromArgb(0, 255, 255, 255))

		dat_W1 = New Date(dat_PA.Year, dat_PA.Month, 1)

		' int_W_Int is how many 14-pixel entry lines fit below the 20 pixels kept for the day
		' label; e.g. a 100-pixel row gives (100-20)/14 ≈ 5.7, which the Integer assignment rounds
		' to 6.
		long_W_ix = (long_Width - 2) / 7
		long_W_iy = (long_Height - 2) / 6.5
		int_W_Int = (long_W_iy - 20) / 14
		str_W_D = dat_W1.Year & "年" & dat_W1.Month & "月"
		size1 = objGr.MeasureString(str_W_D, font_b)
		' The heading is centred horizontally and vertically inside the half-row band.
		objGr.DrawString(str_W_D, font_b, Brushes.Black, (long_Width - size1.Width) / 2, (long_W_iy / 2 - size1.Height) / 2)
		'スクロールボタンの位置をずらす
		Button_Prev.Top = (long_W_iy / 2 - size1.Height) / 2 + 4
		' The scroll buttons sit 5 pixels either side of the measured heading text, so they move
		' whenever the box size or heading width changes.
		Button_Prev.Left = (long_Width - size1.Width) / 2 - Button_Prev.Width - 5
		Button_Next.Top = (long_W_iy / 2 - size1.Height) / 2 + 4
		Button_Next.Left = (long_Width - size1.Width) / 2 + size1.Width + 5

		'週の始まりが日曜日・・・
		Do Until dat_W1.DayOfWeek = DayOfWeek.Sunday
			dat_W1 = dat_W1.AddDays(-1)
		Loop
		'２行目

		int_W = 1
		StrFormat = New System.Drawing.StringFormat
		StrFormat.Alignment = System.Drawing.StringAlignment.Near
		brs_W = New System.Drawing.SolidBrush(Color.FromArgb(255, 50, 50, 50))
		int_W_Draw_Flags = 0
		If CheckBox_Cal_Schedule.Checked = True Then int_W_Draw_Flags = 1
		If CheckBox_Cal_ToDo.Checked = True Then int_W_Draw_Flags += 2

		'---日付を書く---
		For long_W_y = 1 To 6
			' Each label is the day plus its weekday character. DayOfWeek runs from Sunday = 0 to
			' Saturday = 6, matching the order of str_Week.
			For long_W_x = 0 To 6

				'日付配列
				str_W_D = dat_W1.Day & " (" & str_Week(dat_W1.DayOfWeek) & ")"
				'文字のサイズを求める
				size1 = objGr.MeasureString(str_W_D, font_W)
				'表示位置計算(X方向 (枠の幅*曜日)+(枠の幅－文字長)/2)
				long_font_Xs = long_W_x * long_W_ix + (long_W_ix - size1.Width) / 2
				long_font_Ys = (long_W_y - 0.5) * long_W_iy + 2
				'スケジュールを書く(句の左側から書く)
				long_W_X1 = long_W_x * long_W_ix
				long_W_Y1 = (long_W_y - 0.5) * long_W_iy

				' Only days of the shown month get the coloured 14-pixel label band; days from
				' adjacent months get a grey label.
				If dat_W1.Month = dat_PA.Month Then
					'祝日か？日曜日か？土曜日か？
					Holiday_Check(dat_W1, int_W_Hol, str_W_C, col_Holiday)			'＜Module1＞

					'文字色と枠色
					If int_W_Hol > 0 Then
						' Holidays reported by Holiday_Check take the Sunday colours whatever
						' their weekday; the green set uses its fourth shade, index 3, where red
						' and blue use index 2.
						col_W_Color_M_D = col_W_Color_H(0)
						col_W_Color_HL = col_W_Color_H(1)
						col_W_Color_HL2 = col_W_Color_H(1)
						col_W_Color_M_D2 = col_W_Color_H(2)
					Else
						Select Case dat_W1.DayOfWeek
							Case DayOfWeek.Sunday
								col_W_Color_M_D = col_W_Color_H(0)
								col_W_Color_HL = col_W_Color_H(1)
								col_W_Color_HL2 = col_W_Color_H(1)
								col_W_Color_M_D2 = col_W_Color_H(2)
							Case DayOfWeek.Saturday
								col_W_Color_M_D = col_W_Color_H2(0)
								col_W_Color_HL = col_W_Color_H2(1)
								col_W_Color_HL2 = col_W_Color_H2(1)
								col_W_Color_M_D2 = col_W_Color_H2(2)
							Case Else
								col_W_Color_M_D = col_W_Color_M(0)
								col_W_Color_HL = col_W_Color_M(1)
								col_W_Color_HL2 = col_W_Color_M(1)
								col_W_Color_M_D2 = col_W_Color_M(3)
						End Select
					End If

					'日付書く(枠の中に日付を書く)
					If dat_W1 = Today And int_Brink = 1 Then
						' On the int_Brink 1 layer today's two 7-pixel halves run between the base
						' colour (index 0) and index 1; every other cell runs between index 1 and
						' the darker-index shade, so the two layers differ only in today's cell.
						rec_W = New Rectangle(long_W_X1, long_W_Y1, long_W_ix, 7)
						pb_W1 = New Drawing2D.LinearGradientBrush(rec_W, col_W_Color_M_D, col_W_Color_HL, Drawing2D.LinearGradientMode.Vertical)
						rec_W = New Rectangle(long_W_X1, long_W_Y1 + 7, long_W_ix, 7)
						pb_W2 = New Drawing2D.LinearGradientBrush(rec_W, col_W_Color_HL, col_W_Color_M_D, Drawing2D.LinearGradientMode.Vertical)
					Else
						rec_W = New Rectangle(long_W_X1, long_W_Y1, long_W_ix, 7)
						pb_W1 = New Drawing2D.LinearGradientBrush(rec_W, col_W_Color_HL2, col_W_Color_M_D2, Drawing2D.LinearGradientMode.Vertical)
						rec_W = New Rectangle(long_W_X1, long_W_Y1 + 7, long_W_ix, 7)
						pb_W2 = New Drawing2D.LinearGradientBrush(rec_W, col_W_Color_M_D2, col_W_Color_HL2, Drawing2D.LinearGradientMode.Vertical)
					End If

					objGr.FillRectangle(pb_W1, long_W_X1, long_W_Y1, long_W_ix, 7)
					objGr.FillRectangle(pb_W2, long_W_X1, long_W_Y1 + 7, long_W_ix, 7)
					pb_W1.Dispose()
					pb_W2.Dispose()
					objGr.DrawString(str_W_D, font_W, System.Drawing.Brushes.Black, long_font_Xs, long_font_Ys)
				Else
					'カレンダーの外の日付
					If dat_W1 = Today And int_Brink = 1 Then
						' A today falling in an adjacent month's cell is marked only on the
						' int_Brink 1 layer, with a plain 14-pixel fill.
						long_W_X1 = long_W_x * long_W_ix
						long_W_Y1 = (long_W_y - 0.5) * long_W_iy
						objGr.FillRectangle(New System.Drawing.SolidBrush(Color.FromArgb(255, 200, 255, 200)), long_W_X1, long_W_Y1, long_W_ix, 14)
					End If
					objGr.DrawString(str_W_D, font_W, System.Drawing.Brushes.Gray, long_font_Xs, long_font_Ys)
				End If


				i_W = 0
				i_W2 = 0
				int_A = 0
				long_font_Xs = long_W_x * long_W_ix + 2
				'スケジュールを書く(この始りY座標)・・・再表示
				For long_W_i = 1 To int_W_Int
					' Slot long_W_i sits long_W_i*14 pixels below the cell top, so slot 1 starts
					' right under the label band.
					long_font_Ys = (long_W_y - 0.5) * long_W_iy + (long_W_i * 14)
					recF_W = New RectangleF(long_font_Xs, long_font_Ys, long_W_ix - 3, 12)
					'スタイル
					Select Case int_W_Draw_Flags
						Case 1, 2 'スケジュールかToDoダケのとき
							If int_W_Draw_Flags = 1 Then
								str_W_D = str_Schedule_BigCal(int_W, i_W)
								col_W3 = col_Schedule_BigCal(int_W, i_W)
								Color_Tran(col_W3, col_W3)
								Color_Tran(col_W3, col_W3)
								col_W4 = Color.White
							Else
								str_W_D = str_ToDo_BigCal(int_W, i_W)
								col_W3 = col_ToDo_BigCal(int_W, i_W)
								Color_Tran(col_W3, col_W3)
								Color_Tran(col_W3, col_W3)
								col_W4 = Color.White
							End If
							' An empty string ends the list for this cell, and entries are drawn
							' only while the index is at most 19.
							If str_W_D <> "" And i_W <= 19 Then
								rec_W = New Rectangle(long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
								pb_W1 = New Drawing2D.LinearGradientBrush(rec_W, col_W4, col_W3, Drawing2D.LinearGradientMode.Vertical)
								objGr.FillRectangle(pb_W1, long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
								objGr.DrawString(str_W_D, font_W_s, brs_W, recF_W, StrFormat)
								i_W += 1
							End If
							' On the last slot a red down-arrow is drawn when the list still has
							' an entry at the next index, marking entries that did not fit.
							If long_W_i = int_W_Int Then
								If int_W_Draw_Flags = 1 Then
									str_W_D = str_Schedule_BigCal(int_W, i_W)
								Else
									str_W_D = str_ToDo_BigCal(int_W, i_W)
								End If
								If str_W_D <> "" Then
									objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys - 2, long_font_Xs + long_W_ix - 8, long_font_Ys + 12)
									objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 4, long_font_Ys + 4)
									objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 12, long_font_Ys + 4)
								End If
							End If
						Case 3 'スケジュールとToDoの場合
							If long_W_i <= Int(int_W_Int / 2) And i_W2 = 0 Then
								str_W_D = str_Schedule_BigCal(int_W, i_W)
								col_W3 = col_Schedule_BigCal(int_W, i_W)
								Color_Tran(col_W3, col_W3)
								Color_Tran(col_W3, col_W3)
								col_W4 = Color.White
								If str_W_D <> "" And i_W <= 19 Then
									rec_W = New Rectangle(long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
									pb_W1 = New Drawing2D.LinearGradientBrush(rec_W, col_W4, col_W3, Drawing2D.LinearGradientMode.Vertical)
									objGr.FillRectangle(pb_W1, long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
									objGr.DrawString(str_W_D, font_W_s, brs_W, recF_W, StrFormat)
									i_W += 1
								Else
									i_W2 = 1
								End If
								If long_W_i = Int(int_W_Int / 2) Then
									str_W_D = str_Schedule_BigCal(int_W, i_W)
									If str_W_D <> "" Then
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys - 2, long_font_Xs + long_W_ix - 8, long_font_Ys + 12)
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 4, long_font_Ys + 4)
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 12, long_font_Ys + 4)
									End If
								End If
							Else
								str_W_D = str_ToDo_BigCal(int_W, int_A)
								col_W3 = col_ToDo_BigCal(int_W, int_A)
								Color_Tran(col_W3, col_W3)
								Color_Tran(col_W3, col_W3)
								col_W4 = Color.White
								If str_W_D <> "" And int_A <= 19 Then
									If int_A = 0 Then
										objGr.DrawLine(System.Drawing.Pens.Gray, long_font_Xs + 2, long_font_Ys - 1, long_font_Xs + long_W_ix - 8, long_font_Ys - 1)
									End If
									rec_W = New Rectangle(long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
									pb_W1 = New Drawing2D.LinearGradientBrush(rec_W, col_W4, col_W3, Drawing2D.LinearGradientMode.Vertical)
									objGr.FillRectangle(pb_W1, long_font_Xs - 1, long_font_Ys, long_W_ix - 2, 13)
									objGr.DrawString(str_W_D, font_W_s, brs_W, recF_W, StrFormat)
									int_A += 1
								End If
								If long_W_i = int_W_Int Then
									str_W_D = str_ToDo_BigCal(int_W, int_A)
									If str_W_D <> "" Then
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys - 2, long_font_Xs + long_W_ix - 8, long_font_Ys + 12)
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 4, long_font_Ys + 4)
										objGr.DrawLine(New Pen(Color.Red, 1), long_font_Xs + long_W_ix - 8, long_font_Ys + 12, long_font_Xs + long_W_ix - 12, long_font_Ys + 4)
									End If
								End If
							End If
					End Select
				Next

				' Advances to the next cell; the date runs continuously through 42 days across
				' month boundaries.
				dat_W1 = dat_W1.AddDays(1)
				int_W += 1
			Next
		Next

		'縦線と横線を書く
		For long_W_x = 1 To 6
			' Six vertical lines start below the heading band; the six horizontal lines below mark
			' the top of each row, the first being the heading's lower edge.
			long_font_Xs = long_W_x * long_W_ix
			long_font_Ys = long_W_iy / 2
			objGr.DrawLine(System.Drawing.Pens.Gray, long_font_Xs, long_font_Ys, long_font_Xs, long_Height)
		Next
		For long_W_y = 1 To 6
			long_font_Ys = (long_W_y - 0.5) * long_W_iy
			objGr.DrawLine(System.Drawing.Pens.Gray, 0, long_font_Ys, long_Width, long_font_Ys)
		Next
		' The Graphics and the three fonts are disposed here; img stays with the caller.
		objGr.Dispose()
		font_W.Dispose()
		font_W_s.Dispose()
		font_b.Dispose()
	End Sub


	'---------------------------------------------------------------------
	'		ToDo
	'---------------------------------------------------------------------

	Private Sub CheckBox_Cal_Schedule_Click(sender As System.Object, e As System.EventArgs) Handles CheckBox_Cal_Schedule.Click
		' The global flag mirrors the checkbox, DateChanged is rerun for the current date, and the
		' box is repainted from its cached layers.
		If CheckBox_Cal_Schedule.Checked Then
			int_G_Cal_Schedule = 1
		Else
			int_G_Cal_Schedule = 0
		End If
		If bol_G_Trace Then zlog("Form_Main CheckBox_Cal_Schedule_Click Checked=" & int_G_Cal_Schedule & " " & dat_G_Cal)
		DateChanged(dat_G_Cal)
		PictureBox_BigCal.Invalidate()
	End Sub

	''' <summary>
	''' Same pattern as the schedule checkbox, for int_G_Cal_ToDo.
	''' </summary>
	Private Sub CheckBox_Cal_ToDo_Click(sender As System.Object, e As System.EventArgs) Handles CheckBox_Cal_ToDo.Click
		If CheckBox_Cal_ToDo.Checked Then
			int_G_Cal_ToDo = 1
		Else
			int_G_Cal_ToDo = 0
		End If
		If bol_G_Trace Then zlog("Form_Main CheckBox_Cal_ToDo_Click Checked=" & int_G_Cal_ToDo & " " & dat_G_Cal)
		DateChanged(dat_G_Cal)
		PictureBox_BigCal.Invalidate()
	End Sub

	Private Sub VScrollBar2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
		' The offset is kept as the negative of the scroll position, the same convention
		' PictureBox2_MouseMove uses when it clamps it between -max and 0.
		lng_PBox2_OffsetY = -VScrollBar2.Value
		PictureBox2.Invalidate()
	End Sub

	Private Sub PictureBox4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox4.Paint
		If PBox4_img0 IsNot Nothing Then e.Graphics.DrawImage(PBox4_img0, 0, 0, PBox4_img0.Width, PBox4_img0.Height)
	End Sub

	Private Sub PictureBox4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.Resize
		' Rebuilds the date-scale bitmap at the new size from dat_G_Cal and int_DateN; the Paint
		' handler above only draws the cached bitmap.
		Draw_DateScale(PBox4_img0, dat_G_Cal, PictureBox4, int_DateN, 0)
	End Sub

	Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
	End Sub

	Private Sub PictureBox5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox5.Paint
		If PBox5_img0 IsNot Nothing Then e.Graphics.DrawImage(PBox5_img0, 0, 0, PBox5_img0.Width, PBox5_img0.Height)
	End Sub

	Private Sub PictureBox5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.Resize
		Draw_ToDo_DateScale(PBox5_img0, dat_G_Cal, PictureBox5, int_DateN, 0)
	End Sub


	'---------------------------------------------------------------
	'		新規付箋
	'---------------------------------------------------------------
	Private Sub Button_NewFusen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NewFusen.Click
		bol_G_ScreenSaverFusenPictureReDraw = False
		Dim int_W_License As Integer
		Dim long_W_Here As Long
		Dim long_W_FNum As Long
		' Check_License reports through its ByRef argument; only the value 1 lets a note be
		' created, any other value opens the license dialog.
		Check_License(int_W_License)
		If int_W_License = 1 Then
			' The note is created first. Fusen_To_DB then stores it using the note number that
			' Fusen_Create returns.
			Form_Start.Fusen_Create(long_W_Here, long_W_FNum, size_G_Fusen)		'＜Form_Start＞
			Form_Start.Fusen_To_DB(long_W_FNum)												'＜Form_Start＞
		Else
			Dialog_License.ShowDialog()
		End If
	End Sub

	Private Sub CheckBox_AutoScroll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_AutoScroll.Click
		If bol_G_Trace Then zlog("Form_Main CheckBox_AutoScroll_Click " & dat_G_Cal)
		' Only checking the box, and only when the form is not loading, jumps back to today; the
		' small calendar is reset to mode 0 only below big-calendar mode, so a big-calendar mode
		' keeps its value.
		If CheckBox_AutoScroll.Checked And bol_Loading = False Then
			dat_G_Cal = Today
			If int_G_DisplayMode < c_int_G_DisplayModeBigCal Then
				int_G_CalMode = 0
			End If
			Draw_Cal_img(int_G_CalMode, 1, dat_G_Cal, PictureBox_Cal, PBoxCal_img0)		'＜Module1＞
			DateChanged(dat_G_Cal)
			' Set_VScrollBarValue receives Now rather than the date, so the time of day is passed
			' as well.
			Set_VScrollBarValue(Now)
		End If
	End Sub

	'---------------------------------------------------------------------
	'		To Doマウス
	'---------------------------------------------------------------------

	Private Sub PictureBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
		bol_MousePicture2 = False
	End Sub

	''' <summary>
	''' Drag-to-scroll: the static start y and start offset are captured on the first move with the
	''' left button down and released on any move without it. Offset = start offset - (start y -
	''' current y); e.g. start offset -40 and a drag from y 200 to 150 gives -90, then clamped
	''' between -int_W_max and 0.
	''' </summary>
	Private Sub PictureBox2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
		Static bol_W As Boolean = False
		Static int_W_y_Start As Integer
		Static int_W_offsetY_Start As Integer
		Dim int_W_max As Integer
		Dim long_W_ID As Long
		Dim int_W_Check_Hit As Integer

		int_G_MouseX = e.X
		int_G_MouseY = e.Y

		' int_W_max is how far the content image overhangs the box; a shorter image gives 0, so no
		' scrolling.
		int_W_max = PBox2_img0.Height - PictureBox2.Height
		If int_W_max < 0 Then
			int_W_max = 0
		End If
		If e.Button = Windows.Forms.MouseButtons.Left Then
			If bol_W = False Then
				int_W_y_Start = e.Y
				int_W_offsetY_Start = lng_PBox2_OffsetY
				bol_W = True
			End If
			lng_PBox2_OffsetY = int_W_offsetY_Start - (int_W_y_Start - e.Y)
			If lng_PBox2_OffsetY > 0 Then lng_PBox2_OffsetY = 0
			If lng_PBox2_OffsetY < -int_W_max Then lng_PBox2_OffsetY = -int_W_max
			' The scrollbar is kept in step with the drag so both controls show the same position.
			VScrollBar2.Value = -lng_PBox2_OffsetY
			PictureBox2.Invalidate()
		Else
			bol_W = False
		End If

		' The pointer is converted to content coordinates by subtracting the negative offset; e.g.
		' e.Y 10 with offset -90 tests content y 100.
		ToDo_Check_Picker(e.X, e.Y - lng_PBox2_OffsetY, 1, long_W_ID, int_W_Check_Hit, ToDoBox)

		' The hand cursor shows only when the hit test returns both a tick-box hit and an ID
		' above zero.
		If int_W_Check_Hit > 0 And long_W_ID > 0 Then
			Me.Cursor = Cursors.Hand
		Else
			Me.Cursor = Cursors.Default
		End If


	End Sub

	Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click, 編集ToolStripMenuItem1.Click
		ToDoEdit(1)
	End Sub

	Private Sub 新規ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規ToolStripMenuItem1.Click, 新規ToolStripMenuItem2.Click
		ToDoEdit(0)
	End Sub


End Class
