' Cancels and queries stamped CFDI 4.0 invoices through the TCancelacion.Cancelacion service,
' either one at a time, as a batch, or as a global invoice, and stores the service's
' acknowledgement in the database. Each public method first gets credentials from
' InformacionDePaqueteClienteParaGenerarFacturas and loads the warehouse row from
' DSDatosParaCancelar into the class fields: folder paths, key and certificate bytes, and their
' file names. It then creates the folders and checks the settings with ValidaArchivosBaseSAT. Next
' it writes the key and certificate under the utilities folder, turns them into the
' llaveCertificado and certificado strings, writes a request XML there and sends that file's text.
' The reply is saved to a file and parsed into ByRef status or error values. For cancellations
' that come back clean, one stamp is counted, the acknowledgement file is moved to the XML folder
' and saved, and the temporary files are deleted.
Imports VB = Microsoft.VisualBasic
Imports System.Xml
Imports System.IO
Imports System.Drawing.Printing

''' <summary>
''' One instance keeps the paths and key material of its latest call in fields that every public
''' method reloads before use and every private helper reads, so two calls running at once on the
''' same instance would overwrite each other's values.
''' </summary>
Public Class clsGenerarCancelacion40


#Region "VARIABLES PERMANENTES"

    'Manejo de base de datos
    '************************

    Private oPGTimbres As New clsProcGenerales.clsTimbres
    ''' <summary>
    ''' Warehouse data set replaced on every call; only the first row of its "Almacen" table is
    ''' read.
    ''' </summary>
    Private dsInformacion As DataSet
    ''' <summary>
    ''' Source of DSDatosParaCancelar, which is called with database, server and warehouse number in
    ''' that order.
    ''' </summary>
    Private oFacturar As New evdeRia.clsFacturacion

    'General para todas las propiedades
    '**********************************

    ' Informacion SAT
    ' ****************

    Private RAU As String = "" ' Ruta de utilerias
    ''' <summary>
    ''' The folder paths are joined directly to file names, so each is expected to end with a
    ''' separator; the folder-creation blocks drop the last character to get the directory itself.
    ''' </summary>
    Private RAF_PDF As String = "" ' Ruta archivo de facturas PDF
    Private RAF_XML As String = "" ' Ruta archivo de facturas XML
    Private RAF_LOG As String = "" ' Ruta archivos log
    ''' <summary>
    ''' Raw key bytes from the archivoKey column, or Nothing when the column is DBNull;
    ''' ValidaArchivosBaseSAT returns 3 while this is Nothing.
    ''' </summary>
    Private binarioKey() As Byte ' Archivo Key
    ''' <summary>
    ''' Certificate bytes from archivoCer, Nothing on DBNull, which makes validation return 4.
    ''' </summary>
    Private binarioCer() As Byte ' Archivo Cer
    ''' <summary>
    ''' PFX bytes, loaded only by GenerarCancelacionMultipleCFDI40 and passed there to the signing
    ''' library.
    ''' </summary>
    Private binarioPFX() As Byte ' Archivo PFX

    ''' <summary>
    ''' File names under RAU where the key and certificate bytes are written and later deleted;
    ''' blank names make validation return 5 and 6.
    ''' </summary>
    Private NombreKey As String = ""
    Private NombreCer As String = ""

#End Region

#Region "OBJETOS USADOS"
    ''' <summary>
    ''' Stream field reused for writing the key and certificate files; each write assigns a new
    ''' FileStream to it.
    ''' </summary>
    Private wFile As System.IO.FileStream
    ''' <summary>
    ''' Writer handed to the oProcGenerales text-file helpers that dump service replies and process
    ''' output to disk.
    ''' </summary>
    Private objStreamWriter As System.IO.StreamWriter
    Private objStreamReader As System.IO.StreamReader
#End Region

#Region "DEFINICION DE DATASET DE INFORMACION"

    '***** VALOR DE ARREGLOS ********

    Private Const ele_Caja = 0
    ''' <summary>
    ''' Row indexes into the first dimension of ArrUUIDS, with one column per invoice; Caja is row 0
    ''' above. The save loops read rows 0 to 2 and the batch request builder rows 3, 4, 5, 8 and 9;
    ''' dllSignature's CreaFirmaParaCancelacion reads the same rows by number, so a change here must
    ''' also be made there.
    ''' </summary>
    Private Const ele_Operacion = 1
    Private Const ele_Consecutivo = 2
    ''' <summary>
    ''' Rows 3 to 5 become the rfcReceptor, UUID and total attributes of each Folio element in the
    ''' batch request built here.
    ''' </summary>
    Private Const ele_RFCReceptor = 3
    Private Const ele_UUID = 4
    Private Const ele_Total = 5

    Private Const ele_Folio = 6
    Private Const ele_Serie = 7

    ''' <summary>
    ''' Row 8 is written as the motivo attribute; row 9 is added as folioSustitucion only when row 8
    ''' equals the string "01".
    ''' </summary>
    Private Const ele_ClaveDeCancelacion = 8
    Private Const ele_FolioSustitucion = 9


    '*** VALOR DE RESPUESTAS ***
    Private Const rc_EsValido = 0
    ''' <summary>
    ''' Rows of ArrRCancelacion in GenerarTimbradoMultiple40: the reply attributes esValido, UUID,
    ''' Estatus, Fecha, tipoCancelacion, codigo and mensaje map to rows 0 through 6 in that order.
    ''' </summary>
    Private Const rc_UUID = 1
    Private Const rc_Estatus = 2
    Private Const rc_FechaTimbrado = 3
    Private Const rc_TipoDeCancelacion = 4
    Private Const rc_Codigo = 5
    Private Const rc_Errores = 6

    ''' <summary>
    ''' This is an upper bound, not a count: rows 0 to 6 give seven fields, as in ReDim
    ''' ArrRCancelacion(rc_Columnas, 0).
    ''' </summary>
    Private Const rc_Columnas = 6


#End Region


