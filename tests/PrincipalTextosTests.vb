Imports PelriNix.NET8
Imports ZaldaRix.K2Drawing

Public Class PrincipalTextosTests

    ''' <summary>
    ''' Samples every second row and column of the rectangle, ends included. The range 300..470 by
    ''' 40..120 gives 86 by 41, or 3526 samples.
    ''' </summary>
    Private Shared Function Encendidos(P As Principal, X0 As Integer, Y0 As Integer, X1 As Integer, Y1 As Integer) As Integer
        Dim N As Integer
        For Y As Integer = Y0 To Y1 Step 2
            For X As Integer = X0 To X1 Step 2
                If Pixel(P, X, Y) Then N += 1
            Next
        Next
        Return N
    End Function

    ''' <summary>Un texto nuevo con un clic en el resultado; devuelve su editor.</summary>
    Friend Shared Function NuevoTexto(P As Principal, X As Integer, Y As Integer, Contenido As String) As Form
        Dim Cuadro2 As Rectangle = Lee(P, "Cuadro2")
        ' A move followed by a release, with no press, on Cuadro2 creates a text at that point.
        ' FormatoTexto is then the editor, and T1 holds the content.
        Raton(P, "MouseMove", Cuadro2.X + X, Cuadro2.Y + Y)
        Raton(P, "MouseUp", Cuadro2.X + X, Cuadro2.Y + Y)
        Dim Editor As Form = Lee(P, "FormatoTexto")
        CType(Lee(Editor, "T1"), TextBox).Text = Contenido
        Return Editor
    End Function

    Private Shared Function Texto(P As Principal) As Object
        ' Slot 1 of Textos holds the first text created here. The result is Object, so Negrita,
        ' Cursiva and the other members are resolved at run time.
        Return CType(Lee(P, "Textos"), Array).GetValue(1)
    End Function

    <Fact>
    Public Sub ElEditorDaFormatoYElTextoSeArrastraYSeVuelveAEditar()
        Using P As Principal = PrincipalConImagen()
            Dim Cuadro2 As Rectangle = Lee(P, "Cuadro2")
            Dim Editor As Form = NuevoTexto(P, 300, 40, "HOLA")
            Dim Normal As Integer = Encendidos(P, 300, 40, 470, 120)
            Assert.True(Normal > 0)

            ' Font size 30 more than doubles the lit count, and bold adds more on top.
            Desliza(Lee(Editor, "BTamañoFuente"), 30)
            Dim Grande As Integer = Encendidos(P, 300, 40, 470, 120)
            Assert.True(Grande > Normal * 2)
            CType(Lee(Editor, "CNegrita"), CheckBox).Checked = True
            Assert.True(Encendidos(P, 300, 40, 470, 120) > Grande)
            Assert.True(Texto(P).Negrita)
            CType(Lee(Editor, "CCursiva"), CheckBox).Checked = True
            Assert.True(Texto(P).Cursiva)
            Dim Fuentes As ComboBox = Lee(Editor, "NombreFuente")
            ' Picking the last font in the list stores that name in the text's Fuente.
            Fuentes.SelectedIndex = Fuentes.Items.Count - 1
            Assert.Equal(Fuentes.Items(Fuentes.Items.Count - 1), Texto(P).Fuente)
            ' Relleno OFF sobre el fondo encendido entero.
            CType(Lee(P, "RellenoMascara"), ComboBox).SelectedIndex = 4
            CType(Lee(Editor, "Relleno"), ComboBox).SelectedIndex = 1
            Assert.True(Encendidos(P, 300, 40, 470, 120) < 85 * 40)
            Assert.True(Pixel(P, 100, 200))
            CType(Lee(Editor, "Button1"), Button).PerformClick()

            ' Arrastrar el texto desde uno de sus pixeles.
            Dim Mascara As Mascara = CType(Lee(P, "MascaraTextos"), Mascara())(1)
            ' Keeps the last lit pixel of the text mask inside the rectangle, scanning row by row.
            ' It stays Point.Empty if none is found.
            Dim Punto As Point = Point.Empty
            For Y As Integer = 40 To 120
                For X As Integer = 300 To 470
                    If Mascara.Pixel(X, Y) Then Punto = New Point(X, Y)
                Next
            Next
            ' Hovering over a text pixel sets EditarTexto, which lets the following press start a
            ' drag.
            Raton(P, "MouseMove", Cuadro2.X + Punto.X, Cuadro2.Y + Punto.Y)
            Assert.True(Lee(P, "EditarTexto"))
            Raton(P, "MouseDown", Cuadro2.X + Punto.X, Cuadro2.Y + Punto.Y)
            ' The drag moves the text by (-200, +100). Its position becomes Cuadro2 + (100, 140),
            ' the creation click at (300, 40) shifted by the same offset, and its mask moves with
            ' it.
            Raton(P, "MouseMove", Cuadro2.X + Punto.X - 200, Cuadro2.Y + Punto.Y + 100)
            Raton(P, "MouseUp", Cuadro2.X + Punto.X - 200, Cuadro2.Y + Punto.Y + 100)
            Assert.Equal(New Point(Cuadro2.X + 100, Cuadro2.Y + 140), Texto(P).Posicion)
            Assert.True(CType(Lee(P, "MascaraTextos"), Mascara())(1).Pixel(Punto.X - 200, Punto.Y + 100))

            ' Doble clic sobre el texto: el editor vuelve con sus datos.
            Raton(P, "MouseMove", Cuadro2.X + Punto.X - 200, Cuadro2.Y + Punto.Y + 100)
            ' The double click is raised directly after a move over the text, so the text under
            ' the cursor is the one reopened.
            Llama(P, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, Cuadro2.X + Punto.X - 200, Cuadro2.Y + Punto.Y + 100, 0))
            Assert.True(Editor.Visible)
            Assert.Equal("HOLA", CType(Lee(Editor, "T1"), TextBox).Text)
            Assert.True(CType(Lee(Editor, "CNegrita"), CheckBox).Checked)

            ' Un texto vaciado se borra al cerrar el editor.
            CType(Lee(Editor, "T1"), TextBox).Text = ""
            CType(Lee(Editor, "Button1"), Button).PerformClick()
            Assert.Equal(0, CInt(Lee(P, "TotalTextos")))

            ' Con quince textos no se ofrece otro, aunque antes se haya pasado por uno de ellos.
            For I As Integer = 0 To 14
                CType(Lee(NuevoTexto(P, 10 + 30 * (I Mod 8), 20 + 60 * (I \ 8), "X"), "Button1"), Button).PerformClick()
            Next
            Dim Tercero As Mascara = CType(Lee(P, "MascaraTextos"), Mascara())(3)
            ' The first lit pixel of text 3, in row-major order. Hovering there selects text 3.
            Dim Sobre As Point = (From Y In Enumerable.Range(0, 256) From X In Enumerable.Range(0, 480) Where Tercero.Pixel(X, Y) Select New Point(X, Y)).First()
            Raton(P, "MouseMove", Cuadro2.X + Sobre.X, Cuadro2.Y + Sobre.Y)
            Assert.Equal(3, CInt(Lee(P, "TextoSeleccionado")))
            ' A release on empty space would otherwise create a text, but with 15 texts the count
            ' stays at 15.
            Raton(P, "MouseMove", Cuadro2.X + 300, Cuadro2.Y + 200)
            Raton(P, "MouseUp", Cuadro2.X + 300, Cuadro2.Y + 200)
            Assert.Equal(15, CInt(Lee(P, "TotalTextos")))
        End Using
    End Sub

End Class
