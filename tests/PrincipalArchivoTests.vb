Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalArchivoTests

    Private Shared Sub Menu(P As Principal, Nombre As String)
        ' PerformClick runs the item's click handler as if it were chosen from the menu.
        CType(Lee(P, Nombre), ToolStripMenuItem).PerformClick()
    End Sub

    Private Shared Function Guarda(P As Principal) As String
        ' The temporary name has a unique GUID, so separate runs never share a file.
        Dim Ruta As String = RutaTemporal(".K2Image")
        ' The answer is set up before the click because the save dialog opens modally inside the
        ' click, and only the timer can fill it in from that modal loop.
        RespondeArchivo(Ruta)
        Menu(P, "MenuGuardar")
        Return Ruta
    End Function

    ''' <summary>
    ''' Only the 480x256 area of the test image is compared, pixel by pixel.
    ''' </summary>
    Private Shared Function MismaMascara(A As Mascara, B As Mascara) As Boolean
        For Y As Integer = 0 To 255
            For X As Integer = 0 To 479
                If A.Pixel(X, Y) <> B.Pixel(X, Y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub UnProyectoGuardadoSeCargaComoEstaba()
        Dim Ruta As String
        Dim Controles(,) As Short
        Dim Resultado As Mascara
        Dim Mascara1 As Mascara
        Using P As Principal = PrincipalConImagen()
            Desliza(Lee(P, "BUmbralNivelGrises"), 60)
            PrincipalResultadoTests.PintaMascara(P, 300, 100)
            CType(Lee(P, "RellenoMascara"), ComboBox).SelectedIndex = 5
            Desliza(Lee(P, "BBrillo"), 20)
            PrincipalTextosTests.NuevoTexto(P, 300, 200, "Año")
            Ruta = Guarda(P)
            ' A successful save must clear the unsaved-changes flag.
            Assert.False(Lee(P, "CambiosEnProyecto"))
            ' Clone takes an independent copy of the array, so later changes in this window cannot
            ' alter what the second window is compared against.
            Controles = CType(Lee(P, "ControlesMascara"), Short(,)).Clone()
            Resultado = Lee(P, "Resultado")
            Mascara1 = CType(Lee(P, "Mascara"), Mascara())(1)
        End Using
        Using P As Principal = NuevaPrincipal()
            RespondeArchivo(Ruta)
            Menu(P, "MenuCargar")
            ' A new window loads the file, and every value is compared with the one captured from
            ' the first window.
            Assert.True(MismaMascara(Resultado, Lee(P, "Resultado")))
            Assert.True(MismaMascara(Mascara1, CType(Lee(P, "Mascara"), Mascara())(1)))
            Assert.Equal(Controles, CType(Lee(P, "ControlesMascara"), Short(,)))
            Assert.Equal({"Fondo - Imagen Principal", "Mascara 1"}, CType(Lee(P, "Mascaras"), ComboBox).Items.Cast(Of Object).Select(Function(O) O.ToString()).ToArray())
            Assert.Equal(1, CInt(Lee(P, "MascaraSeleccionada")))
            Assert.Equal(20, CType(Lee(P, "BBrillo"), TrackBar).Value)
            Assert.Equal("Año", CType(Lee(P, "Textos"), Array).GetValue(1).Texto)
            Assert.Equal(Ruta, Lee(P, "RutaProyecto"))
            Assert.False(Lee(P, "CambiosEnProyecto"))
            ' After a load, the button for adding masks is expected to be enabled again.
            Assert.True(CType(Lee(P, "BAñadirMascara"), Button).Enabled)

            ' Un archivo que no es un proyecto avisa y deja el proyecto abierto como estaba.
            Dim Otro As String = RutaTemporal(".K2Image")
            IO.File.WriteAllText(Otro, "no es un proyecto")
            Dim Aviso = Mensaje(DialogResult.OK)
            RespondeArchivo(Otro)
            Menu(P, "MenuCargar")
            ' The warning text must match exactly, and the result and path checked next must be
            ' those of the project already open.
            Assert.Equal("Fichero Erroneo", Aviso())
            Assert.True(MismaMascara(Resultado, Lee(P, "Resultado")))
            Assert.Equal(Ruta, Lee(P, "RutaProyecto"))
        End Using
    End Sub

    <Fact>
    Public Sub ElProyectoDeLaLineaDeComandosSeAbreAlArrancar()
        Dim Ruta As String
        Using P As Principal = PrincipalConImagen()
            Ruta = Guarda(P)
        End Using
        ' New is used instead of NuevaPrincipal so that Timer4 is not stopped.
        Using P As New Principal
            ' Load lee la linea de comandos (aqui la del proceso de pruebas) y arranca Timer4.
            P.Show()
            Dim Reloj As Timer = Lee(P, "Timer4")
            Assert.True(Reloj.Enabled)
            ' The private Llama field is set to the saved path, and the running timer is then
            ' expected to open that path.
            Pon(P, "Llamada", Ruta)
            Dim Limite As Date = Now.AddSeconds(10)
            ' Tick events run only while messages are pumped, so the loop pumps them until the
            ' timer stops itself or ten seconds pass.
            Do While Reloj.Enabled And Now < Limite
                Application.DoEvents()
            Loop
            Assert.Equal(Ruta, Lee(P, "RutaProyecto"))
            ' After opening at start-up, Bloquea must be false again.
            Assert.False(Lee(P, "Bloquea"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportaElResultadoEnTextoYCreaMascaraDesdeUnProyecto()
        Dim Proyecto As String
        Using P As Principal = PrincipalConImagen()
            Desliza(Lee(P, "BUmbralNivelGrises"), 60)
            Proyecto = Guarda(P)
            ' Dos filas del LCD: 240 pixeles, encendida la mitad oscura.
            Desliza(Lee(P, "BTamañoY"), 127)
            Dim Texto As String = RutaTemporal(".txt")
            RespondeArchivo(Texto)
            Menu(P, "MenuGuardarTXT")
            Dim Esperado As String = ""
            For Y As Integer = 0 To 1
                For X As Integer = 0 To 239
                    ' The expected text samples every second pixel of the result mask. Row 0
                    ' starts with 1111 because x values 0, 2, 4 and 6 lie in the black half
                    ' (0–239). It ends with 0000 because 472–478 lie in the white half.
                    Esperado &= If(Pixel(P, X * 2, Y * 2), "1", "0")
                Next
                Esperado &= vbCrLf
            Next
            Assert.Equal(Esperado, IO.File.ReadAllText(Texto))
            Assert.StartsWith("1111", Esperado)
            Assert.EndsWith("0000" & vbCrLf, Esperado)
        End Using
        Using P As Principal = PrincipalConImagen()
            RespondeArchivo(Proyecto)
            ' The saved project's result is added as mask 1 and selected. (100,100) and (101,101)
            ' in the dark half are on, and (380,100) in the white half is off.
            Menu(P, "MenuAgregarMascaraResultadoProyecto")
            Assert.Equal(2, CType(Lee(P, "Mascaras"), ComboBox).Items.Count)
            Assert.Equal(1, CInt(Lee(P, "MascaraSeleccionada")))
            Dim Nueva As Mascara = CType(Lee(P, "Mascara"), Mascara())(1)
            Assert.True(Nueva.Pixel(100, 100) And Nueva.Pixel(101, 101))
            Assert.False(Nueva.Pixel(380, 100))
        End Using
    End Sub

    <Fact>
    Public Sub UnClicSinImagenNoPideGuardarAlImportar()
        Using P As Principal = NuevaPrincipal()
            ' A click with no image must not mark the project as changed. Otherwise the import
            ' below could show a save prompt that nothing answers.
            Raton(P, "MouseDown", 200, 200)
            Raton(P, "MouseUp", 200, 200)
            Assert.False(Lee(P, "CambiosEnProyecto"))
            RespondeArchivo(ImagenPrueba())
            CType(Lee(P, "BCargar"), Button).PerformClick()
            Assert.False(Lee(P, "Bloquea"))
        End Using
    End Sub

End Class
