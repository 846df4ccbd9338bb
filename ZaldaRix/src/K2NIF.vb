''' <summary>
''' Wraps T with a label and three icons so that an identifier is checked as the user types and a
''' real change to its text is reported. Each TextChanged of T runs CompruebaNIF. CompruebaNIF keeps
''' only ASCII capitals and digits and picks a branch by the first character. It then compares the
''' last character with what FG.CIF or FG.NIF return, and sets the label and icon through
''' CambiaIcono. AntesDeCambio holds a snapshot taken on load, on focus and before each property
''' write; Leave, key presses and the setters compare T.Text with it to raise CambioFinalizado.
''' </summary>
Public Class K2NIF

    ''' <summary>
    ''' Raises CambioFinalizado only when the text differs from the snapshot taken at load, at focus
    ''' or at the start of the last property write.
    ''' </summary>
    Private Sub K2NIF_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        If AntesDeCambio <> T.Text Then RaiseEvent CambioFinalizado()

    End Sub

    Private Sub K2NIF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AntesDeCambio = T.Text
    End Sub

    ''' <summary>
    ''' No comparison with AntesDeCambio is made here, so CambioFinalizado fires after every paste,
    ''' even one that leaves the text as it was.
    ''' </summary>
    Private Sub T_OnPaste() Handles T.PasteAfter
        RaiseEvent CambioFinalizado()
    End Sub

    ''' <summary>
    ''' Validation runs before TextChange is re-raised, so handlers already see the updated label
    ''' and icon; the setters and CompruebaNIF reach this handler whenever their writes change
    ''' T.Text.
    ''' </summary>
    Private Sub T_TextChanged(sender As Object, e As EventArgs) Handles T.TextChanged
        CompruebaNIF()
        RaiseEvent TextChange(sender, e)
    End Sub

    Private Sub T_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T.KeyPress
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            'Vamos a controlar el ENTER de ciertas maneras
            '   SI es SALTO la propiedad no hacemos nada para que pueda usarse el enventualmente
            '   EN SU DEFECTO anulamos la pulsacion para que no haya ningun sonido
            e.Handled = True 'Anulamos el sonido que realiza el controlTextBox al pulsar enter
            Exit Sub
        End If

        ' KeyPress fires before the key is applied to T, so this compares the text left by earlier
        ' keys, not the character now being typed.
        If (AntesDeCambio <> T.Text) Then RaiseEvent CambioFinalizado()
    End Sub

    Private Sub T_GotFocus(sender As Object, e As EventArgs) Handles T.GotFocus
        ' Refreshing the snapshot here means Leave and KeyPress report only changes made since the
        ' control last gained focus or was written.
        AntesDeCambio = T.Text
        If AutoSelecciona Then T.SelectAll()

    End Sub

    Private Sub T_KeyUp(sender As Object, e As KeyEventArgs) Handles T.KeyUp
        ' Every released key except Enter and Tab passes T, its key value and the current
        ' separator to FG.FormartoNIF.
        If (e.KeyCode <> Keys.Enter) And (e.KeyCode <> Keys.Tab) Then FG.FormartoNIF(CType(sender, TextBox), e.KeyValue, Separador)

    End Sub

    Private Sub T_LostFocus(sender As Object, e As EventArgs) Handles T.LostFocus
        ' The sender passed on is T, not this control.
        RaiseEvent LostFocus(sender, e)
    End Sub

#Region "DECLARACIONES PUBLICAS"
    Public Enum TiposIcono
        Azul_Interrogacion = 0
        Rojo_Exclamacion
        Verde_Confirmacion
    End Enum
    Public Enum TiposSeparador
        Guión = 0
        Espacio
    End Enum
    Public Enum Eventos
        Ninguno = 0
        KeyUp = 1
        KeyDown = 2
    End Enum

    Public Event TextChange As TextChangeEventHandler
    Public Event CambioFinalizado As CambioFinalizadoEventHandler
    Public Event LostFocus As LostFocusEventHandler

#End Region

#Region "PROPIEDADES"
    Public Property _MostrarComentarios() As Boolean
        Get
            Return Label1.Visible

        End Get
        Set(ByVal value As Boolean)
            Label1.Visible = value
            If value Then
                ' Showing the label widens the control to 512 pixels; hiding it shrinks the
                ' control to 110.
                Me.Width = 512

            Else
                Me.Width = 110

            End If

        End Set

    End Property
    Public Property _SeparadorEntreNumerosyLetra() As TiposSeparador
        Get

            ' Only the string "-" reads back as Guión, and any other stored separator reads as
            ' Espacio. Writing any value other than Guión stores a space.
            If Separador = "-" Then
                Return TiposSeparador.Guión

            Else
                Return TiposSeparador.Espacio

            End If

        End Get
        Set(ByVal Valor As TiposSeparador)
            Select Case Valor
                Case TiposSeparador.Guión
                    Separador = "-"

                Case Else
                    Separador = " "

            End Select


        End Set

    End Property
    <System.ComponentModel.Description("Permite al usuario usar la tecla enter como tabulador.")>
    Public Property _SaltoEnter() As Eventos
        Get
            ' CType between enums converts by underlying number, so Ninguno 0, KeyUp 1 and KeyDown
            ' 2 map to the K2TextBox.Eventos members that have the same values.
            Return CType(T._8__SaltoEnter, Eventos)

        End Get
        Set(ByVal value As Eventos)
            T._8__SaltoEnter = CType(value, K2TextBox.Eventos)

        End Set

    End Property
    Public Property _AutoSelecciona() As Boolean
        Get
            Return AutoSelecciona

        End Get
        Set(ByVal value As Boolean)
            AutoSelecciona = value

        End Set

    End Property
    Public Overrides Property Text() As String
        Get
            Return T.Text

        End Get
        Set(valor As String)
            AntesDeCambio = T.Text
            T.Text = valor
            ' Formatting runs before the comparison, so a change made only by FG.FormartoNIF also
            ' raises CambioFinalizado. Key value 0 is passed, and CompruebaNIF runs again so the
            ' label reflects the formatted text.
            FG.FormartoNIF(T, 0, Separador)
            CompruebaNIF()

            If (AntesDeCambio <> T.Text) Then RaiseEvent CambioFinalizado()

        End Set
    End Property

    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("Propiedad para enlanzar con la base de datos.")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property TextDataBindings() As String
        Get
            Return T.Text

        End Get
        Set(ByVal value As String)
            AntesDeCambio = T.Text
            ' Unlike Text, this setter does not call FG.FormartoNIF, so bound values are stored as
            ' given. Validation still runs through T's TextChanged.
            T.Text = value
            If (AntesDeCambio <> T.Text) Then RaiseEvent CambioFinalizado()

        End Set

    End Property
    Public Property SQL() As String
        Get
            ' The value is wrapped in single quotes, with each quote inside it doubled. The setter
            ' removes at most one leading and one trailing quote and undoes the doubling:
            ' "'B1234'" becomes "B1234".
            Return SQLText(T.Text)

        End Get
        Set(valor As String)
            If valor <> "" Then
                If Mid(valor, 1, 1) = "'" Then valor = Mid(valor, 2)
                ' The empty check covers a lone quote: "'" becomes "" after the first strip, and
                ' Mid with a start of 0 would throw.
                If valor <> "" AndAlso Mid(valor, (valor.Length), 1) = "'" Then valor = Mid(valor, 1, (valor.Length - 1))
                valor = Replace(valor, "''", "'")
            End If

            AntesDeCambio = T.Text
            T.Text = valor
            If (AntesDeCambio <> T.Text) Then RaiseEvent CambioFinalizado()

        End Set

    End Property
    Public Property BorderStyle() As BorderStyle
        Get
            Return T.BorderStyle

        End Get
        Set(valor As BorderStyle)
            T.BorderStyle = valor

        End Set

    End Property
    Public Property BackColorTextBox() As Color
        Get
            Return T.BackColor

        End Get
        Set(valor As Color)
            T.BackColor = valor

        End Set

    End Property
    Public Property ForeColorTextBox() As Color
        Get
            Return T.ForeColor

        End Get
        Set(valor As Color)
            T.ForeColor = valor

        End Set

    End Property
#End Region

#Region "DECLARACIONES PRIVADAS"
    ''' <summary>
    ''' Icon shown when there is no usable text or when the first character matches no branch.
    ''' </summary>
    Private IconoSinTexto As TiposIcono = TiposIcono.Azul_Interrogacion
    Private MostrarDetalles As Boolean = True
    Private Separador As String = "-"
    Private P As Integer
    Private AutoSelecciona As Boolean = True
    ''' <summary>
    ''' Refreshed only on load, on focus and at the start of each setter; raising CambioFinalizado
    ''' leaves it unchanged.
    ''' </summary>
    Private AntesDeCambio As String

