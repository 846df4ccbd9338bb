' Declares the settings and value accessors of K2TextBox: a data-type preset that fills in the
' numeric options, the flags that the key and format handlers read, and several views of the same
' text for SQL, data binding and plain numbers. Each path that changes the text compares it with
' the AntesDeCambio snapshot. It raises CambioFinalizado only when the two differ, then moves the
' snapshot forward. The six numbered numeric setters take effect only while Manual1 is True, which
' the preset setter arranges, so those options follow the preset unless it is MANUAL. WndProc
' wraps clipboard copy and paste with before and after events.
Imports System.ComponentModel
Partial Public Class K2TextBox
    Inherits System.Windows.Forms.TextBox

    Private Numerico As Boolean = False
    Private Separador As Boolean = True
    Private Decimales As Integer = 2
    Private CeroIzquierda As Boolean = False
    Private CeroDerecha As Boolean = True
    Private Redondeo As TiposRedondeo = TiposRedondeo.Baja
    Private SinEspacios As Boolean = False
    Private Evento As Eventos = Eventos.KeyDown
    Private TipoDatos As TiposDatos
    ''' <summary>
    ''' Gate for the numbered numeric setters. It is False by default, so they ignore assignments
    ''' until the preset setter opens it or MANUAL is chosen.
    ''' </summary>
    Private Manual1 As Boolean
    Private AutoSelecciona As Boolean = True
    Private Bloquea1 As Boolean = False
    ''' <summary>
    ''' Text last reported through CambioFinalizado. Setters and handlers compare against it so the
    ''' event fires only when the text really differs.
    ''' </summary>
    Dim AntesDeCambio As String
    ''' <summary>
    ''' Scratch state used by the quote-scanning loops of the SQL getter and setter.
    ''' </summary>
    Private Temp As String
    Private N0, N1, N2 As Integer
    ''' <summary>
    ''' Starts True, so the Text override stays silent until the control is first entered. Until
    ''' then the explicit checks in SQL, TextDataBindings and Valor do the reporting.
    ''' </summary>
    Private BloqueaEvento As Boolean = True
    ''' <summary>
    ''' Scratch values of the KeyPress handler. N is also the leading-minus flag inside CreaFormato,
    ''' reached there as Me.N because a local N hides it.
    ''' </summary>
    Dim Key As Integer
    Dim TextoBase As String
    Dim N As Integer
    Public Event CambioFinalizado()

#Region "CopiarPegar"
    Public Event PasteBefore()
    Public Event PasteAfter()
    Public Event CopyBefore()
    Public Event CopyAfter()

    ''' <summary>
    ''' Windows clipboard message codes for copy and paste, compared against m.Msg.
    ''' </summary>
    Const WM_COPY As Integer = 769
    Const WM_PASTE As Integer = 770

    ''' <summary>
    ''' Raises the Before event, lets the base TextBox perform the copy or paste, then raises the
    ''' After event. For paste it also compares the new text with the snapshot and reports a change
    ''' through CambioFinalizado.
    ''' </summary>
    Protected Overloads Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = WM_COPY Then

            RaiseEvent CopyBefore()
        ElseIf m.Msg = WM_PASTE Then

            RaiseEvent PasteBefore()
        End If

        MyBase.WndProc(m)

        If m.Msg = WM_COPY Then

            RaiseEvent CopyAfter()
        ElseIf m.Msg = WM_PASTE Then

            RaiseEvent PasteAfter()
            If Not Me.Text = AntesDeCambio Then
                AntesDeCambio = Me.Text
                RaiseEvent CambioFinalizado()
            End If
        End If
    End Sub
#End Region

#Region "Propiedades"
    Public Enum TiposRedondeo As Byte
        Alza = 0
        Aproximacion = 1
        Baja = 2
    End Enum

    Public Enum TiposDatos
        TEXTO = 0
        ENTERO = 1
        MONEDA = 2
        _1_Decimal = 3
        _2_Decimal = 4
        _3_Decimal = 5
        MANUAL = 6
    End Enum

    Public Enum Eventos
        Ninguno = 0
        KeyUp = 1
        KeyDown = 2
    End Enum

    ''' <summary>
    ''' A preset opens Manual1 so the guarded setters below accept its values, then closes it again;
    ''' only MANUAL leaves it open. TEXTO turns numeric mode off and aligns left. The numeric
    ''' presets all truncate extra decimals (Baja) and differ only in decimal count and trailing
    ''' zeros. MONEDA is the only one that pads to two decimals.
    ''' </summary>
    Public Property _0__TipoDatos() As TiposDatos
        Get
            Return TipoDatos
        End Get
        Set(ByVal value As TiposDatos)
            TipoDatos = value
            Manual1 = True
            Select Case value
                Case TiposDatos.TEXTO
                    _1__Numerico = False
                    Me.TextAlign = HorizontalAlignment.Left
                    Manual1 = False
                Case TiposDatos.ENTERO
                    _1__Numerico = True
                    _2__SeparadorMillar = True
                    _3__Decimales = 0
                    _4__Redondeo = TiposRedondeo.Baja
                    _5__CerosDerecha = False
                    _6__CerosIzquierda = False
                    Manual1 = False
                Case TiposDatos.MONEDA
                    _1__Numerico = True
                    _2__SeparadorMillar = True
                    _3__Decimales = 2
                    _4__Redondeo = TiposRedondeo.Baja
                    _5__CerosDerecha = True
                    _6__CerosIzquierda = False
                    Manual1 = False
                Case TiposDatos._1_Decimal
                    _1__Numerico = True
                    _2__SeparadorMillar = True
                    _3__Decimales = 1
                    _4__Redondeo = TiposRedondeo.Baja
                    _5__CerosDerecha = False
                    _6__CerosIzquierda = False
                    Manual1 = False
                Case TiposDatos._2_Decimal
                    _1__Numerico = True
                    _2__SeparadorMillar = True
                    _3__Decimales = 2
                    _4__Redondeo = TiposRedondeo.Baja
                    _5__CerosDerecha = False
                    _6__CerosIzquierda = False
                    Manual1 = False
                Case TiposDatos._3_Decimal
                    _1__Numerico = True
                    _2__SeparadorMillar = True
                    _3__Decimales = 3
                    _4__Redondeo = TiposRedondeo.Baja
                    _5__CerosDerecha = False
                    _6__CerosIzquierda = False
                    Manual1 = False
                Case TiposDatos.MANUAL
                    Manual1 = True
            End Select
        End Set
    End Property

    <DescriptionAttribute("Limitar al usuario a introducir solo un valor numerico.")> _
    Public Property _1__Numerico() As Boolean
        Get
            Return Numerico
        End Get
        Set(ByVal value As Boolean)
            ' Outside MANUAL mode or an active preset, the assignment is dropped silently. The
            ' same guard repeats in the next five setters.
            If Manual1 = False Then Exit Property
            Numerico = value
            ' Turning numeric mode on moves left-aligned text to the right; turning it off leaves
            ' the alignment as it is.
            If Numerico And Me.TextAlign = HorizontalAlignment.Left Then Me.TextAlign = HorizontalAlignment.Right
        End Set
    End Property

    Public Property _2__SeparadorMillar() As Boolean
        Get
            Return Separador
        End Get
        Set(ByVal value As Boolean)
            If Manual1 = False Then Exit Property
            Separador = value
        End Set
    End Property

    <DescriptionAttribute("Limite de decimales que se mostrara y que se permitira al usurio." & vbNewLine & "Debe de estar habilitada la propiedad 'Numerico' para que esta propiedad tenga efecto.")>
    Public Property _3__Decimales() As Integer
        Get
            Return Decimales
        End Get
        Set(ByVal value As Integer)
            If Manual1 = False Then Exit Property
            Decimales = value
        End Set
    End Property

    <DescriptionAttribute("Redondeo si el valor introducido contiene mas decimales que los permitidos." & vbNewLine & "Se remienda al ALZA para igualar el redondeo con otros controles conectados al mismo campo." & vbNewLine & "Debe de estar habilitada la propiedad 'Numerico' para que esta propiedad tenga efecto.")>
    Public Property _4__Redondeo() As TiposRedondeo
        Get
            Return Redondeo
        End Get
        Set(ByVal value As TiposRedondeo)
            If Manual1 = False Then Exit Property
            Redondeo = value
        End Set
    End Property

    <DescriptionAttribute("Mostrar ceros a la derecha hasta complerar el limite de decimales." & vbNewLine & "Emplo: Valores de moneda donde 12,3 € se mostraria 13,30 €." & vbNewLine & "Debe de estar habilitada la propiedad 'Numerico' para que esta propiedad tenga efecto.")>
    Public Property _5__CerosDerecha() As Boolean
        Get
            Return CeroDerecha
        End Get
        Set(ByVal value As Boolean)
            If Manual1 = False Then Exit Property
            CeroDerecha = value
        End Set
    End Property

    <DescriptionAttribute("Permitir introducir valores numericos donde existan ceros a la derecha." & vbNewLine & "Emplo: Numeros de Codigos Postales." & vbNewLine & "Debe de estar habilitada la propiedad 'Numerico' para que esta propiedad tenga efecto.")>
    Public Property _6__CerosIzquierda() As Boolean
        Get
            Return CeroIzquierda
        End Get
        Set(ByVal value As Boolean)
            If Manual1 = False Then Exit Property
            CeroIzquierda = value
        End Set
    End Property

    <DescriptionAttribute("Evita que el usuario pueda introducir espacios antes o despues del texto. Esta opcion solo es aplicable si no esta establecida la propiedad numerico en true.")>
    Public Property _7__EliminarEspacios As Boolean
        Get
            Return SinEspacios
        End Get
        Set(value As Boolean)
            SinEspacios = value
        End Set
    End Property

    Public Property _8__SaltoEnter As Eventos
        Get
            Return Evento
        End Get
        Set(value As Eventos)
            Evento = value
        End Set
    End Property

    Public Property _9__AutoSelecciona As Boolean
        Get
            Return AutoSelecciona
        End Get
        Set(value As Boolean)
            AutoSelecciona = value
        End Set
    End Property

    <[ReadOnly](True)> Public Property SQL() As String
        Get
            ' In numeric mode the digits kept by SoloNumeros are converted with CDbl and rendered
            ' with Str. Str writes a period as decimal separator and a leading space for
            ' non-negative values. An empty result gives "0".
            If Numerico Then
                If SoloNumeros(Text) = "" Then
                    Return "0"
                Else
                    Return Str(CDbl(SoloNumeros(Text)))
                End If
            Else
                ' Text mode doubles each apostrophe and wraps the result in quotes. Example: for
                ' O'Neil the quote is found at 2, Temp becomes O''Neil, and the search resumes at
                ' 4, past both copies. The getter returns 'O''Neil'.
                Temp = Text
                N0 = 1
TRAS1:
                N1 = InStr(N0, Temp, "'")
                If N1 Then
                    Temp = Mid(Temp, 1, N1) & Mid(Temp, N1)
                    N0 = N1 + 2
                    GoTo TRAS1
                End If
                Return "'" & Temp & "'"
            End If
        End Get
        Set(ByVal value As String)
            ' Reverses the doubling. When the quote at N1 is immediately followed by another at
            ' N2, the second is removed and the scan resumes just after the kept one. The loop
            ' ends at the first quote that is not doubled, or when none is left, and surrounding
            ' quotes are kept.
            Temp = value
            N0 = 1
TRAS1:
            N1 = InStr(N0, Temp, "'")
            N2 = InStr(N1 + 1, Temp, "'")
            ' Comparison binds tighter than And, so this is N1 And (N2 = N1 + 1). It is nonzero
            ' only when a quote was found and the next character is also a quote.
            If N1 And N2 = N1 + 1 Then
                Temp = Mid(Temp, 1, N1) & Mid(Temp, N2 + 1)
                N0 = N1 + 1
                GoTo TRAS1
            End If
            ' The Text override may be silent here, so the change is checked and reported below.
            ' Numeric text is fully formatted first so the event sees the final value.
            AntesDeCambio = Text
            Text = Temp
            If Numerico Then CreaFormato(True)
            If Not Me.Text = AntesDeCambio Then
                AntesDeCambio = Me.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    <Bindable(True),
    Description("Propiedad para enlanzar con la base de datos.")>
    Public Property TextDataBindings() As Object
        Get
            ' Bound sources get a Double in numeric mode, a boxed 0 when no digits remain, and the
            ' raw text otherwise.
            If Numerico Then
                If SoloNumeros(Text) = "" Then
                    Return 0
                Else
                    Return CDbl(SoloNumeros(Text))
                End If
            Else
                Return Text
            End If
        End Get
        Set(ByVal value As Object)
            ' A database null leaves the current text untouched instead of clearing it.
            If value Is DBNull.Value Then Exit Property
            AntesDeCambio = Text
            Text = value
            If Numerico Then CreaFormato(True)
            If AntesDeCambio <> Text Then
                AntesDeCambio = Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through SoloNumeros whether or not numeric mode is on.
    ''' </summary>
    <[ReadOnly](True)> Public Overloads Property Valor() As Double
        Get
            If SoloNumeros(Text) = "" Then
                Return 0
            Else
                Return CDbl(SoloNumeros(Text))
            End If
        End Get
        Set(ByVal value As Double)
            AntesDeCambio = Text
            ' The Double becomes text using the current culture. It always goes through final
            ' formatting, even with numeric mode off, and the caret then moves to the end.
            Text = value
            CreaFormato(True)
            SelectionStart = Len(Text)
            If AntesDeCambio <> Text Then
                AntesDeCambio = Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The snapshot is taken before the base assignment so the check compares old and new text. The
    ''' event is raised only once BloqueaEvento has been cleared by the first Enter.
    ''' </summary>
    Public Overrides Property Text As System.String
        Get
            Return MyBase.Text
        End Get
        Set(value As System.String)
            AntesDeCambio = Text
            MyBase.Text = value
            If Text <> AntesDeCambio And Not BloqueaEvento Then
                AntesDeCambio = Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
#End Region


End Class
