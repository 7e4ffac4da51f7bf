' Produces a version 4.0 CFDI credit note from start to finish. It checks the stamp package, loads
' the Almacen settings and document data, builds the XML, derives the cadena original with an
' XSLT, signs it with the stored RSA key, has it stamped by a web service, then stores the result
' and renders a PDF. GenerarCFDI_NDC4_0 runs every step in a fixed order. GeneraNotaDeCreditoXML
' rewrites the same file three times: unsigned, then with Sello and Certificado, and finally with
' the TimbreFiscalDigital complement that GenerarTimbrado parsed from the service reply. The
' directory, key and certificate fields are set from the Almacen row early in each run, and
' ValidaArchivosBaseSAT, BorrarArchivosGenerados and the XML writer read them later, so those
' helpers depend on that load having happened first.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports evdeRia
Imports System.Math
Imports System.Xml.Xsl
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Text
Imports System.Security.Cryptography
Imports G3SOpenSSLKey
Imports System.Xml
Imports System.Net.ServicePointManager
Imports System.IO
Imports System.Web.Services.Protocols
Imports ThoughtWorks.QRCode
Imports clsFactura.TimbradoFEProduccion
Imports clsProcGenerales
Imports briroVia40

''' <summary>
''' Holds per-run state in instance fields. GenerarCFDI_NDC4_0 fills the path, key and certificate
''' fields from the Almacen row, and the private helpers below read them, so the helpers are only
''' meaningful while that method is running.
''' </summary>
Public Class clsNotaDeCredito40
    ''' <summary>
    ''' Utilities working directory from "Ruta de utilerias". Some code joins it with Path.Combine
    ''' and some with plain concatenation (the XML writer, BorrarArchivosGenerados), and the folder
    ''' creation step strips its last character. All of these refer to the same files only when the
    ''' value ends with a directory separator.
    ''' </summary>
    Dim RAU As String = ""
    Dim RAF_PDF As String = ""
    ''' <summary>
    ''' Destination folder for the stamped XML. It is also concatenated directly with the file name
    ''' when the full path is reported back to the caller, so it needs a trailing separator too.
    ''' </summary>
    Dim RAF_XML As String = ""
    ''' <summary>
    ''' Folder that receives the shell error log file when the stamped XML is moved out of the
    ''' utilities directory.
    ''' </summary>
    Dim RAF_LOG As String = ""
    ''' <summary>
    ''' Result of DSDatosParaNotaDeCredito40. The "Almacen" and "NdCComplemento" tables are read
    ''' here, and the whole set is handed to ArmarYRegistrarNotaDeCredito40.
    ''' </summary>
    Dim dsInformacion As DataSet
    Dim rsEmisor As SqlDataReader = Nothing
    Dim rsExpedido As SqlDataReader = Nothing
    Dim rsReceptor As SqlDataReader = Nothing
    Dim FoliosRestantes As Integer = 0
    Dim UltimoFolio As Integer = 0
    Dim NotificarCuandoQueden As Integer = 0
    Dim NombreDelReporte As String = ""

    ''' <summary>
    ''' Raw key and certificate bytes from the archivoKey and archivoCer columns. They are Nothing
    ''' when the column is DBNull, which ValidaArchivosBaseSAT reports as codes 3 and 4. Both are
    ''' written to the utilities directory only for the length of one run.
    ''' </summary>
    Dim binarioKey As Byte()
    Dim binarioCer As Byte()
    Dim NombreKey As String = ""
    Dim NombreCer As String = ""
    ''' <summary>
    ''' Single stream field reused for the key write and then for the certificate write. Each use
    ''' closes it before the next one opens it.
    ''' </summary>
    Dim wFile As FileStream

    Dim objStreamWriter As StreamWriter
    Dim objStreamReader As StreamReader

    ''' <summary>
    ''' Helper components are created once per instance and shared by every call on it.
    ''' </summary>
    Dim oFacturar As New evdeRia.clsFacturacion
    Dim oMantVentas As New evdeRia.clsMantOpCaja
    Dim oMantProductos As New evdeRia.clsMantProductos
    Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oMantPagos As New evdeRia.clsMantPagos
    Dim oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Dim oConsVentas As New evdeRia.clsMantOpCaja
    Dim oConsTpoDeMoneda As New evdeRia.clsConsTpoDeMoneda
    Dim oMantExecutables As New evdeRia.clsMantExecutables
    Dim oPGTimbres As New clsProcGenerales.clsTimbres
    Dim oMantNDC40 As New evdeRia.clsMantNDC40
    Dim oRptNDC40 As New briroVia40.clsRptNDC40

    ''' <summary>
    ''' GetThumbnailImage requires an abort delegate. MycallBack always returns False, so thumbnail
    ''' creation is never asked to stop early.
    ''' </summary>
    Dim CallBack As New Image.GetThumbnailImageAbort(AddressOf MycallBack)
    Public Function MycallBack() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Issues one credit note. Every failure sets CodError and MsgError, hides and disposes the
    ''' progress form, and returns early. TipoDeProceso only decides whether those errors are also
    ''' shown in a message box; a few messages (no stamps left, already stamped) are shown
    ''' regardless. On success the PDF and XML names and paths come back through the ByRef
    ''' parameters, and xSerie and xFolio are set as soon as the data has been assembled.
    ''' </summary>
    Public Sub GenerarCFDI_NDC4_0(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal NotaDeCredito As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean, ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String, ByVal PCECFDI As Boolean, ByVal PCGCFDISP As Boolean, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "", Optional ByRef xSerie As String = "", Optional ByRef xFolio As String = "")
        ' One reader variable is reused for every persistence call below. Whether it is still open
        ' at the end is what decides whether saving was complete.
        Dim rs As SqlDataReader = Nothing
        ' These holders are passed to ArmarYRegistrarNotaDeCredito40 and then read by each XML
        ' pass and by the database writes, so all of them must describe the same document.
        Dim Comprobante As New Comprobante4_0
        Dim InformacionGlobal As New Comprobante4_0.InformacionGlobal4_0
        Dim Relacionados As New Comprobante4_0.Relacionados4_0
        Dim Relacionado As New Comprobante4_0.Relacionados4_0.Relacionado4_0
        Dim Emisor As New Comprobante4_0.Emisor4_0
        Dim Receptor As New Comprobante4_0.Receptor4_0
        Dim Concepto As New Comprobante4_0.Conceptos4_0.Concepto4_0
        Dim ConImpT As New Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0
        Dim ConImpR As New Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0
        Dim ConACT As New Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0
        Dim ConIA As New Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0
        Dim ConCP As New Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0
        Dim ConCC As New Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0
        Dim ConPT As New Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0
        Dim ConPTIA As New Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0
        Dim Impuestos As New Comprobante4_0.Impuestos4_0
        Dim ImpR As New Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0
        Dim ImpT As New Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0
        Dim Complemento As New TimbreFiscalDigital4_0
        Dim Addenda As New Comprobante4_0.Addenda4_0

        Dim Folio As Long = 0
        Dim xParcialidad As Integer = 0
        ' ContadorInserts is first passed to the stamp package calls. After
        ' ContabilizarUnTimbreUtilizado it is reset and reused as the loop index for related UUID
        ' and concept inserts.
        Dim ContadorInserts As Integer = 0
        Dim Decimales As Integer = 0
        Dim Serie As String = ""
        Dim Folioc As String = ""
        Dim ImportePagado As Double = 0
        Dim ImporteProdServ As Double = 0
        Dim ivaProdServ As Double = 0
        Dim AcumuladorDeIva As Double = 0
        Dim NumLetraEval As String = ""
        ' FolioNotaDeCredito and ContadorInserts are filled by the package lookup and passed back
        ' unchanged when one stamp is recorded as used.
        Dim FolioNotaDeCredito As Integer = 0

        Dim FoliosDisponiblesTimbres As Integer = 0
        Dim FoliosPrecargadosTimbres As Integer = 0

        Dim LimiteDeFecha As Integer = 0
        Dim Año As Integer = 0
        Dim Mes As Integer = 0
        Dim Dia As Integer = 0
        Dim xAño As String = ""
        Dim XDiaMes As String = ""
        Dim LimiteDeFechaVigencia As String = ""
        Dim Y As Integer = 0
        Dim FechaDeAviso As String = ""
        Dim FA As Date
        Dim FechaVigencia As String = ""
        Dim FechaComp As Date
        Dim FechaTimbres As String = ""
        Dim MensajeAcumomuladoError As String = ""
        Dim MensajeAcumomuladoWarning As String = ""

        Dim TmpFuncion As String = ""
        Dim TmpMsgParaError As String = ""
        Dim TmpCodigoError As String = ""
        Dim TmpFolio As String = ""
        Dim MensajeError As String = ""

        ' The date is kept both as a Date and as zero-padded yyyy-MM-dd text, because the expiry
        ' check compares text and the ten-day warning compares dates.
        Dim FechaSistema As Date = Now()
        Dim FechaDeSistema As String = Format(FechaSistema, "yyyy-MM-dd")

        Dim XMLEtiquetaBarras As String = ""
        Dim rpta As String = ""
        Dim Tmppicture As PictureBox = Nothing

        Dim Existe As Boolean = False
        Dim Idx As Integer = 0
        Dim ContinuarConLaFactura As Boolean = True

        ' Server and database are published in module-level settings before any data component is
        ' used.
        mdlDefinicionesGenerales.Servidor = SRV
        mdlDefinicionesGenerales.BaseDeDatos = BDD

        ' The progress form stays visible for the whole run. Every exit path hides and disposes
        ' it, and each stage flips one of its flags and refreshes it.
        Dim oFormAvance As New frmAvance

        oFormAvance.Show()
        oFormAvance.Refresh()

        oFormAvance.TimbresDisponibles = True

        ' Demo mode skips the stamp package, expiry and stock checks entirely. In normal mode
        ' TmpMsgParaError and TmpCodigoError are filled by the package lookup and later passed to
        ' the stamping service together with the XML.
        If VersionDeDemostracion = True Then
            TmpMsgParaError = "test"
            TmpCodigoError = "TEST"
        Else
            ' A nonzero return means the package information could not be obtained. That number is
            ' embedded in MsgError.
            Idx = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(FolioNotaDeCredito, ContadorInserts, TmpMsgParaError, TmpCodigoError, FoliosDisponiblesTimbres, FoliosPrecargadosTimbres, FechaVigencia, FechaTimbres)
            If Idx > 0 Then
                oFormAvance.Hide()
                oFormAvance.Dispose()

                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & Idx.ToString.Trim & "]"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                Exit Sub
            Else
                ' FechaTimbres is read positionally: the year from characters 1-4, the month from
                ' 6-7 and the day from 9-10. The limit is the same month and day one year later,
                ' so a package date in year N expires on that day of year N+1.
                If FechaTimbres.Trim > "" Then
                    Dim oAñoDeFechaTimbres As Integer = 0
                    Dim oMesDeFechaTimbres As String = ""
                    Dim oDiaDeFechaTimbres As String = ""

                    ' A non-numeric year becomes 0 and a non-numeric month or day becomes empty.
                    ' An incomplete string then reaches CDate below, which raises an exception
                    ' that is not caught here.
                    oAñoDeFechaTimbres = IIf(IsNumeric(Mid(FechaTimbres, 1, 4)) = True, Mid(FechaTimbres, 1, 4), 0)
                    oMesDeFechaTimbres = IIf(IsNumeric(Mid(FechaTimbres, 6, 2)) = True, Mid(FechaTimbres, 6, 2), "")
                    oDiaDeFechaTimbres = IIf(IsNumeric(Mid(FechaTimbres, 9, 2)) = True, Mid(FechaTimbres, 9, 2), "")

                    LimiteDeFechaVigencia = CStr(oAñoDeFechaTimbres + 1) & "-" & oMesDeFechaTimbres & "-" & oDiaDeFechaTimbres


                    FA = CDate(LimiteDeFechaVigencia)

                    ' Both operands are zero-padded yyyy-MM-dd text, so text ordering matches date
                    ' ordering. Reaching the limit day itself already counts as expired.
                    If FechaDeSistema >= LimiteDeFechaVigencia Then
                        oFormAvance.Hide()
                        oFormAvance.Dispose()

                        CodError = "ERR.VIGENCIA"
                        MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."

                        If TipoDeProceso = True Then
                            MsgBox(CodError & " " & MsgError)
                        End If

                        Exit Sub
                    Else
                        ' Within the last ten days before the limit the run continues, but
                        ' CodError becomes "WARNING". The check after stamping accepts that value
                        ' as success.
                        If FechaSistema >= (FA.AddDays(-10)) Then
                            CodError = "WARNING"
                            MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."

                            If TipoDeProceso = True Then
                                MsgBox(CodError & " " & MsgError)
                            End If
                        Else
                            'Continuar
                        End If
                    End If
                End If

            End If

            oFormAvance.Disponibles = FoliosDisponiblesTimbres
            oFormAvance.TDisponibles = True

            oFormAvance.Refresh()
            ' Zero or negative stock stops the run before any data is loaded. This message is
            ' shown even when TipoDeProceso is False.
            If FoliosDisponiblesTimbres > 0 Then

            Else
                oFormAvance.Hide()
                oFormAvance.Dispose()

                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES"
                MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"

                Exit Sub
            End If
        End If

        oFormAvance.RecopilandoInformacion = True
        dsInformacion = oFacturar.DSDatosParaNotaDeCredito40(BDD, SRV, Almacen, NotaDeCredito)
        oFormAvance.RInformacion = True
        oFormAvance.Refresh()

        ' Only the first Almacen row is used. Its paths and file names are trimmed, and the key
        ' and certificate columns keep their bytes or Nothing.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim

            ' DBNull is mapped to Nothing so that the validation below can detect an unprocessed
            ' key or certificate by a simple Nothing test.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & CStr(Almacen) & "]. Notifique a su administrador de sistema."

            If TipoDeProceso = True Then
                MsgBox(CodError & " " & MsgError)
            End If

            oFormAvance.Hide()
            oFormAvance.Dispose()
            Exit Sub
        End If

        ' A non-blank Complemento_UUID means this credit note was already stamped. The run stops
        ' before any file is created, and the message shows the stored Folio, Serie and stamping
        ' date.
        If dsInformacion.Tables("NdCComplemento").Rows.Count > 0 Then
            If dsInformacion.Tables("NdCComplemento").Rows(0).Item("Complemento_UUID").ToString.Trim.Length > 0 Then
                CodError = "ERR:FACTURA.OK"
                MsgError = "La nota de credito ya ha sido timbrada con el numero FOLIO:[" & dsInformacion.Tables("NdCComplemento").Rows(0).Item("Folio") & "]. SERIE:[" & dsInformacion.Tables("NdCComplemento").Rows(0).Item("Serie") & "]. FECHA[" & dsInformacion.Tables("NdCComplemento").Rows(0).Item("Complemento_FechaTimbrado") & "]. PROCESO CANCELADO"

                MsgBox(CodError & " " & MsgError)

                oFormAvance.Hide()
                oFormAvance.Dispose()

                Exit Sub
            End If
        End If

        ' Returns 0 when paths and credentials are complete. Otherwise it returns the code of the
        ' first missing item, which selects the message below and is appended to CodError, so a
        ' missing certificate gives "ERR:BASESAT4".
        Idx = ValidaArchivosBaseSAT()

        If Idx > 0 Then
            CodError = "ERR:BASESAT" & Idx

            Select Case Idx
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
        End If

        If Idx > 0 Then
            If TipoDeProceso = True Then
                MsgBox(CodError & " " & MsgError)
            End If

            oFormAvance.Hide()
            oFormAvance.Dispose()

            Exit Sub
        End If

        Try
            ' Each folder is created from the configured path minus its last character, which
            ' removes the trailing separator. A failure only shows a message and processing
            ' continues, so a later file step reports the actual error.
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

        ' Idx is always 0 at this point, because every nonzero case above has already returned.
        ' ArmarYRegistrarNotaDeCredito40 fills the document holders, and a nonzero result leaves
        ' its own CodError and MsgError and skips everything below.
        If Idx = 0 Then
            oFormAvance.ArmandoFactura = True
            oFormAvance.Refresh()
            Idx = ArmarYRegistrarNotaDeCredito40(BDD, SRV, Almacen, Caja, NotaDeCredito, TipoDeComprobante, dsInformacion, xParcialidad, Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, CodError, MsgError)
            If Idx = 0 Then
                xSerie = Comprobante.Serie.Trim
                xFolio = Comprobante.Folio.Trim
                oFormAvance.AFactura = True
                oFormAvance.Refresh()
            End If
        End If

        If Idx = 0 Then
            oFormAvance.GenerandoXML = True
            oFormAvance.Refresh()

            ' First XML pass: the document without stamping data. The file is needed as input to
            ' the cadena original transform before any seal exists.
            GeneraNotaDeCreditoXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, Decimales, xParcialidad, False)

            ' The amount in words is derived from Total and Moneda here and saved with the header
            ' data later.
            Comprobante.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante.Total, Comprobante.Moneda)

            ' The low-stock reminder appears when the remaining stamps are at or below the
            ' package's preloaded count. It does not stop the run.
            If FoliosDisponiblesTimbres <= FoliosPrecargadosTimbres Then
                MsgBox("Actualmente quedan " & FoliosDisponiblesTimbres & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
            Else

            End If

            ' The cadena original stylesheet and utilerias.xslt must both be present in the
            ' utilities directory. Only the first one is loaded here; the second is checked for
            ' existence only.
            If Not File.Exists(Path.Combine(RAU, "cadenaoriginal_4_0.xslt")) Then
                CodError = "CO40.XSLT"
                MsgError = "No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If

            If Not File.Exists(Path.Combine(RAU, "utilerias.xslt")) Then
                CodError = "UTILERIAS.XSLT"
                MsgError = "No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If


            ' The unsigned XML written by the first pass must exist under NDC followed by the
            ' folio before it can be transformed.
            If Not File.Exists(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml")) Then
                CodError = "NDC.XML"
                MsgError = "No existe el archivo de factura XML correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If

            Dim transform As New XslCompiledTransform
            Try
                transform.Load(Path.Combine(RAU, "cadenaoriginal_4_0.xslt"))
            Catch ex As Exception
                CodError = "ERR:CADORIG.TXT"
                MsgError = "No se cargo el archivo xslt para generar la cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()

                Exit Sub
            End Try

            Try
                ' The transform reads NDC{Folio}.xml and writes the cadena original to
                ' NDC{Folio}.txt beside it. That text file is what gets signed.
                transform.Transform(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml"), Path.Combine(RAU, "NDC" & Comprobante.Folio & ".txt"))
            Catch ex As Exception
                CodError = "ERR:CADORIG.TXT"
                MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End Try

            If Not File.Exists(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".txt")) Then
                CodError = "ERR:NDC.TXT"
                MsgError = "No se genero el archivo de Nota de credito .txt correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If

            ' Any earlier copy of the key file is removed so that the bytes written next are the
            ' only content.
            If File.Exists(Path.Combine(RAU.Trim, NombreKey.Trim)) Then
                File.Delete(Path.Combine({RAU.Trim & NombreKey.Trim}))
            End If

            Try
                ' The stored key bytes are written to disk and then read back as text and decoded
                ' as a PEM key. A write failure and a missing file are both reported as ERR:PEM.
                wFile = New FileStream(Path.Combine(RAU.Trim, NombreKey.Trim), FileMode.Create)
                wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
                wFile.Close()

                If Not File.Exists(Path.Combine(RAU.Trim, NombreKey.Trim)) Then
                    CodError = "ERR:PEM"
                    MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"

                    If TipoDeProceso = True Then
                        MsgBox(CodError & " " & MsgError)
                    End If

                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                    oFormAvance.Hide()
                    oFormAvance.Dispose()
                    Exit Sub
                End If
            Catch ex As Exception
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End Try

            Dim txtkey As String = Nothing
            Dim txtoriginal As String = Nothing
            Dim txtsello As String = Nothing
            ' The key file and the cadena original are both read as text through
            ' QuitarSaltosAUnArchivo, and the cadena text is signed exactly as returned.
            txtkey = QuitarSaltosAUnArchivo(Path.Combine(RAU, NombreKey.Trim))
            txtoriginal = QuitarSaltosAUnArchivo(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".txt"))

            Dim Key As New G3SOpenSSL
            Dim ClaComp As Object
            ' DecodePEMKey's result is handed to GetSello as the RSA key in XML form that
            ' FromXmlString expects.
            ClaComp = Key.DecodePEMKey(txtkey)
            txtsello = GetSello(ClaComp, txtoriginal, CodError, MsgError)


            ' GetSello returns an empty string on any signing failure and sets CodError and
            ' MsgError itself, so an empty seal is the only failure test needed here.
            If txtsello.Trim = "" Then
                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If

            ' The certificate file is rewritten from the stored bytes so that its text can be
            ' embedded in the Certificado attribute.
            If File.Exists(Path.Combine(RAU, NombreCer.Trim)) Then
                File.Delete(Path.Combine(RAU, NombreCer.Trim))
            End If

            Try
                wFile = New FileStream(Path.Combine(RAU.Trim, NombreCer.Trim), FileMode.Create)
                wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
                wFile.Close()

                If Not File.Exists(Path.Combine({RAU.Trim & NombreCer.Trim})) Then
                    CodError = "ERR:CER.TXT"
                    MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"

                    If TipoDeProceso = True Then
                        MsgBox(CodError & " " & MsgError)
                    End If

                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                    oFormAvance.Hide()
                    oFormAvance.Dispose()
                    Exit Sub
                End If
            Catch ex As Exception
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End Try

            oFormAvance.SellandoFactura = True
            oFormAvance.Refresh()

            ' Seal and certificate text go into the header, and the second XML pass rewrites
            ' NDC{Folio}.xml with them. This signed file is what is sent for stamping.
            Comprobante.Sello = txtsello
            Comprobante.Certificado = QuitarSaltosAUnArchivo(Path.Combine(RAU, NombreCer.Trim))

            GeneraNotaDeCreditoXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, Decimales, xParcialidad, False)
            oFormAvance.SFactura = True
            oFormAvance.Refresh()

            oFormAvance.TimbrandoFactura = True
            oFormAvance.Refresh()

            Dim Respuesta As System.Xml.XmlNode
            ' Demo mode fills the TimbreFiscalDigital fields with fixed literal values and calls
            ' no service. Everything after this point treats those values like a real stamp.
            If VersionDeDemostracion = True Then
                Complemento.Version = "4.0"
                Complemento.UUID = "ADA04528-7FF6-43EC-A705-3EE2DE7A3048"
                Complemento.FechaTimbrado = "2018-01-01T12:22:22"
                Complemento.SelloCFD = "===SELLOCFD===ciQ4QSyjhrKNp8kFhOcEt/yoWBR8L+jjSJ4QYqTv/FYVoA/xOO8N04do71xVeYtt99QD0WLJs946bcADNRgI4aqOabVlGha21fwrsbbOuYaUyWOb3OOsM3KD6a4QZkPFDueaBuJyNM+WzcCBodw5+1rImw3j057TJAnamQC5ifo="
                Complemento.Leyenda = ""
                Complemento.RfcProvCertif = "XXXX010101XXX"
                Complemento.NoCertificadoSAT = "X0001000000506884772"
                Complemento.SelloSAT = "===SELLO_SAT===ZmD0r+fTwiYiW7HfmrIPK5J4mVNwvEKWXrhfyg8yDxuCEvM7+kRpN0zgdyaC4m6EsOPRQLyOYJtVRpCae3FMGhbq3OmbrFCR9XZ4TvprIQm8WBoobBUCRNrclT5bX/K1KcWZv8GsGFzyQw6ZHRAdci7wHEaYSES/G3qI="
                oFormAvance.TFactura = True
                oFormAvance.Refresh()
            Else
                ' The signed XML text is sent with the two values from the package lookup.
                ' GenerarTimbrado turns the reply into Complemento fields or into an error list,
                ' and any exception from the call or the parsing becomes ERR:TIMBRADO with the
                ' exception text.
                Dim PAC As New wsTimbrado
                Try
                    Respuesta = PAC.obtenerTimbrado(QuitarSaltosAUnArchivo(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml")), TmpMsgParaError, TmpCodigoError)
                    GenerarTimbrado(Respuesta, Complemento, CodError, MsgError)
                Catch ex As Exception
                    CodError = "ERR:TIMBRADO"
                    MsgError = ex.Message
                End Try
                oFormAvance.TFactura = True
                oFormAvance.Refresh()
            End If

            ' An empty CodError or "WARNING" counts as a successful stamp. Any other value deletes
            ' the temporary files and stops before anything is saved.
            If CodError.Trim = "" Or CodError = "WARNING" Then
                If VersionDeDemostracion = False Then
                    Dim xMensajeDeError As String = ""
                    Dim xMsgError As String = ""

                    ' One stamp is recorded as used. A failure only replaces CodError and MsgError
                    ' when a message came back, and the run continues because the document is
                    ' already stamped.
                    If oPGTimbres.ContabilizarUnTimbreUtilizado(FolioNotaDeCredito, ContadorInserts, xMensajeDeError, xMsgError) Then
                    Else
                        If xMensajeDeError > "" Then
                            CodError = xMensajeDeError
                            MsgError = xMsgError
                        End If
                    End If


                    Dim rs1 As SqlDataReader = Nothing
                    ' The credit note consecutive for this Almacen and Caja is incremented. A
                    ' "NOK" result or an empty reader only shows a message and does not stop the
                    ' run.
                    rs1 = oMantAlmacenes.IncrementaConsecutivoNotasDeCredito(BDD, SRV, Almacen, Caja)

                    If rs1.HasRows Then
                        rs1.Read()
                        If rs1.Item("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al incrementar el consecutivo de notas de credito. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
                        End If
                    Else
                        MsgBox("Ocurrio un error al incrementar el consecutivo de notas de credito. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
                    End If
                    rs1.Close()
                End If
            Else
                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                oFormAvance.Hide()
                oFormAvance.Dispose()

                Exit Sub
            End If

            ' Third and final XML pass: the same file is rewritten with the TimbreFiscalDigital
            ' complement.
            GeneraNotaDeCreditoXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, Decimales, xParcialidad, True)
            oFormAvance.GXML = True


            If Not File.Exists(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml")) Then
                CodError = "ERR:NDC.XML"
                MsgError = "No existe el archivo de Nota de Credito XML sellado correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()

                Exit Sub
            End If

            Dim qrGenerador As New clsGeneraCodigoQR33
            ' The QR image is generated from both RFCs, Total, UUID and Sello. Success is judged
            ' only by whether the jpg exists afterwards.
            qrGenerador.GenerarQR(RAU, "CodigoQR" & Comprobante.Folio & ".jpg", Emisor.Rfc, Receptor.Rfc, Comprobante.Total, Complemento.UUID, Comprobante.Sello, CodError, MsgError)

            If Not File.Exists(Path.Combine(RAU, "CodigoQR" & Comprobante.Folio & ".jpg")) Then
                CodError = "ERR:CODIGOQR.JPG"
                MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"

                If TipoDeProceso = True Then
                    MsgBox(CodError & " " & MsgError)
                End If

                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                oFormAvance.Hide()
                oFormAvance.Dispose()
                Exit Sub
            End If

            ' FromFile keeps the jpg locked until the image is disposed. The picture is therefore
            ' copied into an independent thumbnail, and the file image is released so that the
            ' later cleanup can delete it.
            Dim FotoImportada As Image = Image.FromFile(Path.Combine(RAU, "CodigoQR" & Comprobante.Folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
            Try
                Tmppicture = New PictureBox
                ' CargarImagen receives the image's own size, so the scale factor is 1 and the
                ' thumbnail is a same-size copy. For a 300×300 QR both ratios are 1 and the result
                ' stays 300×300.
                Tmppicture.Image = CargarImagen(FotoImportada, FotoImportada.Width, FotoImportada.Height)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            FotoImportada.Dispose()

            ' Builds the stamp's cadena original
            ' "||Version|UUID|FechaTimbrado|RfcProvCertif|[Leyenda|]SelloCFD|NoCertificadoSAT||".
            ' Leyenda is included only when it is non-blank, and the text is saved with the
            ' complement data.
            Complemento.CadenaOriginal = "||"
            Complemento.CadenaOriginal += Complemento.Version & "|"
            Complemento.CadenaOriginal += Complemento.UUID & "|"
            Complemento.CadenaOriginal += Complemento.FechaTimbrado & "|"
            Complemento.CadenaOriginal += Complemento.RfcProvCertif & "|"

            If IsNothing(Complemento.Leyenda) Then
            Else
                If Complemento.Leyenda.ToString.Trim > "" Then
                    Complemento.CadenaOriginal += Complemento.Leyenda & "|"
                End If
            End If

            Complemento.CadenaOriginal += Complemento.SelloCFD & "|"
            Complemento.CadenaOriginal += Complemento.NoCertificadoSAT & "||"

            Dim bMovioXML As Boolean = True
            Try
                ' The stamped XML is renamed to RFC_NDC_yyyyMMdd_SerieFolio.xml. The date is taken
                ' from the first 10 characters of Fecha with the dashes removed. A failed XML move is
                ' reported, and then the log move is not attempted.
                System.IO.File.Move(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml"), Path.Combine(RAF_XML, Emisor.Rfc.Trim & "_NDC_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"))
                System.IO.File.Move(Path.Combine(RAU, "logShellErr_" & "CO" & Comprobante.Folio & ".txt"), Path.Combine(RAF_LOG, "logShellErr_" & "CO" & Emisor.Rfc.Trim & "_NDC_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".txt"))
            Catch ex As Exception
                ' The exception can come from either Move. Checking whether the XML is still in
                ' the utilities directory tells the two apart, so a failed log move alone leaves
                ' bMovioXML True and sets no error.
                If System.IO.File.Exists(Path.Combine(RAU, "NDC" & Comprobante.Folio & ".xml")) Then
                    bMovioXML = False
                    CodError = "ERR:MOVER.XML"
                    MsgError = "No se pudo colocar el archivo XML sellado en la ruta de facturas XML. " & ex.Message
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                End If
            End Try

            ' The key and certificate copies, the QR image and other leftovers in the utilities
            ' directory are deleted once the stamped XML has been moved.
            BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

            ContinuarConLaFactura = True
            oFormAvance.GrabandoInformacion = True

            Dim SQLExec As String = ""

            ' Each save returns a reader with a "Resultado" column. "OK" closes it and lets the
            ' next step run; any other value leaves it open and clears ContinuarConLaFactura, and
            ' the remaining steps are skipped.
            rs = oMantNDC40.GrabarDatosComprobanteNDC40(BDD, SRV, NotaDeCredito)
            If rs.HasRows Then
                rs.Read()
                If rs.Item("Resultado") = "OK" Then
                    rs.Close()
                    rs = oMantNDC40.RegrabarDatosComprobanteNDC40(BDD, SRV, NotaDeCredito, Comprobante.Version, Comprobante.Serie, Comprobante.Folio, Comprobante.Fecha, Comprobante.Sello, Comprobante.FormaDePago, Comprobante.NoCertificado, Comprobante.Certificado, Comprobante.CondicionesDePago, Comprobante.SubTotal, Comprobante.Descuento, Comprobante.TipoCambio, Comprobante.Moneda, Comprobante.Total, Comprobante.ImporteEnLEtra, Comprobante.TipoDeComprobante, Comprobante.Exportacion, Comprobante.MetodoPago, Comprobante.LugarExpedicion, Comprobante.Confirmacion, Impuestos.TotalImpuestosRetenidos, Impuestos.TotalImpuestosTrasladados)
                    If rs.HasRows Then
                        rs.Read()
                        If Not rs.Item("Resultado") = "OK" Then
                            ContinuarConLaFactura = False
                        Else
                            rs.Close()
                        End If
                    End If

                    If ContinuarConLaFactura = True Then
                        ' Global information is saved only when Periodicidad was set during
                        ' assembly, which matches the XML pass that writes the element.
                        If IsNothing(InformacionGlobal.Periodicidad) = False Then
                            rs = oMantNDC40.GrabarInformacionGlobalNDC40(BDD, SRV, NotaDeCredito, InformacionGlobal.Periodicidad, InformacionGlobal.Meses, InformacionGlobal.Año)
                            If rs.HasRows Then
                                rs.Read()
                                If Not rs.Item("Resultado") = "OK" Then
                                    ContinuarConLaFactura = False
                                Else
                                    rs.Close()
                                End If
                            End If
                        End If
                    End If

                    If ContinuarConLaFactura = True Then
                        ' Related UUIDs are saved with their array index as position. Nothing
                        ' entries are skipped but still advance the index, so stored positions
                        ' match the array.
                        If IsNothing(Relacionado.UUID) = False Then
                            Dim Tbl As Integer = UBound(Relacionado.UUID, 1)

                            ContadorInserts = 0
                            Do While ContadorInserts <= Tbl
                                If IsNothing(Relacionado.UUID(ContadorInserts)) = False Then
                                    rs = oMantNDC40.GrabarUUIDRelacionadosNDC40(BDD, SRV, NotaDeCredito, ContadorInserts, Relacionados.TipoDeRelacion, Relacionado.UUID(ContadorInserts))
                                    If rs.HasRows Then
                                        rs.Read()
                                        If Not rs.Item("Resultado") = "OK" Then
                                            ContinuarConLaFactura = False
                                        Else
                                            rs.Close()
                                        End If
                                    End If
                                End If

                                ContadorInserts += 1
                            Loop

                        End If
                    End If

                    If ContinuarConLaFactura = True Then
                        rs = oMantNDC40.RegrabarDatosEmisorNDC40(BDD, SRV, NotaDeCredito, Emisor.Numero, Emisor.Rfc, Emisor.Nombre, Emisor.RegimenFiscal, Emisor.FacAtrAdquiriente)
                        If rs.HasRows Then
                            rs.Read()
                            If Not rs.Item("Resultado") = "OK" Then
                                ContinuarConLaFactura = False
                            Else
                                rs.Close()
                            End If
                        End If
                    End If

                    If ContinuarConLaFactura = True Then
                        rs = oMantNDC40.RegrabarDatosReceptorNDC40(BDD, SRV, NotaDeCredito, Receptor.Numero, Receptor.Rfc, Receptor.Nombre, Receptor.DomicilioFiscalReceptor, Receptor.ResidenciaFiscal, Receptor.NumRegIdTrib, Receptor.RegimenFiscalReceptor, Receptor.UsoCFDI)
                        If rs.HasRows Then
                            rs.Read()
                            If Not rs.Item("Resultado") = "OK" Then
                                ContinuarConLaFactura = False
                            Else
                                rs.Close()
                            End If
                        End If
                    End If

                    If ContinuarConLaFactura = True Then
                        ' Concepts are indexed in parallel arrays bounded by Cantidad. A failed
                        ' concept insert clears the flag, but the loop still tries the remaining
                        ' concepts.
                        Dim Tbl As Integer = UBound(Concepto.Cantidad, 1)
                        ContadorInserts = 0

                        Dim NumeroDeImpuestoRetenido As Object = Nothing

                        Do While ContadorInserts <= Tbl
                            NumeroDeImpuestoRetenido = Nothing

                            rs = oMantNDC40.GrabarDatosConceptoNDC40(BDD, SRV, NotaDeCredito, Concepto.Secuencia(ContadorInserts), Concepto.ClaveProdServ(ContadorInserts), Concepto.NoIdentificacion(ContadorInserts), Concepto.Cantidad(ContadorInserts), Concepto.ClaveUnidad(ContadorInserts), Concepto.Unidad(ContadorInserts), Concepto.Descripcion(ContadorInserts), Concepto.ValorUnitario(ContadorInserts), Concepto.Importe(ContadorInserts), Concepto.Descuento(ContadorInserts), Concepto.ObjetoImp(ContadorInserts))

                            If rs.HasRows Then
                                rs.Read()
                                If rs.Item("Resultado") = "OK" Then
                                    ' Taxes are linked to their concept through its Secuencia. For
                                    ' a concept with Secuencia 2 and transfer entries with
                                    ' Secuencia 1, 2, 2, two "T" rows are saved for it.
                                    NumeroDeImpuestoRetenido = Concepto.Secuencia(ContadorInserts)
                                    rs.Close()
                                    Dim Tbl01 As Integer = 0
                                    Dim contador01 As Integer = 0

                                    If IsNothing(ConImpR.Importe) = False Then
                                        Tbl01 = UBound(ConImpR.Importe)

                                        contador01 = 0

                                        Do While contador01 <= Tbl01
                                            If IsNothing(ConImpR.Impuesto(contador01)) = False Then
                                                If ConImpR.Secuencia(contador01) = Concepto.Secuencia(ContadorInserts) Then

                                                    ' The tax inserts close their reader without reading
                                                    ' Resultado, so they never change
                                                    ' ContinuarConLaFactura. "R" marks a retention and
                                                    ' "T" a transfer.
                                                    rs = oMantNDC40.GrabarDatosImpuestosNDCRT40(BDD, SRV, NotaDeCredito, NumeroDeImpuestoRetenido, ConImpR.Base(contador01), "R", ConImpR.Impuesto(contador01), ConImpR.TipoFactor(contador01), ConImpR.TasaOCuota(contador01), ConImpR.Importe(contador01), ConImpR.ClaveImpuesto(contador01), ConImpR.Porcentaje(contador01))
                                                    rs.Close()

                                                End If
                                            End If

                                            contador01 += 1
                                        Loop
                                    End If

                                    If IsNothing(ConImpT.Importe) = False Then
                                        Tbl01 = UBound(ConImpT.Importe)

                                        contador01 = 0

                                        Do While contador01 <= Tbl01
                                            If IsNothing(ConImpT.Impuesto(contador01)) = False Then
                                                If ConImpT.Secuencia(contador01) = Concepto.Secuencia(ContadorInserts) Then
                                                    rs = oMantNDC40.GrabarDatosImpuestosNDCRT40(BDD, SRV, NotaDeCredito, NumeroDeImpuestoRetenido, ConImpT.Base(contador01), "T", ConImpT.Impuesto(contador01), ConImpT.TipoFactor(contador01), ConImpT.TasaOCuota(contador01), ConImpT.Importe(contador01), ConImpT.ClaveImpuesto(contador01), ConImpT.Porcentaje(contador01))
                                                    rs.Close()
                                                End If
                                            End If
                                            contador01 += 1
                                        Loop
                                    End If
                                Else
                                    ContinuarConLaFactura = False
                                    rs.Close()
                                End If
                            End If

                            ContadorInserts += 1
                        Loop
                    End If

                    If ContinuarConLaFactura = True Then
                        ' The stamp data, the cadena original and the QR picture as bitmap bytes
                        ' are saved last. Image2Bytes gives DBNull when no picture was made.
                        rs = oMantNDC40.RegrabarDatosComplementoTFDNDC40(BDD, SRV, NotaDeCredito, Complemento.Version, Complemento.UUID, Complemento.FechaTimbrado, Complemento.RfcProvCertif, Complemento.Leyenda, Complemento.SelloCFD, Complemento.NoCertificadoSAT, Complemento.SelloSAT, Image2Bytes(Tmppicture), Complemento.CadenaOriginal)
                        If rs.HasRows Then
                            rs.Read()
                            If rs.Item("Resultado") = "OK" Then rs.Close()
                        End If
                    End If
                End If
            End If
            ' A reader left open means some step either returned something other than "OK" or
            ' returned no rows. Either case marks the save as incomplete.
            If Not rs.IsClosed Then
                rs.Close()
                ContinuarConLaFactura = False
            End If
            ' An incomplete save is reported, but the PDF is still produced and the output names
            ' are still set below.
            If ContinuarConLaFactura = False Then
                CodError = "ERR:GRABAR.CFDI" : MsgError = "No se pudo registrar completamente la informacion de la nota de credito en la base de datos. Notifique a su administrador de sistemas."
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            End If

            oFormAvance.GInformacion = True
            oFormAvance.Refresh()

            ' File names follow Rfc_NDC_date_SerieFolio.xml. A Fecha beginning YYYY-MM-DD with
            ' Serie "A" and Folio "15" gives "<Rfc>_NDC_YYYYMMDD_A15.xml". The second name
            ' prefixes RAF_XML by concatenation.
            Dim ArchivoXMLEnAppSAT40 As String = Emisor.Rfc.Trim & "_NDC_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            Dim ArchivoXMLEnCarpetasDeLaEmpresa40 As String = RAF_XML & Emisor.Rfc.Trim & "_NDC_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            Dim TmpNombrePDF As String = ""
            Dim TmpArchivoPDF As String = ""

            oFormAvance.GenerandoImpresion = True
            ' The PDF is rendered from the stored data, so it reflects whatever the saves above
            ' managed to write. The name and path it produces are copied to the caller's outputs.
            oRptNDC40.GenerarReporteDeNDC40(SRV, BDD, Almacen, NotaDeCredito, "", IncluirAddenda, TmpNombrePDF, TmpArchivoPDF)

            ' The XML outputs are set only when the stamped file really reached the XML folder;
            ' otherwise the caller's values are left unchanged.
            If bMovioXML Then
                NombreXML = ArchivoXMLEnAppSAT40
                ArchivoXML = ArchivoXMLEnCarpetasDeLaEmpresa40
            End If
            NombrePDF = TmpNombrePDF
            ArchivoPDF = TmpArchivoPDF
        End If

        oFormAvance.Hide()
        oFormAvance.Dispose()

    End Sub

    ''' <summary>
    ''' Imports the RSA key from its XML form, encodes the cadena as UTF-8 (GetBytes adds no
    ''' byte-order mark) and signs it with SHA-256 using PKCS#1 v1.5 padding, which is what
    ''' RSACryptoServiceProvider.SignData produces. It returns the Base64 signature, or an empty
    ''' string with ERR:GENSELLO on any failure.
    ''' </summary>
    Private Function GetSello(ByVal XMLKey As String, ByVal CadenaOriginal As String, ByRef CodError As String, ByRef MsgError As String) As String
        Dim msgString As String = ""
        Dim msgBytes As Byte()
        Dim sgnBytes As Byte()

        Dim Key As New RSACryptoServiceProvider
        Dim ByteConverter As New UTF8Encoding(True)
        Dim SHA256 As New SHA256CryptoServiceProvider

        Try
            Key.FromXmlString(XMLKey)

            msgBytes = ByteConverter.GetBytes(CadenaOriginal)
            sgnBytes = Key.SignData(msgBytes, SHA256)
            msgString = Convert.ToBase64String(sgnBytes)
        Catch ex As Exception
            CodError = "ERR:GENSELLO"
            MsgError = "Fallo en el proceso de generacion del sello"
            Return ""
        End Try

        Return msgString
    End Function

    ''' <summary>
    ''' Returns the picture as BMP bytes, or DBNull.Value when there is no PictureBox or the
    ''' conversion fails. The Object return lets the result be passed straight to the database call
    ''' either way.
    ''' </summary>
    Private Function Image2Bytes(ByVal PB As PictureBox) As Object
        Dim memoryStream As New MemoryStream
        If Not IsNothing(PB) Then
            Try
                Dim bmp As New Bitmap(PB.Image)
                bmp.Save(memoryStream, ImageFormat.Bmp)
                Image2Bytes = memoryStream.ToArray
                bmp.Dispose()
                memoryStream.Close()
            Catch ex As Exception
                Image2Bytes = System.DBNull.Value
            End Try
        Else
            Image2Bytes = System.DBNull.Value
        End If
    End Function


    ''' <summary>
    ''' Scales the image to fit inside Ancho × Alto while keeping its aspect ratio, using the
    ''' smaller of the two ratios. A 400×200 image into 200×200 gives ratios 0.5 and 1, so the
    ''' factor is 0.5 and the result is 200×100. Images smaller in both dimensions are never
    ''' enlarged.
    ''' </summary>
    Private Function CargarImagen(ByVal Imagen As Image, ByVal Ancho As Integer, ByVal Alto As Integer) As Image
        Dim Factor As Double
        Dim XFactor As Double
        Dim YFactor As Double

        Try
            XFactor = CDbl(Ancho) / CDbl(Imagen.Width)
            YFactor = CDbl(Alto) / CDbl(Imagen.Height)

            If YFactor >= XFactor Then
                Factor = XFactor
            Else
                Factor = YFactor
            End If

            If Imagen.Width < Ancho And Imagen.Height < Alto Then
                Factor = 1
            End If

            CargarImagen = Imagen.GetThumbnailImage(CInt(Imagen.Width * Factor), CInt(Imagen.Height * Factor), CallBack, System.IntPtr.Zero)
        Catch ee As OutOfMemoryException
            Debug.Print(ee.Message)
            CargarImagen = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks the loaded Almacen settings in a fixed order (utilities path 1, XML path 2, log path
    ''' 7, key bytes 3, certificate bytes 4, key name 5, certificate name 6). The first missing
    ''' item's code is returned and later checks are skipped. The PDF path is not validated here.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        Dim Resultado As Integer = 0

        'Validando que no tenga ruta de archivos utiliterias
        If Len(RAU.Trim) = 0 Then
            Resultado = 1
        End If

        If Resultado = 0 Then
            If Len(RAF_XML.Trim) = 0 Then
                Resultado = 2
            End If
        End If

        If Resultado = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then
                Resultado = 7
            End If
        End If


        If Resultado = 0 Then
            If IsNothing(binarioKey) Then
                Resultado = 3
            End If
        End If

        If Resultado = 0 Then
            If IsNothing(binarioCer) Then
                Resultado = 4
            End If
        End If

        If Resultado = 0 Then
            If Len(NombreKey.Trim) = 0 Then
                Resultado = 5
            End If
        End If

        If Resultado = 0 Then
            If Len(NombreCer.Trim) = 0 Then
                Resultado = 6
            End If
        End If

        Return Resultado
    End Function

    ''' <summary>
    ''' Best-effort cleanup of the utilities directory. Each delete has its own Try, so one failure
    ''' does not stop the others, and File.Delete raises no error when a file simply does not exist.
    ''' The string folio passed by the caller is converted to Integer at the call, so it must be
    ''' numeric text.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String, ByVal NombreCer As String, ByVal Folio As Integer)
        Try
            System.IO.File.Delete(RAU & NombreKey.Trim)
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & NombreCer.Trim)
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & "factura" & Folio & ".txt")
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & "sello" & Folio & ".txt")
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & "CodigoQR" & Folio & ".jpg")
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & "CadenaOriginal" & Folio & ".bat")
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Delete(RAU & "GenSello" & Folio & ".bat")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the complete credit note XML to the utilities directory as NDC followed by the folio,
    ''' replacing any earlier file. Optional attributes are written only when the rules below allow
    ''' them, and the TimbreFiscalDigital complement is added only when Timbrar is True.
    ''' </summary>
    Private Sub GeneraNotaDeCreditoXML(
        ByRef Comprobante As Comprobante4_0,
        ByVal InformacionGlobal As Comprobante4_0.InformacionGlobal4_0,
        ByVal Relacionados As Comprobante4_0.Relacionados4_0,
        ByVal Relacionado As Comprobante4_0.Relacionados4_0.Relacionado4_0,
        ByVal Emisor As Comprobante4_0.Emisor4_0,
        ByVal Receptor As Comprobante4_0.Receptor4_0,
        ByVal Concepto As Comprobante4_0.Conceptos4_0.Concepto4_0,
        ByVal ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
        ByVal ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
        ByVal ConACT As Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0,
        ByVal ConIA As Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0,
        ByVal ConCP As Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0,
        ByVal ConCC As Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0,
        ByVal ConPT As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0,
        ByVal ConPTIA As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0,
        ByVal Impuestos As Comprobante4_0.Impuestos4_0,
        ByVal ImpR As Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
        ByVal ImpT As Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
        ByVal Complemento As TimbreFiscalDigital4_0,
        ByVal Addenda As Comprobante4_0.Addenda4_0,
        ByVal PCECFDI As Boolean,
        ByVal PCGCFDISP As Boolean,
        ByVal Folio As Long, ByVal Decimales As Integer, ByVal Timbrar As Boolean)
        ' The file name is built by concatenation with RAU, so it is the same file the
        ' Path.Combine checks look for only when RAU ends with a separator.
        Dim writer As New XmlTextWriter(RAU & "NDC" & Comprobante.Folio & ".xml", System.Text.Encoding.UTF8)
        Dim Contador As Integer = 0
        ' Amounts use exactly Decimales digits after the point. For example, with 2 the pattern is
        ' "##########0.00" and 1234.5 is written as "1234.50".
        Dim Formato As String = "##########0." & New String("0"c, Decimales)
        ' Quantities always carry six decimals, so 3 is written as "3.000000".
        Dim formatoCantidad As String = "##########0.000000"
        Dim FormatoPrecios As String = "##########0.000000"

        ' No indentation or line breaks are added, so the file text is exactly what is transformed
        ' and sent.
        writer.Formatting = Formatting.None
        ' WriteStartDocument(False) writes an XML declaration with standalone="no".
        writer.WriteStartDocument(False)
        writer.WriteStartElement("cfdi:Comprobante")
        writer.WriteAttributeString("Version", Comprobante.Version.Trim)

        If Comprobante.Serie > "" Then
            writer.WriteAttributeString("Serie", Comprobante.Serie.Trim)
        End If

        If Comprobante.Folio > "" Then
            writer.WriteAttributeString("Folio", Comprobante.Folio.Trim)
        End If

        writer.WriteAttributeString("Fecha", Comprobante.Fecha.Trim)
        writer.WriteAttributeString("Sello", Comprobante.Sello.Trim)

        ' FormaPago is omitted for types "P" and "T". CondicionesDePago is additionally omitted
        ' for "N" and is written only when non-empty.
        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Then
        Else
            writer.WriteAttributeString("FormaPago", Comprobante.FormaDePago.Trim)
        End If

        writer.WriteAttributeString("NoCertificado", Comprobante.NoCertificado.Trim)
        writer.WriteAttributeString("Certificado", Comprobante.Certificado.Trim)

        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Or Comprobante.TipoDeComprobante = "N" Then
        Else
            If Comprobante.CondicionesDePago > "" Then
                writer.WriteAttributeString("CondicionesDePago", Comprobante.CondicionesDePago)
            End If
        End If

        writer.WriteAttributeString("SubTotal", Format(Comprobante.SubTotal, Formato))

        If Comprobante.Descuento > 0 Then
            writer.WriteAttributeString("Descuento", Format(Comprobante.Descuento, Formato))
        End If

        writer.WriteAttributeString("Moneda", Comprobante.Moneda)

        ' TipoCambio appears only when it is positive and the currency is neither MXN nor XXX.
        If Comprobante.TipoCambio > 0 Then
            If Comprobante.Moneda.Trim = "MXN" Or Comprobante.Moneda.Trim = "XXX" Then
            Else
                writer.WriteAttributeString("TipoCambio", Format(Comprobante.TipoCambio, Formato))
            End If
        End If

        writer.WriteAttributeString("Total", Format(Comprobante.Total, Formato))
        writer.WriteAttributeString("TipoDeComprobante", Comprobante.TipoDeComprobante)
        writer.WriteAttributeString("Exportacion", Comprobante.Exportacion.Trim)

        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Then
        Else
            writer.WriteAttributeString("MetodoPago", Comprobante.MetodoPago)
        End If

        writer.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)

        If Comprobante.Confirmacion > "" Then
            writer.WriteAttributeString("Confirmacion", Comprobante.Confirmacion)
        End If

        ' Namespace declarations are written as ordinary attributes after the header data, so the
        ' prefixed element names above resolve to the CFDI 4.0 namespace.
        writer.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/4")
        writer.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        writer.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd")

        ' InformacionGlobal is written only when Periodicidad is set and the receptor is the
        ' generic public RFC with the name "PUBLICO EN GENERAL".
        If IsNothing(InformacionGlobal.Periodicidad) = False Then
            If Receptor.Rfc = "XAXX010101000" And Receptor.Nombre = "PUBLICO EN GENERAL" Then
                writer.WriteStartElement("cfdi:InformacionGlobal")
                writer.WriteAttributeString("Periodicidad", InformacionGlobal.Periodicidad)
                writer.WriteAttributeString("Meses", InformacionGlobal.Meses)
                writer.WriteAttributeString("Año", InformacionGlobal.Año)
                writer.WriteEndElement()
            End If
        End If

        ' Every related UUID in the array becomes one CfdiRelacionado under a single TipoRelacion.
        If IsNothing(Relacionado.UUID) = False Then
            writer.WriteStartElement("cfdi:CfdiRelacionados")
            writer.WriteAttributeString("TipoRelacion", Relacionados.TipoDeRelacion)

            Dim TblRelacionados As Integer = UBound(Relacionado.UUID, 1)

            Contador = 0

            Do While Contador <= TblRelacionados
                writer.WriteStartElement("cfdi:CfdiRelacionado")
                writer.WriteAttributeString("UUID", Relacionado.UUID(Contador).Trim)
                writer.WriteEndElement()

                Contador += 1
            Loop

            writer.WriteEndElement()
        End If

        writer.WriteStartElement("cfdi:Emisor")
        writer.WriteAttributeString("Rfc", Emisor.Rfc)

        If Emisor.Nombre > "" Then
            writer.WriteAttributeString("Nombre", Emisor.Nombre)
        End If

        writer.WriteAttributeString("RegimenFiscal", Emisor.RegimenFiscal)

        ' FacAtrAdquiriente is emitted when either the PCECFDI or the PCGCFDISP flag is set.
        If PCECFDI = True Or PCGCFDISP = True Then
            writer.WriteAttributeString("FacAtrAdquiriente", Emisor.FacAtrAdquiriente)
        End If

        writer.WriteEndElement()

        writer.WriteStartElement("cfdi:Receptor")
        writer.WriteAttributeString("Rfc", Receptor.Rfc)
        writer.WriteAttributeString("Nombre", Receptor.Nombre)


        ' For the two generic RFCs the receptor's fiscal domicile is taken from LugarExpedicion
        ' instead of the receptor record.
        If Receptor.Rfc = "XAXX010101000" Or Receptor.Rfc = "XEXX010101000" Then
            writer.WriteAttributeString("DomicilioFiscalReceptor", Comprobante.LugarExpedicion)
        Else
            writer.WriteAttributeString("DomicilioFiscalReceptor", Receptor.DomicilioFiscalReceptor)
        End If

        ' ResidenciaFiscal, and NumRegIdTrib when present, are written only for receptors whose
        ' residence is not "MEX".
        If Receptor.ResidenciaFiscal <> "MEX" Then
            writer.WriteAttributeString("ResidenciaFiscal", Receptor.ResidenciaFiscal)
        End If

        If Receptor.ResidenciaFiscal <> "MEX" Then
            If Receptor.NumRegIdTrib > "" Then
                writer.WriteAttributeString("NumRegIdTrib", Receptor.NumRegIdTrib)
            End If
        End If

        writer.WriteAttributeString("RegimenFiscalReceptor", Receptor.RegimenFiscalReceptor)
        writer.WriteAttributeString("UsoCFDI", Receptor.UsoCFDI)
        writer.WriteEndElement()

        writer.WriteStartElement("cfdi:Conceptos")

        ' All concept arrays are indexed together, and Cantidad's upper bound decides how many
        ' concepts are written.
        Dim Tbl As Integer = UBound(Concepto.Cantidad, 1)

        Contador = 0

        Do While Contador <= Tbl
            writer.WriteStartElement("cfdi:Concepto")
            writer.WriteAttributeString("ClaveProdServ", Concepto.ClaveProdServ(Contador))

            If Concepto.NoIdentificacion(Contador) > "" Then
                writer.WriteAttributeString("NoIdentificacion", Concepto.NoIdentificacion(Contador).Trim)
            End If

            writer.WriteAttributeString("Cantidad", Format(Concepto.Cantidad(Contador), FormatoPrecios))
            writer.WriteAttributeString("ClaveUnidad", Concepto.ClaveUnidad(Contador))

            If Concepto.Unidad(Contador) > "" Then
                writer.WriteAttributeString("Unidad", Concepto.Unidad(Contador).Trim)
            End If

            writer.WriteAttributeString("Descripcion", Concepto.Descripcion(Contador).Trim)

            writer.WriteAttributeString("ValorUnitario", Format(Concepto.ValorUnitario(Contador), Formato))
            writer.WriteAttributeString("Importe", Format(Concepto.Importe(Contador), Formato))

            If Concepto.Descuento(Contador) > 0 Then
                writer.WriteAttributeString("Descuento", Format(Concepto.Descuento(Contador), Formato))
            End If

            writer.WriteAttributeString("ObjetoImp", Concepto.ObjetoImp(Contador).ToString.Trim)

            ' ObjetoImp "01" means no Impuestos wrapper is opened for this concept. The matching
            ' close at the end of the concept uses the same test, so opens and closes stay
            ' balanced.
            If Concepto.ObjetoImp(Contador).ToString.Trim <> "01" Then
                writer.WriteStartElement("cfdi:Impuestos")
            End If

            ' ConImpT.Base must be an allocated array here. The Traslados element is opened only
            ' when at least one base of this concept's Secuencia is positive, so an empty element
            ' is never written.
            If UBound(ConImpT.Base, 1) >= 0 Then
                Dim AgregaImpT As Boolean = False

                For I = 0 To UBound(ConImpT.Base, 1)
                    If ConImpT.Base(I) > 0 And ConImpT.Secuencia(I) = Concepto.Secuencia(Contador) Then
                        AgregaImpT = True
                    End If
                Next

                If AgregaImpT = True Then
                    writer.WriteStartElement("cfdi:Traslados")


                    If IsNothing(ConImpT.Base) = False Then
                        For I = 0 To UBound(ConImpT.Base, 1)
                            If ConImpT.Base(I) > 0 And ConImpT.Secuencia(I) = Concepto.Secuencia(Contador) Then
                                writer.WriteStartElement("cfdi:Traslado")
                                writer.WriteAttributeString("Base", Format(ConImpT.Base(I), Formato))
                                writer.WriteAttributeString("Impuesto", ConImpT.ClaveImpuesto(I).Trim)
                                writer.WriteAttributeString("TipoFactor", ConImpT.TipoFactor(I).Trim)

                                ' TasaOCuota and Importe are written only for "Tasa" or "Cuota"
                                ' factors. Any other factor keeps just Base, Impuesto and
                                ' TipoFactor.
                                If ConImpT.TipoFactor(I).Trim = "Tasa" Or ConImpT.TipoFactor(I).Trim = "Cuota" Then
                                    writer.WriteAttributeString("TasaOCuota", ConImpT.TasaOCuota(I))
                                    writer.WriteAttributeString("Importe", Format(ConImpT.Importe(I), Formato))
                                End If

                                writer.WriteEndElement()
                            End If
                        Next
                    End If

                    writer.WriteEndElement()
                End If
            End If

            ' Retentions follow the same Secuencia and positive-Base matching as transfers, but
            ' always carry TasaOCuota and Importe.
            If UBound(ConImpR.Base, 1) >= 0 Then
                Dim AgregaImpR As Boolean = False

                For I = 0 To UBound(ConImpR.Base, 1)
                    If ConImpR.Secuencia(I) = Concepto.Secuencia(Contador) Then

                        If ConImpR.Base(I) > 0 Then
                            AgregaImpR = True
                        End If
                    End If
                Next

                If AgregaImpR = True Then
                    writer.WriteStartElement("cfdi:Retenciones")


                    If IsNothing(ConImpR.Base) = False Then
                        For I = 0 To UBound(ConImpR.Base, 1)
                            If ConImpR.Base(I) > 0 And ConImpR.Secuencia(I) = Concepto.Secuencia(Contador) Then
                                writer.WriteStartElement("cfdi:Retencion")
                                writer.WriteAttributeString("Base", Format(ConImpR.Base(I), Formato))
                                writer.WriteAttributeString("Impuesto", ConImpR.ClaveImpuesto(I))
                                writer.WriteAttributeString("TipoFactor", ConImpR.TipoFactor(I).Trim)
                                writer.WriteAttributeString("TasaOCuota", ConImpR.TasaOCuota(I))
                                writer.WriteAttributeString("Importe", Format(ConImpR.Importe(I), Formato))
                                writer.WriteEndElement()
                            End If
                        Next
                    End If

                    writer.WriteEndElement()
                End If
            End If

            If Concepto.ObjetoImp(Contador).ToString.Trim <> "01" Then
                writer.WriteEndElement() 'Impuestos
            End If
            writer.WriteEndElement() 'Concepto
            Contador += 1
        Loop

        writer.WriteEndElement() 'Conceptos

        ' The document-level Impuestos element is always written. Each total and each list appears
        ' only when the first entry of ImpR or ImpT has an Impuesto, so both arrays must have
        ' index 0.
        writer.WriteStartElement("cfdi:Impuestos")

        If IsNothing(ImpR.Impuesto(0)) = False Then
            writer.WriteAttributeString("TotalImpuestosRetenidos", Format(Impuestos.TotalImpuestosRetenidos, Formato))
        End If

        If IsNothing(ImpT.Impuesto(0)) = False Then
            writer.WriteAttributeString("TotalImpuestosTrasladados", Format(Impuestos.TotalImpuestosTrasladados, Formato))
        End If

        If IsNothing(ImpR.Impuesto(0)) = False Then
            writer.WriteStartElement("cfdi:Retenciones")

            Tbl = UBound(ImpR.Importe, 1)

            Contador = 0

            Do While Contador <= Tbl
                writer.WriteStartElement("cfdi:Retencion")
                writer.WriteAttributeString("Impuesto", ImpR.Impuesto(Contador).Trim)
                writer.WriteAttributeString("Importe", Format(ImpR.Importe(Contador), Formato))
                writer.WriteEndElement()

                Contador += 1
            Loop

            writer.WriteEndElement()
        End If

        If IsNothing(ImpT.Impuesto(0)) = False Then
            writer.WriteStartElement("cfdi:Traslados")

            Tbl = UBound(ImpT.Importe, 1)

            Contador = 0

            Do While Contador <= Tbl
                writer.WriteStartElement("cfdi:Traslado")
                ' Base is written through its default string conversion, while Importe goes
                ' through Formato.
                writer.WriteAttributeString("Base", ImpT.Base(Contador))
                writer.WriteAttributeString("Impuesto", ImpT.Impuesto(Contador).Trim)
                writer.WriteAttributeString("TipoFactor", ImpT.TipoFactor(Contador).Trim)
                writer.WriteAttributeString("TasaOCuota", ImpT.TasaOCuota(Contador))

                writer.WriteAttributeString("Importe", Format(ImpT.Importe(Contador), Formato))
                writer.WriteEndElement()

                Contador += 1
            Loop

            writer.WriteEndElement()
        End If


        writer.WriteEndElement() 'Impuestos de comprobante

        ' The final pass adds the complement with its own namespace declarations and
        ' schemaLocation, filled from the parsed or demo stamp fields.
        If Timbrar = True Then
            writer.WriteStartElement("cfdi:Complemento")
            writer.WriteStartElement("tfd:TimbreFiscalDigital")
            writer.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            writer.WriteAttributeString("xmlns:tdCFDI", "http://www.sat.gob.mx/sitio_internet/cfd/tipoDatos/tdCFDI")

            writer.WriteAttributeString("Version", Complemento.Version)
            writer.WriteAttributeString("UUID", Complemento.UUID)
            writer.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            writer.WriteAttributeString("RfcProvCertif", Complemento.RfcProvCertif)
            writer.WriteAttributeString("SelloCFD", Complemento.SelloCFD)
            writer.WriteAttributeString("NoCertificadoSAT", Complemento.NoCertificadoSAT)
            writer.WriteAttributeString("SelloSAT", Complemento.SelloSAT)
            writer.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/sitio_internet/cfd/tipoDatos/tdCFDI/tdCFDI.xsd")
            writer.WriteEndElement() 'Timbre
            writer.WriteEndElement() 'Complemento
        End If

        writer.WriteEndElement() 'Comprobante

        ' Closing the writer releases the file so that the transform, the service call or the next
        ' pass can read or overwrite it.
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' All stamp fields are cleared first, so a rejected reply leaves none of the previous values.
    ''' A missing esValido attribute raises an exception, which the caller's Try records as
    ''' ERR:TIMBRADO.
    ''' </summary>
    Private Sub GenerarTimbrado(ByRef Respuesta As System.Xml.XmlNode, ByRef Complemento As TimbreFiscalDigital4_0, ByRef CodError As String, ByRef MsgError As String)
        Complemento.Version = ""
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""

        If Boolean.Parse(Respuesta.Attributes("esValido").Value) Then
            ' The first child's markup is split on whitespace into name="value" tokens. Each token
            ' is matched by attribute-name prefix, and the name, equals sign, opening quote and
            ' last character are removed. For example, the token UUID="abc" has length 10, and Mid
            ' from position 7 for 3 characters gives abc.
            Dim TimbreSeparado() As Object = Respuesta.FirstChild.OuterXml.Split()
            Dim tbl As Integer = 0
            Dim Ctr As Integer = 0

            tbl = UBound(TimbreSeparado)

            Ctr = 0
            Do While Ctr <= tbl
                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 8) = "Version=" Then
                    Complemento.Version = Mid(TimbreSeparado(Ctr).ToString.Trim, 10, Len(TimbreSeparado(Ctr).ToString.Trim) - 10)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 5) = "UUID=" Then
                    Complemento.UUID = Mid(TimbreSeparado(Ctr).ToString.Trim, 7, Len(TimbreSeparado(Ctr).ToString.Trim) - 7)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 14) = "FechaTimbrado=" Then
                    Complemento.FechaTimbrado = Mid(TimbreSeparado(Ctr).ToString.Trim, 16, Len(TimbreSeparado(Ctr).ToString.Trim) - 16)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 14) = "RfcProvCertif=" Then
                    Complemento.RfcProvCertif = Mid(TimbreSeparado(Ctr).ToString.Trim, 16, Len(TimbreSeparado(Ctr).ToString.Trim) - 16)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 8) = "Leyenda=" Then
                    Complemento.Leyenda = Mid(TimbreSeparado(Ctr).ToString.Trim, 10, Len(TimbreSeparado(Ctr).ToString.Trim) - 10)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 9) = "SelloCFD=" Then
                    Complemento.SelloCFD = Mid(TimbreSeparado(Ctr).ToString.Trim, 11, Len(TimbreSeparado(Ctr).ToString.Trim) - 11)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 17) = "NoCertificadoSAT=" Then
                    Complemento.NoCertificadoSAT = Mid(TimbreSeparado(Ctr).ToString.Trim, 19, Len(TimbreSeparado(Ctr).ToString.Trim) - 19)
                End If

                If Mid(TimbreSeparado(Ctr).ToString.Trim, 1, 9) = "SelloSAT=" Then
                    Complemento.SelloSAT = Mid(TimbreSeparado(Ctr).ToString.Trim, 11, Len(TimbreSeparado(Ctr).ToString.Trim) - 11)
                End If

                Ctr += 1
            Loop
        Else
            ' For a rejected document, each Error node found anywhere in the reply contributes one
            ' "codigo - mensaje" line to MsgError, and CodError becomes ERR:TIMBRADO.
            Dim ListadoErrores As StringBuilder = New StringBuilder()
            ListadoErrores.Append(vbCrLf)

            For Each Nodo As System.Xml.XmlNode In Respuesta.SelectNodes("//Error")
                ListadoErrores.Append(Nodo.Attributes("codigo").Value & " - " & Nodo.Attributes("mensaje").Value & vbCrLf)
            Next

            MsgError = ListadoErrores.ToString.Trim
            CodError = "ERR:TIMBRADO"
        End If
    End Sub


    ''' <summary>
    ''' Delegates entirely to DSReversarNotaDeCredito40 and returns its DataSet. The empty DataSet
    ''' created first is replaced by that result.
    ''' </summary>
    Public Function ReversarNotaDeCredito40(ByVal BDD As String, ByVal SRV As String, ByVal NotaDeCredito As Integer) As DataSet
        Dim ds As New DataSet

        ds = oFacturar.DSReversarNotaDeCredito40(BDD, SRV, NotaDeCredito)

        Return ds
    End Function

End Class
