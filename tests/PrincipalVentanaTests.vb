Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalVentanaTests

    ''' <summary>
    ''' Averages the coordinates of the set pixels. An empty mask gives 0 / 0 in Double, which is
    ''' NaN.
    ''' </summary>
    Private Shared Function Centro(M As Mascara) As PointF
        Dim SX, SY, N As Double
        For Y As Integer = 0 To 255
            For X As Integer = 0 To 479
                If M.Pixel(X, Y) Then SX += X : SY += Y : N += 1
            Next
        Next
        Return New PointF(CSng(SX / N), CSng(SY / N))
    End Function

    <Fact>
    Public Sub ArrancaConSusMenusYElAcercaDeEnLosDosIdiomas()
        Using P As Principal = NuevaPrincipal()
            Assert.True(P.Visible)
            Assert.Equal("K2ImangeLCD - Imagenes para LCDs con MSP430", P.Text)
            Assert.Equal("Archivo", CType(Lee(P, "MenuArchivo"), ToolStripMenuItem).Text)
            CType(Lee(P, "MenuAcercaDe"), ToolStripMenuItem).PerformClick()
            ' Single throws unless exactly one About form is open.
            Dim Acerca As Acercade = Application.OpenForms.OfType(Of Acercade)().Single()
            Assert.Equal("Software creado por", CType(Lee(Acerca, "Label1"), Label).Text)
            CType(Lee(Acerca, "Button1"), Button).PerformClick()
            ' Button1 closes the About form.
            Assert.Empty(Application.OpenForms.OfType(Of Acercade)())

            ' El idioma cambia la ventana y los dialogos, se guarda y se usa en el siguiente arranque.
            CType(Lee(P, "MenuIngles"), ToolStripMenuItem).PerformClick()
            Assert.Equal("Archive", CType(Lee(P, "MenuArchivo"), ToolStripMenuItem).Text)
            Assert.Equal("Generate Code", CType(Lee(Lee(P, "OpcionesCodigo"), "Button1"), Button).Text)
            Assert.Equal("Text:", CType(Lee(Lee(P, "FormatoTexto"), "LabelMTexto"), Label).Text)
            CType(Lee(P, "MenuAcercaDe"), ToolStripMenuItem).PerformClick()
            Acerca = Application.OpenForms.OfType(Of Acercade)().Single()
            Assert.Equal("Software created by", CType(Lee(Acerca, "Label1"), Label).Text)
            CType(Lee(Acerca, "Button1"), Button).PerformClick()
        End Using
        ' A fresh instance starts in English, so the choice was stored. Switching back to Spanish
        ' leaves Spanish for any later start.
        Using P As Principal = NuevaPrincipal()
            Assert.Equal("Archive", CType(Lee(P, "MenuArchivo"), ToolStripMenuItem).Text)
            CType(Lee(P, "MenuEspañol"), ToolStripMenuItem).PerformClick()
            Assert.Equal("Archivo", CType(Lee(P, "MenuArchivo"), ToolStripMenuItem).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AlRepintarseVuelvenLosMarcosYElResultado()
        Using P As Principal = PrincipalConImagen()
            Desliza(Lee(P, "BUmbralNivelGrises"), 60)
            Dim Cuadro2 As Rectangle = Lee(P, "Cuadro2")
            Using Ventana As New Bitmap(P.ClientSize.Width, P.ClientSize.Height)
                ' OnPaint is called with a Graphics over an offscreen bitmap the size of the
                ' client area, so the painted pixels can be read back.
                Llama(P, "OnPaint", New PaintEventArgs(Graphics.FromImage(Ventana), P.ClientRectangle))
                ' The gold frame lies one pixel left of Cuadro2. Inside it, threshold 60 shows the
                ' dark half as black and the white half as white.
                Assert.Equal(Color.Gold.ToArgb(), Ventana.GetPixel(Cuadro2.Left - 1, 200).ToArgb())
                Assert.Equal(Color.Black.ToArgb(), Ventana.GetPixel(Cuadro2.Left + 100, Cuadro2.Top + 100).ToArgb())
                Assert.Equal(Color.White.ToArgb(), Ventana.GetPixel(Cuadro2.Left + 380, Cuadro2.Top + 100).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LasFlechasMuevenLaMascaraHaciaDondeDicen()
        Using P As Principal = PrincipalConImagen()
            PrincipalResultadoTests.PintaMascara(P, 100, 100)
            ' Each tuple holds a button, dx and dy. BSubir lowers Y.
            Dim Pasos = {("BSubir", 0, -1), ("BBajar", 0, 1), ("BDerecha", 1, 0), ("BIzquierda", -1, 0)}
            For Each Paso In Pasos
                Dim Antes As PointF = Centro(CType(Lee(P, "Mascara"), Mascara())(1))
                Dim Boton As Button = Lee(P, Paso.Item1)
                Raton(Boton, "MouseDown", 1, 1)
                Raton(Boton, "MouseUp", 1, 1)
                Dim Despues As PointF = Centro(CType(Lee(P, "Mascara"), Mascara())(1))
                ' Moving the whole circle at (100, 100) by one pixel keeps it inside the area, so
                ' the centroid shifts by exactly 1, checked to 3 decimals.
                Assert.Equal(Antes.X + Paso.Item2, Despues.X, 3)
                Assert.Equal(Antes.Y + Paso.Item3, Despues.Y, 3)
            Next
            ' Deshacer con Ctrl+Z vuelve paso a paso, tambien con la pila de 20 llena.
            Dim Boton2 As Button = Lee(P, "BDerecha")
            ' 25 moves are more than the 20-step undo stack holds. Each of the three undos must
            ' still shift the centroid back by 1.
            For I As Integer = 1 To 25
                Raton(Boton2, "MouseDown", 1, 1)
                Raton(Boton2, "MouseUp", 1, 1)
            Next
            For I As Integer = 1 To 3
                Dim Ultimo As PointF = Centro(CType(Lee(P, "Mascara"), Mascara())(1))
                Llama(P, "OnKeyPress", New KeyPressEventArgs(ChrW(26)))
                Assert.Equal(Ultimo.X - 1, Centro(CType(Lee(P, "Mascara"), Mascara())(1)).X, 3)
            Next
        End Using
    End Sub

End Class
