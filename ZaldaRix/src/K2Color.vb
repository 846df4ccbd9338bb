' Draws a color picker: a gradient that blends from the Croma color at the right edge to white at
' the left, and darkens from full brightness at the top to black at the bottom, inside a 9-pixel
' margin, with a cross marking the picked pixel. The cross position XS, YS is shared state: mouse
' clicks and drags set it through CalculaPosicion, the two optional TrackBars set it through
' CalculaBarras, and _SelectColor sets it by searching the gradient for a color. Each of these
' paths ends in CreaImagen, which rebuilds the bitmap and reads ColorSeleccionado from under the
' cross, and then CambioColor is raised. Load has to run before anything is drawn, since it sizes
' the bitmap.
Imports K2Drawing

Public Class K2Color
    ''' <summary>
    ''' Base color, shown at full brightness in the top-right corner; only its R, G and B are set
    ''' through _Croma.
    ''' </summary>
    Private Croma As ColorARGB
    Private Imagen As ImagenARGB
    ''' <summary>
    ''' Control width and height in pixels, cached at Load and Resize; the gradient spans 9 to XX -
    ''' 9 by 9 to YY - 9.
    ''' </summary>
    Private XX As Integer
    Private YY As Integer
    Private ColorSeleccionado As ColorARGB
    ''' <summary>
    ''' Cross position as an offset from the 9-pixel margin, kept in 0 to XX - 18 and 0 to YY - 18;
    ''' the marked pixel is (XS + 9, YS + 9).
    ''' </summary>
    Private XS As Integer
    Private YS As Integer
    ''' <summary>
    ''' Cross color inside the gradient, switched between black and white by which part of the
    ''' gradient the cross is over.
    ''' </summary>
    Private ColorSeleccion As New ColorARGB(0, 255, 255, 255)
    ''' <summary>
    ''' True between MouseDown and MouseUp, so MouseMove drags the cross only while a button is
    ''' held.
    ''' </summary>
    Private RatonPulsado As Boolean

    ''' <summary>
    ''' Hosted by the parent rather than by this control, beside it when _TrackBarVisible is set;
    ''' BarraBrillo moves the cross vertically and BarraColor horizontally.
    ''' </summary>
    Private WithEvents BarraBrillo As New TrackBar
    Private WithEvents BarraColor As New TrackBar

    ''' <summary>
    ''' Parent control the bars are added to; taken on Layout.
    ''' </summary>
    Private Contenedor As Control
    Private BarrasVisibles As Boolean
    ''' <summary>
    ''' Set while CalculaPosicion writes the bar values, so CalculaBarras returns at once instead of
    ''' recomputing the cross from them.
    ''' </summary>
    Private BloqueaCalculoBarras As Boolean

#Region "Declaraciones de Eventos"
    ''' <summary>
    ''' Raised with the color under the cross after each change of Croma, cross position or bar.
    ''' </summary>
    Public Event CambioColor(ColorSeleccionado As ColorARGB)
    ''' <summary>
    ''' Raised on mouse down on the control or on either bar, before the change that follows.
    ''' </summary>
    Public Event NuevoCambio()
#End Region

#Region "Colores"
    Property _Croma As System.Drawing.Color
        Get
            Return Croma.ToColor
        End Get

        Set(value As System.Drawing.Color)
            ' Alpha is not copied; the cross stays where it is, so the reported color is the new
            ' gradient's pixel at the same place.
            Croma.R = value.R
            Croma.G = value.G
            Croma.B = value.B
            CreaImagen()
            RaiseEvent CambioColor(ColorSeleccionado)
        End Set
    End Property
#End Region

#Region "Barra Horizontal"
    Property _TrackBarVisible As Boolean
        Get
            Return BarrasVisibles
        End Get

        Set(value As Boolean)
            BarrasVisibles = value
            ' Adds the bars to the parent or removes them at once.
            PresentaBarras()
        End Set
    End Property

    Private Sub BarraBrillo_Scroll(sender As System.Object, e As System.EventArgs) Handles BarraBrillo.Scroll
        CalculaBarras()
    End Sub

    Private Sub BarraColor_Scroll(sender As System.Object, e As System.EventArgs) Handles BarraColor.Scroll
        CalculaBarras()
    End Sub

    ''' <summary>
    ''' Converts bar values back into a cross position; BarraBrillo counts up from the bottom, so
    ''' with YY = 118 a value of 100 gives YS = 0 (top row, full brightness) and 0 gives YS = 100
    ''' (black row).
    ''' </summary>
    Private Sub CalculaBarras()
        If BloqueaCalculoBarras Then
            Exit Sub
        End If
        YS = YY - 18 - BarraBrillo.Value
        XS = BarraColor.Value
        CreaImagen()
        RaiseEvent CambioColor(ColorSeleccionado)
    End Sub

    Private Sub BarraBrillo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BarraBrillo.MouseDown
        RaiseEvent NuevoCambio()
    End Sub

    Private Sub BarraColor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BarraColor.MouseDown
        RaiseEvent NuevoCambio()
    End Sub
