Imports ZaldaRix

Public Class ZaldaRixModulosTests

    <Fact>
    Public Sub BasicSeparaRutasYOrdenaComoWindows()
        ' Only the last extension is removed from the name, so b.tar.gz gives b.tar, and the
        ' extension is what follows the last dot, without the dot.
        Assert.Equal("b.tar", Basic.Ruta.SoloNombre("C:\a\b.tar.gz"))
        Assert.Equal("b.tar.gz", Basic.Ruta.SoloNombreyExtension("C:\a\b.tar.gz"))
        Assert.Equal("gz", Basic.Ruta.SoloExtension("C:\a\b.tar.gz"))
        ' The directory keeps its trailing backslash.
        Assert.Equal("C:\a\", Basic.Ruta.SoloDirectorio("C:\a\b.txt"))
        ' Sin extension, aunque la carpeta tenga un punto.
        Assert.Equal("b", Basic.Ruta.SoloNombre("C:\a.d\b"))
        Assert.Equal("", Basic.Ruta.SoloExtension("C:\a.d\b"))
        ' A name with no dot at all also has an empty extension.
        Assert.Equal("", Basic.Ruta.SoloExtension("C:\a\b"))
        Dim Nombres() As String = {"foto10.jpg", "foto2.jpg", "Foto1.jpg", "foto1b.jpg"}
        ' The array is sorted in place, ignoring case and comparing digit runs as numbers. So
        ' Foto1 comes before foto1b, and foto2 before foto10 because 2 is less than 10.
        Basic.Ruta.OrdenWindows(Nombres)
        Assert.Equal({"Foto1.jpg", "foto1b.jpg", "foto2.jpg", "foto10.jpg"}, Nombres)
        ' Year, month and day are written with slashes, and month, day and hour have no zero
        ' padding.
        Assert.Equal("2003/1/30 9:41:30", Basic.Fecha.FormatoIngles(New Date(2003, 1, 30, 9, 41, 30)))
    End Sub

    <Fact>
    Public Sub FTTrabajaConPalabras()
        Assert.Equal("camion rapido", FT.QuitaAcentos("camión rápido"))
        ' Each word is lowercased and its first letter raised.
        Assert.Equal("Casa de Campo", FT.LCaseFirstUCase("CASA DE CAMPO"))
        Assert.Equal(3, FT.CuentaPalabras("uno dos tres"))
        Assert.Equal("tres", FT.ExtraePalabra("uno dos tres", 3))
        ' A word index beyond the word count gives an empty string.
        Assert.Equal("", FT.ExtraePalabra("uno dos tres", 5))
        ' With a limit of 12, each word is shortened and ends in two dots.
        Assert.Equal("Barcel.. Montser..", FT.AbreviaTexto("Barcelona Montserrat", 12))
        Assert.Equal("playa 2", FT.AbreviaTexto("Foto de la playa 2", 20))
        ' With Cualquiera the hyphen separates words just as the space did above.
        Assert.Equal("Barcel.. Montser..", FT.AbreviaTexto("Barcelona-Montserrat", 12, FT.ESeparadoresTexto.Cualquiera))
        ' A date with no separators to split on is returned whole, even past the limit of 8.
        Assert.Equal("05/03/2024", FT.AbreviaTexto("05/03/2024", 8))
        ' A leading quote is kept as it is, and the letter after it is not raised.
        Assert.Equal("'hola", FT.LCaseFirstUCase("'hola"))
    End Sub

    <Fact>
    Public Sub QuitaAcentosQuitaCadaVocalAcentuada()
        Assert.Equal("Cadiz y Malaga, eeiioouu", FT.QuitaAcentos("Cádiz y Málaga, éeíióoúu"))
    End Sub

    ''' <summary>Mapas de bits de 24 bits con filas que no llenan un multiplo de cuatro bytes.</summary>
    <Fact>
    Public Sub K2DrawingLeeBitmapsDe24Bits()
        ' Rows of widths 5 and 6 take 15 and 18 bytes, padded to strides of 16 and 20, so reading
        ' must step by the stride and not by the pixel width.
        For Ancho As Integer = 5 To 6
            Using B As New Bitmap(Ancho, 2, Imaging.PixelFormat.Format24bppRgb)
                For Y As Integer = 0 To 1
                    For X As Integer = 0 To Ancho - 1
                        B.SetPixel(X, Y, Color.White)
                    Next
                Next
                ' The last pixel of row 0 and the first of row 1 are where a wrong row step would
                ' show.
                B.SetPixel(Ancho - 1, 0, Color.Red)
                B.SetPixel(0, 1, Color.Black)
                Dim Imagen As New K2Drawing.ImagenARGB(B)
                Assert.Equal(Color.Red.ToArgb(), Imagen.Pixel(Ancho - 1, 0).ToColor.ToArgb())
                Assert.Equal(Color.Black.ToArgb(), Imagen.Pixel(0, 1).ToColor.ToArgb())
                ' Comparing with the bitmap the image was read from returns positive infinity.
                Assert.True(Single.IsPositiveInfinity(Imagen.Compara(B, 0)))
                ' Mascara receives a clone rather than B itself.
                Dim Mascara As New K2Drawing.Mascara(CType(B.Clone(), Bitmap))
                ' The black pixel is set in the mask, while the white pixels at 1,1 and 0,0 are
                ' not.
                Assert.True(Mascara.Pixel(0, 1))
                Assert.False(Mascara.Pixel(1, 1) Or Mascara.Pixel(0, 0))
            End Using
        Next
    End Sub

    ''' <summary>El pincel automatico sobre blanco no se extiende al negro de al lado.</summary>
    <Fact>
    Public Sub K2DrawingPincelAutomaticoSigueSoloLosColoresMuestreados()
        Dim Imagen As New K2Drawing.ImagenARGB(40, 40)
        Dim Base As New K2Drawing.Mascara(40, 40)
        For Y As Integer = 0 To 39
            For X As Integer = 0 To 39
                ' The left half, x below 20, is black and the right half white, and the base mask
                ' allows every pixel.
                Imagen.Pixel(X, Y) = If(X < 20, New K2Drawing.ColorARGB(0, 0, 0), New K2Drawing.ColorARGB(255, 255, 255))
                Base.Pixel(X, Y) = True
            Next
        Next
        Dim Mascara As New K2Drawing.Mascara(40, 40)
        ' Both points, 39,39 and 30,20, lie in the white half, so white is the colour sampled.
        Mascara.SumaPincelAutomatico(Imagen, Base, New Point(39, 39), New Point(30, 20), 4, 5)
        ' Point 25,30 is white and is reached, while 10,20 is black and must stay outside the
        ' mask.
        Assert.True(Mascara.Pixel(25, 30))
        Assert.False(Mascara.Pixel(10, 20))
    End Sub

    <Fact>
    Public Sub FuncionesSQLEscribenLiterales()
        ' Inner quotes are doubled, and an empty string still gives a pair of quotes.
        Assert.Equal("'O''Brien'", Funcines_SQL.SQLText("O'Brien"))
        Assert.Equal("''", Funcines_SQL.SQLText(""))
        ' Dates are written as dd/MM/yyyy between quotes.
        Assert.Equal("'05/03/2024'", Funcines_SQL.SQLFecha(New Date(2024, 3, 5)))
        ' The NIF or NIE is formatted, with its letters raised, before it is quoted.
        Assert.Equal("'12.345.678-Z'", Funcines_SQL.SQLNIF("12345678z"))
        Assert.Equal("'X-1.234.567-L'", Funcines_SQL.SQLNIF("x1234567l"))
    End Sub

End Class
