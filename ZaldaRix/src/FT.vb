Public Module FT
	''' <summary>
	''' The order must match ESeparadoresTexto, whose values index this table. Cualquiera's entry
	''' is the space that AbreviaTexto puts between words; the searches stop at index 6.
	''' </summary>
	Private ReadOnly ESeparador() As String = {" ", ".", "-", "_", "/", "\", ":", " "}
	Private ReadOnly EPalabrasIrrelevantesFotos() As String = {"foto", "fotos", "imagen", "imagenes", "photo", "photos", "image", "images", "picture", "pictures"}
	Private ReadOnly EVocales() As String = {"a", "e", "i", "o", "u", "á", "é", "í", "ó", "ú"}


	Public Enum ESeparadoresTexto
		Espacio
		Punto
		Guion
		BarraBaja
		Barra
		BarraDirectorio
		DosPuntos
		Cualquiera
	End Enum

	Public Function QuitaAcentos(T As String) As String
		T = Replace(T, "á", "a")
		T = Replace(T, "é", "e")
		T = Replace(T, "í", "i")
		T = Replace(T, "ó", "o")
		T = Replace(T, "ú", "u")

		Return T
	End Function

	Public Function LCaseFirstUCase(Texto As String) As String
		' Pasa a mm la primera letra de cada palabra
		' Se gestiona la excepción del DE

		Dim T As String, Indice As Integer, Que() As String, K As Integer
		' All but the first character is lower-cased, so "CASA DE CAMPO" ends as "Casa de Campo"
		' after the loop below.
		T = UCase(Mid(Texto, 1, 1)) & LCase(Mid(Texto, 2))
		ReDim Que(6)
		Que(1) = " "
		Que(2) = "/"
		Que(3) = "("
		Que(4) = "-"
		Que(5) = ","
		Que(6) = "."

		' Que(0) is not used. The exceptions can only match when the divisor is a space.
		For K = 1 To 6 ' Si tengo que gestionar más carácteres divisores aumento este 6 poniendo los nuevos
			Indice = 1
			Do
				Indice = InStr(Indice, T, Que(K))
				If Indice = 0 Then Exit Do
				' Comprobación de que no es alguna de las excepciones
				If (Mid(T, Indice, 3) <> " y ") And (Mid(T, Indice, 4) <> " de ") And (Mid(T, Indice, 5) <> " del ") And (Mid(T, Indice, 4) <> " al ") Then
					T = Mid(T, 1, Indice) & UCase(Mid(T, Indice + 1, 1)) & Mid(T, Indice + 2)
				End If

				Indice = Indice + 1
			Loop
		Next


		' Compruebo existencia de ' (Como en L'Hospitalet) y dejo en dos mayúsculas
		Indice = 1
		Do
			Indice = InStr(Indice, T, "'")
			If Indice = 0 Then Exit Do

			' Upper-cases the letter before and the letter after the apostrophe, so "l'hospitalet"
			' gives "L'Hospitalet". A leading apostrophe has no letter before it and is left alone.
			If Indice > 1 Then T = Mid(T, 1, Indice - 2) & UCase(Mid(T, Indice - 1, 2)) & UCase(Mid(T, Indice + 1, 1)) & Mid(T, Indice + 2)

			Indice = Indice + 1
		Loop

		Return T
	End Function

	Public Function AbreviaPalabra(Palabra As String, Optional LongitudResultado As Integer = 3) As String
		Dim Longitud As Integer
		Longitud = Palabra.Length
		Dim Resultado As String

		Dim Sigue As Boolean = True
		Dim V1 As Byte = 0
		Dim V2 As Byte = 0
		Dim V3 As Byte = 0
		Dim V4 As Byte = 0
		Dim V5 As Byte = 0
		Dim V6 As Byte = 0

		' Words of up to LongitudResultado + 1 letters, dates and numbers are returned whole,
		' since adding ".." would not make them shorter.
		If Longitud <= LongitudResultado + 1 Then Sigue = False
		If IsDate(Palabra) Then Sigue = False
		If Val(Palabra) <> 0 Then Sigue = False

		If Sigue = True Then
			'Me tengo que quedar con la supervocal
			Dim Letras As Integer = LongitudResultado
			Dim L1, L2, L3, L4, L5, L6 As String
			L1 = LCase(Mid(Palabra, 1, 1)) : L2 = LCase(Mid(Palabra, 2, 1)) : L3 = LCase(Mid(Palabra, 3, 1)) : L4 = LCase(Mid(Palabra, 4, 1)) : L5 = LCase(Mid(Palabra, 5, 1)) : L6 = LCase(Mid(Palabra, 6, 1))

			Dim K As Integer
			' 9 is the last index of EVocales. Only the first six letters are ever examined.
			For K = 0 To 9
				If L1 = EVocales(K) Then V1 = 1
				If L2 = EVocales(K) Then V2 = 1
				If L3 = EVocales(K) Then V3 = 1
				If L4 = EVocales(K) Then V4 = 1
				If L5 = EVocales(K) Then V5 = 1
				If L6 = EVocales(K) Then V6 = 1
			Next

			' When the sixth letter is a vowel and exactly one of the first five is a vowel, one
			' more letter is kept. With 3 letters, "Franco" gives "Fran..".
			If V6 = 1 And (V1 + V2 + V3 + V4 + V5 = 1) Then
				Letras = Letras + 1
			End If

			Resultado = Mid(Palabra, 1, Letras) & ".."

		Else
			Resultado = Palabra
		End If

		Return Resultado
	End Function

	Public Function CuentaPalabras(Texto As String, Optional Separador As ESeparadoresTexto = ESeparadoresTexto.Espacio) As Integer
		Dim Indice As Integer
		Dim IndiceA As Integer
		Dim Numero As Integer
		' Counting starts at 1, so empty text counts one word. Each separator adds one, even when
		' it directly follows another.
		Numero = 1

		IndiceA = 1
		Do

			If Separador <> ESeparadoresTexto.Cualquiera Then
				Indice = InStr(IndiceA, Texto, ESeparador(Separador))
			Else
				Dim I As Integer
				' The kinds are tried in table order, and the first kind present after the
				' position decides the next step. 6 is the last index of ESeparador.
				For I = 0 To 6 ' Hay que incrementar el 6 si se añaden nuevos separadores al final de la tabla
					Indice = InStr(IndiceA, Texto, ESeparador(I))
					If Indice <> 0 Then Exit For
				Next
			End If

			If Indice = 0 Then Exit Do

			Numero = Numero + 1
			IndiceA = Indice + 1
		Loop

		Return Numero
	End Function

	Public Function ExtraePalabra(Texto As String, Numero As Integer, Optional Separador As ESeparadoresTexto = ESeparadoresTexto.Espacio) As String
		Dim Indice As Integer
		Dim IndiceA As Integer, IndiceB As Integer, IndiceC As Integer
		If Texto = "" Then Return ""

		Do
			If Separador <> ESeparadoresTexto.Cualquiera Then
				' Busca el separador y solo el separador
				Indice = InStr(IndiceA + 1, Texto, ESeparador(Separador))
			Else
				' Busca los separadores
				Dim I As Integer
				For I = 0 To 6 ' Hay que incrementar el 6 si se añaden nuevos separadores al final de la tabla
					Indice = InStr(IndiceA + 1, Texto, ESeparador(I))
					If Indice <> 0 Then Exit For
				Next
			End If

			If Indice = 0 Then Exit Do
			IndiceC = IndiceC + 1 '= ESTA ES LA QUE HAY QUE DEVOLVER
			IndiceB = Indice
			If IndiceC = Numero Then Exit Do
			IndiceA = Indice
		Loop

		' When IndiceB equals IndiceA, the search found no further separator, so the word runs to
		' the end of the text. If even that word does not exist, IndiceA 0 and IndiceB 1 make Mid
		' return "". For example, with "uno dos tres", word 3 gives "tres" and word 5 gives "".
		If IndiceB = IndiceA Then
			' No encontre ningúna más
			IndiceB = Texto.Length + 1
			If Numero > IndiceC + 1 Then
				' Pidió más palabras de las que hay
				IndiceA = 0
				IndiceB = 1
			End If
		End If

		If Numero = 1 Then
			ExtraePalabra = Mid(Texto, 1, IndiceB - 1)
		Else
			ExtraePalabra = Mid(Texto, IndiceA + 1, IndiceB - IndiceA - 1)
		End If
	End Function

	Public Function EliminaPalabrasIrrelevantesFotos(Texto As String) As String
		Dim Palabras As Integer, I As Integer
		Dim Resultado As String, Palabra As String
		Dim PalabraL As String

		Dim EsIrrelevante As Boolean

		Palabras = CuentaPalabras(Texto, ESeparadoresTexto.Espacio)
		Resultado = ""
		For I = 1 To Palabras
			Palabra = ExtraePalabra(Texto, I, ESeparadoresTexto.Espacio)
			PalabraL = LCase(Palabra)
			' Words of one or two letters are dropped unless they are numeric or "yo". "0" is
			' tested apart because Val gives 0 for it. For example, "Foto de la playa 2" gives
			' "playa 2".
			If Palabra.Length > 2 Or Val(Palabra) <> 0 Or Palabra = "0" Or PalabraL = "yo" Then
				EsIrrelevante = False
				' 9 is the last index of EPalabrasIrrelevantesFotos. The list is lower case, so
				' it is matched against PalabraL.
				For K As Integer = 0 To 9
					If PalabraL = EPalabrasIrrelevantesFotos(K) Then EsIrrelevante = True : Exit For
				Next
				If EsIrrelevante = False Then
					If Resultado <> "" Then Resultado = Resultado & " "
					Resultado = Resultado & Palabra
				End If
			End If
		Next

		Return Resultado
	End Function

	Public Function AbreviaTexto(Texto As String, LongitudTextoResultado As Integer, Optional Separador As ESeparadoresTexto = ESeparadoresTexto.Espacio) As String
		Dim Resultado As String
		Dim Palabras As Integer ' Número de palabras a manejar
		Dim LetrasOrigen As Integer
		Dim LetrasPalabra As Integer
		Dim I As Integer

		' 2014-06-09 Elimina palabras irrelevantes de las fotografías
		Texto = EliminaPalabrasIrrelevantesFotos(Texto)

		Palabras = CuentaPalabras(Texto, Separador)

		' Le meto las palabras reales
		LetrasOrigen = Texto.Length
		' Compruebo valores
		For I = 1 To Palabras
			' Dates are looked for by spaces, whatever the separator. A date among two or more
			' words switches to the -1 or -2 cases, which keep 3 letters per word; a lone word
			' stays in case 1.
			If IsDate(ExtraePalabra(Texto, I, ESeparadoresTexto.Espacio)) Then
				If Palabras = 2 Then Palabras = -1 : Exit For
				If Palabras > 2 Then Palabras = -2
				Exit For
			End If
		Next

		Select Case Palabras
			Case -1
				If LetrasOrigen > LongitudTextoResultado Then
					LetrasPalabra = 3
					Resultado = AbreviaPalabra(ExtraePalabra(Texto, 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, 2, Separador), LetrasPalabra) & ESeparador(Separador)
				Else
					Resultado = Texto
				End If
			Case -2
				If LetrasOrigen > LongitudTextoResultado Then
					LetrasPalabra = 3
					Resultado = AbreviaPalabra(ExtraePalabra(Texto, 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, 2, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, Palabras, Separador), LetrasPalabra)
				Else
					Resultado = Texto
				End If
			Case 1
				If LetrasOrigen > LongitudTextoResultado Then
					Resultado = AbreviaPalabra(Texto, LongitudTextoResultado)
				Else
					Resultado = Texto
				End If
			Case 2 ' Aquí necesito el separador por si acaso son fechas
				If LetrasOrigen > LongitudTextoResultado Then
					' The Double is rounded to Integer, to even on halves, so 15 / 2 gives 8 and 9
					' / 2 gives 4. The limit only sets letters per word; separators and ".." come
					' on top. With a limit of 12, "Barcelona Montserrat" becomes "Barcel..
					' Montser..".
					LetrasPalabra = LongitudTextoResultado / 2
					Resultado = AbreviaPalabra(ExtraePalabra(Texto, 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, 2, Separador), LetrasPalabra)
				Else
					Resultado = Texto
				End If
			Case 3 ' Aquí necesito el separador por si acaso son fechas
				If LetrasOrigen > LongitudTextoResultado Then
					LetrasPalabra = LongitudTextoResultado / 3
					Resultado = AbreviaPalabra(ExtraePalabra(Texto, 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, 2, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, Palabras, Separador), LetrasPalabra)
				Else
					Resultado = Texto
				End If
			Case Else
				If LetrasOrigen > LongitudTextoResultado Then
					' Four or more words keep only the first two and the last two. The words
					' between them are dropped.
					LetrasPalabra = LongitudTextoResultado / 4
					Resultado = AbreviaPalabra(ExtraePalabra(Texto, 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, 2, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, Palabras - 1, Separador), LetrasPalabra) & ESeparador(Separador) & AbreviaPalabra(ExtraePalabra(Texto, Palabras, Separador), LetrasPalabra)
				Else
					Resultado = Texto
				End If
		End Select

		Return Resultado
	End Function

End Module
