' Wraps the stored procedures behind currency types: reading a currency's exchange-rate history,
' adding and updating a currency with two rates and twenty note and coin values, logging a
' buy/sell quote, deleting, and fetching the consecutive number. Most methods set the shared
' BaseDeDatos and Server, take the connection and command from PrepararConexion and
' PrepararComandoPA, open with AbrirConexion and return an unread CloseConnection reader.
' BorrarDatosTipoDeMoneda instead runs without a reader, reads a return value and closes the
' connection itself through CerrarConexion. The history methods key a currency by a
' three-character code, the others by an integer.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand

Public Class clsMantTpoDeMoneda

    'Esta función devuelve los datos de un datos de un tipo de moneda
    Function ConsultaDatosTipoDeMoneda(ByVal BdD As String,
                                       ByVal Srvr As String,
                                       ByVal TipoDeMoneda As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        ' The objects created in the declarations are dropped. The connection and command used
        ' below are what PrepararConexion and PrepararComandoPA leave in these variables.
        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        ' BaseDeDatos and Server live outside this method, so each call overwrites them for every
        ' later use. They are set before PrepararConexion runs.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        ' Despite the method's name, this runs the exchange-rate history procedure rather than a
        ' read of the currency record, and the currency is given as a string code.
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_ConsultaHistorialTipoDeCambioTDM")

        ' Size 3 caps the code: a longer string such as "ABCD" reaches the procedure as "ABC".
        AVIRWTrnCmm.Parameters.Add("@TipoDeMoneda", SqlDbType.NVarChar, 3).Value = TipoDeMoneda
        AbrirConexion(AVIRWTrnCnn)

        ' The caller must close this reader to release the connection, since CloseConnection
        ' closes both together.
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


    'Esta función Graba los datos de un tipo de moneda
    Function GrabarDatosTipoDeMoneda(BdD As String, Srvr As String, TipoDeMoneda As Int32,
                                     Descripcion As String, ValorDeCambioCompra As Double,
                                     ValorDeCambio As Double, Billete1 As Double,
                                     Billete2 As Double, Billete3 As Double,
                                     Billete4 As Double, Billete5 As Double,
                                     Billete6 As Double, Billete7 As Double,
                                     Billete8 As Double, Billete9 As Double,
                                     Billete10 As Double, Moneda1 As Double,
                                     Moneda2 As Double, Moneda3 As Double,
                                     Moneda4 As Double, Moneda5 As Double,
                                     Moneda6 As Double, Moneda7 As Double,
                                     Moneda8 As Double, Moneda9 As Double,
                                     Moneda10 As Double, UsuarioGrabar As String,
                                     FechaDeActualizacion As String, ValorSignificativo As Boolean) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand
        Dim intRgCnn As Integer = 0

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_GrabarTipoDeMoneda")

        ' Here the currency is an Int32 number, unlike the three-character text code used by the
        ' history methods.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = TipoDeMoneda
        ' The description is limited to 30 characters here, half the 60 used for sizes, documents
        ' and movement types. Longer text is cut when sent.
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 30).Value = Descripcion
        ' The rates are sent as SQL float, the same 64-bit floating type as Double, so their
        ' values pass through unchanged.
        AVIRWTrnCmm.Parameters.Add("@ValorDeCambioCompra", SqlDbType.Float).Value = ValorDeCambioCompra
        AVIRWTrnCmm.Parameters.Add("@ValorDeCambio", SqlDbType.Float).Value = ValorDeCambio
        ' Billete1 to Billete10 and Moneda1 to Moneda10 are twenty positional Double arguments.
        ' With so many of one type, a shifted argument still compiles, so callers must match the
        ' signature order exactly.
        AVIRWTrnCmm.Parameters.Add("@Billete1", SqlDbType.Float).Value = Billete1
        AVIRWTrnCmm.Parameters.Add("@Billete2", SqlDbType.Float).Value = Billete2
        AVIRWTrnCmm.Parameters.Add("@Billete3", SqlDbType.Float).Value = Billete3
        AVIRWTrnCmm.Parameters.Add("@Billete4", SqlDbType.Float).Value = Billete4
        AVIRWTrnCmm.Parameters.Add("@Billete5", SqlDbType.Float).Value = Billete5
        AVIRWTrnCmm.Parameters.Add("@Billete6", SqlDbType.Float).Value = Billete6
        AVIRWTrnCmm.Parameters.Add("@Billete7", SqlDbType.Float).Value = Billete7
        AVIRWTrnCmm.Parameters.Add("@Billete8", SqlDbType.Float).Value = Billete8
        AVIRWTrnCmm.Parameters.Add("@Billete9", SqlDbType.Float).Value = Billete9
        AVIRWTrnCmm.Parameters.Add("@Billete10", SqlDbType.Float).Value = Billete10
        AVIRWTrnCmm.Parameters.Add("@Moneda1", SqlDbType.Float).Value = Moneda1
        AVIRWTrnCmm.Parameters.Add("@Moneda2", SqlDbType.Float).Value = Moneda2
        AVIRWTrnCmm.Parameters.Add("@Moneda3", SqlDbType.Float).Value = Moneda3
        AVIRWTrnCmm.Parameters.Add("@Moneda4", SqlDbType.Float).Value = Moneda4
        AVIRWTrnCmm.Parameters.Add("@Moneda5", SqlDbType.Float).Value = Moneda5
        AVIRWTrnCmm.Parameters.Add("@Moneda6", SqlDbType.Float).Value = Moneda6
        AVIRWTrnCmm.Parameters.Add("@Moneda7", SqlDbType.Float).Value = Moneda7
        AVIRWTrnCmm.Parameters.Add("@Moneda8", SqlDbType.Float).Value = Moneda8
        AVIRWTrnCmm.Parameters.Add("@Moneda9", SqlDbType.Float).Value = Moneda9
        AVIRWTrnCmm.Parameters.Add("@Moneda10", SqlDbType.Float).Value = Moneda10
        ' Usuario and FechaDeActualizacion are fixed-length Char, so short values arrive padded
        ' with spaces to 15 and 10 characters.
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = UsuarioGrabar
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        ' ValorSignificativo goes out as a bit: True is sent as 1 and False as 0.
        AVIRWTrnCmm.Parameters.Add("@ValorSignificativo", SqlDbType.Bit).Value = ValorSignificativo

        AbrirConexion(AVIRWTrnCnn)
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


    'Esta función graba los valores de de compra y de venta de la moneda sin valor significativo
    'que se consulta a través del web service
    Function GrabarHistorialTipoDeCambioTDM(BdD As String, Srvr As String,
                                     TipoDeMoneda As String, ValorDeCompra As Decimal,
                                     ValorDeVenta As Decimal) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand
        Dim intRgCnn As Integer = 0

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_GrabarHistorialTipoDeCambioTDM")

        ' The currency is text of up to three characters here, the same form
        ' ConsultaDatosTipoDeMoneda sends to the history procedure.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMoneda", SqlDbType.NVarChar, 3).Value = TipoDeMoneda
        ' Date and time come from the local clock at call time, not from the caller. yyyy-MM-dd
        ' always gives 10 characters and HH:mm:ss, on a 24-hour clock, always gives 8, matching
        ' the declared sizes.
        AVIRWTrnCmm.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Format(Now, "yyyy-MM-dd")
        AVIRWTrnCmm.Parameters.Add("@Hora", SqlDbType.NVarChar, 8).Value = Format(Now, "HH:mm:ss")
        ' ValorDeCompra and ValorDeVenta arrive as Decimal but are sent as SQL float, so they are
        ' converted to double. A value like 0.1 is stored as the nearest binary fraction.
        AVIRWTrnCmm.Parameters.Add("@ValorDeCompra", SqlDbType.Float).Value = ValorDeCompra
        AVIRWTrnCmm.Parameters.Add("@ValorDeVenta", SqlDbType.Float).Value = ValorDeVenta

        AbrirConexion(AVIRWTrnCnn)
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


    'Esta función Regraba los datos de un tipo de moneda
    Function RegrabarDatosTipoDeMoneda(BdD As String, Srvr As String, TipoDeMoneda As Int32,
                                     Descripcion As String, ValorDeCambioCompra As Double,
                                     ValorDeCambio As Double, Billete1 As Double,
                                     Billete2 As Double, Billete3 As Double,
                                     Billete4 As Double, Billete5 As Double,
                                     Billete6 As Double, Billete7 As Double,
                                     Billete8 As Double, Billete9 As Double,
                                     Billete10 As Double, Moneda1 As Double,
                                     Moneda2 As Double, Moneda3 As Double,
                                     Moneda4 As Double, Moneda5 As Double,
                                     Moneda6 As Double, Moneda7 As Double,
                                     Moneda8 As Double, Moneda9 As Double,
                                     Moneda10 As Double, UsuarioRegrabar As String,
                                     FechaDeActualizacion As String, ValorSignificativo As Boolean) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand
        Dim intRgCnn As Integer = 0

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)
        ' Apart from the procedure name and the user argument's name, this sends exactly the
        ' parameters of GrabarDatosTipoDeMoneda, so the two lists must change together.
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_RegrabarTipoDeMoneda")

        AVIRWTrnCmm.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = TipoDeMoneda
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 30).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@ValorDeCambioCompra", SqlDbType.Float).Value = ValorDeCambioCompra
        AVIRWTrnCmm.Parameters.Add("@ValorDeCambio", SqlDbType.Float).Value = ValorDeCambio
        AVIRWTrnCmm.Parameters.Add("@Billete1", SqlDbType.Float).Value = Billete1
        AVIRWTrnCmm.Parameters.Add("@Billete2", SqlDbType.Float).Value = Billete2
        AVIRWTrnCmm.Parameters.Add("@Billete3", SqlDbType.Float).Value = Billete3
        AVIRWTrnCmm.Parameters.Add("@Billete4", SqlDbType.Float).Value = Billete4
        AVIRWTrnCmm.Parameters.Add("@Billete5", SqlDbType.Float).Value = Billete5
        AVIRWTrnCmm.Parameters.Add("@Billete6", SqlDbType.Float).Value = Billete6
        AVIRWTrnCmm.Parameters.Add("@Billete7", SqlDbType.Float).Value = Billete7
        AVIRWTrnCmm.Parameters.Add("@Billete8", SqlDbType.Float).Value = Billete8
        AVIRWTrnCmm.Parameters.Add("@Billete9", SqlDbType.Float).Value = Billete9
        AVIRWTrnCmm.Parameters.Add("@Billete10", SqlDbType.Float).Value = Billete10
        AVIRWTrnCmm.Parameters.Add("@Moneda1", SqlDbType.Float).Value = Moneda1
        AVIRWTrnCmm.Parameters.Add("@Moneda2", SqlDbType.Float).Value = Moneda2
        AVIRWTrnCmm.Parameters.Add("@Moneda3", SqlDbType.Float).Value = Moneda3
        AVIRWTrnCmm.Parameters.Add("@Moneda4", SqlDbType.Float).Value = Moneda4
        AVIRWTrnCmm.Parameters.Add("@Moneda5", SqlDbType.Float).Value = Moneda5
        AVIRWTrnCmm.Parameters.Add("@Moneda6", SqlDbType.Float).Value = Moneda6
        AVIRWTrnCmm.Parameters.Add("@Moneda7", SqlDbType.Float).Value = Moneda7
        AVIRWTrnCmm.Parameters.Add("@Moneda8", SqlDbType.Float).Value = Moneda8
        AVIRWTrnCmm.Parameters.Add("@Moneda9", SqlDbType.Float).Value = Moneda9
        AVIRWTrnCmm.Parameters.Add("@Moneda10", SqlDbType.Float).Value = Moneda10
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = UsuarioRegrabar
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        AVIRWTrnCmm.Parameters.Add("@ValorSignificativo", SqlDbType.Bit).Value = ValorSignificativo

        AbrirConexion(AVIRWTrnCnn)
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros
    End Function

    'Esta función Borrar los datos de una moneda
    Function BorrarDatosTipoDeMoneda(BdD As String, Srvr As String, TipoDeMoneda As Int32) As Int64

        ' Returns a number rather than a reader, so this method owns the connection and closes it
        ' itself instead of leaving that to the caller.
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand
        Dim intRgCnn As Integer = 0

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_BorrarTipoDeMoneda")

        AVIRWTrnCmm.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = TipoDeMoneda

        AbrirConexion(AVIRWTrnCnn)
        ' Finally closes the connection whether ExecuteNonQuery succeeds or throws. An exception
        ' still propagates, and then no value is returned.
        Try
            AVIRWTrnCmm.ExecuteNonQuery()
            ' @RETURN_VALUE is not added in this method, so the lookup relies on it already being
            ' in the collection after PrepararComandoPA; if absent, the indexer throws. Its Object
            ' value is converted to Integer, then widened to the Int64 result.
            intRgCnn = AVIRWTrnCmm.Parameters("@RETURN_VALUE").Value
        Finally
            CerrarConexion(AVIRWTrnCnn)
        End Try

        ' The value returned is whatever @RETURN_VALUE held after execution.
        Return intRgCnn
    End Function

    'Esta función determina el consecutivo de los tipos de moneda
    Function ConsecutivoTipoDeMoneda(BdD As String, Srvr As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand
        Dim intRgCnn As Integer = 0

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)
        ' No parameters are sent. The returned reader carries whatever sp_ConsecutivoTipoDeMoneda
        ' selects, and the caller must close it to free the connection.
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_ConsecutivoTipoDeMoneda")

        AbrirConexion(AVIRWTrnCnn)
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


End Class