#Region "Funciones Hijas"

    ''' <summary>
    ''' Queries the status of one stamped invoice by building a ConsultaCfdi request that carries
    ''' the warehouse key and certificate and sending it through ConsultaComprobante. The
    ''' CodigoEstatus, EsCancelable, Estado and EstatusCancelacion texts of the reply are copied
    ''' into the ByRef arguments. The method returns "Procesado" once the reply is parsed, or an
    ''' empty value on every earlier exit, with CodError and MsgError naming the failed step; with
    ''' no As clause, the result is typed Object.
    ''' </summary>
    Public Function ConsultaComprobanteCDFI40(ByVal SRV As String,
                                      ByVal BDD As String,
                                      ByVal Almacen As Integer,
                                      ByVal RFCEmisor As String,
                                      ByVal RFCReceptor As String,
                                      ByVal UUID As String,
                                      ByVal Total As Decimal,
                                      ByVal Folio As Integer,
                                      ByVal Serie As String,
                                      ByRef CodigoEstatus As String,
                                      ByRef EsCancelable As String,
                                      ByRef Estado As String,
                                      ByRef EstatusCancelacion As String,
                             Optional ByRef CodError As String = "",
                             Optional ByRef MsgError As String = "")

        ' Stays empty until the reply parser sets it, so an empty result means the query stopped
        ' before reaching the service.
        Dim bAParametros As String = ""
        Dim iRes As Integer = 0

        Dim Sello As String = ""
        Dim Certificado As String = ""

        ' Filled by reference from the package lookup: iD and driverV3_3 are later sent with the
        ' request, and IdCliente and SC are what the cancellation methods use to count a stamp.
        Dim IdCliente As Integer = 0
        Dim SC As Integer = 0
        Dim iD As String = ""
        Dim driverV3_3 As String = ""
        Dim Paquete As Integer = 0
        Dim IdPersonalizado As Integer = 0
        Dim UserName As String = ""
        Dim PassWord As String = ""

        ' Sets the class-level server and database names that the save helpers pass to the
        ' database routines.
        Servidor = SRV
        BaseDeDatos = BDD

        ' A positive result is treated as an error code from the package lookup and ends the call
        ' as ERR.PAQUETE; zero or below continues.
        iRes = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdCliente, SC, iD, driverV3_3, Paquete, IdPersonalizado, UserName, PassWord)

        If (iRes > 0) Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & iRes.ToString.Trim & "]"
            Return bAParametros
        End If

        ' Replaces the shared data set; every field below is read from the first Almacen row.
        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        ' An empty Almacen table ends the call with ALM002 before any folder or file is touched.
        If (dsInformacion.Tables("Almacen").Rows.Count > 0) Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            ' DBNull becomes Nothing so that ValidaArchivosBaseSAT can detect a missing key; any
            ' other value is assigned to the Byte array by implicit conversion from Object.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return bAParametros
        End If

        ' 1. Crear en automático las carpetas que sean necesarias para los archivos
        '       R_UTILERIAS
        '       RAF_XML
        '       RAF_PDF

        Try
            ' Comparing with "" is true for any non-blank path, so blank settings skip folder
            ' creation and are left for validation to report.
            If RAU.ToString.Trim > "" Then
                ' Mid from position 1 with the trimmed length minus one drops the trailing
                ' separator: "C:\Util\" becomes "C:\Util", which is created if absent.
                If Not Directory.Exists(VB.Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            ' A folder error only shows a message box and processing continues; a folder that is
            ' still missing makes the later file writes under it fail.
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validar configuracion SAT
        iRes = ValidaArchivosBaseSAT()

        ' CodError is cleared on success, so any code the caller passed in is discarded from here
        ' on; a failure gives "ERR:BASESAT" followed by the number, such as "ERR:BASESAT7" for a
        ' missing log path.
        If (iRes = 0) Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & iRes
        End If

        ' The messages follow ValidaArchivosBaseSAT's numbers; the PDF path has no message because
        ' it is never validated.
        Select Case iRes
            Case 1
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If iRes > 0 Then
            Return bAParametros
        End If


        ' This first pass runs with empty Certificado and Sello, since the key files do not exist
        ' yet; it only lets the check below confirm that the request file can be written under
        ' RAU, and step 5 rewrites it with the real values.
        GeneraConsultaComprobanteXML40(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total, Certificado, Sello)

        ' The name joins the folio and the trimmed serie with no separator, so folio 15 and serie
        ' "A " give ConsComprobante15A.xml. A Nothing UUID makes the builder write nothing, and
        ' this check then ends the call.
        If Not File.Exists((RAU) & "ConsComprobante" & Folio & Serie.Trim & ".xml") Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de ConsComprobante XML correspondiente. PROCESO CANCELADO"
            Return bAParametros
        End If

        ' 2. Generar el archivo .PEM

        ' Eliminar archivos PEM si es que hay alguno de la facturacion anterior

        If File.Exists((RAU.Trim & NombreKey.Trim)) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If

        ' Generar el archivo de llave (KEY) 

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreKey.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'en binarioLLave(Rs("archivoKey)) --> Contiene el archivo de llave (KEY)

            wFile.Write(binarioKey, 0, binarioKey.Length)

            ' Closing flushes the bytes, so the file is complete when step 4 reads it back.
            wFile.Close()

            ' On failure the cleanup helper removes any key and certificate files that exist under
            ' RAU.
            If Not File.Exists((RAU.Trim & NombreKey.Trim)) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

                Return bAParametros
            End If

        Catch ex As Exception
            ' A Nothing binarioKey cannot reach this point because validation stops first, so
            ' exceptions here come from creating or writing the file.
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return bAParametros
        End Try

        ' 3. Crear el archivo que contiene el cer en texto
        ' Eliminar archivos CER si es que hay alguno de la facturacion anterior

        'Obtener el archivo CER.TXT que esta en el campo Almacen.binarioCertTxt
        'e insertarlo en el archivo CER.TXT.

        If File.Exists((RAU & NombreCer.Trim)) Then
            File.Delete(RAU & NombreCer.Trim)
        End If

        ' The certificate write passes Length - 1 as the count, so every byte except the last is
        ' written: a 1200-byte value gives a 1199-byte file.
        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreCer.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'binarioCertTxt(Rs("archivoCer)) --> Contiene el archivo de Certificado del SAT

            wFile.Write(binarioCer, 0, binarioCer.Length - 1)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreCer.Trim)) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return bAParametros
        End Try

        ' 4. Generar el sello digital

        ' Quitar los enters del archivo .PEM

        Sello = QuitarSaltosAUnArchivo((RAU & NombreKey.Trim))
        ' Step 4 passes the key file's text to DecodePEMKey, Base64-encodes the UTF-8 bytes of the
        ' result's ToString into Sello, and uses Sello as the llaveCertificado attribute.
        Dim oG3 As New G3SOpenSSLKey.G3SOpenSSL
        Dim clave As Object

        clave = oG3.DecodePEMKey(Sello)

        ' This is Base64 of UTF-8 text, so a decoded string "AB" becomes "QUI=".
        Sello = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(clave.ToString))

        ' Certificado is the certificate file's text as returned by QuitarSaltosAUnArchivo and is
        ' not Base64-encoded here.
        Certificado = QuitarSaltosAUnArchivo((RAU & NombreCer.Trim))

        ' 5. Creacion del archivo XML para la consulta
        GeneraConsultaComprobanteXML40(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total, Certificado, Sello)


        ' The final request file's text goes out with the package credentials iD and driverV3_3,
        ' and the reply comes back as an XmlNode that GenerarConsComprobante40 parses.
        Dim CONSObj As New TCancelacion.Cancelacion

        Dim xmlcons As Xml.XmlNode = CONSObj.ConsultaComprobante(QuitarSaltosAUnArchivo((RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml")), iD, driverV3_3)

        ' 6 Leer la respuesta de la consulta
        bAParametros = GenerarConsComprobante40(xmlcons, RAU, Folio, Serie, CodigoEstatus, EsCancelable, Estado, EstatusCancelacion)

        ' Borrar archivos generados
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

        ' The ConsComprobante file now holds the reply and is not among the files the cleanup
        ' deletes, so it stays under RAU.
        Return bAParametros

    End Function

    ''' <summary>
    ''' Cancels one invoice. Setup and key handling match the status query; then a Cancelacion
    ''' request with motivo and an optional folioSustitucion goes through CancelarComprobante, and
    ''' GenerarTimbrado40 parses the reply. When the reply is accepted, the method counts a stamp,
    ''' moves the RCancelacionG acknowledgement into RAF_XML, stores it against Caja, Operacion and
    ''' Consecutivo, and returns the reply's Fecha. On any error it returns an empty string and sets
    ''' CodError and MsgError.
    ''' </summary>
    Public Function GenerarCancelacionCFDI40(ByVal SRV As String,
                                      ByVal BDD As String,
                                      ByVal Almacen As Integer,
                                      ByVal Caja As Integer,
                                      ByVal Operacion As Long,
                                      ByVal Consecutivo As Integer,
                                      ByVal RFCEmisor As String,
                                      ByVal RFCReceptor As String,
                                      ByVal Fecha As String,
                                      ByVal UUID As String,
                                      ByVal Total As Decimal,
                                      ByVal Folio As Integer,
                                      ByVal Serie As String,
                                      ByVal ClaveDeCancelacion As String,
                                      ByVal FolioSustitucion As Object,
                                      ByVal VersionDeDemostracion As Boolean,
                                      ByRef TipoDeCancelacion As String,
                             Optional ByRef CodError As String = "",
                                      Optional ByRef MsgError As String = "") As String

        Dim bAParametros As String = ""
        Dim iRes As Integer = 0

        Dim Sello As String = ""
        Dim Certificado As String = ""

        Dim IdCliente As Integer = 0
        Dim SC As Integer = 0
        Dim iD As String = ""
        Dim driverV3_3 As String = ""
        Dim Paquete As Integer = 0
        Dim IdPersonalizado As Integer = 0
        Dim UserName As String = ""
        Dim PassWord As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        iRes = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdCliente, SC, iD, driverV3_3, Paquete, IdPersonalizado, UserName, PassWord)

        If (iRes > 0) Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & iRes.ToString.Trim & "]"
            Return bAParametros
        End If

        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        If (dsInformacion.Tables("Almacen").Rows.Count > 0) Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return bAParametros
        End If

        ' 1. Crear en automático las carpetas que sean necesarias para los archivos
        '       R_UTILERIAS
        '       RAF_XML
        '       RAF_PDF

        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validar configuracion SAT
        iRes = ValidaArchivosBaseSAT()

        If (iRes = 0) Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & iRes
        End If

        Select Case iRes
            Case 1
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If iRes > 0 Then
            Return bAParametros
        End If


        ' First build with empty Sello and Certificado, used only so the existence check below can
        ' pass; FolioSustitucion is an Object here and is converted to the builder's String
        ' parameter.
        GeneraCancelacionXML40(Folio, Serie, Sello, Certificado, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)

        ' The check uses the builder's name pattern, Cancelacion plus folio plus trimmed serie, so
        ' folio 15 and serie "A" give Cancelacion15A.xml.
        If Not File.Exists((RAU) & "Cancelacion" & Folio & Serie.Trim & ".xml") Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return bAParametros
        End If

        ' 2. Generar el archivo .PEM

        ' Eliminar archivos PEM si es que hay alguno de la facturacion anterior

        If File.Exists((RAU.Trim & NombreKey.Trim)) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If

        ' Generar el archivo de llave (KEY) 

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreKey.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'en binarioLLave(Rs("archivoKey)) --> Contiene el archivo de llave (KEY)

            wFile.Write(binarioKey, 0, binarioKey.Length)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreKey.Trim)) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return bAParametros
        End Try

        ' 3. Crear el archivo que contiene el cer en texto
        ' Eliminar archivos CER si es que hay alguno de la facturacion anterior

        'Obtener el archivo CER.TXT que esta en el campo Almacen.binarioCertTxt
        'e insertarlo en el archivo CER.TXT.

        If File.Exists((RAU & NombreCer.Trim)) Then
            File.Delete(RAU & NombreCer.Trim)
        End If

        ' The certificate is written as in the query, with every byte but the last.
        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreCer.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'binarioCertTxt(Rs("archivoCer)) --> Contiene el archivo de Certificado del SAT

            wFile.Write(binarioCer, 0, binarioCer.Length - 1)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreCer.Trim)) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return bAParametros
        End Try

        ' 4. Generar el sello digital

        ' Quitar los enters del archivo .PEM

        Sello = QuitarSaltosAUnArchivo((RAU & NombreKey.Trim))
        Dim oG3 As New G3SOpenSSLKey.G3SOpenSSL
        Dim clave As Object

        clave = oG3.DecodePEMKey(Sello)

        Sello = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(clave.ToString))

        Certificado = QuitarSaltosAUnArchivo((RAU & NombreCer.Trim))

        ' 5. Creacion del archivo XML para cancelacion
        '    a. Creacion de registro con parametros para cancelacion
        GeneraCancelacionXML40(Folio, Serie, Sello, Certificado, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)

        '    c. Evaluar retorno de funcion
        '       Si el timbrado es correcto, copiar al directorio de facturas timbradas y contabilizar el timbre usado
        If VersionDeDemostracion = True Then

        Else

            ' The request is sent only outside demo mode. In demo mode bAParametros stays empty
            ' and CodError keeps the empty value from validation, so the stamp count below still
            ' runs.
            Dim CONSObj As New TCancelacion.Cancelacion

            ' Sends the signed request; GenerarTimbrado40 then sets TipoDeCancelacion from the
            ' reply and, on rejection, CodError and MsgError.
            Dim xmlcons As Xml.XmlNode = CONSObj.CancelarComprobante(QuitarSaltosAUnArchivo((RAU & "Cancelacion" & Folio & Serie.Trim & ".xml")), iD, driverV3_3)

            ' 6 Generar el archivo con resultados de la cancelacion
            bAParametros = GenerarTimbrado40(xmlcons, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)

        End If

        ' A stamp is counted with the IdCliente and SC from the package lookup when CodError is
        ' blank or exactly "WARNING". A counting failure replaces the codes only if it returns a
        ' non-blank code, so a False result with an empty code is passed over.
        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim CodErrX As String = ""
            Dim MsgErrX As String = ""
            Dim bcont As Boolean

            bcont = oPGTimbres.ContabilizarUnTimbreUtilizado(IdCliente, SC, CodErrX, MsgErrX)

            If bcont = False Then
                If CodErrX > "" Then
                    CodError = CodErrX
                    MsgError = MsgErrX
                End If
            End If
        End If

        ' 5.2 Grabar el PDF y XML en la base de datos
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            ' Any non-blank code or message, including "WARNING", ends the call here with an empty
            ' result after the temporary files are deleted, so nothing is stored.
            bAParametros = ""
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return bAParametros
        End If

        Try
            ' Exceptions from the move are discarded, and the method goes on to store from the
            ' RAF_XML path.
            File.Move(RAU & "RCancelacionG" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacionG" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception
        End Try

        ' Only the cancellation acknowledgement is stored: the PDF and invoice XML names and paths
        ' are empty, so GrabarPDFyXML leaves those byte arrays as Nothing, and MsgError receives
        ' whatever the save reports.
        GrabarPDFyXML(Almacen, Caja, Operacion, Consecutivo, "", "", "", "", "RCancelacionG" & Folio & Serie.Trim & ".xml", (RAF_XML & "RCancelacionG" & Folio & Serie.Trim & ".xml"), MsgError)

        ' Deletes the key, certificate and request files; the acknowledgement is not among the
        ' names it removes.
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

        Return bAParametros

    End Function

    ''' <summary>
    ''' Cancels several invoices in one request. ArrUUIDS holds one column per invoice, with rows
    ''' given by the ele_ constants. The signing library builds the request file from the PFX bytes
    ''' instead of the key and certificate files, and GenerarTimbradoMultiple40 parses the reply.
    ''' After a clean reply, one stamp is counted for the whole batch and the same acknowledgement
    ''' file is stored once for each column.
    ''' </summary>
    Public Function GenerarCancelacionMultipleCFDI40(ByVal SRV As String,
                                   ByVal BDD As String,
                                   ByVal Almacen As Integer,
                                   ByVal RFCEmisor As String,
                                   ByVal Fecha As Date,
                                   ByVal ArrUUIDS(,) As Object,
                                   ByVal VersionDeDemostracion As Boolean,
                                   ByRef TipoDeCancelacion As String,
                          Optional ByRef CodError As String = "",
                          Optional ByRef MsgError As String = "") As String

        Dim bAParametros As String = ""
        Dim iRes As Integer = 0
        ' Receives the parsed reply rows from GenerarTimbradoMultiple40.
        Dim Respuestas(,) As Object = Nothing

        Dim IdCliente As Integer = 0
        Dim SC As Integer = 0
        Dim iD As String = ""
        Dim driverV3_3 As String = ""
        Dim Paquete As Integer = 0
        Dim IdPersonalizado As Integer = 0
        Dim UserName As String = ""
        Dim PassWord As String = ""

        Dim Sello As String = ""
        Dim Certificado As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        iRes = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdCliente, SC, iD, driverV3_3, Paquete, IdPersonalizado, UserName, PassWord)

        If (iRes > 0) Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & iRes.ToString.Trim & "]"
            Return bAParametros
        End If

        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        If (dsInformacion.Tables("Almacen").Rows.Count > 0) Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))
            ' Only this entry point loads the PFX column, and ValidaArchivosBaseSAT does not check
            ' it.
            binarioPFX = dsInformacion.Tables("Almacen").Rows(0)("archivoPFX")
            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return bAParametros
        End If

        ' 1. Crear en automático las carpetas que sean necesarias para los archivos
        '       R_UTILERIAS
        '       RAF_XML
        '       RAF_PDF

        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validar configuracion SAT
        iRes = ValidaArchivosBaseSAT()

        If (iRes = 0) Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & iRes
        End If

        Select Case iRes
            Case 1
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If iRes > 0 Then
            Return bAParametros
        End If


        '6. Creacion del objeto xmlSignature.dll para inicializar firmas y rutas

        Dim SigningCancel As New dllSignature.xmlSignatureCancelacion()
        ' The signing library receives RAU, the emitter RFC, the date, the PFX bytes, a host
        ' string and the whole ArrUUIDS array; the check below expects its output to be the
        ' CancelacionM file for this Fecha.
        SigningCancel.CreaFirmaParaCancelacion(RAU, RFCEmisor, Fecha, binarioPFX, "proveedor.example", ArrUUIDS)

        ' The file name encodes Fecha to the second as eight date digits followed by six time
        ' digits, so two batches with the same Fecha share one request name and one
        ' acknowledgement name.
        If Not File.Exists(RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml") Then
            CodError = "CancelacionM.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return bAParametros
        End If


        '    c. Evaluar retorno de funcion
        '       Si el timbrado es correcto, copiar al directorio de facturas timbradas y contabilizar el timbre usado
        If VersionDeDemostracion = True Then

        Else

            Dim CONSObj As New TCancelacion.Cancelacion

            ' The same Fecha-derived name is read back and its text is sent.
            Dim xmlcons As Xml.XmlNode = CONSObj.CancelarComprobante(QuitarSaltosAUnArchivo((RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")), iD, driverV3_3)

            ' 6 Generar el archivo con resultados de la cancelacion
            bAParametros = GenerarTimbradoMultiple40(xmlcons, RAU, Fecha, Respuestas, CodError, MsgError)

        End If

        ' One stamp is counted per batch, however many columns ArrUUIDS has.
        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim CodErrX As String = ""
            Dim MsgErrX As String = ""
            Dim bcont As Boolean

            bcont = oPGTimbres.ContabilizarUnTimbreUtilizado(IdCliente, SC, CodErrX, MsgErrX)

            If bcont = False Then
                If CodErrX > "" Then
                    CodError = CodErrX
                    MsgError = MsgErrX
                End If
            End If
        End If

        ' 5.2 Grabar el PDF y XML en la base de datos
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            bAParametros = ""
            Return bAParametros
        End If

        Try
            ' The acknowledgement is RCancelacionM plus the same fourteen digits; move errors are
            ' discarded, as in the single cancellation.
            File.Move(RAU & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml", RAF_XML & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")
        Catch ex As Exception
        End Try

        Dim Contador As Integer

        ' UBound of dimension 2 is the last column index, so an array dimensioned (9, 2) gives
        ' Contador 2 and three saves.
        Contador = UBound(ArrUUIDS, 2)

        For index As Integer = 0 To Contador

            ' Each column's Caja, Operacion and Consecutivo come from rows 0 to 2 and are
            ' converted from Object to the helper's Integer and Long parameters; every invoice is
            ' given the same acknowledgement bytes.
            GrabarPDFyXML(Almacen, ArrUUIDS(ele_Caja, index), ArrUUIDS(ele_Operacion, index), ArrUUIDS(ele_Consecutivo, index), "", "", "", "", "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml", (RAF_XML & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml"), MsgError)

        Next

        ' This path never writes the key or certificate files itself, but the same names under RAU
        ' are still deleted together with the CancelacionM request.
        BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)

        Return bAParametros


    End Function

    ''' <summary>
    ''' Batch cancellation that signs with the key and certificate files instead of the PFX. It
    ''' writes the CancelacionM request itself with GeneraCancelacionMultipleXML40Certificado and
    ''' handles the key as the single cancellation does. Sending, parsing, counting and storing then
    ''' follow the batch path of GenerarCancelacionMultipleCFDI40.
    ''' </summary>
    Public Function GenerarCancelacionMultipleCFDI40Certificado(ByVal SRV As String,
                                 ByVal BDD As String,
                                 ByVal Almacen As Integer,
                                 ByVal RFCEmisor As String,
                                 ByVal Fecha As Date,
                                 ByVal ArrUUIDS(,) As Object,
                                 ByVal VersionDeDemostracion As Boolean,
                                 ByRef TipoDeCancelacion As String,
                        Optional ByRef CodError As String = "",
                        Optional ByRef MsgError As String = "") As String

        Dim bAParametros As String = ""
        Dim iRes As Integer = 0
        Dim Respuestas(,) As Object = Nothing

        Dim IdCliente As Integer = 0
        Dim SC As Integer = 0
        Dim iD As String = ""
        Dim driverV3_3 As String = ""
        Dim Paquete As Integer = 0
        Dim IdPersonalizado As Integer = 0
        Dim UserName As String = ""
        Dim PassWord As String = ""
        ' Cert and sKey play the roles of Certificado and Sello elsewhere; both are still empty
        ' when the request is first built.
        Dim Cert As String = ""

        Dim sKey As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        iRes = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdCliente, SC, iD, driverV3_3, Paquete, IdPersonalizado, UserName, PassWord)

        If (iRes > 0) Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & iRes.ToString.Trim & "]"
            Return bAParametros
        End If

        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        If (dsInformacion.Tables("Almacen").Rows.Count > 0) Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return bAParametros
        End If

        ' 1. Crear en automático las carpetas que sean necesarias para los archivos
        '       R_UTILERIAS
        '       RAF_XML
        '       RAF_PDF

        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validar configuracion SAT
        iRes = ValidaArchivosBaseSAT()

        If (iRes = 0) Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & iRes
        End If

        Select Case iRes
            Case 1
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If iRes > 0 Then
            Return bAParametros
        End If


        ' First build with an empty key and certificate, followed by the existence check; step 5
        ' writes the real values over the same file name.
        GeneraCancelacionMultipleXML40Certificado(sKey, Cert, Fecha, RFCEmisor, ArrUUIDS)

        If Not File.Exists(RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml") Then
            CodError = "CancelacionM.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return bAParametros
        End If

        ' 2. Generar el archivo .PEM

        ' Eliminar archivos PEM si es que hay alguno de la facturacion anterior

        If File.Exists((RAU.Trim & NombreKey.Trim)) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If

        ' Generar el archivo de llave (KEY) 

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreKey.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'en binarioLLave(Rs("archivoKey)) --> Contiene el archivo de llave (KEY)

            wFile.Write(binarioKey, 0, binarioKey.Length)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreKey.Trim)) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                ' The batch cleanup helper is used because this path has no folio or serie.
                BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)

                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)
            Return bAParametros
        End Try

        ' 3. Crear el archivo que contiene el cer en texto
        ' Eliminar archivos CER si es que hay alguno de la facturacion anterior

        'Obtener el archivo CER.TXT que esta en el campo Almacen.binarioCertTxt
        'e insertarlo en el archivo CER.TXT.

        If File.Exists((RAU & NombreCer.Trim)) Then
            File.Delete(RAU & NombreCer.Trim)
        End If

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreCer.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'binarioCertTxt(Rs("archivoCer)) --> Contiene el archivo de Certificado del SAT

            wFile.Write(binarioCer, 0, binarioCer.Length - 1)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreCer.Trim)) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)
                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)
            Return bAParametros
        End Try

        ' 4. Generar el sello digital

        ' Quitar los enters del archivo .PEM

        sKey = QuitarSaltosAUnArchivo((RAU & NombreKey.Trim))
        ' Decoded the same way as in the single cancellation; sKey becomes the llaveCertificado
        ' value of the batch request.
        Dim oG3 As New G3SOpenSSLKey.G3SOpenSSL
        Dim clave As Object

        clave = oG3.DecodePEMKey(sKey)

        sKey = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(clave.ToString))

        ' Cert is used as read, without Base64 encoding, as in the other entry points.
        Cert = QuitarSaltosAUnArchivo((RAU & NombreCer.Trim))

        ' 5. Creacion del archivo XML para cancelacion
        '    a. Creacion de registro con parametros para cancelacion
        GeneraCancelacionMultipleXML40Certificado(sKey, Cert, Fecha, RFCEmisor, ArrUUIDS)

        '    c. Evaluar retorno de funcion
        '       Si el timbrado es correcto, copiar al directorio de facturas timbradas y contabilizar el timbre usado
        If VersionDeDemostracion = True Then

        Else

            ' Sends the second, signed request file, whose name is derived from Fecha as before.
            Dim CONSObj As New TCancelacion.Cancelacion

            Dim xmlcons As Xml.XmlNode = CONSObj.CancelarComprobante(QuitarSaltosAUnArchivo((RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")), iD, driverV3_3)

            ' 6 Generar el archivo con resultados de la cancelacion
            bAParametros = GenerarTimbradoMultiple40(xmlcons, RAU, Fecha, Respuestas, CodError, MsgError)

        End If

        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim CodErrX As String = ""
            Dim MsgErrX As String = ""
            Dim bcont As Boolean

            bcont = oPGTimbres.ContabilizarUnTimbreUtilizado(IdCliente, SC, CodErrX, MsgErrX)

            If bcont = False Then
                If CodErrX > "" Then
                    CodError = CodErrX
                    MsgError = MsgErrX
                End If
            End If
        End If

        ' 5.2 Grabar el PDF y XML en la base de datos
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            bAParametros = ""
            ' This error exit removes the key, certificate and request files before returning an
            ' empty result.
            BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)
            Return bAParametros
        End If

        Try
            File.Move(RAU & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml", RAF_XML & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")
        Catch ex As Exception
        End Try

        Dim Contador As Integer

        Contador = UBound(ArrUUIDS, 2)

        For index As Integer = 0 To Contador

            ' Same per-column save as the PFX variant, with every column pointing at the one
            ' acknowledgement file.
            GrabarPDFyXML(Almacen, ArrUUIDS(ele_Caja, index), ArrUUIDS(ele_Operacion, index), ArrUUIDS(ele_Consecutivo, index), "", "", "", "", "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml", (RAF_XML & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml"), MsgError)

        Next


        BorrarArchivosGeneradosM(NombreKey, NombreCer, Fecha)

        Return bAParametros

    End Function


    ''' <summary>
    ''' Cancels one global invoice. Setup, validation and key handling match
    ''' GenerarCancelacionCFDI40, but the request is written to CancelacionG with an
    ''' invariant-culture total. A service failure deletes the temporary files and rethrows, a
    ''' failed acknowledgement move is reported as ERR:RCANCELACION, and the record is saved by
    ''' Serie and Folio through GrabarPDFyXMLG.
    ''' </summary>
    Public Function GenerarCancelacionGlobalCFDI40(ByVal SRV As String,
                                 ByVal BDD As String,
                                 ByVal Almacen As Integer,
                                 ByVal Serie As String,
                                 ByVal Folio As Integer,
                                 ByVal RFCEmisor As String,
                                 ByVal RFCReceptor As String,
                                 ByVal Fecha As String,
                                 ByVal UUID As String,
                                 ByVal Total As Decimal,
                                 ByVal ClaveDeCancelacion As String,
                                 ByVal FolioSustitucion As Object,
                                 ByVal VersionDeDemostracion As Boolean,
                                 ByRef TipoDeCancelacion As String,
                        Optional ByRef CodError As String = "",
                        Optional ByRef MsgError As String = "") As String

        Dim bAParametros As String = ""
        Dim iRes As Integer = 0

        Dim Sello As String = ""
        Dim Certificado As String = ""

        Dim IdCliente As Integer = 0
        Dim SC As Integer = 0
        Dim iD As String = ""
        Dim driverV3_3 As String = ""
        Dim Paquete As Integer = 0
        Dim IdPersonalizado As Integer = 0
        Dim UserName As String = ""
        Dim PassWord As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        iRes = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdCliente, SC, iD, driverV3_3, Paquete, IdPersonalizado, UserName, PassWord)

        If (iRes > 0) Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & iRes.ToString.Trim & "]"
            Return bAParametros
        End If

        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        If (dsInformacion.Tables("Almacen").Rows.Count > 0) Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return bAParametros
        End If

        ' 1. Crear en automático las carpetas que sean necesarias para los archivos
        '       R_UTILERIAS
        '       RAF_XML
        '       RAF_PDF

        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(VB.Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validar configuracion SAT
        iRes = ValidaArchivosBaseSAT()

        If (iRes = 0) Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & iRes
        End If

        Select Case iRes
            Case 1
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If iRes > 0 Then
            Return bAParametros
        End If


        ' First build with empty Sello and Certificado; folio 15 and serie "A" give
        ' CancelacionG15A.xml.
        GeneraCancelacionGlobalXML40(Folio, Serie, Sello, Certificado, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)

        If Not File.Exists((RAU) & "CancelacionG" & Folio & Serie.Trim & ".xml") Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return bAParametros
        End If

        ' 2. Generar el archivo .PEM

        ' Eliminar archivos PEM si es que hay alguno de la facturacion anterior

        If File.Exists((RAU.Trim & NombreKey.Trim)) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If

        ' Generar el archivo de llave (KEY) 

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreKey.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'en binarioLLave(Rs("archivoKey)) --> Contiene el archivo de llave (KEY)

            wFile.Write(binarioKey, 0, binarioKey.Length)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreKey.Trim)) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

                Return bAParametros
            End If

        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return bAParametros
        End Try

        ' 3. Crear el archivo que contiene el cer en texto
        ' Eliminar archivos CER si es que hay alguno de la facturacion anterior

        'Obtener el archivo CER.TXT que esta en el campo Almacen.binarioCertTxt
        'e insertarlo en el archivo CER.TXT.

        If File.Exists((RAU & NombreCer.Trim)) Then
            File.Delete(RAU & NombreCer.Trim)
        End If

        Try
            'Abrir el archivo 
            wFile = New IO.FileStream((RAU.Trim & NombreCer.Trim), FileMode.Create)
            'Escribirle toda la informacion del arreglo "binario() As Byte"
            'binarioCertTxt(Rs("archivoCer)) --> Contiene el archivo de Certificado del SAT

            wFile.Write(binarioCer, 0, binarioCer.Length - 1)

            wFile.Close()

            If Not File.Exists((RAU.Trim & NombreCer.Trim)) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return bAParametros
            End If

        Catch ex As Exception
            ' Closing the stream here releases the certificate file so the cleanup below can
            ' delete it after a failed write.
            If wFile IsNot Nothing Then wFile.Close()
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return bAParametros
        End Try

        ' 4. Generar el sello digital

        ' Quitar los enters del archivo .PEM

        Sello = QuitarSaltosAUnArchivo((RAU & NombreKey.Trim))
        Dim oG3 As New G3SOpenSSLKey.G3SOpenSSL

        Dim clave As Object
        clave = oG3.DecodePEMKey(Sello)
        Sello = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(clave.ToString))
        Certificado = QuitarSaltosAUnArchivo((RAU & NombreCer.Trim))

        ' 5. Creacion del archivo XML para cancelacion
        '    a. Creacion de registro con parametros para cancelacion
        GeneraCancelacionGlobalXML40(Folio, Serie, Sello, Certificado, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)

        '    c. Evaluar retorno de funcion
        '       Si el timbrado es correcto, copiar al directorio de facturas timbradas y contabilizar el timbre usado
        If VersionDeDemostracion = True Then

        Else

            ' Any exception from sending or parsing removes the key, certificate and request files
            ' and then reaches the caller unchanged; Throw without an argument keeps the original
            ' stack trace.
            Try
                Dim CONSObj As New TCancelacion.Cancelacion

                ' The reply goes to the same GenerarTimbrado40 as the single cancellation, so its
                ' acknowledgement is also saved as RCancelacionG plus folio and serie.
                Dim xmlcons As Xml.XmlNode = CONSObj.CancelarComprobante(QuitarSaltosAUnArchivo((RAU & "CancelacionG" & Folio & Serie.Trim & ".xml")), iD, driverV3_3)

                ' 6 Generar el archivo con resultados de la cancelacion
                bAParametros = GenerarTimbrado40(xmlcons, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)
            Catch ex As Exception
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                Throw
            End Try

        End If

        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim CodErrX As String = ""
            Dim MsgErrX As String = ""
            Dim bcont As Boolean

            bcont = oPGTimbres.ContabilizarUnTimbreUtilizado(IdCliente, SC, CodErrX, MsgErrX)

            If bcont = False Then
                If CodErrX > "" Then
                    CodError = CodErrX
                    MsgError = MsgErrX
                End If
            End If
        End If

        ' 5.2 Grabar el PDF y XML en la base de datos
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            bAParametros = ""
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return bAParametros
        End If

        Try
            ' As in the single cancellation, a failed move stops the method with an error, so only
            ' the file just moved to the RAF_XML path gets stored.
            File.Move(RAU & "RCancelacionG" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacionG" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception
            ' ex.Message is appended so the caller sees the cause, such as a destination file that
            ' already exists, which File.Move refuses to overwrite.
            CodError = "ERR:RCANCELACION"
            MsgError = "No se pudo guardar el acuse de cancelacion. " & ex.Message
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return ""
        End Try

        ' Folio is an Integer here and converts to GrabarPDFyXMLG's String parameter; the record
        ' is keyed by Serie and Folio instead of Caja, Operacion and Consecutivo.
        GrabarPDFyXMLG(Almacen, Serie, Folio, "", "", "", "", "RCancelacionG" & Folio & Serie.Trim & ".xml", (RAF_XML & "RCancelacionG" & Folio & Serie.Trim & ".xml"), MsgError)

        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

        Return bAParametros

    End Function

    ''' <summary>
    ''' Returns the number of the first missing setting, checked in this order: RAU (1), RAF_XML
    ''' (2), RAF_LOG (7), key bytes (3), certificate bytes (4), key name (5), certificate name (6).
    ''' It returns 0 when all are present. Each test runs only while the result is still 0, so with
    ''' both RAF_XML and the key missing the result is 2. RAF_PDF and binarioPFX are not checked.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        Dim bAParametros As Integer = 0

        If Len(RAU.Trim) = 0 Then bAParametros = 1
        If bAParametros = 0 Then If Len(RAF_XML.Trim) = 0 Then bAParametros = 2
        If bAParametros = 0 Then If Len(RAF_LOG.Trim) = 0 Then bAParametros = 7
        If bAParametros = 0 Then If IsNothing(binarioKey) Then bAParametros = 3
        If bAParametros = 0 Then If IsNothing(binarioCer) Then bAParametros = 4
        If bAParametros = 0 Then If Len(NombreKey.Trim) = 0 Then bAParametros = 5
        If bAParametros = 0 Then If Len(NombreCer.Trim) = 0 Then bAParametros = 6

        Return bAParametros
    End Function
    ''' <summary>
    ''' Reads up to three files into byte arrays, each only when its path is non-blank, and passes
    ''' them with their names to GrabarPDFyXML40. That call also receives the class's BaseDeDatos
    ''' and Servidor, and MsgError by reference; arrays for blank paths stay Nothing.
    ''' </summary>
    Private Sub GrabarPDFyXML(ByVal Almacen As Integer,
                              ByVal Caja As Integer,
                              ByVal Operacion As Long,
                              ByVal Consecutivo As Integer,
                              ByVal NombrePDF As String,
                              ByVal FacturaPDF As String,
                              ByVal NombreXML As String,
                              ByVal FacturaXML As String,
                              ByVal NombreXMLC As String,
                              ByVal XMLCancelacion As String,
                              ByRef MsgError As String)

        Dim sResultado As Boolean = False

        Dim foto_bin() As Byte = Nothing
        Dim foto_bin_XML() As Byte = Nothing
        Dim foto_bin_CXML() As Byte = Nothing
        Dim oStream As System.IO.FileStream

        ' Provides GrabarPDFyXML40, the database routine that receives the three arrays.
        Dim oAlmacenes As New evdeRia.clsMantCFDI40

        If FacturaPDF.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(FacturaPDF.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ' ReDim takes an upper bound, so a length of n gives n + 1 elements: a 500-byte PDF
            ' yields a 501-byte array whose last byte stays 0 after Read fills the first 500.
            ReDim foto_bin(oStream.Length)
            oStream.Read(foto_bin, 0, foto_bin.Length)
            oStream.Close()
        End If

        If FacturaXML.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(FacturaXML.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ReDim foto_bin_XML(oStream.Length)
            oStream.Read(foto_bin_XML, 0, foto_bin_XML.Length)
            oStream.Close()
        End If

        If XMLCancelacion.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(XMLCancelacion.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ' Length - 1 as the upper bound gives exactly Length elements, so the acknowledgement
            ' array matches the file size byte for byte.
            ReDim foto_bin_CXML(oStream.Length - 1)
            oStream.Read(foto_bin_CXML, 0, foto_bin_CXML.Length)
            oStream.Close()
        End If

        ' Grabar el archivo PDF
        ' Grabar el archivo XML

        sResultado = oAlmacenes.GrabarPDFyXML40(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo, NombrePDF, foto_bin, NombreXML, foto_bin_XML, NombreXMLC, foto_bin_CXML, MsgError)

    End Sub

    ''' <summary>
    ''' Reads the files the same way as GrabarPDFyXML, but the record is identified by Serie and
    ''' Folio and saved through GrabarPDFyXML40G.
    ''' </summary>
    Private Sub GrabarPDFyXMLG(ByVal Almacen As Integer,
                          ByVal Serie As String,
                          ByVal Folio As String,
                          ByVal NombrePDF As String,
                          ByVal FacturaPDF As String,
                          ByVal NombreXML As String,
                          ByVal FacturaXML As String,
                          ByVal NombreXMLC As String,
                          ByVal XMLCancelacion As String,
                          ByRef MsgError As String)

        Dim sResultado As Boolean = False

        Dim foto_bin() As Byte = Nothing
        Dim foto_bin_XML() As Byte = Nothing
        Dim foto_bin_CXML() As Byte = Nothing
        Dim oStream As System.IO.FileStream

        Dim oAlmacenes As New evdeRia.clsMantCFDI40

        If FacturaPDF.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(FacturaPDF.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ' Same sizing as in GrabarPDFyXML: the PDF and XML arrays get one extra zero byte, and
            ' the acknowledgement array is exactly the file length.
            ReDim foto_bin(oStream.Length)
            oStream.Read(foto_bin, 0, foto_bin.Length)
            oStream.Close()
        End If

        If FacturaXML.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(FacturaXML.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ReDim foto_bin_XML(oStream.Length)
            oStream.Read(foto_bin_XML, 0, foto_bin_XML.Length)
            oStream.Close()
        End If

        If XMLCancelacion.Trim > "" Then
            'Limpieza de variables
            oStream = Nothing
            oStream = New System.IO.FileStream(XMLCancelacion.Trim, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
            ReDim foto_bin_CXML(oStream.Length - 1)
            oStream.Read(foto_bin_CXML, 0, foto_bin_CXML.Length)
            oStream.Close()
        End If

        ' Grabar el archivo PDF
        ' Grabar el archivo XML

        sResultado = oAlmacenes.GrabarPDFyXML40G(BaseDeDatos, Servidor, Almacen, Serie, Folio, NombrePDF, foto_bin, NombreXML, foto_bin_XML, NombreXMLC, foto_bin_CXML, MsgError)

    End Sub

    ''' <summary>
    ''' Deletes the key and certificate files and both single-request names, Cancelacion and
    ''' CancelacionG, for the folio and serie. Each delete has its own Try so one failure does not
    ''' stop the rest, and File.Delete does not throw for a missing file, so this can be called
    ''' after any step. The ConsComprobante and RCancelacionG files are not touched.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String,
                                        ByVal NombreCer As String,
                                        ByVal Folio As Integer,
                                        ByVal Serie As String)

        Try
            File.Delete((RAU & NombreKey.Trim))
        Catch ex As Exception
        End Try

        Try
            File.Delete((RAU & NombreCer.Trim))
        Catch ex As Exception
        End Try

        Try
            ' The name is built the same way as in the builders: "Cancelacion", then the folio,
            ' then the trimmed serie.
            File.Delete((RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"))
        Catch ex As Exception
        End Try

        Try
            File.Delete((RAU & "CancelacionG" & Folio & Serie.Trim & ".xml"))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Batch counterpart that deletes the key and certificate files and the CancelacionM request
    ''' named from Fecha; the RCancelacionM acknowledgement is left in place.
    ''' </summary>
    Private Sub BorrarArchivosGeneradosM(ByVal NombreKey As String,
                                     ByVal NombreCer As String,
                                     ByVal Fecha As Date)

        Try
            File.Delete((RAU & NombreKey.Trim))
        Catch ex As Exception
        End Try

        Try
            File.Delete((RAU & NombreCer.Trim))
        Catch ex As Exception
        End Try

        Try
            File.Delete((RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml"))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs an executable with arguments in a hidden window without the shell, captures standard
    ''' output and standard error, and writes each non-blank stream to its own log file under RAU.
    ''' It always returns 0.
    ''' </summary>
    Private Function EjecutarShell(ByVal Archivo As String,
                          Optional ByVal Argumentos As String = "") As Integer
        Dim bAParametros As Integer = 0

        ' Para grabar los mensajes de error
        Dim infoProceso As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(Archivo, Argumentos)
        Dim proceso As System.Diagnostics.Process = New System.Diagnostics.Process()

        infoProceso.UseShellExecute = False
        infoProceso.CreateNoWindow = True
        ' Both streams are redirected so they can be read below instead of going to a console.
        infoProceso.RedirectStandardOutput = True
        infoProceso.RedirectStandardError = True

        proceso.StartInfo = infoProceso
        ' Start throws if the file cannot be launched, and nothing in this method catches it.
        proceso.Start()
        Dim outLecturaNormal As StreamReader = proceso.StandardOutput
        Dim outLecturaError As StreamReader = proceso.StandardError
        ' Standard output is read to the end before standard error; ReadToEnd returns only when
        ' the process closes that stream.
        Dim resultadoNormal As String = outLecturaNormal.ReadToEnd()
        Dim resultadoError As String = outLecturaError.ReadToEnd()
        ' Close frees the process handle after both streams are read; no exit code is collected.
        proceso.Close()

        If Len(resultadoNormal.Trim) > 0 Then
            ' The log name is logShellOut plus the trimmed arguments with each | replaced by _, so
            ' arguments "a|b" give logShellOuta_b under RAU.
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellOut" & Replace(Argumentos.Trim, "|", "_"))

            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, resultadoNormal)

            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        End If

        If Len(resultadoError.Trim) > 0 Then
            ' Error output goes to logShellErr with the same suffix.
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellErr" & Replace(Argumentos.Trim, "|", "_"))

            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, resultadoError)

            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        End If

        Return bAParametros

    End Function
    ''' <summary>
    ''' Writes the single-cancellation request as one line of UTF-8 XML. The root is a Cancelacion
    ''' element with llaveCertificado, certificado and rfcEmisor attributes, containing Folios with
    ''' one Folio carrying UUID, total, rfcReceptor, motivo and, when non-blank, folioSustitucion.
    ''' The file is RAU plus Cancelacion, folio and trimmed serie, overwritten on each call; a
    ''' Nothing UUID writes no file.
    ''' </summary>
    Private Sub GeneraCancelacionXML40(ByVal Folio As Integer,
                                     ByVal Serie As Object,
                                     ByVal Sello As String,
                                     ByVal Certificado As String,
                                     ByVal RfcEmisor As String,
                                     ByVal UUID As String,
                                     ByVal total As Decimal,
                                     ByVal rfcReceptor As String,
                                     ByVal Fecha As String,
                                     ByVal ClaveDeCancelacion As String,
                                     ByVal FolioSustitucion As String)

        Dim xmlResp As XmlTextWriter

        If IsNothing(UUID) Then
            Exit Sub
        End If

        ' XmlTextWriter created from a path truncates any existing file of that name, so the
        ' second build fully replaces the first.
        xmlResp = New XmlTextWriter(RAU.ToString.Trim & "Cancelacion" & Folio.ToString.Trim & Serie.ToString.Trim & ".xml", System.Text.Encoding.UTF8)
        Dim iea As Integer = 0

        'Iniciando documento XML
        xmlResp.Formatting = Formatting.None
        ' WriteStartDocument(False) writes the XML declaration with standalone="no".
        xmlResp.WriteStartDocument(False)
        xmlResp.WriteStartElement("Cancelacion")
        xmlResp.WriteAttributeString("llaveCertificado", Sello.Trim)
        xmlResp.WriteAttributeString("certificado", Certificado.Trim)
        xmlResp.WriteAttributeString("rfcEmisor", RfcEmisor.Trim)
        xmlResp.WriteStartElement("Folios")
        xmlResp.WriteStartElement("Folio")
        xmlResp.WriteAttributeString("UUID", UUID.Trim)
        ' total goes through Visual Basic's implicit Decimal-to-String conversion, which uses the
        ' current culture's number format.
        xmlResp.WriteAttributeString("total", total)
        xmlResp.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
        xmlResp.WriteAttributeString("motivo", ClaveDeCancelacion.ToString.Trim)
        ' folioSustitucion is written whenever the value is non-blank, whatever the motivo.
        If FolioSustitucion.ToString.Trim > "" Then
            xmlResp.WriteAttributeString("folioSustitucion", FolioSustitucion.ToString.Trim)
        End If
        ' The three WriteEndElement calls close Folio, Folios and Cancelacion in that order.
        xmlResp.WriteEndElement()
        xmlResp.WriteEndElement()
        xmlResp.WriteEndElement()

        ' Flush and Close release the file so the caller can test for it and read it back.
        xmlResp.Flush()
        xmlResp.Close()

    End Sub

    ''' <summary>
    ''' Uses the same request layout as GeneraCancelacionXML40, but writes to CancelacionG plus
    ''' folio and serie and formats total in the invariant culture.
    ''' </summary>
    Private Sub GeneraCancelacionGlobalXML40(ByVal Folio As Integer,
                                   ByVal Serie As Object,
                                   ByVal Sello As String,
                                   ByVal Certificado As String,
                                   ByVal RfcEmisor As String,
                                   ByVal UUID As String,
                                   ByVal total As Decimal,
                                   ByVal rfcReceptor As String,
                                   ByVal Fecha As String,
                                   ByVal ClaveDeCancelacion As String,
                                   ByVal FolioSustitucion As String)

        Dim xmlResp As XmlTextWriter

        If IsNothing(UUID) Then
            Exit Sub
        End If

        xmlResp = New XmlTextWriter(RAU.ToString.Trim & "CancelacionG" & Folio.ToString.Trim & Serie.ToString.Trim & ".xml", System.Text.Encoding.UTF8)
        Dim iea As Integer = 0

        'Iniciando documento XML
        xmlResp.Formatting = Formatting.None
        xmlResp.WriteStartDocument(False)
        xmlResp.WriteStartElement("Cancelacion")
        xmlResp.WriteAttributeString("llaveCertificado", Sello.Trim)
        xmlResp.WriteAttributeString("certificado", Certificado.Trim)
        xmlResp.WriteAttributeString("rfcEmisor", RfcEmisor.Trim)
        xmlResp.WriteStartElement("Folios")
        xmlResp.WriteStartElement("Folio")
        xmlResp.WriteAttributeString("UUID", UUID.Trim)
        ' The invariant culture keeps a dot as the decimal separator, so 1234.50 is written as
        ' "1234.50" even where the thread culture uses a comma.
        xmlResp.WriteAttributeString("total", total.ToString(System.Globalization.CultureInfo.InvariantCulture))
        xmlResp.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
        xmlResp.WriteAttributeString("motivo", ClaveDeCancelacion.ToString.Trim)
        If FolioSustitucion.ToString.Trim > "" Then
            xmlResp.WriteAttributeString("folioSustitucion", FolioSustitucion.ToString.Trim)
        End If
        xmlResp.WriteEndElement()
        xmlResp.WriteEndElement()
        xmlResp.WriteEndElement()

        xmlResp.Flush()
        xmlResp.Close()

    End Sub

    ''' <summary>
    ''' Writes the batch request to CancelacionM plus the Fecha digits: one Cancelacion element with
    ''' the key, certificate and emitter RFC, and under Folios one Folio per ArrUUIDS column. A
    ''' Nothing array writes no file, and the caller's existence check then reports the error.
    ''' </summary>
    Private Sub GeneraCancelacionMultipleXML40Certificado(ByVal Sello As String,
                                              ByVal Certificado As String,
                                              ByVal Fecha As Object,
                                              ByVal RFCEmisor As Object,
                                              ByVal ArrUUIDS(,) As Object)

        Dim tmpXMLDoc As XmlTextWriter

        If IsNothing(ArrUUIDS) Then
            Exit Sub
        End If

        ' Fecha and RFCEmisor are typed Object, so Format and Trim are resolved at run time; Fecha
        ' must hold a date for this name to match the one the caller checks.
        tmpXMLDoc = New XmlTextWriter(RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml", System.Text.Encoding.UTF8)
        Dim iea As Integer = 0

        'Iniciando documento XML
        tmpXMLDoc.Formatting = Formatting.None
        tmpXMLDoc.WriteStartDocument(False)
        tmpXMLDoc.WriteStartElement("Cancelacion")
        tmpXMLDoc.WriteAttributeString("llaveCertificado", Sello.Trim)
        tmpXMLDoc.WriteAttributeString("certificado", Certificado.Trim)
        tmpXMLDoc.WriteAttributeString("rfcEmisor", RFCEmisor.Trim)

        ' Escribir cada UUID que se va a cancelar

        tmpXMLDoc.WriteStartElement("Folios")
        Dim longi As Integer

        ' Last column index; columns 0 through longi each become a Folio element, in column order.
        longi = UBound(ArrUUIDS, 2)

        For ik As Integer = 0 To longi
            '****aqui empezar a escribir el ciclo para cada CFD que se va a grabar
            tmpXMLDoc.WriteStartElement("Folio")
            ' Array values are Objects converted to String at run time, so a Decimal total here
            ' follows the current culture.
            tmpXMLDoc.WriteAttributeString("UUID", ArrUUIDS(ele_UUID, ik)) 'UUID
            tmpXMLDoc.WriteAttributeString("total", ArrUUIDS(ele_Total, ik)) 'total
            tmpXMLDoc.WriteAttributeString("rfcReceptor", ArrUUIDS(ele_RFCReceptor, ik)) 'rfcReceptor
            tmpXMLDoc.WriteAttributeString("motivo", ArrUUIDS(ele_ClaveDeCancelacion, ik)) 'motivo
            ' The comparison is with the string "01", so any other motivo omits folioSustitucion
            ' even if row 9 holds a value.
            If ArrUUIDS(ele_ClaveDeCancelacion, ik) = "01" Then
                tmpXMLDoc.WriteAttributeString("folioSustitucion", ArrUUIDS(ele_FolioSustitucion, ik)) 'folio de sustitucion
            End If
            tmpXMLDoc.WriteEndElement()
        Next
        ' Closes Folios; the next call closes the Cancelacion root.
        tmpXMLDoc.WriteEndElement()

        tmpXMLDoc.WriteEndElement()

        tmpXMLDoc.Flush()
        tmpXMLDoc.Close()

    End Sub

    ''' <summary>
    ''' Saves the reply node's OuterXml to RAU plus RCancelacionG, folio and serie, reads it back
    ''' attribute by attribute, and decides the outcome. esValido True with Estatus "201" is an
    ''' accepted cancellation and leaves CodError and MsgError as they were. esValido True with any
    ''' other Estatus sets CodError to that status and deletes the saved reply, while esValido False
    ''' or absent sets CodError to the collected codigo values. The method returns the Fecha
    ''' attribute, or an empty string if none is found; the RAU parameter shadows the field of the
    ''' same name.
    ''' </summary>
    Private Function GenerarTimbrado40(ByRef Respuesta As XmlNode,
                                     ByVal RAU As String,
                                     ByVal Folio As Integer,
                                     ByVal Serie As String,
                                     ByRef TipoDeCancelacion As String,
                                     ByRef CodError As String,
                                     ByRef MsgError As String) As String

        Dim xr As XmlTextReader = Nothing
        Dim boolEsValido As Boolean = False
        Dim sUUID As String = ""
        Dim estatus As String = ""
        Dim fecha As String = ""
        Dim codigos As String = ""
        Dim mensajesDeError As String = ""

        ' The single and global cancellations both use this file name, so for a given folio and
        ' serie they write and later move the same RCancelacionG file.
        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacionG" & Folio.ToString() & Serie.Trim() & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        xr = New XmlTextReader(RAU & "RCancelacionG" & Folio.ToString() & Serie.Trim() & ".xml")
        ' Clearing XmlResolver stops the reader from fetching any external DTD or entity named in
        ' the reply.
        xr.XmlResolver = Nothing

        'Mientras haya registros en el archivo seguira ejecutando el ciclo
        While xr.Read()
            Select Case xr.NodeType
                Case XmlNodeType.Element
                    Debug.Print("<" & xr.Name)

                    If xr.HasAttributes Then
                        ' Attributes are matched by exact name on every element. Single-valued
                        ' ones keep their last occurrence, while codigo and mensaje values are
                        ' appended each followed by |, so codes 301 and 302 give "301|302|".
                        While xr.MoveToNextAttribute()

                            If xr.Name = "esValido" Then
                                ' Boolean.Parse accepts only True or False, ignoring case and
                                ' surrounding spaces; any other text throws to the caller.
                                boolEsValido = Boolean.Parse(xr.Value)
                            ElseIf xr.Name = "UUID" Then
                                sUUID = xr.Value
                            ElseIf xr.Name = "Estatus" Then
                                estatus = xr.Value
                            ElseIf xr.Name = "Fecha" Then
                                fecha = xr.Value
                            ElseIf xr.Name = "tipoCancelacion" Then
                                ' The value goes straight into the caller's ByRef
                                ' TipoDeCancelacion as soon as it is read.
                                TipoDeCancelacion = xr.Value
                            ElseIf xr.Name = "codigo" Then
                                codigos &= xr.Value & "|"
                            ElseIf xr.Name = "mensaje" Then
                                mensajesDeError &= xr.Value & "|"
                            End If
                        End While
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement
            End Select
        End While

        ' The reader is closed before the rejected case below deletes the same file.
        xr.Close()
        xr.Dispose()

        If boolEsValido = True Then
            'Si el codigo estatus es = 201
            If estatus = "201" Then
                'Cancelacion aceptada
            Else
                ' CodError becomes the Estatus text itself, and the saved reply is removed so no
                ' acknowledgement is left for that folio and serie.
                CodError = estatus
                MsgError = "La cancelacion ha fallado"
                Try
                    File.Delete(RAU & "RCancelacionG" & Folio.ToString() & Serie.Trim() & ".xml")
                Catch ex As Exception
                End Try
                'Cancelacion fallida
            End If
        Else
            ' An invalid reply keeps its file; CodError holds the |-joined codes and MsgError the
            ' joined messages after the fixed prefix.
            CodError = codigos
            MsgError = "La cancelacion ha fallado. " & mensajesDeError.Trim
        End If

        ' fecha is the last Fecha attribute seen; both single-invoice cancellations return it as
        ' their result.
        Return fecha

    End Function

    ''' <summary>
    ''' Saves the batch reply to RCancelacionM plus the Fecha digits and reads its attributes into
    ''' ArrRCancelacion. It then decides the batch outcome from column 0 the way GenerarTimbrado40
    ''' decides a single one: esValido True with Estatus "201" is success, any other status sets
    ''' CodError to it and deletes the reply, and esValido False sets CodError and MsgError from
    ''' codigo and mensaje. It returns the Fecha attribute.
    ''' </summary>
    Private Function GenerarTimbradoMultiple40(ByRef Respuesta As XmlNode,
                                    ByVal RAU As String,
                                    ByVal Fecha As Date,
                                    ByRef ArrRCancelacion(,) As Object,
                                    ByRef CodError As String,
                                    ByRef MsgError As String) As String

        Dim boolEsValido As Boolean = False
        Dim Fecha_Timbrado As String = Nothing
        Dim estatus As String = Nothing
        Dim codigos As String = Nothing
        Dim mensajes As String = Nothing
        Dim xr As XmlTextReader = Nothing

        ' The array has seven rows and one column, so UBound(ArrRCancelacion, 2) below is always 0
        ' and every element's attributes land in column 0; a later value for the same attribute
        ' replaces an earlier one, so with two UUID attributes only the second remains.
        ReDim ArrRCancelacion(rc_Columnas, 0)

        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")

        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)

        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        xr = New XmlTextReader(RAU & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")
        xr.XmlResolver = Nothing

        'Mientras haya registros en el archivo seguira ejecutando el ciclo
        While xr.Read()
            Select Case xr.NodeType
                Case XmlNodeType.Element
                    Debug.Print("<" & xr.Name)

                    If xr.HasAttributes Then
                        While xr.MoveToNextAttribute()
                            If xr.Name = "esValido" Then
                                ArrRCancelacion(rc_EsValido, UBound(ArrRCancelacion, 2)) = Boolean.Parse(xr.Value)
                            ElseIf xr.Name = "UUID" Then
                                ArrRCancelacion(rc_UUID, UBound(ArrRCancelacion, 2)) = xr.Value
                            ElseIf xr.Name = "Estatus" Then
                                ArrRCancelacion(rc_Estatus, UBound(ArrRCancelacion, 2)) = xr.Value
                            ElseIf xr.Name = "Fecha" Then
                                ArrRCancelacion(rc_FechaTimbrado, UBound(ArrRCancelacion, 2)) = xr.Value
                            ElseIf xr.Name = "tipoCancelacion" Then
                                ArrRCancelacion(rc_TipoDeCancelacion, UBound(ArrRCancelacion, 2)) = xr.Value
                            ElseIf xr.Name = "codigo" Then
                                ArrRCancelacion(rc_Codigo, UBound(ArrRCancelacion, 2)) = xr.Value
                            ElseIf xr.Name = "mensaje" Then
                                ArrRCancelacion(rc_Errores, UBound(ArrRCancelacion, 2)) = xr.Value
                            End If
                        End While
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement
            End Select
        End While

        xr.Close()
        xr.Dispose()

        If Not IsNothing(ArrRCancelacion) Then
            ' esValido was stored as a Boolean and is parsed again here from its string form.
            boolEsValido = Boolean.Parse(ArrRCancelacion(rc_EsValido, 0))
            Fecha_Timbrado = ArrRCancelacion(rc_FechaTimbrado, 0)
            estatus = ArrRCancelacion(rc_Estatus, 0)
            ' Unlike the single parser, only the last codigo and mensaje are kept, not a |-joined
            ' list.
            codigos = ArrRCancelacion(rc_Codigo, 0)
            mensajes = ArrRCancelacion(rc_Errores, 0)
        End If

        If boolEsValido = True Then
            'Si el codigo estatus es = 201
            If estatus = "201" Then
                'Cancelacion aceptada
            Else
                ' CodError becomes the status text and the saved reply is deleted, so the caller
                ' has no acknowledgement to move.
                CodError = estatus
                MsgError = "La cancelacion ha fallado"
                Try
                    File.Delete(RAU & "RCancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml")
                Catch ex As Exception
                End Try
                'Cancelacion fallida
            End If
        Else
            CodError = codigos
            MsgError = "La cancelacion ha fallado. " & mensajes.Trim
        End If

        ' The last Fecha attribute seen becomes both batch methods' return value.
        Return Fecha_Timbrado

    End Function


    ''' <summary>
    ''' Writes the status query request to RAU plus ConsComprobante, folio and trimmed serie. The
    ''' file holds a single ConsultaCfdi element with rfcEmisor, rfcReceptor, UUID, total,
    ''' certificado and llaveCertificado attributes. The parameters put the receiver RFC before the
    ''' emitter RFC, and the caller follows that order; a Nothing UUID writes nothing.
    ''' </summary>
    Private Sub GeneraConsultaComprobanteXML40(ByVal Folio As Integer,
                                     ByVal Serie As String,
                                     ByVal rfcReceptor As String,
                                     ByVal rfcEmisor As String,
                                     ByVal UUID As String,
                                     ByVal total As Decimal,
                                     ByVal Certificado As String,
                                     ByVal llaveCertificado As String)

        Dim archivoXML As XmlTextWriter

        If IsNothing(UUID) Then
            Exit Sub
        End If

        archivoXML = New XmlTextWriter(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
        Dim iea As Integer = 0
        archivoXML.Formatting = Formatting.None
        archivoXML.WriteStartDocument(False)
        archivoXML.WriteStartElement("ConsultaCfdi")
        archivoXML.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)
        archivoXML.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
        archivoXML.WriteAttributeString("UUID", UUID.Trim)
        ' total uses the implicit, culture-dependent Decimal-to-String conversion.
        archivoXML.WriteAttributeString("total", total)
        archivoXML.WriteAttributeString("certificado", Certificado.Trim)
        archivoXML.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
        archivoXML.WriteEndElement()

        archivoXML.Flush()
        archivoXML.Close()

    End Sub

    ''' <summary>
    ''' Writes the reply over the same ConsComprobante file the request used, then reads back four
    ''' text values by element name. It returns "Procesado" whatever the reply contains, and any
    ''' field whose element is absent keeps the caller's value.
    ''' </summary>
    Private Function GenerarConsComprobante40(ByRef Respuesta As XmlNode,
                                     ByVal RAU As String,
                                     ByVal Folio As Integer,
                                     ByVal Serie As String,
                                     ByRef CodigoEstatus As String,
                                     ByRef EsCancelable As String,
                                     ByRef Estado As String,
                                     ByRef EstatusCancelacion As String) As String

        Dim xr As XmlTextReader = Nothing
        ' Paso remembers the last recognised element: 1 for CodigoEstatus, 2 for EsCancelable, 3
        ' for Estado, 4 for EstatusCancelacion, and 0 before any of them.
        Dim Paso As Integer = 0

        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "ConsComprobante" & Folio.ToString() & Serie.Trim() & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        xr = New XmlTextReader(RAU & "ConsComprobante" & Folio.ToString() & Serie.Trim() & ".xml")
        xr.XmlResolver = Nothing

        'Mientras haya registros en el archivo seguira ejecutando el ciclo
        While xr.Read()
            Select Case xr.NodeType
                Case XmlNodeType.Element
                    If xr.Name = "CodigoEstatus" Then
                        Paso = 1
                    ElseIf xr.Name = "EsCancelable" Then
                        Paso = 2
                    ElseIf xr.Name = "Estado" Then
                        Paso = 3
                    ElseIf xr.Name = "EstatusCancelacion" Then
                        Paso = 4
                    End If
                ' Each text node is assigned to the field Paso selects. Paso is not reset at end
                ' tags, so text inside a later unrecognised element also goes to the last
                ' recognised field: Estado followed by an unknown element with text "x" leaves
                ' Estado as "x".
                Case XmlNodeType.Text
                    If Paso = 1 Then
                        CodigoEstatus = xr.Value
                    ElseIf Paso = 2 Then
                        EsCancelable = xr.Value
                    ElseIf Paso = 3 Then
                        Estado = xr.Value
                    ElseIf Paso = 4 Then
                        EstatusCancelacion = xr.Value
                    End If

                Case XmlNodeType.EndElement
            End Select
        End While

        ' The reader is closed and disposed so the reply file is released before the caller's
        ' cleanup runs.
        xr.Close()
        xr.Dispose()

        Return "Procesado"

    End Function

#End Region


End Class
