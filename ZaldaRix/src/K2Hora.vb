' A time-of-day text box that keeps its text in the form HH:mm:ss and raises CambioFinalizado when
' the value differs from a snapshot held in AntesDeCambio. Entering the box takes the snapshot and
' turns on setter events. Typing, pasting, leaving and the value setters then compare against that
' snapshot. Comprueba is the single normalizer: the value getters, the setters and Leave call it
' before reading or publishing the text. Hora, Minutos and Segundos read fixed positions of that
' normalized text.
Partial Public Class K2Hora

    Public Delegate Sub CambioFinalizadoEventHandler()
    Public Event CambioFinalizado As CambioFinalizadoEventHandler

    Public Delegate Sub OnPasteEventHandler()
    Public Event OnPaste As OnPasteEventHandler

    Private Const WM_PASTE As Integer = &H302


    ''' <summary>
    ''' The base call runs first, so the pasted text is already in the box when the events fire.
    ''' Pasting skips the KeyPress filter.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = WM_PASTE Then
            RaiseEvent OnPaste()
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    Enum Eventos
        Ninguno
        KeyUp
        KeyDown
    End Enum
    ''' <summary>
    ''' Selects whether Enter moves focus on key down, on key up, or (Ninguno) not at all.
    ''' </summary>
    Private Evento As Eventos = Eventos.KeyDown
    Public Property _SaltoEnter As Eventos
        Get
            Return Evento
        End Get
        Set(ByVal value As Eventos)
            Evento = value
        End Set
    End Property


    ''' <summary>
    ''' Text at the last point a change was reported, or when the box was entered; every change
    ''' check compares against it.
    ''' </summary>
    Private AntesDeCambio As String
    ''' <summary>
    ''' Starts True, so the Text and TextDataBindings setters raise no event until the box has been
    ''' entered once. The SQL and Valor setters ignore it.
    ''' </summary>
    Private BloqueaEvento As Boolean = True
    Private Key As Integer
    <System.ComponentModel.Description("Permite o evita que este campo quede en blanco.")> _
    Public Property _PermitirNull() As Boolean
        Get
            Return Blanco
        End Get
        Set(ByVal value As Boolean)
            Blanco = value
        End Set
    End Property

    ''' <summary>
    ''' When True, an empty box stays empty and reads as DBNull or "Null". When False, Comprueba
    ''' fills an empty box with the current time.
    ''' </summary>
    Private Blanco As Boolean

#Region " Funciones Comunes "
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            AntesDeCambio = MyBase.Text
            MyBase.Text = value
            Comprueba()
            If MyBase.Text <> AntesDeCambio And Not BloqueaEvento Then
                AntesDeCambio = MyBase.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

#End Region

#Region " Funciones & Propiedades 'Valor' "

    <System.ComponentModel.Description("Propiedad para enlanzar con la base de datos."), System.ComponentModel.Bindable(True)> _
      Public Property TextDataBindings() As Object
        Get
            ' A blank box that allows blanks binds as DBNull; any other text is normalized before
            ' it is returned.
            If Blanco And MyBase.Text = "" Then
                Return DBNull.Value
            End If

            Comprueba()

            Return FG.SoloNumeros(MyBase.Text)
        End Get
        Set(ByVal value As Object)
            AntesDeCambio = MyBase.Text
            If value Is DBNull.Value Then
                MyBase.Text = ""
            Else
                ' Numbers are zero-padded to six digits so Comprueba reads them as HHmmss, e.g.
                ' 143005 gives "14:30:05".
                MyBase.Text = Format(value, "000000")
                Comprueba()
            End If
            If MyBase.Text <> AntesDeCambio And Not BloqueaEvento Then
                AntesDeCambio = MyBase.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    Public Property SQL() As String
        Get
            If Blanco And MyBase.Text = "" Then
                Return "Null"
            End If

            Comprueba()

            Return FG.SoloNumeros(MyBase.Text)

        End Get
        Set(ByVal value As String)
            AntesDeCambio = MyBase.Text

            If CObj(value) Is DBNull.Value Then
                MyBase.Text = ""
            Else
                MyBase.Text = Format(value, "00:00:00")
                Comprueba()
            End If
            If MyBase.Text <> AntesDeCambio Then
                AntesDeCambio = MyBase.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    Public Property Valor() As Object
        Get
            If Blanco And MyBase.Text = "" Then
                Return DBNull.Value
            End If

            Comprueba()

            ' Val turns the digit string into a number, so leading zeros are lost.
            Return Val(FG.SoloNumeros(MyBase.Text))
        End Get
        Set(ByVal value As Object)
            AntesDeCambio = MyBase.Text
            If value Is DBNull.Value Then
                MyBase.Text = ""
            Else
                ' A date keeps only its time, e.g. 14:05:09 becomes "140509" and then "14:05:09".
                ' A number such as 930 is padded to "000930" and becomes "00:09:30".
                If IsDate(value) Then
                    MyBase.Text = Format(value, "HHmmss")
                Else
                    MyBase.Text = Format(value, "000000")
                End If
                Comprueba()
            End If
            If MyBase.Text <> AntesDeCambio Then
                AntesDeCambio = MyBase.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
#End Region

