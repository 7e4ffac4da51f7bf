' Cancels an electronic invoice through a remote cancellation service and records the outcome.
' GenerarCancelacionCFDI40PPD drives it: it loads the stamp-package credentials and the warehouse
' settings, and checks those settings with ValidaArchivosBaseSAT. It writes the key and
' certificate bytes into the utilities folder and builds the cancellation XML with
' GeneraCancelacionXML40PPD. It sends that XML and parses the answer with GenerarTimbrado40. The
' methods share state through class fields: the folder paths, key and certificate bytes and file
' names are filled by the main method and read by every helper. Files are named from the utilities
' folder plus "Cancelacion" or "RCancelacion" plus folio and series, so every method must build
' the same name for a given document.
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports G3SOpenSSLKey

Public Class clsGenerarCancelacionPPD40
    ''' <summary>
    ''' Supplies the package credentials at the start and counts one used stamp after a successful
    ''' or warning cancellation.
    ''' </summary>
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    Private dsInformacion As DataSet
    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' Utilities working folder. The key, the certificate, the request XML and the raw response are
    ''' all written here. The path is joined directly to file names, so it is expected to end with a
    ''' path separator.
    ''' </summary>
    Dim RAU As String = ""
    Dim RAF_PDF As String = ""
    Dim RAF_XML As String = ""
    Dim RAF_LOG As String = ""

    ''' <summary>
    ''' Raw key and certificate bytes from the warehouse row. They stay Nothing when the column is
    ''' DBNull, which ValidaArchivosBaseSAT reports as code 3 or 4.
    ''' </summary>
    Private binarioKey As Byte()
    Private binarioCer As Byte()
    Private NombreKey As String = ""
    Private NombreCer As String = ""
    Dim wFile As IO.FileStream
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader

    ''' <summary>
    ''' Returns the date read from the service response, or "" on any failure, in demo mode, or on a
    ''' warning. CodError and MsgError are only set, never cleared on entry, so a caller passing a
    ''' non-blank MsgError ends at the final error check with "".
    ''' </summary>
    Public Function GenerarCancelacionCFDI40PPD(SRV As String, BDD As String, Almacen As Integer, Credito As Integer, NumeroDeAbono As Integer,
                                                RFCEmisor As String, RFCReceptor As String, Fecha As Object, UUID As String, Total As Decimal, Folio As Object, Serie As Object,
                                                ClaveDeCancelacion As String, FolioSustitucion As Object,
                                                VersionDeDemostracion As Boolean, ByRef TipoDeCancelacion As String,
                                                Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "") As String
        Dim ArchivoAcuse = ""
        Dim rTimbre As Integer = 0
        Dim UsuarioFinal = ""
        Dim Contrasena = ""
        Dim IDPaqueteSAT = 0
        Dim Accesos = 0
        Dim EnProduccion = ""
        Dim Prov_Serv_Cert = ""
        Dim ContabilizacionTimbres = 0
        Dim TimbresContratados = 0

        Dim CertKeyCancelar = ""
        Dim SellaCancelar = ""

        Servidor = SRV
        BaseDeDatos = BDD

        ' The variables passed here are used later: UsuarioFinal and Contrasena as the service
        ' login, IDPaqueteSAT and Accesos to count the stamp. Any result above zero stops before
        ' the warehouse data is read.
        rTimbre =
        oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IDPaqueteSAT, Accesos,
                                                                  UsuarioFinal, Contrasena,
                                                                  ContabilizacionTimbres,
                                                                  TimbresContratados,
                                                                  EnProduccion, Prov_Serv_Cert)
        If rTimbre > 0 Then
            GenerarCancelacionCFDI40PPD = ""
            CodError = "ERR.PAQUETE"
            MsgError =
                "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" +
                rTimbre.ToString.Trim + "]"

            Exit Function

        End If


        ' Only the first row of the "Almacen" table is read. An empty table ends with ALM002
        ' before any file is touched.
        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError =
                "No se ha podido obtener la informacion del Almacen=[" & Almacen &
                "]. Notifique a su administrador de sistema."
            Return ""
        End If

        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Validation runs after the folders are created. Only the first failing check is reported,
        ' as "ERR:BASESAT" plus its code, e.g. a blank log path gives "ERR:BASESAT7". The PDF path
        ' is not checked.
        rTimbre = ValidaArchivosBaseSAT()

        If rTimbre = 0 Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & rTimbre
        End If

        Select Case rTimbre
            Case 1
                MsgError =
                    "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError =
                    "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError =
                    "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError =
                    "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError =
                    "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError =
                    "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."

            Case 7
                MsgError =
                    "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."

        End Select

        If rTimbre > 0 Then
            Return ArchivoAcuse
        End If


        'DETERMINAR SI EL CANCELACION YA EXISTE

        GeneraCancelacionXML40PPD(Folio.ToString.Trim, Serie.ToString.Trim, SellaCancelar, CertKeyCancelar, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)


        'Obtener xmlCancelacion original y generar pem

        If Not File.Exists(RAU + "Cancelacion" + Folio.ToString.Trim + Serie.ToString.Trim + ".xml") Then
            ' Reached when the preliminary write above produced no file, for instance when UUID is
            ' Nothing, because GeneraCancelacionXML40PPD writes nothing in that case. That first
            ' write carries blank key and certificate values and is overwritten further down.
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return ArchivoAcuse
        End If
        ''''''''VERIFICAR QUE NO EXISTA EL KEY y el CER EN EL DIRECTORIO'''''''''''''
        ''''''''Si existe  borrar
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If File.Exists(RAU.Trim + NombreKey.Trim) Then
            ' Removes a key file left by an earlier run. From here on every exit path calls
            ' BorrarArchivosGenerados so the key does not remain in the utilities folder.
            File.Delete(RAU.Trim + NombreKey.Trim)
        End If

        'GENERAR ARCHIVOS

        Try
            ' The stored key bytes are written unchanged under the stored key file name. Any
            ' exception ends the run with ERR:PEM after cleanup.
            wFile = New FileStream(RAU.Trim + NombreKey.Trim, FileMode.Create)
            wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
            wFile.Close()

            If Not File.Exists(RAU.Trim + NombreKey.Trim) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie)
                Return ArchivoAcuse
            End If
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie)
            Return ArchivoAcuse
        End Try

        '''''''''''''''''''''''
        If File.Exists(RAU + NombreCer.Trim) Then
            File.Delete(RAU + NombreCer.Trim)
        End If
        ''''''''''''''''''''''''''
        Try
            wFile = New FileStream(RAU.Trim + NombreCer.Trim, FileMode.Create)
            wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
            wFile.Close()

            If Not File.Exists(RAU.Trim + NombreCer.Trim) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie.Trim)
                Return ArchivoAcuse
            End If
        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie.Trim)
            Return ArchivoAcuse
        End Try

        'si se hizo la conversion del archivo cer y key,  continua con el proceso
        SellaCancelar = mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU + NombreKey.Trim)
        ' The key file's text is decoded by G3SOpenSSL.DecodePEMKey, and its string form is UTF-8
        ' encoded and Base64 encoded. The result becomes the llaveCertificado attribute. The
        ' certificate text is used as read.
        Dim o_key As New G3SOpenSSL
        Dim llavePrivadaSinEncriptarPEM = o_key.DecodePEMKey(SellaCancelar)
        SellaCancelar = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(llavePrivadaSinEncriptarPEM.ToString))

        CertKeyCancelar = mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU + NombreCer.Trim)

        'GENERAR XML DE CANCELACION
        GeneraCancelacionXML40PPD(Folio, Serie, SellaCancelar, CertKeyCancelar, RFCEmisor, UUID, Total, RFCReceptor, Fecha, ClaveDeCancelacion, FolioSustitucion)


        ' In demo mode nothing is sent. ArchivoAcuse stays "", so the run counts a stamp if no
        ' error is set, skips the move and upload, and returns "".
        If VersionDeDemostracion Then

        Else
            ''' APLICAR TIMBRADO EN EL ALMACEN
            Dim Cancelacion = New TCancelacion.Cancelacion
            Dim Respuesta As XmlNode

            ' The request file's contents are sent with the package credentials. GenerarTimbrado40
            ' then stores and parses the answer, setting TipoDeCancelacion, CodError and MsgError.
            Respuesta =
                Cancelacion.CancelarComprobante(
                    QuitarSaltosAUnArchivo(RAU + "Cancelacion" & Folio & Serie.Trim & ".xml"), UsuarioFinal,
                    Contrasena)
            ArchivoAcuse = GenerarTimbrado40(Respuesta, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)

        End If

        ' A stamp is counted for a clean result and also for "WARNING". The check below still
        ' treats WARNING as an error, so that case counts a stamp but returns "" and deletes the
        ' working files. A counting failure with a code replaces both error outputs.
        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim Wcod = ""
            Dim Wmsg = ""

            If Not oPGTimbres.ContabilizarUnTimbreUtilizado(IDPaqueteSAT, Accesos, Wcod, Wmsg) Then
                If Wcod > "" Then
                    CodError = Wcod
                    MsgError = Wmsg
                End If
            End If
        End If

        ' Any error code or message discards the date and cleans up, so the move and upload below
        ' only run for a fully clean result.
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            ArchivoAcuse = ""
            BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie)
            Return ArchivoAcuse
        End If

        If ArchivoAcuse.Trim > "" Then
            Try
                ' A failed move is ignored, and the response then stays in the utilities folder;
                ' the upload still receives the path inside RAF_XML.
                File.Move(RAU + "RCancelacion" & Folio & Serie.Trim & ".xml",
                          RAF_XML + "RCancelacion" & Folio & Serie.Trim & ".xml")
            Catch ex As Exception
            End Try
            Dim NombreXMLC As String
            Dim XMLCancelacion As String
            NombreXMLC = "RCancelacion" + Folio.ToString.Trim + Serie.ToString.Trim + ".xml"
            XMLCancelacion = RAF_XML + "RCancelacion" + Folio.ToString.Trim + Serie.ToString.Trim + ".xml"

            If CodError.Trim = "" Then
                ' Only the cancellation response name and path are filled; the PDF and invoice XML
                ' arguments are passed blank.
                EnviarFacturasAlServidor(BaseDeDatos, Servidor, Credito, NumeroDeAbono, "", "", "", "", NombreXMLC,
                                         XMLCancelacion)
            End If

        End If

        'BORRAR ARCHIVOS GENERADOR PARA LA CANCELACION
        BorrarArchivosGenerados(NombreKey, NombreCer, CInt(Folio), Serie)

        Return ArchivoAcuse
    End Function

    ''' <summary>
    ''' Hands the stored file names and paths to clsLevantaPDFyXMLPPD purely through property
    ''' assignments.
    ''' </summary>
    Private Sub EnviarFacturasAlServidor(pBaseDeDatos As String, pServidor As String, Credito As Integer,
                                         NumeroDeAbono As Integer, pNombrePDF As String, pArchivoPDF As String,
                                         pNombreXML As String, pArchivoXML As String, pNombreCXML As String,
                                         pArchivoCXML As String)

        Dim Fact As New clsLevantaPDFXML.clsLevantaPDFyXMLPPD

        With Fact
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
            ' Actualizar is assigned last, after every name, path and key value is in place.
            .Actualizar = True
        End With
    End Sub

    ''' <summary>
    ''' Returns 0 when all settings are present, else the code of the first missing one. The checks
    ''' run in a fixed order: utilities path 1, XML path 2, log path 7, key bytes 3, certificate
    ''' bytes 4, key name 5, certificate name 6. The main method maps each code to its message.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        ValidaArchivosBaseSAT = 0
        'VALIFAR INFORMACION O ARCHIVOS EN LA BASE SAT
        If Len(RAU.Trim) = 0 Then
            ValidaArchivosBaseSAT = 1
            Exit Function
        End If

        If Len(RAF_XML.Trim) = 0 Then
            ValidaArchivosBaseSAT = 2
            Exit Function
        End If

        If Len(RAF_LOG.Trim) = 0 Then
            ValidaArchivosBaseSAT = 7
            Exit Function
        End If

        If IsNothing(binarioKey) = True Then
            ValidaArchivosBaseSAT = 3
            Exit Function
        End If

        If IsNothing(binarioCer) = True Then
            ValidaArchivosBaseSAT = 4
            Exit Function
        End If

        If Len(NombreKey.Trim) = 0 Then
            ValidaArchivosBaseSAT = 5
            Exit Function
        End If

        If Len(NombreCer.Trim) = 0 Then
            ValidaArchivosBaseSAT = 6
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Reads up to three files into byte arrays and passes them with their names to
    ''' GrabarPDFyXML40PPD. A blank path leaves its array Nothing.
    ''' </summary>
    Private Sub GrabarPDFyXML(Credito As Integer, NumeroDeAbono As Integer, NombrePDF As String, FacturaPDF As String,
                              NombreXML As String, FacturaXML As String, NombreXMLC As String, XMLCancelacion As String,
                              ByRef MsgError As String)
        Dim Guardado As Boolean = False
        Dim bXMLPDF As Byte() = Nothing
        Dim bXML As Byte() = Nothing

        Dim fs As System.IO.FileStream
        Dim bXMLC As Byte() = Nothing

        Dim FDatos As New evdeRia.clsMantCFDI40

        'Leer archivos
        If FacturaPDF.Trim > "" Then
            fs = Nothing
            fs =
                New FileStream(FacturaPDF.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ' ReDim takes an upper bound, so the array has one element more than the file, e.g. a
            ' 100-byte file gives a 101-byte array whose last byte stays zero.
            ReDim bXMLPDF(CInt(fs.Length))
            fs.Read(bXMLPDF, 0, bXMLPDF.Length)
            fs.Close()
        End If

        If FacturaXML.Trim > "" Then
            fs = Nothing
            fs =
                New FileStream(FacturaXML.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ReDim bXML(CInt(fs.Length))
            fs.Read(bXML, 0, bXML.Length)
            fs.Close()
        End If

        If XMLCancelacion.Trim > "" Then
            fs = Nothing
            fs =
                New FileStream(XMLCancelacion.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ReDim bXMLC(CInt(fs.Length))
            fs.Read(bXMLC, 0, bXMLC.Length)
            fs.Close()
        End If

        Guardado =
            FDatos.GrabarPDFyXML40PPD(BaseDeDatos, Servidor, Credito, NumeroDeAbono, NombrePDF, bXMLPDF, NombreXML,
                                 bXML, NombreXMLC, bXMLC, MsgError)
    End Sub

    ''' <summary>
    ''' Each delete has its own Try so a failure on one file does not stop the others. Deleting a
    ''' file that does not exist raises no error, so this is called on every exit path after the key
    ''' is written.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(NombreKey As String, NombreCer As String, Folio As Integer, Serie As String)
        'BORRAR ARCHIVOS GENERADOR PARA LA CANCELACION
        Try
            File.Delete(RAU + NombreKey.Trim)
        Catch ex As Exception
        End Try

        Try
            File.Delete(RAU + NombreCer.Trim)
        Catch ex As Exception
        End Try

        Try
            ' Folio arrives here as an Integer, so the name is built from its numeric text plus
            ' the trimmed series.
            File.Delete(RAU + "Cancelacion" & Folio & Serie.Trim + ".xml")
        Catch ex As Exception
        End Try
    End Sub

#Region "Metodos para ENVIAR PERSONALMENTE CANCELACION"

    ''' <summary>
    ''' Writes the request file only when UUID is not Nothing. Any existing file of the same name is
    ''' replaced. Fecha is accepted but not written.
    ''' </summary>
    Private Sub GeneraCancelacionXML40PPD(Folio As Object, Serie As Object, Sello As String, Certificado As String,
                                       rfcEmisor As String, UUID As String, total As Decimal, rfcReceptor As String,
                                       Fecha As Object, ClaveDeCancelacion As String, FolioSustitucion As Object)
        Dim Writer As XmlTextWriter

        If IsNothing(UUID) = False Then
            Writer =
                New XmlTextWriter(RAU + "Cancelacion" + Folio.ToString().Trim + Serie.ToString.Trim + ".xml",
                                  System.Text.Encoding.UTF8)
            Dim i As Integer = 0

            Writer.Formatting = Formatting.None 'Esto es para que no meta saltos de linea. 

            'Iniciar Escritura
            Writer.WriteStartDocument(False)
            ' Root element Cancelacion carries the Base64 key, the certificate text and the issuer
            ' RFC. One Folios/Folio pair carries the document's UUID, total, receiver RFC and
            ' reason code.
            Writer.WriteStartElement("Cancelacion")
            Writer.WriteAttributeString("llaveCertificado", Sello.Trim)
            Writer.WriteAttributeString("certificado", Certificado.Trim)
            Writer.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)

            Writer.WriteStartElement("Folios")
            Writer.WriteStartElement("Folio")
            Writer.WriteAttributeString("UUID", UUID.Trim)
            ' The Decimal is turned into text with the invariant culture's decimal separator.
            Writer.WriteAttributeString("total", total.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Writer.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
            Writer.WriteAttributeString("motivo", ClaveDeCancelacion.ToString.Trim)
            ' folioSustitucion is written only when a non-blank value is given; Nothing or blank
            ' omits the attribute.
            If IsNothing(FolioSustitucion) = False Then
                If FolioSustitucion.Trim > "" Then
                    Writer.WriteAttributeString("folioSustitucion", FolioSustitucion.Trim)
                End If
            End If
            Writer.WriteEndElement() 'Folio
            Writer.WriteEndElement() 'Folios

            Writer.WriteEndElement() 'Cancelacion
            ' Cerramos el Writer
            Writer.Flush()
            Writer.Close()

        End If

    End Sub

    ''' <summary>
    ''' Saves the service answer to "RCancelacion" plus folio and series in the utilities folder,
    ''' then scans every attribute of every element in that file. The date it finds is returned, and
    ''' the status fields decide CodError and MsgError.
    ''' </summary>
    Private Function GenerarTimbrado40(ByRef Respuesta As XmlNode, RAU As String, Folio As Integer, Serie As String,
                              ByRef TipoDeCancelacion As String, ByRef CodError As String, ByRef MsgError As String) As String
        Dim XmlReader As XmlTextReader = Nothing
        Dim esValido As Boolean = False
        Dim uuid As String = ""
        Dim estatus As String = ""
        Dim fecha As String = ""
        Dim mensaje As String = ""
        Dim MsgErr As String = ""

        'El XML generado las llevaremos a archivo para poder procesarlo
        Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU + "RCancelacion" + Folio.ToString + Serie.Trim() + ".xml")
        Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        XmlReader = New XmlTextReader(RAU + "RCancelacion" + Folio.ToString + Serie.Trim() + ".xml")
        ' A response containing a DTD raises an exception instead of being processed.
        XmlReader.DtdProcessing = DtdProcessing.Prohibit
        'Leer el XML de respuesta para obtener el UUID
        Do While (XmlReader.Read())
            Select Case XmlReader.NodeType

                Case XmlNodeType.Element

                    If XmlReader.HasAttributes Then

                        ' Attributes are matched by name wherever they appear, so for
                        ' single-valued fields the last occurrence wins. codigo and mensaje values
                        ' accumulate with a "|" after each, e.g. codes 301 and 305 give
                        ' "301|305|".
                        While XmlReader.MoveToNextAttribute()

                            If XmlReader.Name = "esValido" Then
                                ' Boolean.Parse accepts only true or false text in any letter
                                ' case. A value such as "1" throws, and the exception is not
                                ' caught here.
                                esValido = Boolean.Parse(XmlReader.Value)

                            ElseIf XmlReader.Name = "UUID" Then
                                uuid = XmlReader.Value

                            ElseIf XmlReader.Name = "Estatus" Then
                                estatus = XmlReader.Value

                            ElseIf XmlReader.Name = "Fecha" Then
                                fecha = XmlReader.Value

                            ElseIf XmlReader.Name = "tipoCancelacion" Then
                                TipoDeCancelacion = XmlReader.Value


                            ElseIf XmlReader.Name = "codigo" Then
                                MsgErr = MsgErr + XmlReader.Value + "|"

                            ElseIf XmlReader.Name = "mensaje" Then
                                mensaje = mensaje + XmlReader.Value + "|"

                            End If

                        End While

                    End If

                Case XmlNodeType.Text

                Case XmlNodeType.EndElement

            End Select
        Loop
        XmlReader.Close()
        XmlReader.Dispose()

        ' Success needs esValido true and Estatus "201". Any other status becomes CodError, and
        ' the response file is deleted. When esValido is false or missing, MsgError takes the
        ' codes and messages of the answer. In both failure cases the returned date is
        ' discarded by the caller because CodError is set.
        If esValido Then
            ' Estatus "201" with esValido true is the only outcome that leaves CodError and
            ' MsgError untouched.
            If estatus = "201" Then
            Else
                CodError = estatus
                MsgError = "La cancelacion ha fallado"
                Try
                    File.Delete(RAU + "RCancelacion" + Folio.ToString + Serie.Trim() + ".xml")
                Catch ex As Exception
                End Try
            End If
        Else
            ' The failure message appends all collected codes and then all collected messages,
            ' each already ending in "|".
            CodError = "PPDNoValido"
            MsgError = "La cancelacion ha fallado. " + MsgErr + mensaje
        End If
        Return fecha
    End Function
#End Region


End Class
