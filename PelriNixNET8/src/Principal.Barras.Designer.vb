Partial Class Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents BAmpliacion As TrackBar
    Friend WithEvents BEstirarX As TrackBar
    Friend WithEvents BBrillo As TrackBar
    Friend WithEvents LabelZoom As Label
    Friend WithEvents BEstirarY As TrackBar
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents BTamañoY As TrackBar
    Friend WithEvents BTamañoX As TrackBar
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelEstirarX As Label
    Friend WithEvents LabelEstirarY As Label
    Friend WithEvents BAlinear As Button
    Friend WithEvents BCargar As Button
    Friend WithEvents FicheroImagen As OpenFileDialog
    Friend WithEvents BZeroAmpliacion As Button
    Friend WithEvents BContraste As TrackBar
    Friend WithEvents BColor As TrackBar
    Friend WithEvents BTamañoPincel As TrackBar
    Friend WithEvents OMascaraManualSumar As RadioButton
    Friend WithEvents OMascaraManualRestar As RadioButton
    Friend WithEvents OMascaraAutomaticaSumar As RadioButton
    Friend WithEvents OMascaraAutomaticaRestar As RadioButton
    Friend WithEvents BEliminarMascara As Button
    Friend WithEvents BAñadirMascara As Button
    Friend WithEvents Mascaras As ComboBox
    Friend WithEvents LabelSinMascara As Label
    Friend WithEvents BDerecha As Button
    Friend WithEvents BIzquierda As Button
    Friend WithEvents BBajar As Button
    Friend WithEvents BSubir As Button
    Friend WithEvents BSensibilidadAutomatico As TrackBar
    Friend WithEvents BGananciaAzules As TrackBar
    Friend WithEvents BGananciaVerdes As TrackBar
    Friend WithEvents BGananciaRojos As TrackBar
End Class
