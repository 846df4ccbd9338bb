Imports System.IO
Imports System.IO.Compression
Imports ZaldaRix.K2Drawing

Partial Public Class Principal
    Inherits System.Windows.Forms.Form

#Region "Resultado"
    ''' <summary>
    ''' Matriz de orden 4x4 con la que la seleccion se aclara dentro de la banda de umbral.
    ''' </summary>
    Private Shared ReadOnly OrdenUmbral(,) As Integer = {{0, 8, 2, 10}, {12, 4, 14, 6}, {3, 11, 1, 9}, {15, 7, 13, 5}}

    ''' <summary>
    ''' Rehace Mapa con los efectos de cada mascara y Resultado con las mascaras (la 0 primero y las
    ''' siguientes encima) y los textos, y lo presenta. Con el resultado bloqueado (editado a mano)
    ''' solo lo vuelve a presentar.
    ''' </summary>
    Private Sub PresentaResultado()
        If Bloquea = True Then Exit Sub
        If ResultadoBloqueado = False Then
            ProcesaEfectos()
            Resultado = New Mascara(480, 256)
            For M As Integer = 0 To Mascaras.Items.Count - 1
                ' Relleno: 1 a 3 umbral ON/OFF/NOT, 4 a 6 solido ON/OFF/NOT. Borde: 1 a 3 ON/OFF/NOT.
                Select Case ControlesMascara(M, 12)
                    Case 1 To 3
                        AplicaMascaraResultado(SeleccionUmbral(M), ControlesMascara(M, 12))
                    Case 4 To 6
                        AplicaMascaraResultado(Mascara(M), ControlesMascara(M, 12) - 3)
                End Select
                If ControlesMascara(M, 13) > 0 Then AplicaMascaraResultado(Mascara(M).BordeMascara, ControlesMascara(M, 13))
            Next
            For T As Integer = 1 To TotalTextos
                MascaraTextos(T) = New Mascara(DibujaTexto(Textos(T)))
                ' Relleno del texto: 0 ON, 1 OFF, 2 NOT.
                AplicaMascaraResultado(MascaraTextos(T), Textos(T).Relleno + 1)
            Next
        End If
        PresentaResultadoProcesado()
    End Sub

    ''' <summary>
    ''' Pixeles oscuros de la mascara M: por debajo de la banda de umbral siempre, dentro de ella
    ''' cada vez menos hacia el lado claro, y los bordes si el umbral de borde esta activo.
    ''' </summary>
    Private Function SeleccionUmbral(ByVal M As Integer) As Mascara
        Dim Seleccion As New Mascara(480, 256)
        Dim Nivel As Double = ControlesMascara(M, 8) / 2 * 2.05
        Dim Bajo As Integer = Math.Min(255, Math.Max(0, CInt(Nivel - ControlesMascara(M, 9))))
        Dim Alto As Integer = Math.Min(255, Math.Max(0, CInt(Nivel + ControlesMascara(M, 9))))
        Dim UmbralBorde As Integer = ControlesMascara(M, 10)
        Dim Permitido As Integer = CInt((101 - UmbralBorde) * 2.5)
        Dim LineaHorizontal As Boolean
        Dim LineaVertical(480) As Boolean
        Dim BordeH, BordeV As Boolean
        Dim Gris As Integer
        Dim C As ColorARGB
        For Y As Integer = 0 To LY Step 2
            For X As Integer = 0 To LX Step 2
                C = Mapa.Pixel(X, Y)
                Gris = CInt((CInt(C.R) + C.G + C.B) / 3)
                Seleccion.Pixel(X, Y) = Gris < Bajo + (OrdenUmbral(Y \ 2 Mod 4, X \ 2 Mod 4) + 0.5) / 16 * (Alto - Bajo)
                If UmbralBorde > 0 Then
                    ' Cambio de gris respecto al pixel LCD de la izquierda y al de arriba.
                    BordeH = X > 0 AndAlso Math.Abs(Gris - BordeHorizontal) > Permitido
                    BordeV = Y > 0 AndAlso Math.Abs(Gris - BordeVertical(X)) > Permitido
                    ' Line One: un borde junto a otro en la misma direccion no se marca.
                    If ControlesMascara(M, 11) <> 0 Then
                        If LineaHorizontal Then BordeH = False
                        If LineaVertical(X) Then BordeV = False
                    End If
                    LineaHorizontal = BordeH
                    LineaVertical(X) = BordeV
                    If BordeH Or BordeV Then Seleccion.Pixel(X, Y) = True
                End If
                BordeHorizontal = Gris
                BordeVertical(X) = Gris
                Seleccion.Pixel(X, Y) = Seleccion.Pixel(X, Y) And Mascara(M).Pixel(X, Y)
            Next
        Next
        Return Seleccion
    End Function

    ''' <summary>
    ''' Aplica una seleccion al resultado hasta LX, LY: Modo 1 ON, 2 OFF, 3 NOT. Cada pixel LCD es
    ''' un bloque de 2x2 y cuenta si alguno de sus cuatro pixeles esta seleccionado.
    ''' </summary>
    Private Sub AplicaMascaraResultado(ByVal Seleccion As Mascara, ByVal Modo As Integer)
        Dim Bloques As New Mascara(480, 256)
        For Y As Integer = 0 To LY - 1 Step 2
            For X As Integer = 0 To LX - 1 Step 2
                If Seleccion.Pixel(X, Y) Or Seleccion.Pixel(X + 1, Y) Or Seleccion.Pixel(X, Y + 1) Or Seleccion.Pixel(X + 1, Y + 1) Then
                    Bloques.Pixel(X, Y) = True
                    Bloques.Pixel(X + 1, Y) = True
                    Bloques.Pixel(X, Y + 1) = True
                    Bloques.Pixel(X + 1, Y + 1) = True
                End If
            Next
        Next
        Select Case Modo
            Case 1
                Resultado.SumaMascara(Bloques)
            Case 2
                Resultado.RestaMascara(Bloques)
            Case 3
                Resultado.InivierteMascara(Bloques)
        End Select
    End Sub

    ''' <summary>
    ''' El texto en negro sobre blanco, en una imagen de 480x256 alineada con Cuadro2.
    ''' </summary>
    Private Function DibujaTexto(ByVal T As EstructuraTexto) As Bitmap
        Dim Imagen As New Bitmap(480, 256)
        Dim G As Graphics = Graphics.FromImage(Imagen)
        Dim Estilo As FontStyle = FontStyle.Regular
        If T.Negrita Then Estilo = Estilo Or FontStyle.Bold
        If T.Cursiva Then Estilo = Estilo Or FontStyle.Italic
        Dim Nombre As String = T.Fuente
        If Nombre = "" Then Nombre = "Microsoft Sans Serif"
        Dim Fuente As New Font(Nombre, T.Tamaño, Estilo)
        G.Clear(Color.White)
        G.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
        G.DrawString(T.Texto, Fuente, Brushes.Black, T.Posicion.X - Cuadro2.X, T.Posicion.Y - Cuadro2.Y)
        Fuente.Dispose()
        G.Dispose()
        Return Imagen
    End Function

    ''' <summary>
    ''' Todo lo que muestra la ventana se dibuja con CreateGraphics; al repintar se vuelve a dibujar
    ''' lo ultimo que se mostro, sin recalcular el resultado.
    ''' </summary>
    Private Sub Principal_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawRectangle(Pens.Gold, Cuadro1.Left - 1, 72, 481, 257)
        e.Graphics.DrawRectangle(Pens.Gold, Cuadro2.Left - 1, 72, 481, 257)
        e.Graphics.FillRectangle(Brushes.DimGray, Cuadro2.Left + LX + 2, Cuadro2.Top - 1, 480 - LX, 258)
        e.Graphics.FillRectangle(Brushes.DimGray, Cuadro2.Left - 1, Cuadro2.Top + LY + 2, LX + 3, 257 - LY)
        If Bloquea = True Then Exit Sub
        If MascarasActivas And MascaraSeleccionada <> 0 Then
            Using Dibujo As Image = Mascara(MascaraSeleccionada).BordeMascaraAnimado(Mapa, False).ToImage
                e.Graphics.DrawImage(Dibujo, Cuadro1)
            End Using
        Else
            Using Dibujo As Image = Mapa.ToImage
                e.Graphics.DrawImage(Dibujo, Cuadro1)
            End Using
        End If
        If ResultadoProcesado IsNot Nothing Then
            e.Graphics.DrawImage(ResultadoProcesado, Cuadro2.X, Cuadro2.Y, LX + 1, LY + 1)
            e.Graphics.DrawRectangle(Pens.Gold, Cuadro2.Left - 1, 72, LX + 2, LY + 2)
        End If
        PresentaUmbral()
    End Sub

    ''' <summary>
    ''' Las flechas y Line One actuan en MouseDown y CheckedChanged; el clic solo marca el cambio.
    ''' </summary>
    Private Sub Flechas_Click(sender As Object, e As EventArgs) Handles BSubir.Click, BBajar.Click, BDerecha.Click, BIzquierda.Click, LineOne.Click
        CambiosEnProyecto = True
    End Sub
