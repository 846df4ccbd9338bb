Partial Class Principal
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Principal))
        Me.BAmpliacion = New TrackBar()
        Me.BEstirarX = New TrackBar()
        Me.BBrillo = New TrackBar()
        Me.LabelZoom = New Label()
        Me.BEstirarY = New TrackBar()
        Me.MenuStrip1 = New MenuStrip()
        Me.MenuArchivo = New ToolStripMenuItem()
        Me.MenuCargar = New ToolStripMenuItem()
        Me.MenuGuardar = New ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New ToolStripSeparator()
        Me.MenuImportarImagen = New ToolStripMenuItem()
        Me.MenuAgregarMascaraResultadoProyecto = New ToolStripMenuItem()
        Me.MenuGuardarTXT = New ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New ToolStripSeparator()
        Me.MenuSalir = New ToolStripMenuItem()
        Me.MenuOpciones = New ToolStripMenuItem()
        Me.ColorLCDToolStripMenuItem = New ToolStripMenuItem()
        Me.LCDBlancoNegro = New ToolStripMenuItem()
        Me.LCDAzulBlanco = New ToolStripMenuItem()
        Me.LCDVerdeNegro = New ToolStripMenuItem()
        Me.LCDVerdeLimaNegro = New ToolStripMenuItem()
        Me.LCDAmarilloNegro = New ToolStripMenuItem()
        Me.LCDNaranjaNegro = New ToolStripMenuItem()
        Me.LCDPersonalizado = New ToolStripMenuItem()
        Me.LCDPersonalizarPositivo = New ToolStripMenuItem()
        Me.LCDPersonalizarNegativo = New ToolStripMenuItem()
        Me.MenuSuavizarPixelado = New ToolStripMenuItem()
        Me.InterpolacionBicubica = New ToolStripMenuItem()
        Me.InterpolacionBilinear = New ToolStripMenuItem()
        Me.InterpolacionBicubicaAlta = New ToolStripMenuItem()
        Me.InterpolacionBilinearAlta = New ToolStripMenuItem()
        Me.MenuIdioma = New ToolStripMenuItem()
        Me.MenuEspañol = New ToolStripMenuItem()
        Me.MenuIngles = New ToolStripMenuItem()
        Me.MenuAcercaDe = New ToolStripMenuItem()
        Me.BTamañoY = New TrackBar()
        Me.BTamañoX = New TrackBar()
        Me.Label1 = New Label()
        Me.LabelEstirarX = New Label()
        Me.LabelEstirarY = New Label()
        Me.BAlinear = New Button()
        Me.BCargar = New Button()
        Me.FicheroImagen = New OpenFileDialog()
        Me.BZeroAmpliacion = New Button()
        Me.BContraste = New TrackBar()
        Me.BColor = New TrackBar()
        Me.BTamañoPincel = New TrackBar()
        Me.OMascaraManualSumar = New RadioButton()
        Me.OMascaraManualRestar = New RadioButton()
        Me.OMascaraAutomaticaSumar = New RadioButton()
        Me.OMascaraAutomaticaRestar = New RadioButton()
        Me.BEliminarMascara = New Button()
        Me.BAñadirMascara = New Button()
        Me.Mascaras = New ComboBox()
        Me.LabelSinMascara = New Label()
        Me.BDerecha = New Button()
        Me.BIzquierda = New Button()
        Me.BBajar = New Button()
        Me.BSubir = New Button()
        Me.BSensibilidadAutomatico = New TrackBar()
        Me.BGananciaAzules = New TrackBar()
        Me.BGananciaVerdes = New TrackBar()
        Me.BGananciaRojos = New TrackBar()
        Me.BUmbralNivelGrises = New TrackBar()
        Me.BZeroBrillo = New Button()
        Me.BZeroContraste = New Button()
        Me.BZeroColor = New Button()
        Me.BZeroMatiz = New Button()
        Me.BZeroRojos = New Button()
        Me.BZeroVerdes = New Button()
        Me.BZeroAzules = New Button()
        Me.LabelBrillo = New Label()
        Me.LabelContraste = New Label()
        Me.LabelColor = New Label()
        Me.LabelBordeMascara = New Label()
        Me.BordeMascara = New ComboBox()
        Me.LabelRellenoMascara = New Label()
        Me.RellenoMascara = New ComboBox()
        Me.LabelTamañoPincel = New Label()
        Me.LabelSensibilidadAuto = New Label()
        Me.LabelMatiz = New Label()
        Me.BMatiz = New TrackBar()
        Me.BUmbralAmplitudGrises = New TrackBar()
        Me.LabelUmbralAmplitud = New Label()
        Me.LabelGanancia2 = New Label()
        Me.LabelGanancia1 = New Label()
        Me.LabelAzules = New Label()
        Me.LabelVerdes = New Label()
        Me.LabelRojos = New Label()
        Me.LabelGanancia3 = New Label()
        Me.LabelUmbralBrillo = New Label()
        Me.LabelUmbralNivel = New Label()
        Me.SuavizarPixelado = New CheckBox()
        Me.Label6 = New Label()
        Me.Timer1 = New Timer(Me.components)
        Me.BAumentarGrosor = New Button()
        Me.BDisminuirGrosor = New Button()
        Me.BInvertirMascara = New Button()
        Me.LabelEstirar = New Label()
        Me.LabelTamañoY = New Label()
        Me.LabelTamañoX = New Label()
        Me.LabelTamaño = New Label()
        Me.BAutoUmbral = New Button()
        Me.BCogerMuestra2 = New Button()
        Me.Timer2 = New Timer(Me.components)
        Me.Timer3 = New Timer(Me.components)
        Me.LabelMascara = New Label()
        Me.BDelante = New Button()
        Me.BDetras = New Button()
        Me.SeleccionColor = New ColorDialog()
        Me.BSensibilidadMuestra = New TrackBar()
        Me.LabelMascaraColor = New Label()
        Me.BUmbralBorde = New TrackBar()
        Me.LabelUmbralSensibilidad = New Label()
        Me.LabelUmbralBorde = New Label()
        Me.LineOne = New CheckBox()
        Me.BEditarResultado = New Button()
        Me.BGenerarCodigo = New Button()
        Me.BDesbloquearResultado = New Button()
        Me.BZeroRotacion = New Button()
        Me.LabelRotar = New Label()
        Me.BRotar = New TrackBar()
        Me.LabelROTACION = New Label()
        Me.SaveFile = New SaveFileDialog()
        Me.OpenFile = New OpenFileDialog()
        Me.Timer4 = New Timer(Me.components)
        Me.Label4 = New Label()
        Me.Label2 = New Label()
        Me.Label3 = New Label()
        CType(Me.BAmpliacion, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEstirarX, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BBrillo, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEstirarY, ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.BTamañoY, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BTamañoX, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BContraste, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BColor, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BTamañoPincel, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSensibilidadAutomatico, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGananciaAzules, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGananciaVerdes, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGananciaRojos, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUmbralNivelGrises, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BMatiz, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUmbralAmplitudGrises, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSensibilidadMuestra, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUmbralBorde, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BRotar, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BAmpliacion
        '
        Me.BAmpliacion.Enabled = False
        Me.BAmpliacion.Location = New Point(547, 49)
        Me.BAmpliacion.Maximum = 350
        Me.BAmpliacion.Minimum = 1
        Me.BAmpliacion.Name = "BAmpliacion"
        Me.BAmpliacion.Orientation = Orientation.Vertical
        Me.BAmpliacion.Size = New Size(45, 600)
        Me.BAmpliacion.TabIndex = 25
        Me.BAmpliacion.TickStyle = TickStyle.Both
        Me.BAmpliacion.Value = 304
        '
        'BEstirarX
        '
        Me.BEstirarX.BackColor = Color.DimGray
        Me.BEstirarX.Enabled = False
        Me.BEstirarX.Location = New Point(45, 27)
        Me.BEstirarX.Maximum = 200
        Me.BEstirarX.Minimum = 1
        Me.BEstirarX.Name = "BEstirarX"
        Me.BEstirarX.Size = New Size(500, 45)
        Me.BEstirarX.TabIndex = 48
        Me.BEstirarX.Value = 1
        '
        'BBrillo
        '
        Me.BBrillo.Enabled = False
        Me.BBrillo.Location = New Point(646, 357)
        Me.BBrillo.Maximum = 75
        Me.BBrillo.Minimum = -50
        Me.BBrillo.Name = "BBrillo"
        Me.BBrillo.Orientation = Orientation.Vertical
        Me.BBrillo.Size = New Size(45, 292)
        Me.BBrillo.TabIndex = 26
        Me.BBrillo.TickStyle = TickStyle.Both
        '
        'LabelZoom
        '
        Me.LabelZoom.BackColor = Color.Black
        Me.LabelZoom.ForeColor = Color.White
        Me.LabelZoom.Location = New Point(547, 40)
        Me.LabelZoom.Name = "LabelZoom"
        Me.LabelZoom.Size = New Size(40, 13)
        Me.LabelZoom.TabIndex = 8
        Me.LabelZoom.Text = "0.0"
        Me.LabelZoom.TextAlign = ContentAlignment.MiddleCenter
        '
        'BEstirarY
        '
        Me.BEstirarY.BackColor = Color.DimGray
        Me.BEstirarY.Enabled = False
        Me.BEstirarY.Location = New Point(10, 58)
        Me.BEstirarY.Maximum = 200
        Me.BEstirarY.Minimum = 1
        Me.BEstirarY.Name = "BEstirarY"
        Me.BEstirarY.Orientation = Orientation.Vertical
        Me.BEstirarY.Size = New Size(45, 285)
        Me.BEstirarY.TabIndex = 49
        Me.BEstirarY.Value = 200
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.MenuArchivo, Me.MenuOpciones, Me.MenuIdioma, Me.MenuAcercaDe})
        Me.MenuStrip1.Location = New Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New Size(1184, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuArchivo
        '
        Me.MenuArchivo.DropDownItems.AddRange(New ToolStripItem() {Me.MenuCargar, Me.MenuGuardar, Me.ToolStripMenuItem4, Me.MenuImportarImagen, Me.MenuAgregarMascaraResultadoProyecto, Me.MenuGuardarTXT, Me.ToolStripMenuItem2, Me.MenuSalir})
        Me.MenuArchivo.Name = "MenuArchivo"
        Me.MenuArchivo.Size = New Size(60, 20)
        Me.MenuArchivo.Text = "Archivo"
        '
        'MenuCargar
        '
        Me.MenuCargar.Name = "MenuCargar"
        Me.MenuCargar.Size = New Size(304, 22)
        Me.MenuCargar.Text = "Abrir Proyecto"
        '
        'MenuGuardar
        '
        Me.MenuGuardar.Enabled = False
        Me.MenuGuardar.Name = "MenuGuardar"
        Me.MenuGuardar.Size = New Size(304, 22)
        Me.MenuGuardar.Text = "Guardar Proyecto"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New Size(301, 6)
        '
        'MenuImportarImagen
        '
        Me.MenuImportarImagen.Name = "MenuImportarImagen"
        Me.MenuImportarImagen.Size = New Size(304, 22)
        Me.MenuImportarImagen.Text = "Importar Imagen"
        '
        'MenuAgregarMascaraResultadoProyecto
        '
        Me.MenuAgregarMascaraResultadoProyecto.Enabled = False
        Me.MenuAgregarMascaraResultadoProyecto.Name = "MenuAgregarMascaraResultadoProyecto"
        Me.MenuAgregarMascaraResultadoProyecto.Size = New Size(304, 22)
        Me.MenuAgregarMascaraResultadoProyecto.Text = "Crear Mascara desde Resultado de Proyecto"
        '
        'MenuGuardarTXT
        '
        Me.MenuGuardarTXT.Enabled = False
        Me.MenuGuardarTXT.Name = "MenuGuardarTXT"
        Me.MenuGuardarTXT.Size = New Size(304, 22)
        Me.MenuGuardarTXT.Text = "Exportar resultado en binario TXT"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New Size(301, 6)
        '
        'MenuSalir
        '
        Me.MenuSalir.Name = "MenuSalir"
        Me.MenuSalir.Size = New Size(304, 22)
        Me.MenuSalir.Text = "Salir"
        '
        'MenuOpciones
        '
        Me.MenuOpciones.DropDownItems.AddRange(New ToolStripItem() {Me.ColorLCDToolStripMenuItem, Me.MenuSuavizarPixelado})
        Me.MenuOpciones.Name = "MenuOpciones"
        Me.MenuOpciones.Size = New Size(69, 20)
        Me.MenuOpciones.Text = "Opciones"
        '
        'ColorLCDToolStripMenuItem
        '
        Me.ColorLCDToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.LCDBlancoNegro, Me.LCDAzulBlanco, Me.LCDVerdeNegro, Me.LCDVerdeLimaNegro, Me.LCDAmarilloNegro, Me.LCDNaranjaNegro, Me.LCDPersonalizado})
        Me.ColorLCDToolStripMenuItem.Name = "ColorLCDToolStripMenuItem"
        Me.ColorLCDToolStripMenuItem.Size = New Size(164, 22)
        Me.ColorLCDToolStripMenuItem.Text = "Color LCD"
        '
        'LCDBlancoNegro
        '
        Me.LCDBlancoNegro.Checked = True
        Me.LCDBlancoNegro.CheckState = CheckState.Checked
        Me.LCDBlancoNegro.Name = "LCDBlancoNegro"
        Me.LCDBlancoNegro.Size = New Size(177, 22)
        Me.LCDBlancoNegro.Text = "Blanco y Negro"
        '
        'LCDAzulBlanco
        '
        Me.LCDAzulBlanco.Name = "LCDAzulBlanco"
        Me.LCDAzulBlanco.Size = New Size(177, 22)
        Me.LCDAzulBlanco.Text = "Azul y Blanco"
        '
        'LCDVerdeNegro
        '
        Me.LCDVerdeNegro.Name = "LCDVerdeNegro"
        Me.LCDVerdeNegro.Size = New Size(177, 22)
        Me.LCDVerdeNegro.Text = "Verde y Negro"
        '
        'LCDVerdeLimaNegro
        '
        Me.LCDVerdeLimaNegro.Name = "LCDVerdeLimaNegro"
        Me.LCDVerdeLimaNegro.Size = New Size(177, 22)
        Me.LCDVerdeLimaNegro.Text = "Verde Lima y Negro"
        '
        'LCDAmarilloNegro
        '
        Me.LCDAmarilloNegro.Name = "LCDAmarilloNegro"
        Me.LCDAmarilloNegro.Size = New Size(177, 22)
        Me.LCDAmarilloNegro.Text = "Amarillo y Negro"
        '
        'LCDNaranjaNegro
        '
        Me.LCDNaranjaNegro.Name = "LCDNaranjaNegro"
        Me.LCDNaranjaNegro.Size = New Size(177, 22)
        Me.LCDNaranjaNegro.Text = "Naranga y Negro"
        '
        'LCDPersonalizado
        '
        Me.LCDPersonalizado.DropDownItems.AddRange(New ToolStripItem() {Me.LCDPersonalizarPositivo, Me.LCDPersonalizarNegativo})
        Me.LCDPersonalizado.Name = "LCDPersonalizado"
        Me.LCDPersonalizado.Size = New Size(177, 22)
        Me.LCDPersonalizado.Text = "Personalizado"
        '
        'LCDPersonalizarPositivo
        '
        Me.LCDPersonalizarPositivo.Name = "LCDPersonalizarPositivo"
        Me.LCDPersonalizarPositivo.Size = New Size(154, 22)
        Me.LCDPersonalizarPositivo.Text = "Color Pixel ON"
        '
        'LCDPersonalizarNegativo
        '
        Me.LCDPersonalizarNegativo.Name = "LCDPersonalizarNegativo"
        Me.LCDPersonalizarNegativo.Size = New Size(154, 22)
        Me.LCDPersonalizarNegativo.Text = "Color Pixel OFF"
        '
        'MenuSuavizarPixelado
        '
        Me.MenuSuavizarPixelado.DropDownItems.AddRange(New ToolStripItem() {Me.InterpolacionBicubica, Me.InterpolacionBilinear, Me.InterpolacionBicubicaAlta, Me.InterpolacionBilinearAlta})
        Me.MenuSuavizarPixelado.Name = "MenuSuavizarPixelado"
        Me.MenuSuavizarPixelado.Size = New Size(164, 22)
        Me.MenuSuavizarPixelado.Text = "Suavizar Pixelado"
        '
        'InterpolacionBicubica
        '
        Me.InterpolacionBicubica.Name = "InterpolacionBicubica"
        Me.InterpolacionBicubica.Size = New Size(259, 22)
        Me.InterpolacionBicubica.Text = "Interpolación Bicubica"
        '
        'InterpolacionBilinear
        '
        Me.InterpolacionBilinear.CheckOnClick = True
        Me.InterpolacionBilinear.Name = "InterpolacionBilinear"
        Me.InterpolacionBilinear.Size = New Size(259, 22)
        Me.InterpolacionBilinear.Text = "Interpolación Bilinear"
        '
        'InterpolacionBicubicaAlta
        '
        Me.InterpolacionBicubicaAlta.Checked = True
        Me.InterpolacionBicubicaAlta.CheckOnClick = True
        Me.InterpolacionBicubicaAlta.CheckState = CheckState.Checked
        Me.InterpolacionBicubicaAlta.Name = "InterpolacionBicubicaAlta"
        Me.InterpolacionBicubicaAlta.Size = New Size(259, 22)
        Me.InterpolacionBicubicaAlta.Text = "Interpolación Bicubica Alta Calidad"
        '
        'InterpolacionBilinearAlta
        '
        Me.InterpolacionBilinearAlta.CheckOnClick = True
        Me.InterpolacionBilinearAlta.Name = "InterpolacionBilinearAlta"
        Me.InterpolacionBilinearAlta.Size = New Size(259, 22)
        Me.InterpolacionBilinearAlta.Text = "Interpolación Bilinear Alta Calidad"
        '
        'MenuIdioma
        '
        Me.MenuIdioma.DropDownItems.AddRange(New ToolStripItem() {Me.MenuEspañol, Me.MenuIngles})
        Me.MenuIdioma.Name = "MenuIdioma"
        Me.MenuIdioma.Size = New Size(71, 20)
        Me.MenuIdioma.Text = "Language"
        '
        'MenuEspañol
        '
        Me.MenuEspañol.Name = "MenuEspañol"
        Me.MenuEspañol.Size = New Size(115, 22)
        Me.MenuEspañol.Text = "Spanish"
        '
        'MenuIngles
        '
        Me.MenuIngles.Name = "MenuIngles"
        Me.MenuIngles.Size = New Size(115, 22)
        Me.MenuIngles.Text = "English"
        '
        'MenuAcercaDe
        '
        Me.MenuAcercaDe.Name = "MenuAcercaDe"
        Me.MenuAcercaDe.Size = New Size(80, 20)
        Me.MenuAcercaDe.Text = "Acerca de..."
        '
        'BTamañoY
        '
        Me.BTamañoY.BackColor = Color.DimGray
        Me.BTamañoY.Location = New Point(640, 58)
        Me.BTamañoY.Maximum = 128
        Me.BTamañoY.Minimum = 1
        Me.BTamañoY.Name = "BTamañoY"
        Me.BTamañoY.Orientation = Orientation.Vertical
        Me.BTamañoY.Size = New Size(45, 285)
        Me.BTamañoY.TabIndex = 51
        Me.BTamañoY.Value = 1
        '
        'BTamañoX
        '
        Me.BTamañoX.BackColor = Color.DimGray
        Me.BTamañoX.Location = New Point(677, 27)
        Me.BTamañoX.Maximum = 240
        Me.BTamañoX.Minimum = 1
        Me.BTamañoX.Name = "BTamañoX"
        Me.BTamañoX.Size = New Size(500, 45)
        Me.BTamañoX.TabIndex = 50
        Me.BTamañoX.Value = 240
        '
        'Label1
        '
        Me.Label1.Location = New Point(541, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New Size(53, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "ZOOM"
        Me.Label1.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelEstirarX
        '
        Me.LabelEstirarX.BackColor = Color.Black
        Me.LabelEstirarX.ForeColor = Color.White
        Me.LabelEstirarX.Location = New Point(15, 31)
        Me.LabelEstirarX.Name = "LabelEstirarX"
        Me.LabelEstirarX.Size = New Size(35, 13)
        Me.LabelEstirarX.TabIndex = 46
        Me.LabelEstirarX.Text = "0.0"
        Me.LabelEstirarX.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelEstirarY
        '
        Me.LabelEstirarY.BackColor = Color.Black
        Me.LabelEstirarY.ForeColor = Color.White
        Me.LabelEstirarY.Location = New Point(3, 50)
        Me.LabelEstirarY.Name = "LabelEstirarY"
        Me.LabelEstirarY.Size = New Size(35, 13)
        Me.LabelEstirarY.TabIndex = 47
        Me.LabelEstirarY.Text = "0.0"
        Me.LabelEstirarY.TextAlign = ContentAlignment.MiddleCenter
        '
        'BAlinear
        '
        Me.BAlinear.Enabled = False
        Me.BAlinear.ForeColor = Color.Black
        Me.BAlinear.Location = New Point(15, 351)
        Me.BAlinear.Name = "BAlinear"
        Me.BAlinear.Size = New Size(88, 29)
        Me.BAlinear.TabIndex = 0
        Me.BAlinear.Text = "Alinear Img."
        Me.BAlinear.UseVisualStyleBackColor = True
        '
        'BCargar
        '
        Me.BCargar.ForeColor = Color.Black
        Me.BCargar.Location = New Point(15, 385)
        Me.BCargar.Name = "BCargar"
        Me.BCargar.Size = New Size(88, 40)
        Me.BCargar.TabIndex = 3
        Me.BCargar.Text = "Importar Imagen"
        Me.BCargar.UseVisualStyleBackColor = True
        '
        'FicheroImagen
        '
        Me.FicheroImagen.FileName = "OpenFileDialog1"
        '
        'BZeroAmpliacion
        '
        Me.BZeroAmpliacion.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroAmpliacion.ForeColor = Color.Black
        Me.BZeroAmpliacion.Location = New Point(547, 644)
        Me.BZeroAmpliacion.Name = "BZeroAmpliacion"
        Me.BZeroAmpliacion.Size = New Size(45, 20)
        Me.BZeroAmpliacion.TabIndex = 38
        Me.BZeroAmpliacion.Text = "> 1 <"
        Me.BZeroAmpliacion.UseVisualStyleBackColor = True
        '
        'BContraste
        '
        Me.BContraste.Enabled = False
        Me.BContraste.Location = New Point(697, 357)
        Me.BContraste.Maximum = 75
        Me.BContraste.Minimum = -50
        Me.BContraste.Name = "BContraste"
        Me.BContraste.Orientation = Orientation.Vertical
        Me.BContraste.Size = New Size(45, 292)
        Me.BContraste.TabIndex = 27
        Me.BContraste.TickStyle = TickStyle.Both
        '
        'BColor
        '
        Me.BColor.Enabled = False
        Me.BColor.Location = New Point(747, 357)
        Me.BColor.Maximum = 75
        Me.BColor.Minimum = -50
        Me.BColor.Name = "BColor"
        Me.BColor.Orientation = Orientation.Vertical
        Me.BColor.Size = New Size(45, 292)
        Me.BColor.TabIndex = 28
        Me.BColor.TickStyle = TickStyle.Both
        '
        'BTamañoPincel
        '
        Me.BTamañoPincel.Enabled = False
        Me.BTamañoPincel.Location = New Point(405, 363)
        Me.BTamañoPincel.Maximum = 50
        Me.BTamañoPincel.Minimum = 1
        Me.BTamañoPincel.Name = "BTamañoPincel"
        Me.BTamañoPincel.Orientation = Orientation.Vertical
        Me.BTamañoPincel.Size = New Size(45, 297)
        Me.BTamañoPincel.TabIndex = 22
        Me.BTamañoPincel.TickStyle = TickStyle.Both
        Me.BTamañoPincel.Value = 20
        '
        'OMascaraManualSumar
        '
        Me.OMascaraManualSumar.Appearance = Appearance.Button
        Me.OMascaraManualSumar.BackColor = Color.WhiteSmoke
        Me.OMascaraManualSumar.Enabled = False
        Me.OMascaraManualSumar.FlatAppearance.CheckedBackColor = Color.Gold
        Me.OMascaraManualSumar.FlatStyle = FlatStyle.Flat
        Me.OMascaraManualSumar.ForeColor = Color.Black
        Me.OMascaraManualSumar.Location = New Point(117, 411)
        Me.OMascaraManualSumar.Name = "OMascaraManualSumar"
        Me.OMascaraManualSumar.Size = New Size(140, 30)
        Me.OMascaraManualSumar.TabIndex = 9
        Me.OMascaraManualSumar.Text = "Sumar Manual"
        Me.OMascaraManualSumar.TextAlign = ContentAlignment.MiddleCenter
        Me.OMascaraManualSumar.UseVisualStyleBackColor = False
        '
        'OMascaraManualRestar
        '
        Me.OMascaraManualRestar.Appearance = Appearance.Button
        Me.OMascaraManualRestar.BackColor = Color.WhiteSmoke
        Me.OMascaraManualRestar.Enabled = False
        Me.OMascaraManualRestar.FlatAppearance.CheckedBackColor = Color.Gold
        Me.OMascaraManualRestar.FlatStyle = FlatStyle.Flat
        Me.OMascaraManualRestar.ForeColor = Color.Black
        Me.OMascaraManualRestar.Location = New Point(256, 411)
        Me.OMascaraManualRestar.Name = "OMascaraManualRestar"
        Me.OMascaraManualRestar.Size = New Size(140, 30)
        Me.OMascaraManualRestar.TabIndex = 10
        Me.OMascaraManualRestar.Text = "Restar Manual"
        Me.OMascaraManualRestar.TextAlign = ContentAlignment.MiddleCenter
        Me.OMascaraManualRestar.UseVisualStyleBackColor = False
        '
        'OMascaraAutomaticaSumar
        '
        Me.OMascaraAutomaticaSumar.Appearance = Appearance.Button
        Me.OMascaraAutomaticaSumar.BackColor = Color.WhiteSmoke
        Me.OMascaraAutomaticaSumar.Checked = True
        Me.OMascaraAutomaticaSumar.Enabled = False
        Me.OMascaraAutomaticaSumar.FlatAppearance.CheckedBackColor = Color.Gold
        Me.OMascaraAutomaticaSumar.FlatStyle = FlatStyle.Flat
        Me.OMascaraAutomaticaSumar.ForeColor = Color.Black
        Me.OMascaraAutomaticaSumar.Location = New Point(117, 440)
        Me.OMascaraAutomaticaSumar.Name = "OMascaraAutomaticaSumar"
        Me.OMascaraAutomaticaSumar.Size = New Size(140, 30)
        Me.OMascaraAutomaticaSumar.TabIndex = 11
        Me.OMascaraAutomaticaSumar.TabStop = True
        Me.OMascaraAutomaticaSumar.Text = "Sumar Automático"
        Me.OMascaraAutomaticaSumar.TextAlign = ContentAlignment.MiddleCenter
        Me.OMascaraAutomaticaSumar.UseVisualStyleBackColor = False
        '
        'OMascaraAutomaticaRestar
        '
        Me.OMascaraAutomaticaRestar.Appearance = Appearance.Button
        Me.OMascaraAutomaticaRestar.BackColor = Color.WhiteSmoke
        Me.OMascaraAutomaticaRestar.Enabled = False
        Me.OMascaraAutomaticaRestar.FlatAppearance.CheckedBackColor = Color.Gold
        Me.OMascaraAutomaticaRestar.FlatStyle = FlatStyle.Flat
        Me.OMascaraAutomaticaRestar.ForeColor = Color.Black
        Me.OMascaraAutomaticaRestar.Location = New Point(256, 440)
        Me.OMascaraAutomaticaRestar.Name = "OMascaraAutomaticaRestar"
        Me.OMascaraAutomaticaRestar.Size = New Size(140, 30)
        Me.OMascaraAutomaticaRestar.TabIndex = 12
        Me.OMascaraAutomaticaRestar.Text = "Restar Automático"
        Me.OMascaraAutomaticaRestar.TextAlign = ContentAlignment.MiddleCenter
        Me.OMascaraAutomaticaRestar.UseVisualStyleBackColor = False
        '
        'BEliminarMascara
        '
        Me.BEliminarMascara.Enabled = False
        Me.BEliminarMascara.ForeColor = Color.Black
        Me.BEliminarMascara.Location = New Point(261, 348)
        Me.BEliminarMascara.Name = "BEliminarMascara"
        Me.BEliminarMascara.Size = New Size(74, 27)
        Me.BEliminarMascara.TabIndex = 5
        Me.BEliminarMascara.Text = "Eliminar"
        Me.BEliminarMascara.UseVisualStyleBackColor = True
        '
        'BAñadirMascara
        '
        Me.BAñadirMascara.Enabled = False
        Me.BAñadirMascara.ForeColor = Color.Black
        Me.BAñadirMascara.Location = New Point(185, 348)
        Me.BAñadirMascara.Name = "BAñadirMascara"
        Me.BAñadirMascara.Size = New Size(74, 27)
        Me.BAñadirMascara.TabIndex = 4
        Me.BAñadirMascara.Text = "Nueva"
        Me.BAñadirMascara.UseVisualStyleBackColor = True
        '
        'Mascaras
        '
        Me.Mascaras.BackColor = Color.WhiteSmoke
        Me.Mascaras.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.Mascaras.FormattingEnabled = True
        Me.Mascaras.Location = New Point(117, 378)
        Me.Mascaras.Name = "Mascaras"
        Me.Mascaras.Size = New Size(217, 24)
        Me.Mascaras.TabIndex = 6
        '
        'LabelSinMascara
        '
        Me.LabelSinMascara.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.LabelSinMascara.ForeColor = Color.DimGray
        Me.LabelSinMascara.Location = New Point(115, 343)
        Me.LabelSinMascara.Name = "LabelSinMascara"
        Me.LabelSinMascara.Size = New Size(74, 18)
        Me.LabelSinMascara.TabIndex = 65
        Me.LabelSinMascara.Text = "Sin definir"
        Me.LabelSinMascara.TextAlign = ContentAlignment.BottomLeft
        '
        'BDerecha
        '
        Me.BDerecha.Enabled = False
        Me.BDerecha.Image = CType(resources.GetObject("BDerecha.Image"), Image)
        Me.BDerecha.Location = New Point(185, 510)
        Me.BDerecha.Name = "BDerecha"
        Me.BDerecha.Size = New Size(48, 27)
        Me.BDerecha.TabIndex = 16
        Me.BDerecha.UseVisualStyleBackColor = True
        '
        'BIzquierda
        '
        Me.BIzquierda.Enabled = False
        Me.BIzquierda.Image = CType(resources.GetObject("BIzquierda.Image"), Image)
        Me.BIzquierda.Location = New Point(138, 510)
        Me.BIzquierda.Name = "BIzquierda"
        Me.BIzquierda.Size = New Size(48, 27)
        Me.BIzquierda.TabIndex = 14
        Me.BIzquierda.UseVisualStyleBackColor = True
        '
        'BBajar
        '
        Me.BBajar.Enabled = False
        Me.BBajar.Image = CType(resources.GetObject("BBajar.Image"), Image)
        Me.BBajar.Location = New Point(162, 536)
        Me.BBajar.Name = "BBajar"
        Me.BBajar.Size = New Size(48, 27)
        Me.BBajar.TabIndex = 15
        Me.BBajar.UseVisualStyleBackColor = True
        '
        'BSubir
        '
        Me.BSubir.Enabled = False
        Me.BSubir.Image = CType(resources.GetObject("BSubir.Image"), Image)
        Me.BSubir.Location = New Point(162, 484)
        Me.BSubir.Name = "BSubir"
        Me.BSubir.Size = New Size(48, 27)
        Me.BSubir.TabIndex = 13
        Me.BSubir.UseVisualStyleBackColor = True
        '
        'BSensibilidadAutomatico
        '
        Me.BSensibilidadAutomatico.Enabled = False
        Me.BSensibilidadAutomatico.Location = New Point(449, 363)
        Me.BSensibilidadAutomatico.Maximum = 20
        Me.BSensibilidadAutomatico.Name = "BSensibilidadAutomatico"
        Me.BSensibilidadAutomatico.Orientation = Orientation.Vertical
        Me.BSensibilidadAutomatico.Size = New Size(45, 297)
        Me.BSensibilidadAutomatico.TabIndex = 23
        Me.BSensibilidadAutomatico.TickStyle = TickStyle.Both
        Me.BSensibilidadAutomatico.Value = 16
        '
        'BGananciaAzules
        '
        Me.BGananciaAzules.Enabled = False
        Me.BGananciaAzules.Location = New Point(949, 357)
        Me.BGananciaAzules.Maximum = 85
        Me.BGananciaAzules.Minimum = -85
        Me.BGananciaAzules.Name = "BGananciaAzules"
        Me.BGananciaAzules.Orientation = Orientation.Vertical
        Me.BGananciaAzules.Size = New Size(45, 292)
        Me.BGananciaAzules.TabIndex = 32
        Me.BGananciaAzules.TickStyle = TickStyle.Both
        '
        'BGananciaVerdes
        '
        Me.BGananciaVerdes.Enabled = False
        Me.BGananciaVerdes.Location = New Point(898, 357)
        Me.BGananciaVerdes.Maximum = 85
        Me.BGananciaVerdes.Minimum = -85
        Me.BGananciaVerdes.Name = "BGananciaVerdes"
        Me.BGananciaVerdes.Orientation = Orientation.Vertical
        Me.BGananciaVerdes.Size = New Size(45, 292)
        Me.BGananciaVerdes.TabIndex = 31
        Me.BGananciaVerdes.TickStyle = TickStyle.Both
        '
        'BGananciaRojos
        '
        Me.BGananciaRojos.Enabled = False
        Me.BGananciaRojos.Location = New Point(847, 357)
        Me.BGananciaRojos.Maximum = 85
        Me.BGananciaRojos.Minimum = -85
        Me.BGananciaRojos.Name = "BGananciaRojos"
        Me.BGananciaRojos.Orientation = Orientation.Vertical
        Me.BGananciaRojos.Size = New Size(45, 292)
        Me.BGananciaRojos.TabIndex = 30
        Me.BGananciaRojos.TickStyle = TickStyle.Both
        '
        'BUmbralNivelGrises
        '
        Me.BUmbralNivelGrises.BackColor = Color.DimGray
        Me.BUmbralNivelGrises.Enabled = False
        Me.BUmbralNivelGrises.Location = New Point(1063, 357)
        Me.BUmbralNivelGrises.Maximum = 125
        Me.BUmbralNivelGrises.Name = "BUmbralNivelGrises"
        Me.BUmbralNivelGrises.Orientation = Orientation.Vertical
        Me.BUmbralNivelGrises.Size = New Size(45, 292)
        Me.BUmbralNivelGrises.TabIndex = 34
        Me.BUmbralNivelGrises.TickStyle = TickStyle.Both
        '
        'BZeroBrillo
        '
        Me.BZeroBrillo.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroBrillo.ForeColor = Color.Black
        Me.BZeroBrillo.Location = New Point(646, 644)
        Me.BZeroBrillo.Name = "BZeroBrillo"
        Me.BZeroBrillo.Size = New Size(45, 20)
        Me.BZeroBrillo.TabIndex = 39
        Me.BZeroBrillo.Text = "> 0 <"
        Me.BZeroBrillo.UseVisualStyleBackColor = True
        '
        'BZeroContraste
        '
        Me.BZeroContraste.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroContraste.ForeColor = Color.Black
        Me.BZeroContraste.Location = New Point(697, 644)
        Me.BZeroContraste.Name = "BZeroContraste"
        Me.BZeroContraste.Size = New Size(45, 20)
        Me.BZeroContraste.TabIndex = 40
        Me.BZeroContraste.Text = "> 0 <"
        Me.BZeroContraste.UseVisualStyleBackColor = True
        '
        'BZeroColor
        '
        Me.BZeroColor.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroColor.ForeColor = Color.Black
        Me.BZeroColor.Location = New Point(748, 644)
        Me.BZeroColor.Name = "BZeroColor"
        Me.BZeroColor.Size = New Size(45, 20)
        Me.BZeroColor.TabIndex = 41
        Me.BZeroColor.Text = "> 0 <"
        Me.BZeroColor.UseVisualStyleBackColor = True
        '
        'BZeroMatiz
        '
        Me.BZeroMatiz.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroMatiz.ForeColor = Color.Black
        Me.BZeroMatiz.Location = New Point(796, 644)
        Me.BZeroMatiz.Name = "BZeroMatiz"
        Me.BZeroMatiz.Size = New Size(45, 20)
        Me.BZeroMatiz.TabIndex = 42
        Me.BZeroMatiz.Text = "> 0 <"
        Me.BZeroMatiz.UseVisualStyleBackColor = True
        '
        'BZeroRojos
        '
        Me.BZeroRojos.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroRojos.ForeColor = Color.Black
        Me.BZeroRojos.Location = New Point(847, 644)
        Me.BZeroRojos.Name = "BZeroRojos"
        Me.BZeroRojos.Size = New Size(45, 20)
        Me.BZeroRojos.TabIndex = 43
        Me.BZeroRojos.Text = "> 0 <"
        Me.BZeroRojos.UseVisualStyleBackColor = True
        '
        'BZeroVerdes
        '
        Me.BZeroVerdes.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroVerdes.ForeColor = Color.Black
        Me.BZeroVerdes.Location = New Point(898, 644)
        Me.BZeroVerdes.Name = "BZeroVerdes"
        Me.BZeroVerdes.Size = New Size(45, 20)
        Me.BZeroVerdes.TabIndex = 44
        Me.BZeroVerdes.Text = "> 0 <"
        Me.BZeroVerdes.UseVisualStyleBackColor = True
        '
        'BZeroAzules
        '
        Me.BZeroAzules.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroAzules.ForeColor = Color.Black
        Me.BZeroAzules.Location = New Point(949, 644)
        Me.BZeroAzules.Name = "BZeroAzules"
        Me.BZeroAzules.Size = New Size(45, 20)
        Me.BZeroAzules.TabIndex = 45
        Me.BZeroAzules.Text = "> 0 <"
        Me.BZeroAzules.UseVisualStyleBackColor = True
        '
        'LabelBrillo
        '
        Me.LabelBrillo.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelBrillo.Location = New Point(642, 341)
        Me.LabelBrillo.Name = "LabelBrillo"
        Me.LabelBrillo.Size = New Size(52, 23)
        Me.LabelBrillo.TabIndex = 91
        Me.LabelBrillo.Text = "Brillo"
        Me.LabelBrillo.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelContraste
        '
        Me.LabelContraste.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelContraste.Location = New Point(690, 341)
        Me.LabelContraste.Name = "LabelContraste"
        Me.LabelContraste.Size = New Size(55, 23)
        Me.LabelContraste.TabIndex = 92
        Me.LabelContraste.Text = "Contraste"
        Me.LabelContraste.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelColor
        '
        Me.LabelColor.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelColor.Location = New Point(738, 341)
        Me.LabelColor.Name = "LabelColor"
        Me.LabelColor.Size = New Size(61, 23)
        Me.LabelColor.TabIndex = 93
        Me.LabelColor.Text = "Color"
        Me.LabelColor.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelBordeMascara
        '
        Me.LabelBordeMascara.AutoSize = True
        Me.LabelBordeMascara.Location = New Point(115, 616)
        Me.LabelBordeMascara.Name = "LabelBordeMascara"
        Me.LabelBordeMascara.Size = New Size(104, 15)
        Me.LabelBordeMascara.TabIndex = 103
        Me.LabelBordeMascara.Text = "Borde de mascara:"
        '
        'BordeMascara
        '
        Me.BordeMascara.BackColor = Color.WhiteSmoke
        Me.BordeMascara.DropDownStyle = ComboBoxStyle.DropDownList
        Me.BordeMascara.Enabled = False
        Me.BordeMascara.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.BordeMascara.FormattingEnabled = True
        Me.BordeMascara.Items.AddRange(New Object() {"Ninguno", "Pixel ON", "Pixel OFF", "Pixel NOT"})
        Me.BordeMascara.Location = New Point(117, 632)
        Me.BordeMascara.Name = "BordeMascara"
        Me.BordeMascara.Size = New Size(279, 24)
        Me.BordeMascara.TabIndex = 21
        '
        'LabelRellenoMascara
        '
        Me.LabelRellenoMascara.AutoSize = True
        Me.LabelRellenoMascara.Location = New Point(115, 573)
        Me.LabelRellenoMascara.Name = "LabelRellenoMascara"
        Me.LabelRellenoMascara.Size = New Size(112, 15)
        Me.LabelRellenoMascara.TabIndex = 105
        Me.LabelRellenoMascara.Text = "Relleno de mascara:"
        '
        'RellenoMascara
        '
        Me.RellenoMascara.BackColor = Color.WhiteSmoke
        Me.RellenoMascara.DropDownStyle = ComboBoxStyle.DropDownList
        Me.RellenoMascara.Enabled = False
        Me.RellenoMascara.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.RellenoMascara.FormattingEnabled = True
        Me.RellenoMascara.Items.AddRange(New Object() {"Ninguno", "Umbral -> Pixel ON", "Umbral -> Pixel OFF", "Umbral -> Pixel NOT", "Solido -> Pixel ON", "Solido -> Pixel OFF", "Solido -> Pixel NOT"})
        Me.RellenoMascara.Location = New Point(117, 589)
        Me.RellenoMascara.Name = "RellenoMascara"
        Me.RellenoMascara.Size = New Size(279, 24)
        Me.RellenoMascara.TabIndex = 20
        '
        'LabelTamañoPincel
        '
        Me.LabelTamañoPincel.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelTamañoPincel.Location = New Point(402, 336)
        Me.LabelTamañoPincel.Name = "LabelTamañoPincel"
        Me.LabelTamañoPincel.Size = New Size(45, 30)
        Me.LabelTamañoPincel.TabIndex = 106
        Me.LabelTamañoPincel.Text = "Tamaño Pincel"
        Me.LabelTamañoPincel.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelSensibilidadAuto
        '
        Me.LabelSensibilidadAuto.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelSensibilidadAuto.Location = New Point(441, 337)
        Me.LabelSensibilidadAuto.Name = "LabelSensibilidadAuto"
        Me.LabelSensibilidadAuto.Size = New Size(63, 30)
        Me.LabelSensibilidadAuto.TabIndex = 107
        Me.LabelSensibilidadAuto.Text = "Sensibilidad Automático"
        Me.LabelSensibilidadAuto.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelMatiz
        '
        Me.LabelMatiz.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelMatiz.Location = New Point(795, 341)
        Me.LabelMatiz.Name = "LabelMatiz"
        Me.LabelMatiz.Size = New Size(45, 23)
        Me.LabelMatiz.TabIndex = 110
        Me.LabelMatiz.Text = "Matiz"
        Me.LabelMatiz.TextAlign = ContentAlignment.MiddleCenter
        '
        'BMatiz
        '
        Me.BMatiz.Enabled = False
        Me.BMatiz.Location = New Point(796, 357)
        Me.BMatiz.Maximum = 90
        Me.BMatiz.Minimum = -90
        Me.BMatiz.Name = "BMatiz"
        Me.BMatiz.Orientation = Orientation.Vertical
        Me.BMatiz.Size = New Size(45, 292)
        Me.BMatiz.TabIndex = 29
        Me.BMatiz.TickStyle = TickStyle.Both
        '
        'BUmbralAmplitudGrises
        '
        Me.BUmbralAmplitudGrises.BackColor = Color.DimGray
        Me.BUmbralAmplitudGrises.Enabled = False
        Me.BUmbralAmplitudGrises.Location = New Point(1007, 357)
        Me.BUmbralAmplitudGrises.Maximum = 150
        Me.BUmbralAmplitudGrises.Name = "BUmbralAmplitudGrises"
        Me.BUmbralAmplitudGrises.Orientation = Orientation.Vertical
        Me.BUmbralAmplitudGrises.Size = New Size(45, 292)
        Me.BUmbralAmplitudGrises.TabIndex = 33
        Me.BUmbralAmplitudGrises.TickStyle = TickStyle.Both
        '
        'LabelUmbralAmplitud
        '
        Me.LabelUmbralAmplitud.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelUmbralAmplitud.ForeColor = Color.LightGray
        Me.LabelUmbralAmplitud.Location = New Point(1002, 348)
        Me.LabelUmbralAmplitud.Name = "LabelUmbralAmplitud"
        Me.LabelUmbralAmplitud.Size = New Size(53, 13)
        Me.LabelUmbralAmplitud.TabIndex = 114
        Me.LabelUmbralAmplitud.Text = "Amplitud"
        Me.LabelUmbralAmplitud.TextAlign = ContentAlignment.BottomCenter
        '
        'LabelGanancia2
        '
        Me.LabelGanancia2.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelGanancia2.Location = New Point(892, 335)
        Me.LabelGanancia2.Name = "LabelGanancia2"
        Me.LabelGanancia2.Size = New Size(55, 13)
        Me.LabelGanancia2.TabIndex = 118
        Me.LabelGanancia2.Text = "Ganancia"
        Me.LabelGanancia2.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelGanancia1
        '
        Me.LabelGanancia1.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelGanancia1.Location = New Point(841, 335)
        Me.LabelGanancia1.Name = "LabelGanancia1"
        Me.LabelGanancia1.Size = New Size(55, 13)
        Me.LabelGanancia1.TabIndex = 119
        Me.LabelGanancia1.Text = "Ganancia"
        Me.LabelGanancia1.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelAzules
        '
        Me.LabelAzules.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelAzules.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Me.LabelAzules.Location = New Point(948, 348)
        Me.LabelAzules.Name = "LabelAzules"
        Me.LabelAzules.Size = New Size(45, 13)
        Me.LabelAzules.TabIndex = 122
        Me.LabelAzules.Text = "Azules"
        Me.LabelAzules.TextAlign = ContentAlignment.BottomCenter
        '
        'LabelVerdes
        '
        Me.LabelVerdes.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelVerdes.ForeColor = Color.FromArgb(CByte(0), CByte(192), CByte(0))
        Me.LabelVerdes.Location = New Point(898, 348)
        Me.LabelVerdes.Name = "LabelVerdes"
        Me.LabelVerdes.Size = New Size(45, 13)
        Me.LabelVerdes.TabIndex = 121
        Me.LabelVerdes.Text = "Verdes"
        Me.LabelVerdes.TextAlign = ContentAlignment.BottomCenter
        '
        'LabelRojos
        '
        Me.LabelRojos.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelRojos.ForeColor = Color.DarkRed
        Me.LabelRojos.Location = New Point(846, 348)
        Me.LabelRojos.Name = "LabelRojos"
        Me.LabelRojos.Size = New Size(45, 13)
        Me.LabelRojos.TabIndex = 120
        Me.LabelRojos.Text = "Rojos"
        Me.LabelRojos.TextAlign = ContentAlignment.BottomCenter
        '
        'LabelGanancia3
        '
        Me.LabelGanancia3.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelGanancia3.Location = New Point(943, 335)
        Me.LabelGanancia3.Name = "LabelGanancia3"
        Me.LabelGanancia3.Size = New Size(55, 13)
        Me.LabelGanancia3.TabIndex = 123
        Me.LabelGanancia3.Text = "Ganancia"
        Me.LabelGanancia3.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelUmbralBrillo
        '
        Me.LabelUmbralBrillo.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelUmbralBrillo.ForeColor = Color.Gold
        Me.LabelUmbralBrillo.Location = New Point(998, 333)
        Me.LabelUmbralBrillo.Name = "LabelUmbralBrillo"
        Me.LabelUmbralBrillo.Size = New Size(115, 13)
        Me.LabelUmbralBrillo.TabIndex = 124
        Me.LabelUmbralBrillo.Text = "__ Umbral Brillo __"
        Me.LabelUmbralBrillo.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelUmbralNivel
        '
        Me.LabelUmbralNivel.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelUmbralNivel.ForeColor = Color.LightGray
        Me.LabelUmbralNivel.Location = New Point(1062, 348)
        Me.LabelUmbralNivel.Name = "LabelUmbralNivel"
        Me.LabelUmbralNivel.Size = New Size(45, 13)
        Me.LabelUmbralNivel.TabIndex = 129
        Me.LabelUmbralNivel.Text = "Nivel"
        Me.LabelUmbralNivel.TextAlign = ContentAlignment.BottomCenter
        '
        'SuavizarPixelado
        '
        Me.SuavizarPixelado.Appearance = Appearance.Button
        Me.SuavizarPixelado.BackColor = Color.WhiteSmoke
        Me.SuavizarPixelado.Enabled = False
        Me.SuavizarPixelado.FlatAppearance.CheckedBackColor = Color.Gold
        Me.SuavizarPixelado.FlatStyle = FlatStyle.Flat
        Me.SuavizarPixelado.ForeColor = Color.Black
        Me.SuavizarPixelado.Location = New Point(15, 430)
        Me.SuavizarPixelado.Name = "SuavizarPixelado"
        Me.SuavizarPixelado.Size = New Size(88, 40)
        Me.SuavizarPixelado.TabIndex = 2
        Me.SuavizarPixelado.Text = "Suavizar Pixelado"
        Me.SuavizarPixelado.TextAlign = ContentAlignment.MiddleCenter
        Me.SuavizarPixelado.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New Point(639, 522)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New Size(262, 15)
        Me.Label6.TabIndex = 133
        Me.Label6.Text = "---------------------------------------------------"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'BAumentarGrosor
        '
        Me.BAumentarGrosor.Enabled = False
        Me.BAumentarGrosor.ForeColor = Color.Black
        Me.BAumentarGrosor.Location = New Point(256, 513)
        Me.BAumentarGrosor.Name = "BAumentarGrosor"
        Me.BAumentarGrosor.Size = New Size(140, 29)
        Me.BAumentarGrosor.TabIndex = 18
        Me.BAumentarGrosor.Text = "Aumentar Grosor"
        Me.BAumentarGrosor.UseVisualStyleBackColor = True
        '
        'BDisminuirGrosor
        '
        Me.BDisminuirGrosor.Enabled = False
        Me.BDisminuirGrosor.ForeColor = Color.Black
        Me.BDisminuirGrosor.Location = New Point(256, 544)
        Me.BDisminuirGrosor.Name = "BDisminuirGrosor"
        Me.BDisminuirGrosor.Size = New Size(140, 29)
        Me.BDisminuirGrosor.TabIndex = 19
        Me.BDisminuirGrosor.Text = "Disminuir Grosor"
        Me.BDisminuirGrosor.UseVisualStyleBackColor = True
        '
        'BInvertirMascara
        '
        Me.BInvertirMascara.Enabled = False
        Me.BInvertirMascara.ForeColor = Color.Black
        Me.BInvertirMascara.Location = New Point(256, 478)
        Me.BInvertirMascara.Name = "BInvertirMascara"
        Me.BInvertirMascara.Size = New Size(140, 29)
        Me.BInvertirMascara.TabIndex = 17
        Me.BInvertirMascara.Text = "Invertir"
        Me.BInvertirMascara.UseVisualStyleBackColor = True
        '
        'LabelEstirar
        '
        Me.LabelEstirar.AutoSize = True
        Me.LabelEstirar.Location = New Point(270, 45)
        Me.LabelEstirar.Name = "LabelEstirar"
        Me.LabelEstirar.Size = New Size(39, 15)
        Me.LabelEstirar.TabIndex = 139
        Me.LabelEstirar.Text = "Estirar"
        '
        'LabelTamañoY
        '
        Me.LabelTamañoY.BackColor = Color.Black
        Me.LabelTamañoY.ForeColor = Color.White
        Me.LabelTamañoY.Location = New Point(636, 50)
        Me.LabelTamañoY.Name = "LabelTamañoY"
        Me.LabelTamañoY.Size = New Size(30, 13)
        Me.LabelTamañoY.TabIndex = 141
        Me.LabelTamañoY.Text = "0"
        Me.LabelTamañoY.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelTamañoX
        '
        Me.LabelTamañoX.BackColor = Color.Black
        Me.LabelTamañoX.ForeColor = Color.White
        Me.LabelTamañoX.Location = New Point(648, 31)
        Me.LabelTamañoX.Name = "LabelTamañoX"
        Me.LabelTamañoX.Size = New Size(30, 13)
        Me.LabelTamañoX.TabIndex = 140
        Me.LabelTamañoX.Text = "0"
        Me.LabelTamañoX.TextAlign = ContentAlignment.MiddleCenter
        '
        'LabelTamaño
        '
        Me.LabelTamaño.AutoSize = True
        Me.LabelTamaño.Location = New Point(902, 45)
        Me.LabelTamaño.Name = "LabelTamaño"
        Me.LabelTamaño.Size = New Size(50, 15)
        Me.LabelTamaño.TabIndex = 142
        Me.LabelTamaño.Text = "Tamaño"
        '
        'BAutoUmbral
        '
        Me.BAutoUmbral.Enabled = False
        Me.BAutoUmbral.Font = New Font("Arial", 6.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BAutoUmbral.ForeColor = Color.Black
        Me.BAutoUmbral.Location = New Point(1007, 644)
        Me.BAutoUmbral.Name = "BAutoUmbral"
        Me.BAutoUmbral.Size = New Size(100, 20)
        Me.BAutoUmbral.TabIndex = 46
        Me.BAutoUmbral.Text = "AUTO"
        Me.BAutoUmbral.UseVisualStyleBackColor = True
        '
        'BCogerMuestra2
        '
        Me.BCogerMuestra2.Enabled = False
        Me.BCogerMuestra2.Font = New Font("Arial", 6.0!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.BCogerMuestra2.ForeColor = Color.Black
        Me.BCogerMuestra2.Location = New Point(492, 644)
        Me.BCogerMuestra2.Name = "BCogerMuestra2"
        Me.BCogerMuestra2.Size = New Size(52, 20)
        Me.BCogerMuestra2.TabIndex = 37
        Me.BCogerMuestra2.Text = "COLOR"
        Me.BCogerMuestra2.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 200
        '
        'Timer3
        '
        Me.Timer3.Interval = 500
        '
        'LabelMascara
        '
        Me.LabelMascara.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.LabelMascara.Location = New Point(115, 359)
        Me.LabelMascara.Name = "LabelMascara"
        Me.LabelMascara.Size = New Size(64, 14)
        Me.LabelMascara.TabIndex = 148
        Me.LabelMascara.Text = "Mascara:"
        Me.LabelMascara.TextAlign = ContentAlignment.BottomLeft
        '
        'BDelante
        '
        Me.BDelante.Enabled = False
        Me.BDelante.ForeColor = Color.Black
        Me.BDelante.Location = New Point(338, 377)
        Me.BDelante.Name = "BDelante"
        Me.BDelante.Size = New Size(58, 27)
        Me.BDelante.TabIndex = 8
        Me.BDelante.Text = "Delante"
        Me.BDelante.UseVisualStyleBackColor = True
        '
        'BDetras
        '
        Me.BDetras.Enabled = False
        Me.BDetras.ForeColor = Color.Black
        Me.BDetras.Location = New Point(338, 348)
        Me.BDetras.Name = "BDetras"
        Me.BDetras.Size = New Size(58, 27)
        Me.BDetras.TabIndex = 7
        Me.BDetras.Text = "Detras"
        Me.BDetras.UseVisualStyleBackColor = True
        '
        'SeleccionColor
        '
        Me.SeleccionColor.FullOpen = True
        '
        'BSensibilidadMuestra
        '
        Me.BSensibilidadMuestra.Enabled = False
        Me.BSensibilidadMuestra.Location = New Point(497, 363)
        Me.BSensibilidadMuestra.Maximum = 100
        Me.BSensibilidadMuestra.Name = "BSensibilidadMuestra"
        Me.BSensibilidadMuestra.Orientation = Orientation.Vertical
        Me.BSensibilidadMuestra.Size = New Size(45, 286)
        Me.BSensibilidadMuestra.TabIndex = 24
        Me.BSensibilidadMuestra.TickStyle = TickStyle.Both
        Me.BSensibilidadMuestra.Value = 70
        '
        'LabelMascaraColor
        '
        Me.LabelMascaraColor.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelMascaraColor.Location = New Point(497, 337)
        Me.LabelMascaraColor.Name = "LabelMascaraColor"
        Me.LabelMascaraColor.Size = New Size(50, 30)
        Me.LabelMascaraColor.TabIndex = 147
        Me.LabelMascaraColor.Text = "Mascara Color"
        Me.LabelMascaraColor.TextAlign = ContentAlignment.MiddleCenter
        '
        'BUmbralBorde
        '
        Me.BUmbralBorde.BackColor = Color.DimGray
        Me.BUmbralBorde.Enabled = False
        Me.BUmbralBorde.Location = New Point(1121, 357)
        Me.BUmbralBorde.Maximum = 100
        Me.BUmbralBorde.Name = "BUmbralBorde"
        Me.BUmbralBorde.Orientation = Orientation.Vertical
        Me.BUmbralBorde.Size = New Size(45, 292)
        Me.BUmbralBorde.TabIndex = 152
        Me.BUmbralBorde.TickStyle = TickStyle.Both
        '
        'LabelUmbralSensibilidad
        '
        Me.LabelUmbralSensibilidad.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelUmbralSensibilidad.ForeColor = Color.LightGray
        Me.LabelUmbralSensibilidad.Location = New Point(1107, 348)
        Me.LabelUmbralSensibilidad.Name = "LabelUmbralSensibilidad"
        Me.LabelUmbralSensibilidad.Size = New Size(70, 13)
        Me.LabelUmbralSensibilidad.TabIndex = 153
        Me.LabelUmbralSensibilidad.Text = "Sensibilidad"
        Me.LabelUmbralSensibilidad.TextAlign = ContentAlignment.BottomCenter
        '
        'LabelUmbralBorde
        '
        Me.LabelUmbralBorde.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.LabelUmbralBorde.ForeColor = Color.Gold
        Me.LabelUmbralBorde.Location = New Point(1106, 333)
        Me.LabelUmbralBorde.Name = "LabelUmbralBorde"
        Me.LabelUmbralBorde.Size = New Size(70, 13)
        Me.LabelUmbralBorde.TabIndex = 154
        Me.LabelUmbralBorde.Text = "Umbral Borde"
        Me.LabelUmbralBorde.TextAlign = ContentAlignment.MiddleCenter
        '
        'LineOne
        '
        Me.LineOne.Appearance = Appearance.Button
        Me.LineOne.BackColor = Color.WhiteSmoke
        Me.LineOne.Enabled = False
        Me.LineOne.FlatAppearance.CheckedBackColor = Color.Gold
        Me.LineOne.FlatStyle = FlatStyle.Flat
        Me.LineOne.Font = New Font("Arial", 9.0!, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))
        Me.LineOne.ForeColor = Color.Black
        Me.LineOne.Location = New Point(1113, 644)
        Me.LineOne.Name = "LineOne"
        Me.LineOne.Size = New Size(60, 20)
        Me.LineOne.TabIndex = 157
        Me.LineOne.Text = "Line One"
        Me.LineOne.TextAlign = ContentAlignment.MiddleCenter
        Me.LineOne.UseVisualStyleBackColor = False
        '
        'BEditarResultado
        '
        Me.BEditarResultado.ForeColor = Color.Black
        Me.BEditarResultado.Location = New Point(15, 503)
        Me.BEditarResultado.Name = "BEditarResultado"
        Me.BEditarResultado.Size = New Size(88, 40)
        Me.BEditarResultado.TabIndex = 158
        Me.BEditarResultado.Text = "EDITAR Resultado"
        Me.BEditarResultado.UseVisualStyleBackColor = True
        '
        'BGenerarCodigo
        '
        Me.BGenerarCodigo.ForeColor = Color.Black
        Me.BGenerarCodigo.Location = New Point(15, 616)
        Me.BGenerarCodigo.Name = "BGenerarCodigo"
        Me.BGenerarCodigo.Size = New Size(88, 40)
        Me.BGenerarCodigo.TabIndex = 160
        Me.BGenerarCodigo.Text = "GENERAR CODIGO"
        Me.BGenerarCodigo.UseVisualStyleBackColor = True
        '
        'BDesbloquearResultado
        '
        Me.BDesbloquearResultado.BackColor = Color.WhiteSmoke
        Me.BDesbloquearResultado.FlatStyle = FlatStyle.Flat
        Me.BDesbloquearResultado.ForeColor = Color.Black
        Me.BDesbloquearResultado.Location = New Point(15, 548)
        Me.BDesbloquearResultado.Name = "BDesbloquearResultado"
        Me.BDesbloquearResultado.Size = New Size(88, 40)
        Me.BDesbloquearResultado.TabIndex = 161
        Me.BDesbloquearResultado.TabStop = False
        Me.BDesbloquearResultado.Text = "Desbloquear Resultado"
        Me.BDesbloquearResultado.UseVisualStyleBackColor = False
        '
        'BZeroRotacion
        '
        Me.BZeroRotacion.Font = New Font("Microsoft Sans Serif", 5.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.BZeroRotacion.ForeColor = Color.Black
        Me.BZeroRotacion.Location = New Point(591, 644)
        Me.BZeroRotacion.Name = "BZeroRotacion"
        Me.BZeroRotacion.Size = New Size(45, 20)
        Me.BZeroRotacion.TabIndex = 165
        Me.BZeroRotacion.Text = "> 0 <"
        Me.BZeroRotacion.UseVisualStyleBackColor = True
        '
        'LabelRotar
        '
        Me.LabelRotar.BackColor = Color.Black
        Me.LabelRotar.ForeColor = Color.White
        Me.LabelRotar.Location = New Point(592, 40)
        Me.LabelRotar.Name = "LabelRotar"
        Me.LabelRotar.Size = New Size(40, 13)
        Me.LabelRotar.TabIndex = 162
        Me.LabelRotar.Text = "0"
        Me.LabelRotar.TextAlign = ContentAlignment.MiddleCenter
        '
        'BRotar
        '
        Me.BRotar.Enabled = False
        Me.BRotar.Location = New Point(591, 49)
        Me.BRotar.Maximum = 180
        Me.BRotar.Minimum = -180
        Me.BRotar.Name = "BRotar"
        Me.BRotar.Orientation = Orientation.Vertical
        Me.BRotar.Size = New Size(45, 600)
        Me.BRotar.TabIndex = 164
        Me.BRotar.TickStyle = TickStyle.Both
        '
        'LabelROTACION
        '
        Me.LabelROTACION.Location = New Point(586, 26)
        Me.LabelROTACION.Name = "LabelROTACION"
        Me.LabelROTACION.Size = New Size(53, 13)
        Me.LabelROTACION.TabIndex = 163
        Me.LabelROTACION.Text = "ROTAR"
        Me.LabelROTACION.TextAlign = ContentAlignment.MiddleCenter
        '
        'SaveFile
        '
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'Timer4
        '
        Me.Timer4.Interval = 40
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New Point(789, 496)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New Size(162, 15)
        Me.Label4.TabIndex = 132
        Me.Label4.Text = "-------------------------------"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New Point(1084, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New Size(62, 15)
        Me.Label2.TabIndex = 166
        Me.Label2.Text = "-----------"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New Point(970, 496)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New Size(62, 15)
        Me.Label3.TabIndex = 167
        Me.Label3.Text = "-----------"
        '
        'Principal
        '
        Me.AutoScaleDimensions = New SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = AutoScaleMode.Dpi
        Me.BackColor = Color.DimGray
        Me.ClientSize = New Size(1184, 671)
        Me.Controls.Add(Me.LabelContraste)
        Me.Controls.Add(Me.LabelMascaraColor)
        Me.Controls.Add(Me.LabelSensibilidadAuto)
        Me.Controls.Add(Me.BZeroRotacion)
        Me.Controls.Add(Me.LabelRotar)
        Me.Controls.Add(Me.BRotar)
        Me.Controls.Add(Me.LabelROTACION)
        Me.Controls.Add(Me.BDesbloquearResultado)
        Me.Controls.Add(Me.BGenerarCodigo)
        Me.Controls.Add(Me.BEditarResultado)
        Me.Controls.Add(Me.LineOne)
        Me.Controls.Add(Me.LabelUmbralBorde)
        Me.Controls.Add(Me.LabelUmbralSensibilidad)
        Me.Controls.Add(Me.BUmbralBorde)
        Me.Controls.Add(Me.BDetras)
        Me.Controls.Add(Me.BDelante)
        Me.Controls.Add(Me.BAñadirMascara)
        Me.Controls.Add(Me.Mascaras)
        Me.Controls.Add(Me.LabelMascara)
        Me.Controls.Add(Me.BZeroAmpliacion)
        Me.Controls.Add(Me.LabelZoom)
        Me.Controls.Add(Me.BAmpliacion)
        Me.Controls.Add(Me.BCogerMuestra2)
        Me.Controls.Add(Me.BSensibilidadMuestra)
        Me.Controls.Add(Me.BAutoUmbral)
        Me.Controls.Add(Me.LabelTamaño)
        Me.Controls.Add(Me.LabelTamañoY)
        Me.Controls.Add(Me.LabelTamañoX)
        Me.Controls.Add(Me.LabelEstirar)
        Me.Controls.Add(Me.BInvertirMascara)
        Me.Controls.Add(Me.BDisminuirGrosor)
        Me.Controls.Add(Me.BAumentarGrosor)
        Me.Controls.Add(Me.SuavizarPixelado)
        Me.Controls.Add(Me.LabelUmbralNivel)
        Me.Controls.Add(Me.LabelUmbralBrillo)
        Me.Controls.Add(Me.LabelGanancia3)
        Me.Controls.Add(Me.LabelAzules)
        Me.Controls.Add(Me.LabelVerdes)
        Me.Controls.Add(Me.LabelRojos)
        Me.Controls.Add(Me.LabelGanancia1)
        Me.Controls.Add(Me.LabelGanancia2)
        Me.Controls.Add(Me.LabelUmbralAmplitud)
        Me.Controls.Add(Me.BZeroMatiz)
        Me.Controls.Add(Me.BUmbralAmplitudGrises)
        Me.Controls.Add(Me.LabelMatiz)
        Me.Controls.Add(Me.BMatiz)
        Me.Controls.Add(Me.LabelRellenoMascara)
        Me.Controls.Add(Me.RellenoMascara)
        Me.Controls.Add(Me.LabelBordeMascara)
        Me.Controls.Add(Me.BordeMascara)
        Me.Controls.Add(Me.LabelColor)
        Me.Controls.Add(Me.LabelBrillo)
        Me.Controls.Add(Me.BZeroAzules)
        Me.Controls.Add(Me.BZeroVerdes)
        Me.Controls.Add(Me.BZeroRojos)
        Me.Controls.Add(Me.BZeroColor)
        Me.Controls.Add(Me.BZeroContraste)
        Me.Controls.Add(Me.BZeroBrillo)
        Me.Controls.Add(Me.BUmbralNivelGrises)
        Me.Controls.Add(Me.BGananciaAzules)
        Me.Controls.Add(Me.BGananciaVerdes)
        Me.Controls.Add(Me.BGananciaRojos)
        Me.Controls.Add(Me.BSensibilidadAutomatico)
        Me.Controls.Add(Me.BDerecha)
        Me.Controls.Add(Me.BIzquierda)
        Me.Controls.Add(Me.BBajar)
        Me.Controls.Add(Me.BSubir)
        Me.Controls.Add(Me.LabelSinMascara)
        Me.Controls.Add(Me.BEliminarMascara)
        Me.Controls.Add(Me.OMascaraAutomaticaRestar)
        Me.Controls.Add(Me.OMascaraAutomaticaSumar)
        Me.Controls.Add(Me.OMascaraManualRestar)
        Me.Controls.Add(Me.OMascaraManualSumar)
        Me.Controls.Add(Me.BTamañoPincel)
        Me.Controls.Add(Me.BColor)
        Me.Controls.Add(Me.BContraste)
        Me.Controls.Add(Me.BCargar)
        Me.Controls.Add(Me.BAlinear)
        Me.Controls.Add(Me.LabelEstirarY)
        Me.Controls.Add(Me.LabelEstirarX)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BBrillo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.BEstirarX)
        Me.Controls.Add(Me.BEstirarY)
        Me.Controls.Add(Me.BTamañoY)
        Me.Controls.Add(Me.BTamañoX)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelTamañoPincel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.ForeColor = Color.LightGray
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Principal"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "K2ImangeLCD - Imagenes para LCDs con MSP430"
        CType(Me.BAmpliacion, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEstirarX, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BBrillo, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEstirarY, ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.BTamañoY, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BTamañoX, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BContraste, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BColor, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BTamañoPincel, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSensibilidadAutomatico, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGananciaAzules, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGananciaVerdes, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGananciaRojos, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUmbralNivelGrises, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BMatiz, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUmbralAmplitudGrises, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSensibilidadMuestra, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUmbralBorde, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BRotar, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
