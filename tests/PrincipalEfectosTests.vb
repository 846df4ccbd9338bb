Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalEfectosTests

    ''' <summary>
    ''' Reads the processed map at (X, Y). Every effect check in this class compares these values
    ''' with the color painted into the source map.
    ''' </summary>
    Private Shared Function Color(P As Principal, X As Integer, Y As Integer) As ColorARGB
        Return CType(Lee(P, "Mapa"), ImagenARGB).Pixel(X, Y)
    End Function

    <Fact>
    Public Sub CadaEfectoCambiaSuMascaraYSuBotonLoAnula()
        Using P As Principal = PrincipalConImagen()
            ' Un color con todos sus canales a medias, para que cada efecto se note.
            Dim Origen As ImagenARGB = Lee(P, "MapaOrigen")
            ' Fills X 240 to 479, the right half of the 480 by 256 map. The mask at (380, 100)
            ' therefore sits on this color, and (300, 200) stays outside the mask but on the same
            ' color.
            For Y As Integer = 0 To 255
                For X As Integer = 240 To 479
                    Origen.Pixel(X, Y) = New ColorARGB(255, 200, 120, 60)
                Next
            Next
            PrincipalResultadoTests.PintaMascara(P, 380, 100)
            Dim Antes As ColorARGB = Color(P, 380, 100)
            Assert.Equal(New ColorARGB(255, 200, 120, 60), Antes)
            ' Each tuple holds a slider name, its reset button and the slider value to apply. Each
            ' value moves its slider by 40 or 60, enough for every channel effect to change the
            ' pixel.
            Dim Efectos = {("BBrillo", "BZeroBrillo", -40), ("BContraste", "BZeroContraste", -40), ("BColor", "BZeroColor", 60),
                           ("BMatiz", "BZeroMatiz", 60), ("BGananciaRojos", "BZeroRojos", -60), ("BGananciaVerdes", "BZeroVerdes", -60),
                           ("BGananciaAzules", "BZeroAzules", -60)}
            For Each Efecto In Efectos
                Dim Base As ColorARGB = Color(P, 380, 100)
                Desliza(Lee(P, Efecto.Item1), Efecto.Item3)
                Dim Cambiado As ColorARGB = Color(P, 380, 100)
                ' Only R, G and B are compared, so an effect that changed alpha alone would not
                ' count as a change.
                Assert.False(Cambiado.R = Base.R And Cambiado.G = Base.G And Cambiado.B = Base.B, Efecto.Item1)
                ' Fuera de la mascara no cambia nada.
                Assert.Equal(New ColorARGB(255, 200, 120, 60), Color(P, 300, 200))
                CType(Lee(P, Efecto.Item2), Button).PerformClick()
                ' The check compares with Antes, not Base. This proves each reset restores the
                ' untouched color before the next effect, so effects never pile up across
                ' iterations.
                Assert.Equal(Antes, Color(P, 380, 100))
            Next
        End Using
    End Sub

End Class
