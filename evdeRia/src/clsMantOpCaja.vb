''' <summary>
''' Wraps SQL Server stored procedures that read and write sale records keyed by Almacen, Caja and
''' Operacion, together with global invoice numbering and movements, tax lines, payments, loyalty
''' points and delivery addresses. Every public function runs the same sequence: it stores the
''' target database and server in BaseDeDatos and Server, prepares the connection with
''' PrepararConexion, prepares a command for one named procedure with PrepararComandoPA, adds typed
''' parameters, calls AbrirConexion and returns ExecuteReader with CommandBehavior.CloseConnection.
''' BaseDeDatos and Server are not locals, so each call overwrites them and they keep the values of
''' the most recent call. Each call prepares its own Cnn, and the caller owns the returned reader:
''' closing it closes that connection.
''' </summary>
Public Class clsMantOpCaja
    ''' <summary>
    ''' Runs sp_AsignaNumeroDeFactura33G for one Serie and Folio and hands back its rows as a
    ''' reader; nothing is read here, so the connection stays open until the caller closes that
    ''' reader.
    ''' </summary>
    Public Function AsignaNumeroDeFactura33G(BdD As String, Srvr As String, Serie As Object,
                                             Folio As Object) As SqlClient.SqlDataReader
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        ' Both variables are cleared right after creation, so from here on Cnn and Cmm must be
        ' supplied by PrepararConexion and PrepararComandoPA through their arguments; if Cmm were
        ' still Nothing after PrepararComandoPA, the first Parameters.Add below would throw a
        ' NullReferenceException.
        Cnn = Nothing : Cmm = Nothing
        ' These values are assigned before the connection is prepared and stay set after this call
        ' returns, so the next call to any method of this class replaces them with its own
        ' database and server.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_AsignaNumeroDeFactura33G")
        ' Serie and Folio are Object, so the caller decides the value type. With these sizes
        ' SqlClient sends at most 25 characters of Serie and 40 of Folio and cuts longer strings,
        ' e.g. a 30-character series arrives as its first 25.
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        ' ExecuteReader needs an open connection, so AbrirConexion has to come after the
        ' parameters and before the execute call.
        AbrirConexion(Cnn)
        ' CloseConnection ties the connection to the reader: when the caller closes the reader the
        ' connection closes too, and a reader that is never closed keeps its connection open.
        AsignaNumeroDeFactura33G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Same parameter names, types and sizes as AsignaNumeroDeFactura33G; the only difference is
    ''' the procedure sp_AsignaNumeroDeFactura40G, so a caller switches between the two just by
    ''' choosing the method.
    ''' </summary>
    Public Function AsignaNumeroDeFactura40G(BdD As String, Srvr As String, Serie As Object,
                                             Folio As Object) As SqlClient.SqlDataReader
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_AsignaNumeroDeFactura40G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        AbrirConexion(Cnn)
        AsignaNumeroDeFactura40G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads sp_DatosVentaMovimientosGlobal for one store, one register and one date passed as
    ''' text. The date is sent as NVarChar(10) with no conversion here, so the caller must hand over
    ''' the exact text the procedure expects, and anything past ten characters is dropped.
    ''' </summary>
    Public Function DatosVentaMovimientosGlobal(BdD As String, Srvr As String, Almacen As Integer,
                                                Caja As Integer, Fecha As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaMovimientosGlobal")
        Cmm.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosVentaMovimientosGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends both a date range and an AñoMes value to sp_DatosRevisionMovimientosGlobal, together
    ''' with the one-character switches SeleccionarPor and ProcesarPor. All of them are sent on
    ''' every call, so which of the range or the year-month takes effect is up to the procedure, not
    ''' this method.
    ''' </summary>
    Public Function DatosRevisionMovimientosGlobal(BdD As String, Srvr As String, SeleccionarPor As String,
                                                   ProcesarPor As String, FechaDesde As String, FechaHasta As String, AñoMes As String,
                                                   Almacen As Integer, Caja As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosRevisionMovimientosGlobal")
        ' Size 1 means only the first character of each switch reaches the server; a longer string
        ' such as "Fecha" would arrive as "F".
        Cmm.Parameters.Add("@SeleccionarPor", SqlDbType.NVarChar, 1).Value = SeleccionarPor
        Cmm.Parameters.Add("@ProcesarPor", SqlDbType.NVarChar, 1).Value = ProcesarPor
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        ' AñoMes is capped at 7 characters, and any text beyond that is cut off before it is sent.
        Cmm.Parameters.Add("@AñoMes", SqlDbType.NVarChar, 7).Value = AñoMes
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosRevisionMovimientosGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Lists the rows of sp_MovimientosParaFacturaGlobal40 for one store between FechaDesde and
    ''' FechaHasta, filtered by FormaDePago. No Caja is sent, so any filtering by register is left
    ''' to the procedure.
    ''' </summary>
    Public Function MovimientosParaFacturaGlobal40(BdD As String, Srvr As String, Almacen As Integer,
                                                 FechaDesde As String, FechaHasta As String,
                                                 FormaDePago As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_MovimientosParaFacturaGlobal40")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        ' FormaDePago is allowed 100 characters here, while GrabarMovimientosDeVentaFactura40G
        ' binds its FormaDePago as NVarChar(2), so this filter can carry a longer value than the
        ' one stored per movement there.
        Cmm.Parameters.Add("@FormaDePago", SqlDbType.NVarChar, 100).Value = FormaDePago
        AbrirConexion(Cnn)
        MovimientosParaFacturaGlobal40 = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Takes the same four filters, in the same order and with the same sizes, as
    ''' MovimientosParaFacturaGlobal40 but runs sp_MovimientosImpuestosFacturaGlobal40. Both readers
    ''' can therefore be driven from one set of filter values and their rows compared over the same
    ''' range.
    ''' </summary>
    Public Function MovimientosImpuestosFacturaGlobal40(BdD As String, Srvr As String, Almacen As Integer,
                                                      FechaDesde As String, FechaHasta As String,
                                                      FormaDePago As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_MovimientosImpuestosFacturaGlobal40")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        Cmm.Parameters.Add("@FormaDePago", SqlDbType.NVarChar, 100).Value = FormaDePago
        AbrirConexion(Cnn)
        MovimientosImpuestosFacturaGlobal40 = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Third reader over the same Almacen, date range and FormaDePago filters, this time calling
    ''' sp_AcumuladoImpuestosFacturaGlobal40. The three parameter lists are identical, so a change
    ''' to one filter's size or type belongs in all three methods.
    ''' </summary>
    Public Function AcumuladoImpuestosFacturaGlobal40(BdD As String, Srvr As String, Almacen As Integer,
                                                     FechaDesde As String, FechaHasta As String,
                                                     FormaDePago As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_AcumuladoImpuestosFacturaGlobal40")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        Cmm.Parameters.Add("@FormaDePago", SqlDbType.NVarChar, 100).Value = FormaDePago
        AbrirConexion(Cnn)
        AcumuladoImpuestosFacturaGlobal40 = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Reads sp_DatosVentaGlobal for one store, register and text date. Its parameter set is
    ''' exactly that of DatosVentaMovimientosGlobal and DatosVentaDetalleGlobal, so the readers for
    ''' one day can be requested with the same three values.
    ''' </summary>
    Public Function DatosVentaGlobal(BdD As String, Srvr As String, Almacen As Integer,
                                     Caja As Integer, Fecha As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaGlobal")
        Cmm.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosVentaGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Counterpart of DatosVentaGlobal for sp_DatosVentaDetalleGlobal. Each method prepares its own
    ''' Cnn, so holding this reader and the DatosVentaGlobal reader open together uses two
    ''' connections until both are closed.
    ''' </summary>
    Public Function DatosVentaDetalleGlobal(BdD As String, Srvr As String, Almacen As Integer,
                                            Caja As Integer, Fecha As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaDetalleGlobal")
        Cmm.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosVentaDetalleGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Runs sp_DatosVentaImpuestosGlobal with the selector, date range, year-month, store and
    ''' register scheme of DatosRevisionMovimientosGlobal; SeleccionarPor is cut to one character
    ''' and AñoMes to seven, as there.
    ''' </summary>
    Public Function DatosVentaImpuestosGlobal(BdD As String, Srvr As String, SeleccionarPor As String,
                                              ProcesarPor As String, FechaDesde As String, FechaHasta As String,
                                              AñoMes As String, Almacen As Integer, Caja As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaImpuestosGlobal")
        Cmm.Parameters.Add("@SeleccionarPor", SqlDbType.NVarChar, 1).Value = SeleccionarPor
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        Cmm.Parameters.Add("@AñoMes", SqlDbType.NVarChar, 7).Value = AñoMes
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosVentaImpuestosGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same parameters, sizes and order as DatosVentaImpuestosGlobal, sent to
    ''' sp_DatosVentaImpuestosDetalleGlobal, so the summary and detail readers can share one set of
    ''' filter values.
    ''' </summary>
    Public Function DatosVentaImpuestosDetalleGlobal(BdD As String, Srvr As String, SeleccionarPor As String,
                                                     ProcesarPor As String, FechaDesde As String, FechaHasta As String,
                                                     AñoMes As String, Almacen As Integer, Caja As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaImpuestosDetalleGlobal")
        Cmm.Parameters.Add("@SeleccionarPor", SqlDbType.NVarChar, 1).Value = SeleccionarPor
        Cmm.Parameters.Add("@FechaInicial", SqlDbType.NVarChar, 10).Value = FechaDesde
        Cmm.Parameters.Add("@FechaFinal", SqlDbType.NVarChar, 10).Value = FechaHasta
        Cmm.Parameters.Add("@AñoMes", SqlDbType.NVarChar, 7).Value = AñoMes
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Cnn)
        DatosVentaImpuestosDetalleGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Calls sp_EliminarElProductoDeLaVenta for one product inside one sale. Operacion is a Long
    ''' bound as BigInt, so sale numbers above the Int range pass intact. Producto goes as
    ''' NVarChar(50), whereas BorrarVentaDetalle sends it as NChar(50) together with a Secuencia.
    ''' </summary>
    Public Function EliminarElProductoDeLaVenta(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Producto As Object) As SqlClient.SqlDataReader
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_EliminarElProductoDeLaVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(Cnn)
        EliminarElProductoDeLaVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Passes only the three-part sale key to sp_EliminarElRegistroDeVenta. BorrarVenta sends the
    ''' same key with the same types to sp_BorrarVenta, so the method a caller picks decides which
    ''' procedure acts on the sale.
    ''' </summary>
    Public Function EliminarElRegistroDeVenta(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_EliminarElRegistroDeVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        EliminarElRegistroDeVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends to sp_GrabarMovimientosDeVentaFactura33G the global invoice Serie and Folio, the sale
    ''' key, and the sale's subtotal, ImpTra, discount and total.
    ''' </summary>
    Public Function GrabarMovimientosDeVentaFactura33G(BdD As String, Srvr As String, Serie As Object, Folio As Object,
                                                  Almacen As Integer, Caja As Integer, Operacion As Long,
                                                  SubTotal As Decimal, ImpTra As Decimal,
                                                  Descuento As Decimal, Total As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarMovimientosDeVentaFactura33G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' These Decimal amounts are bound as SqlDbType.Float, so each is converted to a double; a
        ' value such as 0.1 is then carried as the nearest binary fraction rather than exactly,
        ' which matters if the procedure compares totals for equality.
        Cmm.Parameters.Add("@SubTotal", SqlDbType.Float).Value = SubTotal
        Cmm.Parameters.Add("@ImpTra", SqlDbType.Float).Value = ImpTra
        Cmm.Parameters.Add("@Descuento", SqlDbType.Float).Value = Descuento
        Cmm.Parameters.Add("@Total", SqlDbType.Float).Value = Total
        AbrirConexion(Cnn)
        GrabarMovimientosDeVentaFactura33G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same sale amounts as the 33G variant plus FormaDePago and its description. Both are Object:
    ''' a DBNull.Value from the caller reaches the procedure as SQL NULL, while a Nothing value
    ''' leaves the parameter counted as not supplied by SqlClient.
    ''' </summary>
    Public Function GrabarMovimientosDeVentaFactura40G(BdD As String, Srvr As String, Serie As Object, Folio As Object,
                                                  Almacen As Integer, Caja As Integer, Operacion As Long,
                                                  SubTotal As Decimal, ImpTra As Decimal,
                                                  Descuento As Decimal, Total As Decimal,
                                                  FormaDePago As Object, DescripcionFDP As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarMovimientosDeVentaFactura40G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@SubTotal", SqlDbType.Float).Value = SubTotal
        Cmm.Parameters.Add("@ImpTra", SqlDbType.Float).Value = ImpTra
        Cmm.Parameters.Add("@Descuento", SqlDbType.Float).Value = Descuento
        Cmm.Parameters.Add("@Total", SqlDbType.Float).Value = Total
        ' Only two characters of FormaDePago are sent, so a longer value is cut, e.g. "ABC"
        ' arrives as "AB"; the description is cut at 50.
        Cmm.Parameters.Add("@FormaDePago", SqlDbType.NVarChar, 2).Value = FormaDePago
        Cmm.Parameters.Add("@DescripcionFormaDePago", SqlDbType.NVarChar, 50).Value = DescripcionFDP
        AbrirConexion(Cnn)
        GrabarMovimientosDeVentaFactura40G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one tax row for a sale under a global Serie and Folio: ClaveImpuesto up to 3
    ''' characters, TipoFactor up to 10, and TasaOCuota, Importe and Base as Float.
    ''' </summary>
    Public Function GrabarMovimientosDeImpuestosFactura33G(BdD As String, Srvr As String, Serie As Object, Folio As Object,
                                                      Almacen As Integer, Caja As Integer, Operacion As Long,
                                                      ClaveImpuesto As Object,
                                                      TipoFactor As Object, TasaOCuota As Decimal,
                                                      Importe As Decimal, Base As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarMovimientosDeImpuestosFactura33G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        Cmm.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        ' TasaOCuota is a Decimal converted to Float, so a rate passed as 0.160000 arrives as the
        ' double 0.16, with the trailing zeros of the Decimal not kept.
        Cmm.Parameters.Add("@TasaOCuota", SqlDbType.Float).Value = TasaOCuota
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        Cmm.Parameters.Add("@Base", SqlDbType.Float).Value = Base
        AbrirConexion(Cnn)
        GrabarMovimientosDeImpuestosFactura33G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Identical parameters to GrabarMovimientosDeImpuestosFactura33G, sent to
    ''' sp_GrabarMovimientosDeImpuestosFactura40G; callers switch between the two by choosing the
    ''' method, not by changing arguments.
    ''' </summary>
    Public Function GrabarMovimientosDeImpuestosFactura40G(BdD As String, Srvr As String, Serie As Object, Folio As Object,
                                                      Almacen As Integer, Caja As Integer, Operacion As Long,
                                                      ClaveImpuesto As Object,
                                                      TipoFactor As Object, TasaOCuota As Decimal,
                                                      Importe As Decimal, Base As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarMovimientosDeImpuestosFactura40G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        Cmm.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        Cmm.Parameters.Add("@TasaOCuota", SqlDbType.Float).Value = TasaOCuota
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        Cmm.Parameters.Add("@Base", SqlDbType.Float).Value = Base
        AbrirConexion(Cnn)
        GrabarMovimientosDeImpuestosFactura40G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one Secuencia-numbered row, with a description, percentage and amount, for a Serie
    ''' and Folio through sp_GrabarImpuestosDeVentaFactura33G; no sale key is sent, so the row hangs
    ''' on Serie, Folio and Secuencia only.
    ''' </summary>
    Public Function GrabarImpuestosDeVentaFactura33G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Secuencia As Integer, Concepto As Object, Porcentaje As Decimal, Importe As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarImpuestosDeVentaFactura33G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The Concepto argument is bound under the name @Descripcion and cut at 50 characters.
        Cmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 50).Value = Concepto
        Cmm.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        AbrirConexion(Cnn)
        GrabarImpuestosDeVentaFactura33G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function GrabarImpuestosDeVentaFactura40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Secuencia As Integer, Concepto As Object, Porcentaje As Decimal, Importe As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarImpuestosDeVentaFactura40G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Cmm.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Cmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 50).Value = Concepto
        Cmm.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        AbrirConexion(Cnn)
        GrabarImpuestosDeVentaFactura40G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends an invoice number and letter for one store, register and date to
    ''' sp_RegrabarVentaFacturadaGlobal. There is no Operacion, so the key here is the day at that
    ''' register rather than a single sale.
    ''' </summary>
    Public Function RegrabarVentaFacturadaGlobal(BdD As String, Srvr As String, Almacen As Integer,
                                                 Caja As Integer, Fecha As String,
                                                 NumeroDeFactura As Object, LetraDeFactura As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarVentaFacturadaGlobal")
        ' @Fecha is added without a size, so SqlClient sizes it from the string given; unlike the
        ' other date parameters in this class it is not capped at 10 characters.
        Cmm.Parameters.Add("@Fecha", SqlDbType.NVarChar).Value = Fecha
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Both invoice values pass through ValidaNulosCampoN and ValidaNulosCampoA with True
        ' before binding; what those helpers return becomes the value, and the Int parameter then
        ' needs it to convert to a whole number.
        Cmm.Parameters.Add("@NumeroDeFactura", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(NumeroDeFactura, True)
        Cmm.Parameters.Add("@LetraDeFactura", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFactura, True)
        AbrirConexion(Cnn)
        RegrabarVentaFacturadaGlobal = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

#Region "Procesos requeridos para la generación de facturas"
    ''' <summary>
    ''' Sends to sp_UUIDsRelacionados one entry per Consecutivo linking a sale (Almacen, Caja,
    ''' Operacion) to another sale keyed by Alm, Cja and Ope, with a two-character TipoDeRelacion
    ''' and that sale's UUID.
    ''' </summary>
    Public Function UUIDsRelacionados(BdD As String, Srvr As String, Almacen As Integer,
                                      Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                      TipoDeRelacion As String, Alm As Integer, Cja As Integer,
                                      Ope As Long, UUID As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_UUIDsRelacionados")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' TipoDeRelacion is NChar(2): a one-character value is padded with a space to two, and a
        ' longer one is cut to two.
        Cmm.Parameters.Add("@TipoDeRelacion", SqlDbType.NChar, 2).Value = TipoDeRelacion
        Cmm.Parameters.Add("@Alm", SqlDbType.Int).Value = Alm
        Cmm.Parameters.Add("@Cja", SqlDbType.Int).Value = Cja
        Cmm.Parameters.Add("@Ope", SqlDbType.BigInt).Value = Ope
        ' UUID is capped at 50 characters, so the standard 36-character textual form of a UUID
        ' fits with room to spare.
        Cmm.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = UUID
        AbrirConexion(Cnn)
        UUIDsRelacionados = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends a customer, the two point amounts PuntosPorVentaC and PuntosPorVentaH, and a
    ''' one-character TipoDeMovimiento to sp_ActualizaPuntosAcumulados; the amounts are Decimal
    ''' converted to Float.
    ''' </summary>
    Public Function ActualizaPuntosAcumulados(BdD As String, Srvr As String, Cliente As Integer,
                                              PuntosPorVentaC As Decimal, PuntosPorVentaH As Decimal,
                                              TipoDeMovimiento As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_ActualizaPuntosAcumulados")
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@PuntosPorVentaC", SqlDbType.Float).Value = PuntosPorVentaC
        Cmm.Parameters.Add("@PuntosPorVentaH", SqlDbType.Float).Value = PuntosPorVentaH
        Cmm.Parameters.Add("@TipoDeMovimiento", SqlDbType.NChar, 1).Value = TipoDeMovimiento
        AbrirConexion(Cnn)
        ActualizaPuntosAcumulados = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same two point amounts as ActualizaPuntosAcumulados but keyed by the sale (Almacen, Caja,
    ''' Operacion) instead of a customer number, and without a TipoDeMovimiento.
    ''' </summary>
    Public Function ActualizaPuntosAcumuladosPorVenta(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, PuntosPorVentaC As Decimal, PuntosPorVentaH As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_ActualizaPuntosAcumuladosPorVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@PuntosPorVentaC", SqlDbType.Float).Value = PuntosPorVentaC
        Cmm.Parameters.Add("@PuntosPorVentaH", SqlDbType.Float).Value = PuntosPorVentaH
        AbrirConexion(Cnn)
        ActualizaPuntosAcumuladosPorVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends the three-part sale key to sp_BorrarVenta, with Operacion bound as BigInt.
    ''' </summary>
    Public Function BorrarVenta(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_BorrarVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        BorrarVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Targets one line of a sale by Producto and Secuencia together. Producto is a String bound as
    ''' NChar(50), so a shorter code is padded with spaces to 50 characters and a longer one is cut.
    ''' </summary>
    Public Function BorrarVentaDetalle(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer,
                                       Operacion As Long, Producto As String, Secuencia As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_BorrarVentaDetalle")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(Cnn)
        BorrarVentaDetalle = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' A single procedure, sp_CancelarDescancelarVenta, serves both directions, and the Movimiento
    ''' integer is what it receives to tell them apart. Usuario and FechaDeActualizacion are sent as
    ''' fixed-length NChar(15) and NChar(10).
    ''' </summary>
    Public Function CancelarDescancelarVenta(BdD As String, Srvr As String, Almacen As Integer,
                                             Caja As Integer, Operacion As Long,
                                             Movimiento As Integer, Usuario As String, FechaDeActualizacion As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_CancelarDescancelarVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Movimiento", SqlDbType.Int).Value = Movimiento
        ' Fixed length means a 5-character user travels as those 5 characters plus 10 spaces, and
        ' anything past 15 characters is dropped.
        Cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = Usuario
        Cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion
        AbrirConexion(Cnn)
        CancelarDescancelarVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Reads one sale by its three-part key through sp_DatosVenta; DatosVentaDetalle and
    ''' DatosVentaImpuestosDetalle take the same key for its lines and taxes.
    ''' </summary>
    Public Function DatosVenta(BdD As String, Srvr As String, Almacen As Integer,
                               Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        DatosVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Calls the same sp_DatosVenta with the same three parameters as DatosVenta. The difference is
    ''' that Almacen and Caja arrive as Long; since they are bound as Int, they must still fit
    ''' within the Int range of about plus or minus 2.1 billion or the value conversion fails at
    ''' execution.
    ''' </summary>
    Public Function DatosVentaPorConsecutivo(BdD As String, Srvr As String, Almacen As Long,
                               Caja As Long, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        DatosVentaPorConsecutivo = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Finds a sale by invoice letter and number instead of its key. Factura is a Long bound as
    ''' Int, so numbers above 2,147,483,647 cannot be sent, and Letra is padded or cut to 10
    ''' characters.
    ''' </summary>
    Public Function DatosVentaPorFactura(BdD As String, Srvr As String, Letra As Object,
                               Factura As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaPorFactura")
        Cmm.Parameters.Add("@Letra", SqlDbType.NChar, 10).Value = Letra
        Cmm.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        AbrirConexion(Cnn)
        DatosVentaPorFactura = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Reads the rows of sp_DatosVentaDetalle for one sale, using the same three-part key and types
    ''' as DatosVenta.
    ''' </summary>
    Public Function DatosVentaDetalle(BdD As String, Srvr As String, Almacen As Integer,
                                      Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaDetalle")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        DatosVentaDetalle = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Adds Secuencia to the sale key, so it reads the rows of sp_DatosVentaImpuestosDetalle for a
    ''' single line, matching the Secuencia written by GrabarVentaDetalle and
    ''' GrabarDetalleDeImpuestosPorProducto.
    ''' </summary>
    Public Function DatosVentaImpuestosDetalle(BdD As String, Srvr As String, Almacen As Integer,
                                               Caja As Integer, Operacion As Long,
                                               Secuencia As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_DatosVentaImpuestosDetalle")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(Cnn)
        DatosVentaImpuestosDetalle = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
#End Region

    ''' <summary>
    ''' Queries sp_VentasPorFechaClienteConOSinFactura by store, register, date range, customer and
    ''' a Facturadas integer passed through to the procedure. The two dates go through
    ''' ValidaNulosCampoA with True before the 10-character cap applies.
    ''' </summary>
    Public Function DatosVentasDiariasXFechaClienteFacturadas(BdD As String, Srvr As String, Almacen As Integer,
                                                              Caja As Integer, FechaDesde As String,
                                                              FechaHasta As String, Cliente As Integer, Facturadas As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_VentasPorFechaClienteConOSinFactura")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDesde, True)
        Cmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaHasta, True)
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@Facturadas", SqlDbType.Int).Value = Facturadas
        AbrirConexion(Cnn)
        DatosVentasDiariasXFechaClienteFacturadas = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same filters as DatosVentasDiariasXFechaClienteFacturadas plus UsoCFDI. UsoCFDI is bound
    ''' straight from its Object argument without ValidaNulosCampoA, unlike the two dates, and is
    ''' cut at 5 characters.
    ''' </summary>
    Public Function DatosVentasDiariasXFechaClienteUsoFacturadas(BdD As String, Srvr As String, Almacen As Integer,
                                                                 Caja As Integer, FechaDesde As String,
                                                                 FechaHasta As String, Cliente As Integer, Facturadas As Integer,
                                                                 UsoCFDI As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_VentasPorFechaClienteUsoConOSinFactura")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDesde, True)
        Cmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaHasta, True)
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@Facturadas", SqlDbType.Int).Value = Facturadas
        Cmm.Parameters.Add("@UsoCFDI", SqlDbType.NVarChar, 5).Value = UsoCFDI
        AbrirConexion(Cnn)
        DatosVentasDiariasXFechaClienteUsoFacturadas = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same parameters and date handling as DatosVentasDiariasXFechaClienteFacturadas, sent to the
    ''' NV form of the procedure, sp_VentasPorFechaClienteConOSinFacturaNV.
    ''' </summary>
    Public Function DatosVentasDiariasXFechaClienteFacturadasNV(BdD As String, Srvr As String, Almacen As Integer,
                                                                Caja As Integer, FechaDesde As String,
                                                                FechaHasta As String, Cliente As Integer, Facturadas As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_VentasPorFechaClienteConOSinFacturaNV")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDesde, True)
        Cmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaHasta, True)
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@Facturadas", SqlDbType.Int).Value = Facturadas
        AbrirConexion(Cnn)
        DatosVentasDiariasXFechaClienteFacturadasNV = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Narrowest sales query here: only Cliente and Facturadas are sent, with no store, register or
    ''' dates, so any other limits are up to sp_VentasPorClienteConOSinFactura.
    ''' </summary>
    Public Function DatosVentasDiariasXClienteFacturadas(BdD As String, Srvr As String, Cliente As Integer, Facturadas As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_VentasPorClienteConOSinFactura")

        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@Facturadas", SqlDbType.Int).Value = Facturadas
        AbrirConexion(Cnn)
        DatosVentasDiariasXClienteFacturadas = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends only Almacen, Caja and Usuario to sp_GrabarVenta. This method supplies no Operacion,
    ''' so the sale number used by later calls such as GrabarVentaDetalle has to come from outside
    ''' it.
    ''' </summary>
    Public Function GrabarVenta(BdD As String, Srvr As String, Almacen As Integer,
                                Caja As Integer, Usuario As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Usuario is bound as NChar(15), the same fixed length used by CancelarDescancelarVenta
        ' and MoverCotizacionAVenta.
        Cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = Usuario
        AbrirConexion(Cnn)
        GrabarVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one line of a sale, identified by Almacen, Caja, Operacion and Secuencia, with
    ''' product, description, quantity, unit, currency, prices, taxes, discount, price list, a flag,
    ''' an optional serial number and a points value. Every Decimal amount goes out as Float.
    ''' </summary>
    Public Function GrabarVentaDetalle(BdD As String, Srvr As String, Almacen As Integer,
                                        Caja As Integer, Operacion As Long, Secuencia As Integer,
                                        Producto As String, ClaveProdServ As String, Descripcion As String, Cantidad As Decimal,
                                        Unidad As Object, ClaveUnidad As String,
                                        TipoDeMoneda As String,
                                        PrecioUnitario As Decimal, ImpRet As Decimal,
                                        ImpTra As Decimal, PrecioUnitarioMI As Decimal, ImpuestosRetenidos As Decimal,
                                        ImpuestosTrasladados As Decimal, ImporteDeDescuento As Decimal,
                                        ImporteDeAportacionExcenta As Decimal, ImporteDeVenta As Decimal,
                                        ImporteDeVentaConImpuestos As Decimal, PorcentajeDeDescuento As Decimal,
                                        ListaDePrecios As Integer, ValorSignificativo As Boolean, NumeroDeSerie As Object, ValorEnPuntos As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarVentaDetalle")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Cmm.Parameters.Add("@Producto", SqlDbType.NChar, 50).Value = Producto
        Cmm.Parameters.Add("@ClaveProdServ ", SqlDbType.NChar, 8).Value = ClaveProdServ
        ' Descripcion may hold up to 1000 characters, the widest text parameter in this class.
        Cmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = Descripcion
        Cmm.Parameters.Add("@Cantidad", SqlDbType.Float).Value = Cantidad
        Cmm.Parameters.Add("@Unidad", SqlDbType.NChar, 50).Value = Unidad
        Cmm.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = ClaveUnidad
        ' TipoDeMoneda is NChar(3), so a three-letter currency code fills it exactly and a shorter
        ' one is padded.
        Cmm.Parameters.Add("@TipoDeMoneda", SqlDbType.NChar, 3).Value = TipoDeMoneda
        ' The arguments cross here: PrecioUnitarioMI fills @PrecioUnitario and PrecioUnitario
        ' fills @PrecioUnitarioCImp, so a caller must pass each price in the argument whose value
        ' should land in that procedure parameter.
        Cmm.Parameters.Add("@PrecioUnitario", SqlDbType.Float).Value = PrecioUnitarioMI
        Cmm.Parameters.Add("@PrecioUnitarioCImp", SqlDbType.Float).Value = PrecioUnitario
        Cmm.Parameters.Add("@ImpuestosRetenidos", SqlDbType.Float).Value = ImpuestosRetenidos
        Cmm.Parameters.Add("@ImpuestosTrasladados", SqlDbType.Float).Value = ImpuestosTrasladados
        Cmm.Parameters.Add("@ImporteDeDescuento", SqlDbType.Float).Value = ImporteDeDescuento
        Cmm.Parameters.Add("@ImporteDeAportacionExcenta", SqlDbType.Float).Value = ImporteDeAportacionExcenta
        Cmm.Parameters.Add("@ImporteDeVenta", SqlDbType.Float).Value = ImporteDeVenta
        Cmm.Parameters.Add("@ImporteDeVentaCImp", SqlDbType.Float).Value = ImporteDeVentaConImpuestos
        Cmm.Parameters.Add("@PorcentajeDeDescuento", SqlDbType.Float).Value = PorcentajeDeDescuento
        Cmm.Parameters.Add("@ListaDePrecios", SqlDbType.Int).Value = ListaDePrecios
        ' ValorSignificativo is sent as Bit, True as 1 and False as 0.
        Cmm.Parameters.Add("@ValorSignificativo", SqlDbType.Bit).Value = ValorSignificativo
        ' NumeroDeSerie is an Object and, unlike Unidad, passes through ValidaNulosCampoA with
        ' True before the 50-character limit applies.
        Cmm.Parameters.Add("@NumeroDeSerie", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeSerie, True)
        Cmm.Parameters.Add("@ValorEnPuntos", SqlDbType.Float).Value = ValorEnPuntos
        AbrirConexion(Cnn)
        GrabarVentaDetalle = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one tax entry for one sale line, matched by Secuencia. Porcentaje is a whole Integer
    ''' while Tasa is a Decimal sent as Float, so a percentage with decimals can only travel in
    ''' Tasa.
    ''' </summary>
    Public Function GrabarDetalleDeImpuestosPorProducto(BdD As String, Srvr As String, Almacen As Integer,
                                                        Caja As Integer, Operacion As Long, Secuencia As Integer,
                                                        Base As Decimal, TipoDeImpuesto As String, Impuesto As String,
                                                        Tasa As Decimal, Importe As Decimal,
                                                        ClaveImpuesto As String, Porcentaje As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        ' The procedure called is sp_GrabarDetalleImpuestosPorProducto, without the "De" the
        ' method name carries, so a search in the database by the method name will not find it.
        PrepararComandoPA(Cnn, Cmm, "sp_GrabarDetalleImpuestosPorProducto")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Cmm.Parameters.Add("@Base", SqlDbType.Float).Value = Base
        ' TipoDeImpuesto keeps one character, Impuesto up to 50 and ClaveImpuesto up to 3; longer
        ' values are cut before they reach the procedure.
        Cmm.Parameters.Add("@TipoDeImpuesto", SqlDbType.NChar, 1).Value = TipoDeImpuesto
        Cmm.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        Cmm.Parameters.Add("@Tasa", SqlDbType.Float).Value = Tasa
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        Cmm.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        Cmm.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = Porcentaje
        AbrirConexion(Cnn)
        GrabarDetalleDeImpuestosPorProducto = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Takes OperacionC plus a full sale key (Almacen, Caja, Operacion) and Usuario, so the sale
    ''' number has to be known before the call; OperacionC and Operacion both go as BigInt.
    ''' </summary>
    Public Function MoverCotizacionAVenta(BdD As String, Srvr As String, OperacionC As Long,
                                          Almacen As Integer, Caja As Integer,
                                          Operacion As Long, Usuario As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_MoverCotizacionAVenta")
        Cmm.Parameters.Add("@OperacionC", SqlDbType.BigInt).Value = OperacionC
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Usuario is Object here but String in GrabarVenta and CancelarDescancelarVenta; all three
        ' bind it as NChar(15).
        Cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = Usuario
        AbrirConexion(Cnn)
        MoverCotizacionAVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends one Credito integer to sp_ObtenerACOXCredito and returns its rows.
    ''' </summary>
    Public Function ObtenerACOXCredito(BdD As String, Srvr As String, Credito As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_ObtenerACOXCredito")

        Cmm.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        AbrirConexion(Cnn)
        ObtenerACOXCredito = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends the sale key and a text to sp_RegrabarObservacionesVenta.
    ''' </summary>
    Public Function RegrabarObservacionesVenta(BdD As String, Srvr As String, Almacen As Integer,
                                              Caja As Integer, Operacion As Long, Observaciones As String) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarObservacionesVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Observaciones pass through ValidaNulosCampoA with False, the opposite flag from the date
        ' filters, and are then capped at 254 characters.
        Cmm.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, False)
        AbrirConexion(Cnn)
        RegrabarObservacionesVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends to sp_RegrabarClienteDeVenta the customer, an optional sub-customer, the VentaACredito
    ''' flag as Bit, an advance amount as Float and a number of payments for one sale.
    ''' </summary>
    Public Function RegrabarClienteDeVenta(BdD As String, Srvr As String, Almacen As Integer,
                                              Caja As Integer, Operacion As Long, Cliente As Integer,
                                           SubCliente As Integer, VentaACredito As Boolean,
                                           ImporteDeAnticipo As Decimal, NumeroDePagos As Integer) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand
        ' oDbl starts as DBNull.Value and is replaced only by a positive SubCliente, so zero or a
        ' negative number is handed on as DBNull instead of the number.
        Dim oDbl As Object = DBNull.Value

        ' IsNumeric on an Integer argument is always True, so the deciding test is SubCliente > 0:
        ' SubCliente = 0 leaves DBNull in oDbl, while SubCliente = 12 puts 12 there.
        If IsNumeric(SubCliente) Then
            If SubCliente > 0 Then
                oDbl = SubCliente
            End If
        End If

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarClienteDeVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Cliente and the prepared oDbl both go through ValidaNulosCampoN with False, so what
        ' reaches @SubCliente in the DBNull case is whatever that helper returns for it.
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, False)
        Cmm.Parameters.Add("@SubCliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(oDbl, False)
        Cmm.Parameters.Add("@VentaACredito", SqlDbType.Bit).Value = VentaACredito
        Cmm.Parameters.Add("@ImporteDeAnticipo", SqlDbType.Float).Value = ImporteDeAnticipo
        Cmm.Parameters.Add("@NumeroDePagos", SqlDbType.Int).Value = NumeroDePagos
        AbrirConexion(Cnn)
        RegrabarClienteDeVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)


    End Function

    ''' <summary>
    ''' Sends to sp_RegrabarEPMA four values for one sale: Exportacion, Periodicidad, Meses and Año.
    ''' Each passes through ValidaNulosCampoA with False and is then cut to 2, 2, 2 and 4
    ''' characters.
    ''' </summary>
    Public Function RegrabarEPMA(BdD As String, Srvr As String, Almacen As Integer,
                                                Caja As Integer, Operacion As Long, Exportacion As String, Periodicidad As Object,
                                          Meses As Object, Año As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarEPMA")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Exportacion, False)
        Cmm.Parameters.Add("@Periodicidad", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Periodicidad, False)
        Cmm.Parameters.Add("@Meses", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Meses, False)
        Cmm.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(Año, False)
        AbrirConexion(Cnn)
        RegrabarEPMA = Cmm.ExecuteReader(CommandBehavior.CloseConnection)


    End Function


    ''' <summary>
    ''' Sends a seller and commission percentage for one sale to sp_RegrabarVendedorDeVenta; both
    ''' pass through ValidaNulosCampoN with False, then the seller binds as Int and the commission
    ''' as Float.
    ''' </summary>
    Public Function RegrabarVendedorDeVenta(BdD As String, Srvr As String, Almacen As Integer,
                                              Caja As Integer, Operacion As Long, Vendedor As Integer,
                                           PorcentajeDeComision As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarVendedorDeVenta")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Vendedor", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Vendedor, False)
        Cmm.Parameters.Add("@PorcentajeDeComision", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PorcentajeDeComision, False)
        AbrirConexion(Cnn)
        RegrabarVendedorDeVenta = Cmm.ExecuteReader(CommandBehavior.CloseConnection)


    End Function

    ''' <summary>
    ''' Per-sale counterpart of RegrabarVentaFacturadaGlobal: it adds Operacion and a Version cut to
    ''' three characters, and all three invoice values go through the null helpers with True.
    ''' </summary>
    Public Function RegrabarVentaFacturada(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, NumeroDeFactura As Object, LetraDeFactura As Object, Version As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarVentaFacturada")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@NumeroDeFactura", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(NumeroDeFactura, True)
        Cmm.Parameters.Add("@LetraDeFactura", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFactura, True)
        Cmm.Parameters.Add("@Version", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        AbrirConexion(Cnn)
        RegrabarVentaFacturada = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends only Serie and Folio to sp_RegrabarVentasFacturadas33G. Here Serie is NChar(10) and
    ''' Folio is bound as Int, whereas the 33G numbering and movement methods send Folio as
    ''' NVarChar(40), so a folio used here must convert to a whole number.
    ''' </summary>
    Public Function RegrabarVentasFacturadas33G(BdD As String, Srvr As String, Serie As Object,
                                                Folio As Object, Version As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarVentasFacturadas33G")
        Cmm.Parameters.Add("@Serie", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        Cmm.Parameters.Add("@Folio", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Folio, True)
        AbrirConexion(Cnn)
        RegrabarVentasFacturadas33G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function RegrabarVentasFacturadas40G(BdD As String, Srvr As String, Serie As Object,
                                                Folio As Object, Fecha As Object, Version As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarVentasFacturadas40G")
        Cmm.Parameters.Add("@NumeroDeFactura", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Folio, True)
        Cmm.Parameters.Add("@LetraDeFactura", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        Cmm.Parameters.Add("@FechaDeFactura", SqlDbType.NChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
        Cmm.Parameters.Add("@VersionDeFactura", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        AbrirConexion(Cnn)
        RegrabarVentasFacturadas40G = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends only the customer and PuntosPorVentaC; unlike ActualizaPuntosAcumulados there is no
    ''' second amount and no TipoDeMovimiento.
    ''' </summary>
    Public Function RestarPuntosAcumulados(BdD As String, Srvr As String, Cliente As Integer,
                                           PuntosPorVentaC As Decimal) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RestarPuntosAcumulados")
        Cmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmm.Parameters.Add("@PuntosPorVentaC", SqlDbType.Float).Value = PuntosPorVentaC
        AbrirConexion(Cnn)
        RestarPuntosAcumulados = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one payment of a sale, numbered by Consecutivo, with its amount split across the
    ''' kinds of payment, the total paid, change given in two forms, the register of record and the
    ''' payment date and time.
    ''' </summary>
    Public Function RegrabarPago(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer,
                                 Operacion As Long, Consecutivo As Integer, Importe As Decimal,
                                 ImporteEnVales As Decimal, ImporteEnMonedaExtranjera As Decimal,
                                 ImporteEnDocumentos As Decimal, ImporteEnDocumentosInternos As Decimal,
                                 TotalPagado As Decimal,
                                 CambioEntregado As Decimal,
                                 CambioEntregadoEnDocumentosInternos As Decimal,
                                 CajaDeRegistro As Integer, FechaDelPago As Object, HoraDelPago As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "sp_RegrabarPago")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Each payment amount is a Decimal bound as Float, so the procedure receives doubles; a
        ' sum such as Importe plus ImporteEnVales recomputed there may differ in the last digits
        ' from the Decimal sum made by the caller.
        Cmm.Parameters.Add("@Importe", SqlDbType.Float).Value = Importe
        Cmm.Parameters.Add("@ImporteEnVales", SqlDbType.Float).Value = ImporteEnVales
        Cmm.Parameters.Add("@ImporteEnMonedaExtranjera", SqlDbType.Float).Value = ImporteEnMonedaExtranjera
        Cmm.Parameters.Add("@ImporteEnDocumentos", SqlDbType.Float).Value = ImporteEnDocumentos
        Cmm.Parameters.Add("@ImporteEnDocumentosInternos", SqlDbType.Float).Value = ImporteEnDocumentosInternos
        Cmm.Parameters.Add("@TotalPagado", SqlDbType.Float).Value = TotalPagado
        Cmm.Parameters.Add("@CambioEntregado", SqlDbType.Float).Value = CambioEntregado
        Cmm.Parameters.Add("@CambioEntregadoEnDocumentosInternos", SqlDbType.Float).Value = CambioEntregadoEnDocumentosInternos
        Cmm.Parameters.Add("@CajaDeRegistro", SqlDbType.Int).Value = CajaDeRegistro
        ' FechaDelPago and HoraDelPago are Char, not NChar, of lengths 10 and 8, so they go as
        ' non-Unicode text padded or cut to exactly those lengths.
        Cmm.Parameters.Add("@FechaDelPago", SqlDbType.Char, 10).Value = FechaDelPago
        Cmm.Parameters.Add("@HoraDelPago", SqlDbType.Char, 8).Value = HoraDelPago

        AbrirConexion(Cnn)
        RegrabarPago = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Reads the delivery address rows of one sale. This and the next two methods call procedures
    ''' named sp without the underscore used by every other procedure in this class.
    ''' </summary>
    Public Function ObtenerDomicilioDeEntrega(BdD As String, Srvr As String, Almacen As Integer,
                                 Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "spObtenerDomicilioDeEntrega")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        ObtenerDomicilioDeEntrega = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends a full delivery address for one sale to spRegrabarDomicilioDeEntrega. All eight text
    ''' fields are Object and bound directly, with no null helper, at 254 characters each except
    ''' Municipio at 100 and Estado at 60.
    ''' </summary>
    Public Function RegrabarDomicilioDeEntrega(BdD As String, Srvr As String, Almacen As Integer,
                                          Caja As Integer, Operacion As Long, Domicilio As Object,
                                          EntreCalles As Object, Colonia As Object, Municipio As Object,
                                          Estado As Object, Referencia As Object, Recibe As Object,
                                          Observaciones As Object) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "spRegrabarDomicilioDeEntrega")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Cmm.Parameters.Add("@Domicilio", SqlDbType.NVarChar, 254).Value = Domicilio
        Cmm.Parameters.Add("@EntreCalles", SqlDbType.NVarChar, 254).Value = EntreCalles
        Cmm.Parameters.Add("@Colonia", SqlDbType.NVarChar, 254).Value = Colonia
        Cmm.Parameters.Add("@Municipio", SqlDbType.NVarChar, 100).Value = Municipio
        Cmm.Parameters.Add("@Estado", SqlDbType.NVarChar, 60).Value = Estado
        Cmm.Parameters.Add("@Referencia", SqlDbType.NVarChar, 254).Value = Referencia
        Cmm.Parameters.Add("@Recibe", SqlDbType.NVarChar, 254).Value = Recibe
        Cmm.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 254).Value = Observaciones
        AbrirConexion(Cnn)
        RegrabarDomicilioDeEntrega = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends the three-part sale key to spBorrarDomicilioDeEntrega, the same key used by the two
    ''' other delivery-address methods.
    ''' </summary>
    Public Function BorrarDomicilioDeEntrega(BdD As String, Srvr As String, Almacen As Integer,
                                          Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        '--Variables
        Dim Cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand

        Cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnn)
        PrepararComandoPA(Cnn, Cmm, "spBorrarDomicilioDeEntrega")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(Cnn)
        BorrarDomicilioDeEntrega = Cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