#End Region

#Region "PROCEDIMIENTOS PUBLICOS"
    Public Sub CambiaIcono(ByVal I As TiposIcono)
        ' All three icons are hidden first, so each enum value leaves exactly one visible. A value
        ' outside the enum leaves none visible and keeps the label colour.
        Azul.Visible = False
        Rojo.Visible = False
        Verde.Visible = False

        Select Case I
            Case TiposIcono.Azul_Interrogacion
                Azul.Visible = True
                Label1.ForeColor = Color.Black

            Case TiposIcono.Rojo_Exclamacion
                Rojo.Visible = True
                Label1.ForeColor = Color.Red

            Case TiposIcono.Verde_Confirmacion
                Verde.Visible = True
                Label1.ForeColor = Color.Green

        End Select
    End Sub

#End Region

#Region "PROCEDIMIENTOS PRIVADOS"

    Private Sub CompruebaNIF()
        Dim Letra As String
        Dim NUM As String
        If T.Text = "" Then
            Label1.Text = "Teclee CIF o NIF"
            CambiaIcono(IconoSinTexto)
            Exit Sub

        End If

        ' Copiamos NIF sin espacios y en mayusculas
        Dim SoloNIF As String = ""
        Dim NIF As String = UCase(T.Text)
        Dim U As Integer = Len(NIF)
        Dim V As String
        Dim W As Integer

        ' Codes 65–90 and 48–57 are A–Z and 0–9, so separators, spaces and accented capitals from
        ' UCase are dropped; "b-1234 567x" gives "B1234567X".
        For P As Integer = 1 To U
            V = Mid(NIF, P, 1)
            W = Asc(V)

            If (W >= 65 And W <= 90) Or (W >= 48 And W <= 57) Then
                SoloNIF = SoloNIF + V
            End If

        Next

        If SoloNIF = "" Then
            Label1.Text = "Teclee CIF o NIF"
            CambiaIcono(IconoSinTexto)
            ' Clearing T fires TextChanged again, and that nested call stops at the empty-text
            ' check above.
            T.Text = ""
            Exit Sub

        End If

        Letra = Mid(SoloNIF, 1, 1)               ' Obtiene la letra del (NIE/CIF/NIF)
        NUM = Mid(SoloNIF, Len(SoloNIF), 1)      ' Obtiene el numero de comprobacion del (NIE/CIF/NIF)

        ' Binary InStr on the first character picks the branch. For "B1234567X", FG.CIF gets
        ' "B1234567" and its trimmed result must equal "X"; FG.TipoCIF gets "B" for the label.
        If InStr("ABCDEFGHPQSKLM", Mid(Letra, 1, 1), 0) <> 0 Then
            If Trim(FG.CIF(Mid(SoloNIF, 1, (Len(SoloNIF) - 1)))) = NUM Then
                Label1.Text = "CIF Válido. (" & FG.TipoCIF(Mid(SoloNIF, 1, 1)) & ")"
                CambiaIcono(TiposIcono.Verde_Confirmacion)

            Else
                Label1.Text = "CIF o NIF No válido."
                CambiaIcono(TiposIcono.Rojo_Exclamacion)

            End If

            Exit Sub

        End If

        If InStr("X", Mid(Letra, 1, 1), 0) <> 0 Then
            If Mid(Letra, 1, 1) = "X" Then
                ' Mid from position 2 with length Len-1 runs to the end, so the last character is
                ' included. Val stops at the first non-digit, so "X1234567L" yields 1234567, and
                ' FG.NIF("1234567") is compared with "L".
                If FG.NIF(CStr(Val(Mid(SoloNIF, 2, (Len(SoloNIF) - 1))))) = NUM Then
                    Label1.Text = "NIE Válido. (Extranjeros)"
                    CambiaIcono(TiposIcono.Verde_Confirmacion)

                Else
                    Label1.Text = "CIF o NIF No válido."
                    CambiaIcono(TiposIcono.Rojo_Exclamacion)

                End If

                Exit Sub

            End If

        End If

        If InStr("1234567890", Mid(Letra, 1, 1), 0) <> 0 Then
            ' For "00123456Z", Mid gives "00123456", and Val with CStr turns it into "123456";
            ' FG.NIF of that must equal "Z". An empty prefix becomes "0".
            If FG.NIF(CStr(Val(Mid(SoloNIF, 1, (Len(SoloNIF) - 1))))) = NUM Then
                Label1.Text = "NIF Válido. (Personas físicas)"
                CambiaIcono(TiposIcono.Verde_Confirmacion)

            Else
                Label1.Text = "CIF o NIF No válido."
                CambiaIcono(TiposIcono.Rojo_Exclamacion)

            End If

            Exit Sub

        End If

        ' First characters not listed in the branches above, such as Y or Z, end here with the
        ' no-text icon rather than the red one.
        If InStr("ABCDEFGHPQSKLMX1234567890", Mid(Letra, 1, 1), 0) = 0 Then
            Label1.Text = "CIF o NIF No válido. (No se reconoce el formato)"
            CambiaIcono(IconoSinTexto)
            Exit Sub
        End If

        CambiaIcono(TiposIcono.Verde_Confirmacion)

    End Sub

#End Region

#Region "DELEGADOS"
    Public Delegate Sub TextChangeEventHandler(sender As Object, e As EventArgs)
    ''' <summary>
    ''' CambioFinalizado carries no arguments, so handlers read the value back through Text or SQL.
    ''' </summary>
    Public Delegate Sub CambioFinalizadoEventHandler()
    Public Delegate Sub LostFocusEventHandler(sender As Object, e As EventArgs)

#End Region


End Class
