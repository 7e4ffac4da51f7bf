' Builds, signs, stamps and stores an electronic invoice for one point-of-sale operation, driven
' by GenerarCFDI3_2, which the other members serve. It checks the stamp package (skipped in demo
' mode), loads store and sale data into a DataSet, validates folders and key material, then writes
' the invoice XML in the utilities folder three times: unsigned for the XSLT that yields the
' original string, signed once GetSello has signed that string, and finally with the stamp
' complement returned by the web service. After stamping it builds the QR image, moves the XML to
' the invoice folder, saves the invoice parts through chained stored procedures and prints the
' report. Class fields carry the folder paths, the key and certificate bytes and their file names
' between steps, so ValidaArchivosBaseSAT and BorrarArchivosGenerados only give meaningful results
' after the DataSet load has set them.
Option Strict Off
Imports evdeRia
Imports clsImporteALetra
Imports System.Text
Imports System.Security.Cryptography
''' <summary>
''' Keeps per-run state in fields that GenerarCFDI3_2 fills from the store row and that the private
''' helpers read, so an instance holds the values of the last invoice it processed.
''' </summary>
Public Class clsFactura
    ''' <summary>
    ''' Utilities folder used as the working directory for every temporary file: the key and
    ''' certificate copies, factura{folio}.xml and .txt, the QR image and the two XSLT files. File
    ''' names are appended directly, so the stored value must end with a folder separator.
    ''' </summary>
    Dim RAU As String = ""
    ''' <summary>
    ''' PDF folder only gets its directory created; RAF_XML is where the final invoice XML is moved
    ''' and RAF_LOG receives the moved logShellErr_CO file.
    ''' </summary>
    Dim RAF_PDF As String = ""
    Dim RAF_XML As String = ""
    Dim RAF_LOG As String = ""

    ''' <summary>
    ''' Holds the tables returned by DSDatosParaFacturar; GenerarCFDI3_2 reads the first row of
    ''' "Almacen" and "Venta" and passes the whole set to ArmarYRegistrarLaFactura32.
    ''' </summary>
    Dim dsInformacion As DataSet
    'Informacion del Emisor
    Dim rsEmisor As SqlClient.SqlDataReader = Nothing
    Dim rsExpedido As SqlClient.SqlDataReader = Nothing
    Dim rsReceptor As SqlClient.SqlDataReader = Nothing

    Dim FoliosRestantes As Integer = 0
    Dim UltimoFolio As Integer = 0
    Dim NotificarCuandoQueden As Integer = 0
    Dim NombreDelReporte As String = ""
    ''' <summary>
    ''' Raw key and certificate bytes copied from the store row; they stay Nothing when the column
    ''' is DBNull, which ValidaArchivosBaseSAT reports as codes 3 and 4.
    ''' </summary>
    Dim binarioKey As Byte()
    Dim binarioCer As Byte()

    ''' <summary>
    ''' File names under RAU that the key and certificate bytes are written to;
    ''' BorrarArchivosGenerados receives them again to delete those copies.
    ''' </summary>
    Dim NombreKey As String = ""
    Dim NombreCer As String = ""

    ''' <summary>
    ''' Shared stream reused first for the key copy and then for the certificate copy; each use is
    ''' closed before the next.
    ''' </summary>
    Dim wFile As IO.FileStream
    Dim objStreamWriter As IO.StreamWriter
    Dim objStreamReader As IO.StreamReader

    Dim oFacturar As New evdeRia.clsFacturacion
    Dim oMantVentas As New evdeRia.clsMantOpCaja
    Dim oMantProductos As New evdeRia.clsMantProductos
    Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oMantPagos As New evdeRia.clsMantPagos
    Dim oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Dim oConsVentas As New evdeRia.clsMantOpCaja
    Dim oConsTpoDeMoneda As New evdeRia.clsConsTpoDeMoneda
    ''' <summary>
    ''' Each save method on this object returns a reader whose row carries a "Resultado" column; the
    ''' save chain only goes on while that value is "OK".
    ''' </summary>
    Dim oMantCFDI32 As New evdeRia.clsMantCFDI32
    Dim oMantExecutables As New evdeRia.clsMantExecutables
    ''' <summary>
    ''' Stamp package access: supplies the service credentials, stamp counts and validity date, and
    ''' later counts one used stamp using the ResTC and ResMS values it returned.
    ''' </summary>
    Dim oPGTimbres As New clsProcGenerales.clsTimbres
    'Para generar Reporte en PDF
    Dim oRptFact32 As New AviRptFact32.clsRptFact32
    ''' <summary>
    ''' GetThumbnailImage requires an abort delegate even though it is never used; CargarImagen
    ''' passes this one.
    ''' </summary>
    Dim CallBack As New Image.GetThumbnailImageAbort(AddressOf MycallBack)
    ''' <summary>
    ''' Returns False, which tells GetThumbnailImage never to abort.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Runs the whole invoice flow for one sale and reports problems through CodError and MsgError;
    ''' TipoDeProceso True also shows most of them in a message box. Each stop hides and disposes
    ''' the progress form and leaves the sub early. Order matters: credentials and stamp count,
    ''' store and sale data, file checks, building the invoice, the unsigned XML, the original
    ''' string, the signature, the signed XML, stamping, counting the stamp, the stamped XML, QR,
    ''' moving the files, database saves, then the report.
    ''' </summary>
    Sub GenerarCFDI3_2(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, _
                       ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, _
                       ByVal VersionDeDemostracion As Boolean, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
        ' Reader reused through the save chain; each step closes it before it is reassigned, and
        ' an open reader after the chain means some step did not answer "OK".
        Dim rs As SqlClient.SqlDataReader = Nothing
        ' These objects are passed to ArmarYRegistrarLaFactura32 and then read by GeneraFacturaXML
        ' and the save calls, so every later step depends on the values they hold once that call
        ' returns 0.
        Dim Comprobante As New Comprobante3_2
        Dim Emisor As New Comprobante3_2.Emisor3_2
        Dim EmisorEX As New Comprobante3_2.Emisor3_2.ExpedidoEn3_2
        Dim DF As New Comprobante3_2.Emisor3_2.DomicilioFiscal3_2
        Dim Receptor As New Comprobante3_2.Receptor3_2
        Dim RF As New Comprobante3_2.Emisor3_2.RegimenFiscal3_2
        Dim Domicilio As New Comprobante3_2.Receptor3_2.Domicilio3_2
        Dim Conceptos As New Comprobante3_2.Conceptos3_2.Concepto3_2
        Dim ConceptosIA As New Comprobante3_2.Conceptos3_2.Concepto3_2.InformacionAduanera3_2
        Dim ConceptosCP As New Comprobante3_2.Conceptos3_2.Concepto3_2.CuentaPredial3_2
        Dim ConceptosCC As New Comprobante3_2.Conceptos3_2.Concepto3_2.ComplementoConcepto3_2
        Dim ConceptosPT As New Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2
        Dim ConceptosPTIA As New Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2.InformacionAduanera3_2
        Dim Impuestos As New Comprobante3_2.Impuestos3_2
        Dim ImpRet As New Comprobante3_2.Impuestos3_2.Retenciones3_2.Retencion3_2
        Dim ImpTra As New Comprobante3_2.Impuestos3_2.Traslados3_2.Traslado3_2
        Dim Complemento As New Comprobante3_2.Complemento3_2

        ' Stays 0; it is only forwarded to GeneraFacturaXML, which names its file by
        ' Comprobante.folio instead.
        Dim Folio As Long = 0
        Dim Ret As Integer = 0

        Dim indice As Integer = 0
        Dim indice2 As Integer = 0

        Dim Usuario As String = ""
        Dim Password As String = ""

        ' Package identifiers returned with the credentials and handed back unchanged to
        ' ContabilizarUnTimbreUtilizado after a successful stamp.
        Dim ResTC As Integer = 0
        Dim ResMS As Integer = 0
        Dim TimbresDisponibles As Integer = 0
        Dim TimbresParaNotificar As Integer = 0

        Dim Secuencia As Integer = 0

        Dim FechaInicial As String = ""
        Dim FechaVigencia As String = ""

        Dim FechaDelTimbrado As System.DateTime = Nothing
        ' Captured once, so the expiry and warning comparisons below use the same instant.
        Dim hoy As Date = Now

        Dim NombreDelReporte As String = ""
        Dim NombreDelPDF As String = ""
        ' Receives the QR thumbnail; while it stays Nothing, Image2Bytes stores DBNull in the
        ' complement row.
        Dim pbQR As PictureBox = Nothing

        ' Set here because GrabarPDFyXML reads BaseDeDatos and Servidor instead of taking them as
        ' parameters.
        Servidor = SRV
        BaseDeDatos = BDD

        ' Progress form updated through its flags at each step; every exit path hides and disposes
        ' it.
        Dim iAv As New frmAvance
        iAv.Show()
        iAv.Refresh()
        iAv.TimbresDisponibles = True

        ' Demo mode uses fixed test credentials and skips the package lookup, the validity date
        ' check and the stamp count check, so TimbresDisponibles and TimbresParaNotificar stay 0.
        If VersionDeDemostracion Then
            Usuario = "test"
            Password = "TEST"
        Else
            'Obtenemos el usuario y contraseña del timbrador
            Ret = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(ResTC, ResMS, Usuario, Password, TimbresDisponibles, TimbresParaNotificar, FechaInicial, FechaVigencia)
            If Ret > 0 Then
                iAv.Hide()
                iAv.Dispose()
                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & Ret.ToString.Trim & "]"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                Exit Sub
            End If

            'Validamos si la fecha de vigencia de los timbres ya llego a su limite de uso
            If FechaVigencia.Trim > "" Then
                Dim A As Integer = 0, M As String = "", D As String = ""
                A = IIf(IsNumeric(Mid(FechaVigencia, 1, 4)) = True, Mid(FechaVigencia, 1, 4), 0)
                M = IIf(IsNumeric(Mid(FechaVigencia, 6, 2)) = True, Mid(FechaVigencia, 6, 2), "")
                D = IIf(IsNumeric(Mid(FechaVigencia, 9, 2)) = True, Mid(FechaVigencia, 9, 2), "")
                ' Expiry is one year after the stored date: year A becomes A + 1 with the same
                ' month and day, so a package dated in some year stops working on that date of the
                ' next year.
                FechaDelTimbrado = CDate((A + 1) & "-" & M & "-" & D)
                ' On or after the expiry the run stops; within the last 10 days before it, only a
                ' warning is set and the run goes on.
                If hoy >= FechaDelTimbrado Then
                    iAv.Hide()
                    iAv.Dispose()
                    CodError = "ERR.VIGENCIA"
                    MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    Exit Sub
                ElseIf hoy >= FechaDelTimbrado.AddDays(-10) Then
                    ' A "WARNING" code does not block anything: the stamping check further down
                    ' accepts CodError equal to "WARNING" as success, and later steps may
                    ' overwrite it.
                    CodError = "WARNING" : MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                End If
            End If

            iAv.Disponibles = TimbresDisponibles
            iAv.TDisponibles = True
            iAv.Refresh()
            ' With zero or fewer stamps left the run stops; this message box is shown whatever
            ' TipoDeProceso holds.
            If TimbresDisponibles <= 0 Then
                iAv.Hide()
                iAv.Dispose()
                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES" : MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"
                Exit Sub
            End If
        End If
        iAv.RecopilandoInformacion = True
        'Obtenemos la informacion para hacer la factura 
        dsInformacion = oFacturar.DSDatosParaFacturar(BDD, SRV, Almacen, Caja, Operacion, Consecutivo)
        iAv.RInformacion = True
        iAv.Refresh()
        'Si hay almacen, tomamos la informacion para hacer la factura
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' Only the first store row is used; each path is trimmed, so a trailing separator must
            ' be part of the stored text itself.
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' Key and certificate columns hold binary content; DBNull leaves the field Nothing,
            ' which the file validation rejects.
            If IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")) Then binarioKey = Nothing Else binarioKey = dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")
            If IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")) Then binarioCer = Nothing Else binarioCer = dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            'Si no hay, mostramos un mensaje con el error
            CodError = "ALM002" : MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            iAv.Hide()
            iAv.Dispose()
            Exit Sub
        End If

        'Revisamos si existe alguna venta
        If dsInformacion.Tables("Venta").Rows.Count > 0 Then
            'Si ya se ha facturado la operacion, notificamos cuando se facturo y cuando la operacion 
            If dsInformacion.Tables("Venta").Rows(0).Item("Numero de factura") > 0 Then
                ' A sale whose invoice number is above 0 was already invoiced, so folio, serie and
                ' date are reported and the run ends; this message box appears whatever
                ' TipoDeProceso holds.
                CodError = "ERR:FACTURA.OK" : MsgError = "La venta ya ha sido facturada con el numero FOLIO:[" & dsInformacion.Tables("Venta").Rows(0).Item("Numero de factura") & "]. SERIE:[" & dsInformacion.Tables("Venta").Rows(0).Item("Letra de factura") & "]. FECHA[" & dsInformacion.Tables("Venta").Rows(0).Item("Fecha de factura") & "]. PROCESO CANCELADO"
                MsgBox(CodError & " " & MsgError)
                iAv.Hide()
                iAv.Dispose()
                Exit Sub
            Else
                ' The customer must be numeric and non-zero; a DBNull or text value fails
                ' IsNumeric and ends the run with the same ERR.CLIENTE as a 0 customer.
                If IsNumeric(dsInformacion.Tables("Venta").Rows(0).Item("Cliente")) = True Then
                    If dsInformacion.Tables("Venta").Rows(0).Item("Cliente") = 0 Then
                        CodError = "ERR.CLIENTE" : MsgError = "La venta seleccionada no tiene asignado un cliente. LA VENTA NO PUEDE SER FACTURADA"
                        If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                        iAv.Hide()
                        iAv.Dispose()
                        Exit Sub
                    End If
                Else
                    CodError = "ERR.CLIENTE" : MsgError = "La venta seleccionada no tiene asignado un cliente. LA VENTA NO PUEDE SER FACTURADA"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                'la venta esta lista para facturarse y tiene los datos del receptor
            End If
        Else
            'Si no hay ventas, mostramos un mensaje con el error
            CodError = "ERR.VENTA" : MsgError = "La venta seleccionada no existe. LA VENTA NO PUEDE SER FACTURADA"
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            iAv.Hide()
            iAv.Dispose()
            Exit Sub
        End If
        'Validamos si los archvios para hacer la factura existen
        Ret = ValidaArchivosBaseSAT()
        ' The code number is appended to the error code, so a missing .KEY file name (result 5)
        ' gives "ERR:BASESAT5" with the matching message from the Select below.
        If Ret > 0 Then CodError = "ERR:BASESAT" & Ret
        Select Case Ret
            Case 1 : MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3 : MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4 : MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5 : MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6 : MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select
        ' On a validation failure only the form is closed; no Exit Sub is needed because
        ' everything else is inside the Else branch.
        If Ret > 0 Then
            'Mostramos el mensaje con el error
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            iAv.Hide()
            iAv.Dispose()
        Else
            'Verificamos si las rutas existen, por default el sistema siempre va a crear las rutas faltantes
            Try
                ' Each folder is created when missing, after dropping the last character of the
                ' trimmed value, so a 20-character value ending in a separator checks and creates
                ' its first 19 characters. A creation error is only shown and the run continues.
                If RAU.ToString.Trim > "" Then
                    If Not IO.Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then IO.Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            Catch ex As Exception
                MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
            End Try
            Try
                If RAF_PDF.ToString.Trim > "" Then
                    If Not IO.Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then IO.Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            Catch ex As Exception
                MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
            End Try
            Try
                If RAF_XML.ToString.Trim > "" Then
                    If Not IO.Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then IO.Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            Catch ex As Exception
                MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
            End Try
            Try
                If RAF_LOG.ToString.Trim > "" Then
                    If Not IO.Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then IO.Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            Catch ex As Exception
                MsgBox("Error al crear la carpeta de ruta de archivo logs")
            End Try
            'Armamos y registramos la factura
            If Ret = 0 Then
                iAv.ArmandoFactura = True
                iAv.Refresh()
                ' Builds and registers the invoice data into the objects passed in; only a result
                ' of 0 lets the run go on, and any other value skips every later step with no
                ' message shown here.
                Ret = ArmarYRegistrarLaFactura32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, TipoDeComprobante, dsInformacion, _
                                                 Comprobante, Emisor, EmisorEX, DF, Receptor, RF, Domicilio, Conceptos, _
                                                 ConceptosIA, ConceptosCP, ConceptosCC, ConceptosPT, _
                                                 ConceptosPTIA, Impuestos, ImpRet, ImpTra, Complemento, CodError, MsgError)
                If Ret = 0 Then
                    iAv.AFactura = True
                    iAv.Refresh()
                End If
            End If
            'Si se pudo registrar la factura, generamos el archivo XML de cadena original
            If Ret = 0 Then
                iAv.GenerandoXML = True
                iAv.Refresh()
                ' First XML pass: the signature and certificate are not set yet, and this file is
                ' the input for the original-string transformation.
                GeneraFacturaXML(Comprobante, Emisor, DF, EmisorEX, RF, Receptor, Domicilio, Impuestos, Conceptos, ConceptosIA, ConceptosCP, ConceptosCC, ConceptosPT, ConceptosPTIA, ImpRet, ImpTra, Complemento, Folio)
                ' Amount in words is derived from the total and currency, and it is saved with the
                ' comprobante header later.
                Comprobante.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante.total, Comprobante.Moneda)
                ' Warns when the remaining stamps are at or below the notify threshold, for
                ' example 5 left with a threshold of 10; the run continues.
                If TimbresDisponibles <= TimbresParaNotificar Then MsgBox("Actualmente quedan " & TimbresDisponibles & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                ' Both XSLT files and the just-written factura{folio}.xml must exist in the
                ' utilities folder before the transformation, otherwise the run stops here.
                If IO.File.Exists(RAU & "cadenaoriginal_3_2.xslt") = False Then
                    CodError = "CO32.XSLT" : MsgError = "No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                If IO.File.Exists(RAU & "utilerias.xslt") = False Then
                    CodError = "UTILERIAS.XSLT" : MsgError = "No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                If IO.File.Exists(RAU & "factura" & Comprobante.folio & ".xml") = False Then
                    CodError = "FACTURA.XML" : MsgError = "No existe el archivo de factura XML correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                ' Compiled XSLT transform that turns the unsigned invoice XML into the
                ' original-string text file.
                Dim mTransform As Xml.Xsl.XslCompiledTransform = New Xml.Xsl.XslCompiledTransform()
                'Armamos y registramos el nuevo archivo de cadena original
                Try
                    ' Loads the original-string stylesheet from the utilities folder and writes
                    ' the result to factura{folio}.txt beside the XML; any load or transform error
                    ' stops the run after removing the temporary files.
                    mTransform.Load(RAU & "cadenaoriginal_3_2.xslt")
                    mTransform.Transform(RAU & "factura" & Comprobante.folio & ".xml", RAU & "factura" & Comprobante.folio & ".txt")
                Catch ex As Exception
                    CodError = "ERR:CADORIG.TXT" : MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End Try
                ' A transform can finish without an output file, so existence is checked again
                ' before the text is signed.
                If IO.File.Exists(RAU & "factura" & Comprobante.folio & ".txt") = False Then
                    CodError = "ERR:FACTURA.TXT" : MsgError = "No se genero el archivo de factura .txt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                'Generamos el formato del archivo .key para hacer lectura del mismo
                If IO.File.Exists(RAU.Trim & NombreKey.Trim) Then IO.File.Delete(RAU.Trim & NombreKey.Trim)
                Try
                    ' Writes the stored key bytes verbatim to a fresh file; an existing copy was
                    ' deleted just before, and FileMode.Create would also truncate it.
                    wFile = New IO.FileStream(RAU.Trim & NombreKey.Trim, IO.FileMode.Create)
                    wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length()))
                    wFile.Close()
                    If IO.File.Exists(RAU.Trim & NombreKey.Trim) = False Then
                        CodError = "ERR:PEM" : MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                        If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                        BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                        iAv.Hide()
                        iAv.Dispose()
                        Exit Sub
                    End If
                Catch ex As Exception
                    CodError = "ERR:PEM" : MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End Try
                Dim llave As String = Nothing
                Dim cadorig As String = Nothing
                Dim sello As String = Nothing
                ' Key file and original string are both read back as text via
                ' QuitarSaltosAUnArchivo before signing.
                llave = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
                cadorig = QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.folio & ".txt")
                Dim oG3 As New G3SOpenSSLKey.G3SOpenSSL
                ' DecodePEMKey's result goes to GetSello, whose RSA FromXmlString call parses it,
                ' so it must be the key in the XML form that method accepts.
                Dim oPEM As Object = oG3.DecodePEMKey(llave)
                ' GetSello returns an empty string on failure and has already set ERR:GENSELLO, so
                ' only the display and cleanup happen here.
                sello = GetSello(oPEM, cadorig, CodError, MsgError)
                If sello.Trim = "" Then
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                If IO.File.Exists(RAU & NombreCer.Trim) Then IO.File.Delete(RAU & NombreCer.Trim)
                Try
                    ' Certificate bytes are written to their own file so its text can be read back
                    ' into the comprobante's certificado attribute.
                    wFile = New IO.FileStream(RAU.Trim & NombreCer.Trim, IO.FileMode.Create)
                    wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length() - 1)) 'Quita el ultimo 00 del cer
                    wFile.Close()
                    If IO.File.Exists(RAU.Trim & NombreCer.Trim) = False Then
                        CodError = "ERR:CER.TXT" : MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                        If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                        BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                        iAv.Hide()
                        iAv.Dispose()
                        Exit Sub
                    End If
                Catch ex As Exception
                    CodError = "ERR:CER.TXT" : MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End Try
                'Registramos el sello en el comprobante
                iAv.SellandoFactura = True
                iAv.Refresh()
                ' Second XML pass overwrites factura{folio}.xml with the signature and
                ' certificate; this signed file is what goes to the stamping service.
                Comprobante.sello = sello
                Comprobante.certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)
                GeneraFacturaXML(Comprobante, Emisor, DF, EmisorEX, RF, Receptor, Domicilio, Impuestos, Conceptos, ConceptosIA, ConceptosCP, ConceptosCC, ConceptosPT, ConceptosPTIA, ImpRet, ImpTra, Complemento, Folio)
                iAv.SFactura = True
                iAv.Refresh()
                iAv.TimbrandoFactura = True
                iAv.Refresh()

                ' Demo and production use two separate service proxies with the same call shape;
                ' the sent payload is the signed XML read back from disk.
                If VersionDeDemostracion Then

                    Dim oTimbPr As New TimbradoPruebas40.wsTimbrado
                    Dim RespPr As Xml.XmlNode = Nothing
                    Try
                        RespPr = oTimbPr.obtenerTimbrado(QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.folio & ".xml"), Usuario, Password)
                        ' Any exception from the call or from parsing the response, such as a
                        ' missing attribute, is turned into ERR:TIMBRADO with the exception text.
                        GenerarTimbrado(RespPr, Complemento, CodError, MsgError)
                    Catch ex As Exception
                        CodError = "ERR:TIMBRADO"
                        MsgError = ex.Message
                    End Try
                    iAv.TFactura = True
                    iAv.Refresh()

                Else

                    Dim oTimbFE As New TimbradoFEProduccion.wsTimbrado
                    Dim RespFE As Xml.XmlNode = Nothing

                    Try
                        RespFE = oTimbFE.obtenerTimbrado(QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.folio & ".xml"), Usuario, Password)
                        GenerarTimbrado(RespFE, Complemento, CodError, MsgError)
                    Catch ex As Exception
                        CodError = "ERR:TIMBRADO"
                        MsgError = ex.Message
                    End Try
                    iAv.TFactura = True
                    iAv.Refresh()
                End If
                ' Success means no code was set or only the expiry "WARNING" remains; anything
                ' else, such as ERR:TIMBRADO, removes the temporary files and ends the run.
                If CodError.Trim = "" Or CodError = "WARNING" Then
                    If Not VersionDeDemostracion Then
                        Dim Codigo As String = ""
                        Dim Mensaje As String = ""
                        'Si el proceso de timbrado fue exitoso, contabilizamos el timbre utilizado (IMPORTANTE no debemos molestar al usuario para que nos pase el timbre)
                        If Not oPGTimbres.ContabilizarUnTimbreUtilizado(ResTC, ResMS, Codigo, Mensaje) Then
                            ' In a single-line If, both statements after Then run only when the
                            ' condition holds, so MsgError is not changed without CodError.
                            If Codigo > "" Then CodError = Codigo : MsgError = Mensaje
                        End If

                        'EL TIMBRAR NUNCA NOS DEVULTE UN MENSAJE DE WARNING
                        Dim rs2 As SqlClient.SqlDataReader = Nothing
                        ' Records folio, serie and version "3.2" on the sale; a "NOK" result only
                        ' shows a message and the run continues.
                        rs2 = oMantVentas.RegrabarVentaFacturada(BDD, SRV, Almacen, Caja, Operacion, Comprobante.folio, Comprobante.serie, "3.2")
                        If rs2.HasRows = True Then
                            rs2.Read()
                            If rs2.Item("Resultado") = "NOK" Then
                                MsgBox("No se pudo registrar el numero de factura en la venta")
                            End If
                        End If
                        rs2.Close()
                    End If
                Else
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                ' Third XML pass with Timbrar True overwrites the file again, now adding the stamp
                ' complement filled by GenerarTimbrado.
                GeneraFacturaXML(Comprobante, Emisor, DF, EmisorEX, RF, Receptor, Domicilio, Impuestos, Conceptos, ConceptosIA, ConceptosCP, ConceptosCC, ConceptosPT, ConceptosPTIA, ImpRet, ImpTra, Complemento, Folio, True)
                iAv.GXML = True
                If IO.File.Exists(RAU & "factura" & Comprobante.folio & ".xml") = False Then
                    CodError = "ERR:FACTURA.XML" : MsgError = "No existe el archivo de factura XML sellado correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                'Generamos y grabamos el archivo de codigo de barras bidimensionales
                Dim GenBarras As New clsGeneraLeeCodigoQR
                ' QR image built from emitter RFC, receiver RFC, total and UUID and saved in the
                ' utilities folder; its existence is what decides success.
                GenBarras.GenerarQR(RAU, "CodigoQR" & Comprobante.folio & ".jpg", Emisor.rfc, Receptor.rfc, Comprobante.total, Complemento.UUID, CodError, MsgError)
                If IO.File.Exists(RAU & "CodigoQR" & Comprobante.folio & ".jpg") = False Then
                    CodError = "ERR:CODIGOQR.JPG" : MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                    iAv.Hide()
                    iAv.Dispose()
                    Exit Sub
                End If
                'Genero el PictureBox con la imagen del QRCode
                Dim ImgQR As Image = Image.FromFile(IO.Path.Combine(RAU, "CodigoQR" & Comprobante.folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
                Try
                    pbQR = New PictureBox
                    ' Requested size equals the image's own size, so CargarImagen uses a factor of
                    ' 1 and returns a same-size copy independent of the file.
                    pbQR.Image = CargarImagen(ImgQR, ImgQR.Width, ImgQR.Height)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' Releases the file handle so BorrarArchivosGenerados can delete the QR file
                ' later.
                ImgQR.Dispose()
                'Luego regrabamos en la tabla de Complemento la Cadena Original necesaria para validar el sello
                Complemento.CadenaOriginal = "||"
                Complemento.CadenaOriginal &= Complemento.version & "|"
                Complemento.CadenaOriginal &= Complemento.UUID & "|"
                Complemento.CadenaOriginal &= Complemento.FechaTimbrado & "|"
                Complemento.CadenaOriginal &= Complemento.SelloCFD & "|"
                Complemento.CadenaOriginal &= Complemento.noCertificadoSAT & "||"
                ' Stays True unless moving the XML fails; GrabarPDFyXML is skipped when it is
                ' False because the file is not at its expected target.
                Dim bMovioXML As Boolean = True
                Try
                    ' The final name is the emisor RFC, "_factura_", the first 10 characters of
                    ' fecha with dashes removed, "_", and then serie and folio. A fecha starting
                    ' "yyyy-MM-dd" with serie "A" and folio "15" gives
                    ' RFC_factura_yyyyMMdd_A15.xml. A failed XML move is reported and that file is
                    ' not stored below; a failed log move is ignored.
                    IO.File.Move(RAU & "factura" & Comprobante.folio & ".xml", RAF_XML & Emisor.rfc.Trim & "_factura_" & Replace(Mid(Comprobante.fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.serie.Trim & Comprobante.folio.Trim & ".xml")
                Catch ex As Exception
                    bMovioXML = False
                    CodError = "ERR:MOVER.XML" : MsgError = "No se pudo mover el archivo de factura XML a la ruta de facturas. " & ex.Message
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                End Try
                Try
                    ' Log file name uses the same RFC, date, serie and folio suffix as the XML; a
                    ' missing log file just makes the move fail silently.
                    IO.File.Move(RAU & "logShellErr_CO" & Comprobante.folio & ".txt", RAF_LOG & "logShellErr_CO" & Emisor.rfc.Trim & "_factura_" & Replace(Mid(Comprobante.fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.serie.Trim & Comprobante.folio.Trim & ".txt")
                Catch ex As Exception

                End Try

                'Borramos los archivos utilizados durante el proceso 
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.folio)
                iAv.GrabandoInformacion = True
                ' Each save below only runs when the previous one returns a row with Resultado
                ' "OK". The first empty or non-OK result skips every later save and sets CodError,
                ' yet the run still goes on to store the XML and print. The reader is closed before rs is
                ' reused.
                rs = oMantCFDI32.GrabarDatosComprobante32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, "S")
                If rs.HasRows = True Then
                    rs.Read()
                    If rs.Item("Resultado") = "OK" Then
                        rs.Close()
                        ' Header save carries every comprobante field, including signature,
                        ' certificate and amount in words, so these values must be final before
                        ' this point.
                        rs = oMantCFDI32.RegrabarDatosComprobante32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Comprobante.version, Comprobante.serie, Comprobante.folio, Comprobante.fecha, Comprobante.sello, Comprobante.formaDePago, Comprobante.noCertificado, Comprobante.certificado, Comprobante.condicionesDePago, Comprobante.subTotal, Comprobante.descuento, Comprobante.motivoDescuento, Comprobante.TipoCambio, Comprobante.Moneda, Comprobante.total, Comprobante.ImporteEnLEtra, Comprobante.tipoDeComprobante, Comprobante.metodoDePago, Comprobante.LugarExpedicion, Comprobante.NumCtaPago, Comprobante.FolioFiscalOrig, Comprobante.SerieFolioFiscalOrig, Comprobante.FechaFolioFiscalOrig, Comprobante.MontoFolioFiscalOrig, Comprobante.Observaciones)
                        If rs.HasRows = True Then
                            rs.Read()
                            If rs.Item("Resultado") = "OK" Then
                                rs.Close()
                                rs = oMantCFDI32.RegrabarDatosEmisor32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Emisor.numero, Emisor.rfc, Emisor.nombre, DF.calle, DF.noExterior, DF.noInterior, DF.colonia, DF.localidad, DF.referencia, DF.municipio, DF.estado, DF.pais, DF.codigoPostal, DF.telefono)
                                If rs.HasRows = True Then
                                    rs.Read()
                                    If rs.Item("Resultado") = "OK" Then
                                        rs.Close()
                                        rs = oMantCFDI32.RegrabarDatosEmisorEX32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, EmisorEX.numero, EmisorEX.Calle, EmisorEX.noExterior, EmisorEX.noInterior, EmisorEX.colonia, EmisorEX.localidad, EmisorEX.referencia, EmisorEX.municipio, EmisorEX.estado, EmisorEX.pais, EmisorEX.codigoPostal)
                                        If rs.HasRows = True Then
                                            rs.Read()
                                            If rs.Item("Resultado") = "OK" Then
                                                rs.Close()
                                                rs = oMantCFDI32.RegrabarDatosEmisorRF32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, RF.Regimen)
                                                If rs.HasRows = True Then
                                                    rs.Read()
                                                    If rs.Item("Resultado") = "OK" Then
                                                        rs.Close()
                                                        rs = oMantCFDI32.RegrabarDatosReceptor32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Receptor.numero, Receptor.rfc, Receptor.nombre, Domicilio.calle, Domicilio.noExterior, Domicilio.noInterior, Domicilio.colonia, Domicilio.localidad, Domicilio.referencia, Domicilio.municipio, Domicilio.estado, Domicilio.pais, Domicilio.codigoPostal, Domicilio.telefono)
                                                        If rs.HasRows = True Then
                                                            rs.Read()
                                                            If rs.Item("Resultado") = "OK" Then
                                                                rs.Close()
                                                                rs = oMantCFDI32.RegrabarDatosTotalImpuestos32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Impuestos.totalImpuestosRetenidos, Impuestos.totalImpuestosTrasladados)
                                                                If rs.HasRows = True Then
                                                                    rs.Read()
                                                                    If rs.Item("Resultado") = "OK" Then
                                                                        rs.Close()
                                                                        ' Image2Bytes turns the QR thumbnail into BMP bytes,
                                                                        ' or DBNull when there is no image or the conversion
                                                                        ' fails.
                                                                        rs = oMantCFDI32.RegrabarDatosComplemento32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Complemento.version, Complemento.UUID, Complemento.FechaTimbrado, Complemento.SelloCFD, Complemento.noCertificadoSAT, Complemento.SelloSAT, Image2Bytes(pbQR), Complemento.CadenaOriginal)
                                                                        If rs.HasRows = True Then
                                                                            rs.Read()
                                                                            If rs.Item("Resultado") = "OK" Then
                                                                                rs.Close()
                                                                                ' One save per concept; the CuentaPredial number is
                                                                                ' taken by position when that array exists and
                                                                                ' reaches this index, otherwise an empty string.
                                                                                For indice = 0 To UBound(Conceptos.cantidad)
                                                                                    rs = oMantCFDI32.GrabarDatosConceptos32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Conceptos.Secuencia(indice), Conceptos.cantidad(indice), Conceptos.unidad(indice), Conceptos.noIdentificacion(indice), Conceptos.descripcion(indice), Conceptos.valorUnitario(indice), Conceptos.importe(indice), If(Not IsNothing(ConceptosCP.Numero) AndAlso indice <= UBound(ConceptosCP.Numero), ConceptosCP.Numero(indice), ""))
                                                                                    If rs.HasRows = True Then
                                                                                        rs.Read()
                                                                                        If rs.Item("Resultado") = "OK" Then
                                                                                            ' Tax rows are linked to the concept by its
                                                                                            ' Secuencia; each retention or transfer whose
                                                                                            ' Secuencia matches is saved, and those readers are
                                                                                            ' closed without checking Resultado.
                                                                                            Secuencia = Conceptos.Secuencia(indice)
                                                                                            rs.Close()
                                                                                            Dim ValTot As Integer = 0
                                                                                            If Not IsNothing(ImpRet.importe) Then
                                                                                                ValTot = UBound(ImpRet.importe)
                                                                                                For indice2 = 0 To ValTot
                                                                                                    If ImpRet.Secuencia(indice2) = Conceptos.Secuencia(indice) Then
                                                                                                        rs = oMantCFDI32.GrabarDatosImpuestosRT32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, 0, "R", ImpRet.impuesto(indice2), 0, ImpRet.importe(indice2))
                                                                                                        rs.Close()
                                                                                                    End If
                                                                                                Next
                                                                                            End If
                                                                                            If Not IsNothing(ImpTra.importe) Then
                                                                                                ValTot = UBound(ImpTra.importe)
                                                                                                For indice2 = 0 To ValTot
                                                                                                    If ImpTra.Secuencia(indice2) = Conceptos.Secuencia(indice) Then
                                                                                                        rs = oMantCFDI32.GrabarDatosImpuestosRT32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, 0, "T", ImpTra.impuesto(indice2), ImpTra.tasa(indice2), ImpTra.importe(indice2))
                                                                                                        rs.Close()
                                                                                                    End If
                                                                                                Next
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                    ' An open reader here means this concept's save
                                                                                    ' returned no row or no "OK", so the error is
                                                                                    ' flagged and the loop still goes on to the next
                                                                                    ' concept.
                                                                                    If Not rs.IsClosed Then
                                                                                        rs.Close()
                                                                                        CodError = "ERR:GRABAR.CFDI" : MsgError = "No se pudo registrar completamente la informacion de la factura en la base de datos. Notifique a su administrador de sistemas."
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' After the chain an open reader means some step stopped it; a chain that ran
                ' fully has already closed its last reader.
                If Not rs.IsClosed Then
                    rs.Close()
                    CodError = "ERR:GRABAR.CFDI" : MsgError = "No se pudo registrar completamente la informacion de la factura en la base de datos. Notifique a su administrador de sistemas."
                End If
                ' Nested single-line If: the message is only shown when the save flagged
                ' ERR:GRABAR.CFDI and TipoDeProceso is True.
                If CodError = "ERR:GRABAR.CFDI" Then If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                'Grabamos el PDF y el XML
                iAv.GInformacion = True
                iAv.Refresh()

                ' Arch2 is the stored file name and Arch1 the full path, built with the same rule
                ' as the move target so they point at the moved file.
                Dim Arch2 As String = Emisor.rfc.Trim & "_factura_" & Replace(Mid(Comprobante.fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.serie.Trim & Comprobante.folio.Trim & ".xml"
                Dim Arch1 As String = RAF_XML & Emisor.rfc.Trim & "_factura_" & Replace(Mid(Comprobante.fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.serie.Trim & Comprobante.folio.Trim & ".xml"
                ' Only the XML is stored; the PDF and cancellation names and paths are empty, so
                ' GrabarPDFyXML skips reading them.
                If bMovioXML Then GrabarPDFyXML(Almacen, Caja, Operacion, Consecutivo, "", "", Arch2, Arch1, "", "")
                iAv.GenerandoImpresion = True
                ' The report runs even when a database save set ERR:GRABAR.CFDI.
                oRptFact32.GenerarReporteDeFactura(SRV, BDD, Almacen, Caja, Operacion, Consecutivo, "")
            End If
            ' Reached after a successful run or when the invoice build returned non-zero; both
            ' paths close the progress form here.
            iAv.Hide()
            iAv.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Signs the original string with the RSA key given in XML form, hashing with SHA-1 (PKCS#1
    ''' v1.5 signature), and returns the Base64 text. Any failure, such as an unparsable key,
    ''' returns an empty string and sets ERR:GENSELLO.
    ''' </summary>
    Private Function GetSello(ByVal XMLKey As String, ByVal CadenaOriginal As String, ByRef CodError As String, ByRef MsgError As String) As String
        Dim RSAKey As New RSACryptoServiceProvider
        ' UTF8Encoding(True) only affects the preamble; GetBytes does not add a byte order mark,
        ' so exactly the string's UTF-8 bytes are signed.
        Dim textConverter As New UTF8Encoding(True)
        Dim dataToEncrypt As Byte()
        Dim encryptedData As Byte()
        Dim sha1 As New SHA1CryptoServiceProvider
        Dim sello As String

        Try
            RSAKey.FromXmlString(XMLKey)
            dataToEncrypt = textConverter.GetBytes(CadenaOriginal)
            encryptedData = RSAKey.SignData(dataToEncrypt, sha1)
            sello = Convert.ToBase64String(encryptedData)
            Return sello
        Catch ex As Exception
            CodError = "ERR:GENSELLO" : MsgError = "Fallo en el proceso de generacion del sello"
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns an Object: the picture's image as BMP bytes, or DBNull.Value when the PictureBox is
    ''' Nothing or the conversion throws, so the result can go straight into a database parameter.
    ''' </summary>
    Private Function Image2Bytes(ByVal PB As PictureBox)
        Dim B As New IO.MemoryStream
        Dim bmp As Bitmap = Nothing
        If IsNothing(PB) = False Then
            Try
                ' Copying into a new Bitmap before saving lets the BMP be written to the memory
                ' stream regardless of the source image's format.
                bmp = New Bitmap(PB.Image)
                bmp.Save(B, System.Drawing.Imaging.ImageFormat.Bmp)
                Image2Bytes = B.ToArray()
                bmp.Dispose()
                B.Close()
            Catch ex As Exception
                Image2Bytes = DBNull.Value
            End Try
        Else
            Image2Bytes = DBNull.Value
        End If
    End Function
    ''' <summary>
    ''' Scales the image to fit Ancho by Alto while keeping its proportions, using the smaller of
    ''' the two ratios. Fitting 400x300 into 200x200 gives ratios 0.5 and 0.667, so the factor is
    ''' 0.5 and the result is 200x150. Only out-of-memory errors return Nothing; other exceptions
    ''' reach the caller.
    ''' </summary>
    Private Function CargarImagen(ByVal Imagen As Image, ByVal Ancho As Integer, ByVal Alto As Integer) As Image
        Try
            Dim XFactor As Double = CDbl(Ancho) / CDbl(Imagen.Width)
            Dim YFactor As Double = CDbl(Alto) / CDbl(Imagen.Height)
            Dim Factor As Double = 0
            If YFactor >= XFactor Then
                Factor = XFactor
            Else
                Factor = YFactor
            End If
            ' An image smaller in both dimensions is never enlarged; equal sizes still use the
            ' computed factor, which is 1 in that case.
            If ((Imagen.Width) < (Ancho) And (Imagen.Height) < (Alto)) Then
                Factor = 1
            End If
            Return (Imagen.GetThumbnailImage(CType((Imagen.Width * Factor), Integer), _
                                          CType((Imagen.Height * Factor), Integer), _
                                          CallBack, System.IntPtr.Zero))
        Catch ex As System.OutOfMemoryException
            System.Diagnostics.Debug.Print(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads up to three files (PDF, XML, cancellation XML) into byte arrays and saves them with
    ''' their names in one call; an empty path skips that file and leaves its array Nothing. Uses
    ''' the class-level BaseDeDatos and Servidor set by GenerarCFDI3_2.
    ''' </summary>
    Private Sub GrabarPDFyXML(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                              ByVal NombrePDF As String, ByVal FacturaPDF As String, ByVal NombreXML As String, _
                              ByVal FacturaXML As String, ByVal NombreXMLC As String, ByVal XMLCancelacion As String)
        Dim RTN As Boolean = False
        Dim ArchPDF As Byte() = Nothing
        Dim ArchXML As Byte() = Nothing
        Dim ArchXMLC As Byte() = Nothing
        Dim fReadPDF As IO.FileStream
        Dim RegF As New evdeRia.clsMantCFDI32
        'Si existe el PDF, leemos el archivo 
        If FacturaPDF.Trim > "" Then
            fReadPDF = Nothing
            fReadPDF = New IO.FileStream(FacturaPDF.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ReDim ArchPDF(fReadPDF.Length)
            fReadPDF.Read(ArchPDF, 0, ArchPDF.Length)
            fReadPDF.Close()
        End If
        'Si existe el XML, leemos el archivo 
        If FacturaXML.Trim > "" Then
            fReadPDF = Nothing
            fReadPDF = New IO.FileStream(FacturaXML.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ReDim ArchXML(fReadPDF.Length)
            fReadPDF.Read(ArchXML, 0, ArchXML.Length)
            fReadPDF.Close()
        End If
        'Si existe el XMLC, leemos el archivo 
        If XMLCancelacion.Trim > "" Then
            fReadPDF = Nothing
            fReadPDF = New IO.FileStream(XMLCancelacion.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ReDim ArchXMLC(fReadPDF.Length)
            fReadPDF.Read(ArchXMLC, 0, ArchXMLC.Length)
            fReadPDF.Close()
        End If
        'Grabamos el PDF y XML en la base
        RTN = RegF.GrabarPDFyXML32(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo, NombrePDF, ArchPDF, NombreXML, ArchXML, NombreXMLC, ArchXMLC)
    End Sub
    ''' <summary>
    ''' Returns the first missing setting as a code, checked in this order: utilities folder 1, XML
    ''' folder 2, log folder 7, key bytes 3, certificate bytes 4, key name 5, certificate name 6; 0
    ''' means all are present. Ret is never changed, so each Ret = 0 test always passes.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        Dim Ret As Integer = 0
        'Si no esta establecida la ruta de las utilerias
        If Len(RAU.Trim) = 0 Then Return 1
        'Si no esta establecida la ruta donde quedaran registradas las facturas
        If Ret = 0 Then If Len(RAF_XML.Trim) = 0 Then Return 2
        If Ret = 0 Then If Len(RAF_LOG.Trim) = 0 Then Return 7
        'Si no esta registrado el archivo key
        If Ret = 0 Then If IsNothing(binarioKey) Then Return 3
        'Si no esta registrado el archivo cer
        If Ret = 0 Then If IsNothing(binarioCer) Then Return 4
        'Si no esta registrado el nombre del archivo del key
        If Ret = 0 Then If Len(NombreKey.Trim) = 0 Then Return 5
        'Si no esta registrado el nombre del archivo del cer
        If Ret = 0 Then If Len(NombreCer.Trim) = 0 Then Return 6
        Return Ret
    End Function
    ''' <summary>
    ''' Deletes each temporary file in its own Try so one failure does not stop the others. The
    ''' invoice XML is not in this list, so on the success path it has already been moved, and on a
    ''' failure path it stays in the utilities folder.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String, ByVal NombreCer As String, ByVal Folio As Integer)
        'Borramos los archivos temporales generados para hacer la factura
        Try : IO.File.Delete(RAU & NombreKey.Trim) : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & NombreCer.Trim) : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & "factura" & Folio & ".txt") : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & "sello" & Folio & ".txt") : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & "CodigoQR" & Folio & ".jpg") : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & "CadenaOriginal" & Folio & ".bat") : Catch ex As Exception : End Try
        Try : IO.File.Delete(RAU & "GenSello" & Folio & ".bat") : Catch ex As Exception : End Try
    End Sub
    ''' <summary>
    ''' Writes the invoice XML to factura{folio}.xml in the utilities folder, replacing any earlier
    ''' pass. Optional attributes are written only when their text is non-empty or, for the
    ''' discount, when the amount is above 0. Timbrar True adds the Complemento with the stamp data,
    ''' which is only valid after GenerarTimbrado has filled it.
    ''' </summary>
    Private Sub GeneraFacturaXML(ByRef Comprobante As Comprobante3_2, ByVal Emisor As Comprobante3_2.Emisor3_2, ByVal DF As Comprobante3_2.Emisor3_2.DomicilioFiscal3_2, ByVal Expedido As Comprobante3_2.Emisor3_2.ExpedidoEn3_2, ByVal RF As Comprobante3_2.Emisor3_2.RegimenFiscal3_2, ByVal Receptor As Comprobante3_2.Receptor3_2, ByVal D As Comprobante3_2.Receptor3_2.Domicilio3_2, ByVal Impuestos As Comprobante3_2.Impuestos3_2, ByVal Con As Comprobante3_2.Conceptos3_2.Concepto3_2, ByVal ConIA As Comprobante3_2.Conceptos3_2.Concepto3_2.InformacionAduanera3_2, ByVal ConCP As Comprobante3_2.Conceptos3_2.Concepto3_2.CuentaPredial3_2, ByRef ConCC As Comprobante3_2.Conceptos3_2.Concepto3_2.ComplementoConcepto3_2, ByRef ConPT As Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2, ByRef PTIA As Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2.InformacionAduanera3_2, ByVal ImpRet As Comprobante3_2.Impuestos3_2.Retenciones3_2.Retencion3_2, ByVal ImpTra As Comprobante3_2.Impuestos3_2.Traslados3_2.Traslado3_2, ByVal Complemento As Comprobante3_2.Complemento3_2, ByVal Folio As Long, Optional ByVal Timbrar As Boolean = False)
        Dim w As New Xml.XmlTextWriter(RAU & "factura" & Comprobante.folio & ".xml", System.Text.Encoding.UTF8)
        Dim indice As Integer = 0
        Dim indice2 As Integer = 0
        ' No indentation or line breaks, so the file read back for stamping is exactly what was
        ' written.
        w.Formatting = Xml.Formatting.None
        'Iniciar la creacion del documento
        w.WriteStartDocument(False)
        'Generar el elemento raiz
        w.WriteStartElement("cfdi:Comprobante")

        'Escribir los atributos del elemento raiz
        w.WriteAttributeString("version", Comprobante.version.Trim)
        ' A String compared with > "" is True for any non-empty value, and Nothing compares as
        ' empty in these VB comparisons, so absent values are skipped.
        If Comprobante.serie > "" Then w.WriteAttributeString("serie", Comprobante.serie.Trim)
        If Comprobante.folio > "" Then w.WriteAttributeString("folio", Comprobante.folio.Trim)
        w.WriteAttributeString("fecha", Comprobante.fecha.Trim)
        w.WriteAttributeString("sello", Comprobante.sello.Trim)
        w.WriteAttributeString("formaDePago", Comprobante.formaDePago.Trim)
        w.WriteAttributeString("noCertificado", Comprobante.noCertificado.Trim)
        w.WriteAttributeString("certificado", Comprobante.certificado.Trim)
        If Comprobante.condicionesDePago > "" Then w.WriteAttributeString("condicionesDePago", Comprobante.condicionesDePago)
        w.WriteAttributeString("subTotal", Comprobante.subTotal)
        If Comprobante.descuento > 0 Then w.WriteAttributeString("descuento", Comprobante.descuento)
        ' Discount reason is only written when there is also a discount above 0.
        If Comprobante.motivoDescuento > "" Then If Comprobante.descuento > 0 Then w.WriteAttributeString("motivoDeDescuento", Comprobante.motivoDescuento)
        If Comprobante.TipoCambio > "" Then w.WriteAttributeString("TipoCambio", Comprobante.TipoCambio)
        If Comprobante.Moneda > "" Then w.WriteAttributeString("Moneda", Comprobante.Moneda)
        w.WriteAttributeString("total", Comprobante.total)
        w.WriteAttributeString("tipoDeComprobante", Comprobante.tipoDeComprobante)
        w.WriteAttributeString("metodoDePago", Comprobante.metodoDePago)
        w.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)
        If Comprobante.NumCtaPago > "" Then w.WriteAttributeString("NumCtaPago", Comprobante.NumCtaPago)
        ' The four original-folio attributes are written together, decided only by FolioFiscalOrig
        ' being non-empty.
        If Comprobante.FolioFiscalOrig > "" Then
            w.WriteAttributeString("FolioFiscalOrig", Comprobante.FolioFiscalOrig)
            w.WriteAttributeString("SerieFolioFiscalOrig", Comprobante.SerieFolioFiscalOrig)
            w.WriteAttributeString("FechaFolioFiscalOrig", Comprobante.FechaFolioFiscalOrig)
            w.WriteAttributeString("MontoFolioFiscalOrig", Comprobante.MontoFolioFiscalOrig)
        End If
        ' Namespace declarations are written as plain attributes on the root, matching the cfdi
        ' prefix already placed in the element names.
        w.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        w.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/3")
        w.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd")
        'Generar el elemento hijo Emisor
        w.WriteStartElement("cfdi:Emisor")
        w.WriteAttributeString("rfc", Emisor.rfc)
        w.WriteAttributeString("nombre", Emisor.nombre)
        'Generar el elemento hijo DomicilioFiscal
        w.WriteStartElement("cfdi:DomicilioFiscal")
        If DF.calle > "" Then w.WriteAttributeString("calle", DF.calle)
        If DF.noExterior > "" Then w.WriteAttributeString("noExterior", DF.noExterior)
        If DF.noInterior > "" Then w.WriteAttributeString("noInterior", DF.noInterior)
        If DF.colonia > "" Then w.WriteAttributeString("colonia", DF.colonia)
        If DF.localidad > "" Then w.WriteAttributeString("localidad", DF.localidad)
        If DF.referencia > "" Then w.WriteAttributeString("referencia", DF.referencia)
        If DF.municipio > "" Then w.WriteAttributeString("municipio", DF.municipio)
        If DF.estado > "" Then w.WriteAttributeString("estado", DF.estado)
        ' Country is always written for the fiscal address, even when empty, unlike the other
        ' address parts.
        w.WriteAttributeString("pais", DF.pais)
        If DF.codigoPostal > "" Then w.WriteAttributeString("codigoPostal", DF.codigoPostal)
        'Cerrar el hijo DomicilioFiscal
        w.WriteEndElement()
        'Generar el elemento hijo ExpedidoEn
        If Expedido.pais > "" Then
            ' ExpedidoEn is emitted only when its country is set; its street is read from the
            ' Calle member.
            w.WriteStartElement("cfdi:ExpedidoEn")
            If Expedido.Calle > "" Then w.WriteAttributeString("calle", Expedido.Calle)
            If Expedido.noExterior > "" Then w.WriteAttributeString("noExterior", Expedido.noExterior)
            If Expedido.noInterior > "" Then w.WriteAttributeString("noInterior", Expedido.noInterior)
            If Expedido.colonia > "" Then w.WriteAttributeString("colonia", Expedido.colonia)
            If Expedido.localidad > "" Then w.WriteAttributeString("localidad", Expedido.localidad)
            If Expedido.referencia > "" Then w.WriteAttributeString("referencia", Expedido.referencia)
            If Expedido.municipio > "" Then w.WriteAttributeString("municipio", Expedido.municipio)
            If Expedido.estado > "" Then w.WriteAttributeString("estado", Expedido.estado)
            w.WriteAttributeString("pais", Expedido.pais)
            If Expedido.codigoPostal > "" Then w.WriteAttributeString("codigoPostal", Expedido.codigoPostal)
            'Cerrar el hijo ExpedidoEn
            w.WriteEndElement()
        End If
        'Generar el elemento hijo RegimenFiscal
        For indice = 0 To UBound(RF.Regimen)
            ' One RegimenFiscal element per entry in the Regimen array.
            w.WriteStartElement("cfdi:RegimenFiscal")
            w.WriteAttributeString("Regimen", RF.Regimen(indice))
            'Cerrar el hijo RegimenFiscal 
            w.WriteEndElement()
        Next
        'Cerrar el hijo Emisor 
        w.WriteEndElement()
        'Generar el elemento hijo Receptor 
        w.WriteStartElement("cfdi:Receptor")
        w.WriteAttributeString("rfc", Receptor.rfc)
        w.WriteAttributeString("nombre", Receptor.nombre)
        'Generar el elemento hijo Domicilio 
        w.WriteStartElement("cfdi:Domicilio")
        ' Receiver street and country are always written; the other receiver address parts are
        ' optional.
        w.WriteAttributeString("calle", D.calle)
        If D.noExterior > "" Then w.WriteAttributeString("noExterior", D.noExterior)
        If D.noInterior > "" Then w.WriteAttributeString("noInterior", D.noInterior)
        If D.colonia > "" Then w.WriteAttributeString("colonia", D.colonia)
        If D.localidad > "" Then w.WriteAttributeString("localidad", D.localidad)
        If D.referencia > "" Then w.WriteAttributeString("referencia", D.referencia)
        If D.municipio > "" Then w.WriteAttributeString("municipio", D.municipio)
        If D.estado > "" Then w.WriteAttributeString("estado", D.estado)
        w.WriteAttributeString("pais", D.pais)
        If D.codigoPostal > "" Then w.WriteAttributeString("codigoPostal", D.codigoPostal)
        'Cerrar el hijo Domicilio 
        w.WriteEndElement()
        'Cerrar el hijo Receptor 
        w.WriteEndElement()
        'Generar el elemento hijo Conceptos 
        w.WriteStartElement("cfdi:Conceptos")
        ' Concept arrays are parallel by index; each concept's customs, property-account and part
        ' children are found by matching its Secuencia in their own arrays.
        For indice = 0 To UBound(Con.cantidad)
            'Generar el elemento hijo Concepto
            w.WriteStartElement("cfdi:Concepto")
            w.WriteAttributeString("cantidad", Con.cantidad(indice))
            If Con.unidad(indice) > "" Then w.WriteAttributeString("unidad", Con.unidad(indice).Trim)
            If Con.noIdentificacion(indice) > "" Then w.WriteAttributeString("noIdentificacion", Con.noIdentificacion(indice).Trim)
            w.WriteAttributeString("descripcion", Con.descripcion(indice).Trim)
            w.WriteAttributeString("valorUnitario", Con.valorUnitario(indice))
            w.WriteAttributeString("importe", Con.importe(indice))
            'Generar el elemento hijo Informacion aduanera
            If Not IsNothing(ConIA.Secuencia) Then
                ' Every customs entry whose Secuencia matches the current concept becomes a child
                ' of that concept.
                For indice2 = 0 To UBound(ConIA.Secuencia)
                    If Con.Secuencia(indice) = ConIA.Secuencia(indice2) Then
                        w.WriteStartElement("cfdi:InformacionAduanera")
                        w.WriteAttributeString("numero", ConIA.numero(indice2))
                        w.WriteAttributeString("fecha", ConIA.fecha(indice2))
                        w.WriteAttributeString("aduana", ConIA.aduana(indice2))
                        'Cerrar el hijo Informacion aduanera
                        w.WriteEndElement()
                    End If
                Next
            End If
            'Generar el elemento hijo CuentaPredial
            If Not IsNothing(ConCP.Secuencia) Then
                For indice2 = 0 To UBound(ConCP.Secuencia)
                    If Con.Secuencia(indice) = ConCP.Secuencia(indice2) Then
                        w.WriteStartElement("cfdi:CuentaPredial")
                        w.WriteAttributeString("numero", ConCP.Numero(indice2))
                        'Cerrar el hijo CuentaPredial
                        w.WriteEndElement()
                    End If
                Next
            End If

            If Not IsNothing(ConPT.Secuencia) Then
                ' Each matching part becomes a Parte child, and its own customs entries must match
                ' both the concept Secuencia and the part's Secuencia2.
                For indice2 = 0 To UBound(ConPT.Secuencia)
                    If Con.Secuencia(indice) = ConPT.Secuencia(indice2) Then
                        'Generar el elemento hijo Parte
                        w.WriteStartElement("cfdi:Parte")
                        w.WriteAttributeString("cantidad", ConPT.cantidad(indice2))
                        w.WriteAttributeString("unidad", ConPT.unidad(indice2))
                        w.WriteAttributeString("noIdentificacion", ConPT.noIdentificacion(indice2))
                        w.WriteAttributeString("descripcion", ConPT.descripcion(indice2))
                        w.WriteAttributeString("valorUnitario", ConPT.valorUnitario(indice2))
                        w.WriteAttributeString("importe", ConPT.importe(indice2))

                        If Not IsNothing(PTIA.Secuencia2) Then
                            ' Loop bound comes from PTIA.Secuencia2 while PTIA.Secuencia and the
                            ' detail arrays use the same index, so these arrays share one length.
                            For indice3 As Integer = 0 To UBound(PTIA.Secuencia2)
                                If ConPT.Secuencia(indice2) = PTIA.Secuencia(indice3) Then
                                    If ConPT.Secuencia2(indice2) = PTIA.Secuencia2(indice3) Then
                                        'Generar el elemento hijo InformacionAduanera
                                        w.WriteStartElement("cfdi:InformacionAduanera")
                                        w.WriteAttributeString("numero", PTIA.numero(indice3))
                                        w.WriteAttributeString("fecha", PTIA.fecha(indice3))
                                        w.WriteAttributeString("aduana", PTIA.aduana(indice3))
                                        'Cerrar el hijo InformacionAduanera
                                        w.WriteEndElement()
                                    End If
                                End If
                            Next
                        End If
                        'Cerrar el hijo Parte
                        w.WriteEndElement()
                    End If
                Next
            End If
            'Cerrar el hijo Concepto
            w.WriteEndElement()
        Next
        'Cerrar el hijo Conceptos 
        w.WriteEndElement()
        'Generar elemento hijo Impuestos
        w.WriteStartElement("cfdi:Impuestos")
        ' Both totals are always written; the Retenciones and Traslados groups appear only when
        ' their total is above 0.
        w.WriteAttributeString("totalImpuestosRetenidos", Impuestos.totalImpuestosRetenidos)
        w.WriteAttributeString("totalImpuestosTrasladados", Impuestos.totalImpuestosTrasladados)
        'Generar el elemento hijo Retenciones
        If Impuestos.totalImpuestosRetenidos > 0 Then
            w.WriteStartElement("cfdi:Retenciones")
            If Not IsNothing(ImpRet.importe) Then
                ' Every retention row is written, not grouped per concept; the database save
                ' instead links rows to concepts by Secuencia.
                For indice = 0 To UBound(ImpRet.importe)
                    'Generar el elemento hijo Retencion
                    w.WriteStartElement("cfdi:Retencion")
                    w.WriteAttributeString("importe", ImpRet.importe(indice))
                    w.WriteAttributeString("impuesto", ImpRet.impuesto(indice))
                    'Cerrar el hijo Retencion
                    w.WriteEndElement()
                Next
            End If
            'Cerrar el hijo Retenciones
            w.WriteEndElement()
        End If
        'Generar el elemento hijo Traslados
        If Impuestos.totalImpuestosTrasladados > 0 Then
            w.WriteStartElement("cfdi:Traslados")
            If Not IsNothing(ImpTra.importe) Then
                For indice = 0 To UBound(ImpTra.importe)
                    'Generar el elemento hijo Traslado
                    w.WriteStartElement("cfdi:Traslado")
                    w.WriteAttributeString("importe", ImpTra.importe(indice))
                    w.WriteAttributeString("impuesto", ImpTra.impuesto(indice))
                    w.WriteAttributeString("tasa", ImpTra.tasa(indice))
                    'Cerrar el hijo Traslado
                    w.WriteEndElement()
                Next
            End If
            'Cerrar el hijo Traslados
            w.WriteEndElement()
        End If
        'Cerrar el hijo Impuestos 
        w.WriteEndElement()
        ' Only the final pass adds the stamp; the earlier passes leave it out so the signed
        ' content does not include it.
        If Timbrar Then
            'Generar el elemento hijo Complemento
            w.WriteStartElement("cfdi:Complemento")
            'Generar el elemento hijo TimbreFiscalDigital
            w.WriteStartElement("tfd:TimbreFiscalDigital")
            ' The stamp element declares its own namespaces, since the root only declares the cfdi
            ' and xsi ones.
            w.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            w.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/TimbreFiscalDigital/TimbreFiscalDigital.xsd")
            w.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            w.WriteAttributeString("version", Complemento.version)
            w.WriteAttributeString("UUID", Complemento.UUID)
            w.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            w.WriteAttributeString("selloCFD", Complemento.SelloCFD)
            w.WriteAttributeString("noCertificadoSAT", Complemento.noCertificadoSAT)
            w.WriteAttributeString("selloSAT", Complemento.SelloSAT)
            'Cerrar el hijo TimbreFiscalDigital
            w.WriteEndElement()
            'Cerrar el hijo Complemento
            w.WriteEndElement()
        End If
        'Cerrar el hijo Comprobante
        w.WriteEndElement()
        'Escribir el XML en el disco
        w.Flush()
        'Cerrar el escritor
        w.Close()
    End Sub
    ''' <summary>
    ''' Reads the stamping response: when its esValido attribute parses as True, the first child's
    ''' attributes fill the complement; otherwise every Error node's codigo and mensaje are joined
    ''' into one message, always shown, and ERR:TIMBRADO is set. An esValido value that
    ''' Boolean.Parse rejects, or a missing attribute, throws to the caller.
    ''' </summary>
    Private Sub GenerarTimbrado(ByRef Respuesta As Xml.XmlNode, ByRef Complemento As Comprobante3_2.Complemento3_2, ByRef CodError As String, ByRef MsgError As String)
        Dim sb As Text.StringBuilder
        If Boolean.Parse(Respuesta.Attributes.GetNamedItem("esValido").Value) Then
            Complemento.version = Respuesta.FirstChild.Attributes.GetNamedItem("version").Value
            Complemento.UUID = Respuesta.FirstChild.Attributes.GetNamedItem("UUID").Value
            Complemento.FechaTimbrado = Respuesta.FirstChild.Attributes.GetNamedItem("FechaTimbrado").Value
            Complemento.SelloCFD = Respuesta.FirstChild.Attributes.GetNamedItem("selloCFD").Value
            Complemento.noCertificadoSAT = Respuesta.FirstChild.Attributes.GetNamedItem("noCertificadoSAT").Value
            Complemento.SelloSAT = Respuesta.FirstChild.Attributes.GetNamedItem("selloSAT").Value
        Else
            sb = New Text.StringBuilder
            sb.Append(vbCrLf)
            ' XPath "//Error" finds Error elements at any depth of the response document, one line
            ' per error.
            For Each nodo As Xml.XmlNode In Respuesta.SelectNodes("//Error")
                sb.Append(nodo.Attributes.GetNamedItem("codigo").Value & " - " & nodo.Attributes.GetNamedItem("mensaje").Value & vbCrLf)
            Next
            MsgBox(sb.ToString)
            CodError = "ERR:TIMBRADO"
            ' Trim removes the leading line break added before the first error line.
            MsgError = sb.ToString.Trim
            Exit Sub
        End If
    End Sub
End Class
