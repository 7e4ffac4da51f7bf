#Region " Imports "
Imports System.Data.SqlClient
#End Region

''' <summary>
''' Declares no fields of its own. Every call builds a fresh connection and command, so an instance
''' keeps no state between calls apart from the BaseDeDatos and Server values that each method
''' overwrites.
''' </summary>
Public Class clsMantCFDI40G
    ''' <summary>
    ''' Reads the comprobante stored under the full operation key of Almacen, Caja, Operacion and
    ''' Consecutivo through sp_DatosComprobante40. The reader comes back positioned before its first
    ''' row, and its connection stays open until the caller closes or disposes it.
    ''' </summary>
    Public Function ConsultaDatosComprobante40ACOC(BDD As String, SRV As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        ' Both variables are reset to Nothing before they are handed to the preparation helpers,
        ' so the oCmd.Parameters calls below depend on PrepararComandoPA leaving a command in
        ' oCmd. If it did not, they would throw NullReferenceException. The same pattern repeats
        ' in every reader-returning method of the class.
        oConn = Nothing
        oCmd = Nothing

        ' BaseDeDatos and Server are written before PrepararConexion runs, and nothing here
        ' restores them afterwards. They therefore keep this database and server until the next
        ' method of the class overwrites them.
        BaseDeDatos = BDD
        Server = SRV
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_DatosComprobante40")
        ' Operacion is bound as BigInt, while Almacen, Caja and Consecutivo are bound as Int,
        ' matching the Int64 and Int32 arguments. Every method that uses the operation key keeps
        ' this same typing.
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(oConn)
        ' CommandBehavior.CloseConnection ties the connection to the reader: the connection closes
        ' when the caller closes or disposes the reader, and it stays open for as long as the
        ' reader is left open.
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Finds a comprobante by Folio and Serie instead of by the operation key, through
    ''' sp_DatosComprobante40FS.
    ''' </summary>
    Public Function ConsultaDatosComprobante40FS(BdD As String, Srvr As String, Folio As Long, Serie As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_DatosComprobante40FS")
        ' Folio arrives as a Long but is bound as Int, so it must fit in Int32. A folio above
        ' 2,147,483,647 cannot be converted, and the call fails before any row is looked up.
        oCmd.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        ' Serie is bound as NVarChar of 25, and a longer string is cut to its first 25 characters
        ' when sent. A 30-character serie would therefore be searched by its first 25 characters
        ' only.
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The queries come in wide and narrow pairs. This one sends only Almacen, Caja and Operacion,
    ''' and ConsultaDatosConcepto40 adds Consecutivo to narrow the same lookup by one more key. The
    ''' parts, taxes, complement and addenda queries below follow the same pattern.
    ''' </summary>
    Public Function ConsultaDatosConceptos40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosConceptos40ACO")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Narrows ConsultaDatosConceptos40 to a single Consecutivo, using
    ''' sp_ConsultaDatosConcepto40ACO with the four-key form of the operation key.
    ''' </summary>
    Public Function ConsultaDatosConcepto40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosConcepto40ACO")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The customs-data queries form a three-step chain that is keyed ever more tightly. XACO sends
    ''' the operation key, XACOS adds Consecutivo, and XACOSS also adds SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACO(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosInformacionAduanera40XACO")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Second step of the customs chain: it sends the key of ConsultaDatosInformacionAduanera40XACO
    ''' plus Consecutivo, which confines the lookup to one concept of the operation.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACOS(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosInformacionAduanera40XACOS")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Third and narrowest step of the chain. It sends five keys, from Almacen down to SecuenciaIA,
    ''' which picks one customs entry inside the chosen Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACOSS(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaIA As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosInformacionAduanera40XACOSS")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the parts of one concept, keyed by the operation plus Consecutivo.
    ''' ConsultaDatoConceptoParte40 narrows the same lookup to one part through SecuenciaP.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosConceptosParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Adds SecuenciaP to the parts query, so five keys are sent: Almacen, Caja, Operacion,
    ''' Consecutivo and SecuenciaP.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaP As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosConceptoParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the customs data attached to one part, keyed down to SecuenciaP.
    ''' ConsultaDatoInformacionAduaneraP40 adds SecuenciaIA as a sixth key to pick a single entry.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaP As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosInformacionAduaneraP40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The most specific lookup in the class, with six keys. Consecutivo picks the concept,
    ''' SecuenciaP the part inside it, and SecuenciaIA the customs entry inside that part.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaP As Int32, SecuenciaIA As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatoInformacionAduaneraP40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the tax rows of one Consecutivo through sp_ConsultaDatosImpuestosTR40.
    ''' ConsultaDatoImpuestosTR40 adds Secuencia to single out one of those rows.
    ''' </summary>
    Public Function ConsultaDatosImpuestosTR40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosImpuestosTR40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function ConsultaDatoImpuestosTR40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, Secuencia As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatoImpuestosTR40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the complement data stored for an operation. ConsultaDatoComplemento40 narrows the
    ''' same lookup to one Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComplemento40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosComplemento40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Four-key form of the complement query, sending Consecutivo on top of the operation key.
    ''' </summary>
    Public Function ConsultaDatoComplemento40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatoComplemento40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the addenda stored for an operation. ConsultaDatoAdendas40 narrows the lookup to one
    ''' Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosAdendas40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatosAdendas40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Four-key form of the addenda query. It takes the same key that GrabarDatosAdenda40 and
    ''' RegrabarDatosAdenda40 use when writing.
    ''' </summary>
    Public Function ConsultaDatoAdendas40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatoAdendas40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads the XML stored for one Consecutivo. It has no wide partner, and it takes the same four
    ''' keys as GrabarDatosXML40 and RegrabarDatosXML40.
    ''' </summary>
    Public Function ConsultaDatoXML40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsultaDatoXML40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Opens the Serie and Folio family by sending only those two values to
    ''' sp_GrabarDatosComprobante40G. Here Folio is an Integer bound as Int, while the later G
    ''' methods take Folio as an Object bound as NVarChar of 40. The same folio therefore travels as
    ''' a number here and as text there.
    ''' </summary>
    Public Function GrabarDatosComprobante40G(BdD As String, Srvr As String, Serie As String, Folio As Integer) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosComprobante40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one concept line under a Serie and Folio, numbered by Secuencia so that several lines
    ''' can belong to one folio. The four ACuentaTerceros values travel with the line and are cut to
    ''' their declared lengths: RFC 13, name 254, regime 3 and fiscal address 5 characters.
    ''' </summary>
    Public Function GrabarDatosConcepto40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Secuencia As Integer,
                                           ClaveProdServ As Object, NoIdentificacion As Object, Cantidad As Decimal,
                                           ClaveUnidad As Object, Unidad As Object, Descripcion As Object, ValorUnitario As Decimal,
                                           Importe As Decimal, Descuento As Decimal,
                                           CuentaPredial As Object, ObjetoImp As Object, RfcACuentaTerceros As Object, NombreACuentaTerceros As Object, RegimenFiscalACuentaTerceros As Object, DomicilioFiscalACuentaTerceros As Object) As SqlClient.SqlDataReader

        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosConcepto40G")
        ' Serie and Folio are bound as received, without the ValidaNulos helpers. A Nothing here
        ' leaves the parameter without a value, which SqlClient treats as not supplied rather than
        ' as SQL NULL.
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' ClaveProdServ passes False as the second argument of ValidaNulosCampoA, while
        ' NoIdentificacion, ClaveUnidad, Unidad and Descripcion pass True. The flag is chosen per
        ' field, so keep each field's value when copying or reordering these lines.
        oCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        oCmd.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' Cantidad, ValorUnitario, Importe and Descuento are Decimal, but they are bound as Float
        ' and so reach the server as double-precision numbers. A Decimal with more than about 15
        ' significant digits loses its last digits on the way.
        oCmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        oCmd.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        oCmd.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' Descripcion is sent as up to 1000 characters here and in RegrabarDatosConceptos40, and
        ' 4000 for parts.
        oCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        oCmd.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        oCmd.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' CuentaPredial is limited to 150 characters here, while RegrabarDatosConceptos40 allows
        ' 256 for the same field. A 200-character value survives the rewrite but would be cut to
        ' 150 by this method.
        oCmd.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, False)
        oCmd.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(ObjetoImp, False)
        oCmd.Parameters.Add("@RfcACuentaTerceros", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcACuentaTerceros, False)
        oCmd.Parameters.Add("@NombreACuentaTerceros", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(NombreACuentaTerceros, False)
        oCmd.Parameters.Add("@RegimenFiscalACuentaTerceros", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscalACuentaTerceros, False)
        oCmd.Parameters.Add("@DomicilioFiscalACuentaTerceros", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(DomicilioFiscalACuentaTerceros, False)

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Records one related UUID and its TipoDeRelacion for a Serie and Folio, numbered by Secuencia
    ''' so that several can be stored. The function declares no return type, so it returns Object,
    ''' and callers receive the SqlDataReader typed as Object.
    ''' </summary>
    Public Function GrabarUUIDRelacionados40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Secuencia As Integer, TipoDeRelacion As String, UUID As String)
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarUUIDRelacionados40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' TipoDeRelacion is cut to 2 characters and passes False to the helper, while UUID passes
        ' True and may be up to 50 characters long.
        oCmd.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the certification fields of a comprobante, keyed by the operation and Consecutivo.
    ''' RegrabarDatosComplementoTFD40G sends the same fields with the same sizes, keyed by Serie and
    ''' Folio instead.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32,
                                                 Version As String, UUID As String, FechaTimbrado As String, RfcProvCertif As String, Leyenda As String,
                                                 SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object, CodigoQR As Object, CadenaOriginal As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosComplementoTFD40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Every text field in this method passes False to ValidaNulosCampoA, unlike most writers
        ' in the class, which pass True for optional text.
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' FechaTimbrado is capped at 19 characters, the length of a value written as
        ' yyyy-MM-ddTHH:mm:ss. Fractional seconds or a zone suffix would be cut off when the value
        ' is sent.
        oCmd.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        oCmd.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        oCmd.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' selloCFD, selloSAT and CadenaOriginal have no declared size, so SqlClient sizes each
        ' parameter from the value it receives, and these long strings are not shortened.
        oCmd.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        oCmd.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        oCmd.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR bypasses the helpers and goes straight into an Image parameter, so it must
        ' already be a byte array or DBNull.Value. GrabarPDFyXML40G shows the explicit mapping
        ' from Nothing to DBNull.Value.
        oCmd.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        oCmd.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosDoctoRelacionado40PPD(BdD As String, Srvr As String, Cliente As Integer, NumeroDePago As Integer, Credito As Integer, NumeroDeAbono As Integer, IdDocumento As Object, Serie As Object, Folio As Object,
                                                              MonedaDR As Object, TipoCambioDR As Decimal, MetodoDePagoDR As Object,
                                                              ImpSaldAnt As Decimal, ImpPagado As Decimal, ImpSaldoInsoluto As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosDoctoRelacionado40PPD")
        oCmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        oCmd.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        oCmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        oCmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' IdDocumento is a fixed-length NChar of 36, which fits a UUID written as 32 hex digits in
        ' groups of 8-4-4-4-12 plus four hyphens. A shorter value is held padded with spaces to
        ' 36.
        oCmd.Parameters.Add("@IdDocumento", SqlDbType.NChar, 36).Value = oProcGenerales.ValidaNulosCampoA(IdDocumento, True)
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Folio, True)
        oCmd.Parameters.Add("@MonedaDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MonedaDR, True)
        ' Every optional field in this procedure passes True to its helper, including the amounts,
        ' whereas the concept writers pass False for their amounts.
        oCmd.Parameters.Add("@TipoDeCambioDR", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TipoCambioDR, True)
        oCmd.Parameters.Add("@MetodoDePagoDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePagoDR, True)
        oCmd.Parameters.Add("@SaldoAnterior", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldAnt, True)
        oCmd.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpPagado, True)
        oCmd.Parameters.Add("@SaldoInsoluto", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldoInsoluto, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosInformacionAduanera40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, IANumeroDePedimento As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosIAXConcepto40PPD")
        oCmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        oCmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one part of a payment concept, using the same Credito, NumeroDeAbono and Secuencia
    ''' key. It sends Unidad but no ClaveUnidad, and ClaveProdServ passes False to the helper while
    ''' the other text fields pass True.
    ''' </summary>
    Public Function GrabarDatosParte40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer,
                                          PCantidad As Decimal,
                                          PClaveProdServ As Object, PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosParte40PPD")
        oCmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        oCmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        oCmd.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        oCmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oCmd.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        oCmd.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function



    ''' <summary>
    ''' Writes the payment header for a Cliente. FechaPago is split into a date and a time,
    ''' FormaDePagoP, TipoCambioP and Monto are bound exactly as received, and the remaining text
    ''' passes through ValidaNulosCampoA before binding.
    ''' </summary>
    Public Function GrabarDatosComplementoPago40PPD(BdD As String, Srvr As String, Cliente As Integer, FechaPago As Object, FormaDePagoP As Object, Moneda As Object, TipoCambioP As Decimal, Monto As Decimal, NumOperacion As Object, RfcEmisorCtaOrd As Object, Institucion As Object, CtaOrdenante As Object, RfcEmisorCtaBen As Object, CtaBeneficiario As Object, TipoCadPago As Object, CertPago As Object, CadPago As Object, SelloPago As Object) As SqlClient.SqlDataReader

        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosComplementoPago40PPD")

        oCmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' FechaPago is trimmed through late binding, so at run time it must offer a Trim method,
        ' as a String does; a Nothing throws before the command runs. For a value such as
        ' yyyy-MM-ddTHH:mm:ss, characters 1 to 10 give the date, character 11 is skipped, and
        ' characters 12 to 19 give the time.
        oCmd.Parameters.Add("@FechaDelPago", SqlDbType.NChar, 10).Value = Mid(FechaPago.trim, 1, 10)
        ' Mid returns an empty string when its start lies past the end of the text. A date-only
        ' value of 10 characters therefore sends an @HoraDelPago made only of the blanks that
        ' NChar(8) padding adds.
        oCmd.Parameters.Add("@HoraDelPago", SqlDbType.NChar, 8).Value = Mid(FechaPago.trim, 12, 8)
        ' FormaDePagoP, TipoCambioP and Monto skip the helpers. A Nothing FormaDePagoP leaves
        ' @FormaDePagop unset, and the two Decimal amounts are sent as double-precision Float.
        oCmd.Parameters.Add("@FormaDePagop", SqlDbType.NChar, 2).Value = FormaDePagoP
        oCmd.Parameters.Add("@MonedaP", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        oCmd.Parameters.Add("@TipoDeCambioP", SqlDbType.Float).Value = TipoCambioP
        oCmd.Parameters.Add("@Monto", SqlDbType.Float).Value = Monto
        oCmd.Parameters.Add("@Documento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumOperacion, True)
        oCmd.Parameters.Add("@RfcEmisorCuentaOrdenante", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        oCmd.Parameters.Add("@Institucion", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Institucion, True)
        ' @NomBancoOrdExt is always sent as an empty string, because no argument of this method
        ' feeds it.
        oCmd.Parameters.Add("@NomBancoOrdExt", SqlDbType.NChar, 3).Value = ""
        oCmd.Parameters.Add("@CtaOrdenante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaOrdenante, True)
        ' RfcEmisorCtaBen is a fixed-length NChar of 15, while RfcEmisorCtaOrd is a variable
        ' NVarChar of 15. A 12-character RFC is therefore held padded to 15 in one parameter and
        ' at its own length in the other.
        oCmd.Parameters.Add("@RfcEmisorCtaBen", SqlDbType.NChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaBen, True)
        oCmd.Parameters.Add("@CtaBeneficiario", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaBeneficiario, True)
        oCmd.Parameters.Add("@TipoCadenaPago", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadPago, True)
        oCmd.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        oCmd.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        ' SelloPago passes False, while every other field routed through the helper in this method
        ' passes True. SelloPago, CertPago and CadPago are each cut to 1000 characters.
        oCmd.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    Public Function GrabarDatosIAPorParte40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, PIANumeroDePedimento As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosIAXParte40PPD")
        oCmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        oCmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one tax line of a Serie and Folio concept, identified by Secuencia. TipoDeImpuesto is
    ''' bound without a helper as NVarChar of 1, so a longer string is cut to its first character.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Secuencia As Integer, Base As Decimal,
                                               TipoDeImpuesto As String, impuesto As Object, TipoFactor As Object, tasa As Decimal, importe As Decimal, ClaveImpuesto As Object, Porcentaje As Integer) As SqlClient.SqlDataReader

        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosImpuestosRT40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Base, tasa and importe pass False to ValidaNulosCampoN and are sent as Float.
        ' RegrabarDatosImpuestosRT40 passes True for importe on the same kind of row.
        oCmd.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        oCmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oCmd.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oCmd.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoFactor, True)
        oCmd.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        oCmd.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(ClaveImpuesto, True)
        ' Porcentaje is an Integer that goes through the numeric helper and is bound as Int,
        ' unlike the other numbers in this row, which are Float.
        oCmd.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Saves the addenda text of one Consecutivo, up to 4000 characters. TSGrabarFactura40 calls
    ''' the same procedure inside its transaction, through AddWithValue instead of a sized
    ''' parameter.
    ''' </summary>
    Public Function GrabarDatosAdenda40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, Adenda As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosAdenda40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Saves the XML into an Image parameter without a helper, so XML must be a byte array or
    ''' DBNull.Value. TSGrabarFactura40 calls the same procedure, letting AddWithValue infer the
    ''' type.
    ''' </summary>
    Public Function GrabarDatosXML40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, XML As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarDatosXML40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Stores up to three files for a Serie and Folio: the PDF, the XML and the cancellation XML,
    ''' each with its file name. Unlike the other writers, it returns Boolean and closes the reader
    ''' itself, so no connection is handed back to the caller.
    ''' </summary>
    Public Function GrabarPDFyXML40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, NombrePDF As String, FacturaPDF As Byte(), NombreXML As String, FacturaXML As Byte(), NombreXMLC As String, XMLCancelacion As Byte()) As Boolean
        Dim bRes As Boolean = False
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_GrabarFacturaPDF_XML_XMLC_G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = Folio

        oCmd.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf maps a Nothing array to DBNull.Value, so the file is stored as SQL NULL instead of
        ' the parameter being left unset. An empty array is not Nothing and is sent as zero bytes.
        oCmd.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)

        oCmd.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        oCmd.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)

        oCmd.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        oCmd.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(oConn)
        Dim oDR As SqlClient.SqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Only the first row is read. With no rows, bRes keeps its initial False, and with a row,
        ' any Resultado other than OK also yields False.
        If oDR.Read() Then bRes = (oDR("Resultado") = "OK")
        ' Closing the reader also closes the connection because of
        ' CommandBehavior.CloseConnection, so the connection is released before the result is
        ' returned.
        oDR.Close()

        Return bRes
    End Function

    ''' <summary>
    ''' Saves an invoice in one transaction, in this order: the comprobante, one concept, one
    ''' customs entry for that concept, one part, one customs entry for that part, one tax line, the
    ''' addenda and the XML. Either all eight rows are committed, or the first failure rolls back
    ''' every earlier row and the exception reaches the caller.
    ''' </summary>
    Public Function TSGrabarFactura40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, TipoDeFactura As String,
                           cSecuencia As Integer, cCantidad As Decimal, cUnidad As Object, cNoIdentificacion As Object, cDescripcion As Object, cValorUnitario As Decimal, cImporte As Decimal, cCuentaPredial As Object,
                        SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object, IAValorUnitario As Decimal, IAImporte As Decimal, IACuentaPredial As Object, IAIR_Importe As Decimal, IAIT_Importe As Decimal,
                      SecuenciaP As Integer, PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal,
                      SecuenciaPIA As Integer, PIASecuenciaIA As Integer, PIANumero As Object, PIAFecha As Object, PIAAduana As Object, PIAValorUnitario As Decimal, PIAImporte As Decimal, PIACuentaPredial As Object, PIAIR_Importe As Decimal, PIAIT_Importe As Decimal,
                      SecuenciaI As Integer, iSecuenciaRT As Integer, iTipoDeImpuesto As String, iImpuesto As Object, iTasa As Decimal, iImporte As Decimal,
                      Adenda As Object, XML As Object) As DataSet

        Dim oDS As DataSet = Nothing
        Dim oDR As SqlClient.SqlDataReader, oCmd As SqlClient.SqlCommand, oTrans As SqlClient.SqlTransaction
        Dim oConn As New SqlClient.SqlConnection

        BaseDeDatos = BdD
        Server = Srvr

        ' oConn serves here only as the source of a connection string. The work runs on cnTrans, a
        ' new connection built from that string, which the Using block disposes on every way out
        ' of the method.
        PrepararConexion(oConn)
        Using cnTrans As SqlClient.SqlConnection = New SqlClient.SqlConnection(oConn.ConnectionString)
            AbrirConexion(cnTrans)
            ' The transaction starts once, right after the connection opens, and every command
            ' below joins it before it runs.
            oTrans = cnTrans.BeginTransaction
            Try
                oCmd = New SqlClient.SqlCommand
                ' Each step follows the same cycle: a new command on cnTrans, parameters through
                ' AddWithValue, Transaction set, ExecuteReader, reader closed and command
                ' disposed. AddWithValue infers each SQL type from the .NET value, so no size
                ' limits apply to these parameters.
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosComprobante40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                oCmd.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                ' Setting Transaction is required. SqlClient refuses to run a command on a
                ' connection that has a pending local transaction unless the command is enlisted
                ' in that transaction.
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                ' The reader is closed before the next command starts, because a connection
                ' without multiple active result sets allows only one open reader at a time.
                oDR.Close()
                oCmd.Dispose()

                'Conceptos
                oCmd = New SqlClient.SqlCommand
                ' The concept row reuses the operation key with cSecuencia as @Secuencia.
                ' cuentaPredial passes False to the helper here, as it does in
                ' GrabarDatosConcepto40G.
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosConceptos40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                oCmd.Parameters.AddWithValue("@Secuencia", cSecuencia)
                oCmd.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                oCmd.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                oCmd.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                oCmd.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                oCmd.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                oCmd.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                oCmd.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'Información Aduanera XConcepto
                oCmd = New SqlClient.SqlCommand
                ' The customs entry for the concept is keyed by SecuenciaIA under the same
                ' Consecutivo. Its number, date and customs office go through ValidaNulosCampoA
                ' with True.
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosInformacionAduanera40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                oCmd.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                oCmd.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                oCmd.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                oCmd.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'Partes
                oCmd = New SqlClient.SqlCommand
                ' The part row is keyed by SecuenciaP, the part number within the Consecutivo, and
                ' carries quantity, unit, identifier, description, unit value and amount.
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosParte40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)          'int
                oCmd.Parameters.AddWithValue("@Caja", Caja)          'int
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)          'int
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)          'int
                oCmd.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)          'int
                oCmd.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))           'decimal
                oCmd.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))          'nvarchar
                oCmd.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))          'nvarchar
                oCmd.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))          'nvarchar
                oCmd.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))          'decimal
                oCmd.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))          'decimal
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'Información Aduanera XParte
                oCmd = New SqlClient.SqlCommand
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosPInformacionAduanera40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The part's customs entry takes its part number from SecuenciaPIA and its entry
                ' number from PIASecuenciaIA, not from SecuenciaP and SecuenciaIA. It can
                ' therefore point at a different part than the one written in the previous step.
                oCmd.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                oCmd.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                oCmd.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                oCmd.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                oCmd.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'Impuestos
                oCmd = New SqlClient.SqlCommand
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosImpuestosRT40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The tax row is keyed by SecuenciaI, sent as @Secuencia, and by iSecuenciaRT.
                ' importe passes True to the numeric helper while tasa passes False, the same
                ' split that RegrabarDatosImpuestosRT40 uses.
                oCmd.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                oCmd.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                oCmd.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                oCmd.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                oCmd.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                oCmd.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'Adenda
                oCmd = New SqlClient.SqlCommand
                ' The addenda and XML steps call the same procedures as GrabarDatosAdenda40 and
                ' GrabarDatosXML40, here enlisted in the transaction so they commit or roll back
                ' with the rows above.
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosAdenda40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                oCmd.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()

                'XML
                oCmd = New SqlClient.SqlCommand
                PrepararComandoPA(cnTrans, oCmd, "sp_GrabarDatosXML40")
                oCmd.Parameters.AddWithValue("@Almacen", Almacen)
                oCmd.Parameters.AddWithValue("@Caja", Caja)
                oCmd.Parameters.AddWithValue("@Operacion", Operacion)
                oCmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                oCmd.Parameters.AddWithValue("@XML", XML)
                oCmd.Transaction = oTrans
                oDR = oCmd.ExecuteReader
                oDR.Close()
                oCmd.Dispose()
                ' Commit runs only after all eight procedures have returned and their readers are
                ' closed. A failure anywhere above skips the commit and lands in the Catch.
                oTrans.Commit()

            Catch ex As Exception
                ' Rollback undoes every row written so far in this call, and Throw rethrows the
                ' original exception with its stack trace intact. The Using block then closes
                ' cnTrans.
                oTrans.Rollback()
                Throw
            End Try
        End Using
        Return oDS
    End Function

    ''' <summary>
    ''' Rewrites the comprobante header of a Serie and Folio with its full field set: version, date,
    ''' seal, certificate, payment terms, amounts, currency, type, export, method, place of issue,
    ''' confirmation, Periodicidad, Meses, Año and both tax totals.
    ''' </summary>
    Public Function RegrabarDatosComprobante40G(BdD As String, Srvr As String, Serie As Object, Folio As Object,
                                              Version As Object, Fecha As Object, Sello As Object, FormaDePago As Object, NoCertificado As Object, Certificado As Object, CondicionesDePago As Object,
                                              Subtotal As Decimal, Descuento As Decimal, TipoCambio As Object, Moneda As Object, Total As Decimal,
                                              ImporteEnLetra As Object, TipoDeComprobante As Object, Exportacion As Object, MetodoDePago As Object, LugarExpedicion As Object, Confirmacion As Object, Periodicidad As Object, Meses As Object, Año As Object,
                                              TotalDeImpuestosRetenidos As Decimal, TotalDeImpuestosTrasladados As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosComprobante40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        ' fecha is limited to 19 characters, which is exactly the length of a value written as
        ' yyyy-MM-ddTHH:mm:ss.
        oCmd.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
        ' sello and Certificado may be up to 4000 characters each, and any text beyond that is cut
        ' off when sent.
        oCmd.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Sello, True)
        oCmd.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        oCmd.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NoCertificado, True)
        oCmd.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        oCmd.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(CondicionesDePago, True)
        ' Subtotal, descuento and total go as Float through ValidaNulosCampoN with False, so they
        ' reach the server as double-precision numbers.
        oCmd.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Subtotal, False)
        oCmd.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' TipoCambio goes as text of up to 10 characters, not as a number. An exchange rate
        ' written as 17.1234567891, which is 13 characters, would arrive as 17.1234567.
        oCmd.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        oCmd.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        oCmd.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Total, False)
        oCmd.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        oCmd.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TipoDeComprobante, True)
        oCmd.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Exportacion, True)
        oCmd.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePago, True)
        oCmd.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(LugarExpedicion, True)
        oCmd.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        oCmd.Parameters.Add("@Periodicidad", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Periodicidad, True)
        oCmd.Parameters.Add("@Meses", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Meses, True)
        ' The parameter name @Año contains a non-ASCII letter. It must match the procedure's
        ' parameter name exactly, so keep it as written, including its encoding in the source
        ' file.
        oCmd.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(Año, True)
        ' The two tax totals here are keyed by Serie and Folio. RegrabarDatosTotalImpuestos40
        ' sends the same pair of totals keyed by the operation instead.
        oCmd.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        oCmd.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Updates only the issuer number of a Serie and Folio. Numero goes through ValidaNulosCampoN
    ''' with True and is bound as Int.
    ''' </summary>
    Public Function RegrabarDatosEmisor40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Numero As Integer) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosEmisor40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function RegrabarDatosReceptor40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Numero As Integer, Rfc As Object, Nombre As Object, CodigoPostal As Object, RegimenFiscal As Object, UsoCFDI As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosReceptor40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        oCmd.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(Rfc, True)
        oCmd.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        oCmd.Parameters.Add("@Receptor_DomicilioFiscal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        oCmd.Parameters.Add("@Receptor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)
        oCmd.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the retained and transferred tax totals of one Consecutivo. Both totals pass False
    ''' to ValidaNulosCampoN and are sent as Float.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32,
                                                  totalImpuestosRetenidos As Decimal, totalImpuestosTrasladados As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosTotalImpuestos40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        oCmd.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Uses the same field set, sizes and helper flags as GrabarDatosComplementoTFD40, keyed by
    ''' Serie and Folio. CodigoQR again bypasses the helpers, so it must be a byte array or
    ''' DBNull.Value.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFD40G(BdD As String, Srvr As String, Serie As Object, Folio As Object, Version As String, UUID As String, FechaTimbrado As String, RfcProvCertif As String, Leyenda As String,
                                                 SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object, CodigoQR As Object, CadenaOriginal As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosComplementoTFD40G")
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        oCmd.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        oCmd.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        oCmd.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        oCmd.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        oCmd.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        oCmd.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        oCmd.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        oCmd.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        oCmd.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Descripcion is capped at 1000 characters here, as in GrabarDatosConcepto40G. The
    ''' retained and transferred tax amounts, IR_importe and IT_importe, are sent with the concept.
    ''' </summary>
    Public Function RegrabarDatosConceptos40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32,
                                    cantidad As Decimal, unidad As Object, noIdentificacion As Object, descripcion As Object, valorUnitario As Decimal, Importe As Decimal,
                                    cuentaPredial As Object,
                                    IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosConceptos40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The amounts pass False to ValidaNulosCampoN, as in GrabarDatosConcepto40G, and are sent
        ' as Float.
        oCmd.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        oCmd.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        oCmd.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' Text past 1000 characters is cut off when sent.
        oCmd.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        oCmd.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial passes True here and may be 256 characters long. The same field passes
        ' False and is limited to 150 characters in GrabarDatosConcepto40G.
        oCmd.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        oCmd.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        oCmd.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the customs entry of one concept, keyed down to SecuenciaIA. IANumero is limited to
    ''' 50 characters, and IAAduana to 256.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaIA As Int32,
                                            IANumero As Object, IAFecha As Object, IAAduana As Object, valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosInformacionAduanera40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' IAFecha is held to 10 characters, the length of a value written as yyyy-MM-dd; any time
        ' part appended to it would be cut off.
        oCmd.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oCmd.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites one part keyed by SecuenciaP, using the same fields and helper flags as the part
    ''' step of TSGrabarFactura40 but with explicit SQL types and sizes.
    ''' </summary>
    Public Function RegrabarDatosParte40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaP As Int32,
                               PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oCmd.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oCmd.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oCmd.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        ' PDescripcion may be up to 4000 characters here, matching GrabarDatosParte40PPD.
        oCmd.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oCmd.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        oCmd.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the customs entry attached to one part. SecuenciaP picks the part and SecuenciaIA
    ''' picks the entry inside it, giving six keys in all.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, SecuenciaP As Int32, SecuenciaIA As Int32,
                                            IANumero As Object, IAFecha As Object, IAAduana As Object, valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosPInformacionAduanera40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        oCmd.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oCmd.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites one tax row, identified by Secuencia and SecuenciaRT within a Consecutivo.
    ''' TipoDeImpuesto is bound without a helper and cut to one character.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32,
                                               Secuencia As Int32, SecuenciaRT As Int32,
                                               TipoDeImpuesto As String, impuesto As Object, tasa As Decimal, importe As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosImpuestosRT40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        oCmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oCmd.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oCmd.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' importe passes True to ValidaNulosCampoN and tasa passes False, the same split as the
        ' tax step of TSGrabarFactura40.
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the addenda of one Consecutivo with the same 4000-character limit and helper flag
    ''' as GrabarDatosAdenda40.
    ''' </summary>
    Public Function RegrabarDatosAdenda40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, Adenda As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosAdenda40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the stored XML of one Consecutivo. As in GrabarDatosXML40, the value goes straight
    ''' into an Image parameter, so it must be a byte array or DBNull.Value.
    ''' </summary>
    Public Function RegrabarDatosXML40(BdD As String, Srvr As String, Almacen As Int32, Caja As Int32, Operacion As Int64, Consecutivo As Int32, XML As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarDatosXML40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
