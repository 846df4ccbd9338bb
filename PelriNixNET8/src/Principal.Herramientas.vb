' Implements the main form's tool actions: moving masks in the mask order, removing empty texts,
' picking interpolation and LCD colour presets, drawing the threshold indicator, keeping a
' per-mask undo history, sizing the result, locking the result while it is edited by hand,
' rotating the enlarged source image, and turning the result into DB byte lines on the clipboard.
' The handlers share the form's parallel arrays (Mascara, ControlesMascara, Textos and the undo
' arrays) and index them with MascaraSeleccionada or TextoSeleccionado. Most handlers set
' CambiosEnProyecto, change that shared state and then redraw through PresentaResultado,
' PresentaMuestra or CreaMuestraOrigen. Undo snapshots are taken after a change, so the newest
' snapshot always matches the current mask.
Imports k2WinForms
Imports ZaldaRix
Imports ZaldaRix.K2Drawing
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Partial Public Class Principal
    Inherits System.Windows.Forms.Form
#Region "Herramientas mascara redimensionar"
    ''' <summary>
    ''' Swaps the selected mask with its neighbour at offset Avance (+1 or -1) in three parallel
    ''' places: the Mascara array, the Mascaras list items and the ControlesMascara rows. No bounds
    ''' check is made, so the caller must ensure MascaraSeleccionada + Avance is a valid index in
    ''' all three.
    ''' </summary>
    Private Sub AvanzaRetrocedeMascara(ByVal Avance As Int16)
        Dim I As Integer
        ' The flag stays raised while list items are rewritten and is cleared just before the
        ' final SelectedIndex assignment, so anything reading it sees the item swaps as blocked
        ' and only the reselection as live.
        BloqueaSeleccionMascara = True
        Dim Pasada As Mascara
        ' The selected mask is first rebuilt into Pasada so the slot can be overwritten before the
        ' neighbour takes its place.
        Pasada = New Mascara(Mascara(MascaraSeleccionada))
        Mascara(MascaraSeleccionada) = New Mascara(Mascara(MascaraSeleccionada + Avance))
        Mascara(MascaraSeleccionada + Avance) = Pasada
        Pasada = Nothing
        Dim Pasada2 As Object
        Pasada2 = Mascaras.Items(MascaraSeleccionada)
        Mascaras.Items(MascaraSeleccionada) = Mascaras.Items(MascaraSeleccionada + Avance)
        Mascaras.Items(MascaraSeleccionada + Avance) = Pasada2

        ' Swaps the control values at indices 0 to 15 of the two rows through a temporary copy of
        ' the selected row.
        Dim Pasada3(15) As Int16
        For I = 0 To 15
            Pasada3(I) = ControlesMascara(MascaraSeleccionada, I)
        Next
        For I = 0 To 15
            ControlesMascara(MascaraSeleccionada, I) = ControlesMascara(MascaraSeleccionada + Avance, I)
            ControlesMascara(MascaraSeleccionada + Avance, I) = Pasada3(I)
        Next

        BloqueaSeleccionMascara = False
        ' Selection follows the moved mask. For example, with mask 2 selected and Avance 1, the
        ' mask ends up at index 3 and index 3 becomes selected.
        Mascaras.SelectedIndex = MascaraSeleccionada + Avance

    End Sub
    ''' <summary>
    ''' Moves the selected mask one place forward, then records an undo snapshot of the new
    ''' arrangement.
    ''' </summary>
    Private Sub BDelante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDelante.Click
        CambiosEnProyecto = True
        AvanzaRetrocedeMascara(1)
        GuardaDeshacer()
    End Sub

    ''' <summary>
    ''' Moves the selected mask one place back, then records an undo snapshot.
    ''' </summary>
    Private Sub BDetras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDetras.Click
        CambiosEnProyecto = True
        AvanzaRetrocedeMascara(-1)
        GuardaDeshacer()
    End Sub
#End Region
#Region "Textos"
    ''' <summary>
    ''' Stores the edited text structure over the selected entry and redraws, so every change in the
    ''' format window shows at once.
    ''' </summary>
    Private Sub FormatoTexto_Cambio(ByVal T As EstructuraTexto) Handles FormatoTexto.Cambio
        Textos(TextoSeleccionado) = T
        PresentaResultado()
    End Sub
    ''' <summary>
    ''' A text whose content is empty when the format window closes is dropped, so blank entries
    ''' never stay in the list.
    ''' </summary>
    Private Sub FormatoTexto_Cierra() Handles FormatoTexto.Cierra
        If Textos(TextoSeleccionado).Texto = "" Then EliminaTexto()
    End Sub
    ''' <summary>
    ''' Texts occupy indices 1 to TotalTextos. From the selected index onward, each entry is
    ''' overwritten by the next one. For example, with TotalTextos 4 and selection 2, Textos(2)
    ''' takes entry 3 and Textos(3) takes entry 4, and the count becomes 3. When the last text is
    ''' selected the loop never reaches it, and only the count shrinks.
    ''' </summary>
    Private Sub EliminaTexto()
        Dim BorrandoTexto As Boolean
        Dim I As Integer
        For I = 1 To TotalTextos - 1
            If I = TextoSeleccionado Then BorrandoTexto = True
            If BorrandoTexto Then Textos(I) = Textos(I + 1)
        Next
        ' Selection is reset to 0, which is below the first text index, so no text stays selected
        ' after a deletion.
        TextoSeleccionado = 0
        TotalTextos -= 1
    End Sub
#End Region
#Region "Barra sensibilidad automática"
    ''' <summary>
    ''' Moving the automatic-sensitivity bar only stores the mask controls. No redraw is done here.
    ''' </summary>
    Private Sub BSensibilidadAutomatico_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BSensibilidadAutomatico.Scroll
        CambiosEnProyecto = True
        GuardaControlesMascara()
    End Sub
#End Region
#Region "Interpolación"
    ''' <summary>
    ''' Clears all four interpolation menu items so that each click handler can check exactly one of
    ''' them.
    ''' </summary>
    Private Sub DesmarcaInterpolaciones()
        InterpolacionBicubica.Checked = False
        InterpolacionBilinear.Checked = False
        InterpolacionBicubicaAlta.Checked = False
        InterpolacionBilinearAlta.Checked = False
    End Sub
    ''' <summary>
    ''' The source sample is rebuilt before the result and the sample are redrawn, so both show the
    ''' newly chosen interpolation.
    ''' </summary>
    Private Sub PresentaCambiosInterpolacion()
        CreaMuestraOrigen(True)
        PresentaResultado()
        PresentaMuestra()
    End Sub
    Private Sub InterpolacionBicubica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolacionBicubica.Click
        DesmarcaInterpolaciones()
        InterpolacionBicubica.Checked = True
        PresentaCambiosInterpolacion()
    End Sub
    Private Sub InterpolacionBilinear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolacionBilinear.Click
        DesmarcaInterpolaciones()
        InterpolacionBilinear.Checked = True
        PresentaCambiosInterpolacion()
    End Sub
    Private Sub InterpolacionBicubicaAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolacionBicubicaAlta.Click
        DesmarcaInterpolaciones()
        InterpolacionBicubicaAlta.Checked = True
        PresentaCambiosInterpolacion()
    End Sub
    Private Sub InterpolacionBilinearAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolacionBilinearAlta.Click
        DesmarcaInterpolaciones()
        InterpolacionBilinearAlta.Checked = True
        PresentaCambiosInterpolacion()
    End Sub
#End Region
#Region "Selección color LCD"
    ''' <summary>
    ''' Clears all seven LCD colour items, so the menu behaves as a single choice.
    ''' </summary>
    Private Sub DesmarcaColorLCD()
        LCDBlancoNegro.Checked = False
        LCDAzulBlanco.Checked = False
        LCDVerdeNegro.Checked = False
        LCDVerdeLimaNegro.Checked = False
        LCDAmarilloNegro.Checked = False
        LCDNaranjaNegro.Checked = False
        LCDPersonalizado.Checked = False
    End Sub
    ''' <summary>
    ''' Each preset sets the pair of colours used to draw lit and unlit dots, then redraws the
    ''' result.
    ''' </summary>
    Private Sub LCDBlancoNegro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDBlancoNegro.Click
        DesmarcaColorLCD()
        LCDBlancoNegro.Checked = True
        ColorLCDPositivo = System.Drawing.Color.Black
        ColorLCDNegativo = System.Drawing.Color.White
        PresentaResultado()
    End Sub

    Private Sub LCDAzulBlanco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDAzulBlanco.Click
        DesmarcaColorLCD()
        LCDAzulBlanco.Checked = True
        ColorLCDPositivo = Drawing.Color.FromArgb(237, 237, 237)
        ColorLCDNegativo = Drawing.Color.FromArgb(0, 30, 120)
        PresentaResultado()
    End Sub

    Private Sub LCDVerdeNegro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDVerdeNegro.Click
        DesmarcaColorLCD()
        LCDVerdeNegro.Checked = True
        ColorLCDPositivo = System.Drawing.Color.FromArgb(0, 0, 0)
        ColorLCDNegativo = System.Drawing.Color.FromArgb(100, 160, 50)
        PresentaResultado()
    End Sub

    Private Sub LCDVerdeLimaNegro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDVerdeLimaNegro.Click
        DesmarcaColorLCD()
        LCDVerdeLimaNegro.Checked = True
        ColorLCDPositivo = System.Drawing.Color.FromArgb(0, 0, 0)
        ColorLCDNegativo = System.Drawing.Color.FromArgb(150, 175, 0)
        PresentaResultado()
    End Sub

    Private Sub LCDAmarilloNegro_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDAmarilloNegro.Click
        DesmarcaColorLCD()
        LCDAmarilloNegro.Checked = True
        ColorLCDPositivo = System.Drawing.Color.FromArgb(0, 0, 0)
        ColorLCDNegativo = System.Drawing.Color.FromArgb(210, 215, 0)
        PresentaResultado()
    End Sub

    Private Sub LCDNaranjaNegro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDNaranjaNegro.Click
        DesmarcaColorLCD()
        LCDNaranjaNegro.Checked = True
        ColorLCDPositivo = System.Drawing.Color.FromArgb(0, 0, 0)
        ColorLCDNegativo = System.Drawing.Color.FromArgb(210, 100, 0)
        PresentaResultado()
    End Sub

    ''' <summary>
    ''' Uses the stored custom pair. The two buttons below change that pair and then come back here.
    ''' </summary>
    Private Sub LCDPersonalizado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDPersonalizado.Click
        DesmarcaColorLCD()
        LCDPersonalizado.Checked = True
        ColorLCDPositivo = ColorLCDPersonalizadoPositivo
        ColorLCDNegativo = ColorLCDPersonalizadoNegativo
        PresentaResultado()
    End Sub
    ''' <summary>
    ''' The dialog result is not checked. When the dialog is cancelled, its Color keeps the value
    ''' assigned just before, so the custom colour stays the same. Either way the custom preset then
    ''' becomes the active one.
    ''' </summary>
    Private Sub LCDPersonalizarPositivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDPersonalizarPositivo.Click
        SeleccionColor.Color = ColorLCDPersonalizadoPositivo
        SeleccionColor.ShowDialog()
        ColorLCDPersonalizadoPositivo = SeleccionColor.Color
        LCDPersonalizado_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Same flow as the positive colour, but for the negative colour of the custom pair.
    ''' </summary>
    Private Sub LCDPersonalizarNegativo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCDPersonalizarNegativo.Click
        SeleccionColor.Color = ColorLCDPersonalizadoNegativo
        SeleccionColor.ShowDialog()
        ColorLCDPersonalizadoNegativo = SeleccionColor.Color
        LCDPersonalizado_Click(Nothing, Nothing)
    End Sub
#End Region
#Region "Umbral"
    ''' <summary>
    ''' Draws an 8-pixel-wide, 267-row bar straight onto the form at (1052,370). A translucent grey
    ''' band marks the accepted grey range and gold lines mark its edges.
    ''' </summary>
    Private Sub PresentaUmbral()
        Dim Imagen As New K2Drawing.ImagenARGB(8, 133 * 2 + 1)
        Imagen.Clear(New ColorARGB(255, 100, 100, 100))
        Dim I As Integer
        Dim ColorPixel As ColorARGB
        Dim Oro As New ColorARGB(System.Drawing.Color.Gold)
        Dim Gris As New ColorARGB(System.Drawing.Color.DimGray)
        Dim NivelInferior As Integer
        Dim NivelSuperior As Integer
        ' The centre is the level bar value times 2.05 and the width is plus or minus the
        ' amplitude. For example, level 60 and amplitude 20 give 103 to 143, before clamping to 0
        ' to 255.
        NivelInferior = CInt(BUmbralNivelGrises.Value * 2.05 - BUmbralAmplitudGrises.Value)
        NivelSuperior = CInt(BUmbralNivelGrises.Value * 2.05 + BUmbralAmplitudGrises.Value)

        If NivelInferior < 0 Then NivelInferior = 0
        If NivelSuperior < 0 Then NivelSuperior = 0
        If NivelInferior > 255 Then NivelInferior = 255
        If NivelSuperior > 255 Then NivelSuperior = 255

        Dim Yinicio As Integer
        Dim YFin As Integer
        ' Rows are inverted and scaled by 1.04, so light levels sit near the top. Level 103 maps
        ' to row 158 and level 143 to row 116. Level 0 maps to row 265, which still fits in the
        ' 267 rows.
        Yinicio = CInt((255 - NivelInferior) * 1.04)
        YFin = CInt((255 - NivelSuperior) * 1.04)

        Dim Gris2 As Integer
        ' Each row is filled with the grey of its own level at alpha 128. Columns 0 and 7 are
        ' painted DimGray as side borders.
        For I = YFin To Yinicio
            Gris2 = CInt(255 - I / 1.04)
            ColorPixel = New ColorARGB(128, Gris2, Gris2, Gris2)
            Dim X As Integer
            For X = 1 To 6
                Imagen.Pixel(X, I) = ColorPixel
            Next
            Imagen.Pixel(0, I) = Gris
            Imagen.Pixel(7, I) = Gris
        Next
        Dim X2 As Integer
        For X2 = 0 To 7
            Imagen.Pixel(X2, Yinicio) = Oro
            Imagen.Pixel(X2, YFin) = Oro
        Next
        ' The bar is painted through CreateGraphics rather than a paint event, so any repaint of
        ' that area erases it until this method runs again.
        Using Pantalla As Graphics = CreateGraphics(), Dibujo As Image = Imagen.ToImage
            Pantalla.DrawImage(Dibujo, 1052, 370)
        End Using
        Imagen = Nothing
    End Sub
#End Region
#Region "Deshacer"
    ''' <summary>
    ''' Keeps up to 20 snapshots per mask in slots 1 to NumeroDeshacer(M). Each snapshot holds the
    ''' mask plus its 23 control values.
    ''' </summary>
    Private Sub GuardaDeshacer()
        Dim M As Integer = MascaraSeleccionada
        NumeroDeshacer(M) += 1
        Dim I As Integer
        Dim J As Integer
        ' When a 21st snapshot arrives, the count is clamped to 20 and every slot moves down one.
        ' The oldest snapshot leaves slot 1, and slot 20 is then overwritten with the current
        ' state.
        If NumeroDeshacer(M) > 20 Then
            NumeroDeshacer(M) = 20
            For I = 0 To 19
                MascaraDeshacer(M, I) = MascaraDeshacer(M, I + 1)
                For J = 0 To 22
                    ControlesMascaraDeshacer(M, I, J) = ControlesMascaraDeshacer(M, I + 1, J)
                Next
            Next
        End If
        MascaraDeshacer(M, NumeroDeshacer(M)) = New Mascara(Mascara(M))
        Dim K As Integer
        For K = 0 To 22
            ControlesMascaraDeshacer(M, NumeroDeshacer(M), K) = ControlesMascara(M, K)
        Next
    End Sub
    ''' <summary>
    ''' The newest snapshot is the current state, so undo steps to the one below it. For example, a
    ''' count of 3 becomes 2 and slot 2 is restored. When only one snapshot remains, the decrement
    ''' is reversed and the method beeps without changing anything.
    ''' </summary>
    Private Sub Deshace()
        Dim M As Integer = MascaraSeleccionada
        NumeroDeshacer(M) -= 1
        Dim I As Integer
        If NumeroDeshacer(M) < 1 Then
            NumeroDeshacer(M) += 1
            Beep()
            Exit Sub
        End If
        ' Later snapshots are not cleared. The next GuardaDeshacer overwrites the slot just above
        ' the restored one.
        Mascara(M) = New Mascara(MascaraDeshacer(M, NumeroDeshacer(M)))
        For I = 0 To 22
            ControlesMascara(M, I) = ControlesMascaraDeshacer(M, NumeroDeshacer(M), I)
        Next
        ' Restored values are pushed back into the controls before the effects are reapplied, so
        ' the UI and the mask stay in step.
        CargaControlesMascara()
        CambiosEfectos()
    End Sub
#End Region
#Region "Tamaño resultado"
    ''' <summary>
    ''' Moving the mouse over either size bar cancels text placement and text editing and resets the
    ''' cursor.
    ''' </summary>
    Private Sub BTamañoX_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BTamañoX.MouseMove
        NuevoTexto = False
        EditarTexto = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub BTamañoX_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTamañoX.Scroll
        CambiosEnProyecto = True
        CambioTamañoResultado()
    End Sub
    Private Sub BTamañoY_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BTamañoY.MouseMove
        NuevoTexto = False
        EditarTexto = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub BTamañoY_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTamañoY.Scroll
        CambiosEnProyecto = True
        CambioTamañoResultado()
    End Sub
    ''' <summary>
    ''' Converts the bar values into result extents. LX is 2X-1 and LY is 257-2Y, and the Y bar is
    ''' inverted in its label (129-Y). For example, X 64 gives LX 127, and Y 1 gives LY 255 with the
    ''' label showing 128.
    ''' </summary>
    Private Sub CambioTamañoResultado()
        LabelTamañoX.Text = CStr(BTamañoX.Value)
        LabelTamañoY.Text = CStr(129 - BTamañoY.Value)
        Dim Pincel As Brush = Brushes.DimGray
        LX = BTamañoX.Value * 2 - 1
        LY = 257 - BTamañoY.Value * 2
        Using Pantalla As Graphics = CreateGraphics()
            ' Paints over the strip right of LX and the strip below LY inside the 480x258 area
            ' around Cuadro2, hiding what lies outside the new size.
            Pantalla.FillRectangle(Pincel, Cuadro2.Left + LX + 2, Cuadro2.Top - 1, 480 - LX, 258)
            Pantalla.FillRectangle(Pincel, Cuadro2.Left - 1, Cuadro2.Top + LY + 2, LX + 3, 257 - LY)
        End Using
        ' The source sample is rebuilt before the result is redrawn, so the result is redrawn at
        ' the new LX and LY.
        CreaMuestraOrigen(True)
        PresentaResultado()
    End Sub
#End Region
#Region "Edición resultado"
    ''' <summary>
    ''' Opens the manual editor on the current result and its extent, then disables every control
    ''' that would change the result while it is being edited.
    ''' </summary>
    Private Sub BEditarResultado_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEditarResultado.Click
        CambiosEnProyecto = True
        EdicionResultado.Show()
        EdicionResultado.Carga(Resultado, New Point(LX, LY))
        BloqueaResultado()
    End Sub
    ''' <summary>
    ''' The edited mask replaces Resultado directly, and only the sample and the processed view are
    ''' redrawn.
    ''' </summary>
    Private Sub EdicionResultado_Finalizado(ByVal Mascara As Mascara) Handles EdicionResultado.Finalizado
        Resultado = Mascara
        PresentaMuestra()
        PresentaResultadoProcesado()
    End Sub
    ''' <summary>
    ''' Disables geometry, colour, threshold, size and mask controls and marks the unlock button
    ''' gold, so ResultadoBloqueado and the button colour show the locked state together.
    ''' </summary>
    Private Sub BloqueaResultado()
        BEstirarX.Enabled = False
        BEstirarY.Enabled = False
        BAmpliacion.Enabled = False
        BRotar.Enabled = False
        BAlinear.Enabled = False
        Mascaras.Enabled = False
        BSubir.Enabled = False
        BBajar.Enabled = False
        BDerecha.Enabled = False
        BIzquierda.Enabled = False
        SuavizarPixelado.Enabled = False
        BAñadirMascara.Enabled = False
        MenuAgregarMascaraResultadoProyecto.Enabled = False
        BBrillo.Enabled = False
        BContraste.Enabled = False
        BColor.Enabled = False
        BMatiz.Enabled = False
        BGananciaRojos.Enabled = False
        BGananciaVerdes.Enabled = False
        BGananciaAzules.Enabled = False
        BUmbralAmplitudGrises.Enabled = False
        BUmbralNivelGrises.Enabled = False
        BUmbralBorde.Enabled = False
        LineOne.Enabled = False
        BAutoUmbral.Enabled = False
        BZeroAmpliacion.Enabled = False
        BCogerMuestra2.Enabled = False
        BZeroBrillo.Enabled = False
        BZeroContraste.Enabled = False
        BZeroColor.Enabled = False
        BZeroMatiz.Enabled = False
        BZeroRojos.Enabled = False
        BZeroVerdes.Enabled = False
        BZeroAzules.Enabled = False
        RellenoMascara.Enabled = False
        BordeMascara.Enabled = False
        BTamañoX.Enabled = False
        BTamañoY.Enabled = False
        BZeroRotacion.Enabled = False
        BDesbloquearResultado.BackColor = Color.Gold
        ResultadoBloqueado = True
    End Sub
    ''' <summary>
    ''' Re-enables the locked controls, but the five geometry controls come back only when
    ''' MascarasActivas is False. Mask editing stays blocked when list index 0 is selected.
    ''' </summary>
    Private Sub DesbloqueaResultado()
        If Not MascarasActivas Then
            BEstirarX.Enabled = True
            BEstirarY.Enabled = True
            BAmpliacion.Enabled = True
            BRotar.Enabled = True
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
        BBrillo.Enabled = True
        BContraste.Enabled = True
        BColor.Enabled = True
        BMatiz.Enabled = True
        BGananciaRojos.Enabled = True
        BGananciaVerdes.Enabled = True
        BGananciaAzules.Enabled = True
        BUmbralAmplitudGrises.Enabled = True
        BUmbralNivelGrises.Enabled = True
        BUmbralBorde.Enabled = True
        LineOne.Enabled = True
        BAutoUmbral.Enabled = True
        BZeroAmpliacion.Enabled = True
        BCogerMuestra2.Enabled = True
        BZeroBrillo.Enabled = True
        BZeroContraste.Enabled = True
        BZeroColor.Enabled = True
        BZeroMatiz.Enabled = True
        BZeroRojos.Enabled = True
        BZeroVerdes.Enabled = True
        BZeroAzules.Enabled = True
        RellenoMascara.Enabled = True
        BordeMascara.Enabled = True
        BTamañoX.Enabled = True
        BTamañoY.Enabled = True
        BZeroRotacion.Enabled = True
        ResultadoBloqueado = False
        BDesbloquearResultado.BackColor = Color.WhiteSmoke
        If Mascaras.SelectedIndex = 0 Then
            BloqueaEdicionMascara()
        Else
            DesbloqueaEdicionMascara()
        End If
        BloqueaDesbloqueaAtrasDelante()
        ' Redraws last, so the result reflects the re-enabled control values.
        PresentaResultado()
    End Sub
    Private Sub BDesbloquearResultado_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDesbloquearResultado.Click
        ' AndAlso skips the confirmation prompt when nothing is locked.
        If ResultadoBloqueado AndAlso MsgBox(Mensajes(4), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DesbloqueaResultado()
            CambiosEnProyecto = True
        End If
    End Sub
#End Region
#Region "Rotación"
    ''' <summary>
    ''' Maps the source image onto the three corner points that DrawImage's point-array overload
    ''' uses (upper-left, upper-right, lower-left). Each corner lies at half the diagonal from the
    ''' centre. AnguloDiagonal is twice Atan2(X, Y) in degrees, so a 100x100 image gives 90.
    ''' </summary>
    Private Sub AplicaRotacion(ByVal Grados As Integer)
        Dim AnguloDiagonal As Double = Math.Atan2(TamañoOriginalAmpliadoX, TamañoOriginalAmpliadoY) * 180 / Math.PI * 2
        Dim SinRotacion As Boolean
        If Grados = 0 Then SinRotacion = True
        Dim GradosPrevios As Single = Grados
        ' A positive Grados lowers each corner's angle. For a 100x100 image at zero degrees, this
        ' gives 225, so corners fall at 225, 315 and 135 degrees, which are the upper-left,
        ' upper-right and lower-left corners in screen coordinates.
        Grados = CInt(Grados * -1 + 270 - AnguloDiagonal / 2)
        GradosPrevios = Grados - GradosPrevios
        Dim Radio As Single = CSng((TamañoOriginalAmpliadoX ^ 2 + TamañoOriginalAmpliadoY ^ 2) ^ 0.5 / 2)
        Dim Angulo1 As Single = Grados
        Dim X1 As Single = CSng(Math.Cos(Angulo1 * Math.PI / 180) * Radio)
        Dim Y1 As Single = CSng(Math.Sin(Angulo1 * Math.PI / 180) * Radio)
        Dim Angulo2 As Single = CSng(Grados + AnguloDiagonal)
        Dim X2 As Single = CSng(Math.Cos(Angulo2 * Math.PI / 180) * Radio)
        Dim Y2 As Single = CSng(Math.Sin(Angulo2 * Math.PI / 180) * Radio)
        Dim Angulo3 As Single = CSng(Grados + AnguloDiagonal + 180)
        Dim X3 As Single = CSng(Math.Cos(Angulo3 * Math.PI / 180) * Radio)
        Dim Y3 As Single = CSng(Math.Sin(Angulo3 * Math.PI / 180) * Radio)
        Dim LadoMayor As Integer
        If TamañoOriginalAmpliadoX > TamañoOriginalAmpliadoY Then
            LadoMayor = TamañoOriginalAmpliadoX
        Else
            LadoMayor = TamañoOriginalAmpliadoY
        End If
        ' Every corner is shifted by LadoMayor/1.6. For 100x100 that is 62.5, so the upper-left
        ' corner lands near (12.5, 12.5) in a 130-pixel square bitmap.
        Radio = CSng(LadoMayor / 1.6)
        X1 += Radio
        X2 += Radio
        X3 += Radio
        Y1 += Radio
        Y2 += Radio
        Y3 += Radio
        ' MinX and MinY receive the smallest corner coordinates and are left in form fields.
        MinX = 10000
        MinY = 10000
        If X1 < MinX Then MinX = X1
        If X2 < MinX Then MinX = X2
        If X3 < MinX Then MinX = X3
        If Y1 < MinY Then MinY = Y1
        If Y2 < MinY Then MinY = Y2
        If Y3 < MinY Then MinY = Y3
        Dim Puntos() As Point
        ' At zero degrees, the points reuse X1, Y1 and X3 so the three points form an exact
        ' axis-aligned rectangle. Otherwise trigonometric rounding could add a slight skew.
        If SinRotacion Then
            Puntos = New Point() {New Point(CInt(X1), CInt(Y1)), New Point(CInt(X2), CInt(Y1)), New Point(CInt(X1), CInt(Y3))}
        Else
            Puntos = New Point() {New Point(CInt(X1), CInt(Y1)), New Point(CInt(X2), CInt(Y2)), New Point(CInt(X3), CInt(Y3))}
        End If
        Dim Lado As Integer = CInt(LadoMayor * 1.3)
        ' The previous enlarged bitmap is released before it is replaced.
        If ImagenOrigenAmpliado Is Nothing = False Then ImagenOrigenAmpliado.Dispose()
        ImagenOrigenAmpliado = New Bitmap(Lado, Lado)
        Dim Grafico As Graphics = Graphics.FromImage(ImagenOrigenAmpliado)
        Grafico.DrawImage(ImagenOrigen, Puntos)
        Grafico.Dispose()
        CreaMuestraOrigen(True)
        PresentaResultado()
        PresentaMuestra()
    End Sub
    ''' <summary>
    ''' Rotation is applied on every scroll step, then the label shows the bar value.
    ''' </summary>
    Private Sub BRotar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRotar.Scroll
        CambiosEnProyecto = True
        AplicaRotacion(BRotar.Value)
        LabelRotar.Text = CStr(BRotar.Value)
    End Sub
    Private Sub BZeroRotacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BZeroRotacion.Click
        CambiosEnProyecto = True
        BRotar.Value = 0
        AplicaRotacion(BRotar.Value)
        LabelRotar.Text = CStr(BRotar.Value)
    End Sub
#End Region
#Region "Generar código"
    ''' <summary>
    ''' Only shows the options window. Output is built when that window raises Crear.
    ''' </summary>
    Private Sub BGenerarCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BGenerarCodigo.Click
        OpcionesCodigo.Show()
    End Sub
    ''' <summary>
    ''' Builds assembler DB lines from the result, copies them to the clipboard and reports the byte
    ''' counts. The header line is taken from the options text box.
    ''' </summary>
    Private Sub OpcionesCodigo_Crear() Handles OpcionesCodigo.Crear
        Dim Valor As Int16
        Dim Codigo As String = OpcionesCodigo.TextBox1.Text & vbCrLf
        Dim Linea As String = ""
        Dim ContadorX As Integer
        Dim ContadorY As Integer
        Dim ModoSalida As ModoCodigo
        If OpcionesCodigo.MBinario.Checked Then ModoSalida = ModoCodigo.Binario
        If OpcionesCodigo.MDecimal.Checked Then ModoSalida = ModoCodigo.Decimal_
        If OpcionesCodigo.MHexadecimal.Checked Then ModoSalida = ModoCodigo.Hexadecimal
        Dim Ultimo As Integer
        Dim AnchoByte As Integer
        Dim Bits As Integer
        ' The result is drawn with two screen pixels per dot, so only even pixels are sampled. For
        ' example, LX 127 gives MaxX 63, which is 64 columns.
        Dim MaxX As Integer = CInt((LX + 1) / 2 - 1)
        Dim MaxY As Integer = CInt((LY + 1) / 2 - 1)
        Dim ImagenCodigo As New Mascara(MaxX + 1, MaxY + 1)
        Dim X As Integer
        Dim Y As Integer
        Dim B As Integer
        If OpcionesCodigo.PinesAbajo.Checked Then
            For Y = 0 To MaxY
                For X = 0 To MaxX
                    ImagenCodigo.Pixel(X, Y) = Resultado.Pixel(X * 2, Y * 2)
                Next
            Next
        Else
            ' Without PinesAbajo, both axes are mirrored, which turns the image 180 degrees.
            For Y = 0 To MaxY
                For X = 0 To MaxX
                    ImagenCodigo.Pixel(MaxX - X, MaxY - Y) = Resultado.Pixel(X * 2, Y * 2)
                Next
            Next
        End If
        ' The 6963 layout packs each row horizontally into bytes of 8 or 6 dots, with the leftmost
        ' dot as the highest bit. Ultimo rounds the width up to whole bytes. For example, MaxX 63
        ' with 6-dot bytes gives 11 bytes, and Ultimo is 65.
        If OpcionesCodigo.Controlador6963.Checked Then
            Dim PasoY As Integer = 1
            If OpcionesCodigo.LCD8x8.Checked Then
                AnchoByte = 8
            Else
                AnchoByte = 6
            End If
            Bits = AnchoByte - 1
            Ultimo = CInt(Int((MaxX + 1) / AnchoByte + 0.999) * AnchoByte - 1)
            For Y = 0 To MaxY Step PasoY
                Linea = ""
                ContadorX = 0
                For X = 0 To Ultimo Step AnchoByte
                    Valor = 0
                    For B = 0 To Bits
                        ' Dots past MaxX read as 0. AndAlso keeps Pixel from being called there.
                        If X + B <= MaxX AndAlso ImagenCodigo.Pixel(X + B, Y) Then
                            Valor = CShort(Valor + 2 ^ (Bits - B))
                        End If
                    Next
                    If Linea = "" Then
                        Linea &= "DB "
                    Else
                        Linea &= ","
                    End If
                    ' In binary, 6-dot bytes get a "00" prefix so every byte prints as 8 digits.
                    ' For example, dots 101100 give Valor 44, which prints as 00101100b, or 0x2C
                    ' in hex.
                    If AnchoByte = 6 And ModoSalida = ModoCodigo.Binario Then Linea &= "00"
                    Select Case ModoSalida
                        Case ModoCodigo.Binario
                            For B = Bits To 0 Step -1
                                If Valor >= 2 ^ B Then
                                    Valor = CShort(Valor - 2 ^ B)
                                    Linea &= "1"
                                Else
                                    Linea &= "0"
                                End If
                            Next
                            Linea &= "b"
                        Case ModoCodigo.Decimal_
                            Linea &= CStr(Valor)
                        Case ModoCodigo.Hexadecimal
                            Linea = Linea & "0x" & Hex(Valor)
                    End Select
                    ' ContadorX restarts on each row, so it ends as bytes per row, while ContadorY
                    ' counts rows.
                    ContadorX += 1
                Next
                ContadorY += 1
                Codigo = Codigo & Linea & vbCrLf
            Next
        Else
            ' The other layout packs bands of 8 rows per column, with the top row of the band as
            ' bit 0. MaxY 63 gives 8 bands of 64 bytes each.
            Ultimo = MaxX
            For Y = 0 To CInt(Int((MaxY + 1) / 8 + 0.999) * 8 - 1) Step 8
                Linea = ""
                ContadorY = 0
                For X = 0 To Ultimo
                    Valor = 0
                    For B = 7 To 0 Step -1
                        ' Rows past MaxY read as 0. AndAlso stops Pixel from being read outside
                        ' the image.
                        If X <= MaxX And Y + B <= MaxY AndAlso ImagenCodigo.Pixel(X, Y + B) Then
                            Valor = CShort(Valor + 2 ^ B)
                        End If
                    Next
                    If Linea = "" Then
                        Linea &= "DB "
                    Else
                        Linea &= ","
                    End If
                    Select Case ModoSalida
                        Case ModoCodigo.Binario
                            For B = 7 To 0 Step -1
                                If Valor >= 2 ^ B Then
                                    Valor = CShort(Valor - 2 ^ B)
                                    Linea &= "1"
                                Else
                                    Linea &= "0"
                                End If
                            Next
                            Linea &= "b"
                        Case ModoCodigo.Decimal_
                            Linea &= CStr(Valor)
                        Case ModoCodigo.Hexadecimal
                            Linea = Linea & "0x" & Hex(Valor)
                    End Select
                    ' Here the counters trade roles. ContadorY ends as bytes per band and
                    ' ContadorX counts bands, and the message reports them under the same X and Y
                    ' labels.
                    ContadorY += 1
                Next
                ContadorX += 1
                Codigo = Codigo & Linea & vbCrLf
            Next
        End If
        ' The whole text replaces the clipboard contents, and the counts are shown alongside
        ' message 9.
        My.Computer.Clipboard.SetText(Codigo)
        MsgBox(Mensajes(9) & vbCrLf & vbCrLf & "X=" & CStr(ContadorX) & "  Y=" & CStr(ContadorY), MsgBoxStyle.ApplicationModal)
        PresentaMuestra()
        PresentaResultadoProcesado()
    End Sub
#End Region
#Region "Menú"
    ''' <summary>
    ''' Saves the project through the shared save routine, passing True.
    ''' </summary>
    Private Sub MenuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuGuardar.Click
        GuardaProyecto(True)
    End Sub
#End Region
End Class
