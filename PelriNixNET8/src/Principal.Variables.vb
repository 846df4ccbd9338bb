Imports ZaldaRix
Imports ZaldaRix.Controles
Imports ZaldaRix.K2Drawing

Partial Public Class Principal
    Inherits System.Windows.Forms.Form

    Dim Bloquea As Boolean = True
    Dim Cuadro1 As New Rectangle(56, 73, 480, 256)
    Dim Cuadro2 As New Rectangle(686, 73, 480, 256)
    ''' <summary>
    ''' Sized from Cuadro2, so the preview stays 480x256 like the maps.
    ''' </summary>
    Dim Muestra As New Bitmap(Cuadro2.Width, Cuadro2.Height)
    Dim MapaOrigen As New ImagenARGB(480, 256)
    Dim Mapa As New ImagenARGB(480, 256)
    Dim Mascara(15) As K2Drawing.Mascara
    Dim Mover As Boolean = False
    Dim EstiramientoX As Single = 1
    Dim EstiramientoY As Single = 1
    Dim MostrarPincel As Boolean = False
    Dim ControlesMascara(15, 22) As Short
    Dim WithEvents FormatoTexto As New EdicionTexto
    Dim Textos(15) As EstructuraTexto
    Dim MascaraTextos(15) As K2Drawing.Mascara
    Dim ColorLCDPositivo As Color = Color.Black
    Dim ColorLCDNegativo As Color = Color.White
    Dim ColorLCDPersonalizadoPositivo As Color = Color.Black
    Dim ColorLCDPersonalizadoNegativo As Color = Color.White
    ''' <summary>
    ''' VB upper bounds are inclusive, so this holds 481 entries, one more than the 480-pixel width.
    ''' </summary>
    Dim BordeVertical(480) As Integer
    Dim NumeroDeshacer(15) As Integer
    Dim MascaraDeshacer(15, 20) As K2Drawing.Mascara
    ''' <summary>
    ''' The undo copies use the same 23 control values per mask as ControlesMascara, with 21 steps
    ''' for each of the 16 masks, alongside MascaraDeshacer.
    ''' </summary>
    Dim ControlesMascaraDeshacer(15, 20, 22) As Short
    Dim Resultado As New K2Drawing.Mascara(480, 256)
    Dim WithEvents EdicionResultado As New FormularioResultado
    Dim WithEvents OpcionesCodigo As New CrearCodigo
    Dim CambiosEnProyecto As Boolean = False
    Dim Mensajes(10) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally runs MyBase.Dispose even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms

End Class
