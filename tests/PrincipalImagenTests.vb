Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalImagenTests

    Private Shared Function Boton(P As Principal, Nombre As String) As Button
        Return Lee(P, Nombre)
    End Function

    Private Shared Function Barra(P As Principal, Nombre As String) As TrackBar
        Return Lee(P, Nombre)
    End Function

    ''' <summary>
    ''' The expected label strings use a comma as the decimal separator, as in "1,00".
    ''' </summary>
    Private Shared Function Etiqueta(P As Principal, Nombre As String) As String
        Return CType(Lee(P, Nombre), Label).Text
    End Function

    <Fact>
    Public Sub ZoomEstiramientoYRotacionCambianLaMuestra()
        Using P As Principal = PrincipalConImagen()
            Assert.Equal("1,00", Etiqueta(P, "LabelZoom"))
            Desliza(Barra(P, "BAmpliacion"), 200)
            ' Moving the slider to 200 gives the label -2,97. The 1:1 position is 304, as the
            ' reset below shows.
            Assert.Equal("-2,97", Etiqueta(P, "LabelZoom"))
            ' La rueda sobre la imagen acerca de 5 en 5 y el boton vuelve a 1:1.
            Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
            ' A wheel delta of +120 with the cursor 10 pixels inside Cuadro1 raises the zoom
            ' slider by 5, from 200 to 205.
            Raton(P, "MouseWheel", Cuadro1.X + 10, Cuadro1.Y + 10, 120)
            Assert.Equal(205, Barra(P, "BAmpliacion").Value)
            Boton(P, "BZeroAmpliacion").PerformClick()
            Assert.Equal(304, Barra(P, "BAmpliacion").Value)
            Assert.Equal("1,00", Etiqueta(P, "LabelZoom"))

            ' BEstirarX at 122 and BEstirarY at 79 both read 2,00, so the two sliders map to the
            ' same factor from different positions.
            Desliza(Barra(P, "BEstirarX"), 122)
            Assert.Equal("2,00", Etiqueta(P, "LabelEstirarX"))
            Desliza(Barra(P, "BEstirarY"), 79)
            Assert.Equal("2,00", Etiqueta(P, "LabelEstirarY"))

            ' Girar media vuelta pone la mitad negra a la derecha.
            Desliza(Barra(P, "BEstirarX"), 1)
            ' The stretch sliders are changed first. BAlinear is pressed after each rotation
            ' change, before Mapa is read.
            Desliza(Barra(P, "BEstirarY"), 200)
            Desliza(Barra(P, "BRotar"), 180)
            Boton(P, "BAlinear").PerformClick()
            Assert.Equal("180", Etiqueta(P, "LabelRotar"))
            Dim Mapa As ImagenARGB = Lee(P, "Mapa")
            ' Row 128 is the middle of the 256 rows. After a half turn the left sample (x 100) is
            ' bright and the right one (x 380) dark, the reverse of the source.
            Assert.True(Mapa.Pixel(380, 128).R < 50 And Mapa.Pixel(100, 128).R > 200)
            Boton(P, "BZeroRotacion").PerformClick()
            Boton(P, "BAlinear").PerformClick()
            ' Mapa is read again after the reset, so the check sees the map as it is after
            ' BAlinear.
            Mapa = Lee(P, "Mapa")
            Assert.True(Mapa.Pixel(100, 128).R < 50 And Mapa.Pixel(380, 128).R > 200)
        End Using
    End Sub

    <Fact>
    Public Sub LaImagenSeMueveArrastrandoYConLasFlechas()
        Using P As Principal = PrincipalConImagen()
            Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
            ' PosicionX is saved before the drag. Dragging 40 pixels right must lower it by 40,
            ' with one pixel of tolerance either way.
            Dim X As Integer = Lee(P, "PosicionX")
            Raton(P, "MouseDown", Cuadro1.X + 200, Cuadro1.Y + 100)
            Raton(P, "MouseMove", Cuadro1.X + 240, Cuadro1.Y + 100)
            Raton(P, "MouseUp", Cuadro1.X + 240, Cuadro1.Y + 100)
            Assert.InRange(CInt(Lee(P, "PosicionX")), X - 41, X - 39)
            ' The drag also sets the unsaved-changes flag.
            Assert.True(Lee(P, "CambiosEnProyecto"))
            ' Con el borde negro a la izquierda, arrastrar a la derecha lo mete en la muestra.
            Dim Mapa As ImagenARGB = Lee(P, "Mapa")
            Assert.True(Mapa.Pixel(220, 128).R < 50)

            Dim Y As Integer = Lee(P, "PosicionY")
            ' Each arrow press and release, 1 pixel inside the button, makes one step. BSubir
            ' raises PosicionY by 1 and BDerecha lowers PosicionX by 1.
            Raton(Boton(P, "BSubir"), "MouseDown", 1, 1)
            Raton(Boton(P, "BSubir"), "MouseUp", 1, 1)
            Assert.Equal(Y + 1, CInt(Lee(P, "PosicionY")))
            X = Lee(P, "PosicionX")
            Raton(Boton(P, "BDerecha"), "MouseDown", 1, 1)
            Raton(Boton(P, "BDerecha"), "MouseUp", 1, 1)
            Assert.Equal(X - 1, CInt(Lee(P, "PosicionX")))
        End Using
    End Sub

    <Fact>
    Public Sub SuavizadoEInterpolacionesSeEligenUnaCadaVez()
        Using P As Principal = PrincipalConImagen()
            ' The zoom is set to 350, away from the 1:1 position of 304, before smoothing is
            ' toggled.
            Desliza(Barra(P, "BAmpliacion"), 350)
            Dim Sin As ImagenARGB = Lee(P, "MapaOrigen")
            CType(Lee(P, "SuavizarPixelado"), CheckBox).Checked = True
            Dim Con As ImagenARGB = Lee(P, "MapaOrigen")
            ' NotSame compares references. Turning smoothing on must replace MapaOrigen with a new
            ' object, not only edit the pixels of the old one.
            Assert.NotSame(Sin, Con)
            Dim Menus = {"InterpolacionBicubica", "InterpolacionBilinear", "InterpolacionBicubicaAlta", "InterpolacionBilinearAlta"}
            For Each Nombre In Menus
                CType(Lee(P, Nombre), ToolStripMenuItem).PerformClick()
                ' After each click exactly one of the four items is checked, the one just clicked.
                ' So the items act as one exclusive group.
                Assert.Equal({Nombre}, Menus.Where(Function(M) CType(Lee(P, M), ToolStripMenuItem).Checked).ToArray())
            Next
        End Using
    End Sub

End Class
