' Builds, seals, stamps and stores a CFDI 4.0 payment receipt carrying the pago20 complement for
' one credit payment (abono), then produces its PDF report and hands back the XML and PDF names
' and paths. GenerarCFDI40PPD drives the whole run. It checks the stamp package or takes demo
' credentials, loads a DataSet of credit and store data, validates the store's SAT settings, and
' lets ArmarYRegistrarLaFactura40PPD fill the CFDI structures it declares locally.
' GeneraFacturaXML writes the same factura<Folio>.xml three times: unsigned for the XSLT that
' yields the cadena original, signed with the sello from GetSello, and finally with the fiscal
' stamp parsed by GenerarTimbrado. Class fields carry folder paths, key and certificate bytes and
' file names between steps, and BorrarArchivosGenerados clears the temporary files once they may
' exist. Outcomes travel through the ByRef CodError/MsgError pair.
Imports System.Data.SqlClient

Public Class clsFactura40PPD
    ''' <summary>
    ''' Folder paths read from the Almacen row: utilities (temporary files), PDF, XML and log. File
    ''' paths are built by plain concatenation onto these, so each configured value must end with a
    ''' directory separator.
    ''' </summary>
    Dim RAU As String = ""
    Dim RAF_PDF As String = ""
    Dim RAF_XML As String = ""
    Dim RAF_LOG As String = ""

    ''' <summary>
    ''' Filled by DSDatosParaFacturar40PPD. Its DatosCredito, Almacen and VentaOrigen tables are
    ''' read here, and the whole set is passed on to ArmarYRegistrarLaFactura40PPD.
    ''' </summary>
    Dim dsInformacion As DataSet
    Dim rsEmisor As SqlClient.SqlDataReader = Nothing
    Dim rsExpedido As SqlClient.SqlDataReader = Nothing
    Dim rsReceptor As SqlClient.SqlDataReader = Nothing

    ''' <summary>
    ''' Store and cash-register numbers used when the payment-complement consecutive is incremented.
    ''' These are class fields, so a second call on the same instance keeps the previous values if
    ''' DatosCredito comes back empty. On a first call the default is 0, because Nothing becomes 0
    ''' for an Integer.
    ''' </summary>
    Dim Almacen As Integer = Nothing
    Dim Caja As Integer = Nothing
    Dim FoliosRestantes As Integer = 0
    Dim UltimoFolio As Integer = 0
    Dim NotificarCuandoQueden As Integer = 0
    Dim NombreDelReporte As String = ""

    ''' <summary>
    ''' Raw key and certificate bytes taken from the archivoKey and archivoCer columns. They stay
    ''' Nothing when the column is DBNull, which ValidaArchivosBaseSAT reports as code 3 or 4.
    ''' </summary>
    Dim binarioKey As Byte()
    Dim binarioCer As Byte()

    ''' <summary>
    ''' File names under RAU where the key and certificate bytes are written before signing.
    ''' BorrarArchivosGenerados deletes them afterwards. In demo mode NombreCer is also copied into
    ''' NoCertificadoSAT.
    ''' </summary>
    Dim NombreKey As String = ""
    Dim NombreCer As String = ""
    ''' <summary>
    ''' One stream field is reused for both the key write and the certificate write, and it is
    ''' closed after each one.
    ''' </summary>
    Dim wFile As System.IO.FileStream
    Dim objStreamWriter As System.IO.StreamWriter
    Dim objStreamReader As System.IO.StreamReader

    Dim oFacturar As New evdeRia.clsFacturacion
    Dim oMantVentas As New evdeRia.clsMantOpCaja
    Dim oMantProductos As New evdeRia.clsMantProductos
    Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oMantPagos As New evdeRia.clsMantPagos
    Dim oMantCXC As New evdeRia.clsMantCXC
    Dim oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Dim oConsVentas As New evdeRia.clsMantOpCaja
    Dim oConsTpoDeMoneda As New evdeRia.clsConsTpoDeMoneda
    Dim oMantCFDI40 As New evdeRia.clsMantCFDI40
    Dim oMantCFDI40PPD As New evdeRia.clsMantCFDI40PPD
    Dim oMantExecutables As New evdeRia.clsMantExecutables
    Dim oPGTimbres As New clsProcGenerales.clsTimbres
    Dim oRptFact40 As New aviRptFact40.clsRptFact40
    Dim oRptFact40PPD As New aviRptFact40PPD.clsRptFact40PPD
    Dim oRollBackFact40PPD As New evdeRia.clsRollBackFactura40
    ''' <summary>
    ''' Delegate that Image.GetThumbnailImage requires in CargarImagen; it is created once in the
    ''' constructor.
    ''' </summary>
    Private CallBack As Image.GetThumbnailImageAbort

    ''' <summary>
    ''' Builds the thumbnail callback so that CargarImagen can pass it on every call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        CallBack = New Image.GetThumbnailImageAbort(AddressOf MycallBack)
    End Sub

    ''' <summary>
    ''' Returning False tells GetThumbnailImage never to cancel the thumbnail it is producing.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Runs the full payment-receipt flow for Credito/NumeroDeAbono. NombrePDF and ArchivoPDF are
    ''' set whenever the database-save stage is reached. NombreXML and ArchivoXML are set only if
    ''' the sealed XML reached RAF_XML. CodError can end as "WARNING" on a successful run.
    ''' TipoDeProceso controls most message boxes, and IndiceACT selects the third-party entry used
    ''' in GeneraFacturaXML.
    ''' </summary>
    Public Sub GenerarCFDI40PPD(ByVal SRV As String, ByVal BDD As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String, Optional ByVal IndiceACT As Integer = 0, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")


        ' One reader is reused by every database save step. A step whose Resultado is not "OK"
        ' leaves it open, and the check after the save chain treats an open reader as a failed
        ' save.
        Dim rsPreFactura As System.Data.SqlClient.SqlDataReader = Nothing
        '**********************************************************************************************************************************************************
        'COMPROBANTE 4.0
        '**********************************************************************************************************************************************************

        Dim Comprobante As mdlCFDI4_0.Comprobante4_0
        ' Every CFDI part starts empty here. ArmarYRegistrarLaFactura40PPD receives these objects,
        ' and the XML writer and the database saves later read their fields.
        Comprobante = New mdlCFDI4_0.Comprobante4_0
        Dim InformacionGlobal As mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0
        InformacionGlobal = New mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0

        Dim DocumentosRelacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0
        DocumentosRelacionados = New mdlCFDI4_0.Comprobante4_0.Relacionados4_0
        Dim DocumentoRelacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0
        DocumentoRelacionado = New mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0

        Dim Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0
        Emisor = New mdlCFDI4_0.Comprobante4_0.Emisor4_0
        Dim Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0
        Receptor = New mdlCFDI4_0.Comprobante4_0.Receptor4_0

        Dim Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0
        Concepto = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0

        Dim ConceptosImpuestosTraslado As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0
        ConceptosImpuestosTraslado = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0
        Dim ConceptosImpuestosRetencion As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0
        ConceptosImpuestosRetencion = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0

        Dim ConceptoACuentaTerceros As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0
        ConceptoACuentaTerceros = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0
        Dim ConceptoInformacionAduanera As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0
        ConceptoInformacionAduanera = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0
        Dim ConceptoCuentaPredial As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0
        ConceptoCuentaPredial = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0
        Dim ConceptoComplementoConcepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0
        ConceptoComplementoConcepto = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0
        Dim ConceptoParte As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0
        ConceptoParte = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0
        Dim ConceptosParteInformacionAduanera As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0
        ConceptosParteInformacionAduanera = New mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0

        Dim Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0
        Impuestos = New mdlCFDI4_0.Comprobante4_0.Impuestos4_0
        Dim ImpuestosRetencion As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0
        ImpuestosRetencion = New mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0
        Dim ImpuestosTraslado As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0
        ImpuestosTraslado = New mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0

        '\\COMPROBANTE

        '**********************************************************************************************************************************************************
        'COMPROBANTE COMPLEMENTO PAGOS
        '***********************************************************************************************************************************************************
        Dim ComplementoPagos As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos
        ComplementoPagos = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos
        Dim ComplementoTotales As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales
        ComplementoTotales = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales
        Dim ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago
        ComplementoPago = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago
        Dim ComplementoDocumentoRelacionado As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado
        ComplementoDocumentoRelacionado = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado
        Dim ComplementoRetencionDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.RetencionesDR.RetencionDR
        ComplementoRetencionDR = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.RetencionesDR.RetencionDR
        Dim ComplementoTrasladoDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.TrasladosDR.TrasladoDR
        ComplementoTrasladoDR = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.TrasladosDR.TrasladoDR
        Dim ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP
        ComplementoRetencionP = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP
        Dim ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP
        ComplementoTrasladoP = New mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP

        '\\COMPROBANTE COMPLEMENTO DE PAGOS


        '**********************************************************************************************************************************************************
        'COMPROBANTE COMPLEMENTO TIMBRE FISCAL
        '***********************************************************************************************************************************************************
        Dim ComplementoTFD As mdlCFDI4_0.TimbreFiscalDigital4_0
        ComplementoTFD = New mdlCFDI4_0.TimbreFiscalDigital4_0
        Dim Addenda As mdlCFDI4_0.Comprobante4_0.Addenda4_0
        Addenda = New mdlCFDI4_0.Comprobante4_0.Addenda4_0

        '\\COMPROBANTE  ECOMPLEMENTO TIMBRE FISCAL

        Dim Folio As Long = 0
        ' ImpuestosDeLIneas is passed to the assembly routine and then used as the decimal count
        ' when GeneraFacturaXML formats amounts. NumeroDeCliente and NumeroDePaquete go to the
        ' package lookup and are used again when a stamp is counted as used.
        Dim ResultadoGeneral As Integer = 0
        Dim Referencia As Integer = 0
        Dim ImpuestosDeLIneas As Integer = 0
        Dim UsuarioWS As String = ""
        Dim PwdWS As String = ""
        Dim NumeroDeCliente As Integer = 0
        Dim NumeroDePaquete As Integer = 0
        Dim TimbresRestantes As Integer = 0
        Dim LimiteDeAviso As Integer = 0
        Dim NombreDelPaquete As String = ""
        Dim FechaDeCompra As String = ""
        ' Expiry date of the stamp package. It starts at midnight of the default date and is
        ' rebuilt from FechaDeCompra only when that value is not blank.
        Dim FechaCaduca As Date = #12:00:00 AM#
        Dim HoraActual As Date = Now()
        Dim Entrada As String = ""
        Dim Salida As String = ""
        Dim PGImagen As PictureBox = Nothing
        ' Starts True; any failing database save step turns it False and skips the later steps.
        Dim Commit As Boolean = True
        ' Receives the payment number returned by the database for each saved pago; the last value
        ' is also passed to the report.
        Dim NumeroDePago As Integer = 0

        ' Stores the connection target at module level. The rollback call further down reads it
        ' from there, so it points at the same server and database as BDD/SRV.
        mdlDefinicionesGenerales.Servidor = SRV
        mdlDefinicionesGenerales.BaseDeDatos = BDD

        ' Progress window. Each stage sets one of its flags and refreshes it, and every exit path
        ' below hides and disposes it.
        Dim Banderazo As New frmAvance
        Banderazo.Show()
        Banderazo.Refresh()
        Banderazo.TimbresDisponibles = True

        ' Demo mode uses fixed credentials and skips the package, expiry and stamp-count checks.
        ' TimbresRestantes and LimiteDeAviso therefore stay 0.
        If VersionDeDemostracion = True Then
            UsuarioWS = "test"
            PwdWS = "TEST"

        Else
            'Inicia proceso de generacion de facturas, obteniendo informacion del paquete de facturas del cliente
            ResultadoGeneral = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(NumeroDeCliente, NumeroDePaquete, UsuarioWS, PwdWS, TimbresRestantes, LimiteDeAviso, NombreDelPaquete, FechaDeCompra)
            ' Any nonzero result from the package lookup cancels with ERR.PAQUETE, and the numeric
            ' code is shown in brackets in MsgError.
            If ResultadoGeneral > 0 Then
                Banderazo.Hide()
                Banderazo.Dispose()
                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & ResultadoGeneral.ToString.Trim & "]"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                Exit Sub
            End If
            ' FechaDeCompra is read as yyyy-mm-dd by position: characters 1-4 are the year, 6-7
            ' the month and 9-10 the day.
            If FechaDeCompra.Trim > "" Then
                Dim tmpAño As Integer = 0
                Dim tmpMes As String = ""
                Dim tmpDia As String = ""

                ' IIf evaluates both branches. A non-numeric piece becomes 0 or an empty string,
                ' which leaves a text that cannot be converted to a Date in the next step.
                tmpAño = IIf(IsNumeric(Mid(FechaDeCompra, 1, 4)), Mid(FechaDeCompra, 1, 4), 0)
                tmpMes = IIf(IsNumeric(Mid(FechaDeCompra, 6, 2)), Mid(FechaDeCompra, 6, 2), "")
                tmpDia = IIf(IsNumeric(Mid(FechaDeCompra, 9, 2)), Mid(FechaDeCompra, 9, 2), "")

                ' The expiry is the same month and day one year after purchase. For example, a
                ' purchase read as yyyy-mm-dd gives "(yyyy+1)-mm-dd", converted implicitly to a
                ' Date at midnight using the current culture.
                FechaCaduca = tmpAño + 1 & "-" & tmpMes & "-" & tmpDia

                'Si la hora actual es mayor que la fecha de caducidad: Error, prohibido facturar.
                If HoraActual >= FechaCaduca Then
                    Banderazo.Hide()
                    Banderazo.Dispose()
                    CodError = "ERR.VIGENCIA"
                    MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    Exit Sub

                End If

                'Si la hora actual es menor que la fecha de caducidad: Continua el proceso de facturacion.
                If HoraActual >= FechaCaduca.AddDays(-10) Then
                    'Avisa usuario cuando la fecha de caducidad esta proxima. (10 dias antes de caducar)
                    CodError = "WARNING"
                    MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                End If

            End If

            ' Shows the remaining stamp count on the progress window before deciding whether
            ' invoicing may go on.
            Banderazo.Disponibles = TimbresRestantes
            Banderazo.TDisponibles = True
            Banderazo.Refresh()

            ' A count of zero or less stops the run. This message box is shown whatever
            ' TipoDeProceso holds.
            If Not (TimbresRestantes > 0) Then
                Banderazo.Hide()
                Banderazo.Dispose()
                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES"
                MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"
                Exit Sub
            End If

        End If

        Banderazo.RecopilandoInformacion = True
        ' Loads every table this run needs in one call, keyed by the credit and the payment
        ' number.
        dsInformacion = oFacturar.DSDatosParaFacturar40PPD(BDD,
                                                     SRV,
                                                     Credito,
                                                     NumeroDeAbono)
        Banderazo.RInformacion = True
        Banderazo.Refresh()
        ' Almacen and Caja fall back to 1 when the column is not numeric. If DatosCredito is
        ' missing or empty they are not assigned at all.
        If dsInformacion.Tables.Contains("DatosCredito") Then
            If dsInformacion.Tables("DatosCredito").Rows.Count > 0 Then
                'Capturar los parametros configurados para el proceso de facturacion
                If IsNumeric(dsInformacion.Tables("DatosCredito").Rows(0).Item("Almacen")) Then
                    Almacen = dsInformacion.Tables("DatosCredito").Rows(0).Item("Almacen")
                Else
                    Almacen = 1
                End If

                If IsNumeric(dsInformacion.Tables("DatosCredito").Rows(0).Item("Caja")) Then
                    Caja = dsInformacion.Tables("DatosCredito").Rows(0).Item("Caja")
                Else
                    Caja = 1
                End If
            End If
        End If

        'Cargar los datos del almacen configurados para timbrar
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then

            RAU = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivos log").ToString.Trim
            ' DBNull becomes Nothing so that ValidaArchivosBaseSAT can detect a missing key or
            ' certificate.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0).Item("archivoCer"))
            NombreKey = dsInformacion.Tables("Almacen").Rows(0).Item("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0).Item("NombreCer").ToString.Trim
        Else
            'No se han recuperado los datos del almacen
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen. Notifique a su administrador de sistema."
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            Banderazo.Hide()
            Banderazo.Dispose()
            Exit Sub
        End If

        'Validando si existe la preFactura
        If dsInformacion.Tables("VentaOrigen").Rows.Count > 0 Then
            'validando si la factura base ya fue generada
            If dsInformacion.Tables("VentaOrigen").Rows(0).Item("Folio") = 0 Then
                CodError = "ERR:FACTURA.OK"
                MsgError = "No se ha generado la factura BASE para poder generar un registro de pago. PROCESO CANCELADO"
                MsgBox(CodError & " " & MsgError)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub

            End If
        Else
            'La Factura no existe en la Base de datos
            CodError = "ERR.VENTA"
            MsgError = "La venta seleccionada no existe. LA VENTA NO PUEDE SER FACTURADA"
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            Banderazo.Hide()
            Banderazo.Dispose()
            Exit Sub
        End If

        'Validando si los archivos de la BASE SAT han sido configurados
        ResultadoGeneral = ValidaArchivosBaseSAT()
        If ResultadoGeneral > 0 Then
            ' The numeric code is appended to the error code; for example, result 3 gives
            ' "ERR:BASESAT3".
            CodError = "ERR:BASESAT" & ResultadoGeneral
        End If
        Select Case ResultadoGeneral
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

        If ResultadoGeneral > 0 Then
            'Identificar el mensaje de error y configurar los datos SAT del almacen 
            If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            Banderazo.Hide()
            Banderazo.Dispose()
            Exit Sub
        End If

        Try
            If RAU.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) Then
                    System.IO.Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If

        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try

        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) Then
                    System.IO.Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try

        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) Then
                    System.IO.Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try

        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) Then
                    System.IO.Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        ' ResultadoGeneral is 0 here because every nonzero validation exited above. A nonzero
        ' result from the assembly step skips all file, stamping and save work and falls through
        ' to closing the progress window.
        If ResultadoGeneral = 0 Then
            Banderazo.ArmandoFactura = True
            Banderazo.Refresh()
            ResultadoGeneral = ArmarYRegistrarLaFactura40PPD(BDD, SRV, Credito, NumeroDeAbono, TipoDeComprobante, dsInformacion, ImpuestosDeLIneas, Comprobante, DocumentosRelacionados, DocumentoRelacionado, Emisor, Receptor, Concepto, ConceptosImpuestosTraslado, ConceptosImpuestosRetencion, ConceptoACuentaTerceros, ConceptoInformacionAduanera, ConceptoCuentaPredial, ConceptoComplementoConcepto, ConceptoParte, ConceptosParteInformacionAduanera, Impuestos, ImpuestosRetencion, ImpuestosTraslado, ComplementoTFD, Addenda, ComplementoPagos, ComplementoTotales, ComplementoPago, ComplementoDocumentoRelacionado, ComplementoRetencionDR, ComplementoTrasladoDR, ComplementoRetencionP, ComplementoTrasladoP, CodError, MsgError)
            If ResultadoGeneral = 0 Then
                Banderazo.AFactura = True
                Banderazo.Refresh()
            End If
        End If

        If ResultadoGeneral = 0 Then
            ' The first XML pass runs before Sello and Certificado are assigned. Its only purpose
            ' is to give the cadena-original XSLT a document to transform.
            Banderazo.GenerandoXML = True
            Banderazo.Refresh()
            'Generacion de la factura en formato XML
            GeneraFacturaXML(Comprobante, InformacionGlobal, DocumentosRelacionados, DocumentoRelacionado, Emisor, Receptor, Concepto, ConceptoACuentaTerceros, ComplementoTFD, Addenda, ComplementoPagos, ComplementoTotales, ComplementoPago, ComplementoDocumentoRelacionado, ComplementoRetencionDR, ComplementoTrasladoDR, ComplementoRetencionP, ComplementoTrasladoP, Folio, ImpuestosDeLIneas, IndiceACT, False)

            ' The amount in words is not written into the XML. It is kept on Comprobante and
            ' stored by RegrabarDatosComprobante40PPD.
            Comprobante.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante.Total, Comprobante.Moneda)

            'Validar cuantos timbres hay en el sistema
            If TimbresRestantes <= LimiteDeAviso Then MsgBox("Actualmente quedan " & TimbresRestantes & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")


            ' Both XSLT files must already exist in the utilities folder. The cadena-original
            ' stylesheet is loaded from there and may import the utilities one.
            If System.IO.File.Exists(RAU + "cadenaoriginal_4_0.xslt") = False Then
                CodError = "CO40.XSLT"
                MsgError = "No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If

            If System.IO.File.Exists(RAU & "utilerias.xslt") = False Then
                CodError = "UTILERIAS.XSLT"
                MsgError = "No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If

            'Validando si el archivo factura XML existe
            If System.IO.File.Exists(RAU + "factura" & Comprobante.Folio & ".xml") = False Then
                CodError = "FACTURA.XML"
                MsgError = "No existe el archivo de factura XML correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If

            'Generando el Archivo de la Cadena Original y obteniendo el sello
            Dim XSLcadenaoriginal As System.Xml.Xsl.XslCompiledTransform
            ' Turns factura<Folio>.xml into factura<Folio>.txt, the cadena original that is signed
            ' next. A load or transform error cancels the run and clears the temporary files.
            XSLcadenaoriginal = New System.Xml.Xsl.XslCompiledTransform

            Try
                XSLcadenaoriginal.Load(System.IO.Path.Combine(RAU, "cadenaoriginal_4_0.xslt"))
                XSLcadenaoriginal.Transform(System.IO.Path.Combine(RAU, "factura" & Comprobante.Folio & ".xml"),
                                            System.IO.Path.Combine(RAU, "factura" & Comprobante.Folio & ".txt"))
            Catch ex As Exception
                CodError = "ERR:CADORIG.TXT"
                MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End Try

            'Validando la generacion del archivo de la cadena original
            If System.IO.File.Exists(RAU & "factura" & Comprobante.Folio & ".txt") = False Then
                CodError = "ERR:FACTURA.TXT"
                MsgError = "No se genero el archivo de factura .txt correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If

            ' The key file is rewritten from the database bytes on every run, so a stale key left
            ' in the folder is never the one used.
            If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then
                System.IO.File.Delete(RAU.Trim & NombreKey.Trim)
            End If
            Try
                ' FileMode.Create truncates any existing file. The existence check below covers a
                ' write that did not leave a file.
                wFile = New System.IO.FileStream(RAU.Trim & NombreKey.Trim, System.IO.FileMode.Create)

                'Grabando la informacion en el disco duro
                wFile.Write(binarioKey, 0, System.Convert.ToInt32(binarioKey.Length))
                wFile.Close()

                If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) = False Then
                    CodError = "ERR:PEM"
                    MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                    Banderazo.Hide()
                    Banderazo.Dispose()
                    Exit Sub

                End If
            Catch ex As Exception
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End Try

            'Variables para almacenar el layout del archivo de certificado y key ya formateados
            Dim ArchivoKey As String = Nothing
            Dim ArchivoCadenaOriginal As String = Nothing
            Dim sello As String = Nothing

            ' Reads back the key file just written and the cadena original produced by the
            ' transform, as text ready for signing.
            ArchivoKey = mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)
            ArchivoCadenaOriginal = mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.Folio & ".txt")


            ' DecodePEMKey's result is converted to a string and given to GetSello, which loads it
            ' with FromXmlString. It therefore has to be an RSA key in XML form.
            Dim oKey As New G3SOpenSSLKey.G3SOpenSSL
            Dim oPEM As Object = oKey.DecodePEMKey(ArchivoKey)

            sello = GetSello(CStr(oPEM), ArchivoCadenaOriginal, CodError, MsgError)

            'Validando si existe sello
            If sello.Trim = "" Then
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If
            'Barrer el archivo certificado.txt
            If System.IO.File.Exists(RAU & NombreCer.Trim) Then
                System.IO.File.Delete(RAU & NombreCer.Trim)
            End If


            'Grabando la informacion en el disco duro
            Try
                wFile = New System.IO.FileStream(RAU.Trim & NombreCer.Trim, System.IO.FileMode.Create)
                wFile.Write(binarioCer, 0, System.Convert.ToInt32(binarioCer.Length - 1))
                wFile.Close()

                If System.IO.File.Exists(RAU.Trim & NombreCer.Trim) = False Then
                    CodError = "ERR:CER.TXT"
                    MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                    If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                    BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                    Banderazo.Hide()
                    Banderazo.Dispose()
                    Exit Sub
                End If
            Catch ex As Exception
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End Try

            Banderazo.SellandoFactura = True
            Banderazo.Refresh()
            ' With Sello and Certificado set, the second XML pass overwrites factura<Folio>.xml.
            ' That signed file is what gets stamped.
            Comprobante.Sello = sello
            Comprobante.Certificado = mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)

            'Generacion de la factura en formato XML después de sellarla
            GeneraFacturaXML(Comprobante, InformacionGlobal, DocumentosRelacionados, DocumentoRelacionado, Emisor, Receptor, Concepto, ConceptoACuentaTerceros, ComplementoTFD, Addenda,
                             ComplementoPagos, ComplementoTotales, ComplementoPago, ComplementoDocumentoRelacionado, ComplementoRetencionDR, ComplementoTrasladoDR, ComplementoRetencionP, ComplementoTrasladoP, Folio, ImpuestosDeLIneas, IndiceACT, False)

            Banderazo.SFactura = True
            Banderazo.Refresh()

            ''Conectando con el servidor para generar timbres
            Banderazo.TimbrandoFactura = True
            Banderazo.Refresh()

            ' Demo mode fills the fiscal stamp with fixed values and makes no service call.
            If VersionDeDemostracion Then

                'Si se genera por MODO PRUEBA
                ComplementoTFD.Version = "2.1"
                ComplementoTFD.UUID = "SINVALOR-7FF6-43EC-A705-3EE2DE7A3048"
                ComplementoTFD.FechaTimbrado = "2018-01-01T12:22:22"
                ComplementoTFD.SelloCFD = "===SELLOCFD===ciQ4QSyjhrKNp8kFhOcEt/yoWBR8L+jjSJ4QYqTv/FYVoA/xOO8N04do71xVeYtt99QD0WLJs946bcADNRgI4aqOabVlGha21fwrsbbOuYaUyWOb3OOsM3KD6a4QZkPFDueaBuJyNM+WzcCBodw5+1rImw3j057TJAnamQC5ifo="
                ComplementoTFD.Leyenda = ""
                ComplementoTFD.RfcProvCertif = "XXXX010101XXX"
                ComplementoTFD.NoCertificadoSAT = NombreCer.Trim
                ComplementoTFD.SelloSAT = "===SELLO_SAT===ZmD0r+fTwiYiW7HfmrIPK5J4mVNwvEKWXrhfyg8yDxuCEvM7+kRpN0zgdyaC4m6EsOPRQLyOYJtVRpCae3FMGhbq3OmbrFCR9XZ4TvprIQm8WBoobBUCRNrclT5bX/K1KcWZv8GsGFzyQw6ZHRAdci7wHEaYSES/G3qI="
                Banderazo.TFactura = True
                Banderazo.Refresh()


            Else

                'Si se genera por MODO NORMAL
                Dim xml_producción As New TimbradoFEProduccion.wsTimbrado
                Dim Res As System.Xml.XmlNode
                Try
                    Res = xml_producción.obtenerTimbrado(mdlDefinicionesGenerales.QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.Folio & ".xml"),
                                                           UsuarioWS,
                                                           PwdWS)

                    GenerarTimbrado(Res, ComplementoTFD, CodError, MsgError)
                Catch ex As Exception
                    CodError = "ERR:TIMBRADO"
                    MsgError = ex.Message
                End Try

                Banderazo.TFactura = True
                Banderazo.Refresh()

            End If


            ' Only an empty code or "WARNING" counts as a successful stamp. Any other code takes
            ' the rollback branch.
            If CodError.Trim = "" Or CodError = "WARNING" Then

                'Se realiza la contabilización del timbre mediante el web service
                If VersionDeDemostracion = False Then
                    'Realizar el descuento del timbre del servicio web
                    Dim UltimoUUID As String = ""
                    Dim msgUltimoUUID As String = ""

                    ' If counting the used stamp fails and returns a UUID text, CodError/MsgError
                    ' are replaced with it. The run still continues, because the success test
                    ' above has already passed.
                    If oPGTimbres.ContabilizarUnTimbreUtilizado(NumeroDeCliente, NumeroDePaquete, UltimoUUID, msgUltimoUUID) = False Then
                        If UltimoUUID > "" Then
                            CodError = UltimoUUID
                            MsgError = msgUltimoUUID

                        End If
                    End If

                    Dim rs As SqlDataReader = Nothing
                    ' Moves the store's payment-complement consecutive forward. A "NOK" or empty
                    ' reply is only reported and does not stop the run.
                    rs = oMantAlmacenes.IncrementaConsecutivoComplementoDePago(BDD, SRV, Almacen, Caja)
                    If rs.HasRows = True Then
                        rs.Read()
                        If rs("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al incrementar el consecutivo de facturas local. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")

                        End If
                    Else
                        MsgBox("Ocurrio un error al incrementar el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
                    End If
                    rs.Close()

                    'Se registra el numero de factura en la poliza del ABONO
                    Dim rsRCP As SqlClient.SqlDataReader = Nothing
                    ' Writes the receipt's Serie and Folio onto the credit payment record. A "NOK"
                    ' reply only shows a message.
                    rsRCP = oMantCXC.RegrabarAbonoFacturado(BDD, SRV, Credito, NumeroDeAbono,
                                                            Comprobante.Serie, Comprobante.Folio)
                    If rsRCP.HasRows Then
                        rsRCP.Read()
                        If rsRCP("Resultado") = "NOK" Then
                            MsgBox("No se pudo registrar el numero de factura en el registro de cobros")
                        End If

                    End If
                    rsRCP.Close()

                End If


            Else
                'El proceso de timbrado se interrumpio 
                'No timbró, eliminar factura de la base de datos.
                'Barrer el archivo sello.txt
                'Barrer el archivo factura+Folio+.txt 
                'Barrer el archivo certificado.txt
                'Barrer el archivo key.key
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                If TipoDeComprobante = "P" Then
                    Dim rs As SqlClient.SqlDataReader = Nothing
                    ' Reads BaseDeDatos/Servidor from the module, which were set from BDD/SRV at
                    ' the start of this method.
                    rs = oRollBackFact40PPD.RollBackFactura40PPD(mdlDefinicionesGenerales.BaseDeDatos, mdlDefinicionesGenerales.Servidor, Credito, NumeroDeAbono)
                    If rs.HasRows Then
                        rs.Read()
                        If rs("Resultado") = "NOK" Then
                            MsgBox("Ah ocurrido un error al dar el RollBack de Factura 4.0 PPD. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR EN ROLLBACK FACTURA 4.0 PPD")
                        End If
                    End If
                    rs.Close()
                ElseIf TipoDeComprobante = "I" Then
                End If
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub

            End If

            'Generacion de la factura en formato XML con timbre fiscal digital
            GeneraFacturaXML(Comprobante, InformacionGlobal, DocumentosRelacionados, DocumentoRelacionado, Emisor, Receptor, Concepto, ConceptoACuentaTerceros, ComplementoTFD,
                             Addenda, ComplementoPagos, ComplementoTotales, ComplementoPago, ComplementoDocumentoRelacionado, ComplementoRetencionDR, ComplementoTrasladoDR, ComplementoRetencionP, ComplementoTrasladoP, Folio, ImpuestosDeLIneas, IndiceACT, True)
            Banderazo.GXML = True


            ' The third XML pass, with Timbrar True, has just added the fiscal stamp to
            ' factura<Folio>.xml. This check confirms that the file is there before the QR code
            ' and the move.
            If System.IO.File.Exists(RAU & "factura" & Comprobante.Folio & ".xml") = False Then
                CodError = "ERR:FACTURA.XML"
                MsgError = "No existe el archivo de factura XML sellado correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If

            'Generando el Codigo QR y ligando al PDF
            Dim oQR As New clsGeneraCodigoQR33
            ' Writes CodigoQR<Folio>.jpg into RAU from both RFCs, the total, the UUID and the
            ' sello. Success is judged only by the file existing afterwards.
            oQR.GenerarQR(RAU,
                          "CodigoQR" & Comprobante.Folio & ".jpg",
                          Emisor.Rfc,
                          Receptor.Rfc,
                          Comprobante.Total,
                          ComplementoTFD.UUID,
                          Comprobante.Sello,
                          CodError,
                          MsgError)

            'Validando la generacion del archivo de codigo QR
            If System.IO.File.Exists(RAU & "CodigoQR" & Comprobante.Folio & ".jpg") = False Then
                CodError = "ERR:CODIGOQR.JPG"
                MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
                BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)
                Banderazo.Hide()
                Banderazo.Dispose()
                Exit Sub
            End If


            Dim CodigoQRTemp As Image
            ' Image.FromFile keeps the jpg locked until Dispose. CargarImagen is given the image's
            ' own size, so it returns a same-size copy that outlives the Dispose and lets
            ' BorrarArchivosGenerados delete the file later.
            CodigoQRTemp = Image.FromFile(System.IO.Path.Combine(RAU, "CodigoQR" & Comprobante.Folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
            Try
                PGImagen = New PictureBox
                PGImagen.Image = CargarImagen(CodigoQRTemp, CodigoQRTemp.Width, CodigoQRTemp.Height)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            CodigoQRTemp.Dispose()

            ' Builds the stamp's cadena original field by field; Leyenda is included only when it
            ' is not blank. With Version "1.1" the text starts "||1.1|" and it always ends with
            ' NoCertificadoSAT followed by "||".
            ComplementoTFD.CadenaOriginal = "||"
            ' {Version | UUID | FechaTimbrado | RfcProvCertif |[Leyenda|] SelloCFD | NoCertificadoSAT |}
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.Version & "|"
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.UUID & "|"
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.FechaTimbrado & "|"
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.RfcProvCertif & "|"
            If ComplementoTFD.Leyenda.Trim > "" Then ComplementoTFD.CadenaOriginal &= ComplementoTFD.Leyenda & "|"
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.SelloCFD & "|"
            ComplementoTFD.CadenaOriginal &= ComplementoTFD.NoCertificadoSAT & "||"

            ' bMovioXML stays True unless a move throws while factura<Folio>.xml is still in RAU.
            Dim bMovioXML As Boolean = True
            Try
                'El archivo XML lo pasaremos a otro directorio
                System.IO.File.Move(RAU & "factura" & Comprobante.Folio & ".xml", RAF_XML & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml")

                ' The log file follows the XML under a similar name in RAF_LOG. If the XML move
                ' succeeded but this move throws, the source XML is already gone, so no error is
                ' set and bMovioXML stays True.
                System.IO.File.Move(RAU & "logShellErr_CO" & Comprobante.Folio & ".txt", RAF_LOG & "logShellErr_CO" & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".txt")
            Catch ex As Exception
                If System.IO.File.Exists(RAU & "factura" & Comprobante.Folio & ".xml") Then
                    bMovioXML = False
                    CodError = "ERR:MOVER.XML"
                    MsgError = "No se pudo colocar el archivo XML sellado en la ruta de facturas XML. " & ex.Message
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                End If
            End Try

            'Barrer el archivo factura+Folio+.txt 
            'Barrer el archivo certificado.txt
            'Barrer el archivo key.key
            BorrarArchivosGenerados(NombreKey, NombreCer, Comprobante.Folio)

            Commit = True

            Banderazo.GrabandoInformacion = True
            'Grabando informacion en la base de datos
            rsPreFactura = oMantCFDI40PPD.GrabarDatosComprobante40PPD(BDD,
                                                                     SRV,
                                                                     Credito,
                                                                     NumeroDeAbono)
            '**************************************************************************
            If rsPreFactura.HasRows Then
                rsPreFactura.Read()
                ' The first reply must be "OK" before the header is rewritten with every
                ' Comprobante value, including ImporteEnLEtra computed earlier.
                If rsPreFactura("Resultado") = "OK" Then
                    rsPreFactura.Close()
                    rsPreFactura = oMantCFDI40PPD.RegrabarDatosComprobante40PPD(BDD,
                                                                         SRV,
                                                                         Credito,
                                                                         NumeroDeAbono,
                                                                         Comprobante.Version,
                                                                         Comprobante.Serie,
                                                                         Comprobante.Folio,
                                                                         Comprobante.Fecha,
                                                                         Comprobante.Sello,
                                                                         Comprobante.FormaDePago,
                                                                         Comprobante.NoCertificado,
                                                                         Comprobante.Certificado,
                                                                         Comprobante.SubTotal,
                                                                         Comprobante.Moneda,
                                                                         Comprobante.Total,
                                                                         Comprobante.ImporteEnLEtra,
                                                                         Comprobante.TipoDeComprobante,
                                                                         Comprobante.Exportacion,
                                                                         Comprobante.LugarExpedicion,
                                                                         Comprobante.Confirmacion)
                    If rsPreFactura.HasRows Then
                        rsPreFactura.Read()
                        If Not rsPreFactura("Resultado") = "OK" Then
                            Commit = False
                        Else
                            rsPreFactura.Close()

                        End If
                    End If

                    '*************************************************************************************************************
                    'GRABACION DE DOCUMENTOS RELACIONADOS
                    '*************************************************************************************************************

                    If Commit = True Then
                        ' Related UUIDs are saved one row per array slot, using the slot index as
                        ' the reference number. Empty slots are skipped.
                        If Not IsNothing(DocumentoRelacionado.UUID) Then

                            'Recorrido del arreglo de documentos relacionados
                            For Referencia = 0 To UBound(DocumentoRelacionado.UUID)
                                If Not IsNothing(DocumentoRelacionado.UUID(Referencia)) Then
                                    rsPreFactura = oMantCFDI40PPD.GrabarUUIDRelacionados40PPD(BDD,
                                                                                        SRV,
                                                                                        Credito,
                                                                                        NumeroDeAbono,
                                                                                        Referencia,
                                                                                        DocumentosRelacionados.TipoDeRelacion,
                                                                                        DocumentoRelacionado.UUID(Referencia))
                                    If rsPreFactura.HasRows Then
                                        rsPreFactura.Read()
                                        If Not rsPreFactura("Resultado") = "OK" Then
                                            Commit = False
                                        Else
                                            rsPreFactura.Close()
                                        End If
                                    End If
                                End If
                            Next Referencia
                        End If
                    End If

                    '*********************************************************************************************************************************
                    ' GRABACION DEL EMISOR
                    '*********************************************************************************************************************************
                    If Commit = True Then

                        ' Saves the issuer fields from the Emisor object, keyed by the credit and
                        ' the payment number.
                        rsPreFactura = oMantCFDI40PPD.RegrabarDatosEmisor40PPD(BDD,
                                                                          SRV,
                                                                          Credito,
                                                                          NumeroDeAbono,
                                                                          Emisor.Numero,
                                                                          Emisor.Rfc,
                                                                          Emisor.Nombre,
                                                                          Emisor.FacAtrAdquiriente,
                                                                          Emisor.RegimenFiscal)

                        If rsPreFactura.HasRows Then
                            rsPreFactura.Read()
                            If Not rsPreFactura("Resultado") = "OK" Then
                                Commit = False
                            Else
                                rsPreFactura.Close()
                            End If
                        End If
                    End If

                    '*********************************************************************************************************************************
                    ' GRABACIÓN DEL RECEPTOR
                    '**********************************************************************************************************************************
                    If Commit = True Then
                        ' Saves the receiver fields; the Receptor.Numero saved here is also the
                        ' key used for every pago row below.
                        rsPreFactura = oMantCFDI40PPD.RegrabarDatosReceptor40PPD(BDD,
                                                                             SRV,
                                                                             Credito,
                                                                             NumeroDeAbono,
                                                                             Receptor.Numero,
                                                                             Receptor.Rfc,
                                                                             Receptor.Nombre,
                                                                             Receptor.ResidenciaFiscal,
                                                                             Receptor.NumRegIdTrib,
                                                                             Receptor.UsoCFDI)

                        If rsPreFactura.HasRows Then
                            rsPreFactura.Read()
                            If Not rsPreFactura("Resultado") = "OK" Then
                                Commit = False
                            Else
                                rsPreFactura.Close()
                            End If
                        End If
                    End If

                    '*************************************************************************************************************
                    'GRABACION DE CONCEPTOS
                    '*************************************************************************************************************
                    If Commit = True Then

                        'Recorrido del arreglo de conceptos
                        For Referencia = 0 To UBound(Concepto.Cantidad)
                            rsPreFactura = oMantCFDI40PPD.GrabarDatosConcepto40PPD(BDD,
                                                                              SRV,
                                                                              Credito,
                                                                              NumeroDeAbono,
                                                                              Concepto.Secuencia(Referencia),
                                                                              Concepto.ClaveProdServ(Referencia),
                                                                              Concepto.Cantidad(Referencia),
                                                                              Concepto.ClaveUnidad(Referencia),
                                                                              Concepto.Descripcion(Referencia),
                                                                              Concepto.ValorUnitario(Referencia),
                                                                              Concepto.Importe(Referencia),
                                                                              Concepto.ObjetoImp(Referencia))

                            If rsPreFactura.HasRows Then
                                rsPreFactura.Read()

                                If rsPreFactura("Resultado") = "OK" Then
                                Else
                                    Commit = False
                                End If
                            End If
                            rsPreFactura.Close()

                        Next Referencia

                    End If

                    '*************************************************************************************************************
                    'GRABACION DE Totales Complemento de pagos4_0
                    '*************************************************************************************************************
                    If Commit = True Then
                        ' Saves the pago20 totals together with the complement version.
                        rsPreFactura = oMantCFDI40PPD.GrabarDatosComplementoPagoTotales40PPD(BDD,
                                                                                         SRV,
                                                                                         Credito,
                                                                                         NumeroDeAbono,
                                                                                         ComplementoPagos.Version,
                                                                                         ComplementoTotales.TotalRetencionesIVA,
                                                                                         ComplementoTotales.TotalRetencionesISR,
                                                                                         ComplementoTotales.TotalRetencionesIEPS,
                                                                                         ComplementoTotales.TotalTrasladosBaseIVA16,
                                                                                         ComplementoTotales.TotalTrasladosImpuestoIVA16,
                                                                                         ComplementoTotales.TotalTrasladosBaseIVA8,
                                                                                         ComplementoTotales.TotalTrasladosImpuestoIVA8,
                                                                                         ComplementoTotales.TotalTrasladosBaseIVA0,
                                                                                         ComplementoTotales.TotalTrasladosImpuestoIVA0,
                                                                                         ComplementoTotales.TotalTrasladosBaseIVAExento,
                                                                                         ComplementoTotales.MontoTotalPagos)
                        If rsPreFactura.HasRows Then
                            rsPreFactura.Read()
                            If rsPreFactura("Resultado") = "OK" Then
                            Else
                                Commit = False
                            End If
                        End If
                        rsPreFactura.Close()
                    End If
                    '*************************************************************************************************************
                    'GRABACION DE PAGOS Complemento de pagos4_0
                    '*************************************************************************************************************

                    If Commit = True Then

                        ' Each pago is saved first, and the database returns its NumeroDePago. Its
                        ' related documents and its DR and P taxes are then saved under that
                        ' number.
                        For a As Integer = 0 To UBound(ComplementoPago.FechaPago)
                            rsPreFactura = oMantCFDI40PPD.GrabarDatosComplementoPago40PPD(BDD,
                                                                                      SRV,
                                                                                      Receptor.Numero,
                                                                                      ComplementoPago.FechaPago(a),
                                                                                      ComplementoPago.FormaDePagoP(a),
                                                                                      ComplementoPago.MonedaP(a),
                                                                                      ComplementoPago.TipoCambioP(a),
                                                                                      ComplementoPago.Monto(a),
                                                                                      ComplementoPago.NumOperacion(a),
                                                                                      ComplementoPago.RfcEmisorCtaOrd(a),
                                                                                      ComplementoPago.NomBancoOrdExt(a),
                                                                                      ComplementoPago.CtaOrdenante(a),
                                                                                      ComplementoPago.RfcEmisorCtaBen(a),
                                                                                      ComplementoPago.CtaBeneficiario(a),
                                                                                      ComplementoPago.TipoCadPago(a),
                                                                                      ComplementoPago.CertPago(a),
                                                                                      ComplementoPago.CadPago(a),
                                                                                      ComplementoPago.SelloPago(a))
                            If rsPreFactura.HasRows Then
                                rsPreFactura.Read()

                                If rsPreFactura("Resultado") = "OK" Then
                                    NumeroDePago = rsPreFactura("NumeroDePago")
                                    rsPreFactura.Close()
                                    ' Every entry of the IdDocumento array is saved under the
                                    ' current NumeroDePago, together with the credit and payment
                                    ' keys.
                                    For b As Integer = 0 To UBound(ComplementoDocumentoRelacionado.IdDocumento)
                                        rsPreFactura = oMantCFDI40PPD.GrabarDatosDoctoRelacionado40PPD(BDD,
                                                                                                   SRV,
                                                                                                   Receptor.Numero,
                                                                                                   NumeroDePago,
                                                                                                   Credito,
                                                                                                   NumeroDeAbono,
                                                                                                   ComplementoDocumentoRelacionado.IdDocumento(b),
                                                                                                   ComplementoDocumentoRelacionado.Serie(b),
                                                                                                   ComplementoDocumentoRelacionado.Folio(b),
                                                                                                   ComplementoDocumentoRelacionado.MonedaDR(b),
                                                                                                   ComplementoDocumentoRelacionado.EquivalenciaDR(b),
                                                                                                   ComplementoDocumentoRelacionado.NumParcialidad(b),
                                                                                                   ComplementoDocumentoRelacionado.ImpSaldAnt(b),
                                                                                                   ComplementoDocumentoRelacionado.ImpPagado(b),
                                                                                                   ComplementoDocumentoRelacionado.ImpSaldoInsoluto(b),
                                                                                                   ComplementoDocumentoRelacionado.ObjetoImpDR(b))
                                        ' The reader is closed without reading its Resultado, so
                                        ' related-document saves do not affect Commit.
                                        rsPreFactura.Close()

                                        If Not IsNothing(ComplementoRetencionDR.BaseDR) Then
                                            Dim LineasRetencionDR As Integer = 0
                                            LineasRetencionDR = UBound(ComplementoRetencionDR.BaseDR)

                                            'Recorrido del arreglo de Impuesto retencion
                                            For IndiceRetencion As Integer = 0 To LineasRetencionDR
                                                If Not IsNothing(ComplementoRetencionDR.BaseDR(IndiceRetencion)) Then
                                                    ' Only retention rows whose Secuencia equals the
                                                    ' current pago's Secuencia are saved, with type "R".
                                                    If ComplementoRetencionDR.Secuencia(IndiceRetencion) = ComplementoPago.Secuencia(a) Then
                                                        rsPreFactura = oMantCFDI40PPD.GrabarDatosImpuestosDRRT40PPD(BDD,
                                                                                                               SRV,
                                                                                                               Receptor.Numero,
                                                                                                               NumeroDePago,
                                                                                                               ComplementoRetencionDR.Secuencia(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.BaseDR(IndiceRetencion),
                                                                                                               "R",
                                                                                                               ComplementoRetencionDR.ImpuestoDR(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.TipoFactorDR(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.TasaOCuotaDR(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.ImporteDR(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.ClaveImpuestoDR(IndiceRetencion),
                                                                                                               ComplementoRetencionDR.PorcentajeDR(IndiceRetencion))
                                                        rsPreFactura.Close()
                                                    End If
                                                End If
                                            Next IndiceRetencion
                                        End If

                                        ' Traslado rows are saved through the same procedure as
                                        ' the retentions, with type "T".
                                        If Not IsNothing(ComplementoTrasladoDR.BaseDR) Then
                                            Dim LineasTrasladoDR As Integer = 0
                                            LineasTrasladoDR = UBound(ComplementoTrasladoDR.BaseDR)

                                            'Recorrido del arreglo de Impuesto traslado
                                            For IndiceTraslado As Integer = 0 To LineasTrasladoDR
                                                If Not IsNothing(ComplementoTrasladoDR.BaseDR(IndiceTraslado)) Then
                                                    If ComplementoTrasladoDR.Secuencia(IndiceTraslado) = ComplementoTrasladoDR.Secuencia(IndiceTraslado) Then
                                                        rsPreFactura = oMantCFDI40PPD.GrabarDatosImpuestosDRRT40PPD(BDD,
                                                                                                               SRV,
                                                                                                               Receptor.Numero,
                                                                                                               NumeroDePago,
                                                                                                               ComplementoTrasladoDR.Secuencia(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.BaseDR(IndiceTraslado),
                                                                                                               "T",
                                                                                                               ComplementoTrasladoDR.ImpuestoDR(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.TipoFactorDR(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.TasaOCuotaDR(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.ImporteDR(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.ClaveImpuestoDR(IndiceTraslado),
                                                                                                               ComplementoTrasladoDR.PorcentajeDR(IndiceTraslado))
                                                        rsPreFactura.Close()
                                                    End If
                                                End If
                                            Next IndiceTraslado
                                        End If

                                    Next b
                                    ' P-level retentions are saved only when SecuenciaP matches
                                    ' the current pago's Secuencia. The loop bounds come from the
                                    ' ImpuestoP array.
                                    If Not IsNothing(ComplementoRetencionP.ImpuestoP) Then
                                        Dim LineasRetencionP As Integer = 0
                                        LineasRetencionP = UBound(ComplementoRetencionP.ImpuestoP)

                                        'Recorrido del arreglo de Impuesto retencion
                                        For IndiceRetencion As Integer = 0 To LineasRetencionP
                                            If Not IsNothing(ComplementoRetencionP.ImpuestoP(IndiceRetencion)) Then
                                                If ComplementoRetencionP.SecuenciaP(IndiceRetencion) = ComplementoPago.Secuencia(a) Then
                                                    rsPreFactura = oMantCFDI40PPD.GrabarDatosImpuestosRPRT40PPD(BDD,
                                                                                                           SRV,
                                                                                                           Receptor.Numero,
                                                                                                           NumeroDePago,
                                                                                                           ComplementoRetencionP.SecuenciaP(IndiceRetencion),
                                                                                                           "R",
                                                                                                           ComplementoRetencionP.ImpuestoP(IndiceRetencion),
                                                                                                           ComplementoRetencionP.ImporteP(IndiceRetencion),
                                                                                                           ComplementoRetencionP.ClaveImpuestoP(IndiceRetencion),
                                                                                                           ComplementoRetencionP.PorcentajeP(IndiceRetencion))
                                                    rsPreFactura.Close()
                                                End If
                                            End If
                                        Next IndiceRetencion
                                    End If

                                    ' P-level traslados use the same Secuencia filter and are sent
                                    ' to their own procedure with type "T".
                                    If Not IsNothing(ComplementoTrasladoP.BaseP) Then
                                        Dim LineasTrasladoP As Integer = 0
                                        LineasTrasladoP = UBound(ComplementoTrasladoP.BaseP)

                                        'Recorrido del arreglo de Impuesto traslado
                                        For IndiceTraslado As Integer = 0 To LineasTrasladoP
                                            If Not IsNothing(ComplementoTrasladoP.BaseP(IndiceTraslado)) Then
                                                If ComplementoTrasladoP.SecuenciaP(IndiceTraslado) = ComplementoPago.Secuencia(a) Then
                                                    rsPreFactura = oMantCFDI40PPD.GrabarDatosImpuestosTPRT40PPD(BDD,
                                                                                                           SRV,
                                                                                                           Receptor.Numero,
                                                                                                           NumeroDePago,
                                                                                                           ComplementoTrasladoP.SecuenciaP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.BaseP(IndiceTraslado),
                                                                                                           "T",
                                                                                                           ComplementoTrasladoP.ImpuestoP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.TipoFactorP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.TasaOCuotaP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.ImporteP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.ClaveImpuestoP(IndiceTraslado),
                                                                                                           ComplementoTrasladoP.PorcentajeP(IndiceTraslado))
                                                    rsPreFactura.Close()
                                                End If
                                            End If
                                        Next IndiceTraslado
                                    End If

                                End If
                            End If
                            rsPreFactura.Close()
                        Next a
                    End If

                    '*************************************************************************************************************
                    'GRABACION DE TIMBRE FISCAL DIGITAL.
                    '*************************************************************************************************************
                    If Commit = True Then
                        ' Saves the fiscal stamp together with the QR bitmap bytes (DBNull when
                        ' there is no image) and the cadena original built above.
                        rsPreFactura = oMantCFDI40PPD.RegrabarDatosComplementoTFD40PPD(BDD,
                                                                                   SRV,
                                                                                   Credito,
                                                                                   NumeroDeAbono,
                                                                                   ComplementoTFD.Version,
                                                                                   ComplementoTFD.UUID,
                                                                                   ComplementoTFD.FechaTimbrado,
                                                                                   ComplementoTFD.RfcProvCertif,
                                                                                   ComplementoTFD.Leyenda,
                                                                                   ComplementoTFD.SelloCFD,
                                                                                   ComplementoTFD.NoCertificadoSAT,
                                                                                   ComplementoTFD.SelloSAT,
                                                                                   Image2Bytes(PGImagen),
                                                                                   ComplementoTFD.CadenaOriginal)
                        If rsPreFactura.HasRows Then
                            rsPreFactura.Read()
                            If rsPreFactura("Resultado") = "OK" Then rsPreFactura.Close()
                        End If
                    End If

                End If
            End If
            ' A reader still open at this point means a step's reply was not "OK", so the whole
            ' save is marked as failed.
            If Not rsPreFactura.IsClosed Then
                rsPreFactura.Close()
                Commit = False
            End If
            If Commit = False Then
                ' Reports a partial save. Files, stamp and report generation are not undone.
                CodError = "ERR:GRABAR.CFDI" : MsgError = "No se pudo registrar completamente la informacion de la factura en la base de datos. Notifique a su administrador de sistemas."
                If TipoDeProceso = True Then MsgBox(CodError & " " & MsgError)
            End If

            Banderazo.GInformacion = True
            Banderazo.Refresh()

            ' The name is built the same way as the move target: RFC, "_factura_", the first ten
            ' characters of Fecha without dashes, then Serie and Folio. For example, a date
            ' yyyy-mm-dd, Serie "P" and Folio "15" give "<RFC>_factura_yyyymmdd_P15.xml".
            Dim NombreArchivoXML As String = Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            Dim RutaArchivoXML As String = RAF_XML & Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
            Dim NombreReportePDF As String = ""
            Dim ArchivoReportePDF As String = ""

            'NUEVA GENERACION DEL REPORTE INTEGRAL DE LA FACTURA
            Banderazo.GenerandoImpresion = True
            ' Uses the NumeroDePago left by the last pago saved, which is 0 if none was saved. Its
            ' output name and path become the PDF results.
            Call oRptFact40PPD.GenerarReporteDeFactura40PPD(SRV, BDD, Receptor.Numero, NumeroDePago, Credito, NumeroDeAbono, "", NombreReportePDF, ArchivoReportePDF)

            ' The XML results are set only if the file reached RAF_XML, while the PDF results are
            ' always copied.
            If bMovioXML Then
                NombreXML = NombreArchivoXML
                ArchivoXML = RutaArchivoXML
            End If
            NombrePDF = NombreReportePDF
            ArchivoPDF = ArchivoReportePDF

        End If


        ' Normal end of the run, including the path taken when the assembly step returned nonzero.
        Banderazo.Hide()
        Banderazo.Dispose()

    End Sub
    ''' <summary>
    ''' Signs the cadena original with RSA over SHA-256 and returns the signature as Base64. For a
    ''' 2048-bit key that is a 256-byte signature, or 344 Base64 characters. Any failure sets
    ''' ERR:GENSELLO and returns an empty string, which the caller treats as "no sello".
    ''' </summary>
    Private Function GetSello(ByVal XMLKey As String, ByVal CadenaOriginal As String, ByRef CodError As String, ByRef MsgError As String) As String
        'Transformando la cadena original en Bytes
        Dim CspKey As System.Security.Cryptography.RSACryptoServiceProvider = New System.Security.Cryptography.RSACryptoServiceProvider()
        ' The BOM flag affects only the encoding's preamble. GetBytes adds no BOM, so exactly the
        ' cadena-original text is signed.
        Dim utf8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding(True)
        Dim Bytes() As Byte
        Dim Firmar() As Byte
        Dim oSHA256 As New System.Security.Cryptography.SHA256CryptoServiceProvider

        Try
            ' FromXmlString throws if the text is not an RSA key in XML form; that is caught below
            ' as a sello failure.
            CspKey.FromXmlString(XMLKey)

            Bytes = utf8.GetBytes(CadenaOriginal)

            'Firmar el documento utilizando SHA256 
            Firmar = CspKey.SignData(Bytes, oSHA256)

            Return (Convert.ToBase64String(Firmar))
        Catch ex As Exception
            CodError = "ERR:GENSELLO"
            MsgError = "Fallo en el proceso de generacion del sello"
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Turns the PictureBox image into BMP bytes for the stamp save. It returns DBNull when there
    ''' is no PictureBox or the conversion throws, which is why the return type is Object.
    ''' </summary>
    Private Function Image2Bytes(ByVal PB As PictureBox) As Object
        'Creamos un objeto de tipo MemoryStream
        Dim ms As New System.IO.MemoryStream
        If Not IsNothing(PB) Then
            '*************************************************************************************************************************
            'Convertimos la imagen de un picturebox a bytes
            Try
                ' If CargarImagen returned Nothing, PB.Image is Nothing and this constructor
                ' throws, which yields DBNull.
                Dim BM As New Bitmap(PB.Image)
                BM.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                'Convertimos la imagen a un arreglo de bytes
                Image2Bytes = ms.ToArray
                BM.Dispose()
                ms.Close()
            Catch ex As Exception
                Image2Bytes = System.DBNull.Value
            End Try
        Else
            Image2Bytes = System.DBNull.Value
        End If
    End Function

    ''' <summary>
    ''' Scales an image to fit inside Ancho x Alto while keeping its proportions. The factor is the
    ''' smaller of the two ratios, and 1 when the image is already smaller on both sides. Example: a
    ''' 400x300 image with a 200x200 target gives R1 0.5 and R2 about 0.667, so R is 0.5 and the
    ''' result is 200x150.
    ''' </summary>
    Private Function CargarImagen(ByVal Imagen As Image, ByVal Ancho As Integer, ByVal Alto As Integer) As Image
        Try 'para capturar un error si lo hubiera
            'declaramos algunas variables que usaremos para cargar la imagen
            Dim A, H, R, R1, R2 As Double
            A = Ancho 'ASIGNAMOS AL ancho
            H = Alto 'ASIGNAMOS AL alto
            R1 = A / Imagen.Width 'ASIGNAMOS AL r1 el ancho entre el ancho de la imagen
            R2 = H / Imagen.Height 'ASIGNAMOS AL r2 el alto entre el alto de la imagen
            R = 0 'PONEMOS EN cero  A R
            ' Choosing the smaller ratio keeps both sides inside the target. Called with the
            ' image's own size, as in GenerarCFDI40PPD, both ratios are 1 and a same-size copy is
            ' returned.
            If R2 >= R1 Then ' si R2 ES MAYOR O IGUAL A R1 entonces 
                R = R1 'r=r1
            Else  'de lo contrario 
                R = R2 'r=r2
            End If
            'si la imagen a cargar es mas pequeña que el ancho y el alto indicados r=1
            If Imagen.Width < Ancho And Imagen.Height < Alto Then R = 1
            'se devuelve la miniatura de la imagen, multiplicando el ancho y el alto por r para
            'mantener la proporcion de la imagen, con el callback definido en el constructor
            Return Imagen.GetThumbnailImage(Imagen.Width * R, Imagen.Height * R, CallBack, IntPtr.Zero)
        Catch ex As OutOfMemoryException
            System.Diagnostics.Debug.Print(ex.Message)
            Return Nothing 'DEVOLVIENDO UN NULL
        End Try

    End Function

    ''' <summary>
    ''' Checks the store settings in a fixed order and returns the first failing code: 1 utilities
    ''' path, 2 XML path, 7 log path, 3 key bytes, 4 certificate bytes, 5 key name, 6 certificate
    ''' name. The PDF path is not checked here.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        'Identificar si existe un error en el proceso de configuracion de los archivos generales utilizados por el SAT 
        'para el proceso de facturacion electronica
        Dim ResultadoTemp As Integer = 0
        If Len(RAU.Trim) = 0 Then ResultadoTemp = 1 '"*** ERR:BASESAT1.  No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        If ResultadoTemp = 0 Then
            If Len(RAF_XML.Trim) = 0 Then ResultadoTemp = 2 '"*** ERR:BASESAT2.  No se ha especificado la ruta donde quedaran registrados los archivos de facturas XML. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If

        If ResultadoTemp = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then ResultadoTemp = 7 '"*** ERR:BASESAT7.  No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If

        If ResultadoTemp = 0 Then
            If IsNothing(binarioKey) = True Then ResultadoTemp = 3 '"*** ERR:BASESAT3.  No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If

        If ResultadoTemp = 0 Then
            If IsNothing(binarioCer) = True Then ResultadoTemp = 4 '"*** ERR:BASESAT4.  No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If

        If ResultadoTemp = 0 Then
            If Len(NombreKey.Trim) = 0 Then ResultadoTemp = 5 '"*** ERR:BASESAT5.  No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If
        If ResultadoTemp = 0 Then
            If Len(NombreCer.Trim) = 0 Then ResultadoTemp = 6 '"*** ERR:BASESAT6.  No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End If

        Return ResultadoTemp

    End Function
    ''' <summary>
    ''' Deletes each temporary file in RAU within its own Try, so one failure does not stop the
    ''' rest. File.Delete does not throw for a file that is absent. The factura XML is not in this
    ''' list.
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
    ''' Writes factura&lt;Comprobante.Folio&gt;.xml in RAU from scratch, overwriting the previous
    ''' pass. It is called three times: before signing, after signing, and with Timbrar True once
    ''' the stamp is known. Decimales sets the amount pattern used inside the payment complement.
    ''' </summary>
    Private Sub GeneraFacturaXML(ByVal Comprobante As mdlCFDI4_0.Comprobante4_0,
                                 ByVal InformacionGlobal As mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0,
                                 ByVal DocumentosRelacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0,
                                 ByVal DocumentoRelacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0,
                                 ByVal Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0,
                                 ByVal Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0,
                                 ByVal Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                 ByVal ConceptoACT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0,
                                 ByVal Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0,
                                 ByVal Addenda As mdlCFDI4_0.Comprobante4_0.Addenda4_0,
                                 ByVal ComplementoPagos As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos,
                                 ByVal ComplementoTotales As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales,
                                 ByVal ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago,
                                 ByVal ComplementoDocumentoRelacionado As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado,
                                 ByVal ComplementoRetencionDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.RetencionesDR.RetencionDR,
                                 ByVal ComplementoTrasladoDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.TrasladosDR.TrasladoDR,
                                 ByVal ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP,
                                 ByVal ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP,
                                 ByVal Folio As Long,
                                 ByVal Decimales As Integer,
                                 ByVal IndiceACT As Integer,
                                 ByVal Timbrar As Boolean)

        Dim writer As New System.Xml.XmlTextWriter(RAU & "factura" & Comprobante.Folio & ".xml", System.Text.Encoding.UTF8)
        Dim i As Integer = 0
        ' Decimales 2 gives "##########0.00", so 1234.5 is written as "1234.50". With 0 the
        ' pattern has no digits after the point.
        Dim Formato As String = "##########0." & New String("0"c, Decimales)
        Dim FormatoTC As String = "##########0.000000"
        Dim FormatoUM As String = "##########0.000"


        ' No indentation is added, so the file holds the exact text that is transformed, signed
        ' and sent for stamping.
        writer.Formatting = System.Xml.Formatting.None
        writer.WriteStartDocument(False)
        ' The prefixes are part of the element names given, and the matching xmlns attributes are
        ' written below as ordinary attributes.
        writer.WriteStartElement("cfdi:Comprobante")

        'COMPROBANTE
        writer.WriteAttributeString("Version", Comprobante.Version.Trim)
        writer.WriteAttributeString("Serie", Comprobante.Serie.Trim)
        writer.WriteAttributeString("Folio", Comprobante.Folio.Trim)
        writer.WriteAttributeString("Fecha", Comprobante.Fecha.Trim)
        writer.WriteAttributeString("Sello", Comprobante.Sello.Trim)
        writer.WriteAttributeString("NoCertificado", Comprobante.NoCertificado.Trim)
        writer.WriteAttributeString("Certificado", Comprobante.Certificado.Trim)
        ' SubTotal and Total are formatted with no decimals; a 0 value is written as "0".
        writer.WriteAttributeString("SubTotal", Format(Comprobante.SubTotal, "0"))
        writer.WriteAttributeString("Moneda", Comprobante.Moneda)
        writer.WriteAttributeString("Total", Format(Comprobante.Total, "0"))
        writer.WriteAttributeString("TipoDeComprobante", Comprobante.TipoDeComprobante)
        ' Exportacion is always written as "01" here, whatever Comprobante.Exportacion holds.
        writer.WriteAttributeString("Exportacion", "01")
        writer.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)

        ' Confirmacion is optional and is written only when it is not blank.
        If Comprobante.Confirmacion > "" Then writer.WriteAttributeString("Confirmacion", Comprobante.Confirmacion)
        writer.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/4")
        writer.WriteAttributeString("xmlns:pago20", "http://www.sat.gob.mx/Pagos20")
        writer.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        writer.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd http://www.sat.gob.mx/Pagos20 http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd")



        ' The CfdiRelacionados block is written only when the UUID array exists. Every slot is
        ' written, each value trimmed.
        If Not IsNothing(DocumentoRelacionado.UUID) Then
            writer.WriteStartElement("cfdi:CfdiRelacionados")
            writer.WriteAttributeString("TipoRelacion", DocumentosRelacionados.TipoDeRelacion)

            For AcumDocumentosRelacionados As Integer = 0 To UBound(DocumentoRelacionado.UUID)
                writer.WriteStartElement("cfdi:CfdiRelacionado")
                writer.WriteAttributeString("UUID", DocumentoRelacionado.UUID(AcumDocumentosRelacionados).Trim)
                writer.WriteEndElement()  'fin del documento relacionado
            Next
            writer.WriteEndElement() 'fin de documentos relacionados
        End If

        'EMISOR
        writer.WriteStartElement("cfdi:Emisor")
        writer.WriteAttributeString("Rfc", Emisor.Rfc)
        ' Nombre is omitted when blank; Rfc and RegimenFiscal are always written.
        If Emisor.Nombre > "" Then
            writer.WriteAttributeString("Nombre", Emisor.Nombre)
        End If
        writer.WriteAttributeString("RegimenFiscal", Emisor.RegimenFiscal)
        writer.WriteEndElement()  'fin de emisor


        'RECEPTOR
        writer.WriteStartElement("cfdi:Receptor")
        writer.WriteAttributeString("Rfc", Receptor.Rfc)
        If Receptor.Nombre > "" Then
            writer.WriteAttributeString("Nombre", Receptor.Nombre)
        End If
        writer.WriteAttributeString("DomicilioFiscalReceptor", Receptor.DomicilioFiscalReceptor)
        ' ResidenciaFiscal and NumRegIdTrib are written only for a receiver whose residence is set
        ' and is not "MEX".
        If Receptor.ResidenciaFiscal > "" Then
            If Receptor.ResidenciaFiscal <> "MEX" Then
                writer.WriteAttributeString("ResidenciaFiscal", Receptor.ResidenciaFiscal)
                writer.WriteAttributeString("NumRegIdTrib", Receptor.NumRegIdTrib)
            End If
        End If
        writer.WriteAttributeString("RegimenFiscalReceptor", Receptor.RegimenFiscalReceptor)
        writer.WriteAttributeString("UsoCFDI", Receptor.UsoCFDI)
        writer.WriteEndElement()  'fin de receptor


        'PARTIDAS        
        writer.WriteStartElement("cfdi:Conceptos")
        ' One Concepto per index of the Cantidad array; the other concept arrays are read at the
        ' same index.
        For i = 0 To UBound(Concepto.Cantidad)


            writer.WriteStartElement("cfdi:Concepto")
            writer.WriteAttributeString("ClaveProdServ", Concepto.ClaveProdServ(i))
            writer.WriteAttributeString("Cantidad", Concepto.Cantidad(i))
            writer.WriteAttributeString("ClaveUnidad", Concepto.ClaveUnidad(i))
            writer.WriteAttributeString("Descripcion", Concepto.Descripcion(i).Trim)
            writer.WriteAttributeString("ValorUnitario", Format(Concepto.ValorUnitario(i), "0"))
            writer.WriteAttributeString("Importe", Format(Concepto.Importe(i), "0"))
            writer.WriteAttributeString("ObjetoImp", Concepto.ObjetoImp(i))
            ' IndiceACT 0 turns the third-party block off. Any other value attaches that same
            ' third-party entry to every concept.
            If IndiceACT > 0 Then
                writer.WriteStartElement("cfdi:ACuentaTerceros")
                writer.WriteAttributeString("RfcACuentaTerceros", ConceptoACT.RfcACuentaTerceros(IndiceACT))
                writer.WriteAttributeString("NombreACuentaTerceros", ConceptoACT.NombreACuentaTerceros(IndiceACT))
                writer.WriteAttributeString("RegimenFiscalACuentaTerceros", ConceptoACT.RegimenFiscalACuentaTerceros(IndiceACT))
                writer.WriteAttributeString("DomicilioFiscalACuentaTerceros", ConceptoACT.DomicilioFiscalACuentaTerceros(IndiceACT))


                writer.WriteEndElement()  'fin de a cuenta de terceros
            End If

            writer.WriteEndElement()  'fin de cada una de las partidas
        Next
        writer.WriteEndElement()  'fin del nodo padre de partidas

        '*****************************************************************************************************************************************
        ' COMPLEMENTO DE PAGOS versión 2.0
        '*****************************************************************************************************************************************
        writer.WriteStartElement("cfdi:Complemento")
        writer.WriteStartElement("pago20:Pagos")
        writer.WriteAttributeString("Version", ComplementoPagos.Version)

        writer.WriteStartElement("pago20:Totales")
        ' Each optional total is written only when above zero. The IVA-0 base and tax are written
        ' together, keyed on the base. MontoTotalPagos is always written.
        If ComplementoTotales.TotalRetencionesIVA > 0.0 Then writer.WriteAttributeString("TotalRetencionesIVA", Format(ComplementoTotales.TotalRetencionesIVA, Formato))
        If ComplementoTotales.TotalRetencionesISR > 0.0 Then writer.WriteAttributeString("TotalRetencionesISR", Format(ComplementoTotales.TotalRetencionesISR, Formato))
        If ComplementoTotales.TotalRetencionesIEPS > 0.0 Then writer.WriteAttributeString("TotalRetencionesIEPS", Format(ComplementoTotales.TotalRetencionesIEPS, Formato))
        If ComplementoTotales.TotalTrasladosBaseIVA16 > 0.0 Then writer.WriteAttributeString("TotalTrasladosBaseIVA16", Format(ComplementoTotales.TotalTrasladosBaseIVA16, Formato))
        If ComplementoTotales.TotalTrasladosImpuestoIVA16 > 0.0 Then writer.WriteAttributeString("TotalTrasladosImpuestoIVA16", Format(ComplementoTotales.TotalTrasladosImpuestoIVA16, Formato))
        If ComplementoTotales.TotalTrasladosBaseIVA8 > 0.0 Then writer.WriteAttributeString("TotalTrasladosBaseIVA8", Format(ComplementoTotales.TotalTrasladosBaseIVA8, Formato))
        If ComplementoTotales.TotalTrasladosImpuestoIVA8 > 0.0 Then writer.WriteAttributeString("TotalTrasladosImpuestoIVA8", Format(ComplementoTotales.TotalTrasladosImpuestoIVA8, Formato))
        If ComplementoTotales.TotalTrasladosBaseIVA0 > 0.0 Then
            writer.WriteAttributeString("TotalTrasladosBaseIVA0", Format(ComplementoTotales.TotalTrasladosBaseIVA0, Formato))
            writer.WriteAttributeString("TotalTrasladosImpuestoIVA0", Format(ComplementoTotales.TotalTrasladosImpuestoIVA0, Formato))
        End If
        If ComplementoTotales.TotalTrasladosBaseIVAExento > 0.0 Then writer.WriteAttributeString("TotalTrasladosBaseIVAExento", Format(ComplementoTotales.TotalTrasladosBaseIVAExento, Formato))
        writer.WriteAttributeString("MontoTotalPagos", Format(ComplementoTotales.MontoTotalPagos, Formato))
        writer.WriteEndElement() 'Fin de Totales

        Dim NumeroDePago As Integer = 0
        ' Each pago's Secuencia becomes NumeroDePago here, and only related documents carrying the
        ' same Secuencia are nested under it.
        For a As Integer = 0 To UBound(ComplementoPago.FechaPago, 1)
            NumeroDePago = ComplementoPago.Secuencia(a)
            writer.WriteStartElement("pago20:Pago")
            writer.WriteAttributeString("FechaPago", ComplementoPago.FechaPago(a).Trim)
            writer.WriteAttributeString("FormaDePagoP", ComplementoPago.FormaDePagoP(a).Trim)
            writer.WriteAttributeString("MonedaP", ComplementoPago.MonedaP(a).Trim)
            ' A pago in MXN gets TipoCambioP 1. Other currencies use six decimals, so 17.5 becomes
            ' "17.500000".
            If ComplementoPago.MonedaP(a).Trim <> "MXN" Then
                writer.WriteAttributeString("TipoCambioP", Format(ComplementoPago.TipoCambioP(a), FormatoTC))
            Else
                writer.WriteAttributeString("TipoCambioP", 1)
            End If
            writer.WriteAttributeString("Monto", Format(ComplementoPago.Monto(a), Formato))

            writer.WriteAttributeString("NumOperacion", ComplementoPago.NumOperacion(a).Trim)

            ' Each optional bank attribute has its own Try. An empty array slot makes Trim throw,
            ' and the attribute is simply left out.
            Try
                If ComplementoPago.RfcEmisorCtaOrd(a).Trim > "" Then writer.WriteAttributeString("RfcEmisorCtaOrd", ComplementoPago.RfcEmisorCtaOrd(a).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.NomBancoOrdExt(a).Trim > "" Then writer.WriteAttributeString("NomBancoOrdExt", ComplementoPago.NomBancoOrdExt(a).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.CtaOrdenante(a).Trim > "" Then writer.WriteAttributeString("CtaOrdenante", ComplementoPago.CtaOrdenante(a).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.RfcEmisorCtaBen(a).Trim > "" Then writer.WriteAttributeString("RfcEmisorCtaBen", ComplementoPago.RfcEmisorCtaBen(a).Trim)
            Catch ex As Exception

            End Try
            Try
                If ComplementoPago.CtaBeneficiario(a).Trim > "" Then writer.WriteAttributeString("CtaBeneficiario", ComplementoPago.CtaBeneficiario(a).Trim)
            Catch ex As Exception

            End Try
            Try
                ' A nonblank TipoCadPago also brings CertPago, CadPago and SelloPago, which are
                ' written together inside one Try.
                If ComplementoPago.TipoCadPago(a).Trim > "" Then
                    writer.WriteAttributeString("TipoCadPago", ComplementoPago.TipoCadPago(a).Trim)
                    writer.WriteAttributeString("CertPago", ComplementoPago.CertPago(a).Trim)
                    writer.WriteAttributeString("CadPago", ComplementoPago.CadPago(a).Trim)
                    writer.WriteAttributeString("SelloPago", ComplementoPago.SelloPago(a).Trim)

                End If
            Catch ex As Exception

            End Try

            '*****************************************************************************************************************************************
            'DOCUMENTO RELACIONADO COMPLEMENTO DE PAGOS versión 2.0
            '*****************************************************************************************************************************************
            For b As Integer = 0 To UBound(ComplementoDocumentoRelacionado.IdDocumento)
                ' The Secuencia match ties each related document to its pago; documents for other
                ' pagos are skipped in this iteration.
                If ComplementoDocumentoRelacionado.Secuencia(b) = NumeroDePago Then
                    writer.WriteStartElement("pago20:DoctoRelacionado")
                    writer.WriteAttributeString("IdDocumento", ComplementoDocumentoRelacionado.IdDocumento(b).Trim)
                    writer.WriteAttributeString("Serie", ComplementoDocumentoRelacionado.Serie(b).Trim)
                    writer.WriteAttributeString("Folio", ComplementoDocumentoRelacionado.Folio(b).Trim)
                    'MonedaDR
                    writer.WriteAttributeString("MonedaDR", ComplementoDocumentoRelacionado.MonedaDR(b).Trim)
                    ' When the pago and the document share a currency, EquivalenciaDR is "1". In
                    ' every other case the stored equivalence is written with six decimals; for
                    ' example, MonedaP "USD" with MonedaDR "MXN" uses the array value.
                    If ComplementoPago.MonedaP(a).Trim = ComplementoDocumentoRelacionado.MonedaDR(b).Trim Then
                        writer.WriteAttributeString("EquivalenciaDR", "1")
                    Else
                        If ComplementoDocumentoRelacionado.MonedaDR(b).Trim = "MXN" Then
                            If ComplementoPago.MonedaP(a).Trim = "MXN" Then
                                writer.WriteAttributeString("EquivalenciaDR", "1")
                            Else
                                writer.WriteAttributeString("EquivalenciaDR", Format(ComplementoDocumentoRelacionado.EquivalenciaDR(b), FormatoTC))
                            End If

                        Else
                            If ComplementoPago.MonedaP(a).Trim = "MXN" Then
                                writer.WriteAttributeString("EquivalenciaDR", Format(ComplementoDocumentoRelacionado.EquivalenciaDR(b), FormatoTC))
                            Else
                                writer.WriteAttributeString("EquivalenciaDR", Format(ComplementoDocumentoRelacionado.EquivalenciaDR(b), FormatoTC))
                            End If

                        End If

                    End If

                    'Parcialidad
                    writer.WriteAttributeString("NumParcialidad", ComplementoDocumentoRelacionado.NumParcialidad(b))
                    writer.WriteAttributeString("ImpSaldoAnt", Format(ComplementoDocumentoRelacionado.ImpSaldAnt(b), Formato))
                    writer.WriteAttributeString("ImpPagado", Format(ComplementoDocumentoRelacionado.ImpPagado(b), Formato))
                    writer.WriteAttributeString("ImpSaldoInsoluto", Format(ComplementoDocumentoRelacionado.ImpSaldoInsoluto(b), Formato))
                    writer.WriteAttributeString("ObjetoImpDR", ComplementoDocumentoRelacionado.ObjetoImpDR(b).ToString.Trim)

                    ' The ImpuestosDR block is written only for ObjetoImpDR "02", and it holds
                    ' every retention and traslado DR entry in the arrays.
                    If ComplementoDocumentoRelacionado.ObjetoImpDR(b).ToString.Trim = "02" Then

                        writer.WriteStartElement("pago20:ImpuestosDR")
                        If Not IsNothing(ComplementoRetencionDR.BaseDR) Then
                            writer.WriteStartElement("pago20:RetencionesDR")
                            For AcumRet As Integer = 0 To UBound(ComplementoRetencionDR.BaseDR)

                                writer.WriteStartElement("pago20:RetencionDR")
                                ' Retention values are written with ToString, so their decimals
                                ' follow the stored value. Traslado BaseDR and ImporteDR go
                                ' through Formato.
                                writer.WriteAttributeString("BaseDR", ComplementoRetencionDR.BaseDR(AcumRet).ToString.Trim)
                                writer.WriteAttributeString("ImpuestoDR", ComplementoRetencionDR.ImpuestoDR(AcumRet).ToString.Trim)
                                writer.WriteAttributeString("TipoFactorDR", ComplementoRetencionDR.TipoFactorDR(AcumRet).ToString.Trim)
                                writer.WriteAttributeString("TasaOCuotaDR", ComplementoRetencionDR.TasaOCuotaDR(AcumRet).ToString.Trim)
                                writer.WriteAttributeString("ImporteDR", ComplementoRetencionDR.ImporteDR(AcumRet).ToString.Trim)
                                writer.WriteEndElement()

                            Next AcumRet
                            writer.WriteEndElement()
                        End If

                        If Not IsNothing(ComplementoTrasladoDR.BaseDR) Then
                            writer.WriteStartElement("pago20:TrasladosDR")
                            For AcumTras As Integer = 0 To UBound(ComplementoTrasladoDR.BaseDR)

                                writer.WriteStartElement("pago20:TrasladoDR")
                                writer.WriteAttributeString("BaseDR", Format(ComplementoTrasladoDR.BaseDR(AcumTras), Formato))
                                writer.WriteAttributeString("ImpuestoDR", ComplementoTrasladoDR.ImpuestoDR(AcumTras).ToString.Trim)
                                writer.WriteAttributeString("TipoFactorDR", ComplementoTrasladoDR.TipoFactorDR(AcumTras).ToString.Trim)
                                writer.WriteAttributeString("TasaOCuotaDR", ComplementoTrasladoDR.TasaOCuotaDR(AcumTras).ToString.Trim)
                                writer.WriteAttributeString("ImporteDR", Format(ComplementoTrasladoDR.ImporteDR(AcumTras), Formato))
                                writer.WriteEndElement()

                            Next AcumTras
                            writer.WriteEndElement()
                        End If
                        writer.WriteEndElement()
                    End If
                    writer.WriteEndElement() 'Cerrando pago20:doctoRelacionado
                End If
            Next b

            '*****************************************************************************************************************************************
            'IMPUESTOS COMPLEMENTO DE PAGOS versión 2.0
            '*****************************************************************************************************************************************

            If IsNothing(ComplementoRetencionP.ClaveImpuestoP) And IsNothing(ComplementoTrasladoP.ClaveImpuestoP) Then


            Else
                ' The ImpuestosP block is written when at least one ClaveImpuestoP array exists.
                ' Loop bounds come from ClaveImpuestoP, and the sibling arrays are read at the
                ' same index.
                writer.WriteStartElement("pago20:ImpuestosP")
                If Not IsNothing(ComplementoRetencionP.ClaveImpuestoP) Then
                    writer.WriteStartElement("pago20:RetencionesP")
                    For AcumRet As Integer = 0 To UBound(ComplementoRetencionP.ClaveImpuestoP)

                        writer.WriteStartElement("pago20:RetencionP")
                        writer.WriteAttributeString("ImpuestoP", ComplementoRetencionP.ImpuestoP(AcumRet).ToString.Trim)
                        writer.WriteAttributeString("ImporteP", Format(ComplementoRetencionP.ImporteP(AcumRet), Formato))
                        writer.WriteEndElement()

                    Next AcumRet
                    writer.WriteEndElement()
                End If

                If Not IsNothing(ComplementoTrasladoP.ClaveImpuestoP) Then
                    writer.WriteStartElement("pago20:TrasladosP")
                    For AcumTras As Integer = 0 To UBound(ComplementoTrasladoP.ClaveImpuestoP)

                        writer.WriteStartElement("pago20:TrasladoP")
                        writer.WriteAttributeString("BaseP", Format(ComplementoTrasladoP.BaseP(AcumTras), Formato))
                        writer.WriteAttributeString("ImpuestoP", ComplementoTrasladoP.ImpuestoP(AcumTras).ToString.Trim)
                        writer.WriteAttributeString("TipoFactorP", ComplementoTrasladoP.TipoFactorP(AcumTras).ToString.Trim)
                        ' TasaOCuotaP is written as stored, without a format pattern.
                        writer.WriteAttributeString("TasaOCuotaP", ComplementoTrasladoP.TasaOCuotaP(AcumTras))
                        writer.WriteAttributeString("ImporteP", Format(ComplementoTrasladoP.ImporteP(AcumTras), Formato))
                        writer.WriteEndElement()

                    Next AcumTras
                    writer.WriteEndElement()
                End If
                writer.WriteEndElement()
            End If

            writer.WriteEndElement()  'Fin de Pago
        Next
        writer.WriteEndElement()  'Fin de complementoPagos

        '*****************************************************************************************************************************************
        ' TIMBRE FISCAL DIGITAL
        '*****************************************************************************************************************************************
        If Timbrar = True Then

            ' The fiscal stamp goes inside cfdi:Complemento after pago20:Pagos, declaring its own
            ' tfd namespace and schema location. It is written only on the third pass.
            writer.WriteStartElement("tfd:TimbreFiscalDigital")
            writer.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            writer.WriteAttributeString("Version", Complemento.Version)
            writer.WriteAttributeString("UUID", Complemento.UUID)
            writer.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            writer.WriteAttributeString("RfcProvCertif", Complemento.RfcProvCertif)
            writer.WriteAttributeString("SelloCFD", Complemento.SelloCFD)
            writer.WriteAttributeString("NoCertificadoSAT", Complemento.NoCertificadoSAT)
            writer.WriteAttributeString("SelloSAT", Complemento.SelloSAT)
            writer.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd")

            writer.WriteEndElement()  'fin del nodo timbre fiscal digital

        End If
        writer.WriteEndElement() 'fin del complemento

        writer.WriteEndElement() 'fin del documento
        ' Flushing and closing release the file, so the transform, the read-back and the move that
        ' follow can open it.
        writer.Flush()
        writer.Close()

    End Sub
    ''' <summary>
    ''' Fills the stamp fields from the web service reply. All fields are cleared first, so a
    ''' rejected reply leaves them empty and sets ERR:TIMBRADO.
    ''' </summary>
    Private Sub GenerarTimbrado(ByRef Respuesta As System.Xml.XmlNode,
                       ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0,
                       ByRef CodError As String, ByRef MsgError As String)


        Dim i As Integer = 0

        Complemento.Version = ""
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""

        ' Boolean.Parse accepts "true"/"false" in any case. A missing esValido attribute or any
        ' other text throws, which the caller's Try turns into ERR:TIMBRADO.
        If Boolean.Parse(Respuesta.Attributes("esValido").Value) Then
            Dim nodos() As Object
            ' Split with no separator breaks the first child's markup at whitespace, so each
            ' attribute arrives as a token such as UUID="abc".
            nodos = Respuesta.FirstChild.OuterXml.Split
            For i = 0 To UBound(nodos)

                If Mid(nodos(i).ToString.Trim, 1, 8) = "Version=" Then
                    ' The prefix is 8 characters, so the value starts at 10, after the quote, and
                    ' the length drops the closing quote: Version="1.1" has 13 characters and
                    ' Mid(…, 10, 3) gives 1.1.
                    Complemento.Version = Mid(nodos(i).ToString.Trim, 10, Len(nodos(i).ToString.Trim) - 10)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 5) = "UUID=" Then
                    ' UUID="abc" has 10 characters; Mid from 7 with length 3 gives abc.
                    Complemento.UUID = Mid(nodos(i).ToString.Trim, 7, Len(nodos(i).ToString.Trim) - 7)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 14) = "FechaTimbrado=" Then
                    ' The prefix is 14 characters plus a quote, so the value starts at 16 and the
                    ' closing quote is cut by the length minus 16.
                    Complemento.FechaTimbrado = Mid(nodos(i).ToString.Trim, 16, Len(nodos(i).ToString.Trim) - 16)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 14) = "RfcProvCertif=" Then
                    Complemento.RfcProvCertif = Mid(nodos(i).ToString.Trim, 16, Len(nodos(i).ToString.Trim) - 16)


                End If
                If Mid(nodos(i).ToString.Trim, 1, 8) = "Leyenda=" Then
                    Complemento.Leyenda = Mid(nodos(i).ToString.Trim, 10, Len(nodos(i).ToString.Trim) - 10)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 9) = "SelloCFD=" Then
                    Complemento.SelloCFD = Mid(nodos(i).ToString.Trim, 11, Len(nodos(i).ToString.Trim) - 11)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 17) = "NoCertificadoSAT=" Then
                    Complemento.NoCertificadoSAT = Mid(nodos(i).ToString.Trim, 19, Len(nodos(i).ToString.Trim) - 19)

                End If
                If Mid(nodos(i).ToString.Trim, 1, 9) = "SelloSAT=" Then
                    Complemento.SelloSAT = Mid(nodos(i).ToString.Trim, 11, Len(nodos(i).ToString.Trim) - 11)

                End If
            Next i


        Else
            ' For a rejected reply, every Error element is collected as "codigo - mensaje" on its
            ' own line. The result is shown in an unconditional message box and returned through
            ' MsgError.
            Dim mensaje As New System.Text.StringBuilder()
            mensaje.Append(vbCrLf)
            For Each n As System.Xml.XmlNode In Respuesta.SelectNodes("//Error")
                mensaje.Append(n.Attributes("codigo").Value + " - " + n.Attributes("mensaje").Value + vbCrLf)
            Next
            MsgBox(mensaje.ToString)
            MsgError = mensaje.ToString.Trim 'Error al autenticar, dar de alta el usuario y password de nuevo
            CodError = "ERR:TIMBRADO" 'Codigo de error interno

        End If

    End Sub


End Class
