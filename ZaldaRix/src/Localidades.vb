Friend Class Localidades
    ''' <summary>
    ''' Neither event carries the chosen item; handlers must read it from Lista.
    ''' </summary>
    Friend Event Seleccionado()
    Friend Event Cancelar()

    ''' <summary>
    ''' Every close request is reported as Cancelar. A close by the user is cancelled, so the form
    ''' never closes itself and the caller must hide or dispose it; closes from the application or
    ''' the system go ahead.
    ''' </summary>
    Private Sub Localidades_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
        RaiseEvent Cancelar()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        RaiseEvent Cancelar()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        RaiseEvent Seleccionado()
    End Sub

    Private Sub Lista_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Lista.DoubleClick
        RaiseEvent Seleccionado()
    End Sub

    Private Sub Lista_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Lista.KeyUp
        If e.KeyCode = Keys.Enter Then
            RaiseEvent Seleccionado()
        End If
    End Sub
End Class
