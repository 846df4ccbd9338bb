Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalOpcionesTests

    Private Shared Function Menu(P As Principal, Nombre As String) As ToolStripMenuItem
        Return Lee(P, Nombre)
    End Function

    ''' <summary>
    ''' Returns the color of the rendered result bitmap, so LCD palettes can be checked by value.
    ''' </summary>
    Private Shared Function Pantalla(P As Principal, X As Integer, Y As Integer) As Color
        Return CType(Lee(P, "ResultadoProcesado"), Bitmap).GetPixel(X, Y)
    End Function

    <Fact>
    Public Sub TamañoColoresDelLCDYUmbralAutomatico()
        Using P As Principal = PrincipalConImagen()
            ' The automatic threshold picks a nonzero gray level that lights the black half and
            ' leaves the white half off.
            CType(Lee(P, "BAutoUmbral"), Button).PerformClick()
            Assert.True(CType(Lee(P, "BUmbralNivelGrises"), TrackBar).Value > 0)
            Assert.True(Pixel(P, 100, 100))
            Assert.False(Pixel(P, 380, 100))

            Desliza(Lee(P, "BTamañoX"), 128)
            Desliza(Lee(P, "BTamañoY"), 65)
            ' Slider values 128 and 65 give LX 255 and LY 127, a label of 64 and a 256 by 128
            ' bitmap. So LX and LY hold the size minus one.
            Assert.Equal(255, CInt(Lee(P, "LX")))
            Assert.Equal(127, CInt(Lee(P, "LY")))
            Assert.Equal("64", CType(Lee(P, "LabelTamañoY"), Label).Text)
            Assert.Equal(New Size(256, 128), CType(Lee(P, "ResultadoProcesado"), Bitmap).Size)

            Menu(P, "LCDAzulBlanco").PerformClick()
            ' Colors are compared with ToArgb because Color equality also compares whether a color
            ' is named. Color.Red would not equal an unnamed color with the same channels.
            Assert.Equal(Color.FromArgb(237, 237, 237).ToArgb(), Pantalla(P, 100, 100).ToArgb())
            Assert.Equal(Color.FromArgb(0, 30, 120).ToArgb(), Pantalla(P, 250, 100).ToArgb())
            Assert.Equal({"LCDAzulBlanco"}, {"LCDBlancoNegro", "LCDAzulBlanco", "LCDVerdeNegro", "LCDPersonalizado"}.Where(Function(M) Menu(P, M).Checked).ToArray())

            ' Los colores personalizados se eligen en el dialogo de color.
            Dim Dialogo As ColorDialog = Lee(P, "SeleccionColor")
            ' Each callback is set up before the menu click that opens the color dialog. It picks
            ' the color and accepts the dialog.
            Responde(Sub(F)
                         Dialogo.Color = Color.Red
                         F.DialogResult = DialogResult.OK
                     End Sub)
            Menu(P, "LCDPersonalizarPositivo").PerformClick()
            Responde(Sub(F)
                         Dialogo.Color = Color.Yellow
                         F.DialogResult = DialogResult.OK
                     End Sub)
            Menu(P, "LCDPersonalizarNegativo").PerformClick()
            ' Choosing custom colors switches the palette to LCDPersonalizado. The positive color
            ' shows on the lit pixel (100, 100) and the negative color on the unlit pixel (250,
            ' 100).
            Assert.True(Menu(P, "LCDPersonalizado").Checked)
            Assert.Equal(Color.Red.ToArgb(), Pantalla(P, 100, 100).ToArgb())
            Assert.Equal(Color.Yellow.ToArgb(), Pantalla(P, 250, 100).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CerrarConCambiosPreguntaYSalirCierra()
        ' No Using block: the exit path may dispose the form itself, so Dispose is called
        ' explicitly at the end.
        Dim P As Principal = PrincipalConImagen()
        ' Moving the brightness slider marks the project as changed, so exiting asks whether to
        ' save.
        Desliza(Lee(P, "BBrillo"), 10)
        Dim Ruta As String = RutaTemporal(".K2Image")
        ' The Yes answer and the save path are set up before the click that shows the dialogs.
        ' Pregunta is read afterwards to get the prompt text.
        Dim Pregunta = Mensaje(DialogResult.Yes)
        RespondeArchivo(Ruta)
        CType(Lee(P, "MenuSalir"), ToolStripMenuItem).PerformClick()
        Assert.Equal("¿ Guardar el Proyecto ?", Pregunta())
        ' The form counts as closed if it is either disposed or hidden.
        Assert.True(P.IsDisposed Or Not P.Visible)
        Assert.True(IO.File.Exists(Ruta))
        P.Dispose()
    End Sub

End Class
