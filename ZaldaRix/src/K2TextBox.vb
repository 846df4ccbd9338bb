''' <summary>
''' Turns a TextBox into a numeric or text entry field whose behaviour follows the flags held in the
''' properties part. In numeric mode, KeyPress rejects characters before they are inserted. KeyUp
''' calls CreaFormato(False) to reformat live while keeping the caret near the typed digit, and
''' Leave calls CreaFormato(True) for the final, padded format. Enter snapshots the text and enables
''' change reporting; Leave raises CambioFinalizado when the text differs from that snapshot. The
''' Enter key can be turned into a Tab on KeyDown or KeyUp, and text mode can strip spaces as they
''' appear.
''' </summary>
Public Class K2TextBox
    Inherits System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' Every instance starts with a bold 12-point Arial font.
        Font = New Font("Arial", 12, FontStyle.Bold)

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Takes the snapshot for change detection. Clearing BloqueaEvento lets the Text override
    ''' report programmatic changes from now on.
    ''' </summary>
    Private Sub K2TextBox_Enter(sender As Object, e As System.EventArgs) Handles MyBase.Enter
        AntesDeCambio = Text
        BloqueaEvento = False
    End Sub

    ''' <summary>
    ''' Enter in KeyUp mode becomes a Tab. Otherwise, in numeric mode, Up or Down selects the whole
    ''' text, and every key release reformats live via CreaFormato(False), including Up, Down and
    ''' Enter in KeyDown mode.
    ''' </summary>
    Private Sub K2TextBox_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Enter And Evento = Eventos.KeyUp Then
            SendKeys.Send("{TAB}")
        Else
            If Numerico = True Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                    SelectionStart = 0
                    Me.SelectionLength = Len(sender.Text)
                End If
                CreaFormato(False)
            End If
        End If
    End Sub

    Private Sub K2TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Only the KeyDown mode acts here, so Eventos.Ninguno disables the jump in both handlers.
        If e.KeyCode = Keys.Enter And Evento = Eventos.KeyDown Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Runs before the character is inserted, so Text still holds the old value. Key 13 is
    ''' swallowed unless returns are accepted, and 32 is swallowed in text mode when spaces are
    ''' removed.
    ''' </summary>
    Private Sub K2TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Key = Asc(e.KeyChar)
        If AcceptsReturn = False And Key = 13 Then
            e.Handled = True
        Else
            If SinEspacios = True And Numerico = False And Key = 32 Then
                e.Handled = True
            Else
                ' In text mode, CambioFinalizado fires when the text before this key differs from
                ' the snapshot. The snapshot is not moved here, so the event repeats on later keys
                ' until Leave or a setter updates it.
                If Numerico = False Then
                    If AntesDeCambio <> Text Then
                        RaiseEvent CambioFinalizado()
                    End If
                Else
                    ' Numeric mode allows digits 48-57, comma 44 or period 46 only when decimals
                    ' are permitted, minus 45, and backspace 8. Anything else is dropped.
                    If (Key < 48 Or Key > 57) And ((Key <> 44 And Key <> 46) Or Decimales = 0) And Key <> 45 And Key <> 8 Then
                        e.Handled = True
                    Else
                        ' The selected text is about to be replaced, so only the rest counts.
                        TextoBase = Mid(Text, 1, SelectionStart) & Mid(Text, SelectionStart + SelectionLength + 1)
                        ' Position of the decimal separator in the text that will remain; a second
                        ' separator is refused.
                        N = InStr(TextoBase, SeparadorDecimal)
                        If (Key = 44 Or Key = 46) And N <> 0 Then
                            e.Handled = True
                        ElseIf N <> 0 And (Key >= 48 And Key <= 57) And SelectionStart = Text.Length AndAlso Len(Mid(TextoBase, N)) > Decimales Then
                            e.Handled = True
                        Else
                            If Key = 44 Or Key = 46 Then
                                ' Comma and period are both replaced by SeparadorDecimal, so
                                ' either key enters the same separator.
                                e.KeyChar = SeparadorDecimal
                            End If
                            N = InStr(TextoBase, "-")
                            ' Only one minus is allowed. Its position is not checked here;
                            ' CreaFormato keeps it only as the first character.
                            If Key = 45 And N <> 0 Then e.Handled = True
                            If AntesDeCambio <> Text Then RaiseEvent CambioFinalizado()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the text through a Format pattern derived from the typed digits themselves.
    ''' SoloFormato False is the live pass from KeyUp: it applies the rounding mode and moves the
    ''' caret. True is the final pass from Leave and the setters: it hands all decimals to Format
    ''' and pads them when CeroDerecha is set.
    ''' </summary>
    Private Sub CreaFormato(ByVal SoloFormato As Boolean)
        Dim Texto As String = ""
        Dim Funcion As String
        Dim Longitud As Byte
        Dim LonTexto As Integer
        Dim Cad As String
        Dim CComas As String
        Dim CAuxiliar As String
        Dim PosIni As Integer
        Dim Vacios As Single
        Dim N1 As Byte
        Dim N As Integer
        Dim R As String = ""
        Bloquea1 = True
        Cad = Text
        If Cad = "" Then
            Bloquea1 = False
            Exit Sub
        End If
        If Len(Cad) < 1 Then
            Bloquea1 = False
            Exit Sub
        End If
        ' A lone minus is left as typed so a negative number can be started.
        If Cad = "-" And Len(Cad) = 1 Then
            Bloquea1 = False
            Exit Sub
        End If
        PosIni = Me.SelectionStart
        Me.N = 0
        ' Keeps digits, the decimal separator when decimals are allowed, and a minus only in first
        ' position. Longitud counts dropped characters so the caret can shift left by that many.
        For N = 1 To Len(Cad)
            R = Mid(Cad, N, 1)
            If (Asc(R) >= 48 And Asc(R) <= 57) Or (R = SeparadorDecimal And Decimales <> 0) Or (R = "-" And N = 1) Then
                Texto = Texto & R
            Else
                Longitud = Longitud + 1
            End If
            If R = "-" And N = 1 Then
                Me.N = 1
            End If
        Next N
        ' R is the last character. While the user types decimals, a trailing separator is kept
        ' unformatted so Format does not drop it, and a trailing thousands separator is turned
        ' into the decimal one. The final format pass goes on.
        If (R = SeparadorDecimal Or R = SeparadorMillar) And Me.Decimales <> 0 And Not SoloFormato Then
            If R = SeparadorMillar Then
                Text = Mid(Cad, 1, Len(Cad) - 1) & SeparadorDecimal
                Me.SelectionStart = Len(Cad)
            End If
            Bloquea1 = False
            Exit Sub
        End If
        ' N1 is the separator position in the filtered text. The final pass only swaps it for a
        ' period so Val can read it; the live pass also cuts the decimals according to Redondeo.
        N1 = InStr(Texto, SeparadorDecimal)
        If N1 <> 0 Then
            If SoloFormato Then
                Texto = Mid(Texto, 1, N1 - 1) & "." & Mid(Texto, N1 + 1)
            Else
                Select Case Redondeo
                    ' Alza keeps Decimales digits and appends a 9 when more were typed, so Format
                    ' rounds up. With 2 decimals, "1,231" becomes "1.239" and is shown as 1.24 in
                    ' the culture's separators.
                    Case TiposRedondeo.Alza
                        If Len(Texto) - N1 > Decimales Then
                            Texto = Mid(Texto, 1, N1 - 1) & "." & Mid(Texto, N1 + 1, Decimales) & "9"
                        Else
                            Texto = Mid(Texto, 1, N1 - 1) & "." & Mid(Texto, N1 + 1, Decimales)
                        End If
                    ' Aproximacion keeps one extra digit for Format to round to nearest: "1,2361"
                    ' becomes "1.236", shown as 1.24.
                    Case TiposRedondeo.Aproximacion
                        Texto = Mid(Texto, 1, N1 - 1) & "." & Mid(Texto, N1 + 1, Decimales + 1)
                    ' Baja truncates: "1,239" becomes "1.23".
                    Case TiposRedondeo.Baja
                        Texto = Mid(Texto, 1, N1 - 1) & "." & Mid(Texto, N1 + 1, Decimales)
                End Select
            End If
        End If
        ' LonTexto is the length of the integer part, which is N1 - 1 when a separator exists.
        If N1 <> 0 Then
            LonTexto = Len(Texto) - (Len(Texto) - N1) - 1
        Else
            LonTexto = Len(Texto)
        End If
        CComas = ""
        ' Builds the integer pattern right to left, with N counting digits from the right. A group
        ' comma goes after every third digit except the last. Zeros get "0" when leading zeros are
        ' kept, and the leftmost digit gets "0" so at least one integer digit shows. A minus on a
        ' zero value is written as a literal so "-0" stays visible. Example: "12345.6" gives
        ' "0#,###".
        For N = 1 To LonTexto
            If Mid(Texto, LonTexto - N + 1, 1) = "-" And Val(Texto) = 0 Then
                CComas = "-" & CComas
            Else
                If (Mid(Texto, LonTexto - N + 1, 1) = "0" And Me.CeroIzquierda) Or N = LonTexto - Me.N Then
                    CComas = "0" & CComas
                Else
                    CComas = "#" & CComas
                End If
                If (N Mod 3) = 0 And N <> LonTexto And Separador Then
                    CComas = "," & CComas
                End If
            End If
        Next N
        Funcion = CComas
        CAuxiliar = ""
        ' Decimal placeholders are added when a separator was typed, or on the final pass with
        ' CeroDerecha even without one, so 12 in MONEDA gains two zero decimals. While typing, a
        ' typed zero keeps a "0" placeholder, so "1,50" does not collapse to "1,5". On the final
        ' pass, CeroDerecha makes every placeholder "0".
        If ((((N1) <> 0) And (Decimales <> 0)) Or (CeroDerecha = True And SoloFormato)) Then
            For N = 1 To Decimales
                If (Mid(Texto, N1 + N, 1) = "0" And SoloFormato = False) Or (CeroDerecha = True And SoloFormato) Then
                    CAuxiliar = CAuxiliar & "0"
                Else
                    CAuxiliar = CAuxiliar & "#"
                End If
            Next N
            Funcion = Funcion & "." & CAuxiliar
        End If
        ' Vacios is how many characters formatting added to the filtered text, such as group
        ' separators. The caret moves by Vacios minus the dropped count, only on the live pass and
        ' only when the result is positive. Text is reassigned only when it actually changes.
        Vacios = Len(Format(Val(Texto), Funcion)) - Len(Texto)
        If Text <> Format(Val(Texto), Funcion) Then
            Text = Format(Val(Texto), Funcion)
        End If
        If ((PosIni - Longitud) + Vacios > 0) And SoloFormato = False Then
            SelectionStart = PosIni - Longitud + Vacios
        End If
        Bloquea1 = False
    End Sub

    ''' <summary>
    ''' Formats before the change check, so CambioFinalizado reports the formatted value.
    ''' </summary>
    Private Sub K2TextBox_Leave(sender As Object, e As System.EventArgs) Handles MyBase.Leave
        If Numerico = True Then
            CreaFormato(True)
        End If
        If AntesDeCambio <> Text Then
            AntesDeCambio = Text
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    ''' <summary>
    ''' Removes every space in text mode when space removal is on, which also catches pasted or
    ''' programmatic text that KeyPress never saw. The reassignment re-enters this handler, which
    ''' then finds nothing to remove.
    ''' </summary>
    Private Sub K2TextBox_TextChanged(sender As Object, e As System.EventArgs) Handles MyBase.TextChanged
        If SinEspacios = True And Numerico = False Then
            Dim Nuevo As String = ""
            Dim Buscado As String
            Dim Vigilante As String
            Buscado = Text
            For N As Integer = 1 To Len(Buscado)
                Vigilante = Mid(Buscado, N, 1)
                If Vigilante <> " " Then Nuevo = Nuevo & Vigilante
            Next
            If Nuevo <> Buscado Then
                Text = Nuevo
                SelectionStart = Len(Nuevo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text on focus, or places the caret at the end.
    ''' </summary>
    Private Sub K2TextBox_GotFocus(sender As Object, e As System.EventArgs) Handles MyBase.GotFocus
        If AutoSelecciona = True Then
            SelectAll()
        Else
            Me.Select(Text.Length, 0)
        End If
    End Sub

End Class
