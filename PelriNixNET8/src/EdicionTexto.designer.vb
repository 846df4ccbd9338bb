<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EdicionTexto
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
        Me.LabelMFuente = New System.Windows.Forms.Label()
        Me.NombreFuente = New System.Windows.Forms.ComboBox()
        Me.CCursiva = New System.Windows.Forms.CheckBox()
        Me.CNegrita = New System.Windows.Forms.CheckBox()
        Me.LabelMTamañoFuente = New System.Windows.Forms.Label()
        Me.LabelTamañoFuente = New System.Windows.Forms.Label()
        Me.BTamañoFuente = New System.Windows.Forms.TrackBar()
        Me.T1 = New System.Windows.Forms.TextBox()
        Me.LabelMTexto = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LabelMRelleno = New System.Windows.Forms.Label()
        Me.Relleno = New System.Windows.Forms.ComboBox()
        CType(Me.BTamañoFuente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelMFuente
        '
        Me.LabelMFuente.AutoSize = True
        Me.LabelMFuente.BackColor = System.Drawing.Color.DimGray
        Me.LabelMFuente.ForeColor = System.Drawing.Color.LightGray
        Me.LabelMFuente.Location = New System.Drawing.Point(12, 62)
        Me.LabelMFuente.Name = "LabelMFuente"
        Me.LabelMFuente.Size = New System.Drawing.Size(40, 13)
        Me.LabelMFuente.TabIndex = 38
        Me.LabelMFuente.Text = "Fuente"
        '
        'NombreFuente
        '
        Me.NombreFuente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NombreFuente.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NombreFuente.FormattingEnabled = True
        Me.NombreFuente.Location = New System.Drawing.Point(15, 78)
        Me.NombreFuente.Name = "NombreFuente"
        Me.NombreFuente.Size = New System.Drawing.Size(304, 24)
        Me.NombreFuente.TabIndex = 1
        '
        'CCursiva
        '
        Me.CCursiva.Appearance = System.Windows.Forms.Appearance.Button
        Me.CCursiva.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CCursiva.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CCursiva.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gold
        Me.CCursiva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CCursiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CCursiva.Location = New System.Drawing.Point(428, 74)
        Me.CCursiva.Name = "CCursiva"
        Me.CCursiva.Size = New System.Drawing.Size(97, 28)
        Me.CCursiva.TabIndex = 3
        Me.CCursiva.Text = "Cursiva"
        Me.CCursiva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CCursiva.UseVisualStyleBackColor = False
        '
        'CNegrita
        '
        Me.CNegrita.Appearance = System.Windows.Forms.Appearance.Button
        Me.CNegrita.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CNegrita.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CNegrita.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gold
        Me.CNegrita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CNegrita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNegrita.Location = New System.Drawing.Point(325, 74)
        Me.CNegrita.Name = "CNegrita"
        Me.CNegrita.Size = New System.Drawing.Size(97, 28)
        Me.CNegrita.TabIndex = 2
        Me.CNegrita.Text = "Negrita"
        Me.CNegrita.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CNegrita.UseVisualStyleBackColor = False
        '
        'LabelMTamañoFuente
        '
        Me.LabelMTamañoFuente.AutoSize = True
        Me.LabelMTamañoFuente.BackColor = System.Drawing.Color.DimGray
        Me.LabelMTamañoFuente.ForeColor = System.Drawing.Color.LightGray
        Me.LabelMTamañoFuente.Location = New System.Drawing.Point(213, 115)
        Me.LabelMTamañoFuente.Name = "LabelMTamañoFuente"
        Me.LabelMTamañoFuente.Size = New System.Drawing.Size(82, 13)
        Me.LabelMTamañoFuente.TabIndex = 34
        Me.LabelMTamañoFuente.Text = "Tamaño Fuente"
        Me.LabelMTamañoFuente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTamañoFuente
        '
        Me.LabelTamañoFuente.BackColor = System.Drawing.Color.Black
        Me.LabelTamañoFuente.ForeColor = System.Drawing.Color.White
        Me.LabelTamañoFuente.Location = New System.Drawing.Point(301, 115)
        Me.LabelTamañoFuente.Name = "LabelTamañoFuente"
        Me.LabelTamañoFuente.Size = New System.Drawing.Size(25, 13)
        Me.LabelTamañoFuente.TabIndex = 33
        Me.LabelTamañoFuente.Text = "0"
        Me.LabelTamañoFuente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BTamañoFuente
        '
        Me.BTamañoFuente.BackColor = System.Drawing.Color.DimGray
        Me.BTamañoFuente.Location = New System.Drawing.Point(15, 125)
        Me.BTamañoFuente.Maximum = 65
        Me.BTamañoFuente.Minimum = 1
        Me.BTamañoFuente.Name = "BTamañoFuente"
        Me.BTamañoFuente.Size = New System.Drawing.Size(512, 45)
        Me.BTamañoFuente.TabIndex = 4
        Me.BTamañoFuente.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.BTamañoFuente.Value = 7
        '
        'T1
        '
        Me.T1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T1.Location = New System.Drawing.Point(15, 27)
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(510, 23)
        Me.T1.TabIndex = 0
        '
        'LabelMTexto
        '
        Me.LabelMTexto.AutoSize = True
        Me.LabelMTexto.BackColor = System.Drawing.Color.DimGray
        Me.LabelMTexto.ForeColor = System.Drawing.Color.LightGray
        Me.LabelMTexto.Location = New System.Drawing.Point(12, 9)
        Me.LabelMTexto.Name = "LabelMTexto"
        Me.LabelMTexto.Size = New System.Drawing.Size(34, 13)
        Me.LabelMTexto.TabIndex = 40
        Me.LabelMTexto.Text = "Texto"
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(414, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(111, 32)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Cerrar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LabelMRelleno
        '
        Me.LabelMRelleno.AutoSize = True
        Me.LabelMRelleno.BackColor = System.Drawing.Color.DimGray
        Me.LabelMRelleno.ForeColor = System.Drawing.Color.LightGray
        Me.LabelMRelleno.Location = New System.Drawing.Point(12, 169)
        Me.LabelMRelleno.Name = "LabelMRelleno"
        Me.LabelMRelleno.Size = New System.Drawing.Size(78, 13)
        Me.LabelMRelleno.TabIndex = 66
        Me.LabelMRelleno.Text = "Relleno / Tinta"
        '
        'Relleno
        '
        Me.Relleno.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Relleno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Relleno.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Relleno.FormattingEnabled = True
        Me.Relleno.Items.AddRange(New Object() {"Pixel ON", "Pixel OFF", "Pixel NOT"})
        Me.Relleno.Location = New System.Drawing.Point(15, 185)
        Me.Relleno.Name = "Relleno"
        Me.Relleno.Size = New System.Drawing.Size(206, 24)
        Me.Relleno.TabIndex = 5
        '
        'EdicionTexto
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(543, 251)
        Me.Controls.Add(Me.Relleno)
        Me.Controls.Add(Me.LabelMRelleno)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelMTexto)
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.LabelMFuente)
        Me.Controls.Add(Me.NombreFuente)
        Me.Controls.Add(Me.CCursiva)
        Me.Controls.Add(Me.CNegrita)
        Me.Controls.Add(Me.LabelMTamañoFuente)
        Me.Controls.Add(Me.LabelTamañoFuente)
        Me.Controls.Add(Me.BTamañoFuente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "EdicionTexto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Texto"
        CType(Me.BTamañoFuente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelMFuente As System.Windows.Forms.Label
    Friend WithEvents NombreFuente As System.Windows.Forms.ComboBox
    Friend WithEvents CCursiva As System.Windows.Forms.CheckBox
    Friend WithEvents CNegrita As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMTamañoFuente As System.Windows.Forms.Label
    Friend WithEvents LabelTamañoFuente As System.Windows.Forms.Label
    Friend WithEvents BTamañoFuente As System.Windows.Forms.TrackBar
    Friend WithEvents T1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMTexto As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LabelMRelleno As System.Windows.Forms.Label
    Friend WithEvents Relleno As System.Windows.Forms.ComboBox
End Class
