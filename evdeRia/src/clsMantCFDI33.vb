Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales
Imports clsProcGenerales.ProcGenerales

''' <summary>
''' Data access for CFDI 3.3 invoices and credit notes. Every call names its own database and
''' server and runs one stored procedure. A row is identified by Almacen, Caja, Operacion and
''' Consecutivo. Child rows add a sequence number: SecuenciaP for parts, SecuenciaIA for customs
''' entries, Secuencia or SecuenciaRT for taxes.
''' </summary>
Public Class clsMantCFDI33

#Region "CDFI3.3"

    '***************************************************************************************************************************************
    'Tablas de nuevo estándar CFDI 3.3
    '***************************************************************************************************************************************
#Region "Facturas"

#Region "ConsultaFunciones"
    ''' <summary>
    ''' Reads the header of one comprobante, identified by its four key values.
    ''' </summary>
    Public Function ConsultaDatosComprobante33ACOC(ByVal BDD As String, ByVal SRV As String, _
                 ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        ' Both variables are Nothing from here on. The code below only works if
        ' PrepararConexion and PrepararComandoPA fill them in.
        conexion = Nothing
        comando = Nothing
        ' BdD and Srvr reach the connection only through BaseDeDatos and Server, so both must
        ' be set before PrepararConexion. These values are not local to this call; each call
        ' replaces whatever the previous call left.
        BaseDeDatos = BDD
        Server = SRV
        ' From this call on, conexion holds whatever PrepararConexion built from BaseDeDatos and
        ' Server. PrepararComandoPA then receives that same object, so the command runs on the
        ' connection this call set up.
        PrepararConexion(conexion)
        ' The procedure named here has no Consulta prefix, unlike most reads in this class, and
        ' its folio variant is sp_DatosComprobante33FS. The four parameters added next are
        ' everything this procedure receives from this method, and their names must match the ones
        ' the procedure declares.
        PrepararComandoPA(conexion, comando, "sp_DatosComprobante33")
        ' Almacen and Caja go out as Int and Operacion as BigInt, matching their VB types. An
        ' Operacion of 5000000000 is beyond Int32 but fits BigInt, while Almacen and Caja cannot
        ' exceed 2147483647 because they are Integer already.
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Consecutivo narrows the read to one comprobante of the operation. With Almacen 1, Caja 2
        ' and Operacion 500, Consecutivo 1 and Consecutivo 2 name two different headers of the
        ' same operation.
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Opening is put off until every parameter is bound. Once ExecuteReader returns, the
        ' reader is the only handle left to this open connection, so a caller that drops it
        ' without Close or Dispose keeps the connection open.
        AbrirConexion(conexion)
        ' The reader is returned open and the caller owns it. ExecuteReader runs with
        ' CommandBehavior.CloseConnection, so closing the reader also closes the connection.
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Looks up the header by folio and series instead of by the four key values.
    ''' </summary>
    Public Function ConsultaDatosComprobante33FS(ByVal BdD As String, ByVal Srvr As String, ByVal Folio As Long, _
                        ByVal Serie As Object) As SqlDataReader
        Dim conxFS As New SqlConnection
        Dim cmd As New SqlCommand
        conxFS = Nothing
        cmd = Nothing
        ' Two calls in a row with different Srvr values each build their own connection from their
        ' own values, as long as nothing else writes BaseDeDatos or Server between these
        ' assignments and PrepararConexion.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conxFS)
        PrepararComandoPA(conxFS, cmd, "sp_DatosComprobante33FS")
        ' Folio is a Long but goes out as Int, so it must fit in Int32. A value of 2147483648
        ' or more fails when the command runs.
        cmd.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        ' Serie has no declared type and goes out as NVarChar, so an alphabetic series is sent
        ' as text.
        cmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        ' The @Serie value just bound skips ValidaNulosCampoA. A Nothing Serie leaves @Serie
        ' unsupplied instead of sending NULL, and a 30-character series is sent as its first 25
        ' characters.
        AbrirConexion(conxFS)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads every concept of the operation. No Consecutivo is sent, so the result is not
    ''' narrowed to one comprobante.
    ''' </summary>
    Public Function ConsultaDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, _
                   ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        ' This returns the concepts of every comprobante under Almacen, Caja and Operacion;
        ' ConsultaDatosConcepto33 adds Consecutivo to read just one. The two procedure names
        ' differ only by the s in Conceptos and Concepto, so a slip in the name changes how many
        ' rows come back.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosConceptos33ACO")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads one concept, narrowed by Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosConcepto33(ByVal BdD As String, ByVal Srvr As String, _
                    ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        ' This sends the same three key values as ConsultaDatosConceptos33, plus @Consecutivo. For
        ' Operacion 500 with two comprobantes, this call with Consecutivo 2 returns only the
        ' second one's concepts, while the plural call returns both.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosConcepto33ACO")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This reads the customs entries of a whole operation, sending only Almacen, Caja and
    ''' Operacion. The XACOS and XACOSS variants below each add one more key value, Consecutivo and
    ''' then SecuenciaIA, so the narrowest of the three names a single entry.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACO(ByVal BdD As String, ByVal Srvr As String, _
                          ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        ' None of the three XACO reads sends SecuenciaP. The reads that do send it are
        ' ConsultaDatosInformacionAduaneraP33 and ConsultaDatoInformacionAduaneraP33.
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosInformacionAduanera33XACO")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This is the middle level of the customs reads. Consecutivo limits the result to one
    ''' comprobante of the operation, but no SecuenciaIA is sent, so all of that comprobante's
    ''' entries come back.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACOS(ByVal BdD As String, ByVal Srvr As String, _
                   ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosInformacionAduanera33XACOS")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This is the narrowest customs read by concept: the full key plus SecuenciaIA. With
    ''' Consecutivo 1, SecuenciaIA 3 picks the entry numbered 3 within comprobante 1.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACOSS(ByVal BdD As String, ByVal Srvr As String, _
           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosInformacionAduanera33XACOSS")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the parts that belong to one concept.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte33(ByVal BdD As String, ByVal Srvr As String, _
                         ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        ' Only the four key values are sent, with no SecuenciaP, so every part under that key
        ' comes back. ConsultaDatoConceptoParte33 adds @SecuenciaP to pick one part.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosConceptosParte33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads a single part, chosen by SecuenciaP within the concept.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte33(ByVal BdD As String, ByVal Srvr As String, _
                  ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        ' sp_ConsultaDatosConceptosParte33 and sp_ConsultaDatoConceptoParte33 differ by two
        ' letters. The singular one is called here, and it is the only one of the pair that
        ' receives @SecuenciaP.
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosConceptoParte33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP is an Integer bound as Int, so part numbers run up to 2147483647. SecuenciaP
        ' 2 under Consecutivo 1 is a different row from SecuenciaP 2 under Consecutivo 2.
        comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the customs entries of one part.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, _
                               ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlDataReader
        ' This sends the key values plus SecuenciaP and no SecuenciaIA, so all customs entries of
        ' that part come back. The entry-level read below adds SecuenciaIA after SecuenciaP.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosInformacionAduaneraP33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads one customs entry of one part. The key runs Consecutivo, then SecuenciaP, then
    ''' SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, _
                       ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        ' Note the singular Dato. sp_ConsultaDatoInformacionAduaneraP33 is the one-entry read, and
        ' sp_ConsultaDatosInformacionAduaneraP33 is the all-entries read of the same part.
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatoInformacionAduaneraP33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' SecuenciaIA counts within the part chosen by SecuenciaP. SecuenciaP 2 with SecuenciaIA 1
        ' and SecuenciaP 3 with SecuenciaIA 1 are separate entries.
        comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This reads every tax line of one comprobante: the four key values and no Secuencia. The read
    ''' procedures spell the suffix TR while the write procedures spell it RT, so searching for one
    ''' name misses the other.
    ''' </summary>
    Public Function ConsultaDatosImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, _
                         ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosImpuestosTR33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads one tax line, chosen by Secuencia within the comprobante.
    ''' </summary>
    Public Function ConsultaDatoImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, _
                        ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatoImpuestosTR33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Secuencia is the only value that separates this single-line read from
        ' ConsultaDatosImpuestosTR33. The rewrite side also sends a second number, SecuenciaRT,
        ' which this read does not send.
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads every complement row of the operation, with no Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComplemento33(ByVal BdD As String, ByVal Srvr As String, _
                      ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        ' This reads complement rows for the whole operation. The comprobante-level read,
        ' ConsultaDatoComplemento33, differs only by @Consecutivo and by the singular Dato in the
        ' procedure name.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosComplemento33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This reads the complement rows of one comprobante. GrabarDatosComplementoTFD33 and
    ''' RegrabarDatosComplementoTFD33 address their rows with the same four key values.
    ''' </summary>
    Public Function ConsultaDatoComplemento33(ByVal BdD As String, ByVal Srvr As String, _
                      ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatoComplemento33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads every adenda of the operation, with no Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosAdendas33(ByVal BdD As String, ByVal Srvr As String, _
                      ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        ' This operation-wide adenda read pairs with ConsultaDatoAdendas33, which adds
        ' @Consecutivo. Both read procedures keep the plural Adendas, while the writes call
        ' sp_GrabarDatosAdenda33 and sp_RegrabarDatosAdenda33.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatosAdendas33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' This reads one comprobante's adenda. Text written through GrabarDatosAdenda33 or
    ''' RegrabarDatosAdenda33 was cut at 4000 characters before it reached the procedure.
    ''' </summary>
    Public Function ConsultaDatoAdendas33(ByVal BdD As String, ByVal Srvr As String, _
                      ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatoAdendas33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the stored XML of one comprobante.
    ''' </summary>
    Public Function ConsultaDatoXML33(ByVal BdD As String, ByVal Srvr As String, _
                      ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        ' This uses the same four key values as GrabarDatosXML33 and RegrabarDatosXML33, which
        ' send the XML as an Image parameter.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_ConsultaDatoXML33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

#End Region

#Region "GrabarFunciones"
    ''' <summary>
    ''' Sends only the four key values. No header field passes through this call.
    ''' </summary>
    Public Function GrabarDatosComprobante33(ByVal BdD As String, ByVal Srvr As String, _
                          ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        ' Even this write returns a SqlDataReader opened with CloseConnection, so the caller must
        ' close it once the procedure has run. The procedure starts inside ExecuteReader, and any
        ' statements after its first result set run only as the caller reads on or closes the
        ' reader.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosComprobante33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one concept. Text fields go through ValidaNulosCampoA and amounts through
    ''' ValidaNulosCampoN before they are bound.
    ''' </summary>
    Public Function GrabarDatosConcepto33(ByVal BdD As String, ByVal Srvr As String, _
                    ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer,
                    ByVal ClaveProdServ As Object, ByVal NoIdentificacion As Object, ByVal Cantidad As Decimal, ByVal ClaveUnidad As Object, ByVal Unidad As Object, ByVal Descripcion As Object, _
                    ByVal ValorUnitario As Decimal, ByVal Importe As Decimal, ByVal Descuento As Decimal, ByVal CuentaPredial As Object) As SqlDataReader
        ' Secuencia, not SecuenciaP or SecuenciaIA, numbers the concept line. A comprobante with
        ' three concepts is written with three calls that carry Secuencia 1, 2 and 3 and the same
        ' four key values.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosConcepto33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' SqlClient cuts an input string that is longer than the declared size instead of
        ' rejecting it. A 10-character ClaveProdServ would be sent as its first 8 characters.
        comando.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        ' NoIdentificacion passes True as the second ValidaNulosCampoA argument, while
        ' ClaveProdServ above and CuentaPredial below pass False. The flag belongs to each field,
        ' so keep it when copying a line.
        comando.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' Float is a double, so each Decimal amount is converted and keeps only about 15 to 17
        ' significant digits. For example, 0.1D arrives as the nearest double.
        comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        ' ClaveUnidad is cut at 5 characters and Unidad at 50, so a 6-character ClaveUnidad keeps
        ' only its first 5.
        comando.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        comando.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' Descripcion is cut at 1000 characters here. Parts allow 4000.
        comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        comando.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        comando.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' CuentaPredial is cut at 150 characters here, while RegrabarDatosConceptos33 allows 256.
        ' A 200-character value written here loses its last 50 characters, but
        ' RegrabarDatosConceptos33 sends it whole.
        comando.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The function has no As clause, so its result is typed Object. Callers get the
    ''' SqlDataReader only after a cast.
    ''' </summary>
    Public Function GrabarUUIDRelacionados33(ByVal BdD As String, ByVal Srvr As String, _
                     ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                      ByVal Secuencia As Integer, ByVal TipoDeRelacion As String, ByVal UUID As String)
        ' Secuencia numbers the related UUIDs of one comprobante. Two related documents are
        ' written with Secuencia 1 and 2 and the same key values.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarUUIDRelacionados33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' TipoDeRelacion is cut at 2 characters, so a 3-character value keeps its first 2.
        comando.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        ' A 36-character UUID fits within the declared 50.
        comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes the stamp complement for one comprobante.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD33(ByVal BdD As String, ByVal Srvr As String, _
                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String,
                           ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String,
                           ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader
        ' The stamp fields go out through sp_GrabarDatosComplementoTFD33.
        ' RegrabarDatosComplementoTFD33 sends the same fourteen parameters, with the same sizes,
        ' to sp_RegrabarDatosComplementoTFD33.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosComplementoTFD33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Version is cut at 5 characters, so a short value such as 1.1 fits with room to spare.
        comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        ' 36 is the length of a UUID in 8-4-4-4-12 form: 32 hex digits plus four hyphens, with
        ' no braces.
        comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' 19 is exactly the length of yyyy-MM-ddTHH:mm:ss. Anything after the seconds is cut
        ' off.
        comando.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        ' 13 characters is the longest RFC form. A 12-character RFC also fits.
        comando.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        ' Leyenda is cut at 1000 characters, unlike the seals below, which have no declared size.
        comando.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' With no size given, SqlClient takes the length from the value. Anything over 4000
        ' characters is sent as nvarchar(max), so seals and the original chain are not cut.
        comando.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        ' noCertificadoSAT is cut at 50 characters. A 20-character number, the size
        ' RegrabarDatosComprobante33 allows for noCertificado, fits with room left.
        comando.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        comando.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR skips ValidaNulosCampoA and goes in as received. The caller passes a byte
        ' array, DBNull.Value to store NULL, or Nothing, which leaves @CodigoQR unsupplied.
        comando.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        comando.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one customs entry for a concept through sp_GrabarDatosIAXConcepto33. Secuencia
    ''' picks the concept.
    ''' </summary>
    Public Function GrabarDatosInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, _
                          ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                          ByVal IANumeroDePedimento As Object) As SqlDataReader
        ' Only the pedimento number is sent, as @IANumero. No date or customs office goes with it,
        ' unlike RegrabarDatosInformacionAduanera33, which also binds @IAFecha and @IAAduana.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosIAXConcepto33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The pedimento number is cut at 50 characters, the same size
        ' RegrabarDatosInformacionAduanera33 uses for @IANumero.
        comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one part of a concept. Unlike a concept, a part carries no ClaveUnidad, Descuento
    ''' or CuentaPredial.
    ''' </summary>
    Public Function GrabarDatosParte33(ByVal BdD As String, ByVal Srvr As String, _
                         ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer,
                         ByVal PCantidad As Decimal, ByVal PClaveProdServ As Object, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, _
                         ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlDataReader
        ' The argument order differs from GrabarDatosConcepto33: here PCantidad comes before
        ' PClaveProdServ. A call copied from the concept method puts its values in the wrong
        ' slots, and because the text arguments are Object the compiler accepts any value there.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosParte33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        comando.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        comando.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        comando.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        ' Part descriptions are cut at 4000 characters. Concept descriptions are cut at 1000.
        comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        comando.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes the pedimento number for one part through sp_GrabarDatosIAXParte33.
    ''' </summary>
    Public Function GrabarDatosIAPorParte33(ByVal BdD As String, ByVal Srvr As String, _
                       ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                       ByVal PIANumeroDePedimento As Object) As SqlDataReader
        ' Secuencia picks the part here. The pedimento goes out as @NumeroDePedimento, not under
        ' the @IANumero name that the concept-level write uses.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosIAXParte33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The part pedimento is cut at 50 characters, like the concept-level one.
        comando.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one tax line for the concept chosen by Secuencia.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT33(ByVal BdD As String, ByVal Srvr As String, _
                       ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                       ByVal Base As Decimal, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal TipoFactor As Object, ByVal tasa As Decimal, ByVal importe As Decimal, _
                       ByVal ClaveImpuesto As Object, ByVal Porcentaje As Integer) As SqlDataReader
        ' Each call writes one tax line, so a concept with two taxes needs two calls with the same
        ' Secuencia.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosImpuestosRT33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Base, tasa and importe all go out as Float. A tasa of 0.16 arrives as the nearest
        ' double, not exactly 0.16.
        comando.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' TipoDeImpuesto, TipoFactor and ClaveImpuesto go in as received, without
        ' ValidaNulosCampoA. A Nothing value leaves the parameter unset, and SqlClient then
        ' treats it as not supplied. Only DBNull.Value sends SQL NULL.
        comando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        ' Unlike the three raw fields around it, @impuesto goes through ValidaNulosCampoA and is
        ' cut at 50 characters.
        comando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        ' TipoFactor is cut at 10 characters, so a 12-character value keeps its first 10.
        comando.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        comando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        ' ClaveImpuesto is cut at 3 characters, so a three-character code fits exactly and a
        ' longer one keeps its first three.
        comando.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        ' Porcentaje is an Integer, so it holds whole percentages only.
        comando.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Each call writes one adenda for the comprobante given by the four key values. No sequence
    ''' number is sent, so those four values are all the procedure gets to place it.
    ''' </summary>
    Public Function GrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, _
                             ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                             ByVal Adenda As Object) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosAdenda33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The adenda is cut at 4000 characters.
        comando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The XML for one comprobante goes out through sp_GrabarDatosXML33. RegrabarDatosXML33 binds
    ''' it the same way, as Image with no mapping from Nothing to DBNull.
    ''' </summary>
    Public Function GrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, _
                                ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                ByVal XML As Object) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_GrabarDatosXML33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Image takes a byte array. There is no Nothing-to-DBNull mapping here, so a Nothing
        ' XML leaves @XML unsupplied instead of sending NULL.
        comando.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Stores the PDF, XML and cancellation XML of one invoice. Returns True only when the
    ''' first row that comes back has Resultado equal to OK.
    ''' </summary>
    Public Function GrabarPDFyXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, _
                  ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                  ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), _
                  ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean
        ' bRespuesta starts False, so the method returns False unless it reads a row whose
        ' Resultado equals OK. An empty result and a row with any other Resultado both end as
        ' False.
        Dim bRespuesta As Boolean = False
        Dim drAux As SqlDataReader = Nothing
        Dim conx As New SqlConnection
        Dim cmd As New SqlCommand
        conx = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conx)
        PrepararComandoPA(conx, cmd, "sp_GrabarFacturaPDF_XML_XMLC")
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The PDF, XML and cancellation XML names are all cut at 255 characters.
        cmd.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' A parameter whose Value is Nothing is not sent at all, so a missing file is mapped
        ' to DBNull.Value to store NULL instead. IIf evaluates both branches, which is
        ' harmless here because neither branch has side effects.
        cmd.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmd.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmd.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmd.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmd.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)
        AbrirConexion(conx)
        ' This ExecuteReader has no CloseConnection because the reader never reaches the caller.
        ' The method closes the reader and then the connection itself before returning.
        drAux = cmd.ExecuteReader
        ' If no row comes back, the result stays False and MsgError keeps whatever value the
        ' caller passed in.
        If (drAux.HasRows) Then
            ' Only the first row is read. Any further rows are ignored.
            drAux.Read()
            ' A row whose Resultado is OK returns True and leaves MsgError as the caller passed
            ' it. A row with any other Resultado returns False and fills MsgError from that row's
            ' Codigo de error.
            If (drAux("Resultado") = "OK") Then
                bRespuesta = True
            Else
                bRespuesta = False
                ' The column name contains spaces and must match the procedure's output
                ' exactly. MsgError is written only on this path.
                MsgError = drAux("Codigo de error")
            End If
        End If
        ' The reader is closed first and conx second, which releases the connection this method
        ' opened. The caller receives only the Boolean and MsgError.
        drAux.Close()
        conx.Close()
        Return bRespuesta
    End Function
    ''' <summary>
    ''' Same contract as GrabarPDFyXML33, but the row is identified only by the credit note
    ''' number.
    ''' </summary>
    Public Function GrabarNDCPDFyXML33(ByVal BdD As String, ByVal Srvr As String, _
                 ByVal NotaDeCredito As Integer,
                  ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), _
                  ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean
        Dim bRespuesta As Boolean = False
        Dim drAux As SqlDataReader = Nothing
        Dim conx As New SqlConnection
        Dim cmd As New SqlCommand
        conx = Nothing
        cmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conx)
        ' sp_GrabarNDCPDF_XML_XMLC receives @NotaDeCredito instead of the four key values, so one
        ' Integer identifies the credit note.
        PrepararComandoPA(conx, cmd, "sp_GrabarNDCPDF_XML_XMLC")

        ' The file parameters keep the invoice names @FacturaPDF and @FacturaXML, even though
        ' the files belong to the credit note.
        cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmd.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        cmd.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmd.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmd.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmd.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmd.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)
        AbrirConexion(conx)
        ' As in the invoice version, there is no CloseConnection. The method closes drAux and conx
        ' itself below and returns only the Boolean.
        drAux = cmd.ExecuteReader
        If (drAux.HasRows) Then
            drAux.Read()
            If (drAux("Resultado") = "OK") Then
                bRespuesta = True
            Else
                bRespuesta = False
                ' MsgError is written only here, from the first row's Codigo de error. When no row
                ' comes back it keeps whatever the caller passed in.
                MsgError = drAux("Codigo de error")
            End If
        End If
        drAux.Close()
        conx.Close()
        Return bRespuesta
    End Function
#End Region

    ''' <summary>
    ''' Writes one invoice in a single pass, one call per table. The order is header, concept,
    ''' concept customs, part, part customs, tax, adenda and XML, and every call uses the
    ''' connection cnt. Each table receives exactly one row from the arguments.
    ''' </summary>
    Public Function TSGrabarFactura33(ByVal BdD As String, ByVal Srvr As String, _
                         ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeFactura As String,
                     ByVal cSecuencia As Integer, ByVal cCantidad As Decimal, ByVal cUnidad As Object, ByVal cNoIdentificacion As Object, ByVal cDescripcion As Object, _
                         ByVal cValorUnitario As Decimal, ByVal cImporte As Decimal, ByVal cCuentaPredial As Object, _
                         ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, _
                         ByVal IAValorUnitario As Decimal, ByVal IAImporte As Decimal, ByVal IACuentaPredial As Object, ByVal IAIR_Importe As Decimal, _
                         ByVal IAIT_Importe As Decimal, _
                         ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, _
                         ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal, _
                         ByVal SecuenciaPIA As Integer, ByVal PIASecuenciaIA As Integer, ByVal PIANumero As Object, ByVal PIAFecha As Object, ByVal PIAAduana As Object, _
                         ByVal PIAValorUnitario As Decimal, ByVal PIAImporte As Decimal, ByVal PIACuentaPredial As Object, ByVal PIAIR_Importe As Decimal, _
                         ByVal PIAIT_Importe As Decimal, _
                         ByVal SecuenciaI As Integer, _
                         ByVal iSecuenciaRT As Integer, ByVal iTipoDeImpuesto As String, ByVal iImpuesto As Object, ByVal iTasa As Decimal, ByVal iImporte As Decimal, _
                         ByVal Adenda As Object, ByVal XML As Object) As DataSet
        Dim ds As DataSet = Nothing
        ' cn is never opened. It only supplies the connection string for cnt.
        Dim cn As New SqlConnection
        BaseDeDatos = BdD
        Server = Srvr
        ' PrepararConexion only has to produce a connection string here, because cnt below is a
        ' separate SqlConnection built from cn.ConnectionString. BaseDeDatos and Server must
        ' already hold BdD and Srvr at this point.
        PrepararConexion(cn)
        ' End Using disposes cnt, which also closes it, whether or not the steps inside
        ' succeed.
        Using cnt As New SqlConnection(cn.ConnectionString)
            ' The connection must be open before BeginTransaction, which throws on a closed
            ' connection. All eight commands then run on this one connection, inside the same
            ' transaction.
            AbrirConexion(cnt)
            ' tran covers every step from the header to the XML, and nothing written in the steps
            ' below is committed until tran.Commit after the last step.
            Dim tran As SqlTransaction = cnt.BeginTransaction
            Try
                'insertando encabezado
                Dim cmdEncabezado As New SqlCommand
                ' AddWithValue infers each SQL type from the .NET value, unlike the typed Add
                ' calls elsewhere. Operacion becomes BigInt, and strings become NVarChar sized
                ' to their own length.
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosComprobante33")
                ' Each command must be given tran. SqlClient refuses to run a command on a
                ' connection with a pending local transaction unless the command's Transaction is
                ' set, so a step without this line throws.
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmdEncabezado.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                ' ExecuteNonQuery discards any rows the procedure returns and the affected-row
                ' count is not checked, unlike the single-table Grabar methods, which hand back a
                ' reader.
                cmdEncabezado.ExecuteNonQuery() 'Inserta el Encabezado.
                cmdEncabezado.Dispose()

                ' The variable is reused for each step, and the previous command is disposed
                ' before a new one is created.
                cmdEncabezado = New SqlCommand
                ' This step calls sp_GrabarDatosConceptos33, with a plural Conceptos, while
                ' GrabarDatosConcepto33 calls sp_GrabarDatosConcepto33. Its parameter names also
                ' start in lower case, such as @cantidad and @unidad.
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosConceptos33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmdEncabezado.Parameters.AddWithValue("@Secuencia", cSecuencia)
                ' The amounts go through AddWithValue, so their SQL type follows the type
                ' ValidaNulosCampoN returns instead of the Float that GrabarDatosConcepto33 sets.
                cmdEncabezado.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                cmdEncabezado.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                cmdEncabezado.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                cmdEncabezado.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                cmdEncabezado.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                cmdEncabezado.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                cmdEncabezado.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                cmdEncabezado.ExecuteNonQuery() 'Inserta los conceptos.
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                ' Concept customs go through sp_GrabarDatosInformacionAduanera33, not the
                ' sp_GrabarDatosIAXConcepto33 that GrabarDatosInformacionAduanera33 uses. This
                ' step also sends @IAFecha and @IAAduana.
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosInformacionAduanera33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' Only SecuenciaIA numbers this row; the concept number cSecuencia is not sent
                ' with it.
                cmdEncabezado.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                cmdEncabezado.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                cmdEncabezado.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                cmdEncabezado.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                cmdEncabezado.ExecuteNonQuery() 'Inserta las informaciones aduaneras del concepto
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                ' This is the same procedure GrabarDatosParte33 calls. Here the part is numbered
                ' by SecuenciaP, and string values are not cut, since AddWithValue sizes each
                ' NVarChar to its value; a 4500-character PDescripcion goes out whole.
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosParte33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmdEncabezado.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                cmdEncabezado.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                cmdEncabezado.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                cmdEncabezado.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                cmdEncabezado.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                cmdEncabezado.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                cmdEncabezado.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                cmdEncabezado.ExecuteNonQuery() 'Inserta las partes.
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosPInformacionAduanera33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' @SecuenciaP takes SecuenciaPIA, not the SecuenciaP sent with the part above, and
                ' @SecuenciaIA takes PIASecuenciaIA. The part row and this customs row carry the
                ' same part number only when the caller passes equal values, for example 1 and 1.
                cmdEncabezado.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                cmdEncabezado.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                cmdEncabezado.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                cmdEncabezado.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                cmdEncabezado.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                cmdEncabezado.ExecuteNonQuery() 'Inserta las informaciones aduaneras de Partes
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                ' The tax step sends two sequence numbers, SecuenciaI as @Secuencia and
                ' iSecuenciaRT as @SecuenciaRT. RegrabarDatosImpuestosRT33 uses the same pair to
                ' find one tax line.
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosImpuestosRT33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmdEncabezado.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                cmdEncabezado.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                ' iTipoDeImpuesto skips ValidaNulosCampoA, so Nothing leaves @TipoDeImpuesto
                ' unsupplied. AddWithValue also sizes the NVarChar to the string instead of
                ' cutting it to 1 as the typed methods do.
                cmdEncabezado.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                cmdEncabezado.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                cmdEncabezado.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                cmdEncabezado.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                cmdEncabezado.ExecuteNonQuery() 'Inserta los impuestos.
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosAdenda33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The adenda goes in through AddWithValue, so it is not cut at 4000 characters as
                ' it is in GrabarDatosAdenda33.
                cmdEncabezado.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                cmdEncabezado.ExecuteNonQuery() 'Inserta la adenda
                cmdEncabezado.Dispose()

                cmdEncabezado = New SqlCommand
                PrepararComandoPA(cnt, cmdEncabezado, "sp_GrabarDatosXML33")
                cmdEncabezado.Transaction = tran
                cmdEncabezado.Parameters.AddWithValue("@Almacen", Almacen)
                cmdEncabezado.Parameters.AddWithValue("@Caja", Caja)
                cmdEncabezado.Parameters.AddWithValue("@Operacion", Operacion)
                cmdEncabezado.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' XML goes in as received. A byte array is inferred as VarBinary, and a Nothing
                ' XML leaves @XML unsupplied, because AddWithValue keeps the Nothing value.
                cmdEncabezado.Parameters.AddWithValue("@XML", XML)
                cmdEncabezado.ExecuteNonQuery() 'Inserta el XML
                cmdEncabezado.Dispose()
                ' Commit is reached only after all eight ExecuteNonQuery calls succeed; until then
                ' none of the rows written above is committed.
                tran.Commit()
            Catch ex As Exception
                ' Throw with no argument rethrows ex with its original stack trace. Commit was
                ' skipped, and End Using then disposes cnt, which rolls back the pending
                ' transaction, so a failure in the part step also undoes the header and concept
                ' rows.
                Throw
            End Try
        End Using
        Return ds
    End Function
    ''' <summary>
    ''' Overwrites the header fields of one comprobante, including the seal, certificate, totals
    ''' and the amount written in words.
    ''' </summary>
    Public Function RegrabarDatosComprobante33(ByVal BdD As String, ByVal Srvr As String, _
                                ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                ByVal version As Object, ByVal serie As Object, ByVal folio As Object, ByVal fecha As Object, ByVal sello As Object, ByVal formaDePago As Object, ByVal noCertificado As Object, _
                                ByVal Certificado As Object, ByVal condicionesDePago As Object, ByVal subtotal As Decimal, ByVal descuento As Decimal, _
                                ByVal TipoCambio As Object, ByVal Moneda As Object, ByVal total As Decimal, ByVal ImporteEnLetra As Object, ByVal tipoDeComprobante As Object, _
                                ByVal metodoDePago As Object, ByVal lugarExpedicion As Object, ByVal Confirmacion As Object, ByVal TotalDeImpuestosRetenidos As Decimal, _
                                ByVal TotalDeImpuestosTrasladados As Decimal) As SqlDataReader
        ' Every header field is rewritten in one call. A caller that only changes the tax totals
        ' can use RegrabarDatosTotalImpuestos33, which sends just those two.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosComprobante33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' version is cut at 5 characters. serie is cut at 25, the size
        ' ConsultaDatosComprobante33FS uses for @Serie, so a series stored here fits that lookup
        ' whole.
        comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(version, True)
        comando.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(serie, True)
        ' folio has no declared type and goes out as BigInt after ValidaNulosCampoN. It must
        ' convert to a 64-bit integer.
        comando.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(folio, False)
        ' 19 characters fits yyyy-MM-ddTHH:mm:ss with nothing after the seconds.
        comando.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(fecha, True)
        ' The seal and the certificate are each cut at 4000 characters.
        comando.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(sello, True)
        comando.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(formaDePago, True)
        ' noCertificado is cut at 20 characters, so a 20-character certificate number fits exactly
        ' and anything longer loses its tail.
        comando.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(noCertificado, True)
        comando.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        comando.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(condicionesDePago, True)
        ' subtotal, descuento and total are sent as three separate Floats, and none is derived
        ' from the others here. For subtotal 1000, descuento 0 and total 1160, exactly those three
        ' values reach the procedure.
        comando.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(subtotal, False)
        comando.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(descuento, False)
        ' TipoCambio is stored as text of up to 10 characters, not as a number.
        comando.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        comando.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        comando.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(total, False)
        ' ImporteEnLetra is cut at 256 characters, so an amount spelled out in words that runs
        ' longer loses its end.
        comando.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        comando.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(tipoDeComprobante, True)
        comando.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(metodoDePago, True)
        comando.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(lugarExpedicion, True)
        ' Confirmacion is cut at 5 characters, so a 6-character code keeps its first 5.
        comando.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        ' The parameter names drop the "De" of the argument names: @TotalImpuestosRetenidos
        ' receives TotalDeImpuestosRetenidos.
        comando.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        comando.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites the issuer data of one comprobante.
    ''' </summary>
    Public Function RegrabarDatosEmisor33(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                           ByVal Numero As Integer, ByVal rfc As Object, ByVal nombre As Object, ByVal RegimenFiscal As Object) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosEmisor33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The issuer Numero is an Integer that passes through ValidaNulosCampoN with True and is
        ' bound as Int.
        comando.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        ' Emisor_rfc is cut at 13 characters, the same size used for @RfcProvCertif and
        ' @Receptor_rfc.
        comando.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        comando.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' CStr turns Nothing into an empty string before ValidaNulosCampoA sees it. CStr
        ' throws on DBNull.Value.
        comando.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(CStr(RegimenFiscal), True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites the receiver data of one comprobante.
    ''' </summary>
    Public Function RegrabarDatosReceptor33(ByVal BdD As String, ByVal Srvr As String, _
                                     ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                     ByVal Numero As Integer, ByVal rfc As Object, ByVal nombre As Object, ByVal ResidenciaFiscal As Object, ByVal NumRegIdTrib As Object, ByVal UsoCFDI As Object) As SqlDataReader
        ' The receiver call mirrors the issuer method: @Receptor_numero, @Receptor_rfc and
        ' @Receptor_nombre are typed and sized the same way, with ResidenciaFiscal, NumRegIdTrib
        ' and UsoCFDI added.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosReceptor33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        comando.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        comando.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' ResidenciaFiscal is stored through @Receptor_pais.
        comando.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)
        ' NumRegIdTrib is cut at 40 characters and UsoCFDI at 3. A 41-character tax ID keeps its
        ' first 40.
        comando.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        comando.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites only the two tax totals of one comprobante.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos33(ByVal BdD As String, ByVal Srvr As String, _
                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                           ByVal totalImpuestosRetenidos As Decimal, ByVal totalImpuestosTrasladados As Decimal) As SqlDataReader
        ' Only the two tax totals are sent with the key. Both go out as Float, so a total of
        ' 160.10 arrives as the nearest double.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosTotalImpuestos33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        comando.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites the stamp complement. CodigoQR has no declared type here and is bound to
    ''' Image as received.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFD33(ByVal BdD As String, ByVal Srvr As String, _
                          ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String, _
                          ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String, _
                          ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader

        ' This mirrors GrabarDatosComplementoTFD33 parameter for parameter, with the same sizes
        ' and the same False flags, so a value that fits one call fits the other.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosComplementoTFD33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        comando.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        comando.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        comando.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' selloCFD, selloSAT and CadenaOriginal have no declared size, so SqlClient sizes them
        ' from the value and nothing is cut. Compare the 4000-character limit on @sello in
        ' RegrabarDatosComprobante33.
        comando.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        comando.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        comando.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' A Nothing CodigoQR leaves @CodigoQR unsupplied. Pass DBNull.Value to store NULL.
        comando.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        comando.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites the concept data. The row is chosen by the four key values only, because no
    ''' concept sequence is sent.
    ''' </summary>
    Public Function RegrabarDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, _
                                       ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, _
                                       ByVal Consecutivo As Integer, ByVal cantidad As Decimal, ByVal unidad As Object, ByVal noIdentificacion As Object, _
                                       ByVal descripcion As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, _
                                       ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosConceptos33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        comando.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        comando.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' Descripcion is cut at 1000 characters here, as in GrabarDatosConcepto33.
        comando.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        comando.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial is cut at 256 characters here, against 150 in GrabarDatosConcepto33.
        comando.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        ' IR_importe and IT_importe go out as Float alongside the concept amounts, and they are
        ' the only tax amounts this method sends.
        comando.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        comando.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites one customs entry, chosen by SecuenciaIA.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, _
                                ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, _
                                ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, _
                                ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, _
                                ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosInformacionAduanera33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaIA picks the entry within the comprobante, and no SecuenciaP is sent. The
        ' part-level rewrite is RegrabarDatosPInformacionAduanera33.
        comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' Ten characters fits a yyyy-MM-dd date. A longer value is cut.
        comando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        ' IAAduana is cut at 256 characters.
        comando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites one part, chosen by SecuenciaP.
    ''' </summary>
    Public Function RegrabarDatosParte33(ByVal BdD As String, ByVal Srvr As String, _
                           ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, _
                           ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, _
                           ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlDataReader
        ' The P-prefixed parameter names, such as @PCantidad and @PUnidad, are the ones the
        ' TSGrabarFactura33 part step also uses, but the procedure here is
        ' sp_RegrabarDatosParte33.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosParte33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        comando.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        comando.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        comando.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' Part descriptions are cut at 4000 characters, as in GrabarDatosParte33, so a
        ' 4500-character description loses its last 500.
        comando.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        comando.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        comando.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites one customs entry of one part. The key runs SecuenciaP, then SecuenciaIA.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, _
                       ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, _
                       ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, _
                       ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, _
                       ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosPInformacionAduanera33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' As in the concept-level rewrite, IAFecha is cut at 10 characters, IANumero at 50 and
        ' IAAduana at 256.
        comando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        comando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites one tax line, chosen by Secuencia and SecuenciaRT. Unlike
    ''' GrabarDatosImpuestosRT33, no Base, TipoFactor or ClaveImpuesto is sent.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT33(ByVal BdD As String, ByVal Srvr As String, _
                ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, _
                      ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal SecuenciaRT As Integer, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal tasa As Decimal, ByVal importe As Decimal) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosImpuestosRT33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' SecuenciaRT narrows within the line chosen by Secuencia. Secuencia 1 with SecuenciaRT 1
        ' and Secuencia 1 with SecuenciaRT 2 are two tax rows of the same concept.
        comando.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' TipoDeImpuesto goes in as received. Nothing leaves the parameter unsupplied, and
        ' only the first character of a longer string is kept.
        comando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        comando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        comando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe passes True to ValidaNulosCampoN while tasa passes False, the same pairing the
        ' TSGrabarFactura33 tax step uses.
        comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Overwrites the adenda, which is cut at 4000 characters.
    ''' </summary>
    Public Function RegrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, _
                                 ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                 ByVal Adenda As Object) As SqlDataReader
        ' This binds the same 4000-character parameter as GrabarDatosAdenda33, so rewriting a
        ' 5000-character adenda sends only its first 4000 characters again.
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosAdenda33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        comando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function RegrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, _
                                ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                        ByVal XML As Object) As SqlDataReader
        Dim conexion As New SqlConnection
        Dim comando As New SqlCommand
        conexion = Nothing
        comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(conexion)
        PrepararComandoPA(conexion, comando, "sp_RegrabarDatosXML33")
        comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Unlike GrabarPDFyXML33, no IIf maps Nothing to DBNull.Value here.
        comando.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(conexion)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#End Region

#End Region
End Class
