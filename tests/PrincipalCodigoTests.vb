Imports PelriNix.NET8

Public Class PrincipalCodigoTests

    ''' <summary>Genera el codigo con las opciones dadas y devuelve sus lineas DB.</summary>
    Private Shared Aviso As String

    ''' <summary>
    ''' Sets the options window's radio buttons by field name, then generates the code. The
    ''' confirmation text is stored in Aviso for later assertions, and only the clipboard lines that
    ''' start with "DB " are returned.
    ''' </summary>
    Private Shared Function Genera(P As Principal, Controlador As String, Formato As String, Optional Pines As String = "PinesAbajo", Optional Tamaño As String = "LCD8x8") As String()
        ' The options form is read before the click, so the same instance is expected to be shown
        ' each time.
        Dim Opciones As Form = Lee(P, "OpcionesCodigo")
        CType(Lee(P, "BGenerarCodigo"), Button).PerformClick()
        CType(Lee(Opciones, Controlador), RadioButton).Checked = True
        CType(Lee(Opciones, Tamaño), RadioButton).Checked = True
        CType(Lee(Opciones, Formato), RadioButton).Checked = True
        CType(Lee(Opciones, Pines), RadioButton).Checked = True
        CType(Lee(Opciones, "TextBox1"), TextBox).Text = "Imagen:"
        ' The confirmation is modal, so its answer must be set up before Button1 is pressed.
        Dim Mostrado = Mensaje(DialogResult.OK)
        CType(Lee(Opciones, "Button1"), Button).PerformClick()
        Aviso = Mostrado()
        Assert.Contains("Codigo Generado", Aviso)
        ' The copied code must begin with the label from TextBox1 on a line of its own.
        Assert.StartsWith("Imagen:" & vbCrLf, Clipboard.GetText())
        Return Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(L) L.StartsWith("DB ")).ToArray()
    End Function

    <Fact>
    Public Sub ElCodigoTieneTodosLosBytesDelTamañoElegido()
        Using P As Principal = PrincipalConImagen()
            Desliza(Lee(P, "BUmbralNivelGrises"), 60)
            ' T6963 de 240x64: 64 filas de 30 bytes; la mitad izquierda encendida.
            Desliza(Lee(P, "BTamañoY"), 65)
            Dim Lineas As String() = Genera(P, "Controlador6963", "MBinario")
            Assert.Equal(64, Lineas.Length)
            Assert.Equal(30, Lineas(0).Split(","c).Length)
            ' 240 pixels make 30 bytes of 8. The left half, pixels 0–119, is lit, so byte 0 is all
            ' ones and byte 29 is all zeros.
            Assert.Equal("DB 11111111b", Lineas(0).Split(","c)(0))
            Assert.Equal("00000000b", Lineas(0).Split(","c)(29))
            Assert.EndsWith("X=30  Y=64", Aviso)
            Lineas = Genera(P, "Controlador6963", "MDecimal")
            ' Byte 14 holds pixels 112–119, the last byte entirely inside the lit half, so its
            ' value is 255.
            Assert.Equal("255", Lineas(63).Split(","c)(14))
            Assert.Equal(30, Lineas(63).Split(","c).Length)
            ' Con bytes de 6 pixeles la fila de 240 lleva 40.
            Lineas = Genera(P, "Controlador6963", "MBinario", Tamaño:="LCD6x8")
            Assert.Equal(40, Lineas(0).Split(","c).Length)
            ' With 6-pixel bytes, 240 / 6 = 40 bytes per row. The six pixel bits fill the low bits
            ' and the two high bits stay 0.
            Assert.Equal("DB 00111111b", Lineas(0).Split(","c)(0))
            ' KS0108 de 128x128: 16 bandas de 128 bytes.
            Desliza(Lee(P, "BTamañoX"), 128)
            Desliza(Lee(P, "BTamañoY"), 1)
            Lineas = Genera(P, "ControladorKS0108", "MHexadecimal")
            ' 128 rows / 8 = 16 bands, and each band holds one byte per column, 128 in all.
            Assert.Equal(16, Lineas.Length)
            Assert.Equal(128, Lineas(15).Split(","c).Length)
            Assert.EndsWith("X=16  Y=128", Aviso)
            Assert.Equal("DB 0xFF", Lineas(15).Split(","c)(0))
            ' Con el conector arriba la imagen se gira: la mitad encendida pasa a la derecha.
            Lineas = Genera(P, "ControladorKS0108", "MHexadecimal", "PinesArriba")
            ' Zero is written as 0x0, with no padding, while a full byte is written as 0xFF.
            Assert.Equal("DB 0x0", Lineas(15).Split(","c)(0))
            Assert.Equal("0xFF", Lineas(15).Split(","c)(127))
        End Using
    End Sub

End Class
