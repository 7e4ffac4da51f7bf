''' <summary>
''' Ventana principal del sistema. Su menú tiene una entrada por cada control de las partes que se
''' compilan: la entrada crea el control, le pasa los valores de la configuración y el usuario que entró,
''' lo inicia, lo acomoda en la ventana y lo quita cuando el control avisa que se cierra. El usuario ve
''' las entradas que su grupo tiene autorizadas.
''' </summary>
Public Class frmPrincipal
    Inherits Form

    Private ReadOnly mnuPrincipal As New MenuStrip
    Private ucActivo As Control = Nothing
    Private ReadOnly NombreDeUsuario As String
    Private ReadOnly FormasEnganchadas As New HashSet(Of Form)
    Private Shared ReadOnly EsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Private Shared ReadOnly CeldaSucia As FieldInfo = GetType(DataGridView).GetField("isCurrentCellDirty", BindingFlags.NonPublic Or BindingFlags.Instance)

    <STAThread>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        ' Un error que ningún control atiende se muestra y el programa sigue, como lo hace .NET con su diálogo.
        AddHandler Application.ThreadException, Sub(s, e) MsgBox(e.Exception.Message, MsgBoxStyle.Critical, "ERROR")
        Dim Principal = Entrar()
        If Principal IsNot Nothing Then Application.Run(Principal)
    End Sub

    ''' <summary>
    ''' Pide el usuario y su contraseña (frmAcceso); devuelve la ventana principal del usuario que entró, o Nothing
    ''' si se canceló.
    ''' </summary>
    Public Shared Function Entrar() As frmPrincipal
        Using Acceso As New frmAcceso
            If Acceso.ShowDialog() <> DialogResult.OK Then Return Nothing
            Return New frmPrincipal(Acceso.Usuario, Acceso.Grupo)
        End Using
    End Function

    Private Sub New(Usuario As String, Grupo As Integer)
        NombreDeUsuario = Usuario
        Text = "Punto de venta y facturación"
        Size = New Size(1100, 760)
        StartPosition = FormStartPosition.CenterScreen
        MainMenuStrip = mnuPrincipal
        Controls.Add(mnuPrincipal)
        AddHandler Application.Idle, AddressOf HabilitarTrasUnDialogo
        AddHandler Application.Idle, AddressOf EngancharControles

        ' Una entrada por cada control de las partes que se compilan: grupo, título, control, inicio, cierre.
        Agregar("Catálogos", "Tallas", GetType(aviTallas.ucTallas), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Colores", GetType(aviColores.ucColores), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Leyendas", GetType(aviLeyendas.ucLeyendas), "InicializarControl", "")
        Agregar("Catálogos", "Bancos", GetType(AviBancos.ucBancos), "InicializarControl", "")
        Agregar("Catálogos", "Tipos de moneda", GetType(AviBancos.ucTiposDeMoneda), "InicializarControl", "")
        Agregar("Catálogos", "Departamentos", GetType(aviDepartamentos.ucDepartamentos), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Familias", GetType(aviFamilias.ucFamilias), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Impuestos", GetType(elneTor.ucImpuestos), "InicializarControl", "")
        Agregar("Catálogos", "Presentaciones", GetType(aviPresentaciones.ucPresentaciones), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Cajas", GetType(aviCajas.ucCajas), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Tipos de documento", GetType(aviTiposDeDocumento.ucTiposDeDocumento), "InicializarControl", "")
        Agregar("Catálogos", "Porcentajes de listas de precios", GetType(aviMantPorcGenerales.ucMantPorcGenerales), "InicializarControl", "")
        Agregar("Catálogos", "Clientes", GetType(brireBex.ucClientes), "InicializarControl", "CerrarElControl")
        Agregar("Catálogos", "Productos", GetType(quabeLio.ucMantProductos33), "InicializarControl", "")
        Agregar("Catálogos", "Listas de precios", GetType(aviListasDePrecios.ucListasDePrecios), "InicializarControl", "")
        Agregar("Caja", "Abrir caja", GetType(aviAbrirCaja.ucAbrirCaja), "ControlesInicioOperacion", "btnSalirClick")
        Agregar("Caja", "Cerrar caja", GetType(aviCerrarCaja.ucCerrarCaja), "ControlesInicioOperacion", "btnSalirClick")
        Agregar("Caja", "Vales de caja", GetType(aviValeDeCaja.ucValeDeCaja), "InicializarControl", "")
        Agregar("Ventas", "Borrar información de ventas", GetType(aviBorraInformacion.ucBorraInformacion), "IniciarControl", "")
        Agregar("Ventas", "Cancelar tickets", GetType(aviCancTickets.ucCancTickets), "InicializarControl", "")
        Agregar("Ventas", "Revisión de ventas", GetType(clsRevisionDeVentas.ucRevisionDeVentas), "InicializarControl", "")
        Agregar("Ventas", "Consulta de precios", GetType(aviConsPrecios.ucConsPrecios), "InicializarControl", "btnSalirClick")
        Agregar("Ventas", "Caja", GetType(clsVentas.ucCaja), "ControlesEnInicioDeOperacion", "")
        Agregar("Ventas", "Cotizaciones", GetType(clsVentas.ucCotizador), "ControlesEnInicioDeOperacion", "")
        Agregar("Facturación", "Cancelar facturas", GetType(aviCancelarFactura.ucCancelarFacturaGlobal), "InicializarControl", "")
        Agregar("Facturación", "Notas de crédito", GetType(aviNotaDeCredito.ucNotaDeCredito), "InicializarControl", "")
        Agregar("Facturación", "Reimprimir facturas", GetType(aviReimprimirFactura.ucReimprimirFactura), "InicializarControl", "")
        Agregar("Cuentas por cobrar", "Cuentas por cobrar", GetType(brariLia.ucCuentasPorCobrar), "InicializarControl", "")
        Agregar("Cuentas por cobrar", "Cobranza diaria", GetType(syroLia.ucCXCDiaria), "", "CerrarElControl")
        Agregar("Cuentas por pagar", "Pagos a proveedores", GetType(fendaRex.ucCXPDiaria), "", "CerrarElControl")
        Agregar("Cuentas por pagar", "Captura de compras", GetType(jalsaRa.ucCuentasPorPagar), "InicializarControl", "")
        Agregar("Reportes", "Ventas diarias", GetType(aviRptVentasDiarias.ucRptVentasDiarias), "InicializarControl", "")
        Agregar("Reportes", "Corte de caja", GetType(aviRptCorteDeCaja.ucCorteDeCaja), "InicializarControl", "")
        Agregar("Reportes", "Compras", GetType(aviRptDeCompras.ucRptDeCompras), "InicializarControl", "")
        Agregar("Reportes", "Existencias", GetType(belvaTra.ucRptExistencias), "InicializarControl", "")
        Agregar("Reportes", "Estadística de ventas", GetType(aviEstadisticaVtasPorFecha.ucEstadisticaVtasPorFecha), "InicializarControl", "")
        Agregar("Configuración", "Parámetros generales", GetType(AviParametrosGenerales.ucParametrosGenerales), "InicializarControl", "")
        Agregar("Configuración", "Almacenes", GetType(norraNix.ucAlmacen), "InicializarControl", "CerrarElControl")
        Agregar("Configuración", "Grupos y usuarios", GetType(aviAutGruposYUsuarios.ucAutGruposYUsuarios), "InicializarControl", "btnSalirClick")
        Agregar("Configuración", "Página web", GetType(aviPaginaWeb.ucPaginaWeb), "InicializarControl", "CerrarElControl")
        MostrarLoAutorizado(Grupo)
    End Sub

    ''' <summary>
    ''' Deja a la vista las entradas del menú que el grupo tiene autorizadas entre las opciones de Grupos y usuarios
    ''' (AVI004OPC: los grupos del menú con profundidad 1 y sus entradas, con 2, debajo), y los grupos con alguna.
    ''' </summary>
    Private Sub MostrarLoAutorizado(Grupo As Integer)
        Dim Autorizadas As New HashSet(Of String)
        Dim GrupoDelMenu As String = ""
        Dim rs = New evdeRia.clsConsAutorizaciones().ConsultaAutorizacionesPorGrupo(ConfigurationManager.AppSettings("BaseDeDatos"), ConfigurationManager.AppSettings("Servidor"), Grupo)
        While rs.Read()
            If CInt(rs("Relationship")) = 1 Then GrupoDelMenu = rs("Text").ToString
            If CInt(rs("Relationship")) = 2 AndAlso CBool(rs("Autorizado")) Then Autorizadas.Add(GrupoDelMenu & "|" & rs("Text").ToString)
        End While
        rs.Close()
        For Each mnuGrupo As ToolStripMenuItem In mnuPrincipal.Items
            For Each Entrada As ToolStripItem In mnuGrupo.DropDownItems
                Entrada.Available = Autorizadas.Contains(mnuGrupo.Text & "|" & Entrada.Text)
            Next
            mnuGrupo.Available = mnuGrupo.DropDownItems.Cast(Of ToolStripItem)().Any(Function(e) e.Available)
        Next
    End Sub

    ''' <summary>
    ''' Agrega al grupo del menú una entrada que abre el control de tipo Tipo, lo inicia con
    ''' MetodoDeInicio y lo cierra cuando se dispara EventoDeCierre.
    ''' </summary>
    Private Sub Agregar(Grupo As String, Titulo As String, Tipo As Type, MetodoDeInicio As String, EventoDeCierre As String)
        Dim mnuGrupo As ToolStripMenuItem = mnuPrincipal.Items.OfType(Of ToolStripMenuItem)().FirstOrDefault(Function(m) m.Text = Grupo)
        If mnuGrupo Is Nothing Then
            mnuGrupo = New ToolStripMenuItem(Grupo)
            mnuPrincipal.Items.Add(mnuGrupo)
        End If
        mnuGrupo.DropDownItems.Add(Titulo, Nothing, Sub() Abrir(Tipo, MetodoDeInicio, EventoDeCierre))
    End Sub

    ''' <summary>
    ''' Crea el control, le asigna servidor, base de datos, usuario, almacén, caja, ancho del ticket, cliente
    ''' genérico y versión de las facturas (los que tenga), lo acomoda en la ventana y llama a su método de inicio (si tiene).
    ''' </summary>
    Public Function Abrir(Tipo As Type, MetodoDeInicio As String, EventoDeCierre As String) As Control
        CerrarElControl()
        Dim uc As Control = CType(Activator.CreateInstance(Tipo), Control)
        For Each Propiedad As String In {"Servidor", "BaseDeDatos", "NombreDeUsuario", "Almacen", "Caja", "Ticket58", "Ticket80", "ClienteGenerico", "VersionFactura"}
            Dim pi As PropertyInfo = Tipo.GetProperty(Propiedad)
            If pi IsNot Nothing AndAlso pi.CanWrite Then
                pi.SetValue(uc, Convert.ChangeType(Ajuste(Propiedad), pi.PropertyType), Nothing)
            End If
        Next
        ' Los controles que guardan lo que reciben en campos públicos p<Ajuste> (pServidor, pCaja, ...).
        For Each Campo As FieldInfo In Tipo.GetFields().Where(Function(f) f.Name.StartsWith("p") AndAlso Ajuste(f.Name.Substring(1)) IsNot Nothing)
            Campo.SetValue(uc, Convert.ChangeType(Ajuste(Campo.Name.Substring(1)), Campo.FieldType))
        Next

        ' El evento de cierre llama a CerrarElControl, sea cual sea su firma.
        Dim ev As EventInfo = Tipo.GetEvent(EventoDeCierre)
        If ev IsNot Nothing Then
            Dim Parametros = ev.EventHandlerType.GetMethod("Invoke").GetParameters().Select(Function(p) Expression.Parameter(p.ParameterType)).ToArray()
            Dim Cuerpo = Expression.Call(Expression.Constant(Me), GetType(frmPrincipal).GetMethod("CerrarElControl"))
            ev.AddEventHandler(uc, Expression.Lambda(ev.EventHandlerType, Cuerpo, Parametros).Compile())
        End If

        uc.Dock = DockStyle.Fill
        Controls.Add(uc)
        uc.BringToFront()
        ucActivo = uc
        If MetodoDeInicio <> "" Then Tipo.GetMethod(MetodoDeInicio, Type.EmptyTypes).Invoke(uc, Nothing)
        AjustarAnclados(uc)
        Return uc
    End Function

    ''' <summary>
    ''' Mono escala un control de usuario anidado después de anclarlo, y el que está anclado abajo queda más alto que su
    ''' contenedor (el estado de cuenta de Clientes pierde su botón Imprimir): se ajusta a él, y el ancla lo sigue.
    ''' </summary>
    Private Shared Sub AjustarAnclados(c As Control)
        For Each h As Control In c.Controls
            If TypeOf h Is UserControl AndAlso (h.Anchor And AnchorStyles.Bottom) <> 0 AndAlso h.Bottom > c.ClientSize.Height Then h.Height = c.ClientSize.Height - h.Top
            AjustarAnclados(h)
        Next
    End Sub

    ''' <summary>El valor que recibe un control: el usuario que entró, o el de la configuración.</summary>
    Private Function Ajuste(Nombre As String) As String
        Return If(Nombre = "NombreDeUsuario", NombreDeUsuario, ConfigurationManager.AppSettings(Nombre))
    End Function

    ''' <summary>
    ''' Quita de la ventana el control abierto.
    ''' </summary>
    Public Sub CerrarElControl()
        If ucActivo IsNot Nothing Then
            Controls.Remove(ucActivo)
            ucActivo.Dispose()
            ucActivo = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Mono deja deshabilitadas las ventanas que un diálogo modal deshabilitó si el diálogo se oculta
    ''' (Hide) en lugar de cerrarse, y el programa oculta así sus diálogos; .NET las vuelve a
    ''' habilitar. Se habilita de nuevo el último diálogo modal visible o, si no hay ninguno, todas.
    ''' </summary>
    Private Sub HabilitarTrasUnDialogo(sender As Object, e As EventArgs)
        Dim Formas = Application.OpenForms.Cast(Of Form)().ToList()
        Dim Modal = Formas.LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        For Each f In If(Modal Is Nothing, Formas, New List(Of Form) From {Modal}).Where(Function(x) Not x.Enabled)
            f.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Dos avisos que Mono no da y los controles esperan, como en .NET: el DataGridView no avisa que se
    ''' marcó una casilla (no lanza CurrentCellDirtyStateChanged, IsCurrentCellDirty siempre es False y
    ''' NotifyCurrentCellDirty solo repinta la celda; los controles confirman ahí la edición para reaccionar
    ''' en CellValueChanged), y el ComboBox de lista fija (DropDownList) no lanza TextChanged al cambiar la
    ''' selección. Cada rejilla y cada ComboBox de las ventanas que se abren, también de los diálogos, avisa.
    ''' </summary>
    Private Sub EngancharControles(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) FormasEnganchadas.Add(x)).ToList()
            Enganchar(f, Nothing)
        Next
    End Sub

    Private Sub Enganchar(sender As Object, e As ControlEventArgs)
        Dim c As Control = If(e Is Nothing, CType(sender, Control), e.Control)
        If TypeOf c Is DataGridView Then
            RemoveHandler CType(c, DataGridView).CellContentClick, AddressOf AvisarCasilla
            AddHandler CType(c, DataGridView).CellContentClick, AddressOf AvisarCasilla
            SinAvisosAlAgregar(CType(c, DataGridView))
        ElseIf EsMono AndAlso c.GetType() Is GetType(ComboBox) Then
            RemoveHandler CType(c, ComboBox).SelectedIndexChanged, AddressOf AvisarCambioDeTexto
            AddHandler CType(c, ComboBox).SelectedIndexChanged, AddressOf AvisarCambioDeTexto
        End If
        ' Los controles que se agreguen después también avisan.
        RemoveHandler c.ControlAdded, AddressOf Enganchar
        AddHandler c.ControlAdded, AddressOf Enganchar
        For Each h As Control In c.Controls
            Enganchar(h, Nothing)
        Next
    End Sub

    Private Shared Sub AvisarCambioDeTexto(sender As Object, e As EventArgs)
        If CType(sender, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
            GetType(Control).GetMethod("OnTextChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(sender, {EventArgs.Empty})
        End If
    End Sub

    Private Shared ReadOnly CambioDeValor As Object = GetType(DataGridView).GetField("CellValueChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static)?.GetValue(Nothing)
    Private Shared ReadOnly Eventos As PropertyInfo = GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private Shared ReadOnly Envolturas As New System.Runtime.CompilerServices.ConditionalWeakTable(Of DataGridView, System.Runtime.CompilerServices.StrongBox(Of [Delegate]))

    ''' <summary>
    ''' Rows.Add y Rows.Insert con los valores del renglón: Mono agrega el renglón y luego le pone los valores, y lanza
    ''' CellValueChanged por cada celda; .NET los pone antes de agregarlo y no avisa. Los manejadores de CellValueChanged
    ''' de la rejilla quedan envueltos para no recibir esos avisos.
    ''' </summary>
    Private Shared Sub SinAvisosAlAgregar(dgv As DataGridView)
        If CambioDeValor Is Nothing Then Return
        Dim Lista = CType(Eventos.GetValue(dgv), System.ComponentModel.EventHandlerList)
        Dim Actual = Lista(CambioDeValor)
        Dim Puesta = Envolturas.GetOrCreateValue(dgv)
        If Actual Is Nothing OrElse Actual Is Puesta.Value Then Return
        Dim Manejadores = CType(Actual, DataGridViewCellEventHandler)
        Dim Envoltura As DataGridViewCellEventHandler = Sub(s, e)
                                                             If Not AlAgregarRenglon() Then Manejadores(s, e)
                                                         End Sub
        Lista.RemoveHandler(CambioDeValor, Actual)
        Lista.AddHandler(CambioDeValor, Envoltura)
        Puesta.Value = Envoltura
    End Sub

    Private Shared Function AlAgregarRenglon() As Boolean
        Dim Metodos = New StackTrace().GetFrames().Select(Function(f) f.GetMethod()).ToList()
        Return Metodos.Any(Function(m) m.DeclaringType Is GetType(DataGridViewRow) AndAlso m.Name = "SetValues") AndAlso
               Metodos.Any(Function(m) m.DeclaringType Is GetType(DataGridViewRowCollection) AndAlso (m.Name = "Add" OrElse m.Name = "Insert"))
    End Function

    ''' <summary>
    ''' Lo que .NET hace cuando el ratón o la barra espaciadora cambian la casilla: la celda queda sucia
    ''' y se lanza CurrentCellDirtyStateChanged (en .NET no existe ese campo de Mono y aquí no se hace
    ''' nada). Ya confirmada, la celda sale de la edición, porque Mono la confirmaría otra vez en el
    ''' siguiente clic y CellValueChanged llegaría dos veces. Si CellBeginEdit canceló la edición, Mono
    ''' cambia la casilla de todos modos; se deshace.
    ''' </summary>
    Private Shared Sub AvisarCasilla(sender As Object, e As DataGridViewCellEventArgs)
        Dim dgv = CType(sender, DataGridView)
        Dim Casilla = TryCast(dgv.CurrentCell, DataGridViewCheckBoxCell)
        If CeldaSucia Is Nothing OrElse Casilla Is Nothing OrElse dgv.CurrentCellAddress <> New Point(e.ColumnIndex, e.RowIndex) Then Return
        If Not Casilla.IsInEditMode Then Casilla.EditingCellValueChanged = False : dgv.InvalidateCell(Casilla) : Return
        If Casilla.EditingCellValueChanged AndAlso Not dgv.IsCurrentCellDirty Then
            CeldaSucia.SetValue(dgv, True)
            GetType(DataGridView).GetMethod("OnCurrentCellDirtyStateChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {EventArgs.Empty})
            CeldaSucia.SetValue(dgv, False)
        End If
        If Not Casilla.EditingCellValueChanged AndAlso Not Casilla.OwningRow.IsNewRow Then dgv.CancelEdit()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        RemoveHandler Application.Idle, AddressOf HabilitarTrasUnDialogo
        RemoveHandler Application.Idle, AddressOf EngancharControles
        MyBase.OnFormClosed(e)
    End Sub
End Class
