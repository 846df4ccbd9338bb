<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Principal
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Bitmap holds GDI+ resources. When one of these fields is replaced, the old image stays
    ''' allocated until it is disposed or finalized.
    ''' </summary>
    Private ImagenOrigen As Bitmap
    Private ImagenOrigenAmpliado As Bitmap
    Private PosicionX, PosicionY As Integer 'Posicion en la que se está mostrando la imagen
    Private TamañoX, TamañoY As Single 'Tamaño en la que se está mostrando la imagen, proporcionando zoom realtivo
    Private PosicionInicialRaton As Point 'Controla el movimiento de la imagen
    Private TamañoOriginal1X, TamañoOriginal1Y As Integer
    Private TamañoOriginalAmpliadoX, TamañoOriginalAmpliadoY As Integer
    Private Ampliacion As Single
    Private AmpliacionMaxima As Single 'Estima el máximo tamaño en el que se pude crear el proyecto
    Private MostrarMuestra As Boolean
    Private CrearMascara As Boolean
    Private MascaraSeleccionada As Integer
    Private MascarasActivas As Boolean
    Private PosicionPincel As Point
    Private CogerMuestraMascara As Boolean 'Toma el color de la muestra para determinar el area de la máscara.
    Private MuestraRecogidaMascara As ZaldaRix.K2Drawing.ColorARGB
    Private QuitarPincelMuestra As Boolean
    Private UltimoMovimientoMascara As ZaldaRix.K2Drawing.Movimientos
    Private BloqueaGuardarControles, BloqueaSeleccionMascara As Boolean
    Private IntermitenciaLabelMascara As Boolean
    Private NuevoTexto, EditarTexto, MoverTexto As Boolean
    ''' <summary>
    ''' Byte holds only 0 to 255. With Visual Basic's default overflow checking, adding past 255 to
    ''' TextoSeleccionado or TotalTextos throws OverflowException instead of wrapping to 0.
    ''' </summary>
    Private TextoSeleccionado As Byte
    Private TotalTextos As Byte
    Private PosicionTemporalTexto As Point
    Private BordeHorizontal As Integer
    Private LX, LY As Integer
    Private ResultadoBloqueado As Boolean
    Private ResultadoProcesado As Bitmap
    Private MinX, MinY As Single
    Private RutaProyecto As String
    Private Llamada As String
    ''' <summary>
    ''' Friend makes IdiomaAPP readable and writable from any other type in this assembly, not only
    ''' from this form.
    ''' </summary>
    Friend IdiomaAPP As EIdioma
End Class
