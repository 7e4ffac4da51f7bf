Partial Public Class ucCaja
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' La tienda y la caja que el host dio quedan en sus cuadros, de donde las leen la configuración de la caja y la
    ''' factura.
    ''' </summary>
    Private Sub ucCaja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAlmacen.Text = pAlmacen
        txtCaja.Text = pCaja
        LecturasYAsignacionesIniciales()
    End Sub

    ''' <summary>
    ''' Busca el producto (en el servicio AVI5m, por su código o su código de barras; si no está, con la búsqueda por
    ''' palabras) y abre su renglón: lo agrega al grid, o reusa el que se modifica (paso 5), y sigue con la cantidad en el
    ''' modo automático o con la descripción en el manual.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelProducto(ByVal Producto As String)
        Dim Tabla As String = Nothing
        Dim Cliente As Integer = IIf(IsNumeric(txtCliente.Text), Val(txtCliente.Text), 0)

        Me.Cursor = Cursors.WaitCursor
        For Intento As Integer = 1 To 2
            If pWSLocal Then
                dsInformacion = New TWSsyralor.AVI5m().DSDatosProductoVenta(pUsuario, pPassword, pBaseDeDatos, pServidor, Producto, pAlmacen, Cliente)
            Else
                dsInformacion = New WSsyralor.AVI5m().DSDatosProductoVenta(pUsuario, pPassword, pBaseDeDatos, pServidor, Producto, pAlmacen, Cliente)
            End If
            Tabla = {"Producto", "ProductoXCDB"}.FirstOrDefault(Function(t) dsInformacion.Tables(t).Rows.Count > 0)
            If Tabla IsNot Nothing Or Intento = 2 Then Exit For
            Me.Cursor = Cursors.Default
            Dim frm As New frmBuscarPorProducto
            With frm.UcBuscarXP1
                .Servidor = pServidor
                .BaseDeDatos = pBaseDeDatos
                .NombreDeUsuario = pNombreDeUsuario
                .CadenaDeBusqueda = Producto.Trim
                .BuscarRegistros(Producto.Trim)
            End With
            frm.ShowDialog(Me)
            Producto = frm.UcBuscarXP1.NumeroDeRegistro.Trim
            frm.Dispose()
            If Producto = "" Then Exit For
            Me.Cursor = Cursors.WaitCursor
        Next
        Me.Cursor = Cursors.Default

        If Tabla Is Nothing Then
            txtCaptura.Text = ""
            txtCaptura.Focus()
            Exit Sub
        End If
        Dim Datos As DataRow = dsInformacion.Tables(Tabla).Rows(0)
        If Datos("Producto cancelado") Then
            MsgBox("El producto esta cancelado, verifique su informacion.", MsgBoxStyle.Critical, "PRODUCTO CANCELADO")
            oProcGenerales.SeleccionaElTexto(txtCaptura)
            Exit Sub
        End If
        If Datos("ClaveProdServ").ToString.Trim = "" Then
            MsgBox("El producto aun no cuenta con una [Clave de Producto o Servicio] del catalogo [SATClaveProdServ]. Verifique la información en el catálogo de productos e intentelo de nuevo.",
                   MsgBoxStyle.Critical, "CLAVE DE PRODUCTO O SERVICIO NO ASIGNADO DESDE EL CATALOGO DEL SAT.")
            oProcGenerales.SeleccionaElTexto(txtCaptura)
            Exit Sub
        End If

        If txtProcesoDeCaptura.Text = 5 Then
            ' La modificación reusa el renglón y la secuencia del producto que se quitó.
            cNumeroDeRenglon = PMRenglon
            cNumeroDeRegistro = dgvCaja.Item(0, PMRenglon).Value
        Else
            ' La secuencia sigue a la del último renglón, aunque se hayan borrado renglones antes.
            cNumeroDeRegistro = If(dgvCaja.Rows.Count = 0, 0, Val(dgvCaja.Item(0, dgvCaja.Rows.Count - 1).Value & "") + 1)
            cNumeroDeRenglon = dgvCaja.Rows.Add()
            dgvCaja.Item(0, cNumeroDeRenglon).Value = cNumeroDeRegistro
            MostrarElUltimoRegistroCapturado()
        End If
        UltimoProducto = Datos("Producto")

        cTipoDeMoneda = Datos("Moneda")
        cPermiteFracciones = Datos("Permite fracciones")
        cPermiteCambiarCantidad = Datos("Permitir cambiar cantidad de producto")
        cPermiteCambiarImporte = Datos("Permitir cambiar importe del producto")
        cPermiteCambiarDescripcion = Datos("Permitir cambiar descripcion del producto")
        MueveElCampoProductoAlGrid(Datos("Producto"), cNumeroDeRenglon, dgvCaja, cProducto)
        MueveClaveProdServAlGrid(Datos("ClaveProdServ").ToString.Trim, cNumeroDeRenglon, dgvCaja, cClaveProdServ)
        MueveUnidadAlGrid(Datos("UnidadDeMedidaDescripcion").ToString.Trim, cNumeroDeRenglon, dgvCaja, cUnidad)
        MueveClaveUnidadAlGrid(Datos("ClaveUnidad").ToString.Trim, cNumeroDeRenglon, dgvCaja, cClaveUnidad)
        MuevePermitirFraccionesAlGrid(IIf(cPermiteFracciones, 1, 0), cNumeroDeRenglon, dgvCaja, cPermitirFracciones)
        MueveLaDescripcionAlGrid(IIf(PMActivo, PMDescripcion, Datos("Descripcion").ToString), cNumeroDeRenglon, dgvCaja, cDescripcion)
        PMActivo = False
        MuestraLaFotografiaDelProducto(cProducto)
        btnCancelar.Enabled = True
        If dsInformacion.Tables("Series").Rows.Count > 0 AndAlso Not PideElNumeroDeSerie() Then
            ' Sin un número de serie aceptado el producto no se vende: su renglón sale del grid.
            dgvCaja.Rows.RemoveAt(cNumeroDeRenglon)
            DescartarLaCaptura()
            Exit Sub
        End If

        If ModoDeOperacion = Operacion.Agregar Then
            If cPermiteCambiarCantidad Then
                PideLaCantidad()
            Else
                ProcesaLaCapturaDeLaCantidad(1)
            End If
        Else
            ' En el modo manual se confirma o corrige la descripción antes de la cantidad.
            txtProcesoDeCaptura.Text = 1
            txtCaptura.Text = cDescripcion
            oProcGenerales.SeleccionaElTexto(txtCaptura)
            txtCaptura.Focus()
        End If
    End Sub

    ''' <summary>
    ''' El producto maneja números de serie: como en el cotizador, se escoge el de la pieza que se vende (frmNumDeSerie, con el control de clsNumDeSerie) y
    ''' queda en su renglón, para grabarse con él; una serie que ya está en otro renglón de la venta no se acepta. Devuelve si
    ''' quedó una.
    ''' </summary>
    Private Function PideElNumeroDeSerie() As Boolean
        Dim frm As New frmNumDeSerie
        With frm.UcNumDeSerie1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Producto = cProducto
            .NombreDeUsuario = pNombreDeUsuario
        End With
        frm.ShowDialog(Me)
        Dim Serie As String = frm.UcNumDeSerie1.Serie.Trim
        frm.Dispose()
        If Serie = "" Then
            MsgBox("Debe seleccionar un numero de serie del producto en venta", vbExclamation, "SELECCIONE UN NUMERO DE SERIE")
        ElseIf dgvCaja.Rows.Cast(Of DataGridViewRow)().Any(Function(r) r.Index <> cNumeroDeRenglon AndAlso Convert.ToString(r.Cells("NumeroDeSerie").Value) = Serie) Then
            MsgBox("El numero de serie: <" & Serie & "> ya esta registrado en otro producto.", vbExclamation, "NUMERO DE SERIE DUPLICADO")
        Else
            MueveNumeroDeSerieAlGrid(Serie, cNumeroDeRenglon, dgvCaja, cNumeroDeSerie)
            Return True
        End If
        Return False
    End Function

    ''' <summary>Olvida el producto en captura y deja la captura lista para otro.</summary>
    Private Sub DescartarLaCaptura()
        LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie,
                                          cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal,
                                          cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra,
                                          cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento,
                                          cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
        txtProcesoDeCaptura.Text = PorCaptura.Producto
        txtCaptura.Text = ""
    End Sub

    Private Sub PideLaCantidad()
        txtProcesoDeCaptura.Text = PorCaptura.Cantidad
        btnIncrementa1.Enabled = True
        btnDisminuye1.Enabled = True
        txtCaptura.Text = "1.000"
        oProcGenerales.SeleccionaElTexto(txtCaptura)
        txtCaptura.Focus()
    End Sub

    ''' <summary>
    ''' Enter en la captura sigue el paso en que va el renglón: 0 (o 5) el producto, 1 la descripción, 2 la cantidad, 3 el
    ''' precio (con IVA cuando todos los productos lo llevan). Escape deja el renglón a medias fuera del grid.
    ''' </summary>
    Private Sub txtCaptura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaptura.KeyPress
        Dim Texto As String = txtCaptura.Text.Trim
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If txtProcesoDeCaptura.Text <> 0 And txtProcesoDeCaptura.Text <> 5 And dgvCaja.Rows.Count > cNumeroDeRenglon Then
                dgvCaja.Rows.RemoveAt(cNumeroDeRenglon)
            End If
            DescartarLaCaptura()
            Exit Sub
        End If
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        Select Case CInt(txtProcesoDeCaptura.Text)
            Case 0, 5
                If Texto > "" Then ProcesaLaCapturaDelProducto(Texto)
            Case 1
                If Texto > "" Then
                    MueveLaDescripcionAlGrid(Texto, cNumeroDeRenglon, dgvCaja, cDescripcion)
                    PideLaCantidad()
                End If
            Case PorCaptura.Cantidad
                If IsNumeric(Texto) Then
                    If Not cPermiteFracciones And CDec(Texto) <> Int(CDec(Texto)) Then
                        MsgBox("El producto no se vende en fracciones.", MsgBoxStyle.Exclamation, "CANTIDAD DEL PRODUCTO")
                        oProcGenerales.SeleccionaElTexto(txtCaptura)
                    Else
                        ProcesaLaCapturaDeLaCantidad(CDec(Texto))
                    End If
                End If
            Case PorCaptura.Precio
                If IsNumeric(Texto) Then
                    If pIVAEnTodosLosProductos Then
                        ProcesaLaCapturaDelPrecioTCIVA(CDec(Texto), Keys.Enter)
                    Else
                        ProcesaLaCapturaDelPrecio(CDec(Texto), Keys.Enter)
                    End If
                End If
        End Select
    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrecio.SelectedIndexChanged
        ElementoCombo = cboPrecio.SelectedIndex
    End Sub

    Private Sub cboPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboPrecio.KeyPress
        KeyPressEnCboPrecio(e, Programa, pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario, cProducto, cClaveProdServ, cDescripcion,
                            cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI,
                            cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados,
                            cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda,
                            cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte,
                            cPermiteCambiarDescripcion, chkProcesarManual, dgvCaja, cNumeroDeRenglon, cNumeroDeRegistro, ElementoCombo,
                            ArrPrecios, txtCotizacion, txtOperacion, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor,
                            txtPorcentajeDeComision, txtProcesoDeCaptura, txtCaptura, cboPrecio, txtDescuentoPorClienteO, txtImpuestosO,
                            txtAportacionExcentaO, txtTotalAPagarO, txtSubTotalO, txtPuntosXVentaO, txtTotalEnPuntos)
    End Sub

    Private Sub chkProcesarManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkProcesarManual.CheckedChanged
        ModoDeOperacion = IIf(chkProcesarManual.Checked, 1, Operacion.Agregar)
        SaveSetting("AVI5", "OPVIS", "manual", chkProcesarManual.CheckState)
    End Sub

    Private Sub txtProcesoDeCaptura_TextChanged(sender As Object, e As EventArgs) Handles txtProcesoDeCaptura.TextChanged
        TextChangedEnTxtProcesoDeCaptura(txtProcesoDeCaptura, gbCaptura, dgvCaja)
    End Sub

    ''' <summary>Los totales se acumulan con todos sus decimales en los cuadros ocultos (O) y se muestran con dos.</summary>
    Private Sub Totales_TextChanged(sender As Object, e As EventArgs) Handles txtSubTotalO.TextChanged, txtDescuentoPorClienteO.TextChanged,
                                                                             txtImpuestosO.TextChanged, txtAportacionExcentaO.TextChanged,
                                                                             txtTotalAPagarO.TextChanged, txtPuntosXVentaO.TextChanged
        For Each Par In {(txtSubTotalO, txtSubTotal), (txtDescuentoPorClienteO, txtDescuentoPorCliente), (txtImpuestosO, txtImpuestos),
                         (txtAportacionExcentaO, txtAportacionExcenta), (txtTotalAPagarO, txtTotalAPagar), (txtPuntosXVentaO, txtPuntosXVenta)}
            If Par.Item1 Is sender Then Par.Item2.Text = Format(If(IsNumeric(Par.Item1.Text), CDec(Par.Item1.Text), 0D), "###,###,###,##0.00")
        Next
    End Sub

    Private Sub txtTotalAPagar_TextChanged(sender As Object, e As EventArgs) Handles txtTotalAPagar.TextChanged
        TextChangedEnTxtTotalAPagar(txtTotalAPagar, txtTotalEnPuntos, btnCancelar)
        RaiseEvent txtTotalAPagarChange()
    End Sub

    Private Sub txtPuntos_TextChanged(sender As Object, e As EventArgs) Handles txtPuntosAcumulados.TextChanged, txtPuntosXVenta.TextChanged
        TextChangedEnTxtPuntosAcumulados(txtPuntosAcumulados, txtPuntosXVenta, txtTotalEnPuntos)
    End Sub

    Private Sub txtAlarma_TextChanged(sender As Object, e As EventArgs) Handles txtAlarma.TextChanged
        TextChangedEnTxtAlarma(txtAlarma)
    End Sub

    Private Sub txtAlarma_Click(sender As Object, e As EventArgs) Handles txtAlarma.Click
        ClicEnTxtAlarma(txtAlarma)
    End Sub

    Private Sub txtNombreDelCliente_Click(sender As Object, e As EventArgs) Handles txtNombreDelCliente.Click
        ClicEnTxtNombreDelCliente(pServidor, pBaseDeDatos, txtCliente)
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        TextChangedEnTxtCliente(txtCliente, txtNombreDelCliente, ClienteCargado)
    End Sub

    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged
        TextChangedEnTxtVendedor(txtVendedor, txtNombreDelVendedor, txtPorcentajeDeComision)
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        EnterEnCliente(pBaseDeDatos, pServidor, pManejaSistemaDePuntos, txtCliente, RFCCliente, txtAlarma, txtNombreDelCliente, txtListaDePrecios,
                       txtPuntosAcumulados, txtPuntosXVenta, txtPuntosXVenta1, LimiteDeCredito, Disponible, ClienteCargado, cboSubCliente,
                       ArrSubCliente, ttCotizacion, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, ClaveRegimenFiscal, RegimenFiscal)
        txtCaptura.Focus()
    End Sub

    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        EnterEnVendedor(pBaseDeDatos, pServidor, txtVendedor, txtNombreDelVendedor, txtPorcentajeDeComision, ttCotizacion)
        txtCliente.Focus()
    End Sub

    Private Sub txtCotizacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCotizacion.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        If IsNumeric(txtCotizacion.Text) AndAlso CLng(txtCotizacion.Text) > 0 Then CargaCotizacionAVenta()
    End Sub

    ''' <summary>Busca una cotización (clsBuscarCotizacion) y la carga como si se hubiera tecleado su número.</summary>
    Private Sub btnBuscarCotizacion_Click(sender As Object, e As EventArgs) Handles btnBuscarCotizacion.Click
        Dim frm As New frmBuscarCotizacion
        With frm.UcBuscarCotizacion1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .NombreDeUsuario = pNombreDeUsuario
            .InicializarControl()
        End With
        frm.ShowDialog(Me)
        If IsNumeric(frm.UcBuscarCotizacion1.NumeroDeRegistro) Then
            txtCotizacion.Text = frm.UcBuscarCotizacion1.NumeroDeRegistro
            CargaCotizacionAVenta()
        End If
        frm.Dispose()
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        ClicEnBtnBuscarCliente(pBaseDeDatos, pServidor, pNombreDeUsuario, pManejaSistemaDePuntos, Me, LimiteDeCredito, Disponible, txtCliente,
                               txtNombreDelCliente, RFCCliente, txtAlarma, txtListaDePrecios, txtPuntosAcumulados, txtPuntosXVenta, txtPuntosXVenta1,
                               cboSubCliente, ArrSubCliente, ttCotizacion, PersonaFoM, usoCFDIxCliente, ClaveRegimenFiscal, RegimenFiscal)
    End Sub

    Private Sub btnBuscarVendedor_Click(sender As Object, e As EventArgs) Handles btnBuscarVendedor.Click
        ClicEnBtnBuscarVendedor(pBaseDeDatos, pServidor, pNombreDeUsuario, Me, txtVendedor, txtNombreDelVendedor, txtPorcentajeDeComision, ttCotizacion)
    End Sub

    Private Sub btnF1_Click(sender As Object, e As EventArgs) Handles btnF1.Click
        ClicEnBtnF1()
    End Sub

    Private Sub btnF2_Click(sender As Object, e As EventArgs) Handles btnF2.Click
        If txtProcesoDeCaptura.Text = 0 Then BuscarProducto()
    End Sub

    Private Sub btnF3_Click(sender As Object, e As EventArgs) Handles btnF3.Click
        AbreCajonDeDinero(ImpresoraDeTickets())
    End Sub

    Private Sub btnF4_Click(sender As Object, e As EventArgs) Handles btnF4.Click
        ClicEnBtnF4(pBaseDeDatos, pServidor, pAlmacen, pNombreDeUsuario)
    End Sub

    Private Sub btnF5_Click(sender As Object, e As EventArgs) Handles btnF5.Click
        ConsultarPrecio(pAlmacen, pBaseDeDatos, pServidor, pUsuario, pPassword, pWSLocal, Me)
    End Sub

    Private Sub btnF6_Click(sender As Object, e As EventArgs) Handles btnF6.Click
        ClicEnBtnF6(pAlmacen, pServidor, pBaseDeDatos, pNombreDeUsuario, pManejaSistemaDePuntos, Me, txtCliente, RFCCliente, txtAlarma,
                    txtNombreDelCliente, txtListaDePrecios, txtPuntosAcumulados, txtPuntosXVenta, txtPuntosXVenta1, LimiteDeCredito, Disponible,
                    ClienteCargado, cboSubCliente, ArrSubCliente, ttCotizacion, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda,
                    ClaveRegimenFiscal, RegimenFiscal)
    End Sub

    ''' <summary>Vuelve a imprimir el ticket de la última venta registrada en esta caja.</summary>
    Private Sub btnF7_Click(sender As Object, e As EventArgs) Handles btnF7.Click
        If uv_Operacion > 0 Then GenerarTicket(Application.StartupPath, uv_Almacen, uv_Caja, uv_Operacion)
    End Sub

    Private Sub btnF8_Click(sender As Object, e As EventArgs) Handles btnF8.Click
        ClicEnBtnF8(txtProcesoDeCaptura, txtCaptura, Me)
    End Sub

    Private Sub btnIncrementa1_Click(sender As Object, e As EventArgs) Handles btnIncrementa1.Click
        ClicEnBtnIncrementa1(txtCaptura)
    End Sub

    Private Sub btnDisminuye1_Click(sender As Object, e As EventArgs) Handles btnDisminuye1.Click
        ClicEnBtnDisminuye1(txtCaptura)
    End Sub

    ''' <summary>Las teclas F1 a F8 hacen lo de sus botones, tenga el foco el control que lo tenga.</summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim Boton As Button = {btnF1, btnF2, btnF3, btnF4, btnF5, btnF6, btnF7, btnF8}.FirstOrDefault(Function(b) b.Name = "btn" & keyData.ToString)
        If Boton Is Nothing OrElse Not Boton.Enabled Then Return MyBase.ProcessCmdKey(msg, keyData)
        Boton.PerformClick()
        Return True
    End Function

    Private Sub dgvCaja_RowsAddedORemoved(sender As Object, e As EventArgs) Handles dgvCaja.RowsAdded, dgvCaja.RowsRemoved
        txtRenglones.Text = Format(dgvCaja.Rows.Count, "###,###,###,##0")
    End Sub

    ''' <summary>
    ''' Modificar saca el renglón de los totales y de la venta y lo vuelve a capturar desde su producto (en el modo
    ''' manual, para corregir su descripción); Borrar, tras confirmarlo, lo quita.
    ''' </summary>
    Private Sub dgvCaja_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCaja.CellClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 OrElse txtProcesoDeCaptura.Text <> 0 Then Exit Sub
        Dim Columna As String = dgvCaja.Columns(e.ColumnIndex).Name
        If Columna <> "Modificar" And Columna <> "Borrar" Then Exit Sub
        cNumeroDeRenglon = e.RowIndex
        Dim Producto As String = dgvCaja.Item(1, cNumeroDeRenglon).Value
        If Columna = "Borrar" AndAlso MsgBox("El producto: [" & Producto & "] será eliminado de la cuenta. Desea continuar?",
                                              MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "BORRAR PRODUCTO DE LA CUENTA") = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ObtenerLosValoresGuardadosYRestarlos(cNumeroDeRenglon, dgvCaja, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtSubTotalO, txtTotalEnPuntos)
        BorrarRegistroDeProductos(Producto, dgvCaja.Item(0, cNumeroDeRenglon).Value)
        BorrarRegistroDeGridDeImpuestos(Producto, cNumeroDeRenglon)
        If Columna = "Borrar" Then
            dgvCaja.Rows.RemoveAt(cNumeroDeRenglon)
        Else
            PMActivo = True
            PMDescripcion = dgvCaja.Item(3, cNumeroDeRenglon).Value
            PMRenglon = cNumeroDeRenglon
            chkProcesarManual.Checked = True
            txtProcesoDeCaptura.Text = 5
            ProcesaLaCapturaDelProducto(Producto)
        End If
    End Sub

    ''' <summary>
    ''' Cobra la venta con el diálogo de pago y, con el pago hecho, muestra el cambio y la registra. Un crédito (PPD) queda
    ''' registrado como venta a crédito.
    ''' </summary>
    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click
        If dgvCaja.Rows.Count = 0 Or txtProcesoDeCaptura.Text <> 0 Or Not IsNumeric(txtOperacion.Text) Then Exit Sub
        oCapturarPago = New clsCapturarPago.clsCapturaDePago
        With oCapturarPago
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .TipoDeDocumento = "V"
            .Cliente = Val(txtCliente.Text)
            .Empresa = Val(txtEmpresa.Text)
            .Almacen = pAlmacen
            .Caja = pCaja
            .Operacion = CLng(txtOperacion.Text)
            .Secuencia = 0
            .TotalEnPuntos = Val(txtTotalEnPuntos.Text)
            .TotalAPagar = Math.Round(CDec(txtTotalAPagarO.Text), 2)
            .NombreDeUsuario = pNombreDeUsuario
            .ManejaSistemaDePuntos = pManejaSistemaDePuntos
            .ImprimirTicket = IIf(ImprimirTicket = 1, "T", "N")
            .CapturarInformacion()
            If .CodigoDeFin <> "NORMAL" And .CodigoDeFin <> "CREDITO" Then
                txtCaptura.Focus()
                Exit Sub
            End If
            pCodigoDeFin = .CodigoDeFin
            pFechaDePago = .FechaDePago
            pHoraDePago = .HoraDePago
            pMetodoDePago = .MetodoDePago
            pImporteMN = .ImporteMN
            pImporteEnVales = .ImporteEnVales
            pTotalME = .TotalME
            pMonedaExtranjera = .MonedaExtranjera
            pSumaDeDocumentos = .SumaDeDocumentos
            pDocumentos = .Documentos
            pSumaDeNDC = .SumaDeNDC
            pSaldoACredito = .SaldoACredito
            pCantidadDeAbonos = .CantidadDeAbonos
            pPagoInicial = .PagoInicial
            pPeriodoDeTiempo = .PeriodoDeTiempo
            pAPartirDe = .APartirDe
            pPagos = .Pagos
            pSaldoEnPuntos = .SaldoEnPuntos
            pTotalDelPago = .TotalDelPago
            ' A crédito, lo que falta no es cambio: el diálogo lo da negativo.
            pCambio = Math.Max(.Cambio, 0D)
        End With
        MostrarVentanaDeCambio(pCambio, IIf(pCodigoDeFin = "CREDITO", 1, 0), uv_IPSugerido, pSaldoEnPuntos)
    End Sub

    ''' <summary>
    ''' Registra la venta cobrada: su pago (el 0 de la operación) con sus documentos, su condición de contado o crédito
    ''' (TipoDeProceso 1, con su cuenta por cobrar), sus observaciones y los números de serie vendidos; abre el cajón y pregunta
    ''' qué imprimir: nada, ticket, nota o factura (con el uso del CFDI y los CFDI relacionados que se escojan). Deja la caja
    ''' lista para la siguiente venta.
    ''' </summary>
    Private Sub RegistrarVenta(ByVal TipoDeProceso As Integer, ByVal ImprimirPrecioSugerido As Boolean, ByVal SaldoEnPuntos As Decimal)
        Dim Operacion As Long = CLng(txtOperacion.Text)
        Dim Total As Decimal = Math.Round(CDec(txtTotalAPagarO.Text), 2)
        Dim Resultado As SqlClient.SqlDataReader

        clsRegistrarProductoSP.Revisar(oMantPagos.GrabarPago(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, 0, Total, Nothing, pPagoInicial, pImporteMN,
                                                             pImporteEnVales, pTotalME, pSumaDeDocumentos, pSumaDeNDC, pCambio, 0, pCaja, pFechaDePago, pHoraDePago, pMetodoDePago), "EL PAGO")
        ' El pago lleva en pesos toda la moneda extranjera; cada renglón del diálogo (columnas gdm_ de clsCapturarPago: moneda, nombre,
        ' importe, tipo de cambio y valor en pesos) queda además por su cuenta, numerado, para la factura.
        For x As Integer = 0 To UBound(pMonedaExtranjera, 2)
            clsRegistrarProductoSP.Revisar(oMantPagos.GrabarPagoMonedaExtranjera(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, 0, x + 1, pMonedaExtranjera(0, x),
                                                                                  CDec(pMonedaExtranjera(2, x)), CDec(pMonedaExtranjera(3, x)), CDec(pMonedaExtranjera(4, x))),
                                           "LA MONEDA EXTRANJERA")
        Next
        GrabarDocumentosDelPago(Operacion)
        Resultado = oMantOpCaja.RegrabarClienteDeVenta(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, Val(txtCliente.Text),
                                                       If(cboSubCliente.SelectedIndex >= 0 AndAlso ArrSubCliente IsNot Nothing, ArrSubCliente(cboSubCliente.SelectedIndex), 0),
                                                       TipoDeProceso = 1, pPagoInicial, pCantidadDeAbonos)
        Resultado.Close()
        If TipoDeProceso = 1 Then GrabarCredito(Operacion, Total)
        If txtObservaciones.Text.Trim > "" Then oMantOpCaja.RegrabarObservacionesVenta(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, txtObservaciones.Text.Trim).Close()
        Call New evdeRia.clsMantNumDeSerie().ActualizaEstadoDeNumeroDeSerie(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, "V", False)

        Dim Impresora As String = ImpresoraDeTickets()
        If Impresora > "" Then AbreCajonDeDinero(Impresora)
        uv_Almacen = pAlmacen
        uv_Caja = pCaja
        uv_Operacion = Operacion

        Dim Seleccion As New frmSeleccionDeImpresion
        With Seleccion.UcSeleccionDeImpresion1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Cliente = Val(txtCliente.Text)
            .RegimenFiscal = Val(ClaveRegimenFiscal & "")
            .VentaOAbono = "V"
            .DS = New evdeRia.clsConsCatSAT().DSConsUsoCFDIPersFoMyTDRVisibleEnCajas(pBaseDeDatos, pServidor, PersonaFoM)
            .UsoCFDI = usoCFDIxCliente
            .VersionCFDI = pVersionFactura & ""
        End With
        Seleccion.StartPosition = FormStartPosition.CenterScreen
        Seleccion.ShowDialog(Me)
        With Seleccion.UcSeleccionDeImpresion1
            Select Case .Respuesta
                Case 1
                    GenerarTicket(Application.StartupPath, pAlmacen, pCaja, Operacion)
                Case 2
                    GenerarNota(Application.StartupPath, pAlmacen, pCaja, Operacion)
                Case 3
                    If .UsoCFDI > "" And .UsoCFDI <> usoCFDIxCliente Then ActualizaUsoCFDIxCliente(Val(txtCliente.Text), .UsoCFDI)
                    TipoDeRelacionCFDI = .TipoDeRelacion
                    UUIDsRelacionados = .UUIDRelacionados
                    UUIDRelacionados()
                    GenerarFactura(pVersionDeDemostracion)
            End Select
        End With
        Seleccion.Dispose()

        UUIDsRelacionados = Nothing
        ControlesEnInicioDeOperacion()
        txtCaptura.Focus()
    End Sub

    ''' <summary>
    ''' Graba los documentos (cheques, tarjetas, transferencias) con que se pagó la venta, que GrabarPago ya sumó. Sus columnas
    ''' son las del grid de documentos del diálogo de pago (gd_ de clsCapturarPago): 0-6 fecha y hora de la operación, clave SPEI, tipo de
    ''' cadena, certificado, cadena y sello del pago; 7 documento, 8 forma de pago; 10-15 número y nombre del banco emisor,
    ''' nombre, RFC, tipo de cuenta y cuenta del ordenante; 16-23 lo mismo del receptor, concepto e IVA; 27 su valor en pesos.
    ''' </summary>
    Private Sub GrabarDocumentosDelPago(ByVal Operacion As Long)
        If pDocumentos Is Nothing Then Exit Sub
        For x As Integer = 0 To UBound(pDocumentos, 2)
            If Trim(pDocumentos(8, x) & "") = "" Then Continue For
            clsRegistrarProductoSP.Revisar(oMantPagos.GrabarDocumentoDePago(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, 0, pDocumentos(0, x), pDocumentos(1, x),
                                                                            pDocumentos(2, x), pDocumentos(4, x), pDocumentos(5, x), pDocumentos(6, x), pDocumentos(8, x),
                                                                            pDocumentos(7, x), CDec(pDocumentos(27, x)), pDocumentos(11, x), pDocumentos(10, x), pDocumentos(13, x),
                                                                            pDocumentos(12, x), DBNull.Value, pDocumentos(14, x), pDocumentos(15, x), pDocumentos(3, x), DBNull.Value,
                                                                            pDocumentos(17, x), pDocumentos(16, x), pDocumentos(19, x), pDocumentos(18, x), DBNull.Value,
                                                                            pDocumentos(20, x), pDocumentos(21, x), pDocumentos(22, x), Val(pDocumentos(23, x) & "")), "EL DOCUMENTO")
        Next
    End Sub

    ''' <summary>
    ''' Abre la cuenta por cobrar de la venta a crédito con los abonos que calculó el diálogo de pago (Pagos: número, fecha de
    ''' cobro e importe de cada uno), como la leen Cuentas por cobrar (brariLia) y la Cobranza diaria (syroLia); el primero, si hubo pago
    ''' inicial, es ese pago, ya abonado con la venta.
    ''' </summary>
    Private Sub GrabarCredito(ByVal Operacion As Long, ByVal Total As Decimal)
        Dim CXC As New evdeRia.clsMantCXC
        Dim Cliente As Integer = Val(txtCliente.Text)
        Dim Hoy As String = Format(Now, "yyyy-MM-dd")
        Dim Resultado As SqlClient.SqlDataReader = CXC.GrabaCuentasPorCobrar(pBaseDeDatos, pServidor, pAlmacen, pCaja, Operacion, Cliente, DBNull.Value,
                                                                            pCantidadDeAbonos, pPeriodoDeTiempo, pAPartirDe, pPagoInicial, Total,
                                                                            pPagoInicial, pNombreDeUsuario, Hoy)
        Dim Credito As Integer = If(Resultado.Read() AndAlso Resultado("Resultado") = "OK", CInt(Resultado("Credito")), 0)
        Resultado.Close()
        If Credito = 0 Then
            MsgBox("Ocurrio un error al registrar la cuenta por cobrar de la venta. Notifique al encargado del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR EL CREDITO")
            Exit Sub
        End If
        For i As Integer = 0 To UBound(pPagos, 2)
            Dim Abonado As Boolean = i = 0 And pPagoInicial > 0
            clsRegistrarProductoSP.Revisar(CXC.GrabarCobros(pBaseDeDatos, pServidor, Credito, pPagos(0, i), pAlmacen, pCaja, Operacion, Cliente, DBNull.Value, DBNull.Value,
                                                            pPagos(1, i), If(Abonado, pPagoInicial, CDec(pPagos(2, i))), IIf(Abonado, pPagoInicial, 0D), IIf(Abonado, pFechaDePago, DBNull.Value),
                                                            IIf(Abonado, pHoraDePago, DBNull.Value), pNombreDeUsuario, Hoy), "EL ABONO")
        Next
        clsRegistrarProductoSP.Revisar(CXC.ActualizaSaldoAnteriorEnCadaCobro(pBaseDeDatos, pServidor, Credito), "EL SALDO DE LOS ABONOS")
    End Sub

    ''' <summary>La impresora de tickets de la caja, la del cajón de dinero; vacía si no tiene.</summary>
    Private Function ImpresoraDeTickets() As String
        Dim Caja As SqlClient.SqlDataReader = oMantCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja)
        ImpresoraDeTickets = If(Caja.Read(), Caja("Nombre impresora de tickets").ToString.Trim, "")
        Caja.Close()
    End Function

    ''' <summary>Cancelar quita la venta en captura de la base de datos y deja la caja lista para otra.</summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If MsgBox("Se cancelara la venta en captura. Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR VENTA") = MsgBoxResult.No Then Exit Sub
        If IsNumeric(txtOperacion.Text) AndAlso CLng(txtOperacion.Text) > 0 Then
            oMantOpCaja.BorrarVenta(pBaseDeDatos, pServidor, pAlmacen, pCaja, CLng(txtOperacion.Text)).Close()
        End If
        ControlesEnInicioDeOperacion()
        txtCaptura.Focus()
    End Sub
End Class