#End Region

#Region "Ficheros"
    ''' <summary>
    ''' Descomprime un proyecto y comprueba su cabecera. Devuelve Nothing si no es un proyecto
    ''' PelriNix; si lo es, el lector queda justo detras de la cabecera.
    ''' </summary>
    Private Function AbreProyecto(ByVal Ruta As String) As BinaryReader
        Dim Datos As New MemoryStream
        Try
            Using Archivo As New FileStream(Ruta, FileMode.Open, FileAccess.Read), Descomprime As New GZipStream(Archivo, CompressionMode.Decompress)
                Descomprime.CopyTo(Datos)
            End Using
        Catch ex As InvalidDataException
            Return Nothing
        Catch ex As IOException
            Return Nothing
        End Try
        Datos.Position = 0
        For i As Integer = 1 To 8
            If Datos.ReadByte() <> Asc(Mid("PelriNix", i, 1)) Then Return Nothing
        Next
        Return New BinaryReader(Datos)
    End Function

    Private Function LeeMascara(ByVal L As BinaryReader, ByVal Ancho As Integer, ByVal Alto As Integer) As Mascara
        Dim Leida As New Mascara(Ancho, Alto)
        For y As Integer = 0 To Alto - 1
            For x As Integer = 0 To Ancho - 1
                Leida.Pixel(x, y) = L.ReadByte() <> 0
            Next
        Next
        Return Leida
    End Function

    Private Function LeeImagen(ByVal L As BinaryReader) As ImagenARGB
        Dim Ancho As Integer = L.ReadInt32() + 1
        Dim Leida As New ImagenARGB(Ancho, L.ReadInt32() + 1)
        For y As Integer = 0 To Leida.Height - 1
            For x As Integer = 0 To Ancho - 1
                Leida.Pixel(x, y) = New ColorARGB(L.ReadByte(), L.ReadByte(), L.ReadByte(), L.ReadByte())
            Next
        Next
        Return Leida
    End Function

    Private Function LeeCadena(ByVal L As BinaryReader) As String
        Dim Cadena As String = ""
        Dim Caracter As Byte = L.ReadByte()
        Do While Caracter <> 0
            Cadena &= Chr(Caracter)
            Caracter = L.ReadByte()
        Loop
        Return Cadena
    End Function

    ''' <summary>
    ''' ImagenARGB.ToImage pierde el canal alfa, que CreaMuestraOrigen necesita.
    ''' </summary>
    Private Function ImagenABitmap(ByVal Imagen As ImagenARGB) As Bitmap
        Dim Nueva As New Bitmap(Imagen.Width, Imagen.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim Datos As Imaging.BitmapData = Nueva.LockBits(New Rectangle(0, 0, Nueva.Width, Nueva.Height), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim Bytes(Datos.Stride * Nueva.Height - 1) As Byte
        Dim P As Integer
        For y As Integer = 0 To Nueva.Height - 1
            For x As Integer = 0 To Nueva.Width - 1
                P = y * Datos.Stride + x * 4
                Bytes(P) = Imagen.Pixel(x, y).B
                Bytes(P + 1) = Imagen.Pixel(x, y).G
                Bytes(P + 2) = Imagen.Pixel(x, y).R
                Bytes(P + 3) = Imagen.Pixel(x, y).A
            Next
        Next
        Runtime.InteropServices.Marshal.Copy(Bytes, 0, Datos.Scan0, Bytes.Length)
        Nueva.UnlockBits(Datos)
        Return Nueva
    End Function

    ''' <summary>
    ''' Lee un proyecto escrito por GuardaProyecto, campo a campo en el mismo orden, y lo presenta
    ''' como se guardo. Con Ruta "" pregunta el archivo.
    ''' </summary>
    Private Sub CargaProyecto(ByVal Ruta As String)
        Dim Texto As String
        If Ruta = "" Then
            If CambiosEnProyecto = True Then
                If RutaProyecto = "" Then Texto = Mensajes(2) Else Texto = Mensajes(3)
                If MsgBox(Texto, vbQuestion + vbYesNo) = vbYes Then GuardaProyecto(False)
            End If
            OpenFile.Filter = Mensajes(6)
            OpenFile.FileName = ""
            If OpenFile.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Ruta = OpenFile.FileName
        End If

        Dim L As BinaryReader = AbreProyecto(Ruta)
        If L Is Nothing Then
            MsgBox(Mensajes(5))
            Exit Sub
        End If

        Dim i, j As Integer
        Timer1.Stop()
        Bloquea = True
        IniciaVariables()
        DesbloqueaResultado()
        BloqueaGuardarControles = True
        BloqueaSeleccionMascara = True

        Resultado = LeeMascara(L, 480, 256)

        ' Las banderas de un gesto a medias (mover, pintar, tomar muestra) se leen y no se recuperan.
        Dim Banderas(15) As Boolean
        For i = 0 To 15
            Banderas(i) = L.ReadByte() <> 0
        Next
        SuavizarPixelado.Checked = Banderas(15)
        DesmarcaInterpolaciones()
        Select Case L.ReadByte()
            Case 1 : InterpolacionBicubica.Checked = True
            Case 2 : InterpolacionBilinear.Checked = True
            Case 3 : InterpolacionBicubicaAlta.Checked = True
            Case 4 : InterpolacionBilinearAlta.Checked = True
        End Select
        DesmarcaColorLCD()
        Select Case L.ReadByte()
            Case 1 : LCDBlancoNegro.Checked = True
            Case 2 : LCDAzulBlanco.Checked = True
            Case 3 : LCDVerdeNegro.Checked = True
            Case 4 : LCDVerdeLimaNegro.Checked = True
            Case 5 : LCDAmarilloNegro.Checked = True
            Case 6 : LCDNaranjaNegro.Checked = True
            Case 7 : LCDPersonalizado.Checked = True
        End Select

        BAmpliacion.Value = L.ReadInt32()
        BEstirarX.Value = L.ReadInt32()
        BEstirarY.Value = L.ReadInt32()
        BRotar.Value = L.ReadInt32()
        BTamañoX.Value = L.ReadInt32()
        BTamañoY.Value = L.ReadInt32()
        PosicionX = L.ReadInt32()
        PosicionY = L.ReadInt32()
        TamañoX = L.ReadSingle()
        TamañoY = L.ReadSingle()
        TamañoOriginal1X = L.ReadInt32()
        TamañoOriginal1Y = L.ReadInt32()
        TamañoOriginalAmpliadoX = L.ReadInt32()
        TamañoOriginalAmpliadoY = L.ReadInt32()
        Ampliacion = L.ReadSingle()
        AmpliacionMaxima = L.ReadSingle()
        EstiramientoX = L.ReadSingle()
        EstiramientoY = L.ReadSingle()
        Dim Seleccionada As Integer = L.ReadInt32()
        LX = L.ReadInt32()
        LY = L.ReadInt32()
        MinX = L.ReadSingle()
        MinY = L.ReadSingle()

        ColorLCDPositivo = Color.FromArgb(L.ReadByte(), L.ReadByte(), L.ReadByte())
        ColorLCDNegativo = Color.FromArgb(L.ReadByte(), L.ReadByte(), L.ReadByte())
        ColorLCDPersonalizadoPositivo = Color.FromArgb(L.ReadByte(), L.ReadByte(), L.ReadByte())
        ColorLCDPersonalizadoNegativo = Color.FromArgb(L.ReadByte(), L.ReadByte(), L.ReadByte())

        Mascaras.Items.Clear()
        Dim Ultima As Integer = L.ReadByte()
        For j = 0 To Ultima
            Dim Ancho As Integer = L.ReadInt32() + 1
            Mascara(j) = LeeMascara(L, Ancho, L.ReadInt32() + 1)
            For i = 0 To 22
                ControlesMascara(j, i) = L.ReadInt16()
            Next
            Mascaras.Items.Add(LeeCadena(L))
        Next

        ImagenOrigen = ImagenABitmap(LeeImagen(L))
        ImagenOrigenAmpliado = ImagenABitmap(LeeImagen(L))
        Muestra = ImagenABitmap(LeeImagen(L))
        ResultadoProcesado = ImagenABitmap(LeeImagen(L))
        MapaOrigen = LeeImagen(L)
        Mapa = LeeImagen(L)

        TotalTextos = L.ReadByte()
        TextoSeleccionado = L.ReadByte()
        For j = 1 To TotalTextos
            MascaraTextos(j) = LeeMascara(L, 480, 256)
            Textos(j).Texto = LeeCadena(L)
            Textos(j).Fuente = LeeCadena(L)
            Textos(j).Posicion = New Point(L.ReadInt32(), L.ReadInt32())
            Textos(j).Tamaño = L.ReadSingle()
            Textos(j).Negrita = L.ReadByte() <> 0
            Textos(j).Cursiva = L.ReadByte() <> 0
            Textos(j).Relleno = L.ReadByte()
        Next
        L.Close()

        ' Con el proyecto leido, la ventana se pone como tras importar una imagen.
        MascarasActivas = Banderas(14)
        ResultadoBloqueado = Banderas(13)
        Bloquea = False
        BloqueaGuardarControles = False
        BloqueaSeleccionMascara = False
        Dim X As Integer = PosicionX
        Dim Y As Integer = PosicionY
        CalculaEstiramiento()
        Amplia()
        PosicionX = X
        PosicionY = Y
        LabelRotar.Text = CStr(BRotar.Value)
        Mascaras.SelectedIndex = Seleccionada
        CambioTamañoResultado()
        DesbloqueaEdicionImagen()
        If MascarasActivas Then BloqueaEdicionImagen()
        If ResultadoBloqueado Then BloqueaResultado()
        RutaProyecto = Ruta
        CambiosEnProyecto = False
    End Sub

    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        ' Abre el proyecto de la linea de comandos una vez mostrada la ventana.
        Timer4.Stop()
        CargaProyecto(Llamada)
    End Sub

    Private Sub MenuImportarImagen_Click(sender As Object, e As EventArgs) Handles MenuImportarImagen.Click
        ImportarImagen()
    End Sub

    ''' <summary>
    ''' Una linea por fila del LCD y un caracter por pixel: "1" ON y "0" OFF.
    ''' </summary>
    Private Sub MenuGuardarTXT_Click(sender As Object, e As EventArgs) Handles MenuGuardarTXT.Click
        SaveFile.Filter = Mensajes(7)
        SaveFile.FileName = ""
        If SaveFile.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim MaxX As Integer = CInt((LX + 1) / 2 - 1)
        Dim MaxY As Integer = CInt((LY + 1) / 2 - 1)
        Dim Texto As New System.Text.StringBuilder
        For Y As Integer = 0 To MaxY
            For X As Integer = 0 To MaxX
                If Resultado.Pixel(X * 2, Y * 2) Then Texto.Append("1") Else Texto.Append("0")
            Next
            Texto.Append(vbCrLf)
        Next
        File.WriteAllText(SaveFile.FileName, Texto.ToString)
    End Sub

    ''' <summary>
    ''' Añade una mascara nueva con los pixeles ON del resultado de un proyecto guardado.
    ''' </summary>
    Private Sub MenuAgregarMascaraResultadoProyecto_Click(sender As Object, e As EventArgs) Handles MenuAgregarMascaraResultadoProyecto.Click
        If Mascaras.Items.Count > 15 Then Exit Sub
        OpenFile.Filter = Mensajes(6)
        OpenFile.FileName = ""
        If OpenFile.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim L As BinaryReader = AbreProyecto(OpenFile.FileName)
        If L Is Nothing Then
            MsgBox(Mensajes(5))
            Exit Sub
        End If
        Dim Leida As Mascara = LeeMascara(L, 480, 256)
        L.Close()
        BAñadirMascara_Click(Nothing, Nothing)
        For Y As Integer = 0 To 254 Step 2
            For X As Integer = 0 To 478 Step 2
                If Leida.Pixel(X, Y) Then
                    Mascara(MascaraSeleccionada).Pixel(X, Y) = True
                    Mascara(MascaraSeleccionada).Pixel(X + 1, Y) = True
                    Mascara(MascaraSeleccionada).Pixel(X, Y + 1) = True
                    Mascara(MascaraSeleccionada).Pixel(X + 1, Y + 1) = True
                End If
            Next
        Next
        ' La mascara ya tiene forma: el aviso de mascara vacia no parpadea.
        Timer3.Stop()
        LabelSinMascara.ForeColor = Color.DimGray
        NumeroDeshacer(MascaraSeleccionada) = 0
        GuardaDeshacer()
        PresentaResultado()
    End Sub
#End Region

End Class
