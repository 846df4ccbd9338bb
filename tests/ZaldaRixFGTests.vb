Imports ZaldaRix

Public Class ZaldaRixFGTests

    ''' <summary>
    ''' Typing is simulated one character at a time. Each character is appended to the inner box T,
    ''' then FG.FormartoNIF is called with its uppercase code and a dash, so the returned text shows
    ''' the formatting as it builds up.
    ''' </summary>
    Private Shared Function Escribe(Control As K2NIF, Texto As String) As String
        Dim Caja As TextBox = CType(Control.Controls.Find("T", True)(0), TextBox)
        Caja.Text = ""
        For Each C As Char In Texto
            ' Putting the caret at the end makes SelectedText append instead of replacing text.
            Caja.SelectionStart = Caja.Text.Length
            Caja.SelectedText = C
            FG.FormartoNIF(Caja, AscW(Char.ToUpper(C)), "-")
        Next
        Return Caja.Text
    End Function

    <Fact>
    Public Sub K2NIFValidaYFormateaLoQueSeTeclea()
        Using F As New Form, N As New K2NIF
            F.Controls.Add(N)
            F.Show()
            Dim Etiqueta As Label = CType(N.Controls.Find("Label1", True)(0), Label)
            Dim Verde As Control = N.Controls.Find("Verde", True)(0)
            Dim Rojo As Control = N.Controls.Find("Rojo", True)(0)

            ' The lowercase control letter is raised, the digits are grouped in threes, and a dash
            ' comes before the letter.
            Assert.Equal("12.345.678-Z", Escribe(N, "12345678z"))
            Assert.StartsWith("NIF Válido", Etiqueta.Text)
            Assert.True(Verde.Visible)

            ' The same digits with a different letter are still formatted, but they are reported
            ' invalid and the red marker is shown.
            Assert.Equal("12.345.678-A", Escribe(N, "12345678A"))
            Assert.Equal("CIF o NIF No válido.", Etiqueta.Text)
            Assert.True(Rojo.Visible)

            ' For a NIE the leading letter is also set off with the dash.
            Assert.Equal("X-1.234.567-L", Escribe(N, "X1234567L"))
            Assert.StartsWith("NIE Válido", Etiqueta.Text)

            ' Assigning Text formats and validates like typing does, and a CIF gets its dash after
            ' the first letter.
            N.Text = "b12345674"
            Assert.Equal("B-12.345.674", N.Text)
            Assert.Equal("CIF Válido. (Sociedad limitada)", Etiqueta.Text)
            N.Text = "P1234567D"
            Assert.True(Verde.Visible)
            ' An incomplete CIF shows the red marker.
            N.Text = "B-12.345.67"
            Assert.True(Rojo.Visible)
            ' Al dejar la caja interior el control avisa con su propio LostFocus.
            Dim Dejado As Boolean
            AddHandler N.LostFocus, Sub() Dejado = True
            ' Raising OnLostFocus on the inner box must surface as the LostFocus of the outer
            ' control.
            Llama(N.Controls.Find("T", True)(0), "OnLostFocus", EventArgs.Empty)
            Assert.True(Dejado)
            ' El literal SQL dobla la comilla tecleada y el setter la recupera.
            N.TextDataBindings = "O'B"
            Assert.Equal("'O''B'", N.SQL)
            ' Assigning SQL its own value round-trips, turning the doubled quote back into one.
            N.SQL = N.SQL
            Assert.Equal("O'B", N.TextDataBindings)
        End Using
    End Sub

    <Fact>
    Public Sub FormartoNIFEsEstableYRespetaSeparadorYLongitud()
        ' MaxLength 14 holds the longest formatted text here, the 13 characters of X-1.234.567-L.
        Using Caja As New TextBox With {.MaxLength = 14}
            Caja.Text = "X-1.234.567-L"
            ' Key code 0 formats without adding a character, and reformatting text that is already
            ' formatted leaves it unchanged.
            FG.FormartoNIF(Caja, 0, "-")
            Assert.Equal("X-1.234.567-L", Caja.Text)
            Caja.Text = "x1234567l"
            ' The separator argument replaces the dash, and lowercase letters are raised.
            FG.FormartoNIF(Caja, 0, " ")
            Assert.Equal("X 1.234.567 L", Caja.Text)
            Caja.Text = "1234"
            ' The caret sits after 12, and the dot inserted before it moves it from 2 to 3.
            Caja.SelectionStart = 2
            FG.FormartoNIF(Caja, 0, "-")
            Assert.Equal("1.234", Caja.Text)
            Assert.Equal(3, Caja.SelectionStart)
        End Using
    End Sub

    <Fact>
    Public Sub CIFDevuelveVacioConTextoIncompleto()
        ' Too few characters, or a letter among the digits, give an empty result.
        Assert.Equal("", FG.CIF("B12"))
        Assert.Equal("", FG.CIF("B12A4567"))
        ' Eight digits alone return just the control letter.
        Assert.Equal("Z", FG.NIF("12345678"))
    End Sub

    <Fact>
    Public Sub K2TextBoxYK2HoraLeenSusValoresConSoloNumeros()
        Using F As New Form, T As New K2TextBox, H As New K2Hora
            F.Controls.Add(T)
            F.Controls.Add(H)
            ' Text set directly is read with its grouping dot, decimal comma and minus sign.
            T.Text = "-1.234,56"
            Assert.Equal(-1234.56, T.Valor)
            ' Text with no digits gives 0 rather than an error.
            T.Text = "abc"
            Assert.Equal(0.0, T.Valor)
            H.Text = "14:30:00"
            Assert.Equal(143000.0, H.Valor)
        End Using
    End Sub

End Class
