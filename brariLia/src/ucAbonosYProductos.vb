''' <summary>
''' Los abonos de un crédito de un cliente (fecha e importe de cada cobro y lo pagado en él) y los productos de la venta
''' que lo originó. El anfitrión (ucCuentasPorCobrar) asigna los datos del crédito y al final TipoDeProceso, que los
''' muestra: "P" al pagar, "C" al consultar. Con "P", Pagar abono cobra el abono elegido (btnPagar_Click) con la versión
''' del CFDI, la persona física o moral y el ticket que recibe; RFC, régimen, empresa, moneda y demostración solo se
''' guardan (el complemento de pago no se hace de demostración: pasa por la revisión del paquete de timbres).
''' </summary>
Public Class ucAbonosYProductos

    Public Event CerrarElControl()

    Private Const ckstrFormatoDeEfectivo = "$###,###,###,##0.00"

    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pVersionDeDemostracion As Boolean = True
    Private pVersionCFDI As String = ""
    Private pCliente As Integer = 0
    Private pRFC As String = ""
    Private pNombreCliente As String = ""
    Private pPersonaFoM As String = ""
    Private pRegimen As Object = Nothing
    Private pEmpresa As Integer = 0
    Private pCredito As Integer = 0
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pFechaOrigen As String = ""
    Private pOrdenDeCompra As String = ""
    Private pMoneda As String = ""
    Private pNombreDeUsuario As String = ""
    Private pImprimirTicket As String = "T"
    Private pTipoDeProceso As String = ""

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property
    Public WriteOnly Property VersionDeDemostracion() As Boolean
        Set(ByVal Value As Boolean)
            pVersionDeDemostracion = Value
        End Set
    End Property
    Public WriteOnly Property VersionCFDI() As String
        Set(ByVal Value As String)
            pVersionCFDI = Value
        End Set
    End Property
    Public WriteOnly Property Cliente() As Integer
        Set(ByVal Value As Integer)
            pCliente = Value
        End Set
    End Property
    Public WriteOnly Property RFC() As String
        Set(ByVal Value As String)
            pRFC = Value
        End Set
    End Property
    Public WriteOnly Property NombreCliente() As String
        Set(ByVal Value As String)
            pNombreCliente = Value
        End Set
    End Property
    Public WriteOnly Property PersonaFoM() As String
        Set(ByVal Value As String)
            pPersonaFoM = Value
        End Set
    End Property
    Public WriteOnly Property Regimen() As Object
        Set(ByVal Value As Object)
            pRegimen = Value
        End Set
    End Property
    Public WriteOnly Property Empresa() As Integer
        Set(ByVal Value As Integer)
            pEmpresa = Value
        End Set
    End Property
    Public WriteOnly Property Credito() As Integer
        Set(ByVal Value As Integer)
            pCredito = Value
        End Set
    End Property
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property
    Public WriteOnly Property Caja() As Integer
        Set(ByVal Value As Integer)
            pCaja = Value
        End Set
    End Property
    Public WriteOnly Property Operacion() As Long
        Set(ByVal Value As Long)
            pOperacion = Value
        End Set
    End Property
    Public WriteOnly Property FechaOrigen() As String
        Set(ByVal Value As String)
            pFechaOrigen = Value
        End Set
    End Property
    Public WriteOnly Property OrdenDeCompra() As String
        Set(ByVal Value As String)
            pOrdenDeCompra = Value
        End Set
    End Property
    Public WriteOnly Property Moneda() As String
        Set(ByVal Value As String)
            pMoneda = Value
        End Set
    End Property
    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property
    Public WriteOnly Property ImprimirTicket() As String
        Set(ByVal Value As String)
            pImprimirTicket = Value
        End Set
    End Property
    ''' <summary>
    ''' Se asigna al último, con los demás datos ya puestos: "P" (pagar) o "C" (consultar) muestran el crédito.
    ''' </summary>
    Public WriteOnly Property TipoDeProceso() As String
        Set(ByVal Value As String)
            pTipoDeProceso = Value
            btnPagar.Visible = pTipoDeProceso = "P"
            If pTipoDeProceso = "P" Or pTipoDeProceso = "C" Then MostrarCredito()
        End Set
    End Property

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        RaiseEvent CerrarElControl()
    End Sub

    ''' <summary>
    ''' Cobra el abono del renglón elegido como la Cobranza diaria (syroLia.ucCXCDiaria) cobra el de la fecha que se
    ''' pulsa, con sus mismos métodos: revisa que sea el primero sin pagar, lo cobra con el diálogo de pago de clsCapturarPago y, si el
    ''' pago se registró, imprime lo que se elija (comprobante, nota o complemento de pago de la factura, que se timbra con
    ''' el paquete de timbres). syroLia usa este ensamblado (frmSeleccionDeImpresion), así que se crea por su nombre. Después se
    ''' vuelven a leer los abonos.
    ''' </summary>
    Private Sub btnPagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPagar.Click
        If dgvAbonos.CurrentRow Is Nothing Then Exit Sub
        Dim Almacen As Integer = 0, Caja As Integer = 0, Operacion As Long = 0, ImporteDelAbono As Decimal = 0
        Dim Respuesta As Object = Nothing, UsoCFDI As String = ""
        Dim oCobranza As Object = Activator.CreateInstance(Type.GetType("syroLia.ucCXCDiaria, syroLia", True))
        oCobranza.Servidor = pServidor
        oCobranza.BaseDeDatos = pBaseDeDatos
        oCobranza.NombreDeUsuario = pNombreDeUsuario

        Dim NumeroDeAbono As Integer = oCobranza.ObtenerInformacionDeAbono(pCredito, dgvAbonos.CurrentRow.Cells("ABFechaDeCobro").Value, pVersionCFDI,
                                                                            Almacen, Caja, Operacion, ImporteDelAbono)
        If NumeroDeAbono > 0 Then
            oCobranza.MuestraLaVentanaDeRegistroDePago(pCliente, pCredito, NumeroDeAbono, ImporteDelAbono, Almacen, Caja, Operacion, Respuesta)
            If Respuesta = "NORMAL" Then
                Dim rsCliente As SqlClient.SqlDataReader = oMantClientes.ConsultaDatosClientes(pBaseDeDatos, pServidor, pCliente)
                If rsCliente.Read() Then UsoCFDI = rsCliente.Item("UsoCFDI").ToString.Trim
                rsCliente.Close()
                oCobranza.RegistrarElPagoDelAbono(pCliente, pPersonaFoM, UsoCFDI, pImprimirTicket, pCredito, NumeroDeAbono, ImporteDelAbono,
                                                  pVersionCFDI, Almacen, Caja, Operacion)
            End If
        End If
        oCobranza.Dispose()
        MostrarCredito()
    End Sub

    Private Sub MostrarCredito()
        Dim rsData As SqlClient.SqlDataReader = Nothing

        txtCliente.Text = pCliente & " " & pNombreCliente
        txtCredito.Text = pCredito
        txtOperacion.Text = pAlmacen & "-" & pCaja & "-" & pOperacion
        txtFechaOrigen.Text = pFechaOrigen
        txtOrdenDeCompra.Text = pOrdenDeCompra
        txtMoneda.Text = pMoneda

        dgvAbonos.Rows.Clear()
        rsData = oMantCXC.ConsultaAbonosXCredito(pBaseDeDatos, pServidor, pCredito)
        Do While rsData.Read()
            dgvAbonos.Rows.Add(rsData.Item("NumeroDeAbono"), rsData.Item("Fecha de cobro").ToString.Trim,
                               Format(rsData.Item("Importe del cobro"), ckstrFormatoDeEfectivo),
                               rsData.Item("Fecha de abono").ToString.Trim, rsData.Item("Hora de abono").ToString.Trim,
                               Format(rsData.Item("Importe de abono"), ckstrFormatoDeEfectivo),
                               rsData.Item("Letra de factura").ToString.Trim, rsData.Item("Factura").ToString.Trim)
        Loop
        rsData.Close()

        dgvProductos.Rows.Clear()
        rsData = New evdeRia.clsMantOpCaja().DatosVentaDetalle(pBaseDeDatos, pServidor, pAlmacen, pCaja, pOperacion)
        Do While rsData.Read()
            dgvProductos.Rows.Add(rsData.Item("Producto").ToString.Trim, rsData.Item("Descripcion").ToString.Trim,
                                  rsData.Item("Cantidad"), rsData.Item("Unidad").ToString.Trim,
                                  Format(rsData.Item("Precio unitario con impuestos"), ckstrFormatoDeEfectivo),
                                  Format(rsData.Item("Importe de venta con impuestos"), ckstrFormatoDeEfectivo))
        Loop
        rsData.Close()
        dgvProductos.AutoResizeColumns()
    End Sub

End Class
