Public Module FG

    Private Const LetrasNIF As String = "TRWAGMYFPDXBNJZSQVHLCKE"
    Private Const LetrasCIF As String = "JABCDEFGHI"

    ''' <summary>
    ''' Deja solo los digitos, el separador decimal de la cultura y un menos inicial:
    ''' "14:30:00" da "143000" y "-1.234,56" da "-1234,56". Sin digitos devuelve "".
    ''' </summary>
    Public Function SoloNumeros(ByVal Texto As String) As String
        Dim Decimal1 As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim Resultado As String = ""
        Dim Digitos As Boolean = False
        Dim C As String

        For N As Integer = 1 To Len(Texto)
            C = Mid(Texto, N, 1)
            If C >= "0" And C <= "9" Then
                Resultado = Resultado & C
                Digitos = True
            ElseIf C = Decimal1 And InStr(Resultado, Decimal1) = 0 Then
                Resultado = Resultado & C
            ElseIf C = "-" And Resultado = "" Then
                Resultado = C
            End If
        Next

        If Not Digitos Then Return ""
        Return Resultado
    End Function

    ''' <summary>
    ''' Reescribe el texto de la caja como NIF, NIE o CIF: 12.345.678-Z, X-1.234.567-L,
    ''' B-12.345.674. Se puede repetir sobre su propio resultado y sobre texto a medio teclear;
    ''' el cursor queda detras del mismo caracter que tenia antes.
    ''' </summary>
    Public Sub FormartoNIF(ByVal Caja As TextBox, ByVal Tecla As Integer, ByVal Separador As String)
        Dim Limpio As String = ""
        Dim Delante As Integer = 0
        Dim C As String

        For N As Integer = 1 To Len(Caja.Text)
            C = UCase(Mid(Caja.Text, N, 1))
            If (C >= "A" And C <= "Z") Or (C >= "0" And C <= "9") Then
                Limpio = Limpio & C
                If N <= Caja.SelectionStart Then Delante = Delante + 1
            End If
        Next
        If Limpio = "" Then Exit Sub

        Dim Prefijo As String = ""
        Dim Sufijo As String = ""
        If Not IsNumeric(Mid(Limpio, 1, 1)) Then
            Prefijo = Mid(Limpio, 1, 1)
            Limpio = Mid(Limpio, 2)
        End If
        If Len(Limpio) > 0 AndAlso Not IsNumeric(Right(Limpio, 1)) Then
            Sufijo = Right(Limpio, 1)
            Limpio = Mid(Limpio, 1, Len(Limpio) - 1)
        End If

        ' Grupos de tres desde la derecha, como SQLNIF.
        Dim Cuerpo As String = ""
        For N As Integer = Len(Limpio) To 1 Step -3
            If Cuerpo <> "" Then Cuerpo = "." & Cuerpo
            Cuerpo = Mid(Limpio, Math.Max(1, N - 2), N - Math.Max(1, N - 2) + 1) & Cuerpo
        Next

        Dim Nuevo As String = Prefijo
        If Prefijo <> "" And (Cuerpo <> "" Or Sufijo <> "") Then Nuevo = Nuevo & Separador
        Nuevo = Nuevo & Cuerpo
        If Sufijo <> "" Then Nuevo = Nuevo & IIf(Cuerpo <> "", Separador, "") & Sufijo
        If Caja.MaxLength > 0 And Len(Nuevo) > Caja.MaxLength Then Nuevo = Mid(Nuevo, 1, Caja.MaxLength)
        If Nuevo = Caja.Text Then Exit Sub

        Caja.Text = Nuevo
        Dim Posicion As Integer = 0
        Do While Delante > 0 And Posicion < Len(Nuevo)
            Posicion = Posicion + 1
            C = Mid(Nuevo, Posicion, 1)
            If C <> "." And C <> Separador Then Delante = Delante - 1
        Loop
        Caja.SelectionStart = Posicion
    End Sub

    ''' <summary>
    ''' Letra de control del DNI/NIE para el numero dado como texto: 12345678 da "Z".
    ''' </summary>
    Public Function NIF(ByVal Numero As String) As String
        Dim Valor As Double = Fix(Val(Numero))
        If Valor < 0 Then Return ""
        Return Mid(LetrasNIF, CInt(Valor Mod 23) + 1, 1)
    End Function

    ''' <summary>
    ''' Caracter de control del CIF para la letra y los siete digitos dados: "B1234567" da "4" y
    ''' "P1234567" da "D". Con un texto incompleto devuelve "".
    ''' </summary>
    Public Function CIF(ByVal Texto As String) As String
        Dim Letra As String = UCase(Mid(Texto, 1, 1))
        Dim Digitos As String = Mid(Texto, 2)
        If Len(Digitos) <> 7 Or Letra = "" Then Return ""

        Dim Suma As Integer = 0
        Dim D As Integer
        For N As Integer = 1 To 7
            If Not IsNumeric(Mid(Digitos, N, 1)) Then Return ""
            D = CInt(Mid(Digitos, N, 1))
            If N Mod 2 = 0 Then
                Suma = Suma + D
            Else
                Suma = Suma + (D * 2) \ 10 + (D * 2) Mod 10
            End If
        Next

        Dim Control As Integer = (10 - Suma Mod 10) Mod 10
        If InStr("PQSKLM", Letra) <> 0 Then Return Mid(LetrasCIF, Control + 1, 1)
        Return CStr(Control)
    End Function

    ''' <summary>
    ''' Tipo de organizacion segun la primera letra del CIF.
    ''' </summary>
    Public Function TipoCIF(ByVal Letra As String) As String
        Select Case UCase(Letra)
            Case "A" : Return "Sociedad anónima"
            Case "B" : Return "Sociedad limitada"
            Case "C" : Return "Sociedad colectiva"
            Case "D" : Return "Sociedad comanditaria"
            Case "E" : Return "Comunidad de bienes"
            Case "F" : Return "Sociedad cooperativa"
            Case "G" : Return "Asociación"
            Case "H" : Return "Comunidad de propietarios"
            Case "P" : Return "Corporación local"
            Case "Q" : Return "Organismo público"
            Case "S" : Return "Órgano de la Administración"
            Case "K" : Return "Español menor de 14 años"
            Case "L" : Return "Español residente en el extranjero"
            Case "M" : Return "Extranjero sin NIE"
            Case Else : Return ""
        End Select
    End Function

End Module
