' Lets the user touch up a bit mask at half resolution. Carga copies every second pixel of a given
' mask into Imagen, and each cell is drawn as a 4-pixel square on a 5-pixel grid. Mouse presses
' and moves turn the pointer into a cell, Pinta sets the cells under a round brush built at load,
' and PresentaResultado redraws the grid with the brush in gold. A stroke that changed any cell
' saves an undo snapshot on mouse up, and closing the form writes the cells back into a 480×256
' mask and raises Finalizado.
Imports System.Drawing.Drawing2D

Public Class FormularioResultado

    Public Event Finalizado(ByVal Mascara As ZaldaRix.K2Drawing.Mascara)

    Dim Imagen As ZaldaRix.K2Drawing.Mascara

    Dim Posicion As Point
    Dim IM As Bitmap
    ''' <summary>
    ''' XX and YY are the highest cell indices; TX and TY are the grid size in pixels.
    ''' </summary>
    Dim XX, YY, TY, TX As Integer
    Dim Pintar As Boolean
    ''' <summary>True once the current stroke has changed a cell, so it earns an undo step.</summary>
    Dim Pintado As Boolean
    ''' <summary>
    ''' Value the brush writes: True after PincelPositivo, False after PincelNegativo.
    ''' </summary>
    Dim Pintura As Boolean = True

    'Pincel
    Dim UltimaX, UltimaY, CeldaX, CeldaY As Integer
    ''' <summary>
    ''' Pincel(Anillo, Punto) holds the cell offsets of ring Anillo; ring 0 and unused slots stay
    ''' (0,0), the centre cell.
    ''' </summary>
    Dim Pincel(10, 55) As System.Drawing.Point
    ''' <summary>
    ''' Highest brush ring drawn and painted, kept between 0 and 10 by the mouse wheel.
    ''' </summary>
    Dim TamañoPincel As Integer

    'Deshacer
    Dim MascaraDeshacer(15) As ZaldaRix.K2Drawing.Mascara
    Dim NumeroDeshacer As Int16

    Sub GuardaDeshacer()
        ' Snapshots sit in slots 1 to 15; when full, all shift down one and the oldest, including
        ' the loaded image in slot 0, is lost.
        NumeroDeshacer += 1
        If NumeroDeshacer > 15 Then
            NumeroDeshacer = 15
            For XD = 0 To 14
                MascaraDeshacer(XD) = MascaraDeshacer(XD + 1)
            Next
        End If
        MascaraDeshacer(NumeroDeshacer) = New ZaldaRix.K2Drawing.Mascara(Imagen)
    End Sub
    Sub Deshace()
        If NumeroDeshacer = 0 Then
            Imagen = New ZaldaRix.K2Drawing.Mascara(MascaraDeshacer(0))
            Beep()
        Else
            ' The current state is the snapshot at NumeroDeshacer, so stepping back restores the
            ' one before it; a copy is taken so later strokes leave the stored snapshot unchanged.
            NumeroDeshacer -= 1
            Imagen = New ZaldaRix.K2Drawing.Mascara(MascaraDeshacer(NumeroDeshacer))
        End If
        PresentaResultado()
    End Sub

    Sub Carga(ByVal Resultado As ZaldaRix.K2Drawing.Mascara, ByVal Limite As Point)
        ' Example: width 480 and Limite.X 101 give (480 - 380) / 2 = 50, so 51 columns sampled
        ' from source columns 0 to 100.
        XX = (Resultado.Width - (481 - Limite.X)) / 2
        YY = (Resultado.Height - (257 - Limite.Y)) / 2

        Imagen = New ZaldaRix.K2Drawing.Mascara(XX + 1, YY + 1)

        For Y = 0 To YY
            For X = 0 To XX
                Imagen.Pixel(X, Y) = Resultado.Pixel(X * 2, Y * 2)
            Next
        Next

        TX = XX * 5
        TY = YY * 5
        ' Centres the grid in a 1200×640 area; with TX = 250 the left edge is (1200 - 250) / 2 - 1
        ' = 474.
        Posicion = New Point((1200 - TX) / 2 - 1, (640 - TY) / 2 - 1)

        PresentaResultado()

        ' Slot 0 holds the loaded image; undoing past it restores that image and beeps. The strokes
        ' of an earlier image are dropped.
        MascaraDeshacer(0) = New ZaldaRix.K2Drawing.Mascara(Imagen)
        NumeroDeshacer = 0
    End Sub

    Private Sub PresentaResultado()
        If IM IsNot Nothing Then IM.Dispose()

        ' The last cell starts at TX and is 4 pixels wide, hence the extra 4.
        IM = New Bitmap(TX + 4, TY + 4)

        Dim Graphi As Graphics = Graphics.FromImage(IM)

        Graphi.Clear(Color.FromArgb(235, 235, 235))

        Dim EnPincel As Boolean
        Dim Brocha As Brush

        Dim XMayor As Integer = CeldaX + 6
        Dim XMenor As Integer = CeldaX - 6
        Dim YMayor As Integer = CeldaY + 6
        Dim YMenor As Integer = CeldaY - 6

        For Y = 0 To YY
            For X = 0 To XX
                ' TX and TY are reused as cell positions here; the last pass, at XX and YY, leaves
                ' them at the full grid size again.
                TX = X * 5
                TY = Y * 5

                EnPincel = False
                ' Brush offsets never exceed 6 cells, so only cells in this 13×13 window need the
                ' ring search.
                If Not (X > XMayor Or X < XMenor Or Y > YMayor Or Y < YMenor) Then
                    For Anillo = 0 To TamañoPincel
                        For Punto = 0 To 50
                            If CeldaX + Pincel(Anillo, Punto).X = X And CeldaY + Pincel(Anillo, Punto).Y = Y Then
                                EnPincel = True
                                Exit For
                            End If
                        Next
                    Next
                End If

                If EnPincel Then
                    If Imagen.Pixel(X, Y) Then
                        Brocha = Brushes.DarkGoldenrod
                    Else
                        Brocha = Brushes.Gold
                    End If
                Else
                    If Imagen.Pixel(X, Y) Then
                        Brocha = Brushes.Black
                    Else
                        Brocha = Brushes.White
                    End If
                End If


                Graphi.FillRectangle(Brocha, TX, TY, 4, 4)
            Next
        Next

        Graphi.Dispose()

        Using Pantalla As Graphics = Me.CreateGraphics
            Pantalla.DrawImage(IM, Posicion)
        End Using
    End Sub

    Private Sub FormularioResultado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()

        ' The result grid is fixed at 480×256; edited cells land on even coordinates only.
        Dim Resultado As New ZaldaRix.K2Drawing.Mascara(480, 256)

        For Y = 0 To YY
            For X = 0 To XX
                Resultado.Pixel(X * 2, Y * 2) = Imagen.Pixel(X, Y)
            Next
        Next

        RaiseEvent Finalizado(Resultado)
    End Sub

    Private Sub FormularioResultado_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        Pintar = True
        ' A press starts a new stroke, so its first cell is painted even where the last one ended.
        UltimaX = Integer.MinValue

        ' The 2-pixel shift and rounding pick the nearest cell: pointer 26 pixels right of
        ' Posicion gives 24 / 5 = 4.8, rounded to cell 5, which spans offsets 25 to 28.
        CeldaX = (e.X - Posicion.X - 2) / 5
        CeldaY = (e.Y - Posicion.Y - 2) / 5

        If e.Button = MouseButtons.Left Then
            Call Pinta()
        End If

        PresentaResultado()
    End Sub

    Private Sub FormularioResultado_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        CeldaX = (e.X - Posicion.X - 2) / 5
        CeldaY = (e.Y - Posicion.Y - 2) / 5

        Call Pinta()

        PresentaResultado()
    End Sub

    Private Sub FormularioResultado_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        Pintar = False

        If Pintado Then Call GuardaDeshacer()
        Pintado = False
    End Sub
    Private Sub Pinta()
        ' Staying in the same cell repaints nothing, so moves within one cell cost no work.
        If CeldaX = UltimaX And CeldaY = UltimaY Then Exit Sub
        If Not Pintar Then Exit Sub

        Dim XMayor As Integer = CeldaX + 6
        Dim XMenor As Integer = CeldaX - 6
        Dim YMayor As Integer = CeldaY + 6
        Dim YMenor As Integer = CeldaY - 6

        If XMayor > XX Then XMayor = XX
        If YMayor > YY Then YMayor = YY
        If XMenor < 0 Then XMenor = 0
        If YMenor < 0 Then YMenor = 0

        For YV = YMenor To YMayor
            For XV = XMenor To XMayor
                For Anillo = 0 To TamañoPincel
                    For Punto = 0 To 50
                        If CeldaX + Pincel(Anillo, Punto).X = XV And CeldaY + Pincel(Anillo, Punto).Y = YV Then
                            ' Only a real change marks the stroke, so a stroke over cells that
                            ' already hold Pintura saves no undo step.
                            If Imagen.Pixel(XV, YV) <> Pintura Then Pintado = True
                            Imagen.Pixel(XV, YV) = Pintura
                            Exit For
                        End If
                    Next
                Next
            Next
        Next

        UltimaX = CeldaX
        UltimaY = CeldaY
    End Sub

    Private Sub FormularioResultado_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawImage(IM, Posicion)
    End Sub

    Private Sub FormularioResultado_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim PuntoX, PuntoY, Punto As Integer
        Dim Radio As Single

        For Anillo = 1 To 10
            Punto = 0
            ' Each ring is 0.6 cells wider, so ring 10 reaches 6 cells, matching the ±6 window.
            Radio += 0.6
            For Grados = 0 To 380
                ' Assigning to Integer rounds, so many angles give the same cell; a point is
                ' stored only when it differs from the previous one, starting at slot 1.
                PuntoX = Math.Cos(Grados * Math.PI / 180) * Radio
                PuntoY = Math.Sin(Grados * Math.PI / 180) * Radio
                If Pincel(Anillo, Punto).X <> PuntoX Or Pincel(Anillo, Punto).Y <> PuntoY Then
                    Punto += 1
                    Pincel(Anillo, Punto) = New System.Drawing.Point(PuntoX, PuntoY)
                End If
            Next
        Next
    End Sub

    Private Sub FormularioResultado_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            TamañoPincel += 1
            If TamañoPincel > 10 Then TamañoPincel = 10
        Else
            TamañoPincel -= 1
            If TamañoPincel < 0 Then TamañoPincel = 0
        End If

        PresentaResultado()
    End Sub

    Private Sub PincelPositivo_Click(sender As Object, e As EventArgs) Handles PincelPositivo.Click
        Pintura = True
    End Sub

    Private Sub PincelNegativo_Click(sender As Object, e As EventArgs) Handles PincelNegativo.Click
        Pintura = False
    End Sub

    Private Sub FormularioResultado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        e.Handled = True
        ' Chr(26) is the character Ctrl+Z produces.
        If e.KeyChar = Chr(26) Then Call Deshace()
    End Sub

End Class