#Region " Funciones y Propiedades 'Hora, Minutos y Segundos' "

    Public ReadOnly Property Hora() As Integer
        Get
            ' Relies on the normalized HH:mm:ss layout and does not call Comprueba itself. A blank
            ' box reads as 0.
            Return Val(Mid(MyBase.Text, 1, 2))
        End Get
    End Property
    Public ReadOnly Property Minutos() As Integer
        Get
            Return Val(Mid(MyBase.Text, 4, 2))
        End Get
    End Property
    Public ReadOnly Property Segundos() As Integer
        Get
            Return Val(Mid(MyBase.Text, 7, 2))
        End Get
    End Property

#End Region

    Public Function SQLFecha(ByVal Fecha As Date) As String
        ' Joins the date part, a space and the normalized time, then wraps it all in single
        ' quotes. A blank box that allows blanks gives only the date part.
        Comprueba()
        Return "'" & Format(Fecha, "dd/MM/yyyy ") & MyBase.Text & "'"
    End Function

    Public Function ValorFecha(ByVal Fecha As Date) As Date
        Comprueba()
        ' The day of Fecha with the time of the box; a blank box gives midnight.
        Return Fecha.Date.AddHours(Hora).AddMinutes(Minutos).AddSeconds(Segundos)
    End Function
    ''' <summary>
    ''' Parses the text as h:m:s, h:m or bare digits, resets any out-of-range field to 0, and
    ''' rewrites the text as HH:mm:ss.
    ''' </summary>
    Private Sub Comprueba()
        Dim Hora As Integer
        Dim Minutos As Integer
        Dim Segundos As Integer

        Dim Valor As String
        Dim Primera As Integer
        Dim Segunda As Integer

        ' The one case left alone is an empty box that allows blanks.
        If Not (Blanco And MyBase.Text = "") Then
            If Not Blanco And MyBase.Text = "" Then
                Hora = Now.Hour
                Minutos = Now.Minute
                Segundos = Now.Second
            Else
                Valor = MyBase.Text
                Primera = InStr(Valor, ":")
                If Primera Then
                    Segunda = InStr(Primera + 1, Valor, ":")
                End If

                ' For "9:5:7", Primera is 2 and Segunda is 4, giving 09:05:07. The minutes slice
                ' includes the second colon, which Val stops at.
                If Primera <> 0 And Segunda <> 0 Then
                    Hora = Val(Mid(Valor, 1, Primera - 1))
                    Minutos = Val(Mid(Valor, Primera + 1, Segunda - Primera))
                    Segundos = Val(Mid(Valor, Segunda + 1))
                ElseIf Primera Then
                    Hora = Val(Mid(Valor, 1, Primera - 1))
                    Minutos = Val(Mid(Valor, Primera + 1))
                    Segundos = 0
                Else
                    ' Bare digits: one or two are hours, four are HHmm ("1234" gives 12:34:00),
                    ' and six are HHmmss. Any other length clears the box if blanks are allowed,
                    ' or else gives 00:00:00.
                    Select Case Len(Valor)
                        Case 1
                            Hora = Val(Valor)
                            Minutos = 0
                            Segundos = 0
                        Case 2
                            Hora = Val(Valor)
                            Minutos = 0
                            Segundos = 0
                        Case 4
                            Hora = Val(Mid(Valor, 1, 2))
                            Minutos = Val(Mid(Valor, 3))
                            Segundos = 0
                        Case 6
                            Hora = Val(Mid(Valor, 1, 2))
                            Minutos = Val(Mid(Valor, 3, 2))
                            Segundos = Val(Mid(Valor, 5))
                        Case Else
                            If Blanco Then
                                MyBase.Text = ""
                                Exit Sub
                            Else
                                Hora = 0
                                Minutos = 0
                                Segundos = 0
                            End If
                    End Select
                End If
            End If

            ' Out-of-range parts are reset to 0 rather than carried over, so "7:75" becomes
            ' 07:00:00.
            If Hora > 23 Then Hora = 0
            If Minutos > 59 Then Minutos = 0
            If Segundos > 59 Then Segundos = 0

            MyBase.Text = Format(Hora, "00") & ":" & Format(Minutos, "00") & ":" & Format(Segundos, "00")
        End If
    End Sub


    Private Sub K2Hora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        MyBase.SelectAll()
    End Sub
    Private Sub K2Hora_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        ' The snapshot was taken on Enter, so one event is raised for the whole edit when the
        ' normalized text differs.
        Comprueba()
        If AntesDeCambio <> MyBase.Text Then
            AntesDeCambio = MyBase.Text
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    Private Sub K2Hora_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        AntesDeCambio = MyBase.Text
        ' From here on, the Text and TextDataBindings setters may raise CambioFinalizado.
        BloqueaEvento = False
    End Sub


    Private Sub K2Hora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Key = Asc(e.KeyChar)

        ' Enter is swallowed unless AcceptsReturn; focus movement is handled in KeyDown and KeyUp
        ' instead.
        If Not MyBase.AcceptsReturn And Key = 13 Then
            e.Handled = True
        ElseIf Not (Key >= 48 And Key <= 57 Or Key = 8 Or Key = 58) Then
            e.Handled = True
        ElseIf AntesDeCambio <> MyBase.Text Then
            RaiseEvent CambioFinalizado()
        End If

    End Sub

    Private Sub K2Hora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Sending TAB moves focus to the next control, and leaving the box then runs the Leave
        ' check.
        If e.KeyCode = System.Windows.Forms.Keys.Enter And Evento = Eventos.KeyDown Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub K2Hora_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Enter And Evento = Eventos.KeyUp Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

End Class
