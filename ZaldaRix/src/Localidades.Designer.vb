<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Localidades
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New Label()
        Lista = New ListBox()
        Button1 = New Button()
        Button2 = New Button()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(18, 14)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(442, 54)
        Label1.TabIndex = 0
        Label1.Text = "Se encontraron varias localidades para este código postal. Seleccione el que corresponda."
        ' 
        ' Lista
        ' 
        Lista.FormattingEnabled = True
        Lista.ItemHeight = 20
        Lista.Location = New Point(18, 72)
        Lista.Margin = New Padding(4, 5, 4, 5)
        Lista.Name = "Lista"
        Lista.Size = New Size(542, 244)
        Lista.TabIndex = 0
        ' 
        ' Button1
        ' 
        Button1.DialogResult = DialogResult.Cancel
        Button1.Location = New Point(326, 335)
        Button1.Margin = New Padding(4, 5, 4, 5)
        Button1.Name = "Button1"
        Button1.Size = New Size(112, 35)
        Button1.TabIndex = 1
        Button1.Text = "Aceptar"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.DialogResult = DialogResult.Cancel
        Button2.Location = New Point(448, 335)
        Button2.Margin = New Padding(4, 5, 4, 5)
        Button2.Name = "Button2"
        Button2.Size = New Size(112, 35)
        Button2.TabIndex = 2
        Button2.Text = "Cancelar"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' Localidades
        ' 
        AutoScaleDimensions = New SizeF(9F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.WhiteSmoke
        CancelButton = Button2
        ClientSize = New Size(582, 397)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(Lista)
        Controls.Add(Label1)
        Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Margin = New Padding(4, 5, 4, 5)
        Name = "Localidades"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Localidades"
        ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Lista As ListBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
