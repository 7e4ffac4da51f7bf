' Reads, writes and rewrites the stored parts of an invoice through database routines: the header,
' concepts, parts, customs entries, taxes, complements, addenda, the XML itself and the PDF and
' XML files. Nearly every method follows one path. It copies BdD and Srvr into BaseDeDatos and
' Server, gets a connection and command from PrepararConexion and PrepararComandoPA, binds its
' arguments as typed parameters, opens the connection and runs the routine. The query and
' single-step write methods hand the open SqlDataReader to the caller, who owns it and must close
' it, and closing it also closes the connection. The four file-storing methods read one status row
' themselves and return a Boolean, while TSGrabarFactura40 runs eight writes in one transaction so
' they commit or roll back together.
Imports System.Data.SqlClient

''' <summary>
''' Keeps no fields of its own. The only state its methods share is BaseDeDatos and Server, which
''' every method overwrites before connecting, plus the helper object oProcGenerales that filters
''' values before they are bound. Because those two values are not locals, they stay set after a
''' call returns, and any later code that reads them sees whichever database and server the most
''' recent method was given.
''' </summary>
Public Class clsMantCFDI40

#Region "METODOS CONSULTAS "


    ''' <summary>
    ''' Reads the stored header for the record keyed by Almacen, Caja, Operacion and Consecutivo,
    ''' calling sp_DatosComprobante40. Like every reader-returning method in this class, it returns
    ''' with the reader open and positioned before the first row. The caller must call Read before
    ''' taking any field, and must close the reader when done. A reader that is never closed keeps
    ''' its connection open.
    ''' </summary>
    Public Function ConsultaDatosComprobante40ACOC(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnxML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        ' Both locals are cleared right after they are created, so the objects used below are the
        ' ones PrepararConexion and PrepararComandoPA assign back into these variables. The
        ' parameter lines that follow rely on PrepararComandoPA having set cmdXML; if it did not,
        ' they fail on a null reference.
        cnnxML = Nothing
        cmdXML = Nothing
        ' These two assignments must come before PrepararConexion, the call that follows them. The
        ' same four-line setup opens every method below.
        BaseDeDatos = BDD
        Server = SRV

        PrepararConexion(cnnxML)
        PrepararComandoPA(cnnxML, cmdXML, "sp_DatosComprobante40")

        ' Operacion is the only key sent as BigInt, matching its Long type. Almacen, Caja and
        ' Consecutivo go as Int, so each of them must fit in the Int32 range.
        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnxML)
        ' CommandBehavior.CloseConnection ties the connection's lifetime to the reader. Once this
        ' method returns it holds no reference to cnnXML, so closing the reader is the only step
        ' that releases the connection.
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosComprobante40ACOC = rstXML

    End Function

    'CONSULA PARA TRAER LOS DATOS DEL COMPROBANTE A TIMBRAR PARA EL RESGISTON DE GeneradoresLOG
    'PARA FACTURAS PPD
    Public Function ConsultaDatosComprobante40FS(ByVal BdD As String, ByVal Srvr As String, ByVal Folio As Long, ByVal Serie As Object) As SqlDataReader
        ' Unlike the other queries, this one picks its record by Folio and Serie rather than by
        ' the four-part key. The Spanish note above ties it to payment-in-installments invoices
        ' and their log entry.
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_DatosComprobante40FS")

        ' Folio arrives as a Long but is bound as Int, so only values up to 2,147,483,647 can be
        ' sent. Serie is an unsized NVarChar, so SqlClient takes its length from whatever value is
        ' passed and cuts nothing.
        cmdXML.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        cmdXML.Parameters.Add("@Serie", SqlDbType.NVarChar).Value = Serie

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosComprobante40FS = rstXML
    End Function

    ''' <summary>
    ''' The queries use the key at two depths. This one sends only Almacen, Caja and Operacion,
    ''' while ConsultaDatosConcepto40 below sends those three plus Consecutivo. The customs, part,
    ''' tax, complement and addenda queries repeat this pairing, each narrower variant adding one
    ''' more key value to its broader partner.
    ''' </summary>
    Public Function ConsultaDatosConceptos40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosConceptos40ACO")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosConceptos40 = rstXML

    End Function

    ''' <summary>
    ''' Follows the same steps as ConsultaDatosConceptos40 with Consecutivo added as the fourth key.
    ''' The routine sp_ConsultaDatosConcepto40ACO carries an ACO suffix that the method name lacks,
    ''' so search the database by this string rather than by the method name.
    ''' </summary>
    Public Function ConsultaDatosConcepto40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosConcepto40ACO")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosConcepto40 = rstXML

    End Function

    ''' <summary>
    ''' First of three customs-information queries that narrow the key one step at a time. This one
    ''' sends three values, the XACOS variant adds Consecutivo, and the XACOSS variant adds
    ''' SecuenciaIA. A caller can therefore ask at the operation level, at the record level, or for
    ''' one entry.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACO(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosInformacionAduanera40XACO")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosInformacionAduanera40XACO = rstXML

    End Function

    ''' <summary>
    ''' Adds Consecutivo as the fourth key value, one more than
    ''' ConsultaDatosInformacionAduanera40XACO sends, and calls its own routine with the matching S
    ''' suffix.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACOS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosInformacionAduanera40XACOS")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosInformacionAduanera40XACOS = rstXML

    End Function


    ''' <summary>
    ''' Narrowest of the three customs queries. The fifth value, SecuenciaIA, selects inside the
    ''' record chosen by the first four, and it is bound as Int like the other keys.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera40XACOSS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosInformacionAduanera40XACOSS")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosInformacionAduanera40XACOSS = rstXML

    End Function

    ''' <summary>
    ''' Sends the four-part key to sp_ConsultaDatosConceptosParte40. ConsultaDatoConceptoParte40
    ''' below adds SecuenciaP to single out one part within the same record.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosConceptosParte40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosConceptosParte40 = rstXML

    End Function

    ''' <summary>
    ''' Five key values: the four-part key plus SecuenciaP. SecuenciaP is the same part index that
    ''' ConsultaDatosInformacionAduaneraP40 and ConsultaDatoInformacionAduaneraP40 take, so
    ''' part-level customs queries can be scoped to one part.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosConceptoParte40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosConceptoParte40 = rstXML

    End Function

    ''' <summary>
    ''' Customs data at part level takes five key values, ending in SecuenciaP.
    ''' ConsultaDatoInformacionAduaneraP40 adds SecuenciaIA as a sixth, the deepest key any method
    ''' in this class sends.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosInformacionAduaneraP40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosInformacionAduaneraP40 = rstXML

    End Function

    ''' <summary>
    ''' Six key values go out in order: the four-part record key, SecuenciaP for the part and
    ''' SecuenciaIA for the entry inside it. RegrabarDatosPInformacionAduanera40 rewrites using the
    ''' same six-value key shape.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatoInformacionAduaneraP40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmdXML.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatoInformacionAduaneraP40 = rstXML

    End Function

    Public Function ConsultaDatosImpuestosTR40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosImpuestosTR40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosImpuestosTR40 = rstXML

    End Function

    Public Function ConsultaDatoImpuestosTR40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatoImpuestosTR40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatoImpuestosTR40 = rstXML

    End Function

    ''' <summary>
    ''' Three-value key, like the other broad queries. ConsultaDatoComplemento40 narrows it with
    ''' Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComplemento40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosComplemento40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosComplemento40 = rstXML
    End Function

    ''' <summary>
    ''' Adds Consecutivo to the three values used by ConsultaDatosComplemento40. The setup, binding
    ''' and reader hand-off are unchanged.
    ''' </summary>
    Public Function ConsultaDatoComplemento40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatoComplemento40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatoComplemento40 = rstXML

    End Function

    ''' <summary>
    ''' Three-value addenda query. ConsultaDatoAdendas40 below narrows it with Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosAdendas40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatosAdendas40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosAdendas40 = rstXML

    End Function

    ''' <summary>
    ''' Same four-part key that GrabarDatosAdenda40 and RegrabarDatosAdenda40 write under, so it
    ''' reads back what those methods stored.
    ''' </summary>
    Public Function ConsultaDatoAdendas40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatoAdendas40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatoAdendas40 = rstXML

    End Function

    ''' <summary>
    ''' Reads by the same four-part key that GrabarDatosXML40 and RegrabarDatosXML40 write under.
    ''' Whatever columns the routine returns come back through the open reader.
    ''' </summary>
    Public Function ConsultaDatoXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_ConsultaDatoXML40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatoXML40 = rstXML

    End Function
#End Region

#Region "METODOS GRABADO  "

    Public Function GrabarDatosComprobante40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosComprobante40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnnXML)
        ' Even a write returns the reader from ExecuteReader. The caller must close it even when
        ' there is nothing to read, because CloseConnection makes that the moment the connection
        ' is released.
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosComprobante40 = rstXML

    End Function

    ''' <summary>
    ''' Writes one concept line under the four-part key plus Secuencia. Text values go through
    ''' ValidaNulosCampoA and numbers through ValidaNulosCampoN before binding. Among the text
    ''' fields, only ClaveProdServ gets False as the second argument; the rest get True.
    ''' </summary>
    Public Function GrabarDatosConcepto40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal ClaveProdServ As Object, ByVal NoIdentificacion As Object, ByVal Cantidad As Decimal, ByVal ClaveUnidad As Object, ByVal Unidad As Object, ByVal Descripcion As Object, ByVal ValorUnitario As Decimal, ByVal Importe As Decimal, ByVal Descuento As Decimal, ByVal ObjetoImp As Object) As SqlDataReader

        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosConcepto40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Each sized NVarChar parameter cuts longer text to its size before sending. A
        ' 10-character ClaveProdServ arrives as its first 8 characters, a 7-character ClaveUnidad
        ' as its first 5, and ObjetoImp keeps only its first 2.
        cmdXML.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        cmdXML.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' Decimal amounts are bound as SqlDbType.Float, a double-precision type. Cantidad,
        ' ValorUnitario, Importe and Descuento therefore reach the routine as binary
        ' floating-point values rather than exact decimals.
        cmdXML.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        cmdXML.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        cmdXML.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' Descripcion is capped at 1000 characters for a concept, whereas GrabarDatosParte40
        ' allows 4000 for a part's description.
        cmdXML.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        cmdXML.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        cmdXML.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        cmdXML.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        cmdXML.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(ObjetoImp, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosConcepto40 = rstXML
    End Function


    ''' <summary>
    ''' Declares no return type, so under VB's default rules it returns Object. The value is still
    ''' the open SqlDataReader and must be closed like the others to free the connection.
    ''' </summary>
    Public Function GrabarInformacionGlobal40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal Periodicidad As String, ByVal Meses As String, ByVal Año As String)
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarInformacionGlobal40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        ' Periodicidad and Meses are cut to 2 characters and Año to 4. Periodicidad is the only
        ' one of the three filtered with False.
        cmdXML.Parameters.Add("@Periodicidad", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Periodicidad, False)
        cmdXML.Parameters.Add("@Meses", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Meses, True)
        cmdXML.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(Año, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarInformacionGlobal40 = rstXML
    End Function

    ''' <summary>
    ''' Also declares no return type, so it returns the reader typed as Object. Secuencia is bound
    ''' right after the four-part key as a fifth key value, ahead of TipoDeRelacion and UUID.
    ''' </summary>
    Public Function GrabarUUIDRelacionados40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal TipoDeRelacion As String, ByVal UUID As String)
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarUUIDRelacionados40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        cmdXML.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        ' UUID is cut at 50 characters here, wider than the 36 the TFD methods allow for their
        ' UUID. TipoDeRelacion keeps 2 characters and is filtered with False.
        cmdXML.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)


        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarUUIDRelacionados40 = rstXML
    End Function


    ''' <summary>
    ''' Binds the stamp fields under the four-part key. Every text argument goes through
    ''' ValidaNulosCampoA with False, where most other write methods use True. Fixed sizes cut
    ''' Version to 5 characters, UUID to 36, FechaTimbrado to 19, RfcProvCertif to 13, Leyenda to
    ''' 1000 and noCertificadoSAT to 50.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String, ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String, ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosComplementoTFD40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        cmdXML.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        cmdXML.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        cmdXML.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        cmdXML.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' selloCFD, selloSAT and CadenaOriginal have no size, so SqlClient sizes each from its
        ' value. Long seal or chain text is therefore sent whole instead of being cut the way the
        ' sized fields are.
        cmdXML.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        cmdXML.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        cmdXML.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR is bound as Image without filtering. If a caller passes Nothing, the parameter
        ' has no value and SqlClient treats it as not supplied. A caller wanting SQL NULL must
        ' pass DBNull.Value, which is what the PDF and XML methods further down do for their byte
        ' arrays.
        cmdXML.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR

        cmdXML.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosComplementoTFD40 = rstXML
    End Function

    ''' <summary>
    ''' Calls sp_GrabarDatosACTXConcepto40, a name shorter than the method's, so search by this
    ''' string. The four third-party fields are cut to 13, 254, 3 and 5 characters in parameter
    ''' order, and all use True as the filter flag.
    ''' </summary>
    Public Function GrabarDatosACuentaTerceros40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal RfcACuentaTerceros As Object, ByVal NombreACuentaTerceros As Object, ByVal RegimenFiscalACuentaTerceros As Object, ByVal DomicilioFiscalACuentaTerceros As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosACTXConcepto40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmdXML.Parameters.Add("@RfcACuentaTerceros", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcACuentaTerceros, True)
        cmdXML.Parameters.Add("@NombreACuentaTerceros", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(NombreACuentaTerceros, True)
        cmdXML.Parameters.Add("@RegimenFiscalACuentaTerceros", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscalACuentaTerceros, True)
        cmdXML.Parameters.Add("@DomicilioFiscalACuentaTerceros", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(DomicilioFiscalACuentaTerceros, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosACuentaTerceros40 = rstXML
    End Function

    ''' <summary>
    ''' Writes one customs number for a concept through sp_GrabarDatosIAXConcepto40.
    ''' TSGrabarFactura40 writes customs data through sp_GrabarDatosInformacionAduanera40 with
    ''' IAFecha and IAAduana as well, so the two paths reach different routines.
    ''' </summary>
    Public Function GrabarDatosInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal IANumeroDePedimento As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosIAXConcepto40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The argument IANumeroDePedimento is bound under the shorter name @IANumero and cut at 50
        ' characters.
        cmdXML.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosInformacionAduanera40 = rstXML
    End Function


    ''' <summary>
    ''' CuentaPredial is cut at 150 characters and filtered with True. RegrabarDatosConceptos40
    ''' sends its cuentaPredial sized 256 instead.
    ''' </summary>
    Public Function GrabarDatosCuentaPredial40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal CuentaPredial As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosCPXConcepto40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmdXML.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosCuentaPredial40 = rstXML
    End Function
    ''' <summary>
    ''' Binds the same kind of line data as GrabarDatosConcepto40 under the four-part key plus
    ''' Secuencia. It has no ClaveUnidad, Descuento or ObjetoImp, and it allows a 4000-character
    ''' Descripcion.
    ''' </summary>
    Public Function GrabarDatosParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal PCantidad As Decimal, ByVal PClaveProdServ As Object, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosParte40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' As in GrabarDatosConcepto40, ClaveProdServ is the only text filtered with False, and it
        ' is cut to 8 characters.
        cmdXML.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        cmdXML.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        cmdXML.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        cmdXML.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        cmdXML.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        cmdXML.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        cmdXML.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosParte40 = rstXML
    End Function

    Public Function GrabarDatosIAPorParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal PIANumeroDePedimento As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosIAXParte40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmdXML.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosIAPorParte40 = rstXML
    End Function

    ''' <summary>
    ''' Writes one tax line keyed by the four-part key plus Secuencia. TipoDeImpuesto, TipoFactor
    ''' and ClaveImpuesto are bound straight from the arguments without ValidaNulos filtering, so a
    ''' Nothing in any of them leaves that parameter with no value. Base, impuesto, tasa, importe
    ''' and Porcentaje are filtered first.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal Base As Decimal, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal TipoFactor As Object, ByVal tasa As Decimal, ByVal importe As Decimal, ByVal ClaveImpuesto As Object, ByVal Porcentaje As Integer) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosImpuestosRT40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmdXML.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' TipoDeImpuesto is sized 1, so only its first character is sent: a value of "AB" arrives
        ' as "A".
        cmdXML.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmdXML.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        ' TipoFactor is cut at 10 characters and ClaveImpuesto at 3. Porcentaje is an Integer
        ' bound as Int, while Base, tasa and importe are Decimal values bound as Float.
        cmdXML.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        cmdXML.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        cmdXML.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        cmdXML.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        cmdXML.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosImpuestosRT40 = rstXML
    End Function

    ''' <summary>
    ''' Adenda arrives as an Object and is cut at 4000 characters, so any addendum text past that
    ''' point is dropped before it is sent.
    ''' </summary>
    Public Function GrabarDatosAdenda40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosAdenda40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosAdenda40 = rstXML
    End Function


    ''' <summary>
    ''' XML is bound as Image, the binary large-object type, with no filtering and no size. The
    ''' caller supplies the bytes, or DBNull.Value for SQL NULL.
    ''' </summary>
    Public Function GrabarDatosXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_GrabarDatosXML40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosXML40 = rstXML
    End Function

    ''' <summary>
    ''' Unlike the methods above, this one reads the routine's answer itself and returns True or
    ''' False. The files are keyed by NotaDeCredito alone. MsgError is ByRef so the routine's error
    ''' code can be handed back through it.
    ''' </summary>
    Public Function GrabarNDCPDFyXML40(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer, ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean

        Dim bRespuesta As Boolean = False
        Dim rstRespuesta As SqlDataReader = Nothing
        Dim cnnGraba As New SqlConnection
        Dim cmdGraba As New SqlCommand


        cnnGraba = Nothing
        cmdGraba = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnGraba)
        PrepararComandoPA(cnnGraba, cmdGraba, "sp_GrabarNDCPDF_XML_XMLC")

        cmdGraba.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        cmdGraba.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf turns a Nothing array into DBNull.Value, so a missing PDF, XML or cancellation file
        ' is stored as SQL NULL instead of leaving the parameter unsupplied. IIf evaluates both
        ' branches, and neither branch here has side effects.
        cmdGraba.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmdGraba.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmdGraba.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmdGraba.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmdGraba.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(cnnGraba)
        ' No CloseConnection is passed here. The reader and cnnGraba are closed explicitly further
        ' down, after the status row has been read.
        rstRespuesta = cmdGraba.ExecuteReader()

        ' Outcomes: with no rows, bRespuesta stays False and MsgError is left untouched. If the
        ' first row's Resultado is OK, the result is True. Any other Resultado gives False and
        ' copies the "Codigo de error" column into MsgError. Only the first row is read.
        If rstRespuesta.HasRows Then
            rstRespuesta.Read()
            If rstRespuesta("Resultado") = "OK" Then
                bRespuesta = True
            Else
                bRespuesta = False
                MsgError = rstRespuesta("Codigo de error")

            End If
        End If

        ' The reader and then the connection are closed before the result is returned, leaving
        ' nothing open for the caller to release.
        rstRespuesta.Close()
        cnnGraba.Close()
        GrabarNDCPDFyXML40 = bRespuesta

    End Function

    ''' <summary>
    ''' Same flow and outcome rules as GrabarNDCPDFyXML40, but the files are tied to the four-part
    ''' key and sent to sp_GrabarFacturaPDF_XML_XMLC.
    ''' </summary>
    Public Function GrabarPDFyXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean

        Dim bRespuesta As Boolean = False
        Dim rstRespuesta As SqlDataReader = Nothing
        Dim cnnGraba As New SqlConnection
        Dim cmdGraba As New SqlCommand


        cnnGraba = Nothing
        cmdGraba = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnGraba)
        PrepararComandoPA(cnnGraba, cmdGraba, "sp_GrabarFacturaPDF_XML_XMLC")

        cmdGraba.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdGraba.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdGraba.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdGraba.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' Each file name is cut at 255 characters, while the three byte arrays are sent with no
        ' size limit.
        cmdGraba.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        cmdGraba.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmdGraba.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmdGraba.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmdGraba.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmdGraba.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(cnnGraba)
        rstRespuesta = cmdGraba.ExecuteReader()

        If rstRespuesta.HasRows Then
            rstRespuesta.Read()
            If rstRespuesta("Resultado") = "OK" Then
                bRespuesta = True
            Else
                bRespuesta = False
                ' MsgError is written only on this branch. On success, or when no row comes back,
                ' it keeps whatever value the caller passed in.
                MsgError = rstRespuesta("Codigo de error")

            End If
        End If

        rstRespuesta.Close()
        cnnGraba.Close()
        GrabarPDFyXML40 = bRespuesta

    End Function


    ''' <summary>
    ''' Same status-row handling as GrabarPDFyXML40, but keyed by Credito and NumeroDeAbono, both
    ''' bound as Int, through sp_GrabarFacturaPDF_XML_XMLC_PPD.
    ''' </summary>
    Public Function GrabarPDFyXML40PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean

        Dim bRespuesta As Boolean = False
        Dim rstRespuesta As SqlDataReader = Nothing
        Dim cnnGraba As New SqlConnection
        Dim cmdGraba As New SqlCommand


        cnnGraba = Nothing
        cmdGraba = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnGraba)
        PrepararComandoPA(cnnGraba, cmdGraba, "sp_GrabarFacturaPDF_XML_XMLC_PPD")

        cmdGraba.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmdGraba.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmdGraba.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        cmdGraba.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmdGraba.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmdGraba.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmdGraba.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmdGraba.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(cnnGraba)
        rstRespuesta = cmdGraba.ExecuteReader()

        If rstRespuesta.HasRows Then
            rstRespuesta.Read()
            If rstRespuesta("Resultado") = "OK" Then
                bRespuesta = True
            Else
                bRespuesta = False
                MsgError = rstRespuesta("Codigo de error")

            End If
        End If

        rstRespuesta.Close()
        cnnGraba.Close()
        GrabarPDFyXML40PPD = bRespuesta

    End Function

    ''' <summary>
    ''' Same status-row handling as GrabarPDFyXML40, but keyed by Serie and Folio. Both are unsized
    ''' NVarChar parameters whose length comes from the strings given, so neither is cut.
    ''' </summary>
    Public Function GrabarPDFyXML40G(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Serie As String, ByVal Folio As String, ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), ByVal NombreXML As String, ByVal FacturaXML As Byte(), ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), ByRef MsgError As String) As Boolean

        Dim bRespuesta As Boolean = False
        Dim rstRespuesta As SqlDataReader = Nothing
        Dim cnnGraba As New SqlConnection
        Dim cmdGraba As New SqlCommand


        cnnGraba = Nothing
        cmdGraba = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnGraba)
        PrepararComandoPA(cnnGraba, cmdGraba, "sp_GrabarFacturaPDF_XML_XMLC_G")

        cmdGraba.Parameters.Add("@Serie", SqlDbType.NVarChar).Value = Serie
        cmdGraba.Parameters.Add("@Folio", SqlDbType.NVarChar).Value = Folio
        cmdGraba.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        cmdGraba.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        cmdGraba.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        cmdGraba.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        cmdGraba.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        cmdGraba.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(cnnGraba)
        rstRespuesta = cmdGraba.ExecuteReader()

        If rstRespuesta.HasRows Then
            rstRespuesta.Read()
            If rstRespuesta("Resultado") = "OK" Then
                bRespuesta = True
            Else
                bRespuesta = False
                MsgError = rstRespuesta("Codigo de error")

            End If
        End If

        rstRespuesta.Close()
        cnnGraba.Close()
        GrabarPDFyXML40G = bRespuesta

    End Function


