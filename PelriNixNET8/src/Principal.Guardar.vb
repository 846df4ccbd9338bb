' Serialises the main form's whole editing state into one gzip-compressed project file, and routes
' the load menu item to CargaProyecto. GuardaProyecto builds the complete byte layout in a
' MemoryStream first, and only then deletes any previous file and writes the compressed copy. The
' layout has no field tags, so the order of the writes is the format itself. The order is: an
' 8-byte signature, the 480x256 result mask, option flags and menu choices, numeric settings, LCD
' colours, the named masks, six ARGB images, and the text layers. The method shares the form's
' fields with the rest of Principal and clears CambiosEnProyecto once the file is written.
Imports ZaldaRix.K2Drawing
Imports ZaldaRix.K2Funciones
Imports ZaldaRix.K2Interfaz
Imports System.IO


Partial Public Class Principal
    Inherits System.Windows.Forms.Form

#Region "Variables"

    'Declaracion de los objetos asociados a la mascara seleccionada


#End Region

#Region "Ficheros"
    ''' <summary>
    ''' Saves the project to RutaProyecto, or to a path chosen in a dialog when PreguntarRuta is
    ''' True or no path is set yet. Cancelling the dialog leaves both the path and the
    ''' unsaved-changes flag untouched.
    ''' </summary>
    Private Sub GuardaProyecto(ByVal PreguntarRuta As Boolean)
        'True al llamar, seguarda como y pregunta la ruta y el nombre del archivo, false indirecto,
        'Si se ha de preguntar por la ruta, o se guarda la primera vez

        Dim LGZIP As Byte()
        Dim LGStream As MemoryStream
        Dim i, j As Integer
        Dim MaskAux As Mascara
        Dim Aux As String
        Dim ImgAux As ImagenARGB

        If PreguntarRuta Or RutaProyecto = "" Then
            SaveFile.Filter = Mensajes(6)
            ' Clearing the name makes the dialog open without the previous file name filled in.
            SaveFile.FileName = ""
            If SaveFile.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            RutaProyecto = SaveFile.FileName
        End If

        ' LGZIP is a scratch buffer, reused for each value's BitConverter bytes, and at the end it
        ' holds the whole uncompressed stream.
        LGZIP = Nothing
        LGStream = New MemoryStream


        ' The eight ASCII codes of "PelriNix" begin the file as its signature.
        For i = 1 To 8  'Identificacion del fichero PelriNix
            LGStream.WriteByte(Asc(Mid("PelriNix", i, 1)))
        Next

        'Mascara Resultado
        MaskAux = New Mascara(Resultado)
        ' The result mask is written row by row, with x running fastest, at one byte per pixel.
        ' That is 480 × 256 = 122,880 bytes, with no stored size, so the dimensions are fixed by
        ' the format.
        For j = 0 To 255
            For i = 0 To 479
                LGStream.WriteByte(CByte(MaskAux.Pixel(i, j)))
            Next
        Next

        ' CByte on a Boolean gives 255 for True and 0 for False, so each flag takes one byte. For
        ' example, Mover = True is written as 255.
        LGStream.WriteByte(CByte(Bloquea))
        LGStream.WriteByte(CByte(BloqueaGuardarControles))
        LGStream.WriteByte(CByte(Mover))
        LGStream.WriteByte(CByte(MostrarPincel))
        LGStream.WriteByte(CByte(MostrarMuestra))
        LGStream.WriteByte(CByte(CrearMascara))
        LGStream.WriteByte(CByte(CogerMuestraMascara))
        LGStream.WriteByte(CByte(QuitarPincelMuestra))
        LGStream.WriteByte(CByte(BloqueaSeleccionMascara))
        LGStream.WriteByte(CByte(IntermitenciaLabelMascara))
        LGStream.WriteByte(CByte(NuevoTexto))
        LGStream.WriteByte(CByte(EditarTexto))
        LGStream.WriteByte(CByte(MoverTexto))
        LGStream.WriteByte(CByte(ResultadoBloqueado))
        LGStream.WriteByte(CByte(MascarasActivas))
        LGStream.WriteByte(CByte(SuavizarPixelado.Checked))
        ' The checked interpolation option is stored as a code from 1 to 4 in the order tested
        ' here. The first checked item wins, and nothing is written when none is checked.
        If InterpolacionBicubica.Checked Then
            LGStream.WriteByte(1)
        ElseIf InterpolacionBilinear.Checked Then
            LGStream.WriteByte(2)
        ElseIf InterpolacionBicubicaAlta.Checked Then
            LGStream.WriteByte(3)
        ElseIf InterpolacionBilinearAlta.Checked Then
            LGStream.WriteByte(4)
        End If
        ' The LCD colour scheme is stored the same way, as codes 1 to 7 for the menu items tested
        ' in this order.
        If LCDBlancoNegro.Checked Then
            LGStream.WriteByte(1)
        ElseIf LCDAzulBlanco.Checked Then
            LGStream.WriteByte(2)
        ElseIf LCDVerdeNegro.Checked Then
            LGStream.WriteByte(3)
        ElseIf LCDVerdeLimaNegro.Checked Then
            LGStream.WriteByte(4)
        ElseIf LCDAmarilloNegro.Checked Then
            LGStream.WriteByte(5)
        ElseIf LCDNaranjaNegro.Checked Then
            LGStream.WriteByte(6)
        ElseIf LCDPersonalizado.Checked Then
            LGStream.WriteByte(7)
        End If

        ' Each numeric setting below is written as the first four bytes of its BitConverter form,
        ' in a fixed sequence. Inserting, removing or reordering one shifts every later field.
        LGZIP = BitConverter.GetBytes(BAmpliacion.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(BEstirarX.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(BEstirarY.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(BRotar.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(BTamañoX.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(BTamañoY.Value)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(PosicionX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(PosicionY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(TamañoX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(TamañoY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(TamañoOriginal1X)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(TamañoOriginal1Y)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(TamañoOriginalAmpliadoX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(TamañoOriginalAmpliadoY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(Ampliacion)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(AmpliacionMaxima)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(EstiramientoX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(EstiramientoY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(MascaraSeleccionada)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(LX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(LY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        LGZIP = BitConverter.GetBytes(MinX)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next
        LGZIP = BitConverter.GetBytes(MinY)
        For i = 0 To 3
            LGStream.WriteByte(LGZIP(i))
        Next

        ' The four LCD colours are stored as R, G, B only, with the alpha dropped. That is 3 bytes
        ' each, 12 bytes in all.
        LGStream.WriteByte(ColorLCDPositivo.R)
        LGStream.WriteByte(ColorLCDPositivo.G)
        LGStream.WriteByte(ColorLCDPositivo.B)

        LGStream.WriteByte(ColorLCDNegativo.R)
        LGStream.WriteByte(ColorLCDNegativo.G)
        LGStream.WriteByte(ColorLCDNegativo.B)

        LGStream.WriteByte(ColorLCDPersonalizadoPositivo.R)
        LGStream.WriteByte(ColorLCDPersonalizadoPositivo.G)
        LGStream.WriteByte(ColorLCDPersonalizadoPositivo.B)

        LGStream.WriteByte(ColorLCDPersonalizadoNegativo.R)
        LGStream.WriteByte(ColorLCDPersonalizadoNegativo.G)
        LGStream.WriteByte(ColorLCDPersonalizadoNegativo.B)

        ' The byte holds the index of the last mask, one less than the list count. With 3 masks it
        ' stores 2.
        LGStream.WriteByte(Mascaras.Items.Count - 1)
        For j = 0 To Mascaras.Items.Count - 1
            ' Each mask record holds: width−1 and height−1 as four bytes each, its pixels row by
            ' row at one byte each, 23 control values at two bytes each (46 bytes), then the list
            ' entry's text ended by a zero byte.
            MaskAux = New Mascara(Mascara(j))
            ' Sizes are stored minus one. A 480-pixel-wide mask stores 479.
            LGZIP = BitConverter.GetBytes(MaskAux.Width - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            LGZIP = BitConverter.GetBytes(MaskAux.Height - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            For y = 0 To MaskAux.Height - 1
                For x = 0 To MaskAux.Width - 1
                    LGStream.WriteByte(CByte(MaskAux.Pixel(x, y)))
                Next
            Next
            For y = 0 To 22
                ' Only the first two bytes of each control value's BitConverter form are kept.
                LGZIP = BitConverter.GetBytes(ControlesMascara(j, y))
                For i = 0 To 1
                    LGStream.WriteByte(LGZIP(i))
                Next
            Next

            Aux = Mascaras.Items.Item(j).ToString
            For i = 1 To Aux.Length
                LGStream.WriteByte(Asc(Mid(Aux, i, 1)))
            Next
            ' The zero terminator marks where the name ends, because no length is stored.
            LGStream.WriteByte(0)
        Next

        ' Four bitmaps are stored in the fixed order: source, enlarged source, sample, processed
        ' result. Each is followed by its width−1, its height−1 and 4 bytes per pixel.
        For n = 1 To 4

            ImgAux = Nothing
            Dim Copia As Bitmap = Nothing

            Select Case n
                Case 1
                    ' A new Bitmap is made from the form's image, and this temporary copy is
                    ' disposed right after ImagenARGB has been built from it.
                    Copia = New Bitmap(ImagenOrigen)
                Case 2
                    Copia = New Bitmap(ImagenOrigenAmpliado)
                Case 3
                    Copia = New Bitmap(Muestra)
                Case 4
                    Copia = New Bitmap(ResultadoProcesado)
            End Select
            ImgAux = New ImagenARGB(Copia)
            Copia.Dispose()

            LGZIP = BitConverter.GetBytes(ImgAux.Width - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            LGZIP = BitConverter.GetBytes(ImgAux.Height - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next

            ' Pixels go row by row in A, R, G, B order. A 100×50 image therefore takes 8 header
            ' bytes plus 100 × 50 × 4 = 20,000 pixel bytes.
            For y = 0 To ImgAux.Height - 1
                For x = 0 To ImgAux.Width - 1
                    LGStream.WriteByte(ImgAux.Pixel(x, y).A)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).R)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).G)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).B)
                Next
            Next

        Next


        ' The two maps follow in the same size-then-ARGB layout: MapaOrigen first, then Mapa.
        For n = 1 To 2  'Guardo la imagen en el stream

            ImgAux = Nothing

            Select Case n
                Case 1
                    ImgAux = New ImagenARGB(MapaOrigen)
                Case 2
                    ImgAux = New ImagenARGB(Mapa)
            End Select

            LGZIP = BitConverter.GetBytes(ImgAux.Width - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            LGZIP = BitConverter.GetBytes(ImgAux.Height - 1)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next

            For y = 0 To ImgAux.Height - 1
                For x = 0 To ImgAux.Width - 1
                    LGStream.WriteByte(ImgAux.Pixel(x, y).A)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).R)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).G)
                    LGStream.WriteByte(ImgAux.Pixel(x, y).B)
                Next
            Next


        Next

        ' The text count and the selected text index are each one byte. Texts are indexed from 1,
        ' so a count of 0 writes no text records.
        LGStream.WriteByte(TotalTextos)
        LGStream.WriteByte(TextoSeleccionado)

        ' Each text record holds its own fixed 480×256 mask, then the text and the font name, each
        ' ended by a zero byte.
        For j = 1 To TotalTextos 'Mascara Textos
            For i = 0 To 255
                For x = 0 To 479
                    LGStream.WriteByte(MascaraTextos(j).Pixel(x, i))
                Next
            Next
            Aux = Textos(j).Texto   'Guardo Texto
            For i = 1 To Aux.Length
                LGStream.WriteByte(Asc(Mid(Aux, i, 1)))
            Next
            LGStream.WriteByte(0)

            Aux = Textos(j).Fuente   'Guardo Texto Fuente
            For i = 1 To Len(Aux)
                LGStream.WriteByte(Asc(Mid(Aux, i, 1)))
            Next
            LGStream.WriteByte(0)

            ' The position X and Y and the size follow as four bytes each.
            LGZIP = BitConverter.GetBytes(Textos(j).Posicion.X)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            LGZIP = BitConverter.GetBytes(Textos(j).Posicion.Y)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            LGZIP = BitConverter.GetBytes(Textos(j).Tamaño)
            For i = 0 To 3
                LGStream.WriteByte(LGZIP(i))
            Next
            ' Bold and italic are stored as 0 or 255. Relleno is written as its raw byte value.
            LGStream.WriteByte(CByte(Textos(j).Negrita))
            LGStream.WriteByte(CByte(Textos(j).Cursiva))
            LGStream.WriteByte(Textos(j).Relleno)
        Next

        ImgAux = Nothing
        MaskAux = Nothing

        ' The complete uncompressed layout is taken out of memory before the disk is touched, so a
        ' failure while building it leaves any existing file as it was.
        LGZIP = LGStream.ToArray()

        ' FileMode.CreateNew below fails if the file already exists, so the old file is deleted
        ' now that the new data is ready.
        If Dir(RutaProyecto) <> "" Then Kill(RutaProyecto)  'Si existe lo borro

        ' CreateNew succeeds here because any file at the path was removed just above.
        Dim LGArchivo As New System.IO.FileStream(RutaProyecto, System.IO.FileMode.CreateNew)
        Dim LGCompress As New System.IO.Compression.GZipStream(LGArchivo, System.IO.Compression.CompressionMode.Compress)

        ' The whole buffer goes through GZipStream, so the file on disk is the compressed form of
        ' the layout above.
        LGCompress.Write(LGZIP, 0, LGZIP.Length)
        ' The compressor is closed before the file stream so that its remaining compressed data
        ' and gzip footer are flushed into the file first.
        LGCompress.Close()
        LGArchivo.Close()
        LGStream.Close()
        LGCompress.Dispose()
        LGArchivo.Dispose()
        LGStream.Dispose()

        ' The project is marked as saved only after the write completes. An exception anywhere
        ' above leaves the flag set.
        CambiosEnProyecto = False

    End Sub

    Private Sub MenuCargar_Click(sender As Object, e As EventArgs) Handles MenuCargar.Click
        CargaProyecto("")
    End Sub


#End Region

End Class
