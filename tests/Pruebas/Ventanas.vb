<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lo que las pruebas necesitan para usar el programa como una persona: abrir una entrada del menú
''' de la ventana principal, escribir en los controles, pulsar botones y contestar los mensajes y
''' diálogos que el programa muestre.
''' </summary>
Public Module Ventanas

    ''' <summary>Textos de los mensajes (MsgBox) que el programa mostró, en orden.</summary>
    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>Respuestas para los próximos mensajes; sin respuesta se contesta Aceptar / Sí.</summary>
    Public ReadOnly Respuestas As New Queue(Of DialogResult)
    Private ReadOnly Acciones As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private WithEvents Vigilante As Timer
    Private Anterior As Form

    ''' <summary>
    ''' Abre la ventana principal del administrador y pulsa la entrada Titulo del menú Grupo; devuelve el control abierto.
    ''' </summary>
    Public Function AbrirDesdeElMenu(Grupo As String, Titulo As String) As Control
        Mensajes.Clear()
        Respuestas.Clear()
        Acciones.Clear()
        Dim Principal = Entrar("Administrador", "admin")
        Dim mnuGrupo = Principal.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = Grupo)
        mnuGrupo.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = Titulo).PerformClick()
        Inactivo()
        Return Principal.Controls.OfType(Of UserControl)().First()
    End Function

    ''' <summary>
    ''' Inicia el programa como él lo hace: en su ventana de acceso escribe el usuario y la contraseña y acepta; devuelve
    ''' la ventana principal que se abre (Nothing si no se entró).
    ''' </summary>
    Public Function Entrar(Usuario As String, Password As String) As Principal.frmPrincipal
        If Vigilante Is Nothing Then Vigilante = New Timer With {.Interval = 100}
        Vigilante.Start()
        ' Una sola ventana principal abierta, como la de una persona: la anterior se cierra.
        If Anterior IsNot Nothing Then
            Anterior.Dispose()
            ' La libgdiplus de Mono se cae (double free) si el finalizador borra letras mientras la ventana usa otras: las
            ' de la ventana cerrada se borran aquí, con la prueba detenida.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
        ' Fuera del aviso del vigilante, para que éste conteste los mensajes de la ventana de acceso.
        CuandoSeAbra(Of Principal.frmAcceso)(
            Sub(f) f.BeginInvoke(New Action(
                Sub()
                    Escribir(f, "txtUsuario", Usuario)
                    Escribir(f, "txtPassword", Password)
                    Pulsar(f, "btnAceptar")
                    If f.Visible Then f.Close()
                End Sub)))
        Dim Ventana = Principal.frmPrincipal.Entrar()
        Anterior = Ventana
        Ventana?.Show()
        Inactivo()
        Return Ventana
    End Function

    ''' <summary>El control llamado Nombre dentro de Raiz, a cualquier profundidad.</summary>
    Public Function Ctl(Of T As Control)(Raiz As Control, Nombre As String) As T
        Return CType(Raiz.Controls.Find(Nombre, True).First(), T)
    End Function

    ''' <summary>Pulsa el botón llamado Nombre y deja que la ventana procese lo pendiente.</summary>
    Public Sub Pulsar(Raiz As Control, Nombre As String)
        Inactivo()
        Ctl(Of Button)(Raiz, Nombre).PerformClick()
        Inactivo()
    End Sub

    ''' <summary>
    ''' Lo que hace el ciclo de mensajes de la ventana principal entre dos acciones de una persona:
    ''' procesa lo pendiente y avisa que está inactivo (Application.Idle).
    ''' </summary>
    Public Sub Inactivo()
        Application.DoEvents()
        GetType(Application).GetMethod("RaiseIdle", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Marca o desmarca la casilla de la celda (Columna, Fila) de la rejilla llamada Nombre como un clic:
    ''' la rejilla recibe los mensajes del botón izquierdo del ratón (abajo y arriba) en el centro de la
    ''' celda, y sus eventos llegan en el mismo orden que con un clic de verdad.
    ''' </summary>
    Public Sub MarcarCasilla(Raiz As Control, Nombre As String, Columna As Integer, Fila As Integer)
        Dim dgv = Ctl(Of DataGridView)(Raiz, Nombre)
        Inactivo()
        Dim Celda = dgv.GetCellDisplayRectangle(Columna, Fila, False)
        Dim Punto = New IntPtr((Celda.Y + Celda.Height \ 2) << 16 Or (Celda.X + Celda.Width \ 2))
        Dim WndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        WndProc.Invoke(dgv, {Message.Create(dgv.Handle, &H201, New IntPtr(1), Punto)})   ' WM_LBUTTONDOWN
        WndProc.Invoke(dgv, {Message.Create(dgv.Handle, &H202, IntPtr.Zero, Punto)})     ' WM_LBUTTONUP
        Inactivo()
    End Sub

    ''' <summary>Escribe Texto en el control llamado Nombre.</summary>
    Public Sub Escribir(Raiz As Control, Nombre As String, Texto As String)
        Ctl(Of Control)(Raiz, Nombre).Text = Texto
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' El primer valor que devuelve Consulta en la base de datos del programa (Nothing si no hay),
    ''' con los Valores como parámetros @p0, @p1, ...
    ''' </summary>
    Public Function ValorDe(Consulta As String, ParamArray Valores() As Object) As Object
        Dim Ajustes = Configuration.ConfigurationManager.AppSettings
        Using cnn As New SqlConnection("Data Source=" & Ajustes("Servidor") & ";Initial Catalog=" & Ajustes("BaseDeDatos") &
                                       ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL"))
            Dim cmd As New SqlCommand(Consulta, cnn)
            For i = 0 To Valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, Valores(i))
            Next
            cnn.Open()
            Dim Valor = cmd.ExecuteScalar()
            Return If(IsDBNull(Valor), Nothing, Valor)
        End Using
    End Function

    ''' <summary>Cuando se abra una ventana de tipo T (un diálogo), se le aplica Accion una vez.</summary>
    Public Sub CuandoSeAbra(Of T As Form)(Accion As Action(Of T))
        Acciones.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Accion(CType(f, T))))
    End Sub

    ''' <summary>
    ''' Hace Accion dentro de un diálogo contestando con Aceptar los mensajes que salgan (el vigilante no los atiende
    ''' mientras atiende el diálogo); devuelve sus textos.
    ''' </summary>
    Public Function Contestando(Accion As Action) As List(Of String)
        Dim Textos As New List(Of String)
        Dim Vigia As New Timer With {.Interval = 100}
        AddHandler Vigia.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible AndAlso Mostrada(x))
                                   If f Is Nothing Then Exit Sub
                                   Textos.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                   f.DialogResult = DialogResult.OK
                               End Sub
        Vigia.Start()
        Accion()
        Vigia.Dispose()
        Return Textos
    End Function

    ''' <summary>
    ''' Cuando se abra el diálogo de abrir archivo de Mono, escribe Ruta en su nombre de archivo y pulsa Abrir, fuera del
    ''' aviso del reloj para que el vigilante conteste los mensajes del diálogo (el de la carpeta que recordaba y ya no existe).
    ''' Con Ruta Nothing acepta lo que el diálogo propone (la carpeta del selector de carpetas).
    ''' </summary>
    Public Sub ElegirArchivo(Ruta As String)
        Dim Reloj As New Timer With {.Interval = 100}
        AddHandler Reloj.Tick,
            Sub()
                Dim Dialogo = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(d) d.Visible AndAlso Mostrada(d) AndAlso d.GetType().Name = "DialogForm")
                If Dialogo Is Nothing Then Return
                Reloj.Dispose()
                Dialogo.BeginInvoke(New Action(
                    Sub()
                        If Ruta IsNot Nothing Then Dialogo.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = Ruta
                        CType(Dialogo.AcceptButton, Button).PerformClick()
                    End Sub))
            End Sub
        Reloj.Start()
    End Sub

    ''' <summary>
    ''' Si la ventana terminó de mostrarse (Mono ya lanzó su Shown): en una máquina lenta el reloj llega mientras
    ''' Mono espera a que X muestre la ventana, antes de crear sus controles y de correr su Load.
    ''' </summary>
    Private Function Mostrada(f As Form) As Boolean
        Return CBool(GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)) AndAlso
            CInt(GetType(Form).GetField("is_changing_visible_state", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)) = 0
    End Function

    Private Sub Vigilante_Tick(sender As Object, e As EventArgs) Handles Vigilante.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not Mostrada(f) Then
                Continue For
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                Mensajes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim Botones = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                f.DialogResult = If(Respuestas.Count > 0, Respuestas.Dequeue(), If(Botones = MessageBoxButtons.YesNo OrElse Botones = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK))
            Else
                Dim i = Acciones.FindIndex(Function(a) a.Key Is f.GetType())
                If i >= 0 Then
                    Dim Accion = Acciones(i).Value
                    Acciones.RemoveAt(i)
                    ' Una acción que falla cierra su diálogo, para que las pruebas siguientes no lo hereden.
                    Try
                        Accion(f)
                    Catch
                        f.Close()
                        Throw
                    End Try
                End If
            End If
        Next
    End Sub
End Module
