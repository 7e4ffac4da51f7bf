Public Class clsMantAlmacenes
    ''' <summary>
    ''' Returns an open reader over what sp_DatosAlmacen selects for one warehouse number. Nothing
    ''' here closes anything, because the reader needs the connection while the caller reads rows;
    ''' the caller must close the reader when done.
    ''' </summary>
    Public Function ConsultaDatosAlmacen(ByVal BdD As String,
                                         ByVal Srvr As String,
                                         ByVal Almacen As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        ' The objects created by New above are dropped at once, so the references handed to
        ' PrepararConexion and PrepararComandoPA start as Nothing. Every line after those two
        ' calls depends on oComm holding a command when they return.
        oConn = Nothing
        oComm = Nothing

        ' BaseDeDatos and Server are not declared in this class, so they are state outside this
        ' method. Each call overwrites them with its own arguments before PrepararConexion runs,
        ' and the same assignment order is kept in every method below.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_DatosAlmacen")

        ' The warehouse number is bound as SQL int; since Almacen is an Integer, every value the
        ' argument can hold fits the parameter.
        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' With CloseConnection, closing the returned reader also closes oConn. If the caller never
        ' closes the reader, the connection stays open after this method returns.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Passes no warehouse number: only the database and server reach sp_DatosAlmacenEmisor, so the
    ''' rows that come back are chosen entirely inside that procedure.
    ''' </summary>
    Public Function ConsultaDatosAlmacenEmisor(ByVal BdD As String,
                                         ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_DatosAlmacenEmisor")

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' Same hand-off as ConsultaDatosAlmacen: the caller must close the reader to release the
        ' connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Runs sp_BorrarAlmacen for one warehouse and returns the procedure's integer return code, not
    ''' the row count that ExecuteNonQuery reports. The connection is opened and closed inside this
    ''' call, so the caller has nothing to dispose.
    ''' </summary>
    Public Function BorrarDatosAlmacen(ByVal BdD As String,
                                         ByVal Srvr As String,
                                         ByVal Almacen As Integer) As Long
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_BorrarAlmacen")

        ' Only the warehouse number is sent; what the procedure removes is decided on the server
        ' side.
        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The count returned by ExecuteNonQuery is ignored. The result is read afterwards because
        ' return values are only filled in once the command has finished.
        oComm.ExecuteNonQuery()
        ' @RETURN_VALUE is never added in this method, so it has to exist on the command after
        ' PrepararComandoPA or this lookup throws. The Object value is converted to Integer, which
        ' throws if it is DBNull, and is then widened to Long on return.
        IRegistrosAfectados = oComm.Parameters("@RETURN_VALUE").Value

        ' The connection is closed explicitly here because ExecuteNonQuery leaves no reader that
        ' could close it. An exception from ExecuteNonQuery or from the conversion above stops the
        ' method before this line.
        CerrarConexion(oConn)

        Return IRegistrosAfectados
    End Function

    ''' <summary>
    ''' Returns a reader over sp_ConsecutivoAlmacen with no parameters at all. The per-warehouse
    ''' sequence methods below each take an Almacen number.
    ''' </summary>
    Public Function ConsecutivoAlmacenes(ByVal BdD As String,
                                         ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoAlmacen")

        AbrirConexion(oConn)
        ' The caller must read and close this reader; closing it also closes the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Gets the order sequence value for one warehouse through the procedure's return code,
    ''' following the same steps as BorrarDatosAlmacen. A stored procedure return value is an SQL
    ''' int, so the Long result never exceeds 2,147,483,647.
    ''' </summary>
    Public Function ConsecutivoPedidos(ByVal BdD As String,
                                       ByVal Srvr As String,
                                       ByVal Almacen As Integer) As Long
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoPedidos")

        ' The warehouse number is the only input; a different warehouse can yield a different
        ' sequence value.
        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oComm.ExecuteNonQuery()
        ' Worked example: if sp_ConsecutivoPedidos ends with RETURN 42, IRegistrosAfectados
        ' becomes 42 and the caller receives 42 as a Long.
        IRegistrosAfectados = oComm.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        Return IRegistrosAfectados
    End Function

    ''' <summary>
    ''' Same steps as ConsecutivoPedidos, using sp_ConsecutivoTraspasos. A procedure that finishes
    ''' without an explicit RETURN returns 0, so a result of 0 cannot be told apart from a stored
    ''' value of zero.
    ''' </summary>
    Public Function ConsecutivoTraspasos(ByVal BdD As String,
                                       ByVal Srvr As String,
                                       ByVal Almacen As Integer) As Long
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoTraspasos")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oComm.ExecuteNonQuery()
        ' The result is the return code of sp_ConsecutivoTraspasos, converted to Integer. A DBNull
        ' here would make the conversion throw before the connection is closed below.
        IRegistrosAfectados = oComm.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        Return IRegistrosAfectados
    End Function

    ''' <summary>
    ''' Reads the quotation sequence for one warehouse through the return code, as
    ''' ConsecutivoPedidos does. This method takes no Caja argument, unlike the invoice, credit-note
    ''' and payment-complement sequence methods further down.
    ''' </summary>
    Public Function ConsecutivoCotizacionNivelAlmacen(ByVal BdD As String,
                                                      ByVal Srvr As String,
                                                      ByVal Almacen As Integer) As Long
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoDeCotizacionNivelAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oComm.ExecuteNonQuery()
        ' The same RETURN_VALUE path as above; the Long returned to the caller carries an
        ' int-sized value.
        IRegistrosAfectados = oComm.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        Return IRegistrosAfectados
    End Function

    ''' <summary>
    ''' Reads the sales sequence for one warehouse through the return code of
    ''' sp_ConsecutivoDeVentaNivelAlmacen. The steps match ConsecutivoCotizacionNivelAlmacen
    ''' exactly; only the procedure name differs.
    ''' </summary>
    Public Function ConsecutivoVentaNivelAlmacen(ByVal BdD As String,
                                                      ByVal Srvr As String,
                                                      ByVal Almacen As Integer) As Long
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoDeVentaNivelAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oComm.ExecuteNonQuery()
        ' This is the procedure's return code, read after ExecuteNonQuery has finished, then
        ' converted to Integer.
        IRegistrosAfectados = oComm.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        Return IRegistrosAfectados
    End Function

    ''' <summary>
    ''' Returns a reader instead of a return code, and sends both the warehouse and the Caja number.
    ''' Whatever columns sp_ConsecutivoDeFacturaNivelAlmacen selects reach the caller unchanged.
    ''' </summary>
    Public Function ConsecutivoFacturaNivelAlmacen(ByVal BdD As String,
                                                   ByVal Srvr As String,
                                                   ByVal Almacen As Integer,
                                                   ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoDeFacturaNivelAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The Caja number travels alongside the warehouse number. This is what separates the
        ' invoice, credit-note and payment-complement lookups from the quotation and sales ones.
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The connection stays open until the caller closes this reader.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same inputs and reader hand-off as ConsecutivoFacturaNivelAlmacen, using
    ''' sp_ConsecutivoDeNotaDeCreditoNivelAlmacen.
    ''' </summary>
    Public Function ConsecutivoNotasDeCreditoNivelAlmacen(ByVal BdD As String,
                                                   ByVal Srvr As String,
                                                   ByVal Almacen As Integer,
                                                   ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoDeNotaDeCreditoNivelAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The pair (Almacen, Caja) is the whole input. For example, Almacen 1 with Caja 2 and
        ' Almacen 1 with Caja 3 are sent as two different requests.
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same inputs and reader hand-off as the invoice and credit-note lookups, using
    ''' sp_ConsecutivoDeComplementoDePagoNivelAlmacen.
    ''' </summary>
    Public Function ConsecutivoComplementoDePagoNivelAlmacen(ByVal BdD As String,
                                                   ByVal Srvr As String,
                                                   ByVal Almacen As Integer,
                                                   ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsecutivoDeComplementoDePagoNivelAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close the reader; closing it also closes oConn.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Runs sp_IncrementaConsecutivoDeFacturas for a warehouse and Caja through ExecuteReader, so
    ''' any rows the procedure selects reach the caller only through the returned reader.
    ''' </summary>
    Public Function IncrementaConsecutivoFacturas(ByVal BdD As String,
                                                  ByVal Srvr As String,
                                                  ByVal Almacen As Integer,
                                                  ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_IncrementaConsecutivoDeFacturas")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' With ExecuteReader, any statements the procedure runs after its first result set only
        ' finish as the caller reads on or closes the reader. The reader must be closed for the
        ' procedure to run to its end and for the connection to be released.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same steps as IncrementaConsecutivoFacturas, using sp_IncrementaConsecutivoDeNotasDeCredito.
    ''' </summary>
    Public Function IncrementaConsecutivoNotasDeCredito(ByVal BdD As String,
                                                  ByVal Srvr As String,
                                                  ByVal Almacen As Integer,
                                                  ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_IncrementaConsecutivoDeNotasDeCredito")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The same rule applies: close the reader so that the procedure completes and the
        ' connection closes.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same steps as the other two Incrementa methods, using
    ''' sp_IncrementaConsecutivoDeComplementoDePago.
    ''' </summary>
    Public Function IncrementaConsecutivoComplementoDePago(ByVal BdD As String,
                                                 ByVal Srvr As String,
                                                 ByVal Almacen As Integer,
                                                 ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand
        Dim IRegistrosAfectados As Integer = 0

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_IncrementaConsecutivoDeComplementoDePago")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller owns this reader and, through CloseConnection, the connection behind it.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends only the warehouse number, a user and an update date to sp_GrabarAlmacen. All other
    ''' warehouse fields go through RegrabarAlmacenParte1 to RegrabarAlmacenParte9, each a separate
    ''' procedure call on its own connection.
    ''' </summary>
    Public Function GrabarAlmacen(ByVal BdD As String,
                                  ByVal Srvr As String,
                                  ByVal Almacen As Integer,
                                  ByVal Usuario As String,
                                  ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacen")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Usuario is bound as Char(15), and SqlClient cuts text longer than the parameter size. A
        ' 20-character user name would arrive as its first 15 characters.
        oComm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = Usuario
        ' FechaDeActualizacion is an Object bound as Char(10), so the procedure receives text of
        ' at most 10 characters rather than a datetime value.
        oComm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the identity, address, contact, status and audit fields of one warehouse to
    ''' sp_GrabarAlmacenParte1. Most arguments are Object and pass through ValidaNulosCampoA before
    ''' binding. Logotipo, the three Booleans, FechaDeInicio, UsuarioAGrabar and
    ''' FechaDeActualizacion are bound exactly as given.
    ''' </summary>
    Public Function RegrabarAlmacenParte1(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal Logotipo As Object,
                                     ByVal Extension As Object,
                                     ByVal RFC As Object,
                                     ByVal Nombre As Object,
                                     ByVal Calle As Object,
                                     ByVal noExterior As Object,
                                     ByVal noInterior As Object,
                                     ByVal Colonia As Object,
                                     ByVal Localidad As Object,
                                     ByVal Referencia As Object,
                                     ByVal Municipio As Object,
                                     ByVal Estado As Object,
                                     ByVal Pais As Object,
                                     ByVal CodigoPostal As Object,
                                     ByVal ClaveLada As Object,
                                     ByVal Telefono As Object,
                                     ByVal Movil As Object,
                                     ByVal Fax As String,
                                     ByVal Prefijo As Object,
                                     ByVal MostrarACO As Boolean,
                                     ByVal Observaciones As Object,
                                     ByVal Contacto As String,
                                     ByVal PaginaWeb As Object,
                                     ByVal eMail1 As Object,
                                     ByVal eMail2 As Object,
                                     ByVal Activo As Boolean,
                                     ByVal SoloExpide As Boolean,
                                     ByVal FechaDeInicio As String,
                                     ByVal UsuarioAGrabar As String,
                                     ByVal FechaDeActualizacion As Date) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte1")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Logotipo is bound as Image without going through ValidaNulosCampoA. If it is Nothing,
        ' SqlClient treats the parameter as not supplied rather than sending NULL, so the
        ' procedure's default for @Logotipo applies or the call fails.
        oComm.Parameters.Add("@Logotipo", SqlDbType.Image).Value = Logotipo
        ' Parameter sizes cap what is sent: Extension is Char(4), so a five-character value
        ' arrives cut to its first four characters.
        oComm.Parameters.Add("@Extension", SqlDbType.Char, 4).Value = oProcGenerales.ValidaNulosCampoA(Extension, True)
        ' RFC is capped at 13 characters; for example, a 14-character text arrives without its
        ' last character.
        oComm.Parameters.Add("@RFC", SqlDbType.Char, 13).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        oComm.Parameters.Add("@Nombre", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        oComm.Parameters.Add("@Calle", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
        oComm.Parameters.Add("@NoExterior", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(noExterior, True)
        oComm.Parameters.Add("@NoInterior", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(noInterior, True)
        oComm.Parameters.Add("@Colonia", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Colonia, True)
        oComm.Parameters.Add("@Localidad", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Localidad, True)
        oComm.Parameters.Add("@Referencia", SqlDbType.Char, 254).Value = oProcGenerales.ValidaNulosCampoA(Referencia, True)
        oComm.Parameters.Add("@Municipio", SqlDbType.Char, 60).Value = oProcGenerales.ValidaNulosCampoA(Municipio, True)
        oComm.Parameters.Add("@Estado", SqlDbType.Char, 40).Value = oProcGenerales.ValidaNulosCampoA(Estado, True)
        oComm.Parameters.Add("@Pais", SqlDbType.Char, 40).Value = oProcGenerales.ValidaNulosCampoA(Pais, True)
        ' CodigoPostal is Char(5), so only the first five characters are sent.
        oComm.Parameters.Add("@CodigoPostal", SqlDbType.Char, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        ' @ClaveLada is the only NChar (Unicode) parameter in this group; the other text fields
        ' here are Char.
        oComm.Parameters.Add("@ClaveLada", SqlDbType.NChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveLada, True)
        ' Argument and parameter names differ from here on: Telefono feeds @TelefonoUno, Movil
        ' feeds @TelefonoDos, and further down Contacto feeds @Responsable. Changing a call site
        ' means following these pairs, not the names.
        oComm.Parameters.Add("@TelefonoUno", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        oComm.Parameters.Add("@TelefonoDos", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        ' Fax is a String rather than an Object, but it goes through the same ValidaNulosCampoA
        ' step as the Object fields.
        oComm.Parameters.Add("@Fax", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(Fax, True)
        oComm.Parameters.Add("@Prefijo", SqlDbType.Char, 5).Value = oProcGenerales.ValidaNulosCampoA(Prefijo, True)
        ' Boolean arguments are bound directly as Bit, with True sent as 1 and False as 0.
        oComm.Parameters.Add("@MostrarACO", SqlDbType.Bit).Value = MostrarACO
        oComm.Parameters.Add("@Observaciones", SqlDbType.Char, 100).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, True)
        ' The procedure receives Contacto under the name @Responsable, cut to 60 characters.
        oComm.Parameters.Add("@Responsable", SqlDbType.Char, 60).Value = oProcGenerales.ValidaNulosCampoA(Contacto, True)
        oComm.Parameters.Add("@PaginaWeb", SqlDbType.Char, 150).Value = oProcGenerales.ValidaNulosCampoA(PaginaWeb, True)
        oComm.Parameters.Add("@eMail1", SqlDbType.Char, 150).Value = oProcGenerales.ValidaNulosCampoA(eMail1, True)
        oComm.Parameters.Add("@eMail2", SqlDbType.Char, 150).Value = oProcGenerales.ValidaNulosCampoA(eMail2, True)
        oComm.Parameters.Add("@Activo", SqlDbType.Bit).Value = Activo
        oComm.Parameters.Add("@SoloExpide", SqlDbType.Bit).Value = SoloExpide
        ' FechaDeInicio is a String bound as Char(10) without going through ValidaNulosCampoA, so
        ' the caller's value is sent as is, cut to 10 characters.
        oComm.Parameters.Add("@FechaDeInicio", SqlDbType.Char, 10).Value = FechaDeInicio
        oComm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = UsuarioAGrabar
        ' FechaDeActualizacion is declared as Date, but the parameter is Char(10), so the
        ' procedure gets the Date's text form cut to 10 characters instead of a datetime.
        oComm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the sequence counters of one warehouse, and the Letra value paired with several of
    ''' them, to sp_GrabarAlmacenParte2. The counters arrive as Long but are bound with two
    ''' different SQL types, which sets their usable ranges.
    ''' </summary>
    Public Function RegrabarAlmacenParte2(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal ConsecutivoDeCotizaciones As Long,
                                     ByVal ConsecutivoDeVentas As Long,
                                     ByVal ConsecutivoDePedidos As Long,
                                     ByVal ConsecutivoDeDevolucionesAProveedor As Long,
                                     ByVal ConsecutivoDeTraspasos As Long,
                                     ByVal ConsecutivoDeFacturas As Long,
                                     ByVal LetraDeFacturas As Object,
                                     ByVal ConsecutivoDeNdC As Long,
                                     ByVal LetraDeNdC As Object,
                                     ByVal ConsecutivoDeCDP As Long,
                                     ByVal LetraDeCDP As Object,
                                     ByVal ConsecutivoDeTraslados As Long,
                                     ByVal LetraDeTraslados As Object,
                                     ByVal ConsecutivoDeRetenciones As Long,
                                     ByVal LetraDeRetenciones As Object) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte2")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The quotation and sales counters are bound as Float, so each Long becomes a double.
        ' Every whole number up to 9,007,199,254,740,992 (2^53) converts exactly; above that,
        ' neighbouring values can map to the same double.
        oComm.Parameters.Add("@ConsecutivoDeCotizaciones", SqlDbType.Float).Value = ConsecutivoDeCotizaciones
        oComm.Parameters.Add("@ConsecutivoDeVentas", SqlDbType.Float).Value = ConsecutivoDeVentas
        ' The remaining counters are Long arguments bound as Int. A value above 2,147,483,647,
        ' such as 3,000,000,000, cannot be converted, and the call fails at execution instead of
        ' storing it.
        oComm.Parameters.Add("@ConsecutivoDePedidos", SqlDbType.Int).Value = ConsecutivoDePedidos
        oComm.Parameters.Add("@ConsecutivoDeDevolucionesAProveedor", SqlDbType.Int).Value = ConsecutivoDeDevolucionesAProveedor
        oComm.Parameters.Add("@ConsecutivoDeTraspasos", SqlDbType.Int).Value = ConsecutivoDeTraspasos
        oComm.Parameters.Add("@ConsecutivoDeFacturas", SqlDbType.Int).Value = ConsecutivoDeFacturas
        ' Each Letra value goes through ValidaNulosCampoA and is capped at 10 characters as
        ' Char(10).
        oComm.Parameters.Add("@LetraDeFacturas", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFacturas, True)
        ' The parameter names use "NDC" while the arguments use "NdC"; only the quoted parameter
        ' name is sent with the command.
        oComm.Parameters.Add("@ConsecutivoDeNDC", SqlDbType.Int).Value = ConsecutivoDeNdC
        oComm.Parameters.Add("@LetraDeNDC", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeNdC, True)
        oComm.Parameters.Add("@ConsecutivoDeCDP", SqlDbType.Int).Value = ConsecutivoDeCDP
        oComm.Parameters.Add("@LetraDeCDP", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeCDP, True)
        oComm.Parameters.Add("@ConsecutivoDeTraslados", SqlDbType.Int).Value = ConsecutivoDeTraslados
        oComm.Parameters.Add("@LetraDeTraslados", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeTraslados, True)
        oComm.Parameters.Add("@ConsecutivoDeRetenciones", SqlDbType.Int).Value = ConsecutivoDeRetenciones
        oComm.Parameters.Add("@LetraDeRetenciones", SqlDbType.Char, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeRetenciones, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends report paths, invoice mode flags, user groups, the two loyalty point levels, the
    ''' price-change authorization settings and the quotation print choice to
    ''' sp_GrabarAlmacenParte3.
    ''' </summary>
    Public Function RegrabarAlmacenParte3(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal RutaDeReportes As Object,
                                     ByVal RutaDeReportesAlterna As Object,
                                     ByVal FacturasEnFormaContinua As Boolean,
                                     ByVal FacturasDigitales As Boolean,
                                     ByVal GrupoDeUsuariosDeAdministracion As Integer,
                                     ByVal GrupoDeUsuariosDeCajas As Integer,
                                     ByVal ManejarSistemaDePuntos As Boolean,
                                     ByVal PesosNivelPrimario As Decimal,
                                     ByVal PuntosNivelPrimario As Decimal,
                                     ByVal PesosNivelSecundario As Decimal,
                                     ByVal PuntosNivelSecundario As Decimal,
                                     ByVal AutorizacionParaModificacionDePrecio As Boolean,
                                     ByVal GrupoQueAutorizaModificacionDePrecio As Integer,
                                     ByVal CotizacionEnHojaOTicket As String,
                                     ByVal Ticket5880 As Boolean) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte3")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Both report paths are NVarChar(100) after ValidaNulosCampoA; a 120-character path would
        ' arrive without its last 20 characters.
        oComm.Parameters.Add("@RutaDeReportes", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(RutaDeReportes, True)
        oComm.Parameters.Add("@RutaDeReportesAlterna", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(RutaDeReportesAlterna, True)
        oComm.Parameters.Add("@FacturasEnFormaContinua", SqlDbType.Bit).Value = FacturasEnFormaContinua
        oComm.Parameters.Add("@FacturasDigitales", SqlDbType.Bit).Value = FacturasDigitales
        ' The group numbers are Integer arguments bound directly as Int, with no null handling
        ' step.
        oComm.Parameters.Add("@GrupoDeUsuariosDeAdministracion", SqlDbType.Int).Value = GrupoDeUsuariosDeAdministracion
        oComm.Parameters.Add("@GrupoDeUsuariosDeCajas", SqlDbType.Int).Value = GrupoDeUsuariosDeCajas
        oComm.Parameters.Add("@ManejarSistemaDePuntos", SqlDbType.Bit).Value = ManejarSistemaDePuntos
        ' Argument and parameter names cross here. PesosNivelPrimario feeds
        ' @UnidadDeSistemaDePuntos and PuntosNivelPrimario feeds @EquivalenciaDeSistemaDePuntos;
        ' the Secundario pair feeds the names ending in 1. Each Decimal is turned into a double,
        ' so a value like 0.1 is sent as its nearest double.
        oComm.Parameters.Add("@UnidadDeSistemaDePuntos", SqlDbType.Float).Value = PesosNivelPrimario
        oComm.Parameters.Add("@EquivalenciaDeSistemaDePuntos", SqlDbType.Float).Value = PuntosNivelPrimario
        oComm.Parameters.Add("@UnidadDeSistemaDePuntos1", SqlDbType.Float).Value = PesosNivelSecundario
        oComm.Parameters.Add("@EquivalenciaDeSistemaDePuntos1", SqlDbType.Float).Value = PuntosNivelSecundario
        oComm.Parameters.Add("@RequiereAutorizacionParaModificacionDePrecio", SqlDbType.Bit).Value = AutorizacionParaModificacionDePrecio
        oComm.Parameters.Add("@GrupoQueAutorizaModificacionDePrecio", SqlDbType.Int).Value = GrupoQueAutorizaModificacionDePrecio
        ' CotizacionEnHojaOTicket is NChar(1), so only its first character is sent; "AB" would
        ' arrive as "A".
        oComm.Parameters.Add("@CotizacionEnHojaOTicket", SqlDbType.NChar, 1).Value = CotizacionEnHojaOTicket
        oComm.Parameters.Add("@Ticket5880", SqlDbType.Bit).Value = Ticket5880

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the product entry and exit movement codes and the discount behaviour flags to
    ''' sp_GrabarAlmacenParte4.
    ''' </summary>
    Public Function RegrabarAlmacenParte4(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal TipoDeMovimientoParaEntradaDeProductos As Object,
                                     ByVal ConceptoDeMovimientoParaEntradaDeProductos As Object,
                                     ByVal TipoDeMovimientoParaSalidaDeProductos As Object,
                                     ByVal ConceptoDeMovimientoParaSalidaDeProductos As Object,
                                     ByVal PermitirModificarExistenciasEnProductos As Boolean,
                                     ByVal VerDescuentosAlCapturarFacturas As Boolean,
                                     ByVal ManejarDescuentoPorCliente As Boolean,
                                     ByVal DescuentoAplicaSobreOtrasPromociones As Boolean,
                                     ByVal DescuentoAplicaTeniendoAdeudo As Boolean,
                                     ByVal DescuentoModificableEnLaVenta As Boolean) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte4")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The four movement codes are Object so that values read from the database can be passed
        ' straight in. They go through ValidaNulosCampoN with True before being bound as Int.
        oComm.Parameters.Add("@TipoDeMovimientoParaEntradaDeProductos", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaEntradaDeProductos, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaEntradaDeProductos", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaEntradaDeProductos, True)
        oComm.Parameters.Add("@TipoDeMovimientoParaSalidaDeProductos", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaSalidaDeProductos, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaSalidaDeProductos", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaSalidaDeProductos, True)
        ' The six Booleans are bound directly as Bit, one parameter each, in the same order as the
        ' arguments.
        oComm.Parameters.Add("@PermitirModificarExistenciasEnProductos", SqlDbType.Bit).Value = PermitirModificarExistenciasEnProductos
        oComm.Parameters.Add("@VerDescuentosAlCapturarFacturas", SqlDbType.Bit).Value = VerDescuentosAlCapturarFacturas
        oComm.Parameters.Add("@ManejarDescuentoPorCliente", SqlDbType.Bit).Value = ManejarDescuentoPorCliente
        oComm.Parameters.Add("@DescuentoAplicaSobreOtrasPromociones", SqlDbType.Bit).Value = DescuentoAplicaSobreOtrasPromociones
        oComm.Parameters.Add("@DescuentoAplicaTeniendoAdeudo", SqlDbType.Bit).Value = DescuentoAplicaTeniendoAdeudo
        oComm.Parameters.Add("@DescuentoModificableEnLaVenta", SqlDbType.Bit).Value = DescuentoModificableEnLaVenta

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the movement, concept and document type codes used for sale exits and sale
    ''' cancellations, plus the Caja deletion password, to sp_GrabarAlmacenParte5.
    ''' </summary>
    Public Function RegrabarAlmacenParte5(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal TipoDeMovimientoParaSalidaPorVenta As Object,
                                     ByVal ConceptoDeMovimientoParaSalidaPorVenta As Object,
                                     ByVal TipoDeDocumentoParaSalidaPorVenta As Object,
                                     ByVal TipoDeMovimientoParaCancelacionDeVenta As Object,
                                     ByVal ConceptoDeMovimientoParaCancelacionDeventa As Object,
                                     ByVal TipoDeDocumentoParaCancelacionDeVenta As Object,
                                     ByVal ContraseñaParaBorradoEnCaja As Object) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte5")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Every code in this group goes through ValidaNulosCampoN with True before being bound as
        ' Int.
        oComm.Parameters.Add("@TipoDeMovimientoParaSalidaPorVenta", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaSalidaPorVenta, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaSalidaPorVenta", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaSalidaPorVenta, True)
        oComm.Parameters.Add("@TipoDeDocumentoParaSalidaPorVenta", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeDocumentoParaSalidaPorVenta, True)
        oComm.Parameters.Add("@TipoDeMovimientoParaCancelacionDeVenta", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaCancelacionDeVenta, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaCancelacionDeventa", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaCancelacionDeventa, True)
        oComm.Parameters.Add("@TipoDeDocumentoParaCancelacionDeVenta", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeDocumentoParaCancelacionDeVenta, True)
        ' ContraseñaParaBorradoEnCaja is bound directly, without ValidaNulosCampoA. If it is
        ' Nothing, the parameter counts as not supplied, and text longer than 10 characters is cut
        ' to NVarChar(10).
        oComm.Parameters.Add("@ContraseñaParaBorradoEnCaja", SqlDbType.NVarChar, 10).Value = ContraseñaParaBorradoEnCaja

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the entry and exit movement codes, and the document type, used for physical inventory
    ''' to sp_GrabarAlmacenParte6. All five codes are Object arguments that go through
    ''' ValidaNulosCampoN with True.
    ''' </summary>
    Public Function RegrabarAlmacenParte6(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal TipoDeMovimientoParaEntradaPorInventarioFisico As Object,
                                     ByVal ConceptoDeMovimientoParaEntradaPorInventarioFisico As Object,
                                     ByVal TipoDeMovimientoParaSalidaPorInventarioFisico As Object,
                                     ByVal ConceptoDeMovimientoParaSalidaPorInventarioFisico As Object,
                                     ByVal TipoDeDocumentoParaInventarioFisico As Object) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte6")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComm.Parameters.Add("@TipoDeMovimientoParaEntradaPorInventarioFisico", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaEntradaPorInventarioFisico, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaEntradaPorInventarioFisico", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaEntradaPorInventarioFisico, True)
        oComm.Parameters.Add("@TipoDeMovimientoParaSalidaPorInventarioFisico", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaSalidaPorInventarioFisico, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaSalidaPorInventarioFisico", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaSalidaPorInventarioFisico, True)
        oComm.Parameters.Add("@TipoDeDocumentoParaInventarioFisico", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeDocumentoParaInventarioFisico, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the outgoing and incoming movement, concept and document type codes for transfers,
    ''' plus whether transfers may update catalogues, to sp_GrabarAlmacenParte7.
    ''' </summary>
    Public Function RegrabarAlmacenParte7(ByVal BdD As String,
                                     ByVal Srvr As String,
                                     ByVal Almacen As Integer,
                                     ByVal TipoDeMovimientoParaSalidaPorTraspaso As Object,
                                     ByVal ConceptoDeMovimientoParaSalidaPorTraspaso As Object,
                                     ByVal TipoDeDocumentoParaSalidaPorTraspaso As Object,
                                     ByVal TipoDeMovimientoParaEntradaPorTraspaso As Object,
                                     ByVal ConceptoDeMovimientoParaEntradaPorTraspaso As Object,
                                     ByVal TipoDeDocumentoParaEntradaPorTraspaso As Object,
                                     ByVal PermitirActualizarCatalogosPorTraspaso As Boolean) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte7")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The exit-side codes come first and the entry-side codes after, each through
        ' ValidaNulosCampoN with True.
        oComm.Parameters.Add("@TipoDeMovimientoParaSalidaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaSalidaPorTraspaso, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaSalidaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaSalidaPorTraspaso, True)
        oComm.Parameters.Add("@TipoDeDocumentoParaSalidaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeDocumentoParaSalidaPorTraspaso, True)
        oComm.Parameters.Add("@TipoDeMovimientoParaEntradaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeMovimientoParaEntradaPorTraspaso, True)
        oComm.Parameters.Add("@ConceptoDeMovimientoParaEntradaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ConceptoDeMovimientoParaEntradaPorTraspaso, True)
        oComm.Parameters.Add("@TipoDeDocumentoParaEntradaPorTraspaso", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(TipoDeDocumentoParaEntradaPorTraspaso, True)
        ' This is the only flag in this group, bound directly as Bit.
        oComm.Parameters.Add("@PermitirActualizarCatalogosPorTraspaso", SqlDbType.Bit).Value = PermitirActualizarCatalogosPorTraspaso

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the quotation and credit-note header and legend codes, the inventory method, printer
    ''' names and ports, the quotation validity days and the decimal settings to
    ''' sp_GrabarAlmacenParte8.
    ''' </summary>
    Public Function RegrabarAlmacenParte8(ByVal BdD As String,
                             ByVal Srvr As String,
                             ByVal Almacen As Integer,
                             ByVal MembreteDeCotizaciones As Object,
                             ByVal LeyendaDeCotizaciones As Object,
                             ByVal VigenciaDeCotizacionesEnDias As Integer,
                             ByVal MembreteDeNotaDeCredito As Object,
                             ByVal LeyendaDeNotaDeCredito As Object,
                             ByVal MetodoDeInventario As Object,
                             ByVal ImpresoraDeReportes As Object,
                             ByVal PuertoImpresoraDeReportes As Object,
                             ByVal ImpresoraDeTextoPlano As Object,
                             ByVal PuertoImpresoraDeTextoPlano As Object,
                             ByVal DecimalesEnPU As Integer,
                             ByVal DecimalesEnCapturaDeFacturas As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte8")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The header and legend arguments are Object but are bound as Int codes, not text.
        oComm.Parameters.Add("@MembreteDeCotizaciones", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeCotizaciones, True)
        oComm.Parameters.Add("@LeyendaDeCotizaciones", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeCotizaciones, True)
        ' Integer arguments such as VigenciaDeCotizacionesEnDias go through ValidaNulosCampoN with
        ' False, while the Object arguments around them use True. Keep this pairing when adding
        ' fields.
        oComm.Parameters.Add("@VigenciaDeCotizacionesEnDias", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(VigenciaDeCotizacionesEnDias, False)
        oComm.Parameters.Add("@MembreteDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeNotaDeCredito, True)
        oComm.Parameters.Add("@LeyendaDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeNotaDeCredito, True)
        oComm.Parameters.Add("@MetodoDeInventario", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MetodoDeInventario, True)
        ' The printer names and ports are Char(50) after ValidaNulosCampoA; a longer name is cut
        ' to 50 characters.
        oComm.Parameters.Add("@ImpresoraDeReportes", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(ImpresoraDeReportes, True)
        oComm.Parameters.Add("@PuertoImpresoraDeReportes", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(PuertoImpresoraDeReportes, True)
        oComm.Parameters.Add("@ImpresoraDeTextoPlano", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(ImpresoraDeTextoPlano, True)
        oComm.Parameters.Add("@PuertoImpresoraDeTextoPlano", SqlDbType.Char, 50).Value = oProcGenerales.ValidaNulosCampoA(PuertoImpresoraDeTextoPlano, True)
        ' Both decimal counts follow the same Integer-with-False pattern as the validity days.
        oComm.Parameters.Add("@DecimalesEnPU", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(DecimalesEnPU, False)
        oComm.Parameters.Add("@DecimalesEnCapturaDeFacturas", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(DecimalesEnCapturaDeFacturas, False)
        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Sends the file paths, the key, certificate and PFX file contents with their names, the
    ''' certificate number, the fiscal regime and the generic client number to
    ''' sp_GrabarAlmacenParte9.
    ''' </summary>
    Public Function RegrabarAlmacenParte9(ByVal BdD As String,
                     ByVal Srvr As String,
                     ByVal Almacen As Integer,
                     ByVal RutaDeUtilerias As Object,
                     ByVal RutaDePDF As Object,
                     ByVal RutaDeXML As Object,
                     ByVal RutaDeLOGS As Object,
                     ByVal NombreKey As Object,
                     ByVal ArchivoKey As Byte(),
                     ByVal noCertificado As Object,
                     ByVal NombreCer As Object,
                     ByVal ArchivoCer As Byte(),
                     ByVal NombrePFX As Object,
                     ByVal ArchivoPFX() As Byte,
                     ByVal RegimenFiscal As Object,
                     ByVal Regimen As Object,
                     ByVal ClienteGenerico As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenParte9")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The four paths are NVarChar(254) after ValidaNulosCampoA, so a longer path loses
        ' everything after character 254.
        oComm.Parameters.Add("@RutaDeUtilerias", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(RutaDeUtilerias, True)
        oComm.Parameters.Add("@RutaDePDF", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(RutaDePDF, True)
        oComm.Parameters.Add("@RutaDeXML", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(RutaDeXML, True)
        oComm.Parameters.Add("@RutaDeLOGS", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(RutaDeLOGS, True)
        oComm.Parameters.Add("@NombreKey", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreKey, True)
        ' The byte arrays go through ValidaNulosCampoA and are then bound as Image. This differs
        ' from Logotipo in RegrabarAlmacenParte1, which is bound as Image without that step.
        oComm.Parameters.Add("@ArchivoKey", SqlDbType.Image).Value = oProcGenerales.ValidaNulosCampoA(ArchivoKey, True)
        ' noCertificado is NChar(30), so at most 30 characters are sent.
        oComm.Parameters.Add("@NoCertificado", SqlDbType.NChar, 30).Value = oProcGenerales.ValidaNulosCampoA(noCertificado, True)
        oComm.Parameters.Add("@NombreCer", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreCer, True)
        oComm.Parameters.Add("@ArchivoCer", SqlDbType.Image).Value = oProcGenerales.ValidaNulosCampoA(ArchivoCer, True)
        oComm.Parameters.Add("@NombrePFX", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombrePFX, True)
        oComm.Parameters.Add("@ArchivoPFX", SqlDbType.Image).Value = oProcGenerales.ValidaNulosCampoA(ArchivoPFX, True)
        ' The names cross here. Regimen feeds the text parameter @RegimenFiscal (NVarChar 1000),
        ' while the argument RegimenFiscal feeds the Int parameter @ClaveRegimenFiscal through
        ' ValidaNulosCampoN. Swapping them at a call site would send text to the Int parameter.
        oComm.Parameters.Add("@RegimenFiscal", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Regimen, True)
        oComm.Parameters.Add("@ClaveRegimenFiscal", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(RegimenFiscal, True)
        ' ClienteGenerico is an Integer bound directly, with no null handling step.
        oComm.Parameters.Add("@ClienteGenerico", SqlDbType.Int).Value = ClienteGenerico
        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Returns a reader over sp_AlmacenesPorNumero with no inputs beyond the database and server.
    ''' It differs from ConsultaAlmacenesPorNombre only in the procedure name, so any difference in
    ''' the rows comes from the procedures.
    ''' </summary>
    Public Function ConsultaAlmacenesPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_AlmacenesPorNumero")

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same as ConsultaAlmacenesPorNumero but runs sp_AlmacenesPorNombre.
    ''' </summary>
    Public Function ConsultaAlmacenesPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_AlmacenesPorNombre")

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Returns a reader, not a number, so the caller has to read whatever sp_NumeroDeAlmacenes
    ''' selects and then close the reader.
    ''' </summary>
    Public Function NumeroDeAlmacenes(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_NumeroDeAlmacenes")

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Deletes through sp_BorrarAlmacenCuentaFinanciera but, unlike BorrarDatosAlmacen, returns an
    ''' open reader instead of a return code. The caller must close it, both to release the
    ''' connection and for any statements after the procedure's first result set to finish.
    ''' </summary>
    Public Function BorrarCuentaFinanciera(ByVal BdD As String,
                                           ByVal Srvr As String,
                                           ByVal Almacen As Integer,
                                           ByVal Registro As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_BorrarAlmacenCuentaFinanciera")

        ' Almacen and Registro are Integers, yet they go through ValidaNulosCampoN with True.
        ' RegrabarAlmacenParte8 passes its Integer arguments with False.
        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Almacen, True)
        oComm.Parameters.Add("@Registro", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Registro, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Returns a reader over the financial accounts that sp_ConsultaAlmacenCuentasFinancieras
    ''' selects for one warehouse number.
    ''' </summary>
    Public Function ConsultaCuentasFinancieras(ByVal BdD As String,
                                               ByVal Srvr As String,
                                               ByVal Almacen As Integer) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsultaAlmacenCuentasFinancieras")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Almacen, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' The caller must close this reader to release the connection.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Same as ConsultaCuentasFinancieras, with a bank code added as a second input.
    ''' </summary>
    Public Function ConsultaCuentasFinancierasXBanco(ByVal BdD As String,
                                               ByVal Srvr As String,
                                               ByVal Almacen As Integer,
                                               ByVal Banco As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_ConsultaAlmacenCuentasFinancierasXBanco")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Almacen, True)
        ' Banco is NChar(3) here but NVarChar(3) in GrabarCuentaFinanciera; both cap the code at
        ' three characters, so a four-character code arrives cut to three.
        oComm.Parameters.Add("@Banco", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Banco, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function

    ''' <summary>
    ''' Saves an account for a warehouse through sp_GrabarAlmacenCuentaFinanciera and returns an
    ''' open reader that the caller must close.
    ''' </summary>
    Public Function GrabarCuentaFinanciera(ByVal BdD As String,
                                           ByVal Srvr As String,
                                           ByVal Almacen As Integer,
                                           ByVal Banco As String,
                                           ByVal RFC As Object,
                                           ByVal Cuenta As String) As SqlClient.SqlDataReader
        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oComm As New SqlClient.SqlCommand

        oConn = Nothing
        oComm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oComm, "sp_GrabarAlmacenCuentaFinanciera")

        oComm.Parameters.Add("@Almacen", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Almacen, True)
        ' Banco, RFC and Cuenta all go through ValidaNulosCampoA and are capped at 3, 13 and 50
        ' characters.
        oComm.Parameters.Add("@Banco", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Banco, True)
        oComm.Parameters.Add("@RFC", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        oComm.Parameters.Add("@Cuenta", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Cuenta, True)

        'Abrir la conexión y ejecutar el comando
        AbrirConexion(oConn)
        ' Closing the returned reader closes the connection, which ends this call.
        oDataReader = oComm.ExecuteReader(CommandBehavior.CloseConnection)

        Return oDataReader
    End Function
End Class
