' Handles the steps of a point-of-sale line that come after the quantity is entered. It picks a
' price list, then does one of three things: lists the product's prices in a combo, prefills a
' typed price, or opens a free-price dialog. When a line is accepted, its prices go to the grid,
' are added to the sale totals, and the product is registered. The capture stage is kept in
' txtProcesoDeCaptura, and the current line lives in the shared c-prefixed fields. The paths that
' register a line clear those fields through LimpiarCamposDeCapturaPorProducto, while a cancelled
' free price sends the stage back to quantity. Smaller helpers open the cash drawer with a raw
' printer string and send CFDI use, related UUIDs and detail deletions to the database, showing a
' message box when the result is "NOK".
Imports System.Data.SqlClient

Imports Microsoft.Win32

Partial Public Class ucCaja
    Inherits UserControl

    ''' <summary>
    ''' Runs after a quantity is accepted for the current grid row. It moves the quantity to the
    ''' grid and sets the stage to price. It then chooses how the price is obtained, based on
    ''' whether the product allows a changed price, the global IVA flag and the operation mode. The
    ''' price variables declared below are passed to ArmaEstructuraParaMostrarPrecioDeVenta so it
    ''' can fill them, and MuevePreciosYTotales later reads them.
    ''' </summary>
    Private Sub ProcesaLaCapturaDeLaCantidad(ByVal Cantidad As Decimal)
        Dim PrecioEncontrado As Boolean = False
        Dim ListadoDePrecios As Integer = 0
        Dim NumeroDePrecio As Integer = 0
        Dim PrecioLista As Decimal
        Dim PrecioDeVenta As Decimal
        Dim PrecioPorUnidad As Decimal
        Dim PorcentajeIEPS As Decimal
        Dim ImporteIEPS As Decimal
        Dim ImpuestoIEPS As Decimal
        Dim PCIVA As Decimal
        Dim ImporteIVA As Decimal
        Dim PrecioSinImpuesto As Decimal
        Dim PrecioConImpuesto As Decimal
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim PuntosXTotal As Decimal
        Dim PorcentajeIVA As Decimal
        Dim PuntosXProducto As Decimal

        ' The increment and decrement buttons are disabled on every call, including when Cantidad
        ' is zero or negative and nothing else happens.
        btnIncrementa1.Enabled = False
        btnDisminuye1.Enabled = False

        If Cantidad > 0 Then

            ' cCantidad is passed as the target, so the price lookups below work with the quantity
            ' just entered.
            Call mdlProcesosGenerales.MueveCantidadAlGrid(Cantidad, cNumeroDeRenglon, dgvCaja, cCantidad)

            ' The stage text is what the other methods in this file switch back to Producto or
            ' Cantidad when they finish or cancel.
            txtProcesoDeCaptura.Text = PorCaptura.Precio

            Dim ListaDePrecios As String = Nothing
            ' The list text "3" gives "LDPXPL", while "0", an empty box or non-numeric text all
            ' give "LDP".
            If IsNumeric(txtListaDePrecios.Text) Then
                If CDbl(txtListaDePrecios.Text) <> 0 Then
                    ListaDePrecios = "LDPXPL"
                Else
                    ListaDePrecios = "LDP"
                End If
            Else
                ListaDePrecios = "LDP"
            End If

            If ListaDePrecios <> Nothing Then

                ' Products that allow a changed price never reach the price combo; they get either
                ' a prefilled text box or the free-price dialog.
                If cPermiteCambiarImporte = True Then
                    ' El producto indica que se puede cambiar el precio al venderlo

                    If pIVAEnTodosLosProductos = True Then
                        txtProcesoDeCaptura.Text = PorCaptura.Precio
                        ' The seventh argument is 1 here and in the Agregar branch, and 0 only
                        ' where the combo is filled.
                        ArrPrecios = mdlProcesosGenerales.ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion,
                                                        cTipoDeMoneda, ListaDePrecios, cCantidad, 1,
                                                        ListadoDePrecios, NumeroDePrecio, PrecioLista, PrecioDeVenta,
                                                        PrecioPorUnidad, PorcentajeIEPS, ImporteIEPS, ImpuestoIEPS, PCIVA, ImporteIVA,
                                                        PrecioSinImpuesto, PrecioConImpuesto, DetImpRet, DetImpTra,
                                                        PorcentajeIVA, PuntosXProducto)
                        ' When no price structure comes back, "1.00" is offered as the starting
                        ' price; otherwise the first entry's row 3 value is shown.
                        If IsNothing(ArrPrecios) Then
                            txtCaptura.Text = "1.00"
                        Else
                            txtCaptura.Text = ArrPrecios(3, 0)
                        End If

                        txtCaptura.Visible = True
                        txtCaptura.Enabled = True
                        cboPrecio.Visible = False
                        cboPrecio.Enabled = False

                        ' The text is selected so that the first keystroke replaces the suggested
                        ' price instead of appending to it.
                        Call oProcGenerales.SeleccionaElTexto(txtCaptura)
                        txtCaptura.Focus()

                    Else

                        ' The capture fields are reset only when a price was entered. A cancelled
                        ' dialog returns to quantity editing.
                        If CapturarElPrecioLibre() = False Then
                            ' The dialog was cancelled or returned a zero total, so the quantity
                            ' is shown again for editing and the method stops.
                            txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                            txtCaptura.Text = cCantidad
                            txtCaptura.Visible = True
                            txtCaptura.Enabled = True
                            cboPrecio.Visible = False
                            cboPrecio.Enabled = False

                            Call oProcGenerales.SeleccionaElTexto(txtCaptura)
                            txtCaptura.Focus()
                            Exit Sub
                        End If

                        ' CapturarElPrecioLibre has already registered and cleared the line when
                        ' it returns True, and this repeats the same reset of the capture
                        ' controls.
                        txtProcesoDeCaptura.Text = PorCaptura.Producto
                        cboPrecio.Items.Clear()
                        cboPrecio.Visible = False
                        cboPrecio.Enabled = False

                        txtCaptura.Text = ""
                        txtCaptura.Visible = True
                        txtCaptura.Enabled = True

                        Call LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                                               cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                                               cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                                               cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                                               cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                        txtCaptura.Focus()

                    End If

                Else

                    ' In Agregar mode the looked-up price is written straight into the row and
                    ' totals with no combo. The stage stays at Precio.
                    If ModoDeOperacion = Operacion.Agregar Then

                        ArrPrecios = mdlProcesosGenerales.ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion,
                                                            cTipoDeMoneda, ListaDePrecios, cCantidad, 1,
                                                            ListadoDePrecios, NumeroDePrecio, PrecioLista, PrecioDeVenta,
                                                            PrecioPorUnidad, PorcentajeIEPS, ImporteIEPS, ImpuestoIEPS, PCIVA, ImporteIVA,
                                                            PrecioSinImpuesto, PrecioConImpuesto, DetImpRet, DetImpTra,
                                                            PorcentajeIVA, PuntosXProducto)
                        ' Takes the values that ArmaEstructuraParaMostrarPrecioDeVenta returned by
                        ' reference just above.
                        Call MuevePreciosYTotales(PrecioLista, PrecioDeVenta, PrecioPorUnidad, PorcentajeIEPS, ImporteIEPS, ImpuestoIEPS, PCIVA, ImporteIVA,
                                                  PrecioSinImpuesto, PrecioConImpuesto, DetImpRet, DetImpTra,
                                                  PorcentajeIVA, ListadoDePrecios, NumeroDePrecio, PuntosXProducto)

                    Else

                        ArrPrecios = mdlProcesosGenerales.ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion,
                                                            cTipoDeMoneda, ListaDePrecios, cCantidad, 0,
                                                            ListadoDePrecios, NumeroDePrecio, PrecioLista, PrecioDeVenta,
                                                            PrecioPorUnidad, PorcentajeIEPS, ImporteIEPS, ImpuestoIEPS, PCIVA, ImporteIVA,
                                                            PrecioSinImpuesto, PrecioConImpuesto, DetImpRet, DetImpTra,
                                                            PorcentajeIVA, PuntosXProducto)

                        ' Each column of ArrPrecios is one price option, and its row 2 value is
                        ' the combo text. With 3 columns, UBound(ArrPrecios, 2) is 2 and items 0
                        ' to 2 are added.
                        cboPrecio.Items.Clear()
                        For IndicePrecio As Integer = 0 To UBound(ArrPrecios, 2)
                            cboPrecio.Items.Add(ArrPrecios(2, IndicePrecio))
                        Next
                        ' Setting SelectedIndex outside the item range throws
                        ' ArgumentOutOfRangeException. For example, NumeroDePrecio 5 with 3 items
                        ' falls back to the first price.
                        Try
                            cboPrecio.SelectedIndex = NumeroDePrecio
                        Catch ex As Exception
                            cboPrecio.SelectedIndex = 0
                        End Try
                        ' Only one input is active at a time: the text box is hidden here so that
                        ' the combo receives the price choice.
                        txtCaptura.Visible = False
                        txtCaptura.Enabled = False
                        cboPrecio.Visible = True
                        cboPrecio.Enabled = True
                        cboPrecio.Focus()

                    End If

                End If

            Else

                ' Without price information the cashier is warned and sent to the free-price
                ' dialog. The outcome is handled the same way as in the branch above.
                MsgBox("No se ha encontrado informacion del precio. Indique el precio del producto.", MsgBoxStyle.Exclamation, "PRECIO DEL PRODUCTO")
                If CapturarElPrecioLibre() = True Then
                    txtProcesoDeCaptura.Text = PorCaptura.Producto
                    cboPrecio.Items.Clear()
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False

                    txtCaptura.Text = ""
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True

                    Call LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                                           cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                                           cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                                           cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                                           cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                    txtCaptura.Focus()
                Else
                    ' A cancelled dialog returns to quantity capture with the current quantity
                    ' selected.
                    txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                    txtCaptura.Text = cCantidad
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False

                    Call oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Accepts the price chosen for the current row. On Enter, the row's amounts are added to the
    ''' sale totals, the product is registered and the line is cleared. Any other key opens the
    ''' free-price dialog instead. The PrecioPorUnidad argument only gates the call through the
    ''' range check.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelPrecio(ByVal PrecioPorUnidad As Decimal, ByVal TeclaEntrada As Integer)
        Dim PrecioConImpuesto As Decimal
        Dim ImpuestosRetenidos As Decimal
        Dim ImpuestosTrasladados As Decimal
        Dim PrecioSinImpuesto As Decimal
        Dim Capturar As Boolean = False

        ' A price of zero, a negative price or one above 9999999.99 leaves everything unchanged,
        ' and the stage stays at Precio.
        If PrecioPorUnidad > 0 And PrecioPorUnidad <= 9999999.99 Then

            ' Any key other than Enter opens the free price dialog instead of
            ' accepting the price in the grid.
            If TeclaEntrada = Keys.Enter Then

                ' The with-tax amount and the withheld and transferred taxes are read from grid
                ' columns 12, 16 and 17 of the current row, which earlier steps filled for this
                ' line. The untaxed amount comes from cTotalGlobalSI.
                PrecioConImpuesto = dgvCaja(12, cNumeroDeRenglon).Value
                ImpuestosRetenidos = dgvCaja(16, cNumeroDeRenglon).Value
                ImpuestosTrasladados = dgvCaja(17, cNumeroDeRenglon).Value
                PrecioSinImpuesto = cTotalGlobalSI
                ' Discount, exempt contribution and points are passed as 0 here, unlike the
                ' free-price path, which passes the dialog's values.
                Call mdlProcesosGenerales.AcumulaImportesEnTotales(PrecioSinImpuesto, 0, ImpuestosRetenidos, ImpuestosTrasladados, 0, PrecioConImpuesto, 0,
                                                                   txtSubTotalO, txtDescuentoPorClienteO,
                                                                   txtImpuestosO, txtAportacionExcentaO,
                                                                   txtTotalAPagarO, txtPuntosXVentaO)

                ' Registration passes Nothing for both tax detail arrays. It must run while the
                ' c-prefixed fields still hold this line, before they are cleared below.
                Call RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario, cNumeroDeRegistro,
                                       txtCotizacion, txtOperacion, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision,
                                       cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda,
                                       cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                       cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados,
                                       cAportacionExcenta, cListaDePrecios, cValorSignificativo, cNumeroDeSerie, cValorEnPuntos,
                                       Nothing, Nothing)

                txtProcesoDeCaptura.Text = PorCaptura.Producto
                cboPrecio.Items.Clear()
                cboPrecio.Visible = False
                cboPrecio.Enabled = False

                txtCaptura.Text = ""
                txtCaptura.Visible = True
                txtCaptura.Enabled = True

                ' Clearing comes last because the accumulation and the registration above read
                ' these same fields.
                Call LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                           cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                           cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                           cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                           cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtCaptura.Focus()

            Else

                ' CapturarElPrecioLibre registers and clears the line itself on success; this
                ' branch only resets the controls again or, on cancel, returns to quantity.
                If CapturarElPrecioLibre() = True Then
                    txtProcesoDeCaptura.Text = PorCaptura.Producto
                    cboPrecio.Items.Clear()
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False

                    txtCaptura.Text = ""
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True

                    Call LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                               cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                               cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                               cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                               cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                Else
                    txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                    txtCaptura.Text = cCantidad
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False

                    Call oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles a typed price that already includes IVA. It backs the tax out using the configured
    ''' rate and writes the prices for the current row. Only Enter with a price in range does
    ''' anything; no registration or clearing happens here.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelPrecioTCIVA(ByVal PrecioPorUnidad As Decimal, ByVal TeclaEntrada As Integer)
        Dim PrecioLista As Decimal
        Dim ImporteIVA As Decimal
        Dim PrecioSinImpuesto As Decimal
        Dim TotalSinImpuesto As Decimal
        Dim TotalConImpuesto As Decimal
        Dim Descuento As Decimal
        Dim PrecioConDescuento As Decimal
        Dim PorcentajeDeDescuento As Decimal
        Dim TotalIVA As Decimal
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim PuntosXTotal As Decimal
        Dim NumIvaOCp As Integer = 1
        Dim ImpuestoDescontado As Decimal
        Dim PorCapturaIVA As Decimal
        Dim ImpIvaOCp As String = "IVA"
        Dim TotImIvaOCp As Object = 0
        Dim IvaOCapt As Object = 0
        Dim CveImptIvaOCp As String = "002"
        Dim PorImptIvaOCp As Integer = 2

        ' The rate, tax code and the PORIMPIVA value come from the application's registry
        ' settings. The defaults are "16", "002" and "2" when nothing is stored.
        TotImIvaOCp = GetSetting("AVI5", "CNFG", "IVA", "16")
        CveImptIvaOCp = GetSetting("AVI5", "CNFG", "CVEIMPIVA", "002")
        PorImptIvaOCp = GetSetting("AVI5", "CNFG", "PORIMPIVA", "2")
        ' The divisor is one plus the rate as a fraction; with the default 16 it is 1.16.
        If IsNumeric(TotImIvaOCp) Then
            IvaOCapt = 1 + (TotImIvaOCp / 100)
        End If

        If PrecioPorUnidad > 0 And PrecioPorUnidad <= 9999999.99 Then
            If TeclaEntrada = Keys.Enter Then

                ' With a price of 116 and a divisor of 1.16, ImporteIVA is 116 - 100 = 16 and
                ' PrecioSinImpuesto is 100. Both are rounded to 6 decimals.
                ImporteIVA = Math.Round(PrecioPorUnidad - (PrecioPorUnidad / IvaOCapt), 6)
                PrecioSinImpuesto = Math.Round(PrecioPorUnidad - ImporteIVA, 6)

                ' The line totals are derived from the total rather than from the per-unit
                ' results, so rounding happens once. With a quantity of 2, TotalConImpuesto is
                ' 232, TotalIVA is 32 and TotalSinImpuesto is 200.
                TotalConImpuesto = Math.Round(PrecioPorUnidad * dgvCaja(clsVentas.CProducto.Cantidad, cNumeroDeRenglon).Value, 6)
                TotalIVA = Math.Round(TotalConImpuesto - (TotalConImpuesto / IvaOCapt), 6)
                TotalSinImpuesto = Math.Round(TotalConImpuesto - TotalIVA, 6)

                ' New Object(4, 0) holds 5 rows by 1 column. The withheld array stays empty, and
                ' the transferred array gets the tax name, the rate, the total tax, the tax code
                ' and the PORIMPIVA value in rows 0 to 4.
                DetImpRet = New Object(4, 0) {}
                DetImpTra = New Object(4, 0) {}
                DetImpTra(0, 0) = ImpIvaOCp
                DetImpTra(1, 0) = TotImIvaOCp
                DetImpTra(2, 0) = TotalIVA
                DetImpTra(3, 0) = CveImptIvaOCp
                DetImpTra(4, 0) = PorImptIvaOCp

                ' Arguments are taken by position. Variables never assigned above, such as
                ' PrecioLista, Descuento and PuntosXTotal, go in as 0, and NumIvaOCp goes in as 1.
                Call MuevePreciosYTotales(PrecioPorUnidad, PrecioLista, ImporteIVA, PrecioSinImpuesto, TotalSinImpuesto, TotalConImpuesto,
                                          Descuento, PrecioConDescuento, PorcentajeDeDescuento, TotalIVA,
                                          DetImpRet, DetImpTra, PuntosXTotal, NumIvaOCp, ImpuestoDescontado, PorCapturaIVA)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the free-price dialog for the current product. If the dialog returns a positive total,
    ''' the method writes the line to the grid, adds it to the totals, registers it and clears the
    ''' capture fields. It returns False only when the dialog's total is zero or less, and callers
    ''' use that to return to quantity capture.
    ''' </summary>
    Private Function CapturarElPrecioLibre() As Boolean
        ' The result starts as True and is set to False only in the branch where no positive total
        ' comes back.
        CapturarElPrecioLibre = True
        Dim PrecioLista As Decimal = Nothing
        Dim ImpuestoDescontado As Decimal = Nothing
        Dim ImpuestoIEPS As Decimal = Nothing
        Dim PrecioConImpuesto As Decimal = Nothing
        Dim PrecioSinImpuesto As Decimal = Nothing
        Dim PrecioConDescuento As Decimal = Nothing
        Dim PorcentajeDeDescuento As Decimal = Nothing
        Dim Descuento As Decimal = Nothing
        Dim ImporteIVA As Decimal = Nothing
        Dim ImporteIEPS As Decimal = Nothing
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim TotalConImpuesto As Decimal = Nothing
        Dim AportacionExcenta As Decimal = Nothing
        Dim PuntosXTotal As Decimal
        Dim Continuar As Boolean = False

        ' Esta funcion se usa para capturar el precio en el caso de que no 
        ' se agregue la informcion de precios en la base de datos

        Dim oFormCalculaProLibre As New frmCalculaProductoLibre
        ' The dialog starts from the current c-prefixed product fields. The tax detail arrays
        ' passed in are the local ones, which are still Nothing.
        With oFormCalculaProLibre
            .UcCalculaProductoLibre1.BaseDeDatos = pBaseDeDatos                              ' Base de datos con que se esta trabajando
            .UcCalculaProductoLibre1.Servidor = pServidor
            .UcCalculaProductoLibre1.Producto = cProducto                                                               ' Codigo del producto
            .UcCalculaProductoLibre1.Descripcion = cDescripcion                                               ' Descripcion del producto
            .UcCalculaProductoLibre1.Cantidad = cCantidad
            .UcCalculaProductoLibre1.PrecioPorUnidad = cPrecioPorUnidad
            .UcCalculaProductoLibre1.ImpRetPU = cImpRetPU                                             ' Importe del impuesto retenido
            .UcCalculaProductoLibre1.ImpTraPU = cImpTraPU                                             ' Importe del impuesto trasladado
            .UcCalculaProductoLibre1.PrecioPorUnidadSI = cPrecioPorUnidadSI
            .UcCalculaProductoLibre1.TotalGlobalSI = cTotalGlobalSI
            .UcCalculaProductoLibre1.TotalGlobal = cTotalGlobal                                                         ' Precio incluyendo impuestos
            .UcCalculaProductoLibre1.Descuento = cDescuento                                                            ' Importe del descuento
            .UcCalculaProductoLibre1.ImporteDescontado = cImporteDescontado
            .UcCalculaProductoLibre1.ImpRetG = cImpuestosRetenidos
            .UcCalculaProductoLibre1.ImpTraG = cImpuestosTrasladados
            .UcCalculaProductoLibre1.DetImpRet = DetImpRet
            .UcCalculaProductoLibre1.DetImpTra = DetImpTra
            .UcCalculaProductoLibre1.AportacionExcenta = cAportacionExcenta
            .UcCalculaProductoLibre1.ValorEnPuntos = cValorEnPuntos
            ' Initialization is called only after all inputs have been assigned.
            .UcCalculaProductoLibre1.InicializarElControl()

            ' ShowDialog blocks until the dialog closes, so the properties read below hold what
            ' the cashier entered.
            .ShowDialog(Me)

            ' A positive TotalGlobal is the only test of acceptance; closing the dialog with a
            ' zero total counts as a cancel.
            If .UcCalculaProductoLibre1.TotalGlobal > 0 Then

                Call MueveLaDescripcionAlGrid(.UcCalculaProductoLibre1.Descripcion, cNumeroDeRenglon, dgvCaja, cDescripcion)
                Call MueveCantidadAlGrid(.UcCalculaProductoLibre1.Cantidad, cNumeroDeRenglon, dgvCaja, cCantidad)

                ' These locals exist to feed MuevePreciosAlGrid by position. Their names differ
                ' from the dialog properties they receive, so any change has to keep the argument
                ' order aligned.
                PrecioLista = .UcCalculaProductoLibre1.PrecioPorUnidad
                ImpuestoDescontado = .UcCalculaProductoLibre1.ImpRetPU
                ImpuestoIEPS = .UcCalculaProductoLibre1.ImpTraPU
                PrecioConImpuesto = .UcCalculaProductoLibre1.PrecioPorUnidadSI
                PrecioSinImpuesto = .UcCalculaProductoLibre1.TotalGlobalSI
                PrecioConDescuento = .UcCalculaProductoLibre1.TotalGlobal
                PorcentajeDeDescuento = .UcCalculaProductoLibre1.Descuento
                Descuento = .UcCalculaProductoLibre1.ImporteDescontado
                ImporteIVA = .UcCalculaProductoLibre1.ImpRetG
                ImporteIEPS = .UcCalculaProductoLibre1.ImpTraG
                AportacionExcenta = .UcCalculaProductoLibre1.AportacionExcenta
                PuntosXTotal = .UcCalculaProductoLibre1.ValorEnPuntos
                Call MuevePreciosAlGrid(PrecioLista, ImpuestoDescontado, ImpuestoIEPS, PrecioConImpuesto, PrecioSinImpuesto, PrecioConDescuento, PorcentajeDeDescuento,
                                        Descuento, ImporteIVA, ImporteIEPS, AportacionExcenta, 1, 0, PuntosXTotal)
                ' The dialog's detail arrays are stored against the current row in cDetImpRet and
                ' cDetImpTra.
                Call MueveDetalleImpuestosRetenidosAlArray(.UcCalculaProductoLibre1.DetImpRet, cNumeroDeRenglon, cDetImpRet)
                Call MueveDetalleImpuestosTrasladadosAlArray(.UcCalculaProductoLibre1.DetImpTra, cNumeroDeRenglon, cDetImpTra)
                '+--------------------------------------+
                '| Acumula importes en totales generales|
                '+--------------------------------------+
                Call AcumulaImportesEnTotales(PrecioSinImpuesto, Descuento, ImporteIVA, ImporteIEPS, AportacionExcenta, PrecioConDescuento, PuntosXTotal,
                                                txtSubTotalO, txtDescuentoPorClienteO,
                                                txtImpuestosO, txtAportacionExcentaO,
                                                txtTotalAPagarO, txtPuntosXVentaO)
                ' Registration receives the dialog's tax detail arrays, not the Nothing passed on
                ' the Enter path, and it runs before the fields are cleared.
                Call RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario, cNumeroDeRegistro,
                                       txtCotizacion, txtOperacion, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision,
                                       cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda,
                                       cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                       cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados,
                                       cAportacionExcenta, cListaDePrecios, cValorSignificativo, cNumeroDeSerie, cValorEnPuntos,
                                       .UcCalculaProductoLibre1.DetImpRet, .UcCalculaProductoLibre1.DetImpTra)

                txtProcesoDeCaptura.Text = PorCaptura.Producto
                cboPrecio.Items.Clear()
                cboPrecio.Visible = False
                cboPrecio.Enabled = False

                txtCaptura.Text = ""
                txtCaptura.Visible = True
                txtCaptura.Enabled = True

                Call LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                                       cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                                       cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                                       cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                                       cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtCaptura.Focus()

            Else

                ' The grid, totals and capture fields are left untouched, so the caller decides
                ' where capture resumes.
                CapturarElPrecioLibre = False

            End If
            ' The dialog is disposed on both outcomes, after all of its results have been read.
            .Dispose()
        End With

    End Function

    ''' <summary>
    ''' Sends a fixed control string as raw data to the named printer, but only when PrinterSettings
    ''' accepts that name as a valid installed printer; otherwise a message asks for the till's
    ''' printer setup to be checked.
    ''' </summary>
    Private Sub AbreCajonDeDinero(ByVal NombreImpresora As String)
        Dim CadenaParaAbrirCajon As String
        Dim ImpresoraASeleccionar As String
        Dim pkSettings As System.Drawing.Printing.PrinterSettings

        ' ESC p m t1 t2 = 1B 70 30 40 40

        CadenaParaAbrirCajon = ChrW(27) & "p0@@"
        ImpresoraASeleccionar = NombreImpresora

        ' IsValid is checked after PrinterName is assigned, so it reflects the name passed in.
        pkSettings = New System.Drawing.Printing.PrinterSettings
        pkSettings.PrinterName = ImpresoraASeleccionar

        If pkSettings.IsValid = True Then
            Call mdlAbrirCajon.RawPrinter.PrintRaw(ImpresoraASeleccionar, CadenaParaAbrirCajon)
        Else
            ' Style 64 is MsgBoxStyle.Information.
            MsgBox("La asignacion de impresora no es correcta. Revise las impresoras asignadas para esta caja.", 64, "ASIGNACION DE IMPRESORA INCORRECTA")
        End If
    End Sub

    ''' <summary>
    ''' Stores the CFDI use for a client through oMantClientes. A failure is reported only by a
    ''' reader row whose "Resultado" column is "NOK".
    ''' </summary>
    Private Sub ActualizaUsoCFDIxCliente(ByVal Cliente As Integer, ByVal UsoCFDI As String)
        Dim Resultado As SqlClient.SqlDataReader = Nothing

        Resultado = oMantClientes.ActualizaUsoCFDIxCliente(pBaseDeDatos, pServidor, Cliente, UsoCFDI)
        ' An empty result shows no message, and only the first row's "Resultado" is checked.
        If Resultado.HasRows Then
            Resultado.Read()
            If Resultado.Item("Resultado") = "NOK" Then
                ' Style 16 is MsgBoxStyle.Critical, as in the other error messages in this file.
                MsgBox("Ocurrio un error al actualizar el uso del CFDI en la base de datos. Notifique al encargado del sistema.", 16, "ERROR AL ACTUALIZAR USO DEL CFDI EN LA BASE DE DATOS")
            End If
        End If
        ' The reader is closed whether or not it had rows.
        Resultado.Close()

    End Sub


    ''' <summary>
    ''' Sends each entry of UUIDsRelacionados for the current operation to the database, one call
    ''' per entry. When the array is Nothing, no call is made.
    ''' </summary>
    Private Sub UUIDRelacionados()
        Dim Resultado As SqlClient.SqlDataReader = Nothing
        Dim RenglonSolicitado As Integer = 0
        Dim RenglonPrincipal As Integer = 0
        Dim UUIDSolicitado As Long = 0
        Dim UUIDPrincipal As String = ""

        If Not IsNothing(UUIDsRelacionados) Then
            ' The array is read column by column: rows 0 to 3 of each column are the requested
            ' row, the principal row, the requested UUID and the principal UUID. UBound(..., 2) is
            ' the last column index.
            For Renglon As Integer = 0 To UBound(UUIDsRelacionados, 2)
                RenglonSolicitado = UUIDsRelacionados(0, Renglon)
                RenglonPrincipal = UUIDsRelacionados(1, Renglon)
                UUIDSolicitado = UUIDsRelacionados(2, Renglon)
                UUIDPrincipal = UUIDsRelacionados(3, Renglon)

                ' The loop index is sent as the entry's position, and TipoDeRelacionCFDI is the
                ' same for every entry.
                Resultado = oMantOpCaja.UUIDsRelacionados(pBaseDeDatos, pServidor, pAlmacen, pCaja, txtOperacion.Text, Renglon,
                TipoDeRelacionCFDI, RenglonSolicitado, RenglonPrincipal, UUIDSolicitado, UUIDPrincipal)
                If Resultado.HasRows Then
                    Resultado.Read()
                    If Resultado.Item("Resultado") = "NOK" Then
                        MsgBox("Ocurrio un error al actualizar UUIDs relacionados en la base de datos. Notifique al encargado del sistema.", 16, "ERROR AL ACTUALIZAR UUIDs RELACIONADOS EN LA BASE DE DATOS")
                    End If
                End If
                ' Each reader is closed before the next call. A "NOK" entry shows a message but
                ' does not stop the remaining entries.
                Resultado.Close()

            Next
        End If

    End Sub

    ''' <summary>
    ''' Deletes the stored detail record for one product and sequence number in the operation shown
    ''' in txtOperacion. A "NOK" result from the database raises an error message.
    ''' </summary>
    Private Sub BorrarRegistroDeProductos(ByVal Producto As String, ByVal Secuencia As Integer)
        Dim Resultado As SqlClient.SqlDataReader = Nothing

        Resultado = oMantOpCaja.BorrarVentaDetalle(pBaseDeDatos, pServidor, pAlmacen, pCaja, txtOperacion.Text, Producto, Secuencia)
        If Resultado.HasRows Then
            Resultado.Read()
            If Resultado.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al borrar el registro original del producto en la base de datos. Notifique al encargado del sistema.", 16, "ERROR AL BORRAR PRODUCTO DETALLE DE BASE DE DATOS")
            End If
        End If
        Resultado.Close()

    End Sub

End Class
