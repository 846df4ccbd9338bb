''' <summary>
''' Ventana "Acerca de...". Los textos en ingles los pone Principal.PresentaAcerca.
''' </summary>
Public Class Acercade

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
