''' <summary>
''' A hue-picker control: on Load it builds a table of 1532 fully saturated colours, draws them as a
''' ring around a square filled with the selected colour, and marks the selection with a small
''' circle in the ring. The selected index ISeleccionado is the shared state. Mouse clicks and drags
''' map the pointer angle to an index. The wheel, the optional TrackBar and CambiaCroma step the
''' index, and _SelectColor finds it from a colour. Each path updates ColorSeleccionado, redraws
''' through CreaImagen and raises CambioColor. CreaImagen relies on Resize having created the pixel
''' buffer and set the radius and centre.
''' </summary>
Public Class K2Croma
    ''' <summary>
    ''' Palette indexed 0 to 1531. Entry i is drawn at angle i * Parte on the ring, so Parte
    ''' converts between an index and a ring angle.
    ''' </summary>
    Private RGB(1531) As K2Drawing.ColorARGB
    Private Radio As Integer
    Private Grosor As Integer '1 al Radio-1
    ''' <summary>
    ''' Built while Radio is still 0; Resize replaces it with the real centre.
    ''' </summary>
    Private Centro As New Point(Radio, Radio)
    Private ColorSeleccionado As K2Drawing.ColorARGB
    Private Imagen As K2Drawing.ImagenARGB
    Private RatonPulsado As Boolean 'controla si el raton es presionado
    Private RatonX As Integer
    Private RatonY As Integer
    Private Cuadrado As Integer '0 al 100
    ''' <summary>
    ''' Angle in radians between consecutive palette entries. Stepping from 0 to 6.2832 by this
    ''' amount gives 1532 steps, which fills RGB exactly.
    ''' </summary>
    Private Parte As Double = 0.004103
    Private ISeleccionado As Integer 'indice del color seleccionado
    Private Shift As Boolean 'Control rueda raton con Shift
    Private WithEvents Barra As New TrackBar 'Variable barra
    Private Contenedor As Control 'control contenedor en el cual situamos Barra
    Private AnulaCambioCroma As Boolean 'Sirve para anular la barra en su puesta al RESET
    ''' <summary>
    ''' Bar value at the last Scroll. The bar is reset to 25 after each gesture, so only the
    ''' distance from that value becomes colour steps.
    ''' </summary>
    Private CromaAntigua As Integer = 25 'para detectar cambio en la barra: crear OldValue no permite escritura
    Private BarraVisible As Boolean
    Public Event CambioColor(ByVal ColorSeleccionado As K2Drawing.ColorARGB)
    Public Event NuevoCambio()

    Public Property _TrackBarVisible As Boolean
        Get
            Return BarraVisible
        End Get
        Set(value As Boolean)
            BarraVisible = value
            ' Adds the bar to the container or removes it right away.
            PresentaBarra()
        End Set
    End Property
    Public Property _Grosor As Integer
        Get
            Return Grosor
        End Get
        Set(ByVal value As Integer)
            Grosor = value
            ' Ring thickness and marker size both derive from Grosor, so the image is rebuilt.
            CreaImagen()
        End Set
    End Property
    Public Property _Cuadrado As Integer
        Get
            Return Cuadrado
        End Get
        Set(ByVal value As Integer)
            ' Clamped to 0..100, the percentage of the largest square that fits inside the ring.
            If value > 100 Then value = 100
            If value < 0 Then value = 0
            Cuadrado = value
            CreaImagen()
        End Set
    End Property
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            MyBase.BackColor = value
            CreaImagen()
        End Set
    End Property
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            MyBase.ForeColor = value
            CreaImagen()
        End Set
    End Property
    Public Property _SelectColor() As Color
        Get
            Return ColorSeleccionado.ToColor
        End Get
        Set(ByVal value As Color)
            Dim Red As Byte = value.R
            Dim Green As Byte = value.G
            Dim Blue As Byte = value.B
            ' Grey colours have no hue and leave the selection untouched. Otherwise the smallest
            ' channel is subtracted and the largest is scaled to 255, which projects the colour
            ' onto the saturated ring. For example, (100,150,200) becomes (0,50,100), and times
            ' 2.55 gives (0,128,255), since 127.5 rounds to even when stored in a Byte.
            If Not (Red = Green And Green = Blue) Then 'Si el color es de escala de grises salimos
                Dim Fact As Double
                If Red <= Green And Red <= Blue Then
                    Green -= Red
                    Blue -= Red
                    Red = 0
                    If Green >= Blue Then Fact = 255 / Green Else Fact = 255 / Blue
                    Green *= Fact
                    Blue *= Fact
                End If
                If Green <= Red And Green <= Blue Then
                    Red -= Green
                    Blue -= Green
                    Green = 0
                    If Red >= Blue Then Fact = 255 / Red Else Fact = 255 / Blue
                    Red *= Fact
                    Blue *= Fact
                End If
                If Blue <= Red And Blue <= Green Then
                    Red -= Blue
                    Green -= Blue
                    Blue = 0
                    If Red >= Green Then Fact = 255 / Red Else Fact = 255 / Green
                    Red *= Fact
                    Green *= Fact
                End If

                ' Linear search for an exact match. If none is found, the previous index and
                ' colour stay, but the image is still redrawn and CambioColor is still raised.
                For i = 0 To 1531 'Si se ha llegado aqui el color no es grises
                    If RGB(i).R = Red And RGB(i).G = Green And RGB(i).B = Blue Then
                        ISeleccionado = i
                        ColorSeleccionado = RGB(i)
                        Exit For
                    End If
                Next

                CreaImagen()
                RaiseEvent CambioColor(ColorSeleccionado)
            End If
        End Set
    End Property

    'Eventos del ratón para escribir encima.
    Private Sub K2Croma_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        RaiseEvent NuevoCambio() 'Un evento de Form a otros controles con Appearance
        RatonX = e.X
        RatonY = e.Y
        CalculaColorRaton()
        CreaImagen()
        ' Set only after the first pick, so MouseMove tracks only while the button is held;
        ' MouseUp clears it.
        RatonPulsado = True
    End Sub
    Private Sub K2Croma_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If RatonPulsado = True Then
            RatonX = e.X
            RatonY = e.Y
            CalculaColorRaton()
            CreaImagen()
        End If
    End Sub
    Private Sub CalculaColorRaton()
        Dim Angulo As Double
        Dim X As Integer = RatonX - Centro.X
        Dim Y As Integer = RatonY - Centro.Y
        ' Division with / is done in Double. Screen Y grows downwards, so the angle grows
        ' clockwise, the same way the ring is drawn. The centre itself has no angle and takes 0.
        If X = 0 And Y = 0 Then Angulo = 0 Else Angulo = Math.Atan(Y / X)
        ' Atan returns values from -π/2 to π/2, and these corrections move the angle into 0..2π.
        ' For X = 0 the Double division gives ±Infinity and Atan gives ±π/2, so straight down is
        ' π/2 and straight up becomes about 4.7124.
        If X < 0 And Y >= 0 Then Angulo += 3.1416
        If X < 0 And Y < 0 Then Angulo += 3.1416
        If X >= 0 And Y < 0 Then Angulo += 6.2832
        ' Dividing by Parte inverts the ring drawing. A click straight below the centre, at angle
        ' 1.5708, gives 1.5708 / 0.004103 ≈ 382.8, so index 383. The largest reachable angle is
        ' just under 6.2832, which rounds to at most 1531.
        ISeleccionado = CInt(Angulo / Parte)
        ColorSeleccionado = RGB(ISeleccionado)
        RaiseEvent CambioColor(ColorSeleccionado)
    End Sub
    Private Sub K2Croma_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        RatonPulsado = False
    End Sub
    'Creación de la imagen
    Private Sub K2Croma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RatonX = Radio
        RatonY = 1
        Dim Red As Double = 129
        Dim Green As Double = 255
        Dim Blue As Double = 0
        Dim C As Integer = -1
        Dim Fase As Integer = 1
        ' Walks the hue circle in seven phases. Each phase moves one channel by 1 per step while
        ' another channel stays at 255 and the third at 0. Starting from Red 129, phase 1 takes
        ' 129 steps and phases 2 to 6 take 255 each. Phase 7 then runs for the last 128 steps and
        ' ends with Red at 127, next to entry 0 (128, 255, 0).
        For Angulo = 0 To 6.2832 Step Parte
            Select Case Fase
                Case 1
                    Red -= 1
                Case 2
                    Blue += 1
                Case 3
                    Green -= 1
                Case 4
                    Red += 1
                Case 5
                    Blue -= 1
                Case 6
                    Green += 1
                Case 7
                    Red -= 1
            End Select
            If Fase = 1 And Red = 0 Then Fase = 2
            If Fase = 2 And Blue = 255 Then Fase = 3
            If Fase = 3 And Green = 0 Then Fase = 4
            If Fase = 4 And Red = 255 Then Fase = 5
            If Fase = 5 And Blue = 0 Then Fase = 6
            If Fase = 6 And Green = 255 Then Fase = 7
            ' C starts at -1 so the first entry lands at index 0.
            C += 1
            RGB(C) = New K2Drawing.ColorARGB(0, CByte(Red), CByte(Green), CByte(Blue))
        Next
        BackColor = Color.White
        ForeColor = Color.White
        Grosor = 35
        Cuadrado = 70
        ' Index 1148 is the last step of phase 5, where Blue reaches 0: pure red (255, 0, 0).
        ISeleccionado = 1148
        ColorSeleccionado = RGB(ISeleccionado)
        'Barra de tracción
        Barra.Orientation = Windows.Forms.Orientation.Vertical
        Barra.Minimum = 1
        Barra.Maximum = 50
        ' Centre of the 1..50 range, so the bar can be dragged either way; PosicionInicioBarra
        ' returns it here.
        Barra.Value = 25
        Barra.TickStyle = TickStyle.Both
        CreaImagen()
        RaiseEvent CambioColor(ColorSeleccionado)
    End Sub
    Private Sub K2Croma_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paint only copies the buffer that CreaImagen last filled; all drawing happens there.
        Using Dibujo As Image = Imagen.ToImage()
            e.Graphics.DrawImage(Dibujo, 0, 0)
        End Using
    End Sub
    Private Sub CreaImagen()
        Imagen.Clear(New K2Drawing.ColorARGB(Me.BackColor))
        Dim X As Double, Y As Double 'Pixeles de imagen
        Dim I As Integer, J As Integer
        Dim C As Double 'Indice
        Dim Rad As Double 'Angulo en radianes
        Dim PX As Double, PY As Double, Distancia As Double
        ' Draws the palette on concentric circles from radius Radio inward to Radio - Grosor,
        ' every half pixel. The ring is therefore Grosor pixels thick, with entry C at angle C *
        ' Parte.
        For Paso As Double = 0 To Grosor Step 0.5

            C = -1
            For radianes = 0 To 6.2832 Step Parte
                X = Math.Cos(radianes) * (Radio - Paso) + Radio
                Y = Math.Sin(radianes) * (Radio - Paso) + Radio
                C += 1
                Imagen.Pixel(X, Y) = RGB(C)
            Next
        Next
        ' cos(3.927) and cos(0.7854) are about -0.7071 and 0.7071, so the square's half side is
        ' 0.7071 of the inner radius times Cuadrado percent; at 100 its corners touch the ring.
        ' With Radio 100, Grosor 35 and Cuadrado 70, the half side is about 32.2 and I..J becomes
        ' 69..131.
        I = Math.Cos(3.927) * (Radio - Grosor) * Cuadrado / 100 + Radio + 1
        J = Math.Cos(0.7854) * (Radio - Grosor) * Cuadrado / 100 + Radio - 1
        For X = I To J
            For Y = I To J
                Imagen.Pixel(X, Y) = ColorSeleccionado
            Next
        Next

        ' Marker centre: the selected entry's angle, at the middle of the ring's thickness.
        X = Math.Cos(ISeleccionado * Parte) * (Radio - Grosor * 0.5) + Radio
        Y = Math.Sin(ISeleccionado * Parte) * (Radio - Grosor * 0.5) + Radio
        ' Angle step that gives 3 * Grosor points per circle, so thicker rings get denser
        ' outlines.
        Rad = 6.2832 / Grosor / 3
        Dim Contorno As New K2Drawing.ColorARGB(ForeColor)
        ' Concentric circles of radius Grosor * 0.4 - Anillo give an outline about Grosor / 10
        ' thick. With Grosor 35, Anillo runs from 0.5 to 3.5, which draws seven circles.
        For Anillo As Double = 0.5 To Grosor / 10 Step 0.5
            Distancia = Grosor * 0.4 - Anillo
            For Angulo As Double = 0 To 6.2832 Step Rad
                PX = Math.Cos(Angulo) * Distancia + X
                PY = Math.Sin(Angulo) * Distancia + Y
                Imagen.Pixel(PX, PY) = Contorno
            Next
        Next

        ' Paints the buffer straight onto the control so the change shows at once, without waiting
        ' for a Paint message.
        Using Pantalla As Graphics = Me.CreateGraphics(), Dibujo As Image = Imagen.ToImage
            Pantalla.DrawImage(Dibujo, 0, 0)
        End Using
    End Sub
    Private Sub K2Croma_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Imagen = Nothing
        'Reajustamos la imagen
        Imagen = New K2Drawing.ImagenARGB(Width + 1, Height + 1)
        ' The radius follows the shorter side so the ring fits. For example, 200 by 150 gives 150
        ' / 2 - 1 = 74, with the centre at (74, 74) in the top-left area.
        If Me.Width >= Me.Height Then
            Radio = (Height / 2) - 1
        Else
            Radio = (Width / 2) - 1
        End If
        Centro = New Point(Radio, Radio)
        ' Resets the stored mouse point to the top of the new ring.
        RatonX = Radio : RatonY = 1
        CreaImagen()
    End Sub
    Private Sub K2Croma_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' A wheel notch has a Delta of 120. With Shift held it moves one index per notch,
        ' otherwise four, and scrolling up moves to a lower index.
        If Shift Then
            CambiaCroma(CInt(e.Delta / 120 * -1))
        Else
            CambiaCroma(CInt(e.Delta / 30 * -1))
        End If
    End Sub
    Private Sub K2Croma_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shift is tracked here because the wheel arguments carry no modifier keys; KeyUp clears
        ' it once Shift is no longer down.
        If e.Shift Then Shift = True
    End Sub
    Private Sub K2Croma_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Shift = False Then Shift = False
    End Sub
    Public Sub CambiaCroma(ByVal V As Integer)
        ISeleccionado += V
        ' Wraps around at both ends, keeping the index within 0 to 1530.
        If ISeleccionado > 1530 Then ISeleccionado = 0
        If ISeleccionado < 0 Then ISeleccionado = 1530
        ColorSeleccionado = RGB(ISeleccionado)
        CreaImagen()
        RaiseEvent CambioColor(ColorSeleccionado)
    End Sub
    Private Sub K2Croma_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        ' The bar lives in the parent, so each layout pass takes the current parent as its
        ' container and repositions the bar next to this control.
        If Not IsNothing(Me.Parent) Then
            If Me.Parent.GetType Is GetType(TabPage) Then
                Contenedor = Me.Parent
                PresentaBarra()
            Else
                Contenedor = Me.Parent
                PresentaBarra()
            End If
        End If

    End Sub
    Private Sub PresentaBarra()
        If Contenedor IsNot Nothing Then
            If BarraVisible Then
                ' Barra is added to the parent, not to this control, so it can sit to the right of
                ' the control. Because of this, Disposed removes it from the parent and disposes it.
                If Not Contenedor.Controls.Contains(Barra) Then Contenedor.Controls.Add(Barra)
                ' The bar is 18 px taller than the control and starts 9 px higher, which centres
                ' it vertically, 15 px to the control's right.
                Barra.Height = Me.Height + 18
                Barra.Left = Me.Left + Me.Width + 15
                Barra.Top = Me.Top - 9
            End If
            ' Hiding only removes the bar from the container; Barra itself is kept for later
            ' display.
            If BarraVisible = False Then If Contenedor.Controls.Contains(Barra) Then Contenedor.Controls.Remove(Barra)
        End If
    End Sub
    Private Sub K2Croma_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Contenedor IsNot Nothing Then Contenedor.Controls.Remove(Barra)
        Barra.Dispose()
    End Sub
    Private Sub Barra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Barra.MouseUp
        ' After every gesture the bar springs back to its centre, so it acts as a relative jog
        ' control rather than an absolute setting.
        PosicionInicioBarra()
    End Sub
    Private Sub Barra_MouseWheel(sender As Object, e As MouseEventArgs) Handles Barra.MouseWheel
        PosicionInicioBarra()
    End Sub
    Private Sub PosicionInicioBarra()
        ' The flag keeps Barra_Scroll from turning this reset into a colour step. CromaAntigua is
        ' reset too, so the next drag is measured from 25.
        AnulaCambioCroma = True
        CromaAntigua = 25
        Barra.Value = 25
        AnulaCambioCroma = False
    End Sub
    Private Sub Barra_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barra.Scroll
        If AnulaCambioCroma = False Then
            ' Steps by the distance moved since the last Scroll. Raising the bar from 25 to 27
            ' gives CambiaCroma(-2).
            CambiaCroma(CromaAntigua - Barra.Value)
            CromaAntigua = Barra.Value
        End If
    End Sub
    Private Sub Barra_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Barra.MouseDown
        RaiseEvent NuevoCambio() 'Un evento de Form a otros controles con Appearance
    End Sub
End Class
