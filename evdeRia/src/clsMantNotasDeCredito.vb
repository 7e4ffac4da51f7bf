' Wraps a set of SQL Server stored procedures for credit notes (Notas de Crédito): product
' lookups, saving a note's header, complement and detail rows, applying and cancelling notes,
' updating returned quantities, and reading lists and totals. Each method follows the same path.
' It stores the database and server names in BaseDeDatos and Server, lets PrepararConexion and
' PrepararComandoPA build the connection and the command for one named procedure, binds typed
' parameters, calls AbrirConexion and returns an open SqlDataReader. The reader is created with
' CommandBehavior.CloseConnection, so the connection is released only when the caller closes the
' reader. The save methods also return readers, so callers must close those too.
Imports System.Data.SqlClient
''' <summary>
''' Keeps no per-call variables at class level; the target database and server come in on every call
''' and are written to BaseDeDatos and Server, which are not declared in this class body and keep
''' the last call's values.
''' </summary>
Public Class clsMantNotasDeCredito
    ''' <summary>
    ''' Returns rows from sp_ProductosPorCliente for one customer number. Producto is typed Object,
    ''' so a caller can pass a string or DBNull.Value; either way it is bound as NChar of length 50.
    ''' </summary>
    Public Function ConsultarProductosPorCliente(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer, ByVal Producto As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        ' Both variables are cleared right after construction, so the connection and command used
        ' below are the ones PrepararConexion and PrepararComandoPA assign back into them. If no
        ' command were assigned, cmd.Parameters would fail on Nothing.
        cn = Nothing
        cmd = Nothing
        ' Assigned before PrepararConexion runs, so any use the connection setup makes of
        ' BaseDeDatos and Server sees this call's values, not a previous call's.
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ProductosPorCliente")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Same arguments and binding as ConsultarProductosPorCliente; only the procedure name differs,
    ''' so any difference in the rows returned comes from sp_ProductosPorClienteSinCancelados
    ''' itself.
    ''' </summary>
    Public Function ConsultarProductosPorClienteSinCancelados(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer, ByVal Producto As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ProductosPorClienteSinCancelados")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function ConsultarProductosPorEmpresaSinCancelados(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As Integer, ByVal Producto As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ProductosPorEmpresaSinCancelados")

        'Agregar parametros
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa
        cmd.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Takes no customer argument and sends only the product filter and a date range. The method
    ''' name ends in Fecha while the procedure name ends in Fechas, so a text search for one
    ''' spelling will not find the other.
    ''' </summary>
    Public Function ConsultarProductosSinClienteSCPorRangoDeFecha(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object, ByVal FechaDesde As Object, ByVal FechaHasta As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ProductosPorClienteSCPorRangoDeFechas")

        'Agregar parametros
        cmd.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        ' Both dates travel as ten-character NChar text rather than a date type, so the caller
        ' chooses the text format and the procedure interprets it.
        cmd.Parameters.Add("@FechaDesde", SqlDbType.NChar, 10).Value = FechaDesde
        cmd.Parameters.Add("@FechaHasta", SqlDbType.NChar, 10).Value = FechaHasta
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Saves a credit note header through sp_GrabarNotaDeCredito. AlmacenOrigen, CajaOrigen and
    ''' OperacionOrigen are Object so callers can pass DBNull.Value, yet they are still bound as
    ''' Int, so text that is not a number fails when the command converts it.
    ''' </summary>
    Public Function GrabarDatosNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer, ByVal Descripcion As String, ByVal AlmacenOrigen As Object, ByVal CajaOrigen As Object, ByVal OperacionOrigen As Object, ByVal Cliente As Integer, ByVal Fecha As Object, ByVal Hora As Object, ByVal Total As Decimal, ByVal NotaPorSobrante As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_GrabarNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmd.Parameters.Add("@Descripcion", SqlDbType.NChar, 100).Value = Descripcion
        cmd.Parameters.Add("@AlmacenOrigen", SqlDbType.Int).Value = AlmacenOrigen
        cmd.Parameters.Add("@CajaOrigen", SqlDbType.Int).Value = CajaOrigen
        cmd.Parameters.Add("@OperacionOrigen", SqlDbType.Int).Value = OperacionOrigen
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' Fecha is limited to ten characters and Hora to eight; both are Object, so the caller
        ' decides how they are turned into text.
        cmd.Parameters.Add("@Fecha", SqlDbType.NChar, 10).Value = Fecha
        cmd.Parameters.Add("@Hora", SqlDbType.NChar, 8).Value = Hora
        ' Total is a Decimal but the parameter is Float, so it is converted to a double; an amount
        ' such as 0.1 becomes the nearest binary value rather than an exact decimal.
        cmd.Parameters.Add("@Total", SqlDbType.Float).Value = Total
        ' NotaPorSobrante is passed through as a plain Integer. The two 'no aplicadas' list
        ' methods further down call separate procedures for normal notes and for por-sobrante
        ' notes.
        cmd.Parameters.Add("@NotaPorSobrante", SqlDbType.Int).Value = NotaPorSobrante
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Saves the complement of a credit note: series, folio, seals, certificates, amounts, currency
    ''' and payment data, plus the stamping data in the C-prefixed arguments. It takes the same
    ''' NotaDeCredito key argument as the header and detail save methods.
    ''' </summary>
    Public Function GrabarComplementoNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer, ByVal Version As Object, ByVal Serie As Object, ByVal Folio As Object, ByVal Sello As Object, ByVal FormaDePago As Object, ByVal noCertificado As Object, ByVal Certificado As Object, ByVal CondicionesDePago As Object, ByVal SubTotal As Decimal, ByVal Descuento As Decimal, ByVal MotivoDescuento As Object, ByVal TipoCambio As Decimal, ByVal Moneda As Object, ByVal Total As Decimal, ByVal ImporteEnLetra As Object, ByVal TipoDeComprobante As Object, ByVal Exportacion As Object, ByVal MetodoDePago As Object, ByVal LugarExpedicion As Object, ByVal Periodicidad As Object, ByVal Meses As Object, ByVal Año As Object, ByVal Emisor As Integer, ByVal Receptor As Integer, ByVal CVersion As Object, ByVal CUUID As Object, ByVal CFechaTimbrado As Object, ByVal CSelloCFD As Object, ByVal CNoCertificadoSAT As Object, ByVal CSelloSAT As Object, ByVal CCodigoQR As Object, ByVal CCadenaOriginal As Object, ByVal CLeyenda As Object, ByVal CRfcProvCertif As Object, ByVal TipoDeRelacion As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_GrabarComplementoNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        ' Each quoted parameter name, with its mixed casing (@formaDePago, @Moneda, @subTotal), is
        ' the name the procedure receives. Renaming one here without changing the procedure breaks
        ' the call, while the VB argument names are free.
        cmd.Parameters.Add("@Version", SqlDbType.NVarChar, 5).Value = Version
        cmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        cmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        cmd.Parameters.Add("@Sello", SqlDbType.NVarChar, 1000).Value = Sello
        cmd.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = FormaDePago
        cmd.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = noCertificado
        cmd.Parameters.Add("@certificado", SqlDbType.NVarChar, 1000).Value = Certificado
        cmd.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 1000).Value = CondicionesDePago
        ' SubTotal, Descuento and TipoCambio, like Total below, are Decimals sent as Float and are
        ' therefore converted to double before they reach the procedure.
        cmd.Parameters.Add("@subTotal", SqlDbType.Float).Value = SubTotal
        cmd.Parameters.Add("@descuento", SqlDbType.Float).Value = Descuento
        cmd.Parameters.Add("@motivoDescuento", SqlDbType.NVarChar, 500).Value = MotivoDescuento
        cmd.Parameters.Add("@tipoCambio", SqlDbType.Float).Value = TipoCambio
        cmd.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = Moneda
        cmd.Parameters.Add("@Total", SqlDbType.Float).Value = Total
        cmd.Parameters.Add("@importeEnLetra", SqlDbType.NVarChar, 256).Value = ImporteEnLetra
        cmd.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = TipoDeComprobante
        ' Exportacion, Periodicidad and Meses allow two characters and Año allows four, so callers
        ' must already hold these values as short codes.
        cmd.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = Exportacion
        cmd.Parameters.Add("@MetodoDePago", SqlDbType.NVarChar, 256).Value = MetodoDePago
        cmd.Parameters.Add("@LugarExpedicion", SqlDbType.NVarChar, 256).Value = LugarExpedicion
        cmd.Parameters.Add("@Periodicidad", SqlDbType.NVarChar, 2).Value = Periodicidad
        cmd.Parameters.Add("@Meses", SqlDbType.NVarChar, 2).Value = Meses
        cmd.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = Año
        ' Emisor and Receptor go as numbers to @Emisor_numero and @Receptor_numero; no issuer or
        ' receiver text is sent from this method.
        cmd.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = Emisor
        cmd.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = Receptor
        cmd.Parameters.Add("@Complemento_version", SqlDbType.NVarChar, 5).Value = CVersion
        ' A UUID in its usual text form is 36 characters long: 32 hex digits plus 4 hyphens. That
        ' is exactly this parameter's size.
        cmd.Parameters.Add("@Complemento_UUID", SqlDbType.NVarChar, 36).Value = CUUID
        cmd.Parameters.Add("@Complemento_FechaTimbrado", SqlDbType.NVarChar, 19).Value = CFechaTimbrado
        cmd.Parameters.Add("@Complemento_selloCFD", SqlDbType.NVarChar, 1000).Value = CSelloCFD
        cmd.Parameters.Add("@Complemento_noCertificadoSAT", SqlDbType.NVarChar, 50).Value = CNoCertificadoSAT
        cmd.Parameters.Add("@Complemento_selloSAT", SqlDbType.NVarChar, 1000).Value = CSelloSAT
        ' An Image parameter carries binary data, so CCodigoQR is expected to hold a byte array or
        ' DBNull.Value rather than text.
        cmd.Parameters.Add("@Complemento_CodigoQR", SqlDbType.Image).Value = CCodigoQR
        ' The parameter string is spelled @Complemento_CandenaOriginal while the argument is
        ' CCadenaOriginal; only the spelling inside the string matters to the procedure.
        cmd.Parameters.Add("@Complemento_CandenaOriginal", SqlDbType.NVarChar, 1000).Value = CCadenaOriginal
        cmd.Parameters.Add("@Complemento_Leyenda", SqlDbType.NVarChar, 1000).Value = CLeyenda
        cmd.Parameters.Add("@Complemento_RfcProvCertif", SqlDbType.NVarChar, 13).Value = CRfcProvCertif
        ' TipoDeRelacion is an Object bound as Int, so a number or DBNull.Value fits; non-numeric
        ' text would fail at conversion.
        cmd.Parameters.Add("@TipoDeRelacion", SqlDbType.Int).Value = TipoDeRelacion
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends one detail row per call to sp_GrabarDetalleNotaDeCredito, keyed by NotaDeCredito and
    ''' Consecutivo. It also passes Almacen, Caja, Operacion and Secuencia, which are Object so
    ''' DBNull.Value can be sent for them.
    ''' </summary>
    Public Function GrabarDetalleNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer, ByVal Consecutivo As Integer, ByVal Almacen As Object, ByVal Caja As Object, ByVal Operacion As Object, ByVal Secuencia As Object, ByVal Cantidad As Decimal, ByVal Unidad As Object, ByVal Producto As Object, ByVal Descripcion As String, ByVal PrecioUnitario As Decimal, ByVal ImporteDeVenta As Decimal, ByVal FormaDePago As Object, ByVal ClaveProdServ As Object, ByVal ClaveUnidad As Object, ByVal Descuento As Decimal, ByVal ObjetoImp As Object, ByVal UUID As Object, ByVal Porcentaje As Decimal) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_GrabarDetalleNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is bound as BigInt here, while the header's OperacionOrigen is bound as Int.
        ' An operation number above 2,147,483,647 therefore fits only in this row.
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = Cantidad
        cmd.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = Unidad
        ' The Producto argument feeds @noIdentificacion, which has room for 256 characters instead
        ' of the 50 used by the product lookups.
        cmd.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = Producto
        cmd.Parameters.Add("@Descripcion", SqlDbType.NChar, 100).Value = Descripcion
        ' ImporteDeVenta is the value that reaches @Importe, and it is converted from Decimal to
        ' Float like the other amounts in this class.
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = ImporteDeVenta
        cmd.Parameters.Add("@FormaDePago", SqlDbType.NVarChar, 2).Value = FormaDePago
        ' ClaveProdServ allows eight characters and ClaveUnidad allows five, so callers pass the
        ' codes themselves, not descriptions.
        cmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = ClaveProdServ
        cmd.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = ClaveUnidad
        cmd.Parameters.Add("@Descuento", SqlDbType.Float).Value = Descuento
        cmd.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = ObjetoImp
        cmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = UUID
        ' Porcentaje is bound to @PVNDC as Float.
        cmd.Parameters.Add("@PVNDC", SqlDbType.Float).Value = Porcentaje

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Applies a saved note against one store, till and operation through sp_AplicarNotaDeCredito.
    ''' All four arguments are typed, not Object, so DBNull.Value cannot be passed, and Operacion is
    ''' Int64 to match BigInt.
    ''' </summary>
    Public Function AplicarNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Int64) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_AplicarNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Takes Almacen before NotaDeCredito, the reverse of the order in AplicarNotaDeCredito, so
    ''' positional calls must follow this signature.
    ''' </summary>
    Public Function CancelarNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal NotaDeCredito As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_CancelarNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads one note's data by number. The returned reader starts before the first row, so callers
    ''' call Read before reading columns, and Read returns False when nothing matches.
    ''' </summary>
    Public Function DatosNotaDeCredito(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_DatosNotaDeCredito")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Updates the returned quantity on one sale line identified by store, till, operation, product
    ''' and sequence. Cantidad is sent as Float, and Funcion fits a single NChar character whose
    ''' meaning is decided by the procedure.
    ''' </summary>
    Public Function ActualizarCantidadDevuelta(ByVal BdD As String, ByVal Srvr As String, ByVal Cantidad As Decimal, ByVal Funcion As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Producto As String, ByVal Secuencia As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ActualizaCantidadDeProductoDevuelto")

        'Agregar parametros
        cmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = Cantidad
        cmd.Parameters.Add("@Funcion", SqlDbType.NChar, 1).Value = Funcion
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        cmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' NotaDeCredito arrives as Int64 but is bound as Int. Values up to 2,147,483,647 pass, and
    ''' larger ones fail when the command converts them.
    ''' </summary>
    Public Function ActualizarNumeroDeNDCOrigen(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Int64, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Int64) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_ActualizaNumeroDeNDCOrigen")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Lists notes for a customer and a company. Cliente and Empresa are Object bound as Int, so
    ''' either can be DBNull.Value, and how a null filter is treated is up to
    ''' sp_DatosNotasDeCreditoPorNumero.
    ''' </summary>
    Public Function DatosNotasDeCreditoPorNumero(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Object, ByVal Empresa As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_DatosNotasDeCreditoPorNumero")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same two arguments and binding as DatosNotasDeCreditoPorNumero; only the procedure called
    ''' differs.
    ''' </summary>
    Public Function DatosNotasDeCreditoPorDescripcion(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Object, ByVal Empresa As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_DatosNotasDeCreditoPorDescripcion")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Paired with DatosNDCPorSobranteNoAplicadas: the arguments and binding are the same, so the
    ''' caller picks which list it gets by choosing the method.
    ''' </summary>
    Public Function DatosNDCNormalesNoAplicadas(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Object, ByVal Empresa As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_DatosNDCNormalesNoAplicadas")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Lists por-sobrante notes through its own procedure, with Cliente and Empresa handled as in
    ''' the method above.
    ''' </summary>
    Public Function DatosNDCPorSobranteNoAplicadas(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Object, ByVal Empresa As Object) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_DatosNDCPorSobranteNoAplicadas")

        'Agregar parametros
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Returns quantity totals for one note through sp_NDCTotalesCantidadDeProductos.
    ''' DatosNDCTotales below sends the same single argument to sp_NDCTotales.
    ''' </summary>
    Public Function DatosNDCTotalesCantidadDeProducto(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_NDCTotalesCantidadDeProductos")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' When no note matches, ExecuteReader still returns a reader and Read returns False. Closing
    ''' it also closes the connection opened for this call.
    ''' </summary>
    Public Function DatosNDCTotales(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer) As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar la conexion
        PrepararConexion(cn)
        'Preparar el comando para el store procedure
        PrepararComandoPA(cn, cmd, "sp_NDCTotales")

        'Agregar parametros
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito

        'Abrir la conexion
        AbrirConexion(cn)

        'Listo para crear el reader y regresarlo
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
