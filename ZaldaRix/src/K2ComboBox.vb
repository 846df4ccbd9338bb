' A ComboBox that opens its list on focus or on a click in its text area, closes it when a
' non-arrow key is typed, and can turn Enter into Tab so focus moves on. The Evento setting
' chooses whether Enter is acted on in KeyDown, in KeyUp or not at all.
Partial Public Class K2ComboBox


    ''' <summary>
    ''' KeyDown by default; Ninguno leaves Enter untouched.
    ''' </summary>
    Private Evento As Eventos = Eventos.KeyDown

    Public Enum Eventos
        Ninguno = 0
        KeyUp = 1
        KeyDown = 2
    End Enum

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        ' Registers with the designer container so the container disposes it.
        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        Me.Font = New Font("Arial", 12, FontStyle.Bold)
        ' Suggestions come from the list's own items.
        Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = AutoCompleteSource.ListItems

        InitializeComponent()
    End Sub

    Property _SaltoEnter As Eventos
        Set(value As Eventos)
            Evento = value
        End Set
        Get
            Return Evento
        End Get
    End Property

    Private Sub K2ComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        MyBase.DroppedDown = True
    End Sub

    Private Sub K2ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Evita que con las flechas se desvele
        If Not e.KeyCode = Keys.Down And Not e.KeyCode = Keys.Up Then
            MyBase.DroppedDown = False
        End If

        ' Se evita que reproduzca el sonido de pitido por el enter
        If e.KeyCode = Keys.Return And Evento = Eventos.KeyDown Then
            SendKeys.Send("{TAB}")
        End If

    End Sub


    Private Sub K2ComboBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Return And Evento = Eventos.KeyUp Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private BloqueaMouse As Boolean
    Private Sub K2ComboBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' A click in the rightmost 20 pixels is left to the default handling.
        If e.X < Me.Width - 20 Then MyBase.DroppedDown = True
    End Sub

End Class
