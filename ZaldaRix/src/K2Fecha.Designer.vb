<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class K2Fecha
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(K2Fecha))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelFondo1 = New System.Windows.Forms.Label()
        Me.LabelFondo2 = New System.Windows.Forms.Label()
        Me.T = New ZaldaRix.K2TextBox(Me.components)
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Window
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.SystemColors.Window
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(89, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label1.Location = New System.Drawing.Point(-3, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 5)
        Me.Label1.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label2.Location = New System.Drawing.Point(-4, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(5, 24)
        Me.Label2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.Location = New System.Drawing.Point(114, -1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(5, 26)
        Me.Label3.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Location = New System.Drawing.Point(-2, -4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 5)
        Me.Label4.TabIndex = 7
        '
        'LabelFondo1
        '
        Me.LabelFondo1.BackColor = System.Drawing.SystemColors.Window
        Me.LabelFondo1.Location = New System.Drawing.Point(3, 1)
        Me.LabelFondo1.Name = "LabelFondo1"
        Me.LabelFondo1.Size = New System.Drawing.Size(2, 24)
        Me.LabelFondo1.TabIndex = 8
        '
        'LabelFondo2
        '
        Me.LabelFondo2.BackColor = System.Drawing.SystemColors.Window
        Me.LabelFondo2.Location = New System.Drawing.Point(88, 1)
        Me.LabelFondo2.Name = "LabelFondo2"
        Me.LabelFondo2.Size = New System.Drawing.Size(2, 24)
        Me.LabelFondo2.TabIndex = 9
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
        Me.T.Location = New System.Drawing.Point(3, 0)
        Me.T.MaxLength = 10
        Me.T.Name = "T"
        Me.T.Size = New System.Drawing.Size(87, 26)
        Me.T.TabIndex = 10
        Me.T.TextDataBindings = ""
        '
        'K2Fecha
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.LabelFondo2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelFondo1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.T)
        Me.Name = "K2Fecha"
        Me.Size = New System.Drawing.Size(115, 26)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As Windows.Forms.Button
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents LabelFondo1 As Windows.Forms.Label
    Friend WithEvents LabelFondo2 As Windows.Forms.Label
    Friend WithEvents T As ZaldaRix.K2TextBox
End Class
