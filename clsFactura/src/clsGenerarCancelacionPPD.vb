' Cancels an already stamped payment CFDI 3.3 through the stamping web service and keeps the
' acknowledgement the service returns. GenerarCancelacionCFDI33PPD runs the whole path. It loads
' the service credentials and the store's SAT settings, checks them with ValidaArchivosBaseSAT,
' writes the key and certificate blobs to the utilities folder, builds the request with
' GeneraCancelacionXML, sends it, and parses the reply in GenerarTimbrado. The instance fields
' carry folders, certificate bytes and file names between these steps, so the helpers only work
' after the main method has loaded them. A successful acknowledgement is moved to the XML folder,
' passed to EnviarFacturasAlServidor, and the temporary files are deleted by
' BorrarArchivosGenerados.
Imports System.Xml
Imports System.IO
Public Class clsGenerarCancelacionPPD
    ''' <summary>
    ''' Gives the client package and credentials used at the start of the cancellation.
    ''' </summary>
    Private oPGTimbres As clsProcGenerales.clsTimbres = New clsProcGenerales.clsTimbres
    ''' <summary>
    ''' Holds the result of DSDatosParaCancelar; only row 0 of its "Almacen" table is read.
    ''' </summary>
    Private dsInformacion As DataSet
    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' The utilities folder is where the key, certificate, request and response files are written.
    ''' Every file name here is built by plain concatenation, so the stored path must end with a
    ''' separator.
    ''' </summary>
    Private RAU As String = "" 'Ruta de archivos de utilerias
    Private RAF_PDF As String = "" 'Ruta de archivos de SAT
    Private RAF_XML As String = "" 'Ruta de archivos de SAT
    Private RAF_LOG As String = "" 'Ruta de los archivos de LOG
    ''' <summary>
    ''' These come from the store row and stay Nothing when the column is DBNull, which
    ''' ValidaArchivosBaseSAT reports as codes 3 and 4.
    ''' </summary>
    Private binarioKey() As Byte
    Private binarioCer() As Byte
    Private NombreKey As String = "", NombreCer As String = ""
    ''' <summary>
    ''' This is reused for both the key and the certificate writes. objStreamWriter is only used by
    ''' GenerarTimbrado to dump the service reply.
    ''' </summary>
    Private wFile As FileStream
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader

    ''' <summary>
    ''' Returns the Fecha attribute from the service reply on success, and an empty string on every
    ''' failure, with CodError and MsgError set. Callers must test CodError and MsgError, not just
    ''' the return value.
    ''' </summary>
    Public Function GenerarCancelacionCFDI33PPD(ByVal SRV As String, ByVal BDD As String, _
                                             ByVal Almacen As Integer, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal RFC As String, ByVal UUID As String, _
                                             ByVal Folio As Integer, ByVal Serie As String, _
                                             ByVal VersionDeDemostracion As Boolean, _
                                             Optional ByRef CodError As String = "", _
                                             Optional ByRef MsgError As String = "") As String
        'si el archivo PEM del certificado se requiere generar hay que habilitar la libreira OPENSSL en los referneciados
        Dim Nodo_Timbre As String = ""
        Dim cSistema As Integer = 0
        Dim UsuarioFinkok As String = "", Password As String = "", idUsuarioIntegrador As Integer = 0, TipoFC As Integer = 0
        Dim idCliente As Integer = 0, idPaquete As Integer = 0
        Dim RutaPaquete As String = ""
        Dim wsruta As String = ""
        Dim lineacer As String = ""
        Dim pem As String = ""
        Dim oResultadoTimbre As XmlNode

        ' Servidor and BaseDeDatos are set here and read again at the upload step at the end.
        Servidor = SRV
        BaseDeDatos = BDD
        ' Any result above zero stops the process before files are touched. The UsuarioFinkok and
        ' Password variables passed here are the ones later sent to the cancel service.
        cSistema = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(idUsuarioIntegrador, TipoFC, UsuarioFinkok, Password, idCliente, idPaquete, RutaPaquete, wsruta)
        If cSistema > 0 Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & cSistema.ToString.Trim & "]"
            Return Nodo_Timbre
        Else
        End If

        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
        ' With no store row, the method returns before any folder or file work.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim '  Ruta de archivos de utilerias
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim '  Ruta de archivos de facturas
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim '  Ruta de archivos de facturas
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim '  Ruta de los archivos de LOG
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else : CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return Nodo_Timbre
        End If

        Try
            ' A string compared with > "" is true for any non-empty text. Mid drops the last
            ' character, so "C:\Util\" checks and creates "C:\Util". A failure only shows a
            ' message box, and the process goes on to ValidaArchivosBaseSAT.
            If RAU.ToString.Trim > "" Then 'Valida si existe ruta definida
                If Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then 'Valida si existe ruta definida
                If Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then 'Valida si existe ruta definida
                If Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then 'Valida si existe ruta definida
                If Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' Only the first failing check is reported, for example "ERR:BASESAT3" with the KEY
        ' message. The PDF folder is never checked.
        cSistema = ValidaArchivosBaseSAT()
        If cSistema = 0 Then
            CodError = ""
        Else : CodError = "ERR:BASESAT" & cSistema
        End If
        Select Case cSistema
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

        If cSistema > 0 Then
            Return Nodo_Timbre
        End If

        'generacion del archivo de cancelacion
        GeneraCancelacionXML(RFC, UUID, Folio, Serie, lineacer, pem)
        If File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml") = False Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return Nodo_Timbre
        End If

        'Se genera el certificado (.pem)
        If File.Exists(RAU.Trim & NombreKey.Trim) Then
            File.Delete(RAU.Trim & NombreKey.Trim)
        End If

        Try
            wFile = New FileStream(RAU.Trim & NombreKey.Trim, FileMode.Create)
            ' The full key blob is written under NombreKey in the utilities folder.
            wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
            wFile.Close()

            If File.Exists(RAU.Trim & NombreKey.Trim) = False Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                Return Nodo_Timbre
            End If

        Catch exp As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return Nodo_Timbre
        End Try

        If File.Exists(RAU & NombreCer.Trim) Then
            File.Delete(RAU & NombreCer.Trim)
        End If
        Try
            wFile = New FileStream(RAU.Trim & NombreCer.Trim, FileMode.Create)
            ' The count is Length - 1, so the last byte of the stored blob is not written: a
            ' 1200-byte blob gives a 1199-byte file. An empty blob makes the count -1, which
            ' throws and lands in the ERR:CER.TXT branch.
            wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
            wFile.Close()

            If File.Exists(RAU.Trim & NombreCer.Trim) = False Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return Nodo_Timbre
            End If


        Catch exp As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return Nodo_Timbre
        End Try

        ' The key file's text goes through QuitarSaltosAUnArchivo, then DecodePEMKey. The
        ' decoder's result is turned into text, UTF-8 encoded and Base64 encoded before it goes
        ' into the request.
        pem = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)

        Dim g3sOSSL As New G3SOpenSSLKey.G3SOpenSSL
        Dim output As Object = g3sOSSL.DecodePEMKey(pem)
        pem = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(output.ToString()))
        ' The second pass overwrites the same request file, now carrying the certificate and the
        ' encoded key.
        lineacer = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)
        'generacion del archivo de cancelacion
        GeneraCancelacionXML(RFC, UUID, Folio, Serie, lineacer, pem)

        ' In demonstration mode no service call is made, so Nodo_Timbre stays empty.
        If VersionDeDemostracion = True Then
        Else 'Hacer llamadas al proceso de timrado

            Dim oTimbFE As New Global.clsFactura.TimbradoFEProduccion.wsTimbrado
            ' The service receives the request file's text as produced by QuitarSaltosAUnArchivo,
            ' together with the package credentials, and answers with an XmlNode.
            oResultadoTimbre = oTimbFE.cancelarComprobante(QuitarSaltosAUnArchivo(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"), UsuarioFinkok, Password)
            Nodo_Timbre = GenerarTimbrado(oResultadoTimbre, RAU, Folio, Serie, CodError, MsgError)
        End If
        ' Any text already in CodError or MsgError, whether from GenerarTimbrado or passed in by
        ' the caller, ends the call here with an empty result.
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            Nodo_Timbre = ""
            Return Nodo_Timbre
        Else
            'Guarda archivos
            Try
                ' A failed move is reported as an error, and the upload below is skipped.
                File.Move(RAU & "RCancelacion" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml")
            Catch ex As Exception
                CodError = "ERR:RCANCELACION"
                MsgError = "No se pudo guardar el acuse de cancelacion. " & ex.Message
                Nodo_Timbre = ""
            End Try
            ' The bare file name and the full path in the XML folder are both needed by the upload
            ' object.
            Dim ArchivoXML_Obj As String = "RCancelacion" & Folio & Serie.Trim & ".xml"
            Dim ArchivoXML As String = RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml"

            If CodError.Trim = "" Then
                ' The acknowledgement goes only in the CXML slots, and the PDF and XML slots are
                ' sent empty.
                EnviarFacturasAlServidor(BaseDeDatos, Servidor, Credito, NumeroDeAbono, "", "", "", "", ArchivoXML_Obj, ArchivoXML)
            End If
            ' Cleanup removes the key, certificate and request files from the utilities folder.
            ' The moved acknowledgement stays in the XML folder.
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return Nodo_Timbre
        End If

    End Function

    ''' <summary>
    ''' Sets every property of a clsLevantaPDFyXMLPPD and assigns Actualizar = True last, after all
    ''' names and paths are in place.
    ''' </summary>
    Private Sub EnviarFacturasAlServidor(ByVal pBaseDeDatos As String, ByVal pServidor As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, _
                                             ByVal pNombrePDF As String, ByVal pArchivoPDF As String, _
                                             ByVal pNombreXML As String, ByVal pArchivoXML As String, _
                                             ByVal pNombreCXML As String, ByVal pArchivoCXML As String)

        Dim oLevantaPDFyXML As New clsLevantaPDFXML.clsLevantaPDFyXMLPPD

        With oLevantaPDFyXML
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

#Region "Funciones Internas"
    ''' <summary>
    ''' Checks run in a fixed order, and each runs only while the result is still 0, so the first
    ''' missing item wins. For example, an empty XML folder returns 2 even when the key blob is also
    ''' missing. The order is 1, 2, 7, 3, 4, 5, 6.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        ValidaArchivosBaseSAT = 0
        If Len(RAU.Trim) = 0 Then ValidaArchivosBaseSAT = 1
        If ValidaArchivosBaseSAT = 0 Then If Len(RAF_XML.Trim) = 0 Then ValidaArchivosBaseSAT = 2
        If ValidaArchivosBaseSAT = 0 Then If Len(RAF_LOG.Trim) = 0 Then ValidaArchivosBaseSAT = 7

        If ValidaArchivosBaseSAT = 0 Then If IsNothing(binarioKey) Then ValidaArchivosBaseSAT = 3
        If ValidaArchivosBaseSAT = 0 Then If IsNothing(binarioCer) Then ValidaArchivosBaseSAT = 4

        If ValidaArchivosBaseSAT = 0 Then If Len(NombreKey.Trim) = 0 Then ValidaArchivosBaseSAT = 5
        If ValidaArchivosBaseSAT = 0 Then If Len(NombreCer.Trim) = 0 Then ValidaArchivosBaseSAT = 6

    End Function

    ''' <summary>
    ''' Each delete has its own Try, so one failure does not stop the others. File.Delete does not
    ''' throw for a missing file. The paths use the RAU field, so it must already be loaded.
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

    ''' <summary>
    ''' Writes, with no indentation, a request of the form Cancelacion(rfcEmisor, certificado,
    ''' llaveCertificado) &gt; Folios &gt; Folio(UUID). WriteStartDocument(False) marks the
    ''' declaration standalone="no". Folio and Serie only form the file name: Folio 125 and Serie "
    ''' A " give "Cancelacion125A.xml". An existing file is overwritten.
    ''' </summary>
    Private Sub GeneraCancelacionXML(ByVal RFC As String,
                            ByVal UUID As String,
                            ByVal Folio As Integer,
                            ByVal Serie As String,
                            ByVal Certificado As String,
                            ByVal llaveCertificado As String)

        If Not IsNothing(UUID) Then
            Dim wtrXML As New XmlTextWriter(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
            Dim i As Integer = 0
            wtrXML.Formatting = Formatting.None

            wtrXML.WriteStartDocument(False)
            wtrXML.WriteStartElement("Cancelacion")
            wtrXML.WriteAttributeString("rfcEmisor", RFC)
            wtrXML.WriteAttributeString("certificado", Certificado.Trim)
            wtrXML.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)

            wtrXML.WriteStartElement("Folios")
            wtrXML.WriteStartElement("Folio")
            wtrXML.WriteAttributeString("UUID", UUID.Trim)
            wtrXML.WriteEndElement()
            wtrXML.WriteEndElement()
            wtrXML.WriteEndElement()

            wtrXML.Flush()
            wtrXML.Close()

        End If
    End Sub 'GeneraCancelacionXML

    ''' <summary>
    ''' Saves the reply's OuterXml as "RCancelacion" plus folio and serie in the given folder, then
    ''' rereads it. A Nothing reply throws at OuterXml. The RAU parameter shadows the field.
    ''' </summary>
    Private Function GenerarTimbrado(ByRef Respuesta As XmlNode, RAU As String, Folio As Integer, Serie As String,
                            ByRef CodError As String,
                            ByRef MsgError As String) As String

        Dim ReadXML As XmlTextReader = Nothing
        Dim Timbre As Boolean = False
        Dim UUID As String = ""
        Dim Estatus As String = ""
        Dim Fecha As String = ""

        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        ReadXML = New XmlTextReader(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
        ' Every attribute of every element is scanned, so if a name repeats, its last occurrence
        ' wins. Boolean.Parse throws on esValido text other than true or false, ignoring case and
        ' spaces.
        While ReadXML.Read()
            Select Case ReadXML.NodeType
                Case XmlNodeType.Element
                    If ReadXML.HasAttributes Then
                        While ReadXML.MoveToNextAttribute()
                            If ReadXML.Name = "esValido" Then
                                Timbre = Boolean.Parse(ReadXML.Value)
                            ElseIf ReadXML.Name = "UUID" Then
                                UUID = ReadXML.Value
                            ElseIf ReadXML.Name = "Estatus" Then
                                Estatus = ReadXML.Value
                            ElseIf ReadXML.Name = "Fecha" Then
                                Fecha = ReadXML.Value
                            End If
                        End While
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement
            End Select
        End While
        ReadXML.Close()
        ReadXML.Dispose()

        ' An error is set unless esValido is true and Estatus is "201". Fecha is returned
        ' in every case.
        If Timbre = True Then
            If Estatus = "201" Then
            Else
                ' The service's Estatus text becomes the error code as is, and the reply file is
                ' removed.
                CodError = Estatus
                MsgError = "La cancelacion ha fallado"
                'Borrar archivo XML
                Try
                    File.Delete(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
                Catch ex As Exception

                End Try
            End If
        Else
            ' When esValido is false or absent, the reply file is kept. The main method then
            ' returns at its error check without moving it.
            CodError = "ERR:ESVALIDO"
            MsgError = "La cancelacion ha fallado"
        End If


        Return Fecha
    End Function

#End Region

End Class
