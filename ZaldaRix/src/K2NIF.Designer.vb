<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class K2NIF
    Inherits System.Windows.Forms.UserControl

    'El userControl reemplaza al método Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(K2NIF))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Rojo = New System.Windows.Forms.PictureBox()
        Me.Azul = New System.Windows.Forms.PictureBox()
        Me.Verde = New System.Windows.Forms.PictureBox()
        Me.T = New ZaldaRix.K2TextBox(Me.components)
        CType(Me.Rojo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Azul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Verde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(148, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(382, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Teclee CIF o NIF"
        '
        'Rojo
        '
        Me.Rojo.Image = CType(resources.GetObject("Rojo.Image"), System.Drawing.Image)
        Me.Rojo.Location = New System.Drawing.Point(135, 7)
        Me.Rojo.Name = "Rojo"
        Me.Rojo.Size = New System.Drawing.Size(12, 12)
        Me.Rojo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Rojo.TabIndex = 7
        Me.Rojo.TabStop = False
        Me.Rojo.Visible = False
        '
        'Azul
        '
        Me.Azul.Image = CType(resources.GetObject("Azul.Image"), System.Drawing.Image)
        Me.Azul.Location = New System.Drawing.Point(135, 7)
        Me.Azul.Name = "Azul"
        Me.Azul.Size = New System.Drawing.Size(12, 12)
        Me.Azul.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Azul.TabIndex = 6
        Me.Azul.TabStop = False
        '
        'Verde
        '
        Me.Verde.Image = CType(resources.GetObject("Verde.Image"), System.Drawing.Image)
        Me.Verde.Location = New System.Drawing.Point(135, 7)
        Me.Verde.Name = "Verde"
        Me.Verde.Size = New System.Drawing.Size(12, 12)
        Me.Verde.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Verde.TabIndex = 5
        Me.Verde.TabStop = False
        Me.Verde.Visible = False
        '
        'T
        '
        Me.T._0__TipoDatos = ZaldaRix.K2TextBox.TiposDatos.TEXTO
        Me.T._1__Numerico = False
        Me.T._2__SeparadorMillar = True
        Me.T._3__Decimales = 2
        Me.T._4__Redondeo = ZaldaRix.K2TextBox.TiposRedondeo.Baja
        Me.T._5__CerosDerecha = True
        Me.T._6__CerosIzquierda = False
        Me.T._7__EliminarEspacios = False
        Me.T._8__SaltoEnter = ZaldaRix.K2TextBox.Eventos.KeyUp
        Me.T._9__AutoSelecciona = True
        Me.T.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.T.Location = New System.Drawing.Point(0, 0)
        Me.T.MaxLength = 14
        Me.T.Name = "T"
        Me.T.Size = New System.Drawing.Size(129, 26)
        Me.T.TabIndex = 9
        Me.T.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.T.TextDataBindings = ""
        '
        'K2NIF
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.T)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Rojo)
        Me.Controls.Add(Me.Azul)
        Me.Controls.Add(Me.Verde)
        Me.Name = "K2NIF"
        Me.Size = New System.Drawing.Size(533, 26)
        CType(Me.Rojo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Azul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Verde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Rojo As PictureBox
    Friend WithEvents Azul As PictureBox
    Friend WithEvents Verde As PictureBox
    Friend WithEvents T As K2TextBox
End Class
