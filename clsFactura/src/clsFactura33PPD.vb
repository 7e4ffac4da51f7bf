' Produces a sealed and stamped CFDI 3.3 payment receipt, with the pago10 payments complement, for
' one payment of a credit, then saves it to the database and prints it. GenerarCFDI33PPD checks
' the stamp package, loads folders and certificate bytes into the class fields, and writes the
' same working XML three times through GeneraFacturaXML: first unsigned for the original-string
' transform, then sealed with GetSello's signature, then with the stamp parsed by GenerarTimbrado.
' The helpers read those fields, so they work only after that load. Errors return through CodError
' and MsgError, and BorrarArchivosGenerados removes the temporary files in RAU.
Imports clsProcGenerales
Imports clsFactura.TimbradoFEProduccion
Imports clsImporteALetra
Imports System.Xml.Xsl
Imports aviRptFact33PPD
Imports clsLevantaPDFXML
Imports evdeRia
Imports G3SOpenSSLKey
Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography
''' <summary>
''' Keeps per-run state in instance fields that GenerarCFDI33PPD overwrites at the start of each
''' call, so one instance should run one issue at a time.
''' </summary>
Public Class clsFactura33PPD
    ''' <summary>
    ''' Utilities folder used as the working directory for the XML, original-string text, key,
    ''' certificate and QR files. Every path is built by plain concatenation such as RAU &amp;
    ''' "factura", so the stored value must end in a directory separator.
    ''' </summary>
    Private RAU As String = ""
    ''' <summary>
    ''' Destination folders for the PDF, the final XML and the shell log, all read from the first
    ''' Almacen row. ValidaArchivosBaseSAT requires the XML and log folders but not the PDF folder.
    ''' </summary>
    Private RAF_PDF As String = ""
    Private RAF_XML As String = ""
    Private RAF_LOG As String = ""
    ''' <summary>
    ''' Result of DSDatosParaFacturar33PPD. Only its Almacen and VentaOrigen tables are read here;
    ''' the whole set is handed to ArmarYRegistrarLaFactura33PPD.
    ''' </summary>
    Private dsInformacion As DataSet
    Private rsEmisor As SqlClient.SqlDataReader = Nothing
    Private rsExpedido As SqlClient.SqlDataReader = Nothing
    Private rsReceptor As SqlClient.SqlDataReader = Nothing
    Private FoliosRestantes As Integer = 0
    Private UltimoFolio As Integer = 0
    Private NotificarCuandoQueden As Integer = 0
    Private NombreDelReporte As String = ""
    'Variables para manejo de alamcen
    Private binarioKey As Byte()
    Private binarioCer As Byte()
    ''' <summary>
    ''' File names under RAU that receive the key and certificate bytes. They are rebuilt on every
    ''' run and deleted by BorrarArchivosGenerados.
    ''' </summary>
    Private NombreKey As String = ""
    Private NombreCer As String = ""
    ''' <summary>
    ''' One stream reused for both the key write and the certificate write; each write closes it
    ''' before the next one opens it.
    ''' </summary>
    Dim wFile As System.IO.FileStream
    Private objStreamWriter As System.IO.StreamWriter
    Private objStreamReader As System.IO.StreamReader
    Private oFacturar As New evdeRia.clsFacturacion
    Private oMantVentas As New evdeRia.clsMantOpCaja
    Private oMantProductos As New evdeRia.clsMantProductos
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oMantPagos As New evdeRia.clsMantPagos
    Private oMantCXC As New evdeRia.clsMantCXC
    Private oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Private oConsVentas As New evdeRia.clsMantOpCaja
    Private oConsTpoDeMoneda As New evdeRia.clsConsTpoDeMoneda
    Private oMantCFDI32 As New evdeRia.clsMantCFDI32
    Private oMantCFDI33 As New evdeRia.clsMantCFDI33
    Private oMantCFDI33PPD As New evdeRia.clsMantCFDI33PPD

    Private oMantExecutables As New evdeRia.clsMantExecutables
    Private oPGTimbres As New clsTimbres
    Private oRptFact32 As New AviRptFact32.clsRptFact32
    Private oRptFact33 As New AviRptFact33.clsRptFact33
    Private oRptFact33PPD As New aviRptFact33PPD.clsRptFact33PPD
    Private oRollBackFact33PPD As New evdeRia.clsRollBackFactura
    ''' <summary>
    ''' Delegate required by Image.GetThumbnailImage in CargarImagen.
    ''' </summary>
    Private CallBack As System.Drawing.Image.GetThumbnailImageAbort = AddressOf MycallBack
    ''' <summary>
    ''' Always returns False, so thumbnail creation is never asked to stop early.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Issues the receipt for payment NumeroDeAbono of credit Credito on server SRV and database
    ''' BDD. On success NombrePDF and ArchivoPDF receive the report name and path. NombreXML and
    ''' ArchivoXML receive the stored XML name and path unless the XML could not be moved. Every
    ''' exit hides and disposes the progress form. When TipoDeProceso is False, most errors are only
    ''' returned in CodError and MsgError, but a few message boxes appear regardless.
    ''' </summary>
    Public Sub GenerarCFDI33PPD(ByVal SRV As String, ByVal BDD As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
        Dim rsResultado As SqlClient.SqlDataReader = Nothing
        Dim Comprobante3_3 As New mdlCFDI3_3.Comprobante3_3
        Dim Relacionados As New mdlCFDI3_3.Comprobante3_3.Relacionados3_3
        Dim Relacionado As New mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3
        Dim Emisor As New mdlCFDI3_3.Comprobante3_3.Emisor3_3
        Dim Receptor As New mdlCFDI3_3.Comprobante3_3.Receptor3_3
        Dim Concepto As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3
        Dim Traslado As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3
        Dim Retencion As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
        Dim Aduana As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3
        Dim Predial As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3
        Dim ComplementoConcepto As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3
        Dim ComplementoParte As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3
        Dim ComplementoAduana As New mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3
        Dim Impuestos As New mdlCFDI3_3.Comprobante3_3.Impuestos3_3
        Dim ImpuestosRetenidos As New mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
        Dim ImpuestosTrasladados As New mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3
        Dim ComplementoPagos As New mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos
        Dim ComplementoPago As New mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago
        Dim ComplementoDocumentoRelacionado As New mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago.DoctoRelacionado
        Dim Complemento As New mdlCFDI3_3.Comprobante3_3.Complementos3_3
        Dim Addenda As New mdlCFDI3_3.Comprobante3_3.Addenda3_3
        Dim NumeroDeRegistros As Long = 0
        Dim CodigoDeRetorno As Integer = 0
        Dim i As Integer = 0
        Dim Decimales As Integer = 0
        Dim AliasPAC As String = ""
        Dim RugPAC As String = ""
        Dim Timbres As Integer = 0
        Dim Usados As Integer = 0
        Dim Disponibles As Integer = 0
        Dim Obligatorios As Integer = 0
        Dim Inicio As String = ""
        Dim Vigencia As String = ""
        Dim fVigencia As Date = Nothing
        Dim fHoy As Date = Now
        Dim sSql As String = ""
        Dim Tabla As String = ""
        Dim pbQR As PictureBox = Nothing
        Dim bInsertoEICP As Boolean = True
        Dim Pedimento As Integer = 0
        ' Stores server and database before any data call; the rollback call further down reads
        ' these values rather than the parameters.
        Servidor = SRV
        BaseDeDatos = BDD
        ' The progress form is shown for the whole run, and each stage sets a flag on it and
        ' refreshes it so the user sees which step is active.
        Dim FormAvance As New frmAvance
        FormAvance.Show()
        FormAvance.Refresh()
        FormAvance.TimbresDisponibles = True
        '---obtenemos informacion del paquete de Timbres
        If VersionDeDemostracion Then
            AliasPAC = "test"
            RugPAC = "TEST"
        Else
            ' Fills the package counters, the stamping credentials AliasPAC and RugPAC, and the
            ' Vigencia text. A non-zero return aborts before any data is read.
            CodigoDeRetorno = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(Timbres, Usados, AliasPAC, RugPAC, Disponibles, Obligatorios, Inicio, Vigencia)
            If CodigoDeRetorno > 0 Then
                FormAvance.Hide()
                FormAvance.Dispose()
                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & CodigoDeRetorno.ToString.Trim & "]"
                If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                Exit Sub
            ElseIf Vigencia.Trim > "" Then
                Dim VigenciaAcontado As Integer = 0
                Dim VMonth As String = ""
                Dim VDay As String = ""
                VigenciaAcontado = IIf(IsNumeric(Mid(Vigencia, 1, 4)) = True, Mid(Vigencia, 1, 4), 0)
                VMonth = IIf(IsNumeric(Mid(Vigencia, 6, 2)) = True, Mid(Vigencia, 6, 2), "")
                VDay = IIf(IsNumeric(Mid(Vigencia, 9, 2)) = True, Mid(Vigencia, 9, 2), "")
                ' Expiry is one year after the stored date. The year part is incremented and
                ' rebuilt as year-month-day text, which is then converted to a Date. A package
                ' dated in year N therefore expires on the same month and day of year N+1.
                fVigencia = VigenciaAcontado + 1 & "-" & VMonth & "-" & VDay
                ' An expired package aborts the run. From ten days before expiry the run goes on
                ' with CodError set to WARNING, which the success test after stamping still
                ' accepts.
                If fHoy >= fVigencia Then
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    CodError = "ERR.VIGENCIA"
                    MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    Exit Sub
                ElseIf fHoy >= fVigencia.AddDays(-10) Then
                    CodError = "WARNING"
                    MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                End If
            End If
            FormAvance.Disponibles = Disponibles
            FormAvance.TDisponibles = True
            FormAvance.Refresh()
            ' Zero or negative remaining stamps block issuing. This message box appears even when
            ' TipoDeProceso is False.
            If Disponibles <= 0 Then
                FormAvance.Hide()
                FormAvance.Dispose()
                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES"
                MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"
                Exit Sub
            End If
        End If
        '---Buscamos informacion para la facturacion
        FormAvance.RecopilandoInformacion = True
        dsInformacion = oFacturar.DSDatosParaFacturar33PPD(BDD, SRV, Credito, NumeroDeAbono)
        FormAvance.RInformacion = True
        FormAvance.Refresh()
        ' An empty Almacen table means there are no folders and no certificate, so nothing further
        ' can run.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' DBNull columns become Nothing rather than an empty array, so the validation below
            ' can tell a missing key or certificate apart.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen. Notifique a su administrador de sistema."
            If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
            FormAvance.Hide()
            FormAvance.Dispose()
            Exit Sub
        End If
        If dsInformacion.Tables("VentaOrigen").Rows.Count > 0 Then
            ' A Folio of 0 on the origin sale means the base invoice was never issued. A payment
            ' receipt needs that invoice, so the run stops, and this message box is shown whatever
            ' TipoDeProceso says.
            If dsInformacion.Tables("VentaOrigen").Rows(0).Item("Folio") = 0 Then
                CodError = "ERR:FACTURA.OK"
                MsgError = "No se ha generado la factura BASE para poder generar un registro de pago. PROCESO CANCELADO"
                MsgBox(CodError & " " & MsgError)
                FormAvance.Hide()
                FormAvance.Dispose()
                Exit Sub
            End If
        Else
            CodError = "ERR.VENTA"
            MsgError = "La venta seleccionada no existe. LA VENTA NO PUEDE SER FACTURADA"
            If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
            FormAvance.Hide()
            FormAvance.Dispose()
            Exit Sub
        End If
        '--validamos archivos base
        CodigoDeRetorno = ValidaArchivosBaseSAT()
        If CodigoDeRetorno > 0 Then CodError = "ERR:BASESAT" & CodigoDeRetorno
        Select Case CodigoDeRetorno
            Case 1 : MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3 : MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4 : MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5 : MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6 : MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select
        If CodigoDeRetorno > 0 Then
            If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
            FormAvance.Hide()
            FormAvance.Dispose()
            Exit Sub
        Else
            'Construyo Datos
            If RAU.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAU, 1, Len(RAU.Trim()) - 1)) Then
                    Try
                        System.IO.Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim()) - 1))
                    Catch ex As Exception
                        MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
                    End Try
                End If
            End If
            If RAF_PDF.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim()) - 1)) Then
                    Try
                        System.IO.Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim()) - 1))
                    Catch ex As Exception
                        MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
                    End Try
                End If
            End If
            If RAF_XML.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim()) - 1)) Then
                    Try
                        System.IO.Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim()) - 1))
                    Catch ex As Exception
                        MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
                    End Try
                End If
            End If
            If RAF_LOG.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim()) - 1)) Then
                    Try
                        System.IO.Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim()) - 1))
                    Catch ex As Exception
                        MsgBox("Error al crear la carpeta de ruta de archivo logs")
                    End Try
                End If
            End If
            'Armo la factura y la registro en Base
            If CodigoDeRetorno = 0 Then
                FormAvance.ArmandoFactura = True
                FormAvance.Refresh()
                ' Receives the empty structures created at the top, plus dsInformacion and
                ' Decimales. A non-zero return skips every later step and falls through to hiding
                ' the progress form, leaving CodError and MsgError as that call set them.
                CodigoDeRetorno = ArmarYRegistrarLaFactura33PPD(BDD, SRV, Credito, NumeroDeAbono, TipoDeComprobante, dsInformacion, Decimales, Comprobante3_3, Relacionados, Relacionado, Emisor, Receptor, Concepto, Complemento, Addenda, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado, CodError, MsgError)
                If CodigoDeRetorno = 0 Then
                    FormAvance.AFactura = True
                    FormAvance.Refresh()
                End If
            End If
            'Generamos el Comprobante XML 
            If CodigoDeRetorno = 0 Then
                FormAvance.GenerandoXML = True
                FormAvance.Refresh()
                ' First write of the working XML, made before Sello and Certificado are assigned
                ' below. This file is the input for the original-string transform.
                GeneraFacturaXML(Comprobante3_3, Relacionados, Relacionado, Emisor, Receptor, Concepto, Complemento, Addenda, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado, NumeroDeRegistros, Decimales, False)
                ' The amount in words is computed after the XML write and never goes into the XML.
                ' It is saved later through RegrabarDatosComprobante33PPD.
                Comprobante3_3.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante3_3.Total, Comprobante3_3.Moneda)
                'En caso que el número de timbres restantes sea menor o igual al numero señalado para ser notificado se envia el mensaje
                If Disponibles <= Obligatorios Then
                    If Not VersionDeDemostracion Then
                        MsgBox("Actualmente quedan " & Disponibles & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                    End If
                End If
                ' Both style sheets must be present in RAU. Only cadenaoriginal_3_3.xslt is loaded
                ' below; utilerias.xslt is only tested for existence.
                If Not System.IO.File.Exists(RAU & "cadenaoriginal_3_3.xslt") Then
                    CodError = "CO33.XSLT"
                    MsgError = "No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                If Not System.IO.File.Exists(RAU & "utilerias.xslt") Then
                    CodError = "UTILERIAS.XSLT"
                    MsgError = "No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                ' These checks run before any key or certificate is written to disk, so these
                ' exits do not call BorrarArchivosGenerados.
                If Not System.IO.File.Exists(RAU & "factura" & Comprobante3_3.Folio & ".xml") Then
                    CodError = "FACTURA.XML"
                    MsgError = "No existe el archivo de factura XML correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Generamos la variable de la manipulación XML
                Dim myXslCompiledTransform As XslCompiledTransform = New XslCompiledTransform()
                Try
                    'Generamos la cadena original 
                    myXslCompiledTransform.Load(RAU & "cadenaoriginal_3_3.xslt")
                    ' Transforms the working XML into factura<Folio>.txt, which holds the original
                    ' string to be signed. Any load or transform exception is reported with its
                    ' own message.
                    myXslCompiledTransform.Transform(RAU & "factura" & Comprobante3_3.Folio & ".xml", RAU & "factura" & Comprobante3_3.Folio & ".txt")
                Catch ex As Exception
                    CodError = "ERR:CADORIG.TXT"
                    MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End Try
                If Not System.IO.File.Exists(RAU & "factura" & Comprobante3_3.Folio & ".txt") Then
                    CodError = "ERR:FACTURA.TXT"
                    MsgError = "No se genero el archivo de factura .txt correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Guardamos en disco duro el archivo key en formato pem
                If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then System.IO.File.Delete(RAU.Trim & NombreKey.Trim)
                Try
                    wFile = New System.IO.FileStream(RAU.Trim & NombreKey.Trim, IO.FileMode.Create)
                    wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
                    wFile.Close()
                    If Not System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then
                        CodError = "ERR:PEM"
                        MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                        BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                        FormAvance.Hide()
                        FormAvance.Dispose()
                        Exit Sub
                    End If
                Catch ex As Exception
                    CodError = "ERR:PEM"
                    MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End Try
                'Generamos el sello
                Dim PemKey As String = Nothing
                Dim cadenaoriginal As String = Nothing
                Dim Sello As String = Nothing
                ' xc has no declared type, so it is Object. GetSello receives it as a String and
                ' loads it with FromXmlString, so DecodePEMKey must return the RSA key as XML
                ' text.
                Dim clsSSLKey As New G3SOpenSSLKey.G3SOpenSSL, xc = Nothing
                'Extraemos el contenido de la llave privada en formato XML
                PemKey = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
                cadenaoriginal = QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante3_3.Folio & ".txt")
                xc = clsSSLKey.DecodePEMKey(PemKey)
                Sello = GetSello(xc, cadenaoriginal, CodError, MsgError)
                ' GetSello signals failure only with an empty result and sets its own CodError, so
                ' this single test covers every signing error.
                If Sello.Trim = "" Then
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Guardamos en disco duro el archivo cer en formato txt
                If System.IO.File.Exists(RAU & NombreCer.Trim) Then
                    System.IO.File.Delete(RAU & NombreCer.Trim)
                End If
                Try
                    ' Certificate bytes are written to NombreCer in RAU so they can be read back
                    ' as text into Comprobante3_3.Certificado.
                    wFile = New System.IO.FileStream(RAU.Trim & NombreCer.Trim, IO.FileMode.Create)
                    wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
                    wFile.Close()
                    If Not System.IO.File.Exists(RAU.Trim & NombreCer.Trim) Then
                        CodError = "ERR:CER.TXT"
                        MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                        BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                        FormAvance.Hide()
                        FormAvance.Dispose()
                        Exit Sub
                    End If
                Catch ex As Exception
                    CodError = "ERR:CER.TXT"
                    MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End Try
                FormAvance.SellandoFactura = True
                FormAvance.Refresh()
                'Regeneramos el XML para colocarle el certificado y el sello 
                Comprobante3_3.Sello = Sello
                Comprobante3_3.Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)
                ' Second write, overwriting the same working file, now carrying Sello and
                ' Certificado. This is the text sent for stamping.
                GeneraFacturaXML(Comprobante3_3, Relacionados, Relacionado, Emisor, Receptor, Concepto, Complemento, Addenda, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado, NumeroDeRegistros, Decimales, False)
                FormAvance.SFactura = True
                FormAvance.Refresh()
                'Procedemos a obtener y almacenar el timbrado
                FormAvance.TimbrandoFactura = True
                FormAvance.Refresh()
                Dim oWsTimbrado As wsTimbrado
                Dim NodoOLC As XmlNode
                ' Demo runs skip the stamping service and fill the stamp fields with fixed literal
                ' values. NoCertificadoSAT is taken from the certificate file name, so the rest of
                ' the flow runs without consuming a stamp.
                If VersionDeDemostracion Then
                    Complemento.Version = "1.1"
                    Complemento.UUID = "SINVALOR-7FF6-43EC-A705-3EE2DE7A3048"
                    Complemento.FechaTimbrado = "2018-01-01T12:22:22"
                    Complemento.SelloCFD = "===SELLOCFD===ciQ4QSyjhrKNp8kFhOcEt/yoWBR8L+jjSJ4QYqTv/FYVoA/xOO8N04do71xVeYtt99QD0WLJs946bcADNRgI4aqOabVlGha21fwrsbbOuYaUyWOb3OOsM3KD6a4QZkPFDueaBuJyNM+WzcCBodw5+1rImw3j057TJAnamQC5ifo="
                    Complemento.Leyenda = ""
                    Complemento.RfcProvCertif = "XXXX010101XXX"
                    Complemento.NoCertificadoSAT = NombreCer.Trim
                    Complemento.SelloSAT = "===SELLO_SAT===ZmD0r+fTwiYiW7HfmrIPK5J4mVNwvEKWXrhfyg8yDxuCEvM7+kRpN0zgdyaC4m6EsOPRQLyOYJtVRpCae3FMGhbq3OmbrFCR9XZ4TvprIQm8WBoobBUCRNrclT5bX/K1KcWZv8GsGFzyQw6ZHRAdci7wHEaYSES/G3qI="
                    FormAvance.TFactura = True
                    FormAvance.Refresh()
                Else
                    oWsTimbrado = New wsTimbrado
                    Try
                        ' Sends the sealed XML text together with the package credentials read at
                        ' the start. Any exception from the service or from parsing its answer
                        ' becomes ERR:TIMBRADO with the exception message.
                        NodoOLC = oWsTimbrado.obtenerTimbrado(QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante3_3.Folio & ".xml"), AliasPAC, RugPAC)
                        GenerarTimbrado(NodoOLC, Complemento, CodError, MsgError)
                    Catch ex As Exception
                        CodError = "ERR:TIMBRADO"
                        MsgError = ex.Message
                    End Try
                    FormAvance.TFactura = True
                    FormAvance.Refresh()
                End If
                ' Success means either no error code or only the expiry WARNING. Stamp accounting
                ' and recording the invoice number in receivables happen only outside demo runs.
                If CodError.Trim = "" Or CodError = "WARNING" Then
                    If Not VersionDeDemostracion Then 'Modificado el 18 de Sep - 2019, dado que estaba generando doble cobro
                        'Incrementamos el numero de timbres Usados en la tabla PAQ_PAQUETE_DE_TIMBRES
                        Dim ErrorNumber As String = ""
                        Dim ErrorDesc As String = ""
                        ' A failed count replaces CodError and MsgError only when an error number
                        ' comes back, and the run continues either way.
                        If Not oPGTimbres.ContabilizarUnTimbreUtilizado(Timbres, Usados, ErrorNumber, ErrorDesc) Then
                            If ErrorNumber > "" Then
                                CodError = ErrorNumber
                                MsgError = ErrorDesc
                            End If
                        End If
                        'Actualizamos la factura numero generada en la tabla de CXC_COBRANZA
                        rsResultado = Nothing
                        ' Links the payment record to the issued Serie and Folio. A NOK result
                        ' only warns the user.
                        rsResultado = oMantCXC.RegrabarAbonoFacturado(BDD, SRV, Credito, NumeroDeAbono, Comprobante3_3.Serie, Comprobante3_3.Folio)
                        If rsResultado.HasRows Then
                            rsResultado.Read()
                            If rsResultado("Resultado") = "NOK" Then
                                'Advertimos al Usuario
                                MsgBox("No se pudo registrar el numero de factura en el registro de cobros")
                            End If
                        End If
                        rsResultado.Close()
                    End If
                Else
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    ' Stamping failed. For payment receipts (type P) the database changes for this
                    ' payment are rolled back first; then the temporary files are deleted and the
                    ' run stops.
                    If TipoDeComprobante = "P" Then
                        Dim rsRollBackFact33PPD As SqlClient.SqlDataReader = Nothing
                        rsRollBackFact33PPD = oRollBackFact33PPD.RollBackFactura33PPD(BaseDeDatos, Servidor, Credito, NumeroDeAbono)
                        If rsRollBackFact33PPD.HasRows Then
                            rsRollBackFact33PPD.Read()
                            If rsRollBackFact33PPD("Resultado") = "NOK" Then
                                MsgBox("Ah ocurrido un error al dar el RollBack de Factura 3.3 PPD. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR EN ROLLBACK FACTURA 33 PPD")
                            End If
                        End If
                        rsRollBackFact33PPD.Close()
                    End If
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Obtenemos el XML sellado 
                GeneraFacturaXML(Comprobante3_3, Relacionados, Relacionado, Emisor, Receptor, Concepto, Complemento, Addenda, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado, NumeroDeRegistros, Decimales, True)
                FormAvance.GXML = True
                If Not System.IO.File.Exists(RAU & "factura" & Comprobante3_3.Folio & ".xml") Then
                    CodError = "ERR:FACTURA.XML"
                    MsgError = "No existe el archivo de factura XML sellado correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Generamos el código bidimensional del QR.
                Dim oGenCodigoQR33 As New clsGeneraCodigoQR33
                ' Writes CodigoQR<Folio>.jpg into RAU from both RFCs, the total, the UUID and the
                ' seal. The test below treats the file's presence on disk as success.
                oGenCodigoQR33.GenerarQR(RAU, "CodigoQR" & Comprobante3_3.Folio & ".jpg", Emisor.Rfc, Receptor.Rfc, Comprobante3_3.Total, Complemento.UUID, Comprobante3_3.Sello, CodError, MsgError)
                If Not System.IO.File.Exists(RAU & "CodigoQR" & Comprobante3_3.Folio & ".jpg") Then
                    CodError = "ERR:CODIGOQR.JPG"
                    MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                    FormAvance.Hide()
                    FormAvance.Dispose()
                    Exit Sub
                End If
                'Cargamos el código de barras QR en el objeto PictureBox
                Dim oImagen As Image = Image.FromFile(System.IO.Path.Combine(RAU, "CodigoQR" & Comprobante3_3.Folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
                Try
                    pbQR = New PictureBox
                    ' The image's own size is passed, so CargarImagen uses coefficient 1 and
                    ' returns a new image of the same size. That is why oImagen can be disposed
                    ' right after.
                    pbQR.Image = CargarImagen(oImagen, oImagen.Width, oImagen.Height)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                oImagen.Dispose()
                'Construimos la cadena original
                Complemento.CadenaOriginal = "||"
                Complemento.CadenaOriginal &= Complemento.Version & "|"
                Complemento.CadenaOriginal &= Complemento.UUID & "|"
                Complemento.CadenaOriginal &= Complemento.FechaTimbrado & "|"
                Complemento.CadenaOriginal &= Complemento.RfcProvCertif & "|"
                If Complemento.Leyenda.Trim > "" Then
                    Complemento.CadenaOriginal &= Complemento.Leyenda & "|"
                End If
                Complemento.CadenaOriginal &= Complemento.SelloCFD & "|"
                Complemento.CadenaOriginal &= Complemento.NoCertificadoSAT & "||"
                Dim bMovioXML As Boolean = True
                Try
                    ' The stored name follows the pattern
                    ' <Rfc>_factura_<yyyymmdd>_<Serie><Folio>.xml, where yyyymmdd comes from the
                    ' first 10 characters of Fecha with the dashes removed. NombreDelXMl and
                    ' RutaDelXMl further down must build the same name. Both moves are inside one
                    ' Try, so if the first move fails the log move is not attempted, and the error
                    ' is reported through CodError and MsgError.
                    System.IO.File.Move(RAU & "factura" & Comprobante3_3.Folio & ".xml", RAF_XML & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante3_3.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante3_3.Serie.Trim & Comprobante3_3.Folio.Trim & ".xml")
                    System.IO.File.Move(RAU & "logShellErr_CO" & Comprobante3_3.Folio & ".txt", RAF_LOG & "logShellErr_CO" & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante3_3.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante3_3.Serie.Trim & Comprobante3_3.Folio.Trim & ".txt")
                Catch ex As Exception
                    ' bMovioXML becomes False only if the working XML is still in RAU. When the
                    ' XML moved and only the log move failed, no error is recorded and the XML
                    ' outputs are still returned.
                    If System.IO.File.Exists(RAU & "factura" & Comprobante3_3.Folio & ".xml") Then
                        bMovioXML = False
                        CodError = "ERR:MOVER.XML"
                        MsgError = "No se pudo colocar el archivo XML sellado en la ruta de facturas XML. " & ex.Message
                        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                    End If
                End Try
                ' Cleans RAU after the move, which includes the QR jpg. The QR picture already
                ' lives in pbQR, so the stored image is unaffected.
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante3_3.Folio)
                'GRABAMOS INFORMACION EN BASE.
                bInsertoEICP = True
                FormAvance.GrabandoInformacion = True
                ' Database writes form a chain. GrabarDatosComprobante33PPD must answer OK first,
                ' and each later step runs only while bInsertoEICP stays True. The first NOK
                ' therefore stops the remaining writes without undoing earlier ones.
                rsResultado = oMantCFDI33PPD.GrabarDatosComprobante33PPD(BDD, SRV, Credito, NumeroDeAbono)
                If rsResultado.HasRows Then
                    rsResultado.Read()
                    If rsResultado("Resultado") = "OK" Then
                        rsResultado.Close()
                        'CORRECCION DE DATOS EN BASE
                        rsResultado = oMantCFDI33PPD.RegrabarDatosComprobante33PPD(BDD, SRV, Credito, NumeroDeAbono, Comprobante3_3.Version, Comprobante3_3.Serie, Comprobante3_3.Folio, Comprobante3_3.Fecha, Comprobante3_3.Sello, Comprobante3_3.FormaDePago, Comprobante3_3.NoCertificado, Comprobante3_3.Certificado, Comprobante3_3.CondicionesDePago, Comprobante3_3.SubTotal, Comprobante3_3.Descuento, Comprobante3_3.TipoCambio, Comprobante3_3.Moneda, Comprobante3_3.Total, Comprobante3_3.ImporteEnLEtra, Comprobante3_3.TipoDeComprobante, Comprobante3_3.MetodoPago, Comprobante3_3.LugarExpedicion, Comprobante3_3.Confirmacion, Impuestos.TotalImpuestosRetenidos, Impuestos.TotalImpuestosTrasladados)
                        If rsResultado.HasRows Then
                            rsResultado.Read()
                            If Not rsResultado("Resultado") = "OK" Then
                                bInsertoEICP = False
                            Else
                                rsResultado.Close()
                            End If
                        End If
                        If bInsertoEICP Then
                            ' Each related UUID is saved with its array index as its position and
                            ' with the shared TipoDeRelacion; entries that are Nothing are
                            ' skipped.
                            If Not IsNothing(Relacionado.UUID) Then
                                For i = 0 To UBound(Relacionado.UUID)
                                    If Not IsNothing(Relacionado.UUID(i)) Then
                                        rsResultado = oMantCFDI33PPD.GrabarUUIDRelacionados33PPD(BDD, SRV, Credito, NumeroDeAbono, i, Relacionados.TipoDeRelacion, Relacionado.UUID(i))
                                        If rsResultado.HasRows Then
                                            rsResultado.Read()
                                            If Not rsResultado("Resultado") = "OK" Then
                                                bInsertoEICP = False
                                            Else
                                                rsResultado.Close()
                                            End If
                                        End If
                                    End If
                                Next i
                            End If
                        End If
                        If bInsertoEICP Then
                            'Regrabamos los datos del Emisor
                            rsResultado = oMantCFDI33PPD.RegrabarDatosEmisor33PPD(BDD, SRV, Credito, NumeroDeAbono, Emisor.Numero, Emisor.Rfc, Emisor.Nombre, Emisor.RegimenFiscal)
                            If rsResultado.HasRows Then
                                rsResultado.Read()
                                If Not rsResultado("Resultado") = "OK" Then
                                    bInsertoEICP = False
                                Else
                                    rsResultado.Close()
                                End If
                            End If
                        End If
                        If bInsertoEICP Then
                            'Regrabamos los datos del Receptor
                            rsResultado = oMantCFDI33PPD.RegrabarDatosReceptor33PPD(BDD, SRV, Credito, NumeroDeAbono, Receptor.Numero, Receptor.Rfc, Receptor.Nombre, Receptor.ResidenciaFiscal, Receptor.NumRegIdTrib, Receptor.UsoCFDI)
                            If rsResultado.HasRows Then
                                rsResultado.Read()
                                If Not rsResultado("Resultado") = "OK" Then
                                    bInsertoEICP = False
                                Else
                                    rsResultado.Close()
                                End If
                            End If
                        End If
                        'Regrabamos los datos de los Conceptos
                        If bInsertoEICP Then
                            ' For each concept, tax, customs and part rows are attached by
                            ' matching Secuencia values, not by array position.
                            For i = 0 To UBound(Concepto.Cantidad)
                                Dim ProdNoCoincidentes As Object = Nothing
                                Try
                                    ' When Predial.Numero is Nothing or shorter than the concept
                                    ' list, the empty Catch leaves ProdNoCoincidentes as Nothing.
                                    ProdNoCoincidentes = Predial.Numero(i)
                                Catch ex As Exception
                                End Try
                                rsResultado = oMantCFDI33PPD.GrabarDatosConcepto33PPD(BDD, SRV, Credito, NumeroDeAbono, Concepto.Secuencia(i), Concepto.ClaveProdServ(i), Concepto.NoIdentificacion(i), Concepto.Cantidad(i), Concepto.ClaveUnidad(i), Concepto.Unidad(i), Concepto.Descripcion(i), Concepto.ValorUnitario(i), Concepto.Importe(i), Concepto.Descuento(i), ProdNoCoincidentes)
                                If rsResultado.HasRows Then
                                    rsResultado.Read()
                                    If rsResultado("Resultado") = "OK" Then
                                        Dim Secuencia As Integer = 0
                                        Secuencia = Concepto.Secuencia(i)
                                        rsResultado.Close()
                                        'Insertamos los impuestos retenidos
                                        If Not IsNothing(Retencion.importe) Then
                                            Dim UpImpuestos As Integer = 0
                                            UpImpuestos = UBound(Retencion.importe)
                                            For im = 0 To UpImpuestos
                                                If Not IsNothing(Retencion.impuesto(im)) Then
                                                    If Retencion.Secuencia(im) = Concepto.Secuencia(i) Then
                                                        rsResultado = oMantCFDI33PPD.GrabarDatosImpuestosRT33PPD(BDD, SRV, Credito, NumeroDeAbono, Secuencia, Retencion.Base(im), "R", Retencion.impuesto(im), Retencion.TipoFactor(im), Retencion.TasaOCuota(im), Retencion.importe(im), Retencion.ClaveImpuesto(im), Retencion.Porcentaje(im))
                                                        rsResultado.Close()
                                                    End If
                                                End If
                                            Next im
                                        End If
                                        'Insertamos los impuestos trasladados
                                        If Not IsNothing(Traslado.importe) Then
                                            Dim UpImpuestos As Integer = 0
                                            UpImpuestos = UBound(Traslado.importe)
                                            For im = 0 To UpImpuestos
                                                If Not IsNothing(Traslado.impuesto(im)) Then
                                                    If Traslado.Secuencia(im) = Concepto.Secuencia(i) Then
                                                        rsResultado = oMantCFDI33PPD.GrabarDatosImpuestosRT33PPD(BDD, SRV, Credito, NumeroDeAbono, Secuencia, Traslado.Base(im), "T", Traslado.impuesto(im), Traslado.TipoFactor(im), Traslado.TasaOCuota(im), Traslado.importe(im), Traslado.ClaveImpuesto(im), Traslado.Porcentaje(im))
                                                        rsResultado.Close()
                                                    End If
                                                End If
                                            Next im
                                        End If
                                        rsResultado.Close()
                                        'Insertamos la informacion aduanera
                                        If Not IsNothing(Aduana.NumeroPedimento) Then
                                            Dim UpImpuestos As Integer = 0
                                            UpImpuestos = UBound(Aduana.NumeroPedimento)
                                            For impA = 0 To UpImpuestos
                                                If Aduana.Secuencia(impA) = Concepto.Secuencia(i) Then
                                                    rsResultado = oMantCFDI33PPD.GrabarDatosInformacionAduanera33PPD(BDD, SRV, Credito, NumeroDeAbono, Secuencia, Aduana.NumeroPedimento(impA))
                                                    rsResultado.Close()
                                                End If
                                            Next impA
                                        End If
                                        rsResultado.Close()
                                        'Actualizamos la informacion en CFDI3_3_COMPLEMENTO_CONCEPTO_PARTE
                                        If Not IsNothing(ComplementoParte.Cantidad) Then
                                            For icp = 0 To UBound(ComplementoParte.Cantidad)
                                                If Not IsNothing(ComplementoParte.ClaveProdServ(icp)) Then
                                                    If ComplementoParte.Secuencia(icp) = Concepto.Secuencia(i) Then
                                                        rsResultado = oMantCFDI33PPD.GrabarDatosParte33PPD(BDD, SRV, Credito, NumeroDeAbono, Concepto.Secuencia(icp), ComplementoParte.ClaveProdServ(icp), ComplementoParte.NoIdentificacion(icp), ComplementoParte.Cantidad(icp), ComplementoParte.Unidad(icp), ComplementoParte.Descripcion(icp), ComplementoParte.ValorUnitario(icp), ComplementoParte.Importe(icp))
                                                        If rsResultado.HasRows Then
                                                            rsResultado.Read()
                                                            If rsResultado("Resultado") = "OK" Then
                                                                rsResultado.Close()
                                                                'Insertamos la informacion aduanera
                                                                If Not IsNothing(Aduana.NumeroPedimento) Then
                                                                    Dim UpImpuestosCPA As Integer = 0
                                                                    UpImpuestosCPA = UBound(Aduana.NumeroPedimento)
                                                                    For impCP = 0 To UpImpuestosCPA
                                                                        If Aduana.Secuencia(impCP) = Concepto.Secuencia(i) Then
                                                                            rsResultado = oMantCFDI33PPD.GrabarDatosIAPorParte33PPD(BDD, SRV, Credito, NumeroDeAbono, Secuencia, ComplementoAduana.NumeroPedimento(impCP))
                                                                            rsResultado.Close()
                                                                        End If
                                                                    Next impCP
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next icp
                                        End If
                                    Else
                                        bInsertoEICP = False
                                    End If
                                End If
                            Next i
                        End If
                        'Regrabamos los datos del Complemento TFD
                        If bInsertoEICP Then
                            ' The QR picture is stored as BMP bytes, or as DBNull when no picture
                            ' was loaded, together with the stamp fields and the original string
                            ' built above.
                            rsResultado = oMantCFDI33PPD.RegrabarDatosComplementoTFD33PPD(BDD, SRV, Credito, NumeroDeAbono, Complemento.Version, Complemento.UUID, Complemento.FechaTimbrado, Complemento.RfcProvCertif, Complemento.Leyenda, Complemento.SelloCFD, Complemento.NoCertificadoSAT, Complemento.SelloSAT, Image2Bytes(pbQR), Complemento.CadenaOriginal)
                            rsResultado.Close()
                        End If
                        If bInsertoEICP Then
                            For icpp = 0 To UBound(ComplementoPago.FechaPago)
                                rsResultado = oMantCFDI33PPD.GrabarDatosComplementoPago33PPD(BDD, SRV, Receptor.Numero, ComplementoPago.FechaPago(icpp), ComplementoPago.FormaDePagoP(icpp), ComplementoPago.MonedaP(icpp), ComplementoPago.TipoCambioP(icpp), ComplementoPago.Monto(icpp), ComplementoPago.NumOperacion(icpp), ComplementoPago.RfcEmisorCtaOrd(icpp), ComplementoPago.NomBancoOrdExt(icpp), ComplementoPago.CtaOrdenante(icpp), ComplementoPago.RfcEmisorCtaBen(icpp), ComplementoPago.CtaBeneficiario(icpp), ComplementoPago.TipoCadPago(icpp), ComplementoPago.CertPago(icpp), ComplementoPago.CadPago(icpp), ComplementoPago.SelloPago(icpp))
                                If rsResultado.HasRows Then
                                    rsResultado.Read()
                                    If rsResultado("Resultado") = "OK" Then
                                        ' NumeroDePago from the saved payment is kept in
                                        ' Pedimento. It links the related-document rows written
                                        ' next and is passed to the report generator.
                                        Pedimento = rsResultado("NumeroDePago")
                                        rsResultado.Close()
                                        For icdr = 0 To UBound(ComplementoDocumentoRelacionado.IdDocumento)
                                            rsResultado = oMantCFDI33PPD.GrabarDatosDoctoRelacionado33PPD(BDD, SRV, Receptor.Numero, Pedimento, Credito, NumeroDeAbono, ComplementoDocumentoRelacionado.IdDocumento(icdr), ComplementoDocumentoRelacionado.Serie(icdr), ComplementoDocumentoRelacionado.Folio(icdr), ComplementoDocumentoRelacionado.MonedaDR(icdr), ComplementoDocumentoRelacionado.TipoCambioDR(icdr), ComplementoDocumentoRelacionado.MetodoDePagoDR(icdr), ComplementoDocumentoRelacionado.ImpSaldAnt(icdr), ComplementoDocumentoRelacionado.ImpPagado(icdr), ComplementoDocumentoRelacionado.ImpSaldoInsoluto(icdr))
                                            rsResultado.Close()
                                        Next icdr
                                    End If
                                End If
                                rsResultado.Close()
                            Next icpp
                        End If
                    End If
                End If
                FormAvance.GInformacion = True
                FormAvance.Refresh()
                'Generamos la impresion del CFDI3.3
                Dim NombreDelXMl As String = ""
                Dim RutaDelXMl As String = ""
                ' For Rfc R, a Fecha starting yyyy-mm-dd, Serie A and Folio 15, the name is
                ' R_factura_yyyymmdd_A15.xml.
                NombreDelXMl = Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante3_3.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante3_3.Serie.Trim & Comprobante3_3.Folio.Trim & ".xml"
                RutaDelXMl = RAF_XML & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante3_3.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante3_3.Serie.Trim & Comprobante3_3.Folio.Trim & ".xml"
                Dim NombreDelPDF As String = ""
                Dim RutaDelPDF As String = ""
                FormAvance.GenerandoImpresion = True
                ' Gets the receiver number, payment number, credit and payment. The report's file
                ' name and path come back in NombreDelPDF and RutaDelPDF.
                oRptFact33PPD.GenerarReporteDeFactura33PPD(SRV, BDD, Receptor.Numero, Pedimento, Credito, NumeroDeAbono, "", NombreDelPDF, RutaDelPDF)
                ' XML outputs are filled only when the move succeeded, while PDF outputs are
                ' always assigned.
                If bMovioXML Then
                    NombreXML = NombreDelXMl
                    ArchivoXML = RutaDelXMl
                End If
                NombrePDF = NombreDelPDF
                ArchivoPDF = RutaDelPDF
            End If
            FormAvance.Hide()
            FormAvance.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Signs the UTF-8 bytes of the original string with the RSA key given as XML, using SHA-256,
    ''' and returns the signature in Base64. Any failure, such as unreadable key XML, returns an
    ''' empty string with CodError ERR:GENSELLO, which the caller tests.
    ''' </summary>
    Friend Function GetSello(ByVal XMLKey As String, ByVal CadenaOriginal As String, ByRef CodError As String, ByRef MsgError As String) As String
        Dim rsa As New RSACryptoServiceProvider
        ' The True flag only affects GetPreamble. GetBytes adds no byte-order mark, so the signed
        ' bytes are exactly the string's UTF-8 encoding.
        Dim ByteConverter As New UTF8Encoding(True)
        Dim sha256 As New SHA256CryptoServiceProvider()
        Dim signedBytes As Byte()
        Dim originalBytes As Byte()
        Try
            rsa.FromXmlString(XMLKey)
            originalBytes = ByteConverter.GetBytes(CadenaOriginal)
            signedBytes = rsa.SignData(originalBytes, sha256)
            GetSello = Convert.ToBase64String(signedBytes)
        Catch ex As Exception
            CodError = "ERR:GENSELLO"
            MsgError = "Fallo en el proceso de generacion del sello"
            GetSello = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the PictureBox image as BMP bytes. It returns DBNull.Value when the box is Nothing
    ''' or the conversion throws. With no declared return type the result is Object, so callers get
    ''' either a byte array or DBNull.
    ''' </summary>
    Friend Function Image2Bytes(ByVal PB As PictureBox)
        Dim oMS As New System.IO.MemoryStream
        If Not IsNothing(PB) Then
            Try
                Dim Imagen As New System.Drawing.Bitmap(PB.Image)
                Imagen.Save(oMS, System.Drawing.Imaging.ImageFormat.Bmp)
                Image2Bytes = oMS.ToArray
                Imagen.Dispose()
                oMS.Close()
            Catch ex As Exception
                Image2Bytes = System.DBNull.Value
            End Try
        Else
            Image2Bytes = System.DBNull.Value
        End If
    End Function
    ''' <summary>
    ''' Scales an image to fit inside Ancho by Alto while keeping its aspect ratio. Example: a
    ''' 400x400 image and a 200x100 box give ratios 0.5 and 0.25, so 0.25 applies and the result is
    ''' 100x100. An out-of-memory error returns Nothing; other exceptions reach the caller.
    ''' </summary>
    Friend Function CargarImagen(ByVal Imagen As Image, ByVal Ancho As Integer, ByVal Alto As Integer) As Image
        Dim coeficiente As Double
        Dim anchoX As Double, altoX As Double
        Try
            'Calculamos los coeficientes de proporcionalidad
            anchoX = Ancho / Imagen.Width
            altoX = Alto / Imagen.Height
            coeficiente = 0
            'Calculamos cuál es el coeficiente mayor
            If altoX >= anchoX Then
                coeficiente = anchoX
            Else
                coeficiente = altoX
            End If
            'Si la imagen tiene menor tamaño que el recuadro, mantendremos sus proporciones
            If Imagen.Width < Ancho And Imagen.Height < Alto Then
                coeficiente = 1
            End If
            'Aplicamos el coeficiente para buscar el ancho y alto proporcionales
            CargarImagen = (Imagen.GetThumbnailImage(CInt(Imagen.Width * coeficiente), CInt(Imagen.Height * coeficiente), CallBack, IntPtr.Zero))
        Catch ex As OutOfMemoryException
            Debug.Print(ex.Message)
            CargarImagen = Nothing
        End Try
        Exit Function
    End Function
    ''' <summary>
    ''' Tests the settings in a fixed order and returns the first failing code: 1 RAU blank, 2 XML
    ''' folder blank, 7 log folder blank, 3 key bytes missing, 4 certificate bytes missing, 5 key
    ''' name blank, 6 certificate name blank. Zero means all are present.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        ValidaArchivosBaseSAT = 0
        If Len(RAU.Trim) = 0 Then
            ValidaArchivosBaseSAT = 1
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If Len(RAF_XML.Trim) = 0 Then
                ValidaArchivosBaseSAT = 2
            End If
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then
                ValidaArchivosBaseSAT = 7
            End If
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If IsNothing(binarioKey) Then
                ValidaArchivosBaseSAT = 3
            End If
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If IsNothing(binarioCer) Then
                ValidaArchivosBaseSAT = 4
            End If
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If Len(NombreKey.Trim) = 0 Then
                ValidaArchivosBaseSAT = 5
            End If
        End If
        If ValidaArchivosBaseSAT = 0 Then
            If Len(NombreCer.Trim) = 0 Then
                ValidaArchivosBaseSAT = 6
            End If
        End If
    End Function
    ''' <summary>
    ''' Deletes the temporary files in RAU for the given folio, each in its own Try so one failure
    ''' does not skip the rest. File.Delete does not throw for a missing file, so repeated cleanup
    ''' is harmless. The working XML is left alone.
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
    ''' Writes the comprobante to RAU factura&lt;Folio&gt;.xml, replacing any earlier file. It
    ''' writes the root attributes, optional related CFDIs, issuer, receiver, concepts and the
    ''' pago10 payments complement. When Timbrar is True, the TimbreFiscalDigital is added inside
    ''' the same Complemento element.
    ''' </summary>
    Private Sub GeneraFacturaXML(ByVal Comprobante As mdlCFDI3_3.Comprobante3_3, ByVal Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3, ByVal Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3, ByVal Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3, ByVal Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3, ByVal Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3, ByVal Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3, ByVal Addenda As mdlCFDI3_3.Comprobante3_3.Addenda3_3, ByVal ComplementoPagos As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos, ByVal ComplementoPago As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago, ByVal ComplementoDocumentoRelacionado As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago.DoctoRelacionado, ByVal Folio As Long, ByVal Decimales As Integer, ByVal Timbrar As Boolean)
        Dim XML As New System.Xml.XmlTextWriter(RAU & "factura" & Comprobante.Folio & ".xml", System.Text.Encoding.UTF8)
        Dim I As Integer = 0
        ' Amount mask with Decimales zeros after the point. Decimales 2 gives ##########0.00, so
        ' 1234.5 is written as 1234.50.
        Dim mDecimales As String = "##########0." & New String("0"c, Decimales)
        Dim mCantidad As String = "##########0.000000"
        Dim mCantidadMedidas As String = "##########0.000"
        ' Formateamos el archivo xml
        XML.Formatting = Formatting.None
        ' Escribimos la declaración del documento xml
        XML.WriteStartDocument(False)
        ' Escribimos el directorio raiz
        '<cfdi:Comprobante>
        XML.WriteStartElement("cfdi:Comprobante")
        'Escribimos la versión
        XML.WriteAttributeString("Version", Comprobante.Version.Trim)
        'Escribimos el numero de serie
        XML.WriteAttributeString("Serie", Comprobante.Serie.Trim)
        'Escribimos el folio
        XML.WriteAttributeString("Folio", Comprobante.Folio.Trim)
        'Escribimos la fecha
        XML.WriteAttributeString("Fecha", Comprobante.Fecha.Trim)
        'Escribimos el selo 
        XML.WriteAttributeString("Sello", Comprobante.Sello.Trim)
        'Escribimos el numero de certificado 
        XML.WriteAttributeString("NoCertificado", Comprobante.NoCertificado.Trim)
        'Escribimos el certificado 
        XML.WriteAttributeString("Certificado", Comprobante.Certificado.Trim)
        'Escribimos el subtotal 
        XML.WriteAttributeString("SubTotal", Format(Comprobante.SubTotal, "0"))
        'Escribimos el total
        XML.WriteAttributeString("Moneda", Comprobante.Moneda)
        ' SubTotal and Total use mask 0, so they are written as whole numbers.
        XML.WriteAttributeString("Total", Format(Comprobante.Total, "0"))
        'Escribimos el tipo de comprobante 
        XML.WriteAttributeString("TipoDeComprobante", Comprobante.TipoDeComprobante)
        'Escribimos el lugar de expedicion de la factura
        XML.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)
        ' Confirmacion is written only when it is non-empty.
        If Comprobante.Confirmacion > "" Then
            XML.WriteAttributeString("Confirmacion", Comprobante.Confirmacion)
        End If
        'Escribimos los namespaces 
        XML.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/3")
        ' The pago10 prefix is declared on the root, so the Pagos elements below use it without
        ' declaring it again.
        XML.WriteAttributeString("xmlns:pago10", "http://www.sat.gob.mx/Pagos")
        XML.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        XML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd http://www.sat.gob.mx/Pagos http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos10.xsd")
        'Escribimos la información de CFDI3.3 Relacionados CFDI3.3_TIMBRADO - CFDI3_3_RELACIONADOS
        If Not IsNothing(Relacionado.UUID) Then
            XML.WriteStartElement("cfdi:CfdiRelacionados")
            XML.WriteAttributeString("TipoRelacion", Relacionados.TipoDeRelacion)
            For I = 0 To UBound(Relacionado.UUID)
                XML.WriteStartElement("cfdi:CfdiRelacionado")
                XML.WriteAttributeString("UUID", Relacionado.UUID(I).Trim)
                XML.WriteEndElement()
            Next I
            XML.WriteEndElement()
        End If
        'Escribimos la información del Emisor
        XML.WriteStartElement("cfdi:Emisor")
        XML.WriteAttributeString("Rfc", Emisor.Rfc)
        If Emisor.Nombre > "" Then XML.WriteAttributeString("Nombre", Emisor.Nombre)
        XML.WriteAttributeString("RegimenFiscal", Emisor.RegimenFiscal)
        XML.WriteEndElement()
        'Escribimos la información del Receptor
        XML.WriteStartElement("cfdi:Receptor")
        XML.WriteAttributeString("Rfc", Receptor.Rfc)
        If Receptor.Nombre > "" Then XML.WriteAttributeString("Nombre", Receptor.Nombre)
        ' ResidenciaFiscal and NumRegIdTrib are written together, and only for a non-blank
        ' residence other than MEX.
        If Receptor.ResidenciaFiscal > "" Then
            If Not Receptor.ResidenciaFiscal = "MEX" Then
                XML.WriteAttributeString("ResidenciaFiscal", Receptor.ResidenciaFiscal)
                XML.WriteAttributeString("NumRegIdTrib", Receptor.NumRegIdTrib)
            End If
        End If
        XML.WriteAttributeString("UsoCFDI", Receptor.UsoCFDI)
        XML.WriteEndElement()
        'Inicio conceptos CFDI3.3_CONCEPTO - CFDI33_CONCEPTOS
        XML.WriteStartElement("cfdi:Conceptos")
        'Para cada concepto
        Dim UPDetalle As Integer = 0
        UPDetalle = UBound(Concepto.Cantidad)
        I = 0
        ' Concepts are written in array order, with ValorUnitario and Importe formatted as whole
        ' numbers.
        Do While I <= UPDetalle
            XML.WriteStartElement("cfdi:Concepto")
            XML.WriteAttributeString("ClaveProdServ", Concepto.ClaveProdServ(I))
            XML.WriteAttributeString("Cantidad", Concepto.Cantidad(I))
            XML.WriteAttributeString("ClaveUnidad", Concepto.ClaveUnidad(I))
            XML.WriteAttributeString("Descripcion", Concepto.Descripcion(I).Trim)
            XML.WriteAttributeString("ValorUnitario", Format(Concepto.ValorUnitario(I), "0"))
            XML.WriteAttributeString("Importe", Format(Concepto.Importe(I), "0"))
            XML.WriteEndElement()
            I = I + 1
        Loop
        XML.WriteEndElement()
        'Inicio Complemetos CFDI3.3_COMPLEMENTOS - CFDI33_COMPLEMENTO
        XML.WriteStartElement("cfdi:Complemento")
        XML.WriteStartElement("pago10:Pagos")
        XML.WriteAttributeString("Version", ComplementoPagos.Version)
        Dim Secuencia As Integer = 0
        For I = 0 To UBound(ComplementoPago.FechaPago)
            ' Each payment's Secuencia selects which related documents the inner loop writes
            ' beneath it.
            Secuencia = ComplementoPago.Secuencia(I)
            XML.WriteStartElement("pago10:Pago")
            XML.WriteAttributeString("FechaPago", ComplementoPago.FechaPago(I).Trim)
            XML.WriteAttributeString("FormaDePagoP", ComplementoPago.FormaDePagoP(I).Trim)
            XML.WriteAttributeString("MonedaP", ComplementoPago.MonedaP(I).Trim)
            ' TipoCambioP is written only for payments not in MXN, with six decimals.
            If Not ComplementoPago.MonedaP(I).Trim = "MXN" Then
                XML.WriteAttributeString("TipoCambioP", Format(ComplementoPago.TipoCambioP(I), "##########0.000000"))
            End If
            XML.WriteAttributeString("Monto", Format(ComplementoPago.Monto(I), mDecimales))
            XML.WriteAttributeString("NumOperacion", ComplementoPago.NumOperacion(I).Trim)
            ' Each optional bank field is written only when non-blank. A missing array or entry is
            ' swallowed by the empty Catch, so that attribute is simply omitted.
            Try
                If ComplementoPago.RfcEmisorCtaOrd(I).Trim > "" Then XML.WriteAttributeString("RfcEmisorCtaOrd", ComplementoPago.RfcEmisorCtaOrd(I).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.NomBancoOrdExt(I).Trim > "" Then XML.WriteAttributeString("NomBancoOrdExt", ComplementoPago.NomBancoOrdExt(I).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.CtaOrdenante(I).Trim > "" Then XML.WriteAttributeString("CtaOrdenante", ComplementoPago.CtaOrdenante(I).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.RfcEmisorCtaBen(I).Trim > "" Then XML.WriteAttributeString("RfcEmisorCtaBen", ComplementoPago.RfcEmisorCtaBen(I).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.CtaBeneficiario(I).Trim > "" Then XML.WriteAttributeString("CtaBeneficiario", ComplementoPago.CtaBeneficiario(I).Trim)
            Catch ex As Exception

            End Try
            Try
                ' The four payment-chain attributes are written together, and only when
                ' TipoCadPago is non-blank.
                If ComplementoPago.TipoCadPago(I).Trim > "" Then
                    XML.WriteAttributeString("TipoCadPago", ComplementoPago.TipoCadPago(I).Trim)
                    XML.WriteAttributeString("CertPago", ComplementoPago.CertPago(I).Trim)
                    XML.WriteAttributeString("CadPago", ComplementoPago.CadPago(I).Trim)
                    XML.WriteAttributeString("SelloPago", ComplementoPago.SelloPago(I).Trim)
                End If
            Catch ex As Exception

            End Try

            'Escribimos las relaciones del complemento
            Dim UpRelacionados As Integer = 0
            UpRelacionados = UBound(ComplementoDocumentoRelacionado.IdDocumento)
            For pr = 0 To UpRelacionados
                If ComplementoDocumentoRelacionado.Secuencia(pr) = Secuencia Then
                    XML.WriteStartElement("pago10:DoctoRelacionado")
                    XML.WriteAttributeString("IdDocumento", ComplementoDocumentoRelacionado.IdDocumento(pr).Trim)
                    XML.WriteAttributeString("Serie", ComplementoDocumentoRelacionado.Serie(pr).Trim)
                    XML.WriteAttributeString("Folio", ComplementoDocumentoRelacionado.Folio(pr).Trim)
                    XML.WriteAttributeString("MonedaDR", ComplementoDocumentoRelacionado.MonedaDR(pr).Trim)
                    ' TipoCambioDR is written only when the document currency differs from the
                    ' payment currency. It is 1 when the document is in MXN and the stored rate
                    ' otherwise, so a USD payment against an MXN document writes 1.
                    If Not ComplementoDocumentoRelacionado.MonedaDR(pr).Trim = ComplementoPago.MonedaP(I).Trim Then
                        If ComplementoDocumentoRelacionado.MonedaDR(pr).Trim = "MXN" Then
                            XML.WriteAttributeString("TipoCambioDR", "1")
                        Else
                            XML.WriteAttributeString("TipoCambioDR", Format(ComplementoDocumentoRelacionado.TipoCambioDR(pr), mDecimales))
                        End If
                    End If
                    XML.WriteAttributeString("MetodoDePagoDR", ComplementoDocumentoRelacionado.MetodoDePagoDR(pr))
                    XML.WriteAttributeString("NumParcialidad", ComplementoDocumentoRelacionado.NumParcialidad(pr))
                    XML.WriteAttributeString("ImpSaldoAnt", Format(ComplementoDocumentoRelacionado.ImpSaldAnt(pr), mDecimales))
                    XML.WriteAttributeString("ImpPagado", Format(ComplementoDocumentoRelacionado.ImpPagado(pr), mDecimales))
                    XML.WriteAttributeString("ImpSaldoInsoluto", Format(ComplementoDocumentoRelacionado.ImpSaldoInsoluto(pr), mDecimales))
                    XML.WriteEndElement()
                End If
            Next pr

            XML.WriteEndElement() 'DEL PAGO 10:PAGO
        Next I
        XML.WriteEndElement() 'DE PAGO10:PAGOS
        ' The stamp element carries its own tfd namespace declaration and schema location, because
        ' the root declares neither.
        If Timbrar Then
            XML.WriteStartElement("tfd:TimbreFiscalDigital")
            XML.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            XML.WriteAttributeString("Version", Complemento.Version)
            XML.WriteAttributeString("UUID", Complemento.UUID)
            XML.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            XML.WriteAttributeString("RfcProvCertif", Complemento.RfcProvCertif)
            XML.WriteAttributeString("SelloCFD", Complemento.SelloCFD)
            XML.WriteAttributeString("NoCertificadoSAT", Complemento.NoCertificadoSAT)
            XML.WriteAttributeString("SelloSAT", Complemento.SelloSAT)
            XML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd")
            XML.WriteEndElement()
        End If
        XML.WriteEndElement()               'Fin de Complementos
        ' Escribimos el final del documento (</cfdi:Comprobante>)
        XML.WriteEndElement()
        ' Escribimos el archivo xml
        XML.Flush()
        ' Cerramos el archivo XML
        XML.Close()
    End Sub
    ''' <summary>
    ''' Fills the stamp fields of Complemento from the stamping service's answer. All fields are
    ''' cleared first, so they stay empty on an invalid answer. An invalid answer instead collects
    ''' every Error node's codigo and mensaje, shows them, and returns ERR:TIMBRADO.
    ''' </summary>
    Friend Sub GenerarTimbrado(ByRef Respuesta As XmlNode, ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3, ByRef CodError As String, ByRef MsgError As String)
        Complemento.Version = ""
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""
        ' Boolean.Parse throws when esValido is missing or is not True or False. The caller's
        ' Catch turns that into ERR:TIMBRADO.
        If Boolean.Parse(Respuesta.Attributes("esValido").Value) Then
            ' The first child's OuterXml is split on whitespace, so each attribute becomes its own
            ' token of the form Name="value".
            Dim lineasx() As Object = Respuesta.FirstChild.OuterXml.Split()
            Dim UP As Integer = UBound(lineasx)
            For y = 0 To UP
                ' Values are cut out by position. For the 10-character token UUID="abc", Mid from
                ' 7 for 10-7=3 characters yields abc, dropping the name, the equals sign and both
                ' quotes. Each test starts at the prefix length plus 2 and takes the remaining
                ' length minus that start.
                If Mid(lineasx(y).ToString.Trim, 1, 8) = "Version=" Then Complemento.Version = Mid(lineasx(y).ToString.Trim, 10, Len(lineasx(y).ToString.Trim) - 10)
                If Mid(lineasx(y).ToString.Trim, 1, 5) = "UUID=" Then Complemento.UUID = Mid(lineasx(y).ToString.Trim, 7, Len(lineasx(y).ToString.Trim) - 7)
                If Mid(lineasx(y).ToString.Trim, 1, 14) = "FechaTimbrado=" Then Complemento.FechaTimbrado = Mid(lineasx(y).ToString.Trim, 16, Len(lineasx(y).ToString.Trim) - 16)
                If Mid(lineasx(y).ToString.Trim, 1, 14) = "RfcProvCertif=" Then Complemento.RfcProvCertif = Mid(lineasx(y).ToString.Trim, 16, Len(lineasx(y).ToString.Trim) - 16)
                If Mid(lineasx(y).ToString.Trim, 1, 8) = "Leyenda=" Then Complemento.Leyenda = Mid(lineasx(y).ToString.Trim, 10, Len(lineasx(y).ToString.Trim) - 10)
                If Mid(lineasx(y).ToString.Trim, 1, 9) = "SelloCFD=" Then Complemento.SelloCFD = Mid(lineasx(y).ToString.Trim, 11, Len(lineasx(y).ToString.Trim) - 11)
                If Mid(lineasx(y).ToString.Trim, 1, 17) = "NoCertificadoSAT=" Then Complemento.NoCertificadoSAT = Mid(lineasx(y).ToString.Trim, 19, Len(lineasx(y).ToString.Trim) - 19)
                If Mid(lineasx(y).ToString.Trim, 1, 9) = "SelloSAT=" Then Complemento.SelloSAT = Mid(lineasx(y).ToString.Trim, 11, Len(lineasx(y).ToString.Trim) - 11)
            Next y
        Else
            Dim miError As New System.Text.StringBuilder
            miError.Append(vbCrLf)
            ' Each Error node anywhere in the answer adds one line of the form codigo - mensaje.
            For Each e As XmlNode In Respuesta.SelectNodes("//Error")
                miError.Append(e.Attributes("codigo").Value + " - " + e.Attributes("mensaje").Value + vbCrLf)
            Next
            MsgBox(miError.ToString)
            MsgError = miError.ToString.Trim
            CodError = "ERR:TIMBRADO"
        End If
    End Sub
End Class
