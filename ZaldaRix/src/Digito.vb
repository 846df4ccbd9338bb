' A user control that shows one seven-segment digit and draws each segment pixel by pixel into a
' prebuilt bitmap. Load fills the table D with the lit segments for each of its twelve entries,
' then CreaDigitos renders every entry once, at the current width and height, into ImagenDigito.
' Paint only copies the bitmap that Valor selects, so changing Value is cheap. Any change of
' style, colour, thickness, spacing or size rebuilds all twelve images and then repaints.
' BloqueaCrearDigito keeps CreaDigitos idle until Load has filled the table.
Imports K2Drawing

Public Class Digito
    ''' <summary>
    ''' Lit flags for one entry, as the drawing code reads them: A1, A2 and A3 are the top, middle
    ''' and bottom horizontals, L1 and L2 the right upper and lower verticals, L3 and L4 the left
    ''' upper and lower verticals.
    ''' </summary>
    Public Structure Di
        Public A1 As Boolean
        Public A2 As Boolean
        Public A3 As Boolean
        Public L1 As Boolean            ' Lateral Dcha. Arriba
        Public L2 As Boolean
        Public L3 As Boolean
        Public L4 As Boolean            ' Lateral Izqda. Abajo
    End Structure
    ''' <summary>
    ''' Clasico gives each segment pointed ends that taper toward both tips; Moderno gives each
    ''' segment slanted ends, a trapezoid narrowing toward the inside of the digit.
    ''' </summary>
    Public Enum Tipo
        Clasico
        Moderno
    End Enum

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' While True, CreaDigitos returns at once, so property setters or resizes that run before Load
    ''' has filled D build no images.
    ''' </summary>
    Private BloqueaCrearDigito As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

#End Region
    ''''''' Declaraci/'o/'n para el valor del Display del D/'a/'gito
    Private Valor As Integer = 8
    ''''''''' Declaraci/'o/'n para el color del display
    Private ColorDigito As ColorARGB = New ColorARGB(Color.Cyan)
    Private ColorDigitoOff As ColorARGB = New ColorARGB(0, 0, 50, 50)
    ''' <summary>
    ''' Segment thickness in pixels; it sets the number of columns or rows drawn per segment.
    ''' </summary>
    Private Grosor As Integer = 6
    ''' <summary>
    ''' Pixels trimmed from both ends of every segment, which widens the gaps between neighbouring
    ''' segments.
    ''' </summary>
    Private Espaciado As Integer = 0
    ''' <summary>
    ''' Indices 0 to 9 are the digits, 10 is blank and 11 is a lone middle bar; Value maps -1 and -2
    ''' onto those last two.
    ''' </summary>
    Dim D(11) As Di
    Private Refresca As Boolean
    Dim TipoDigito As Tipo
    ''' <summary>
    ''' One bitmap per entry of D, each exactly the control's size, drawn at 0,0 by Paint.
    ''' </summary>
    Dim ImagenDigito(11) As Image
    Private Sub Digito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        D(0).A1 = True : D(0).A3 = True : D(0).L1 = True : D(0).L2 = True : D(0).L3 = True : D(0).L4 = True
        D(1).L1 = True : D(1).L2 = True
        D(2).A1 = True : D(2).A2 = True : D(2).A3 = True : D(2).L1 = True : D(2).L4 = True
        D(3).A1 = True : D(3).A2 = True : D(3).A3 = True : D(3).L1 = True : D(3).L2 = True
        D(4).A2 = True : D(4).L1 = True : D(4).L2 = True : D(4).L3 = True
        D(5).A1 = True : D(5).A2 = True : D(5).A3 = True : D(5).L2 = True : D(5).L3 = True
        D(6).A1 = True : D(6).A2 = True : D(6).A3 = True : D(6).L2 = True : D(6).L3 = True : D(6).L4 = True
        D(7).A1 = True : D(7).L1 = True : D(7).L2 = True
        D(8).A1 = True : D(8).A2 = True : D(8).A3 = True : D(8).L1 = True : D(8).L2 = True : D(8).L3 = True : D(8).L4 = True
        D(9).A1 = True : D(9).A2 = True : D(9).A3 = True : D(9).L1 = True : D(9).L2 = True : D(9).L3 = True
        ' Entry 10 has every segment off, so only the off colour is drawn.
        D(10).A1 = False : D(10).A2 = False : D(10).A3 = False : D(10).L1 = False : D(10).L2 = False : D(10).L3 = False
        ' Entry 11 lights only the middle bar, shown for Value -2.
        D(11).A1 = False : D(11).A2 = True : D(11).A3 = False : D(11).L1 = False : D(11).L2 = False : D(11).L3 = False
        ' The guard can only drop after D is complete, because CreaDigitos reads D for every
        ' entry.
        BloqueaCrearDigito = False
        Call CreaDigitos()
    End Sub

    Public Property _Estilo() As Tipo
        Get

            Return TipoDigito
        End Get
        Set(ByVal Value As Tipo)
            TipoDigito = Value
            ' The two styles draw different shapes, so all twelve images are rebuilt before the
            ' repaint.
            Call CreaDigitos()
            Me.Refresh()
        End Set
    End Property

    ''''''''''''''' Declaraci/'o/'n de la propiedad para el valor del display
    Public Property Value() As Integer
        Get
            Return Valor
        End Get
        Set(ByVal Value As Integer)
            ' Compared with the raw input before clamping, so setting -1 while Valor is already 10
            ' still counts as a change and repaints.
            If Valor <> Value Then
                Refresca = True
            Else
                Refresca = False
            End If
            Valor = Value
            ''''' En Value debe entrar un n/'u/'mero comprendido entre 0 y 11, si sobrepasa el l/'i/'mite lo dejamos en el l/'i/'mite marcado.
            If Valor > 11 Then Valor = 11
            If Valor < -2 Then Valor = -2
            If Valor = -1 Then Valor = 10
            If Valor = -2 Then Valor = 11
            If Refresca Then
                Me.Refresh()
            End If
        End Set
    End Property
    Public Property _SegmentoColor() As Color
        Get
            ' Built from R, G and B only, so the returned colour is always opaque whatever alpha
            ' was stored.
            Return System.Drawing.Color.FromArgb(ColorDigito.R, ColorDigito.G, ColorDigito.B)
        End Get
        Set(ByVal Value As Color)
            ColorDigito = New ColorARGB(Value)
            Call CreaDigitos()
            Me.Refresh()
        End Set
    End Property
    Public Property _SegmentoColorOFF() As Color
        Get
            Return System.Drawing.Color.FromArgb(ColorDigitoOff.R, ColorDigitoOff.G, ColorDigitoOff.B)
        End Get
        Set(ByVal Value As Color)
            ColorDigitoOff = New ColorARGB(Value)
            Call CreaDigitos()
            Me.Refresh()
        End Set
    End Property
    Public Property _SegmentoGrosor() As Integer
        Get
            Return Grosor
        End Get
        Set(ByVal Value As Integer)
            Grosor = Value
            Call CreaDigitos()
            Me.Refresh()
        End Set
    End Property

    Public Property _SegmentoEspaciado() As Integer
        Get
            Return Espaciado
        End Get
        Set(ByVal Value As Integer)
            Espaciado = Value
            Call CreaDigitos()
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Drawing is only a copy of the cached bitmap for Valor, so it relies on CreaDigitos having
    ''' filled ImagenDigito at the current size.
    ''' </summary>
    Private Sub Digito_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ''''' En paint lo que hacemos es activar debidamente las diferentes zonas del display para dar la apariencia
        e.Graphics.DrawImage(ImagenDigito(Valor), 0, 0)
    End Sub
    ''' <summary>
    ''' Renders all twelve entries of D into ImagenDigito using the current size, style, colours,
    ''' thickness and spacing; unlit segments are still drawn, in ColorDigitoOff.
    ''' </summary>
    Private Sub CreaDigitos()
        ''''' En el formulario de carga se ejecuta este evento, el cual gestiona que zonas hay que activar para cada n/'u/'mero
        Dim DesDesplaza As Integer
        Dim Desplaza As Integer
        Dim SumaPixel As Integer
        Dim Altura_Central As Single = 1.7
        Dim Altura_Central2 As Single = 1.4
        Dim AnchoDig, AltoDig As Integer

        If BloqueaCrearDigito Then Exit Sub

        AnchoDig = Me.Width
        AltoDig = Me.Height


        Dim Dibujo As New ImagenARGB(AnchoDig, AltoDig)
        ' An even thickness has no single centre pixel, so the horizontals are shortened by one
        ' extra pixel at each end to stay symmetric.
        If Grosor Mod 2 > 0 Then DesDesplaza = 0 Else DesDesplaza = 1

        ''''' Si la altura sobrante para los segmentos centrales es multiplo de 4 daremos salida a una correcci/'o/'n de desplazamiento
        Dim CorrigeDesdesplaza As Integer
        ' Compensates the classic middle bar's position when the height left after the thickness
        ' falls on a multiple of four; example: height 60, thickness 6 gives 60-6-2+1 = 53, not a
        ' multiple, so 0.
        If (AltoDig - Grosor - 2 + DesDesplaza) Mod 4 = 0 Then
            CorrigeDesdesplaza = 1
        Else
            CorrigeDesdesplaza = 0
        End If

        ''''' Si la altura total es PAR sumamos un pixel a los segmentos extremos.
        Dim MasPixeles As Integer
        ' Used only by the modern style: an even height shifts the lower verticals down one pixel
        ' and adjusts the slant of the upper ones.
        If AltoDig Mod 2 <> 0 Then
            MasPixeles = 0
        Else
            MasPixeles = 1
        End If

        ' The same ImagenARGB is reused for every entry; it is cleared first and copied out by
        ' ToImage at the end.
        For i = 0 To 11
            Dim Pos As Integer
            ' Half the thickness rounded down, e.g. 3 for both 6 and 7; it stretches the classic
            ' verticals toward the centre line.
            Pos = Int(Grosor / 2)
            Dim SegmentoColor As ColorARGB
            Dibujo.Clear(New ColorARGB(Me.BackColor))

            ' In the classic style Desplaza starts at Grosor and shrinks toward the stroke's
            ' middle column or row, then grows again, giving pointed ends.
            If TipoDigito = Tipo.Clasico Then
                ''''' Lateral Dcha. Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L1 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                ' Example, width 40 and thickness 6: columns 35 to 40 get Desplaza 6,5,4,5,6,7, so
                ' column 37 reaches furthest up and down and forms the tip.
                Desplaza = Grosor
                For X As Integer = AnchoDig - Grosor + 1 To AnchoDig
                    For Y As Double = Desplaza + Espaciado To AltoDig / 2 - Desplaza - Espaciado + Pos Step 1
                        ' Loop columns are 1-based, hence X - 1 for the pixel column.
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    If X < AnchoDig - Grosor / 2 Then
                        Desplaza = Desplaza - 1
                    Else
                        Desplaza = Desplaza + 1
                    End If
                Next
                ''''' Lateral Izqda. Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L3 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If
                Desplaza = Grosor
                ' Mirror of the right side: columns 6 down to 1 get 6,5,4,5,6,7, so with thickness
                ' 6 the tip is at pixel column 3, matching column 36 on the right of a 40-pixel
                ' control.
                For X As Integer = Grosor To 1 Step -1
                    For Y As Double = Desplaza + Espaciado To AltoDig / 2 - Desplaza - Espaciado + Pos Step 1
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    If X > Grosor / 2 + 1 Then
                        Desplaza = Desplaza - 1
                    Else
                        Desplaza = Desplaza + 1
                    End If
                Next

                ''''' Lateral Dcha. Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L2 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If
                Desplaza = Grosor
                For X As Integer = AnchoDig - Grosor + 1 To AnchoDig
                    ' Starts Pos pixels above the half height, so the lower verticals reach the
                    ' middle bar from below.
                    For Y As Double = Int(AltoDig / 2) + Desplaza + Espaciado - Pos To AltoDig - Desplaza - Espaciado - 1 Step 1
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    If X < AnchoDig - (Grosor) / 2 Then
                        Desplaza = Desplaza - 1
                    Else
                        Desplaza = Desplaza + 1
                    End If
                Next

                ''''' Lateral Izqda. Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L4 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If
                Desplaza = Grosor
                For X As Integer = Grosor To 1 Step -1
                    For Y As Double = Int(AltoDig / 2) + Desplaza + Espaciado - Pos To AltoDig - Desplaza - Espaciado - 1 Step 1
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    If X > (Grosor) / 2 + 1 Then
                        Desplaza = Desplaza - 1
                    Else
                        Desplaza = Desplaza + 1
                    End If
                Next


                ''''' Segmento Horizontal 1 Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A1 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                ' Same taper on rows: with thickness 6, rows 1 to 6 get Desplaza 6,5,4,3,4,5, so
                ' row 4 is the widest.
                Desplaza = Grosor
                For Y As Integer = 1 To Grosor
                    For X As Integer = Desplaza + Espaciado + DesDesplaza To AnchoDig - Desplaza - Espaciado - DesDesplaza - 1 Step 1
                        Dibujo.Pixel(X, Y - 1) = SegmentoColor
                    Next
                    If Y > Grosor / 2 Then
                        Desplaza = Desplaza + 1
                    Else
                        Desplaza = Desplaza - 1
                    End If
                Next
                ''''' Segmento Horizontal 2 Medio
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A2 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = Grosor

                ' The loop bounds subtract the two corrections and the pixel row adds them back,
                ' so they only shift where CInt rounds and where the taper turns, not the bar's
                ' centre; CInt rounds halves to even.
                For Y As Integer = CInt(AltoDig / 2 - Pos - CorrigeDesdesplaza - DesDesplaza) To CInt(AltoDig / 2 + Pos - CorrigeDesdesplaza - DesDesplaza)
                    For X As Integer = Desplaza + Espaciado + DesDesplaza To AnchoDig - Desplaza - Espaciado - DesDesplaza - 1 Step 1
                        Dibujo.Pixel(X, Y + CorrigeDesdesplaza + DesDesplaza) = SegmentoColor
                    Next
                    ' The bar is widest at the row just above the half height and narrows one
                    ' pixel per side for each row above and below.
                    If Y > AltoDig / 2 - 1 - CorrigeDesdesplaza - DesDesplaza Then
                        Desplaza = Desplaza + 1
                    Else
                        Desplaza = Desplaza - 1
                    End If
                Next

                ''''' Segmento Horizontal 3 Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A3 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = Grosor
                ' Mirror of the top bar, counted upward from the bottom row.
                For Y As Integer = AltoDig To AltoDig - Grosor + 1 Step -1
                    For X As Integer = Desplaza + Espaciado + DesDesplaza To AnchoDig - Desplaza - Espaciado - DesDesplaza - 1 Step 1
                        Dibujo.Pixel(X, Y - 1) = SegmentoColor
                    Next
                    If Y < AltoDig - Grosor / 2 + 1 Then
                        Desplaza = Desplaza + 1
                    Else
                        Desplaza = Desplaza - 1
                    End If
                Next

            Else
                ''''' Lateral Dcha. Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L1 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                ' In the modern style Desplaza starts at 0 and only grows, so each column inward
                ' starts one pixel lower and ends half a pixel higher, giving slanted ends.
                Desplaza = 0
                For X As Integer = AnchoDig To AnchoDig - Grosor + 1 Step -1
                    ' Altura_Central2 and the half-pixel slope keep the upper verticals clear of
                    ' the middle bar.
                    For Y As Double = Desplaza + 1 + Espaciado To AltoDig / 2 - Altura_Central2 - ((Desplaza - MasPixeles) / 2) - Espaciado Step 1
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next

                ''''' Lateral Izqda. Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L3 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                For X As Integer = 1 To Grosor
                    For Y As Double = Desplaza + 1 + Espaciado To AltoDig / 2 - Altura_Central2 - ((Desplaza - MasPixeles) / 2) - Espaciado Step 1
                        Dibujo.Pixel(X - 1, Y) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next

                ''''' Lateral Dcha. Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L2 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                For X As Integer = AnchoDig To AnchoDig - Grosor + 1 Step -1
                    ' Altura_Central leaves the gap below the middle bar, and MasPixeles moves the
                    ' start down one pixel on even heights.
                    For Y As Integer = CInt(AltoDig / 2 + Altura_Central + ((Desplaza - MasPixeles) * 0.5) + MasPixeles + Espaciado) To AltoDig - 1 - Desplaza - Espaciado Step 1
                        Dibujo.Pixel(X - 1, Y - 1) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next

                ''''' Lateral Izqda. Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).L4 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                For X As Integer = 1 To Grosor
                    For Y As Integer = CInt(AltoDig * 0.5 + Altura_Central + ((Desplaza - MasPixeles) * 0.5) + MasPixeles + Espaciado) To AltoDig - 1 - Desplaza - Espaciado Step 1
                        Dibujo.Pixel(X - 1, Y - 1) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next

                ''''' Segmento Horizontal 1 Arriba
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A1 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                ' Each row down is one pixel shorter at each end, a trapezoid narrowing toward the
                ' digit's inside.
                For Y As Integer = 1 To Grosor
                    For X As Integer = 1 + Desplaza + Espaciado To AnchoDig - 2 - Desplaza - Espaciado Step 1
                        Dibujo.Pixel(X, Y - 1) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next
                ''''' Segmento Horizontal 2 Medio
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A2 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                ' Grows outward from row Int(height/2). Example: height 60, thickness 6 steps 30,
                ' 31, 32, 33, filling row pairs (30,30), (31,29), (32,28), (33,27), seven rows in
                ' all.
                For AyB As Double = Int(AltoDig / 2) To Int(AltoDig / 2) + Grosor * 0.5
                    ' The last step equals the upper bound exactly only for an even thickness, so
                    ' only then are the outermost rows widened by one pixel per side.
                    If AyB = Int(AltoDig / 2) + Grosor * 0.5 Then
                        SumaPixel = 1
                    Else
                        SumaPixel = 0
                    End If
                    For X As Integer = 1 + Desplaza - SumaPixel + Espaciado To AnchoDig - 2 - Desplaza + SumaPixel - Espaciado Step 1
                        Dibujo.Pixel(X, AyB) = SegmentoColor
                        ' Paints the row AyB below the centre and its mirror AyB - Desplaza above,
                        ' so the bar stays symmetric about the centre row.
                        Dibujo.Pixel(X, AyB - Desplaza) = SegmentoColor
                    Next
                    ' Steps by two because the mirrored row sits Desplaza rows above AyB, so each
                    ' step moves both rows one further out.
                    Desplaza = Desplaza + 2
                Next


                ''''' Segmento Horizontal 3 Abajo
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If D(i).A3 Then
                    SegmentoColor = ColorDigito
                Else
                    SegmentoColor = ColorDigitoOff
                End If

                Desplaza = 0
                ' Mirror of the modern top bar, narrowing as it rises from the bottom row.
                For Y As Integer = AltoDig To AltoDig - Grosor + 1 Step -1
                    For X As Integer = 1 + Desplaza + Espaciado To AnchoDig - 2 - Desplaza - Espaciado Step 1
                        Dibujo.Pixel(X, Y - 1) = SegmentoColor
                    Next
                    Desplaza = Desplaza + 1
                Next
            End If

            ' Frees the previous bitmap for this entry before replacing it, since every rebuild
            ' creates a new one.
            If ImagenDigito(i) IsNot Nothing Then ImagenDigito(i).Dispose()
            ImagenDigito(i) = Dibujo.ToImage()
        Next
    End Sub

    ''' <summary>
    ''' The images are drawn at the exact control size, so every resize rebuilds all twelve and
    ''' repaints.
    ''' </summary>
    Private Sub Digito_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Call CreaDigitos()
        Me.Refresh()
    End Sub

End Class
