''' <summary>
''' Data access for CFDI 3.2 invoices. Each public method runs exactly one stored procedure, except
''' TSGrabarFactura, which runs eight. Every row is keyed by Almacen, Caja, Operacion and
''' Consecutivo. Child rows add Secuencia, SecuenciaP, SecuenciaIA or SecuenciaRT under that key.
''' </summary>
Public Class clsMantCFDI32
    ''' <summary>
    ''' Reads one invoice header by its full four-part key. Operacion is a Long and is sent as
    ''' BigInt, so its whole range is passed through.
    ''' </summary>
    Public Function ConsultaDatosComprobante32ACOC(BDD As String, SRV As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                   Consecutivo As Integer) As SqlClient.SqlDataReader ' 20200702 11:58

        ' Every single-command method here follows one sequence: set BaseDeDatos and Server, call
        ' PrepararConexion, call PrepararComandoPA with a procedure name, add typed parameters,
        ' call AbrirConexion, then execute once. TSGrabarFactura is the one method that runs
        ' several commands on a connection of its own. A change to this sequence in one method has
        ' to be carried to the others for their behaviour to stay the same.
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        ' Declared without New because ExecuteReader creates the reader. The reader is the only
        ' object this method hands back, and through it the open connection as well.
        Dim oDatosComprobante32 As SqlClient.SqlDataReader
        ' The instances made by New above are dropped here. PrepararConexion and PrepararComandoPA
        ' receive Nothing and must assign both objects, or the Parameters call below throws
        ' NullReferenceException.
        oConexion = Nothing : oComando = Nothing
        ' BaseDeDatos and Server live outside this method. Each call overwrites them before the
        ' connection is prepared, and they keep the last database and server used after the call
        ' returns.
        BaseDeDatos = BDD
        Server = SRV
        PrepararConexion(oConexion)
        ' PrepararComandoPA gets the connection prepared on the line above and the procedure name.
        ' The parameters below are added to whatever command it leaves in oComando, so this call
        ' has to come before the first Parameters.Add.
        PrepararComandoPA(oConexion, oComando, "sp_DatosComprobante32")


        ' Almacen, Caja and Consecutivo are sent as Int, which matches their Integer arguments.
        ' Any value that reaches these lines therefore fits its parameter type.
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The connection is opened only after every parameter is built. A failure while building
        ' parameters therefore never leaves a connection open.
        AbrirConexion(oConexion)
        ' The reader goes back to the caller unread, and the caller owns it. ExecuteReader is
        ' called with CommandBehavior.CloseConnection, so closing the reader also closes the
        ' connection behind it.
        oDatosComprobante32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' If no header has this key and the procedure returns an empty result, the first Read on
        ' the returned reader gives False. The caller still has to close that empty reader, or the
        ' connection stays open.
        Return oDatosComprobante32


    End Function
    ''' <summary>
    ''' Reads an invoice header by folio and series instead of by the four-part key.
    ''' </summary>
    Public Function ConsultaDatosComprobante32FS(BdD As String, Srvr As String, Folio As Long, ByVal Serie As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosComprobante32 As SqlClient.SqlDataReader
        ' As in the four-part lookup, both objects are reset to Nothing for the helpers to fill.
        ' Only the procedure name and the two search parameters differ from that method.
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_DatosComprobante32FS")


        ' Folio is a Long but is sent as a 32-bit Int. A value above 2,147,483,647 fails when the
        ' command runs.
        oComando.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        ' Serie is untyped and declared NVarChar. Whatever the caller passes is sent as text
        ' when the command runs.
        oComando.Parameters.Add("@Serie", SqlDbType.NVarChar).Value = Serie
        ' Serie reaches its parameter without ValidaNulosCampoA. A Nothing Serie therefore leaves
        ' @Serie unsent, while DBNull.Value is sent as SQL NULL, and the procedure sees the two
        ' cases differently.
        AbrirConexion(oConexion)
        oDatosComprobante32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' No code here limits the result to one row. Every row the procedure returns for the folio
        ' and series pair reaches the caller, who decides which row to read.
        Return oDatosComprobante32


    End Function
    ''' <summary>
    ''' Reads the concepts of an operation. It takes no Consecutivo, unlike ConsultaDatosConcepto32.
    ''' </summary>
    Public Function ConsultaDatosConceptos32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosConceptos32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        ' Only three key parts are sent. ConsultaDatosConcepto32 calls a different procedure and
        ' adds @Consecutivo, while the first three parameters keep the same names and types in
        ' both methods.
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosConceptos32ACO")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConexion)
        oDatosConceptos32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller owns this reader and must close it. The connection opened by AbrirConexion
        ' stays open until then, because CloseConnection ties the two together.
        Return oDatosConceptos32


    End Function
    '-------------------
    Public Function ConsultaDatosConcepto32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer) As SqlClient.SqlDataReader

        ' Reads the concepts under one Consecutivo of an operation.
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosConcepto32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosConcepto32ACO")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Adding @Consecutivo completes the same four-part key that ConsultaDatosComprobante32ACOC
        ' uses for the header. The header and the concepts of one invoice are therefore read with
        ' identical key values.
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatosConcepto32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Reading the concepts of three Consecutivo values takes three calls, which open three
        ' connections and return three readers. Each of those readers has to be closed by the
        ' caller.
        Return oDatosConcepto32


    End Function
    ''' <summary>
    ''' Reads customs data for an operation, without Consecutivo. The XACOS and XACOSS variants
    ''' narrow the search by Consecutivo and then by SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera32XACO(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosInformacionAduanera32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosInformacionAduanera32XACO")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' These are the same three parameters, in the same types, as ConsultaDatosConceptos32,
        ' sent to the customs procedure instead.
        AbrirConexion(oConexion)
        oDatosInformacionAduanera32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        Return oDatosInformacionAduanera32


    End Function
    Public Function ConsultaDatosInformacionAduanera32XACOS(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosInformacionAduanera32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosInformacionAduanera32XACOS")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatosInformacionAduanera32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' An empty result arrives as a reader whose first Read returns False, not as Nothing.
        ' Callers test Read and don't compare the result with Nothing.
        Return oDatosInformacionAduanera32


    End Function
    ''' <summary>
    ''' The narrowest of the three customs reads. It sends five values, and SecuenciaIA picks a
    ''' single customs entry under the given Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera32XACOSS(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, SecuenciaIA As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosInformacionAduanera32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosInformacionAduanera32XACOSS")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaIA is the number that GrabarDatosInformacionAduanera32 and
        ' RegrabarDatosInformacionAduanera32 send under the same parameter name. A row written
        ' with SecuenciaIA 2 is therefore addressed here with 2.
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(oConexion)
        oDatosInformacionAduanera32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        Return oDatosInformacionAduanera32


    End Function
    ''' <summary>
    ''' Reads the parts under one concept, selected by Consecutivo. ConsultaDatosConceptoParte32
    ''' narrows this to one part through SecuenciaP.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosPartes32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosConceptosParte32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Parts written by GrabarDatosParte32 and by TSGrabarFactura carry the same four key
        ' values sent here. A part saved under Consecutivo 3 is found by passing Consecutivo 3.
        AbrirConexion(oConexion)
        oDatosPartes32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        Return oDatosPartes32


    End Function
    ''' <summary>
    ''' Reads one part, chosen by SecuenciaP under the concept given by Consecutivo. SecuenciaP is
    ''' the value that GrabarDatosParte32 and RegrabarDatosParte32 send under the same parameter
    ''' name.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer, SecuenciaP As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosParte32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosConceptoParte32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP is the fifth value, after the four-part key. The order of the Add calls
        ' follows the order of the method's arguments.
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(oConexion)
        oDatosParte32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        Return oDatosParte32


    End Function
    ''' <summary>
    ''' Reads the customs rows of one part, found by Consecutivo and SecuenciaP.
    ''' ConsultaDatoInformacionAduaneraP32 adds SecuenciaIA to get a single row.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer, SecuenciaP As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosPInformacionAduanera32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosInformacionAduaneraP32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(oConexion)
        oDatosPInformacionAduanera32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Customs rows of a part are addressed by two sequence numbers, SecuenciaP and then
        ' SecuenciaIA. This call stops at the first one, so the reader covers every customs entry
        ' of that part.
        Return oDatosPInformacionAduanera32
    End Function
    ''' <summary>
    ''' Reads a single customs entry of a part through the six values that
    ''' GrabarDatosPInformacionAduanera32 writes: the four key parts, then SecuenciaP, then
    ''' SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoInformacionAduanera32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatoInformacionAduaneraP32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' The two sequences have to be passed in the right order. Swapping them, for example
        ' sending part 1 entry 2 as part 2 entry 1, addresses a different row, and this code
        ' raises no error for it.
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(oConexion)
        oDatoInformacionAduanera32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        Return oDatoInformacionAduanera32


    End Function
    ''' <summary>
    ''' Reads the taxes of one Consecutivo. ConsultaDatoImpuestosTR32 adds Secuencia to narrow the
    ''' result.
    ''' </summary>
    Public Function ConsultaDatosImpuestosTR32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosImpuestos32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosImpuestosTR32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatosImpuestos32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Every tax of the Consecutivo comes back in one reader. Rows written through
        ' GrabarDatosImpuestosRT32 carry both a Secuencia and a SecuenciaRT, but neither is sent
        ' by this read.
        Return oDatosImpuestos32
    End Function
    Public Function ConsultaDatoImpuestosTR32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                               Consecutivo As Integer, Secuencia As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoImpuestos32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatoImpuestosTR32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(oConexion)
        oDatoImpuestos32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' As with the other reads, the caller has to close the reader to release the connection.
        ' Nothing in this method closes it.
        Return oDatoImpuestos32

    End Function
    ''' <summary>
    ''' Reads the stamp complement of an operation. ConsultaDatoComplemento32 narrows it by
    ''' Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComplemento32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosComplemento32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosComplemento32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConexion)
        oDatosComplemento32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Only three key parts go to the complement read. Stamp data is addressed per operation
        ' here and per Consecutivo in ConsultaDatoComplemento32.
        Return oDatosComplemento32


    End Function
    ''' <summary>
    ''' Reads the complement of one Consecutivo, under the same four-part key that
    ''' RegrabarDatosComplemento32 writes.
    ''' </summary>
    Public Function ConsultaDatoComplemento32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoComplemento32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatoComplemento32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatoComplemento32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The stamp fields written by RegrabarDatosComplemento32, the CodigoQR binary among them,
        ' come back through this reader. The caller reads them by column and closes the reader
        ' afterwards.
        Return oDatoComplemento32
    End Function
    ''' <summary>
    ''' Reads the addenda of an operation. ConsultaDatoAdendas32 narrows them by Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosAdendas32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosAdendas As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatosAdendas32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConexion)
        oDatosAdendas = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The addendum rows of the whole operation arrive in one reader. The caller tells them
        ' apart by their own columns, since no Consecutivo was sent to narrow them.
        Return oDatosAdendas


    End Function
    ''' <summary>
    ''' Reads the addendum of one Consecutivo, under the same key that GrabarDatosAdenda32 and
    ''' RegrabarDatosAdenda32 write.
    ''' </summary>
    Public Function ConsultaDatoAdendas32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoAdendas As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatoAdendas32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatoAdendas = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Text saved through GrabarDatosAdenda32 or RegrabarDatosAdenda32 was cut to 4000
        ' characters on the way in. Anything longer saved through those two methods can't be read
        ' back here.
        Return oDatoAdendas

    End Function
    ''' <summary>
    ''' Reads the stored XML of one Consecutivo.
    ''' </summary>
    Public Function ConsultaDatoXML32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                           Consecutivo As Integer) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoXML32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_ConsultaDatoXML32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConexion)
        oDatoXML32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The XML was written through an Image parameter. The caller receives whatever binary
        ' value the procedure returns and has to turn it back into text itself.
        Return oDatoXML32
    End Function
    '--------------------------

    Public Function GrabarDatosComprobante32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                            Consecutivo As Integer, TipoDeFactura As String) As SqlClient.SqlDataReader

        ' Creates the header row for the key. TipoDeFactura is the only data value sent.
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        ' This write sends only the key and TipoDeFactura. The remaining header fields travel
        ' through RegrabarDatosComprobante32, which uses the same four-part key.
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosComprobante32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Size 1 keeps only the first character, so "AB" is sent as "A". TipoDeFactura doesn't
        ' pass through ValidaNulosCampoA, so a Nothing string leaves the parameter unsent.
        oComando.Parameters.Add("@TipoDeFactura", SqlDbType.NVarChar, 1).Value = TipoDeFactura
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Even though this call writes, it returns an open reader just like the reads do. The
        ' caller must close it to release the connection, whether or not the procedure returns any
        ' rows.
        Return oRS

    End Function
    ''' <summary>
    ''' Saves one concept row, numbered by Secuencia under the four-part key. Amounts pass through
    ''' ValidaNulosCampoN and texts through ValidaNulosCampoA before they are typed. The text sizes
    ''' match those of RegrabarDatosConceptos32, which rewrites a concept without a Secuencia.
    ''' </summary>
    Public Function GrabarDatosConceptos32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                            Consecutivo As Integer, Secuencia As Integer, cantidad As Decimal, unidad As Object, noIdentificacion As Object, descripcion As Object, valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosConceptos32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Secuencia numbers this concept within the invoice. Tax rows point back to the concept by
        ' sending the same value as @Secuencia.
        oComando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        ' Decimal amounts are sent as Float, which means a double. They are rounded to the nearest
        ' binary value, so 0.1 is stored as about 0.1000000000000000055.
        oComando.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        ' Text longer than the declared size is truncated by ADO.NET before it is sent. Here
        ' unidad keeps 50 characters, noIdentificacion 256 and descripcion 500.
        oComando.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        oComando.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        oComando.Parameters.Add("@descripcion", SqlDbType.NVarChar, 500).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        oComando.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        ' Importe is sent as given and is not computed from the other two amounts. With cantidad 3
        ' and valorUnitario 10.50, an importe of 31.00 is stored as 31.00, not as 31.50.
        oComando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial is passed with False here and with True in RegrabarDatosConceptos32. Keep
        ' each flag as it stands, because their effect is decided inside ValidaNulosCampoA.
        oComando.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, False)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader returned here holds an open connection until the caller closes it. Writing
        ' several concepts in a loop without closing each reader leaves that many connections
        ' open.
        Return oRS

    End Function

    ''' <summary>
    ''' Only the key, SecuenciaIA and the three IA text fields are sent. The remaining arguments do
    ''' not reach the procedure.
    ''' </summary>
    Public Function GrabarDatosInformacionAduanera32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                      Consecutivo As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                      valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosInformacionAduanera32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaIA numbers the customs entry under the Consecutivo.
        ' ConsultaDatosInformacionAduanera32XACOSS reads the entry back with the same value.
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oComando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' Ten characters hold a date in yyyy-MM-dd form. Any time part after it is cut off.
        oComando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        ' IAAduana keeps 256 characters and IANumero keeps 50. The part-level customs write and
        ' both customs rewrites use the same three sizes.
        oComando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)


        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller closes the reader that is returned, as with every other write that runs
        ' through ExecuteReader.
        Return oRS

    End Function
    ''' <summary>
    ''' Saves one part, identified by SecuenciaP, under the concept given by Consecutivo.
    ''' </summary>
    Public Function GrabarDatosParte32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                Consecutivo As Integer, SecuenciaP As Integer, PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object,
                                                PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosParte32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosParte32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP numbers the part within the concept given by Consecutivo. The part reads and
        ' the part customs writes address the part by this same value.
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP

        ' A part's quantity and amounts pass through the same ValidaNulosCampoN calls with False
        ' as a concept's do. A part and a concept with the same figures are therefore sent
        ' identically.
        oComando.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oComando.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oComando.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' A part's description allows 4000 characters, while a concept's description allows 500.
        oComando.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oComando.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        ' As with concepts, PImporte is taken as given. A part with PCantidad 2 and PValorUnitario
        ' 7.25 is stored with whatever PImporte the caller passes, whether that is 14.50 or
        ' another value.
        oComando.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(oConexion)
        oDatosParte32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' As elsewhere, the caller owns the returned reader and the connection behind it.
        Return oDatosParte32

    End Function
    ''' <summary>
    ''' Saves a customs entry for a part. Both SecuenciaP and SecuenciaIA are needed to place it.
    ''' </summary>
    Public Function GrabarDatosPInformacionAduanera32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                      Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                      valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosPInformacionAduanera32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' SecuenciaIA numbers the customs entry within the part given by SecuenciaP. Two entries
        ' of part 1 are sent as the pairs (1, 1) and (1, 2).
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oComando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        oComando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        ' These three text sizes match the concept-level customs write exactly, so an entry moved
        ' from concept to part level keeps the same limits.
        oComando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The trailing amount arguments are accepted by the signature, but only the parameters
        ' added above reach sp_GrabarDatosPInformacionAduanera32.
        Return oRS

    End Function
    ''' <summary>
    ''' Saves one tax, identified by SecuenciaRT, under the concept given by Secuencia.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                             Consecutivo As Integer, Secuencia As Integer, SecuenciaRT As Integer,
                                             TipoDeImpuesto As String, impuesto As Object, tasa As Decimal, importe As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosImpuestosRT32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' SecuenciaRT numbers the tax within the concept. A concept with Secuencia 1 and two taxes
        ' is written by two calls, both with Secuencia 1, one with SecuenciaRT 1 and the other
        ' with SecuenciaRT 2.
        oComando.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' Only one character of the tax type is sent, and longer values are cut. A Nothing string
        ' leaves the parameter unsent.
        oComando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        ' The tax name keeps 50 characters and is cut beyond that.
        oComando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oComando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe is passed with True while tasa is passed with False. RegrabarDatosImpuestosRT32
        ' keeps the same pairing.
        oComando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(oConexion)
        ' The whole tax row is written by this one command. There is no transaction here, so each
        ' tax saved through this method is committed on its own.
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)

        ' The caller must close this reader to release the connection.
        Return oRS

    End Function
    '' Adenda-------
    Public Function GrabarDatosAdenda32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                       Consecutivo As Integer, Adenda As Object) As SqlClient.SqlDataReader

        ' Saves the addendum text of one Consecutivo.
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosAdenda As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosAdenda32")


        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' The addendum is keyed by the four-part key alone, so there is one addendum position per
        ' Consecutivo in what this method sends.
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Addendum text is cut to 4000 characters, and anything beyond that is lost without an
        ' error.
        oComando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        AbrirConexion(oConexion)
        oDatosAdenda = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader returned here keeps the connection open until the caller closes it.
        Return oDatosAdenda
    End Function
    ''XML------------------
    Public Function GrabarDatosXML32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                       Consecutivo As Integer, XML As Object) As SqlClient.SqlDataReader
        ' Saves the invoice XML as binary.
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosXML As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_GrabarDatosXML32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' The XML is stored under the same four-part key as the header, which ConsultaDatoXML32
        ' uses to read it back.
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' XML is assigned without ValidaNulosCampoA or a DBNull check. A Nothing value leaves the
        ' parameter unsent, so it is not stored as NULL.
        oComando.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(oConexion)
        oDatosXML = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader and the connection behind it belong to the caller from here on.
        Return oDatosXML

    End Function
    ''' <summary>
    ''' Stores the PDF, the XML and the cancellation XML, each with its file name, under the invoice
    ''' key. Any of the three arrays may be Nothing.
    ''' </summary>
    Public Function GrabarPDFyXML32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                    Consecutivo As Integer, NombrePDF As String, FacturaPDF() As Byte, NombreXML As String,
                                          FacturaXML() As Byte, NombreXMLC As String, XMLCancelacion() As Byte) As Boolean ' 20200709 09:40

        ' Resultado starts as False and becomes True only when the first row's Resultado column
        ' equals "OK". Any other outcome, including no row at all, reports False.
        Dim Resultado As Boolean = False
        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatoFacturaPDF As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        ' All three files and their names go to a single procedure call, so they are written
        ' together under one key.
        PrepararComandoPA(oConexion, oComando, "sp_GrabarFacturaPDF_XML_XMLC")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' The four-part key is typed exactly as in the other write methods, so rows written here
        ' line up with the rows those methods write.
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo


        ' File names longer than 255 characters are truncated by ADO.NET to the declared size
        ' before they are sent.
        oComando.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf evaluates both branches, and that is harmless here because both are plain values. A
        ' Nothing array goes to the database as NULL. A zero-length array is not Nothing, so it is
        ' stored as an empty binary value, not NULL.
        oComando.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        ' Each file name passes through ValidaNulosCampoA, while its bytes go through IIf. A name
        ' and its content therefore take two different paths to NULL.
        oComando.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        oComando.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)

        ' The cancellation name and bytes follow the same pattern as the PDF and the XML: a
        ' size-255 name and a nullable Image value.
        oComando.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        oComando.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(oConexion)
        oDatoFacturaPDF = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' Only the first row is examined, and any further rows are not looked at. A row whose
        ' Resultado is "OK" gives True, while a row whose Resultado is "ERROR" gives False.
        If oDatoFacturaPDF.Read() Then Resultado = (oDatoFacturaPDF("Resultado") = "OK")
        ' Closing the reader here also closes the connection, because of
        ' CommandBehavior.CloseConnection. Unlike the other write methods, the caller receives a
        ' Boolean and never sees the reader.
        oDatoFacturaPDF.Close()
        ' The caller learns only success or not through "OK". Any other text the procedure returns
        ' in the Resultado column is not passed on.
        Return Resultado

    End Function
    ''' <summary>
    ''' Writes one row of every kind for an invoice: the header, one concept, one customs entry, one
    ''' part, one part customs entry, one tax, the addendum and the XML. Every procedure runs on the
    ''' single connection CN, and the call returns a DataSet instead of a reader.
    ''' </summary>
    Public Function TSGrabarFactura(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                    Consecutivo As Integer, TipoDeFactura As String,
                                    cSecuencia As Integer, cCantidad As Decimal, cUnidad As Object, cNoIdentificacion As Object, cDescripcion As Object, cValorUnitario As Decimal,
                                    cImporte As Decimal, cCuentaPredial As Object, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object, IAValorUnitario As Decimal,
                                    IAImporte As Decimal, IACuentaPredial As Object, IAIR_Importe As Decimal, IAIT_Importe As Decimal, SecuenciaP As Integer, PCantidad As Decimal,
                                    PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal, SecuenciaPIA As Integer,
                                    PIASecuenciaIA As Integer, PIANumero As Object, PIAFecha As Object, PIAAduana As Object, PIAValorUnitario As Decimal, PIAImporte As Decimal,
                                    PIACuentaPredial As Object, PIAIR_Importe As Decimal, PIAIT_Importe As Decimal, SecuenciaI As Integer,
                                    iSecuenciaRT As Integer, iTipoDeImpuesto As String, iImpuesto As Object, iTasa As Decimal, iImporte As Decimal, Adenda As Object, XML As Object) As DataSet

        ' Resultado is declared here and never assigned afterwards in this method.
        Dim Resultado As DataSet = Nothing
        Dim oConexion As New SqlClient.SqlConnection
        BaseDeDatos = BdD
        Server = Srvr
        ' PrepararConexion is used here only for the connection string it leaves on oConexion.
        ' This method never opens oConexion itself.
        PrepararConexion(oConexion)
        ' CN is a new connection built from the connection string that PrepararConexion put on
        ' oConexion. The Using block disposes CN when it ends, so this method, unlike the
        ' single-row methods, leaves no connection open afterwards.
        Using CN As New SqlClient.SqlConnection(oConexion.ConnectionString)
            Dim TT As SqlClient.SqlTransaction
            ' CN has to be open before BeginTransaction, because a transaction can't be started on
            ' a closed connection.
            AbrirConexion(CN)
            ' TT spans all eight commands below. None of their changes becomes permanent until
            ' TT.Commit runs.
            TT = CN.BeginTransaction()
            ' The Try covers every command and the Commit, but not AbrirConexion or
            ' BeginTransaction. An error in those two leaves the Using block straight away.
            Try
                ' CM is reassigned for each procedure. The eight commands share CN and TT but no
                ' parameters, so every key value is added again to each command.
                Dim CM As New SqlClient.SqlCommand
                '-----Sp de sp_GrabarFacturas32
                PrepararComandoPA(CN, CM, "sp_GrabarDatosComprobante32")

                ' AddWithValue takes the SQL type from the .NET value. Long goes as BigInt,
                ' Integer as Int, Decimal as Decimal rather than the Float the single-row methods
                ' send, and strings as NVarChar sized to their own length. The length caps that
                ' truncate text in the other methods therefore don't apply to this call.
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                ' Setting Transaction is required because CN has a pending local transaction.
                ' Without it, ExecuteNonQuery throws InvalidOperationException.
                CM.Transaction = TT
                ' ExecuteNonQuery discards any rows a procedure might select. Unlike the
                ' single-row methods, this call gives the caller nothing per procedure.
                CM.ExecuteNonQuery()
                ' Each command is disposed before the next one is created. CN and TT stay in use
                ' until the Commit.
                CM.Dispose()
                '''''Conceptos-------------------------------------------------
                CM = New SqlClient.SqlCommand()
                ' The procedures run in a fixed order with the header first. Each one reuses the
                ' four key values Almacen, Caja, Operacion and Consecutivo, so every row written
                ' by this call shares the header's key.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosConceptos32")
                ' The key values are added again for the concept, in the same order as in the
                ' header command.
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@Secuencia", cSecuencia)
                CM.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                CM.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                CM.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                CM.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                CM.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                CM.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                ' cuentaPredial keeps the False flag used by GrabarDatosConceptos32, so both paths
                ' treat it the same way.
                CM.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                ''''---------------------------------------------
                CM = New SqlClient.SqlCommand
                ' Only the key, SecuenciaIA and the three IA text fields reach this procedure. The
                ' other IA arguments of this method are not sent to any procedure.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosInformacionAduanera32")
                ' The concept-level customs entry goes to the same procedure that
                ' GrabarDatosInformacionAduanera32 calls, with the same parameter names.
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                CM.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                CM.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                CM.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                'Partes--------------------------
                CM = New SqlClient.SqlCommand
                ' The part goes to the same procedure, with the same names, as GrabarDatosParte32.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosParte32")
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                CM.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                CM.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                CM.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                CM.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                CM.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                CM.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                'partes informacionaduanera--------------------------
                CM = New SqlClient.SqlCommand
                ' A part's customs row is keyed by two sequences. SecuenciaPIA is sent as
                ' @SecuenciaP and PIASecuenciaIA as @SecuenciaIA, so SecuenciaPIA has to equal the
                ' SecuenciaP of the part it belongs to.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosPInformacionAduanera32")
                ' The part customs entry repeats the four-part key, and then takes the two
                ' sequence values described below.
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                CM.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                CM.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                CM.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                CM.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()

                'Impuestos--------------------------
                CM = New SqlClient.SqlCommand
                ' The tax goes to the same procedure as GrabarDatosImpuestosRT32, and importe
                ' keeps the True flag while tasa keeps False.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosImpuestosRT32")
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaI is sent as @Secuencia and identifies the concept the tax belongs to.
                ' iSecuenciaRT numbers the tax within that concept.
                CM.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                CM.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                ' iTipoDeImpuesto reaches AddWithValue without ValidaNulosCampoA. Because no size
                ' of 1 applies here, a two-letter value is sent whole instead of being cut to its
                ' first letter.
                CM.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                CM.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                CM.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                CM.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                '''''Adenda-----------------------------
                CM = New SqlClient.SqlCommand
                ' The addendum is written seventh, after every row that belongs to the concept.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosAdenda32")
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CM.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                '''-----XML--------
                CM = New SqlClient.SqlCommand
                ' The XML is the last write, so the Commit right after it runs only once every
                ' earlier command has succeeded.
                PrepararComandoPA(CN, CM, "sp_GrabarDatosXML32")
                CM.Parameters.AddWithValue("@Almacen", Almacen)
                CM.Parameters.AddWithValue("@Caja", Caja)
                CM.Parameters.AddWithValue("@Operacion", Operacion)
                CM.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' If XML is Nothing, AddWithValue gives the parameter a null Value. ADO.NET then
                ' leaves the parameter out of the call, so the procedure uses its own default or
                ' fails for lack of it, instead of storing NULL. A Byte() value is typed VarBinary
                ' here, not Image.
                CM.Parameters.AddWithValue("@XML", XML)
                ' The last command joins the same transaction as the seven before it.
                CM.Transaction = TT
                CM.ExecuteNonQuery()
                CM.Dispose()
                ' Commit runs only after all eight ExecuteNonQuery calls have succeeded. A failure
                ' in any one of them skips the Commit and sends control to the Catch.
                TT.Commit()

            Catch ex As Exception
                ' Throw with no operand rethrows the same exception with its stack trace. The
                ' Commit was skipped, and when the Using block closes CN, the pending transaction
                ' is rolled back, so none of the eight writes is kept.
                Throw
            End Try


        End Using

        ' A successful call returns Nothing, since Resultado was never assigned. Callers learn of
        ' a failure from the exception, not from the return value.
        Return Resultado
    End Function
    ''' <summary>
    ''' Rewrites every header field of an existing invoice under its key.
    ''' </summary>
    Public Function RegrabarDatosComprobante32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                               Consecutivo As Integer, version As Object, serie As Object, folio As Object, fecha As Object, sello As Object, formaDePago As Object, noCertificado As Object, Certificado As Object,
                                               condicionesDePago As Object, subtotal As Decimal, descuento As Decimal, motivoDescuento As Object, TipoCambio As Object, Moneda As Object,
                                               total As Decimal, ImporteEnLetra As Object, tipoDeComprobante As Object, metodoDePago As Object, lugarExpedicion As Object, NumCtaPago As Object,
                                               FolioFiscalOrig As Object, SerieFolioFiscalOrig As Object, FechaFolioFiscalOrig As Object, MontoFolioFiscalOrig As Object, Observaciones As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        ' This is the same reset-and-prepare pattern as every single-command method. The header
        ' fields below are what GrabarDatosComprobante32 leaves out.
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosComprobante32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' version keeps 5 characters, so "3.2" fits with room to spare and anything longer than 5
        ' characters is cut.
        oComando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(version, True)
        ' serie keeps 25 characters, the same size as SerieFolioFiscalOrig further down.
        oComando.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(serie, True)
        ' folio is sent as BigInt, wider than the Int used by ConsultaDatosComprobante32FS for the
        ' same folio.
        oComando.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(folio, False)
        ' 19 characters hold a timestamp in the yyyy-MM-ddTHH:mm:ss form. A fractional-second part
        ' would be cut off.
        oComando.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(fecha, True)
        ' The seal and the certificate are each limited to 4000 characters, and longer text is
        ' truncated before sending.
        oComando.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(sello, True)
        oComando.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(formaDePago, True)
        ' noCertificado keeps 20 characters, the length of a SAT certificate number.
        oComando.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(noCertificado, True)
        oComando.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        oComando.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(condicionesDePago, True)
        ' subtotal and descuento are sent apart from total, and nothing here derives one from the
        ' others. With subtotal 100 and descuento 10, total is whatever the caller passed.
        oComando.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(subtotal, False)
        oComando.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(descuento, False)
        oComando.Parameters.Add("@motivoDescuento", SqlDbType.NVarChar, 500).Value = oProcGenerales.ValidaNulosCampoA(motivoDescuento, True)
        ' TipoCambio is sent as text of up to 10 characters, not as a number, so it keeps whatever
        ' format the caller gives it.
        oComando.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        ' Moneda is text of up to 50 characters, sent beside the 10-character TipoCambio.
        oComando.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        ' total goes through the same ValidaNulosCampoN call with False as subtotal and descuento.
        oComando.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(total, False)
        oComando.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        oComando.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(tipoDeComprobante, True)
        oComando.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(metodoDePago, True)
        oComando.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(lugarExpedicion, True)
        oComando.Parameters.Add("@NumCtaPago", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumCtaPago, True)
        ' FolioFiscalOrig keeps 20 characters, while the UUID field in RegrabarDatosComplemento32
        ' allows 36. A 36-character value passed here would lose its last 16 characters.
        oComando.Parameters.Add("@FolioFiscalOrig", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(FolioFiscalOrig, True)
        oComando.Parameters.Add("@SerieFolioFiscalOrig", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(SerieFolioFiscalOrig, True)
        ' FechaFolioFiscalOrig has the same 19-character size as fecha.
        oComando.Parameters.Add("@FechaFolioFiscalOrig", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaFolioFiscalOrig, True)
        ' The original folio's amount is sent as Float, just like subtotal and total.
        oComando.Parameters.Add("@MontoFolioFiscalOrig", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(MontoFolioFiscalOrig, False)
        ' Observaciones keeps 254 characters, which is not the 256 used by most other text fields
        ' here.
        oComando.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller must close this reader. Until it does, the connection used for the rewrite
        ' stays open.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the issuer's data and tax address for the invoice.
    ''' </summary>
    Public Function RegrabarDatosEmisor32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                          Consecutivo As Integer, Numero As Integer, rfc As Object, nombre As Object, calle As Object, noExterior As Object, noInterior As Object, colonia As Object,
                                          localidad As Object, referencia As Object, municipio As Object, estado As Object, pais As Object, CodigoPostal As Object, Telefono As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosEmisor32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Numero is an Integer but still goes through ValidaNulosCampoN, with True.
        oComando.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        ' 13 characters is the longest RFC. A 12-character RFC fits without padding.
        oComando.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        ' The name and the street, colonia, localidad, referencia and municipio fields each keep
        ' 256 characters.
        oComando.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        oComando.Parameters.Add("@EmisorDF_calle", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(calle, True)
        ' noExterior and noInterior keep 10 characters each. For example, "1234-A Bis 5", which
        ' has 12 characters, is sent as "1234-A Bis".
        oComando.Parameters.Add("@EmisorDF_noExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noExterior, True)
        oComando.Parameters.Add("@EmisorDF_noInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noInterior, True)
        oComando.Parameters.Add("@EmisorDF_colonia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(colonia, True)
        oComando.Parameters.Add("@EmisorDF_localidad", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(localidad, True)
        oComando.Parameters.Add("@EmisorDF_referencia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(referencia, True)
        oComando.Parameters.Add("@EmisorDF_municipio", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(municipio, True)
        ' estado and pais keep 50 characters each, the same sizes the receiver uses.
        oComando.Parameters.Add("@EmisorDF_estado", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(estado, True)
        oComando.Parameters.Add("@EmisorDF_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(pais, True)
        ' Postal codes keep 5 characters, and anything longer is cut.
        oComando.Parameters.Add("@EmisorDF_codigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        ' Phone numbers keep 15 characters, and longer ones are cut.
        oComando.Parameters.Add("@EmisorDF_telefono", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' As with the other rewrites, the reader keeps the connection open until the caller closes
        ' it.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the issuer's place-of-issue address. Unlike RegrabarDatosEmisor32, it sends no RFC,
    ''' name or phone.
    ''' </summary>
    Public Function RegrabarDatosEmisorEX32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                            Consecutivo As Integer, Numero As Integer, calle As Object, noExterior As Object, noInterior As Object, colonia As Object,
                                            localidad As Object, referencia As Object, municipio As Object, estado As Object, pais As Object, CodigoPostal As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosEmisorEX32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Numero passes through the same ValidaNulosCampoN call with True as in
        ' RegrabarDatosEmisor32, but under the @EmisorEX_ prefix.
        oComando.Parameters.Add("@EmisorEX_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        oComando.Parameters.Add("@EmisorEX_calle", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(calle, True)
        oComando.Parameters.Add("@EmisorEX_noExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noExterior, True)
        oComando.Parameters.Add("@EmisorEX_noInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noInterior, True)
        oComando.Parameters.Add("@EmisorEX_colonia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(colonia, True)
        oComando.Parameters.Add("@EmisorEX_localidad", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(localidad, True)
        oComando.Parameters.Add("@EmisorEX_referencia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(referencia, True)
        oComando.Parameters.Add("@EmisorEX_municipio", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(municipio, True)
        oComando.Parameters.Add("@EmisorEX_estado", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(estado, True)
        oComando.Parameters.Add("@EmisorEX_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(pais, True)
        ' The postal code keeps 5 characters here as well, so "12345-6789" is sent as "12345".
        oComando.Parameters.Add("@EmisorEX_codigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller closes the returned reader to release the connection.
        Return oRS

    End Function
    ''' <summary>
    ''' Saves the issuer's tax regimes as one comma-separated string.
    ''' </summary>
    Public Function RegrabarDatosEmisorRF32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                            Consecutivo As Integer, RegimenFiscal As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim Regimen As String = ""
        Dim aRegimen() As String
        Dim i As Integer = 0
        Dim oRS As SqlClient.SqlDataReader
        ' RegimenFiscal has to be a String array. Any other type throws InvalidCastException, and
        ' Nothing makes UBound below throw.
        aRegimen = CType(RegimenFiscal, String())
        ' Joins the elements with commas and puts none after the last one. For example, {"A", "B",
        ' "C"} becomes "A,B,C" and {"A"} stays "A". An empty array gives UBound = -1, so the loop
        ' never runs and Regimen stays empty. Elements that contain commas can't be told apart
        ' once joined.
        For i = 0 To UBound(aRegimen, 1)
            If i = UBound(aRegimen, 1) Then
                ' With String operands, + and & treat a Nothing element as empty. For example,
                ' {"601", Nothing} becomes "601," and {Nothing, "612"} becomes ",612".
                Regimen += aRegimen(i)
            Else
                Regimen = Regimen & aRegimen(i) & ","
            End If
        Next
        ' Connection preparation starts only after the join. A RegimenFiscal that fails the cast
        ' throws before BaseDeDatos and Server are overwritten and before any connection is
        ' prepared.
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosEmisorRF32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The joined string is cut to 4000 characters. With many regimes, the last ones are
        ' dropped without any error.
        oComando.Parameters.Add("@Regimen", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Regimen, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' A single row carries every regime. The caller closes the reader once the procedure has
        ' finished with it.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the receiver's data, with the same sizes as the issuer's.
    ''' </summary>
    Public Function RegrabarDatosReceptor32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                            Consecutivo As Integer, Numero As Integer, rfc As Object, nombre As Object, calle As Object, noExterior As Object, noInterior As Object, colonia As Object,
                                            localidad As Object, referencia As Object, municipio As Object, estado As Object, pais As Object, CodigoPostal As Object, Telefono As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosReceptor32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The receiver's number passes through ValidaNulosCampoN with True, exactly as the
        ' issuer's does.
        oComando.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        ' The receiver's RFC keeps 13 characters, the same as the issuer's, while its address
        ' fields carry no DF in their parameter names.
        oComando.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        oComando.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        oComando.Parameters.Add("@Receptor_calle", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(calle, True)
        oComando.Parameters.Add("@Receptor_noExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noExterior, True)
        oComando.Parameters.Add("@Receptor_noInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(noInterior, True)
        oComando.Parameters.Add("@Receptor_colonia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(colonia, True)
        oComando.Parameters.Add("@Receptor_localidad", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(localidad, True)
        oComando.Parameters.Add("@Receptor_referencia", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(referencia, True)
        oComando.Parameters.Add("@Receptor_municipio", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(municipio, True)
        oComando.Parameters.Add("@Receptor_estado", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(estado, True)
        oComando.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(pais, True)
        ' The receiver's postal code keeps 5 characters and is cut beyond that.
        oComando.Parameters.Add("@Receptor_codigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        ' The receiver's phone keeps 15 characters and is cut beyond that.
        oComando.Parameters.Add("@Receptor_telefono", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader returned here has to be closed by the caller, or the connection stays open.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the retained and transferred tax totals. Both are sent as Float.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                  Consecutivo As Integer, totalImpuestosRetenidos As Decimal, totalImpuestosTrasladados As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosTotalImpuestos32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' These totals are passed in and not summed from the tax rows. Two transferred taxes of
        ' 16.00 and 8.00 reach the database as 24.00 only if the caller passes 24.00.
        oComando.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        ' Both totals use the same ValidaNulosCampoN call with False.
        oComando.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller closes the reader to release the connection.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the stamp data. Every text field is passed to ValidaNulosCampoA with False.
    ''' </summary>
    Public Function RegrabarDatosComplemento32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                               Consecutivo As Integer, version As Object, UUID As Object, FechaTimbrado As Object, selloCFD As Object, noCertificadoSAT As Object, selloSAT As Object,
                                               CodigoQR As Object, CadenaOriginal As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosComplemento32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' version keeps 5 characters, the same size as the header's version.
        oComando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(version, False)
        ' 36 characters hold a UUID in its hyphenated form: 32 hex digits plus 4 hyphens.
        oComando.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' FechaTimbrado keeps 19 characters, the same size as the header's fecha.
        oComando.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        ' No size is given, so ADO.NET takes the size from the value and long seals are not
        ' truncated. The same holds for selloSAT and CadenaOriginal.
        oComando.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(selloCFD, False)
        ' noCertificadoSAT allows 50 characters, while the header's noCertificado keeps 20.
        oComando.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(noCertificadoSAT, False)
        oComando.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(selloSAT, False)
        ' CodigoQR is assigned as received. A Nothing value leaves the parameter unsent instead of
        ' storing NULL.
        oComando.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        ' CadenaOriginal has no size either, so ADO.NET sizes it from the value and long text is
        ' sent whole.
        oComando.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader holds the connection until the caller closes it.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites a concept under Consecutivo without a Secuencia parameter. Unlike
    ''' GrabarDatosConceptos32, it also sends the retained and transferred amounts.
    ''' </summary>
    Public Function RegrabarDatosConceptos32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                             Consecutivo As Integer, cantidad As Decimal, unidad As Object, noIdentificacion As Object, descripcion As Object,
                                             valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        ' The text sizes and the False flags on the amounts repeat those of
        ' GrabarDatosConceptos32, so a concept rewritten here keeps the same limits.
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosConceptos32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        oComando.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        oComando.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        oComando.Parameters.Add("@descripcion", SqlDbType.NVarChar, 500).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        oComando.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        oComando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        oComando.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        ' IR_importe and IT_importe are sent as Float, like every other amount here.
        oComando.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        ' GrabarDatosConceptos32 has no IR_importe or IT_importe parameters. A concept first
        ' written there gets these two amounts only through this rewrite.
        oComando.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller must close the returned reader.
        Return oRS

    End Function
    ''' <summary>
    ''' Only the key, SecuenciaIA and the three IA text fields are sent. The amount arguments do not
    ''' reach the procedure.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                       Consecutivo As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                       valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosInformacionAduanera32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaIA selects which customs entry is rewritten, with the same value used when it
        ' was written.
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oComando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        oComando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oComando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller owns this reader and the open connection behind it.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites one part with the same sizes as GrabarDatosParte32.
    ''' </summary>
    Public Function RegrabarDatosParte32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                         Consecutivo As Integer, SecuenciaP As Integer, PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object,
                                         PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosParte32 As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosParte32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP selects the part to rewrite under the concept given by Consecutivo.
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oComando.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oComando.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oComando.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' A part's description keeps 4000 characters here as well, the same size as in
        ' GrabarDatosParte32.
        oComando.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oComando.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        oComando.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(oConexion)
        oDatosParte32 = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller must close the reader to release the connection.
        Return oDatosParte32

    End Function
    ''' <summary>
    ''' Rewrites a part's customs entry by SecuenciaP and SecuenciaIA. The trailing amount arguments
    ''' are not sent.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                                        Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                        valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosPInformacionAduanera32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' SecuenciaP and then SecuenciaIA select the entry, in the same order
        ' GrabarDatosPInformacionAduanera32 uses.
        oComando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oComando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        oComando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oComando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller closes the returned reader.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites one tax by Secuencia and SecuenciaRT. The flags and sizes match
    ''' GrabarDatosImpuestosRT32.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                               Consecutivo As Integer, Secuencia As Integer, SecuenciaRT As Integer,
                                               TipoDeImpuesto As String, impuesto As Object, tasa As Decimal, importe As Decimal) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oRS As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosImpuestosRT32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oComando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oComando.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' TipoDeImpuesto again skips ValidaNulosCampoA. With a size of 1, "R" and "RT" are both
        ' sent as "R".
        oComando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oComando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oComando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe keeps the True flag and tasa keeps False, just as in the matching write.
        oComando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(oConexion)
        oRS = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader keeps the connection open until the caller closes it.
        Return oRS

    End Function
    ''' <summary>
    ''' Rewrites the addendum text, which is limited to 4000 characters.
    ''' </summary>
    Public Function RegrabarDatosAdenda32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                          Consecutivo As Integer, Adenda As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosAdenda As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosAdenda32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The 4000-character cut applies here, while TSGrabarFactura's AddWithValue call sends the
        ' addendum at its full length.
        oComando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(oConexion)
        oDatosAdenda = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The caller owns this reader.
        Return oDatosAdenda

    End Function
    ''' <summary>
    ''' Rewrites the XML. A Nothing value leaves the parameter unsent instead of storing NULL.
    ''' </summary>
    Public Function RegrabarDatosXML32(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long,
                                       Consecutivo As Integer, XML As Object) As SqlClient.SqlDataReader

        Dim oConexion As New SqlClient.SqlConnection
        Dim oComando As New SqlClient.SqlCommand
        Dim oDatosXML As SqlClient.SqlDataReader
        oConexion = Nothing : oComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConexion)
        PrepararComandoPA(oConexion, oComando, "sp_RegrabarDatosXML32")
        oComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oComando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The XML is typed Image, as in GrabarDatosXML32, whereas TSGrabarFactura lets
        ' AddWithValue infer the type from the value instead.
        oComando.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(oConexion)
        oDatosXML = oComando.ExecuteReader(CommandBehavior.CloseConnection)
        ' The reader and its connection remain open until the caller closes the reader.
        Return oDatosXML

    End Function

End Class
