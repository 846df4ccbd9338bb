Imports ZaldaRix

Public Class ZaldaRixControlesTests

    ''' <summary>Un formulario a la vista con el control dentro, como lo tendria un programa.</summary>
    Private Shared Function EnFormulario(C As Control) As Form
        ' The 600 by 400 client area leaves room for the 180-pixel K2Croma at the origin and for
        ' the K2Color that the colour test places at x 200.
        Dim F As New Form With {.ClientSize = New Size(600, 400)}
        F.Controls.Add(C)
        ' Showing the form and then pumping the message queue once lets handles be created and
        ' pending messages run before a test touches the control. The caller disposes the returned
        ' form with Using, which also disposes the controls it contains.
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    <Fact>
    Public Sub K2TextBoxNumericoFormateaYDaSuValor()
        ' With the decimal type the display groups thousands with a dot and uses a comma for
        ' decimals, while the SQL text uses a point.
        Dim T As New K2TextBox With {._0__TipoDatos = K2TextBox.TiposDatos._2_Decimal}
        Using F As Form = EnFormulario(T)
            Dim Cambios As Integer
            AddHandler T.CambioFinalizado, Sub() Cambios += 1
            ' OnEnter is raised before the text changes and a key-up after it, in the order a
            ' user's edit produces, and the grouping is expected to be applied by then.
            Llama(T, "OnEnter", EventArgs.Empty)
            T.Text = "1234,5"
            Llama(T, "OnKeyUp", New KeyEventArgs(Keys.D5))
            Assert.Equal("1.234,5", T.Text)
            Llama(T, "OnLeave", EventArgs.Empty)
            Assert.Equal("1.234,5", T.Text)
            ' Valor reads the number back past the grouping dot, so 1.234,5 gives 1234.5.
            Assert.Equal(1234.5, T.Valor)
            ' CambioFinalizado may fire more than once during the edit, so the test only checks
            ' that it fired.
            Assert.True(Cambios > 0)
            ' The SQL literal begins with a space and uses a point as the decimal separator,
            ' whatever the displayed format.
            Assert.Equal(" 1234.5", T.SQL)
        End Using
    End Sub

    <Fact>
    Public Sub K2FechaCompletaLaFechaYTomaLaDelCalendario()
        Dim Fecha As New K2Fecha
        Using F As Form = EnFormulario(Fecha)
            ' T is the inner text box of the date control, and setting its Text directly simulates
            ' typing.
            Dim Caja As TextBox = Lee(Fecha, "T")
            Caja.Text = "5/3/24"
            Llama(Fecha, "OnLeave", EventArgs.Empty)
            ' Leaving the control completes a short day/month/two-digit-year entry to dd/MM/yyyy,
            ' so 5/3/24 becomes the 5th of March 2024.
            Assert.Equal("05/03/2024", Fecha.Text)
            Assert.Equal(New Date(2024, 3, 5), CDate(Fecha.Valor))
            ' Digits without separators are read the same way: 50324 gives day 5, month 03 and
            ' year 24.
            Caja.Text = "50324"
            Llama(Fecha, "OnLeave", EventArgs.Empty)
            Assert.Equal("05/03/2024", Fecha.Text)
            ' A bare quote assigned to SQL leaves the inner box empty.
            Fecha.SQL = "'"
            Assert.Equal("", Caja.Text)

            Dim Calendario As MonthCalendar = Lee(Fecha, "Calendario")
            ' The button opens the calendar. The date set there is expected in both Text and Valor
            ' once the Enter key-up reaches the calendar.
            CType(Lee(Fecha, "Button1"), Button).PerformClick()
            Calendario.SetDate(New Date(2026, 12, 15))
            Llama(Calendario, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Assert.Equal("15/12/2026", Fecha.Text)
            Assert.Equal(New Date(2026, 12, 15), CDate(Fecha.Valor))
        End Using
    End Sub

    <Fact>
    Public Sub K2HoraNormalizaLaHoraYDaSuValor()
        Dim Hora As New K2Hora
        Using F As Form = EnFormulario(Hora)
            Llama(Hora, "OnEnter", EventArgs.Empty)
            ' Assigning Text normalizes at once, with no Leave needed: four digits are read as
            ' hours and minutes, and the seconds become 00.
            Hora.Text = "1430"
            Assert.Equal("14:30:00", Hora.Text)
            ' Valor is the time as the number hhmmss, so 14:30:00 gives 143000.
            Assert.Equal(143000.0, Hora.Valor)
            ' Each single-digit part is padded to two digits.
            Hora.Text = "9:5:7"
            Assert.Equal("09:05:07", Hora.Text)
            ' Assigning a full Date keeps only its time of day in Text.
            Hora.Valor = New Date(2024, 3, 25, 14, 30, 0)
            Assert.Equal("14:30:00", Hora.Text)
            ' En una cultura que pone el mes delante del dia.
            Dim Cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Try
                ' Under a month-first culture ValorFecha must still return 25 March 2024 at
                ' 14:30:00. The Finally block restores the previous culture even if the assertion
                ' fails, so later tests are unaffected.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                Assert.Equal(New Date(2024, 3, 25, 14, 30, 0), Hora.ValorFecha(New Date(2024, 3, 25)))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Cultura
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub K2ColorYK2CromaEligenColorConElRaton()
        ' Both controls are 180 by 180, so the wheel centre is near 89,89, and K2Color sits beside
        ' K2Croma at x 200.
        Dim Croma As New K2Croma With {.Size = New Size(180, 180)}
        Dim Color1 As New K2Color With {.Size = New Size(180, 180), .Location = New Point(200, 0)}
        Using F As Form = EnFormulario(Croma)
            F.Controls.Add(Color1)
            Application.DoEvents()
            Dim DeCroma As K2Drawing.ColorARGB, DeColor As K2Drawing.ColorARGB
            Dim Avisos As Integer
            ' Each croma change is copied into the _Croma of K2Color, linking the two controls as
            ' a program would.
            AddHandler Croma.CambioColor, Sub(C)
                                              DeCroma = C
                                              Color1._Croma = C.ToColor
                                          End Sub
            ' Avisos counts CambioColor notifications so the test can require exactly one per
            ' selection.
            AddHandler Color1.CambioColor, Sub(C)
                                               DeColor = C
                                               Avisos += 1
                                           End Sub
            ' Verde puro en el anillo, abajo a la derecha.
            Raton(Croma, "MouseDown", 160, 120)
            Raton(Croma, "MouseUp", 160, 120)
            ' And does not short-circuit. The failure message shows R,G,B, and any strongly green
            ' colour passes, not one exact value.
            Assert.True(DeCroma.G > 200 And DeCroma.R < 100, DeCroma.R & "," & DeCroma.G & "," & DeCroma.B)
            ' Esquina superior derecha del K2Color: el croma puro a pleno brillo.
            Avisos = 0
            Raton(Color1, "MouseDown", 171, 9)
            Raton(Color1, "MouseUp", 171, 9)
            ' Exactly one notification shows that a single press and release raises CambioColor
            ' once.
            Assert.Equal(1, Avisos)
            Assert.Equal(DeColor.ToColor, Color1._SelectColor)
            Assert.True(DeColor.G > 200 And DeColor.R < 100, DeColor.R & "," & DeColor.G & "," & DeColor.B)
            ' Un color dado en codigo lleva la cruz hasta el, con las barras ocultas.
            Raton(Color1, "MouseDown", 60, 90)
            Raton(Color1, "MouseUp", 60, 90)
            Dim Elegido As Color = Color1._SelectColor
            Raton(Color1, "MouseDown", 171, 9)
            Raton(Color1, "MouseUp", 171, 9)
            Avisos = 0
            ' Assigning _SelectColor from code also raises CambioColor once, and the value reads
            ' back unchanged.
            Color1._SelectColor = Elegido
            Assert.Equal(1, Avisos)
            Assert.Equal(Elegido, Color1._SelectColor)
            ' El centro exacto de la rueda.
            Raton(Croma, "MouseDown", 89, 89)
            Raton(Croma, "MouseUp", 89, 89)
        End Using
    End Sub

    <Fact>
    Public Sub DigitoMuestraUnNumeroYUnGuion()
        Dim D As New Digito With {.Size = New Size(40, 60)}
        Using F As Form = EnFormulario(D)
            D.Value = 1
            Dim Uno As New Bitmap(40, 60)
            D.DrawToBitmap(Uno, New Rectangle(0, 0, 40, 60))
            ' A negative value is stored as 11, which the drawing below shows as a dash.
            D.Value = -2
            Assert.Equal(11, D.Value)
            Dim Guion As New Bitmap(40, 60)
            ' DrawToBitmap renders the control into a bitmap, so its pixels can be read without
            ' capturing the screen.
            D.DrawToBitmap(Guion, New Rectangle(0, 0, 40, 60))
            ' El 1 enciende el lado derecho y no el centro; el guion solo el centro.
            Assert.Equal(Color.Cyan.ToArgb(), Uno.GetPixel(35, 15).ToArgb())
            Assert.NotEqual(Color.Cyan.ToArgb(), Uno.GetPixel(20, 30).ToArgb())
            Assert.Equal(Color.Cyan.ToArgb(), Guion.GetPixel(20, 30).ToArgb())
            Assert.NotEqual(Color.Cyan.ToArgb(), Guion.GetPixel(35, 15).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub K2ComboBoxCompletaLoQueSeTeclea()
        Dim Lista As New K2ComboBox With {.Size = New Size(200, 26)}
        Lista.Items.AddRange({"Almería", "Granada", "Sevilla"})
        Using F As Form = EnFormulario(Lista)
            ' Cada tecla llega a la caja de texto del combo como un WM_CHAR, como la enviaria el sistema.
            Lista.Select()
            ' textbox_ctrl is the inner text box of the combo, read by its field name.
            Dim Caja As TextBox = Lee(Lista, "textbox_ctrl")
            For Each C As Char In "Gra"
                ' The character code goes in wParam, and lParam is zero.
                Dim Tecla As Message = Message.Create(Caja.Handle, &H102, New IntPtr(AscW(C)), IntPtr.Zero)
                Llama(Caja, "WndProc", Tecla)
            Next
            ' Pending messages are processed before the combo text is checked.
            Application.DoEvents()
            ' Of the three items only Granada starts with Gra, so the whole item is completed.
            Assert.Equal("Granada", Lista.Text)
        End Using
    End Sub

End Class
