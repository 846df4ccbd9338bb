Imports ZaldaRix

Public Class ZaldaRixModulosTests

    <Fact>
    Public Sub BasicSeparaRutasYOrdenaComoWindows()
        Assert.Equal("b.tar", Basic.Ruta.SoloNombre("C:\a\b.tar.gz"))
        Assert.Equal("b.tar.gz", Basic.Ruta.SoloNombreyExtension("C:\a\b.tar.gz"))
        Assert.Equal("gz", Basic.Ruta.SoloExtension("C:\a\b.tar.gz"))
        Assert.Equal("C:\a\", Basic.Ruta.SoloDirectorio("C:\a\b.txt"))
        Dim Nombres() As String = {"foto10.jpg", "foto2.jpg", "Foto1.jpg", "foto1b.jpg"}
        Basic.Ruta.OrdenWindows(Nombres)
        Assert.Equal({"Foto1.jpg", "foto1b.jpg", "foto2.jpg", "foto10.jpg"}, Nombres)
        Assert.Equal("2003/1/30 9:41:30", Basic.Fecha.FormatoIngles(New Date(2003, 1, 30, 9, 41, 30)))
    End Sub

    <Fact>
    Public Sub FTTrabajaConPalabras()
        Assert.Equal("camion rapido", FT.QuitaAcentos("camión rápido"))
        Assert.Equal("Casa de Campo", FT.LCaseFirstUCase("CASA DE CAMPO"))
        Assert.Equal(3, FT.CuentaPalabras("uno dos tres"))
        Assert.Equal("tres", FT.ExtraePalabra("uno dos tres", 3))
        Assert.Equal("", FT.ExtraePalabra("uno dos tres", 5))
        Assert.Equal("Barcel.. Montser..", FT.AbreviaTexto("Barcelona Montserrat", 12))
        Assert.Equal("playa 2", FT.AbreviaTexto("Foto de la playa 2", 20))
    End Sub

    <Fact>
    Public Sub QuitaAcentosQuitaCadaVocalAcentuada()
        Assert.Equal("Cadiz y Malaga, eeiioouu", FT.QuitaAcentos("Cádiz y Málaga, éeíióoúu"))
    End Sub

    <Fact>
    Public Sub FuncionesSQLEscribenLiterales()
        Assert.Equal("'O''Brien'", Funcines_SQL.SQLText("O'Brien"))
        Assert.Equal("''", Funcines_SQL.SQLText(""))
        Assert.Equal("'05/03/2024'", Funcines_SQL.SQLFecha(New Date(2024, 3, 5)))
        Assert.Equal("'12.345.678-Z'", Funcines_SQL.SQLNIF("12345678z"))
        Assert.Equal("'X-1.234.567-L'", Funcines_SQL.SQLNIF("x1234567l"))
    End Sub

End Class
