' Switches the user-facing text of the main form and of the OpcionesCodigo and FormatoTexto forms
' between Spanish and English, and keeps that choice in a text file in the user's application data
' folder. CargaConfiguracion reads the file and calls CargaIdioma. The two language menu items
' call CargaIdioma and then GuardaConfiguracion, which rewrites the file from the menu check
' marks. CargaIdioma fills a local string table, copies its entries into control captions, and
' fills the Mensajes array with prompt texts and file-dialog filters. The file also handles exit,
' the About box and mouse-wheel changes to brush size or zoom, and declares shared enums and a
' text-format structure.
Imports System.IO.Compression

Partial Public Class Principal

    Inherits Form

    'Public Declarations
    Public Enum EIdioma As Byte
        ''' <summary>
        ''' The language is stored in the configuration file as 1 for Español and 2 for Ingles, not
        ''' as these byte values.
        ''' </summary>
        Español = 0
        Ingles = 1
    End Enum

    ''' <summary>
    ''' The three values follow the order of the Binario, Decimal and Hexadecimal captions set on
    ''' OpcionesCodigo from Texto(85) to Texto(87).
    ''' </summary>
    Public Enum ModoCodigo As Integer
        Binario = 0
        Decimal_ = 1
        Hexadecimal = 2
    End Enum

    ''' <summary>
    ''' Holds a text item's position, fill value, content, font family name, size and style flags as
    ''' a single value. Because it is a Structure, assigning it copies every field.
    ''' </summary>
    Public Structure EstructuraTexto
        Dim Posicion As Point
        Dim Relleno As Byte
        Dim Texto As String
        Dim Fuente As String
        Dim Tamaño As Single
        Dim Negrita As Boolean
        Dim Cursiva As Boolean
    End Structure

    'Declaraciones para el Programa 

    'Idiomas
    ''' <summary>
    ''' Sets every visible string on this form and on OpcionesCodigo and FormatoTexto. Both of those
    ''' must already exist when this runs. The chosen language is stored only in IdiomaAPP and the
    ''' menu check marks.
    ''' </summary>
    Private Sub CargaIdioma(ByVal Idioma As EIdioma)
        'Idiomas
        Dim Texto(93) As String


        ' This is stored before any caption changes. GuardaConfiguracion reads MenuEspañol.Checked
        ' rather than this field, so the check marks set in each branch must agree with it.
        IdiomaAPP = Idioma

        ' Any value other than Español takes the English branch, including a number outside 0 to 1
        ' cast to EIdioma.
        If Idioma = EIdioma.Español Then
            MenuIngles.Checked = False
            MenuEspañol.Checked = True

            'Menu
            Texto(0) = "Archivo"
            Texto(1) = "Cargar Proyecto"
            Texto(2) = "Guardar Proyecto"
            Texto(3) = "Importar Imagen"
            Texto(4) = "Crear Mascara desde Resultado de Proyecto"
            Texto(5) = "Exportar resultado en binario TXT"
            Texto(6) = "Salir"

            Texto(7) = "Opciones"
            Texto(9) = "Blanco y Negro"
            Texto(10) = "Azul y Blanco"
            Texto(11) = "Verde y Negro"
            Texto(12) = "Verde Lima y Negro"
            Texto(13) = "Amarillo y Negro"
            Texto(14) = "Naranja y Negro"
            Texto(15) = "Personalizado"

            Texto(18) = "Suavizar Pixelado"
            Texto(19) = "Interpolacion Bicubica"
            Texto(20) = "Interpolacion Bilineal"
            Texto(21) = "Interpolacion Bicubica Alta Calidad"
            Texto(22) = "Interpolacion Bilineal Alta Calidad"
            ' In both branches the Language menu and its two entries are written in the other
            ' language. In Spanish mode they read "Language", "Spanish" and "English".
            Texto(23) = "Language"
            Texto(24) = "Spanish"
            Texto(25) = "English"
            Texto(26) = "Acerca de..."

            'Etiquetas
            Texto(27) = "Estirar"
            Texto(28) = "Tamaño"
            Texto(29) = "ROTAR"
            Texto(30) = "Mascara:"

            Texto(31) = "Tamaño Pincel"
            Texto(32) = "Sensibilidad Automático"

            Texto(33) = "Mascara Color"
            Texto(34) = "Brillo"
            Texto(35) = "Contraste"
            Texto(36) = "Color"
            Texto(37) = "Matiz"
            Texto(38) = "Ganancia"
            Texto(39) = "Rojos"
            Texto(40) = "Verdes"
            Texto(41) = "Azules"

            Texto(42) = "__ Umbral Brillo __"
            Texto(43) = "Umbral Borde"
            Texto(44) = "Amplitud"
            Texto(45) = "Nivel"
            Texto(46) = "Sensibilidad"

            'Botones
            Texto(47) = "Nueva"
            Texto(48) = "Eliminar"
            Texto(49) = "Detras"
            Texto(50) = "Delante"
            Texto(51) = "Sumar Manual"
            Texto(52) = "Restar Manual"
            Texto(53) = "Sumar Automático"
            Texto(54) = "Restar Automático"

            Texto(55) = "Invertir"
            Texto(56) = "Aumentar Grosor"
            Texto(57) = "Disminuir Grosor"
            Texto(58) = "Alinear Img."
            Texto(59) = "Importar Imagen"
            Texto(60) = "Suavizar Pixelado"
            Texto(61) = "EDITAR Resultado"
            Texto(62) = "Desbloquear Resultado"
            Texto(63) = "GENERAR CODIGO"

            'Generar Resultado
            Texto(64) = "Texto:"
            Texto(65) = "Fuente:"
            Texto(66) = "Tamaño Fuente:"
            Texto(67) = "Relleno / Tinta:"
            Texto(68) = "Negrita"
            Texto(69) = "Cursiva"

            'Items de Codigo
            Texto(70) = "Ninguno"
            ' Indices 70 to 76 become the seven RellenoMascara items and 77 to 80 the four
            ' BordeMascara items. Both languages must keep the same order so that a restored
            ' SelectedIndex points to the same option.
            Texto(71) = "Umbral -> Pixel ON"
            Texto(72) = "Umbral -> Pixel OFF"
            Texto(73) = "Umbral -> Pixel NOT"

            Texto(74) = "Solido -> Pixel ON"
            Texto(75) = "Solido -> Pixel OFF"
            Texto(76) = "Solido -> Pixel NOT"

            Texto(77) = "Ninguno"
            Texto(78) = "Solido -> Pixel ON"
            Texto(79) = "Solido -> Pixel OFF"
            Texto(80) = "Solido -> Pixel NOT"

            'Opciones de Código
            Texto(81) = "Etiqueta:"
            Texto(82) = "Codigo en:"
            Texto(83) = "Controlador:"
            Texto(84) = "Conector LCD"
            Texto(85) = "Binario"
            Texto(86) = "Decimal"
            Texto(87) = "Hexadecimal"
            Texto(88) = "Abajo"
            Texto(89) = "Arriba"
            Texto(90) = "Generar Codigo"
            Texto(91) = "Cancelar"

            'Etiquetas
            Texto(92) = "Relleno de mascara:"
            Texto(93) = "Borde de mascara:"

            'Mensajes de Aviso
            Mensajes(1) = "Fondo - Imagen Principal"
            Mensajes(2) = "¿ Guardar el Proyecto ?"
            Mensajes(3) = "¿ Guardar los Cambios ?"
            Mensajes(4) = "Esta acción eliminara los cambios hechos manualmente en el resultado." + vbCrLf +
                          "¿ Está seguro de continuar ?"
            Mensajes(5) = "Fichero Erroneo"

            ' Entries 6 to 8 use the "description|pattern" form of a file dialog Filter. Only the
            ' description before the bar is translated, and the patterns after it are identical in
            ' both languages.
            Mensajes(6) = "Proyecto PelriNix |*.K2Image"
            Mensajes(7) = "Archivo de Texto |*.txt"
            Mensajes(8) = "Archivo de Imagen |*.BMP;*.JPG;*.PNG;*.GIF;*.TIFF;*.EXIG"

            ' The English text of entry 9 adds a blank line and a usage hint that the Spanish text
            ' does not have.
            Mensajes(9) = "Codigo Generado y copiado en el portapapeles"
        Else
            MenuIngles.Checked = True
            MenuEspañol.Checked = False

            'Menu
            Texto(0) = "Archive"
            Texto(1) = "Load Project"
            Texto(2) = "Save Project"
            Texto(3) = "Import Image"
            Texto(4) = "Create Mask from Result of Project"
            Texto(5) = "Export result as binary TXT"
            Texto(6) = "Exit"

            Texto(7) = "Option"
            Texto(9) = "White and Black"
            Texto(10) = "Blue and White"
            Texto(11) = "Green and Black"
            Texto(12) = "Lime Green and Black"
            Texto(13) = "Yellow and Black"
            Texto(14) = "Orange and Black"
            Texto(15) = "Personalized"

            Texto(18) = "Interpolate Pixels"
            Texto(19) = "Interpolation Bicubic"
            Texto(20) = "Interpolation Bilinear"
            Texto(21) = "Interpolation High Quality Bicubic"
            Texto(22) = "Interpolation High Quality Bilinear"
            Texto(23) = "Lenguaje"
            Texto(24) = "Español"
            Texto(25) = "Ingles"
            Texto(26) = "About..."

            'Etiquetas
            Texto(27) = "Stretch"
            Texto(28) = "Size"
            Texto(29) = "Rotate"
            Texto(30) = "Mask:"

            Texto(31) = "Brush Size"
            Texto(32) = "Sensitivity Auto Mask"

            Texto(33) = "Color Mask"
            Texto(34) = "Lightness"
            Texto(35) = "Contrast"
            Texto(36) = "Saturation"
            Texto(37) = "Hue"
            Texto(38) = "Gain"
            Texto(39) = "Red"
            Texto(40) = "Green"
            Texto(41) = "Blue"

            Texto(42) = "_Lightness Threshold_"
            Texto(43) = "Border"
            Texto(44) = "Amplitude"
            Texto(45) = "Level"
            Texto(46) = "Sensitivity"

            'Botones
            Texto(47) = "New"
            Texto(48) = "Delete"
            Texto(49) = "Back"
            Texto(50) = "Before"
            Texto(51) = "Add Manual"
            Texto(52) = "Rest Manual"
            Texto(53) = "Add Auto"
            Texto(54) = "Rest Auto"
            Texto(55) = "Invert Mask"
            Texto(56) = "Border Increase"
            Texto(57) = "Border Decrease"
            Texto(58) = "Aling Image"
            Texto(59) = "Import Image"
            Texto(60) = "Interpolate Pixels"
            Texto(61) = "EDIT Result"
            Texto(62) = "Unlock Result"
            Texto(63) = "GENERATE CODE"

            'Generar Resultado
            Texto(64) = "Text:"
            Texto(65) = "Font:"
            Texto(66) = "Font Size:"
            Texto(67) = "Ink Filling:"
            Texto(68) = "Bold"
            Texto(69) = "Italics"

            'Items de Codigo
            Texto(70) = "Nothing"
            Texto(71) = "Threshold -> Pixel ON"
            Texto(72) = "Threshold -> Pixel OFF"
            Texto(73) = "Threshold -> Pixel NOT"

            Texto(74) = "Solid -> Pixel ON"
            Texto(75) = "Solid -> Pixel OFF"
            Texto(76) = "Solid -> Pixel NOT"

            Texto(77) = "Nothing"
            Texto(78) = "Solid -> Pixel ON"
            Texto(79) = "Solid -> Pixel OFF"
            Texto(80) = "Solid -> Pixel NOT"

            'Opciones de Código
            Texto(81) = "Label:"
            Texto(82) = "Code as:"
            Texto(83) = "Controller:"
            Texto(84) = "Connector LCD"
            Texto(85) = "Binary"
            Texto(86) = "Decimal"
            Texto(87) = "Hexadecimal"
            Texto(88) = "Down"
            Texto(89) = "Up"
            Texto(90) = "Generate Code"
            Texto(91) = "Cancel"

            'Etiquetas
            Texto(92) = "Fill Mask:"
            Texto(93) = "Border Mask:"

            'Mensajes de Aviso
            Mensajes(1) = "Background - Main Image"
            Mensajes(2) = "Save the Project?"
            Mensajes(3) = "Save changes?"
            Mensajes(4) = "This will remove the changes made manually in the result." + vbCrLf +
                          "Continue?"
            Mensajes(5) = "Error File"

            Mensajes(6) = "Project PelriNix |*.K2Image"
            Mensajes(7) = "Text File |*.txt"
            Mensajes(8) = "Imagen File |*.BMP;*.JPG;*.PNG;*.GIF;*.TIFF;*.EXIG"

            Mensajes(9) = "Code generated and copied to the clipboard. " + vbCrLf +
                           vbCrLf +
                           "Use Paste to copy the code in your application."
        End If


        ' The index is read before Clear because clearing removes the selection. The list is then
        ' refilled with the same seven items, so the saved index stays in range, and so does -1
        ' when nothing was selected. For example, index 3 is restored onto the Texto(73) entry in
        ' the new language.
        Dim Elige As Integer = RellenoMascara.SelectedIndex


        RellenoMascara.Items.Clear()

        For t As Integer = 70 To 76
            RellenoMascara.Items.Add(Texto(t))
        Next

        RellenoMascara.SelectedIndex = Elige

        ' The same save-and-restore is applied to BordeMascara, which is refilled with four items.
        Elige = BordeMascara.SelectedIndex

        BordeMascara.Items.Clear()

        For t As Integer = 77 To 80
            BordeMascara.Items.Add(Texto(t))
        Next

        BordeMascara.SelectedIndex = Elige

        'Cargando Opciones para Generar Codigo
        LabelRellenoMascara.Text = Texto(92)
        LabelBordeMascara.Text = Texto(93)

        ' These captions are written straight onto the other forms' controls, so those forms show
        ' the new language the next time they appear.
        OpcionesCodigo.LabelEtiqueta.Text = Texto(81)
        OpcionesCodigo.GrupoCodigo.Text = Texto(82)
        OpcionesCodigo.GrupoControlador.Text = Texto(83)
        OpcionesCodigo.GrupoConector.Text = Texto(84)

        OpcionesCodigo.MBinario.Text = Texto(85)
        OpcionesCodigo.MDecimal.Text = Texto(86)
        OpcionesCodigo.MHexadecimal.Text = Texto(87)
        OpcionesCodigo.PinesAbajo.Text = Texto(88)
        OpcionesCodigo.PinesArriba.Text = Texto(89)

        OpcionesCodigo.Button1.Text = Texto(90)
        OpcionesCodigo.Button2.Text = Texto(91)

        'Cargando Edicion de Texto
        FormatoTexto.LabelMTexto.Text = Texto(64)
        FormatoTexto.LabelMFuente.Text = Texto(65)
        FormatoTexto.LabelMTamañoFuente.Text = Texto(66)
        FormatoTexto.LabelMRelleno.Text = Texto(67)

        FormatoTexto.CNegrita.Text = Texto(68)
        FormatoTexto.CCursiva.Text = Texto(69)

        'Cargando Principal
        BAlinear.Text = Texto(58)
        BCargar.Text = Texto(59)
        SuavizarPixelado.Text = Texto(60)
        BEditarResultado.Text = Texto(61)
        BDesbloquearResultado.Text = Texto(62)
        BGenerarCodigo.Text = Texto(63)

        BInvertirMascara.Text = Texto(55)
        BAumentarGrosor.Text = Texto(56)
        BDisminuirGrosor.Text = Texto(57)
        OMascaraManualSumar.Text = Texto(51)
        OMascaraManualRestar.Text = Texto(52)
        OMascaraAutomaticaSumar.Text = Texto(53)
        OMascaraAutomaticaRestar.Text = Texto(54)

        BAñadirMascara.Text = Texto(47)
        BEliminarMascara.Text = Texto(48)
        BDetras.Text = Texto(49)
        BDelante.Text = Texto(50)


        LabelUmbralBrillo.Text = Texto(42)
        LabelUmbralBorde.Text = Texto(43)
        LabelUmbralAmplitud.Text = Texto(44)
        LabelUmbralNivel.Text = Texto(45)
        LabelUmbralSensibilidad.Text = Texto(46)

        LabelEstirar.Text = Texto(27)
        LabelTamaño.Text = Texto(28)
        LabelROTACION.Text = Texto(29)
        LabelMascara.Text = Texto(30)

        LabelTamañoPincel.Text = Texto(31)
        LabelSensibilidadAuto.Text = Texto(32)

        LabelMascaraColor.Text = Texto(33)
        LabelBrillo.Text = Texto(34)
        LabelContraste.Text = Texto(35)
        LabelColor.Text = Texto(36)
        LabelMatiz.Text = Texto(37)
        ' All three gain labels share the single string Texto(38).
        LabelGanancia1.Text = Texto(38)
        LabelGanancia2.Text = Texto(38)
        LabelGanancia3.Text = Texto(38)
        LabelRojos.Text = Texto(39)
        LabelVerdes.Text = Texto(40)
        LabelAzules.Text = Texto(41)

        MenuAcercaDe.Text = Texto(26)
        MenuIdioma.Text = Texto(23)
        MenuEspañol.Text = Texto(24)
        MenuIngles.Text = Texto(25)

        MenuSuavizarPixelado.Text = Texto(18)
        InterpolacionBicubica.Text = Texto(19)
        InterpolacionBilinear.Text = Texto(20)
        InterpolacionBicubicaAlta.Text = Texto(21)
        InterpolacionBilinearAlta.Text = Texto(22)

        MenuOpciones.Text = Texto(7)
        LCDBlancoNegro.Text = Texto(9)
        LCDAzulBlanco.Text = Texto(10)
        LCDVerdeNegro.Text = Texto(11)
        LCDVerdeLimaNegro.Text = Texto(12)
        LCDAmarilloNegro.Text = Texto(13)
        LCDNaranjaNegro.Text = Texto(14)
        LCDPersonalizado.Text = Texto(15)

        MenuArchivo.Text = Texto(0)
        MenuCargar.Text = Texto(1)
        MenuGuardar.Text = Texto(2)
        MenuImportarImagen.Text = Texto(3)
        MenuAgregarMascaraResultadoProyecto.Text = Texto(4)
        MenuGuardarTXT.Text = Texto(5)
        MenuSalir.Text = Texto(6)
    End Sub

    Private Sub MenuSalir_Click(sender As Object, e As EventArgs) Handles MenuSalir.Click
        ' Principal is the form passed to Application.Run in Program, so closing it ends the
        ' message loop and the application.
        Me.Close()
    End Sub

    'Cambiando el Idioma
    Private Sub MenuEspañol_Click(sender As Object, e As EventArgs) Handles MenuEspañol.Click
        ' The order matters. CargaIdioma updates the check marks first, and GuardaConfiguracion
        ' then reads MenuEspañol.Checked. If the two calls were swapped, the previous language
        ' would be saved.
        CargaIdioma(EIdioma.Español)
        GuardaConfiguracion()
    End Sub

    Private Sub MenuIngles_Click(sender As Object, e As EventArgs) Handles MenuIngles.Click
        CargaIdioma(EIdioma.Ingles)
        GuardaConfiguracion()
    End Sub

    ''' <summary>
    ''' Writes a single line, "Lenguaje=1" for Spanish or "Lenguaje=2" for English, to PelriNix.txt
    ''' under the user's application data folder. CargaConfiguracion reads that line back.
    ''' </summary>
    Private Sub GuardaConfiguracion()
        'Ruta del archivo de configuracion
        Dim Ruta As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\PelriNix.txt"

        'Existe el archivo de Configuracion
        If Dir(Ruta) <> "" Then
            'Borramos el archivo que hay para crear uno nuevo
            Kill(Ruta)
        End If

        'Grabamos un archivo de Configuracion
        Dim Tipo As Integer
        ' The language is taken from the menu check mark, not from IdiomaAPP. Only an unchecked
        ' Spanish item produces 2.
        If MenuEspañol.Checked = True Then Tipo = 1 Else Tipo = 2

        ' File number 1 is also used by CargaConfiguracion. No other code may hold number 1 open
        ' at this point, because FileOpen throws if that number is already in use.
        FileOpen(1, Ruta, OpenMode.Output)

        PrintLine(1, "Lenguaje=" + CStr(Tipo))

        FileClose(1)
    End Sub

    'Carga la configuracion desde el archivo
    Private Sub CargaConfiguracion()
        'Ruta del archivo de configuracion
        Dim Ruta As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\PelriNix.txt"

        'Si no existe el archivo 
        If Dir(Ruta) = "" Then
            ' When no file exists yet, for example on a first run, Spanish is loaded and nothing
            ' is written until the user picks a language from the menu.
            CargaIdioma(EIdioma.Español)
            Exit Sub
        End If

        'Leemos el archivo de configuracion

        Dim Tipo As Integer

        FileOpen(1, Ruta, OpenMode.Input)
        ' "Lenguaje=" is nine characters, so the value starts at character 10. For example,
        ' "Lenguaje=2" gives "2", which becomes 2. An empty file makes LineInput throw, and a
        ' non-numeric value makes CInt throw. In both cases the file is closed before the
        ' exception leaves.
        Try
            Tipo = CInt(Mid(LineInput(1), 10))
        Finally
            FileClose(1)
        End Try

        ' Only 2 selects English. A value of 1, 0 or any other number falls back to Spanish.
        If Tipo = 2 Then
            CargaIdioma(EIdioma.Ingles)
        Else
            CargaIdioma(EIdioma.Español)
        End If

    End Sub

    'Acerca de ...
    Private Sub MenuAcercaDe_Click(sender As Object, e As EventArgs) Handles MenuAcercaDe.Click
        PresentaAcerca()
    End Sub

    ''' <summary>
    ''' Each call creates a new Acercade and shows it modelessly, so several can be open at once.
    ''' The labels are overwritten only when MenuIngles is checked. Otherwise the form keeps the
    ''' text it was built with.
    ''' </summary>
    Private Sub PresentaAcerca()
        Dim acercade As New Acercade()

        If MenuIngles.Checked = True Then
            acercade.Label1.Text = "Software created by"
            acercade.Label2.Text =
            "This software has no limitations. We wanted you to decide its price with a donation. No matter how small, you will help us create more software like this."
            acercade.Button1.Text = "Close"
            acercade.Button2.Text = "Donate"
        End If

        acercade.Show()
    End Sub

    Private Sub Principal_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' The wheel is ignored entirely while either lock flag is True.
        If Bloquea = True Then Exit Sub
        If ResultadoBloqueado = True Then Exit Sub

        ' The wheel is acted on only when the pointer, in form client coordinates, is inside
        ' Cuadro1.
        If Cuadro1.Contains(e.Location) = True Then
            Dim Cambio As Integer
            ' A positive Delta (wheel turned away from the user) gives +1. Zero or a negative
            ' Delta gives -1.
            If e.Delta > 0 Then
                Cambio = 1
            Else
                Cambio = -1
            End If

            ' Brush size changes only when masks are active and no mask sample is being picked. In
            ' every other case the wheel changes the zoom.
            If MascarasActivas = True AndAlso CogerMuestraMascara = False Then
                ' The brush steps by 2 and is clamped to the control's range. For example, with
                ' Value 9, Maximum 10 and a wheel-up, 9 + 2 = 11 is clamped to 10.
                BTamañoPincel.Value = Math.Max(BTamañoPincel.Minimum,
                                             Math.Min(BTamañoPincel.Maximum, BTamañoPincel.Value + Cambio * 2))
                ' Setting Value in code does not raise the Scroll event, so the handler is called
                ' directly. It is passed Nothing for both arguments, so it must not use sender or
                ' e.
                BTamañoPincel_Scroll(Nothing, Nothing)
            Else
                ' Zoom steps by 5 and is clamped the same way. For example, with Value 3, Minimum
                ' 1 and a wheel-down, 3 - 5 = -2 is clamped to 1.
                BAmpliacion.Value = Math.Max(BAmpliacion.Minimum,
                                             Math.Min(BAmpliacion.Maximum, BAmpliacion.Value + Cambio * 5))
                BAmpliacion_Scroll(Nothing, Nothing)
            End If
        End If
    End Sub

End Class
