Partial Class Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuSalir As ToolStripMenuItem
    Friend WithEvents MenuOpciones As ToolStripMenuItem
    Friend WithEvents ColorLCDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LCDBlancoNegro As ToolStripMenuItem
    Friend WithEvents LCDAzulBlanco As ToolStripMenuItem
    Friend WithEvents LCDVerdeNegro As ToolStripMenuItem
    Friend WithEvents LCDVerdeLimaNegro As ToolStripMenuItem
    Friend WithEvents MenuSuavizarPixelado As ToolStripMenuItem
    Friend WithEvents InterpolacionBicubica As ToolStripMenuItem
    Friend WithEvents InterpolacionBilinear As ToolStripMenuItem
    Friend WithEvents InterpolacionBicubicaAlta As ToolStripMenuItem
    Friend WithEvents InterpolacionBilinearAlta As ToolStripMenuItem
    Friend WithEvents LCDAmarilloNegro As ToolStripMenuItem
    Friend WithEvents LCDNaranjaNegro As ToolStripMenuItem
    Friend WithEvents LCDPersonalizado As ToolStripMenuItem
    Friend WithEvents LCDPersonalizarPositivo As ToolStripMenuItem
    Friend WithEvents LCDPersonalizarNegativo As ToolStripMenuItem
    Friend WithEvents SeleccionColor As ColorDialog
    Friend WithEvents BSensibilidadMuestra As TrackBar
    Friend WithEvents LabelMascaraColor As Label
    Friend WithEvents BUmbralBorde As TrackBar
    Friend WithEvents LabelUmbralSensibilidad As Label
    Friend WithEvents LabelUmbralBorde As Label
    Friend WithEvents LineOne As CheckBox
    Friend WithEvents BEditarResultado As Button
    Friend WithEvents BGenerarCodigo As Button
    Friend WithEvents BDesbloquearResultado As Button
    Friend WithEvents BZeroRotacion As Button
    Friend WithEvents LabelRotar As Label
    Friend WithEvents BRotar As TrackBar
    Friend WithEvents LabelROTACION As Label
    Friend WithEvents MenuIdioma As ToolStripMenuItem
    Friend WithEvents MenuAcercaDe As ToolStripMenuItem
    Friend WithEvents MenuAgregarMascaraResultadoProyecto As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MenuGuardarTXT As ToolStripMenuItem
    Friend WithEvents SaveFile As SaveFileDialog
    Friend WithEvents OpenFile As OpenFileDialog
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents MenuImportarImagen As ToolStripMenuItem
    Friend WithEvents MenuEspañol As ToolStripMenuItem
    Friend WithEvents MenuIngles As ToolStripMenuItem
    Friend WithEvents Label4 As Label
End Class
