Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class Form_Main
	Inherits System.Windows.Forms.Form

	'スケジュールボックスの描画
	Private Sub Draw_ToDo(ByRef img As Image, ByVal dSet As DataSet, ByVal ToDoBox As St_ToDoBox, ByVal dat_P As Date, ByVal int_Dat_N As Integer)

		Dim col_Front As System.Drawing.Color '前景色
		Dim col_Back As System.Drawing.Color  '背景色
		Dim col_Change As System.Drawing.Color
		Dim col_B2 As System.Drawing.Color
		Dim col_C2 As System.Drawing.Color
		Dim col_D2 As System.Drawing.Color
		Dim dat_D As DateTime
		Dim dat_D0 As DateTime
		Dim dat_D1 As DateTime
		Dim Font1 As System.Drawing.Font '	スケジュールボックス用フォント
		Dim Font2 As System.Drawing.Font '	スケジュールボックス用フォント
		Dim LBrush As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション
		Dim LBrush2 As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション

		Dim GR As Graphics
		GR = Graphics.FromImage(img)

		Dim l_ID As Long
		Dim int_X As Integer
		Dim int_X0 As Integer
		Dim int_Y As Integer
		Dim int_Y0 As Integer
		Dim int_DX As Integer
		Dim int_DY As Integer

		Dim int_Img_DX As Integer
		Dim int_Img_DY As Integer
		Dim int_Item_DY As Integer
		Dim int_Rect_DX As Integer
		Dim int_Rect_DY As Integer
		Dim k As Long
		Dim l As Long
		Dim n As Long
		Dim int_XX As Integer
		Dim int_YY As Integer
		Dim str_Text As String
		Dim rect_F As System.Drawing.RectangleF
		Dim rect_Point As Point
		Dim StrFormat As StringFormat
		Dim sizeA1 As SizeF
		Dim sizeA2 As SizeF

		int_Img_DX = img.Width

		Font1 = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
		' Font2 is the same face with strikeout, used for the text of checked entries.
		Font2 = New Font("MS UI Gothic", 12, FontStyle.Strikeout, GraphicsUnit.Pixel)

		StrFormat = New StringFormat
		StrFormat.Alignment = StringAlignment.Near

		sizeA1 = New SizeF
		sizeA2 = New SizeF

		int_Img_DY = img.Height
		' n is the last index; with an empty ID array it is -1, both passes draw nothing, and the
		' result is a blank bitmap one pixel taller than the original.
		n = ToDoBox.lng_Schedule_ID.Length - 1

		'まず、画像サイズを決める
		Dim s_DX As Single
		' Column width, e.g. a 716-pixel image over 7 days gives (716 - 16) / 7 = 100. int_Dat_N
		' must be at least 1, since a zero divisor gives infinity and the conversion to the
		' Integer int_Rect_DX then fails.
		s_DX = (int_Img_DX - 16) / int_Dat_N
		int_Rect_DX = s_DX
		'	最初にイベントボックス全体の高さを求める
		dat_D = dat_P
		For k = 1 To int_Dat_N
			' In this pass int_XX accumulates the total height of one day's entries rather than an
			' x position.
			int_XX = 0
			int_YY = Int(s_DX * (k - 1))

			For l = 0 To n
				l_ID = ToDoBox.lng_Schedule_ID(l)
				If l_ID > 0 Then
					dat_D0 = ToDoBox.dat_Start(l).Date
					If dat_D = dat_D0 Then
						'	スケジュールが該当する日の場合

						str_Text = ToDoBox.str_Text(l)

						'スケジュールの高さ調整
						sizeA2.Width = int_Rect_DX - 10
						' The very large height lets MeasureString wrap the text to the
						' 10-pixel-narrower width without capping the line count, so sizeA1.Height
						' is the full wrapped height.
						sizeA2.Height = 100000
						sizeA1 = GR.MeasureString(str_Text, Font1, sizeA2, StrFormat)

						rect_Point = New Point(0, 3)
						rect_F = New RectangleF(rect_Point, sizeA1)

						' Each entry is its wrapped text height plus 5, but at least 18 so the
						' 10-pixel checkbox fits. The drawing pass repeats this formula so both
						' passes agree on every height.
						int_Rect_DY = sizeA1.Height + 5
						If int_Rect_DY < 18 Then
							int_Rect_DY = 18
						End If
						int_XX = int_XX + int_Rect_DY
					End If
				End If
				' int_Img_DY starts at the incoming image height, so the new bitmap is never
				' shorter than the old one; e.g. a 200-pixel image whose busiest day needs 250
				' gives a 251-pixel bitmap.
				If int_Img_DY < int_XX Then
					int_Img_DY = int_XX
				End If
			Next l
			dat_D = dat_D.AddDays(1)
		Next k

		GR.Dispose()

		' The old image is disposed and the caller's variable receives the new bitmap through
		' ByRef.
		img.Dispose()
		img = New Bitmap(int_Img_DX, int_Img_DY + 1)
		GR = Graphics.FromImage(img)
		'	GRの設定
		GR.Clear(Color.FromArgb(&H0, &HFF, &HFF, &HFF))


		'	次に描画
		dat_D = dat_P
		For k = 1 To int_Dat_N
			' Drawing pass: each column's entries stack downward from y = 1, and int_XX is now the
			' column's left edge.
			int_YY = 1
			int_XX = s_DX * (k - 1)

			For l = 0 To n
				l_ID = ToDoBox.lng_Schedule_ID(l)
				If l_ID > 0 Then
					dat_D0 = ToDoBox.dat_Start(l).Date
					If dat_D = dat_D0 Then
						'	スケジュールが該当する日の場合

						str_Text = ToDoBox.str_Text(l)

						'スケジュールの色
						col_Back = ToDoBox.col_Back(l)
						' col_B2 is derived from the entry's background by running Color_Tran
						' twice, the second time on its own output; the two colours are the end
						' points of every gradient below.
						Color_Tran(col_Back, col_B2)
						Color_Tran(col_B2, col_B2)

						sizeA2.Width = int_Rect_DX - 10
						sizeA2.Height = 100000
						sizeA1 = GR.MeasureString(str_Text, Font1, sizeA2, StrFormat)

						int_Rect_DY = sizeA1.Height + 5
						If int_Rect_DY < 18 Then
							int_Rect_DY = 18
						End If

						' The division yields a Double that rounds to even on assignment, e.g. 19
						' / 2 gives 10 and 21 / 2 also gives 10. The lower half takes the
						' remainder, so the halves always sum to int_Rect_DY.
						int_Item_DY = int_Rect_DY / 2

						' int_G_Gradation picks the fill. 0 is one vertical gradient from col_B2
						' at the top to col_Back at the bottom. 1 runs col_Back to col_B2 down the
						' top half and back again below, with a 2-pixel col_B2 band over the seam.
						' Any other value is the reverse: col_B2 at top and bottom, col_Back in
						' the middle band.
						Select Case int_G_Gradation
							Case 0
								''	グラデーション
								LBrush = New Drawing2D.LinearGradientBrush _
								(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Rect_DY), _
								col_B2, _
								col_Back, _
								Drawing2D.LinearGradientMode.Vertical)

								GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Rect_DY)
							Case 1
								''	グラデーション
								LBrush = New Drawing2D.LinearGradientBrush _
								(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Item_DY), _
								col_Back, _
								col_B2, _
								Drawing2D.LinearGradientMode.Vertical)
								LBrush2 = New Drawing2D.LinearGradientBrush _
								(New Rectangle(int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY), _
								col_B2, _
								col_Back, _
								Drawing2D.LinearGradientMode.Vertical)

								GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Item_DY)
								GR.FillRectangle(LBrush2, int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY)
								LBrush2.Dispose()
								'線も描く
								GR.FillRectangle(New SolidBrush(col_B2), int_XX, int_YY + int_Item_DY - 1, int_Rect_DX, 2)
							Case Else
								''	グラデーション
								LBrush = New Drawing2D.LinearGradientBrush _
								(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Item_DY), _
								col_B2, _
								col_Back, _
								Drawing2D.LinearGradientMode.Vertical)
								LBrush2 = New Drawing2D.LinearGradientBrush _
								(New Rectangle(int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY), _
								col_Back, _
								col_B2, _
								Drawing2D.LinearGradientMode.Vertical)

								GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Item_DY)
								GR.FillRectangle(LBrush2, int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY)
								LBrush2.Dispose()
								'線も描く
								GR.FillRectangle(New SolidBrush(col_Back), int_XX, int_YY + int_Item_DY - 1, int_Rect_DX, 2)
						End Select
						LBrush.Dispose()

						' Text starts 12 pixels right of the box edge, clear of the checkbox at x
						' + 2, and uses the measured size as its layout rectangle so it wraps
						' exactly as measured.
						rect_Point = New Point(int_XX + 12, int_YY + 2)
						rect_F = New RectangleF(rect_Point, sizeA1)

						' A positive int_ToDo_Check marks the entry done: its text is struck out
						' and a tick is drawn in the box.
						If ToDoBox.int_ToDo_Check(l) > 0 Then
							GR.DrawString(str_Text, Font2, New SolidBrush(Color.Black), rect_F, StrFormat)
						Else
							GR.DrawString(str_Text, Font1, New SolidBrush(Color.Black), rect_F, StrFormat)
						End If

						GR.DrawRectangle(New Pen(Color.Gray, 1), int_XX, int_YY, int_Rect_DX, int_Rect_DY)
						GR.DrawRectangle(System.Drawing.Pens.Black, int_XX + 2, int_YY + 2, 10, 10)

						If ToDoBox.int_ToDo_Check(l) > 0 Then
							' The tick is two strokes, each made of three adjacent one-pixel lines
							' for thickness. The first goes down from the checkbox's left side to
							' (x + 6, y + 8..10); the second goes up to (x + 12, y), just above
							' the box's top right corner.
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 2, int_YY + 5, int_XX + 6, int_YY + 8)
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 2, int_YY + 5, int_XX + 6, int_YY + 9)
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 2, int_YY + 5, int_XX + 6, int_YY + 10)
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 6, int_YY + 9, int_XX + 12, int_YY)
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 6, int_YY + 10, int_XX + 12, int_YY)
							GR.DrawLine(New Pen(Color.Black, 1), int_XX + 6, int_YY + 11, int_XX + 12, int_YY)
						End If
						' The rectangle is stored under the entry's own index; entries not painted
						' in this call keep whatever values they already held.
						ToDoBox.int_X(l) = int_XX
						ToDoBox.int_Y(l) = int_YY
						ToDoBox.int_DX(l) = int_Rect_DX
						ToDoBox.int_DY(l) = int_Rect_DY
						' Advancing by the box height makes the next entry's top border coincide
						' with this one's bottom border.
						int_YY = int_YY + int_Rect_DY
					End If
				End If
			Next l
			dat_D = dat_D.AddDays(1)
		Next k

		GR.Dispose()
		Font1.Dispose()
		Font2.Dispose()
	End Sub

	Private Sub Draw_ToDo_Scale(ByRef img As Image, ByVal col_Back As Color, ByVal dat_P As Date, ByVal int_Dat_N As Integer, ByVal int_Brink As Integer)
		'スケジュールの罫線
		Dim i As Long
		Dim j As Long
		Dim s_DX As Single
		Dim Lg As Graphics
		LG = Graphics.FromImage(img)
		s_DX = (img.Width - 16) / int_Dat_N
		' Line positions are s_DX times the column index, converted to Long, so a fractional width
		' rounds each line to the nearest pixel. Using Draw_ToDo's width formula puts them on the
		' box edges; e.g. 716 pixels over 7 days gives lines at 0, 100, ..., 600.
		For i = 0 To int_Dat_N - 1
			'	水平
			j = s_DX * i
			LG.DrawLine(New Pen(Color.Gray), j, 0, j, img.Height)
		Next
		LG.Dispose()

	End Sub

	''' <summary>
	''' Paints timed schedule boxes at the rectangles already stored in ScBox (int_X, int_Y, int_DX,
	''' int_DY). Each box gets a gradient fill, its text prefixed with its start time, and its end
	''' time in the bottom right corner when that label fits.
	''' </summary>
	Private Sub Draw_Schedule(ByRef img As Image, ByVal ScBox As St_ScheduleBox, ByVal dat_P As Date, ByVal int_Dat_N As Integer)
		Dim col_Front As System.Drawing.Color '前景色
		Dim col_Back As System.Drawing.Color	'背景色
		Dim col_Change As System.Drawing.Color
		Dim col_B2 As System.Drawing.Color
		Dim col_C2 As System.Drawing.Color
		Dim col_D2 As System.Drawing.Color
		Dim dat_D As DateTime
		Dim dat_D0 As DateTime
		Dim dat_D1 As DateTime
		Dim Font1 As System.Drawing.Font '	スケジュールボックス用フォント
		Dim Font2 As System.Drawing.Font '	スケジュールボックス用フォント
		Dim LBrush As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション
		Dim LBrush2 As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション

		Dim GR As Graphics
		Dim GR_Sub As Graphics

		Dim l_ID As Long
		Dim int_X As Integer
		Dim int_X0 As Integer
		Dim int_Y As Integer
		Dim int_Y0 As Integer
		Dim int_DX As Integer
		Dim int_DY As Integer

		Dim int_Item_DY As Integer
		Dim int_Rect_DX As Integer
		Dim int_Rect_DY As Integer
		Dim k As Long
		Dim l As Long
		Dim n As Long
		Dim int_XX As Integer
		Dim int_YY As Integer
		Dim str_Text As String
		Dim str_Text0 As String
		Dim str_Text1 As String
		Dim str_Text2 As String
		Dim rect_F As System.Drawing.RectangleF
		Dim rect_Point As Point
		Dim StrFormat As StringFormat

		Dim sizeA1 As SizeF
		Dim Img_Sub As Image
		Dim h_Sub As Integer
		Dim w_Sub As Integer
		Dim Rect_Sub As System.Drawing.Rectangle

		Dim img_Limit As Long
		Dim y2 As Long
		Dim y3 As Long
		Dim y_P As Long
		Dim y_N As Long
		Dim LeftMargin As Long
		Dim int_Img_DX As Integer
		Dim int_Img_DY As Integer
		Dim s_DX As Single
		Dim s_DY As Single
		Dim s_Y As Single
		Dim s_Time As Single
		Dim s_Time0 As Single
		Dim dat_End As Date
		Dim dat_Start As Date
		Dim int_Sec As Integer

		int_Img_DY = img.Height
		int_Img_DX = img.Width
		LeftMargin = 40
		GR = Graphics.FromImage(img)
		n = ScBox.lng_Schedule_ID.Length - 1
		'	縦
		s_DY = (int_Img_DY - 20) / 24
		Font1 = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)

		StrFormat = New StringFormat
		StrFormat.Alignment = StringAlignment.Near

		s_DX = (int_Img_DX - LeftMargin - 16) / int_Dat_N
		sizeA1 = New SizeF
		Img_Sub = Nothing
		For l = 0 To n
			l_ID = ScBox.lng_Schedule_ID(l)
			dat_Start = ScBox.dat_Start(l)
			dat_End = ScBox.dat_End(l)

			str_Text = ScBox.str_Text(l)

			int_XX = ScBox.int_X(l)
			int_YY = ScBox.int_Y(l)
			int_Rect_DX = ScBox.int_DX(l)
			int_Rect_DY = ScBox.int_DY(l)

			' dat_Date is the day the box is shown under. A start on that day prints as H:mm, e.g.
			' 9:05, while a start on another day adds month and day, e.g. 3/31 23:30. Minutes and
			' days are zero-padded by keeping the last two characters of "0" plus the number;
			' hours and months are not.
			If DateTime.Compare(ScBox.dat_Start(l).Date, ScBox.dat_Date(l)) = 0 Then
				str_Text0 = dat_Start.Hour & ":" & VB.Right("0" + CStr(dat_Start.Minute), 2)
			Else
				str_Text0 = dat_Start.Month & "/" & VB.Right("0" + CStr(dat_Start.Day), 2) & " " & dat_Start.Hour & ":" & VB.Right("0" + CStr(dat_Start.Minute), 2)
			End If
			str_Text = str_Text0 & " " & str_Text
			' The end label follows the same rule but is drawn separately in the box's corner
			' rather than joined to the text.
			If DateTime.Compare(ScBox.dat_End(l).Date, ScBox.dat_Date(l)) = 0 Then
				str_Text1 = dat_End.Hour & ":" & VB.Right("0" + CStr(dat_End.Minute), 2)
			Else
				str_Text1 = dat_End.Month & "/" & VB.Right("0" + CStr(dat_End.Day), 2) & " " & dat_End.Hour & ":" & VB.Right("0" + CStr(dat_End.Minute), 2)
			End If

			s_Time = (dat_Start.Hour + (dat_Start.Minute / 60))
			s_Time0 = (dat_End.Hour + (dat_End.Minute / 60))
			y2 = s_DY * s_Time + 18
			y3 = s_DY * s_Time0 + 18

			'	背景色
			col_Back = ScBox.col_Back(l)
			' Same colour pair and gradient modes as the to-do boxes.
			Color_Tran(col_Back, col_B2)
			Color_Tran(col_B2, col_B2)

			' Boxes with no width or height are skipped entirely, including their border.
			If int_Rect_DX > 0 And int_Rect_DY > 0 Then
				int_Item_DY = int_Rect_DY / 2

				' A 1-pixel-high box gives 1 / 2 = 0.5, which rounds to 0; the top gradient would
				' then be zero high, so the box gets a single line of col_B2 instead.
				If int_Item_DY = 0 Then
					GR.FillRectangle(New SolidBrush(col_B2), int_XX, int_YY, int_Rect_DX, 1)
				Else
					Select Case int_G_Gradation
						Case 0
							LBrush = New Drawing2D.LinearGradientBrush _
							(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Rect_DY), _
							col_B2, _
							col_Back, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Rect_DY)

						Case 1
							LBrush = New Drawing2D.LinearGradientBrush _
							(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Item_DY), _
							col_Back, _
							col_B2, _
							Drawing2D.LinearGradientMode.Vertical)
							LBrush2 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY), _
							col_B2, _
							col_Back, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Item_DY)
							GR.FillRectangle(LBrush2, int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY)
							'線も描く
							GR.FillRectangle(New SolidBrush(col_B2), int_XX, int_YY + int_Item_DY - 1, int_Rect_DX, 2)
						Case Else
							LBrush = New Drawing2D.LinearGradientBrush _
							(New Rectangle(int_XX, int_YY, int_Rect_DX, int_Item_DY), _
							col_B2, _
							col_Back, _
							Drawing2D.LinearGradientMode.Vertical)
							LBrush2 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY), _
							col_Back, _
							col_B2, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush, int_XX, int_YY, int_Rect_DX, int_Item_DY)
							GR.FillRectangle(LBrush2, int_XX, int_YY + int_Item_DY, int_Rect_DX, int_Rect_DY - int_Item_DY)
							'線も描く
							GR.FillRectangle(New SolidBrush(col_Back), int_XX, int_YY + int_Item_DY - 1, int_Rect_DX, 2)

					End Select
				End If

				' If the end label fits inside the box, the painted background under the box's
				' bottom-right corner is copied into Img_Sub. The main text is drawn next and may
				' wrap into that corner. Pasting the saved patch back afterwards erases the
				' overlap, so the end time stays readable. Copying after DrawString would capture
				' the text as well.
				sizeA1 = GR.MeasureString(str_Text1, Font1)
				If int_Rect_DX > sizeA1.Width And int_Rect_DY > sizeA1.Height Then
					w_Sub = sizeA1.Width
					h_Sub = sizeA1.Height
					Img_Sub = New Bitmap(w_Sub, h_Sub)
					GR_Sub = Graphics.FromImage(Img_Sub)
					GR_Sub.Clear(Color.FromArgb(&HFF, &HFF, &HFF, &HFF))
					'	文字を描く
					Rect_Sub.X = int_XX + int_Rect_DX - w_Sub
					Rect_Sub.Y = int_YY + int_Rect_DY - h_Sub
					Rect_Sub.Width = w_Sub
					Rect_Sub.Height = h_Sub
					GR_Sub.DrawImage(img, 0, 0, Rect_Sub, GraphicsUnit.Pixel)
					GR_Sub.Dispose()
				End If

				' The main text is wrapped inside the box, one pixel in from the left and top, and
				' is skipped for boxes 6 pixels or smaller in either direction.
				If int_Rect_DX > 6 And int_Rect_DY > 6 Then
					rect_F = New RectangleF(int_XX + 1, int_YY + 1, int_Rect_DX, int_Rect_DY - 2)
					GR.DrawString(str_Text, Font1, New SolidBrush(Color.Black), rect_F, StrFormat)
				End If

				' This repeats the earlier test on unchanged values, so Img_Sub and Rect_Sub here
				' always come from this box.
				If int_Rect_DX > sizeA1.Width And int_Rect_DY > sizeA1.Height Then
					GR.DrawImage(Img_Sub, Rect_Sub)
					Img_Sub.Dispose()
					GR.DrawString(str_Text1, Font1, Brushes.Black, int_XX + int_Rect_DX - w_Sub, int_YY + int_Rect_DY - h_Sub)
				End If

				' The border is drawn last so neither the fill, the text nor the pasted patch
				' covers it.
				GR.DrawRectangle(New Pen(Color.Gray), int_XX, int_YY, int_Rect_DX, int_Rect_DY)
			End If
		Next l

		GR.Dispose()
	End Sub

	''' <summary>
	''' Paints the hour grid: it clears to col_Back, draws a light yellow ruler lng_G_ScaleWidth
	''' wide with hour labels and quarter ticks, gray hour lines across the full width, gray column
	''' separators, and a red current-time line. Hour rows use the same (height - 20) / 24 hour
	''' height and 18-pixel offset as Draw_Schedule's time mapping.
	''' </summary>
	Private Sub Draw_Scale(ByRef img As Image, ByVal col_Back As Color, ByVal dat_P As Date, ByVal int_Dat_N As Integer, ByVal int_Brink As Integer)

		Dim dat_Now As Date
		Dim Font_Scale As Font
		Dim i As Long
		Dim j As Long
		Dim y As Long
		Dim y_Now As Long
		Dim y2 As Long
		Dim y_max As Long
		Dim x_max As Long
		Dim x As Long
		Dim int_Day As Integer
		Dim sstr As String
		Dim s_Time As Single
		Dim s_DY As Single
		Dim s_DX As Single
		Dim int_W As Integer
		Dim LG As Graphics
		Dim BB As Brush
		LG = Graphics.FromImage(img)

		x_max = img.Width
		y_max = img.Height
		dat_Now = Now
		' Whole days from dat_P to today; negative when today precedes the shown range. It selects
		' today's column for the red line.
		int_Day = dat_Now.Date.Subtract(dat_P.Date).Days

		'	縦の目盛りの組み立て
		s_DY = (y_max - 20) / 24
		' Current time mapped like the hour lines, e.g. 9:30 with s_DY = 20 gives 9.5 × 20 + 20 -
		' 2 = 208.
		y_Now = ((dat_Now.Hour + (dat_Now.Minute / 60)) * s_DY + 20) - 2

		Font_Scale = New Font("MS UI Gothic", 12, FontStyle.Bold, GraphicsUnit.Pixel)

		LG.Clear(col_Back)

		LG.FillRectangle(Brushes.LightYellow, 0, 0, lng_G_ScaleWidth, y_max)
		'	時間
		For i = 0 To 24
			sstr = i & ":00"
			' With a 500-pixel image, s_DY = 480 / 24 = 20, so 9:00 sits at 9 × 20 + 18 = 198 and
			' its ticks at 203, 208 (the longer half-hour tick) and 213.
			y = i * s_DY + 18
			LG.DrawLine(New Pen(Color.Gray), 0, y, x_max, y)
			'	間隔
			int_W = s_DY * 0.25
			LG.DrawLine(New Pen(Color.Gray), lng_G_ScaleWidth - 10, y + int_W, lng_G_ScaleWidth, y + int_W)
			int_W = s_DY * 0.5
			LG.DrawLine(New Pen(Color.Gray), lng_G_ScaleWidth - 20, y + int_W, lng_G_ScaleWidth, y + int_W)
			int_W = s_DY * 0.75
			LG.DrawLine(New Pen(Color.Gray), lng_G_ScaleWidth - 10, y + int_W, lng_G_ScaleWidth, y + int_W)

			int_W = s_DY
			' Closes the ruler cell at the next hour mark; for hours before 24 the next
			' iteration's full-width line falls on the same y.
			LG.DrawLine(New Pen(Color.Gray), 0, y + int_W, lng_G_ScaleWidth, y + int_W)
			LG.DrawString(sstr, Font_Scale, Brushes.Black, 1, y + 2)
		Next

		' Day columns start after the ruler, e.g. 816 wide with a 100-pixel ruler over 7 days
		' gives (816 - 100 - 16) / 7 = 100.
		s_DX = (x_max - lng_G_ScaleWidth - 16) / int_Dat_N

		'	現在時刻
		If int_Brink = 0 Then
			' The red marker is drawn only when int_Brink is 0. It goes on the ruler and, unless
			' today is outside the shown days, across today's column.
			LG.DrawLine(New Pen(Color.Red), 0, y_Now, lng_G_ScaleWidth, y_Now)
			If int_Day >= 0 And int_Day < int_Dat_N Then
				' Today's segment runs from its column's left edge to the next column edge.
				LG.DrawLine(New Pen(Color.Red), lng_G_ScaleWidth + int_Day * s_DX, y_Now, lng_G_ScaleWidth + (int_Day + 1) * s_DX, y_Now)
			End If
		End If

		' The line at x = 0 marks the image's left edge; the loop then draws each column's left
		' edge, offset by the ruler width.
		LG.DrawLine(New Pen(Color.Gray), 0, 0, 0, img.Height)
		For i = 0 To int_Dat_N - 1
			'	水平
			j = s_DX * i + lng_G_ScaleWidth
			LG.DrawLine(New Pen(Color.Gray), j, 0, j, y_max)
		Next
		Font_Scale.Dispose()
		LG.Dispose()

	End Sub

	''' <summary>
	''' Rebuilds the header strip. It replaces img with a transparent bitmap the size of PBox, fills
	''' a 19-pixel-high cell per day coloured by holiday or weekday, centres a date label in each
	''' cell, and asks PBox to repaint. The column formula matches Draw_Scale's, so headers sit over
	''' its columns.
	''' </summary>
	Private Sub Draw_DateScale(ByRef img As Image, ByVal dat_P As Date, ByVal PBox As PictureBox, ByVal int_Dat_N As Integer, ByVal int_Brink As Integer)

		Dim GR As Graphics
		Dim dat_D As DateTime
		Dim Font_Days As System.Drawing.Font '	文字用フォント
		Dim col_B2 As System.Drawing.Color
		Dim col1 As System.Drawing.Color
		Dim col2 As System.Drawing.Color
		Dim LBrush1 As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション
		Dim LBrush2 As System.Drawing.Drawing2D.LinearGradientBrush  ' グラデーション
		Dim i As Integer
		Dim y As Integer
		Dim y_Max As Integer
		Dim x As Integer
		Dim sstr As String
		Dim str_Holiday As String
		Dim sstrW() As String
		Dim sstrD() As String
		Dim s_DX As Single
		Dim s_DY As Single
		Dim int_Work_H As Integer
		Dim int_H As Integer
		Dim int_Work_DY As Integer
		Dim int_Work_DX As Integer
		Dim int_Work_X As Integer
		Dim int_Work_Y As Integer
		Dim sizeA1 As SizeF
		If img IsNot Nothing Then img.Dispose()
		img = New Bitmap(PBox.Width, PBox.Height)
		GR = Graphics.FromImage(img)

		Font_Days = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Pixel)
		' Indexed by DayOfWeek, which counts Sunday as 0.
		ReDim sstrW(6)
		sstrW(0) = "日"
		sstrW(1) = "月"
		sstrW(2) = "火"
		sstrW(3) = "水"
		sstrW(4) = "木"
		sstrW(5) = "金"
		sstrW(6) = "土"

		sizeA1 = New SizeF
		int_H = 0
		str_Holiday = ""

		GR.Clear(Color.FromArgb(&H0, &HFF, &HFF, &HFF))

		s_DX = (img.Width - lng_G_ScaleWidth - 16) / int_Dat_N
		s_DY = 19
		' 19 / 2 = 9.5 rounds to 10 on assignment to the Integer y. The upper band is therefore 10
		' high, and the lower band starts at 9 with height 19 - 10 + 1 = 10, overlapping by one
		' pixel.
		y = s_DY / 2

		' The loop runs one past the last day; that final pass draws only the closing vertical
		' line at the right edge of the last column.
		For i = 0 To int_Dat_N

			x = s_DX * i + lng_G_ScaleWidth
			If i < int_Dat_N Then

				dat_D = dat_P.AddDays(i)

				Holiday_Check(dat_D, int_H, str_Holiday, col_B2)

				' A positive int_H after Holiday_Check gives the day the Sunday red, taking
				' precedence over the weekday test.
				If int_H > 0 Then
					' Each cell is dark at top and bottom and light in the middle: the upper band
					' fades col1 to col2 and the lower band fades back.
					col1 = Color.FromArgb(&HFF, 255, 100, 100)
					col2 = Color.FromArgb(&HFF, 255, 200, 200)
					LBrush1 = New Drawing2D.LinearGradientBrush _
					(New Rectangle(x, 0, s_DX, y), _
					col1, _
					col2, _
					Drawing2D.LinearGradientMode.Vertical)
					LBrush2 = New Drawing2D.LinearGradientBrush _
					(New Rectangle(x, y - 1, s_DX, s_DY - y + 1), _
					col2, _
					col1, _
					Drawing2D.LinearGradientMode.Vertical)

					GR.FillRectangle(LBrush1, x, 0, s_DX, y)
					GR.FillRectangle(LBrush2, x, y - 1, s_DX, s_DY - y + 1)
				Else
					Select Case dat_D.DayOfWeek
						Case DayOfWeek.Sunday
							col1 = Color.FromArgb(&HFF, 255, 100, 100)
							col2 = Color.FromArgb(&HFF, 255, 200, 200)
							LBrush1 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, 0, s_DX, y), _
							col1, _
							col2, _
							Drawing2D.LinearGradientMode.Vertical)
							LBrush2 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, y - 1, s_DX, s_DY - y + 1), _
							col2, _
							col1, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush1, x, 0, s_DX, y)
							GR.FillRectangle(LBrush2, x, y - 1, s_DX, s_DY - y + 1)
						Case DayOfWeek.Saturday
							col1 = Color.FromArgb(&HFF, 100, 100, 255)
							col2 = Color.FromArgb(&HFF, 200, 200, 255)
							LBrush1 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, 0, s_DX, y), _
							col1, _
							col2, _
							Drawing2D.LinearGradientMode.Vertical)
							LBrush2 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, y - 1, s_DX, s_DY - y + 1), _
							col2, _
							col1, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush1, x, 0, s_DX, y)
							GR.FillRectangle(LBrush2, x, y - 1, s_DX, s_DY - y + 1)
						Case Else
							'	平日
							col1 = Color.FromArgb(&HFF, &H96, &HFF, &H96)
							col2 = Color.FromArgb(&HFF, &HE6, &HFF, &HE6)

							LBrush1 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, 0, s_DX, y), _
							col1, _
							col2, _
							Drawing2D.LinearGradientMode.Vertical)
							LBrush2 = New Drawing2D.LinearGradientBrush _
							(New Rectangle(x, y - 1, s_DX, s_DY - y + 1), _
							col2, _
							col1, _
							Drawing2D.LinearGradientMode.Vertical)

							GR.FillRectangle(LBrush1, x, 0, s_DX, y)
							GR.FillRectangle(LBrush2, x, y - 1, s_DX, s_DY - y + 1)
					End Select
				End If
				LBrush1.Dispose()
				LBrush2.Dispose()

				'	文字の組み立て
				ReDim sstrD(5)
				' The label reads month/day (weekday), e.g. 4/1 (月), with no zero-padding; in the
				' combined display mode a suffix is appended.
				sstrD(0) = CStr(dat_D.Month)
				sstrD(1) = "/"
				sstrD(2) = CStr(dat_D.Day)
				sstrD(3) = " ("
				sstrD(4) = sstrW(dat_D.DayOfWeek)
				sstrD(5) = ")"

				sstr = sstrD(0) & sstrD(1) & sstrD(2) & sstrD(3) & sstrD(4) & sstrD(5)

				If int_G_DisplayMode = c_int_G_DisplayModeBoth Then
					sstr = sstr & " のスケジュール"
				End If
				sizeA1 = GR.MeasureString(sstr, Font_Days)

				' Centres the label in its column and in the 19-pixel row; a label wider than its
				' column gets a negative offset and spills into its neighbours.
				int_Work_X = s_DX * i + lng_G_ScaleWidth + (s_DX - sizeA1.Width) / 2
				int_Work_Y = (s_DY - sizeA1.Height) / 2
				'	文字を描く
				GR.DrawString(sstr, Font_Days, Brushes.Black, int_Work_X, int_Work_Y)
			End If


			GR.DrawLine(New Pen(Color.Gray), x, 0, x, img.Height)
		Next


		GR.Dispose()
		Font_Days.Dispose()

		' Invalidate only schedules a repaint of PBox.
		PBox.Invalidate()

	End Sub

End Class
