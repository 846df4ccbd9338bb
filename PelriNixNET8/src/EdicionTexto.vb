''' <summary>
''' A window for editing a text entry: Show loads a Principal.EstructuraTexto into its controls, and
''' every later change to any control rebuilds a full structure and raises Cambio. The Bloquea flag
''' stops Cambio from being raised while the controls are filled in code, both in the constructor
''' and in Show. Closing the window only hides it and raises Cierra, so the same instance can be
''' shown again.
''' </summary>
Public Class EdicionTexto

    Public Event Cambio(T As Principal.EstructuraTexto)
    Public Event Cierra()

    Private Sub EdicionTexto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form alive so Show can reuse it.
        e.Cancel = True
        Me.Hide()
        RaiseEvent Cierra()
    End Sub

    Private Posicion As Drawing.Point
    ''' <summary>
    ''' Starts True so that control events fired during construction raise no Cambio.
    ''' </summary>
    Private Bloquea As Boolean = True

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Dim Instaladas As New Drawing.Text.InstalledFontCollection()
        For Each fuente As Drawing.FontFamily In Instaladas.Families
            ' Only families that can create an 8-point Font are listed, and any that throw are
            ' skipped without notice.
            Try
                Dim F As New Drawing.Font(fuente.Name, 8)
                F.Dispose()
                Me.NombreFuente.Items.Add(fuente.Name)
            Catch ex As Exception

            End Try

        Next
        Instaladas.Dispose()

        NombreFuente.SelectedItem = "Microsoft Sans Serif"
        Bloquea = False

    End Sub

    ''' <summary>
    ''' This shadows the base Show, so a caller that holds the window as a plain Form gets the
    ''' parameterless base version.
    ''' </summary>
    Public Shadows Sub Show(T As Principal.EstructuraTexto)

        ' The flag is set before loading so that each control's change event does not raise Cambio
        ' with a half-loaded structure.
        Bloquea = True

        Posicion = T.Posicion
        Me.T1.Text = T.Texto
        Me.NombreFuente.SelectedItem = T.Fuente
        Me.BTamañoFuente.Value = T.Tamaño
        Me.CNegrita.Checked = T.Negrita
        Me.CCursiva.Checked = T.Cursiva
        Me.Relleno.SelectedIndex = T.Relleno
        ' Setting Value in code does not raise Scroll, so the label is updated here.
        Me.LabelTamañoFuente.Text = Me.BTamañoFuente.Value

        Bloquea = False

        MyBase.Show()
        Me.T1.Focus()

    End Sub

    Private Sub Cambios()
        If Not Bloquea Then
            Dim T As Principal.EstructuraTexto
            ' Posicion has no control in this window and is only carried through.
            T.Posicion = Me.Posicion
            T.Texto = Me.T1.Text
            T.Fuente = Me.NombreFuente.SelectedItem
            T.Tamaño = Me.BTamañoFuente.Value
            T.Negrita = Me.CNegrita.Checked
            T.Cursiva = Me.CCursiva.Checked
            T.Relleno = Me.Relleno.SelectedIndex
            RaiseEvent Cambio(T)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Hide()
        RaiseEvent Cierra()
    End Sub

    Private Sub NombreFuente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NombreFuente.SelectedIndexChanged
        Cambios()
    End Sub

    Private Sub BTamañoFuente_Scroll(sender As Object, e As EventArgs) Handles BTamañoFuente.Scroll
        Me.LabelTamañoFuente.Text = Me.BTamañoFuente.Value
        Cambios()
    End Sub

    Private Sub CNegrita_CheckedChanged(sender As Object, e As EventArgs) Handles CNegrita.CheckedChanged
        Cambios()
    End Sub

    Private Sub CCursiva_CheckedChanged(sender As Object, e As EventArgs) Handles CCursiva.CheckedChanged
        Cambios()
    End Sub

    Private Sub Relleno_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Relleno.SelectedIndexChanged
        Cambios()
    End Sub

    Private Sub T1_TextChanged(sender As Object, e As EventArgs) Handles T1.TextChanged
        Cambios()
    End Sub
End Class
