''' <summary>
''' Combines three text boxes for a postal code, its province and its town into one control, and
''' fills the province and town from table T1 over an OleDb connection when a code is looked up.
''' BuscaCodigoPostal runs from Button1, or when focus leaves the code box while both other boxes
''' are empty. It hands an exact match to CargaCodigo, opens a list window when a code has several
''' towns, and otherwise falls back to the nearest lower code in the same thousand. Setters, key,
''' paste and focus handlers compare the boxes against the AntesDeCambio snapshots to decide whether
''' to raise CambioFinalizado. A second window lets the user pick all three values directly.
''' </summary>
Public Class K2CodigoPostal

    ''' <summary>
    ''' Both windows are created once with the control and are then only shown and hidden, so the
    ''' same instances are reused on every search.
    ''' </summary>
    Private WithEvents VentanaLocalidades As New Localidades
    Private WithEvents VentanaBusqueda As New BusquedaCodigoPostal

    ''' <summary>
    ''' Last text each box was known to hold. Handlers compare against these to decide whether a
    ''' change counts, and most paths refresh them right before raising CambioFinalizado so the same
    ''' edit is not reported twice.
    ''' </summary>
    Private AntesDeCambioCodigo As String
    Private AntesDeCambioProvincia As String
    Private AntesDeCambioLocalidad As String
    ''' <summary>
    ''' Stays True until the Load handler runs, so values assigned through CodigoPostalValor,
    ''' CodigoPostalDataBindings or ProvinciaDataBindings during setup raise no CambioFinalizado;
    ''' the other setters do not check it.
    ''' </summary>
    Private BloqueaEvento As Boolean = True

#Region "Eventos"
    Public Event CambioFinalizado()

    Public Enum Eventos
        Ninguno
        KeyUp
        KeyDown
    End Enum


    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The getter reports only TCodigo's setting, while the setter copies the value to all three
    ''' boxes, so they match as long as it is set through here.
    ''' </summary>
    Public Property _SaltoEnter() As Eventos
        Get
            Return TCodigo._8__SaltoEnter
        End Get
        Set(ByVal value As Eventos)
            TCodigo._8__SaltoEnter = value
            TProvincia._8__SaltoEnter = value
            TLocalidad._8__SaltoEnter = value
        End Set
    End Property

#End Region
#Region "Propiedades Formulario"
    Public Property CodigoPostalValor() As Integer
        Get
            Return TCodigo.Valor
        End Get
        Set(ByVal value As Integer)
            ' The snapshot receives the plain number while the box receives the formatted one:
            ' 8001 is stored as "8001" and shown as "08,001", with the separator taken from the
            ' current culture. The comparison below therefore sees them as different, and so does
            ' 0, whose text is empty.
            AntesDeCambioCodigo = value
            If value = 0 Then
                TCodigo.Text = ""
            Else
                TCodigo.Text = Format(value, "00,000")
            End If
            If TCodigo.Text <> AntesDeCambioCodigo And BloqueaEvento = False Then
                AntesDeCambioCodigo = TCodigo.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property
    Public Property CodigoPostalText() As String
        Get
            Return TCodigo.Text
        End Get
        Set(ByVal value As String)
            ' Unlike the numeric setters, this one stores the text exactly as given, without
            ' formatting, and does not consult BloqueaEvento.
            AntesDeCambioCodigo = TCodigo.Text

            TCodigo.Text = value
            If TCodigo.Text <> AntesDeCambioCodigo Then
                AntesDeCambioCodigo = TCodigo.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
    Public Property ProvinciaText() As String
        Get
            Return TProvincia.Text
        End Get
        Set(ByVal value As String)
            AntesDeCambioProvincia = TProvincia.Text

            TProvincia.Text = value
            If TProvincia.Text <> AntesDeCambioProvincia Then
                AntesDeCambioProvincia = TProvincia.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
    Public Property LocalidadText() As String
        Get

            Return TLocalidad.Text
        End Get
        Set(ByVal value As String)
            AntesDeCambioLocalidad = TLocalidad.Text
            TLocalidad.Text = value
            If TLocalidad.Text <> AntesDeCambioLocalidad Then
                AntesDeCambioLocalidad = TLocalidad.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReadOnlyAttribute only locks the property in the designer's property grid; code can still
    ''' assign it.
    ''' </summary>
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property CodigoPostalSQL() As String
        Get

            Return TCodigo.SQL

        End Get
        Set(ByVal value As String)

            ' An empty value leaves the box empty, which matches the empty snapshot, so nothing is
            ' raised. Otherwise Val reads the digits, so "8001" is shown as 08,001 and differs
            ' from the stored "8001".
            AntesDeCambioCodigo = value
            If value = "" Then
                TCodigo.Text = ""
            Else
                TCodigo.Text = Format(Val(value), "00,000")
            End If

            If TCodigo.Text <> AntesDeCambioCodigo Then
                AntesDeCambioCodigo = TCodigo.Text
                RaiseEvent CambioFinalizado()
            End If


        End Set
    End Property

    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property ProvinciaSQL() As String
        Get
            Return TProvincia.SQL

        End Get
        Set(ByVal value As String)
            ' Here the snapshot is the incoming value rather than the old text, so the event fires
            ' whenever the text TProvincia shows after taking the SQL value differs from that
            ' value.
            AntesDeCambioProvincia = value

            TProvincia.SQL = value
            If TProvincia.Text <> AntesDeCambioProvincia Then
                AntesDeCambioProvincia = TProvincia.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property
    <System.ComponentModel.ReadOnlyAttribute(True)> _
     Public Property LocalidadSQL() As String
        Get
            Return TLocalidad.SQL

        End Get
        Set(ByVal value As String)
            ' Unlike ProvinciaSQL, this setter snapshots the text before the assignment, so it
            ' raises only when the visible town actually changes.
            AntesDeCambioLocalidad = TLocalidad.Text
            TLocalidad.SQL = value
            If TLocalidad.Text <> AntesDeCambioLocalidad Then
                AntesDeCambioLocalidad = TLocalidad.Text
                RaiseEvent CambioFinalizado()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Bindable marks this property for data binding; its setter behaves the same way as
    ''' CodigoPostalValor.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("Propiedad para elanzar con la base de datos.")> _
    Public Property CodigoPostalDataBindings() As Integer
        Get
            Return TCodigo.Valor
        End Get
        Set(ByVal value As Integer)
            AntesDeCambioCodigo = value
            If value = 0 Then
                TCodigo.Text = ""
            Else
                TCodigo.Text = Format(value, "00,000")
            End If
            If TCodigo.Text <> AntesDeCambioCodigo And BloqueaEvento = False Then
                AntesDeCambioCodigo = TCodigo.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property

    <System.ComponentModel.Bindable(True)> _
     <System.ComponentModel.Description("Propiedad para elanzar con la base de datos.")> _
    Public Property ProvinciaDataBindings() As String
        Get

            Return TProvincia.Text
        End Get
        Set(ByVal value As String)
            AntesDeCambioProvincia = TProvincia.Text
            TProvincia.Text = value
            If TProvincia.Text <> AntesDeCambioProvincia And BloqueaEvento = False Then
                AntesDeCambioProvincia = TProvincia.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
    <System.ComponentModel.Bindable(True)> _
 <System.ComponentModel.Description("Propiedad para elanzar con la base de datos.")> _
    Public Property LocalidadDataBindings() As String
        Get

            Return TLocalidad.Text
        End Get
        Set(ByVal value As String)
            ' Unlike ProvinciaDataBindings, this setter does not consult BloqueaEvento.
            AntesDeCambioLocalidad = TLocalidad.Text
            TLocalidad.Text = value
            If TLocalidad.Text <> AntesDeCambioLocalidad Then
                AntesDeCambioLocalidad = TLocalidad.Text
                RaiseEvent CambioFinalizado()
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Does nothing when the code's value is 0. The three snapshots are taken first so that the
    ''' check at the end reports only what this lookup changed.
    ''' </summary>
    Private Sub BuscaCodigoPostal()
        If TCodigo.Valor <> 0 Then
            AntesDeCambioCodigo = TCodigo.Text
            AntesDeCambioProvincia = TProvincia.Text
            AntesDeCambioLocalidad = TLocalidad.Text

            ' CargaCodigo closes the connection when it finishes, so the connection is reopened
            ' here whenever it is found closed.
            If SQLConnection1.State = ConnectionState.Closed Then SQLConnection1.Open()

            Dim CodigoAnterior As Integer = 0
            Dim CodigoB As Integer = 0

            SQLCommand1.Parameters.Clear()
            SQLCommand1.CommandText = "Select count(Numero) as Total " & _
                           "From T1 Where Numero = ?"
            SQLCommand1.Parameters.AddWithValue("Numero", TCodigo.Valor)

            Dim Readers1 As System.Data.OleDb.OleDbDataReader

            Readers1 = SQLCommand1.ExecuteReader
            Readers1.Read()
            ' With no exact row, the search falls back to the nearest lower code, which is used
            ' only if it lies in the same thousand as the typed code.
            If Readers1("Total") = 0 Then
                Readers1.Close()

                CodigoB = TCodigo.Valor
                ' A code ending in 000 is raised by 2 so the search can still land inside its own
                ' thousand. For 28000 the limit becomes 28002 and 28001 can be found, whereas a
                ' limit of 28000 could only reach 27xxx, which is rejected below.
                If Int(CodigoB / 1000) = CodigoB / 1000 Then
                    CodigoB = CodigoB + 2
                End If
                SQLCommand1.Parameters.Clear()
                SQLCommand1.CommandText = "Select max(Numero) as Code " & _
                                           "From T1 Where Numero < " & Str(CodigoB)

                Readers1 = SQLCommand1.ExecuteReader
                Readers1.Read()
                ' This exit, and the one below, returns before the change check at the end, so
                ' clearing the boxes here raises no CambioFinalizado.
                If IsDBNull(Readers1("Code")) OrElse Readers1("Code") = 0 Then
                    TProvincia.Text = ""
                    TLocalidad.Text = ""
                    Readers1.Close()

                    SQLConnection1.Close()
                    Exit Sub
                End If
                CodigoAnterior = Readers1("Code")
                Readers1.Close()
                ' Example: 28999 is missing and the highest lower code is 28950. Both give 28 when
                ' divided by 1000, so 28950's province and town are loaded and the warning is
                ' shown; had the highest lower code been 27999, the boxes would be cleared
                ' instead.
                If Int(TCodigo.Valor / 1000) <> Int(CodigoAnterior / 1000) Then
                    TProvincia.Text = "" : TLocalidad.Text = ""
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CargaCodigo(CodigoAnterior)
                    MsgBox("El código postal introducido parece no ser válido." & Chr(13) & "Puede ser que la localidad mostrada no sea correcta.", MsgBoxStyle.Information)
                End If

            ElseIf Readers1("Total") > 1 Then
                ' Several rows share this code, so the window lists every town, and the province
                ' is taken from the last row read.
                VentanaLocalidades.Lista.Items.Clear()
                VentanaLocalidades.Label1.Text = "El Código Postal " & TCodigo.Text & " pertenece a varias localidades. Seleccione la que corresponda."
                Readers1.Close()
                Dim Provin As String = ""

                SQLCommand1.Parameters.Clear()
                SQLCommand1.CommandText = "Select Provincia, Localidad " & _
                                           "From T1 Where Numero = ?"
                SQLCommand1.Parameters.AddWithValue("Numero", TCodigo.Valor)
                Readers1 = SQLCommand1.ExecuteReader()
                Do While Readers1.Read
                    VentanaLocalidades.Lista.Items.Add(Readers1("Localidad"))
                    Provin = Readers1("Provincia")
                Loop

                Readers1.Close()
                TProvincia.Text = UCase(Provin)

                ' VentanaLocalidades is shown modelessly, so this method carries on and may raise CambioFinalizado
                ' with only the province filled. MM_Seleccionado raises it again once a town is
                ' chosen.
                VentanaLocalidades.Show()
                VentanaLocalidades.Focus()
                ' A count above 1 means at least two items were listed, so index 0 exists.
                VentanaLocalidades.Lista.SelectedIndex = 0
            Else
                Readers1.Close()
                ' Exactly one row matches the code.
                CargaCodigo(TCodigo.Valor)
            End If

            SQLConnection1.Close()

            ' Any box that differs from the snapshots taken at the start triggers a single
            ' CambioFinalizado for the whole lookup.
            If TCodigo.Text <> AntesDeCambioCodigo Or TProvincia.Text <> AntesDeCambioProvincia Or TLocalidad.Text <> AntesDeCambioLocalidad Then
                AntesDeCambioCodigo = TCodigo.Text
                AntesDeCambioProvincia = TProvincia.Text
                AntesDeCambioLocalidad = TLocalidad.Text
                RaiseEvent CambioFinalizado()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the first T1 row for CodigoA into the boxes, upper-casing the province, or clears both
    ''' boxes when no row is found. It closes the shared connection before returning.
    ''' </summary>
    Private Sub CargaCodigo(ByVal CodigoA As Integer)

        If SQLConnection1.State = ConnectionState.Closed Then SQLConnection1.Open()
        Dim Readers1 As System.Data.OleDb.OleDbDataReader

        SQLCommand1.Parameters.Clear()
        SQLCommand1.CommandText = "Select Provincia,Localidad " & _
                           "From T1 Where Numero = " & Str(CodigoA)

        Readers1 = SQLCommand1.ExecuteReader
        If Readers1.Read Then
            TProvincia.Text = UCase(Readers1("Provincia"))
            TLocalidad.Text = Readers1("Localidad")
        Else
            TProvincia.Text = "" : TLocalidad.Text = ""
        End If
        Readers1.Close()

        SQLConnection1.Close()

    End Sub

    Private Sub MM_Cancelar() Handles VentanaLocalidades.Cancelar
        VentanaLocalidades.Hide()
    End Sub

    ''' <summary>
    ''' Only the town box changes here, so only its snapshot is refreshed. Focus returns to the code
    ''' box and three Tab presses move it onward; because the province is now filled, leaving the
    ''' code box does not start another lookup.
    ''' </summary>
    Private Sub MM_Seleccionado() Handles VentanaLocalidades.Seleccionado
        VentanaLocalidades.Hide()
        TLocalidad.Text = VentanaLocalidades.Lista.SelectedItem
        AntesDeCambioLocalidad = TLocalidad.Text
        RaiseEvent CambioFinalizado()
        TCodigo.Focus()
        SendKeys.Send("{TAB}{TAB}{TAB}")
    End Sub

    ''' <summary>
    ''' Forces a lookup even when the province and town are already filled, which leaving the code
    ''' box does not do.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        BuscaCodigoPostal()
        SendKeys.Send("{TAB}{TAB}{TAB}")
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        VentanaBusqueda.Show()
    End Sub

    Private Sub M2_Cancelar() Handles VentanaBusqueda.Cancelar
        VentanaBusqueda.Hide()
    End Sub

    Private Sub M2_Seleccionado() Handles VentanaBusqueda.Seleccionado
        ' The first six characters of the chosen item go through FG.SoloNumeros and Val, and the
        ' result is formatted the same way as the numeric setters.
        TCodigo.Text = Format(Val(FG.SoloNumeros(Mid(VentanaBusqueda.Lista.SelectedItem.ToString, 1, 6))), "00,000")
        TProvincia.Text = UCase(VentanaBusqueda.Provincia.Text)
        Dim fin As Integer
        Dim Cade As String = VentanaBusqueda.Localidad.Text
        ' A town such as "MADRID (CAPITAL)" is cut before the marker: InStr returns 8, and Mid
        ' keeps the first 6 characters, which drops the space as well.
        fin = InStr(Cade, "(CAPITAL)")
        If fin <> 0 Then
            Cade = Mid(Cade, 1, fin - 2)
        End If
        TLocalidad.Text = Cade
        VentanaBusqueda.Hide()
        ' All three snapshots are refreshed before raising the event, so later LostFocus checks
        ' find nothing new.
        AntesDeCambioCodigo = TCodigo.Text
        AntesDeCambioProvincia = TProvincia.Text
        AntesDeCambioLocalidad = TLocalidad.Text
        RaiseEvent CambioFinalizado()
        SendKeys.Send("{TAB}{TAB}{TAB}")
    End Sub

    Private Sub K2CodigoPostal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Leaves 200 pixels for the fixed parts and gives about 36% of the rest to the province
        ' and 65% to the town. With a width of 480, Ancho is 280, the province box gets about 101
        ' and the town box about 181, starting at about 296, just after the label at about 294.
        Dim Ancho As Single = Me.Width - 200
        TProvincia.Width = Ancho / 2.785
        TLocalidad.Width = Ancho / 1.5483
        Label3.Left = Ancho / 2.785 + 193
        TLocalidad.Left = Ancho / 2.785 + 195
    End Sub

    Private Sub K2CodigoPostal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Events are released only once the control is loaded, after the initial assignments made
        ' during setup.
        BloqueaEvento = False
    End Sub

