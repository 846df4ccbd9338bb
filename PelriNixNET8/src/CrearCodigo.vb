''' <summary>
''' A dialog whose buttons both hide it, with only Button1 raising Crear for listeners; the
''' controller choices lock or unlock GrupoSize.
''' </summary>
Public Class CrearCodigo
    Public Delegate Sub CrearEventHandler()
    Public Event Crear As CrearEventHandler


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Hide()
        ' Hiding rather than closing leaves the form's controls readable by Crear handlers.
        RaiseEvent Crear()
    End Sub

    Private Sub Controlador6963_CheckedChanged(sender As Object, e As EventArgs) Handles Controlador6963.CheckedChanged
        GrupoSize.Enabled = True
    End Sub

    Private Sub ControladorKS0108_CheckedChanged(sender As Object, e As EventArgs) Handles ControladorKS0108.CheckedChanged
        ' KS0108 forces LCD8x8 and locks GrupoSize; picking 6963 unlocks it without changing the
        ' size.
        LCD8x8.Checked = True
        GrupoSize.Enabled = False
    End Sub
End Class
