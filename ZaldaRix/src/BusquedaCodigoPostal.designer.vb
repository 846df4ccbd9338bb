<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BusquedaCodigoPostal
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lista = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Localidad = New System.Windows.Forms.ComboBox()
        Me.Data1 = New ZaldaRix.DataCodigoPostal()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Provincia = New System.Windows.Forms.ComboBox()
        Me.SQLConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.SQLCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.SQLConnection2 = New System.Data.OleDb.OleDbConnection()
        Me.SQLCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.Calle = New System.Windows.Forms.TextBox()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.Ada1 = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.Ada2 = New System.Data.OleDb.OleDbDataAdapter()
        CType(Me.Data1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(540, 428)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 35)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(420, 428)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 35)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Aceptar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(542, 158)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 35)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Buscar"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 199)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(207, 20)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Resultados de la busqueda:"
        '
        'Lista
        '
        Me.Lista.FormattingEnabled = True
        Me.Lista.ItemHeight = 20
        Me.Lista.Location = New System.Drawing.Point(24, 224)
        Me.Lista.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(628, 184)
        Me.Lista.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 139)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Calle:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 77)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Localidad:"
        '
        'Localidad
        '
        Me.Localidad.DataSource = Me.Data1.T2
        Me.Localidad.DisplayMember = "Localidad"
        Me.Localidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Localidad.FormattingEnabled = True
        Me.Localidad.Location = New System.Drawing.Point(24, 102)
        Me.Localidad.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Localidad.Name = "Localidad"
        Me.Localidad.Size = New System.Drawing.Size(511, 28)
        Me.Localidad.TabIndex = 1
        Me.Localidad.ValueMember = "Codigo"
        '
        'Data1
        '
        Me.Data1.DataSetName = "DataCodigoPostal"
        Me.Data1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Provincia:"
        '
        'Provincia
        '
        Me.Provincia.DataSource = Me.Data1.T1
        Me.Provincia.DisplayMember = "Provincia"
        Me.Provincia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Provincia.FormattingEnabled = True
        Me.Provincia.Location = New System.Drawing.Point(24, 40)
        Me.Provincia.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Provincia.Name = "Provincia"
        Me.Provincia.Size = New System.Drawing.Size(511, 28)
        Me.Provincia.TabIndex = 0
        Me.Provincia.ValueMember = "Codigo"
        '
        'SQLConnection1
        '
        Me.SQLConnection1.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""K2Data1.msx"""
        '
        'SQLCommand1
        '
        Me.SQLCommand1.Connection = Me.SQLConnection1
        '
        'SQLConnection2
        '
        Me.SQLConnection2.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""K2Data2.msx"""
        '
        'SQLCommand2
        '
        Me.SQLCommand2.Connection = Me.SQLConnection2
        '
        'Calle
        '
        Me.Calle.Location = New System.Drawing.Point(24, 162)
        Me.Calle.Name = "Calle"
        Me.Calle.Size = New System.Drawing.Size(511, 26)
        Me.Calle.TabIndex = 2
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT        CInt(MIN(Numero) / 1000) AS Codigo, Provincia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            T1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE        (Numer" &
    "o <> 0)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "GROUP BY Provincia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY Provincia"
        Me.OleDbSelectCommand1.Connection = Me.SQLConnection1
        '
        'Ada1
        '
        Me.Ada1.SelectCommand = Me.OleDbSelectCommand1
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT        MIN(Numero) AS Codigo, Localidad" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            T1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE        (Nume" &
    "ro > 99999)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "GROUP BY Localidad" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY Localidad"
        Me.OleDbSelectCommand2.Connection = Me.SQLConnection1
        '
        'Ada2
        '
        Me.Ada2.SelectCommand = Me.OleDbSelectCommand2
        '
        'BusquedaCodigoPostal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(678, 477)
        Me.Controls.Add(Me.Calle)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lista)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Localidad)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Provincia)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "BusquedaCodigoPostal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BusquedaCodigoPostal"
        CType(Me.Data1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Lista As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Localidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Provincia As System.Windows.Forms.ComboBox
    Friend WithEvents SQLConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents SQLCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents SQLConnection2 As System.Data.OleDb.OleDbConnection
    Friend WithEvents SQLCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Calle As System.Windows.Forms.TextBox
    Friend WithEvents DataCodigoPostal1 As ZaldaRix.DataCodigoPostal
    Friend WithEvents Data1 As ZaldaRix.DataCodigoPostal
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Ada1 As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Ada2 As System.Data.OleDb.OleDbDataAdapter
End Class
