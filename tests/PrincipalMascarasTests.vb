Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalMascarasTests

    Private Shared Function Lista(P As Principal) As ComboBox
        Return Lee(P, "Mascaras")
    End Function

    Private Shared Function Actual(P As Principal) As Mascara
        ' Mascara holds an array of masks and MascaraSeleccionada is an index into it. So Actual
        ' returns the mask currently selected in the form.
        Return CType(Lee(P, "Mascara"), Mascara())(CInt(Lee(P, "MascaraSeleccionada")))
    End Function

    ''' <summary>
    ''' Counts the set pixels over the whole 480 by 256 area. The tests compare these counts rather
    ''' than exact shapes.
    ''' </summary>
    Private Shared Function Cuenta(M As Mascara) As Integer
        Dim N As Integer
        For Y As Integer = 0 To 255
            For X As Integer = 0 To 479
                If M.Pixel(X, Y) Then N += 1
            Next
        Next
        Return N
    End Function

    Private Shared Sub Pulsa(P As Principal, Nombre As String)
        CType(Lee(P, Nombre), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Checking the radio button picks the brush mode. A press and a release at the same point then
    ''' make a single dab.
    ''' </summary>
    Private Shared Sub Pinta(P As Principal, Modo As String, X As Integer, Y As Integer)
        CType(Lee(P, Modo), RadioButton).Checked = True
        Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
        Raton(P, "MouseDown", Cuadro1.X + X, Cuadro1.Y + Y)
        Raton(P, "MouseUp", Cuadro1.X + X, Cuadro1.Y + Y)
    End Sub

    <Fact>
    Public Sub LaListaDeMascarasAñadeRenombraOrdenaYBorra()
        Using P As Principal = PrincipalConImagen()
            For I As Integer = 1 To 16
                Pulsa(P, "BAñadirMascara")
            Next
            Assert.Equal(16, Lista(P).Items.Count)
            ' Timer3 is expected to run once masks have been added.
            Assert.True(CType(Lee(P, "Timer3"), Timer).Enabled)
            Lista(P).SelectedIndex = 2
            Lista(P).Text = "Cielo"
            ' The typed name is stored when OnKeyUp is raised on the combo with the O key.
            Llama(Lista(P), "OnKeyUp", New KeyEventArgs(Keys.O))
            Assert.Equal("Cielo", Lista(P).Items(2))
            ' Painting first gives entry 2 some content. The move below can then confirm the
            ' pixels travel with the name.
            Pinta(P, "OMascaraManualSumar", 100, 100)
            ' BDelante moves entry 2 to position 3 and the selection follows it, with its pixel at
            ' (100, 100) still set. BDetras puts it back at 2.
            Pulsa(P, "BDelante")
            Assert.Equal("Cielo", Lista(P).Items(3))
            Assert.Equal(3, CInt(Lee(P, "MascaraSeleccionada")))
            Assert.True(Actual(P).Pixel(100, 100))
            Pulsa(P, "BDetras")
            Assert.Equal("Cielo", Lista(P).Items(2))
            ' Deleting drops the count from 16 to 15 and removes the name from the list.
            Pulsa(P, "BEliminarMascara")
            Assert.Equal(15, Lista(P).Items.Count)
            Assert.DoesNotContain("Cielo", Lista(P).Items.Cast(Of String))
            ' Queda elegido el fondo, que no tiene borde animado.
            Assert.Equal(0, CInt(Lee(P, "MascaraSeleccionada")))
            Assert.False(CType(Lee(P, "Timer1"), Timer).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ElPincelSumaYRestaAManoYEnAutomatico()
        Using P As Principal = PrincipalConImagen()
            Pulsa(P, "BAñadirMascara")
            Pinta(P, "OMascaraManualSumar", 100, 100)
            ' A circle of radius 10 covers about 314 pixels, inside the 250 to 450 range allowed
            ' here.
            Dim Mano As Integer = Cuenta(Actual(P))
            Assert.InRange(Mano, 250, 450)
            Pinta(P, "OMascaraManualRestar", 100, 100)
            ' Subtracting with the same brush at the same point clears everything the dab added.
            Assert.Equal(0, Cuenta(Actual(P)))
            ' En automatico el pincel sigue la zona del mismo color: toda la mitad negra.
            Pinta(P, "OMascaraAutomaticaSumar", 100, 100)
            ' The left half is 240 by 256, or 61440 pixels. More than 20000 set, with nothing at
            ' (380, 100), shows the fill stayed inside the black region.
            Assert.True(Cuenta(Actual(P)) > 20000)
            Assert.False(Actual(P).Pixel(380, 100))
            Pinta(P, "OMascaraAutomaticaRestar", 100, 100)
            ' The automatic subtract at the same point removes most of that region, leaving fewer
            ' pixels than one manual dab.
            Assert.True(Cuenta(Actual(P)) < Mano)
            ' Tamaño del pincel: la barra y la rueda sobre la imagen.
            Desliza(Lee(P, "BTamañoPincel"), 40)
            Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
            ' A wheel delta of -120 lowers the brush size by 2, from 40 to 38. The same value is
            ' kept in ControlesMascara at entry (1, 16).
            Raton(P, "MouseWheel", Cuadro1.X + 10, Cuadro1.Y + 10, -120)
            Assert.Equal(38, CType(Lee(P, "BTamañoPincel"), TrackBar).Value)
            Assert.Equal(38S, CType(Lee(P, "ControlesMascara"), Short(,))(1, 16))
            Pinta(P, "OMascaraManualSumar", 300, 100)
            ' A dab with the new brush at (300, 100) pushes the total past twice Mano.
            Assert.True(Cuenta(Actual(P)) > Mano * 2)
        End Using
    End Sub

    <Fact>
    Public Sub LaMuestraDeColorInvierteYGrosorDanForma()
        Using P As Principal = PrincipalConImagen()
            Pulsa(P, "BAñadirMascara")
            ' BCogerMuestra2 arms the color picker. The MouseMove before MouseDown places the
            ' sampling point.
            Pulsa(P, "BCogerMuestra2")
            Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
            ' La pipeta toma el color 8 pixeles arriba a la izquierda del cursor: el negro.
            Raton(P, "MouseMove", Cuadro1.X + 108, Cuadro1.Y + 108)
            Raton(P, "MouseDown", Cuadro1.X + 108, Cuadro1.Y + 108)
            Raton(P, "MouseUp", Cuadro1.X + 108, Cuadro1.Y + 108)
            ' Sampling black selects pixels across the left half, both near its corner and deep
            ' inside it.
            Assert.True(Actual(P).Pixel(10, 10) And Actual(P).Pixel(200, 200))
            Assert.False(Actual(P).Pixel(380, 100))
            Dim Negros As Integer = Cuenta(Actual(P))
            ' Even at sensitivity 100, the white pixel at (380, 100) stays out of the selection.
            Desliza(Lee(P, "BSensibilidadMuestra"), 100)
            Assert.False(Actual(P).Pixel(380, 100))
            Pulsa(P, "BInvertirMascara")
            Assert.True(Actual(P).Pixel(380, 100))
            Assert.False(Actual(P).Pixel(100, 100))
            Dim Blancos As Integer = Cuenta(Actual(P))
            ' One widen step raises the count above the inverted count. Two narrow steps take it
            ' below.
            Pulsa(P, "BAumentarGrosor")
            Assert.True(Cuenta(Actual(P)) > Blancos)
            Pulsa(P, "BDisminuirGrosor")
            Pulsa(P, "BDisminuirGrosor")
            Assert.True(Cuenta(Actual(P)) < Blancos)
        End Using
    End Sub

    <Fact>
    Public Sub LasFlechasRepitenMientrasSeMantienenPulsadas()
        Using P As Principal = PrincipalConImagen()
            ' The mask is a radius 10 circle around (100, 100), spanning x 90 to 110.
            PrincipalResultadoTests.PintaMascara(P, 100, 100)
            Dim Boton As Button = Lee(P, "BDerecha")
            Raton(Boton, "MouseDown", 1, 1)
            Dim Limite As Date = Now.AddMilliseconds(700)
            ' DoEvents pumps the message loop, so the form's timer Tick events run on this thread
            ' during the 700 ms wait. A blocking sleep would stop them.
            Do While Now < Limite
                Application.DoEvents()
            Loop
            Raton(Boton, "MouseUp", 1, 1)
            ' Un paso al pulsar y cinco por cada tic de 200 ms.
            Assert.False(Actual(P).Pixel(90, 100))
            Assert.True(Actual(P).Pixel(116, 100))
            ' Releasing the button stops Timer2.
            Assert.False(CType(Lee(P, "Timer2"), Timer).Enabled)
        End Using
    End Sub

End Class
