<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CrearCodigo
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        GrupoSize = New GroupBox()
        LCD6x8 = New RadioButton()
        LCD8x8 = New RadioButton()
        TextBox1 = New TextBox()
        LabelEtiqueta = New Label()
        Button1 = New Button()
        Button2 = New Button()
        GrupoCodigo = New GroupBox()
        MHexadecimal = New RadioButton()
        MDecimal = New RadioButton()
        MBinario = New RadioButton()
        Controlador6963 = New RadioButton()
        ControladorKS0108 = New RadioButton()
        GrupoControlador = New GroupBox()
        PinesAbajo = New RadioButton()
        PinesArriba = New RadioButton()
        GrupoConector = New GroupBox()
        GrupoSize.SuspendLayout()
        GrupoCodigo.SuspendLayout()
        GrupoControlador.SuspendLayout()
        GrupoConector.SuspendLayout()
        SuspendLayout()
        ' 
        ' GrupoSize
        ' 
        GrupoSize.Controls.Add(LCD6x8)
        GrupoSize.Controls.Add(LCD8x8)
        GrupoSize.Location = New Point(254, 75)
        GrupoSize.Name = "GrupoSize"
        GrupoSize.Size = New Size(98, 94)
        GrupoSize.TabIndex = 0
        GrupoSize.TabStop = False
        GrupoSize.Text = "Font Size LCD"
        ' 
        ' LCD6x8
        ' 
        LCD6x8.AutoSize = True
        LCD6x8.Location = New Point(14, 48)
        LCD6x8.Name = "LCD6x8"
        LCD6x8.Size = New Size(48, 17)
        LCD6x8.TabIndex = 1
        LCD6x8.Text = "6 x 8"
        LCD6x8.UseVisualStyleBackColor = True
        ' 
        ' LCD8x8
        ' 
        LCD8x8.AutoSize = True
        LCD8x8.Checked = True
        LCD8x8.Location = New Point(14, 25)
        LCD8x8.Name = "LCD8x8"
        LCD8x8.Size = New Size(48, 17)
        LCD8x8.TabIndex = 0
        LCD8x8.TabStop = True
        LCD8x8.Text = "8 x 8"
        LCD8x8.UseVisualStyleBackColor = True
        ' 
        ' TextBox1
        ' 
        TextBox1.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TextBox1.Location = New Point(21, 33)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New Size(495, 26)
        TextBox1.TabIndex = 3
        ' 
        ' LabelEtiqueta
        ' 
        LabelEtiqueta.AutoSize = True
        LabelEtiqueta.Location = New Point(18, 17)
        LabelEtiqueta.Name = "LabelEtiqueta"
        LabelEtiqueta.Size = New Size(49, 13)
        LabelEtiqueta.TabIndex = 4
        LabelEtiqueta.Text = "Etiqueta:"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(266, 186)
        Button1.Name = "Button1"
        Button1.Size = New Size(122, 37)
        Button1.TabIndex = 5
        Button1.Text = "Generar Codigo"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(394, 186)
        Button2.Name = "Button2"
        Button2.Size = New Size(122, 37)
        Button2.TabIndex = 6
        Button2.Text = "Cancelar"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' GrupoCodigo
        ' 
        GrupoCodigo.Controls.Add(MHexadecimal)
        GrupoCodigo.Controls.Add(MDecimal)
        GrupoCodigo.Controls.Add(MBinario)
        GrupoCodigo.Location = New Point(21, 75)
        GrupoCodigo.Name = "GrupoCodigo"
        GrupoCodigo.Size = New Size(120, 94)
        GrupoCodigo.TabIndex = 3
        GrupoCodigo.TabStop = False
        GrupoCodigo.Text = "Codigo en:"
        ' 
        ' MHexadecimal
        ' 
        MHexadecimal.AutoSize = True
        MHexadecimal.Location = New Point(14, 67)
        MHexadecimal.Name = "MHexadecimal"
        MHexadecimal.Size = New Size(86, 17)
        MHexadecimal.TabIndex = 2
        MHexadecimal.Text = "Hexadecimal"
        MHexadecimal.UseVisualStyleBackColor = True
        ' 
        ' MDecimal
        ' 
        MDecimal.AutoSize = True
        MDecimal.Location = New Point(14, 44)
        MDecimal.Name = "MDecimal"
        MDecimal.Size = New Size(63, 17)
        MDecimal.TabIndex = 1
        MDecimal.Text = "Decimal"
        MDecimal.UseVisualStyleBackColor = True
        ' 
        ' MBinario
        ' 
        MBinario.AutoSize = True
        MBinario.Checked = True
        MBinario.Location = New Point(14, 21)
        MBinario.Name = "MBinario"
        MBinario.Size = New Size(57, 17)
        MBinario.TabIndex = 0
        MBinario.TabStop = True
        MBinario.Text = "Binario"
        MBinario.UseVisualStyleBackColor = True
        ' 
        ' Controlador6963
        ' 
        Controlador6963.AutoSize = True
        Controlador6963.Checked = True
        Controlador6963.Location = New Point(14, 25)
        Controlador6963.Name = "Controlador6963"
        Controlador6963.Size = New Size(56, 17)
        Controlador6963.TabIndex = 0
        Controlador6963.TabStop = True
        Controlador6963.Text = "T6963"
        Controlador6963.UseVisualStyleBackColor = True
        ' 
        ' ControladorKS0108
        ' 
        ControladorKS0108.AutoSize = True
        ControladorKS0108.Location = New Point(14, 48)
        ControladorKS0108.Name = "ControladorKS0108"
        ControladorKS0108.Size = New Size(63, 17)
        ControladorKS0108.TabIndex = 1
        ControladorKS0108.Text = "KS0108"
        ControladorKS0108.UseVisualStyleBackColor = True
        ' 
        ' GrupoControlador
        ' 
        GrupoControlador.Controls.Add(ControladorKS0108)
        GrupoControlador.Controls.Add(Controlador6963)
        GrupoControlador.Location = New Point(147, 75)
        GrupoControlador.Name = "GrupoControlador"
        GrupoControlador.Size = New Size(101, 94)
        GrupoControlador.TabIndex = 3
        GrupoControlador.TabStop = False
        GrupoControlador.Text = "Controlador:"
        ' 
        ' PinesAbajo
        ' 
        PinesAbajo.AutoSize = True
        PinesAbajo.Checked = True
        PinesAbajo.Location = New Point(14, 25)
        PinesAbajo.Name = "PinesAbajo"
        PinesAbajo.Size = New Size(52, 17)
        PinesAbajo.TabIndex = 0
        PinesAbajo.TabStop = True
        PinesAbajo.Text = "Abajo"
        PinesAbajo.UseVisualStyleBackColor = True
        ' 
        ' PinesArriba
        ' 
        PinesArriba.AutoSize = True
        PinesArriba.Location = New Point(14, 48)
        PinesArriba.Name = "PinesArriba"
        PinesArriba.Size = New Size(52, 17)
        PinesArriba.TabIndex = 1
        PinesArriba.Text = "Arriba"
        PinesArriba.UseVisualStyleBackColor = True
        ' 
        ' GrupoConector
        ' 
        GrupoConector.Controls.Add(PinesArriba)
        GrupoConector.Controls.Add(PinesAbajo)
        GrupoConector.Location = New Point(358, 75)
        GrupoConector.Name = "GrupoConector"
        GrupoConector.Size = New Size(101, 94)
        GrupoConector.TabIndex = 2
        GrupoConector.TabStop = False
        GrupoConector.Text = "Conector LCD:"
        ' 
        ' CrearCodigo
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(543, 242)
        Controls.Add(GrupoControlador)
        Controls.Add(GrupoConector)
        Controls.Add(GrupoCodigo)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(LabelEtiqueta)
        Controls.Add(TextBox1)
        Controls.Add(GrupoSize)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "CrearCodigo"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Crear Codigo para MSP430"
        GrupoSize.ResumeLayout(False)
        GrupoSize.PerformLayout()
        GrupoCodigo.ResumeLayout(False)
        GrupoCodigo.PerformLayout()
        GrupoControlador.ResumeLayout(False)
        GrupoControlador.PerformLayout()
        GrupoConector.ResumeLayout(False)
        GrupoConector.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents GrupoSize As GroupBox
    Friend WithEvents LCD6x8 As RadioButton
    Friend WithEvents LCD8x8 As RadioButton
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents LabelEtiqueta As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents GrupoCodigo As GroupBox
    Friend WithEvents MHexadecimal As RadioButton
    Friend WithEvents MDecimal As RadioButton
    Friend WithEvents MBinario As RadioButton
    Friend WithEvents Controlador6963 As RadioButton
    Friend WithEvents ControladorKS0108 As RadioButton
    Friend WithEvents GrupoControlador As GroupBox
    Friend WithEvents PinesAbajo As RadioButton
    Friend WithEvents PinesArriba As RadioButton
    Friend WithEvents GrupoConector As GroupBox
End Class
