' Cancels a previously stamped CFDI 3.3 payment document for one warehouse. It loads the
' warehouse's folders and stored key and certificate bytes, validates them, and builds a
' Cancelacion request XML in the utilities folder. The request is written twice: first without
' credentials, so its creation can be checked, then again after the key and certificate are
' written to disk, read back and encoded. Unless running as a demonstration, the request text goes
' to the cancellation service, and the reply is saved and parsed; its date becomes the return
' value. An accepted reply is moved to the XML folder and handed to the upload class, and the
' temporary key, certificate and request files are removed on each exit that follows their
' creation.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.IO


''' <summary>
''' Keeps per-call state in fields. GenerarCancelacionCFDI33PPD fills the folder paths and key and
''' certificate data, and the private helpers read those fields, so the helpers only give meaningful
''' results after that loading step.
''' </summary>
Public Class clsGenerarCancelacionPPD33
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    ''' <summary>
    ''' Holds the dataset returned by DSDatosParaCancelar; only the first row of its Almacen table
    ''' is read.
    ''' </summary>
    Private dsInformacion As DataSet
    Private oFacturar As New evdeRia.clsFacturacion
    ''' <summary>
    ''' Utilities folder, used as the working folder for the request, key, certificate and reply
    ''' files. Every path is built by plain concatenation, so the stored value must end with a path
    ''' separator.
    ''' </summary>
    Private RAU As String = ""
    Private RAF_PDF As String = ""
    ''' <summary>
    ''' Destination folder for the cancellation reply once the service accepts it, and the path
    ''' given to the upload.
    ''' </summary>
    Private RAF_XML As String = ""
    Private RAF_LOG As String = ""
    ''' <summary>
    ''' Raw key and certificate bytes from the warehouse row. They are left as Nothing when the
    ''' column is DBNull, which ValidaArchivosBaseSAT reports as codes 3 and 4.
    ''' </summary>
    Private binarioKey() As Byte
    Private binarioCer() As Byte
    Private NombreKey As String = ""
    Private NombreCer As String = ""
    ''' <summary>
    ''' Shared by the key and certificate writes; each write opens a new stream into it.
    ''' </summary>
    Private wFile As FileStream
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader

    ''' <summary>
    ''' Returns the date string taken from the service reply, or an empty string on any failure.
    ''' Failures are reported through CodError and MsgError, and TipoDeCancelacion receives the
    ''' reply's tipoCancelacion attribute when present. Demonstration mode also returns an empty
    ''' string, so callers should check the error fields rather than rely on the return value alone.
    ''' </summary>
    Public Function GenerarCancelacionCFDI33PPD(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer,
                                      ByVal Credito As Integer, ByVal NumeroDeAbono As Integer,
                                      ByVal RFCEmisor As String, ByVal RFCReceptor As String,
                                      ByVal UUID As String, ByVal Total As Decimal,
                                      ByVal Folio As Integer, ByVal Serie As String,
                                      ByVal VersionDeDemostracion As Boolean,
                                      ByRef TipoDeCancelacion As String,
                                      Optional ByRef CodError As String = "",
                                      Optional ByRef MsgError As String = "") As String
        Dim Resultado As String = ""
        Dim resValidacion As Integer = 0
        Dim CADUsuarioFact As String = ""
        Dim CADPasswordFact As String = ""
        Dim Usuario As Integer = 0
        Dim Paquete As Integer = 0
        Dim numdecimales As Integer = 0
        Dim formatofecha As Integer = 0
        Dim CaracteresEspeciales As String = ""
        Dim moneda As String = ""
        Dim KeyBase64 As String = ""
        Dim Certificado As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        ' Fills the ByRef variables with the service credentials and package settings. Any
        ' positive result counts as failure, and only the two credential values are used later in
        ' this method.
        resValidacion = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(Usuario, Paquete,
                                                                                  CADUsuarioFact, CADPasswordFact,
                                                                                  numdecimales, formatofecha,
                                                                                  CaracteresEspeciales, moneda)
        If resValidacion > 0 Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & resValidacion.ToString.Trim & "]"
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End If

        ' If the Almacen table comes back with no rows, the call ends with ALM002 before any
        ' folder or file work.
        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        'Recuperando informacion del almacen
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' IsDBNull guards the byte columns, so a missing stored file leaves the field as
            ' Nothing. With Option Strict Off, a non-null value is converted to a byte array at
            ' run time.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End If

        '*****************************************************
        'Validando que existan las carpetas para los archivos'
        '*****************************************************
        'Ruta de utilerias
        Try
            ' Each configured folder is created without its last character, which assumes the
            ' stored path ends with a separator: for "C:\Util\" the folder "C:\Util" is created. A
            ' failure here only shows a message box and the method continues, so a missing folder
            ' surfaces later, when files are written.
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        'Ruta de archivo de facturas PDF
        Try
            ' The PDF folder is created here, but ValidaArchivosBaseSAT does not check it.
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        'Ruta de archivo de facturas XML
        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        'Ruta de archivos log
        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        '*********************************************
        'Validando que existan los archivos en el disco'
        '*********************************************
        resValidacion = ValidaArchivosBaseSAT()
        If resValidacion = 0 Then
            CodError = ""
        Else
            ' The non-zero code is appended to the prefix and mapped to its message below; for
            ' example, code 7 gives ERR:BASESAT7.
            CodError = "ERR:BASESAT" & resValidacion
        End If
        Select Case resValidacion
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
        If resValidacion > 0 Then
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End If

        '***************************************
        'Creando el archivo de Cancelacion en XML
        '***************************************
        GeneraCancelacionXML33(Folio,
                               Serie,
                               KeyBase64,
                               Certificado,
                               RFCEmisor,
                               UUID,
                               Total,
                               RFCReceptor)

        ' The first XML pass runs with empty key and certificate text, so this check only confirms
        ' that the request file could be written. It fails when UUID is Nothing, because
        ' GeneraCancelacionXML33 then returns without creating the file.
        If File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml") = False Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End If

        '*******************************************
        'Creando archivo llave KEY para poder fucionar
        '*******************************************
        'Generando archivo PEM para el KEY
        If File.Exists(RAU.Trim & NombreKey.Trim) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If
        Try
            ' The key bytes are written to RAU under the stored key name. Any exception while
            ' writing, such as a missing utilities folder, is reported as ERR:PEM, and the
            ' temporary files are removed.
            wFile = New FileStream(RAU.Trim & NombreKey.Trim, FileMode.Create)
            wFile.Write(binarioKey, 0, binarioKey.Length)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreKey.Trim) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey,
                                        NombreCer,
                                        Folio,
                                        Serie)
                GenerarCancelacionCFDI33PPD = Resultado
                Exit Function
            End If
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey,
                                    NombreCer,
                                    Folio,
                                    Serie)
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End Try

        'Creando archivo CER para poder fucionar
        If File.Exists(RAU & NombreCer.Trim) Then
            File.Delete(RAU & NombreCer.Trim)
        End If
        Try
            ' The certificate is stored the same way. On an exception, the stream is closed before
            ' cleanup so the file is not held open while it is deleted.
            wFile = New FileStream(RAU.Trim & NombreCer.Trim, FileMode.Create)
            wFile.Write(binarioCer, 0, binarioCer.Length - 1)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreCer.Trim) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey,
                                        NombreCer,
                                        Folio,
                                        Serie.Trim)
                GenerarCancelacionCFDI33PPD = Resultado
                Exit Function
            End If
        Catch ex As Exception
            If wFile IsNot Nothing Then wFile.Close()
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey,
                                    NombreCer,
                                    Folio,
                                    Serie.Trim)
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End Try

        ' The key file written above is read back through QuitarSaltosAUnArchivo and handed to
        ' DecodePEMKey. The decoded object's text is then turned into UTF-8 bytes and Base64,
        ' which is the form placed in the llaveCertificado attribute.
        KeyBase64 = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
        Dim openSSL As New G3SOpenSSLKey.G3SOpenSSL
        Dim PEMKey As Object = openSSL.DecodePEMKey(KeyBase64)
        KeyBase64 = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(PEMKey.ToString()))

        ' The certificate text goes into the request exactly as returned, with no further
        ' encoding.
        Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)

        'Nuevamente se genera el XML de CANCELADO, ahora con la llave y el certificado
        GeneraCancelacionXML33(Folio,
                               Serie,
                               KeyBase64,
                               Certificado,
                               RFCEmisor,
                               UUID,
                               Total,
                               RFCReceptor)

        ' In demonstration mode the service is not called, Resultado stays empty and no reply file
        ' is produced.
        If VersionDeDemostracion Then
        Else
            '*************************************
            'Generar Cancelacion de CFDI33
            '*************************************
            Dim CancelacionR As New TCancelacion.Cancelacion
            ' The request is sent as text read from the second-pass XML file, together with the
            ' credentials obtained from the package lookup.
            Dim Respuesta As XmlNode = CancelacionR.CancelarComprobante(QuitarSaltosAUnArchivo(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"),
                                                                        CADUsuarioFact,
                                                                        CADPasswordFact)

            ' GenerarTimbrado33 saves and parses the reply, sets CodError and MsgError when the
            ' cancellation is rejected, and returns the reply's Fecha value.
            Resultado = GenerarTimbrado33(Respuesta, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)
        End If

        ' A non-blank value in either error field counts as failure. MsgError alone is enough, as
        ' when the reply lacks an Estatus attribute and CodError is set to an empty string.
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            Resultado = ""
            BorrarArchivosGenerados(NombreKey,
                                    NombreCer,
                                    Folio,
                                    Serie)
            GenerarCancelacionCFDI33PPD = Resultado
            Exit Function
        End If
        'Colocando el archivo de respuesta en el folder de RespuestaXML
        Try
            ' If the move fails, for example because the destination already exists, the error is
            ' reported, the reply stays in RAU and the upload below is skipped.
            File.Move((RAU & "RCancelacion" & Folio & Serie.Trim & ".xml"), (RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml"))
        Catch ex As Exception
            CodError = "ERR:RCANCELACION"
            MsgError = "No se pudo guardar el acuse de cancelacion. " & ex.Message
            Resultado = ""
        End Try
        'Subiendo las facturas al servidor
        Dim NASCance_33, NASCance_33XML As String
        ' The reply's bare file name and its full path in the XML folder are the only pair sent
        ' for upload; the PDF and invoice XML slots are passed empty.
        NASCance_33 = "RCancelacion" & Folio & Serie.Trim & ".xml"
        NASCance_33XML = RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml"

        If CodError.Trim = "" Then
            EnviarFacturasAlServidor(BaseDeDatos,
                                     Servidor,
                                     Credito,
                                     NumeroDeAbono,
                                     "", "",
                                     "", "",
                                     NASCance_33, NASCance_33XML)
        End If


        '**************************
        'Borrando archivos generados
        '**************************
        BorrarArchivosGenerados(NombreKey,
                                NombreCer,
                                Folio,
                                Serie)

SalirPorFalla:
        GenerarCancelacionCFDI33PPD = Resultado
    End Function 'GenerarCancelacionCFDI33PPD

    ''' <summary>
    ''' Copies the database, server, credit, payment number and three name/path pairs onto a
    ''' clsLevantaPDFyXMLPPD instance, then sets Actualizar to True once the other properties are
    ''' assigned. No other call is made on the instance here.
    ''' </summary>
    Private Sub EnviarFacturasAlServidor(ByVal pBaseDeDatos As String,
                                         ByVal pServidor As String,
                                         ByVal Credito As Integer,
                                         ByVal NumeroDeAbono As Integer,
                                         ByVal pNombrePDF As String, ByVal pArchivoPDF As String,
                                         ByVal pNombreXML As String, ByVal pArchivoXML As String,
                                         ByVal pNombreCXML As String, ByVal pArchivoCXML As String)
        'Se envian los archivos al servidor
        Dim FacturaPPD As New clsLevantaPDFXML.clsLevantaPDFyXMLPPD
        With FacturaPPD
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Credito = Credito
            .NumeroDeAbono = NumeroDeAbono
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True
        End With
    End Sub

    ''' <summary>
    ''' Returns 0 when every required warehouse setting is present, or else the code of the first
    ''' missing one. The checks run in the order RAU (1), XML folder (2), log folder (7), key bytes
    ''' (3), certificate bytes (4), key name (5), certificate name (6). Each check runs only while
    ''' Resultado is 0, so a warehouse missing both the key bytes and the key name reports 3.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        Dim Resultado As Integer = 0

        'Validar que no esten vacios los campos de la SAT si
        'hay facturas de negativo

        'Carpeta RAU
        If Len(RAU.Trim) = 0 Then
            Resultado = 1
        End If

        'Carpeta RAF_XML
        If Resultado = 0 Then
            If Len(RAF_XML.Trim) = 0 Then
                Resultado = 2
            End If
        End If

        'Carpeta RAF_LOG
        If Resultado = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then
                Resultado = 7
            End If
        End If

        'Archivo KEY
        If Resultado = 0 Then
            If IsNothing(binarioKey) Then
                Resultado = 3
            End If
        End If

        'Archivo CER
        If Resultado = 0 Then
            If IsNothing(binarioCer) Then
                Resultado = 4
            End If
        End If

        'NombreKey
        If Resultado = 0 Then
            If Len(NombreKey.Trim) = 0 Then
                Resultado = 5
            End If
        End If

        'NombreCer
        If Resultado = 0 Then
            If Len(NombreCer.Trim) = 0 Then
                Resultado = 6
            End If
        End If

        Return Resultado
    End Function 'ValidaArchivosBaseSAT

    ''' <summary>
    ''' Deletes the key, certificate and request files from RAU and ignores any error, so cleanup
    ''' never stops the caller. File.Delete does not throw for a missing file, so calling this
    ''' before the files exist has no effect. The RCancelacion reply file is not touched here.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String,
                                        ByVal NombreCer As String,
                                        ByVal Folio As Integer,
                                        ByVal Serie As String)
        'Borrando archivo KEY
        Try
            File.Delete(RAU & NombreKey.Trim)
        Catch ex As Exception
        End Try

        'Borrando archivo CER
        Try
            File.Delete(RAU & NombreCer.Trim)
        Catch ex As Exception

        End Try

        'Borrando archivo de cancelacion
        Try
            File.Delete(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes RAU plus "Cancelacion", Folio and the trimmed Serie with ".xml"; Folio 15 and Serie
    ''' "A " give Cancelacion15A.xml, replacing any earlier copy. The document is a single
    ''' unindented Cancelacion element with llaveCertificado, certificado and rfcEmisor attributes,
    ''' containing Folios and one Folio with UUID, total and rfcReceptor.
    ''' </summary>
    Private Sub GeneraCancelacionXML33(ByVal Folio As Integer,
                                       ByVal Serie As String,
                                       ByVal llaveCertificado As String,
                                       ByVal Certificado As String,
                                       ByVal rfcEmisor As String,
                                       ByVal UUID As String,
                                       ByVal total As Decimal,
                                       ByVal rfcReceptor As String)
        If IsNothing(UUID) Then 'Si es nulo no se genera el archivo
            Exit Sub
        End If
        'Hasta aqui ya tengo cargado dsInformacion
        'Generando el archivo XML de Cancelacion V 1.2-1
        Dim ArchivoXML As XmlTextWriter
        'Creando el archivo de Cancelacion
        ArchivoXML = New XmlTextWriter((RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"), System.Text.Encoding.UTF8)
        Dim vSub1 As Integer = 0

        ArchivoXML.Formatting = Formatting.None
        ' Passing False writes standalone="no" in the XML declaration.
        ArchivoXML.WriteStartDocument(False)

        ArchivoXML.WriteStartElement("Cancelacion")

        ArchivoXML.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)

        ArchivoXML.WriteAttributeString("certificado", Certificado.Trim)

        ArchivoXML.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)

        ArchivoXML.WriteStartElement("Folios")
        ArchivoXML.WriteStartElement("Folio")

        ArchivoXML.WriteAttributeString("UUID", UUID.Trim)

        ' The Decimal is converted with the invariant culture's number format. For example,
        ' 1234.5 is written as "1234.5" under any culture.
        ArchivoXML.WriteAttributeString("total", total.ToString(System.Globalization.CultureInfo.InvariantCulture))

        ArchivoXML.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)

        ' These three calls close Folio, Folios and Cancelacion, in that order.
        ArchivoXML.WriteEndElement()
        ArchivoXML.WriteEndElement()

        ArchivoXML.WriteEndElement()

        ' Flushing and closing releases the file, so the caller's existence check and later read
        ' see the complete document.
        ArchivoXML.Flush()
        ArchivoXML.Close()
    End Sub ' GeneraCancelacionXML33

    ''' <summary>
    ''' Saves the service reply in RAU as RCancelacion plus folio and series, rereads it attribute
    ''' by attribute, and returns the Fecha attribute whether or not the cancellation succeeded.
    ''' </summary>
    Private Function GenerarTimbrado33(ByRef Respuesta As XmlNode,
                                       ByVal RAU As String,
                                       ByVal Folio As Integer,
                                       ByVal Serie As String,
                                       ByRef TipoDeCancelacion As String,
                                       ByRef CodError As String,
                                       ByRef MsgError As String) As String

        'Haciendo referencia al objeto
        Dim vXML As XmlTextReader = Nothing

        Dim esValido As Boolean = False
        Dim vUuid As String = ""
        Dim vEstatus As String = ""
        Dim vFecha As String = ""
        Dim vCodigo As String = ""
        Dim vMensaje As String = ""

        ' The reply node is written out as text and then parsed from that file, so the saved reply
        ' and the values read from it are the same document.
        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, (RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml"))
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        vXML = New XmlTextReader((RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml"))

        'Leer Informacion del archivo XML
        While vXML.Read
            ' Every element's attributes are scanned. A repeated attribute overwrites its earlier
            ' value, except codigo and mensaje, which accumulate with a trailing bar; codigo
            ' values A and B give "A|B|".
            Select Case vXML.NodeType
                Case XmlNodeType.Element
                    If vXML.HasAttributes Then
                        While vXML.MoveToNextAttribute
                            If vXML.Name = "esValido" Then
                                ' Boolean.Parse accepts only true or false, ignoring case and
                                ' surrounding spaces; any other value throws out of this method.
                                esValido = Boolean.Parse(vXML.Value)
                            ElseIf vXML.Name = "UUID" Then
                                vUuid = vXML.Value
                            ElseIf vXML.Name = "Estatus" Then
                                vEstatus = vXML.Value
                            ElseIf vXML.Name = "Fecha" Then
                                vFecha = vXML.Value
                            ElseIf vXML.Name = "tipoCancelacion" Then
                                TipoDeCancelacion = vXML.Value
                            ElseIf vXML.Name = "codigo" Then
                                vCodigo = vCodigo & vXML.Value & "|"
                            ElseIf vXML.Name = "mensaje" Then
                                vMensaje = vMensaje & vXML.Value & "|"
                            End If
                        End While
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement
            End Select
        End While
        vXML.Close()
        vXML.Dispose()

        ' Success needs esValido to be true and Estatus to be exactly 201. Otherwise Estatus
        ' becomes the error code and the saved reply is deleted, so a rejected reply is never
        ' moved or uploaded.
        If Not esValido OrElse vEstatus <> "201" Then
            CodError = vEstatus
            MsgError = "La cancelacion ha fallado"
            Try
                File.Delete(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
            Catch ex As Exception
            End Try
        End If

        ' The caller discards this date whenever an error field was set.
        Return vFecha
    End Function 'GenerarTimbrado33

End Class 'clsGenerarCancelacionPPD33
