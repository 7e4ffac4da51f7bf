' Cancels an issued electronic invoice from a form. The button handler reads the invoice data from
' labels and calls GenerarCancelacionXML33PPD. That function gets web-service credentials, loads
' the warehouse's SAT folders and key and certificate bytes into form fields, and validates them.
' It then writes the key and certificate into the utilities folder, builds a cancellation request
' XML, sends it to the cancellation service and parses the reply with GenerarTimbrado33. The
' form-level path and file fields are shared state, so they must be loaded before validation, file
' writing, XML generation and cleanup run. Outcomes travel back through the ByRef CodError and
' MsgError strings rather than exceptions.
Imports System.IO

Public Class frmDatosXML

    ''' <summary>
    ''' Supplies the web-service user and password that are later sent along with the cancellation
    ''' request.
    ''' </summary>
    Dim oPGTimbres As New clsProcGenerales.clsTimbres
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Dim dsInformacion As DataSet
    ''' <summary>
    ''' Source of the DataSet whose "Almacen" table fills the path, key and certificate fields
    ''' below.
    ''' </summary>
    Dim oFacturar As New evdeRia.clsFacturacion
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Folder prefixes loaded from the first Almacen row. File names are appended to them directly,
    ''' so each value is used as a prefix, and RAU is where every temporary file is written.
    ''' </summary>
    Dim RAU As String = ""
    Dim RAF_PDF As String = ""
    Dim RAF_XML As String = ""
    Dim RAF_LOG As String = ""
    ''' <summary>
    ''' Raw key and certificate bytes from the database, left as Nothing when the column is DBNull
    ''' so that ValidaArchivosBaseSAT can report codes 3 and 4.
    ''' </summary>
    Dim binarioKey() As Byte
    Dim binarioCer() As Byte
    Dim NombreKey As String = ""
    Dim NombreCer As String = ""
    ''' <summary>
    ''' Reused for both the key write and the certificate write, and closed after each one.
    ''' </summary>
    Dim wFile As IO.FileStream
    'Para Leer
    Dim objStreamWriter As StreamWriter
    ''' <summary>
    ''' Shared by AbrirArchivoDeTextoDeLectura, QuitarSaltosAUnArchivo and
    ''' CerrarArchivoDeTextoDeLectura, so only one file can be read at a time.
    ''' </summary>
    Dim objStreamReader As StreamReader


    Private Sub btnProcesar_Click(sender As Object, e As EventArgs) Handles btnProcesar.Click
        Dim Total As Decimal
        Dim RespError As String
        Dim RespMsgError As String
        Dim RespTipoDeCancelacion As String
        ' Assigning Nothing to a Decimal gives 0, so a non-numeric amount label sends a total of
        ' 0.
        Total = Nothing

        RespError = ""
        RespMsgError = ""
        RespTipoDeCancelacion = ""

        If IsNumeric(lblMonto.Text) Then Total = CDec(lblMonto.Text)

        'Cancelacion de Factura
        Me.Cursor = Cursors.WaitCursor
        Dim oFacturar As New clsFactura.clsGenerarCancelacionPPD33
        Dim XMLRespuesta As String = ""
        ' The error strings start empty and are filled ByRef, so after the call empty strings mean
        ' no failure was reported.
        XMLRespuesta = GenerarCancelacionXML33PPD(pServidor, pBaseDeDatos, pAlmacen, lblEmisor.Text.Trim,
                                 lblReceptor.Text.Trim, lblUUID.Text.Trim, Total, CInt(lblFolio.Text.Trim), lblSerie.Text.Trim,
                                 False, RespTipoDeCancelacion, RespError, RespMsgError)

        ' Success shows nothing; a message box appears only when a code or a message came back.
        If RespError.Trim = "" And RespMsgError.Trim = "" Then
        Else
            MsgBox("Error al cancelar factura. Codigo[" & RespError.Trim & "]. Mensaje:[" & RespMsgError & "].")
        End If
        Me.Cursor = Cursors.Default

    End Sub

    '1--- No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '2--- No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '3--- No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '4--- No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '5--- No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '6--- No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT.
    '7--- No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT.

    Private Function GenerarCancelacionXML33PPD(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer,
                                   ByVal RFCEmisor As String, ByVal RFCReceptor As String,
                                   ByVal UUID As String, ByVal Total As Decimal,
                                   ByVal Folio As Integer, ByVal Serie As String, VersionDeDemostracion As Boolean,
                                   ByRef TipoDeCancelacion As String,
                                   Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "") As String
        ' Stays empty on every failure path. On success it receives the Fecha attribute of the
        ' service reply.
        Dim Result As String = ""
        Dim numError As Integer = 0
        'cadena de riesgo
        Dim sUsuarioWS As String = ""
        Dim sClaveWS As String = ""
        Dim DV7WSAVDTimbres As Integer = 0
        Dim DV7WSAVDDominio As Integer = 0
        Dim DV7WSAVDUsuario As Integer = 0
        Dim DV7WSAVDClave As Integer = 0
        Dim sCadena3 As String = ""
        Dim sCadena4 As String = ""
        Dim Certificado As String = ""
        Dim llaveCertificadoEncriptado As String = ""

        ' Only a positive result is treated as failure; zero or a negative number lets the
        ' cancellation continue.
        numError = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(DV7WSAVDTimbres, DV7WSAVDDominio,
                                                                      sUsuarioWS, sClaveWS, DV7WSAVDUsuario, DV7WSAVDClave, sCadena3, sCadena4)

        If numError > 0 Then 'ocurrio un error
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. " &
                       "Notifique a su administrador de sistemas. " &
                       "Error: [" & numError.ToString.Trim & "]"
            Return Result
        End If

        '--- busco la informacion para empezar a generar el archivo XDL
        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
        ' Only the first row of the "Almacen" table is read. An empty table ends the process with
        ' ALM002 before any folder or file is touched.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            'verificar si existen las carpetas
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' DBNull becomes Nothing rather than an empty array, which is what the later
            ' validation checks for.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, CType(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"), Byte()))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, CType(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"), Byte()))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. " &
                       "Notifique a su administrador de sistema."
            Return Result
        End If

        'crear las carpetas si no existen
        Try
            ' A string compared greater than "" is true for any non-empty value. Mid then drops
            ' the final character, so a configured "C:\Util\" creates "C:\Util".
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            ' Each folder has its own Try, so one failed folder only shows a message and the next
            ' folders are still attempted.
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

        'validaciones
        Dim numError1 As Integer = ValidaArchivosBaseSAT()

        ' The code carries the validation number, for example 3 gives "ERR:BASESAT3", and the
        ' Select below picks the matching text.
        If numError1 = 0 Then
            CodError = ""

        Else
            CodError = "ERR:BASESAT" & numError1
        End If

        Select Case numError1
            Case 1 : MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3 : MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4 : MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5 : MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6 : MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        ' Any validation failure stops here, before anything is written to disk.
        If numError1 > 0 Then
            Return Result
        End If

        'Generar XML de Cancelacion
        Dim RespuestaWebService As Xml.XmlNode = Nothing
        ' The key and certificate strings are still empty here, so this first request file carries
        ' blank attributes. The existence check below depends on this file, and the second call
        ' further down overwrites it.
        GeneraCancelacionXML33(Folio, Serie, llaveCertificadoEncriptado, Certificado, RFCEmisor, UUID, Total, RFCReceptor)

        ' The request file name joins RAU, "Cancelacion", the folio and the trimmed series; for
        ' folio 15 and series "A" that is RAU & "Cancelacion15A.xml".
        If Not File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml") Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return Result
        Else
            'CrearArchivoKEYTXT
            If File.Exists(RAU.Trim & NombreKey.Trim) Then
                ' An old key file is removed first. Every failure from here on calls
                ' BorrarArchivosGenerados so the key, certificate and request files do not stay in
                ' RAU.
                File.Delete(RAU.Trim & NombreKey.Trim)
            End If
            Try
                wFile = New IO.FileStream(RAU.Trim & NombreKey.Trim,
                                            IO.FileMode.Create)
                ' The whole key byte array is written as stored in the database.
                wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
                wFile.Close()
                If Not File.Exists(RAU.Trim & NombreKey.Trim) Then
                    CodError = "ERR:PEM"
                    MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                    BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                    Return Result
                End If
            Catch ex As Exception
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                Return Result
            End Try

            'borrando KEYCER
            If File.Exists(RAU & NombreCer.Trim) Then
                ' The certificate goes through the same replace-and-write steps as the key, under
                ' its own name in RAU.
                File.Delete(RAU & NombreCer.Trim)
            End If

            Try
                wFile = New IO.FileStream(RAU.Trim & NombreCer.Trim,
                                            IO.FileMode.Create)
                wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
                wFile.Close()
                If Not File.Exists(RAU.Trim & NombreCer.Trim) Then
                    CodError = "ERR:CER.TXT"
                    MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                    BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                    Return Result
                End If
            Catch ex As Exception
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return Result
            End Try

            ' The key file is flattened into one string with line breaks and NUL characters
            ' removed before decoding.
            llaveCertificadoEncriptado = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)


            Dim openSSL As New G3SOpenSSLKey.G3SOpenSSL
            ' The decoded key object's string form is then UTF-8 encoded and Base64 encoded to
            ' fill the llaveCertificado attribute.
            Dim contraseniaEncriptada As Object = openSSL.DecodePEMKey(llaveCertificadoEncriptado)
            llaveCertificadoEncriptado = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(contraseniaEncriptada.ToString))

            ' The certificate is flattened the same way and used as written, with no further
            ' encoding.
            Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)

            'Genera la cancelacion en formato XML
            GeneraCancelacionXML33(Folio, Serie, llaveCertificadoEncriptado, Certificado, RFCEmisor, UUID, Total, RFCReceptor)


            'generar comprobante en formato de texto y xml
            If VersionDeDemostracion Then
            Else

                ' In demonstration mode this block is skipped: no request is sent, Result stays
                ' empty and no error is set, so the cleanup branch below runs.
                Dim cancelacionWS As New TCancelacion.Cancelacion
                'Verificando y/o obteniendo el xml timbrado
                RespuestaWebService = cancelacionWS.CancelarComprobante(QuitarSaltosAUnArchivo(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"), sUsuarioWS, sClaveWS)

                ' The request file is sent as a single flattened string. The reply sets
                ' TipoDeCancelacion, CodError and MsgError, and returns the reply date.
                Result = GenerarTimbrado33(RespuestaWebService, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)
            End If

            'Validamos si se timbro o si ocurrio algun error
            If CodError.Trim > "" Or MsgError.Trim > "" Then
                ' Any code or message counts as failure, even when the reply held a date, so
                ' callers only receive a date on full success.
                Result = ""
                Return Result
            Else

                Try
                    ' A failed move is ignored, so the reply file stays in RAU, for example when
                    ' the target already exists.
                    File.Move(RAU & "RCancelacion" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml")
                Catch ex As Exception

                End Try

                'Borrando key,cer y cancelacion
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

                ' On success the key, certificate and request have been deleted, leaving only the
                ' reply file.
                Return Result
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the number of the first missing setting in the fixed order 1, 2, 7, 3, 4, 5, 6, or 0
    ''' when all are present. For example, an empty RAU together with a missing key returns 1.
    ''' Folder existence is not checked, only non-empty strings and non-Nothing arrays.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer

        'Validaciones correspondiente a la seccion SAT
        ValidaArchivosBaseSAT = 0

        If Len(RAU.Trim) = 0 Then 'validar que exista la ruta de utilerias
            Return 1
        End If

        If Len(RAF_XML.Trim) = 0 Then 'validar que exista la ruta de facturas xml
            Return 2
        End If

        If Len(RAF_LOG.Trim) = 0 Then 'validar que exista la ruta de archivos log
            Return 7
        End If

        If binarioKey Is Nothing Then 'validar si se ha generado la informacion del SAT
            Return 3
        End If

        If binarioCer Is Nothing Then 'validar si se ha generado la informacion del SAT
            Return 4
        End If

        If Len(NombreKey.Trim) = 0 Then 'validar que tiene el nombre del archivo KEY para facturar
            Return 5
        End If

        If Len(NombreCer.Trim) = 0 Then 'validar que tiene el nombre del archivo CER para facturar
            Return 6
        End If

        Return ValidaArchivosBaseSAT

    End Function

    ''' <summary>
    ''' Each delete is wrapped separately, so a missing or locked file does not stop the other
    ''' deletions. The reply file is never deleted here.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String, ByVal NombreCer As String, ByVal Folio As Integer, ByVal Serie As String)
        Try
            File.Delete(RAU & NombreKey.Trim)
        Catch ex As Exception
        End Try
        Try
            File.Delete(RAU & NombreCer.Trim)
        Catch ex As Exception
        End Try
        Try
            File.Delete(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception
        End Try
    End Sub

#Region "TIMBRADO CFDI"

    ''' <summary>
    ''' Builds the request as a Cancelacion element that holds the key, certificate and issuer RFC,
    ''' plus one Folios/Folio child with UUID, total and receiver RFC. The output has no indentation
    ''' and overwrites any file of the same name.
    ''' </summary>
    Private Sub GeneraCancelacionXML33(ByVal Folio As Integer, ByVal Serie As String, ByVal llaveCertificado As String, ByVal Certificado As String, ByVal rfcEmisor As String, ByVal UUID As String, ByVal total As Decimal, ByVal rfcReceptor As String)

        ' A Nothing UUID writes no file, so the caller's existence check then fails with
        ' CANCELACION.XML.
        If IsNothing(UUID) Then
        Else

            Dim oWriter As New System.Xml.XmlTextWriter(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml",
                                                System.Text.Encoding.UTF8)
            Dim Pos As Integer = 0

            oWriter.Formatting = Xml.Formatting.None

            oWriter.WriteStartDocument(False)
            oWriter.WriteStartElement("Cancelacion")
            oWriter.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
            oWriter.WriteAttributeString("certificado", Certificado.Trim)
            oWriter.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)

            oWriter.WriteStartElement("Folios")
            oWriter.WriteStartElement("Folio")
            oWriter.WriteAttributeString("UUID", UUID.Trim)
            ' The Decimal is turned into text by the language's implicit conversion, which follows
            ' the current culture's decimal separator.
            oWriter.WriteAttributeString("total", total)
            oWriter.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
            oWriter.WriteEndElement()
            oWriter.WriteEndElement()

            oWriter.WriteEndElement()

            oWriter.Flush()
            oWriter.Close()

        End If

    End Sub

    ''' <summary>
    ''' Saves the service reply to RAU as RCancelacion&lt;folio&gt;&lt;series&gt;.xml, reads it
    ''' back, and decides success from the parsed attributes. It returns the Fecha attribute
    ''' whatever the outcome.
    ''' </summary>
    Private Function GenerarTimbrado33(ByRef Respuesta As Xml.XmlNode, ByVal RAU As String, ByVal Folio As Integer, ByVal Serie As String,
                                       ByRef TipoDeCancelacion As String, ByRef CodError As String, ByRef MsgError As String) As String

        Dim nNode As Xml.XmlTextReader = Nothing
        Dim esValido As Boolean = False
        Dim UUID As String = ""
        Dim Estatus As String = ""
        Dim Fecha As String = ""
        Dim Codigo As String = ""
        Dim Mensaje As String = ""


        ' Respuesta.OuterXml is written to disk first because the attribute scan below reads that
        ' file, not the node.
        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacion" & Folio.ToString.Trim & Serie.Trim & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        'Abrimos el xml
        nNode = New Xml.XmlTextReader(RAU & "RCancelacion" & Folio.ToString.Trim & Serie.Trim & ".xml")
        ' Every attribute of every element is inspected regardless of element name. For
        ' single-value names, the last occurrence in the document wins.
        Do While (nNode.Read())
            Select Case nNode.NodeType
                Case Xml.XmlNodeType.Element
                    If nNode.HasAttributes Then
                        While nNode.MoveToNextAttribute()
                            If nNode.Name = "esValido" Then
                                ' Boolean.Parse accepts only "True" or "False", in any letter
                                ' case.
                                esValido = Boolean.Parse(nNode.Value)
                            ElseIf nNode.Name = "UUID" Then
                                UUID = nNode.Value
                            ElseIf nNode.Name = "Estatus" Then
                                Estatus = nNode.Value
                            ElseIf nNode.Name = "Fecha" Then
                                Fecha = nNode.Value
                            ElseIf nNode.Name = "tipoCancelacion" Then
                                TipoDeCancelacion = nNode.Value
                            ElseIf nNode.Name = "codigo" Then
                                ' Codes and messages build up with a trailing bar, so two codigo
                                ' attributes "301" and "305" give "301|305|".
                                Codigo = Codigo & nNode.Value & "|"
                            ElseIf nNode.Name = "mensaje" Then
                                Mensaje = Mensaje & nNode.Value & "|"
                            End If
                        End While
                    End If
                Case Xml.XmlNodeType.Text
                Case Xml.XmlNodeType.EndElement
            End Select
        Loop
        nNode.Close()
        nNode.Dispose()

        'Validamos la informacion y timbre
        If esValido Then
            ' A valid reply counts as a successful cancellation only with Estatus "201". Any other
            ' status becomes the error code and removes the saved reply.
            If Estatus = "201" Then
            Else
                CodError = Estatus
                MsgError = "La cancelacion ha fallado"
                Try
                    File.Delete(RAU & "RCancelacion" & Folio.ToString.Trim & Serie.Trim & ".xml")
                Catch ex As Exception

                End Try
            End If
        Else
            ' For a reply that is not valid, the saved reply file is kept, and the gathered codes
            ' and messages become the error.
            CodError = Codigo
            MsgError = "La cancelacion ha fallado. " & Mensaje
        End If

        ' The caller discards this date whenever CodError or MsgError was set.
        Return Fecha

    End Function

    ''' <summary>
    ''' Joins all lines of a file into one string and removes LF, CR and NUL characters, so "AB",
    ''' CRLF, "CD" becomes "ABCD". A read error is swallowed and returns whatever was gathered so
    ''' far.
    ''' </summary>
    Private Function QuitarSaltosAUnArchivo(ByVal Archivo As String) As String
        Dim linea As String = ""
        Dim Contenido As String = ""

        AbrirArchivoDeTextoDeLectura(Archivo)

        Try
            linea = objStreamReader.ReadLine
            Do While Not linea Is Nothing
                ' ReadLine already drops line terminators; the Replace calls also remove stray LF,
                ' CR or NUL characters left inside a line.
                Contenido = Contenido &
                            Replace(Replace(Replace(linea, Chr(10), ""), Chr(13), ""), Chr(0), "")
                linea = objStreamReader.ReadLine
            Loop

        Catch ex As Exception

        End Try

        CerrarArchivoDeTextoDeLectura()
        Return Contenido
    End Function

    Private Sub AbrirArchivoDeTextoDeLectura(ByVal Ruta As String)

        ' Replaces the shared reader without closing any previous one, so each open must be
        ' matched by CerrarArchivoDeTextoDeLectura.
        objStreamReader = New StreamReader(Ruta)

    End Sub

    Private Sub CerrarArchivoDeTextoDeLectura()
        ' Needs a prior AbrirArchivoDeTextoDeLectura call, since objStreamReader is Nothing until
        ' then.
        objStreamReader.Close()
    End Sub

#End Region

End Class
