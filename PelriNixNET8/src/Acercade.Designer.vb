<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Acercade
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Label1 = New Label()
        Label2 = New Label()
        Button1 = New Button()
        Button2 = New Button()
        SuspendLayout()
        '
        'Label1
        '
        Label1.Location = New Point(12, 12)
        Label1.Name = "Label1"
        Label1.Size = New Size(360, 20)
        Label1.Text = "Software creado por"
        '
        'Label2
        '
        Label2.Location = New Point(12, 40)
        Label2.Name = "Label2"
        Label2.Size = New Size(360, 70)
        Label2.Text = "Este software no tiene limitaciones. Queremos que seas tú quien decida su precio con un donativo. Por pequeño que sea, nos ayudarás a crear más software como este."
        '
        'Button1
        '
        Button1.Location = New Point(297, 120)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 23)
        Button1.Text = "Cerrar"
        Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Button2.Location = New Point(216, 120)
        Button2.Name = "Button2"
        Button2.Size = New Size(75, 23)
        Button2.Text = "Donar"
        Button2.UseVisualStyleBackColor = True
        '
        'Acercade
        '
        AcceptButton = Button1
        ClientSize = New Size(384, 155)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(Label2)
        Controls.Add(Label1)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "Acercade"
        StartPosition = FormStartPosition.CenterParent
        Text = "Acerca de..."
        ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
