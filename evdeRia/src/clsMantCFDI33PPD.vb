''' <summary>
''' Data access for CFDI 3.3 records. Each method points the shared target at the given server and
''' database, runs one stored procedure (TSGrabarFactura33 runs several) and, where it returns a
''' reader, hands it back open. Invoice rows are keyed by Almacen, Caja, Operacion and Consecutivo.
''' The PPD methods key by Credito and NumeroDeAbono instead, and some of them also by Cliente.
''' </summary>
Public Class clsMantCFDI33PPD

    ''' <summary>
    ''' Reads the voucher data of one invoice, identified by warehouse, till, operation and
    ''' Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComprobante33ACOC(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        ' Both objects start as Nothing. CmGeneral.Parameters is usable only after
        ' PrepararComandoPA has assigned the command, so every parameter line has to stay below
        ' that call.
        CnGeneral = Nothing : CmGeneral = Nothing
        ' BaseDeDatos and Server are members shared by every method, and each call overwrites
        ' them. They have to be set before PrepararConexion, which receives only the connection
        ' object.
        BaseDeDatos = BDD
        ' A second call with other arguments overwrites BaseDeDatos and Server before the first
        ' call reaches PrepararConexion, so the first call would connect to the second call's
        ' target. Calls that name different servers or databases therefore have to run one after
        ' another on an instance, never interleaved.
        Server = SRV
        PrepararConexion(CnGeneral)
        ' PrepararComandoPA receives CnGeneral after PrepararConexion has filled it, so the
        ' command is bound to the connection for this target. Swapping these two calls would hand
        ' the command a connection that is still Nothing.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_DatosComprobante33")
        ' Names and types have to match the parameters the procedure declares.
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Almacen and Caja are Integer on both sides, so any value the caller can pass fits the
        ' Int parameter without conversion.
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a Long, so it goes as BigInt; the other keys fit in Int.
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Consecutivo is what separates invoices inside one operation. For example, Almacen 1,
        ' Caja 2 and Operacion 5,000,000,000 can carry Consecutivo 1 and 2 as two invoices. That
        ' operation number is past the Int limit of 2,147,483,647, which only the BigInt parameter
        ' above can carry.
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The connection opens only after every parameter is in place, right before execution, so
        ' a failure while building the command never leaves it open.
        AbrirConexion(CnGeneral)
        ' ExecuteReader is called with CommandBehavior.CloseConnection, so closing the returned
        ' reader also closes CnGeneral. The caller owns the open reader and must
        ' finish reading before the data is gone.
        ConsultaDatosComprobante33ACOC = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

   

    ''' <summary>
    ''' Looks up voucher data by folio and series instead of by the operation key.
    ''' </summary>
    Public Function ConsultaDatosComprobante33FS(ByVal BdD As String, ByVal Srvr As String, ByVal Folio As Long, ByVal Serie As Object) As SqlClient.SqlDataReader
        ' Same steps as ConsultaDatosComprobante33ACOC: set the target, prepare the connection,
        ' prepare the command, add parameters, open, then execute. Only the procedure and the
        ' lookup values differ. The ordering rules explained there hold for every reader-returning
        ' method in this class.
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_DatosComprobante33FS")
        ' Folio is a Long but travels as Int, so a folio above 2,147,483,647 fails when the
        ' command executes.
        CmGeneral.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        ' Serie goes in exactly as given, without the ValidaNulosCampoA step that most other text
        ' values pass through. A series longer than 25 characters is cut. A Nothing Serie leaves
        ' @Serie without a value, so it is not sent.
        CmGeneral.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        AbrirConexion(CnGeneral)
        ' Folio and Serie together replace the four-part operation key. The procedure decides what
        ' happens when the pair matches no invoice, or more than one; the reader is returned
        ' either way and has to be closed.
        ConsultaDatosComprobante33FS = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads every concept of the operation; no Consecutivo is sent, so the rows of all its
    ''' invoices come back.
    ''' </summary>
    Public Function ConsultaDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' This procedure takes only the three operation keys. The sibling ConsultaDatosConcepto33
        ' calls a procedure whose name differs by one letter and adds Consecutivo. Mixing up the
        ' two names changes whether one invoice or the whole operation comes back.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosConceptos33ACO")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is the widest key. An operation number such as 3,000,000,000 reaches the
        ' procedure intact because BigInt holds it, while an Int parameter would fail on it.
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(CnGeneral)
        ' The rows may come from several invoices of the operation. A caller that needs them per
        ' invoice has to tell them apart from the data in each row rather than assume a single
        ' Consecutivo.
        ConsultaDatosConceptos33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Same as ConsultaDatosConceptos33, narrowed to one invoice by Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosConcepto33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Compared with ConsultaDatosConceptos33, the only changes are the singular procedure name
        ' and the extra @Consecutivo. Operacion 10 with invoices Consecutivo 1 and 2 returns both
        ' sets of concepts there, and only the requested set here.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosConcepto33ACO")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Consecutivo is an Integer sent as Int, the same type it has in every invoice-keyed
        ' method of this class.
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ConsultaDatosConcepto33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads customs-information rows for the whole operation, across all its invoices.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACO(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' First step of a three-level ladder for customs rows: this method sends three keys, XACOS
        ' adds Consecutivo and XACOSS adds SecuenciaIA. Each extra key can only shrink the set of
        ' rows the procedure is given to match.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosInformacionAduanera33XACO")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(CnGeneral)
        ' The open reader carries the connection with it, so the caller decides how long the
        ' connection stays open by when it closes the reader.
        ConsultaDatosInformacionAduanera33XACO = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Customs-information rows narrowed to one invoice by Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACOS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The extra trailing S in the procedure name marks the version that receives @Consecutivo;
        ' the three key parameters before it are identical to the XACO method.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosInformacionAduanera33XACOS")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' With Consecutivo added, customs rows of other invoices in the same operation are no
        ' longer passed to the procedure's match.
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ConsultaDatosInformacionAduanera33XACOS = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Customs-information lookup narrowed by Consecutivo and SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACOSS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The last rung of the ladder: the procedure is given the full invoice key plus
        ' SecuenciaIA, the same six values that RegrabarDatosInformacionAduanera33 uses to address
        ' the entry it rewrites.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosInformacionAduanera33XACOSS")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaIA is sent as Int. Whether a SecuenciaIA that does not exist yields an empty
        ' reader or an error is decided by the procedure.
        CmGeneral.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(CnGeneral)
        ConsultaDatosInformacionAduanera33XACOSS = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the parts (Parte) belonging to the concepts of one invoice.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Parts are read per invoice here, with the four invoice keys and no part number.
        ' ConsultaDatosConceptoParte33 below adds SecuenciaP to pick one of them.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosConceptosParte33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ' The reader is handed back open, and its rows are whatever the procedure selects for the
        ' four keys.
        ConsultaDatosConceptosParte33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads a single part, chosen by SecuenciaP within the invoice.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The singular form of the procedure name takes one more value, @SecuenciaP, than the
        ' plural ConsultaDatosConceptosParte33.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosConceptoParte33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP is the same number that RegrabarDatosParte33 and the part step of
        ' TSGrabarFactura33 send as @SecuenciaP, so a part written or rewritten there is read back
        ' here by that value.
        CmGeneral.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(CnGeneral)
        ConsultaDatosConceptoParte33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads the customs entries of the part at SecuenciaP.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Customs entries of a part hang one level below the part, so the key is the invoice key
        ' plus SecuenciaP. No SecuenciaIA is sent, so every entry of that part is requested.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosInformacionAduaneraP33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP here matches the value that TSGrabarFactura33 feeds from its SecuenciaPIA
        ' argument when it writes the part's customs entry.
        CmGeneral.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(CnGeneral)
        ConsultaDatosInformacionAduaneraP33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads one customs entry: SecuenciaIA within part SecuenciaP within the invoice.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Note the singular Dato in the procedure name. It is the only difference from
        ' ConsultaDatosInformacionAduaneraP33 besides the extra @SecuenciaIA below.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatoInformacionAduaneraP33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        CmGeneral.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' Six values now address a single customs entry of a part: Almacen, Caja, Operacion,
        ' Consecutivo, SecuenciaP and SecuenciaIA. They are the same six that
        ' RegrabarDatosPInformacionAduanera33 sends.
        CmGeneral.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(CnGeneral)
        ConsultaDatoInformacionAduaneraP33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the tax rows of one invoice.
    ''' </summary>
    Public Function ConsultaDatosImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Tax rows are requested for the whole invoice. The reader may therefore hold rows for
        ' several concepts, and the caller has to group them from the row data.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosImpuestosTR33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ' Like every reader method in this class, the result needs closing; until then the
        ' connection opened above stays in use.
        ConsultaDatosImpuestosTR33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads a single tax row chosen by Secuencia.
    ''' </summary>
    Public Function ConsultaDatoImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The singular procedure narrows the tax rows by @Secuencia. Keep this name paired with
        ' the extra parameter, because the plural procedure is called with four parameters only.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatoImpuestosTR33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Only Secuencia narrows the rows here. RegrabarDatosImpuestosRT33 addresses a tax row by
        ' Secuencia and SecuenciaRT, so this lookup can still return several rows that share one
        ' Secuencia.
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(CnGeneral)
        ConsultaDatoImpuestosTR33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the complement rows of the whole operation, with no Consecutivo filter.
    ''' </summary>
    Public Function ConsultaDatosComplemento33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Complements are requested for the operation as a whole. ConsultaDatoComplemento33 is the
        ' one-invoice variant and differs only by @Consecutivo and the singular procedure name.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosComplemento33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        ' The complement lookups never send Consecutivo in this method, so every invoice of the
        ' operation is in scope for the procedure.
        AbrirConexion(CnGeneral)
        ConsultaDatosComplemento33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the complement of one invoice.
    ''' </summary>
    Public Function ConsultaDatoComplemento33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The four-key form matches the key that GrabarDatosComplementoTFD33 uses to store stamp
        ' data, so stamp data written there can be requested per invoice here.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatoComplemento33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ConsultaDatoComplemento33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the addenda of the whole operation.
    ''' </summary>
    Public Function ConsultaDatosAdendas33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Whole-operation addenda request, with no Consecutivo; compare ConsultaDatoAdendas33 just
        ' below.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatosAdendas33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(CnGeneral)
        ConsultaDatosAdendas33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads the addenda of one invoice.
    ''' </summary>
    Public Function ConsultaDatoAdendas33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Addenda of one invoice. They are written by GrabarDatosAdenda33 and
        ' RegrabarDatosAdenda33 under the same four keys.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatoAdendas33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ConsultaDatoAdendas33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads the stored XML of one invoice.
    ''' </summary>
    Public Function ConsultaDatoXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The XML requested here is stored by GrabarDatosXML33 and RegrabarDatosXML33, which send
        ' it through an Image parameter, and by TSGrabarFactura33, which lets AddWithValue pick
        ' the type from the value.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_ConsultaDatoXML33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnGeneral)
        ' The reader is handed back unread; the caller takes the XML from it and then closes it.
        ConsultaDatoXML33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Creates the payment voucher for one installment, identified by Credito and NumeroDeAbono.
    ''' Whatever the procedure selects comes back through the reader.
    ''' </summary>
    Public Function GrabarDatosComprobante33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' From here on, the PPD methods key by Credito and NumeroDeAbono instead of the four
        ' invoice keys. The two key families never mix within one method.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosComprobante33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        ' Both keys are Int. For example, Credito 120 with NumeroDeAbono 3 names one installment,
        ' and every other PPD method for that installment has to repeat exactly this pair.
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        AbrirConexion(CnGeneral)
        ' Even though this call writes, it returns an open reader. The caller must close it, even
        ' when the procedure selects no rows, or the connection stays open.
        GrabarDatosComprobante33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one concept of the payment voucher at position Secuencia.
    ''' </summary>
    Public Function GrabarDatosConcepto33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal ClaveProdServ As Object, ByVal NoIdentificacion As Object, ByVal Cantidad As Decimal, ByVal ClaveUnidad As Object, ByVal Unidad As Object, ByVal Descripcion As Object, ByVal ValorUnitario As Decimal,
                                                ByVal Importe As Decimal,
                                                ByVal Descuento As Decimal,
                                                ByVal CuentaPredial As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosConcepto33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Secuencia is the position under the installment. Two concepts of the same installment
        ' differ only in this value, so callers have to pass distinct numbers.
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' SqlParameter cuts input strings that are longer than Size. A ClaveProdServ past 8
        ' characters therefore arrives shortened instead of raising an error, and the same holds
        ' for every sized text parameter in this class.
        CmGeneral.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        ' The flag given to ValidaNulosCampoA differs per field: False for ClaveProdServ and
        ' CuentaPredial, True for the other text values of this method. Copying a line to add a
        ' field has to carry the intended flag, because the helper's handling of each flag is
        ' defined outside this class.
        CmGeneral.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' Decimal arguments are sent as SQL float, an 8-byte double. For example, 0.1 arrives as
        ' the nearest double, not as an exact decimal.
        CmGeneral.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        ' ClaveUnidad is cut at 5 characters, so a unit key of up to five characters arrives
        ' whole.
        CmGeneral.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        CmGeneral.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' Concept descriptions stop at 1000 characters here and in RegrabarDatosConceptos33, while
        ' part descriptions allow 4000.
        CmGeneral.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        CmGeneral.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        ' Importe is taken as given. The method does not derive it from Cantidad and
        ' ValorUnitario, so with Cantidad 3 and ValorUnitario 12.50 it is the caller that must
        ' supply 37.50.
        CmGeneral.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        CmGeneral.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' CuentaPredial is cut at 150 here but at 256 in RegrabarDatosConceptos33. A 200-character
        ' value is therefore shortened on this write, but would survive whole through that
        ' rewrite.
        CmGeneral.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, False)
        AbrirConexion(CnGeneral)
        GrabarDatosConcepto33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one related CFDI, its UUID and relation type, for the payment voucher. No return type
    ''' is declared, so the reader comes back as Object and callers need a cast or late binding.
    ''' </summary>
    Public Function GrabarUUIDRelacionados33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal TipoDeRelacion As String, ByVal UUID As String)
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarUUIDRelacionados33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Credito, NumeroDeAbono and Secuencia are the only identifying values sent with each
        ' related UUID, so two relations of one installment can be told apart only by Secuencia.
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The relation type is a 2-character code; anything longer is cut to 2.
        CmGeneral.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        ' 50 characters leaves room for a 36-character hyphenated UUID, which is 32 hex digits
        ' plus 4 hyphens.
        CmGeneral.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)

        AbrirConexion(CnGeneral)
        ' The caller receives this reader as Object. Closing it still closes the connection,
        ' because the CloseConnection behaviour travels with the reader, not with its declared
        ' type.
        GrabarUUIDRelacionados33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the stamp data (TFD) of one invoice, keyed by the operation key and Consecutivo.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String, ByVal UUID As String,
                                                ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String,
                                                ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Stamp data is written here under the four invoice keys. RegrabarDatosComplementoTFD33PPD
        ' sends the same fields under Credito and NumeroDeAbono, so the two methods target the two
        ' key families.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosComplementoTFD33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Version passes through ValidaNulosCampoA with False and is cut at 5 characters.
        CmGeneral.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        ' 36 is exactly a hyphenated UUID: 32 hex digits plus 4 hyphens.
        CmGeneral.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' 19 is exactly "yyyy-MM-ddTHH:mm:ss": 10 for the date, 1 for the 'T' and 8 for the time.
        CmGeneral.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        ' 13 characters covers the longest RFC.
        CmGeneral.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        ' Leyenda is cut at 1000 characters; the seals and original string below have no such
        ' limit.
        CmGeneral.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' No size is given, so ADO.NET takes it from the value, and long seals or original strings
        ' are not cut.
        CmGeneral.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        ' The SAT certificate number has a 50-character cap, unlike the unsized seal parameters
        ' around it.
        CmGeneral.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        CmGeneral.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' Unlike the text fields, CodigoQR bypasses ValidaNulosCampoA. A byte array is sent as
        ' binary, Nothing leaves the parameter unsent, and DBNull.Value stores NULL.
        CmGeneral.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        ' CadenaOriginal is unsized, like the two seals, so its full length reaches the procedure.
        CmGeneral.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(CnGeneral)
        ' Whatever the procedure selects after storing comes back on the reader, which the caller
        ' has to close.
        GrabarDatosComplementoTFD33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one document settled by a payment, linked to the customer, the payment number and the
    ''' installment.
    ''' </summary>
    Public Function GrabarDatosDoctoRelacionado33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer, ByVal NumeroDePago As Integer, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal IdDocumento As Object, ByVal Serie As Object, ByVal Folio As Object, ByVal MonedaDR As Object, ByVal TipoCambioDR As Decimal, ByVal MetodoDePagoDR As Object, ByVal ImpSaldAnt As Decimal, ByVal ImpPagado As Decimal, ByVal ImpSaldoInsoluto As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosDoctoRelacionado33PPD")
        ' This is the only PPD method keyed by Cliente and NumeroDePago in addition to the
        ' installment pair. Those two values tie the document to the payment written by
        ' GrabarDatosComplementoPago33PPD, which is keyed by Cliente.
        CmGeneral.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        CmGeneral.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' NChar is fixed length, so an id shorter than 36 is padded with spaces on the SQL side.
        CmGeneral.Parameters.Add("@IdDocumento", SqlDbType.NChar, 36).Value = oProcGenerales.ValidaNulosCampoA(IdDocumento, True)
        ' Serie is cut at 25 characters, the same cap as in ConsultaDatosComprobante33FS and
        ' RegrabarDatosComprobante33PPD.
        CmGeneral.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        ' Folio travels here as text of up to 50 characters. ConsultaDatosComprobante33FS sends it
        ' as Int and RegrabarDatosComprobante33PPD as BigInt, so a folio containing letters fits
        ' only this parameter.
        CmGeneral.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Folio, True)
        ' Three characters is the length of an ISO 4217 currency code; the same holds for @MonedaP
        ' below.
        CmGeneral.Parameters.Add("@MonedaDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MonedaDR, True)
        ' TipoCambioDR goes to @TipoDeCambioDR.
        CmGeneral.Parameters.Add("@TipoDeCambioDR", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TipoCambioDR, True)
        ' MetodoDePagoDR is cut at 3 characters, so a three-letter code such as PPD fits exactly.
        CmGeneral.Parameters.Add("@MetodoDePagoDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePagoDR, True)
        ' The names differ from the procedure's: ImpSaldAnt feeds @SaldoAnterior, ImpPagado feeds
        ' @ImporteDeAbono and ImpSaldoInsoluto feeds @SaldoInsoluto. In a consistent document the
        ' balance left equals previous balance minus payment, e.g. 1,000.00 − 250.00 = 750.00.
        ' Nothing here checks that.
        CmGeneral.Parameters.Add("@SaldoAnterior", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldAnt, True)
        CmGeneral.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpPagado, True)
        ' All three balances go through ValidaNulosCampoN with True, while the concept amounts
        ' elsewhere in the class use False.
        CmGeneral.Parameters.Add("@SaldoInsoluto", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldoInsoluto, True)
        AbrirConexion(CnGeneral)
        GrabarDatosDoctoRelacionado33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosInformacionAduanera33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal IANumeroDePedimento As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosIAXConcepto33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Only the number is stored; this method sends no date or customs-office value, unlike the
        ' invoice-side customs writers.
        CmGeneral.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)
        AbrirConexion(CnGeneral)
        GrabarDatosInformacionAduanera33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one part of a payment-voucher concept at position Secuencia.
    ''' </summary>
    Public Function GrabarDatosParte33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal PCantidad As Decimal, ByVal PClaveProdServ As Object, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal,
                                                ByVal PImporte As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Parts of an installment's concept use the same three keys as concepts, Credito,
        ' NumeroDeAbono and Secuencia, so Secuencia alone separates parts of one installment.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosParte33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' ClaveProdServ is cut at 8 characters and passes ValidaNulosCampoA with False, matching
        ' the concept writer.
        CmGeneral.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        CmGeneral.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' PCantidad is a Decimal, so it is never Nothing; a zero quantity reaches the procedure as
        ' 0.
        CmGeneral.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        CmGeneral.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        ' Part descriptions are cut at 4000 characters, four times the 1000 allowed for concepts.
        CmGeneral.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        CmGeneral.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        ' PImporte is stored as given and is not checked against PCantidad and PValorUnitario.
        CmGeneral.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(CnGeneral)
        GrabarDatosParte33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Stores the payment complement of a customer's payment: date, form of payment, currency,
    ''' amount and the bank data of both accounts.
    ''' </summary>
    Public Function GrabarDatosComplementoPago33PPD(ByVal BdD As String,
                                                    ByVal Srvr As String,
                                                    ByVal Cliente As Integer,
                                                    ByVal FechaPago As Object,
                                                    ByVal FormaDePagoP As Object,
                                                    ByVal Moneda As Object,
                                                    ByVal TipoCambioP As Decimal,
                                                    ByVal Monto As Decimal,
                                                    ByVal NumOperacion As Object,
                                                    ByVal RfcEmisorCtaOrd As Object,
                                                    ByVal Institucion As Object, ByVal CtaOrdenante As Object, ByVal RfcEmisorCtaBen As Object, ByVal CtaBeneficiario As Object, ByVal TipoCadPago As Object, ByVal CertPago As Object, ByVal CadPago As Object, ByVal SelloPago As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosComplementoPago33PPD")
        ' Only Cliente identifies the payment in this method; no Credito or NumeroDeAbono is sent.
        ' The settled documents are stored separately by GrabarDatosDoctoRelacionado33PPD with
        ' Cliente and NumeroDePago.
        CmGeneral.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' FechaPago is expected in the "yyyy-MM-ddTHH:mm:ss" form. Characters 1 to 10 give the
        ' date and characters 12 to 19 give the time, which skips the 'T' at position 11. Mid
        ' returns a shorter or empty string when the input is shorter, so a date-only value yields
        ' an empty @HoraDelPago. Trim is called late-bound on FechaPago, so a Nothing value fails
        ' on this line.
        CmGeneral.Parameters.Add("@FechaDelPago", SqlDbType.NChar, 10).Value = Mid(FechaPago.trim, 1, 10)
        ' @HoraDelPago is NChar(8), and a "HH:mm:ss" time is exactly 8 characters. The empty
        ' result from a date-only FechaPago reaches SQL as a fixed-length value padded with
        ' spaces.
        CmGeneral.Parameters.Add("@HoraDelPago", SqlDbType.NChar, 8).Value = Mid(FechaPago.trim, 12, 8)
        ' FormaDePagoP, TipoCambioP and Monto are assigned without the ValidaNulos helpers. A
        ' Nothing FormaDePagoP leaves the parameter without a value, which ADO.NET does not send.
        CmGeneral.Parameters.Add("@FormaDePagop", SqlDbType.NChar, 2).Value = FormaDePagoP
        CmGeneral.Parameters.Add("@MonedaP", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        ' TipoCambioP and Monto are Decimal arguments, so they can never be Nothing. A zero rate
        ' or amount is sent as 0, not as NULL.
        CmGeneral.Parameters.Add("@TipoDeCambioP", SqlDbType.Float).Value = TipoCambioP
        CmGeneral.Parameters.Add("@Monto", SqlDbType.Float).Value = Monto
        ' NumOperacion is stored under the name @Documento.
        CmGeneral.Parameters.Add("@Documento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumOperacion, True)
        ' RFC parameters in this method allow 15 characters, while the issuer and receiver
        ' rewrites allow 13.
        CmGeneral.Parameters.Add("@RfcEmisorCuentaOrdenante", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        ' Institucion is NChar(3), so a shorter value is padded with spaces to three characters on
        ' the SQL side.
        CmGeneral.Parameters.Add("@Institucion", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Institucion, True)
        ' This is always an empty string; no argument feeds it.
        CmGeneral.Parameters.Add("@NomBancoOrdExt", SqlDbType.NChar, 3).Value = ""
        CmGeneral.Parameters.Add("@CtaOrdenante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaOrdenante, True)
        ' Unlike @RfcEmisorCuentaOrdenante above, this RFC is NChar, so a 12-character RFC is
        ' padded to 15.
        CmGeneral.Parameters.Add("@RfcEmisorCtaBen", SqlDbType.NChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaBen, True)
        CmGeneral.Parameters.Add("@CtaBeneficiario", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaBeneficiario, True)
        ' TipoCadenaPago is fixed-length NChar(10); shorter values are space-padded.
        CmGeneral.Parameters.Add("@TipoCadenaPago", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadPago, True)
        CmGeneral.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        ' CertPago and CadPago are each cut at 1000 characters.
        CmGeneral.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        ' The payment seal is cut at 1000 characters by Size.
        CmGeneral.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, False)
        AbrirConexion(CnGeneral)
        ' The reader holds whatever the procedure selects after storing the payment, and closing
        ' it releases the connection.
        GrabarDatosComplementoPago33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosIAPorParte33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal PIANumeroDePedimento As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosIAXParte33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The pedimento number is cut at 50 characters and passes ValidaNulosCampoA with True.
        CmGeneral.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)
        AbrirConexion(CnGeneral)
        GrabarDatosIAPorParte33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one tax row of a payment-voucher concept.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer, ByVal Base As Decimal, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal TipoFactor As Object, ByVal tasa As Decimal, ByVal importe As Decimal, ByVal ClaveImpuesto As Object, ByVal Porcentaje As Integer) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Tax rows of an installment use the same three keys; SecuenciaRT is not sent here, so one
        ' tax row per Secuencia is what this call can address.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosImpuestosRT33PPD")

        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Base, tasa and importe are three independent arguments; this method computes none of
        ' them from the others.
        CmGeneral.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' Passed without ValidaNulosCampoA; only the first character fits the Size of 1.
        CmGeneral.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        CmGeneral.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        ' TipoFactor is cut at 10 characters.
        CmGeneral.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoFactor, True)
        CmGeneral.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe uses ValidaNulosCampoN with False here, while the invoice tax rewrite passes
        ' True for the same field.
        CmGeneral.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        ' Passed as given; anything past 3 characters is cut.
        CmGeneral.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        ' Porcentaje is an Integer, so only whole numbers can be sent.
        CmGeneral.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)
        AbrirConexion(CnGeneral)
        GrabarDatosImpuestosRT33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Stores the addenda of one invoice; text past 4000 characters is cut.
    ''' </summary>
    Public Function GrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosAdenda33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' TSGrabarFactura33 writes addenda through this same procedure with AddWithValue, which
        ' sizes the parameter to the value and so does not apply this 4000-character cut.
        CmGeneral.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(CnGeneral)
        GrabarDatosAdenda33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the XML of one invoice as Image, so XML has to be a byte array.
    ''' </summary>
    Public Function GrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarDatosXML33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' XML is sent as given. Forcing Image here means a String argument is converted at
        ' execution, while TSGrabarFactura33's AddWithValue would send a String as nvarchar.
        CmGeneral.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(CnGeneral)
        GrabarDatosXML33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the PDF, the XML and the cancellation XML of a payment voucher, each with its file
    ''' name.
    ''' </summary>
    Public Function GrabarPDFyXML33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer,
                                    ByVal NombrePDF As String, ByVal FacturaPDF As Byte(),
                                    ByVal NombreXML As String, ByVal FacturaXML As Byte(),
                                    ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte()) As Boolean

        ' The method starts pessimistic: resultado stays False unless the procedure's first row
        ' reports success.
        Dim resultado As Boolean = False

        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_GrabarFacturaPDF_XML_XMLC_PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        ' The installment pair is the only key; all three files are stored against it in one
        ' procedure call.
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' File names are cut at 255 characters.
        CmGeneral.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf turns a missing file into DBNull.Value so the column receives SQL NULL. A parameter
        ' whose Value is Nothing is not sent at all, so the procedure's default or its
        ' missing-parameter error would apply instead. Both IIf branches are evaluated, which
        ' costs nothing here because both are plain values.
        CmGeneral.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        ' The XML name and file follow the same pattern as the PDF: name cut at 255 characters,
        ' file NULL when Nothing.
        CmGeneral.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        CmGeneral.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        CmGeneral.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        ' The cancellation XML is optional in the same way; passing Nothing stores NULL rather
        ' than omitting the parameter.
        CmGeneral.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)
        AbrirConexion(CnGeneral)
        ' Unlike the other PPD writers, the reader stays inside this method, so the method itself
        ' has to close it.
        Dim rsResultado As SqlClient.SqlDataReader = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
        ' Only the first row is read. True requires a column named Resultado whose value equals
        ' "OK"; any other value, or no row at all, leaves False.
        If rsResultado.Read() Then resultado = (rsResultado("Resultado") = "OK")
        ' Closing the reader also closes the connection because of CloseConnection. Without this
        ' line the connection would stay open after the method returns, since no caller ever sees
        ' this reader.
        rsResultado.Close()

        Return resultado


    End Function






    ''' <summary>
    ''' Writes a full invoice in one pass: the header first, then one concept, one customs entry,
    ''' one part, one customs entry of that part, one tax row, the addenda and the XML. All of it
    ''' runs on one connection, and every later call repeats the header key written by the first.
    ''' </summary>
    Public Function TSGrabarFactura33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeFactura As String,
                                   ByVal cSecuencia As Integer,
                                   ByVal cCantidad As Decimal,
                                   ByVal cUnidad As Object,
                                   ByVal cNoIdentificacion As Object,
                                   ByVal cDescripcion As Object,
                                   ByVal cValorUnitario As Decimal,
                                   ByVal cImporte As Decimal,
                                   ByVal cCuentaPredial As Object,
                                   ByVal SecuenciaIA As Integer,
                                   ByVal IANumero As Object,
                                   ByVal IAFecha As Object,
                                   ByVal IAAduana As Object,
                                   ByVal IAValorUnitario As Decimal,
                                   ByVal IAImporte As Decimal,
                                   ByVal IACuentaPredial As Object,
                                   ByVal IAIR_Importe As Decimal,
                                   ByVal IAIT_Importe As Decimal, ByVal SecuenciaP As Integer,
                                                ByVal PCantidad As Decimal,
                                                ByVal PUnidad As Object,
                                                ByVal PNoIdentificacion As Object,
                                                ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal,
                                                ByVal PImporte As Decimal,
                                                ByVal SecuenciaPIA As Integer,
                                   ByVal PIASecuenciaIA As Integer,
                                   ByVal PIANumero As Object,
                                   ByVal PIAFecha As Object,
                                   ByVal PIAAduana As Object,
                                   ByVal PIAValorUnitario As Decimal,
                                   ByVal PIAImporte As Decimal,
                                   ByVal PIACuentaPredial As Object,
                                   ByVal PIAIR_Importe As Decimal,
                                   ByVal PIAIT_Importe As Decimal, ByVal SecuenciaI As Integer,
                                               ByVal iSecuenciaRT As Integer,
                                               ByVal iTipoDeImpuesto As String,
                                               ByVal iImpuesto As Object,
                                               ByVal iTasa As Decimal,
                                               ByVal iImporte As Decimal,
                                               ByVal Adenda As Object, ByVal XML As Object) As DataSet
        Dim resultado As DataSet = Nothing


        ' CnGeneral is prepared only to supply its connection string. All the work runs on
        ' cnTransaccionalGF, which the Using block disposes.
        Dim CnGeneral As New SqlClient.SqlConnection
        Dim trsGrabarFactura As SqlClient.SqlTransaction

        BaseDeDatos = BdD
        Server = Srvr

        ' PrepararConexion here only builds the connection whose ConnectionString is copied below;
        ' CnGeneral itself is never opened.
        PrepararConexion(CnGeneral)

        'Creamos la conexion transaccional
        Using cnTransaccionalGF As New SqlClient.SqlConnection(CnGeneral.ConnectionString)

            ' The connection has to be open before BeginTransaction, which throws on a closed
            ' connection.
            AbrirConexion(cnTransaccionalGF)
            ' From here on, every command must carry trsGrabarFactura. All eight writes share this
            ' one transaction and stand or fall together.
            trsGrabarFactura = cnTransaccionalGF.BeginTransaction

            Try
                Dim CmGeneral As New SqlClient.SqlCommand

                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosComprobante33")
                ' AddWithValue infers the SQL type from the .NET value: Integer becomes Int, Long
                ' becomes BigInt, Decimal becomes decimal and String becomes nvarchar sized to the
                ' value. So none of the fixed Size limits used by the typed methods apply in this
                ' method.
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CmGeneral.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                ' This assignment is required: SqlClient refuses to run a command on a connection
                ' with a pending local transaction unless the command carries that transaction.
                ' Each of the eight commands repeats it.
                CmGeneral.Transaction = trsGrabarFactura
                ' ExecuteNonQuery discards any rows the procedure selects. Only errors matter
                ' here, and any error jumps to Catch before the next procedure runs.
                CmGeneral.ExecuteNonQuery()
                ' Each command is disposed before the next one is built; only the variable is
                ' reused.
                CmGeneral.Dispose()

                CmGeneral = New SqlClient.SqlCommand

                ' The order is kept on purpose: the header goes first, then the rows that carry
                ' its key. A child step moved above the header would run before the header row of
                ' this transaction exists.
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosConceptos33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' cSecuencia is the concept's position. Unlike RegrabarDatosConceptos33, which
                ' sends no Secuencia, this write sends it.
                CmGeneral.Parameters.AddWithValue("@Secuencia", cSecuencia)
                ' AddWithValue receives what ValidaNulosCampoN returns, so the SQL type follows
                ' that return value rather than the Decimal argument.
                CmGeneral.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                CmGeneral.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                CmGeneral.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                CmGeneral.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                CmGeneral.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                CmGeneral.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                CmGeneral.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()

                CmGeneral = New SqlClient.SqlCommand
                ' The customs step sends only number, date and office. The IA amount arguments of
                ' this method are not sent by any step shown here.
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosInformacionAduanera33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaIA numbers this customs entry; the same number addresses it later in
                ' ConsultaDatosInformacionAduanera33XACOSS and RegrabarDatosInformacionAduanera33.
                CmGeneral.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                CmGeneral.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                CmGeneral.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                CmGeneral.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()


                CmGeneral = New SqlClient.SqlCommand
                ' One part per call: SecuenciaP picks its position under the invoice, and the
                ' values go through the same helpers as in RegrabarDatosParte33.
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosParte33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The part is written under SecuenciaP, while its customs entry below uses
                ' SecuenciaPIA for @SecuenciaP. Passing the same number in both lets the entry
                ' belong to the part just written.
                CmGeneral.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                CmGeneral.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                CmGeneral.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                CmGeneral.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                CmGeneral.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                CmGeneral.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                CmGeneral.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()


                CmGeneral = New SqlClient.SqlCommand

                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosPInformacionAduanera33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaPIA feeds @SecuenciaP and PIASecuenciaIA feeds @SecuenciaIA.
                CmGeneral.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                ' PIASecuenciaIA numbers the entry within the part, separately from SecuenciaIA of
                ' the concept-level customs step above.
                CmGeneral.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                CmGeneral.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                CmGeneral.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                CmGeneral.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()


                CmGeneral = New SqlClient.SqlCommand
                ' The tax step sends both Secuencia and SecuenciaRT, the same pair that
                ' RegrabarDatosImpuestosRT33 uses to find the row again.
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosImpuestosRT33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                CmGeneral.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                CmGeneral.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                ' iTipoDeImpuesto goes in as given, with no size limit. A Nothing string makes the
                ' parameter value Nothing, which is not sent.
                CmGeneral.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                CmGeneral.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                CmGeneral.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                ' importe passes True to ValidaNulosCampoN while tasa passes False, the same
                ' pairing as in RegrabarDatosImpuestosRT33.
                CmGeneral.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()

                CmGeneral = New SqlClient.SqlCommand
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosAdenda33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' AddWithValue sizes the addenda to its value, so the 4000-character cut of
                ' GrabarDatosAdenda33 does not apply here.
                CmGeneral.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()

                CmGeneral = New SqlClient.SqlCommand
                PrepararComandoPA(cnTransaccionalGF, CmGeneral, "sp_GrabarDatosXML33")
                CmGeneral.Parameters.AddWithValue("@Almacen", Almacen)
                CmGeneral.Parameters.AddWithValue("@Caja", Caja)
                CmGeneral.Parameters.AddWithValue("@Operacion", Operacion)
                CmGeneral.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' XML goes in untouched. AddWithValue sends a byte array as varbinary and a String
                ' as nvarchar, and a Nothing value leaves @XML unsent.
                CmGeneral.Parameters.AddWithValue("@XML", XML)
                CmGeneral.Transaction = trsGrabarFactura
                CmGeneral.ExecuteNonQuery()
                CmGeneral.Dispose()
                ' Commit is reached only after all eight procedures succeed; until then, none of
                ' this call's writes is permanent.
                trsGrabarFactura.Commit()
            Catch ex As Exception
                Dim srr = ex
                ' Rollback undoes every write made so far on this transaction. For example, if the
                ' tax step fails, the five earlier steps (header, concept, customs, part and part
                ' customs) are undone too.
                trsGrabarFactura.Rollback()
                ' Throw with no argument rethrows the same exception with its original stack, so
                ' the caller sees the SqlException that the failing procedure raised.
                Throw
            End Try

        End Using

        Return resultado

    End Function

    ''' <summary>
    ''' Rewrites the header fields of the payment voucher for one installment.
    ''' </summary>
    Public Function RegrabarDatosComprobante33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Version As Object, ByVal Serie As Object, ByVal Folio As Object,
                                            ByVal Fecha As Object, ByVal Sello As Object, ByVal FormaDePago As Object, ByVal NoCertificado As Object, ByVal Certificado As Object, ByVal CondicionesDePago As Object,
                                                ByVal Subtotal As Decimal, ByVal Descuento As Decimal, ByVal TipoCambio As Object, ByVal Moneda As Object, ByVal Total As Decimal, ByVal ImporteEnLetra As Object,
                                            ByVal TipoDeComprobante As Object, ByVal MetodoDePago As Object, ByVal LugarExpedicion As Object, ByVal Confirmacion As Object, ByVal TotalDeImpuestosRetenidos As Decimal, ByVal TotalDeImpuestosTrasladados As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' The header rewrite is keyed by the installment pair, like the other PPD rewrites below.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosComprobante33PPD")

        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Version passes ValidaNulosCampoA with True here, whereas the stamp writers pass False
        ' for their @version.
        CmGeneral.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        CmGeneral.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        ' BigInt holds folios up to 9,223,372,036,854,775,807.
        CmGeneral.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(Folio, False)
        ' Fecha is cut at 19 characters, exactly "yyyy-MM-ddTHH:mm:ss"; any fractional seconds
        ' would be dropped.
        CmGeneral.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
        ' Seal and certificate are each cut at 4000 characters.
        CmGeneral.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Sello, True)
        CmGeneral.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        ' The certificate number is cut at 20 characters, while the SAT certificate number in the
        ' stamp methods allows 50.
        CmGeneral.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NoCertificado, True)
        CmGeneral.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        CmGeneral.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(CondicionesDePago, True)
        CmGeneral.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Subtotal, False)
        ' Subtotal, descuento, total and the two tax totals are sent as separate values, and this
        ' method checks no relation between them.
        CmGeneral.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' The exchange rate is stored as text of up to 10 characters, not as float.
        CmGeneral.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        ' Moneda allows 50 characters here, while the payment and related-document methods cut
        ' currency codes at 3.
        CmGeneral.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        CmGeneral.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Total, False)
        CmGeneral.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        CmGeneral.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TipoDeComprobante, True)
        CmGeneral.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePago, True)
        CmGeneral.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(LugarExpedicion, True)
        ' Confirmacion is cut at 5 characters.
        CmGeneral.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        CmGeneral.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        ' Both tax totals are Decimal, so they arrive as numbers; zero totals are sent as 0, not
        ' NULL.
        CmGeneral.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)
        AbrirConexion(CnGeneral)
        RegrabarDatosComprobante33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the issuer data of the payment voucher.
    ''' </summary>
    Public Function RegrabarDatosEmisor33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Numero As Integer, ByVal rfc As Object, ByVal nombre As Object, ByVal RegimenFiscal As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosEmisor33PPD")

        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Numero is an Integer passed through ValidaNulosCampoN with True before going out as Int.
        CmGeneral.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        ' Issuer and receiver RFCs are cut at 13 characters. NVarChar does not pad, so a
        ' 12-character RFC arrives as 12.
        CmGeneral.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        CmGeneral.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' CStr turns a numeric regime into text before validation, e.g. an Integer 3 becomes "3",
        ' which fits the 3 characters. CStr of DBNull.Value throws InvalidCastException.
        CmGeneral.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(CStr(RegimenFiscal), True)

        AbrirConexion(CnGeneral)
        RegrabarDatosEmisor33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the receiver data of the payment voucher.
    ''' </summary>
    Public Function RegrabarDatosReceptor33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Numero As Integer,
                                               ByVal Rfc As Object, ByVal Nombre As Object, ByVal ResidenciaFiscal As Object, ByVal NumRegIdTrib As Object, ByVal UsoCFDI As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosReceptor33PPD")

        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' Same shape as the issuer rewrite: the number goes through ValidaNulosCampoN with True
        ' and the RFC is cut at 13.
        CmGeneral.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        CmGeneral.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(Rfc, True)
        CmGeneral.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        ' ResidenciaFiscal is stored in @Receptor_pais.
        CmGeneral.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)
        ' NumRegIdTrib is cut at 40 characters.
        CmGeneral.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        ' UsoCFDI is cut at 3 characters.
        CmGeneral.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)

        AbrirConexion(CnGeneral)
        RegrabarDatosReceptor33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the withheld and transferred tax totals of one invoice.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal totalImpuestosRetenidos As Decimal, ByVal totalImpuestosTrasladados As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' This is an invoice-keyed rewrite; the payment-voucher header carries its own tax totals
        ' through RegrabarDatosComprobante33PPD.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosTotalImpuestos33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        CmGeneral.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        ' Both totals go through ValidaNulosCampoN with False and are sent as float.
        CmGeneral.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)
        AbrirConexion(CnGeneral)
        RegrabarDatosTotalImpuestos33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the stamp data of a payment voucher, keyed by Credito and NumeroDeAbono.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFD33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Version As String, ByVal UUID As String,
                                                ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String,
                                                ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        ' Same field limits as GrabarDatosComplementoTFD33, with UUID 36, FechaTimbrado 19 and RFC
        ' 13, but addressed by Credito and NumeroDeAbono instead of the invoice key.
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosComplementoTFD33PPD")
        CmGeneral.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmGeneral.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        CmGeneral.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        CmGeneral.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        CmGeneral.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        CmGeneral.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        CmGeneral.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' Both seals and the original string are unsized, so they reach the procedure at full
        ' length.
        CmGeneral.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        CmGeneral.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        CmGeneral.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR is untyped here and sent as Image, so it has to be a byte array.
        CmGeneral.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        CmGeneral.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(CnGeneral)
        RegrabarDatosComplementoTFD33PPD = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the concept of one invoice, including the withheld (IR) and transferred (IT)
    ''' amounts.
    ''' </summary>
    Public Function RegrabarDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal cantidad As Decimal, ByVal unidad As Object, ByVal noIdentificacion As Object, ByVal descripcion As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosConceptos33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' No concept Secuencia is sent, so the rewrite is addressed only by the four invoice keys,
        ' unlike the concept write in TSGrabarFactura33.
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        CmGeneral.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        CmGeneral.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        CmGeneral.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' The description is cut at 1000 characters here.
        CmGeneral.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        CmGeneral.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        CmGeneral.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial is cut at 256 here and passes ValidaNulosCampoA with True; the concept
        ' write in TSGrabarFactura33 passes False.
        CmGeneral.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        CmGeneral.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        ' IR_Importe and IT_Importe both go through ValidaNulosCampoN with False and are sent as
        ' float.
        CmGeneral.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)

        AbrirConexion(CnGeneral)
        RegrabarDatosConceptos33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the customs entry SecuenciaIA of one invoice: number, date and customs office.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosInformacionAduanera33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The entry is found by the four invoice keys plus SecuenciaIA, the same six values that
        ' ConsultaDatosInformacionAduanera33XACOSS uses.
        CmGeneral.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        CmGeneral.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' 10 characters fits a "yyyy-MM-dd" date and nothing more.
        CmGeneral.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        ' Only number, date and customs office are sent to the procedure; the office is cut at 256
        ' characters.
        CmGeneral.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(CnGeneral)
        RegrabarDatosInformacionAduanera33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites part SecuenciaP of one invoice.
    ''' </summary>
    Public Function RegrabarDatosParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosParte33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' SecuenciaP selects the part, the same value that ConsultaDatoParte33 uses to read it.
        CmGeneral.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        CmGeneral.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        CmGeneral.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        CmGeneral.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' The part description is cut at 4000 characters, the same cap as in
        ' GrabarDatosParte33PPD.
        CmGeneral.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        CmGeneral.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        CmGeneral.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(CnGeneral)
        RegrabarDatosParte33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites customs entry SecuenciaIA of part SecuenciaP.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer,
                                                        ByVal IANumero As Object,
                                                        ByVal IAFecha As Object,
                                                        ByVal IAAduana As Object,
                                                       ByVal valorUnitario As Decimal,
                                                        ByVal Importe As Decimal,
                                                        ByVal cuentaPredial As Object,
                                                        ByVal IR_Importe As Decimal,
                                                        ByVal IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosPInformacionAduanera33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        CmGeneral.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        ' SecuenciaP and SecuenciaIA together pick the entry under the part, as in
        ' ConsultaDatoInformacionAduaneraP33.
        CmGeneral.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        CmGeneral.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        CmGeneral.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        ' Same limits as the concept-level customs rewrite: number 50, date 10 and office 256
        ' characters.
        CmGeneral.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(CnGeneral)
        RegrabarDatosPInformacionAduanera33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites tax row SecuenciaRT under concept Secuencia of one invoice.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal SecuenciaRT As Integer, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal tasa As Decimal, ByVal importe As Decimal) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosImpuestosRT33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        CmGeneral.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' SecuenciaRT narrows the row beneath Secuencia; both are needed to address one tax row.
        CmGeneral.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' A single character; anything longer is cut.
        CmGeneral.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        CmGeneral.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        CmGeneral.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe uses ValidaNulosCampoN with True while tasa uses False, the same pairing as the
        ' tax step in TSGrabarFactura33.
        CmGeneral.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(CnGeneral)
        RegrabarDatosImpuestosRT33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the addenda of one invoice; text past 4000 characters is cut.
    ''' </summary>
    Public Function RegrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosAdenda33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The rewrite applies the same 4000-character cap as GrabarDatosAdenda33.
        CmGeneral.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(CnGeneral)
        RegrabarDatosAdenda33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the stored XML of one invoice; XML has to be a byte array for the Image parameter.
    ''' </summary>
    Public Function RegrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlClient.SqlDataReader
        Dim CnGeneral As New SqlClient.SqlConnection, CmGeneral As New SqlClient.SqlCommand
        CnGeneral = Nothing : CmGeneral = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnGeneral)
        PrepararComandoPA(CnGeneral, CmGeneral, "sp_RegrabarDatosXML33")
        CmGeneral.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmGeneral.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        CmGeneral.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        CmGeneral.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' XML is sent as given without ValidaNulosCampoA. Nothing leaves @XML unsent, and
        ' DBNull.Value stores NULL.
        CmGeneral.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(CnGeneral)
        RegrabarDatosXML33 = CmGeneral.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
