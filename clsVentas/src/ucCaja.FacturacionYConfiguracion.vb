' Turns a finished cash-register sale into an electronic invoice and handles the work around it:
' the invoice for the current operation, payment complements for credits, moving a priced product
' into the sale grid, enabling controls, and loading the register's settings. Invoice generation
' is handed to version-specific generator objects. Each generator reports its outcome through a
' ClaveDeError/MensajeDeError pair that every caller here reads the same way. Success and warnings
' let the issued files be sent to the server, while other errors fall back to printing a plain
' ticket. The grid dgvCaja and the shared c* column indices and detail tax arrays tie the
' product-capture path to the addenda step of invoicing.
Imports clsNumDeSerie.clsNumerosDeSerie
Imports clsProcGenerales.clsProcedimientosGenerales
Imports clsBuscar.clsBuscar
Imports clsBuscarCotizacion.clsBuscarCotizacion
Imports clsImprimirNotaDeCredito.clsImprimirNotaDeCredito
Imports clsImprimirNota.clsImprimirNota
Imports clsImprimirTicket.clsImprimirTicket
Imports clsBuscarXP.clsBuscarXProducto
Imports clsBuscarP.clsBuscarProducto
Imports clsFactura.clsFactura
Imports clsFactura.clsFactura33
Imports clsFactura.clsFactura33PPD
Imports clsFactura.clsFactura40
Imports clsFactura.clsTraslado33
Imports clsImprimirComprobanteP.clsImprimirComprobanteP
Imports aviConsExistencias.aviConsultaDeExistencias
Imports aviConsPrecios.aviConsultaDePrecios
Imports brireBex.aviCatalogoDeClientes
Imports AddaRenmeno.clsAddendaRenmeno
Imports clsLevantaPDFXML.clsLevantaPDFXML
Imports clsCapturarPago.clsCapturarPago
Imports clsDesgloseDelIVA.clsDesgloseDelIVA
Imports AviRptCotizaciones.aviRptCotizacion
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web