#Region "PropiedadesControles"

    Private Sub TCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TCodigo.KeyPress
        ' KeyPress fires before the typed character reaches Text, so this compares the text as it
        ' stood before the key. The snapshot is not updated, so every further key press raises the
        ' event again until focus leaves the box.
        If AntesDeCambioCodigo <> TCodigo.Text Then
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    Private Sub Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TCodigo.LostFocus
        ' A lookup runs only while both the province and the town are empty. Once they are filled,
        ' editing the code just reports the change, and Button1 is needed to look the code up
        ' again.
        If TProvincia.Text <> "" Or TLocalidad.Text <> "" Then
            If TCodigo.Text <> AntesDeCambioCodigo Then
                AntesDeCambioCodigo = TCodigo.Text
                RaiseEvent CambioFinalizado()
            End If
        Else
            BuscaCodigoPostal()
        End If
    End Sub

    Private Sub TProvincia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TProvincia.KeyPress
        If AntesDeCambioProvincia <> TProvincia.Text Then
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    Private Sub TProvincia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TProvincia.LostFocus
        If TProvincia.Text <> AntesDeCambioProvincia Then
            AntesDeCambioProvincia = TProvincia.Text
            RaiseEvent CambioFinalizado()
        End If
    End Sub

    Private Sub TLocalidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TLocalidad.KeyPress
        If AntesDeCambioLocalidad <> TLocalidad.Text Then RaiseEvent CambioFinalizado()
    End Sub

    Private Sub TLocalidad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLocalidad.LostFocus
        If TLocalidad.Text <> AntesDeCambioLocalidad Then
            AntesDeCambioLocalidad = TLocalidad.Text
            RaiseEvent CambioFinalizado()
        End If
    End Sub
#End Region
    Private Sub TCodigo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TCodigo.TextChanged
        ' The inner box is passed as the sender, so handlers can tell which of the three boxes
        ' changed.
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub TProvincia_PasteAfter() Handles TProvincia.PasteAfter
        ' Pastes raise CambioFinalizado without comparing against or updating the snapshots.
        RaiseEvent CambioFinalizado()
    End Sub

    Private Sub TProvincia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TProvincia.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub TLocalidad_OnPaste() Handles TLocalidad.PasteAfter
        RaiseEvent CambioFinalizado()
    End Sub
    Private Sub TLocalidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLocalidad.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub TCodigo_OnPaste() Handles TCodigo.PasteAfter
        RaiseEvent CambioFinalizado()
    End Sub
End Class
