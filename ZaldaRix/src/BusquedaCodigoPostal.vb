' Guides the user from a province to a locality and, where needed, a street, filling Lista with
' lines of the form code - name. Loading fills the province table, each province change rebuilds
' the locality table T2, and each locality change decides whether a street search is needed.
' Saltar mutes the locality handler while T2 is rebound, so the province handler calls it itself
' at the end. The owner learns the outcome through Seleccionado or Cancelar.
Imports System.Data.OleDb

Friend Class BusquedaCodigoPostal

    'EVENTOS QUE DEVUELVE ESTE FORMULARIO

    Friend Event Seleccionado()
    Friend Event Cancelar()

    ''' <summary>
    ''' True only while the province handler rebinds the locality combo; the locality handler
    ''' returns at once while it is set.
    ''' </summary>
    Private Saltar As Boolean = False


    'AL CARGARSE EL FORMULARIO CARGO EL COMBO DE PROVINCIAS

    Private Sub BusquedaCodigoPostal_Load(sender As Object, e As EventArgs) Handles Me.Load
        Ada1.Fill(Data1.T1)
        Provincia_SelectedIndexChanged(sender, e)
    End Sub

    'AL CERRARSE EL FORMULARIO TENGO QUE CONSIDERAR QUE CANCELO LA SELECCION

    Private Sub BusquedaCodigoPostal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is cancelled, and the caller reacts to Cancelar. Closes from the
        ' application or the system go ahead.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
        ' Raised for every close reason, whether or not the close is cancelled.
        RaiseEvent Cancelar()
    End Sub

    'SI ME CAMBIAN LA PROVINCIA TENGO QUE CARGAR TODAS SUS LOCALIDADES  

    Private Sub Provincia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Provincia.SelectedIndexChanged
        Dim Source As Integer
        Dim Nombre As String

        Source = Provincia.SelectedValue
        Nombre = Provincia.Text

        Saltar = True

        Localidad.DataSource = Nothing

        Data1.T2.Clear()

        Dim Nuevo As DataCodigoPostal.T2Row
        Nuevo = Data1.T2.NewRow
        Nuevo.BeginEdit()
        ' A province's codes lie in a block of its number times 1000, so the capital gets the
        ' first code; province 28 gives 28001.
        Nuevo("Codigo") = (Source * 1000) + 1
        Nuevo("Localidad") = Nombre + " (CAPITAL)"
        Nuevo.EndEdit()
        Data1.T2.Rows.Add(Nuevo)

        ' Each other locality appears once with its lowest code in the block; province 28 searches
        ' from 28000 up to, but not including, 29000.
        Ada2.SelectCommand.CommandText = "SELECT MIN(Numero) AS Codigo, Localidad " &
            "FROM (T1) WHERE Numero >= " & Str(Source * 1000) & " " &
            "and Numero < " & Str((Source + 1) * 1000) & " " &
            "GROUP BY Localidad ORDER BY Localidad"
        Ada2.Fill(Data1.T2)

        'Cargar el combo.

        Localidad.DataSource = Data1.T2
        Localidad.DisplayMember = "Localidad"
        Localidad.ValueMember = "Codigo"

        Saltar = False

        Lista.Items.Clear()

        Calle.Text = ""
        Calle.Enabled = False
        Button3.Enabled = False
        Button1.Enabled = False

        ' Needed because Saltar swallowed the events raised during binding, so the selected
        ' locality is checked here.
        Localidad_SelectedIndexChanged(sender, e)
    End Sub

    'SI ME CAMBIAN LA LOCALIDAD

    Private Sub Localidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Localidad.SelectedIndexChanged
        Dim Source As Integer
        Dim DR As OleDbDataReader

        If Saltar Then Exit Sub

        Source = Localidad.SelectedValue

        If SQLConnection2.State = ConnectionState.Closed Then SQLConnection2.Open()
        ' If T1 holds rows with exactly this code, the user must search by street; otherwise the
        ' code alone is offered for all streets.
        SQLCommand2.CommandText = "Select Count(Numero) as Total From T1 Where Numero = " & Str(Source)
        DR = SQLCommand2.ExecuteReader
        DR.Read()

        Lista.Items.Clear()

        If DR("Total") > 0 Then
            ' Clears only the placeholder left by the other branch and keeps a street the user
            ' typed.
            If Calle.Text = "Todas las calles." Then Calle.Text = ""
            Calle.Enabled = True
            Button3.Enabled = True
            Button1.Enabled = False
        Else
            Dim Texto As String

            Texto = Format(Source, "##,###") & " - Todas las calles."

            Button3.Enabled = False
            Button1.Enabled = True

            Calle.Text = "Todas las calles."
            Calle.Enabled = False
            Lista.Items.Add(Texto)
            ' Selecting the item raises Lista_SelectedIndexChanged, which enables Button1 again.
            Lista.SelectedItem = Texto
        End If

        DR.Close()
        SQLConnection2.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Localidad As String
        Dim Minimo As Integer
        Dim Maximo As Integer
        Dim DR As OleDbDataReader

        If SQLConnection1.State = ConnectionState.Closed Then SQLConnection1.Open()
        If SQLConnection2.State = ConnectionState.Closed Then SQLConnection2.Open()

        SQLCommand1.CommandText = "Select Localidad From T1 Where Numero = " & Str(Me.Localidad.SelectedValue)
        DR = SQLCommand1.ExecuteReader
        DR.Read()

        Localidad = DR("Localidad")

        DR.Close()

        ' The same name can exist in other provinces, so only the chosen province counts.
        SQLCommand1.CommandText = "Select Min(Numero) as Minimo, Max(Numero) as Maximo " &
            "From T1 Where Localidad = ? and Provincia = ?"
        SQLCommand1.Parameters.AddWithValue("@Localidad", Localidad)
        SQLCommand1.Parameters.AddWithValue("@Provincia", Provincia.Text)
        DR = SQLCommand1.ExecuteReader
        DR.Read()

        Minimo = DR("Minimo")
        ' The upper bound is rounded up to the next hundred and used as exclusive: a maximum of
        ' 28045 gives 28100, and 28100 gives 28200.
        Maximo = (Int(DR("Maximo") / 100) * 100) + 100

        DR.Close()
        SQLCommand1.Parameters.Clear()

        Lista.Items.Clear()

        ' Matches the street as a whole word, either exact, inside, at the start or at the end,
        ' with [!a-z] standing for a character outside a-z. OleDb binds parameters by position, so
        ' the same text is added four times.
        SQLCommand2.CommandText =
            "Select Numero,Calle From T1 Where Numero >= " & Str(Minimo) &
            " and Numero < " & Str(Maximo) &
            " and (Calle = ? or Calle like '%[!a-z]' & ? & '[!a-z]%' or Calle Like ? & '[!a-z]%' or Calle like '%[!a-z]' & ?)"
        SQLCommand2.Parameters.AddWithValue("@Calle1", Calle.Text)
        SQLCommand2.Parameters.AddWithValue("@Calle2", Calle.Text)
        SQLCommand2.Parameters.AddWithValue("@Calle3", Calle.Text)
        SQLCommand2.Parameters.AddWithValue("@Calle4", Calle.Text)

        DR = SQLCommand2.ExecuteReader
        While DR.Read = True

            Lista.Items.Add(Format(DR("Numero"), "##,###") + " - " + DR("Calle"))

        End While
        DR.Close()
        ' Both commands are reused by later calls, so their parameters are cleared after each
        ' query.
        SQLCommand2.Parameters.Clear()

        SQLConnection2.Close()
        SQLConnection1.Close()
    End Sub

    'BOTON CANCELAR.

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RaiseEvent Cancelar()
    End Sub

    'BOTON ACEPTAR

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Lista.SelectedItem Is Nothing Then
            MsgBox("Seleccione un código postal de la lista de resultados.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        RaiseEvent Seleccionado()
    End Sub

    Private Sub Lista_DoubleClick(sender As Object, e As EventArgs) Handles Lista.DoubleClick
        ' Button1 is enabled only once Lista has a selection, so a double click cannot report an
        ' empty choice.
        If Button1.Enabled = False Then Exit Sub
        RaiseEvent Seleccionado()
    End Sub

    Private Sub Lista_KeyUp(sender As Object, e As KeyEventArgs) Handles Lista.KeyUp
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Goes through Button1_Click so that an empty selection still gets the warning.
        Button1_Click(sender, e)
    End Sub

    Private Sub Lista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lista.SelectedIndexChanged
        Button1.Enabled = Lista.SelectedIndex <> -1
    End Sub

End Class