#End Region

    Property _SelectColor As System.Drawing.Color
        Get
            Return ColorSeleccionado.ToColor
        End Get

        Set(value As System.Drawing.Color)
            Dim Px As Integer
            Dim Py As Integer

            Dim X As Integer
            Dim Y As Integer

            Dim R As Integer = value.R
            Dim G As Integer = value.G
            Dim B As Integer = value.B

            Dim Salir As Boolean = False

            ' Renders the gradient without the cross, so the search below compares only gradient
            ' pixels.
            CreaImagen(True)

            ' First pass: exact RGB match. Exit For leaves only the Y loop, so a match in a later
            ' column replaces an earlier one and the last matching column scanned is kept.
            For X = 9 To XX - 9
                For Y = 9 To YY - 9

                    If Imagen.Pixel(X, Y).R = R And Imagen.Pixel(X, Y).G = G And Imagen.Pixel(X, Y).B = B Then
                        Px = X
                        Py = Y
                        Salir = True
                        Exit For
                    End If
                Next Y
            Next X

            If Salir = False Then
                For X = 9 To XX - 9
                    For Y = 9 To YY - 9

                        If Imagen.Pixel(X, Y).R > R - 1 And Imagen.Pixel(X, Y).G = G And Imagen.Pixel(X, Y).B = B And Imagen.Pixel(X, Y).R < R + 1 And Not Salir Then
                            Px = X
                            Py = Y
                            Salir = True
                            Exit For
                        ElseIf Imagen.Pixel(X, Y).R = R And Imagen.Pixel(X, Y).G > G - 1 And Imagen.Pixel(X, Y).B = B And Imagen.Pixel(X, Y).G < G + 1 And Not Salir Then
                            Px = X
                            Py = Y
                            Salir = True
                            Exit For
                        ElseIf Imagen.Pixel(X, Y).R = R And Imagen.Pixel(X, Y).G = G And Imagen.Pixel(X, Y).B > B - 1 And Imagen.Pixel(X, Y).B < B + 1 And Not Salir Then
                            Px = X
                            Py = Y
                            Salir = True
                            Exit For
                        End If
                    Next Y
                Next X
            End If

            If Salir = False Then
                For I As Integer = 1 To 10
                    For X = 9 To XX - 9
                        For Y = 9 To YY - 9

                            If Imagen.Pixel(X, Y).R > R - I And Imagen.Pixel(X, Y).G > G - I And Imagen.Pixel(X, Y).B > B - I And Imagen.Pixel(X, Y).R < R + I And Imagen.Pixel(X, Y).G < G + I And Imagen.Pixel(X, Y).B < B + I And Not Salir Then
                                Px = X
                                Py = Y
                                Salir = True
                                Exit For
                            End If
                        Next Y
                    Next X
                Next I
            End If

            If Salir = True Then

                ' TrackBar.Value throws outside Minimum to Maximum. Load, Resize and PresentaBarras
                ' give the bars the gradient's range, so past it nothing moves and CambioColor is
                ' not raised.
                If YY - Py - 9 > BarraBrillo.Maximum Or Px - 9 > BarraColor.Maximum Then
                    Exit Property
                End If

                ' Same mapping as CalculaPosicion: a pixel found at (Px, Py) = (60, 30) with YY =
                ' 118 gives BarraBrillo = 79, BarraColor = 51, XS = 51 and YS = 21.
                BarraBrillo.Value = YY - Py - 9
                BarraColor.Value = Px - 9
                XS = Px - 9
                YS = Py - 9
                CreaImagen()
            Else
                ' No pixel within tolerance: the cross and the bars stay put, and CambioColor
                ' below still reports the color under the unchanged cross.
                Beep()
            End If

            RaiseEvent CambioColor(ColorSeleccionado)
        End Set
    End Property

    ''' <summary>
    ''' Sizes the bitmap one pixel larger than the control each way, because the cross's outer
    ''' pixels reach index XX and YY. It puts the cross at the top-right (pure Croma) and gives each
    ''' bar the same range as the cross.
    ''' </summary>
    Private Sub K2Color_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        XX = Me.Width
        YY = Me.Height
        Imagen = New ImagenARGB(XX + 1, YY + 1)
        XS = XX - 18
        YS = 0
        CreaImagen()
        RaiseEvent CambioColor(ColorSeleccionado)

        BarraBrillo.Orientation = Orientation.Vertical
        BarraBrillo.Minimum = 0
        BarraBrillo.Maximum = YY - 18
        BarraBrillo.TickStyle = TickStyle.Both
        BarraColor.Orientation = Orientation.Vertical
        BarraColor.Minimum = 0
        BarraColor.Maximum = XX - 18
        BarraColor.TickStyle = TickStyle.Both
    End Sub


    ''' <summary>
    ''' Redraws because the background fills the margin and decides the color of any cross pixels
    ''' that lie in it.
    ''' </summary>
    Overrides Property BackColor As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As System.Drawing.Color)
            MyBase.BackColor = value
            CreaImagen()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the whole bitmap and updates ColorSeleccionado. Unless SinCruz is set, it also
    ''' draws the cross and copies the bitmap straight to the screen; Paint only repaints the stored
    ''' bitmap.
    ''' </summary>
    Private Sub CreaImagen(Optional ByVal SinCruz As Boolean = False)
        If Imagen Is Nothing Then
            Exit Sub
        End If

        Imagen.Clear(BackColor)

        Dim X, Y As Double
        Dim R, G, B As Double

        ' A is the gradient width; with XX = 118, A = 100, and X = 59 gives R = 127.5 + Croma.R *
        ' 0.5, halfway between Croma and white.
        Dim A As Double = XX - 18

        For Y = 9 To YY - 9
            For X = 9 To XX - 9

                R = (255 * ((X - 9.0!) / A)) + Croma.R * ((XX - X - 9) / A)
                G = (255 * ((X - 9.0!) / A)) + Croma.G * ((XX - X - 9) / A)
                B = (255 * ((X - 9.0!) / A)) + Croma.B * ((XX - X - 9) / A)

                If R > 255 Then R = 255
                If G > 255 Then G = 255
                If B > 255 Then B = 255

                ' Scales by row: Y = 9 becomes black and Y = YY - 9 keeps its full value.
                R *= (Y - 9) / (YY - 18)
                G *= (Y - 9) / (YY - 18)
                B *= (Y - 9) / (YY - 18)

                If R < 0 Then R = 0
                If G < 0 Then G = 0
                If B < 0 Then B = 0

                ' Written mirrored in both axes, so the Croma end lands at the right edge and the
                ' bright end at the top.
                Imagen.Pixel(XX - X, YY - Y) = New ColorARGB(0, R, G, B)
            Next X
        Next Y

        ColorSeleccionado = Imagen.Pixel(XS + 9, YS + 9)

        If SinCruz Then
            Exit Sub
        End If

        ' X9 is the left end of the horizontal arm and Y9 + 2 its middle row, so the cross is
        ' centred on (XS + 9, YS + 9).
        Dim X9 As Integer = XS
        Dim Y9 As Integer = YS + 7

        ' Black is used only in the upper-left quarter, nearest white; white is used everywhere
        ' else.
        If X9 > XX / 2 Or Y9 > YY / 2 Then
            ColorSeleccion = New ColorARGB(0, 255, 255, 255)
        Else
            ColorSeleccion = New ColorARGB(0, 0, 0, 0)
        End If

        Dim ColorSinselec As ColorARGB

        Dim XT As Integer
        Dim XX1, XX2 As Integer

        Dim R1 As Integer = BackColor.R
        Dim G1 As Integer = BackColor.G
        Dim B1 As Integer = BackColor.B

        Dim RGB As Integer = R1 + G1 + B1

        ' Cross pixels in the margin contrast with the background: black when R + G + B is above
        ' 550, white otherwise.
        If RGB > 550 Then
            ColorSinselec = New ColorARGB(0, 0, 0, 0)
        Else
            ColorSinselec = New ColorARGB(0, 255, 255, 255)
        End If

        XT = 0

        ' Horizontal arm, three rows tall, with a hole in the middle. XT runs 0, 1, 0 across the
        ' rows, so the hole spans X9 + 6 to X9 + 12 in the middle row and X9 + 5 to X9 + 13 in the
        ' outer rows, making the middle row reach one pixel further in.
        For Y = 1 + Y9 To 3 + Y9
            For X = X9 To X9 + 18

                XX1 = X9 + 4 + XT
                XX2 = X9 + 14 - XT

                If X > XX1 And X < XX2 Then Continue For

                If X > XX - 9 Or X < 9 Or Y > YY - 9 Or Y < 9 Then
                    Imagen.Pixel(X, Y) = ColorSinselec
                Else
                    Imagen.Pixel(X, Y) = ColorSeleccion
                End If
            Next X
            If Y < 2 + Y9 Then XT += 1
            If Y > 1 + Y9 Then XT -= 1
        Next Y

        XT = 0
        ' Vertical arm built the same way, three columns wide, running from Y9 - 7 to Y9 + 11.
        For X = 8 + X9 To 10 + X9
            For Y = Y9 - 7 To Y9 + 11

                XX1 = Y9 - 3 + XT
                XX2 = Y9 + 7 - XT

                If Y > XX1 And Y < XX2 Then Continue For

                If X > XX - 9 Or X < 9 Or Y > YY - 9 Or Y < 9 Then
                    Imagen.Pixel(X, Y) = ColorSinselec
                Else
                    Imagen.Pixel(X, Y) = ColorSeleccion
                End If
            Next Y
            If X < 9 + X9 Then XT += 1
            If X > 8 + X9 Then XT -= 1
        Next X

        ' Drawn at once instead of waiting for Paint, so drags and bar moves show immediately.
        Using Pantalla As Graphics = CreateGraphics(), Dibujo As Image = Imagen.ToImage
            Pantalla.DrawImage(Dibujo, 0, 0)
        End Using
    End Sub

    Private Sub K2Color_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using Dibujo As Image = Imagen.ToImage
            e.Graphics.DrawImage(Dibujo, 0, 0)
        End Using
    End Sub


    ''' <summary>
    ''' Recreates the bitmap at the new size and puts the cross back at the top-right, dropping any
    ''' earlier selection.
    ''' </summary>
    Private Sub K2Color_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Imagen = Nothing
        XX = Me.Width
        YY = Me.Height
        BarraBrillo.Maximum = YY - 18
        BarraColor.Maximum = XX - 18
        XS = XX - 18
        YS = 0
        Imagen = New ImagenARGB(XX + 1, YY + 1)
        CreaImagen()
    End Sub
    ''' <summary>
    ''' The click point minus the 9-pixel margin becomes the cross; with XX = YY = 118, a click at
    ''' (5, 200) is clamped by CalculaPosicion to XS = 0, YS = 100, the bottom-left corner.
    ''' </summary>
    Private Sub K2Color_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        RaiseEvent NuevoCambio()
        XS = e.X - 9
        YS = e.Y - 9

        CalculaPosicion()
        RatonPulsado = True
    End Sub

    Private Sub K2Color_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If RatonPulsado = True Then
            XS = e.X - 9
            YS = e.Y - 9

            CalculaPosicion()
        End If
    End Sub

    ''' <summary>
    ''' Clamps the cross to the gradient, then sets both bars to match while BloqueaCalculoBarras is
    ''' held.
    ''' </summary>
    Private Sub CalculaPosicion()
        If XS < 0 Then XS = 0
        If XS > XX - 18 Then XS = XX - 18
        If YS < 0 Then YS = 0
        If YS > YY - 18 Then YS = YY - 18

        BloqueaCalculoBarras = True
        BarraBrillo.Value = YY - 18 - YS
        BarraColor.Value = XS
        BloqueaCalculoBarras = False

        CreaImagen()
        RaiseEvent CambioColor(ColorSeleccionado)
    End Sub

    Private Sub K2Color_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        RatonPulsado = False
    End Sub


    ''' <summary>
    ''' Each layout pass takes the parent as the bars' host and repositions them, so the bars follow
    ''' the control.
    ''' </summary>
    Private Sub K2Color_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        If IsNothing(Me.Parent) Then Exit Sub

        If Me.Parent.GetType Is GetType(TabPage) Then
            Contenedor = Me.Parent
            PresentaBarras()
            Exit Sub
        End If

        Contenedor = Me.Parent
        PresentaBarras()
    End Sub


    Private Sub PresentaBarras()
        If Contenedor Is Nothing Then
            Exit Sub
        End If

        If BarrasVisibles = True Then
            ' Only BarraBrillo is checked because the two bars are always added and removed
            ' together.
            If Not Contenedor.Controls.Contains(BarraBrillo) Then
                Contenedor.Controls.Add(BarraBrillo)
                Contenedor.Controls.Add(BarraColor)
            End If
            ' The bars sit 15 and 60 pixels past this control's right edge and span its height
            ' plus 9 pixels above and below.
            BarraBrillo.Height = YY + 18
            BarraBrillo.Left = Me.Left + Me.Width + 15
            BarraBrillo.Top = Me.Top - 9

            BarraColor.Height = YY + 18
            BarraColor.Left = Me.Left + Me.Width + 60
            BarraColor.Top = Me.Top - 9

            ' Each call sets both bars from the cross position, the inverse of CalculaBarras.
            BarraBrillo.Maximum = YY - 18
            BarraBrillo.Value = YY - 18 - YS

            BarraColor.Maximum = XX - 18
            BarraColor.Value = XS

        End If
        If BarrasVisibles = False Then
            If Contenedor.Controls.Contains(BarraBrillo) Then
                Contenedor.Controls.Remove(BarraBrillo)
                Contenedor.Controls.Remove(BarraColor)
            End If
        End If


    End Sub


End Class
