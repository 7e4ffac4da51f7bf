''' <summary>
''' Wraps payment-related stored procedures, one public function per procedure, each returning the
''' reader that EjecutarLector yields. Every function follows the same path: copy BdD and Srvr into
''' the shared BaseDeDatos and Server variables, call PrepararConexion, call PrepararComandoPA with
''' the procedure name, add typed named parameters, call AbrirConexion, and execute. BaseDeDatos and
''' Server are overwritten on each call, so the target is whatever the most recent call supplied.
''' Sale payments are keyed by Almacen, Caja and Operacion, narrowed by Consecutivo and Secuencia;
''' credit payments are keyed by Credito and a payment number.
''' </summary>
Public Class clsMantPagos

    ''' <summary>
    ''' Sends a new MetodoDePago for one payment, identified by the four keys Almacen, Caja,
    ''' Operacion and Consecutivo. MetodoDePago is typed Object, so whatever the caller passes is
    ''' assigned as the parameter value unchanged and only converted to text when the command runs.
    ''' </summary>
    Public Function ActualizarMetodoDePago(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                           ByVal MetodoDePago As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        ' The objects created by New on the two lines above are discarded here. From this point
        ' cnn and cmd hold only what PrepararConexion and PrepararComandoPA leave in them, and
        ' cmd.Parameters is used right after those calls, so the command has to come back through
        ' them.
        cnn = Nothing
        cmd = Nothing
        ' These two assignments come before PrepararConexion, and every function in this class
        ' keeps that order. They write variables outside this class, so two calls with different
        ' BdD or Srvr values overwrite each other.
        BaseDeDatos = BdD
        Server = Srvr
        ' The procedure name passed to PrepararComandoPA must match a stored procedure in the
        ' selected database, and every parameter name added below must match one that procedure
        ' declares, because parameters are bound by their @ names.
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_ActualizaMetodoDePago")

        ' Operacion is a Long and is bound as BigInt, so the full 64-bit range passes through;
        ' Almacen, Caja and Consecutivo are Integer and go as Int.
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' With a size of 3, SqlClient truncates a longer string to its first three characters, so
        ' "ABCD" reaches the procedure as "ABC". A Nothing value is not converted to DBNull by
        ' this line.
        cmd.Parameters.Add("@MetodoDePago", SqlDbType.NVarChar, 3).Value = MetodoDePago

        ' The connection is opened only after all parameters are in place, which keeps it closed
        ' while the command is being built. No Close or Dispose follows in this function, so
        ' releasing the reader and its connection falls to EjecutarLector or to the caller.
        Call AbrirConexion(cnn)
        ' The caller receives the reader directly and has to consume and close it before the
        ' connection can be released.
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Reads one payment, selected by the same four keys that ActualizarMetodoDePago updates.
    ''' </summary>
    Public Function DatosPago(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_DatosPago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Reads the payments of a whole operation: it omits Consecutivo, so the match is on Almacen,
    ''' Caja and Operacion alone, one level broader than DatosPago.
    ''' </summary>
    Public Function DatosPagos(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_DatosPagos")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Takes the same three keys as DatosPagos and differs only in the procedure it calls.
    ''' </summary>
    Public Function DatosDocumentosDeVenta(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_DatosDocumentosDeVenta")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Narrowest lookup in the class: the four payment keys plus Secuencia select a single payment
    ''' document. DatosDocumentosDePago drops Secuencia to reach every document of that payment.
    ''' </summary>
    Public Function DatosDocumentoDePago(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_DatosDocumentoDePago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Lists the documents of one payment using the four payment keys without Secuencia, the same
    ''' key set that SumaDocumentosDeUnPago uses.
    ''' </summary>
    Public Function DatosDocumentosDePago(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_DatosDocumentosDePago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Records a sale payment under the four keys. The amounts arrive as Decimal; FechaDelPago,
    ''' HoraDelPago and MetodoDePago are Object and are bound as given, with no formatting here,
    ''' unlike RegrabarPago, which formats its date and time before binding.
    ''' </summary>
    Public Function GrabarPago(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                           ByVal TotalAPagar As Decimal, ByVal FechaProgramada As Object, _
                                           ByVal Anticipo As Decimal, ByVal Importe As Decimal, ByVal ImporteEnVales As Decimal, _
                                           ByVal ImporteEnMonedaExtranjera As Decimal, ByVal ImporteEnDocumentos As Decimal, _
                                           ByVal ImporteEnDocumentosInternos As Decimal, ByVal CambioEntregado As Decimal, ByVal CambioEntregadoEnDocumentosInternos As Decimal, _
                                           ByVal CajaDeRegistro As Integer, ByVal FechaDelPago As Object, ByVal HoraDelPago As Object, ByVal MetodoDePago As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarPago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Each Decimal amount goes out as a Float parameter, so the server receives a
        ' double-precision value; for example, 1234.56 travels as the nearest double rather than
        ' as an exact decimal.
        cmd.Parameters.Add("@TotalAPagar", SqlDbType.Float).Value = TotalAPagar
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        cmd.Parameters.Add("@ImporteEnVales", SqlDbType.Float).Value = ImporteEnVales
        cmd.Parameters.Add("@ImporteEnMonedaExtranjera", SqlDbType.Float).Value = ImporteEnMonedaExtranjera
        cmd.Parameters.Add("@ImporteEnDocumentos", SqlDbType.Float).Value = ImporteEnDocumentos
        cmd.Parameters.Add("@ImporteEnDocumentosInternos", SqlDbType.Float).Value = ImporteEnDocumentosInternos
        cmd.Parameters.Add("@CambioEntregado", SqlDbType.Float).Value = CambioEntregado
        cmd.Parameters.Add("@CambioEntregadoEnDocumentosInternos", SqlDbType.Float).Value = CambioEntregadoEnDocumentosInternos
        ' Sizes 10 and 8 cap the text at ten and eight characters, and SqlClient truncates
        ' anything longer. The caller therefore has to supply the date and time already as short
        ' strings.
        cmd.Parameters.Add("@FechaDelPago", SqlDbType.NVarChar, 10).Value = FechaDelPago
        cmd.Parameters.Add("@HoraDelPago", SqlDbType.NVarChar, 8).Value = HoraDelPago
        cmd.Parameters.Add("@MetodoDePago", SqlDbType.NVarChar, 3).Value = MetodoDePago

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Rewrites an existing payment identified by the four keys, sending the breakdown of amounts
    ''' together with TotalPagado and the change given, plus the register, date and time of the
    ''' payment.
    ''' </summary>
    Public Function RegrabarPago(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                           ByVal Importe As Decimal, ByVal ImporteEnVales As Decimal, ByVal ImporteEnMonedaExtranjera As Decimal, _
                                           ByVal ImporteEnDocumentos As Decimal, ByVal ImporteEnDocumentosInternos As Decimal, _
                                           ByVal TotalPagado As Decimal, _
                                           ByVal CambioEntregado As Decimal, _
                                           ByVal CambioEntregadoEnDocumentosInternos As Decimal, _
                                           ByVal CajaDeRegistro As Integer, ByVal FechaDelPago As Object, ByVal HoraDelPago As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_RegrabarPago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        cmd.Parameters.Add("@ImporteEnVales", SqlDbType.Float).Value = ImporteEnVales
        cmd.Parameters.Add("@ImporteEnMonedaExtranjera", SqlDbType.Float).Value = ImporteEnMonedaExtranjera
        cmd.Parameters.Add("@ImporteEnDocumentos", SqlDbType.Float).Value = ImporteEnDocumentos
        cmd.Parameters.Add("@ImporteEnDocumentosInternos", SqlDbType.Float).Value = ImporteEnDocumentosInternos
        cmd.Parameters.Add("@TotalPagado", SqlDbType.Float).Value = TotalPagado
        cmd.Parameters.Add("@CambioEntregado", SqlDbType.Float).Value = CambioEntregado
        cmd.Parameters.Add("@CambioEntregadoEnDocumentosInternos", SqlDbType.Float).Value = CambioEntregadoEnDocumentosInternos
        ' CajaDeRegistro is sent as its own Int parameter, separate from @Caja, so the register
        ' that recorded the payment can differ from the key register.
        cmd.Parameters.Add("@CajaDeRegistro", SqlDbType.Int).Value = CajaDeRegistro
        ' The VB Format call turns the date into a four-digit year, a two-digit month and a
        ' two-digit day joined by hyphens, exactly ten characters, which fills the fixed NChar 10
        ' parameter without padding.
        cmd.Parameters.Add("@FechaDelPago", SqlDbType.NChar, 10).Value = Format(FechaDelPago, "yyyy-MM-dd")
        ' The "HH:mm:ss" pattern uses the 24-hour clock, so 3:07:09 in the afternoon becomes
        ' "15:07:09", eight characters to match NChar 8.
        cmd.Parameters.Add("@HoraDelPago", SqlDbType.NChar, 8).Value = Format(HoraDelPago, "HH:mm:ss")

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Uses the same four-key selection as DatosDocumentosDePago but calls a separate procedure
    ''' whose name indicates a total over the documents of one payment.
    ''' </summary>
    Public Function SumaDocumentosDeUnPago(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_SumaDocumentosDeUnPago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Records one payment document under the four payment keys, together with operation date and
    ''' time, SPEI key, payment certificate, string and seal, payment form, document number and
    ''' value, the sender and receiver bank details, and IVA. Only the key fields are bound
    ''' directly; every other value first passes through oProcGenerales.ValidaNulosCampoA or
    ''' ValidaNulosCampoN.
    ''' </summary>
    Public Function GrabarDocumentoDePago(ByVal BdD As String, ByVal Srvr As String, _
                                          ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                          ByVal FechaOperacion As Object, ByVal HoraOperacion As Object, ByVal ClaveSPEI As Object, _
                                          ByVal CertPago As Object, ByVal CadPago As Object, ByVal SelloPago As Object, ByVal FormaDePago As Object, _
                                          ByVal Documento As Object, ByVal Valor As Decimal, _
                                          ByVal EInstitucion As Object, ByVal ENumInstitucion As Object, ByVal ERFC As Object, ByVal ENombre As Object, _
                                          ByVal ERFCInstitucion As Object, ByVal ETipoDeCuenta As Object, ByVal ECuentaOrdenante As Object, ByVal TipoCadenaPago As Object, _
                                          ByVal EInstitucionExt As Object, _
                                          ByVal RInstitucion As Object, ByVal RNumInstitucion As Object, ByVal RRFC As Object, ByVal RNombre As Object, _
                                          ByVal RRFCInstitucion As Object, ByVal RTipoDeCuenta As Object, ByVal RCuenta As Object, ByVal RConcepto As Object, _
                                          ByVal IVA As Decimal) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarDocumentoDePago")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Every optional text field goes through ValidaNulosCampoA with True. Char parameters are
        ' fixed length, so a shorter value is padded by the server to 10 here, 8 for the time and
        ' 20 for the SPEI key.
        cmd.Parameters.Add("@FechaOperacion", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaOperacion, True)
        cmd.Parameters.Add("@HoraOperacion", SqlDbType.Char, 8).Value = oProcGenerales.ValidaNulosCampoA(HoraOperacion, True)
        cmd.Parameters.Add("@ClaveSPEI", SqlDbType.Char, 20).Value = oProcGenerales.ValidaNulosCampoA(ClaveSPEI, True)
        cmd.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        cmd.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        cmd.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, True)
        cmd.Parameters.Add("@FormaDePago", SqlDbType.Char, 2).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        cmd.Parameters.Add("@Documento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Documento, True)
        ' Valor and IVA are Decimal and go through ValidaNulosCampoN with False, while
        ' GrabarPagoPorAbonoDocumentos binds its Valor directly without that call.
        cmd.Parameters.Add("@Valor", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Valor, False)
        cmd.Parameters.Add("@Institucion", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(EInstitucion, True)
        ' This Int parameter takes the result of the text helper ValidaNulosCampoA, so the
        ' returned value has to be convertible to an integer when the command runs.
        cmd.Parameters.Add("@NumeroDeInstitucion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoA(ENumInstitucion, True)
        cmd.Parameters.Add("@RFCEmisor", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(ERFC, True)
        cmd.Parameters.Add("@NombreEmisor", SqlDbType.NVarChar, 80).Value = oProcGenerales.ValidaNulosCampoA(ENombre, True)
        ' The argument names do not match the parameter names here. ERFCInstitucion fills
        ' @RFCEmisorCuentaOrdenante, and further down EInstitucionExt fills
        ' @NombreBcoEmisorCtaOrdExt and RRFCInstitucion fills @RFCReceptorCuentaBeneficiario, so
        ' edits must follow the mapping rather than the names.
        cmd.Parameters.Add("@RFCEmisorCuentaOrdenante", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(ERFCInstitucion, True)
        cmd.Parameters.Add("@EmisorTipoDeCuenta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(ETipoDeCuenta, True)
        cmd.Parameters.Add("@CuentaOrdenante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ECuentaOrdenante, True)
        cmd.Parameters.Add("@TipoCadenaPago", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadenaPago, True)
        cmd.Parameters.Add("@NombreBcoEmisorCtaOrdExt", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(EInstitucionExt, True)
        cmd.Parameters.Add("@ReceptorInstitucion", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(RInstitucion, True)
        cmd.Parameters.Add("@ReceptorNumDeInstitucion", SqlDbType.Char, 3).Value = oProcGenerales.ValidaNulosCampoA(RNumInstitucion, True)
        cmd.Parameters.Add("@RFCReceptor", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(RRFC, True)
        cmd.Parameters.Add("@NombreReceptor", SqlDbType.NVarChar, 80).Value = oProcGenerales.ValidaNulosCampoA(RNombre, True)
        cmd.Parameters.Add("@RFCReceptorCuentaBeneficiario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RRFCInstitucion, True)
        cmd.Parameters.Add("@ReceptorTipoDeCuenta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(RTipoDeCuenta, True)
        cmd.Parameters.Add("@ReceptorCuenta", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(RCuenta, True)
        cmd.Parameters.Add("@ReceptorConcepto", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(RConcepto, True)
        cmd.Parameters.Add("@IVA", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IVA, False)

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Records one foreign-currency line of a payment, identified by the four payment keys plus
    ''' Secuencia, so one payment can carry several currency lines.
    ''' </summary>
    Public Function GrabarPagoMonedaExtranjera(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                           ByVal Secuencia As Integer, ByVal Moneda As Object, ByVal Importe As Decimal, _
                                           ByVal TipoDeCambio As Decimal, ByVal ValorMXN As Decimal) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarPagoMonedaExtranjera")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' A Char 3 parameter is fixed length: a shorter code is space-padded by the server, and a
        ' longer one is truncated to three characters before it is sent.
        cmd.Parameters.Add("@Moneda", SqlDbType.Char, 3).Value = Moneda
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        cmd.Parameters.Add("@TipoDeCambio", SqlDbType.Float).Value = TipoDeCambio
        ' Importe, TipoDeCambio and ValorMXN are all sent as given, and nothing here checks that
        ' ValorMXN equals Importe times TipoDeCambio. With Importe 100 and TipoDeCambio 17.5, the
        ' procedure receives whatever ValorMXN the caller computed, such as 1750.
        cmd.Parameters.Add("@ValorMXN", SqlDbType.Float).Value = ValorMXN

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    Public Function RegrabarCobroPorAbonoAlCredito(ByVal BdD As String, ByVal Srvr As String, _
                                                    ByVal Credito As Integer, ByVal NumeroDePago As Integer, _
                                                    ByVal FechaDelPago As Object, _
                                                    ByVal HoraDelPago As Object, ByVal Usuario As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_RegrabarCobroPorAbonoAlCredito")

        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDePago
        ' These values are Object and are not formatted here, so the caller must pass strings of
        ' at most 10 and 8 characters; longer text is truncated to that size.
        cmd.Parameters.Add("@FechaDeAbono", SqlDbType.NVarChar, 10).Value = FechaDelPago
        cmd.Parameters.Add("@HoraDeAbono", SqlDbType.NVarChar, 8).Value = HoraDelPago
        ' Usuario is capped at 15 characters and FechaDeActualizacion at 10, with the same
        ' truncation applying to longer strings.
        cmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        cmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Records a payment against a credit, keyed by Credito and NumeroDeAbono instead of the
    ''' Almacen, Caja and Operacion keys of the sale-payment functions. Only amounts in cash and
    ''' vouchers are sent here, while foreign-currency and document portions are recorded by
    ''' GrabarPagoPorAbonoME and GrabarPagoPorAbonoDocumentos under the same two keys.
    ''' </summary>
    Public Function GrabarPagoPorAbonoAlCredito(ByVal BdD As String, ByVal Srvr As String, _
                                                ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal TotalAPagar As Decimal, ByVal Importe As Decimal, _
                                                ByVal ImporteEnVales As Decimal, ByVal FechaDelPago As Object, ByVal HoraDelPago As Object, ByVal MetodoDePago As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarPagoPorAbonoAlCredito")

        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' As in GrabarPago, each Decimal amount becomes a Float parameter, so the server sees
        ' double-precision values.
        cmd.Parameters.Add("@TotalAPagar", SqlDbType.Float).Value = TotalAPagar
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        cmd.Parameters.Add("@ImporteEnVales", SqlDbType.Float).Value = ImporteEnVales
        ' The date, time and method are passed through unformatted into NVarChar parameters of 10,
        ' 8 and 3 characters, so the caller supplies text already in the shape the procedure
        ' expects.
        cmd.Parameters.Add("@FechaDelPago", SqlDbType.NVarChar, 10).Value = FechaDelPago
        cmd.Parameters.Add("@HoraDelPago", SqlDbType.NVarChar, 8).Value = HoraDelPago
        cmd.Parameters.Add("@MetodoDePago", SqlDbType.NVarChar, 3).Value = MetodoDePago

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function
    ''' <summary>
    ''' Records the foreign-currency portion of a credit payment under Credito and NumeroDeAbono.
    ''' Unlike GrabarPagoMonedaExtranjera, it has no Secuencia, so each call carries a single
    ''' currency per key pair as far as this code goes.
    ''' </summary>
    Public Function GrabarPagoPorAbonoME(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Moneda As Object, _
                                           ByVal Importe As Decimal, _
                                           ByVal TipoDeCambio As Decimal, ByVal ValorMXN As Decimal) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarPagoPorAbonoME")

        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Moneda is bound directly as Char 3, without the ValidaNulosCampoA pass that
        ' GrabarPagoPorAbonoDocumentos applies to its own Moneda.
        cmd.Parameters.Add("@Moneda", SqlDbType.Char, 3).Value = Moneda
        cmd.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        cmd.Parameters.Add("@TipoDeCambio", SqlDbType.Float).Value = TipoDeCambio
        cmd.Parameters.Add("@ValorMXN", SqlDbType.Float).Value = ValorMXN

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function
    ''' <summary>
    ''' Records a payment document for a credit payment, covering the same kinds of fields as
    ''' GrabarDocumentoDePago plus Moneda and TipoDeCambio, but keyed by Credito and NumeroDeAbono.
    ''' Several sizes and types differ from GrabarDocumentoDePago, so values cannot be copied
    ''' between the two without checking them.
    ''' </summary>
    Public Function GrabarPagoPorAbonoDocumentos(ByVal BdD As String, ByVal Srvr As String, _
                                          ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, _
                                          ByVal FechaOperacion As Object, ByVal HoraOperacion As Object, ByVal ClaveSPEI As Object, _
                                          ByVal CertPago As Object, ByVal CadPago As Object, ByVal SelloPago As Object, ByVal FormaDePago As Object, _
                                          ByVal Documento As Object, ByVal Valor As Decimal, ByVal Moneda As Object, _
                                          ByVal TipoDeCambio As Decimal, ByVal Institucion As Object, _
                                          ByVal ERFC As Object, ByVal ENombre As Object, _
                                          ByVal RFCEmisorCuentaOrdenante As Object, ByVal ETipoDeCuenta As Object, ByVal CtaOrdenante As Object, ByVal TipoCadenaPago As Object, ByVal NomBancoOrdExt As Object, _
                                          ByVal InstitucionReceptora As Object, _
                                          ByVal RRFC As Object, ByVal RNombre As Object, _
                                          ByVal RFCReceptorCtaBen As Object, ByVal RTipoDeCuenta As Object, ByVal CtaBeneficiario As Object, ByVal RConcepto As Object, _
                                          ByVal IVA As Decimal) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_GrabarPagoPorAbonoDocumentos")

        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmd.Parameters.Add("@FechaOperacion", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaOperacion, True)
        cmd.Parameters.Add("@HoraOperacion", SqlDbType.Char, 8).Value = oProcGenerales.ValidaNulosCampoA(HoraOperacion, True)
        cmd.Parameters.Add("@ClaveSPEI", SqlDbType.Char, 20).Value = oProcGenerales.ValidaNulosCampoA(ClaveSPEI, True)
        cmd.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        cmd.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        cmd.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, True)
        cmd.Parameters.Add("@FormaDePago", SqlDbType.Char, 2).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        ' Documento is Char 100 here but NVarChar 50 in GrabarDocumentoDePago, so the same value
        ' is space-padded to 100 characters here and cut at 50 there.
        cmd.Parameters.Add("@Documento", SqlDbType.Char, 100).Value = oProcGenerales.ValidaNulosCampoA(Documento, True)
        ' Valor is the only amount in this function bound without ValidaNulosCampoN, whereas
        ' TipoDeCambio and IVA go through it with False.
        cmd.Parameters.Add("@Valor", SqlDbType.Float).Value = Valor
        cmd.Parameters.Add("@Moneda", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        cmd.Parameters.Add("@TipoDeCambio", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TipoDeCambio, False)
        ' Institucion and InstitucionReceptora allow only 3 characters here, whereas the matching
        ' institution parameters in GrabarDocumentoDePago allow 100, so a longer value is cut to
        ' three characters.
        cmd.Parameters.Add("@Institucion", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Institucion, True)
        cmd.Parameters.Add("@RFCEmisor", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(ERFC, True)
        cmd.Parameters.Add("@NombreEmisor", SqlDbType.NVarChar, 80).Value = oProcGenerales.ValidaNulosCampoA(ENombre, True)
        ' The RFC parameters for the ordering and beneficiary accounts are 13 characters here and
        ' 15 in GrabarDocumentoDePago. A 15-character value loses its last two characters under
        ' this function.
        cmd.Parameters.Add("@RFCEmisorCuentaOrdenante", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RFCEmisorCuentaOrdenante, True)
        cmd.Parameters.Add("@EmisorTipoDeCuenta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(ETipoDeCuenta, True)
        ' CtaOrdenante and CtaBeneficiario are fixed Char 50, so shorter account numbers reach the
        ' server padded with trailing spaces.
        cmd.Parameters.Add("@CtaOrdenante", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaOrdenante, True)
        cmd.Parameters.Add("@TipoCadenaPago", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadenaPago, True)
        ' NomBancoOrdExt allows 300 characters, three times the 100 allowed for the matching
        ' @NombreBcoEmisorCtaOrdExt in GrabarDocumentoDePago.
        cmd.Parameters.Add("@NomBancoOrdExt", SqlDbType.NVarChar, 300).Value = oProcGenerales.ValidaNulosCampoA(NomBancoOrdExt, True)
        cmd.Parameters.Add("@InstitucionReceptora", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(InstitucionReceptora, True)
        cmd.Parameters.Add("@RFCReceptor", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(RRFC, True)
        cmd.Parameters.Add("@NombreReceptor", SqlDbType.NVarChar, 80).Value = oProcGenerales.ValidaNulosCampoA(RNombre, True)
        cmd.Parameters.Add("@RFCReceptorCtaBen", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RFCReceptorCtaBen, True)
        cmd.Parameters.Add("@ReceptorTipoDeCuenta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(RTipoDeCuenta, True)
        cmd.Parameters.Add("@CtaBeneficiario", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaBeneficiario, True)
        cmd.Parameters.Add("@ReceptorConcepto", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(RConcepto, True)
        cmd.Parameters.Add("@IVA", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IVA, False)

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function
    ''' <summary>
    ''' Calls the adjustment procedure for one credit payment, identified by Credito and
    ''' NumeroDeAbono, and records which user triggered it.
    ''' </summary>
    Public Function AjusteDeAbonosPorImporteDiferente(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Usuario As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(cnn)
        Call PrepararComandoPA(cnn, cmd, "sp_AjusteDeAbonosPorImporteDiferente")

        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Usuario is Object and is bound as fixed Char 15 without ValidaNulosCampoA, so a shorter
        ' name is space-padded and a longer one is truncated to 15 characters.
        cmd.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = Usuario

        Call AbrirConexion(cnn)
        Return EjecutarLector(cmd)
    End Function
End Class