Partial Public Class ucCaja
    Inherits System.Windows.Forms.UserControl

    'Variables para registrar los articulos en la transaccion

    'Almacena el nombre del programa que se esta mostrando
    '******************************************************
    '******************************************************
    Private Sub GenerarFactura(ByVal VersionDeDemostracion As Boolean)
        '*** Inicializaciones *********
        Dim PuntoRojo As SqlDataReader = Nothing
        Dim ClaveDeError As String = ""
        Dim MensajeDeError As String = ""
        Dim Serie As String = ""
        Dim Folio As String = ""

        Dim CadenaOriginal As String
        Dim CBB As String
        Dim SelloDigital As String
        Dim NombreXML As String

        Dim CodigoQR As String

        '********************************
        'Informacion relacionada con el PDF/XML para registrar en el sistema y enviar por correo electronico
        '********************************
        Dim PDFBase64 As String

        '********************************

        Select Case pVersionFactura
            ' pVersionFactura picks both the generator class and the document type passed to it.
            ' 3.2 uses "ingreso", 3.3 and 4.0 use "I", and any other value, including an empty
            ' one, issues a 3.3 transfer document with "T".
            Case "3.2"
                oFactura = New clsFactura.clsFactura
                ' This branch passes almacen, caja and operation as raw text, while the other
                ' branches convert them with CInt/CLng. A non-numeric text box fails in those
                ' branches before any generator runs.
                oFactura.GenerarCFDI3_2(pServidor, pBaseDeDatos, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 0, "ingreso", VersionDeDemostracion, False, ClaveDeError, MensajeDeError)
                ' The result protocol is the same for every generator here. An empty ClaveDeError
                ' means success and "WARNING" is advisory, so processing continues. Any other code
                ' is a failure, and the sale is then printed as an ordinary ticket so the customer
                ' still gets a receipt.
                If ClaveDeError.Trim > "" Then
                    If ClaveDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & ClaveDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        Call GenerarTicket(Application.StartupPath, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text))
                    End If
                End If
            ' Version 3.3 also hands over the customer's addenda setting and receives the original
            ' chain, CBB, XML file name, digital seal, series and folio. The addenda and upload
            ' steps below need these values.
            Case "3.3"
                oFactura33 = New clsFactura.clsFactura33
                oFactura33.GenerarCFDI3_3(pServidor, pBaseDeDatos, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text), 0, "I", VersionDeDemostracion, Addenda,
                                          CadenaOriginal, CBB, NombreXML, SelloDigital, False, ClaveDeError, MensajeDeError, Serie, Folio)

                If ClaveDeError.Trim > "" Then
                    If ClaveDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & ClaveDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        Call GenerarTicket(Application.StartupPath, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text))
                    End If
                End If

                ' The addenda is captured only after the invoice exists, since it needs the XML
                ' name, series and folio just produced. It is skipped when generation failed with
                ' a real error.
                If Addenda > "" Then
                    If ClaveDeError.Trim = "" Or ClaveDeError.Trim = "WARNING" Then
                        Dim ConfirmarAddenda As Integer = 0
                        MsgBox("El cliente requiere el llenado de una Addenda para su facturacion. Se mostrará la ventana correspondiente.", vbInformation, "ADDENDA REQUERIDA")
                        Select Case Addenda
                            Case "1"

                            Case "2"
                                ' The array is indexed (column, row), the reverse of the usual
                                ' row-first order. A grid of 10 columns and 3 rows gives bounds
                                ' (9, 2), or 30 cells, copied one by one below.
                                Dim DetalleParaAddenda(dgvCaja.Columns.Count - 1, dgvCaja.Rows.Count - 1)
                                '************************************************************************
                                'PREPARACION PARA ADDENDA
                                '************************************************************************
                                Dim n As Integer
                                Dim nn As Integer
                                For n = 0 To dgvCaja.Rows.Count - 1
                                    For nn = 0 To dgvCaja.Columns.Count - 1
                                        DetalleParaAddenda(nn, n) = dgvCaja(nn, n).Value
                                    Next
                                Next

                                ' The addenda object receives the invoice identity, the grid
                                ' snapshot and the class-level detail tax arrays
                                ' cDetImpRet/cDetImpTra. It also gets the subtotal and total
                                ' parsed from the screen with CDec, which throws if those text
                                ' boxes do not hold decimal text.
                                oAddendaRenmeno = New AddaRenmeno.clsAddendaRenmeno
                                With oAddendaRenmeno
                                    .NombreXML = NombreXML
                                    .Almacen = pAlmacen
                                    .Servidor = pServidor
                                    .BaseDeDatos = pBaseDeDatos
                                    .Serie = Serie
                                    .Folio = Folio
                                    .TipoDeDocumento = "FACTURA"
                                    .Detalle = DetalleParaAddenda
                                    .DetImpRet = cDetImpRet
                                    .DetImpTra = cDetImpTra
                                    .SubTotal = CDec(txtSubTotal.Text)
                                    .Total = CDec(txtTotalAPagar.Text)
                                    .CapturarInformacion()
                                    ' CodigoDeFin = "CANCELADO" is how the addenda window reports
                                    ' that the user backed out without completing it.
                                    If .CodigoDeFin = "CANCELADO" Then
                                        ConfirmarAddenda = 0
                                    Else
                                        ConfirmarAddenda = 1
                                    End If
                                End With
                        End Select
                    End If
                End If
                ' Warnings still count as success here, so a 3.3 invoice issued with a warning is
                ' registered and sent. The QR code and PDF content are passed empty.
                If ClaveDeError.Trim = "" Or ClaveDeError.Trim = "WARNING" Then
                    CodigoQR = ""
                    PDFBase64 = ""
                    Call EnviarFacturasAlServidor(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 0, CadenaOriginal, CBB, NombreXML, SelloDigital, CodigoQR, PDFBase64)
                End If
            ' Version 4.0 follows the same sequence as 3.3. The only difference is the two
            ' complement flags, both starting False, so the sale invoice is generated without the
            ' payment or waybill complements.
            Case "4.0"
                Dim GenerarComplementoDePagos As Boolean = False
                Dim GenerarComplementoDeCartaPorte As Boolean = False

                oFactura40 = New clsFactura.clsFactura40
                oFactura40.GenerarCFDI4_0(pServidor, pBaseDeDatos, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text), 0, "I", VersionDeDemostracion, Addenda,
                                          CadenaOriginal, CBB, NombreXML, SelloDigital, GenerarComplementoDePagos, GenerarComplementoDeCartaPorte, False, ClaveDeError, MensajeDeError, Serie, Folio)

                If ClaveDeError.Trim > "" Then
                    If ClaveDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & ClaveDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        Call GenerarTicket(Application.StartupPath, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text))
                    End If
                End If

                ' This addenda handling is identical to the 3.3 branch, so the two copies must be
                ' kept in step when either is changed.
                If Addenda > "" Then
                    If ClaveDeError.Trim = "" Or ClaveDeError.Trim = "WARNING" Then
                        Dim ConfirmarAddenda As Integer = 0
                        MsgBox("El cliente requiere el llenado de una Addenda para su facturacion. Se mostrará la ventana correspondiente.", vbInformation, "ADDENDA REQUERIDA")
                        Select Case Addenda
                            Case "1"

                            Case "2"
                                Dim DetalleParaAddenda(dgvCaja.Columns.Count - 1, dgvCaja.Rows.Count - 1)
                                '************************************************************************
                                'PREPARACION PARA ADDENDA
                                '************************************************************************
                                Dim n As Integer
                                Dim nn As Integer
                                For n = 0 To dgvCaja.Rows.Count - 1
                                    For nn = 0 To dgvCaja.Columns.Count - 1
                                        DetalleParaAddenda(nn, n) = dgvCaja(nn, n).Value
                                    Next
                                Next

                                oAddendaRenmeno = New AddaRenmeno.clsAddendaRenmeno
                                With oAddendaRenmeno
                                    .NombreXML = NombreXML
                                    .Almacen = pAlmacen
                                    .Servidor = pServidor
                                    .BaseDeDatos = pBaseDeDatos
                                    .Serie = Serie
                                    .Folio = Folio
                                    .TipoDeDocumento = "FACTURA"
                                    .Detalle = DetalleParaAddenda
                                    .DetImpRet = cDetImpRet
                                    .DetImpTra = cDetImpTra
                                    .SubTotal = CDec(txtSubTotal.Text)
                                    .Total = CDec(txtTotalAPagar.Text)
                                    .CapturarInformacion()
                                    If .CodigoDeFin = "CANCELADO" Then
                                        ConfirmarAddenda = 0
                                    Else
                                        ConfirmarAddenda = 1
                                    End If
                                End With
                        End Select
                    End If
                End If

                ' As in 3.3, a warning still allows the 4.0 invoice files to be sent to the
                ' server.
                If ClaveDeError.Trim = "" Or ClaveDeError.Trim = "WARNING" Then
                    CodigoQR = ""
                    PDFBase64 = ""
                    Call EnviarFacturasAlServidor(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 0, CadenaOriginal, CBB, NombreXML, SelloDigital, CodigoQR, PDFBase64)
                End If
            Case Else
                ' Transfer documents use a separate generator that takes no addenda and returns no
                ' series or folio.
                oTraslado33 = New clsFactura.clsTraslado33
                oTraslado33.GenerarCFDI3_3(pServidor, pBaseDeDatos, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text), 0, "T", VersionDeDemostracion,
                                          CadenaOriginal, CBB, NombreXML, SelloDigital, False, ClaveDeError, MensajeDeError)
                If ClaveDeError.Trim > "" Then
                    If ClaveDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & ClaveDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        Call GenerarTicket(Application.StartupPath, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text))
                    End If
                End If
                ' Unlike the 3.3 and 4.0 invoices, a transfer document is sent to the server only
                ' when ClaveDeError is fully empty. A "WARNING" result is shown but not uploaded.
                If ClaveDeError.Trim = "" Then
                    CodigoQR = ""
                    PDFBase64 = ""
                    Call EnviarFacturasAlServidor(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 0, CadenaOriginal, CBB, NombreXML, SelloDigital, CodigoQR, PDFBase64)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Issues a payment-type ("P") document for the credit identified by Credito, then uploads the
    ''' resulting files under the current almacen, caja and operation.
    ''' </summary>
    Private Sub GenerarComplementoDePago(ByVal VersionDeDemostracion As Boolean, ByVal Credito As Integer)
        Dim PuntoRojo As SqlDataReader = Nothing
        Dim ClaveDeError As String = ""
        Dim MensajeDeError As String = ""

        '********************************
        'Informacion relacionada con el PDF/XML para registrar en el sistema y enviar por correo electronico
        '********************************
        Dim CodigoQR As String = Nothing
        ' Each output starts as Nothing and is filled by the generator call. CodigoQR and
        ' PDFBase64 are later set to empty strings before the upload.
        Dim CadenaOriginal As String = Nothing
        Dim CBB As String = Nothing
        Dim SelloDigital As String = Nothing
        Dim NombreXML As String = Nothing
        Dim PDFBase64 As String = Nothing
        '********************************

        oFactura33PPD = New clsFactura.clsFactura33PPD
        ' The generator is keyed by the credit number rather than by the register's operation. The
        ' constant 1 sits where the invoice calls pass 0.
        oFactura33PPD.GenerarCFDI33PPD(pServidor, pBaseDeDatos, Credito, 1, "P", VersionDeDemostracion, CadenaOriginal, CBB, NombreXML, SelloDigital, False, ClaveDeError, MensajeDeError)

        If ClaveDeError.Trim > "" Then
            If ClaveDeError = "WARNING" Then
                MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
            Else
                ' A failed payment complement still prints a ticket for the current operation,
                ' following the same fallback as the invoice paths.
                MsgBox("Codigo de error: [" & ClaveDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                Call GenerarTicket(Application.StartupPath, CInt(txtAlmacen.Text), CInt(txtCaja.Text), CLng(txtOperacion.Text))
            End If
        End If
        ' Only a clean result is uploaded. A warning is shown to the user but the payment
        ' complement files are not sent.
        If ClaveDeError.Trim = "" Then
            CodigoQR = ""
            PDFBase64 = ""
            Call EnviarFacturasAlServidor(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 0, CadenaOriginal, CBB, NombreXML, SelloDigital, CodigoQR, PDFBase64)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the manual-processing and price-breakdown options together, so both are always in
    ''' the same state.
    ''' </summary>
    Private Sub HabilitarCheckBox(ByVal Habilitar As Boolean)
        chkProcesarManual.Enabled = Habilitar
        chkMostrarDesgloseDePrecios.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Enables or disables quotation entry, meaning the quotation number box and its search button,
    ''' as one unit.
    ''' </summary>
    Private Sub HabilitaControlesDeCotizacion(ByVal Habilitar As Boolean)
        txtCotizacion.Enabled = Habilitar
        btnBuscarCotizacion.Enabled = Habilitar

    End Sub

    ''' <summary>
    ''' Enables or disables the sale grid together with the register and cancel buttons, so no row
    ''' can be edited while those actions are unavailable, and the reverse.
    ''' </summary>
    Private Sub HabilitaBotonesYGrid(ByVal Habilitar As Boolean)
        dgvCaja.Enabled = Habilitar
        btnRegistrar.Enabled = Habilitar
        btnCancelar.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Opens the help page by giving its address to Process.Start as the file name, which lets the
    ''' system's default handler for that address open it.
    ''' </summary>
    Private Sub imgBELTAVEL_Click(sender As Object, e As EventArgs) Handles imgBELTAVEL.Click
        Dim PaginaHelp As New Process
        With PaginaHelp
            .StartInfo.FileName = "http://www.ayuda-ventas.example/Ayuda/Caja/Caja.php"
            .Start()
        End With

    End Sub

    ''' <summary>
    ''' Receives all computed prices and taxes for the product being captured and writes them to the
    ''' grid row cNumeroDeRenglon. It then updates the running totals, records the product, and
    ''' resets the capture controls for the next item.
    ''' </summary>
    Private Sub MuevePreciosYTotales(ByVal PrecioPorUnidad As Decimal, ByVal ImpRetPU As Decimal, ByVal ImpTraPU As Decimal, ByVal PrecioPorUnidadSI As Decimal, ByVal TotalGlobalSI As Decimal,
                                     ByVal TotalGlobal As Decimal, ByVal Descuento As Decimal,
                                     ByVal ImporteDescontado As Decimal, ByVal ImpRetG As Decimal, ByVal ImpTraG As Decimal, ByVal DetImpRet(,) As Object, ByVal DetImpTra(,) As Object, ByVal AportacionExcenta As Decimal, ByVal ValorSignificativo As Integer, ByVal ListaDePrecios As Integer, ByVal ValorEnPuntos As Decimal)
        MuevePrecioPorUnidadAlGrid(PrecioPorUnidad, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidad)
        MueveImpRetAlGrid(ImpRetPU, cNumeroDeRenglon, dgvCaja, cImpRetPU)
        MueveImpTraAlGrid(ImpTraPU, cNumeroDeRenglon, dgvCaja, cImpTraPU)
        MuevePrecioPorUnidadSIAlGrid(PrecioPorUnidadSI, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidadSI)
        MueveTotalGlobalSIAlGrid(TotalGlobalSI, cNumeroDeRenglon, dgvCaja, cTotalGlobalSI)
        MueveTotalGlobalAlGrid(TotalGlobal, cNumeroDeRenglon, dgvCaja, cTotalGlobal)
        MueveDescuentoAlGrid(Descuento, cNumeroDeRenglon, dgvCaja, cDescuento)
        MueveImporteDescontadoAlGrid(ImporteDescontado, cNumeroDeRenglon, dgvCaja, cImporteDescontado)
        MueveImpuestosRetenidosAlGrid(ImpRetG, cNumeroDeRenglon, dgvCaja, cImpuestosRetenidos)
        MueveImpuestosTrasladadosAlGrid(ImpTraG, cNumeroDeRenglon, dgvCaja, cImpuestosTrasladados)
        ' The per-line retained and transferred tax details are kept in the arrays
        ' cDetImpRet/cDetImpTra rather than in grid cells. The addenda step in GenerarFactura
        ' later reads them from these arrays.
        MueveDetalleImpuestosRetenidosAlArray(DetImpRet, cNumeroDeRenglon, cDetImpRet)
        MueveDetalleImpuestosTrasladadosAlArray(DetImpTra, cNumeroDeRenglon, cDetImpTra)
        MueveAportacionAlGrid(AportacionExcenta, cNumeroDeRenglon, dgvCaja, cAportacionExcenta)
        MueveValorEnPuntosSeleccionadoAlGrid(ValorEnPuntos, cNumeroDeRenglon, dgvCaja, cValorEnPuntos)
        MueveValorSiginificativoAlGrid(ValorSignificativo, cNumeroDeRenglon, dgvCaja, cValorSignificativo)
        MueveListaSeleccionadaAlGrid(ListaDePrecios, cNumeroDeRenglon, dgvCaja, cListaDePrecios)

        ' Only lines with ValorSignificativo = 1 add to the on-screen totals (subtotal, discount,
        ' taxes, exempt contribution, total and points). Other lines are stored and registered but
        ' leave the totals unchanged.
        If ValorSignificativo = 1 Then
            AcumulaImportesEnTotales(TotalGlobalSI, ImporteDescontado, ImpRetG, ImpTraG, AportacionExcenta, TotalGlobal, ValorEnPuntos, txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO)
        Else
        End If

        ' The product is recorded using the c* capture fields, so this call must come before
        ' LimpiarCamposDeCapturaPorProducto. Reversing the order would register a blank product.
        RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario, cNumeroDeRegistro, txtCotizacion, txtOperacion, txtCliente, cboSubCliente,
                          ArrSubCliente, txtVendedor, txtPorcentajeDeComision, cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda, cPrecioPorUnidad, cImpRetPU,
                          cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados,
                          cAportacionExcenta, cListaDePrecios, cValorSignificativo, cNumeroDeSerie, cValorEnPuntos, DetImpRet, DetImpTra)


        ' Puts the capture state back to product entry, so the next value typed in txtCaptura is
        ' read as a product code.
        txtProcesoDeCaptura.Text = PorCaptura.Producto
        'El combo boxpPrecio se vacia porque solo se llena cuando hay mas de dos precios disponibles.
        'El combo boxpPrecio se habilitar cuando se teclea un codigo de producto y se verifica que tiene mas de un precio.
        cboPrecio.Items.Clear()
        cboPrecio.Enabled = False
        cboPrecio.Visible = False

        'El campo de texto txtCaptura se muestra despues de seleccionar el producto.
        txtCaptura.Text = ""
        txtCaptura.Enabled = True
        txtCaptura.Visible = True

        ' Clears every per-product capture field, including the permission flags for fractions and
        ' for changing quantity, amount and description, so nothing carries over to the next
        ' product.
        LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)

        ' Focus goes back to the capture box so the cashier can scan or type the next product
        ' straight away.
        txtCaptura.Focus()
    End Sub

    ''' <summary>
    ''' Sets the demonstration flag and loads this register's printing and display settings from its
    ''' stored record. Call it once almacen and caja are on screen, since the lookup reads them from
    ''' the text boxes.
    ''' </summary>
    Public Sub LecturasYAsignacionesIniciales()
        Dim PuntoRojo As SqlDataReader = Nothing

        ' Demonstration mode needs both conditions: the warehouse RFC must match the demonstration
        ' RFC, and its certificate must match the trimmed demonstration certificate. A match on
        ' only one of them leaves the flag False.
        If pRFCAlmacen = RFCDemostracion And pCERAlmacen = Trim(CERDemostracion) Then ' modificacion del 03/01/17
            INFDemostracion = True
        Else
            INFDemostracion = False
        End If

        PuntoRojo = oMantCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCaja.Text)

        Try
            ' Only the first row returned is read. If no row comes back, an error is shown and
            ' ImprimirTicket, NotaMatriz, ImpresionPPLB and MostrarCodigoDeProducto keep the
            ' values they already had.
            If PuntoRojo.HasRows = True Then
                PuntoRojo.Read()
                ImprimirTicket = CInt(PuntoRojo("Imprimir ticket"))
                ' NotaMatriz is always set to 1 here, whatever the register record says.
                NotaMatriz = 1
                ImpresionPPLB = CBool(PuntoRojo("Impresion PPLB"))
                MostrarCodigoDeProducto = CBool(PuntoRojo("Mostrar codigo de producto"))
            Else
                MsgBox("Ocurrio un error al consultar el registro de caja. Notifique al encargado del sistema.", MsgBoxStyle.Critical, "ERROR AL CONSULTAR DATOS CAJA")
            End If
        Finally
            ' The reader is closed in Finally so the connection is released even when a column
            ' conversion throws.
            If PuntoRojo IsNot Nothing Then
                PuntoRojo.Close()
            End If
        End Try
    End Sub
End Class
