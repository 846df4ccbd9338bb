<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class K2CodigoPostal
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SQLConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.SQLCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.TLocalidad = New ZaldaRix.K2TextBox(Me.components)
        Me.TProvincia = New ZaldaRix.K2TextBox(Me.components)
        Me.TCodigo = New ZaldaRix.K2TextBox(Me.components)
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(128, 18)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(52, 28)
        Me.Button2.TabIndex = 2
        Me.Button2.TabStop = False
        Me.Button2.Text = "<--"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(71, 18)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 28)
        Me.Button1.TabIndex = 1
        Me.Button1.TabStop = False
        Me.Button1.Text = "-->"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(334, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Localidad:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(185, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 17)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Provincia:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-3, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Cód. Postal:"
        '
        'SQLConnection1
        '
        Me.SQLConnection1.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""K2Data1.msx"""
        '
        'SQLCommand1
        '
        Me.SQLCommand1.Connection = Me.SQLConnection1
        '
        'TLocalidad
        '
        Me.TLocalidad._0__TipoDatos = ZaldaRix.K2TextBox.TiposDatos.TEXTO
        Me.TLocalidad._1__Numerico = False
        Me.TLocalidad._2__SeparadorMillar = True
        Me.TLocalidad._3__Decimales = 2
        Me.TLocalidad._4__Redondeo = ZaldaRix.K2TextBox.TiposRedondeo.Baja
        Me.TLocalidad._5__CerosDerecha = True
        Me.TLocalidad._6__CerosIzquierda = False
        Me.TLocalidad._7__EliminarEspacios = False
        Me.TLocalidad._8__SaltoEnter = ZaldaRix.K2TextBox.Eventos.KeyUp
        Me.TLocalidad._9__AutoSelecciona = True
        Me.TLocalidad.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TLocalidad.Location = New System.Drawing.Point(334, 20)
        Me.TLocalidad.MaxLength = 70
        Me.TLocalidad.Name = "TLocalidad"
        Me.TLocalidad.Size = New System.Drawing.Size(342, 26)
        Me.TLocalidad.TabIndex = 4
        Me.TLocalidad.TextDataBindings = ""
        '
        'TProvincia
        '
        Me.TProvincia._0__TipoDatos = ZaldaRix.K2TextBox.TiposDatos.TEXTO
        Me.TProvincia._1__Numerico = False
        Me.TProvincia._2__SeparadorMillar = True
        Me.TProvincia._3__Decimales = 2
        Me.TProvincia._4__Redondeo = ZaldaRix.K2TextBox.TiposRedondeo.Baja
        Me.TProvincia._5__CerosDerecha = True
        Me.TProvincia._6__CerosIzquierda = False
        Me.TProvincia._7__EliminarEspacios = False
        Me.TProvincia._8__SaltoEnter = ZaldaRix.K2TextBox.Eventos.KeyUp
        Me.TProvincia._9__AutoSelecciona = True
        Me.TProvincia.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TProvincia.Location = New System.Drawing.Point(187, 20)
        Me.TProvincia.MaxLength = 20
        Me.TProvincia.Name = "TProvincia"
        Me.TProvincia.Size = New System.Drawing.Size(141, 26)
        Me.TProvincia.TabIndex = 3
        Me.TProvincia.TextDataBindings = ""
        '
        'TCodigo
        '
        Me.TCodigo._0__TipoDatos = ZaldaRix.K2TextBox.TiposDatos.MANUAL
        Me.TCodigo._1__Numerico = True
        Me.TCodigo._2__SeparadorMillar = True
        Me.TCodigo._3__Decimales = 0
        Me.TCodigo._4__Redondeo = ZaldaRix.K2TextBox.TiposRedondeo.Baja
        Me.TCodigo._5__CerosDerecha = False
        Me.TCodigo._6__CerosIzquierda = True
        Me.TCodigo._7__EliminarEspacios = False
        Me.TCodigo._8__SaltoEnter = ZaldaRix.K2TextBox.Eventos.KeyUp
        Me.TCodigo._9__AutoSelecciona = True
        Me.TCodigo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TCodigo.Location = New System.Drawing.Point(0, 20)
        Me.TCodigo.Name = "TCodigo"
        Me.TCodigo.Size = New System.Drawing.Size(65, 26)
        Me.TCodigo.TabIndex = 0
        Me.TCodigo.Text = "0"
        Me.TCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TCodigo.TextDataBindings = 0R
        '
        'K2CodigoPostal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TLocalidad)
        Me.Controls.Add(Me.TProvincia)
        Me.Controls.Add(Me.TCodigo)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "K2CodigoPostal"
        Me.Size = New System.Drawing.Size(680, 49)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TCodigo As Global.ZaldaRix.K2TextBox
    Friend WithEvents TProvincia As Global.ZaldaRix.K2TextBox
    Friend WithEvents TLocalidad As Global.ZaldaRix.K2TextBox
    Friend WithEvents SQLConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents SQLCommand1 As System.Data.OleDb.OleDbCommand
End Class
