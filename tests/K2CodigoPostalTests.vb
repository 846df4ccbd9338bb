Imports ZaldaRix

Public Class K2CodigoPostalTests

    ''' <summary>
    ''' Returns the named private member as a TextBox through Lee, which searches the control's type
    ''' and then its base types; the result is converted to TextBox, so a member of another type
    ''' makes the call fail.
    ''' </summary>
    Private Shared Function Caja(C As Control, Nombre As String) As TextBox
        Return Lee(C, Nombre)
    End Function

    ''' <summary>Teclea el codigo y deja la caja, como el usuario.</summary>
    Private Shared Sub Teclea(C As K2CodigoPostal, Codigo As String)
        ' Both boxes are emptied first, so each assertion sees only what this code filled in, not
        ' what an earlier call left.
        Caja(C, "TProvincia").Text = ""
        Caja(C, "TLocalidad").Text = ""
        Caja(C, "TCodigo").Text = Codigo
        ' OnLostFocus is protected, so Llama invokes it by reflection; the control's lookup then
        ' runs at once, without real focus or message processing.
        Llama(Caja(C, "TCodigo"), "OnLostFocus", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ElCodigoPostalRellenaProvinciaYLocalidad()
        ' The control sits on a shown form so that it has a parent and window handles, as it would
        ' in the application.
        Using F As New Form, C As New K2CodigoPostal
            F.Controls.Add(C)
            F.Show()
            ' The dotted form is typed here, the same form that the search list shows, and the
            ' lookup is expected to accept it.
            Teclea(C, "28.013")
            Assert.Equal("MADRID", C.ProvinciaText)
            Assert.Equal("Madrid", C.LocalidadText)

            ' Un codigo de dos localidades: la provincia y la lista para elegir.
            Teclea(C, "28189")
            Assert.Equal("MADRID", C.ProvinciaText)
            ' By the time Teclea returns, the choice window must already hold both localities;
            ' choosing index 1 and pressing Button1 is expected to copy that name into the
            ' locality.
            Dim Elegir As Form = Lee(C, "VentanaLocalidades")
            Dim Lista As ListBox = Lee(Elegir, "Lista")
            Assert.Equal({"Patones", "Torremocha de Jarama"}, Lista.Items.Cast(Of String).ToArray())
            Lista.SelectedIndex = 1
            CType(Lee(Elegir, "Button1"), Button).PerformClick()
            Assert.Equal("Torremocha de Jarama", C.LocalidadText)

            ' Un codigo desconocido muestra la localidad mas cercana con un aviso.
            Dim Aviso = Mensaje(DialogResult.OK)
            Teclea(C, "28015")
            Assert.Contains("no ser válido", Aviso())
            ' The code is not in the data, so Madrid is the locality the control picks as the
            ' nearest one.
            Assert.Equal("Madrid", C.LocalidadText)

            ' Un codigo menor que todos deja provincia y localidad vacias.
            Teclea(C, "05001")
            Assert.Equal("", C.ProvinciaText)
            Assert.Equal("", C.LocalidadText)
        End Using
    End Sub

    <Fact>
    Public Sub LaBusquedaEncuentraLaCalleYRellenaElControl()
        Using F As New Form, C As New K2CodigoPostal
            F.Controls.Add(C)
            F.Show()
            ' Button2 opens the search window kept in VentanaBusqueda. Items are read through
            ' GetItemText because they are compared by their display text.
            CType(Lee(C, "Button2"), Button).PerformClick()
            Dim Busqueda As Form = Lee(C, "VentanaBusqueda")
            Dim Provincia As ComboBox = Lee(Busqueda, "Provincia")
            Dim Localidad As ComboBox = Lee(Busqueda, "Localidad")
            Assert.Equal({"Barcelona", "Madrid", "Sevilla"}, Enumerable.Range(0, Provincia.Items.Count).Select(Function(I) Provincia.GetItemText(Provincia.Items(I))).ToArray())
            Provincia.SelectedIndex = 1
            ' The capital entry is expected first, ahead of the alphabetical localities, so Madrid
            ' appears twice.
            Assert.Equal({"Madrid (CAPITAL)", "Alcobendas", "Madrid", "Patones", "San Lorenzo de El Escorial", "Torremocha de Jarama"},
                         Enumerable.Range(0, Localidad.Items.Count).Select(Function(I) Localidad.GetItemText(Localidad.Items(I))).ToArray())
            CType(Lee(Busqueda, "Calle"), TextBox).Text = "Mayor"
            CType(Lee(Busqueda, "Button3"), Button).PerformClick()
            Dim Lista As ListBox = Lee(Busqueda, "Lista")
            ' Button3 runs the search. Each line is the dotted code, " - " and the street, and
            ' Plaza Mayor is expected as well because the name contains Mayor.
            Assert.Equal({"28.013 - Calle Mayor", "28.013 - Plaza Mayor", "28.013 - Calle Mayor de Abajo"}, Lista.Items.Cast(Of String).ToArray())
            Lista.SelectedIndex = 1
            CType(Lee(Busqueda, "Button1"), Button).PerformClick()
            ' Choosing a street and pressing Button1 is expected to fill all three fields of the
            ' control.
            Assert.Equal("28.013", C.CodigoPostalText)
            Assert.Equal("MADRID", C.ProvinciaText)
            Assert.Equal("Madrid", C.LocalidadText)

            ' Una localidad con el mismo nombre en otra provincia: solo cuentan sus calles.
            CType(Lee(C, "Button2"), Button).PerformClick()
            ' The same Busqueda, Provincia and Lista objects are reused, so the window must be
            ' reused and not rebuilt. Index 2 is Sevilla in the list asserted above.
            Provincia.SelectedIndex = 2
            Localidad.SelectedIndex = 2
            Assert.Equal("El Pinar", Localidad.Text)
            CType(Lee(Busqueda, "Calle"), TextBox).Text = "Mayor"
            CType(Lee(Busqueda, "Button3"), Button).PerformClick()
            ' A single line here means the search filters by province as well as by locality name.
            Assert.Equal({"41.749 - Calle Mayor"}, Lista.Items.Cast(Of String).ToArray())
        End Using
    End Sub

End Class
