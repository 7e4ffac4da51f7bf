' Stores and reads back CFDI 4.0 invoice data and PPD payment data through SQL Server stored
' procedures. Rows are keyed either by Almacen, Caja and Operacion, with Consecutivo and sequence
' numbers reaching deeper rows, or by Credito and NumeroDeAbono for the PPD methods. Each
' single-call method follows the same order: write the shared BaseDeDatos and Server values, let
' PrepararConexion and PrepararComandoPA build the connection and the stored-procedure command,
' add typed parameters, open, then execute. BaseDeDatos and Server are written on every call, so a
' connection targets whatever values were set last. TSGrabarFactura40 runs eight procedures inside
' one transaction on one connection. GrabarPDFyXML40PPD is the only method that consumes its
' reader and returns a Boolean.
Imports System.Data
Imports System.Data.SqlClient
Imports clsProcGenerales


''' <summary>
''' Data access for CFDI 4.0 invoices and PPD payment complements. Each method sends its arguments
''' to one stored procedure over a connection of its own. Most methods return the open
''' SqlDataReader. The caller owns that reader, and closing it also closes the connection behind it.
''' </summary>
Public Class clsMantCFDI40PPD

#Region "Grabar"



    ''' <summary>
    ''' Looks up one comprobante by its full operation key. Almacen, Caja and Operacion name the
    ''' operation and Consecutivo picks an entry within it. Operacion is a Long bound as BigInt, so
    ''' values beyond Int32 range pass through unchanged. The other three keys are bound as Int.
    ''' </summary>
    Function ConsultaDatosComprobante40ACOC(BDD As String, SRV As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        ' Both objects are cleared right after creation, so PrepararConexion and PrepararComandoPA
        ' must hand back the real objects through their arguments. The Parameters calls below
        ' dereference cmAcc and need the command that PrepararComandoPA leaves there. Every
        ' single-call method in this class repeats this pattern.
        CnAcc = Nothing
        cmAcc = Nothing

        ' BaseDeDatos and Server are shared values, not locals. They must be set before
        ' PrepararConexion, which receives no database or server argument of its own. They also
        ' stay set afterwards, so any later call that skips this step reuses them.
        BaseDeDatos = BDD
        Server = SRV
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_DatosComprobante40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(CnAcc)

        ' CommandBehavior.CloseConnection is passed, so closing the reader also closes the
        ' connection.
        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function




    ''' <summary>
    ''' Finds a comprobante by folio and serie instead of by operation key. Folio is declared Long
    ''' but bound as Int, so it must lie within Int32 range, at most 2,147,483,647. A larger number
    ''' fails when ADO.NET converts the parameter during execution.
    ''' </summary>
    Function ConsultaDatosComprobante40FS(BdD As String, Srvr As String, Folio As Long, Serie As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_DatosComprobante40FS")
        cmAcc.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        ' Serie has no type and is sent as text, the way it is stored elsewhere.
        cmAcc.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Reads the concept rows for a whole operation. No Consecutivo is sent, so the key is only
    ''' Almacen, Caja and Operacion. ConsultaDatosConcepto40 below is the narrower form of the same
    ''' lookup.
    ''' </summary>
    Function ConsultaDatosConceptos40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosConceptos40ACO")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same three operation keys as ConsultaDatosConceptos40 plus Consecutivo, in the same order.
    ''' This narrows the lookup to the entries under that one Consecutivo.
    ''' </summary>
    Function ConsultaDatosConcepto40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosConcepto40ACO")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' First of three customs-information lookups that differ only in key depth. This one sends the
    ''' operation key alone. The XACOS form adds Consecutivo, and the XACOSS form adds SecuenciaIA
    ''' on top of that.
    ''' </summary>
    Function ConsultaDatosInformacionAduanera40XACO(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosInformacionAduanera40XACO")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Middle depth of the customs family: the operation key plus Consecutivo, one level below
    ''' ConsultaDatosInformacionAduanera40XACO.
    ''' </summary>
    Function ConsultaDatosInformacionAduanera40XACOS(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosInformacionAduanera40XACOS")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Deepest key of the customs family: operation, Consecutivo, then SecuenciaIA. This is the
    ''' same SecuenciaIA that TSGrabarFactura40 and RegrabarDatosInformacionAduanera40 send when
    ''' they write customs data under a concept.
    ''' </summary>
    Function ConsultaDatosInformacionAduanera40XACOSS(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                                      Consecutivo As Integer, SecuenciaIA As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosInformacionAduanera40XACOSS")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Lists the parts under one Consecutivo. ConsultaDatoConceptoParte40 adds SecuenciaP to
    ''' address a single part. SecuenciaP is the number TSGrabarFactura40 and RegrabarDatosParte40
    ''' write for each part.
    ''' </summary>
    Function ConsultaDatosConceptosParte40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosConceptosParte40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Single-part lookup. It takes the same key as ConsultaDatosConceptosParte40 plus SecuenciaP,
    ''' so a caller usually gets SecuenciaP from rows listed by that method first.
    ''' </summary>
    Function ConsultaDatosConceptoParte40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                         Consecutivo As Integer, SecuenciaP As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosConceptoParte40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    Function ConsultaDatosInformacionAduaneraP40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                                 Consecutivo As Integer, SecuenciaP As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosInformacionAduaneraP40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Full six-level key: Almacen, Caja, Operacion, Consecutivo, SecuenciaP and SecuenciaIA. Every
    ''' key except Operacion is bound as Int, so each must fit Int32.
    ''' </summary>
    Function ConsultaDatoInformacionAduaneraP40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                                Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatoInformacionAduaneraP40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmAcc.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Consulta los datos globales de los impuestos a trasladar y retenidos.
    ''' </summary>
    ''' <param name="BdD">Base de datos donde se ejecuta la consulta.</param>
    ''' <param name="Srvr">Servidor donde se aloja la Base de datos.</param>
    ''' <param name="Almacen">Numero del almacen.</param>
    ''' <param name="Caja">Numero de caja.</param>
    ''' <param name="Operacion">Numero de la operación.</param>
    ''' <param name="Consecutivo">Numero consecutivo.</param>
    Function ConsultaDatosImpuestosTR40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        ' ConsultaDatoImpuestosTR40 is the single-line form of this lookup and adds Secuencia to
        ' these four keys.
        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosImpuestosTR40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Function ConsultaDatoImpuestosTR40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                         Consecutivo As Integer, Secuencia As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatoImpuestosTR40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Complement rows for the whole operation. ConsultaDatoComplemento40 narrows the lookup to one
    ''' Consecutivo.
    ''' </summary>
    Function ConsultaDatosComplemento40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosComplemento40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Uses the four-part key that GrabarDatosComplementoTFD40 writes its stamp data under, so the
    ''' two methods address the same Consecutivo of an operation.
    ''' </summary>
    Function ConsultaDatoComplemento40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                                       Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatoComplemento40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Adenda rows for the whole operation, with no Consecutivo sent. ConsultaDatoAdendas40 below
    ''' narrows the lookup to one Consecutivo.
    ''' </summary>
    Function ConsultaDatosAdendas40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatosAdendas40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Shares its four-part key with GrabarDatosAdenda40 and RegrabarDatosAdenda40, so it addresses
    ''' the adenda those methods write for one Consecutivo.
    ''' </summary>
    Function ConsultaDatoAdendas40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatoAdendas40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Uses the four-part key of GrabarDatosXML40 and RegrabarDatosXML40, so it addresses the XML
    ''' those methods store for one Consecutivo.
    ''' </summary>
    Function ConsultaDatoXML40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_ConsultaDatoXML40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Starts the comprobante records for one payment, identified by Credito and NumeroDeAbono. The
    ''' concept, related-UUID, customs and part writers below take the same pair, and add Secuencia
    ''' for the rows under it.
    ''' </summary>
    Function GrabarDatosComprobante40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosComprobante40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one concept of the payment document. Text arguments pass through ValidaNulosCampoA
    ''' and numbers through ValidaNulosCampoN before binding. The second argument of each helper
    ''' call varies by field, so copy the flag of the matching field when adding a new one.
    ''' </summary>
    Function GrabarDatosConcepto40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, ClaveProdServ As Object, Cantidad As Decimal, ClaveUnidad As Object, Descripcion As Object, _
                                      ValorUnitario As Decimal, Importe As Decimal, ObjetoImp As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosConcepto40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' ClaveProdServ is bound with size 8 and ClaveUnidad with size 5. ADO.NET cuts longer
        ' input to that many characters before it reaches the procedure, so a 10-character key
        ' arrives as its first 8.
        cmAcc.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        ' Decimal arguments are bound as Float, so they travel as double. A value such as 0.1
        ' arrives as the nearest binary double rather than the exact decimal, and totals summed on
        ' the server can differ from the client's Decimal sum in the last digits.
        cmAcc.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        cmAcc.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        ' Descripcion is cut at 1000 characters here and in RegrabarDatosConceptos40, and the
        ' part methods at 4000.
        cmAcc.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        cmAcc.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        cmAcc.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' ObjetoImp holds at most 2 characters here and in GrabarDatosDoctoRelacionado40PPD, and
        ' any extra characters are cut.
        cmAcc.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(ObjetoImp, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Records one related UUID for the payment, with Secuencia ordering several relations under
    ''' the same Credito and NumeroDeAbono. The function has no As clause, so it returns Object and
    ''' callers get the reader without the SqlDataReader static type.
    ''' </summary>
    Function GrabarUUIDRelacionados40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, TipoDeRelacion As String, UUID As String)

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarUUIDRelacionados40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        ' A UUID in canonical form has 36 characters, 32 hex digits and 4 hyphens. That fits the
        ' 50 allowed here, while GrabarDatosComplementoTFD40 binds its UUID at exactly 36.
        cmAcc.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Stores the stamp data under the Almacen, Caja, Operacion and Consecutivo key.
    ''' RegrabarDatosComplementoTFD40PPD binds the same ten fields with the same sizes and helper
    ''' flags for the Credito and NumeroDeAbono key, so a change to one usually belongs in both.
    ''' </summary>
    Function GrabarDatosComplementoTFD40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, Version As String, UUID As String, FechaTimbrado As String, _
                                          RfcProvCertif As String, Leyenda As String, SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object, CodigoQR As Object, CadenaOriginal As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosComplementoTFD40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        cmAcc.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' FechaTimbrado is sized 19, exactly the length of yyyy-MM-ddTHH:mm:ss
        ' (4+1+2+1+2+1+2+1+2+1+2 = 19). Fractional seconds or a zone suffix beyond that are cut
        ' off.
        cmAcc.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        cmAcc.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        cmAcc.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' selloCFD, selloSAT and CadenaOriginal carry no size, so ADO.NET sizes each parameter
        ' from the value it is given. Long signatures and chains therefore pass whole, unlike the
        ' sized text fields around them.
        cmAcc.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        cmAcc.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        cmAcc.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR bypasses the null helpers and goes straight into an Image parameter. It must
        ' already be a byte array or DBNull.Value for the binary conversion to succeed.
        cmAcc.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        cmAcc.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Function GrabarDatosDoctoRelacionado40PPD(BdD As String, Srvr As String, Cliente As Integer, NumeroDePago As Integer, Credito As Integer, NumeroDeAbono As Integer, IdDocumento As Object, Serie As Object, Folio As Object, MonedaDR As Object, _
                                     EquivalenciaDR As Decimal, NumParcialidad As Integer, ImpSaldAnt As Decimal, ImpPagado As Decimal, ImpSaldoInsoluto As Decimal, ObjetoImp As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosDoctoRelacionado40PPD")
        cmAcc.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmAcc.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' IdDocumento is NChar of 36, a fixed-length type matching the 36-character canonical
        ' UUID. Serie is 25, Folio 50 and MonedaDR 3, and longer text is cut to those sizes.
        cmAcc.Parameters.Add("@IdDocumento", SqlDbType.NChar, 36).Value = oProcGenerales.ValidaNulosCampoA(IdDocumento, True)
        cmAcc.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        cmAcc.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Folio, True)
        cmAcc.Parameters.Add("@MonedaDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MonedaDR, True)
        ' The numeric fields here use the True flag of ValidaNulosCampoN, while the concept
        ' writers above use False. Keep the flag of the neighbouring fields when adding one.
        cmAcc.Parameters.Add("@EquivalenciaDR", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(EquivalenciaDR, True)
        cmAcc.Parameters.Add("@SaldoAnterior", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldAnt, True)
        cmAcc.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpPagado, True)
        cmAcc.Parameters.Add("@SaldoInsoluto", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldoInsoluto, True)
        cmAcc.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(ObjetoImp, True)

        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Writes one tax line for a related document, keyed by Cliente, NumeroDePago and Secuencia. It
    ''' binds the same eleven procedure parameters in the same order as
    ''' GrabarDatosImpuestosTPRT40PPD, and only the procedure name differs, so edits to one usually
    ''' apply to both.
    ''' </summary>
    Function GrabarDatosImpuestosDRRT40PPD(BdD As String, Srvr As String, Cliente As Integer, NumeroDePago As Integer, Secuencia As Integer, Base As Decimal, TipoDeImpuesto As String, _
                                 impuesto As Object, TipoFactor As Object, tasa As Decimal, importe As Decimal, ClaveImpuesto As Object, Porcentaje As Integer) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosImpuestosDRRT40PPD")
        cmAcc.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmAcc.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' TipoDeImpuesto, TipoFactor and ClaveImpuesto are bound as given, without
        ' ValidaNulosCampoA. Sizes 1, 10 and 3 still cut longer text, so a two-character
        ' TipoDeImpuesto keeps only its first character.
        cmAcc.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmAcc.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        cmAcc.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        cmAcc.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        cmAcc.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        cmAcc.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        ' Porcentaje arrives as an Integer, so only whole numbers reach @Porcentaje. A caller
        ' holding 8.5 gets it converted on the way in by VB banker's rounding: 8.5 becomes 8 and
        ' 9.5 becomes 10.
        cmAcc.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Ingresa un nuevo impuesto trasladado por concepto en la tabla de impuestos por documento de concepto.
    ''' </summary>
    ''' <param name="BdD">Base de datos donde se ejecuta la consulta.</param>
    ''' <param name="Srvr">Servidor donde se aloja la Base de datos.</param>
    ''' <param name="Cliente">Numero del cliente.</param>
    ''' <param name="NumeroDePago">Numero de pago.</param>
    ''' <param name="Secuencia">Numero consecutivo.</param>
    ''' <param name="impuesto">Impuesto. pj 001 </param>
    ''' <param name="importe">importe del impuesto en el concepto</param>
    ''' <param name="Porcentaje">Porcentaje del impuesto en el concepto.</param>
    Function GrabarDatosImpuestosRPRT40PPD(BdD As String, Srvr As String, Cliente As Integer, NumeroDePago As Integer,
                                   Secuencia As Integer, TipoDeImpuesto As String,
                                 impuesto As Object, importe As Decimal, ClaveImpuesto As Object, Porcentaje As Integer) As SqlDataReader

        ' Narrower than the DRRT and TPRT writers: no Base, TipoFactor or tasa is sent. Only the
        ' tax kind, its code, importe and Porcentaje go out, under the Cliente, NumeroDePago and
        ' Secuencia key.
        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosImpuestosRPRT40PPD")
        cmAcc.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmAcc.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmAcc.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        cmAcc.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        cmAcc.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        cmAcc.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Ingresa un nuevo impuesto trasladado por concepto en la tabla de impuestos por documento de concepto.
    ''' </summary>
    ''' <param name="BdD">Base de datos donde se ejecuta la consulta.</param>
    ''' <param name="Srvr">Servidor donde se aloja la Base de datos.</param>
    ''' <param name="Secuencia">Numero consecutivo.</param>
    ''' <param name="impuesto">Impuesto. pj 001 </param>
    ''' <param name="tasa">Tasa del impuesto.</param>
    ''' <param name="importe">importe del impuesto en el concepto</param>
    ''' <param name="Porcentaje">Porcentaje del impuesto en el concepto.</param>
    Function GrabarDatosImpuestosTPRT40PPD(BdD As String, Srvr As String, Cliente As Integer, NumeroDePago As Integer, Secuencia As Integer, Base As Decimal, TipoDeImpuesto As String,
                                 impuesto As Object, TipoFactor As Object, tasa As Decimal, importe As Decimal, ClaveImpuesto As Object, Porcentaje As Integer) As SqlDataReader

        ' Binds the same eleven procedure parameters as GrabarDatosImpuestosDRRT40PPD, with the
        ' same sizes and helper flags. Only sp_GrabarDatosImpuestosTPRT40PPD receives them
        ' instead.
        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosImpuestosTPRT40PPD")
        cmAcc.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmAcc.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        cmAcc.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmAcc.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        cmAcc.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        cmAcc.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        cmAcc.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        cmAcc.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        cmAcc.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function



    Function GrabarDatosInformacionAduanera40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, IANumeroDePedimento As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosIAXConcepto40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    Function GrabarDatosParte40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, PCantidad As Decimal, PClaveProdServ As Object, PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, _
                                      PValorUnitario As Decimal, PImporte As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosParte40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        cmAcc.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        cmAcc.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        cmAcc.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        cmAcc.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        cmAcc.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        cmAcc.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Sends the payment totals grouped by tax: retentions for IVA, ISR and IEPS, plus base and
    ''' amount pairs for the IVA16, IVA8 and IVA0 groups, the exempt base, and the total paid. These
    ''' Decimals go straight to Float without ValidaNulosCampoN. A Decimal cannot hold Nothing, so a
    ''' caller passing Nothing sends 0.
    ''' </summary>
    Function GrabarDatosComplementoPagoTotales40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Version As Object, TotalRetencionesIVA As Decimal, TotalRetencionesISR As Decimal,
                                                    TotalRetencionesIEPS As Decimal, TotalTrasladosBaseIVA16 As Decimal, TotalTrasladosImpuestoIVA16 As Decimal,
                                                    TotalTrasladosBaseIVA8 As Decimal, TotalTrasladosImpuestoIVA8 As Decimal, TotalTrasladosBaseIVA0 As Decimal,
                                                    TotalTrasladosImpuestoIVA0 As Decimal, TotalTrasladosBaseIVAExento As Decimal,
                                                    MontoTotalPagos As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosComplementoPagoTotales40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@TotalRetencionesIVA", SqlDbType.Float).Value = TotalRetencionesIVA
        cmAcc.Parameters.Add("@TotalRetencionesISR", SqlDbType.Float).Value = TotalRetencionesISR
        cmAcc.Parameters.Add("@TotalRetencionesIEPS", SqlDbType.Float).Value = TotalRetencionesIEPS
        cmAcc.Parameters.Add("@TotalTrasladosBaseIVA16", SqlDbType.Float).Value = TotalTrasladosBaseIVA16
        cmAcc.Parameters.Add("@TotalTrasladosImpuestoIVA16", SqlDbType.Float).Value = TotalTrasladosImpuestoIVA16
        cmAcc.Parameters.Add("@TotalTrasladosBaseIVA8", SqlDbType.Float).Value = TotalTrasladosBaseIVA8
        cmAcc.Parameters.Add("@TotalTrasladosImpuestoIVA8", SqlDbType.Float).Value = TotalTrasladosImpuestoIVA8
        cmAcc.Parameters.Add("@TotalTrasladosBaseIVA0", SqlDbType.Float).Value = TotalTrasladosBaseIVA0
        cmAcc.Parameters.Add("@TotalTrasladosImpuestoIVA0", SqlDbType.Float).Value = TotalTrasladosImpuestoIVA0
        cmAcc.Parameters.Add("@TotalTrasladosBaseIVAExento", SqlDbType.Float).Value = TotalTrasladosBaseIVAExento
        cmAcc.Parameters.Add("@MontoTotalPagos", SqlDbType.Float).Value = MontoTotalPagos
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Graba los datos globales del comprobante.
    ''' </summary>
    ''' <param name="BdD">Base de datos donde se ejecuta la consulta.</param>
    ''' <param name="Srvr">Servidor donde se aloja la Base de datos.</param>
    ''' <param name="Cliente">Clave del cliente.</param>
    Function GrabarDatosComplementoPago40PPD(BdD As String, Srvr As String, Cliente As Integer, FechaPago As Object, FormaDePagoP As Object, Moneda As Object,
                                             TipoCambioP As Decimal, Monto As Decimal, NumOperacion As Object, RfcEmisorCtaOrd As Object, Institucion As Object,
                                             CtaOrdenante As Object, RfcEmisorCtaBen As Object, CtaBeneficiario As Object, TipoCadPago As Object, CertPago As Object, CadPago As Object, SelloPago As Object) As SqlDataReader

        ' Writes the payment node for a Cliente and takes no Credito or NumeroDeAbono, unlike the
        ' other PPD writers. Most Object arguments pass through ValidaNulosCampoA, but FechaPago
        ' is used late-bound and FormaDePagoP is bound as given.
        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_GrabarDatosComplementoPago40PPD")
        cmAcc.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' FechaPago is trimmed and split by position. Characters 1 to 10 become the date and
        ' characters 12 to 19 the time, skipping character 11. For yyyy-MM-ddTHH:mm:ss that gives
        ' yyyy-MM-dd and HH:mm:ss. Mid returns an empty string when the start lies past the end,
        ' so a value of 10 characters or fewer yields an empty time. FechaPago must not be
        ' Nothing, because the late-bound Trim call needs an object.
        cmAcc.Parameters.Add("@FechaDelPago", SqlDbType.NChar, 10).Value = Mid(FechaPago.trim, 1, 10)
        cmAcc.Parameters.Add("@HoraDelPago", SqlDbType.NChar, 8).Value = Mid(FechaPago.trim, 12, 8)
        ' FormaDePagoP is bound as given into NChar of 2, with no helper. TipoCambioP and Monto
        ' also go straight to Float.
        cmAcc.Parameters.Add("@FormaDePagop", SqlDbType.NChar, 2).Value = FormaDePagoP
        cmAcc.Parameters.Add("@MonedaP", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        cmAcc.Parameters.Add("@TipoDeCambioP", SqlDbType.Float).Value = TipoCambioP
        cmAcc.Parameters.Add("@Monto", SqlDbType.Float).Value = Monto
        cmAcc.Parameters.Add("@Documento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumOperacion, True)
        cmAcc.Parameters.Add("@RfcEmisorCuentaOrdenante", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        cmAcc.Parameters.Add("@Institucion", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Institucion, True)
        ' @NomBancoOrdExt is always sent as an empty string. No argument feeds it.
        cmAcc.Parameters.Add("@NomBancoOrdExt", SqlDbType.NChar, 3).Value = ""
        cmAcc.Parameters.Add("@CtaOrdenante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaOrdenante, True)
        cmAcc.Parameters.Add("@RfcEmisorCtaBen", SqlDbType.NChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaBen, True)
        cmAcc.Parameters.Add("@CtaBeneficiario", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaBeneficiario, True)
        cmAcc.Parameters.Add("@TipoCadenaPago", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadPago, True)
        ' CertPago, CadPago and SelloPago are each cut at 1000 characters. SelloPago alone uses
        ' the False flag of ValidaNulosCampoA.
        cmAcc.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        cmAcc.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        cmAcc.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, False)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Function GrabarDatosIAPorParte40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Secuencia As Integer, PIANumeroDePedimento As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosIAXParte40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Adds adenda text of up to 4000 characters under the four-part operation key.
    ''' TSGrabarFactura40 calls the same sp_GrabarDatosAdenda40 inside its transaction, but binds
    ''' through AddWithValue, so there the text is not cut.
    ''' </summary>
    Function GrabarDatosAdenda40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, Adenda As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosAdenda40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' XML is bound as Image without null handling, so it must be a byte array or DBNull.Value.
    ''' TSGrabarFactura40 sends the same procedure this value through AddWithValue, where the SQL
    ''' type comes from the .NET type instead.
    ''' </summary>
    Function GrabarDatosXML40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, XML As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_GrabarDatosXML40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function



    ''' <summary>
    ''' Stores up to three files for one payment: the PDF, the XML and the cancellation XML, each as
    ''' a name and a byte array. The procedure's answer is reduced to a Boolean here, so callers
    ''' never see the reader or the connection.
    ''' </summary>
    Function GrabarPDFyXML40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, NombrePDF As String, FacturaPDF As Byte(), NombreXML As String, FacturaXML As Byte(), NombreXMLC As String, XMLCancelacion As Byte())  As Boolean

        Dim Resultado As Boolean = False

        Dim cnAcc As New SqlClient.SqlConnection
        Dim CmApc As New SqlClient.SqlCommand
        cnAcc = Nothing
        CmApc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, CmApc, "sp_GrabarFacturaPDF_XML_XMLC_PPD")
        CmApc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        CmApc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono

        CmApc.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' A Nothing array becomes DBNull.Value, so the Image parameter carries SQL NULL and a
        ' missing file stays empty. IIf evaluates both branches, which is harmless here because
        ' each is a plain value. The same mapping applies to FacturaXML and XMLCancelacion.
        CmApc.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        CmApc.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        CmApc.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)
        CmApc.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        CmApc.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)
        AbrirConexion(cnAcc)

        Dim rsApc As SqlDataReader = CmApc.ExecuteReader(CommandBehavior.CloseConnection)
        ' Only the first row is read, and its Resultado column decides the result. Traced: a row
        ' with "OK" gives True, a row with any other text gives False, and no row leaves the
        ' initial False. The comparison is late-bound on the column value.
        If rsApc.Read() Then Resultado = (rsApc("Resultado") = "OK")
        ' Closing the reader also closes the connection because of CloseConnection. The caller
        ' receives only a Boolean and has no reader to close, so the connection is released here.
        rsApc.Close()

        Return Resultado

    End Function


    ''' <summary>
    ''' Writes a whole invoice in one transaction. The steps run in fixed order: comprobante,
    ''' concept, concept customs data, part, part customs data, tax line, adenda and XML. Each step
    ''' is a separate stored procedure on one shared connection, fed with one set of arguments per
    ''' call. The method returns the dtsTrans variable, which holds Nothing, so callers learn of
    ''' success by the absence of an exception.
    ''' </summary>
    Public Function TSGrabarFactura40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeFactura As String, _
                                      ByVal cSecuencia As Integer, ByVal cCantidad As Decimal, ByVal cUnidad As Object, ByVal cNoIdentificacion As Object, ByVal cDescripcion As Object, _
                                      ByVal cValorUnitario As Decimal, ByVal cImporte As Decimal, ByVal cCuentaPredial As Object, _
                                      ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal IAValorUnitario As Decimal, ByVal IAImporte As Decimal, ByVal IACuentaPredial As Object, ByVal IAIR_Importe As Decimal, ByVal IAIT_Importe As Decimal, _
                                       ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, _
                                      ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal, _
                                      ByVal SecuenciaPIA As Integer, ByVal PIASecuenciaIA As Integer, ByVal PIANumero As Object, ByVal PIAFecha As Object, ByVal PIAAduana As Object, ByVal PIAValorUnitario As Decimal, ByVal PIAImporte As Decimal, ByVal PIACuentaPredial As Object, ByVal PIAIR_Importe As Decimal, ByVal PIAIT_Importe As Decimal, _
                                      ByVal SecuenciaI As Integer, ByVal iSecuenciaRT As Integer, ByVal iTipoDeImpuesto As String, ByVal iImpuesto As Object, ByVal iTasa As Decimal, ByVal iImporte As Decimal, _
                                      ByVal Adenda As Object, ByVal XML As Object) As DataSet

        Dim dtsTrans As DataSet = Nothing
        Dim cnAcc As New SqlClient.SqlConnection
        ' The shared BaseDeDatos and Server are set first so that PrepararConexion can build the
        ' connection string from them. cnAcc itself only serves as the source of that string.
        BaseDeDatos = BdD
        Server = Srvr
        'Preparar la conexión.
        PrepararConexion(cnAcc)
        'Iniciar la transacion
        Using cnTrans As New SqlClient.SqlConnection(cnAcc.ConnectionString)
            ' A second connection, built from cnAcc's ConnectionString, does all the work. The
            ' Using block disposes it on every exit. Disposing a connection with an uncommitted
            ' transaction rolls that transaction back, so a failure at any step undoes the earlier
            ' steps too.
            Dim Conexion As SqlClient.SqlConnection = cnTrans
            AbrirConexion(Conexion)
            ' BeginTransaction needs an open connection, which is why AbrirConexion runs just
            ' before it. Every command below must have its Transaction set to this object;
            ' SqlClient refuses to run a command without it on a connection that has a pending
            ' local transaction.
            Dim Transaccion As SqlClient.SqlTransaction = cnTrans.BeginTransaction
            Try
                '1. Guardar Datos del Comprobante
                Dim cmTrans As New SqlClient.SqlCommand
                ' Conexion is reset to cnTrans before each command is prepared, so every step runs
                ' on the connection that owns the transaction.
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosComprobante40")
                cmTrans.Transaction = Transaccion
                ' AddWithValue infers SQL types from the .NET values. Integer becomes Int, Long
                ' Operacion becomes BigInt, Decimal stays Decimal, and String becomes NVarChar
                ' sized to the value. None of the size limits of the single-call writers apply
                ' inside this transaction.
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmTrans.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                ' ExecuteReader().Close() runs the procedure and discards any rows. The reader
                ' must be closed before the next command, since a connection allows only one open
                ' reader unless MARS is enabled.
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()
                '2. Guardar conceptos
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosConceptos40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                cmTrans.Parameters.AddWithValue("@Secuencia", cSecuencia)
                ' Concept values go through the same helpers as RegrabarDatosConceptos40, but with
                ' inferred types. cCuentaPredial uses the False flag here, while that method uses
                ' True for the same field.
                cmTrans.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                cmTrans.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                cmTrans.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                cmTrans.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                cmTrans.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                cmTrans.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                cmTrans.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()
                '3. Guardar informacionAduanera_a_Concepto
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosInformacionAduanera40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The concept customs step is keyed by SecuenciaIA directly under Consecutivo,
                ' with no concept sequence. That matches the key
                ' RegrabarDatosInformacionAduanera40 and ConsultaDatosInformacionAduanera40XACOSS
                ' use.
                cmTrans.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                cmTrans.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                cmTrans.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                cmTrans.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()


                '4. Guardar parte
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosParte40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' The part step sends SecuenciaP and the P-prefixed parameter names, the same
                ' names RegrabarDatosParte40 binds.
                cmTrans.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                cmTrans.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                cmTrans.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                cmTrans.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                cmTrans.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                cmTrans.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                cmTrans.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()

                '5. Guardar parte_Informacion_aduanera
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosPInformacionAduanera40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaPIA goes to @SecuenciaP and PIASecuenciaIA to @SecuenciaIA. Pass the
                ' part's SecuenciaP as SecuenciaPIA for the part written in step 4 and its customs
                ' row to share a key.
                cmTrans.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                cmTrans.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                cmTrans.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                cmTrans.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                cmTrans.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()

                '6. Guardar impuestosRT
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosImpuestosRT40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' SecuenciaI is sent as @Secuencia and iSecuenciaRT as @SecuenciaRT, the same pair
                ' RegrabarDatosImpuestosRT40 takes. importe uses the True flag of
                ' ValidaNulosCampoN and tasa uses False, matching that method.
                cmTrans.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                cmTrans.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                cmTrans.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                cmTrans.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                cmTrans.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                cmTrans.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()


                '8. Guardar Adenda
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosAdenda40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' Adenda is bound without a size here, so text beyond 4000 characters is not cut
                ' by the client, unlike in GrabarDatosAdenda40.
                cmTrans.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()

                '9. Guardar XML
                cmTrans = New SqlClient.SqlCommand
                Conexion = cnTrans
                PrepararComandoPA(Conexion, cmTrans, "sp_GrabarDatosXML40")
                cmTrans.Transaction = Transaccion
                cmTrans.Parameters.AddWithValue("@Almacen", Almacen)
                cmTrans.Parameters.AddWithValue("@Caja", Caja)
                cmTrans.Parameters.AddWithValue("@Operacion", Operacion)
                cmTrans.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' XML goes through AddWithValue untouched, so a byte array is inferred as
                ' VarBinary rather than the Image type of GrabarDatosXML40.
                cmTrans.Parameters.AddWithValue("@XML", XML)
                cmTrans.ExecuteReader().Close()
                cmTrans.Dispose()
                ' Commit runs only after all eight procedures have returned. An exception before
                ' this point skips it, and disposal at the end of Using rolls everything back.
                Transaccion.Commit()


            Catch ex As Exception
                ' Throw without an argument rethrows the same exception with its original stack
                ' trace. The Catch does nothing else, so cleanup and rollback are left to the
                ' Using block.
                Throw

            End Try
        End Using

        Return dtsTrans
    End Function

#End Region

#Region "Regrabar"

    ''' <summary>
    ''' Rewrites the comprobante header for one payment, keyed by Credito and NumeroDeAbono. Folio
    ''' arrives as Object and is bound as BigInt through ValidaNulosCampoN, while Serie is cut at 25
    ''' characters.
    ''' </summary>
    Function RegrabarDatosComprobante40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Version As Object, Serie As Object, Folio As Object, Fecha As Object, Sello As Object, FormaDePago As Object, _
                      NoCertificado As Object, Certificado As Object, Subtotal As Decimal, Moneda As Object, Total As Decimal, ImporteEnLetra As Object, TipoDeComprobante As Object, Exportacion As Object, LugarExpedicion As Object, Confirmacion As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_RegrabarDatosComprobante40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        cmAcc.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        cmAcc.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(Folio, False)
        ' @fecha is sized 19, the length of yyyy-MM-ddTHH:mm:ss, the same as FechaTimbrado in the
        ' stamp writers. A longer timestamp keeps only its first 19 characters.
        cmAcc.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
        ' Sello and Certificado each get 4000 characters and formaDePago 256. Text beyond those
        ' sizes is cut on the client before the procedure runs.
        cmAcc.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Sello, True)
        cmAcc.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        ' noCertificado is limited to 20 characters. Any longer value is cut to its first 20.
        cmAcc.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NoCertificado, True)
        cmAcc.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        cmAcc.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Subtotal, False)
        cmAcc.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        cmAcc.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Total, False)
        cmAcc.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        cmAcc.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TipoDeComprobante, True)
        ' Exportacion allows 2 characters and Confirmacion 5. Both pass through ValidaNulosCampoA
        ' with the True flag, like the other text fields here.
        cmAcc.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Exportacion, True)
        cmAcc.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(LugarExpedicion, True)
        cmAcc.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Rewrites the issuer for one payment. Every field, including the Integer Numero, passes
    ''' through the null helpers with the True flag. The RFC is limited to 13 characters and the
    ''' name to 256.
    ''' </summary>
    Function RegrabarDatosEmisor40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Numero As Integer, rfc As Object, nombre As Object, FacAtrAdquiriente As Object, RegimenFiscal As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_RegrabarDatosEmisor40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        cmAcc.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        cmAcc.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        cmAcc.Parameters.Add("@Emisor_FacAtrAdquiriente", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FacAtrAdquiriente, True)
        ' CStr runs before the helper, so Nothing becomes an empty string. A DBNull.Value argument
        ' raises InvalidCastException in CStr and never reaches ValidaNulosCampoA. The result is
        ' then cut to 3 characters.
        cmAcc.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(CStr(RegimenFiscal), True)
        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Function RegrabarDatosReceptor40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Numero As Integer, Rfc As Object, Nombre As Object, ResidenciaFiscal As Object, NumRegIdTrib As Object, UsoCFDI As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_RegrabarDatosReceptor40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        cmAcc.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(Rfc, True)
        cmAcc.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        cmAcc.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)
        cmAcc.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        cmAcc.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)

        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Rewrites the two tax totals of one comprobante under the four-part operation key. Retained
    ''' and transferred totals both pass through ValidaNulosCampoN with the False flag and go as
    ''' Float.
    ''' </summary>
    Function RegrabarDatosTotalImpuestos40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, totalImpuestosRetenidos As Decimal, totalImpuestosTrasladados As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosTotalImpuestos40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        cmAcc.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Mirrors GrabarDatosComplementoTFD40 field for field: the same ten stamp fields, sizes and
    ''' helper flags. Only the key differs, Credito and NumeroDeAbono instead of the operation key.
    ''' </summary>
    Function RegrabarDatosComplementoTFD40PPD(BdD As String, Srvr As String, Credito As Integer, NumeroDeAbono As Integer, Version As String, UUID As String, FechaTimbrado As String, _
                                 RfcProvCertif As String, Leyenda As String, SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object, CodigoQR As Object, CadenaOriginal As Object) As SqlDataReader

        Dim CnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        CnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnAcc)
        PrepararComandoPA(CnAcc, cmAcc, "sp_RegrabarDatosComplementoTFD40PPD")
        cmAcc.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmAcc.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        cmAcc.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        cmAcc.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        cmAcc.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        cmAcc.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        cmAcc.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        cmAcc.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        cmAcc.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        cmAcc.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR is bound raw into an Image parameter, so it must already be a byte array or
        ' DBNull.Value.
        cmAcc.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        cmAcc.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        AbrirConexion(CnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Rewrites a concept under Consecutivo. No concept sequence is sent, so the key is the
    ''' operation plus Consecutivo. IR_Importe and IT_Importe are two separate Float values that
    ''' pass through ValidaNulosCampoN with the False flag.
    ''' </summary>
    Function RegrabarDatosConceptos40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, _
                          Consecutivo As Integer, cantidad As Decimal, unidad As Object, noIdentificacion As Object, descripcion As Object, valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosConceptos40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        cmAcc.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        cmAcc.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' Descriptions are cut at 1000 characters here, as GrabarDatosConcepto40PPD does.
        cmAcc.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        cmAcc.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        cmAcc.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' cuentaPredial uses the True flag and is limited to 256 characters. Step 2 of
        ' TSGrabarFactura40 passes the same field with False.
        cmAcc.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        cmAcc.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        cmAcc.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)

        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Rewrites one customs entry of a concept, addressed by SecuenciaIA under Consecutivo. IAFecha
    ''' is sized 10, the length of yyyy-MM-dd, so a value with a time part keeps only its date.
    ''' IAAduana allows 256 characters.
    ''' </summary>
    Function RegrabarDatosInformacionAduanera40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object _
                                         , valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosInformacionAduanera40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        cmAcc.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        cmAcc.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        cmAcc.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Rewrites one part addressed by SecuenciaP. It keeps the P-prefixed parameter names of step 4
    ''' in TSGrabarFactura40 and allows 4000 characters of description, against 1000 for concepts.
    ''' </summary>
    Function RegrabarDatosParte40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, SecuenciaP As Integer, PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object, PDescripcion As Object, _
                                 PValorUnitario As Decimal, PImporte As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosParte40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmAcc.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        cmAcc.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        cmAcc.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        cmAcc.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        cmAcc.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        cmAcc.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Addressed by SecuenciaP and SecuenciaIA under Consecutivo, the same pair
    ''' ConsultaDatoInformacionAduaneraP40 uses to look up a single entry. IAFecha is again limited
    ''' to the 10 characters of yyyy-MM-dd.
    ''' </summary>
    Function RegrabarDatosPInformacionAduanera40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer, _
                                         IANumero As Object, IAFecha As Object, IAAduana As Object, valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal, IT_Importe As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosPInformacionAduanera40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        cmAcc.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        cmAcc.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        cmAcc.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        cmAcc.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function


    ''' <summary>
    ''' Rewrites one tax line addressed by Secuencia and SecuenciaRT. TipoDeImpuesto is bound raw at
    ''' 1 character, so only its first character is kept. importe uses the True flag and tasa the
    ''' False flag, as in step 6 of TSGrabarFactura40.
    ''' </summary>
    Function RegrabarDatosImpuestosRT40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, Secuencia As Integer, SecuenciaRT As Integer,
                                TipoDeImpuesto As String, impuesto As Object, tasa As Decimal, importe As Decimal) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosImpuestosRT40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmAcc.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        cmAcc.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        cmAcc.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        cmAcc.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        cmAcc.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function



    ''' <summary>
    ''' Same key and 4000-character limit as GrabarDatosAdenda40; only the procedure differs,
    ''' sp_RegrabarDatosAdenda40.
    ''' </summary>
    Function RegrabarDatosAdenda40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, Adenda As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosAdenda40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same four-part key as GrabarDatosXML40. XML is bound raw as Image, so it must be a byte
    ''' array or DBNull.Value.
    ''' </summary>
    Function RegrabarDatosXML40(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, XML As Object) As SqlDataReader

        Dim cnAcc As New SqlClient.SqlConnection
        Dim cmAcc As New SqlClient.SqlCommand
        cnAcc = Nothing
        cmAcc = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnAcc)
        PrepararComandoPA(cnAcc, cmAcc, "sp_RegrabarDatosXML40")
        cmAcc.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmAcc.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmAcc.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmAcc.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        cmAcc.Parameters.Add("@XML", SqlDbType.Image).Value = XML
        AbrirConexion(cnAcc)

        Return cmAcc.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

#End Region

End Class
