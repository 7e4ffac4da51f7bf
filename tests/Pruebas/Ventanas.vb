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

    ''' <summary>
    ''' Abre la ventana principal y pulsa la entrada Titulo del menú Grupo; devuelve el control abierto.
    ''' </summary>
    Public Function AbrirDesdeElMenu(Grupo As String, Titulo As String) As Control
        Mensajes.Clear()
        Respuestas.Clear()
        Acciones.Clear()
        If Vigilante Is Nothing Then Vigilante = New Timer With {.Interval = 100}
        Vigilante.Start()
        Dim Principal As New Principal.frmPrincipal
        Principal.Show()
        Dim Menu As MenuStrip = Principal.MainMenuStrip
        Dim mnuGrupo = Menu.Items.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = Grupo)
        mnuGrupo.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = Titulo).PerformClick()
        Application.DoEvents()
        Return Principal.Controls.OfType(Of UserControl)().First()
    End Function

    ''' <summary>El control llamado Nombre dentro de Raiz, a cualquier profundidad.</summary>
    Public Function Ctl(Of T As Control)(Raiz As Control, Nombre As String) As T
        Return CType(Raiz.Controls.Find(Nombre, True).First(), T)
    End Function

    ''' <summary>Pulsa el botón llamado Nombre y deja que la ventana procese lo pendiente.</summary>
    Public Sub Pulsar(Raiz As Control, Nombre As String)
        Ctl(Of Button)(Raiz, Nombre).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Escribe Texto en el control llamado Nombre.</summary>
    Public Sub Escribir(Raiz As Control, Nombre As String, Texto As String)
        Ctl(Of Control)(Raiz, Nombre).Text = Texto
        Application.DoEvents()
    End Sub

    ''' <summary>Cuando se abra una ventana de tipo T (un diálogo), se le aplica Accion una vez.</summary>
    Public Sub CuandoSeAbra(Of T As Form)(Accion As Action(Of T))
        Acciones.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Accion(CType(f, T))))
    End Sub

    Private Sub Vigilante_Tick(sender As Object, e As EventArgs) Handles Vigilante.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Mensajes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim Botones = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                f.DialogResult = If(Respuestas.Count > 0, Respuestas.Dequeue(), If(Botones = MessageBoxButtons.YesNo OrElse Botones = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK))
            ElseIf f.Visible Then
                Dim i = Acciones.FindIndex(Function(a) a.Key Is f.GetType())
                If i >= 0 Then
                    Dim Accion = Acciones(i).Value
                    Acciones.RemoveAt(i)
                    Accion(f)
                End If
            End If
        Next
    End Sub
End Module
