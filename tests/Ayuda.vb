Imports System.Reflection
Imports PelriNix.NET8

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Acceso a los miembros privados de los formularios y respuestas a sus ventanas modales.
''' </summary>
Friend Module Ayuda

    Private Const Miembros As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public Function Lee(O As Object, Nombre As String) As Object
        Dim T As Type = O.GetType()
        Do
            Dim C As FieldInfo = T.GetField(Nombre, Miembros)
            If C IsNot Nothing Then Return C.GetValue(O)
            Dim P As PropertyInfo = T.GetProperty(Nombre, Miembros)
            If P IsNot Nothing Then Return P.GetValue(O)
            T = T.BaseType
        Loop
    End Function

    Public Sub Pon(O As Object, Nombre As String, Valor As Object)
        O.GetType().GetField(Nombre, Miembros).SetValue(O, Valor)
    End Sub

    Public Function Llama(O As Object, Nombre As String, ParamArray Argumentos() As Object) As Object
        Dim T As Type = O.GetType()
        Do Until T.GetMethod(Nombre, Miembros) IsNot Nothing
            T = T.BaseType
        Loop
        Return T.GetMethod(Nombre, Miembros).Invoke(O, Argumentos)
    End Function

    ''' <summary>Lanza un evento de raton del control, como lo haria el usuario.</summary>
    Public Sub Raton(C As Control, Evento As String, X As Integer, Y As Integer, Optional Delta As Integer = 0)
        Llama(C, "On" & Evento, New MouseEventArgs(MouseButtons.Left, 1, X, Y, Delta))
    End Sub

    Public Sub Desliza(Barra As TrackBar, Valor As Integer)
        Barra.Value = Valor
        Llama(Barra, "OnScroll", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Cuando se abra la proxima ventana modal, Accion la contesta. Los dialogos de archivo y los
    ''' demas se contestan por separado, para poder esperar uno tras otro.
    ''' </summary>
    Public Sub Responde(Accion As Action(Of Form), Optional Archivo As Boolean = False)
        Dim Reloj As New Timer With {.Interval = 200}
        Dim Limite As Date = Now.AddSeconds(10)
        AddHandler Reloj.Tick, Sub()
                                   If Now > Limite Then Reloj.Stop()
                                   For Each F As Form In New ArrayList(Application.OpenForms)
                                       If F.Modal AndAlso BotonArchivo(F) IsNot Nothing = Archivo Then
                                           Reloj.Stop()
                                           Accion(F)
                                       End If
                                   Next
                               End Sub
        Reloj.Start()
    End Sub

    Public Sub Responde(Respuesta As DialogResult)
        Responde(Sub(F) F.DialogResult = Respuesta)
    End Sub

    ''' <summary>El texto del proximo mensaje, que se contesta con Respuesta.</summary>
    Public Function Mensaje(Respuesta As DialogResult) As Func(Of String)
        Dim Texto As String = Nothing
        Responde(Sub(F)
                     Texto = Lee(F, "msgbox_text")
                     F.DialogResult = Respuesta
                 End Sub)
        Return Function() Texto
    End Function

    Private Function BotonArchivo(F As Form) As Button
        Return Todos(F).OfType(Of Button).FirstOrDefault(Function(C) C.Text = "Open" Or C.Text = "Save")
    End Function

    ''' <summary>Escribe la ruta en el dialogo de archivo y pulsa Abrir o Guardar.</summary>
    Public Sub RespondeArchivo(Ruta As String)
        Responde(Sub(F)
                     Todos(F).Last(Function(C) C.GetType() Is GetType(ComboBox)).Text = Ruta
                     BotonArchivo(F).PerformClick()
                 End Sub, True)
    End Sub

    Private Function Todos(C As Control) As IEnumerable(Of Control)
        Dim Lista As New List(Of Control)
        For Each H As Control In C.Controls
            Lista.Add(H)
            Lista.AddRange(Todos(H))
        Next
        Return Lista
    End Function

    ''' <summary>Una imagen de 480x256 con la mitad izquierda negra y la derecha blanca.</summary>
    Public Function ImagenPrueba() As String
        Dim Ruta As String = IO.Path.Combine(IO.Path.GetTempPath(), "prueba_" & Guid.NewGuid().ToString("N") & ".png")
        Using B As New Bitmap(480, 256), G As Graphics = Graphics.FromImage(B)
            G.Clear(Color.White)
            G.FillRectangle(Brushes.Black, 0, 0, 240, 256)
            B.Save(Ruta, Imaging.ImageFormat.Png)
        End Using
        Return Ruta
    End Function

    Public Function RutaTemporal(Extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "prueba_" & Guid.NewGuid().ToString("N") & Extension)
    End Function

    ''' <summary>
    ''' La ventana principal como la abre Program. La linea de comandos del proceso de pruebas no es
    ''' un proyecto: el reloj que la abriria se para.
    ''' </summary>
    Public Function NuevaPrincipal() As Principal
        Dim P As New Principal
        P.Show()
        CType(Lee(P, "Timer4"), Timer).Stop()
        Application.DoEvents()
        Return P
    End Function

    ''' <summary>La ventana principal con la imagen de prueba importada.</summary>
    Public Function PrincipalConImagen() As Principal
        Dim P As Principal = NuevaPrincipal()
        RespondeArchivo(ImagenPrueba())
        CType(Lee(P, "BCargar"), Button).PerformClick()
        Return P
    End Function

    Public Function Pixel(P As Principal, X As Integer, Y As Integer) As Boolean
        Return CType(Lee(P, "Resultado"), ZaldaRix.K2Drawing.Mascara).Pixel(X, Y)
    End Function

End Module
