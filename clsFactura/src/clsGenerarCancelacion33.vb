' Asks a remote timbrado service either for the status of an issued CFDI 3.3 or for its
' cancellation, and stores the cancellation reply. Both public methods follow the same chain: load
' the billing credentials, read the warehouse's folders, key and certificate from the database,
' and check them with ValidaArchivosBaseSAT. They then write the key and certificate to the
' utilities folder and build an XML request there. The service reply is saved and parsed by
' GenerarConsComprobante33 or GenerarTimbrado33. The folder, key and certificate fields are shared
' state that each public call reloads, and the private helpers read RAU from it.
Imports clsProcGenerales.clsTimbres
Imports System.Runtime.InteropServices

Public Class clsGenerarCancelacion33
  ''' <summary>
  ''' Supplies the billing package credentials (user and password) that are later passed to the
  ''' remote service.
  ''' </summary>
  Dim oPGTimbres As New clsProcGenerales.clsTimbres
  ''' <summary>
  ''' Holds the result of DSDatosParaCancelar; only the first row of its "Almacen" table is read.
  ''' </summary>
  Dim dsInformacion As DataSet
  Dim oFacturar As New evdeRia.clsFacturacion

  ''' <summary>
  ''' RAU is the utilities folder where the key, certificate, requests and replies are written.
  ''' Every path is built by plain concatenation, so each folder value must end with its separator.
  ''' </summary>
  Dim RAU As String = ""
  Dim RAF_PDF As String = ""
  Dim RAF_XML As String = ""
  Dim RAF_LOG As String = ""
  ''' <summary>
  ''' Raw key and certificate bytes from the database; they stay Nothing when the column is DBNull,
  ''' which ValidaArchivosBaseSAT reports as codes 3 and 4.
  ''' </summary>
  Dim binarioKey() As Byte
  Dim binarioCer() As Byte
  ''' <summary>
  ''' File names used inside RAU for the key and certificate written from the bytes above.
  ''' </summary>
  Dim NombreKey As String = ""
  Dim NombreCer As String = ""
  ''' <summary>
  ''' Reused by both public methods for writing the key and certificate; each write opens and closes
  ''' its own stream.
  ''' </summary>
  Dim wFile As System.IO.FileStream
  Dim objStreamWriter As System.IO.StreamWriter
  Dim objStreamReader As System.IO.StreamReader

  ''' <summary>
  ''' Returns "Procesado" once a reply is parsed, or an empty string on any early exit, with
  ''' CodError and MsgError then describing the cause. The four ByRef status values are filled only
  ''' from the service reply.
  ''' </summary>
  Public Function ConsultaComprobanteCDFI33(SRV As String, BDD As String, Almacen As Integer, RFCEmisor As String, RFCReceptor As String, _
                                            UUID As String, Total As Decimal, Folio As Integer, Serie As String, _
                                            ByRef CodigoEstatus As String, ByRef EsCancelable As String, _
                                            ByRef Estado As String, ByRef EstatusCancelacion As String, _
                                            Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
    Dim RTN As String = ""
    Dim TerminaProceso As Integer = 0
    Dim Usr As String = "", Psw As String = ""
    Dim IdxTimbre As Integer = 0, CantTimbres As Integer = 0, TipoTimbre As Integer = 0, Vigencia As Integer = 0
    Dim Logo As String = "", Encabezado As String = ""
    Dim Cer As String = "", LLKey As String = ""

    ' Servidor and BaseDeDatos are set before any other work because later calls read them,
    ' including GrabarPDFyXML.
    Servidor = SRV
    BaseDeDatos = BDD
    ' A nonzero result means the package lookup failed; Usr and Psw come back ByRef and are needed
    ' for the service call further down.
    TerminaProceso = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdxTimbre, CantTimbres, Usr, Psw, TipoTimbre, Vigencia, Logo, Encabezado)
    If TerminaProceso > 0 Then
      CodError = "ERR.PAQUETE"
      MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & TerminaProceso.ToString.Trim & "]"
      Return RTN
    End If

    ' Only the first warehouse row is used; an empty table ends the call with ALM002.
    dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
    If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
      RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
      RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
      RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
      RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
      ' DBNull is mapped to Nothing so that a missing key blob is caught by validation rather than
      ' failing at the write.
      binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
      binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
      NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
      NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
    Else
      CodError = "ALM002"
      MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
      Return RTN
    End If

    ' Each folder is created without its last character, the trailing separator. For example,
    ' "C:\Util\" becomes "C:\Util".
    Try
      If RAU.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
      End If
    Catch ex As Exception
      ' A failure here only shows a message box; the process continues, and a bad folder surfaces
      ' later as a missing file.
      MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
    End Try
    Try
      If RAF_PDF.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
    End Try
    Try
      If RAF_XML.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
    End Try
    Try
      If RAF_LOG.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo logs")
    End Try
    ' Validation runs after the folders are created, so an empty path is reported by code rather
    ' than by an exception.
    TerminaProceso = ValidaArchivosBaseSAT()
    If TerminaProceso = 0 Then
      CodError = ""
    Else
      CodError = "ERR:BASESAT" & TerminaProceso
    End If

    Select Case TerminaProceso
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

    ' CodError and MsgError have already been filled by the Select above, so the caller receives
    ' both.
    If TerminaProceso > 0 Then Return RTN

    ' The first build uses empty certificate and key values only to prove the request file can be
    ' written; if UUID is Nothing the helper writes nothing and the check below fails.
    GeneraConsultaComprobanteXML33(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total, Cer, LLKey)
    If Not System.IO.File.Exists(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml") Then
      CodError = "CANCELACION.XML"
      MsgError = "No existe el archivo de ConsComprobante XML correspondiente. PROCESO CANCELADO"
      Return RTN
    End If

    ' Any old key file is removed first, so the existence check after the write reflects this run.
    If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then System.IO.File.Delete(RAU.Trim & NombreKey.Trim)
    Try
      wFile = New System.IO.FileStream(RAU.Trim & NombreKey.Trim, System.IO.FileMode.Create)
      wFile.Write(binarioKey, 0, System.Convert.ToInt32(binarioKey.Length))
      wFile.Close()
      If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) = False Then
        CodError = "ERR:PEM"
        MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
        ' On failure, the files already written are removed so no key material stays in the
        ' utilities folder.
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
        Return RTN
      End If
    Catch ex As Exception
      CodError = "ERR:PEM"
      MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
      BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
      Return RTN
    End Try

    If System.IO.File.Exists(RAU & NombreCer.Trim) Then System.IO.File.Delete(RAU & NombreCer.Trim)
    Try
      wFile = New System.IO.FileStream(RAU.Trim & NombreCer.Trim, System.IO.FileMode.Create)
      wFile.Write(binarioCer, 0, System.Convert.ToInt32(binarioCer.Length - 1))
      wFile.Close()
      If System.IO.File.Exists(RAU.Trim & NombreCer.Trim) = False Then
        CodError = "ERR:CER.TXT"
        MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
        Return RTN
      End If
    Catch ex As Exception
      CodError = "ERR:CER.TXT"
      MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
      BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
      Return RTN
    End Try

    ' The key is read back from the file just written and passed through DecodePEMKey. Its text is
    ' then UTF-8 encoded and Base64 encoded so it can travel as an attribute value.
    LLKey = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
    Dim ossl As New G3SOpenSSLKey.G3SOpenSSL
    Dim res = ossl.DecodePEMKey(LLKey)
    LLKey = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(res.ToString()))
    Cer = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)
    ' The request is rebuilt over the trial file, now with the real certificate and key.
    GeneraConsultaComprobanteXML33(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total, Cer, LLKey)
    Dim oConsComprobante As New TCancelacion.Cancelacion
    ' The request file's text is sent with the package credentials obtained at the start.
    Dim RespuestaTimbre As System.Xml.XmlNode = oConsComprobante.ConsultaComprobante(QuitarSaltosAUnArchivo(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml"), Usr, Psw)
    ' The reply is written over the same ConsComprobante file name and then parsed into the ByRef
    ' outputs.
    RTN = GenerarConsComprobante33(RespuestaTimbre, RAU, Folio, Serie, CodigoEstatus, EsCancelable, Estado, EstatusCancelacion)
    ' Cleanup removes the key, certificate and cancellation request files from RAU.
    BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
    Return RTN
  End Function

  ''' <summary>
  ''' Returns the Fecha value from the reply on success and an empty string on any failure.
  ''' TipoDeCancelacion is filled from the reply's tipoCancelacion attribute.
  ''' </summary>
  Public Function GenerarCancelacionCFDI33(SRV As String, BDD As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, _
                                           RFCEmisor As String, RFCReceptor As String, UUID As String, Total As Decimal, Folio As Integer, _
                                           Serie As String, VersionDeDemostracion As Boolean, ByRef TipoDeCancelacion As String, _
                                           Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "") As String
    Dim RTN As String = ""
    Dim TerminaProceso As Integer = 0
    Dim Usr As String = "", Psw As String = ""
    Dim IdxTimbre As Integer = 0, CantTimbres As Integer = 0, TipoTimbre As Integer = 0, Vigencia As Integer = 0
    Dim Logo As String = "", Encabezado As String = ""
    Dim Cer As String = "", LLKey As String = ""

    ' These values are needed later by GrabarPDFyXML when it stores the reply in the database.
    Servidor = SRV
    BaseDeDatos = BDD
    TerminaProceso = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(IdxTimbre, CantTimbres, Usr, Psw, TipoTimbre, Vigencia, Logo, Encabezado)
    If TerminaProceso > 0 Then
      CodError = "ERR.PAQUETE"
      MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & TerminaProceso.ToString.Trim & "]"
      Return RTN
    End If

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
      MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
      Return RTN
    End If

    Try
      If RAU.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
    End Try
    Try
      If RAF_PDF.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
    End Try
    Try
      If RAF_XML.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
    End Try
    Try
      If RAF_LOG.ToString.Trim <> "" Then
        If Not System.IO.Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then System.IO.Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
      End If
    Catch ex As Exception
      MsgBox("Error al crear la carpeta de ruta de archivo logs")
    End Try
    TerminaProceso = ValidaArchivosBaseSAT()
    If TerminaProceso = 0 Then
      CodError = ""
    Else
      CodError = "ERR:BASESAT" & TerminaProceso
    End If

    Select Case TerminaProceso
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

    If TerminaProceso > 0 Then Return RTN

    ' The trial build with empty key and certificate only checks that the Cancelacion request file
    ' can be created before any key file is written.
    GeneraCancelacionXML33(Folio, Serie, LLKey, Cer, RFCEmisor, UUID, Total, RFCReceptor)
    If Not System.IO.File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml") Then
      CodError = "CANCELACION.XML"
      MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
      Return RTN
    End If

    If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then System.IO.File.Delete(RAU.Trim & NombreKey.Trim)
    Try
      wFile = New System.IO.FileStream(RAU.Trim & NombreKey.Trim, System.IO.FileMode.Create)
      wFile.Write(binarioKey, 0, System.Convert.ToInt32(binarioKey.Length))
      wFile.Close()
      If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) = False Then
        CodError = "ERR:PEM"
        MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
        Return RTN
      End If
    Catch ex As Exception
      CodError = "ERR:PEM"
      MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
      BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
      Return RTN
    End Try

    If System.IO.File.Exists(RAU & NombreCer.Trim) Then System.IO.File.Delete(RAU & NombreCer.Trim)
    Try
      wFile = New System.IO.FileStream(RAU.Trim & NombreCer.Trim, System.IO.FileMode.Create)
      wFile.Write(binarioCer, 0, System.Convert.ToInt32(binarioCer.Length - 1))
      wFile.Close()
      If System.IO.File.Exists(RAU.Trim & NombreCer.Trim) = False Then
        CodError = "ERR:CER.TXT"
        MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
        Return RTN
      End If
    Catch ex As Exception
      CodError = "ERR:CER.TXT"
      MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
      BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
      Return RTN
    End Try

    LLKey = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
    Dim ossl As New G3SOpenSSLKey.G3SOpenSSL
    Dim res = ossl.DecodePEMKey(LLKey)
    LLKey = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(res.ToString()))
    Cer = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)
    ' The request is rebuilt with the real Base64 key and certificate, replacing the trial file.
    GeneraCancelacionXML33(Folio, Serie, LLKey, Cer, RFCEmisor, UUID, Total, RFCReceptor)
    ' In demonstration mode the service is not called and RTN stays empty.
    If VersionDeDemostracion = True Then
    Else
      Dim oCancelacion As New TCancelacion.Cancelacion
      Dim RespuestaTimbre As System.Xml.XmlNode = oCancelacion.CancelarComprobante(QuitarSaltosAUnArchivo(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"), Usr, Psw)
      ' GenerarTimbrado33 sets CodError and MsgError when the reply does not report success.
      RTN = GenerarTimbrado33(RespuestaTimbre, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)
    End If

    ' Any error text clears the result and cleans up. The saved reply is not moved or stored in
    ' this case.
    If CodError.Trim > "" Or MsgError.Trim > "" Then
      RTN = ""
      BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
      Return RTN
    End If

    Try
      ' File.Move throws when the source is missing, as after GenerarTimbrado33 deletes it, or
      ' when the destination already exists. That exception is swallowed, so storage below
      ' proceeds with whatever is at the target path.
      System.IO.File.Move(RAU & "RCancelacion" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml")
    Catch ex As Exception
    End Try
    Dim NombreXMLC = "RCancelacion" & Folio & Serie.Trim & ".xml"
    Dim XMLCancelacion = RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml"
    ' Only the cancellation reply's name and path are given; the empty PDF and invoice XML
    ' arguments make GrabarPDFyXML skip them.
    GrabarPDFyXML(Almacen, Caja, Operacion, Consecutivo, "", "", "", "", NombreXMLC, XMLCancelacion)
    BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
    Return RTN
  End Function

  ''' <summary>
  ''' Returns the first failing check, in the order 1, 2, 7, 3, 4, 5, 6, or 0 when all pass. For
  ''' example, a filled RAU with an empty RAF_XML gives 2 even if the key is also missing. RAF_PDF
  ''' is not checked.
  ''' </summary>
  Private Function ValidaArchivosBaseSAT() As Integer
    ValidaArchivosBaseSAT = 0
    If Len(RAU.Trim) = 0 Then ValidaArchivosBaseSAT = 1
    If ValidaArchivosBaseSAT = 0 Then If Len(RAF_XML.Trim) = 0 Then ValidaArchivosBaseSAT = 2
    If ValidaArchivosBaseSAT = 0 Then If Len(RAF_LOG.Trim) = 0 Then ValidaArchivosBaseSAT = 7
    If ValidaArchivosBaseSAT = 0 Then If IsNothing(binarioKey) = True Then ValidaArchivosBaseSAT = 3
    If ValidaArchivosBaseSAT = 0 Then If IsNothing(binarioCer) = True Then ValidaArchivosBaseSAT = 4
    If ValidaArchivosBaseSAT = 0 Then If Len(NombreKey.Trim) = 0 Then ValidaArchivosBaseSAT = 5
    If ValidaArchivosBaseSAT = 0 Then If Len(NombreCer.Trim) = 0 Then ValidaArchivosBaseSAT = 6
  End Function

  ''' <summary>
  ''' Reads each given file fully into memory and hands all three byte arrays, with their names, to
  ''' GrabarPDFyXML32 together with the shared Servidor and BaseDeDatos.
  ''' </summary>
  Private Sub GrabarPDFyXML(Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, _
                           NombrePDF As String, FacturaPDF As String, NombreXML As String, _
                           FacturaXML As String, NombreXMLC As String, XMLCancelacion As String)
    Dim RTN As Boolean

    Dim ArchivosPDF As System.IO.FileStream = Nothing
    Dim BinarioPDF As Byte() = Nothing
    Dim BinarioXML As Byte() = Nothing
    Dim BinarioXMLC As Byte() = Nothing
    Dim oFac As New evdeRia.clsMantCFDI32

    ' An empty path skips that file, and its byte array is passed on as Nothing.
    If FacturaPDF.Trim > "" Then
      ArchivosPDF = Nothing
      ArchivosPDF = New System.IO.FileStream(FacturaPDF.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
      ' ReDim takes the upper bound, so Length - 1 yields exactly Length bytes; for example, a
      ' 2048-byte file gives indices 0 to 2047.
      ReDim BinarioPDF(ArchivosPDF.Length - 1)
      ArchivosPDF.Read(BinarioPDF, 0, BinarioPDF.Length)
      ArchivosPDF.Close()
    End If
    If FacturaXML.Trim > "" Then
      ArchivosPDF = Nothing
      ArchivosPDF = New System.IO.FileStream(FacturaXML.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
      ReDim BinarioXML(ArchivosPDF.Length - 1)
      ArchivosPDF.Read(BinarioXML, 0, BinarioXML.Length)
      ArchivosPDF.Close()
    End If
    If XMLCancelacion.Trim > "" Then
      ArchivosPDF = Nothing
      ArchivosPDF = New System.IO.FileStream(XMLCancelacion.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
      ReDim BinarioXMLC(ArchivosPDF.Length - 1)
      ArchivosPDF.Read(BinarioXMLC, 0, BinarioXMLC.Length)
      ArchivosPDF.Close()
    End If

    RTN = oFac.GrabarPDFyXML32(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo, _
                               NombrePDF, BinarioPDF, NombreXML, BinarioXML, NombreXMLC, BinarioXMLC)

  End Sub

  ''' <summary>
  ''' Each delete has its own Try so that a failure on one file does not stop the others.
  ''' File.Delete itself does not throw for a missing file.
  ''' </summary>
  Private Sub BorrarArchivosGenerados(NombreKey As String, NombreCer As String, Folio As Integer, Serie As String)
    Try
      System.IO.File.Delete(RAU & NombreKey.Trim)
    Catch ex As Exception
    End Try
    Try
      System.IO.File.Delete(RAU & NombreCer.Trim)
    Catch ex As Exception
    End Try
    Try
      System.IO.File.Delete(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml")
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Runs a program with no window and captures its output. Any non-empty stdout or stderr text is
  ''' logged in RAU, named after the arguments.
  ''' </summary>
  Private Function EjecutarShell(ByVal Archivo As String, Optional ByVal Argumentos As String = "") As Integer
    EjecutarShell = 0
    Dim Respuesta As String
    Dim ErrorEnEjecucion As String
    Dim oShellStartInfo As ProcessStartInfo = New ProcessStartInfo(Archivo, Argumentos)
    Dim oShellProcess As Process = New Process()
    oShellStartInfo.UseShellExecute = False
    oShellStartInfo.CreateNoWindow = True
    oShellStartInfo.RedirectStandardOutput = True
    oShellStartInfo.RedirectStandardError = True
    oShellProcess.StartInfo = oShellStartInfo
    oShellProcess.Start()
    Dim oShellOutput As System.IO.StreamReader = oShellProcess.StandardOutput
    Dim oShellError As System.IO.StreamReader = oShellProcess.StandardError
    ' Standard output is read to the end before standard error.
    Respuesta = oShellOutput.ReadToEnd
    ErrorEnEjecucion = oShellError.ReadToEnd
    oShellProcess.Close()

    If Len(Respuesta.Trim) > 0 Then
      ' Pipes in the arguments become underscores in the log name; for example, arguments "a|b"
      ' give "logShellOuta_b".
      Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellOut" & Replace(Argumentos.Trim, "|", "_"))
      Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta)
      Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
    End If
    If Len(ErrorEnEjecucion.Trim) > 0 Then
      Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellErr" & Replace(Argumentos.Trim, "|", "_"))
      Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, ErrorEnEjecucion)
      Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
    End If
  End Function

  ''' <summary>
  ''' Writes the Cancelacion request, with the key, certificate and issuer RFC on the root and a
  ''' single Folios/Folio entry holding UUID, total and receiver RFC. An existing file of the same
  ''' name is overwritten.
  ''' </summary>
  Private Sub GeneraCancelacionXML33(Folio As Integer, Serie As String, llaveCertificado As String, Certificado As String, _
                                     rfcEmisor As String, UUID As String, total As Decimal, rfcReceptor As String)
    ' A Nothing UUID writes no file, which the caller reports as CANCELACION.XML.
    If IsNothing(UUID) = True Then Exit Sub
    Dim xDoc As System.Xml.XmlDocument
    Dim nodo, nodo1 As System.Xml.XmlNode
    Dim atributo As System.Xml.XmlAttribute
    Dim xText1 As System.Xml.XmlText
    Dim xText2 As System.Xml.XmlText
    Dim xText3 As System.Xml.XmlText
    Dim xDec As System.Xml.XmlDeclaration
    Dim xRoot As System.Xml.XmlElement
    Dim hijo, hijo1 As System.Xml.XmlNode
    Dim xReader As System.Xml.XmlDocument
    Dim xWriter As System.Xml.XmlTextWriter
    xWriter = New System.Xml.XmlTextWriter(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
    Dim Estructura As Integer = 0
    ' Formatting.None keeps the request on one line without added whitespace.
    xWriter.Formatting = System.Xml.Formatting.None
    xWriter.WriteStartDocument(False)
    xWriter.WriteStartElement("Cancelacion")
    xWriter.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
    xWriter.WriteAttributeString("certificado", Certificado.Trim)
    xWriter.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)

    xWriter.WriteStartElement("Folios")
    xWriter.WriteStartElement("Folio")
    xWriter.WriteAttributeString("UUID", UUID.Trim)
    ' The Decimal total is converted to text implicitly, so its decimal separator follows the
    ' current culture.
    xWriter.WriteAttributeString("total", total)
    xWriter.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
    xWriter.WriteEndElement()
    xWriter.WriteEndElement()

    xWriter.WriteEndElement()
    xWriter.Flush()
    xWriter.Close()
  End Sub

  ''' <summary>
  ''' Saves the service reply as RCancelacion in RAU and scans its attributes to decide success,
  ''' filling CodError, MsgError and TipoDeCancelacion. It returns the Fecha attribute in every
  ''' case.
  ''' </summary>
  Private Function GenerarTimbrado33(ByRef Respuesta As System.Xml.XmlNode, RAU As String, Folio As Integer, Serie As String, _
                                     ByRef TipoDeCancelacion As String, ByRef CodError As String, ByRef MsgError As String) As String
    Dim objXmlReader As System.Xml.XmlTextReader = Nothing
    Dim EsValido As Boolean = False
    Dim UUID As String = ""
    Dim Estatus As String = ""
    Dim Fecha As String = ""
    Dim codigo As String = ""
    Dim mensaje As String = ""
    ' The reply is written to disk first because the parse below reads it back from that file, and
    ' the caller later moves that file.
    Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
    Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
    Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

    objXmlReader = New System.Xml.XmlTextReader(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
    While objXmlReader.Read()
      Select Case objXmlReader.NodeType
        Case Xml.XmlNodeType.Element
          If objXmlReader.HasAttributes = True Then
            ' Attributes of every element are scanned, so a same-named attribute on a later
            ' element replaces the earlier value.
            While objXmlReader.MoveToNextAttribute
              If objXmlReader.Name = "esValido" Then
                ' Boolean.Parse accepts "true" or "false" in any letter case and throws on any
                ' other text.
                EsValido = System.Boolean.Parse(objXmlReader.Value)
              ElseIf objXmlReader.Name = "UUID" Then
                UUID = objXmlReader.Value
              ElseIf objXmlReader.Name = "Estatus" Then
                Estatus = objXmlReader.Value
              ElseIf objXmlReader.Name = "Fecha" Then
                Fecha = objXmlReader.Value
              ElseIf objXmlReader.Name = "tipoCancelacion" Then
                TipoDeCancelacion = objXmlReader.Value
              ElseIf objXmlReader.Name = "codigo" Then
                ' Codes and messages from all elements are accumulated with a trailing pipe; for
                ' example, codes 205 and 300 give "205|300|".
                codigo = codigo & objXmlReader.Value & "|"
              ElseIf objXmlReader.Name = "mensaje" Then
                mensaje = mensaje & objXmlReader.Value & "|"
              End If
            End While
          End If

        Case System.Xml.XmlNodeType.Text

        Case System.Xml.XmlNodeType.EndElement

      End Select
    End While
    objXmlReader.Close()
    objXmlReader.Dispose()

    ' An error is set when esValido is true and Estatus is not "201" (the saved reply is then
    ' deleted so the caller's move finds nothing), and when esValido is false, with the reply's
    ' codes and messages.
    If EsValido = True Then
      If Estatus = "201" Then
      Else
        CodError = Estatus
        MsgError = "La cancelacion ha fallado"
        Try
          System.IO.File.Delete(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
        Catch ex As Exception
        End Try
      End If
    Else
      CodError = codigo
      MsgError = "La cancelacion ha fallado " & mensaje
    End If
    Return Fecha
  End Function

  ''' <summary>
  ''' Writes the ConsultaCfdi status request as one element whose attributes are the RFCs, UUID,
  ''' total, certificate and key. A Nothing UUID writes nothing.
  ''' </summary>
  Private Sub GeneraConsultaComprobanteXML33(Folio As Integer, Serie As String, rfcReceptor As String, rfcEmisor As String, _
                                             UUID As String, total As Decimal, Certificado As String, llaveCertificado As String)
    If IsNothing(UUID) = True Then Exit Sub
    Dim xDoc As System.Xml.XmlDocument
    Dim nodo, nodo1 As System.Xml.XmlNode
    Dim atributo As System.Xml.XmlAttribute
    Dim xText1 As System.Xml.XmlText
    Dim xText2 As System.Xml.XmlText
    Dim xText3 As System.Xml.XmlText
    Dim xDec As System.Xml.XmlDeclaration
    Dim xRoot As System.Xml.XmlElement
    Dim hijo, hijo1 As System.Xml.XmlNode
    Dim xReader As System.Xml.XmlDocument
    Dim xWriter As System.Xml.XmlTextWriter
    xWriter = New System.Xml.XmlTextWriter(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
    Dim Estructura As Integer = 0
    xWriter.Formatting = System.Xml.Formatting.None
    xWriter.WriteStartDocument(False)
    xWriter.WriteStartElement("ConsultaCfdi")
    xWriter.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)
    xWriter.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
    xWriter.WriteAttributeString("UUID", UUID.Trim)
    ' The Decimal total is converted implicitly, so its text follows the current culture.
    xWriter.WriteAttributeString("total", total)
    xWriter.WriteAttributeString("certificado", Certificado.Trim)
    xWriter.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
    xWriter.WriteEndElement()
    xWriter.Flush()
    xWriter.Close()
  End Sub

  ''' <summary>
  ''' Replaces the ConsComprobante request file with the service reply and copies four element texts
  ''' into the ByRef outputs. It always returns "Procesado".
  ''' </summary>
  Private Function GenerarConsComprobante33(ByRef Respuesta As System.Xml.XmlNode, RAU As String, Folio As Integer, _
                                            Serie As String, ByRef CodigoEstatus As String, ByRef EsCancelable As String, _
                                            ByRef Estado As String, ByRef EstatusCancelacion As String) As String
    Dim objXmlReader As System.Xml.XmlTextReader = Nothing
    Dim Nodo As Integer = 0
    Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "ConsComprobante" & Folio.ToString & Serie.Trim & ".xml")
    Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
    Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

    objXmlReader = New System.Xml.XmlTextReader(RAU & "ConsComprobante" & Folio.ToString & Serie.Trim & ".xml")
    ' Nodo remembers the last recognised element name, and the next text node is stored in the
    ' matching output. For example, <Estado>Vigente</Estado> sets Estado to "Vigente".
    While objXmlReader.Read()
      Select Case objXmlReader.NodeType
        Case Xml.XmlNodeType.Element
          If objXmlReader.Name = "CodigoEstatus" Then
            Nodo = 1
          ElseIf objXmlReader.Name = "EsCancelable" Then
            Nodo = 2
          ElseIf objXmlReader.Name = "Estado" Then
            Nodo = 3
          ElseIf objXmlReader.Name = "EstatusCancelacion" Then
            Nodo = 4
          End If

        Case System.Xml.XmlNodeType.Text
          Select Case Nodo
            Case 1
              CodigoEstatus = objXmlReader.Value
            Case 2
              EsCancelable = objXmlReader.Value
            Case 3
              Estado = objXmlReader.Value
            Case 4
              EstatusCancelacion = objXmlReader.Value
          End Select

        Case System.Xml.XmlNodeType.EndElement

      End Select
    End While
    ' The reader is closed before returning so the caller's cleanup is not blocked by an open
    ' handle.
    objXmlReader.Close()
    objXmlReader.Dispose()

    Return "Procesado"
  End Function
End Class
