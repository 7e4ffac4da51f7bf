''' <summary>
''' Los abonos de un crédito de un cliente (fecha e importe de cada cobro y lo pagado en él) y los productos de la venta
''' que lo originó. El anfitrión (ucCuentasPorCobrar) asigna los datos del crédito y al final TipoDeProceso, que los
''' muestra: "P" al pagar, "C" al consultar. Los demás datos (versión del CFDI, RFC, régimen, persona física o moral,
''' empresa, moneda, ticket, demostración) son los que el registro del pago ocupa.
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
            If pTipoDeProceso = "P" Or pTipoDeProceso = "C" Then MostrarCredito()
        End Set
    End Property

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        RaiseEvent CerrarElControl()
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
