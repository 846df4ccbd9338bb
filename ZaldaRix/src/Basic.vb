Public Module Basic

    Public Ruta As New K2Ruta
    Public Fecha As New K2Fecha

    Public Class K2Fecha

        ''' <summary>
        ''' Parts are not zero-padded and the hour runs 0-23, e.g. 2003/1/30 9:41:30.
        ''' </summary>
        Public Function FormatoIngles(ByVal Fecha As Date) As String
            '' Devuelve un String con la fecha y la hora 
            '' en Formato 2003/1/30 9:41:30
            Return DatePart(DateInterval.Year, Fecha) & "/" & DatePart(DateInterval.Month, Fecha) _
        & "/" & DatePart(DateInterval.Day, Fecha) & " " & DatePart(DateInterval.Hour, Fecha) _
        & ":" & DatePart(DateInterval.Minute, Fecha) _
        & ":" & DatePart(DateInterval.Second, Fecha)
        End Function

    End Class

    Public Class K2Ruta

        Function SoloNombre(ByVal Ruta As String) As String

            '-- Devuelve el nombre del archivo sin su extension --'

            Dim Pos As Integer
            Dim PosAnt As Integer
            Dim PosNom As Integer
            Dim PosExt As Integer

            '-- Encontramos la posicion del siguiente caracter a la ultima '\' --'

            PosAnt = 1
            Do
                Pos = InStr(PosAnt, Ruta, "\")
                If Pos = 0 Then Exit Do
                PosAnt = Pos + 1
            Loop

            PosNom = PosAnt

            '-- Encontramos la posicion de la ultima '.' --'

            PosAnt = PosNom
            Do
                ' Searching from PosAnt + 1 skips a dot at the first character of the name. For
                ' "C:\a\b.tar.gz", PosNom is 6 and the last dot is at 11, giving "b.tar".
                Pos = InStr(PosAnt + 1, Ruta, ".")
                If Pos = 0 Then Exit Do
                PosAnt = Pos
            Loop

            PosExt = PosAnt
            ' A name without a dot has no extension and is returned whole.
            If PosExt = PosNom Then PosExt = Len(Ruta) + 1

            '-- Devolvemos el nombre del archivo sin su extension --'

            Return Mid(Ruta, PosNom, PosExt - PosNom)

        End Function

        Function SoloNombreyExtension(ByVal Ruta As String) As String

            '-- Devuelve el nombre del archivo con su extension --'


            Dim Pos As Integer
            Dim PosAnt As Integer


            '-- Encontramos la posicion del siguiente caracter a la ultima '\' --'

            PosAnt = 1
            Do
                ' With no '\' the whole string is returned. A path ending in '\' returns an empty
                ' string.
                Pos = InStr(PosAnt, Ruta, "\")
                If Pos = 0 Then Exit Do
                PosAnt = Pos + 1
            Loop


            '-- Devolvemos el nombre del archivo con su extension --'

            Return Mid(Ruta, PosAnt)

        End Function

        Function SoloExtension(ByVal Ruta As String) As String

            '-- Devuelve la extension del archivo --'


            Dim Pos As Integer
            Dim PosAnt As Integer


            '-- Encontramos la posicion del siguiente caracter a la ultima '.' --'

            PosAnt = 1
            Do
                ' Example: "C:\a\b.tar.gz" returns "gz", without the dot.
                Pos = InStr(PosAnt, Ruta, ".")
                If Pos = 0 Then Exit Do
                PosAnt = Pos + 1
            Loop


            '-- Devolvemos la extension del archivo --'

            ' With no dot, or with the last dot in a folder name, the file has no extension.
            If PosAnt = 1 Or InStr(PosAnt, Ruta, "\") <> 0 Then Return ""
            Return Mid(Ruta, PosAnt)

        End Function

        Function SoloDirectorio(ByVal Ruta As String) As String

            '-- Devuelve el directorio del archivo a partir de su ruta --'

            Dim Pos As Integer
            Dim PosAnt As Integer
            Dim Directorio As Integer

            '-- Encontramos la posicion de la ultima '\' --'

            Do
                ' PosAnt starts at 0. The result keeps the trailing '\', so "C:\a\b.txt" gives
                ' "C:\a\". A path with no '\' gives an empty string.
                Pos = InStr(PosAnt + 1, Ruta, "\")
                If Pos = 0 Then Exit Do
                PosAnt = Pos
            Loop

            Directorio = PosAnt

            '-- Devolvemos el directorio --'

            Return Mid(Ruta, 1, Directorio)
        End Function

        Sub OrdenWindows(ByRef Matriz() As String)

            '-- Devuelve la matriz ordenada como Windows de
            'menor a mayor. Los numeros enteros han de tener
            'la misma logitud en todas las cadenas para
            'poder compararlos --'

            Dim Maxi As Int32 = Matriz.Count - 1
            Dim Pos(Maxi) As Int32
            Dim CMPCaract(Maxi) As String
            Dim MtzAux(Maxi) As String
            Dim ValAux As String = ""

            Dim A As String
            Dim B As String
            Dim C As Integer

            '-- Ponemos la posicion inicial y la matriz de comparacion
            'sin ningun numero y agrupando los numeros --'

            For I As Integer = 0 To Maxi
                Pos(I) = I
                For J As Integer = 1 To Matriz(I).Length
                    A = Mid(Matriz(I), J, 1)
                    If Asc(A) >= 48 And Asc(A) <= 57 Then
                        ValAux &= A
                    Else
                        ' -- No es un numero ---'
                        If ValAux <> "" Then
                            ' Each run of digits becomes a ten-digit zero-padded key, so "a2"
                            ' gives "a0000000002" and sorts before "a10" ("a0000000010"). Runs
                            ' longer than ten digits give longer keys and no longer compare by
                            ' value. Leading zeros are lost, so "a02" and "a2" get equal keys.
                            CMPCaract(I) &= Format(Val(ValAux), "0000000000")
                            ValAux = ""
                        End If
                        CMPCaract(I) &= A
                    End If
                Next
                ' This adds a digit run that ends the string, and clears ValAux so it never
                ' carries into the next item.
                If ValAux <> "" Then
                    CMPCaract(I) &= Format(Val(ValAux), "0000000000")
                    ValAux = ""
                End If
            Next

            '-- Ponemos la matriz con las posiciones ordenadas (Alg. burbuja)--'

            For I As Integer = Maxi - 1 To 0 Step -1
                For J As Integer = 0 To I
                    ' Keys and original positions are swapped together, so afterwards Pos(k) holds
                    ' the source index of the k-th item. The strict comparison keeps equal keys in
                    ' input order. String comparison follows the Option Compare setting.
                    If CMPCaract(J) > CMPCaract(J + 1) Then
                        B = CMPCaract(J)
                        CMPCaract(J) = CMPCaract(J + 1)
                        CMPCaract(J + 1) = B
                        C = Pos(J)
                        Pos(J) = Pos(J + 1)
                        Pos(J + 1) = C
                    End If
                Next
            Next


            '-- Establecemos la matriz ordenada --'

            For Xc As Integer = 0 To Maxi
                ' The copy is needed because writing Matriz in place would overwrite items that
                ' Pos still points to.
                MtzAux(Xc) = Matriz(Xc)
            Next Xc


            For Xc As Integer = 0 To Maxi
                Matriz(Xc) = MtzAux(Pos(Xc))
            Next Xc


        End Sub


    End Class

    ''' <summary>
    ''' Read once when the module is first used. Later changes to the current culture are not
    ''' reflected.
    ''' </summary>
    Friend SeparadorDecimal As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Friend SeparadorMillar As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator

End Module
