Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Moves the capture from quantity to price for the row at cNumeroDeRenglon. A quantity of 0 or
    ''' less, the default, only disables the increment and decrement buttons and leaves the capture
    ''' where it is. Otherwise the price comes one of four ways: a typed price prefilled from the
    ''' lists, the free-price dialog, the list price applied directly when adding, or a choice from
    ''' cboPrecio.
    ''' </summary>
    Private Sub ProcesaLaCapturaDeLaCantidad(Optional Cantidad As Decimal = 0)

        Dim Resultado As Boolean = False
        Dim Moneda As Integer = 0
        Dim ImpuestosEnPrecios As Integer = 0

        Dim AdValorem As Decimal = 0
        Dim PrecioPorUnidad As Decimal = 0
        Dim ImpRetPU As Decimal = 0
        Dim ImpTraPU As Decimal = 0
        Dim PrecioPorUnidadSI As Decimal = 0
        Dim TotalGlobalSI As Decimal = 0
        Dim TotalGlobal As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim ImporteDescontado As Decimal = 0
        Dim ImpRetG As Decimal = 0
        Dim ImpTraG As Decimal = 0
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim ValorEnPuntos As Decimal = 0

        ' The buttons are disabled on every call, also when the quantity is rejected below.
        btnIncrementa1.Enabled = False
        btnDisminuye1.Enabled = False

        If Cantidad > 0 Then

            ' ProcesaLaCapturaDelPrecioTCIVA later reads the quantity from this grid cell rather
            ' than from a field, so it must be stored here before the price stage starts.
            MueveCantidadAlGrid(Cantidad, cNumeroDeRenglon, dgvCaja, cCantidad)

            txtProcesoDeCaptura.Text = PorCaptura.Precio
            Dim ListaDePrecios As String = Nothing
            ' A numeric, non-zero list in txtListaDePrecios selects "LDPXPL"; zero, empty or
            ' non-numeric text falls back to "LDP". For example "3" gives "LDPXPL", while "0" or
            ' "" gives "LDP". IsNumeric is checked first so the comparison with 0 never converts
            ' non-numeric text.
            If IsNumeric(txtListaDePrecios.Text) Then
                If txtListaDePrecios.Text <> 0 Then
                    ListaDePrecios = "LDPXPL"
                Else
                    ListaDePrecios = "LDP"
                End If
            Else
                ListaDePrecios = "LDP"
            End If

            If ListaDePrecios <> Nothing Then
                ' cPermiteCambiarImporte decides whether the user may set the price; when it is
                ' False the price comes only from the lists.
                If cPermiteCambiarImporte Then
                    ' With pIVAEnTodosLosProductos the user types the price in txtCaptura,
                    ' prefilled with field 3 of the first column of ArrPrecios, or "1.00" when no
                    ' structure is returned.
                    If pIVAEnTodosLosProductos Then
                        txtProcesoDeCaptura.Text = PorCaptura.Precio

                        ArrPrecios = ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion, cTipoDeMoneda, ListaDePrecios, cCantidad, PorFSerie.Imprimir, ImpuestosEnPrecios, Moneda, PrecioPorUnidad, ImpRetPU, ImpTraPU, PrecioPorUnidadSI, TotalGlobalSI, TotalGlobal, Descuento, ImporteDescontado, ImpRetG, ImpTraG, DetImpRet, DetImpTra, AdValorem, ValorEnPuntos)

                        If IsNothing(ArrPrecios) Then
                            txtCaptura.Text = "1.00"
                        Else
                            txtCaptura.Text = ArrPrecios(3, 0)
                        End If
                        txtCaptura.Visible = True
                        txtCaptura.Enabled = True
                        cboPrecio.Visible = False
                        cboPrecio.Enabled = False
                        oProcGenerales.SeleccionaElTexto(txtCaptura)
                        txtCaptura.Focus()
                    Else
                        ' Without that setting the free-price dialog takes the place of the list
                        ' prices. True means the line was priced and registered there, so the
                        ' capture clears and returns to the product stage; False goes back to
                        ' quantity with the current cCantidad selected for editing.
                        Resultado = CapturarElPrecioLibre()
                        If Resultado Then
                            txtProcesoDeCaptura.Text = PorCaptura.Producto
                            cboPrecio.Items.Clear()
                            cboPrecio.Visible = False
                            cboPrecio.Enabled = False
                            txtCaptura.Text = ""
                            txtCaptura.Visible = True
                            txtCaptura.Enabled = True
                            LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                            txtCaptura.Focus()
                        Else
                            txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                            txtCaptura.Text = cCantidad
                            txtCaptura.Visible = True
                            txtCaptura.Enabled = True
                            cboPrecio.Visible = False
                            cboPrecio.Enabled = False
                            oProcGenerales.SeleccionaElTexto(txtCaptura)
                            txtCaptura.Focus()
                        End If
                    End If
                Else
                    ' When the price cannot be changed, adding a line applies the list price
                    ' directly with PorFSerie.Imprimir, while any other mode shows the list prices
                    ' in cboPrecio with PorFSerie.Ver so the user picks one.
                    If ModoDeOperacion = Operacion.Agregar Then
                        ArrPrecios = ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion, cTipoDeMoneda, ListaDePrecios, cCantidad, PorFSerie.Imprimir, ImpuestosEnPrecios, Moneda, PrecioPorUnidad, ImpRetPU, ImpTraPU, PrecioPorUnidadSI, TotalGlobalSI, TotalGlobal, Descuento, ImporteDescontado, ImpRetG, ImpTraG, DetImpRet, DetImpTra, AdValorem, ValorEnPuntos)

                        ' The price locals given to ArmaEstructuraParaMostrarPrecioDeVenta are
                        ' handed on as that call leaves them, so no choice is asked of the user in
                        ' this mode.
                        MuevePreciosYTotales(PrecioPorUnidad, ImpRetPU, ImpTraPU, PrecioPorUnidadSI, TotalGlobalSI, TotalGlobal, Descuento, ImporteDescontado, ImpRetG, ImpTraG, DetImpRet, DetImpTra, AdValorem, ImpuestosEnPrecios, Moneda, ValorEnPuntos)
                    Else
                        ArrPrecios = ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion, cTipoDeMoneda, ListaDePrecios, cCantidad, PorFSerie.Ver, ImpuestosEnPrecios, Moneda, PrecioPorUnidad, ImpRetPU, ImpTraPU, PrecioPorUnidadSI, TotalGlobalSI, TotalGlobal, Descuento, ImporteDescontado, ImpRetG, ImpTraG, DetImpRet, DetImpTra, AdValorem, ValorEnPuntos)

                        cboPrecio.Items.Clear()
                        If Not IsNothing(ArrPrecios) Then
                            ' ArrPrecios keeps its fields in the first dimension and one price per
                            ' column in the second, so field 2 of each column becomes one combo
                            ' item.
                            For Renglon As Integer = 0 To UBound(ArrPrecios, 2)
                                cboPrecio.Items.Add(ArrPrecios(2, Renglon))
                            Next
                            ' Moneda, as left by the structure call, picks the starting item; a
                            ' value past the last item makes the assignment throw and the first
                            ' item is chosen instead. If ArrPrecios is Nothing the combo is shown
                            ' empty.
                            Try
                                cboPrecio.SelectedIndex = Moneda
                            Catch ex As Exception
                                cboPrecio.SelectedIndex = 0
                            End Try
                        End If
                        txtCaptura.Visible = False
                        txtCaptura.Enabled = False
                        cboPrecio.Visible = True
                        cboPrecio.Enabled = True
                        cboPrecio.Focus()
                    End If

                End If
            Else
                MsgBox("No se ha encontrado informacion del precio. Indique el precio del producto.", vbExclamation, "PRECIO DEL PRODUCTO")

                ' Same outcome handling as the free-price branch above: True clears the line's
                ' fields for the next product, False returns to quantity capture.
                Resultado = CapturarElPrecioLibre()

                If Resultado Then
                    txtProcesoDeCaptura.Text = PorCaptura.Producto
                    cboPrecio.Items.Clear()
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False
                    txtCaptura.Text = ""
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                    txtCaptura.Focus()
                Else
                    txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                    txtCaptura.Text = cCantidad
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False
                    oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a price typed in txtCaptura. Prices of 0 or less or above 9999999.99 are ignored
    ''' without a message. Enter registers the line at that price; any other key value opens the
    ''' free-price dialog instead.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelPrecio(Optional ByVal PrecioPorUnidad As Decimal = 0, Optional ByVal TeclaEntrada As Integer = 0)

        Dim ImpRetPU As Decimal = 0
        Dim ImpTraPU As Decimal = 0
        Dim PrecioPorUnidadSI As Decimal = 0
        Dim Resultado As Boolean = False
        Dim ImporteDescontado As Decimal = 0

        If PrecioPorUnidad > 0 And PrecioPorUnidad <= 9999999.99 Then

            If TeclaEntrada = Keys.Enter Then

                ' The discount and per-unit taxes are read from the current grid row, not
                ' recomputed, so the row must already hold them from the quantity step.
                ImporteDescontado = dgvCaja.Item(clsVentas.CProducto.ImporteDescontado, cNumeroDeRenglon).Value
                ImpRetPU = dgvCaja.Item(clsVentas.CProducto.ImpRet_PU, cNumeroDeRenglon).Value
                ImpTraPU = dgvCaja.Item(clsVentas.CProducto.ImpTra_PU, cNumeroDeRenglon).Value

                ' The net unit price backs out the row's transferred tax and adds the retained
                ' one: 116 with 16 transferred and 0 retained gives 100; with 2 retained it gives
                ' 102.
                PrecioPorUnidadSI = PrecioPorUnidad - ImpTraPU + ImpRetPU
                ' The running totals receive the unit figures just derived, with 0 for the exempt
                ' contribution and for points.
                AcumulaImportesEnTotales(PrecioPorUnidadSI, ImporteDescontado,
                                         ImpRetPU, ImpTraPU, 0, PrecioPorUnidad,
                                         0, txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO)

                Dim NoEstaEnCaja As System.Windows.Forms.TextBox = Nothing
                ' No cash-box field applies to a quotation, so NoEstaEnCaja is passed as Nothing,
                ' and both tax detail arrays are passed as Nothing too.
                RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, 0, pNombreDeUsuario, cNumeroDeRenglon, txtCotizacion, NoEstaEnCaja, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision,
                                  cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                  cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cAportacionExcenta, cListaDePrecios, cValorSignificativo,
                                  cNumeroDeSerie, cValorEnPuntos, Nothing, Nothing)

                txtProcesoDeCaptura.Text = PorCaptura.Producto
                cboPrecio.Items.Clear()
                cboPrecio.Visible = False
                cboPrecio.Enabled = False
                txtCaptura.Text = ""
                txtCaptura.Visible = True
                txtCaptura.Enabled = True
                ' The line fields are cleared only after RegistrarProducto has been given them,
                ' ready for the next product code.
                LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtCaptura.Focus()

            Else

                Resultado = CapturarElPrecioLibre()
                If Resultado Then

                    txtProcesoDeCaptura.Text = PorCaptura.Producto
                    cboPrecio.Items.Clear()
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False
                    txtCaptura.Text = ""
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                Else

                    ' A cancelled dialog returns to quantity capture with the current cCantidad
                    ' preloaded and selected.
                    txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                    txtCaptura.Text = cCantidad
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False
                    oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Registers a typed price that includes IVA at the configured rate, splitting the unit and
    ''' line amounts into net and tax and building a one-tax detail. Only Enter with a price above 0
    ''' and up to 9999999.99 does anything.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelPrecioTCIVA(Optional ByVal PrecioPorUnidad As Decimal = 0, Optional ByVal TeclaEntrada As Integer = 0)
        Dim PrecioPorUnidadSI As Decimal = 0
        Dim TotalGlobalSI As Decimal = 0
        Dim ImpTraPU As Decimal = 0
        Dim TotalGlobal As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim ImporteDescontado As Decimal = 0
        Dim ImpRetPU As Decimal = 0
        Dim ImpRetG As Decimal = 0
        Dim ImpTraG As Decimal = 0
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim ValorEnPuntos As Decimal = 0

        Dim AdValorem As Decimal = 0
        Dim ImpuestosEnPrecios As Integer = 1
        Dim Moneda As Decimal = 0
        Dim ImpuestoIVA As String = "IVA"
        Dim TasaDelIVA As Object = 0
        Dim NumDelTasa As Object = 0
        Dim ClaveDeIVA As String = "002"
        Dim TipoDeFactor As Integer = 2

        ' The rate, tax key and factor type come from the same AVI5\CNFG settings and defaults
        ' that ucCalculaProductoLibre uses, so both paths fill the tax detail alike.
        TasaDelIVA = GetSetting("AVI5", "CNFG", "IVA", "16")
        ClaveDeIVA = GetSetting("AVI5", "CNFG", "CVEIMPIVA", "002")
        TipoDeFactor = CInt(GetSetting("AVI5", "CNFG", "PORIMPIVA", "2"))
        ' NumDelTasa becomes the divisor that removes IVA from a tax-inclusive amount: a rate of
        ' 16 gives 1.16. TasaDelIVA keeps the setting's text.
        If IsNumeric(TasaDelIVA) Then
            NumDelTasa = 1 + (TasaDelIVA / 100)
        End If

        If PrecioPorUnidad > 0 And PrecioPorUnidad <= 9999999.99 Then
            If TeclaEntrada = Keys.Enter Then

                ' Despite the names, PrecioPorUnidadSI receives the tax share and ImpTraPU the net
                ' price: at 16% a price of 116 gives 116 - 116/1.16 = 16 and then 116 - 16 = 100.
                PrecioPorUnidadSI = Math.Round(PrecioPorUnidad - PrecioPorUnidad / NumDelTasa, 6)
                ImpTraPU = Math.Round(PrecioPorUnidad - PrecioPorUnidadSI, 6)

                ' Line amounts use the quantity stored in the grid row. With quantity 3 and price
                ' 116: TotalGlobal 348, ImpTraG 348 - 300 = 48, TotalGlobalSI 300. Each step is
                ' rounded to 6 decimals.
                TotalGlobal = Math.Round(PrecioPorUnidad * dgvCaja.Item(clsVentas.CProducto.Cantidad, cNumeroDeRenglon).Value, 6)
                ImpTraG = Math.Round(TotalGlobal - TotalGlobal / NumDelTasa, 6)

                TotalGlobalSI = Math.Round(TotalGlobal - ImpTraG, 6)

                ' The detail is a 5-by-1 array with one column per tax: name, rate, line tax, tax
                ' key and factor type, the same layout ucCalculaProductoLibre fills. The rate is
                ' stored as the setting's text.
                DetImpTra = New Object(4, 0) {}

                DetImpTra(0, 0) = ImpuestoIVA
                DetImpTra(1, 0) = TasaDelIVA
                DetImpTra(2, 0) = ImpTraG
                DetImpTra(3, 0) = ClaveDeIVA
                DetImpTra(4, 0) = TipoDeFactor

                ' These two are passed in the reverse order of the call in
                ' ProcesaLaCapturaDeLaCantidad, so the tax share (16) lands where that call passes
                ' ImpTraPU and the net price (100) where it passes PrecioPorUnidadSI. DetImpRet
                ' goes as Nothing, ImpuestosEnPrecios as 1 and Moneda as 0.
                MuevePreciosYTotales(PrecioPorUnidad, ImpRetPU, PrecioPorUnidadSI, ImpTraPU, TotalGlobalSI, TotalGlobal, Descuento,
                                     ImporteDescontado, ImpRetG, ImpTraG, DetImpRet, DetImpTra,
                                     AdValorem, ImpuestosEnPrecios, Moneda, ValorEnPuntos)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the free-price dialog for the current line and, when it is accepted, writes its
    ''' amounts to the grid row and detail arrays, adds them to the totals, registers the line and
    ''' clears the capture fields. Returns False only when the dialog ends with a total of 0 or
    ''' less.
    ''' </summary>
    Private Function CapturarElPrecioLibre() As Boolean

        Dim Resultado As Boolean = True
        Dim PrecioPorUnidad As Decimal = 0
        Dim ImpRetPU As Decimal = 0
        Dim ImpTraPU As Decimal = 0
        Dim PrecioPorUnidadSI As Decimal = 0
        Dim TotalGlobalSI As Decimal = 0
        Dim TotalGlobal As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim ImporteDescontado As Decimal = 0
        Dim ImpuestosRetenidos As Decimal = 0
        Dim ImpuestosTrasladados As Decimal = 0
        Dim DetImpRet As Object(,) = Nothing
        Dim DetImpTra As Object(,) = Nothing
        Dim AportacionExcenta As Decimal = 0
        Dim ValorEnPuntos As Decimal = 0

        Dim MonedaCapturada As Boolean = False

        Dim FrmProductoLibre As New frmCalculaProductoLibre

        With FrmProductoLibre
            .UcCalculaProductoLibre1.BaseDeDatos = pBaseDeDatos
            .UcCalculaProductoLibre1.Servidor = pServidor

            ' The dialog starts from the current line's fields, so its boxes open with the current
            ' product, description, quantity and unit price. The detail arrays go in as Nothing
            ' because the locals are still unset here.
            .UcCalculaProductoLibre1.Producto = cProducto
            .UcCalculaProductoLibre1.Descripcion = cDescripcion
            .UcCalculaProductoLibre1.Cantidad = cCantidad
            .UcCalculaProductoLibre1.PrecioPorUnidad = cPrecioPorUnidad
            .UcCalculaProductoLibre1.ImpRetPU = cImpRetPU
            .UcCalculaProductoLibre1.ImpTraPU = cImpTraPU
            .UcCalculaProductoLibre1.PrecioPorUnidadSI = cPrecioPorUnidadSI
            .UcCalculaProductoLibre1.TotalGlobalSI = cTotalGlobalSI
            .UcCalculaProductoLibre1.TotalGlobal = cTotalGlobal
            .UcCalculaProductoLibre1.Descuento = cDescuento
            .UcCalculaProductoLibre1.ImporteDescontado = cImporteDescontado
            .UcCalculaProductoLibre1.ImpRetG = cImpuestosRetenidos
            .UcCalculaProductoLibre1.ImpTraG = cImpuestosTrasladados
            .UcCalculaProductoLibre1.DetImpRet = DetImpRet
            .UcCalculaProductoLibre1.DetImpTra = DetImpTra
            .UcCalculaProductoLibre1.AportacionExcenta = cAportacionExcenta
            .UcCalculaProductoLibre1.ValorEnPuntos = cValorEnPuntos

            ' Must come after the properties are set, because it copies them into the boxes; a
            ' quantity of 0 shows as 1.
            .UcCalculaProductoLibre1.InicializarElControl()

            ' ShowDialog blocks until the dialog closes, so the properties read next hold the
            ' user's result.
            .ShowDialog(Me)

            ' Cancelar sets TotalGlobal to 0, and Aceptar only stores a total after checking that
            ' quantity and price are above zero, so a positive total is read as acceptance.
            If .UcCalculaProductoLibre1.TotalGlobal > 0 Then
                MueveLaDescripcionAlGrid(.UcCalculaProductoLibre1.Descripcion, cNumeroDeRenglon, dgvCaja, cDescripcion)
                MueveCantidadAlGrid(.UcCalculaProductoLibre1.Cantidad, cNumeroDeRenglon, dgvCaja, cCantidad)

                PrecioPorUnidad = .UcCalculaProductoLibre1.PrecioPorUnidad
                ImpRetPU = .UcCalculaProductoLibre1.ImpRetPU
                ImpTraPU = .UcCalculaProductoLibre1.ImpTraPU
                PrecioPorUnidadSI = .UcCalculaProductoLibre1.PrecioPorUnidadSI
                TotalGlobalSI = .UcCalculaProductoLibre1.TotalGlobalSI
                TotalGlobal = .UcCalculaProductoLibre1.TotalGlobal
                Descuento = .UcCalculaProductoLibre1.Descuento
                ImporteDescontado = .UcCalculaProductoLibre1.ImporteDescontado
                ImpuestosRetenidos = .UcCalculaProductoLibre1.ImpRetG
                ImpuestosTrasladados = .UcCalculaProductoLibre1.ImpTraG
                AportacionExcenta = .UcCalculaProductoLibre1.AportacionExcenta
                ValorEnPuntos = .UcCalculaProductoLibre1.ValorEnPuntos

                ' The free line is stored with ValorSignificativo 1 and ListaDePrecios 0, as it
                ' comes from no price list.
                MuevePreciosAlGrid(PrecioPorUnidad, ImpRetPU, ImpTraPU, PrecioPorUnidadSI,
                                    TotalGlobalSI, TotalGlobal,
                                    Descuento, ImporteDescontado,
                                    ImpuestosRetenidos, ImpuestosTrasladados,
                                    AportacionExcenta, 1, 0, ValorEnPuntos)

                ' The tax details go into the slot for cNumeroDeRenglon; with IVA the transferred
                ' one holds one column such as name "IVA", rate 16 and line tax 48, followed by
                ' key and factor type.
                MueveDetalleImpuestosRetenidosAlArray(.UcCalculaProductoLibre1.DetImpRet, cNumeroDeRenglon, cDetImpRet)
                MueveDetalleImpuestosTrasladadosAlArray(.UcCalculaProductoLibre1.DetImpTra, cNumeroDeRenglon, cDetImpTra)

                ' The running totals receive the line amounts from the dialog: net, discount, both
                ' taxes, exempt part, total and points.
                AcumulaImportesEnTotales(TotalGlobalSI,
                                         ImporteDescontado, ImpuestosRetenidos, ImpuestosTrasladados,
                                         AportacionExcenta, TotalGlobal, ValorEnPuntos,
                                         txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO,
                                         txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO)

                Dim NoEstaEnCaja As System.Windows.Forms.TextBox = Nothing
                ' This call gets the dialog's detail arrays directly, whereas the Enter path in
                ' ProcesaLaCapturaDelPrecio passes Nothing.
                RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, 0, pNombreDeUsuario, cNumeroDeRenglon, txtCotizacion, NoEstaEnCaja, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision,
                                  cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                  cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cAportacionExcenta, cListaDePrecios, cValorSignificativo,
                                  cNumeroDeSerie, cValorEnPuntos, .UcCalculaProductoLibre1.DetImpRet, .UcCalculaProductoLibre1.DetImpTra)

                txtProcesoDeCaptura.Text = PorCaptura.Producto
                cboPrecio.Items.Clear()
                cboPrecio.Visible = False
                cboPrecio.Enabled = False
                txtCaptura.Text = ""
                txtCaptura.Visible = True
                txtCaptura.Enabled = True
                ' Cleared last, since the grid writes and RegistrarProducto above read these
                ' fields.
                LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtCaptura.Focus()
            Else
                ' The caller sees False and returns to quantity capture.
                Resultado = False
            End If
        End With

        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here once its control's values have been read.
        FrmProductoLibre.Dispose()

        Return Resultado
    End Function

    ''' <summary>
    ''' Deletes the stored detail of one product and sequence from the current quotation through
    ''' oMantCotizaciones; a "NOK" in the Resultado column shows an error. The grid is left
    ''' untouched.
    ''' </summary>
    Private Sub BorrarRegistroDeCotizaciones(Producto As String, Secuencia As Integer)

        Dim Resultado As SqlClient.SqlDataReader = Nothing
        Resultado = oMantCotizaciones.BorrarCotizacionDetalle(pBaseDeDatos, pServidor, pAlmacen, txtCotizacion.Text, Producto, Secuencia)

        If Resultado.HasRows Then
            Resultado.Read()
            If Resultado.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al borrar el registro original del producto en la base de datos. Notifique al encargado del sistema.", vbCritical, "ERROR AL BORRAR PRODUCTO DETALLE DE BASE DE DATOS")
            End If
        End If
        ' Closed on every path, including when the procedure returns no rows.
        Resultado.Close()

    End Sub

    ''' <summary>
    ''' Blanks the retained and transferred tax details at index Secuencia of cDetImpRet and
    ''' cDetImpTra, keeping each array's size: text fields become "" and numbers 0 in every column.
    ''' </summary>
    Private Sub BorrarRegistroDeGridDeImpuestos(Producto As String, Secuencia As Integer)

        Dim Ln As Integer = 0
        Dim nUpper As Integer

        ' An empty slot (Nothing) or a Secuencia beyond 500 throws, and the empty Catch skips that
        ' array; the separate Try blocks let the transferred details be cleared even when the
        ' retained ones fail.
        Try

            nUpper = cDetImpRet(Secuencia).GetUpperBound(1)
            For Ln = 0 To nUpper
                cDetImpRet(Secuencia)(0, Ln) = ""
                cDetImpRet(Secuencia)(1, Ln) = 0
                cDetImpRet(Secuencia)(2, Ln) = 0
                cDetImpRet(Secuencia)(3, Ln) = ""
                cDetImpRet(Secuencia)(4, Ln) = 0
            Next
        Catch ex As Exception

        End Try

        Ln = 0
        Try

            nUpper = cDetImpTra(Secuencia).GetUpperBound(1)
            For Ln = 0 To nUpper
                cDetImpTra(Secuencia)(0, Ln) = ""
                cDetImpTra(Secuencia)(1, Ln) = 0
                cDetImpTra(Secuencia)(2, Ln) = 0
                cDetImpTra(Secuencia)(3, Ln) = ""
                cDetImpTra(Secuencia)(4, Ln) = 0
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Start-of-operation state: only a new quotation can be begun, while register, print and
    ''' cancel are disabled.
    ''' </summary>
    Public Sub BotonesInicioDeOperacion()

        btnNuevaCotizacion.Enabled = True
        btnRegistrar.Enabled = False
        btnImprimir.Enabled = False
        btnCancelar.Enabled = False

    End Sub

    ''' <summary>
    ''' Lets the user pick a product in frmBuscarProducto and, when a registration number comes
    ''' back, runs it through ProcesaLaCapturaDelProducto as if typed at the product stage.
    ''' </summary>
    Private Sub BuscarProducto()

        Dim FrmBuscar As New frmBuscarProducto

        With FrmBuscar
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario

            ' ShowDialog refuses a form that is already visible, so it is hidden before being
            ' shown modally.
            .Visible = False
            .ShowDialog(Me)

            Try
                ' With CerrarPorEscape set nothing is captured; the flag is reset afterwards
                ' either way so the next search starts clear.
                If CerrarPorEscape Then
                Else
                    ' An empty NumeroDeRegistro means no product was chosen, and the capture stays
                    ' as it was.
                    If Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                        txtProcesoDeCaptura.Text = PorCaptura.Producto
                        txtCaptura.Text = .UcBuscarP1.NumeroDeRegistro
                        ProcesaLaCapturaDelProducto(txtCaptura.Text)
                    End If
                End If
                CerrarPorEscape = False

            Catch ex As System.Exception
                ' Any exception from reading the search result or from the product capture leaves
                ' the capture box empty.
                txtCaptura.Text = ""
            End Try
        End With

        ' Disposed for the same reason as the free-price form, since closing a modal form does not
        ' dispose it.
        FrmBuscar.Dispose()

    End Sub

End Class
