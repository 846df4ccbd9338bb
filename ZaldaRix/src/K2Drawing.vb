''' <summary>
''' Provides pixel-level colour and selection tools: conversions between RGB, a 0–1530 hue scale and
''' an HSL form in degrees and 0–255, a boolean selection grid (Mascara) and an RGBA pixel grid
''' (ImagenARGB). Both grids index pixels as (X, Y) and exchange data with System.Drawing bitmaps
''' through an in-memory BMP stream, rows bottom-up from byte 54. Mascara builds selections from
''' darkness, colour ranges or a brush stroke whose region DefinicionDeTermita traces into a
''' GraphicsPath that is filled and read back as a mask. ImagenARGB applies colour effects only
''' where a mask is set and within a Limite point, so mask and image share coordinates.
''' </summary>
Public Module K2Drawing

	''' <summary>
	''' Maps a colour onto a 0–1530 hue scale of three 510-wide bands chosen by the smallest
	''' channel, with ties going to the channel tested last (B, then R, then G); greys with all
	''' channels equal return -1. Examples: (255,0,0) has B as the tie-winning minimum, giving
	''' (255-255)+0 = 0; (0,255,0) gives 255+255 = 510; (0,0,255) falls to case 2 for 255+255+510 =
	''' 1020; (255,0,255) has G minimum, giving 255+0+1020 = 1275. ColorMatiz turns these values
	''' back into the same colours.
	''' </summary>
	Public Function MatizColor(ByVal C As ColorARGB) As Short
		Dim R As Byte = C.R
		Dim G As Byte = C.G
		Dim B As Byte = C.B
		Dim Menor As Integer = 255
		Dim Caso As Byte
		Dim Matiz As Short
		If R = G And R = B Then
			MatizColor = -1
		Else
			' Starting Menor at 255 makes this first test pass for any G, so Caso is always set
			' for a non-grey colour.
			If G <= Menor Then
				Menor = G
				Caso = 3
			End If
			If R <= Menor Then
				Menor = R
				Caso = 2
			End If
			If B <= Menor Then
				Menor = B
				Caso = 1
			End If
			Select Case Caso
				Case 1
					Matiz += (255 - R)
					Matiz += G
				Case 2
					Matiz += (255 - G)
					Matiz += B
					Matiz += 510
				Case 3
					Matiz += R
					Matiz += (255 - B)
					Matiz += 1020
			End Select
			MatizColor = Matiz
		End If
	End Function

	''' <summary>
	''' Hue in degrees with saturation and lightness on a 0–255 scale, as produced by ColorRGBtoHSL
	''' and read by ColorHSLtoRGB.
	''' </summary>
	Public Structure ColorHSL
		Public H As Double
		Public S As Double
		Public L As Double
		Public Sub New(ByVal H As Double, ByVal S As Double, ByVal L As Double)
			Me.H = H
			Me.S = S
			Me.L = L
		End Sub
	End Structure

	''' <summary>
	''' A structure, so an element read from a Pixel array is a copy and must be written back for a
	''' change to reach the array.
	''' </summary>
	Public Structure ColorARGB
		Public A As Byte
		Public R As Byte
		Public G As Byte
		Public B As Byte

		Public Sub New(ByVal A As Byte, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)
			Me.A = A
			Me.R = R
			Me.G = G
			Me.B = B
		End Sub
		''' <summary>
		''' Alpha defaults to fully opaque.
		''' </summary>
		Public Sub New(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)
			Me.A = 255
			Me.R = R
			Me.G = G
			Me.B = B
		End Sub
		''' <summary>
		''' The source colour's alpha is ignored; the result is opaque.
		''' </summary>
		Public Sub New(ByVal C As System.Drawing.Color)
			Me.A = 255
			Me.R = C.R
			Me.G = C.G
			Me.B = C.B
		End Sub
		''' <summary>
		''' Averages each channel with C in place. Byte / 2 yields a Double and the sum is rounded
		''' half to even when stored back as Byte, so mixing 255 with 0 gives 127.5, stored as 128.
		''' </summary>
		Public Sub Mezcla(ByVal C As ColorARGB)
			Me.A = ((Me.A / 2) + (C.A / 2))
			Me.R = ((Me.R / 2) + (C.R / 2))
			Me.G = ((Me.G / 2) + (C.G / 2))
			Me.B = ((Me.B / 2) + (C.B / 2))
		End Sub
		''' <summary>
		''' A is dropped: the returned Color is opaque whatever A holds.
		''' </summary>
		Public Function ToColor() As System.Drawing.Color
			Return System.Drawing.Color.FromArgb(Me.R, Me.G, Me.B)
		End Function
		''' <summary>
		''' Copies only RGB and forces A to 255; C is passed ByRef but not changed.
		''' </summary>
		Public Sub FromColor(ByRef C As System.Drawing.Color)
			Me.A = 255
			Me.R = C.R
			Me.G = C.G
			Me.B = C.B
		End Sub

	End Structure

	''' <summary>
	''' Turns a 0–1530 hue into a fully saturated colour with one channel at 255, one at 0 and one
	''' ramping. Values just outside the range wrap once, so 1600 becomes 70 and -100 becomes 1430.
	''' The three If blocks are exclusive because the middle one subtracts 510 before the last test.
	''' Example: 1275 reaches the last block as 255, giving B = 255, R = 255, G = 0.
	''' </summary>
	Public Function ColorMatiz(ByVal Matiz As Short) As ColorARGB
		Dim Color As New ColorARGB
		If Matiz > 1530 Then Matiz = (Matiz - 1530)
		If Matiz < 0 Then Matiz = (Matiz + 1530)

		' First band: G rises from red toward yellow, then R falls toward green; 510 gives pure
		' green.
		If Matiz <= 510 Then
			If Matiz < 256 Then
				Color.R = 255
				Color.G = Matiz
			Else
				Color.G = 255
				Color.R = (510 - Matiz)
			End If
		End If

		If Matiz > 510 And Matiz <= 1020 Then
			Matiz = (Matiz - 510)
			If Matiz < 256 Then
				Color.G = 255
				Color.B = Matiz
			Else
				Color.B = 255
				Color.G = (510 - Matiz)
			End If
		End If

		If Matiz > 1020 Then
			Matiz = (Matiz - 1020)
			If Matiz < 256 Then
				Color.B = 255
				Color.R = Matiz
			Else
				Color.R = 255
				Color.B = (510 - Matiz)
			End If
		End If
		' Rebuilding through the four-argument constructor sets alpha to 255, since the working
		' value starts with every field at zero.
		Return New ColorARGB(255, Color.R, Color.G, Color.B)
	End Function

	Public Function ColorRGBtoHSL(ByVal Color As ColorARGB) As ColorHSL
		Return ColorRGBtoHSL(Color.R, Color.G, Color.B)
	End Function

	''' <summary>
	''' Returns hue in degrees (0–360), saturation scaled to 0–255 and lightness floored onto 0–255.
	''' Hue comes from the maximum channel, checked red first, using the other channels' distances
	''' from that maximum. Example: (255,0,0) has max 1 and min 0, so L = 0.5 and S = 1/(2-1-0) = 1;
	''' del_Azul and del_Verde are both 1/6, so H = 0 and the result is (0, 255, 127) because
	''' Int(127.5) = 127.
	''' </summary>
	Public Function ColorRGBtoHSL(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte) As ColorHSL
		Dim var_Min As Double = 255
		Dim var_Max As Double = 0
		Dim del_Max As Double
		Dim del_Medio As Double
		Dim del_Rojo As Double
		Dim del_Verde As Double
		Dim del_Azul As Double
		Dim H As Double
		Dim S As Double
		Dim L As Double
		' Channels are normalised to 0–1 before the min/max search.
		Dim Vr As Double = R / 255
		Dim Vg As Double = G / 255
		Dim Vb As Double = B / 255

		If Vr < var_Min Then var_Min = Vr
		If Vg < var_Min Then var_Min = Vg
		If Vb < var_Min Then var_Min = Vb
		If Vr > var_Max Then var_Max = Vr
		If Vg > var_Max Then var_Max = Vg
		If Vb > var_Max Then var_Max = Vb
		del_Max = (var_Max - var_Min)
		del_Medio /= 2
		L = ((var_Max + var_Min) / 2)


		' A grey has no spread, so hue and saturation are zero and only lightness carries
		' information.
		If del_Max = 0 Then
			H = 0
			S = 0
		Else
			' Dark colours divide the spread by the sum and light ones by its complement, which
			' keeps S within 0–1.
			If L < 0.5 Then
				S = (del_Max / (var_Max + var_Min))
			Else
				S = (del_Max / (2.0 - var_Max - var_Min))
			End If

			del_Rojo = (((var_Max - Vr) / 6.0) + del_Medio) / del_Max
			del_Verde = (((var_Max - Vg) / 6.0) + del_Medio) / del_Max
			del_Azul = (((var_Max - Vb) / 6.0) + del_Medio) / del_Max

			If Vr = var_Max Then
				H = (del_Azul - del_Verde)
			ElseIf Vg = var_Max Then
				H = ((1.0 / 3) + del_Rojo - del_Azul)
			ElseIf Vb = var_Max Then
				H = ((2.0 / 3) + del_Verde - del_Rojo)
			End If

		End If

		' A red-maximum colour with more blue than green yields a negative H; one wrap brings it
		' back into 0–1.
		If H < 0 Then H += 1
		If H > 1 Then H -= 1

		Return New ColorHSL((H * 360), (S * 255), Int(L * 255))
	End Function

	Public Function ColorHSLtoRGB(ByVal Color As ColorHSL) As ColorARGB
		Return ColorHSLtoRGB(Color.H, Color.S, Color.L)
	End Function

	''' <summary>
	''' Reverses ColorRGBtoHSL with S and L on 0–255: var_2 and var_1 are the upper and lower
	''' channel levels, and TonoToRGB2 places each channel at hue offsets of +1/3, 0 and -1/3.
	''' Example: (0, 255, 127) gives var_L ≈ 0.498, var_2 ≈ 0.996 and var_1 = 0; red lands on the
	''' flat top and rounds to 254, green and blue on the bottom at 0.
	''' </summary>
	Public Function ColorHSLtoRGB(ByVal H As Double, ByVal S As Double, ByVal L As Double) As ColorARGB
		Dim R, G, B As Double
		Dim var_1, var_2 As Double
		' Scales the degree hue back toward the 0–1 range that TonoToRGB2 works in.
		Dim var_H As Double = (0.0027777777 * H)
		Dim var_S As Double = (S / 255)
		Dim var_L As Double = (L / 255)


		If var_L < 0.5 Then
			var_2 = (var_L * (1 + var_S))
		Else
			var_2 = ((var_L + var_S) - (var_S * var_L))
		End If

		var_1 = (2 * var_L - var_2)
		R = (255 * TonoToRGB2(var_1, var_2, var_H + 0.3333333333))
		G = (255 * TonoToRGB2(var_1, var_2, var_H))
		B = (255 * TonoToRGB2(var_1, var_2, var_H - 0.3333333333))

		' The Double channel values are rounded when converted to Byte here.
		Return New ColorARGB(255, R, G, B)
	End Function
	''' <summary>
	''' Piecewise channel level for a hue position in 0–1: rises from V1 to V2 over the first sixth,
	''' holds V2 until one half, falls back to V1 by two thirds, then holds V1. One wrap of H covers
	''' the ±1/3 offsets the caller adds.
	''' </summary>
	Private Function TonoToRGB2(ByVal V1 As Double, ByVal V2 As Double, ByVal H As Double) As Single
		If H < 0 Then H += 1
		If H > 1 Then H -= 1

		If ((6 * H) < 1) Then
			Return (V1 + (V2 - V1) * 6 * H)
		ElseIf ((2 * H) < 1) Then
			Return (V2)
		ElseIf ((3 * H) < 2) Then
			Return (V1 + (V2 - V1) * (0.6666666666 - H) * 6)
		Else
			Return (V1)
		End If
	End Function

	''' <summary>
	''' Directions accepted by Mascara.MueveMascara for one-pixel shifts.
	''' </summary>
	Public Enum Movimientos
		Arriba = 0
		Abajo = 1
		Derecha = 2
		Izquierda = 3
	End Enum

	''' <summary>
	''' Selection grid of Width×Height indexed Pixel(X, Y); XX and YY hold the last valid indexes
	''' and full-grid loops run 0 To XX and 0 To YY. Methods taking another Mascara index it with
	''' this mask's coordinates, so it must be at least this size.
	''' </summary>
	Public Class Mascara
		Public ReadOnly Width, Height As Integer
		''' <summary>
		''' Header buffer written ahead of the pixel data in ToImage; CreaCabeceraBMP refills it on
		''' every call.
		''' </summary>
		Private BMP() As Byte = New Byte(53) {}
		Public Pixel(,) As Boolean
		''' <summary>
		''' Stripe phase for BordeMascaraAnimado, kept between calls; with Movimiento True each call
		''' steps it through 5, 4, 3, 2, 1, 0 and back to 5.
		''' </summary>
		Private InicioMovimiento As Byte
		Private XX, YY As Integer

		Public Sub Clear()
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					Me.Pixel(X, Y) = False
				Next
			Next
		End Sub

		''' <summary>
		''' Writes the image size as low and high bytes: for Width 300, BMP(19) = 1 and BMP(18) =
		''' 300 - 256 = 44. A size of 65536 or more makes the high byte exceed 255 and the Byte
		''' assignment throws an overflow.
		''' </summary>
		Private Sub CreaCabeceraBMP()
			BMP(0) = 66
			BMP(1) = 77
			BMP(10) = 54
			BMP(14) = 40
			BMP(19) = Int(Me.Width / 256)
			BMP(18) = (Me.Width - (BMP(19) * 256))
			BMP(23) = Int(Me.Height / 256)
			BMP(22) = (Me.Height - (BMP(23) * 256))
			BMP(26) = 1
			BMP(28) = 32
			BMP(38) = 196
			BMP(39) = 14
			BMP(42) = 196
			BMP(43) = 14
		End Sub

		''' <summary>
		''' ReDim with upper bounds XX and YY gives exactly Width×Height cells, all False.
		''' </summary>
		Public Sub New(ByVal Width As Integer, ByVal Height As Integer)
			Me.Width = Width
			Me.Height = Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
		End Sub

		''' <summary>
		''' Copies cell by cell, so the new mask does not share the source's Pixel array.
		''' </summary>
		Public Sub New(ByVal Mascara As Mascara)
			Me.Width = Mascara.Width
			Me.Height = Mascara.Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
			For Y As Integer = 0 To YY
				For X As Integer = 0 To XX
					Me.Pixel(X, Y) = Mascara.Pixel(X, Y)
				Next
			Next
		End Sub

		''' <summary>
		''' A pixel becomes True when R+G+B is below 383, so dark pixels are selected. CInt widens
		''' the first channel so the sum is Integer and three Bytes cannot overflow.
		''' </summary>
		Public Sub New(ByVal Imagen As K2Drawing.ImagenARGB)
			Me.Width = Imagen.Width
			Me.Height = Imagen.Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
			Dim V As Integer
			For Y As Integer = 0 To YY
				For X As Integer = 0 To XX
					V = CInt(Imagen.Pixel(X, Y).R) + Imagen.Pixel(X, Y).G + Imagen.Pixel(X, Y).B
					If V < 383 Then
						Me.Pixel(X, Y) = True
					Else
						Me.Pixel(X, Y) = False
					End If
				Next
			Next
		End Sub

		''' <summary>
		''' Reads the bitmap through a BMP saved to memory: the byte at offset 28 selects four bytes
		''' per pixel when it is 32 and three otherwise, pixel data starts at 54, and rows are
		''' stored bottom-up so Y runs from YY down to 0. Uses the same 383 dark threshold as the
		''' ImagenARGB constructor. The Bitmap passed in is disposed at the end, so the caller must
		''' not use it afterwards.
		''' </summary>
		Public Sub New(ByVal Imagen As System.Drawing.Bitmap)
			Me.Width = Imagen.Width
			Me.Height = Imagen.Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
			Dim Aux As Byte
			Dim X, Y As Integer
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			Imagen.Save(P, System.Drawing.Imaging.ImageFormat.Bmp)
			P.Position = 28
			Aux = P.ReadByte
			P.Position = 54
			If Aux = 32 Then
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						If ((P.ReadByte + P.ReadByte()) + P.ReadByte()) < 383 Then
							Me.Pixel(X, Y) = True
						Else
							Me.Pixel(X, Y) = False
						End If
						' Discards the fourth byte of each 32-bit pixel.
						P.ReadByte()
					Next
				Next
			Else '24
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						If ((P.ReadByte + P.ReadByte()) + P.ReadByte()) < 383 Then
							Me.Pixel(X, Y) = True
						Else
							Me.Pixel(X, Y) = False
						End If
					Next
					' Each row is padded to a multiple of four bytes: Width Mod 4 of them.
					P.Position += Me.Width Mod 4
				Next
			End If
			P.Dispose()
			Imagen.Dispose()
		End Sub

		''' <summary>
		''' Writes the header and four bytes per pixel, bottom row first, then decodes the stream as
		''' a Bitmap. Selected pixels are written as 0,0,0 followed by 255 and unselected ones as
		''' 255,255,255 followed by 0, so the selection shows black on white.
		''' </summary>
		Public Function ToImage() As System.Drawing.Bitmap
			Me.CreaCabeceraBMP()
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			P.Position = 0
			For I As Integer = 0 To 53
				P.WriteByte(BMP(I))
			Next
			For Y As Integer = Me.YY To 0 Step -1
				For X As Integer = 0 To Me.XX
					If Me.Pixel(X, Y) = True Then
						P.WriteByte(0)
						P.WriteByte(0)
						P.WriteByte(0)
						P.WriteByte(255)
					Else
						P.WriteByte(255)
						P.WriteByte(255)
						P.WriteByte(255)
						P.WriteByte(0)
					End If
				Next
			Next
			Dim Imagen As System.Drawing.Bitmap = New System.Drawing.Bitmap(P)
			P.Dispose()
			Return Imagen
		End Function


		''' <summary>
		''' Union: sets every pixel that is True in Mascara and never clears any.
		''' </summary>
		Public Sub SumaMascara(ByVal Mascara As Mascara)
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					If Mascara.Pixel(X, Y) = True Then Me.Pixel(X, Y) = True
				Next
			Next
			Mascara = Nothing
		End Sub

		''' <summary>
		''' Subtraction: clears every pixel that is True in Mascara and leaves the rest.
		''' </summary>
		Public Sub RestaMascara(ByVal Mascara As Mascara)
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					If Mascara.Pixel(X, Y) = True Then Me.Pixel(X, Y) = False
				Next
			Next
			Mascara = Nothing
		End Sub

		''' <summary>
		''' Paints a round brush: the size is halved to a radius (CByte rounds half to even, so 5
		''' and 3 both give 2), and for each radius from 0 to r the 360 whole-degree points are
		''' rounded to pixels. A point is set only if it lies in the grid, is True in Mascara and is
		''' not past Limite in X or Y.
		''' </summary>
		Public Sub SumaPincel(ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal PosicionPincel As System.Drawing.Point, ByVal GrosorPincel As Byte)
			Dim X, Y As Integer
			GrosorPincel = CByte(GrosorPincel / 2)
			For Circulos As Integer = 0 To GrosorPincel
				For Angulos As Integer = 1 To 360
					X = CInt(PosicionPincel.X + System.Math.Cos((Angulos * System.Math.PI / 180)) * Circulos)
					Y = CInt(PosicionPincel.Y + System.Math.Sin((Angulos * System.Math.PI / 180)) * Circulos)
					' And and AndAlso share one precedence and group left to right, so
					' Mascara.Pixel is read only after the four bounds tests pass.
					If X >= 0 And X <= Me.XX And Y >= 0 And Y <= Me.YY AndAlso Mascara.Pixel(X, Y) = True And X <= Limite.X And Y <= Limite.Y Then Me.Pixel(X, Y) = True
				Next
			Next
		End Sub

		''' <summary>
		''' Same sweep as SumaPincel but clears points; here AndAlso comes last, so Mascara.Pixel is
		''' read only after the bounds and Limite tests pass.
		''' </summary>
		Public Sub RestaPincel(ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal PosicionPincel As System.Drawing.Point, ByVal GrosorPincel As Byte)
			Dim X, Y As Integer
			GrosorPincel = CByte(GrosorPincel / 2)
			For Circulos As Integer = 0 To GrosorPincel
				For Angulos As Integer = 1 To 360
					X = CInt(PosicionPincel.X + System.Math.Cos((Angulos * System.Math.PI / 180)) * Circulos)
					Y = CInt(PosicionPincel.Y + System.Math.Sin((Angulos * System.Math.PI / 180)) * Circulos)
					If X >= 0 And X <= Me.XX And Y >= 0 And Y <= Me.YY And X <= Limite.X And Y <= Limite.Y AndAlso Mascara.Pixel(X, Y) = True Then Me.Pixel(X, Y) = False
				Next
			Next
		End Sub

		''' <summary>
		''' Adds the traced region around the brush, then the brush footprint itself, so the stroke
		''' still covers the brush when tracing yields an empty mask.
		''' </summary>
		Public Sub SumaPincelAutomatico(ByVal Imagen As ImagenARGB, ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal PosicionPincel As System.Drawing.Point, ByVal GrosorPincel As Byte, ByVal Sensibilidad As Byte)
			SumaMascara(CreaMascaraAutomatica(Imagen, Mascara, Limite, PosicionPincel, GrosorPincel, Sensibilidad))
			SumaPincel(Mascara, Limite, PosicionPincel, GrosorPincel)
		End Sub

		''' <summary>
		''' Removes the traced region, then the brush footprint, mirroring SumaPincelAutomatico.
		''' </summary>
		Public Sub RestaPincelAutomatico(ByVal Imagen As ImagenARGB, ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal PosicionPincel As System.Drawing.Point, ByVal GrosorPincel As Byte, ByVal Sensibilidad As Byte)
			RestaMascara(CreaMascaraAutomatica(Imagen, Mascara, Limite, PosicionPincel, GrosorPincel, Sensibilidad))
			RestaPincel(Mascara, Limite, PosicionPincel, GrosorPincel)
		End Sub

		''' <summary>
		''' Builds a mask of the similarly coloured region under the brush. It samples the colours
		''' under the brush, walks the region's edge with DefinicionDeTermita while adding steps to
		''' a GraphicsPath, then fills the path on a bitmap and reads it back with the
		''' Mascara(Bitmap) constructor. The result is one pixel wider and taller than the image. A
		''' walk longer than 40000 steps returns an empty mask instead.
		''' </summary>
		Private Function CreaMascaraAutomatica(ByVal Imagen As ImagenARGB, ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal PosicionPincel As System.Drawing.Point, ByVal GrosorPincel As Byte, ByVal Sensibilidad As Byte) As Mascara
			Dim Buscador As Integer
			Dim X, Y As Integer
			Dim Inicio, Pincel, Aux As System.Drawing.Point
			Dim Termita As DefinicionDeTermita = New DefinicionDeTermita
			Dim Rota As TermitaRotacion = TermitaRotacion.Izquierda
			Dim PrimeraVuelta As Boolean = True
			Dim GP As New System.Drawing.Drawing2D.GraphicsPath
			Dim Coincide As Boolean
			' Distinct colours sampled under the brush; once 2000 are stored, no more are added.
			Dim ColoresOK(2000) As K2Drawing.ColorARGB
			Dim ColoresOKLimite As Integer = 0
			Dim XX As Integer = (Imagen.Width - 1)
			Dim YY As Integer = (Imagen.Height - 1)
			Dim ColorAux1 As K2Drawing.ColorARGB
			' Widened to Short and one above Sensibilidad so the strict comparisons below accept
			' channel differences up to Sensibilidad: with 10, a difference of 10 passes and 11
			' fails.
			Dim Sensibilidad2 As Short = (Sensibilidad + 1)
			'circular
			GrosorPincel = CByte(GrosorPincel / 2)
			' Same radius and sweep as SumaPincel, but points outside the image are clamped to its
			' edge instead of skipped.
			For Circulos As Integer = 0 To GrosorPincel
				For Angulos As Integer = 1 To 360
					X = CInt(PosicionPincel.X + System.Math.Cos((Angulos * System.Math.PI / 180)) * Circulos)
					Y = CInt(PosicionPincel.Y + System.Math.Sin((Angulos * System.Math.PI / 180)) * Circulos)
					If X < 0 Then X = 0
					If Y < 0 Then Y = 0
					If X > XX Then X = XX
					If Y > YY Then Y = YY
					ColorAux1 = Imagen.Pixel(X, Y)
					' The first sample seeds the list; the search that follows finds it and does
					' not add it twice.
					If ColoresOKLimite = 0 Then
						ColoresOKLimite = 1
						ColoresOK(0).R = ColorAux1.R
						ColoresOK(0).G = ColorAux1.G
						ColoresOK(0).B = ColorAux1.B
					End If
					Coincide = True
					If ColoresOKLimite < 2000 Then
						For C2 As Integer = 0 To ColoresOKLimite - 1
							If ColoresOK(C2).R = ColorAux1.R And ColoresOK(C2).G = ColorAux1.G And ColoresOK(C2).B = ColorAux1.B Then
								Coincide = False
								Exit For
							End If
						Next
						If Coincide = True Then
							ColoresOK(ColoresOKLimite) = ColorAux1
							ColoresOKLimite += 1
						End If
					End If
				Next
			Next
			If ColoresOKLimite = 0 Then GP.Dispose() : Return New K2Drawing.Mascara((XX + 1), (YY + 1))
			' The walk starts below and right of the brush centre by half the already halved size
			' and heads up.
			Inicio = New System.Drawing.Point(CInt(PosicionPincel.X + (GrosorPincel / 2)), CInt(PosicionPincel.Y + (GrosorPincel / 2)))
			Termita.UltimaDireccion = TermitaDireccion.Arriba
			'buscador
			Do
				Buscador += 1
				If Buscador > 40000 Then GP.Dispose() : Return New K2Drawing.Mascara((XX + 1), (YY + 1))
				' The lower bound is 1, so the default Aux of (0, 0) cannot be matched before a
				' real edge point is stored.
				If Inicio.X >= 1 And Inicio.X <= XX And Inicio.Y >= 1 And Inicio.Y <= YY Then
					If Mascara.Pixel(Inicio.X, Inicio.Y) Then
						If Inicio.X <= Limite.X And Inicio.Y <= Limite.Y Then
							'comprueba color
							Coincide = False
							ColorAux1 = Imagen.Pixel(Inicio.X, Inicio.Y)
							For C2 As Integer = 0 To ColoresOKLimite - 1
								' Accepts the pixel when every channel is within Sensibilidad of
								' some sampled colour.
								If ColorAux1.R + Sensibilidad2 > ColoresOK(C2).R And ColorAux1.R - Sensibilidad2 < ColoresOK(C2).R And ColorAux1.G + Sensibilidad2 > ColoresOK(C2).G And ColorAux1.G - Sensibilidad2 < ColoresOK(C2).G And ColorAux1.B + Sensibilidad2 > ColoresOK(C2).B And ColorAux1.B - Sensibilidad2 < ColoresOK(C2).B Then
									Coincide = True
									Exit For
								End If
							Next
							' Coming back to the first edge point closes the outline and ends the
							' walk, whether or not this pixel matches.
							If Inicio = Aux Then Exit Do
							If Coincide Then
								' First phase: keep stepping up through matching pixels; Aux ends
								' as the last match before the first miss, which becomes the
								' outline's start.
								If PrimeraVuelta Then
									Aux = Inicio
									Pincel = Inicio
									Inicio += CType(Termita.Avanza(), System.Drawing.Size)
									Continue Do
								Else
									' Later phase: record the step as a segment, then turn two
									' eighths opposite to Rota (a right angle) and step.
									GP.AddLine(Pincel, Inicio)
									Inicio += CType(Termita.Avanza((CInt(Rota) * -1), 2S), System.Drawing.Size)
									Pincel = Inicio
									Continue Do
								End If
							End If
						End If
					End If
				End If
				' On any miss (outside the image, unselected, past Limite or wrong colour): step
				' back, turn one eighth toward Rota and step again. With the right-angle turn on a
				' hit, this keeps the walk on the region's edge.
				PrimeraVuelta = False
				Inicio -= CType(Termita.Avanza(), System.Drawing.Size)
				Inicio += CType(Termita.Avanza(Rota), System.Drawing.Size)
				Pincel = Inicio
			Loop
			' The path is filled black on white so the Mascara(Bitmap) constructor reads its
			' inside as True: black sums to 0 and white to 765 against the 383 threshold.
			Dim ImagenAux As New System.Drawing.Bitmap((XX + 2), (YY + 2))
			Dim G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ImagenAux)
			G.Clear(System.Drawing.Color.White)
			G.FillPath(System.Drawing.Brushes.Black, GP)
			G.Dispose()
			GP.Dispose()
			Dim MascaraAux As New K2Drawing.Mascara(ImagenAux)
			ImagenAux.Dispose()
			Return MascaraAux
		End Function

		''' <summary>
		''' Replaces the selection inside Limite with pixels that are selected in Mascara and close
		''' to Color in HSL: hue within the smaller of Sensibilidad and 30 degrees, saturation and
		''' lightness each within Sensibilidad on 0–255. Above 50, Sensibilidad also accepts pixels
		''' whose RGB channels are all within (Sensibilidad - 51) * 3 - 1 of Color, so 60 allows 26.
		''' Pixels past Limite are left unchanged.
		''' </summary>
		Public Sub CreaMascaraDesdeColor(ByVal Mascara As Mascara, ByVal Limite As System.Drawing.Point, ByVal Imagen As K2Drawing.ImagenARGB, ByVal Color As K2Drawing.ColorARGB, ByVal Sensibilidad As Byte)
			Dim X, Y As Integer
			Dim ColorAux1 As K2Drawing.ColorARGB
			Dim ColorAuxHSL1, ColorHSL As K2Drawing.ColorHSL
			ColorHSL = K2Drawing.ColorRGBtoHSL(Color)
			Dim RangoH2 As Integer = 0
			Dim RangoH As Integer, RangoSL As Integer
			RangoH = Sensibilidad
			RangoSL = Sensibilidad
			If RangoH > 30 Then RangoH = 30
			If Sensibilidad > 50 Then RangoH2 = (Sensibilidad - 51) * 3
			' The two tests leave hues above 360 - RangoH in place (they drop below zero and come
			' back) and lift hues below RangoH by 360, so reds at both ends compare. With RangoH
			' 10, a target of 355 stays 355 and a pixel at 3 becomes 363, within 10.
			If ColorHSL.H > 360 - RangoH Then ColorHSL.H -= 360
			If ColorHSL.H < RangoH Then ColorHSL.H += 360
			For Y = 0 To Limite.Y
				For X = 0 To Limite.X
					If Mascara.Pixel(X, Y) Then
						ColorAux1 = Imagen.Pixel(X, Y)
						ColorAuxHSL1 = K2Drawing.ColorRGBtoHSL(ColorAux1)
						If ColorAuxHSL1.H > 360 - RangoH Then ColorAuxHSL1.H -= 360
						If ColorAuxHSL1.H < RangoH Then ColorAuxHSL1.H += 360
						If ColorAuxHSL1.H >= ColorHSL.H - RangoH And ColorAuxHSL1.H <= ColorHSL.H + RangoH And ColorAuxHSL1.S >= ColorHSL.S - RangoSL And ColorAuxHSL1.S <= ColorHSL.S + RangoSL And ColorAuxHSL1.L >= ColorHSL.L - RangoSL And ColorAuxHSL1.L <= ColorHSL.L + RangoSL Then
							Me.Pixel(X, Y) = True
						Else
							Me.Pixel(X, Y) = False
						End If
						' Applied after the HSL decision, this test can only add pixels, never
						' remove them.
						If ColorAux1.R + RangoH2 > Color.R And ColorAux1.R - RangoH2 < Color.R And ColorAux1.G + RangoH2 > Color.G And ColorAux1.G - RangoH2 < Color.G And ColorAux1.B + RangoH2 > Color.B And ColorAux1.B - RangoH2 < Color.B Then Me.Pixel(X, Y) = True
					Else
						' Pixels not selected in Mascara are cleared here.
						Me.Pixel(X, Y) = False
					End If
				Next
			Next
		End Sub

		''' <summary>
		''' Returns a copy of Imagen with a striped outline on unselected pixels that touch a
		''' selected one in any of eight directions. The sweep runs one anti-diagonal at a time (X
		''' falling while Y rises), and Dibuja counts diagonals 0–5 so three gold diagonals
		''' alternate with three black. Each call with Movimiento True moves the stripes one
		''' diagonal. The outermost row and column are never visited, keeping neighbour reads in
		''' range.
		''' </summary>
		Public Function BordeMascaraAnimado(ByVal Imagen As ImagenARGB, ByVal Movimiento As Boolean) As ImagenARGB
			Dim Resultado As New K2Drawing.ImagenARGB(Imagen)
			Dim XX As Integer = Me.Width - 2
			Dim YY As Integer = Me.Height - 2
			Dim X, Y, Diagonal As Integer
			Dim fase As Integer = 1
			Dim ColorNoAlfa As ColorARGB = New K2Drawing.ColorARGB(System.Drawing.Color.Gold)
			Dim ColorNoAlfa2 As ColorARGB = New K2Drawing.ColorARGB(System.Drawing.Color.Black)
			Dim Color As ColorARGB
			If Me.InicioMovimiento = 0 Then Me.InicioMovimiento = 6
			If Movimiento Then InicioMovimiento -= 1
			Dim Dibuja As Byte = Me.InicioMovimiento
			If Dibuja > 2 Then Color = ColorNoAlfa Else Color = ColorNoAlfa2
			' From (0,0) the first step leaves the grid and jumps to diagonal 1 at (1,1);
			' diagonals start at (Diagonal, 1) until Diagonal passes XX, then at (XX, fase) down
			' the right column, and the loop ends at (XX, YY).
			Do
				X -= 1
				Y += 1
				If X < 1 Or Y > YY Then
					Diagonal += 1
					X = Diagonal
					Y = 1
					If Diagonal > XX Then
						fase += 1
						X = XX
						Y = fase
					End If
					Dibuja += 1
					If Dibuja > 5 Then Dibuja = 0
					If Dibuja > 2 Then Color = ColorNoAlfa Else Color = ColorNoAlfa2
				End If
				If Pixel(X, Y) = False And (Me.Pixel(X, Y - 1) Or Me.Pixel(X + 1, Y - 1) Or Me.Pixel(X + 1, Y) Or Me.Pixel(X + 1, Y + 1) Or Me.Pixel(X, Y + 1) Or Me.Pixel(X - 1, Y + 1) Or Me.Pixel(X - 1, Y) Or Me.Pixel(X - 1, Y - 1)) Then Resultado.Pixel(X, Y) = Color
			Loop While Not (X = XX And Y = YY)
			Return Resultado
		End Function

		''' <summary>
		''' Each interior selected pixel with any unselected neighbour is marked together with the
		''' pixels right, below and below-right of it, so the outline is drawn in 2×2 blocks. The
		''' outer row and column are skipped so X±1 and Y±1 stay in range.
		''' </summary>
		Public Function BordeMascara() As Mascara
			Dim Resultado As New K2Drawing.Mascara(Me.Width, Me.Height)
			Dim XX As Integer = Me.Width - 2
			Dim YY As Integer = Me.Height - 2
			For Y As Integer = 1 To YY
				For X As Integer = 1 To XX
					If Me.Pixel(X, Y) = True And (Me.Pixel(X + 1, Y) = False Or Me.Pixel(X + 1, Y + 1) = False Or Me.Pixel(X + 1, Y - 1) = False Or Me.Pixel(X, Y + 1) = False Or Me.Pixel(X, Y - 1) = False Or Me.Pixel(X - 1, Y) = False Or Me.Pixel(X - 1, Y + 1) = False Or Me.Pixel(X - 1, Y - 1) = False) Then
						Resultado.Pixel(X, Y) = True
						Resultado.Pixel(X + 1, Y + 1) = True
						Resultado.Pixel(X + 1, Y) = True
						Resultado.Pixel(X, Y + 1) = True
					End If
				Next
			Next
			Return Resultado
		End Function

		''' <summary>
		''' Grows the selection by one pixel in all eight directions. New pixels go into a separate
		''' mask and are merged afterwards, so pixels added in this pass do not cause further growth
		''' in the same call.
		''' </summary>
		Public Sub AumentaGrosorMascara()
			Dim Mascara As New K2Drawing.Mascara(Me.Width, Me.Height)
			Dim XX As Integer = Me.Width - 2
			Dim YY As Integer = Me.Height - 2
			For Y As Integer = 1 To YY
				For X As Integer = 1 To XX
					If Me.Pixel(X, Y) = False And (Me.Pixel(X + 1, Y) Or Me.Pixel(X + 1, Y + 1) Or Me.Pixel(X + 1, Y - 1) Or Me.Pixel(X, Y + 1) Or Me.Pixel(X, Y - 1) Or Me.Pixel(X - 1, Y) Or Me.Pixel(X - 1, Y + 1) Or Me.Pixel(X - 1, Y - 1)) Then Mascara.Pixel(X, Y) = True
				Next
			Next
			SumaMascara(Mascara)
			Mascara = Nothing
		End Sub

		''' <summary>
		''' Shrinks the selection by one pixel: edge pixels are collected first and removed
		''' together, as in AumentaGrosorMascara. Pixels on the outer row and column are never
		''' removed.
		''' </summary>
		Public Sub DisminuyeGrosorMascara()
			Dim Mascara As New K2Drawing.Mascara(Me.Width, Me.Height)
			Dim XX As Integer = Me.Width - 2
			Dim YY As Integer = Me.Height - 2
			For Y As Integer = 1 To YY
				For X As Integer = 1 To XX
					If Me.Pixel(X, Y) = True And (Me.Pixel(X + 1, Y) = False Or Me.Pixel(X + 1, Y + 1) = False Or Me.Pixel(X + 1, Y - 1) = False Or Me.Pixel(X, Y + 1) = False Or Me.Pixel(X, Y - 1) = False Or Me.Pixel(X - 1, Y) = False Or Me.Pixel(X - 1, Y + 1) = False Or Me.Pixel(X - 1, Y - 1) = False) Then Mascara.Pixel(X, Y) = True
				Next
			Next
			RestaMascara(Mascara)
			Mascara = Nothing
		End Sub

		''' <summary>
		''' Shifts the selection one pixel and clears the row or column left empty; whatever moves
		''' past the edge is lost. Each loop runs away from the side it reads, so every source cell
		''' is read before it is overwritten.
		''' </summary>
		Public Sub MueveMascara(ByVal Movimiento As Movimientos)
			Dim X, Y As Integer
			Select Case Movimiento
				Case Movimientos.Izquierda
					For Y = 0 To Me.YY
						For X = 0 To (Me.XX - 1)
							Me.Pixel(X, Y) = Me.Pixel(X + 1, Y)
						Next
					Next
					For Y = 0 To Me.YY
						Me.Pixel(Me.XX, Y) = False
					Next
				Case Movimientos.Derecha
					For Y = 0 To Me.YY
						For X = Me.XX To 1 Step -1
							Me.Pixel(X, Y) = Me.Pixel(X - 1, Y)
						Next
					Next
					For Y = 0 To Me.YY
						Me.Pixel(0, Y) = False
					Next
				Case Movimientos.Arriba
					For X = 0 To Me.XX
						For Y = 0 To (Me.YY - 1)
							Me.Pixel(X, Y) = Me.Pixel(X, Y + 1)
						Next
					Next
					For X = 0 To Me.XX
						Me.Pixel(X, Me.YY) = False
					Next
				Case Movimientos.Abajo
					For X = 0 To Me.XX
						For Y = Me.YY To 1 Step -1
							Me.Pixel(X, Y) = Me.Pixel(X, Y - 1)
						Next
					Next
					For X = 0 To Me.XX
						Me.Pixel(X, 0) = False
					Next
			End Select
		End Sub

		''' <summary>
		''' Toggles each pixel where MascaraLimite is True and leaves the rest.
		''' </summary>
		Public Sub InivierteMascara(ByVal MascaraLimite As Mascara)
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					If MascaraLimite.Pixel(X, Y) Then Me.Pixel(X, Y) = Not Me.Pixel(X, Y)
				Next
			Next
		End Sub


	End Class

	''' <summary>
	''' Eight walking directions in clockwise order from up, 45 degrees apart; screen Y grows
	''' downward, so up is (0, -1).
	''' </summary>
	Private Enum TermitaDireccion As Byte
		Arriba = 0
		ArribaDerecha = 1
		Derecha = 2
		DerechaAbajo = 3
		Abajo = 4
		AbajoIzquierda = 5
		Izquierda = 6
		IzquierdaArriba = 7
	End Enum

	''' <summary>
	''' Negating either value gives the other, which lets CreaMascaraAutomatica turn the opposite
	''' way.
	''' </summary>
	Private Enum TermitaRotacion As Integer
		Derecha = 1
		Izquierda = -1
	End Enum

	''' <summary>
	''' Direction state for the edge walk. The rotating Avanza overloads change UltimaDireccion
	''' permanently, while the plain Avanza reports the current direction's step without changing
	''' it.
	''' </summary>
	Private Class DefinicionDeTermita
		Public UltimaDireccion As TermitaDireccion
		Public Function Avanza() As System.Drawing.Point
			Select Case Me.UltimaDireccion
				Case TermitaDireccion.Arriba
					Return New System.Drawing.Point(0, -1)
				Case TermitaDireccion.ArribaDerecha
					Return New System.Drawing.Point(1, -1)
				Case TermitaDireccion.Derecha
					Return New System.Drawing.Point(1, 0)
				Case TermitaDireccion.DerechaAbajo
					Return New System.Drawing.Point(1, 1)
				Case TermitaDireccion.Abajo
					Return New System.Drawing.Point(0, 1)
				Case TermitaDireccion.AbajoIzquierda
					Return New System.Drawing.Point(-1, 1)
				Case TermitaDireccion.Izquierda
					Return New System.Drawing.Point(-1, 0)
				Case TermitaDireccion.IzquierdaArriba
					Return New System.Drawing.Point(-1, -1)
			End Select
		End Function
		''' <summary>
		''' Turns one eighth, counter-clockwise on screen for Izquierda and clockwise otherwise,
		''' stores the new direction and returns its step.
		''' </summary>
		Public Function Avanza(ByVal Rota As TermitaRotacion) As System.Drawing.Point
			Dim AuxTerm As TermitaDireccion = Me.UltimaDireccion
			If Rota = TermitaRotacion.Izquierda Then
				Select Case AuxTerm
					Case TermitaDireccion.Arriba
						AuxTerm = TermitaDireccion.IzquierdaArriba
					Case TermitaDireccion.IzquierdaArriba
						AuxTerm = TermitaDireccion.Izquierda
					Case TermitaDireccion.Izquierda
						AuxTerm = TermitaDireccion.AbajoIzquierda
					Case TermitaDireccion.AbajoIzquierda
						AuxTerm = TermitaDireccion.Abajo
					Case TermitaDireccion.Abajo
						AuxTerm = TermitaDireccion.DerechaAbajo
					Case TermitaDireccion.DerechaAbajo
						AuxTerm = TermitaDireccion.Derecha
					Case TermitaDireccion.Derecha
						AuxTerm = TermitaDireccion.ArribaDerecha
					Case TermitaDireccion.ArribaDerecha
						AuxTerm = TermitaDireccion.Arriba
				End Select
			Else
				Select Case AuxTerm
					Case TermitaDireccion.Arriba
						AuxTerm = TermitaDireccion.ArribaDerecha
					Case TermitaDireccion.ArribaDerecha
						AuxTerm = TermitaDireccion.Derecha
					Case TermitaDireccion.Derecha
						AuxTerm = TermitaDireccion.DerechaAbajo
					Case TermitaDireccion.DerechaAbajo
						AuxTerm = TermitaDireccion.Abajo
					Case TermitaDireccion.Abajo
						AuxTerm = TermitaDireccion.AbajoIzquierda
					Case TermitaDireccion.AbajoIzquierda
						AuxTerm = TermitaDireccion.Izquierda
					Case TermitaDireccion.Izquierda
						AuxTerm = TermitaDireccion.IzquierdaArriba
					Case TermitaDireccion.IzquierdaArriba
						AuxTerm = TermitaDireccion.Arriba
				End Select
			End If
			Me.UltimaDireccion = AuxTerm
			Return Me.Avanza
		End Function
		''' <summary>
		''' Turns Rotaciones times and returns the final step; with Rotaciones below 1 nothing turns
		''' and (0, 0) is returned.
		''' </summary>
		Public Function Avanza(ByVal Rota As TermitaRotacion, ByVal Rotaciones As Short) As System.Drawing.Point
			Dim Resultado As System.Drawing.Point
			For A As Integer = 1 To Rotaciones
				Resultado = Me.Avanza(Rota)
			Next
			Return Resultado
		End Function
	End Class

	''' <summary>
	''' Colour pixel grid indexed Pixel(X, Y), with the same XX/YY bounds and in-memory BMP
	''' conversion as Mascara.
	''' </summary>
	Public Class ImagenARGB
		Public ReadOnly Width, Height As Integer
		Public Pixel(,) As ColorARGB
		Private BMP() As Byte = New Byte(53) {}
		Private XX, YY As Integer

		Private Sub CreaCabeceraBMP()
			BMP(0) = 66
			BMP(1) = 77
			BMP(10) = 54
			BMP(14) = 40
			BMP(19) = Int(Me.Width / 256)
			BMP(18) = (Me.Width - (BMP(19) * 256))
			BMP(23) = Int(Me.Height / 256)
			BMP(22) = (Me.Height - (BMP(23) * 256))
			BMP(26) = 1
			BMP(28) = 32
			BMP(38) = 196
			BMP(39) = 14
			BMP(42) = 196
			BMP(43) = 14
		End Sub

		''' <summary>
		''' Used by the cropping ToImage to write the given size instead of the image's own.
		''' </summary>
		Private Sub CreaCabeceraBMP(ByVal Ancho As Integer, ByVal Alto As Integer)
			BMP(0) = 66
			BMP(1) = 77
			BMP(10) = 54
			BMP(14) = 40
			BMP(19) = Int(Ancho / 256)
			BMP(18) = (Ancho - (BMP(19) * 256))
			BMP(23) = Int(Alto / 256)
			BMP(22) = (Alto - (BMP(23) * 256))
			BMP(26) = 1
			BMP(28) = 32
			BMP(38) = 196
			BMP(39) = 14
			BMP(42) = 196
			BMP(43) = 14
		End Sub

		Public Sub New(ByVal Width As Integer, ByVal Height As Integer)
			Me.Width = Width
			Me.Height = Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
		End Sub

		''' <summary>
		''' ColorARGB is a structure, so each element is copied by value and the images stay
		''' independent.
		''' </summary>
		Public Sub New(ByVal Imagen As ImagenARGB)
			Me.Width = Imagen.Width
			Me.Height = Imagen.Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
			For Y As Integer = 0 To YY
				For X As Integer = 0 To XX
					Me.Pixel(X, Y) = Imagen.Pixel(X, Y)
				Next
			Next
		End Sub

		Public Sub Clear(ByVal Color As ColorARGB)
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					Me.Pixel(X, Y) = Color
				Next
			Next
		End Sub

		Public Sub Clear(ByVal Color As System.Drawing.Color)
			Dim ColorAux As New K2Drawing.ColorARGB(Color)
			For Y As Integer = 0 To Me.YY
				For X As Integer = 0 To Me.XX
					Me.Pixel(X, Y) = ColorAux
				Next
			Next
		End Sub

		''' <summary>
		''' Reads the bitmap through an in-memory BMP as the Mascara constructor does, storing bytes
		''' in file order blue, green, red and, for 32-bit data, the fourth as A. If the byte at
		''' offset 28 is neither 32 nor 24, every pixel stays zero. Unlike the Mascara constructor,
		''' this leaves the caller's Bitmap undisposed.
		''' </summary>
		Public Sub New(ByVal Imagen As System.Drawing.Bitmap)
			Me.Width = Imagen.Width
			Me.Height = Imagen.Height
			Me.XX = Width - 1
			Me.YY = Height - 1
			ReDim Pixel(XX, YY)
			Dim Aux As Byte
			Dim X, Y As Integer
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			Imagen.Save(P, System.Drawing.Imaging.ImageFormat.Bmp)
			P.Position = 28
			Aux = P.ReadByte
			P.Position = 54
			If Aux = 32 Then
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						Me.Pixel(X, Y).B = P.ReadByte
						Me.Pixel(X, Y).G = P.ReadByte
						Me.Pixel(X, Y).R = P.ReadByte
						Me.Pixel(X, Y).A = P.ReadByte
					Next
				Next
			ElseIf Aux = 24 Then
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						Me.Pixel(X, Y).B = P.ReadByte
						Me.Pixel(X, Y).G = P.ReadByte
						Me.Pixel(X, Y).R = P.ReadByte
						Me.Pixel(X, Y).A = 255
					Next
				Next
				' Bytes left after an unpadded read mean the rows carry padding, so the data is
				' read again, skipping the Width Mod 4 bytes that end each row.
				If P.ReadByte() <> -1 Then 'Comprueba Byte Nulo al FINAL
					P.Position = 54
					For Y = Me.YY To 0 Step -1
						For X = 0 To Me.XX
							Me.Pixel(X, Y).B = P.ReadByte
							Me.Pixel(X, Y).G = P.ReadByte
							Me.Pixel(X, Y).R = P.ReadByte
							Me.Pixel(X, Y).A = 255
						Next
						P.Position += Me.Width Mod 4
					Next
				End If
			End If
			P.Close()
			P.Dispose()
		End Sub

		''' <summary>
		''' Counts pixels whose red, green or blue differs from this image by more than
		''' Sensibilidad, overwriting this image with Imagen's pixels as it goes so the next call
		''' compares against this frame. Returns pixel count / differences * 100: a 100×100 image
		''' with 500 differing pixels gives 10000 / 500 * 100 = 2000. With no differences the Single
		''' division gives positive infinity. Imagen must match this image's size.
		''' </summary>
		Public Function Compara(ByVal Imagen As System.Drawing.Bitmap, ByVal Sensibilidad As Byte) As Single
			Dim Aux As Byte
			Dim X, Y As Integer
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			Imagen.Save(P, System.Drawing.Imaging.ImageFormat.Bmp)
			P.Position = 28
			Aux = P.ReadByte
			P.Position = 54
			Dim Diferencias As Single
			Dim R, G, B, A As Short

			If Aux = 32 Then
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						B = P.ReadByte
						G = P.ReadByte
						R = P.ReadByte
						A = P.ReadByte
						' The channels are Short, so R - Sensibilidad can go below zero without
						' overflow.
						If R - Sensibilidad > Me.Pixel(X, Y).R Or R + Sensibilidad < Me.Pixel(X, Y).R Or G - Sensibilidad > Me.Pixel(X, Y).G Or G + Sensibilidad < Me.Pixel(X, Y).G Or B - Sensibilidad > Me.Pixel(X, Y).B Or B + Sensibilidad < Me.Pixel(X, Y).B Then Diferencias += 1
						Me.Pixel(X, Y).B = B
						Me.Pixel(X, Y).G = G
						Me.Pixel(X, Y).R = R
						Me.Pixel(X, Y).A = A
					Next
				Next
			Else
				For Y = Me.YY To 0 Step -1
					For X = 0 To Me.XX
						B = P.ReadByte
						G = P.ReadByte
						R = P.ReadByte
						If R - Sensibilidad > Me.Pixel(X, Y).R Or R + Sensibilidad < Me.Pixel(X, Y).R Or G - Sensibilidad > Me.Pixel(X, Y).G Or G + Sensibilidad < Me.Pixel(X, Y).G Or B - Sensibilidad > Me.Pixel(X, Y).B Or B + Sensibilidad < Me.Pixel(X, Y).B Then Diferencias += 1
						Me.Pixel(X, Y).B = B
						Me.Pixel(X, Y).G = G
						Me.Pixel(X, Y).R = R
						Me.Pixel(X, Y).A = 255
					Next
					P.Position += Me.Width Mod 4
				Next
			End If
			P.Dispose()
			Return (Me.Width * Me.Height) / Diferencias * 100
		End Function

		''' <summary>
		''' Pixels are written as blue, green, red, alpha, bottom row first, so A reaches the Bitmap
		''' as stored.
		''' </summary>
		Public Function ToImage() As System.Drawing.Bitmap
			Me.CreaCabeceraBMP()
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			P.Position = 0
			For I As Integer = 0 To 53
				P.WriteByte(BMP(I))
			Next
			For Y As Integer = Me.YY To 0 Step -1
				For X As Integer = 0 To Me.XX
					P.WriteByte(Me.Pixel(X, Y).B)
					P.WriteByte(Me.Pixel(X, Y).G)
					P.WriteByte(Me.Pixel(X, Y).R)
					P.WriteByte(Me.Pixel(X, Y).A)
				Next
			Next
			Dim Imagen As System.Drawing.Bitmap = New System.Drawing.Bitmap(P)
			P.Close()
			P.Dispose()
			Return Imagen
		End Function

		''' <summary>
		''' Exports only the top-left HastaX × HastaY pixels; both must lie between 1 and this
		''' image's size.
		''' </summary>
		Public Function ToImage(ByVal HastaX As Integer, ByVal HastaY As Integer) As System.Drawing.Bitmap
			HastaX -= 1
			HastaY -= 1
			Me.CreaCabeceraBMP(HastaX + 1, HastaY + 1)
			Dim P As System.IO.Stream = New System.IO.MemoryStream()
			P.Position = 0
			For I As Integer = 0 To 53
				P.WriteByte(BMP(I))
			Next
			For Y As Integer = HastaY To 0 Step -1
				For X As Integer = 0 To HastaX
					P.WriteByte(Me.Pixel(X, Y).B)
					P.WriteByte(Me.Pixel(X, Y).G)
					P.WriteByte(Me.Pixel(X, Y).R)
					P.WriteByte(Me.Pixel(X, Y).A)
				Next
			Next
			Dim Imagen As System.Drawing.Bitmap = New System.Drawing.Bitmap(P)
			P.Dispose()
			Return Imagen
		End Function

		''' <summary>
		''' Adjusts each masked pixel within Limite in fixed order: optional hue rotation by Matiz
		''' degrees through HSL, saturation, contrast, brightness, per-channel offsets, and finally
		''' clamping to 0–255 with alpha set to 255.
		''' </summary>
		Public Sub AplicaEfectos(ByVal Mascara As K2Drawing.Mascara, ByVal Limite As System.Drawing.Point, ByVal Brillo As Short, ByVal Contraste As Short, ByVal Color As Short, ByVal Matiz As Short, ByVal Rojos As Short, ByVal Verdes As Short, ByVal Azules As Short)
			Dim X, Y, R, G, B As Integer
			Dim PromB As Short
			Dim HSL As K2Drawing.ColorHSL
			Dim ARGB As K2Drawing.ColorARGB
			Dim MatizAux As Integer
			' Shifting Color by 100 makes it a weight: 0 keeps the colour, -100 turns the pixel
			' into its grey average, and positive values push channels away from that average.
			Color += 100
			For Y = 0 To Limite.Y
				For X = 0 To Limite.X
					If Mascara.Pixel(X, Y) Then
						If Matiz <> 0 Then
							HSL = K2Drawing.ColorRGBtoHSL(Me.Pixel(X, Y))
							' Hue wraps once into 0–360 after adding Matiz, so 350 + 20 becomes
							' 10.
							MatizAux = CInt(HSL.H + Matiz)
							If MatizAux > 360 Then MatizAux -= 360
							If MatizAux < 0 Then MatizAux += 360
							HSL.H = MatizAux
							ARGB = K2Drawing.ColorHSLtoRGB(HSL)
						Else
							ARGB = Me.Pixel(X, Y)
						End If
						R = ARGB.R
						G = ARGB.G
						B = ARGB.B
						PromB = CInt((R + G + B) / 3)
						' Blends each channel with the average: with Color -50 (weight 50) and
						' (200, 100, 0), the average is 100 and the result is (150, 100, 50).
						R = CInt((((R * Color) / 100)) + (((PromB * (100 - Color)) / 100)))
						G = CInt((((G * Color) / 100)) + (((PromB * (100 - Color)) / 100)))
						B = CInt((((B * Color) / 100)) + (((PromB * (100 - Color)) / 100)))
						' Contrast scales each channel by (100 + Contraste) / 100 around zero, so
						' Contraste 20 turns 150 into 180.
						R = CInt(R + ((R * Contraste) / 100))
						G = CInt(G + ((G * Contraste) / 100))
						B = CInt(B + ((B * Contraste) / 100))
						R += Brillo
						G += Brillo
						B += Brillo
						R += Rojos
						G += Verdes
						B += Azules
						' Clamping happens once, after every step, so intermediate values in the
						' Integer variables may leave 0–255.
						If R < 0 Then R = 0
						If G < 0 Then G = 0
						If B < 0 Then B = 0
						If R > 255 Then R = 255
						If G > 255 Then G = 255
						If B > 255 Then B = 255
						Me.Pixel(X, Y) = New K2Drawing.ColorARGB(CByte(255), CByte(R), CByte(G), CByte(B))
					End If
				Next
			Next
		End Sub

		End Class

End Module
