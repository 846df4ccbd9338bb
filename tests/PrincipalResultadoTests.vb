Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalResultadoTests

    Private Shared Function Relleno(P As Principal) As ComboBox
        Return Lee(P, "RellenoMascara")
    End Function

    ''' <summary>Añade una mascara y pinta a mano un circulo de radio 10 en (X, Y) del cuadro 1.</summary>
    Friend Shared Sub PintaMascara(P As Principal, X As Integer, Y As Integer)
        ' The new mask is the one painted. The radio button puts the brush in manual add mode.
        CType(Lee(P, "BAñadirMascara"), Button).PerformClick()
        CType(Lee(P, "OMascaraManualSumar"), RadioButton).Checked = True
        Dim Cuadro1 As Rectangle = Lee(P, "Cuadro1")
        Raton(P, "MouseDown", Cuadro1.X + X, Cuadro1.Y + Y)
        Raton(P, "MouseUp", Cuadro1.X + X, Cuadro1.Y + Y)
    End Sub

    <Fact>
    Public Sub ElUmbralEnciendeLaMitadOscura()
        Using P As Principal = PrincipalConImagen()
            ' Threshold 60 lights the dark half at (100, 128) and leaves the white half off.
            Desliza(Lee(P, "BUmbralNivelGrises"), 60)
            Assert.True(Pixel(P, 100, 128))
            Assert.False(Pixel(P, 380, 128))
            ' Fill index 2 turns the dark half off, and index 3 brings back the threshold result.
            Relleno(P).SelectedIndex = 2
            Assert.False(Pixel(P, 100, 128))
            Relleno(P).SelectedIndex = 3
            Assert.True(Pixel(P, 100, 128))
            Assert.False(Pixel(P, 380, 128))
        End Using
    End Sub

    <Fact>
    Public Sub ElUmbralDeBordeMarcaLosCambiosYLineOneLosAdelgaza()
        Using P As Principal = PrincipalConImagen()
            ' Muy ampliada y suavizada, la frontera entre negro y blanco es una rampa.
            CType(Lee(P, "SuavizarPixelado"), CheckBox).Checked = True
            Desliza(Lee(P, "BAmpliacion"), 350)
            Dim Columnas = Function()
                               Dim N As Integer
                               For X As Integer = 0 To 478 Step 2
                                   If Pixel(P, X, 128) Then N += 1
                               Next
                               Return N
                           End Function
            ' With no edge threshold, no column is lit.
            Assert.Equal(0, Columnas())
            ' Edge threshold 95 lights between 2 and 60 sampled columns along the ramp. LineOne
            ' then thins this to at least one column and fewer than Gruesa.
            Desliza(Lee(P, "BUmbralBorde"), 95)
            Dim Gruesa As Integer = Columnas()
            Assert.InRange(Gruesa, 2, 60)
            CType(Lee(P, "LineOne"), CheckBox).Checked = True
            Assert.InRange(Columnas(), 1, Gruesa - 1)
        End Using
    End Sub

    <Fact>
    Public Sub LaBandaDeUmbralAclaraLaSeleccionDeFormaOrdenada()
        Using P As Principal = PrincipalConImagen()
            ' El gris de 128 en medio de una banda de 100 a 150 se enciende en parte.
            Dim Mapa As ImagenARGB = Lee(P, "MapaOrigen")
            For Y As Integer = 0 To 255
                For X As Integer = 0 To 479
                    Mapa.Pixel(X, Y) = New ColorARGB(255, 128, 128, 128)
                Next
            Next
            ' 240 columns by 128 rows are sampled, 30720 in all. The range 7680 to 23040 requires
            ' that neither all nor none of the uniform gray is lit.
            Desliza(Lee(P, "BUmbralAmplitudGrises"), 25)
            Desliza(Lee(P, "BUmbralNivelGrises"), 61)
            Dim Encendidos As Integer = 0
            For Y As Integer = 0 To 254 Step 2
                For X As Integer = 0 To 478 Step 2
                    If Pixel(P, X, Y) Then Encendidos += 1
                Next
            Next
            Assert.InRange(Encendidos, 240 * 128 \ 4, 240 * 128 * 3 \ 4)
        End Using
    End Sub

    <Fact>
    Public Sub LasMascarasSeAplicanEnOrdenConRellenoYBorde()
        Using P As Principal = PrincipalConImagen()
            ' Fill index 4 lights the whole background. Index 5 on the circle painted at (100,
            ' 100) turns it off while the outside stays on.
            Relleno(P).SelectedIndex = 4
            Assert.True(Pixel(P, 380, 200))
            PintaMascara(P, 100, 100)
            Relleno(P).SelectedIndex = 5
            Assert.False(Pixel(P, 100, 100))
            Assert.True(Pixel(P, 380, 200))
            ' NOT sobre la mascara 0 apagada: se enciende.
            Relleno(P).SelectedIndex = 6
            Assert.False(Pixel(P, 100, 100))
            ' The fill combo follows the mask selected in Mascaras. Mask 0 gets index 0, then mask
            ' 1 is reselected with index 6 still in place. The circle is now lit and the outside
            ' off.
            CType(Lee(P, "Mascaras"), ComboBox).SelectedIndex = 0
            Relleno(P).SelectedIndex = 0
            CType(Lee(P, "Mascaras"), ComboBox).SelectedIndex = 1
            Assert.True(Pixel(P, 100, 100))
            Assert.False(Pixel(P, 380, 200))
            ' Solo el borde: el centro apagado y el contorno encendido.
            Relleno(P).SelectedIndex = 0
            ' Border mode 1 leaves the centre off. The radius 10 outline is lit at x 110 or one of
            ' its neighbours.
            CType(Lee(P, "BordeMascara"), ComboBox).SelectedIndex = 1
            Assert.False(Pixel(P, 100, 100))
            Assert.True(Pixel(P, 110, 100) Or Pixel(P, 108, 100))
        End Using
    End Sub

    <Fact>
    Public Sub ElResultadoEditadoAManoSobreviveHastaDesbloquear()
        Using P As Principal = PrincipalConImagen()
            CType(Lee(P, "BEditarResultado"), Button).PerformClick()
            Dim Editor As Form = Lee(P, "EdicionResultado")
            Dim Posicion As Point = Lee(Editor, "Posicion")
            ' Each editor cell is 5 pixels wide with a 2 pixel offset from Posicion. For example,
            ' Celda(10, 10) clicks at Posicion + (52, 52).
            Dim Celda = Sub(X As Integer, Y As Integer)
                            Raton(Editor, "MouseDown", Posicion.X + 2 + 5 * X, Posicion.Y + 2 + 5 * Y)
                            Raton(Editor, "MouseUp", Posicion.X + 2 + 5 * X, Posicion.Y + 2 + 5 * Y)
                        End Sub
            Celda(10, 10)
            ' La rueda agranda el pincel; el pincel negativo apaga.
            Raton(Editor, "MouseWheel", 0, 0, 120)
            Raton(Editor, "MouseWheel", 0, 0, 120)
            Celda(50, 50)
            CType(Lee(Editor, "PincelNegativo"), ToolStripMenuItem).PerformClick()
            Celda(51, 50)
            Assert.False(CType(Lee(Editor, "Imagen"), Mascara).Pixel(51, 50))
            ' Ctrl+Z deshace la ultima pincelada.
            Llama(Editor, "OnKeyPress", New KeyPressEventArgs(ChrW(26)))
            Editor.Close()
            ' Result pixels sit at twice the cell indices: cell (10, 10) shows at (20, 20) and
            ' cell (50, 50) at (100, 100).
            Assert.True(Pixel(P, 20, 20))
            Assert.True(Pixel(P, 100, 100) And Pixel(P, 100, 102) And Pixel(P, 102, 100))
            ' Closing the editor enables the edit button again.
            Assert.True(CType(Lee(P, "BEditarResultado"), Button).Enabled)
            ' De vuelta al editor, deshacer no trae las pinceladas de la vez anterior.
            CType(Lee(P, "BEditarResultado"), Button).PerformClick()
            ' The reopened editor starts with no undo history, so Ctrl+Z leaves cell (50, 50) set.
            Llama(Editor, "OnKeyPress", New KeyPressEventArgs(ChrW(26)))
            Assert.True(CType(Lee(Editor, "Imagen"), Mascara).Pixel(50, 50))
            Editor.Close()
            ' The edited result disables the size slider. A palette change keeps the edited pixel.
            ' Unlocking, confirmed with Yes, clears it from (20, 20).
            Assert.False(CType(Lee(P, "BTamañoX"), TrackBar).Enabled)
            CType(Lee(P, "LCDVerdeNegro"), ToolStripMenuItem).PerformClick()
            Assert.True(Pixel(P, 20, 20))
            Responde(DialogResult.Yes)
            CType(Lee(P, "BDesbloquearResultado"), Button).PerformClick()
            Assert.False(Pixel(P, 20, 20))
        End Using
    End Sub

End Class
