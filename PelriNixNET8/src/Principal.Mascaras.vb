' Drives the mask panel of the main form. Sliders, check boxes and lists write into the selected
' mask's row of ControlesMascara through GuardaControlesMascara and then redraw through
' PresentaResultado and PresentaMuestra, while CargaControlesMascara copies a row back into the
' controls when the selection changes. Each slider follows the same pattern: MouseDown stops
' Timer1, which redraws the animated mask border; Scroll applies the change live; MouseUp restarts
' Timer1 and calls GuardaDeshacer, so a whole drag becomes one undo step. Timer2 repeats mask
' movement while a direction button is held. Entry 0 of Mascaras acts as the base: it locks mask
' editing, and Mascara(0) is the region used for brush tinting, inversion and colour selection.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ZaldaRix.K2Drawing

Partial Public Class Principal
    Inherits Form

    ''' <summary>
    ''' Copies the selected mask's stored row into the controls. BloqueaGuardarControles stays
    ''' raised throughout, because setting Checked and SelectedIndex raises LineOne_CheckedChanged
    ''' and the combo handlers, which call GuardaControlesMascara and GuardaDeshacer. The flag is
    ''' lowered only after everything is loaded.
    ''' </summary>
    Private Sub CargaControlesMascara()
        BloqueaGuardarControles = True
        ' Columns 1-4 and 8 are stored at twice the slider scale, and columns 5-7 at three times.
        ' CInt rounds halves to even, so a stored 5 loads as 2 and a stored 7 loads as 4. Columns
        ' 9-13 and 16-18 map one to one.
        BBrillo.Value = CInt(ControlesMascara(MascaraSeleccionada, 1) / 2)
        BContraste.Value = CInt(ControlesMascara(MascaraSeleccionada, 2) / 2)
        BColor.Value = CInt(ControlesMascara(MascaraSeleccionada, 3) / 2)
        BMatiz.Value = CInt(ControlesMascara(MascaraSeleccionada, 4) / 2)
        BGananciaRojos.Value = CInt(ControlesMascara(MascaraSeleccionada, 5) / 3)
        BGananciaVerdes.Value = CInt(ControlesMascara(MascaraSeleccionada, 6) / 3)
        BGananciaAzules.Value = CInt(ControlesMascara(MascaraSeleccionada, 7) / 3)
        BUmbralNivelGrises.Value = CInt(ControlesMascara(MascaraSeleccionada, 8) / 2)
        BUmbralAmplitudGrises.Value = ControlesMascara(MascaraSeleccionada, 9)
        BUmbralBorde.Value = ControlesMascara(MascaraSeleccionada, 10)
        LineOne.Checked = (ControlesMascara(MascaraSeleccionada, 11) <> 0)
        RellenoMascara.SelectedIndex = ControlesMascara(MascaraSeleccionada, 12)
        BordeMascara.SelectedIndex = ControlesMascara(MascaraSeleccionada, 13)
        BTamañoPincel.Value = ControlesMascara(MascaraSeleccionada, 16)
        BSensibilidadAutomatico.Value = ControlesMascara(MascaraSeleccionada, 17)
        BSensibilidadMuestra.Value = ControlesMascara(MascaraSeleccionada, 18)
        ' All four mode buttons are cleared first, and then column 19 selects one: 1 is manual
        ' add, 2 manual subtract, 3 automatic add, 4 automatic subtract. Any other value leaves
        ' none checked.
        OMascaraManualSumar.Checked = False
        OMascaraManualRestar.Checked = False
        OMascaraAutomaticaSumar.Checked = False
        OMascaraAutomaticaRestar.Checked = False
        Select Case ControlesMascara(MascaraSeleccionada, 19)
            Case 1
                OMascaraManualSumar.Checked = True
            Case 2
                OMascaraManualRestar.Checked = True
            Case 3
                OMascaraAutomaticaSumar.Checked = True
            Case 4
                OMascaraAutomaticaRestar.Checked = True
        End Select
        ' Columns 20-22 hold the colour sample used by BSensibilidadMuestra_Scroll.
        MuestraRecogidaMascara.R = ControlesMascara(MascaraSeleccionada, 20)
        MuestraRecogidaMascara.G = ControlesMascara(MascaraSeleccionada, 21)
        MuestraRecogidaMascara.B = ControlesMascara(MascaraSeleccionada, 22)
        ' This must run after RellenoMascara is loaded, because it reads column 12.
        BloqueaDesbloqueaUmbrales()
        PresentaUmbral()
        BloqueaGuardarControles = False
    End Sub
    ''' <summary>
    ''' Shared by every effect slider and zero button. It saves the controls into the selected row
    ''' before the two redraws.
    ''' </summary>
    Private Sub CambiosEfectos()
        GuardaControlesMascara()
        PresentaResultado()
        PresentaMuestra()
    End Sub
    ''' <summary>
    ''' Stops the border animation so that Timer1 ticks do not redraw the preview during the drag.
    ''' The matching MouseUp restarts it.
    ''' </summary>
    Private Sub BBrillo_MouseDown(sender As Object, e As MouseEventArgs) Handles BBrillo.MouseDown
        Timer1.Stop()
    End Sub
    ''' <summary>
    ''' Restarts the animation only when masks are active and a mask other than entry 0 is selected.
    ''' It then records a single undo step for the whole drag.
    ''' </summary>
    Private Sub BBrillo_MouseUp(sender As Object, e As MouseEventArgs) Handles BBrillo.MouseUp

        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()

        GuardaDeshacer()
    End Sub
    ''' <summary>
    ''' Scroll fires for each user step; a programmatic change of Value does not raise it. This
    ''' handler marks the project changed and applies the effect live.
    ''' </summary>
    Private Sub BBrillo_Scroll(sender As Object, e As EventArgs) Handles BBrillo.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BContraste_MouseDown(sender As Object, e As MouseEventArgs) Handles BContraste.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BContraste_MouseUp(sender As Object, e As MouseEventArgs) Handles BContraste.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BContraste_Scroll(sender As Object, e As EventArgs) Handles BContraste.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BColor_MouseDown(sender As Object, e As MouseEventArgs) Handles BColor.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BColor_MouseUp(sender As Object, e As MouseEventArgs) Handles BColor.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BColor_Scroll(sender As Object, e As EventArgs) Handles BColor.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BMatiz_MouseDown(sender As Object, e As MouseEventArgs) Handles BMatiz.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BMatiz_MouseUp(sender As Object, e As MouseEventArgs) Handles BMatiz.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BMatiz_Scroll(sender As Object, e As EventArgs) Handles BMatiz.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BGananciaRojos_MouseDown(sender As Object, e As MouseEventArgs) Handles BGananciaRojos.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BGananciaRojos_MouseUp(sender As Object, e As MouseEventArgs) Handles BGananciaRojos.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BRojos_Scroll(sender As Object, e As EventArgs) Handles BGananciaRojos.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BGananciaVerdes_MouseDown(sender As Object, e As MouseEventArgs) Handles BGananciaVerdes.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BGananciaVerdes_MouseUp(sender As Object, e As MouseEventArgs) Handles BGananciaVerdes.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BVerdes_Scroll(sender As Object, e As EventArgs) Handles BGananciaVerdes.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    Private Sub BGananciaAzules_MouseDown(sender As Object, e As MouseEventArgs) Handles BGananciaAzules.MouseDown
        Timer1.Stop()
    End Sub
    Private Sub BGananciaAzules_MouseUp(sender As Object, e As MouseEventArgs) Handles BGananciaAzules.MouseUp
        If MascarasActivas And MascaraSeleccionada <> 0 Then Timer1.Start()
        GuardaDeshacer()
    End Sub
    Private Sub BAzules_Scroll(sender As Object, e As EventArgs) Handles BGananciaAzules.Scroll
        CambiosEnProyecto = True
        CambiosEfectos()
    End Sub

    ''' <summary>
    ''' Rebuilds the source sample with CreaMuestraOrigen before redrawing. Unlike the sliders, it
    ''' neither saves mask controls nor records undo.
    ''' </summary>
    Private Sub SuavizarPixelado_CheckedChanged_1(sender As Object, e As EventArgs) Handles SuavizarPixelado.CheckedChanged
        CambiosEnProyecto = True
        CreaMuestraOrigen(True)
        PresentaResultado()
        PresentaMuestra()
    End Sub
    ''' <summary>
    ''' Each tick redraws the mask with Movimiento True, which drives the border animation.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        PresentaMascara(True)
    End Sub
    ''' <summary>
    ''' Composes one overlay frame in a 480x256 coordinate space. It starts from the selected mask's
    ''' animated border over Mapa, optionally tints the brush disc, optionally draws the sample
    ''' reticle, and paints the result straight onto the form at Cuadro1.
    ''' </summary>
    Private Sub PresentaMascara(ByVal Movimiento As Boolean)

        Dim Resultado As ImagenARGB
        Resultado = Mascara(MascaraSeleccionada).BordeMascaraAnimado(Mapa, Movimiento)

        Dim i As Integer, j As Integer
        ' Half of the brush size in column 16, rounded on conversion to Integer: 20 gives 10, and
        ' 25 gives 12 because halves round to even.
        Dim RadioPincel As Integer = ControlesMascara(MascaraSeleccionada, 16) / 2
        Dim PincelX As Integer = PosicionPincel.X, PincelY As Integer = PosicionPincel.Y
        ' Offsets are stored as i + 25 - PincelX, so the brush radius must stay at or below 25 to
        ' map into 0..50. Radius 25 maps -25..25 onto 0..50.
        Dim redondo(50, 50) As Boolean
        Dim R As Integer, G As Integer, B As Integer
        Dim color1 As ColorARGB
        If MostrarPincel Then
            ' Fills the disc by sweeping rings 0 to RadioPincel over 361 angles each. Adjacent
            ' angles often land on the same pixel, so redondo marks pixels already tinted and
            ' prevents blending them twice. Only pixels inside Mascara(0) are tinted.
            For d = 0 To RadioPincel
                For ang = 0 To 360

                    i = PincelX + Math.Cos(ang * Math.PI / 180) * d
                    j = PincelY + Math.Sin(ang * Math.PI / 180) * d
                    If i >= 0 And i <= 479 And j >= 0 And j <= 255 Then
                        If Mascara(0).Pixel(i, j) And Not redondo(i + 25 - PincelX, j + 25 - PincelY) Then
                            redondo(i + 25 - PincelX, j + 25 - PincelY) = True
                            color1 = Resultado.Pixel(i, j)

                            ' Blends each pixel halfway toward (255, 215, 0). For example, (100,
                            ' 100, 100) becomes (178, 158, 50), because 177.5 and 157.5 round to
                            ' even on assignment to Integer.
                            R = (color1.R + 255) / 2
                            G = (color1.G + 215) / 2
                            B = color1.B / 2

                            Resultado.Pixel(i, j) = New ColorARGB(255, R, G, B)
                        End If
                    End If
                Next
            Next
        End If
        ' The reticle is centred 8 pixels up and left of the brush position, and the colour under
        ' that point is taken as the sample.
        If MostrarMuestra Then
            color1 = Mapa.Pixel(PincelX - 8, PincelY - 8)

            ' While CogerMuestraMascara is set, every redraw copies the colour under the reticle
            ' into MuestraRecogidaMascara and saves it into columns 20-22.
            If CogerMuestraMascara Then
                MuestraRecogidaMascara = color1
                GuardaControlesMascara()
            End If

            Dim AnchoMarca As Integer, ang1 As Integer
            ' Draws rings of radius 12 to 20. Ring 20 is solid gold. The inner rings are gold only
            ' near 0, 90, 180 and 270 degrees, forming four ticks that widen outward as AnchoMarca
            ' grows from 2 to 10. Every other point on these rings is painted in the sampled
            ' colour, which shows the sample as a swatch ring.
            For d = 12 To 20
                AnchoMarca = d - 10
                For ang = 0 To 360

                    i = PincelX - 8 + Math.Cos(ang * Math.PI / 180) * (d)
                    j = PincelY - 8 + Math.Sin(ang * Math.PI / 180) * (d)
                    ' Snaps the angle down to a multiple of 3, so that 47 becomes 45. At d = 19
                    ' (AnchoMarca 9), the 90-degree tick covers ang1 values 84 to 96, which is
                    ' angles 84 to 98.
                    ang1 = 3 * Int(ang / 3)

                    If i >= 0 And i <= 479 And j >= 0 And j <= 255 Then
                        If ((d = 20) Or
                       ((ang1 > 360 - AnchoMarca Or ang1 < AnchoMarca)) Or
                       ((ang1 > 90 - AnchoMarca And ang1 < 90 + AnchoMarca)) Or
                       ((ang1 > 180 - AnchoMarca And ang1 < 180 + AnchoMarca)) Or
                       ((ang1 > 270 - AnchoMarca And ang1 < 270 + AnchoMarca))) Then
                            Resultado.Pixel(i, j) = New ColorARGB(Color.Gold)
                        Else
                            Resultado.Pixel(i, j) = color1
                        End If
                    End If
                Next
            Next
        End If

        ' The frame is drawn directly on the form and not kept, so the next repaint or tick
        ' replaces it. Using disposes both the Graphics and the Image.
        Using Pantalla As Graphics = CreateGraphics(), Dibujo As Image = Resultado.ToImage
            Pantalla.DrawImage(Dibujo, Cuadro1)
        End Using
    End Sub

    ''' <summary>
    ''' Setting Value from code raises no Scroll event, so each zero button calls CambiosEfectos
    ''' itself. It then records undo at once, since a click is a single step.
    ''' </summary>
    Private Sub BZeroBrillo_Click(sender As Object, e As EventArgs) Handles BZeroBrillo.Click
        CambiosEnProyecto = True
        BBrillo.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub
    Private Sub BZeroContraste_Click(sender As Object, e As EventArgs) Handles BZeroContraste.Click
        CambiosEnProyecto = True
        BContraste.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub
    Private Sub BZeroColor_Click(sender As Object, e As EventArgs) Handles BZeroColor.Click
        CambiosEnProyecto = True
        BColor.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub
    Private Sub BZeroMatiz_Click(sender As Object, e As EventArgs) Handles BZeroMatiz.Click
        CambiosEnProyecto = True
        BMatiz.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub

    Private Sub BZeroRojos_Click(sender As Object, e As EventArgs) Handles BZeroRojos.Click
        CambiosEnProyecto = True
        BGananciaRojos.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub

    Private Sub BZeroVerdes_Click(sender As Object, e As EventArgs) Handles BZeroVerdes.Click
        CambiosEnProyecto = True
        BGananciaVerdes.Value = 0

        CambiosEfectos()
        GuardaDeshacer()
    End Sub

    Private Sub BZeroAzules_Click(sender As Object, e As EventArgs) Handles BZeroAzules.Click
        CambiosEnProyecto = True
        BGananciaAzules.Value = 0
        CambiosEfectos()
        GuardaDeshacer()
    End Sub
    ''' <summary>
    ''' The threshold sliders do not touch Timer1; they only record undo on release.
    ''' </summary>
    Private Sub BUmbralBorde_MouseUp(sender As Object, e As MouseEventArgs) Handles BUmbralBorde.MouseUp
        GuardaDeshacer()
    End Sub

    ''' <summary>
    ''' Saves the controls and redraws the result only. The level and amplitude sliders also call
    ''' PresentaUmbral.
    ''' </summary>
    Private Sub BUmbralBorde_Scroll(sender As Object, e As EventArgs) Handles BUmbralBorde.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()
        PresentaResultado()
    End Sub
    ''' <summary>
    ''' This also fires when CargaControlesMascara sets Checked, which is why CambiosEnProyecto is
    ''' not set here.
    ''' </summary>
    Private Sub LineOne_CheckedChanged(sender As Object, e As EventArgs) Handles LineOne.CheckedChanged
        GuardaControlesMascara()
        PresentaResultado()
        GuardaDeshacer()
    End Sub

    Private Sub BUmbralNivelGrises_MouseUp(sender As Object, e As MouseEventArgs) Handles BUmbralNivelGrises.MouseUp
        GuardaDeshacer()
    End Sub
    Private Sub BUmbralNivelGrises_Scroll(sender As Object, e As EventArgs) Handles BUmbralNivelGrises.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()
        PresentaUmbral()
        PresentaResultado()
    End Sub

    Private Sub BUmbralAmplitudGrises_MouseUp(sender As Object, e As MouseEventArgs) Handles BUmbralAmplitudGrises.MouseUp
        GuardaDeshacer()
    End Sub
    Private Sub BUmbralAmplitudGrises_Scroll(sender As Object, e As EventArgs) Handles BUmbralAmplitudGrises.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()
        PresentaUmbral()
        PresentaResultado()
    End Sub

    ''' <summary>
    ''' The changed flag is set on a user click, not in SelectedIndexChanged. This keeps
    ''' CargaControlesMascara's programmatic selection from marking the project changed.
    ''' </summary>
    Private Sub RellenoMascara_MouseClick(sender As Object, e As MouseEventArgs) Handles RellenoMascara.MouseClick
        CambiosEnProyecto = True
    End Sub
    Private Sub RellenoMascara_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RellenoMascara.SelectedIndexChanged
        GuardaControlesMascara()
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    ''' <summary>
    ''' Grows the mask's pixels directly rather than changing a ControlesMascara value, so
    ''' GuardaControlesMascara is not needed.
    ''' </summary>
    Private Sub BAumentarGrosor_Click(sender As Object, e As EventArgs) Handles BAumentarGrosor.Click
        CambiosEnProyecto = True
        Mascara(MascaraSeleccionada).AumentaGrosorMascara
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    Private Sub BDisminuirGrosor_Click(sender As Object, e As EventArgs) Handles BDisminuirGrosor.Click
        CambiosEnProyecto = True
        Mascara(MascaraSeleccionada).DisminuyeGrosorMascara
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    Private Sub BordeMascara_MouseClick(sender As Object, e As MouseEventArgs) Handles BordeMascara.MouseClick
        CambiosEnProyecto = True
    End Sub
    Private Sub BordeMascara_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BordeMascara.SelectedIndexChanged
        GuardaControlesMascara()
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    Private Sub BInvertirMascara_Click(sender As Object, e As EventArgs) Handles BInvertirMascara.Click
        CambiosEnProyecto = True
        ' Inversion is bounded by Mascara(0), which is passed as the reference region.
        Mascara(MascaraSeleccionada).InivierteMascara(Mascara(0))
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    ''' <summary>
    ''' Called when entry 0 is selected and when the last mask is deleted. DesbloqueaEdicionMascara
    ''' does the reverse.
    ''' </summary>
    Private Sub BloqueaEdicionMascara()
        OMascaraAutomaticaSumar.Enabled = False
        OMascaraAutomaticaRestar.Enabled = False
        OMascaraManualSumar.Enabled = False
        OMascaraManualRestar.Enabled = False
        BAumentarGrosor.Enabled = False
        BDisminuirGrosor.Enabled = False
        BInvertirMascara.Enabled = False
        BTamañoPincel.Enabled = False
        BSensibilidadAutomatico.Enabled = False
        BSensibilidadMuestra.Enabled = False
        BCogerMuestra2.Enabled = False
        BDelante.Enabled = False
        BDetras.Enabled = False
        RellenoMascara.Enabled = True
        BordeMascara.Enabled = False
        BEliminarMascara.Enabled = False
    End Sub
    Private Sub DesbloqueaEdicionMascara()
        OMascaraAutomaticaSumar.Enabled = True
        OMascaraAutomaticaRestar.Enabled = True
        OMascaraManualSumar.Enabled = True
        OMascaraManualRestar.Enabled = True
        BAumentarGrosor.Enabled = True
        BDisminuirGrosor.Enabled = True
        BInvertirMascara.Enabled = True
        BTamañoPincel.Enabled = True
        BSensibilidadAutomatico.Enabled = True
        BCogerMuestra2.Enabled = True
        RellenoMascara.Enabled = True
        BordeMascara.Enabled = True
        BEliminarMascara.Enabled = True
    End Sub
    ''' <summary>
    ''' The geometry controls (stretch, zoom, rotate, align) are enabled only when MascarasActivas
    ''' is False. All other image and effect controls are always re-enabled.
    ''' </summary>
    Private Sub DesbloqueaEdicionImagen()
        If MascarasActivas = False Then


            BEstirarX.Enabled = True
            BEstirarY.Enabled = True
            BAmpliacion.Enabled = True
            BRotar.Enabled = True
            BZeroRotacion.Enabled = True
            BAlinear.Enabled = True
        End If
        Mascaras.Enabled = True

        BSubir.Enabled = True
        BBajar.Enabled = True
        BDerecha.Enabled = True
        BIzquierda.Enabled = True
        SuavizarPixelado.Enabled = True

        BAñadirMascara.Enabled = True
        MenuAgregarMascaraResultadoProyecto.Enabled = True
        MenuGuardar.Enabled = True
        MenuGuardarTXT.Enabled = True


        BBrillo.Enabled = True
        BContraste.Enabled = True
        BColor.Enabled = True
        BMatiz.Enabled = True
        BGananciaRojos.Enabled = True
        BGananciaVerdes.Enabled = True
        BGananciaAzules.Enabled = True
        BUmbralAmplitudGrises.Enabled = True
        BUmbralNivelGrises.Enabled = True
        BZeroBrillo.Enabled = True
        BZeroContraste.Enabled = True
        BZeroColor.Enabled = True
        BZeroMatiz.Enabled = True
        BZeroVerdes.Enabled = True
        BZeroRojos.Enabled = True
        BZeroAzules.Enabled = True
        BUmbralBorde.Enabled = True
        LineOne.Enabled = True

        BTamañoX.Enabled = True
        BTamañoY.Enabled = True
        BZeroAmpliacion.Enabled = True

    End Sub
    ''' <summary>
    ''' Disables only the geometry controls that DesbloqueaEdicionImagen enables conditionally.
    ''' </summary>
    Private Sub BloqueaEdicionImagen()
        BEstirarX.Enabled = False
        BEstirarY.Enabled = False
        BAmpliacion.Enabled = False
        BZeroAmpliacion.Enabled = False
        BRotar.Enabled = False
        BZeroRotacion.Enabled = False
        BAlinear.Enabled = False


    End Sub
    ''' <summary>
    ''' BDetras is allowed for indices 2 to Count-1 and BDelante for 1 to Count-2. With Count 4
    ''' (entry 0 plus three masks), index 1 gets only Delante, 2 gets both, 3 gets only Detras, and
    ''' 0 gets neither.
    ''' </summary>
    Private Sub BloqueaDesbloqueaAtrasDelante()
        If MascaraSeleccionada <= Mascaras.Items.Count - 1 And MascaraSeleccionada > 1 Then
            BDetras.Enabled = True
        Else
            BDetras.Enabled = False
        End If
        If MascaraSeleccionada < Mascaras.Items.Count - 1 And MascaraSeleccionada >= 1 Then
            BDelante.Enabled = True
        Else
            BDelante.Enabled = False
        End If

    End Sub
    Private Sub BloqueaDesbloqueaUmbrales()
        ' The thresholds apply only to fill values 1 to 3 in column 12. A value of 0 or anything
        ' above 3 disables all five threshold controls.
        If ControlesMascara(MascaraSeleccionada, 12) > 3 Or ControlesMascara(MascaraSeleccionada, 12) = 0 Then
            BUmbralAmplitudGrises.Enabled = False
            BUmbralNivelGrises.Enabled = False
            BAutoUmbral.Enabled = False
            BUmbralBorde.Enabled = False
            LineOne.Enabled = False
        Else
            BUmbralAmplitudGrises.Enabled = True
            BUmbralNivelGrises.Enabled = True
            BAutoUmbral.Enabled = True
            BUmbralBorde.Enabled = True
            LineOne.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Takes the gray level of each mask pixel as the rounded mean of R, G and B. It accumulates
    ''' the sum and the extremes, halves them to slider scale, and derives amplitude as max/3 and
    ''' level as mean/1.8, each clamped to 0-125.
    ''' </summary>
    Private Sub BAutoUmbral_Click_1(sender As Object, e As EventArgs) Handles BAutoUmbral.Click
        Dim x As Integer, y As Integer
        Dim ValorGrises, MediaGrises, MinimoGrises, MaximoGrises As Integer
        Dim color1 As ColorARGB

        CambiosEnProyecto = True

        ' Counts the pixels of the mask. An empty mask divides by one instead of zero, so the mean
        ' comes out as 0, and the minimum stays at 256.
        Dim areas As Integer = 0
        MediaGrises = 0
        MaximoGrises = 0
        MinimoGrises = 256
        For y = 0 To 255
            For x = 0 To 479

                If Mascara(MascaraSeleccionada).Pixel(x, y) Then


                    color1 = Mapa.Pixel(x, y)

                    areas += 1
                    ValorGrises = 0
                    ValorGrises += color1.R
                    ValorGrises += color1.G
                    ValorGrises += color1.B
                    ValorGrises = ValorGrises / 3
                    If ValorGrises < MinimoGrises Then
                        MinimoGrises = ValorGrises
                    End If
                    If ValorGrises > MaximoGrises Then
                        MaximoGrises = ValorGrises
                    End If
                    MediaGrises += ValorGrises
                End If
            Next
        Next
        MediaGrises = MediaGrises / Math.Max(areas, 1) / 2

        MaximoGrises = MaximoGrises / 2
        MinimoGrises = MinimoGrises / 2

        ' Worked example: a mean gray of 180 and a maximum of 240 give MediaGrises 90 and
        ' MaximoGrises 120, so amplitude is 40 and level is 90/1.8 = 50.
        Dim UmbralAmplitud As Integer = MaximoGrises / 3
        Dim UmbralGrises As Integer = MediaGrises / 1.8
        If UmbralAmplitud < 0 Then
            UmbralAmplitud = 0
        End If
        If UmbralGrises < 0 Then
            UmbralGrises = 0
        End If
        If UmbralAmplitud > 125 Then
            UmbralAmplitud = 125
        End If
        If UmbralGrises > 125 Then
            UmbralGrises = 125
        End If
        ' Setting Value raises no Scroll event, so the save, threshold display, redraw and undo
        ' follow explicitly.
        BUmbralAmplitudGrises.Value = UmbralAmplitud
        BUmbralNivelGrises.Value = UmbralGrises

        GuardaControlesMascara()
        PresentaUmbral()
        PresentaResultado()
        GuardaDeshacer()
    End Sub
    ''' <summary>
    ''' Enters colour-pick mode. It stops the border animation, shows the pipette cursor loaded by
    ''' file name, and raises CogerMuestraMascara, which PresentaMascara acts on.
    ''' </summary>
    Private Sub BCogerMuestra2_Click_2(sender As Object, e As EventArgs) Handles BCogerMuestra2.Click
        CambiosEnProyecto = True
        Timer1.Stop()
        Cursor = New Cursor("PipetaNO.ico")

        CogerMuestraMascara = True
    End Sub
    Private Sub BSensibilidadMuestra_MouseUp(sender As Object, e As MouseEventArgs) Handles BSensibilidadMuestra.MouseUp
        GuardaDeshacer()
    End Sub
    Private Sub BSensibilidadMuestra_Scroll(sender As Object, e As EventArgs) Handles BSensibilidadMuestra.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()

        ' Rebuilds the mask from the sample colour inside Mascara(0), starting at (LX, LY). The
        ' tolerance is inverted: a slider value of 70 passes 30.
        Mascara(MascaraSeleccionada).CreaMascaraDesdeColor(Mascara(0), New Point(LX, LY), Mapa, MuestraRecogidaMascara, 100 - BSensibilidadMuestra.Value)
        PresentaResultado()
    End Sub

    Private Sub Mascaras_KeyUp(sender As Object, e As KeyEventArgs) Handles Mascaras.KeyUp
        ' Typing in the combo renames the selected mask by writing the edited text into its item.
        Mascaras.Items(MascaraSeleccionada) = Mascaras.Text
    End Sub
    Private Sub Mascaras_LostFocus(sender As Object, e As EventArgs) Handles Mascaras.LostFocus
        ' Returns the combo to the mask actually selected after the text has been edited.
        Mascaras.SelectedIndex = MascaraSeleccionada
    End Sub
    Private Sub Mascaras_MouseClick(sender As Object, e As MouseEventArgs) Handles Mascaras.MouseClick
        CambiosEnProyecto = True
    End Sub
    ''' <summary>
    ''' Skipped while BloqueaSeleccionMascara is raised, as during deletion, when items are shifted
    ''' and the selection is reset. Entry 0 locks editing, hides the brush, disables the move
    ''' buttons and stops the animation, and any other entry does the opposite.
    ''' </summary>
    Private Sub Mascaras_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Mascaras.SelectedIndexChanged

        If BloqueaSeleccionMascara = False Then

            If Mascaras.SelectedIndex = 0 Then

                BloqueaEdicionMascara()
                MostrarPincel = False
                BSubir.Enabled = False
                BBajar.Enabled = False
                BIzquierda.Enabled = False
                BDerecha.Enabled = False
                Timer1.Stop()
            Else
                DesbloqueaEdicionMascara()

                MostrarPincel = True

                BSubir.Enabled = True
                BBajar.Enabled = True
                BIzquierda.Enabled = True
                BDerecha.Enabled = True

                Timer1.Start()
            End If


            ' Must be set before CargaControlesMascara and BloqueaDesbloqueaAtrasDelante, because
            ' both read MascaraSeleccionada.
            MascaraSeleccionada = Mascaras.SelectedIndex

            CargaControlesMascara()
            BloqueaDesbloqueaAtrasDelante()
            PresentaMuestra()
            PresentaResultado()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected mask. Each later slot is rebuilt from the next one, together with its
    ''' 23 control columns and item text. The last item is then removed, and its row is reset to
    ''' defaults: fill 1, brush 20, automatic sensitivity 16, sample sensitivity 70, mode 3.
    ''' </summary>
    Private Sub BEliminarMascara_Click(sender As Object, e As EventArgs) Handles BEliminarMascara.Click
        CambiosEnProyecto = True
        ' With nothing selected, it beeps and returns before the timer or any list is touched.
        If Mascaras.SelectedIndex = -1 Then
            Beep()
            Exit Sub
        End If
        Timer1.Stop()
        ' Blocks reloading while items are overwritten. Assigning items can raise
        ' SelectedIndexChanged with a half-shifted state.
        BloqueaSeleccionMascara = True
        Dim sel = Mascaras.SelectedIndex

        Dim i As Integer, j As Integer, con As Integer
        For j = sel To Mascaras.Items.Count - 2
            Mascara(j) = Nothing
            Mascara(j) = New Mascara(Mascara(j + 1))
            For i = 0 To 22
                ControlesMascara(j, i) = ControlesMascara(j + 1, i)
            Next
            Mascaras.Items(j) = Mascaras.Items(j + 1)


        Next
        con = Mascaras.Items.Count - 1

        Mascaras.Items.RemoveAt(con)
        BloqueaGuardarControles = True
        Mascara(con).Clear()
        For i = 0 To 22
            ControlesMascara(con, i) = 0

        Next
        ControlesMascara(con, 12) = 1   'RellenoMascara.SelectedIndex
        ControlesMascara(con, 16) = 20 'BTamañoPincel.Value
        ControlesMascara(con, 17) = 16 'BSensibilidadAutomatico.Value
        ControlesMascara(con, 18) = 70 'BSensibilidadMuestra.Value
        ControlesMascara(con, 19) = 3
        BloqueaGuardarControles = False
        BloqueaSeleccionMascara = False

        ' Runs SelectedIndexChanged in full, because the block flag has just been lowered, so
        ' entry 0 is loaded and editing is locked.
        Mascaras.SelectedIndex = 0

        ' With only the base entry left, masks are switched off and the picture tools come back.
        ' Otherwise the border animation restarts, as elsewhere only for a mask other than the
        ' base entry that is now selected.
        If Mascaras.Items.Count = 1 Then 'Vuelve llamara a mascaras selected index change en la linea arriba
            MascarasActivas = False
            BloqueaEdicionMascara()
            DesbloqueaEdicionImagen()
        Else
            If MascaraSeleccionada <> 0 Then Timer1.Start()
        End If


        PresentaResultado()
        PresentaMuestra()



        GuardaDeshacer()


    End Sub
    ''' <summary>
    ''' Repeats the last movement while a direction button stays pressed.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        MueveMascara()

    End Sub

    ''' <summary>
    ''' The MouseDown handlers call this before Timer2 starts, so a single press moves one step.
    ''' Each later tick moves five, because Timer2.Enabled adds four more.
    ''' </summary>
    Private Sub MueveMascara()
        Mascara(MascaraSeleccionada).MueveMascara(UltimoMovimientoMascara)
        If Timer2.Enabled Then
            For i = 1 To 4
                Mascara(MascaraSeleccionada).MueveMascara(UltimoMovimientoMascara)

            Next
        End If

        PresentaResultado()
    End Sub

    ''' <summary>
    ''' With masks active, the direction buttons move the selected mask. Otherwise they pan the
    ''' image by Ampliacion: up adds to PosicionY and right subtracts from PosicionX. The source
    ''' sample is then rebuilt and the effects are reprocessed.
    ''' </summary>
    Private Sub BSubir_MouseDown(sender As Object, e As EventArgs) Handles BSubir.MouseDown

        If MascarasActivas Then
            UltimoMovimientoMascara = Movimientos.Arriba
            MueveMascara()


            Timer2.Start()
        Else
            PosicionY += Ampliacion
            CreaMuestraOrigen(True)
            ProcesaEfectos()
        End If
    End Sub
    Private Sub BBajar_MouseDown(sender As Object, e As EventArgs) Handles BBajar.MouseDown
        If MascarasActivas Then
            UltimoMovimientoMascara = Movimientos.Abajo
            MueveMascara()
            Timer2.Start()
        Else
            PosicionY -= Ampliacion
            CreaMuestraOrigen(True)
            ProcesaEfectos()

        End If
    End Sub
    Private Sub BDerecha_MouseDown(sender As Object, e As EventArgs) Handles BDerecha.MouseDown
        If MascarasActivas Then
            UltimoMovimientoMascara = Movimientos.Derecha
            MueveMascara()
            Timer2.Start()
        Else
            PosicionX -= Ampliacion
            CreaMuestraOrigen(True)
            ProcesaEfectos()

        End If
    End Sub
    Private Sub BIzquierda_MouseDown(sender As Object, e As EventArgs) Handles BIzquierda.MouseDown
        If MascarasActivas Then
            UltimoMovimientoMascara = Movimientos.Izquierda
            MueveMascara()
            Timer2.Start()
        Else
            PosicionX += Ampliacion
            CreaMuestraOrigen(True)
            ProcesaEfectos()

        End If
    End Sub

    ''' <summary>
    ''' Ends the repeat and records one undo step for the whole hold, in both modes.
    ''' </summary>
    Private Sub BSubir_MouseUp(sender As Object, e As MouseEventArgs) Handles BSubir.MouseUp
        Timer2.Stop()
        GuardaDeshacer()
    End Sub
    Private Sub BBajar_MouseUp(sender As Object, e As MouseEventArgs) Handles BBajar.MouseUp
        Timer2.Stop()
        GuardaDeshacer()
    End Sub
    Private Sub BDerecha_MouseUp(sender As Object, e As MouseEventArgs) Handles BDerecha.MouseUp
        Timer2.Stop()
        GuardaDeshacer()

    End Sub

    Private Sub BIzquierda_MouseUp(sender As Object, e As MouseEventArgs) Handles BIzquierda.MouseUp
        Timer2.Stop()
        GuardaDeshacer()
    End Sub

    ''' <summary>
    ''' Toggles LabelSinMascara between gold and dim gray on every tick, making it blink.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        If IntermitenciaLabelMascara = True Then
            IntermitenciaLabelMascara = False
            LabelSinMascara.ForeColor = Color.Gold
        Else
            IntermitenciaLabelMascara = True

            LabelSinMascara.ForeColor = Color.DimGray
        End If
    End Sub
End Class
