' Turns one sale into a CFDI 4.0 electronic invoice: it checks the stamp package, loads the sale
' and warehouse data, assembles the invoice, seals it, has it stamped, stores it and prints it.
' GenerarCFDI4_0 drives every stage in a fixed order. It calls ArmarYRegistrarLaFactura40 to fill
' the Comprobante objects, then calls GeneraFacturaXML three times on the same factura<Folio>.xml
' file: once unsealed, once with Sello and Certificado, and once with the TimbreFiscalDigital
' complement. Between those writes, an XSLT produces the original string that GetSello signs, and
' GenerarTimbrado reads the stamping service reply into the complement. The private fields taken
' from the Almacen row (folder paths, key and certificate bytes and file names) are shared state
' for ValidaArchivosBaseSAT, BorrarArchivosGenerados and GeneraFacturaXML, so they must be loaded
' before those helpers run.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports evdeRia
Imports clsImporteALetra
Imports aviRptFact40
Imports System.Drawing.Image
Imports System.Windows.Forms
Imports clsProcGenerales
Imports System.Drawing
Imports System.Xml
Imports G3SOpenSSLKey
Imports clsFactura.TimbradoFEProduccion

''' <summary>
''' Every call to GenerarCFDI4_0 overwrites the folder, key and certificate fields, so one instance
''' must not generate two invoices at the same time.
''' </summary>
Public Class clsFactura40
    ''' <summary>
    ''' Utilities folder taken from the Almacen row. It holds the XSLT files and every temporary
    ''' file of the invoice being generated (XML, original-string txt, key, certificate, QR).
    ''' GeneraFacturaXML and BorrarArchivosGenerados append file names to it by plain concatenation,
    ''' so the configured value must end with a directory separator.
    ''' </summary>
    Private RAU As String = ""
    Private RAF_PDF As String = "" 'Ruta del archivo de facturas PDF
    Private RAF_XML As String = "" 'Ruta del archivo de facturas XML
    Private RAF_LOG As String = "" 'Ruta donde se almacenan archivos logs
    ''' <summary>
    ''' Filled by DSDatosParaFacturar for the current sale. Only the "Almacen" and "Venta" tables
    ''' are read here, and the whole set is also handed to ArmarYRegistrarLaFactura40.
    ''' </summary>
    Private dsInformacion As DataSet

    'Para leer los emisores y receptores
    Private rsEmisor As SqlClient.SqlDataReader = Nothing
    Private rsExpedido As SqlDataReader = Nothing
    Private rsReceptor As SqlDataReader = Nothing

    Private FoliosRestantes As Integer = 0
    Private UltimoFolio As Integer = 0
    Private NotificarCuandoQueden As Integer = 0

    Private NombreDelReporte As String = ""
    ''' <summary>
    ''' Raw key file bytes from the archivoKey column, or Nothing when the column is DBNull.
    ''' ValidaArchivosBaseSAT returns code 3 when it is Nothing. Otherwise the bytes are written to
    ''' RAU under NombreKey just before signing.
    ''' </summary>
    Private binarioKey As Byte()
    ''' <summary>
    ''' Raw certificate bytes from the archivoCer column, or Nothing when DBNull (validation code
    ''' 4). They are written to RAU under NombreCer, and Comprobante.Certificado is read back from
    ''' that file.
    ''' </summary>
    Private binarioCer As Byte()
    ''' <summary>
    ''' File names used for the temporary key and certificate copies inside RAU. Empty names give
    ''' validation codes 5 and 6.
    ''' </summary>
    Private NombreKey As String = ""
    ''' <summary>
    ''' In demonstration mode this certificate file name also becomes the NoCertificadoSAT value of
    ''' the stamp.
    ''' </summary>
    Private NombreCer As String = ""

    ''' <summary>
    ''' Shared stream reused for writing both the key file and the certificate file. Each write path
    ''' closes it, including the Catch branches.
    ''' </summary>
    Private wFile As FileStream
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader

    'Objetos Mantenimiento
    Private oFacturar As New evdeRia.clsFacturacion
    Private oMantVentas As New evdeRia.clsMantOpCaja
    Private oMantProductos As New evdeRia.clsMantProductos
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oMantPagos As New evdeRia.clsMantPagos
    ''' <summary>
    ''' Converts the invoice total and currency into words for Comprobante.ImporteEnLEtra, which is
    ''' stored with the header data.
    ''' </summary>
    Private oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Private oConsVentas As New evdeRia.clsMantOpCaja
    Private oConsTpoDeMoneda As New evdeRia.clsConsTpoDeMoneda
    Private oMantExecutables As New evdeRia.clsMantExecutables
    ''' <summary>
    ''' Gives the PAC credentials and stamp counts before invoicing, and records one used stamp
    ''' after a successful stamping.
    ''' </summary>
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    ''' <summary>
    ''' Persistence calls for every part of the CFDI. Each call returns a reader whose "Resultado"
    ''' column is compared with "OK".
    ''' </summary>
    Private oMantCFDI40 As New evdeRia.clsMantCFDI40

    'Objetos de presentacion
    Private oRptFact40 As New aviRptFact40.clsRptFact40

    ''' <summary>
    ''' GetThumbnailImage requires an abort delegate; MycallBack always returns False, so thumbnail
    ''' creation is never aborted.
    ''' </summary>
    Dim CallBack As New GetThumbnailImageAbort(AddressOf MycallBack)

    ''' <summary>
    ''' Abort callback for GetThumbnailImage; it never asks for an abort.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Generates one invoice for the sale identified by Almacen, Caja, Operacion and Consecutivo.
    ''' Results come back through the ByRef parameters: PDF and XML names and paths, serie and
    ''' folio, plus CodError and MsgError. An empty CodError or "WARNING" counts as success. When
    ''' TipoDeProceso is True, most errors also appear in a message box. Each early Exit Sub hides
    ''' and disposes the progress form first. If assembly fails (ArmarYRegistrarLaFactura40 returns
    ''' non-zero), every later stage is skipped and its codes are left as set.
    ''' </summary>
    Public Sub GenerarCFDI4_0(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean, ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String, ByVal PCECFDI As Boolean, ByVal PCGCFDISP As Boolean, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "", Optional ByRef xSerie As String = "", Optional ByRef xFolio As String = "")
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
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

        Dim TimbresUtilizados As Long = 0
        Dim i As Integer = 0
        Dim x As Integer = 0

        Dim Decimales As Integer = 0
        Dim UsuarioPAC As String = ""
        Dim PasswordPAC As String = ""
        Dim TimbresPaquete As Integer = 0
        Dim TimbresDisponibles As Integer = 0
        Dim GenerarCSD As Integer = 0
        Dim LCSD As Integer = 0
        Dim FechaAdquisicion As String = ""
        Dim FechaVigencia As String = ""
        Dim fV As New Date
        Dim AFV As String = Nothing
        ' Today's date formatted as yyyy-MM-dd. Because both strings share that zero-padded
        ' layout, the expiry test below can compare them as plain strings.
        Dim FechaSys As Date = Now()
        Dim AFAS As String = Format(FechaSys, "yyyy-MM-dd")
        Dim RecargarArchivos As Boolean = True
        Dim AFRR As String = ""
        Dim pbQR As PictureBox = Nothing

        Servidor = SRV
        BaseDeDatos = BDD

        ' Progress form shown for the whole run. Its boolean properties are set as each stage
        ' starts and finishes.
        Dim FAvance As New frmAvance
        FAvance.Show()
        FAvance.Refresh()

        FAvance.TimbresDisponibles = True

        ' Demonstration mode uses fixed credentials and skips the package, expiry and stamp-count
        ' checks. TimbresDisponibles and TimbresPaquete stay 0.
        If VersionDeDemostracion = True Then
            UsuarioPAC = "test"
            PasswordPAC = "TEST"
        Else
            'Validamos que tengamos timbres disponibles
            i = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(GenerarCSD, LCSD, UsuarioPAC, PasswordPAC, TimbresDisponibles, TimbresPaquete, FechaAdquisicion, FechaVigencia)
            If i > 0 Then
                FAvance.Hide()
                FAvance.Dispose()
                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & i.ToString.Trim & "]"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                Exit Sub
            Else
                ' The package is valid for one year after FechaVigencia. The year, month and day
                ' are cut by position, which assumes a yyyy-MM-dd layout. A value whose first four
                ' characters are year Y gives AFV with year Y+1 and the same month and day.
                If FechaVigencia.Trim > "" Then
                    Dim yFV As Integer = 0
                    Dim mFV As String = ""
                    Dim dFV As String = ""

                    ' A non-numeric year becomes 0. A non-numeric month or day becomes an empty
                    ' piece, and CDate on the resulting text then throws.
                    yFV = CInt(IIf(IsNumeric(Mid(FechaVigencia, 1, 4)), Mid(FechaVigencia, 1, 4), 0))
                    mFV = IIf(IsNumeric(Mid(FechaVigencia, 6, 2)), Mid(FechaVigencia, 6, 2), "")
                    dFV = IIf(IsNumeric(Mid(FechaVigencia, 9, 2)), Mid(FechaVigencia, 9, 2), "")

                    AFV = (yFV + 1) & "-" & mFV & "-" & dFV
                    fV = CDate(AFV)
                    ' The package counts as expired when today's string is equal to or later than
                    ' AFV, so the last valid day is the day before AFV.
                    If AFAS >= AFV Then
                        FAvance.Hide()
                        FAvance.Dispose()
                        CodError = "ERR.VIGENCIA"
                        MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."
                        If TipoDeProceso Then
                            MsgBox(CodError & " " & MsgError)
                        End If
                        Exit Sub
                    End If

                    ' Within 10 days of expiry the run only warns. The "WARNING" code is tolerated
                    ' later, when the stamping result is checked, so it does not stop the invoice.
                    If FechaSys >= fV.AddDays(-10) Then
                        CodError = "WARNING"
                        MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."
                        If TipoDeProceso Then
                            MsgBox(CodError & " " & MsgError)
                        End If
                    End If
                End If
            End If

            FAvance.Disponibles = TimbresDisponibles
            FAvance.TDisponibles = True
            FAvance.Refresh()

            ' Runs only outside demonstration mode. This message box is shown even when
            ' TipoDeProceso is False.
            If TimbresDisponibles <= 0 Then
                FAvance.Hide()
                FAvance.Dispose()
                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES"
                MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"
                Exit Sub
            End If
        End If

        FAvance.RecopilandoInformacion = True

        ' Single data load for the sale. Its "Almacen" and "Venta" tables are checked here, and
        ' the whole set is passed on for assembly.
        dsInformacion = oFacturar.DSDatosParaFacturar(BDD, SRV, Almacen, Caja, Operacion, Consecutivo)
        FAvance.RInformacion = True
        FAvance.Refresh()

        'Se inicializan las variables para la carpeta de generacion de facturas, etc
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' DBNull is mapped to Nothing, so ValidaArchivosBaseSAT can detect a missing key or
            ' certificate with IsNothing.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            If TipoDeProceso Then
                MsgBox(CodError & " " & MsgError)
            End If
            FAvance.Hide()
            FAvance.Dispose()
            Exit Sub
        End If

        'Validamos que la venta no haya sido facturada con anterioridad
        If dsInformacion.Tables("Venta").Rows.Count > 0 Then
            ' A non-zero invoice number means the sale was already invoiced. This message box is
            ' always shown, whatever TipoDeProceso says.
            If dsInformacion.Tables("Venta").Rows(0).Item("Numero de factura") > 0 Then
                CodError = "ERR:FACTURA.OK"
                MsgError = "La venta ya ha sido facturada con el numero FOLIO:[" & dsInformacion.Tables("Venta").Rows(0).Item("Numero de factura") & "]. SERIE:[" & dsInformacion.Tables("Venta").Rows(0).Item("Letra de factura") & "]. FECHA[" & dsInformacion.Tables("Venta").Rows(0).Item("Fecha de factura") & "]. PROCESO CANCELADO"

                MsgBox(CodError & " " & MsgError)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            Else
                'Validamos que la venta cuente con cliente
                If IsNumeric(dsInformacion.Tables("Venta").Rows(0).Item("Cliente")) Then
                    If dsInformacion.Tables("Venta").Rows(0).Item("Cliente") = 0 Then
                        CodError = "ERR.CLIENTE"
                        MsgError = "La venta seleccionada no tiene asignado un cliente. LA VENTA NO PUEDE SER FACTURADA"
                        If TipoDeProceso Then
                            MsgBox(CodError & " " & MsgError)
                        End If
                        FAvance.Hide()
                        FAvance.Dispose()
                        Exit Sub
                    End If
                Else
                    CodError = "ERR.CLIENTE"
                    MsgError = "La venta seleccionada no tiene asignado un cliente. LA VENTA NO PUEDE SER FACTURADA"
                    If TipoDeProceso Then
                        MsgBox(CodError & " " & MsgError)
                    End If
                    FAvance.Hide()
                    FAvance.Dispose()
                    Exit Sub
                End If
            End If
        Else
            CodError = "ERR.VENTA"
            MsgError = "La venta seleccionada no existe. LA VENTA NO PUEDE SER FACTURADA"
            If TipoDeProceso Then
                MsgBox(CodError & " " & MsgError)
            End If
            FAvance.Hide()
            FAvance.Dispose()
            Exit Sub
        End If

        'Validamos los archivos del SAT configurados
        i = ValidaArchivosBaseSAT()
        If i > 0 Then CodError = "ERR:BASESAT" & i.ToString
        Select Case i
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
        'Mensajeria
        If i > 0 Then
            If TipoDeProceso Then
                MsgBox(CodError & " " & MsgError)
            End If
            FAvance.Hide()
            FAvance.Dispose()
            Exit Sub
        End If

        'Validamos las rutas para la grabacion original de archivos PDF, XML, logs (para grabar la factura actual)
        Try
            ' The last character of the trimmed path, which is expected to be the trailing
            ' separator, is dropped before the folder is checked or created. A failure here only
            ' shows a message, and the run continues.
            If RAU.ToString.Trim > "" Then
                If Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            ' The PDF folder is not required by ValidaArchivosBaseSAT; it is created only when
            ' configured.
            If RAF_PDF.ToString.Trim > "" Then
                If Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) = False Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        'Nos aseguramos de haber obtenido los calores para armar el objeto full XML
        'El objeto XML se termina armando y se almacena en la tabla de facturas, esto con la finalidad de que lo podamos reimprimir
        If i = 0 Then
            FAvance.ArmandoFactura = True
            FAvance.Refresh()
            ' Fills all the Comprobante objects and returns 0 on success; the same 0 test gates
            ' every stage that follows. Decimales goes in here before GeneraFacturaXML uses it for
            ' amount formats.
            i = ArmarYRegistrarLaFactura40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, TipoDeComprobante, dsInformacion, Decimales, Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, CodError, MsgError)

            If i = 0 Then
                ' The serie and folio are returned as soon as assembly succeeds, even if sealing
                ' or stamping fails later.
                xSerie = Comprobante.Serie.Trim
                xFolio = Comprobante.Folio.Trim
                FAvance.AFactura = True
                FAvance.Refresh()
            End If
        End If

        If i = 0 Then
            FAvance.GenerandoXML = True
            FAvance.Refresh()

            'Se genera archivo XML de cfdi sin certificado, sin sello y sin timbre
            'pero con lugar para timbrar y añadir los datos al final
            GeneraFacturaXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, TimbresUtilizados, Decimales, False)
            ' The amount in words is not written into the XML. It is only stored with the header
            ' data further down.
            Comprobante.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante.Total, Comprobante.Moneda)

            'Validamos timbres disponibles, para que sepa cuantos faltan
            If TimbresDisponibles <= TimbresPaquete Then
                If VersionDeDemostracion Then

                Else
                    MsgBox("Actualmente quedan " & TimbresDisponibles & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                End If
            End If

            'Archivos necesarios para la generacion del sello
            If Not System.IO.File.Exists(Path.Combine(RAU, "cadenaoriginal_4_0.xslt")) Then
                CodError = "CO40.XSLT"
                MsgError = "No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            If Not System.IO.File.Exists(Path.Combine(RAU, "utilerias.xslt")) Then
                CodError = "UTILERIAS.XSLT"
                MsgError = "No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            ' Checks with Path.Combine, while GeneraFacturaXML builds the same name by
            ' concatenation. The two paths match only when RAU ends with a separator.
            If Not System.IO.File.Exists(Path.Combine(RAU, "factura" & Comprobante.Folio & ".xml")) Then
                CodError = "FACTURA.XML"
                MsgError = "No existe el archivo de factura XML correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            ' Compiled once here and used for one transform, from the unsealed XML to the
            ' original-string text file.
            Dim myTransformacion As New System.Xml.Xsl.XslCompiledTransform

            Try
                myTransformacion.Load(Path.Combine(RAU, "cadenaoriginal_4_0.xslt"))
            Catch ex As Exception
                CodError = "ERR:CADORIG.TXT"
                MsgError = "No se cargo el archivo xslt para generar la cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End Try

            Try
                ' Writes the original string to factura<Folio>.txt, which is then read back and
                ' signed.
                myTransformacion.Transform(Path.Combine(RAU, "factura" & Comprobante.Folio & ".xml"), Path.Combine(RAU, "factura" & Comprobante.Folio & ".txt"))
            Catch ex As Exception
                CodError = "ERR:CADORIG.TXT"
                MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End Try

            If Not System.IO.File.Exists(Path.Combine(RAU, "factura" & Comprobante.Folio & ".txt")) Then
                CodError = "ERR:FACTURA.TXT"
                MsgError = "No se genero el archivo de factura .txt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------
            'La ruta de utilerias contiene archivos de la aplicación y archivos temporales para la generacion de facturas
            'Primero copiamos el archivo realmente (binario) para el uso común (.PEM)
            If System.IO.File.Exists(Path.Combine(Me.RAU.Trim, Me.NombreKey.Trim)) Then
                System.IO.File.Delete(Path.Combine({Me.RAU.Trim & Me.NombreKey.Trim}))
            End If
            Try
                wFile = New FileStream(Path.Combine(RAU.Trim, NombreKey.Trim), FileMode.Create)
                wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
                wFile.Close()
                If Not System.IO.File.Exists(Path.Combine(Me.RAU.Trim, Me.NombreKey.Trim)) Then
                    CodError = "ERR:PEM"
                    MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                    If TipoDeProceso Then
                        MsgBox(CodError & " " & MsgError)
                    End If
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                    FAvance.Hide()
                    FAvance.Dispose()
                    Exit Sub
                End If
            Catch ex As Exception
                If Not IsNothing(wFile) Then wFile.Close()
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End Try
            'Convertimos archivos a formato de una sola linea
            Dim SelloKey As String = Nothing
            Dim FactOriginal As String = Nothing
            Dim Sello As String = Nothing
            ' The key file and the original-string file are both read back through
            ' QuitarSaltosAUnArchivo before signing.
            SelloKey = QuitarSaltosAUnArchivo(Path.Combine(Me.RAU, Me.NombreKey.Trim))
            FactOriginal = QuitarSaltosAUnArchivo(Path.Combine(Me.RAU, "factura" & Comprobante.Folio & ".txt"))


            'Generamos el sello
            Dim oEncodePemKey As New G3SOpenSSL
            ' GetSello hands this value to RSACryptoServiceProvider.FromXmlString, so it must be
            ' an RSA key in XML form.
            Dim Key As String = oEncodePemKey.DecodePEMKey(SelloKey)

            ' GetSello returns an empty string and sets CodError and MsgError on failure. The
            ' empty seal is the only failure signal checked here.
            Sello = GetSello(Key, FactOriginal, CodError, MsgError)
            If Sello.Trim = "" Then
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If


            'Generamos el archivo .txt del certificado
            If System.IO.File.Exists(Path.Combine(Me.RAU, Me.NombreCer.Trim)) Then
                System.IO.File.Delete(Path.Combine({Me.RAU, Me.NombreCer.Trim}))
            End If
            Try
                wFile = New FileStream(Path.Combine(RAU.Trim, NombreCer.Trim), FileMode.Create)
                wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
                wFile.Close()
                If Not System.IO.File.Exists(Path.Combine({RAU.Trim & NombreCer.Trim})) Then
                    CodError = "ERR:CER.TXT"
                    MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                    If TipoDeProceso Then
                        MsgBox(CodError & " " & MsgError)
                    End If
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                    FAvance.Hide()
                    FAvance.Dispose()
                    Exit Sub
                End If
            Catch ex As Exception
                If Not IsNothing(wFile) Then wFile.Close()
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End Try

            FAvance.SellandoFactura = True
            FAvance.Refresh()

            ' Seal and certificate are set before the second write, so the XML sent for stamping
            ' carries both.
            Comprobante.Sello = Sello
            Comprobante.Certificado = QuitarSaltosAUnArchivo(Path.Combine(Me.RAU, Me.NombreCer.Trim))
            ' Second write overwrites factura<Folio>.xml with the sealed, still unstamped invoice
            ' that the stamping service receives.
            GeneraFacturaXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, TimbresUtilizados, Decimales, False)

            FAvance.SFactura = True
            FAvance.Refresh()

            'Timbramos la factura
            FAvance.TimbrandoFactura = True
            FAvance.Refresh()

            ' Demonstration mode fills the stamp with fixed values and makes no service call.
            ' NoCertificadoSAT takes the local certificate file name.
            If VersionDeDemostracion = True Then
                'Por pruebas
                Complemento.Version = "2.1"
                Complemento.UUID = "SINVALOR-7FF6-43EC-A705-3EE2DE7A3048"
                Complemento.FechaTimbrado = "2018-01-01T12:22:22"
                Complemento.SelloCFD = "===SELLOCFD===ciQ4QSyjhrKNp8kFhOcEt/yoWBR8L+jjSJ4QYqTv/FYVoA/xOO8N04do71xVeYtt99QD0WLJs946bcADNRgI4aqOabVlGha21fwrsbbOuYaUyWOb3OOsM3KD6a4QZkPFDueaBuJyNM+WzcCBodw5+1rImw3j057TJAnamQC5ifo="
                Complemento.Leyenda = ""
                Complemento.RfcProvCertif = "XXXX010101XXX"
                Complemento.NoCertificadoSAT = NombreCer.Trim
                Complemento.SelloSAT = "===SELLO_SAT===ZmD0r+fTwiYiW7HfmrIPK5J4mVNwvEKWXrhfyg8yDxuCEvM7+kRpN0zgdyaC4m6EsOPRQLyOYJtVRpCae3FMGhbq3OmbrFCR9XZ4TvprIQm8WBoobBUCRNrclT5bX/K1KcWZv8GsGFzyQw6ZHRAdci7wHEaYSES/G3qI="

                FAvance.TFactura = True
                FAvance.Refresh()
            Else
                'Por el proceso normal
                Dim Timbrado As wsTimbrado = New wsTimbrado
                Try
                    Dim ResultadoXMLNode As XmlNode = Timbrado.obtenerTimbrado(QuitarSaltosAUnArchivo(Path.Combine(Me.RAU, "factura" & Comprobante.Folio & ".xml")), UsuarioPAC, PasswordPAC)

                    'Interpretamos la respuesta y la convertimos
                    GenerarTimbrado(ResultadoXMLNode, Complemento, CodError, MsgError)
                Catch ex As Exception
                    CodError = "ERR:TIMBRADO"
                    MsgError = ex.Message
                End Try

                FAvance.TFactura = True
                FAvance.Refresh()
            End If

            'Timbramos y regrabamos el archivo que quedo sin timbre
            If CodError.Trim = "" Or CodError = "WARNING" Then
                'registramos los timbrados utilizados
                If Not VersionDeDemostracion Then
                    Dim FechaVencimiento As String = ""
                    Dim UsuarioVencimiento As String = ""
                    ' When counting fails, CodError and MsgError take the returned expiry values
                    ' only if FechaVencimiento is non-empty. Nothing later tests them, so the run
                    ' still continues.
                    If Not oPGTimbres.ContabilizarUnTimbreUtilizado(GenerarCSD, LCSD, FechaVencimiento, UsuarioVencimiento) Then
                        If FechaVencimiento > "" Then
                            CodError = FechaVencimiento
                            MsgError = UsuarioVencimiento
                        End If
                    End If
                    'incremetamos el consecutivo
                    Dim rsdatos2 As SqlDataReader = Nothing
                    ' A reader without rows or with "NOK" in "Resultado" shows a message but does
                    ' not stop the invoice.
                    rsdatos2 = oMantAlmacenes.IncrementaConsecutivoFacturas(BDD, SRV, Almacen, Caja)
                    If rsdatos2.HasRows = True Then
                        rsdatos2.Read()
                        If rsdatos2.Item("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al incrementar el consecutivo de facturas local. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
                        End If
                    Else
                        MsgBox("Ocurrio un error al incrementar el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
                    End If
                    rsdatos2.Close()
                    Dim rsdatos3 As SqlDataReader = Nothing
                    ' Records the folio, serie and version "4.0" for this sale.
                    rsdatos3 = oMantVentas.RegrabarVentaFacturada(BDD, SRV, Almacen, Caja, Operacion, Comprobante.Folio, Comprobante.Serie, "4.0")
                    If rsdatos3.HasRows Then
                        rsdatos3.Read()
                        If rsdatos3.Item("Resultado") = "NOK" Then
                            MsgBox("No se pudo registrar el numero de factura en la venta")
                        End If
                    End If
                    rsdatos3.Close()
                End If
            Else
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            'SI vamos a timbrar la factura, esta se debe regrabar de nuevo despues del proceso de la addenda
            GeneraFacturaXML(Comprobante, InformacionGlobal, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, PCECFDI, PCGCFDISP, TimbresUtilizados, Decimales, True)

            FAvance.GXML = True

            If Not System.IO.File.Exists(Path.Combine(RAU, "factura" & Comprobante.Folio & ".xml")) Then
                CodError = "ERR:FACTURA.XML"
                MsgError = "No existe el archivo de factura XML sellado correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            'Generamos el codigo de QR para la representación impresa de la factura
            Dim oCodigoQR As New clsGeneraCodigoQR33
            ' The QR image is written to RAU as CodigoQR<Folio>.jpg, built from both RFCs, the
            ' total, the UUID and the seal. Success is judged only by whether the file exists
            ' afterwards.
            oCodigoQR.GenerarQR(RAU, "CodigoQR" & Comprobante.Folio & ".jpg", Emisor.Rfc, Receptor.Rfc, Comprobante.Total, Complemento.UUID, Comprobante.Sello, CodError, MsgError)

            If Not System.IO.File.Exists(Path.Combine(RAU, "CodigoQR" & Comprobante.Folio & ".jpg")) Then
                CodError = "ERR:CODIGOQR.JPG"
                MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                FAvance.Hide()
                FAvance.Dispose()
                Exit Sub
            End If

            'Obtenemos la imagen
            Dim myfile As System.Drawing.Image = System.Drawing.Image.FromFile(Path.Combine(RAU, "CodigoQR" & Comprobante.Folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))

            Try
                pbQR = New PictureBox
                ' Called with the image's own width and height, so the scale factor is 1 and this
                ' yields a same-size copy that no longer depends on the file.
                pbQR.Image = CargarImagen(myfile, myfile.Width, myfile.Height)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myfile.Dispose()

            'Generamos la cadena original
            Complemento.CadenaOriginal = "||"

            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.Version & "|"
            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.UUID & "|"
            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.FechaTimbrado & "|"
            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.RfcProvCertif & "|"
            If Not IsNothing(Complemento.Leyenda) Then
                If Complemento.Leyenda.ToString.Trim > "" Then
                    Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.Leyenda & "|"
                End If
            End If
            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.SelloCFD & "|"
            Complemento.CadenaOriginal = Complemento.CadenaOriginal & Complemento.NoCertificadoSAT & "||"


            'Si la factura ha sido timbrada, deberemos de mover de lugar los archivos
            'hacia las carpetas de facturas en el almacen correspondiente
            Dim bMovioXML As Boolean = True
            Try
                ' Same name pattern as the returned XML name. File.Move throws if the target
                ' already exists; the Catch then reports it and the stamped XML stays in RAU.
                System.IO.File.Move(Path.Combine(Me.RAU, "factura" & Comprobante.Folio & ".xml"), Path.Combine(RAF_XML, Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"))
                System.IO.File.Move(Path.Combine(Me.RAU, "logShellErr_CO" & Comprobante.Folio & ".txt"), Path.Combine(RAF_LOG, "logShellErr_CO" & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".txt"))
            Catch ex As Exception
                If System.IO.File.Exists(Path.Combine(Me.RAU, "factura" & Comprobante.Folio & ".xml")) Then
                    bMovioXML = False
                    CodError = "ERR:MOVER.XML"
                    MsgError = "No se pudo colocar el archivo XML sellado en la ruta de facturas XML. " & ex.Message
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                End If
            End Try

            ' Runs on success as well, deleting the temporary key, certificate, original-string
            ' txt and QR files from RAU.
            BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

            'Comenzamos a grabar toda la informacion de la factura
            RecargarArchivos = True

            'Grabamos la informacion de la factura
            FAvance.GrabandoInformacion = True
            ' Saving is a chain: each later step runs only while RecargarArchivos stays True, and
            ' any non-OK or empty reader turns it False. The header is first created by
            ' GrabarDatosComprobante40 and then filled by RegrabarDatosComprobante40.
            rsDatos = oMantCFDI40.GrabarDatosComprobante40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo)
            If rsDatos.HasRows Then
                rsDatos.Read()
                If rsDatos.Item("Resultado") = "OK" Then
                    rsDatos.Close()
                    rsDatos = oMantCFDI40.RegrabarDatosComprobante40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Comprobante.Version, Comprobante.Serie, Comprobante.Folio, Comprobante.Fecha, Comprobante.Sello, Comprobante.FormaDePago, Comprobante.NoCertificado, Comprobante.Certificado, Comprobante.CondicionesDePago, Comprobante.SubTotal, Comprobante.Descuento, Comprobante.TipoCambio, Comprobante.Moneda, Comprobante.Total, Comprobante.ImporteEnLEtra, Comprobante.TipoDeComprobante, Comprobante.Exportacion, Comprobante.MetodoPago, Comprobante.LugarExpedicion, Comprobante.Confirmacion, Impuestos.TotalImpuestosRetenidos, Impuestos.TotalImpuestosTrasladados)
                    If rsDatos.HasRows Then
                        rsDatos.Read()
                        If rsDatos.Item("Resultado") = "OK" Then
                            rsDatos.Close()
                        Else
                            rsDatos.Close()
                            RecargarArchivos = False
                        End If
                    Else
                        rsDatos.Close()
                        RecargarArchivos = False
                    End If

                    If RecargarArchivos = True Then
                        'Grabamos la informacion global de la factura
                        If Not IsNothing(InformacionGlobal.Periodicidad) Then
                            ' Global information is saved whenever Periodicidad is set. This check
                            ' does not look at the receptor, unlike the XML writer.
                            rsDatos = oMantCFDI40.GrabarInformacionGlobal40(BDD, SRV, Almacen, Caja, Operacion, 0, i, InformacionGlobal.Periodicidad, InformacionGlobal.Meses, InformacionGlobal.Año)
                            If rsDatos.HasRows Then
                                rsDatos.Read()
                                If rsDatos.Item("Resultado") = "OK" Then
                                    rsDatos.Close()
                                Else
                                    rsDatos.Close()
                                    RecargarArchivos = False
                                End If
                            Else
                                rsDatos.Close()
                                RecargarArchivos = False
                            End If
                        End If
                    End If

                    If RecargarArchivos = True Then
                        'Grabamos los UUID relacionados de la factura {CfdiRelacionados}
                        If Not IsNothing(Relacionado.UUID) Then
                            Dim TotalRelacionados As Integer = UBound(Relacionado.UUID)
                            i = 0
                            While i <= TotalRelacionados
                                If Not IsNothing(Relacionado.UUID(i)) Then
                                    rsDatos = oMantCFDI40.GrabarUUIDRelacionados40(BDD, SRV, Almacen, Caja, Operacion, 0, i, Relacionados.TipoDeRelacion, Relacionado.UUID(i))
                                    If rsDatos.HasRows Then
                                        rsDatos.Read()
                                        If rsDatos.Item("Resultado") = "OK" Then
                                            rsDatos.Close()
                                        Else
                                            rsDatos.Close()
                                            RecargarArchivos = False
                                        End If
                                    Else
                                        rsDatos.Close()
                                        RecargarArchivos = False
                                    End If
                                End If
                                i = i + 1
                            End While
                        End If
                    End If


                    If RecargarArchivos = True Then
                        'Grabamos los datos del emisor de la factura
                        rsDatos = oMantCFDI40.RegrabarDatosEmisor40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Emisor.Numero, Emisor.Rfc, Emisor.Nombre, Emisor.RegimenFiscal, Emisor.FacAtrAdquiriente)
                        If rsDatos.HasRows Then
                            rsDatos.Read()
                            If rsDatos.Item("Resultado") = "OK" Then
                                rsDatos.Close()
                            Else
                                rsDatos.Close()
                                RecargarArchivos = False
                            End If
                        Else
                            rsDatos.Close()
                            RecargarArchivos = False
                        End If
                    End If

                    If RecargarArchivos = True Then
                        'Grabamos los datos del receptor de la factura
                        rsDatos = oMantCFDI40.RegrabarDatosReceptor40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Receptor.Numero, Receptor.Rfc, Receptor.Nombre, Receptor.DomicilioFiscalReceptor, Receptor.ResidenciaFiscal, Receptor.NumRegIdTrib, Receptor.RegimenFiscalReceptor, Receptor.UsoCFDI)
                        If rsDatos.HasRows Then
                            rsDatos.Read()
                            If rsDatos.Item("Resultado") = "OK" Then
                                rsDatos.Close()
                            Else
                                rsDatos.Close()
                                RecargarArchivos = False
                            End If
                        Else
                            rsDatos.Close()
                            RecargarArchivos = False
                        End If
                    End If

                    If RecargarArchivos = True Then
                        'Grabamos los conceptos de la factura e impuestos
                        Dim TotalConceptos As Integer = 0
                        ' Concept arrays are parallel and share index i. UBound of Cantidad sets
                        ' how many concepts are saved, so every concept array needs at least that
                        ' many elements.
                        TotalConceptos = UBound(Concepto.Cantidad)

                        i = 0
                        Dim PCo As Integer = 0
                        While i <= TotalConceptos
                            ' PCo starts at 0 for each concept and takes the concept's Secuencia
                            ' only after the concept row is saved. The tax, third-party, customs
                            ' and property rows of that concept are all keyed by it.
                            PCo = Nothing
                            rsDatos = oMantCFDI40.GrabarDatosConcepto40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Concepto.Secuencia(i), Concepto.ClaveProdServ(i), Concepto.NoIdentificacion(i), Concepto.Cantidad(i), Concepto.ClaveUnidad(i), Concepto.Unidad(i), Concepto.Descripcion(i), Concepto.ValorUnitario(i), Concepto.Importe(i), Concepto.Descuento(i), Concepto.ObjetoImp(i))
                            If rsDatos.HasRows Then
                                rsDatos.Read()
                                If rsDatos.Item("Resultado") = "OK" Then
                                    PCo = Concepto.Secuencia(i)
                                    rsDatos.Close()

                                    'Grabamos los impuestos, primero retenciones
                                    If Not IsNothing(ConImpR.Importe) Then
                                        Dim impT1 As Integer = 0
                                        impT1 = UBound(ConImpR.Importe)
                                        Dim iii As Integer = 0

                                        For iii = 0 To impT1
                                            If Not IsNothing(ConImpR.Impuesto(iii)) Then
                                                If ConImpR.Secuencia(iii) = Concepto.Secuencia(i) Then
                                                    rsDatos = oMantCFDI40.GrabarDatosImpuestosRT40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, PCo, ConImpR.Base(iii), "R", ConImpR.Impuesto(iii), ConImpR.TipoFactor(iii), ConImpR.TasaOCuota(iii), ConImpR.Importe(iii), ConImpR.ClaveImpuesto(iii), ConImpR.Porcentaje(iii))
                                                    rsDatos.Close()
                                                End If
                                            End If
                                        Next
                                    End If


                                    'Despues los traslados
                                    If Not IsNothing(ConImpT.Importe) Then
                                        Dim impT1 As Integer = 0
                                        impT1 = UBound(ConImpT.Importe)
                                        Dim iii As Integer = 0

                                        For iii = 0 To impT1
                                            If Not IsNothing(ConImpT.Impuesto(iii)) Then
                                                If ConImpT.Secuencia(iii) = Concepto.Secuencia(i) Then
                                                    rsDatos = oMantCFDI40.GrabarDatosImpuestosRT40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, PCo, ConImpT.Base(iii), "T", ConImpT.Impuesto(iii), ConImpT.TipoFactor(iii), ConImpT.TasaOCuota(iii), ConImpT.Importe(iii), ConImpT.ClaveImpuesto(iii), ConImpT.Porcentaje(iii))
                                                    rsDatos.Close()
                                                End If
                                            End If
                                        Next
                                    End If

                                    rsDatos.Close()

                                    'Grabamos los ACuentaTerceros por Concepto (Si es que tiene)
                                    If Not IsNothing(ConACT.RfcACuentaTerceros) Then
                                        Dim a As Integer = 0
                                        Dim j As Integer = UBound(ConACT.RfcACuentaTerceros)

                                        For a = 0 To j
                                            If ConACT.Secuencia(a) = Concepto.Secuencia(i) Then
                                                rsDatos = oMantCFDI40.GrabarDatosACuentaTerceros40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, PCo, ConACT.RfcACuentaTerceros(a), ConACT.NombreACuentaTerceros(a), ConACT.RegimenFiscalACuentaTerceros(a), ConACT.DomicilioFiscalACuentaTerceros(a))
                                                rsDatos.Close()
                                            End If
                                        Next
                                    End If
                                    rsDatos.Close()

                                    'Grabamos los InformacionAduanera por Concepto (Si es que tiene)
                                    If Not IsNothing(ConIA.NumeroPedimento) Then
                                        Dim a As Integer = 0
                                        Dim j As Integer = UBound(ConIA.NumeroPedimento)

                                        For a = 0 To j
                                            If ConIA.Secuencia(a) = Concepto.Secuencia(i) Then
                                                rsDatos = oMantCFDI40.GrabarDatosInformacionAduanera40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, PCo, ConIA.NumeroPedimento(a))
                                                rsDatos.Close()
                                            End If
                                        Next
                                    End If
                                    rsDatos.Close()

                                    'Grabamos los CuentaPredial por Concepto (Si es que tiene)
                                    If Not IsNothing(ConCP.Numero) Then
                                        Dim a As Integer = 0
                                        Dim j As Integer = UBound(ConCP.Numero)

                                        For a = 0 To j
                                            If ConCP.Secuencia(a) = Concepto.Secuencia(i) Then
                                                rsDatos = oMantCFDI40.GrabarDatosCuentaPredial40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, PCo, ConCP.Numero(a))
                                                rsDatos.Close()
                                            End If
                                        Next
                                    End If
                                    rsDatos.Close()

                                    'Si existen/hay partes a grabar
                                    If Not IsNothing(ConPT.Cantidad) Then
                                        'Grabamos los catos de la parte
                                        Dim TotalPartes As Integer = 0
                                        TotalPartes = UBound(ConPT.Cantidad)
                                        Dim a As Integer = 0

                                        For a = 0 To TotalPartes
                                            If Not IsNothing(ConPT.ClaveProdServ(a)) Then
                                                If ConPT.Secuencia(a) = Concepto.Secuencia(i) Then
                                                    rsDatos = oMantCFDI40.GrabarDatosParte40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Concepto.Secuencia(i), ConPT.ClaveProdServ(a), ConPT.NoIdentificacion(a), ConPT.Cantidad(a), ConPT.Unidad(a), ConPT.Descripcion(a), ConPT.ValorUnitario(a), ConPT.Importe(a))
                                                    If rsDatos.HasRows Then
                                                        rsDatos.Read()
                                                        If rsDatos.Item("Resultado") = "OK" Then
                                                            rsDatos.Close()

                                                            'Si existen/hay IAxParte que grabear
                                                            'Grabamos los InformacionAduanera por Parte (Si es que tiene)
                                                            If Not IsNothing(ConPTIA.NumeroPedimento) Then
                                                                Dim n As Integer = 0
                                                                Dim m As Integer = UBound(ConPTIA.NumeroPedimento)

                                                                For n = 0 To m
                                                                    If ConPTIA.Secuencia(n) = Concepto.Secuencia(i) Then
                                                                        rsDatos = oMantCFDI40.GrabarDatosIAPorParte40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Concepto.Secuencia(i), ConPTIA.NumeroPedimento(n))
                                                                        rsDatos.Close()
                                                                    End If
                                                                Next
                                                            End If
                                                        Else
                                                            rsDatos.Close()
                                                            RecargarArchivos = False
                                                        End If
                                                    Else
                                                        rsDatos.Close()
                                                        RecargarArchivos = False
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Else
                                    rsDatos.Close()
                                    RecargarArchivos = False
                                End If
                            Else
                                rsDatos.Close()
                                RecargarArchivos = False
                            End If
                            i = i + 1
                        End While
                    End If

                    If RecargarArchivos = True Then

                    End If

                    If RecargarArchivos = True Then
                        'Grabamos los datos del complemento TFD [Timbre Fiscal Digital]
                        rsDatos = oMantCFDI40.RegrabarDatosComplementoTFD40(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Complemento.Version, Complemento.UUID, Complemento.FechaTimbrado, Complemento.RfcProvCertif, Complemento.Leyenda, Complemento.SelloCFD, Complemento.NoCertificadoSAT, Complemento.SelloSAT, Image2Bytes(pbQR), Complemento.CadenaOriginal)
                        If rsDatos.HasRows Then
                            rsDatos.Read()
                            If rsDatos.Item("Resultado") <> "OK" Then RecargarArchivos = False
                        Else
                            RecargarArchivos = False
                        End If
                        rsDatos.Close()
                        If RecargarArchivos = True Then

                        End If
                    End If
                Else
                    rsDatos.Close()
                    RecargarArchivos = False
                End If
            Else
                rsDatos.Close()
                RecargarArchivos = False
            End If

            ' Any break in the save chain is reported as ERR:GRABAR.CFDI. This overrides earlier
            ' codes, and the PDF is still generated afterwards.
            If RecargarArchivos = False Then
                CodError = "ERR:GRABAR.CFDI"
                MsgError = "No se pudo registrar completamente la informacion de la factura en la base de datos. Notifique a su administrador de sistemas."
                If TipoDeProceso Then
                    MsgBox(CodError & " " & MsgError)
                End If
            End If

            FAvance.GInformacion = True
            FAvance.Refresh()

            ' With Serie "A", Folio "15" and a Fecha starting yyyy-MM-dd, the name is
            ' <RFC>_factura_yyyyMMdd_A15.xml, the same pattern used as the move target above.
            Dim NombreXMLOrig As String = Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            ' Joined by plain concatenation, so it equals the move target only when RAF_XML ends
            ' with a separator.
            Dim ArchivoXMLOrig As String = RAF_XML & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            Dim NombrePDFOrig As String = ""
            Dim ArchivoPDFOrig As String = ""

            FAvance.GenerandoImpresion = True
            ' The report is produced from the stored invoice identified by the sale keys. It fills
            ' the PDF name and path that become the PDF outputs.
            oRptFact40.GenerarReporteDeFactura40(SRV, BDD, Almacen, Caja, Operacion, Consecutivo, "", IncluirAddenda, NombrePDFOrig, ArchivoPDFOrig)

            ' XML outputs are set only when the move succeeded, so callers never receive a path in
            ' the invoice folder that does not exist.
            If bMovioXML Then
                NombreXML = NombreXMLOrig
                ArchivoXML = ArchivoXMLOrig
            End If
            NombrePDF = NombrePDFOrig
            ArchivoPDF = ArchivoPDFOrig
        End If

        FAvance.Hide()
        FAvance.Dispose()
    End Sub

    ''' <summary>
    ''' Signs the original string with the RSA key given in XML form and returns the signature as
    ''' Base64. UTF8Encoding.GetBytes does not emit a byte-order mark, so exactly the string's UTF-8
    ''' bytes are signed. SignData with a SHA-256 provider produces a PKCS#1 v1.5 signature of the
    ''' SHA-256 hash. Any failure, such as a key that FromXmlString rejects, returns an empty string
    ''' and sets ERR:GENSELLO; GenerarCFDI4_0 treats that empty string as the error signal.
    ''' </summary>
    Private Function GetSello(ByVal XMLKey As String, ByVal CadenaOriginal As String, ByRef CodError As String, ByRef MsgError As String) As String
        GetSello = ""
        Dim toSign As Byte()
        Dim signature As Byte()

        Dim rsaProvider As RSACryptoServiceProvider = New RSACryptoServiceProvider
        Dim ByteConverter As UTF8Encoding = New UTF8Encoding(True)
        Dim ShaP As SHA256CryptoServiceProvider
        ShaP = New SHA256CryptoServiceProvider

        Try
            rsaProvider.FromXmlString(XMLKey)
            toSign = ByteConverter.GetBytes(CadenaOriginal)
            signature = rsaProvider.SignData(toSign, ShaP)
            GetSello = Convert.ToBase64String(signature)
        Catch ex As Exception
            CodError = "ERR:GENSELLO"
            MsgError = "Fallo en el proceso de generacion del sello"
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the picture as BMP bytes, or DBNull.Value when there is no PictureBox or the
    ''' conversion throws. The return type is Object so both results can be passed straight to the
    ''' database call.
    ''' </summary>
    Private Function Image2Bytes(ByVal PB As PictureBox) As Object
        Dim M As New IO.MemoryStream
        If IsNothing(PB) = False Then
            Try
                ' Copying into a new Bitmap throws when PB.Image is Nothing, for example when
                ' CargarImagen failed, and the Catch then returns DBNull.
                Dim B As New Bitmap(PB.Image)
                B.Save(M, System.Drawing.Imaging.ImageFormat.Bmp)
                Image2Bytes = M.ToArray
                B.Dispose()
                M.Close()
            Catch ex As Exception
                Image2Bytes = System.DBNull.Value
            End Try
        Else
            Image2Bytes = System.DBNull.Value
        End If
    End Function

    ''' <summary>
    ''' Returns a thumbnail scaled by the smaller of Ancho/width and Alto/height, never enlarging. A
    ''' 200x100 image into 100x100 gives wr 0.5 and hr 1, so RF is 0.5 and the result is 100x50. An
    ''' image smaller than the box in both directions keeps RF 1.
    ''' </summary>
    Private Function CargarImagen(ByVal Imagen As System.Drawing.Image, ByVal Ancho As Integer, ByVal Alto As Integer) As System.Drawing.Image


        Try
            Dim wr As Double

            wr = Ancho / Imagen.Width 'Obtenemos el % de ancho 
            Dim hr As Double
            hr = Alto / Imagen.Height 'Obtenemos el % de alto

            Dim RF As Double = 0

            If hr >= wr Then 'Si el alto es mayor
                RF = wr
            Else
                RF = hr
            End If
            'Operacion para no permitir ampliacion de imagenes más pequeña del contenedo
            If Imagen.Width < Ancho And Imagen.Height < Alto Then
                RF = 1
            End If

            Return Imagen.GetThumbnailImage(CInt(Imagen.Width * RF), CInt(Imagen.Height * RF), CallBack, System.IntPtr.Zero)

        Catch lsEx As OutOfMemoryException
            'This exception is sometimes thrown when attempting to create the thumbnail on an image with an invalid index property.
            Debug.Print(lsEx.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks the settings loaded from the Almacen row and returns the code of the first failure,
    ''' or 0 when all pass. Once r is non-zero, each later check is skipped, so a single code comes
    ''' back even if several settings are missing.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        'Validamos que la ruta de utilerias este especificada
        Dim r As Integer = 0

        If Len(Me.RAU.Trim) = 0 Then
            r = 1

        End If

        If r = 0 Then
            If Len(Me.RAF_XML.Trim) = 0 Then
                r = 2
            End If
        End If

        If r = 0 Then
            If Len(Me.RAF_LOG.Trim) = 0 Then
                r = 7
            End If
        End If

        If r = 0 Then
            If IsNothing(Me.binarioKey) Then
                r = 3
            End If
        End If

        If r = 0 Then
            If IsNothing(Me.binarioCer) Then
                r = 4
            End If
        End If

        If r = 0 Then
            If Len(Me.NombreKey.Trim) = 0 Then
                r = 5
            End If
        End If

        If r = 0 Then
            If Len(Me.NombreCer.Trim) = 0 Then
                r = 6
            End If
        End If

        Return r
    End Function

    ''' <summary>
    ''' Deletes each temporary file in its own Try, so one failure does not stop the rest.
    ''' File.Delete does not throw for a file that does not exist. Callers pass Comprobante.Folio, a
    ''' string, which is converted to Integer under Option Strict Off. The factura&lt;Folio&gt;.xml
    ''' file is not deleted here.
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
    ''' Writes the whole CFDI 4.0 XML to RAU &amp; "factura" &amp; Folio &amp; ".xml", overwriting
    ''' any earlier version. The original string and the stamping request both come from this file,
    ''' so attribute order and the omitted optional attributes decide their content. Sub-item arrays
    ''' (taxes, third parties, customs, property, parts) are tied to a concept by matching
    ''' Secuencia, not by index. Timbrar adds the stamp complement.
    ''' </summary>
    Private Sub GeneraFacturaXML(ByRef Comprobante As Comprobante4_0, ByVal InformacionGlobal As Comprobante4_0.InformacionGlobal4_0, ByVal Relacionados As Comprobante4_0.Relacionados4_0, ByVal Relacionado As Comprobante4_0.Relacionados4_0.Relacionado4_0, ByVal Emisor As Comprobante4_0.Emisor4_0, ByVal Receptor As Comprobante4_0.Receptor4_0, ByVal Concepto As Comprobante4_0.Conceptos4_0.Concepto4_0, ByVal ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, ByVal ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, ByVal ConACT As Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0, ByVal ConIA As Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0, ByVal ConCP As Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0, ByVal ConCC As Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0, ByVal ConPT As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0, ByVal ConPTIA As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0, ByVal Impuestos As Comprobante4_0.Impuestos4_0, ByVal ImpR As Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, ByVal ImpT As Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, ByVal Complemento As TimbreFiscalDigital4_0, ByVal Addenda As Comprobante4_0.Addenda4_0, ByVal PCECFDI As Boolean, ByVal PCGCFDISP As Boolean, ByVal Folio As Long, ByVal Decimales As Integer, ByVal Timbrar As Boolean)
        Dim miXML As New Xml.XmlTextWriter(RAU & "factura" & Comprobante.Folio & ".xml", System.Text.Encoding.UTF8)
        Dim i As Integer = 0

        ' Amount format with Decimales fixed digits. With Decimales 2 it is "##########0.00", and
        ' 1234.5 becomes "1234.50".
        Dim Formato2 As String = "##########0." + New String("0"c, Decimales)
        ' Quantities always use six decimals, so 3 becomes "3.000000".
        Dim Formato6col As String = "##########0.000000"

        ' No indentation or line breaks are written, which keeps the file on a single line.
        miXML.Formatting = Xml.Formatting.None

        ' Writes the XML declaration with standalone="no".
        miXML.WriteStartDocument(False)

        miXML.WriteStartElement("cfdi:Comprobante")
        miXML.WriteAttributeString("Version", Comprobante.Version.Trim)

        ' Serie and Folio are optional and are omitted when empty.
        If Comprobante.Serie > "" Then
            miXML.WriteAttributeString("Serie", Comprobante.Serie.Trim)
        End If
        If Comprobante.Folio > "" Then
            miXML.WriteAttributeString("Folio", Comprobante.Folio.Trim)
        End If
        miXML.WriteAttributeString("Fecha", Comprobante.Fecha.Trim)
        ' Written even when empty, as in the first write before sealing.
        miXML.WriteAttributeString("Sello", Comprobante.Sello.Trim)

        'COMPLEMENTO 4.0: Si la factura es de PAGO o traslado no hay FormaDePago
        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Then

        Else
            miXML.WriteAttributeString("FormaPago", Comprobante.FormaDePago.Trim)
        End If

        miXML.WriteAttributeString("NoCertificado", Comprobante.NoCertificado.Trim)
        miXML.WriteAttributeString("Certificado", Comprobante.Certificado.Trim)

        'Si la factura es Traslado, Pago, Nomina (en comercio exterior cuando aplique desde un pedido)
        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Or Comprobante.TipoDeComprobante = "N" Then
        Else
            If Comprobante.CondicionesDePago > "" Then
                miXML.WriteAttributeString("CondicionesDePago", Comprobante.CondicionesDePago)
            End If
        End If

        miXML.WriteAttributeString("SubTotal", Format(Comprobante.SubTotal, Formato2))

        ' A zero discount is left out rather than written as 0.
        If Comprobante.Descuento > 0 Then
            miXML.WriteAttributeString("Descuento", Format(Comprobante.Descuento, Formato2))
        End If

        miXML.WriteAttributeString("Moneda", Comprobante.Moneda)
        ' TipoCambio is written only when positive and the currency is neither MXN nor XXX.
        If Comprobante.TipoCambio > 0 Then
            If Comprobante.Moneda.Trim = "MXN" Or Comprobante.Moneda.Trim = "XXX" Then

            Else
                miXML.WriteAttributeString("TipoCambio", Format(Comprobante.TipoCambio, Formato2))
            End If
        End If

        miXML.WriteAttributeString("Total", Format(Comprobante.Total, Formato2))
        miXML.WriteAttributeString("TipoDeComprobante", Comprobante.TipoDeComprobante)
        miXML.WriteAttributeString("Exportacion", Comprobante.Exportacion.Trim)

        'Si la factura es de PAGO o traslado no hay MetodoPago
        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Then

        Else
            miXML.WriteAttributeString("MetodoPago", Comprobante.MetodoPago)
        End If

        miXML.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)
        If Comprobante.Confirmacion > "" Then
            miXML.WriteAttributeString("Confirmacion", Comprobante.Confirmacion)
        End If

        miXML.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/4")
        miXML.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        miXML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/4 " & "http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd")

        ' Written only when Periodicidad is set and the receptor has both the literal RFC and the
        ' name PUBLICO EN GENERAL.
        If Not IsNothing(InformacionGlobal.Periodicidad) Then
            If Receptor.Rfc = "XAXX010101000" And Receptor.Nombre = "PUBLICO EN GENERAL" Then
                miXML.WriteStartElement("cfdi:InformacionGlobal")
                miXML.WriteAttributeString("Periodicidad", InformacionGlobal.Periodicidad)
                miXML.WriteAttributeString("Meses", InformacionGlobal.Meses)
                miXML.WriteAttributeString("Año", InformacionGlobal.Año)
                miXML.WriteEndElement()
            End If
        End If

        ' One CfdiRelacionado per UUID element, all under a single TipoRelacion. Each element must
        ' be non-Nothing here, because Trim is called on it.
        If Not IsNothing(Relacionado.UUID) Then
            miXML.WriteStartElement("cfdi:CfdiRelacionados")
            miXML.WriteAttributeString("TipoRelacion", Relacionados.TipoDeRelacion)

            Dim TiposDeRelacionados As Integer = 0
            TiposDeRelacionados = UBound(Relacionado.UUID)
            Dim rrr As Integer = 0

            For rrr = 0 To TiposDeRelacionados
                miXML.WriteStartElement("cfdi:CfdiRelacionado")
                miXML.WriteAttributeString("UUID", Relacionado.UUID(rrr).Trim)
                miXML.WriteEndElement()
            Next

            miXML.WriteEndElement()
        End If

        miXML.WriteStartElement("cfdi:Emisor")
        miXML.WriteAttributeString("Rfc", Emisor.Rfc)

        If Emisor.Nombre > "" Then
            miXML.WriteAttributeString("Nombre", Emisor.Nombre)
        End If

        miXML.WriteAttributeString("RegimenFiscal", Emisor.RegimenFiscal)

        'COMPLEMENTO 4.0: Grabamos FacAtrAdquiriente
        If PCECFDI = True Or PCGCFDISP = True Then
            miXML.WriteAttributeString("FacAtrAdquiriente", Emisor.FacAtrAdquiriente)
        End If

        miXML.WriteEndElement()

        miXML.WriteStartElement("cfdi:Receptor")
        miXML.WriteAttributeString("Rfc", Receptor.Rfc)
        miXML.WriteAttributeString("Nombre", Receptor.Nombre)

        ' For these two literal RFC values the receptor's fiscal address is replaced by
        ' LugarExpedicion.
        If Receptor.Rfc = "XAXX010101000" Or Receptor.Rfc = "XEXX010101000" Then
            miXML.WriteAttributeString("DomicilioFiscalReceptor", Comprobante.LugarExpedicion)
        Else
            miXML.WriteAttributeString("DomicilioFiscalReceptor", Receptor.DomicilioFiscalReceptor)
        End If

        ' Foreign residence and tax ID are written only when ResidenciaFiscal is not "MEX"; the ID
        ' also has to be non-empty.
        If Receptor.ResidenciaFiscal <> "MEX" Then
            miXML.WriteAttributeString("ResidenciaFiscal", Receptor.ResidenciaFiscal)
        End If

        If Receptor.ResidenciaFiscal <> "MEX" Then
            If Receptor.NumRegIdTrib > "" Then
                miXML.WriteAttributeString("NumRegIdTrib", Receptor.NumRegIdTrib)
            End If
        End If

        miXML.WriteAttributeString("RegimenFiscalReceptor", Receptor.RegimenFiscalReceptor)
        miXML.WriteAttributeString("UsoCFDI", Receptor.UsoCFDI)
        miXML.WriteEndElement()

        miXML.WriteStartElement("cfdi:Conceptos")
        Dim PartidaConImp As Integer = 0

        ' Precondition: every Concepto array holds at least UBound(Cantidad)+1 elements, because
        ' all are read at index i.
        For i = 0 To UBound(Concepto.Cantidad)
            miXML.WriteStartElement("cfdi:Concepto")

            miXML.WriteAttributeString("ClaveProdServ", Concepto.ClaveProdServ(i))
            If Concepto.NoIdentificacion(i) > "" Then
                miXML.WriteAttributeString("NoIdentificacion", Concepto.NoIdentificacion(i).Trim)
            End If

            miXML.WriteAttributeString("Cantidad", Format(Concepto.Cantidad(i), Formato6col))
            miXML.WriteAttributeString("ClaveUnidad", Concepto.ClaveUnidad(i))
            If Concepto.Unidad(i) > "" Then
                miXML.WriteAttributeString("Unidad", Concepto.Unidad(i).Trim)
            End If

            miXML.WriteAttributeString("Descripcion", Concepto.Descripcion(i).Trim)
            miXML.WriteAttributeString("ValorUnitario", Format(Concepto.ValorUnitario(i), Formato2))
            miXML.WriteAttributeString("Importe", Format(Concepto.Importe(i), Formato2))
            If Concepto.Descuento(i) > 0 Then
                miXML.WriteAttributeString("Descuento", Format(Concepto.Descuento(i), Formato2))
            End If

            'COMPLEMENTO 4.0: ObjetoImp
            miXML.WriteAttributeString("ObjetoImp", Concepto.ObjetoImp(i).ToString.Trim)

            ' Impuestos is opened and closed by the same ObjetoImp test, which keeps the element
            ' tree balanced.
            If Concepto.ObjetoImp(i).ToString.Trim <> "01" Then miXML.WriteStartElement("cfdi:Impuestos")
            PartidaConImp = 0

            'Impuestos por concepto y traslados
            If Not UBound(ConImpT.Base) < 0 Then
                Dim cerotraslados As Boolean = False

                ' A first pass decides whether Traslados is written at all. For a concept with
                ' matching transfers whose bases are 0 and 100, the wrapper is written and only
                ' the base-100 transfer gets an element.
                For PartidaConImp = 0 To UBound(ConImpT.Base)
                    If ConImpT.Secuencia(PartidaConImp) = Concepto.Secuencia(i) Then
                        If ConImpT.Base(PartidaConImp) > 0 Then cerotraslados = True
                    End If
                Next

                If cerotraslados = True Then
                    miXML.WriteStartElement("cfdi:Traslados")

                    If Not IsNothing(ConImpT.Base) Then
                        For PartidaConImp = 0 To UBound(ConImpT.Base)
                            If ConImpT.Secuencia(PartidaConImp) = Concepto.Secuencia(i) Then
                                If ConImpT.Base(PartidaConImp) > 0 Then
                                    miXML.WriteStartElement("cfdi:Traslado")

                                    miXML.WriteAttributeString("Base", Format(ConImpT.Base(PartidaConImp), Formato2))
                                    miXML.WriteAttributeString("Impuesto", ConImpT.ClaveImpuesto(PartidaConImp).Trim)
                                    miXML.WriteAttributeString("TipoFactor", ConImpT.TipoFactor(PartidaConImp).Trim)
                                    ' TasaOCuota and Importe are written only for "Tasa" or
                                    ' "Cuota". Any other factor gets only Base, Impuesto and
                                    ' TipoFactor.
                                    If ConImpT.TipoFactor(PartidaConImp).Trim = "Tasa" Or ConImpT.TipoFactor(PartidaConImp).Trim = "Cuota" Then
                                        miXML.WriteAttributeString("TasaOCuota", ConImpT.TasaOCuota(PartidaConImp))
                                        miXML.WriteAttributeString("Importe", Format(ConImpT.Importe(PartidaConImp), Formato2))
                                    End If

                                    miXML.WriteEndElement()
                                End If
                            End If
                        Next
                    End If

                    miXML.WriteEndElement()
                End If
            End If

            'Impuestos por concepto y retenciones
            If Not UBound(ConImpR.Base) < 0 Then
                Dim cerosretenciones As Boolean = False

                For PartidaConImp = 0 To UBound(ConImpR.Base)
                    If ConImpR.Secuencia(PartidaConImp) = Concepto.Secuencia(i) Then
                        If ConImpR.Base(PartidaConImp) > 0 Then cerosretenciones = True
                    End If
                Next

                If cerosretenciones = True Then
                    miXML.WriteStartElement("cfdi:Retenciones")

                    If Not IsNothing(ConImpR.Base) Then
                        For PartidaConImp = 0 To UBound(ConImpR.Base)
                            If ConImpR.Secuencia(PartidaConImp) = Concepto.Secuencia(i) Then
                                If ConImpR.Base(PartidaConImp) > 0 Then
                                    miXML.WriteStartElement("cfdi:Retencion")
                                    miXML.WriteAttributeString("Base", Format(ConImpR.Base(PartidaConImp), Formato2))
                                    miXML.WriteAttributeString("Impuesto", ConImpR.ClaveImpuesto(PartidaConImp))
                                    miXML.WriteAttributeString("TipoFactor", ConImpR.TipoFactor(PartidaConImp).Trim)
                                    miXML.WriteAttributeString("TasaOCuota", ConImpR.TasaOCuota(PartidaConImp))
                                    miXML.WriteAttributeString("Importe", Format(ConImpR.Importe(PartidaConImp), Formato2))
                                    miXML.WriteEndElement()
                                End If
                            End If
                        Next
                    End If

                    miXML.WriteEndElement()
                End If
            End If

            If Concepto.ObjetoImp(i).ToString.Trim <> "01" Then miXML.WriteEndElement()

            'Termina el cierre de IMPUESTOS

            'Si existen acuentaterceros relacionados
            If Not IsNothing(ConACT.RfcACuentaTerceros) Then
                Dim ConTienenACT As Boolean = False

                For j As Integer = 0 To UBound(ConACT.RfcACuentaTerceros)
                    If ConACT.Secuencia(j) = Concepto.Secuencia(i) Then
                        If ConACT.RfcACuentaTerceros(j) > "" Then
                            ConTienenACT = True
                        End If
                    End If
                Next

                If ConTienenACT = True Then
                    If Not IsNothing(ConACT.RfcACuentaTerceros) Then
                        For j As Integer = 0 To UBound(ConACT.Secuencia)
                            If ConACT.Secuencia(j) = Concepto.Secuencia(i) Then
                                If ConACT.RfcACuentaTerceros(j).Trim > "" Then
                                    miXML.WriteStartElement("cfdi:ACuentaTerceros")
                                    miXML.WriteAttributeString("RfcACuentaTerceros", ConACT.RfcACuentaTerceros(j).Trim)
                                    miXML.WriteAttributeString("NombreACuentaTerceros", ConACT.NombreACuentaTerceros(j).Trim)
                                    miXML.WriteAttributeString("RegimenFiscalACuentaTerceros", ConACT.RegimenFiscalACuentaTerceros(j).Trim)
                                    miXML.WriteAttributeString("DomicilioFiscalACuentaTerceros", ConACT.DomicilioFiscalACuentaTerceros(j).Trim)
                                    miXML.WriteEndElement()
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            'Si existe informacion aduanera
            If Not IsNothing(ConIA.Secuencia) Then
                ' Customs numbers, property accounts and concept complements are each written once
                ' per entry whose Secuencia equals the concept's.
                For j As Integer = 0 To UBound(ConIA.Secuencia)
                    If ConIA.Secuencia(j) <> Concepto.Secuencia(i) Then Continue For
                    miXML.WriteStartElement("cfdi:InformacionAduanera")
                    miXML.WriteAttributeString("NumeroPedimento", ConIA.NumeroPedimento(j))
                    miXML.WriteEndElement()
                Next
            End If

            'Si existe cuentapredial
            If Not IsNothing(ConCP.Secuencia) Then
                For j As Integer = 0 To UBound(ConCP.Secuencia)
                    If ConCP.Secuencia(j) <> Concepto.Secuencia(i) Then Continue For
                    miXML.WriteStartElement("cfdi:CuentaPredial")
                    miXML.WriteAttributeString("Numero", ConCP.Numero(j))
                    miXML.WriteEndElement()
                Next
            End If

            If Not IsNothing(ConCC.Secuencia) Then
                For j As Integer = 0 To UBound(ConCC.Secuencia)
                    If ConCC.Secuencia(j) <> Concepto.Secuencia(i) Then Continue For
                    miXML.WriteStartElement("cfdi:ComplementoConcepto")
                    miXML.WriteAttributeString("ComplementoConcepto", ConCC.ComplementoConcepto(j))
                    miXML.WriteEndElement()
                Next
            End If

            'Si existen partes
            If Not IsNothing(ConPT.Secuencia) Then
                ' Each matching part writes all its attributes unconditionally. The customs
                ' entries inside it are matched by the concept's Secuencia.
                For j As Integer = 0 To UBound(ConPT.Secuencia)
                    If ConPT.Secuencia(j) <> Concepto.Secuencia(i) Then Continue For
                    miXML.WriteStartElement("cfdi:Parte")
                    miXML.WriteAttributeString("ClaveProdServ", ConPT.ClaveProdServ(j))
                    miXML.WriteAttributeString("NoIdentificacion", ConPT.NoIdentificacion(j))
                    miXML.WriteAttributeString("Cantidad", Format(ConPT.Cantidad(j), Formato6col))
                    miXML.WriteAttributeString("Unidad", ConPT.Unidad(j))
                    miXML.WriteAttributeString("Descripcion", ConPT.Descripcion(j))
                    miXML.WriteAttributeString("ValorUnitario", Format(ConPT.ValorUnitario(j), Formato2))
                    miXML.WriteAttributeString("Importe", Format(ConPT.Importe(j), Formato2))

                    'Si existen información aduanera
                    If Not IsNothing(ConPTIA.Secuencia) Then
                        For k As Integer = 0 To UBound(ConPTIA.Secuencia)
                            If ConPTIA.Secuencia(k) <> Concepto.Secuencia(i) Then Continue For
                            miXML.WriteStartElement("cfdi:InformacionAduanera")
                            miXML.WriteAttributeString("NumeroPedimento", ConPTIA.NumeroPedimento(k))
                            miXML.WriteEndElement()
                        Next
                    End If
                    miXML.WriteEndElement()
                Next
            End If

            ' Closes the Concepto element opened at the top of the loop.
            miXML.WriteEndElement()
        Next

        miXML.WriteEndElement()

        'Impuestos totales
        miXML.WriteStartElement("cfdi:Impuestos")

        ' Index 0 of the retention and transfer arrays decides whether totals and global tax lists
        ' are written, so each array must have at least one element.
        If Not IsNothing(ImpR.Impuesto(0)) Then
            miXML.WriteAttributeString("TotalImpuestosRetenidos", Format(Impuestos.TotalImpuestosRetenidos, Formato2))
        End If

        If Not IsNothing(ImpT.Impuesto(0)) Then
            miXML.WriteAttributeString("TotalImpuestosTrasladados", Format(Impuestos.TotalImpuestosTrasladados, Formato2))
        End If

        'Retenciones
        If Not IsNothing(ImpR.Impuesto(0)) Then
            miXML.WriteStartElement("cfdi:Retenciones")

            For i = 0 To UBound(ImpR.Importe)
                miXML.WriteStartElement("cfdi:Retencion")

                miXML.WriteAttributeString("Impuesto", ImpR.Impuesto(i).Trim)
                miXML.WriteAttributeString("Importe", Format(ImpR.Importe(i), Formato2))

                miXML.WriteEndElement()
            Next

            miXML.WriteEndElement()
        End If

        'Traslados
        If Not IsNothing(ImpT.Impuesto(0)) Then
            miXML.WriteStartElement("cfdi:Traslados")

            For i = 0 To UBound(ImpT.Importe)
                miXML.WriteStartElement("cfdi:Traslado")

                miXML.WriteAttributeString("Base", ImpT.Base(i))
                miXML.WriteAttributeString("Impuesto", ImpT.Impuesto(i).Trim)
                miXML.WriteAttributeString("TipoFactor", ImpT.TipoFactor(i).Trim)
                miXML.WriteAttributeString("TasaOCuota", ImpT.TasaOCuota(i))
                miXML.WriteAttributeString("Importe", Format(ImpT.Importe(i), Formato2))

                miXML.WriteEndElement()
            Next

            miXML.WriteEndElement()
        End If

        miXML.WriteEndElement()

        'Si vamos a timbrar la factura deberan de existir estos datos
        If Timbrar = True Then
            miXML.WriteStartElement("cfdi:Complemento")
            miXML.WriteStartElement("tfd:TimbreFiscalDigital")
            miXML.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            miXML.WriteAttributeString("xmlns:tdCFDI", "http://www.sat.gob.mx/sitio_internet/cfd/tipoDatos/tdCFDI")

            miXML.WriteAttributeString("Version", Complemento.Version)
            miXML.WriteAttributeString("UUID", Complemento.UUID)
            miXML.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            miXML.WriteAttributeString("RfcProvCertif", Complemento.RfcProvCertif)
            miXML.WriteAttributeString("SelloCFD", Complemento.SelloCFD)
            miXML.WriteAttributeString("NoCertificadoSAT", Complemento.NoCertificadoSAT)
            miXML.WriteAttributeString("SelloSAT", Complemento.SelloSAT)
            miXML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/sitio_internet/cfd/tipoDatos/tdCFDI/tdCFDI.xsd")
            miXML.WriteEndElement()
            miXML.WriteEndElement()
        End If

        ' Closes cfdi:Comprobante. Flush and Close release the file so the XSLT, the stamping call
        ' and the later move can open it.
        miXML.WriteEndElement()

        miXML.Flush()
        miXML.Close()
    End Sub

    ''' <summary>
    ''' Copies the stamping reply into Complemento, or gathers its errors. All stamp fields are
    ''' cleared first, so a rejected reply leaves them empty. A missing or unreadable esValido
    ''' attribute makes Boolean.Parse throw, and the caller's Catch turns that into ERR:TIMBRADO.
    ''' </summary>
    Private Sub GenerarTimbrado(ByRef Respuesta As XmlNode, ByRef Complemento As TimbreFiscalDigital4_0, ByRef CodError As String, ByRef MsgError As String)
        Complemento.Version = ""
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""

        If Boolean.Parse(Respuesta.Attributes("esValido").Value) Then

            'obtenemos elemento por elemento
            Dim CadenaTimbre() As Object = Respuesta.FirstChild.OuterXml.Split()
            Dim j As Integer = 0
            Dim i As Integer = 0

            j = UBound(CadenaTimbre)
            For i = 0 To j
                ' Each value is cut out by dropping the name, the equals sign and both quotes. For
                ' the token UUID="ABC", 10 characters long, Mid from 7 for 10-7=3 characters gives
                ' ABC.
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 8) = "Version=" Then Complemento.Version = Mid(CadenaTimbre(i).ToString.Trim, 10, Len(CadenaTimbre(i).ToString.Trim) - 10)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 5) = "UUID=" Then Complemento.UUID = Mid(CadenaTimbre(i).ToString.Trim, 7, Len(CadenaTimbre(i).ToString.Trim) - 7)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 14) = "FechaTimbrado=" Then Complemento.FechaTimbrado = Mid(CadenaTimbre(i).ToString.Trim, 16, Len(CadenaTimbre(i).ToString.Trim) - 16)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 14) = "RfcProvCertif=" Then Complemento.RfcProvCertif = Mid(CadenaTimbre(i).ToString.Trim, 16, Len(CadenaTimbre(i).ToString.Trim) - 16)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 8) = "Leyenda=" Then Complemento.Leyenda = Mid(CadenaTimbre(i).ToString.Trim, 10, Len(CadenaTimbre(i).ToString.Trim) - 10)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 9) = "SelloCFD=" Then Complemento.SelloCFD = Mid(CadenaTimbre(i).ToString.Trim, 11, Len(CadenaTimbre(i).ToString.Trim) - 11)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 17) = "NoCertificadoSAT=" Then Complemento.NoCertificadoSAT = Mid(CadenaTimbre(i).ToString.Trim, 19, Len(CadenaTimbre(i).ToString.Trim) - 19)
                If Mid(CadenaTimbre(i).ToString.Trim, 1, 9) = "SelloSAT=" Then Complemento.SelloSAT = Mid(CadenaTimbre(i).ToString.Trim, 11, Len(CadenaTimbre(i).ToString.Trim) - 11)
            Next
        Else
            'No es valido
            Dim Errores As New System.Text.StringBuilder
            Errores.Append(vbCrLf)

            For Each Error1 As XmlNode In Respuesta.SelectNodes("//Error")
                Errores.Append(Error1.Attributes("codigo").Value & " - " & Error1.Attributes("mensaje").Value & vbCrLf)
            Next
            MsgError = Errores.ToString.Trim()
            CodError = "ERR:TIMBRADO"
        End If


    End Sub



End Class
