' Runs the accounts-payable stored procedures of one database and hands their results back to the
' caller. Each function follows the same path: it copies its first two arguments into the shared
' BaseDeDatos and Server values, then lets PrepararConexion and PrepararComandoPA build the
' connection and the stored-procedure command. It then binds typed parameters, opens the
' connection with AbrirConexion and returns a live SqlDataReader. Most readers are opened with
' CloseConnection, so the caller owns the connection until it closes the reader. Two functions
' instead fill a disconnected DataSet on a connection of their own. The class imposes no order
' between its functions, because each call sets up its own connection from scratch.
Option Strict Off
Option Explicit On

Imports clsProcGenerales

''' <summary>
''' Has no fields of its own. Every function receives the database and server names as its first two
''' arguments, so one instance can work against a different database on each call.
''' </summary>
Public Class clsMantCXP
    ''' <summary>
    ''' Passes a supplier, user and update date to sp_CrearRegistroCuentasPorPagar and returns a
    ''' reader over whatever the procedure selects. The caller must read and close that reader,
    ''' since closing it is what releases the connection opened here.
    ''' </summary>
    Public Function CrearRegistro(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Usuario As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        ' The objects created just above are dropped here. CMD stays Nothing until
        ' PrepararComandoPA runs, so the Parameters calls below work only because that helper
        ' assigns the command back through its argument.
        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        ' BaseDeDatos and Server are not declared in this class, so they are state shared beyond
        ' this call. They are set before PrepararConexion runs and keep their values after this
        ' function returns, which is why every function here assigns them again instead of relying
        ' on a previous call.
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_CrearRegistroCuentasPorPagar")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        ' With an explicit size, SqlClient sends at most 15 characters. A 20-character user name
        ' therefore reaches the procedure as its first 15 characters.
        CMD.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        ' The update date travels as text rather than a date type, so its format is whatever the
        ' caller passes. Ten characters fit a four-digit year, month and day with two separators.
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        Call AbrirConexion(CNNSQL)
        ' CloseConnection ties the connection's life to the reader. Closing or disposing the
        ' returned reader closes the connection, while a reader that is never closed keeps it
        ' open.
        CrearRegistro = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends the header of one account to sp_ActualizarCuentasPorPagar: warehouse, date, order,
    ''' note and invoice references, payment count and period, starting point and advance. The
    ''' Object parameters let a caller pass values that may be missing, and those values pass
    ''' through oProcGenerales helpers before they are bound.
    ''' </summary>
    Public Function ActualizarCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal Almacen As Integer, ByVal Fecha As String, ByVal OrdenDeCompra As Object, ByVal Nota As Object, ByVal Factura As Object, ByVal LetraDeFactura As Object, ByVal FechaDeFactura As Object, ByVal CantidadDePagos As Integer, ByVal PeriodoDeTiempo As Integer, ByVal APartirDe As Object, ByVal Anticipo As Decimal, ByVal Usuario As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ActualizarCuentasPorPagar")
        ' The With block only shortens the oProcGenerales calls; all command building still
        ' happens on CMD.
        With oProcGenerales
            '------------------------------------------------ asignacion de los Parametros de entrada y salida 
            'Parametros de entrada
            CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
            CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
            CMD.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            ' Text fields pass through ValidaNulosCampoA and numeric ones through
            ' ValidaNulosCampoN, each with True as the second argument. The Integer and Decimal
            ' arguments are bound directly, because they cannot be Nothing: a Nothing passed for
            ' them arrives as 0.
            CMD.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = .ValidaNulosCampoA(Fecha, True)
            CMD.Parameters.Add("@OrdenDeCompra", SqlDbType.Int).Value = .ValidaNulosCampoN(OrdenDeCompra, True)
            CMD.Parameters.Add("@Nota", SqlDbType.Int).Value = .ValidaNulosCampoN(Nota, True)
            CMD.Parameters.Add("@Factura", SqlDbType.Int).Value = .ValidaNulosCampoN(Factura, True)
            CMD.Parameters.Add("@LetraDeFactura", SqlDbType.NVarChar, 10).Value = .ValidaNulosCampoA(LetraDeFactura, True)
            CMD.Parameters.Add("@FechaDeFactura", SqlDbType.NVarChar, 10).Value = .ValidaNulosCampoA(FechaDeFactura, True)
            ' CantidadDePagos and PeriodoDeTiempo get no range check here, so a zero or negative
            ' value reaches the procedure unchanged.
            CMD.Parameters.Add("@CantidadDePagos", SqlDbType.Int).Value = CantidadDePagos
            CMD.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = PeriodoDeTiempo
            CMD.Parameters.Add("@APartirDe", SqlDbType.NVarChar, 10).Value = .ValidaNulosCampoA(APartirDe, True)
            ' A Decimal bound as Float crosses as a double, so an advance of 0.1 arrives as the
            ' nearest binary value rather than exactly 0.1.
            CMD.Parameters.Add("@Anticipo", SqlDbType.Float).Value = Anticipo
            CMD.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
            CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

            Call AbrirConexion(CNNSQL)
            ' Unlike most functions here, the reader comes from EjecutarLector instead of
            ' ExecuteReader with CloseConnection. When the connection gets closed therefore
            ' depends on that helper.
            ActualizarCXP = EjecutarLector(CMD)
        End With
    End Function
    ''' <summary>
    ''' Writes one detail line of an account, keyed by supplier, account and Secuencia. The line
    ''' carries product codes, quantities, prices, taxes, discount, serial number and receipt flags.
    ''' MetodoDeImpacto is passed through unchanged, and its meaning is decided by
    ''' sp_ActualizarDetalleCXP.
    ''' </summary>
    Public Function ActualizarDetalleCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal Secuencia As Integer, ByVal Producto As String, ByVal Descripcion As String, ByVal ProductoLocal As String, ByVal Cantidad As Decimal, ByVal Unidad As String, ByVal ClaveProdServ As String, ByVal ClaveUnidad As String, ByVal PrecioUnitario As Decimal, ByVal PrecioUnitarioConImpuestos As Decimal, ByVal ImpuestosRetenidos As Decimal, ByVal ImpuestosTrasladados As Decimal, ByVal ImporteDeDescuento As Decimal, ByVal ImporteDeAportacionExcenta As Decimal, ByVal NumeroDeSerie As Object, ByVal CantidadRecibida As Decimal, ByVal Estado As Boolean, ByVal Recibido As Boolean, ByVal Fecha As String, ByVal MetodoDeImpacto As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ActualizarDetalleCXP")
        With oProcGenerales
            '------------------------------------------------ asignacion de los Parametros de entrada y salida 
            'Parametros de entrada
            CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
            CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
            CMD.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
            ' Producto and ProductoLocal skip the oProcGenerales wrapper. If either is Nothing,
            ' SqlClient does not send that parameter, and the procedure then uses its default or
            ' fails.
            CMD.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            CMD.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 254).Value = .ValidaNulosCampoA(Descripcion, True)
            CMD.Parameters.Add("@ProductoLocal", SqlDbType.NVarChar, 50).Value = ProductoLocal
            ' Cantidad and CantidadRecibida are Decimal, so they always hold a number (Nothing
            ' becomes 0) before they reach ValidaNulosCampoN.
            CMD.Parameters.Add("@Cantidad", SqlDbType.Float).Value = .ValidaNulosCampoN(Cantidad, True)
            CMD.Parameters.Add("@Unidad", SqlDbType.NVarChar, 255).Value = .ValidaNulosCampoA(Unidad, True)
            ' The sizes cap each code at the stated length: ClaveProdServ at 8 characters and
            ' ClaveUnidad at 5. A longer value is cut to that length when it is sent.
            CMD.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = .ValidaNulosCampoA(ClaveProdServ, True)
            CMD.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = .ValidaNulosCampoA(ClaveUnidad, True)
            CMD.Parameters.Add("@PrecioUnitario", SqlDbType.Float).Value = PrecioUnitario
            CMD.Parameters.Add("@PrecioUnitarioConImpuestos", SqlDbType.Float).Value = PrecioUnitarioConImpuestos
            CMD.Parameters.Add("@ImpuestosRetenidos", SqlDbType.Float).Value = ImpuestosRetenidos
            CMD.Parameters.Add("@ImpuestosTrasladados", SqlDbType.Float).Value = ImpuestosTrasladados
            CMD.Parameters.Add("@ImporteDeDescuento", SqlDbType.Float).Value = ImporteDeDescuento
            CMD.Parameters.Add("@ImporteDeAportacionExcenta", SqlDbType.Float).Value = ImporteDeAportacionExcenta
            CMD.Parameters.Add("@NumeroDeSerie", SqlDbType.NVarChar, 50).Value = .ValidaNulosCampoA(NumeroDeSerie, True)
            CMD.Parameters.Add("@CantidadRecibida", SqlDbType.Float).Value = .ValidaNulosCampoN(CantidadRecibida, True)
            ' Booleans map to Bit, so True is sent as 1 and False as 0.
            CMD.Parameters.Add("@Estado", SqlDbType.Bit).Value = Estado
            CMD.Parameters.Add("@Recibido", SqlDbType.Bit).Value = Recibido
            CMD.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = .ValidaNulosCampoA(Fecha, True)
            CMD.Parameters.Add("@MetodoDeImpacto", SqlDbType.Int).Value = MetodoDeImpacto

            Call AbrirConexion(CNNSQL)
            ' As in CrearRegistro, the caller must close this reader to release the connection.
            ActualizarDetalleCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
        End With
    End Function
    ''' <summary>
    ''' Applies a quantity to one local product in one warehouse through sp_ActualizarExistenciaCXP,
    ''' passing MetodoDeImpacto through unchanged. No supplier or account is sent, so the procedure
    ''' sees only the warehouse and product pair.
    ''' </summary>
    Public Function ActualizarExistenciaCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal ProductoLocal As String, ByVal Cantidad As Decimal, ByVal MetodoDeImpacto As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ActualizarExistenciaCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CMD.Parameters.Add("@ProductoLocal", SqlDbType.NVarChar, 50).Value = ProductoLocal
        ' Cantidad is declared Decimal but bound as NVarChar of 50, so the procedure receives a
        ' text form of the number rather than a numeric value.
        CMD.Parameters.Add("@Cantidad", SqlDbType.NVarChar, 50).Value = Cantidad
        CMD.Parameters.Add("@MetodoDeImpacto", SqlDbType.Int).Value = MetodoDeImpacto

        Call AbrirConexion(CNNSQL)
        ActualizarExistenciaCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Records one tax entry through sp_RegistrarImpuestoCXP, keyed by supplier, account, detail
    ''' Secuencia and Registro. The entry carries the rate, amount, base, factor type, tax code and
    ''' percentage.
    ''' </summary>
    Public Function RegistrarImpuestosCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal Secuencia As Integer, ByVal Registro As Integer, ByVal TipoDeImpuesto As String, ByVal Impuesto As String, ByVal Tasa As Decimal, ByVal Importe As Decimal, ByVal Base As Decimal, ByVal TipoFactor As String, ByVal ClaveImpuesto As String, ByVal Porcentaje As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_RegistrarImpuestoCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
        CMD.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        CMD.Parameters.Add("@Registro", SqlDbType.Int).Value = Registro
        ' TipoDeImpuesto is limited to one character, so only the first character of a longer
        ' string is sent.
        CMD.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        ' Impuesto is a fixed-length Char of 50, unlike the NVarChar fields around it, so a
        ' shorter value becomes a space-padded char(50) value.
        CMD.Parameters.Add("@Impuesto", SqlDbType.Char, 50).Value = Impuesto
        CMD.Parameters.Add("@Tasa", SqlDbType.Float).Value = Tasa
        CMD.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        CMD.Parameters.Add("@Base", SqlDbType.Float).Value = Base
        CMD.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        CMD.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        CMD.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = Porcentaje
        Call AbrirConexion(CNNSQL)

        RegistrarImpuestosCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Changes the status of one account through sp_CancelarReactivarCuentaCXP. Estatus picks the
    ''' action, and which values mean cancel and which mean reactivate is decided by the procedure.
    ''' </summary>
    Public Function CancelarReactivarCuentaCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal Estatus As Integer, ByVal Usuario As String, ByVal Fecha As String) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_CancelarReactivarCuentaCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
        CMD.Parameters.Add("@Estatus", SqlDbType.Int).Value = Estatus
        CMD.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        ' The Fecha argument is sent under the name @FechaDeActualizacion. It goes as fixed-length
        ' Char(10) rather than the NVarChar(10) used for the same name elsewhere, so a shorter
        ' text is padded with spaces to 10 characters.
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = Fecha

        Call AbrirConexion(CNNSQL)

        CancelarReactivarCuentaCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads one account by supplier and account number. Several functions below send the same two
    ''' keys in the same way and differ only in the procedure they run.
    ''' </summary>
    Public Function ConsultaCuentaPorPagar(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaCuentaPorPagar")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ConsultaCuentaPorPagar = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends the same supplier and account keys to sp_ConsultaProductosCXP.
    ''' </summary>
    Public Function ConsultaProductosPorCuenta(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaProductosCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ConsultaProductosPorCuenta = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends the same supplier and account keys to sp_ConsultaImpuestosCXP.
    ''' </summary>
    Public Function ConsultaImpuestosPorCuenta(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaImpuestosCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ConsultaImpuestosPorCuenta = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Lists the accounts of one supplier, filtered by TipoDeRegistro. Only its first character is
    ''' sent, and the procedure decides what each code selects.
    ''' </summary>
    Public Function ConsultaCuentasPorPagar(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal TipoDeRegistro As String) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaCuentasPorPagar")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@TipoDeRegistro", SqlDbType.Char, 1).Value = TipoDeRegistro

        Call AbrirConexion(CNNSQL)

        ConsultaCuentasPorPagar = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Deletes through sp_BorrarCuentaCXP yet still returns a reader. The caller must close it even
    ''' when it only wants the deletion done, otherwise the connection stays open.
    ''' </summary>
    Public Function BorrarCuentaCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_BorrarCuentaCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        BorrarCuentaCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends the supplier and account keys to sp_ObtenerInformacionCXPDatosGenerales.
    ''' </summary>
    Public Function ObtenerInformacionDatosGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ObtenerInformacionCXPDatosGenerales")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ObtenerInformacionDatosGenerales = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends the supplier and account keys to sp_ObtenerInformacionDeProductosCXP.
    ''' </summary>
    Public Function ObtenerInformacionDeProductosCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ObtenerInformacionDeProductosCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ObtenerInformacionDeProductosCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The function name mentions a note, but the keys sent are the supplier and account, and the
    ''' procedure run is sp_ObtenerInformacionDeImpuestosPorCuentaCXP.
    ''' </summary>
    Public Function ObtenerInformacionDeImpuestosPorNotaCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ObtenerInformacionDeImpuestosPorCuentaCXP")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ObtenerInformacionDeImpuestosPorNotaCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Despite the function's name, the procedure run here is
    ''' sp_ConsultaCalendarioDePagosAProveedor, keyed by supplier and account.
    ''' </summary>
    Public Function ObtenerInformacionDePagosCXP(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaCalendarioDePagosAProveedor")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ObtenerInformacionDePagosCXP = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites one payment, keyed by supplier, account and NumeroDePago, with its scheduled date
    ''' and amount. It also sends the paid details: form of payment, bank, operation number, amount,
    ''' date, time and notes. The Object arguments may be missing and pass through ValidaNulosCampoA
    ''' or ValidaNulosCampoN before binding.
    ''' </summary>
    Public Function RegrabarCalendarioDePagosParaProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal NumeroDePago As Integer, ByVal FechaProgramada As Object, ByVal ImporteProgramado As Decimal, ByVal FormaDePago As Object, ByVal Banco As Object, ByVal NumeroDeOperacion As Object, ByVal ImporteDeAbono As Decimal, ByVal FechaDeAbono As Object, ByVal HoraDeAbono As Object, ByVal Observaciones As Object, ByVal Usuario As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader


        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_RegrabarCalendarioDePagosParaProveedor")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
        CMD.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        ' Here oProcGenerales is called by name instead of through a With block; the values still
        ' pass through the same helper calls.
        CMD.Parameters.Add("@FechaProgramada", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaProgramada, True)
        CMD.Parameters.Add("@ImporteProgramado", SqlDbType.Float).Value = ImporteProgramado
        CMD.Parameters.Add("@FormaDePago", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(FormaDePago, True)
        CMD.Parameters.Add("@Banco", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Banco, True)
        CMD.Parameters.Add("@NumeroDeOperacion", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeOperacion, True)
        CMD.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = ImporteDeAbono
        CMD.Parameters.Add("@FechaDeAbono", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeAbono, True)
        ' HoraDeAbono is capped at 8 characters, which fits hours, minutes and seconds with two
        ' separators. Observaciones is a fixed Char of 254, so short notes are padded and longer
        ' ones are cut.
        CMD.Parameters.Add("@HoraDeAbono", SqlDbType.Char, 8).Value = oProcGenerales.ValidaNulosCampoA(HoraDeAbono, True)
        CMD.Parameters.Add("@Observaciones", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, True)
        CMD.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        Call AbrirConexion(CNNSQL)
        ' As in ActualizarCXP, the reader comes from EjecutarLector, so closing the connection
        ' follows that helper.
        RegrabarCalendarioDePagosParaProveedor = EjecutarLector(CMD)
    End Function
    ''' <summary>
    ''' Takes the same arguments as RegrabarCalendarioDePagosParaProveedor minus the scheduled date
    ''' and amount, so only the paid details of one payment are sent. Unlike that function, this one
    ''' opens its reader with CloseConnection.
    ''' </summary>
    Public Function RegrabarPagoRealizado(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal NumeroDePago As Integer, ByVal FormaDePago As Object, ByVal Banco As Object, ByVal NumeroDeOperacion As Object, ByVal ImporteDeAbono As Decimal, ByVal FechaDeAbono As Object, ByVal HoraDeAbono As Object, ByVal Observaciones As Object, ByVal Usuario As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader


        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_RegrabarPagoRealizado")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
        CMD.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        CMD.Parameters.Add("@FormaDePago", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(FormaDePago, True)
        CMD.Parameters.Add("@Banco", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Banco, True)
        CMD.Parameters.Add("@NumeroDeOperacion", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeOperacion, True)
        CMD.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = ImporteDeAbono
        CMD.Parameters.Add("@FechaDeAbono", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeAbono, True)
        CMD.Parameters.Add("@HoraDeAbono", SqlDbType.Char, 8).Value = oProcGenerales.ValidaNulosCampoA(HoraDeAbono, True)
        CMD.Parameters.Add("@Observaciones", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, True)
        CMD.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        Call AbrirConexion(CNNSQL)
        RegrabarPagoRealizado = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Removes the payment calendar of one account by supplier and account. The returned reader
    ''' must be closed like the others.
    ''' </summary>
    Public Function BorrarCalendarioDePagosParaProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_BorrarCalendarioDePagosParaProveedor")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        BorrarCalendarioDePagosParaProveedor = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Returns a DataSet holding two tables, Resumen and Matriz, filled in turn for one process
    ''' date. Unlike the reader functions, the result is disconnected and keeps its rows after the
    ''' connection is disposed.
    ''' </summary>
    Public Function DSInformacionDeCXP(ByVal BdD As String, ByVal SVR As String, ByVal FechaDeProceso As Object) As DataSet
        Dim DS As New DataSet
        Dim CMD As SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection
        Dim DA As SqlClient.SqlDataAdapter

        BaseDeDatos = BdD
        Server = SVR
        ' PrepararConexion serves here only to supply a connection string. CNNSQL itself is never
        ' opened in this function; all the work runs on CNNSQLLocal.
        Call PrepararConexion(CNNSQL)

        '---------- Ejecuta Informacion para el Resumen de Cuentas por Pagar
        Using CNNSQLLocal As New SqlClient.SqlConnection(CNNSQL.ConnectionString)
            DA = New SqlClient.SqlDataAdapter
            CMD = New SqlClient.SqlCommand
            CMD.Connection = CNNSQLLocal
            ' The value 4 is CommandType.StoredProcedure; with Option Strict Off, the integer
            ' converts to the enum implicitly.
            CMD.CommandType = 4
            ' Each Fill runs the command once, so each of the two procedures gets its own
            ' 60-second limit.
            CMD.CommandTimeout = 60
            CMD.CommandText = ("sp_ObtieneCXPRetActFut")

            '@Fecha nvarchar(10)
            CMD.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = FechaDeProceso

            DA.SelectCommand = CMD

            ' Fill opens CNNSQLLocal when it is closed and closes it again afterwards, so no
            ' explicit Open is needed.
            DA.Fill(DS, "Resumen")

            '---------- Ejecuta Informacion para La matriz de Cuentas por Pagar
            CMD.CommandText = ("sp_ObtieneMatrizDeCXP")

            DA.SelectCommand = CMD

            ' Filling under a new table name adds Matriz alongside Resumen instead of merging its
            ' rows into Resumen.
            DA.Fill(DS, "Matriz")

            ' The result is assigned inside the Using block and returned after the connection has
            ' been disposed. If either Fill throws, the connection is still disposed and no
            ' DataSet is returned.
            DSInformacionDeCXP = DS
        End Using
    End Function
    Public Function ConsultaPagosXCuenta(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer) As SqlClient.SqlDataReader

        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        '------- preparar mantenimiento de detalle de Cuentas 
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_ConsultaPagosXCuenta")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada

        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta

        Call AbrirConexion(CNNSQL)

        ConsultaPagosXCuenta = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ' CXP: relaccion de adeudos por FECHA
    Public Function ConsultaAdeudosRHF(BDD As String, SVR As String, Fecha As String) As DataSet
        ' Runs only the first half of DSInformacionDeCXP, with the same procedure, parameter and
        ' timeout. The rows land in a table named ResumenCXP instead of Resumen, so code reading
        ' the result must use that name.
        Dim DS As New DataSet
        Dim CMD As SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection
        Dim DA As SqlClient.SqlDataAdapter

        BaseDeDatos = BDD
        Server = SVR
        Call PrepararConexion(CNNSQL)

        '---------- Ejecuta Informacion para el Resumen de Cuentas por Pagar
        Using CNNSQLLocal As New SqlClient.SqlConnection(CNNSQL.ConnectionString)
            DA = New SqlClient.SqlDataAdapter
            CMD = New SqlClient.SqlCommand
            CMD.Connection = CNNSQLLocal
            CMD.CommandType = 4
            CMD.CommandTimeout = 60
            CMD.CommandText = ("sp_ObtieneCXPRetActFut")

            '@Fecha nvarchar(10)
            CMD.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha

            DA.SelectCommand = CMD

            ' If Fill throws, the Using block still disposes CNNSQLLocal and the exception reaches
            ' the caller with nothing returned.
            DA.Fill(DS, "ResumenCXP")

            ConsultaAdeudosRHF = DS

        End Using

    End Function
    '****************************************************************************************************************************
    ' Mostrar CXP
    '****************************************************************************************************************************
    Public Function RestaurarPagoDeUnaCuentaDeUnProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Cuenta As Integer, ByVal NumeroDePago As Integer) As SqlClient.SqlDataReader

        ' Targets a single payment by supplier, account and NumeroDePago through
        ' sp_RestaurarPagoDeUnaCuentaDeUnProveedor; what restoring changes is decided by the
        ' procedure.
        Dim CMD As New SqlClient.SqlCommand
        Dim CNNSQL As New SqlClient.SqlConnection

        CNNSQL = Nothing
        CMD = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CNNSQL)
        Call PrepararComandoPA(CNNSQL, CMD, "sp_RestaurarPagoDeUnaCuentaDeUnProveedor")

        '------------------------------------------------ asignacion de los Parametros de entrada y salida 
        'Parametros de entrada
        CMD.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        CMD.Parameters.Add("@Cuenta", SqlDbType.Int).Value = Cuenta
        CMD.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago

        '-------------------------------------------------------------------------------------------
        Call AbrirConexion(CNNSQL)
        ' The caller must close this reader to release the connection, as with the other
        ' CloseConnection readers.
        RestaurarPagoDeUnaCuentaDeUnProveedor = CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
