' Builds and shows the image side of the editor. A 480 by 256 crop of the scaled source is drawn
' into Muestra and copied into MapaOrigen; ProcesaEfectos then turns it into Mapa with each mask's
' effects, while Mascara(0) records which pixels the image covers. The mouse handlers share flags
' such as Mover, CrearMascara, CogerMuestraMascara, MoverTexto and NuevoTexto: MouseDown arms a
' pan, a mask stroke, a colour pick or a text drag, MouseMove carries it on, and MouseUp finishes
' it with a full rebuild, a result redraw or an undo snapshot. Slider handlers redo the sample
' while scrolling and redraw the result only on release.
Option Explicit On
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.IO.Compression


Partial Public Class Principal
    Inherits Form

    ''' <summary>
    ''' Renders the visible crop into Muestra. With CrearMapa True it also rebuilds MapaOrigen and
    ''' Mascara(0) and calls CambiosEfectos; pans pass False to keep dragging cheap. Does nothing
    ''' while Bloquea is set.
    ''' </summary>
    Private Sub CreaMuestraOrigen(ByVal CrearMapa As Boolean)
        If Bloquea = False Then
            Dim g As Graphics
            Dim b As SolidBrush
            g = Graphics.FromImage(Muestra)
            ' Alpha 254 marks background that no drawing has touched, and the mask pass below
            ' tests for exactly that value.
            g.Clear(Color.FromArgb(254, 105, 105, 105))
            If SuavizarPixelado.Checked = True Then
                If InterpolacionBicubica.Checked = True Then g.InterpolationMode = InterpolationMode.Bicubic
                If InterpolacionBilinear.Checked = True Then g.InterpolationMode = InterpolationMode.Bilinear
                If InterpolacionBicubicaAlta.Checked = True Then g.InterpolationMode = InterpolationMode.HighQualityBicubic
                If InterpolacionBilinearAlta.Checked = True Then g.InterpolationMode = InterpolationMode.HighQualityBilinear
            Else
                g.InterpolationMode = InterpolationMode.NearestNeighbor
            End If
            ' The source rectangle is TamañoX by TamañoY scaled by the stretch factors, so a
            ' smaller source width or height enlarges the image in the 480 by 256 sample.
            g.DrawImage(ImagenOrigenAmpliado, New Rectangle(0, 0, 480, 256), New Rectangle(PosicionX, PosicionY, TamañoX * EstiramientoX, TamañoY * EstiramientoY), GraphicsUnit.Pixel)
            b = New SolidBrush(Color.FromArgb(200, 105, 105, 105))
            ' Shades everything past the LX,LY limit: first the columns right of LX at full
            ' height, then the rows below LY for columns 0..LX. With LX=83 and LY=47 that is x
            ' 84..479 and y 48..255.
            g.FillRectangle(b, LX + 1, 0, 479 - LX, 256)
            g.FillRectangle(b, 0, LY + 1, LX + 1, 255 - LY)
            b.Dispose()
            g.Dispose()
            If CrearMapa = True Then
                MapaOrigen = Nothing
                ' Each pixel that still carries the alpha 254 clear colour is marked False in
                ' Mascara(0); every pixel whose alpha drawing changed is marked True.
                MapaOrigen = New ZaldaRix.K2Drawing.ImagenARGB(Muestra)
                For Y As Integer = 0 To 255
                    For X As Integer = 0 To 479
                        If MapaOrigen.Pixel(X, Y).A = 254 Then
                            Mascara(0).Pixel(X, Y) = False
                        Else
                            Mascara(0).Pixel(X, Y) = True
                        End If
                    Next
                Next
                CambiosEfectos()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the raw sample without effects, which is what a pan uses between moves;
    ''' PresentaMuestra below shows the processed Mapa instead.
    ''' </summary>
    Private Sub PresentaPreMuestra()
        Using Pantalla As Graphics = Me.CreateGraphics
            Pantalla.DrawImage(Muestra, Cuadro1)
        End Using
    End Sub
    Private Sub PresentaMuestra()
        Using Pantalla As Graphics = Me.CreateGraphics, Dibujo As Image = Mapa.ToImage
            Pantalla.DrawImage(Dibujo, Cuadro1)
        End Using
    End Sub
    Private Sub AgregaMascara(ByVal Location As Point)
        ' Slot 16 of the selected mask's controls holds the brush size; the brush point is made
        ' relative to Cuadro1's top-left corner.
        Dim TamañoPincel As Integer = ControlesMascara(MascaraSeleccionada, 16)
        Dim Limite As Point = New Point(LX, LY)
        Dim Pincel As Point = New Point(Location.X - Cuadro1.Left, Location.Y - Cuadro1.Top)
        If OMascaraManualSumar.Checked = True Then Mascara(MascaraSeleccionada).SumaPincel(Mascara(0), Limite, Pincel, TamañoPincel)
        If OMascaraManualRestar.Checked = True Then Mascara(MascaraSeleccionada).RestaPincel(Mascara(0), Limite, Pincel, TamañoPincel)
        ' The automatic modes also read Mapa and take 21 minus the slider value, so a slider at 16
        ' passes 5.
        If OMascaraAutomaticaSumar.Checked = True Then Mascara(MascaraSeleccionada).SumaPincelAutomatico(Mapa, Mascara(0), Limite, Pincel, TamañoPincel, 21 - BSensibilidadAutomatico.Value)
        If OMascaraAutomaticaRestar.Checked = True Then Mascara(MascaraSeleccionada).RestaPincelAutomatico(Mapa, Mascara(0), Limite, Pincel, TamañoPincel, 21 - BSensibilidadAutomatico.Value)
    End Sub
    Private Sub Principal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Texto As String
        If CambiosEnProyecto = True Then
            ' Answering No closes without saving; the close itself is never cancelled here.
            If RutaProyecto = "" Then Texto = Mensajes(2) Else Texto = Mensajes(3)
            If MsgBox(Texto, vbQuestion + vbYesNo) = vbYes Then
                GuardaProyecto(False)
            End If
        End If
    End Sub
    Private Sub Principal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl+Z arrives in KeyPress as character 26; marking it handled stops further key
        ' processing.
        If e.KeyChar = ChrW(26) Then
            e.Handled = True
            Deshace()
        End If
    End Sub
    Private Sub Principal_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        If EditarTexto = True Then
            CambiosEnProyecto = True
            FormatoTexto.Show(Textos(TextoSeleccionado))
        End If
    End Sub
    Private Sub Principal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If ResultadoBloqueado = False Then
            ' Mask 0 is the base and is never painted; a stroke starts only when a real mask is
            ' selected and no colour pick is pending.
            If MascarasActivas = True And MascaraSeleccionada <> 0 And CogerMuestraMascara = False Then
                Timer3.Stop()
                LabelSinMascara.ForeColor = Color.DimGray
                CrearMascara = True
                AgregaMascara(e.Location)
                PresentaMascara(False)
            End If
            If MascarasActivas = False And CogerMuestraMascara = False And Bloquea = False Then Mover = True
            ' The colour pick builds the selected mask from MuestraRecogidaMascara, taking 100
            ' minus the sample sensitivity slider, and limits it with Mascara(0).
            If CogerMuestraMascara = True Then
                Mascara(MascaraSeleccionada).CreaMascaraDesdeColor(Mascara(0), New Point(LX, LY), Mapa, MuestraRecogidaMascara, 100 - BSensibilidadMuestra.Value)
                BSensibilidadMuestra.Enabled = True
                CambiosEnProyecto = True
            End If
            ' This block runs in the same click as the one above, because that block leaves
            ' CogerMuestraMascara unchanged; it ends pick mode and redraws.
            If CogerMuestraMascara = True Then
                Me.Cursor = Cursors.Default
                CogerMuestraMascara = False
                MostrarMuestra = False
                PresentaMuestra()
                PresentaResultado()
                If MascarasActivas = True Then Timer1.Start()
            End If
            If EditarTexto = True Then
                PosicionTemporalTexto = Textos(TextoSeleccionado).Posicion
                MoverTexto = True
            End If
            ' Every drag kind measures from this point, and MouseMove moves it forward on pans.
            PosicionInicialRaton = e.Location
        End If
    End Sub
    Private Sub Principal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        MoverTexto = False
        If NuevoTexto = True Then
            ' Texts are stored from index 1, so the new text takes the next free slot with default
            ' font settings before its format dialog opens.
            TextoSeleccionado = TotalTextos + 1
            TotalTextos += 1
            Textos(TextoSeleccionado).Posicion = e.Location
            Textos(TextoSeleccionado).Texto = ""
            Textos(TextoSeleccionado).Fuente = "Microsoft Sans Serif"
            Textos(TextoSeleccionado).Tamaño = 9
            Textos(TextoSeleccionado).Negrita = False
            Textos(TextoSeleccionado).Cursiva = False
            Textos(TextoSeleccionado).Relleno = 0
            FormatoTexto.Show(Textos(TextoSeleccionado))
            CambiosEnProyecto = True
        End If
        If ResultadoBloqueado = False Then
            ' Ending a pan does the full rebuild that MouseMove skipped: map and mask 0, then
            ' effects.
            If Mover = True Then
                Mover = False
                CreaMuestraOrigen(True)
                ProcesaEfectos()
                CambiosEnProyecto = True
            End If
            ' One undo snapshot is stored per finished stroke, not per mouse move.
            If MascarasActivas = True And MascaraSeleccionada <> 0 Then
                CrearMascara = False
                PresentaResultado()
                GuardaDeshacer()
            End If
        End If
    End Sub
    Private Sub Principal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim X, Y As Integer
        Dim PosicionRaton As Point
        If ResultadoBloqueado = False Then
            ' The brush position is kept relative to Cuadro1 for the mask drawing routines.
            PosicionPincel = New Point(e.Location.X - Cuadro1.Left, e.Location.Y - Cuadro1.Top)
            PosicionRaton = New Point
            If CogerMuestraMascara = False Then
                PosicionRaton = e.Location
            Else
                ' In pick mode the hit test uses a point 8 pixels up and left of the mouse.
                PosicionRaton = New Point(e.Location.X - 8, e.Location.Y - 8)
            End If
            If Cuadro2.Contains(PosicionRaton) Then
                X = e.Location.X - Cuadro2.Left
                Y = e.Location.Y - Cuadro2.Top
                ' Points past the LX,LY limit clear the text states and leave the whole handler,
                ' so the Cuadro1 handling below is skipped for that move.
                If X > LX Or Y > LY Then
                    If CogerMuestraMascara = False Then Me.Cursor = Cursors.Default
                    NuevoTexto = False
                    EditarTexto = False
                    Exit Sub
                End If
                'procesan textos
                If MoverTexto = True Then
                    ' The text moves by the mouse's offset from where the drag began. Starting at
                    ' (100,50) with the text at (20,30), a mouse at (110,45) puts the text at
                    ' (30,25).
                    Textos(TextoSeleccionado).Posicion = PosicionTemporalTexto - CType(PosicionInicialRaton - CType(e.Location, Size), Size)
                    PresentaResultado()
                Else
                    EditarTexto = False
                    For T As Integer = 1 To TotalTextos
                        ' Each text's own mask is tested at the pointer; where texts overlap, the
                        ' highest index that hits wins.
                        If MascaraTextos(T).Pixel(X, Y) = True Then
                            EditarTexto = True
                            TextoSeleccionado = T
                        End If
                    Next
                    ' A new text is offered only while fewer than 15 texts exist, since 15 is the
                    ' last slot of Textos.
                    If TotalTextos < 15 And EditarTexto = False Then
                        NuevoTexto = True
                        Me.Cursor = Cursors.IBeam
                    Else
                        NuevoTexto = False
                        Me.Cursor = Cursors.Default
                    End If
                End If
            Else
                If CogerMuestraMascara = False Then Me.Cursor = Cursors.Default
                NuevoTexto = False
                EditarTexto = False
            End If
            If Cuadro1.Contains(PosicionRaton) Then
                If MascarasActivas = True And CogerMuestraMascara = False Then
                    MostrarPincel = True
                    BTamañoPincel.Focus()
                    ' While a stroke is active, each move adds brush paint and reruns all effects,
                    ' so the preview follows the stroke.
                    If CrearMascara = True Then
                        AgregaMascara(e.Location)
                        ProcesaEfectos()
                    End If
                    If MascaraSeleccionada <> 0 Then PresentaMascara(False)
                End If
                If Mover = True And CogerMuestraMascara = False Then
                    BAmpliacion.Focus()
                    Dim Tx, Ty As Single
                    ' Mouse travel is turned into source pixels by the stretch and zoom factors;
                    ' dragging left 10 pixels with EstiramientoX 1 and Ampliacion 0.5 raises
                    ' PosicionX by 5.
                    Tx = PosicionX + (PosicionInicialRaton.X - e.Location.X) * EstiramientoX * Ampliacion
                    Ty = PosicionY + (PosicionInicialRaton.Y - e.Location.Y) * EstiramientoY * Ampliacion
                    ' Resetting the start point makes each move apply only the delta since the
                    ' previous move.
                    PosicionInicialRaton = e.Location
                    PosicionX = Tx
                    PosicionY = Ty
                    CreaMuestraOrigen(False)
                    PresentaPreMuestra()
                    CambiosEnProyecto = True
                End If
                If CogerMuestraMascara = True Then
                    MostrarMuestra = True
                    ' The cursor is loaded from an icon file next to the program on each move
                    ' inside the sample.
                    Me.Cursor = New Cursor("Pipeta.ico")
                    PresentaMascara(False)
                    QuitarPincelMuestra = True
                End If
            Else
                MostrarMuestra = False
                MostrarPincel = False
                If CogerMuestraMascara = True Then Me.Cursor = New Cursor("PipetaNO.ico")
                If QuitarPincelMuestra = True Then
                    QuitarPincelMuestra = False
                    If MascaraSeleccionada <> 0 Then PresentaMascara(False)
                End If
            End If
        End If
    End Sub
    Private Sub CalculaEstiramiento()
        If Bloquea = False Then
            ' The factors are the share of the source taken per sample pixel. BEstirarX at 0 gives
            ' 1.0 and at 122 gives 0.5; BEstirarY at 201 gives 1.0 and at 79 gives 0.5.
            EstiramientoX = (244 - BEstirarX.Value) / 244
            EstiramientoY = (BEstirarY.Value + 43) / 244
            ' The labels show the reciprocal, the visible stretch; a factor of 0.5 reads "2.00".
            LabelEstirarX.Text = Format(1 / EstiramientoX, "0.00")
            LabelEstirarY.Text = Format(1 / EstiramientoY, "0.00")
        End If
    End Sub
    Private Sub Amplia()
        If Bloquea = False Then
            Dim TamañoMuestraX, TamañoMuestraY As Integer
            ' Zoom falls as the slider rises: (19.1 minus the square root of the value) times 0.6.
            ' At 304, the reset value, the square root is about 17.44 and Ampliacion is about
            ' 0.998, close to no zoom.
            Ampliacion = (18.1 - BAmpliacion.Value ^ 0.5 + 1) * 0.6
            TamañoMuestraX = TamañoX * EstiramientoX
            TamañoMuestraY = TamañoY * EstiramientoY
            TamañoX = 480 * Ampliacion
            TamañoY = 256 * Ampliacion
            ' The origin moves by half the change in source size so the crop stays centred. Going
            ' from a 480 wide source to 240 wide adds 120 to PosicionX; the old sizes are rounded
            ' because they are held as Integer.
            PosicionX += (TamañoMuestraX - TamañoX * EstiramientoX) / 2
            PosicionY += (TamañoMuestraY - TamañoY * EstiramientoY) / 2
            Dim V As Single
            ' At or below 1 the label shows how much the image is enlarged; above it the label
            ' shows the zoom as a negative number.
            If Ampliacion < 1.001 Then
                V = 1 / Ampliacion
            Else
                V = Ampliacion * -1
            End If
            LabelZoom.Text = Format(V, "0.00")
            LabelZoom.Refresh()
        End If
    End Sub
    Private Sub PresentaResultadoProcesado()
        If Bloquea = False Then
            Dim BR As SolidBrush
            BR = New SolidBrush(ColorLCDPositivo)
            If ResultadoProcesado IsNot Nothing Then ResultadoProcesado.Dispose()
            ResultadoProcesado = Nothing
            ' The bitmap is LX+1 by LY+1 so that the limits LX and LY are included.
            ResultadoProcesado = New Bitmap(LX + 1, LY + 1)
            Dim G As Graphics = Graphics.FromImage(ResultadoProcesado)
            G.Clear(ColorLCDNegativo)
            ' Only even coordinates are sampled and each hit fills a 2 by 2 block, so the result
            ' shows in blocks of two pixels; odd pixels in Resultado never decide a colour.
            For Y2 As Integer = 0 To LY Step 2
                For X2 As Integer = 0 To LX Step 2
                    If Resultado.Pixel(X2, Y2) = True Then
                        G.FillRectangle(BR, X2, Y2, 2, 2)
                    End If
                Next
            Next
            G.Dispose()
            BR.Dispose()
            Using Pantalla As Graphics = Me.CreateGraphics
                Pantalla.DrawImage(ResultadoProcesado, Cuadro2.X, Cuadro2.Y, LX + 1, LY + 1)
                ' The border sits one pixel outside the result, at the same top edge used for both
                ' boxes in Principal_Load.
                Pantalla.DrawRectangle(Pens.Gold, Cuadro2.Left - 1, 72, LX + 2, LY + 2)
            End Using
        End If
    End Sub
    'Barra de ampliación
    Private Sub BAmpliacion_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAmpliacion.Scroll
        ' While the thumb moves, only the sample and effects are redone; PresentaResultado is left
        ' to MouseUp.
        CambiosEnProyecto = True
        Amplia()
        CreaMuestraOrigen(True)
        CambiosEfectos()
        PresentaMuestra()
    End Sub
    Private Sub BAmpliacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BAmpliacion.MouseUp
        CreaMuestraOrigen(True)
        PresentaResultado()
    End Sub
    Private Sub BEstirarX_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEstirarX.Scroll
        CambiosEnProyecto = True
        CalculaEstiramiento()
        CreaMuestraOrigen(True)
        CambiosEfectos()
        PresentaMuestra()
    End Sub
    Private Sub BEstirarX_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BEstirarX.MouseUp
        CreaMuestraOrigen(True)
        PresentaResultado()
    End Sub
    Private Sub BEstirarY_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEstirarY.Scroll
        CambiosEnProyecto = True
        CalculaEstiramiento()
        CreaMuestraOrigen(True)
        CambiosEfectos()
        PresentaMuestra()
    End Sub
    Private Sub BEstirarY_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BEstirarY.MouseUp
        CreaMuestraOrigen(True)
        PresentaResultado()
    End Sub
    Private Sub BAlinear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAlinear.Click
        CambiosEnProyecto = True
        ' MinX and MinY are used as the aligned source origin.
        PosicionX = MinX
        PosicionY = MinY
        CreaMuestraOrigen(True)
        CambiosEfectos()
        PresentaMuestra()
        PresentaResultado()
    End Sub
    Private Sub BCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCargar.Click
        ImportarImagen()
    End Sub
    Private Sub ImportarImagen()
        Dim Texto As String
        If CambiosEnProyecto = True Then
            If RutaProyecto = "" Then Texto = Mensajes(2) Else Texto = Mensajes(3)
            If MsgBox(Texto, vbQuestion + vbYesNo) = vbYes Then GuardaProyecto(False)
        End If
        FicheroImagen.Filter = Mensajes(8)
        If FicheroImagen.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            IniciaVariables()
            DesbloqueaResultado()
            Timer1.Stop()
            If ImagenOrigen Is Nothing = False Then ImagenOrigen.Dispose()
            ' Any earlier source bitmap is disposed before it is replaced.
            ImagenOrigen = New Bitmap(FicheroImagen.FileName, True)
            TamañoOriginal1X = ImagenOrigen.Width
            TamañoOriginal1Y = ImagenOrigen.Height
            Dim WAmax, HAmax As Double
            ' The maximum zoom lets the larger side reach 2000 pixels. A 1000 by 500 image gives 2
            ' and 4, so 2 is kept.
            WAmax = 2000 / TamañoOriginal1X
            HAmax = 2000 / TamañoOriginal1Y
            If WAmax < HAmax Then AmpliacionMaxima = WAmax Else AmpliacionMaxima = HAmax
            TamañoOriginalAmpliadoX = TamañoOriginal1X
            TamañoOriginalAmpliadoY = TamañoOriginal1Y
            If ImagenOrigenAmpliado Is Nothing = False Then ImagenOrigenAmpliado.Dispose()
            AplicaRotacion(0)
            ' Bloquea is cleared before the drawing calls below, because they return at once while
            ' it is set.
            Bloquea = False
            Mascaras.Items.Clear()
            Mascaras.Items.Add(Mensajes(1))
            Mascaras.SelectedIndex = 0
            BAmpliacion.Value = 304
            BRotar.Value = 0
            ' Stretch is worked out before Amplia, which reads EstiramientoX and EstiramientoY.
            CalculaEstiramiento()
            Amplia()
            ' The origin is zeroed after Amplia, since Amplia shifts it.
            PosicionX = 0
            PosicionY = 0
            CreaMuestraOrigen(True)
            PresentaPreMuestra()
            PresentaResultado()
            BAlinear_Click(Nothing, Nothing)
            DesbloqueaEdicionImagen()
            ' BAlinear_Click sets the change flag, so the flag is cleared last to make a fresh
            ' import count as unchanged.
            CambiosEnProyecto = False
        End If
    End Sub
    Private Sub BZeroAmpliacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BZeroAmpliacion.Click
        CambiosEnProyecto = True
        ' 304 is the slider value that gives Ampliacion of about 1.
        BAmpliacion.Value = 304
        Amplia()
        CreaMuestraOrigen(True)
        ProcesaEfectos()
        PresentaMuestra()
        PresentaResultado()
    End Sub
    Public Sub ProcesaEfectos()
        Mapa = Nothing
        ' Effects always start from a fresh copy of MapaOrigen, so no effect is applied twice.
        ' Masks run in list order from mask 0, each on the output of the ones before.
        Mapa = New ZaldaRix.K2Drawing.ImagenARGB(MapaOrigen)
        For M As Integer = 0 To Mascaras.Items.Count - 1
            ' Slots 1 to 7 are the brightness, contrast, colour, hue and red, green and blue gain
            ' values stored by GuardaControlesMascara.
            Mapa.AplicaEfectos(Mascara(M), New Point(LX, LY),
                               ControlesMascara(M, 1), ControlesMascara(M, 2), ControlesMascara(M, 3), ControlesMascara(M, 4),
                               ControlesMascara(M, 5), ControlesMascara(M, 6), ControlesMascara(M, 7))
        Next
    End Sub
    Private Sub Principal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Slots 0 to 15 are created here: the base mask plus up to 15 user masks and their text
        ' masks. IniciaVariables needs them to exist because it clears them.
        For I As Integer = 0 To 15
            Mascara(I) = New ZaldaRix.K2Drawing.Mascara(480, 256)
            MascaraTextos(I) = New ZaldaRix.K2Drawing.Mascara(480, 256)
        Next
        IniciaVariables()
        CargaConfiguracion()
        Using Pantalla As Graphics = Me.CreateGraphics
            Pantalla.DrawRectangle(Pens.Gold, Cuadro1.Left - 1, 72, 481, 257)
            Pantalla.DrawRectangle(Pens.Gold, Cuadro2.Left - 1, 72, 481, 257)
        End Using
        BloqueaResultado()
        BDesbloquearResultado.BackColor = Color.Gainsboro
        CambioTamañoResultado()
        ' The command line has its double quote characters cut out one by one, and Timer4 is
        ' started only when some argument was given.
        Llamada = Command.ToString
        If Llamada <> "" Then
            For T As Integer = 1 To Llamada.Length
                If Mid(Llamada, T, 1) = Chr(34) Then
                    Llamada = Mid(Llamada, 1, T - 1) & Mid(Llamada, T + 1)
                End If
            Next
            Timer4.Start()
        End If
        ResultadoBloqueado = False
    End Sub
    Private Sub IniciaVariables()
        For M As Integer = 0 To 15
            For C As Integer = 0 To 22
                ControlesMascara(M, C) = 0
            Next
            ' Default controls: fill index 1, brush size 20, automatic sensitivity 16, sample
            ' sensitivity 70 and mode 3, the automatic add brush.
            ControlesMascara(M, 12) = 1
            ControlesMascara(M, 16) = 20
            ControlesMascara(M, 17) = 16
            ControlesMascara(M, 18) = 70
            ControlesMascara(M, 19) = 3
        Next
        For M As Integer = 0 To 15
            Mascara(M).Clear()
            MascaraTextos(M).Clear()
        Next
        ' The base mask starts fully set until CreaMuestraOrigen rebuilds it from the image.
        For Y As Integer = 0 To 255
            For X As Integer = 0 To 479
                Mascara(0).Pixel(X, Y) = True
            Next
        Next
        MascarasActivas = False
        MostrarPincel = False
    End Sub
    Private Sub OMascaraAutomaticaSumar_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles OMascaraAutomaticaSumar.MouseDown
        ' The current mode is saved. The sensitivity slider is enabled only for the two automatic
        ' modes, because only they read it in AgregaMascara.
        GuardaControlesMascara()
        BSensibilidadAutomatico.Enabled = True
        PresentaMuestra()
    End Sub
    Private Sub OMascaraAutomaticaRestar_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles OMascaraAutomaticaRestar.MouseDown
        GuardaControlesMascara()
        BSensibilidadAutomatico.Enabled = True
        PresentaMuestra()
    End Sub
    Private Sub OMascaraManualSumar_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles OMascaraManualSumar.MouseDown
        GuardaControlesMascara()
        BSensibilidadAutomatico.Enabled = False
        PresentaMuestra()
    End Sub
    Private Sub OMascaraManualRestar_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles OMascaraManualRestar.MouseDown
        GuardaControlesMascara()
        BSensibilidadAutomatico.Enabled = False
        PresentaMuestra()
    End Sub
    Private Sub BTamañoPincel_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTamañoPincel.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()
    End Sub
    Private Sub BAñadirMascara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAñadirMascara.Click
        CambiosEnProyecto = True
        Dim Posicion As Integer = Mascaras.Items.Count
        ' Index 0 is the base entry, so the count is the new mask's index; 15 is the last slot in
        ' the arrays.
        If Posicion <= 15 Then
            MascarasActivas = True
            Timer1.Start()
            Timer3.Start()
            Mascaras.Items.Add("Mascara " & Posicion)
            Mascaras.SelectedIndex = Posicion
            MascaraSeleccionada = Posicion
            For c As Integer = 0 To 22
                ControlesMascara(Posicion, c) = 0
            Next
            ControlesMascara(Posicion, 12) = 1
            ControlesMascara(Posicion, 16) = 20
            ControlesMascara(Posicion, 17) = 16
            ControlesMascara(Posicion, 18) = 70
            ControlesMascara(Posicion, 19) = 3
            CargaControlesMascara()
            BloqueaEdicionImagen()
            DesbloqueaEdicionMascara()
            ' The new mask's undo counter starts at zero and is seeded with its empty state.
            NumeroDeshacer(MascaraSeleccionada) = 0
            GuardaDeshacer()
        End If
    End Sub
    Private Sub GuardaControlesMascara()
        ' While BloqueaGuardarControles is True nothing is written, so the stored values stay as
        ' they are.
        If BloqueaGuardarControles = False Then
            ' Slider values are stored scaled: times 2 for slots 1 to 4 and 8, times 3 for the
            ' three colour gains.
            ControlesMascara(MascaraSeleccionada, 1) = BBrillo.Value * 2
            ControlesMascara(MascaraSeleccionada, 2) = BContraste.Value * 2
            ControlesMascara(MascaraSeleccionada, 3) = BColor.Value * 2
            ControlesMascara(MascaraSeleccionada, 4) = BMatiz.Value * 2
            ControlesMascara(MascaraSeleccionada, 5) = BGananciaRojos.Value * 3
            ControlesMascara(MascaraSeleccionada, 6) = BGananciaVerdes.Value * 3
            ControlesMascara(MascaraSeleccionada, 7) = BGananciaAzules.Value * 3
            ControlesMascara(MascaraSeleccionada, 8) = BUmbralNivelGrises.Value * 2
            ControlesMascara(MascaraSeleccionada, 9) = BUmbralAmplitudGrises.Value
            ControlesMascara(MascaraSeleccionada, 10) = BUmbralBorde.Value
            ' Slot 11 stores the LineOne check state. Slots 14 and 15 are not written here.
            ControlesMascara(MascaraSeleccionada, 11) = LineOne.Checked
            ControlesMascara(MascaraSeleccionada, 12) = RellenoMascara.SelectedIndex
            ControlesMascara(MascaraSeleccionada, 13) = BordeMascara.SelectedIndex
            ControlesMascara(MascaraSeleccionada, 16) = BTamañoPincel.Value
            ControlesMascara(MascaraSeleccionada, 17) = BSensibilidadAutomatico.Value
            ControlesMascara(MascaraSeleccionada, 18) = BSensibilidadMuestra.Value
            ' The mode is coded 1 manual add, 2 manual subtract, 3 automatic add, 4 automatic
            ' subtract; if no option is checked the old code stays.
            If OMascaraManualSumar.Checked = True Then ControlesMascara(MascaraSeleccionada, 19) = 1
            If OMascaraManualRestar.Checked = True Then ControlesMascara(MascaraSeleccionada, 19) = 2
            If OMascaraAutomaticaSumar.Checked = True Then ControlesMascara(MascaraSeleccionada, 19) = 3
            If OMascaraAutomaticaRestar.Checked = True Then ControlesMascara(MascaraSeleccionada, 19) = 4
            ' The picked sample colour is kept per mask as its red, green and blue parts in slots
            ' 20 to 22.
            ControlesMascara(MascaraSeleccionada, 20) = MuestraRecogidaMascara.R
            ControlesMascara(MascaraSeleccionada, 21) = MuestraRecogidaMascara.G
            ControlesMascara(MascaraSeleccionada, 22) = MuestraRecogidaMascara.B
            BloqueaDesbloqueaUmbrales()
        End If
    End Sub
End Class
