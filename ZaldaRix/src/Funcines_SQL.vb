''' <summary>
''' Helpers that build quoted literals for SQL text. SQLText doubles each single quote and wraps the
''' result in quotes, the date helpers quote a formatted date, and SQLNIF normalises an identifier's
''' layout before passing it through SQLText.
''' </summary>
Public Module Funcines_SQL
    Public Function SQLText(ByVal Texto As String) As String
        Dim PosCom As Integer
        Dim StrCom As String
        Dim Txt As String
        StrCom = "'"
        Txt = Texto
        PosCom = 1
        Do While True
            ' Example "O'Neil": the quote is found at 2, the text becomes "O''Neil", and the
            ' search resumes at 4, past both quotes, so the result is 'O''Neil'.
            PosCom = InStr(PosCom, Txt, StrCom)
            If PosCom = 0 Then Exit Do
            Txt = Mid$(Txt, 1, PosCom) & Mid$(Txt, PosCom)
            PosCom = PosCom + 2
        Loop
        SQLText = StrCom & Txt & StrCom
        Return SQLText
    End Function

    Public Function SQLFecha(ByVal Fecha As Date) As String
        ' In a custom date format the "/" is the current culture's date separator.
        SQLFecha = Chr(39) & Format(Fecha, "dd/MM/yyyy") & Chr(39)
    End Function
    Public Function SQLFecha2(ByVal Fecha As Date) As String
        SQLFecha2 = Chr(39) & Format(Fecha, "dd/MM/yyyy HH:mm:ss") & Chr(39)
    End Function
    Public Function SQLFechaHora(ByVal Fecha As Date) As String
        ' Gives exactly the same text as SQLFecha2.
        SQLFechaHora = Chr(39) & Format(Fecha, "dd/MM/yyyy HH:mm:ss") & Chr(39)
    End Function
    Public Function SQLNIF(ByVal NIF As String) As String
        Dim Guion As String = "-"
        Dim NifM As String
        Dim Letra, Muestra As String
        Dim PosNIF As Integer
        Dim NumLeng As Integer
        Dim CorrSQL, Digitos As String

        NifM = UCase(NIF)
        Letra = Right(NifM, 1)
        If Letra <> "" Then
            If Len(NifM) >= 1 Then
                CorrSQL = Asc(Mid$(NifM, 1, 1))
                ' Only ASCII A to Z (after upper-casing) and 0 to 9 count. A leading letter gets a
                ' dash after it, and any other leading character is dropped.
                If (CorrSQL > Asc("@") And CorrSQL < Asc("[")) Or (CorrSQL > Asc("/") And CorrSQL < Asc(":")) Then
                    If CorrSQL > Asc("@") And CorrSQL < Asc("[") Then
                        If Mid$(NifM, 2, 1) <> Guion Then
                            NifM = Mid(NifM, 1, 1) & Guion & Mid(NifM, 2, Len(NifM) - 1)
                        End If
                    End If
                Else
                    NifM = Mid(NifM, 2, Len(NifM) - 1)
                End If

                CorrSQL = 0
                Digitos = ""
                For PosNIF = 1 To Len(NifM)
                    Letra = Mid(NifM, PosNIF, 1)
                    If Asc(Letra) > Asc("/") And Asc(Letra) < Asc(":") Then
                        Digitos = Digitos & Letra
                    End If
                Next

                ' At most eight digits are kept, which always fit the Integer below.
                Digitos = Mid$(Digitos, 1, 8)
                If NifM <> "" Then
                    If Val(Digitos) = 0 Then
                        Muestra = NifM
                    Else
                        Dim Numero As Integer
                        Numero = CLng(Digitos)
                        NumLeng = Len(Digitos)
                        ' Adds room for the group separators in the mask; example: 7 digits give
                        ' 9, so the mask is "0,000,000".
                        If NumLeng > 6 Then NumLeng = NumLeng + 1
                        If NumLeng > 3 Then NumLeng = NumLeng + 1
                        Letra = Mid(NifM, 1, 1)
                        If Asc(Letra) > Asc("/") And Asc(Letra) < Asc(":") Then
                            ' The zero placeholders keep leading zeros, and "," prints the
                            ' culture's group separator; "12345678Z" becomes 12,345,678 and, after
                            ' the letter handling, '12,345,678-Z'.
                            Muestra = Format(Numero, Right("00,000,000", NumLeng))
                        Else
                            ' Keeps the leading letter and its dash, e.g. "X1234567L" gives
                            ' X-1,234,567 and finally 'X-1,234,567-L'.
                            Muestra = Mid(NifM, 1, 2) & Format(Numero, Right("00,000,000", NumLeng))
                        End If
                    End If

                    Letra = Right(NifM, 1)
                    ' Without digits Muestra is already the whole text, trailing letter included.
                    If Val(Digitos) <> 0 And Asc(Letra) > Asc("@") And Asc(Letra) < Asc("[") Then Muestra = Muestra + Letra
                    NifM = Muestra

                    If Len(NifM) >= 1 Then
                        CorrSQL = Asc(Right(NifM, 1))
                        ' A trailing letter gets a dash before it, a trailing digit is kept, and
                        ' any other last character is dropped.
                        If (CorrSQL > Asc("@") And CorrSQL < Asc("[")) Or (CorrSQL > Asc("/") And CorrSQL < Asc(":")) Then
                            If CorrSQL > Asc("@") And CorrSQL < Asc("[") Then
                                If Mid$(NifM, 1, 2) <> Guion Then
                                    NifM = Mid(NifM, 1, Len(NifM) - 1) & Guion & Right(NifM, 1)
                                End If
                            End If
                        Else
                            NifM = Mid(NifM, 1, Len(NifM) - 1)
                        End If
                        SQLNIF = SQLText(NifM)
                        Exit Function
                    End If
                End If
            End If
        End If
        ' Reached for empty input or when nothing is left after dropping the first character; it
        ' quotes the original text as given.
        SQLNIF = SQLText(NIF)
    End Function

End Module
