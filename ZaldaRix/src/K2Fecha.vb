''' <summary>
''' A date-entry user control that keeps its value as dd/MM/yyyy text in T.Text and offers a
''' MonthCalendar pop-up, which Load creates and adds to the host form. CompruebaFecha turns loose
''' typed input into a full date; it runs on Enter, on Leave, before the calendar opens, and
''' whenever SQL, TextDataBindings or Valor is read, so reading those can rewrite the text and show
''' message boxes. AntesDeCambio holds the last committed text, and CambioFinalizado is raised when
''' T.Text differs from it. BloqueaEvento stays True until Load, so the binding setters stay silent
''' until then.
''' </summary>
Public Class K2Fecha '.NET8
    Private WithEvents Calendario As MonthCalendar
    Private WithEvents F As Form
    ''' <summary>
    ''' Picks which key event handles Enter (KeyDown or KeyUp); with Ninguno neither handler
    ''' matches, so Enter neither validates nor tabs.
    ''' </summary>
    Private Evento As Eventos = Eventos.KeyDown
    ''' <summary>
    ''' When True, empty text stays empty and maps to Null/DBNull; when False, empty or DBNull input
    ''' becomes today's date.
    ''' </summary>
    Private Blanco As Boolean
    ''' <summary>
    ''' A nonzero value replaces the year of every validated date and of the Corrige fallback; 0
    ''' leaves the typed year alone.
    ''' </summary>
    Private LimitarAño As Integer
    ''' <summary>
    ''' CompruebaFecha raises smaller years to this value, and PresentaCalendario uses it for the
    ''' calendar's MinDate.
    ''' </summary>
    Private AñoMinimo As Integer = 1900
    ''' <summary>
    ''' The last committed text; the commit points compare T.Text against it to decide whether to
    ''' raise CambioFinalizado.
    ''' </summary>
    Private AntesDeCambio As String
    ''' <summary>
    ''' A failed CompruebaFecha sets this to 2, and the Enter handlers tab only at 0, otherwise
    ''' decrementing it. After an error on Enter, the handler sees 2 and selects all (leaving 1),
    ''' the next Enter also selects all (leaving 0), and the one after that tabs.
    ''' </summary>
    Private CancelaSaltoEnter As Integer
    Private BloqueaEvento As Boolean = True

    ''' <summary>
    ''' Relays T.TextChanged with T's own sender and arguments (see EventoTextChanged).
    ''' </summary>
    Public Event TextChanged(sender As Object, e As EventArgs)
    Public Event CambioFinalizado()

    <System.ComponentModel.Description("Evita que el usuario pueda introducir un año diferente. 0 = No Liminar")> Public Property _LimitarAño() As Integer
        Get
            Return LimitarAño
        End Get
        Set(ByVal value As Integer)
            LimitarAño = value
        End Set
    End Property

    <System.ComponentModel.Description("Año minimo. Para tipo de datos SmallDateTime = 1900")> Public Property _AñoMinimo() As Integer
        Get
            Return AñoMinimo
        End Get
        Set(ByVal value As Integer)
            AñoMinimo = value
        End Set
    End Property

    <System.ComponentModel.Description("Permite o evita que este campo quede en blanco.")> Public Property _PermitirNull() As Boolean
        Get
            Return Blanco
        End Get
        Set(ByVal value As Boolean)
            Blanco = value
        End Set
    End Property
    Public Property _SaltoConEnter() As Eventos
        Get
            Return Evento
        End Get
        Set(ByVal value As Eventos)
            Evento = value
        End Set
    End Property

    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            MyBase.BackColor = value
            ' Pushes the colour to the child controls so the whole control shows one background.
            T.BackColor = value
            LabelFondo1.BackColor = value
            LabelFondo2.BackColor = value
            Button1.BackColor = value
        End Set
    End Property
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            MyBase.ForeColor = value
            T.ForeColor = value
        End Set
    End Property
    Public Property SQL() As String
        Get
            ' Returns the literal Null only when blanks are allowed and the text is not a date;
            ' otherwise it validates and returns the text in single quotes, e.g. "5" becomes
            ' '05/<current month>/<current year>'.
            If Not IsDate(Me.Text) Then
                If Blanco Then
                    Return "Null"
                Else
                    CompruebaFecha()
                    Return "'" & T.Text & "'"
                End If
            Else
                CompruebaFecha()
                Return "'" & T.Text & "'"
            End If
        End Get
        Set(ByVal value As String)
            AntesDeCambio = T.Text
            If Blanco And value = "Null" Then
                T.Text = ""
            Else
                ' Strips one leading and one trailing quote and then any time part, e.g.
                ' '05/03/2024 10:00:00' becomes 05/03/2024.
                If Mid(value, 1, 1) = "'" Then
                    value = Mid(value, 2)
                End If
                ' The empty check matters because Mid with a start of 0 throws.
                If value <> "" AndAlso Mid(value, value.Length, 1) = "'" Then
                    value = Mid(value, 1, value.Length - 1)
                End If
                'limpia hora si la trajera
                Dim A As Integer = InStr(value, " ")
                ' InStr returns 0 when there is no space, which converts to False; any position
                ' converts to True.
                If A Then
                    value = Mid(value, 1, A - 1)
                End If
                T.Text = value
            End If

            ' Unlike TextDataBindings and Valor, this ignores BloqueaEvento, so it can raise even
            ' before Load.
            If T.Text <> AntesDeCambio Then
                AntesDeCambio = T.Text
                RaiseEvent CambioFinalizado()
            End If


        End Set
    End Property

    <System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("Propiedad para enlanzar con la base de datos.")> _
    Public Property TextDataBindings() As Object
        Get
            ' Read by data binding: DBNull for an allowed blank, otherwise the validated text.
            If Not IsDate(Me.Text) Then
                If Blanco Then
                    Return DBNull.Value
                Else
                    CompruebaFecha()
                    Return T.Text
                End If
            Else
                CompruebaFecha()
                Return T.Text
            End If
        End Get
        Set(ByVal value As Object)
            AntesDeCambio = T.Text
            If value Is DBNull.Value Then
                If Blanco Then
                    T.Text = ""
                Else
                    ' Now.Date is converted to text implicitly here, so its format follows the
                    ' current culture rather than dd/MM/yyyy.
                    T.Text = Now.Date
                End If
            Else
                ' Non-null values are assigned through implicit string conversion; Valor instead
                ' formats date values explicitly.
                T.Text = value
            End If

            If T.Text <> AntesDeCambio And Not BloqueaEvento Then
                AntesDeCambio = T.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property
    'devuelve la fecha con formato dd/MM/yyyy en formato texto
    Public Property Valor() As Object
        Get
            If Not IsDate(Me.Text) Then
                If Blanco Then
                    Return DBNull.Value
                Else
                    CompruebaFecha()
                    Return T.Text
                End If
            Else
                CompruebaFecha()
                Return T.Text
            End If
        End Get
        Set(ByVal value As Object)
            AntesDeCambio = T.Text
            If value Is DBNull.Value Then
                If Blanco Then
                    T.Text = ""
                Else
                    T.Text = Now.Date
                End If
            ElseIf IsDate(value) Then
                ' Date values are written as dd/MM/yyyy so that CompruebaFecha and the Año/Mes/Dia
                ' positions parse them.
                T.Text = Format(CDate(value), "dd/MM/yyyy")
            Else
                T.Text = value
            End If

            If T.Text <> AntesDeCambio And Not BloqueaEvento Then
                AntesDeCambio = T.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            ' Reads and writes T.Text directly, with no validation; the & "" turns a Nothing
            ' snapshot into "" for the comparison.
            Return T.Text
        End Get
        Set(ByVal value As String)
            AntesDeCambio = T.Text
            T.Text = value
            If AntesDeCambio & "" <> T.Text Then
                AntesDeCambio = T.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property

    Public ReadOnly Property Año() As Integer
        Get
            ' Año, Mes and Dia read fixed positions of dd/MM/yyyy, e.g. "05/03/2024" gives 2024, 3
            ' and 5; Val stops at the first non-digit and yields 0 for empty or non-numeric text.
            Return CInt(Val(Mid(T.Text, 7)))
        End Get
    End Property


    Public ReadOnly Property Mes() As Integer
        Get
            Return CInt(Val(Mid(T.Text, 4, 2)))
        End Get
    End Property

    Public ReadOnly Property Dia() As Integer
        Get
            Return CInt(Val(Mid(T.Text, 1, 2)))
        End Get
    End Property


#Region " presentacion de calendario"
    Private Sub K2Fecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Takes the loaded text as the baseline and unblocks the setters' events.
        AntesDeCambio = T.Text
        BloqueaEvento = False

        Calendario = New MonthCalendar
        Calendario.Visible = False
        Calendario.MaxSelectionCount = 1
        ' The calendar goes on the form rather than inside this control, so it can draw outside
        ' the control's bounds.
        F = Me.FindForm
        F.Controls.Add(Calendario)
        Calendario.BringToFront()
    End Sub


    Private Sub Calendario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Calendario.KeyUp
        ' Escape only hides the calendar; Enter copies the selection without raising
        ' CambioFinalizado, which comes later from Leave, because AntesDeCambio is not updated
        ' here.
        If e.KeyCode = Keys.Escape Then
            Calendario.Visible = False
        End If
        If e.KeyCode = Keys.Enter Then
            T.Text = Format(Calendario.SelectionStart.Date, "dd/MM/yyyy")
            Calendario.Visible = False
        End If
        T.Focus()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        PresentaCalendario()
    End Sub

    Private Sub PresentaCalendario()
        ' Toggles the pop-up: a second call hides it and returns focus to T.
        If Calendario.Visible Then
            Calendario.Visible = False
            T.Focus()
        Else
            CompruebaFecha()
            ' Str gives a leading space for positive numbers, e.g. "01/01/ 1900", and the string
            ' converts to a date implicitly.
            Calendario.MinDate = "01/01/" & Str(AñoMinimo)
            Calendario.Visible = True 'ya calculara la altura y anchura al hacerse visible
            Dim ParentAbs As Single, ControlAbsTop As Single
            Dim AnchoContenedor As Single = Me.Parent.Width 'obtenemos el contendor 7/4/16 tomaremos la altura del form
            Dim AltoContenedor As Single = Me.Parent.Height
            ' Adds the parent's position, plus the grandparent's when one more level exists, to
            ' turn control coordinates into form coordinates. For a panel at (10,20) directly on
            ' the form, the offsets are 10 and 20; a control placed directly on the form gets 0.
            If Not IsNothing(Me.Parent.Parent) Then
                ParentAbs = Me.Parent.Left
                ControlAbsTop = Me.Parent.Top
                If Not IsNothing(Me.Parent.Parent.Parent) Then
                    ParentAbs = ParentAbs + Me.Parent.Parent.Left
                    ControlAbsTop = ControlAbsTop + Me.Parent.Parent.Top
                End If
            End If
            ' Left-aligns when it fits in the parent width, otherwise aligns the calendar's right
            ' edge with the control's. With width 300, Left 200, calendar 230 and control 100, 430
            ' does not fit, so Left = 200 - 230 + 100 = 70 plus the offset.
            If (Me.Left + Calendario.Width) < AnchoContenedor Then
                Calendario.Left = Me.Left + ParentAbs
            Else
                Calendario.Left = Me.Left - Calendario.Width + Me.Width + ParentAbs
            End If

            ' Opens below when it fits, otherwise above; if opening above would go past the top,
            ' it falls back to below.
            If (Me.Top + Calendario.Height) < AltoContenedor - 75 Then 'la barra de estado tambien resta altura a hora lo más facil sería 100
                Calendario.Top = Me.Top + Me.Height + ControlAbsTop
            Else
                Calendario.Top = Me.Top - Calendario.Height + ControlAbsTop
                If Calendario.Top < 0 Then
                    Calendario.Top = Me.Top + Me.Height + ControlAbsTop
                End If
            End If
            Calendario.Focus()

        End If
    End Sub

    Private Sub Calendario_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Calendario.DateSelected
        ' A calendar pick commits at once: it formats the date, hides the calendar and raises
        ' CambioFinalizado on a change.
        AntesDeCambio = T.Text
        T.Text = Format(Calendario.SelectionStart.Date, "dd/MM/yyyy")
        Calendario.Visible = False
        T.Focus()
        If T.Text <> AntesDeCambio Then
            RaiseEvent CambioFinalizado()
            AntesDeCambio = T.Text
        End If
    End Sub

    Private Sub Calendario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Calendario.LostFocus
        ' Keeps the calendar open when focus went to Button1, so the click that follows toggles it
        ' closed instead of hiding and reopening it.
        If Not Button1.Focused Then
            Calendario.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Handles Me.Leave, so it runs when focus leaves the whole control, not just T.
    ''' </summary>
    Private Sub T_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Leave
        CompruebaFecha()
        If T.Text <> AntesDeCambio Then
            RaiseEvent CambioFinalizado()
            AntesDeCambio = T.Text
        End If
    End Sub


    Sub CompruebaFecha()
        ' Empty text ends early: it stays blank or becomes today's date, with no LimitarAño or
        ' AñoMinimo applied.
        If T.Text = "" Then
            If Blanco Then
                T.Text = ""
            Else
                T.Text = Format(Now, "dd/MM/yyyy")
            End If
            Exit Sub
        End If

        Dim L As Integer = Len(T.Text)
        Dim Separador As String = ""
        Dim I As Integer
        Dim S1 As Integer
        Dim S2 As Integer
        Dim Dia As Integer
        Dim Mes As Integer
        Dim Año As Integer

        ' The first non-digit character (outside ASCII 48-57) becomes the separator; S1 and S2 are
        ' its first two positions.
        For I = 1 To L
            If Asc(Mid(T.Text, I, 1)) < 48 Or Asc(Mid(T.Text, I, 1)) > 57 Then
                Separador = Mid(T.Text, I, 1)
                Exit For
            End If
        Next
        If Separador <> "" Then S1 = InStr(T.Text, Separador)
        If S1 <> 0 Then S2 = InStr(S1 + 1, T.Text, Separador)

        If S1 = 0 Then 'sin separadores
            ' Without a separator, the length picks the layout. One or two digits give the day in
            ' the current month, e.g. "15"; "45" exceeds 31, so it becomes day 4 and month 5.
            ' Lengths 3, 4, 5, 6 and 8 read D MM, DD MM, D MM YY, DD MM YY and DD MM YYYY.
            If L < 3 Then
                Mes = Int(Format(Now, "MM"))
                Dia = Val(T.Text)
                If Dia > 31 Then
                    Dia = Val(Mid(T.Text, 1, 1))
                    Mes = Val(Mid(T.Text, 2, 1))
                End If
            Else
                If L = 3 Then
                    Dia = Val(Mid(T.Text, 1, 1))
                    Mes = Val(Mid(T.Text, 2, 2))
                End If
                If L = 4 Then
                    Dia = Val(Mid(T.Text, 1, 2))
                    Mes = Val(Mid(T.Text, 3, 2))
                End If
                If L = 5 Then
                    Dia = Val(Mid(T.Text, 1, 1))
                    Mes = Val(Mid(T.Text, 2, 2))
                    Año = Val(Mid(T.Text, 4, 2))
                    ' Uses the same two-digit pivot as below: in 2024, "10324" gives 01/03/2024
                    ' and "10399" gives 01/03/1999.
                    If Año > Now.Year Mod 100 Then Año = Año + 1900 Else Año = Año + 2000
                End If
                If L = 6 Then
                    Dia = Val(Mid(T.Text, 1, 2))
                    Mes = Val(Mid(T.Text, 3, 2))
                    Año = Val(Mid(T.Text, 5, 2))
                    ' Two-digit years up to this year's two digits are 20xx and the rest 19xx.
                    If Año > Now.Year Mod 100 Then
                        Año = Año + 1900
                    Else
                        Año = Año + 2000
                    End If
                End If
                If L = 8 Then
                    Dia = Val(Mid(T.Text, 1, 2))
                    Mes = Val(Mid(T.Text, 3, 2))
                    Año = Val(Mid(T.Text, 5, 4))
                End If
            End If
        End If

        ' With separators, the day is before S1, the month is between S1 and S2 (Val stops at the
        ' second separator), and the year is after S2. "5-3-24" gives 5, 3 and 24, which the pivot
        ' makes 2024. A 7-digit entry leaves the day at 0 and is rejected.
        If Dia = 0 And S1 <> 0 Then Dia = Val(Mid(T.Text, 1, S1 - 1))
        If Mes = 0 Then
            If S2 = 0 Then
                ' With a single separator the month is the remainder, e.g. "5/3" gives day 5,
                ' month 3 and the current year.
                Mes = Val(Mid(T.Text, S1 + 1, Len(T.Text) - S1))
            Else
                Mes = Val(Mid(T.Text, S1 + 1, S2 - S1))
            End If
        End If
        If S2 <> 0 Then
            Año = Val(Mid(T.Text, S2 + 1, Len(T.Text) - S2))
            If Año < 100 Then
                If Año > Now.Year Mod 100 Then
                    Año = Año + 1900
                Else
                    Año = Año + 2000
                End If
            End If
        End If

        If Año = 0 Then
            Año = Int(Format(Now, "yyyy"))
        End If

        ' The forced year wins over the typed one, and the minimum is applied afterwards, so a
        ' LimitarAño below AñoMinimo ends up as AñoMinimo.
        If LimitarAño <> 0 Then Año = LimitarAño
        If Año < AñoMinimo Then
            Año = AñoMinimo
        End If

        ' A third occurrence of the separator is rejected.
        If S2 <> 0 AndAlso (InStr(S2 + 1, T.Text, Separador) <> 0 And Separador <> "") Then
            MsgBox("No puede haber más de dos separadores de fecha")
            Corrige()
            T.Focus()
            CancelaSaltoEnter = 2
            Return
        End If

        ' Each failure shows a message, resets the text through Corrige, refocuses T and blocks
        ' the next Enter jumps, returning before the final reformat.
        If Dia > 31 Or Dia < 1 Then
            MsgBox("El día no puede ser " & Str(Dia))
            Corrige()
            T.Focus()
            CancelaSaltoEnter = 2
            Return
        End If
        If Mes > 12 Or Mes < 1 Then
            MsgBox("El mes no puede ser " & Str(Mes))
            Corrige()
            T.Focus()
            CancelaSaltoEnter = 2
            Return
        End If
        Dim Fecha As String = Format(Dia, "00") & "/" & Format(Mes, "00") & "/" & Año
        ' The range checks let through dates such as 31/04/2024; IsDate on the built string
        ' rejects them, parsing under the current culture.
        If Not IsDate(Fecha) Then
            MsgBox("La fecha '" & Fecha & "' Es errónea.")
            Corrige()
            T.Focus()
            CancelaSaltoEnter = 2
            Return
        End If

        ' Only a valid date reaches this line, where it is normalised to two-digit day and month,
        ' e.g. 5/3/2024 becomes 05/03/2024.
        T.Text = Format(CDate(Fecha), "dd/MM/yyyy")

    End Sub

    Private Sub Corrige()
        ' The fallback after a rejected entry: blank when allowed, otherwise today, with its year
        ' replaced by LimitarAño when one is set.
        If Blanco Then
            T.Text = ""
        Else
            If LimitarAño = 0 Then
                T.Text = Format(Now, "dd/MM/yyyy")
            Else
                T.Text = Format(Now.Day & "/" & Now.Month & "/" & LimitarAño, "dd/MM/yyyy")
            End If
        End If
    End Sub


    'LOCALES
    Private Sub T_KeyDown(sender As Object, e As KeyEventArgs) Handles T.KeyDown
        If e.KeyCode = Keys.Enter And Evento = Eventos.KeyDown Then

            CompruebaFecha()

            ' SendKeys TAB moves focus to the next control, which then fires Leave and its commit.
            If CancelaSaltoEnter = 0 Then SendKeys.Send("{TAB}") Else T.SelectAll()

            CancelaSaltoEnter -= 1
            If CancelaSaltoEnter < 0 Then CancelaSaltoEnter = 0

        End If
    End Sub
    Private Sub EventoTextChanged(sender As Object, e As EventArgs) Handles T.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub T_GotFocus(sender As Object, e As EventArgs) Handles T.GotFocus
        ' Selecting everything on focus lets typing replace the whole date.
        T.SelectAll()
    End Sub
    Private Sub T_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Swallowing the Enter character keeps it out of T. Other keys compare the text from
            ' before the keystroke and do not update AntesDeCambio, so CambioFinalizado can fire
            ' on each key while the text differs.
            e.Handled = True
        Else
            If AntesDeCambio <> Me.T.Text Then RaiseEvent CambioFinalizado()
        End If
    End Sub
    Private Sub T_KeyUp(sender As Object, e As KeyEventArgs) Handles T.KeyUp
        ' F4 opens or closes the calendar whatever Evento is set to.
        If e.KeyCode = Keys.Enter And Evento = Eventos.KeyUp Then

            CompruebaFecha()

            If CancelaSaltoEnter = 0 Then SendKeys.Send("{TAB}") Else T.SelectAll()

            CancelaSaltoEnter -= 1
            If CancelaSaltoEnter < 0 Then
                CancelaSaltoEnter = 0
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            PresentaCalendario()
        End If
    End Sub

    Private Sub T_OnPaste() Handles T.PasteAfter
        ' Raised on every paste, without comparing against AntesDeCambio.
        RaiseEvent CambioFinalizado()
    End Sub

    Public Enum Eventos
        ''' <summary>
        ''' Ninguno matches neither Enter handler, leaving Enter swallowed by T_KeyPress with no
        ''' other effect.
        ''' </summary>
        Ninguno = 0
        KeyUp = 1
        KeyDown = 2
    End Enum
End Class
