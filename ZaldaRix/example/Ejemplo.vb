Imports ZaldaRix

Module Programa
    ''' <summary>
    ''' Windows Forms expects the UI thread to be a single-threaded apartment, which STAThread gives
    ''' the thread that runs Main.
    ''' </summary>
    <STAThread>
    Sub Main()
        ' Visual styles must be enabled before any control exists, so this comes before the form
        ' and its field-initialized controls are created.
        Application.EnableVisualStyles()
        Application.Run(New Ejemplo())
    End Sub
End Module

''' <summary>
''' Un formulario con un control de cada tipo de ZaldaRix y una etiqueta con lo ultimo que ha
''' comunicado cada uno.
''' </summary>
Public Class Ejemplo
    Inherits Form

    ''' <summary>
    ''' The data type is set in the initializer, so the box is already decimal when the constructor
    ''' sizes and places it.
    ''' </summary>
    Friend WithEvents Numero As New K2TextBox With {._0__TipoDatos = K2TextBox.TiposDatos._2_Decimal}
    Friend WithEvents Fecha As New K2Fecha
    Friend WithEvents Hora As New K2Hora
    Friend WithEvents NIF As New K2NIF
    Friend WithEvents CodigoPostal As New K2CodigoPostal
    Friend WithEvents Color1 As New K2Color
    Friend WithEvents Croma As New K2Croma
    Friend WithEvents Lista As New K2ComboBox
    Friend WithEvents Digito1 As New Digito
    ''' <summary>
    ''' Every handler writes its report here through Informa, so only the most recent event stays
    ''' visible.
    ''' </summary>
    Friend Ultimo As New Label With {.AutoSize = True}

    Public Sub New()
        Text = "ZaldaRix"
        ClientSize = New Size(760, 600)
        Lista.Items.AddRange({"Almería", "Cádiz", "Córdoba", "Granada", "Huelva", "Jaén", "Málaga", "Sevilla"})
        Numero.Size = New Size(150, 26)
        Pon(Numero, "K2TextBox", 10, 10)
        Pon(Fecha, "K2Fecha", 10, 60)
        Pon(Hora, "K2Hora", 10, 110)
        Pon(NIF, "K2NIF", 10, 160)
        ' This row is 700 pixels wide, and the next row starts at 290 instead of 260, leaving 80
        ' pixels below it rather than the usual 50.
        CodigoPostal.Width = 700
        Pon(CodigoPostal, "K2CodigoPostal", 10, 210)
        Lista.Size = New Size(200, 26)
        Pon(Lista, "K2ComboBox", 10, 290)
        Digito1.Size = New Size(40, 60)
        Pon(Digito1, "Digito", 250, 290)
        Croma.Size = New Size(180, 180)
        Pon(Croma, "K2Croma", 10, 380)
        Color1.Size = New Size(180, 180)
        Pon(Color1, "K2Color", 220, 380)
        Ultimo.Location = New Point(420, 390)
        Controls.Add(Ultimo)
    End Sub

    ''' <summary>
    ''' The caption label sits at X, Y and the control 18 pixels below it: Numero at (10, 10) gets
    ''' its caption at y 10 and its box at y 28.
    ''' </summary>
    Private Sub Pon(C As Control, Nombre As String, X As Integer, Y As Integer)
        Controls.Add(New Label With {.Text = Nombre, .Location = New Point(X, Y), .AutoSize = True})
        C.Location = New Point(X, Y + 18)
        Controls.Add(C)
    End Sub

    Private Sub Informa(Texto As String)
        Ultimo.Text = Texto
    End Sub

    Private Sub Numero_CambioFinalizado() Handles Numero.CambioFinalizado
        Informa("K2TextBox: " & Numero.Valor)
        ' The digit shows the units of the integer part: a Valor of -47.9 gives Fix -47, Abs 47
        ' and Mod 10, 7.
        Digito1.Value = CInt(Math.Abs(Fix(Numero.Valor))) Mod 10
    End Sub

    Private Sub Fecha_CambioFinalizado() Handles Fecha.CambioFinalizado
        Informa("K2Fecha: " & Fecha.Text)
    End Sub

    ' K2Hora avisa tambien mientras se teclea, y leer Valor normaliza el texto: aqui solo se lee Text.
    Private Sub Hora_CambioFinalizado() Handles Hora.CambioFinalizado
        Informa("K2Hora: " & Hora.Text)
    End Sub

    Private Sub NIF_CambioFinalizado() Handles NIF.CambioFinalizado
        Informa("K2NIF: " & NIF.Text)
    End Sub

    Private Sub CodigoPostal_CambioFinalizado() Handles CodigoPostal.CambioFinalizado
        Informa("K2CodigoPostal: " & CodigoPostal.CodigoPostalText & " " & CodigoPostal.ProvinciaText & " " & CodigoPostal.LocalidadText)
    End Sub

    Private Sub Croma_CambioColor(C As K2Drawing.ColorARGB) Handles Croma.CambioColor
        ' A colour picked in Croma is passed on to Color1 as a Color rather than a ColorARGB.
        Color1._Croma = C.ToColor
    End Sub

    Private Sub Color1_CambioColor(C As K2Drawing.ColorARGB) Handles Color1.CambioColor
        Informa("K2Color: " & C.R & ", " & C.G & ", " & C.B)
    End Sub

    Private Sub Lista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lista.SelectedIndexChanged
        Informa("K2ComboBox: " & Lista.Text)
    End Sub

End Class