#End Region

#Region "TRANSACCIONES SIMPLIFICADAS"

    ''' <summary>
    ''' Writes the invoice's header, concept, customs, part, part-customs, tax, addenda and XML rows
    ''' inside one transaction, calling each routine once in that order. A failure at any step
    ''' undoes the earlier ones. Values are bound with AddWithValue, so SqlClient infers each
    ''' parameter's type and size from the value rather than using the explicit types the
    ''' single-step methods declare.
    ''' </summary>
    Public Function TSGrabarFactura40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeFactura As String,
                                ByVal cSecuencia As Integer, ByVal cCantidad As Decimal, ByVal cUnidad As Object, ByVal cNoIdentificacion As Object, ByVal cDescripcion As Object, ByVal cValorUnitario As Decimal, ByVal cImporte As Decimal, ByVal cCuentaPredial As Object,
                                ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal IAValorUnitario As Decimal, ByVal IAImporte As Decimal, ByVal IACuentaPredial As Object, ByVal IAIR_Importe As Decimal, ByVal IAIT_Importe As Decimal,
                                ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal,
                                ByVal SecuenciaPIA As Integer, ByVal PIASecuenciaIA As Integer, ByVal PIANumero As Object, ByVal PIAFecha As Object, ByVal PIAAduana As Object, ByVal PIAValorUnitario As Decimal, ByVal PIAImporte As Decimal, ByVal PIACuentaPredial As Object, ByVal PIAIR_Importe As Decimal, ByVal PIAIT_Importe As Decimal,
                                ByVal SecuenciaI As Integer, ByVal iSecuenciaRT As Integer, ByVal iTipoDeImpuesto As String, ByVal iImpuesto As Object, ByVal iTasa As Decimal, ByVal iImporte As Decimal, ByVal Adenda As Object, ByVal XML As Object) As DataSet

        Dim ds As DataSet = Nothing
        Dim con As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr
        ' PrepararConexion serves here only to produce a connection string. The connection
        ' actually opened is a second one built from con.ConnectionString, and the Using block
        ' disposes it even when the Catch rethrows.
        PrepararConexion(con)

        Using conn As New SqlConnection(con.ConnectionString)
            AbrirConexion(conn)
            ' The transaction starts before any command exists, and each command below is given
            ' tran before it runs. SqlClient refuses to execute a command on a connection with a
            ' pending local transaction unless the command is enlisted in that transaction.
            Dim tran As SqlTransaction = conn.BeginTransaction()

            Try
                'sp_GrabarDatosComprobante40
                Dim cmd As New SqlCommand
                ' The header step runs first and adds @TipoDeFactura, which the stand-alone
                ' GrabarDatosComprobante40 does not send.
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosComprobante40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmd.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                cmd.ExecuteNonQuery()
                ' Each command is disposed once it has run, and the same variable is reused for
                ' the next step. The connection and transaction stay the same through all eight
                ' steps.
                cmd.Dispose()

                'sp_GrabarDatosConceptos40
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosConceptos40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmd.Parameters.AddWithValue("@Secuencia", cSecuencia)
                ' With AddWithValue, each parameter's type follows whatever ValidaNulosCampoN or
                ' ValidaNulosCampoA returns. A string becomes an NVarChar sized to its own length,
                ' so no fixed-length truncation happens in this method.
                cmd.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                cmd.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                cmd.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                cmd.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                cmd.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                cmd.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                ' cuentaPredial is the one concept text in this step filtered with False. The
                ' other texts use True.
                cmd.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosInformacionAduanera40
                '(Se debe Repetir tantas veces como complentos aduaneros existan dentro del Concepto.)
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosInformacionAduanera40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The customs step is keyed by the four-part key plus SecuenciaIA and sends only
                ' IANumero, IAFecha and IAAduana, each filtered with True.
                cmd.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                cmd.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                cmd.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                cmd.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosParte40
                '(Se debe Repetir tantas veces como partes existan dentro del Concepto original.)
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosParte40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The part step uses SecuenciaP as its fifth key, with P-prefixed parameter names
                ' for the quantity, unit, identifier, description, unit value and amount.
                cmd.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                cmd.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                cmd.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                cmd.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                cmd.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                cmd.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                cmd.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosPInformacionAduanera40
                '(Se debe Repetir tantas veces como partes existan dentro del Concepto original y cada complemento aduanero dentro de las Partes Correspondientes.)
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosPInformacionAduanera40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaPIA is bound as @SecuenciaP and PIASecuenciaIA as @SecuenciaIA. The
                ' part and the customs entry inside it are therefore chosen by two separate
                ' arguments.
                cmd.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                cmd.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                cmd.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                cmd.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                cmd.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosImpuestosRT40
                'El impuesta general es el RetenidoOTraslado, igual al Impuesto IZI, si el impuesto tiene un retendio a la vez, usar el Impuesto por Retencion, si no se tiene retencion usar el impuesto por Traslado.
                '(Se debe repetir tantas veces tengamos impuestos retenidos y trasladados
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosImpuestosRT40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmd.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                ' This step carries two sequence values: SecuenciaI as @Secuencia and iSecuenciaRT
                ' as @SecuenciaRT. iImporte is filtered with True while iTasa uses False, the same
                ' pairing RegrabarDatosImpuestosRT40 uses.
                cmd.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                cmd.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                cmd.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                cmd.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                cmd.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosAdenda40
                'Dependiendo del usuario y el cliente se usara una adenda diferente
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosAdenda40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The addenda text goes through ValidaNulosCampoA with True and is unsized here,
                ' unlike the 4000-character cap in GrabarDatosAdenda40.
                cmd.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                'sp_GrabarDatosXML40
                'Es el Documento XML generado y timbrado para ser almacendo y siempre estar disponible.
                cmd = New SqlCommand
                PrepararComandoPA(conn, cmd, "sp_GrabarDatosXML40")
                cmd.Transaction = tran
                cmd.Parameters.AddWithValue("@Almacen", Almacen)
                cmd.Parameters.AddWithValue("@Caja", Caja)
                cmd.Parameters.AddWithValue("@Operacion", Operacion)
                cmd.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' XML is passed to AddWithValue as is, so its parameter type is inferred from the
                ' object given: a byte array yields a binary parameter, a string a text one.
                cmd.Parameters.AddWithValue("@XML", XML)
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                ' Commit is reached only when all eight steps have run without raising an
                ' exception.
                tran.Commit()

            Catch ex As Exception
                ' Rollback undoes every step already executed. The bare Throw then rethrows the
                ' original exception with its stack trace, so the caller sees the failing
                ' routine's error, and the Using block still closes the connection.
                tran.Rollback()
                Throw
            End Try

        End Using

        Return ds

    End Function


#End Region

#Region "METODOS DE REGRABADO"

    ''' <summary>
    ''' Rewrites the header with every field passed in, whereas GrabarDatosComprobante40 sends only
    ''' the key. All text fields are filtered with True and all numeric fields with False.
    ''' </summary>
    Public Function RegrabarDatosComprobante40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer,
                                       ByVal version As Object, ByVal serie As Object, ByVal folio As Object, ByVal fecha As Object, ByVal sello As Object, ByVal formaDePago As Object,
                                       ByVal noCertificado As Object, ByVal Certificado As Object, ByVal condicionesDePago As Object, ByVal subtotal As Decimal, ByVal descuento As Decimal,
                                       ByVal TipoCambio As Object, ByVal Moneda As Object, ByVal total As Decimal, ByVal ImporteEnLetra As Object, ByVal tipoDeComprobante As Object, ByVal Exportacion As Object,
                                       ByVal metodoDePago As Object, ByVal lugarExpedicion As Object, ByVal Confirmacion As Object, ByVal TotalDeImpuestosRetenidos As Decimal, ByVal TotalDeImpuestosTrasladados As Decimal) As SqlDataReader

        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosComprobante40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(version, True)
        cmdXML.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(serie, True)
        ' folio is the only Object argument that goes through ValidaNulosCampoN, and it is bound
        ' as BigInt; the other Object arguments are bound as text.
        cmdXML.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(folio, False)
        cmdXML.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(fecha, True)
        ' sello and Certificado allow 4000 characters each, and anything longer is cut at that
        ' point before it is sent. fecha is cut to 19 characters and noCertificado to 20.
        cmdXML.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(sello, True)
        cmdXML.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(formaDePago, True)
        cmdXML.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(noCertificado, True)
        cmdXML.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        cmdXML.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(condicionesDePago, True)
        cmdXML.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(subtotal, False)
        cmdXML.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(descuento, False)
        ' TipoCambio is sent as text of up to 10 characters, not as a number. Exportacion keeps 2
        ' characters and Confirmacion 5.
        cmdXML.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        cmdXML.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        cmdXML.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(total, False)
        cmdXML.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        cmdXML.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(tipoDeComprobante, True)
        cmdXML.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Exportacion, True)
        cmdXML.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(metodoDePago, True)
        cmdXML.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(lugarExpedicion, True)
        cmdXML.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        ' The two tax totals are bound as Float under @TotalImpuestosRetenidos and
        ' @TotalImpuestosTrasladados. Those names are shorter than the arguments they come from.
        cmdXML.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        cmdXML.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosComprobante40 = rstXML

    End Function


    Public Function RegrabarDatosEmisor40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Numero As Integer, ByVal rfc As Object, ByVal nombre As Object, ByVal RegimenFiscal As Object, ByVal FacAtrAdquiriente As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosEmisor40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        cmdXML.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        cmdXML.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' CStr runs before the filter, so a DBNull.Value in RegimenFiscal or FacAtrAdquiriente
        ' raises InvalidCastException before ValidaNulosCampoA ever sees it. rfc and nombre reach
        ' the filter unconverted.
        cmdXML.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(CStr(RegimenFiscal), True)
        cmdXML.Parameters.Add("@Emisor_FacAtrAdquiriente", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(CStr(FacAtrAdquiriente), True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosEmisor40 = rstXML

    End Function


    ''' <summary>
    ''' Rewrites the receiving party under the four-part key. Unlike RegrabarDatosEmisor40, it
    ''' passes RegimenFiscal to the filter without CStr, so a DBNull.Value there reaches
    ''' ValidaNulosCampoA unchanged.
    ''' </summary>
    Public Function RegrabarDatosReceptor40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Numero As Integer, ByVal rfc As Object, ByVal nombre As Object, ByVal DomicilioFiscal As Object, ByVal ResidenciaFiscal As Object, ByVal NumRegIdTrib As Object, ByVal RegimenFiscal As Object, ByVal UsoCFDI As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosReceptor40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        cmdXML.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        cmdXML.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' Argument and parameter names differ here. DomicilioFiscal is sent as
        ' @Receptor_codigoPostal, cut to 5 characters, and ResidenciaFiscal as @Receptor_pais, cut
        ' to 50.
        cmdXML.Parameters.Add("@Receptor_codigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(DomicilioFiscal, True)
        cmdXML.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)

        ' NumRegIdTrib keeps up to 40 characters, and RegimenFiscal and UsoCFDI keep 3 each.
        cmdXML.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)

        cmdXML.Parameters.Add("@Receptor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)
        cmdXML.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosReceptor40 = rstXML

    End Function

    ''' <summary>
    ''' Touches only the two tax totals under the four-part key. Both are bound as Float after
    ''' ValidaNulosCampoN with False.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal totalImpuestosRetenidos As Decimal, ByVal totalImpuestosTrasladados As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosTotalImpuestos40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        cmdXML.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosTotalImpuestos40 = rstXML

    End Function

    ''' <summary>
    ''' Rewrites the same fields as GrabarDatosComplementoTFD40, under the same key.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFD40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String, ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String, ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        ' Only the routine name differs from GrabarDatosComplementoTFD40. The parameter list below
        ' is bound line for line the same, including the unfiltered CodigoQR, so keeping the two
        ' lists in step keeps both routines fed identical parameters.
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosComplementoTFD40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        cmdXML.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        cmdXML.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        cmdXML.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        cmdXML.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        cmdXML.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        cmdXML.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        cmdXML.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        cmdXML.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        cmdXML.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosComplementoTFD40 = rstXML

    End Function


    ''' <summary>
    ''' Rewrites concept data keyed only by the four-part key, with no Secuencia. It adds IR_importe
    ''' and IT_importe, amounts that GrabarDatosConcepto40 does not send.
    ''' </summary>
    Public Function RegrabarDatosConceptos40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal cantidad As Decimal, ByVal unidad As Object, ByVal noIdentificacion As Object, ByVal descripcion As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosConceptos40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        cmdXML.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        cmdXML.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        cmdXML.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' The description is cut to 1000 characters here, the same limit GrabarDatosConcepto40
        ' uses, so a description written in full by the first save is kept whole by this re-save.
        cmdXML.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        cmdXML.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        cmdXML.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial is cut at 256 characters here, wider than the 150 used by
        ' GrabarDatosCuentaPredial40. The two import amounts after it are bound as Float.
        cmdXML.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        cmdXML.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        cmdXML.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)


        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosConceptos40 = rstXML
    End Function

    ''' <summary>
    ''' Rewrites one customs entry chosen by the four-part key plus SecuenciaIA, binding IANumero,
    ''' IAFecha and IAAduana after the key.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosInformacionAduanera40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        cmdXML.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' IAFecha is cut to 10 characters and IAAduana to 256, while IANumero keeps 50.
        cmdXML.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        cmdXML.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosInformacionAduanera40 = rstXML
    End Function

    Public Function RegrabarDatosParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosParte40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmdXML.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        cmdXML.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        cmdXML.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        cmdXML.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        cmdXML.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        cmdXML.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosParte40 = rstXML
    End Function

    ''' <summary>
    ''' Uses a six-value key: the record, SecuenciaP for the part and SecuenciaIA for the entry
    ''' within it. This is the same key shape ConsultaDatoInformacionAduaneraP40 reads by.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosPInformacionAduanera40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmdXML.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        cmdXML.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        cmdXML.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        cmdXML.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosPInformacionAduanera40 = rstXML
    End Function

    ''' <summary>
    ''' Rewrites one tax line chosen by Secuencia and SecuenciaRT. TipoDeImpuesto is bound
    ''' unfiltered and sized 1, so only its first character is sent. importe is filtered with True
    ''' and tasa with False.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal SecuenciaRT As Integer, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal tasa As Decimal, ByVal importe As Decimal) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosImpuestosRT40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmdXML.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        cmdXML.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmdXML.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        cmdXML.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        cmdXML.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosImpuestosRT40 = rstXML
    End Function

    ''' <summary>
    ''' Rewrites the addenda under the four-part key, cut at 4000 characters as in
    ''' GrabarDatosAdenda40.
    ''' </summary>
    Public Function RegrabarDatosAdenda40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosAdenda40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosAdenda40 = rstXML
    End Function

    ''' <summary>
    ''' Binds XML raw as Image, like GrabarDatosXML40, with the same four-part key. The caller must
    ''' close the returned reader to release the connection.
    ''' </summary>
    Public Function RegrabarDatosXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlDataReader
        Dim cnnXML As New SqlConnection
        Dim cmdXML As New SqlCommand
        Dim rstXML As SqlDataReader

        cnnXML = Nothing
        cmdXML = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnnXML)
        PrepararComandoPA(cnnXML, cmdXML, "sp_RegrabarDatosXML40")

        cmdXML.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdXML.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmdXML.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmdXML.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmdXML.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        AbrirConexion(cnnXML)
        rstXML = cmdXML.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosXML40 = rstXML
    End Function

#End Region


End Class
