' Wraps stored procedures that create, update, delete and query credit accounts and their
' payments. Each public method takes a database name and a server, binds its arguments as typed
' parameters, and runs one procedure. The target database is chosen by writing the shared values
' BaseDeDatos and Server, which are not declared here. PrepararConexion then prepares the
' connection and PrepararComandoPA attaches a stored-procedure command to it, so every method sets
' both values first. Most methods open the connection and return a live SqlDataReader that the
' caller must close, while the last two return a disconnected DataSet.
Imports System.Data.SqlClient
Imports System.Data
Imports clsProcGenerales

Public Class clsMantCXC
    ''' <summary>
    ''' Calls sp_ActualizaSaldoAnteriorEnCadaCobro for one credit. Unlike the other reader methods,
    ''' it hands the command to EjecutarLector instead of calling ExecuteReader here, so how and
    ''' when the connection closes depends on that helper.
    ''' </summary>
    Public Function ActualizaSaldoAnteriorEnCadaCobro(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        ' Both new objects are dropped at once. The cmm.Parameters calls below work only because
        ' PrepararConexion and PrepararComandoPA assign these variables, so those helpers must
        ' receive them by reference.
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        ' Must come before PrepararConexion. These shared values select the database and server
        ' for this call, and nothing here resets them afterwards, so they stay set for whatever
        ' runs next.
        Server = Srvr

        ' Order matters. PrepararConexion must fill cnn before PrepararComandoPA attaches the
        ' procedure to it; swapping the two calls would hand PrepararComandoPA a connection that
        ' is still Nothing.
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ActualizaSaldoAnteriorEnCadaCobro")
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito


        ' The connection is opened only after every parameter is bound; the command was already
        ' tied to cnn by PrepararComandoPA.
        AbrirConexion(cnn)
        Return EjecutarLector(cmm)
    End Function
    ''' <summary>
    ''' Creates a record through sp_CrearRegistroCuentasPorCobrar from client, warehouse, till and
    ''' operation values plus the user and update date, and returns whatever rows the procedure
    ''' selects.
    ''' </summary>
    Public Function CrearRegistro(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Cliente As Integer, _
                                             ByVal Almacen As Integer, _
                                             ByVal Caja As Integer, _
                                             ByVal Operacion As Long, _
                                             ByVal Usuario As String, _
                                             ByVal FechaDeActualizacion As String) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_CrearRegistroCuentasPorCobrar")
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a Long bound as BigInt, so values beyond the Integer range used for Almacen
        ' and Caja pass through unchanged.
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' With a fixed Size, SqlClient truncates longer input. A 20-character user name reaches
        ' the procedure as its first 15 characters.
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        ' CommandBehavior.CloseConnection ties the connection's lifetime to the returned reader.
        ' The caller must close or dispose the reader, and doing so also closes the connection
        ' opened above.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends the full set of header values for an account, including down payment and totals, to
    ''' sp_GrabarCuentasPorCobrar.
    ''' </summary>
    Public Function GrabaCuentasPorCobrar(ByVal BdD As String, ByVal Srvr As String, _
                                            ByVal Almacen As Integer, _
                                            ByVal Caja As Integer, _
                                            ByVal Operacion As Long, _
                                            ByVal Cliente As Integer, _
                                            ByVal OrdenDeCompra As Object, _
                                            ByVal CantidadDeAbonos As Integer, _
                                            ByVal PeriodoDeTiempo As Object, _
                                            ByVal APartirDe As Object, _
                                            ByVal PagoInicial As Decimal, _
                                            ByVal TotalACobrar As Decimal, _
                                            ByVal TotalCobrado As Decimal, _
                                            ByVal Usuario As String, _
                                            ByVal FechaDeActualizacion As String) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_GrabarCuentasPorCobrar")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Almacen, Caja and Operacion are the same three values that ConsultaCobros takes as its
        ' only keys.
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' OrdenDeCompra, PeriodoDeTiempo and APartirDe are typed Object, so they can carry
        ' DBNull.Value, which sends SQL NULL. Any other value must still convert to the declared
        ' type when the command executes.
        cmm.Parameters.Add("@OrdenDeCompra", SqlDbType.NVarChar, 10).Value = OrdenDeCompra
        ' CantidadDeAbonos is a plain Integer, while PeriodoDeTiempo beside it is Object, so only
        ' the period can be sent as NULL.
        cmm.Parameters.Add("@CantidadDeAbonos", SqlDbType.Int).Value = CantidadDeAbonos
        cmm.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = PeriodoDeTiempo
        cmm.Parameters.Add("@APartirDe", SqlDbType.NVarChar, 10).Value = APartirDe
        ' Decimal amounts are bound as SqlDbType.Float and travel as double-precision values. For
        ' example, 0.1D arrives as the nearest double, not as an exact decimal.
        cmm.Parameters.Add("@PagoInicial", SqlDbType.Float).Value = PagoInicial
        cmm.Parameters.Add("@TotalACobrar", SqlDbType.Float).Value = TotalACobrar
        cmm.Parameters.Add("@TotalCobrado", SqlDbType.Float).Value = TotalCobrado
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one payment through sp_GrabarCobros, carrying both the credit and abono numbers and
    ''' the warehouse, till and operation values.
    ''' </summary>
    Public Function GrabarCobros(ByVal BdD As String, ByVal Srvr As String, _
                                            ByVal Credito As Integer, _
                                            ByVal NumeroDeAbono As Integer, _
                                            ByVal Almacen As Integer, _
                                            ByVal Caja As Integer, _
                                            ByVal Operacion As Long, _
                                            ByVal Cliente As Integer, _
                                            ByVal LetraDeFactura As Object, _
                                            ByVal Factura As Object, _
                                            ByVal FechaDeCobro As Object, _
                                            ByVal ImporteDelCobro As Decimal, _
                                            ByVal ImporteDelAbono As Decimal, _
                                            ByVal FechaDeAbono As Object, _
                                            ByVal HoraDeAbono As Object, _
                                            ByVal Usuario As Object, _
                                            ByVal FechaDeActualizacion As Object _
                                            ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_GrabarCobros")
        ' Credito and NumeroDeAbono form the pair that ConsultaAbonoXCreditoYNumeroDeAbono and
        ' RegrabarAbonoFacturado use to address a single payment.
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmm.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmm.Parameters.Add("@LetraDeFactura", SqlDbType.NVarChar, 25).Value = LetraDeFactura
        ' Factura is Object but bound as Int, so a text such as "12A" fails when the command
        ' executes, not at this line.
        cmm.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        ' FechaDeCobro, FechaDeAbono and FechaDeActualizacion are all text capped at ten
        ' characters. The procedure receives them as strings, not as SQL dates.
        cmm.Parameters.Add("@FechaDeCobro", SqlDbType.NVarChar, 10).Value = FechaDeCobro
        cmm.Parameters.Add("@ImporteDelCobro", SqlDbType.Float).Value = ImporteDelCobro
        cmm.Parameters.Add("@ImporteDelAbono", SqlDbType.Float).Value = ImporteDelAbono
        cmm.Parameters.Add("@FechaDeAbono", SqlDbType.NVarChar, 10).Value = FechaDeAbono
        ' HoraDeAbono allows eight characters; longer time text is cut to its first eight.
        cmm.Parameters.Add("@HoraDeAbono", SqlDbType.NVarChar, 8).Value = HoraDeAbono
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Addresses a payment by Almacen, Caja, Operacion and NumeroDePago rather than by Credito,
    ''' with CajaDeRegistro passed as a separate value, and sends every payment field to
    ''' sp_RegrabarCobroRealizado.
    ''' </summary>
    Public Function RegrabarCobroRealizado(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, _
                                           ByVal Caja As Integer, _
                                           ByVal Operacion As Long, _
                                           ByVal NumeroDePago As Integer, _
                                           ByVal CajaDeRegistro As Integer, _
                                           ByVal Pagare As Object, _
                                           ByVal FechaDeCobro As Object, _
                                           ByVal ImporteDelCobro As Decimal, _
                                           ByVal ImporteDeAbono As Decimal, _
                                           ByVal FechaDeAbono As Object, _
                                           ByVal HoraDeAbono As Object, _
                                           ByVal Usuario As Object, _
                                           ByVal FechaDeActualizacion As Object _
                                           ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_RegrabarCobroRealizado")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmm.Parameters.Add("@CajaDeRegistro", SqlDbType.Int).Value = CajaDeRegistro
        ' Pagare holds up to 20 characters here, so an 18-character value arrives whole; anything
        ' longer is cut to 20.
        cmm.Parameters.Add("@Pagare", SqlDbType.NVarChar, 20).Value = Pagare
        cmm.Parameters.Add("@FechaDeCobro", SqlDbType.NVarChar, 10).Value = FechaDeCobro
        cmm.Parameters.Add("@ImporteDelCobro", SqlDbType.Float).Value = ImporteDelCobro
        cmm.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = ImporteDeAbono
        cmm.Parameters.Add("@FechaDeAbono", SqlDbType.NVarChar, 10).Value = FechaDeAbono
        cmm.Parameters.Add("@HoraDeAbono", SqlDbType.NVarChar, 8).Value = HoraDeAbono
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Queries sp_ConsultaCuentasPorCobrar by client and a one-character record type.
    ''' </summary>
    Public Function ConsultaCuentasPorCobrar(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Almacen As Integer, _
                                             ByVal Cliente As Integer, ByVal TipoDeRegistro As String) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaCuentasPorCobrar")
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' NChar(1) keeps a single character, so passing "AB" sends "A".
        cmm.Parameters.Add("@TipoDeRegistro", SqlDbType.NChar, 1).Value = TipoDeRegistro

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads rows for one operation, keyed only by the Almacen, Caja and Operacion values that
    ''' GrabaCuentasPorCobrar and GrabarCobros also send.
    ''' </summary>
    Public Function ConsultaCobros(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Almacen As Integer, _
                                             ByVal Caja As Integer, _
                                             ByVal Operacion As Long) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaCobros")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Filters by warehouse, client and a date range given as text. The procedure decides how the
    ''' text is compared, so the caller must use the format it expects.
    ''' </summary>
    Public Function ConsultaCuentasPorCobrarPorFecha(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Almacen As Integer, _
                                             ByVal Cliente As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaCuentasPorCobrarPorFecha")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' Each bound is capped at ten characters, so a date text with a time part appended is cut
        ' back to its first ten.
        cmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde
        cmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarCobros(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, _
                                           ByVal Caja As Integer, _
                                           ByVal Operacion As Long, _
                                           ByVal NumeroDePago As Integer, _
                                           ByVal CajaDeRegistro As Integer, _
                                           ByVal Pagare As Object, _
                                           ByVal FechaDeCobro As Object, _
                                           ByVal ImporteDelCobro As Decimal, _
                                           ByVal ImporteDelAbono As Decimal, _
                                           ByVal FechaDeAbono As Object, _
                                           ByVal HoraDeAbono As Object, _
                                           ByVal Usuario As Object, _
                                           ByVal FechaDeActualizacion As Object _
                                           ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_RegrabarCobros")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmm.Parameters.Add("@CajaDeRegistro", SqlDbType.Int).Value = CajaDeRegistro
        ' A 18-character pagaré is cut to 15 here, though RegrabarCobroRealizado would send it
        ' whole.
        cmm.Parameters.Add("@Pagare", SqlDbType.NVarChar, 15).Value = Pagare
        cmm.Parameters.Add("@FechaDeCobro", SqlDbType.NVarChar, 10).Value = FechaDeCobro
        cmm.Parameters.Add("@ImporteDelCobro", SqlDbType.Float).Value = ImporteDelCobro
        cmm.Parameters.Add("@ImporteDelAbono", SqlDbType.Float).Value = ImporteDelAbono
        cmm.Parameters.Add("@FechaDeAbono", SqlDbType.NVarChar, 10).Value = FechaDeAbono
        cmm.Parameters.Add("@HoraDeAbono", SqlDbType.NVarChar, 8).Value = HoraDeAbono
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Calls sp_BorrarCobros with the same four keys that RegrabarCobros takes. It still returns a
    ''' reader, so the caller must close it to release the connection even if nothing is read.
    ''' </summary>
    Public Function BorrarCobros(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, _
                                           ByVal Caja As Integer, _
                                           ByVal Operacion As Long, _
                                           ByVal NumeroDePago As Integer _
                                           ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_BorrarCobros")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Lists by Credito alone through sp_ConsultaPagosXCredito.
    ''' </summary>
    Public Function ConsultaAbonosXCredito(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Credito As Integer _
                                             ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaPagosXCredito")
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Narrows the lookup to one payment, using the Credito and NumeroDeAbono pair that
    ''' GrabarCobros writes.
    ''' </summary>
    Public Function ConsultaAbonoXCreditoYNumeroDeAbono(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Credito As Integer, _
                                           ByVal NumeroDeAbono As Integer _
                                           ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaAbonoXCreditoYNumeroDeAbono")
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmm.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Calls sp_ConsultaComplementoPagosXCredito with only the credit number as its key.
    ''' </summary>
    Public Function ConsultaComplementoDePagoXCredito(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Credito As Integer _
                                             ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaComplementoPagosXCredito")
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaCuentasPorCobrarXACOP(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, _
                                           ByVal Caja As Integer, _
                                           ByVal Operacion As Long, _
                                           ByVal Pago As Integer) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaCuentasPorCobrarXACOP")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmm.Parameters.Add("@Pago", SqlDbType.Int).Value = Pago

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Single-key query by client through sp_SaldoEnCreditoPorCliente. As with every reader method
    ''' here, the rows are available only while the returned reader stays open.
    ''' </summary>
    Public Function SaldoEnCreditosPorCliente(ByVal BdD As String, ByVal Srvr As String, _
                                              ByVal Cliente As Integer) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing

        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_SaldoEnCreditoPorCliente")
        cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores invoice letter and number against the payment addressed by Credito and NumeroDeAbono.
    ''' Both invoice values pass through oProcGenerales helpers before binding, instead of being
    ''' bound directly as in GrabarCobros.
    ''' </summary>
    Public Function RegrabarAbonoFacturado(ByVal BdD As String, ByVal Srvr As String, _
                                             ByVal Credito As Integer, _
                                             ByVal NumeroDeAbono As Integer, _
                                             ByVal LetraDeFactura As Object, _
                                             ByVal NumeroDeFactura As Object _
                                             ) As SqlDataReader
        'Declarando objetos de conexión.
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        cnn = Nothing
        cmm = Nothing
        'Asignando valores
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_RegrabarCobroPorFacturacion")
        cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmm.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Bound as fixed-length NChar(25), where GrabarCobros uses NVarChar(25) for the same
        ' parameter name.
        cmm.Parameters.Add("@LetraDeFactura", SqlDbType.NChar, 25).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFactura, True)
        cmm.Parameters.Add("@Factura", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(NumeroDeFactura, True)
        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Unlike the reader methods, it uses cnn only to obtain a connection string and runs the query
    ''' on a separate connection owned by the Using block. The result is a filled DataSet the caller
    ''' can keep after that connection is gone.
    ''' </summary>
    Public Function ConsultaCobranzaRHF(ByVal BDD As String, ByVal SVR As String, ByVal Fecha As String) As DataSet
        Dim DS As New DataSet
        Dim cnn As New SqlConnection
        BaseDeDatos = BDD : Server = SVR
        PrepararConexion(cnn)

        ' SqlDataAdapter.Fill opens this closed connection itself and closes it again when it
        ' finishes.
        Using SqlCnn As New SqlConnection(cnn.ConnectionString)
            Dim dta As New SqlDataAdapter
            Dim cmm As New SqlCommand

            With cmm
                .Connection = SqlCnn
                .CommandType = CommandType.StoredProcedure
                ' Allows sixty seconds instead of the default thirty before the command times out.
                .CommandTimeout = 60

                .CommandText = "sp_ObtieneCobranzaRetActFut"
                .Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
            End With

            dta.SelectCommand = cmm
            ' Rows land in a table named Resumen. If the procedure returns more result sets, Fill
            ' adds them as Resumen1, Resumen2 and so on.
            dta.Fill(DS, "Resumen")

            ' Returning inside Using still disposes SqlCnn. The DataSet already holds the rows, so
            ' it stays usable afterwards.
            Return DS
        End Using
    End Function

    ''' <summary>
    ''' Builds a two-table DataSet. It first runs the same procedure as ConsultaCobranzaRHF into
    ''' Resumen, then reuses the command for sp_ObtieneMatrizDeCobranza into Matriz.
    ''' </summary>
    Public Function DSInformacionDeCobranza(ByVal BdD As String, ByVal SVR As String, ByVal FechaDeProceso As Object) As DataSet

        Dim DS As New DataSet
        Dim cnn As New SqlConnection

        BaseDeDatos = BdD
        Server = SVR
        PrepararConexion(cnn)

        Using SqlCnn As New SqlConnection(cnn.ConnectionString)
            Dim dta As New SqlDataAdapter
            Dim cmm As New SqlCommand

            With cmm
                .Connection = SqlCnn
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60

                .CommandText = "sp_ObtieneCobranzaRetActFut"
                ' FechaDeProceso is Object, so DBNull.Value can be passed; whatever is set here
                ' stays on the command for both procedures.
                .Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = FechaDeProceso
            End With

            dta.SelectCommand = cmm
            dta.Fill(DS, "Resumen")

            ' Only CommandText changes, so the second procedure receives the same @Fecha parameter
            ' and sixty-second timeout, and it must accept a parameter of that name.
            cmm.CommandText = "sp_ObtieneMatrizDeCobranza"

            dta.SelectCommand = cmm
            ' Fill opens and closes the connection again for this call, so the two tables come
            ' from separate round trips, Resumen first and then Matriz.
            dta.Fill(DS, "Matriz")

            Return DS
        End Using
    End Function
End Class
