Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The warehouse shown here comes from pAlmacen. GenerarCotizacion later reads txtAlmacen.Text
    ''' to build its print arguments.
    ''' </summary>
    Private Sub ucCotizador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAlmacen.Text = pAlmacen
        BotonesInicioDeOperacion()
    End Sub

    ''' <summary>Nueva abre una cotización: la captura queda lista y el número llega con el primer producto.</summary>
    Private Sub btnNuevaCotizacion_Click(sender As Object, e As EventArgs) Handles btnNuevaCotizacion.Click
        ' ControlesEnOperacion clears the grid and enables capture. The quote number is then set
        ' to 0, so btnRegistrar_Click and btnImprimir_Click do nothing until the number is above
        ' 0.
        ControlesEnOperacion()
        txtCotizacion.Text = 0
        btnNuevaCotizacion.Enabled = False
        btnRegistrar.Enabled = True
        btnCancelar.Enabled = True
        txtCaptura.Focus()
    End Sub

    Private Sub txtCotizacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCotizacion.KeyPress
        ' Only Enter is acted on. Setting Handled keeps the key from reaching the text box.
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        ' The IsNumeric check runs first, so CargaCotizacionACotizacion's CLng gets a number from
        ' this path. For example, "abc" or "0" loads nothing.
        If IsNumeric(txtCotizacion.Text) AndAlso CLng(txtCotizacion.Text) > 0 Then CargaCotizacionACotizacion()
    End Sub

    ''' <summary>
    ''' Enter en la captura sigue el paso en que va el renglón: 0 (o 5) el producto, 1 la descripción, 2 la cantidad, 3 el
    ''' precio (con IVA cuando todos los productos lo llevan). Escape deja el renglón a medias fuera del grid.
    ''' </summary>
    Private Sub txtCaptura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaptura.KeyPress
        ' The trimmed text is what every capture step receives. A value of "  12 " reaches the
        ' quantity step as 12.
        Dim Texto As String = txtCaptura.Text.Trim
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            ' Escape removes the half-captured row only past the product step and only if row
            ' cNumeroDeRenglon exists. For example, at step 2 with three rows and cNumeroDeRenglon
            ' = 2, row 2 is removed, while at step 0 nothing is removed.
            If txtProcesoDeCaptura.Text <> 0 And txtProcesoDeCaptura.Text <> 5 And dgvCaja.Rows.Count > cNumeroDeRenglon Then
                dgvCaja.Rows.RemoveAt(cNumeroDeRenglon)
            End If
            txtProcesoDeCaptura.Text = PorCaptura.Producto
            txtCaptura.Text = ""
            ' After Escape the quote-number controls stay disabled and the buttons and grid come
            ' back, whatever step was abandoned.
            HabilitaControlesDeCotizacion(False)
            HabilitaBotonesYGrid(True)
            Exit Sub
        End If
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        ' The step is read from txtProcesoDeCaptura, so that box must always hold an integer. CInt
        ' fails on any other text.
        Select Case CInt(txtProcesoDeCaptura.Text)
            Case 0, 5
                ' At the product step, empty input is ignored and the step stays where it was.
                If Texto > "" Then ProcesaLaCapturaDelProducto(Texto)
            Case 1
                ProcesaLaCapturaDeLaDescripcion(Texto)
            Case PorCaptura.Cantidad
                ' Non-numeric quantity or price text is ignored. The step does not advance, so the
                ' user can retype.
                If IsNumeric(Texto) Then ProcesaLaCapturaDeLaCantidad(CDec(Texto))
            Case PorCaptura.Precio
                If IsNumeric(Texto) Then
                    ' pIVAEnTodosLosProductos chooses which price handler interprets the number.
                    ' Both handlers receive Keys.Enter as the triggering key.
                    If pIVAEnTodosLosProductos Then
                        ProcesaLaCapturaDelPrecioTCIVA(CDec(Texto), Keys.Enter)
                    Else
                        ProcesaLaCapturaDelPrecio(CDec(Texto), Keys.Enter)
                    End If
                End If
        End Select
        ' Con el renglón terminado vuelven los botones y el grid que la búsqueda del producto apagó.
        If txtProcesoDeCaptura.Text = 0 Then HabilitaBotonesYGrid(True)
    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrecio.SelectedIndexChanged
        ' The stored index is what KeyPressEnCboPrecio uses with ArrPrecios. It is -1 while
        ' nothing is selected.
        ElementoCombo = cboPrecio.SelectedIndex
    End Sub

    Private Sub cboPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboPrecio.KeyPress
        ' The whole price-list choice is delegated here, including the per-product c* fields, the
        ' grid row, the step box and the hidden totals.
        KeyPressEnCboPrecio(e, Programa, pBaseDeDatos, pServidor, pAlmacen, 0, pNombreDeUsuario, cProducto, cClaveProdServ, cDescripcion,
                            cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI,
                            cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados,
                            cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda,
                            cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte,
                            cPermiteCambiarDescripcion, chkProcesarManual, dgvCaja, cNumeroDeRenglon, cNumeroDeRegistro, ElementoCombo,
                            ArrPrecios, txtCotizacion, txtOperacion, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor,
                            txtPorcentajeDeComision, txtProcesoDeCaptura, txtCaptura, cboPrecio, txtDescuentoPorClienteO, txtImpuestosO,
                            txtAportacionExcentaO, txtTotalAPagarO, txtSubTotalO, txtPuntosXVentaO, txtTotalEnPuntos)
        ' Once the line ends at step 0, the buttons and grid are re-enabled, the same as after a
        ' typed capture.
        If txtProcesoDeCaptura.Text = 0 Then HabilitaBotonesYGrid(True)
    End Sub

    Private Sub chkProcesarManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkProcesarManual.CheckedChanged
        ' Checked gives mode 1, unchecked gives Operacion.Agregar. The state is saved under the
        ' same "manual" key that the reset and operation routines read back with GetSetting, so it
        ' carries into later sessions.
        ModoDeOperacion = IIf(chkProcesarManual.Checked, 1, Operacion.Agregar)
        SaveSetting("AVI5", "OPVIS", "manual", chkProcesarManual.CheckState)
    End Sub

    Private Sub txtProcesoDeCaptura_TextChanged(sender As Object, e As EventArgs) Handles txtProcesoDeCaptura.TextChanged
        ' Every change of step, including the reset to PorCaptura.Producto, passes through
        ' TextChangedEnTxtProcesoDeCaptura along with gbCaptura and the grid.
        TextChangedEnTxtProcesoDeCaptura(txtProcesoDeCaptura, gbCaptura, dgvCaja)
    End Sub

    ''' <summary>Los totales se acumulan con todos sus decimales en los cuadros ocultos (O) y se muestran con dos.</summary>
    Private Sub Totales_TextChanged(sender As Object, e As EventArgs) Handles txtSubTotalO.TextChanged, txtDescuentoPorClienteO.TextChanged,
                                                                             txtImpuestosO.TextChanged, txtAportacionExcentaO.TextChanged,
                                                                             txtTotalAPagarO.TextChanged, txtPuntosXVentaO.TextChanged
        ' Each hidden box is paired with its visible box, and only the pair whose hidden box
        ' raised the event is updated.
        For Each Par In {(txtSubTotalO, txtSubTotal), (txtDescuentoPorClienteO, txtDescuentoPorCliente), (txtImpuestosO, txtImpuestos),
                         (txtAportacionExcentaO, txtAportacionExcenta), (txtTotalAPagarO, txtTotalAPagar), (txtPuntosXVentaO, txtPuntosXVenta)}
            ' Text that is not numeric, such as "", shows as "0.00". A value like 1234.5 shows as
            ' "1,234.50".
            If Par.Item1 Is sender Then Par.Item2.Text = Format(If(IsNumeric(Par.Item1.Text), CDec(Par.Item1.Text), 0D), "###,###,###,##0.00")
        Next
    End Sub

    Private Sub txtAlarma_TextChanged(sender As Object, e As EventArgs) Handles txtAlarma.TextChanged
        TextChangedEnTxtAlarma(txtAlarma)
    End Sub

    Private Sub txtAlarma_Click(sender As Object, e As EventArgs) Handles txtAlarma.Click
        ClicEnTxtAlarma(txtAlarma)
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        TextChangedEnTxtCliente(txtCliente, txtNombreDelCliente, ClienteCargado)
    End Sub

    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged
        TextChangedEnTxtVendedor(txtVendedor, txtNombreDelVendedor, txtPorcentajeDeComision)
    End Sub

    ''' <summary>El cliente tecleado se carga y, en una cotización que ya tiene número, se le cambia.</summary>
    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        ' Only Enter loads the customer. Other keys type normally.
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        EnterEnCliente(pBaseDeDatos, pServidor, pManejaSistemaDePuntos, txtCliente, RFCCliente, txtAlarma, txtNombreDelCliente, txtListaDePrecios,
                       txtPuntosAcumulados, txtPuntosXVenta, txtPuntosXVenta1, LimiteDeCredito, Disponible, ClienteCargado, cboSubCliente,
                       ArrSubCliente, ttCotizacion, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, ClaveRegimenFiscal, RegimenFiscal)
        ' The customer is written to the quote only when EnterEnCliente loaded it and the quote
        ' already has a number above 0. AndAlso keeps CLng from seeing non-numeric text.
        If ClienteCargado AndAlso IsNumeric(txtCotizacion.Text) AndAlso CLng(txtCotizacion.Text) > 0 Then ActualizarInformacionDelCliente()
        ' Focus moves to capture whether or not the customer loaded.
        txtCaptura.Focus()
    End Sub

    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        ' Entering the seller moves focus to the customer, following seller, then customer, then
        ' capture, the order that ControlesEnOperacion starts by focusing txtVendedor.
        EnterEnVendedor(pBaseDeDatos, pServidor, txtVendedor, txtNombreDelVendedor, txtPorcentajeDeComision, ttCotizacion)
        txtCliente.Focus()
    End Sub

    ''' <summary>Busca una cotización (clsBuscarCotizacion) y la carga como si se hubiera tecleado su número.</summary>
    Private Sub btnBuscarCotizacion_Click(sender As Object, e As EventArgs) Handles btnBuscarCotizacion.Click
        Dim frm As New frmBuscarCotizacion
        With frm.UcBuscarCotizacion1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .NombreDeUsuario = pNombreDeUsuario
            ' InicializarControl is called only after the server, database and user are set on the
            ' search control.
            .InicializarControl()
        End With
        frm.ShowDialog(Me)
        ' Only a numeric NumeroDeRegistro is loaded. Closing the search without a numeric result
        ' leaves the screen unchanged.
        If IsNumeric(frm.UcBuscarCotizacion1.NumeroDeRegistro) Then
            txtCotizacion.Text = frm.UcBuscarCotizacion1.NumeroDeRegistro
            CargaCotizacionACotizacion()
        End If
        ' The form is disposed only after its result has been read.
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
        ' Product search opens only when no line is in progress and capture is enabled.
        If txtProcesoDeCaptura.Text = 0 And txtCaptura.Enabled Then BuscarProducto()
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

    ''' <summary>Vuelve a imprimir la última cotización registrada.</summary>
    Private Sub btnF7_Click(sender As Object, e As EventArgs) Handles btnF7.Click
        ' uv_Operacion and uv_Almacen are set in btnRegistrar_Click. While uv_Operacion is 0 or
        ' less, F7 does nothing.
        If uv_Operacion > 0 Then GenerarCotizacion(Application.StartupPath, uv_Almacen, 0, uv_Operacion)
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
        ' Button names are matched against the key name, so F1 finds btnF1. F3 has no button, and
        ' a key with a modifier such as Shift+F1 gives "F1, Shift", so neither matches and the key
        ' falls through to the base handling.
        Dim Boton As Button = {btnF1, btnF2, btnF4, btnF5, btnF6, btnF7, btnF8}.FirstOrDefault(Function(b) b.Name = "btn" & keyData.ToString)
        ' A disabled button lets the key pass through as if it had no button.
        If Boton Is Nothing OrElse Not Boton.Enabled Then Return MyBase.ProcessCmdKey(msg, keyData)
        Boton.PerformClick()
        ' Returning True consumes the key, so the focused control never receives it.
        Return True
    End Function

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Printing needs a quote number above 0, which a new quote gets only with its first
        ' registered product.
        If IsNumeric(txtCotizacion.Text) AndAlso CLng(txtCotizacion.Text) > 0 Then GenerarCotizacion(Application.StartupPath, pAlmacen, 0, CLng(txtCotizacion.Text))
    End Sub

    ''' <summary>
    ''' Registrar cierra la cotización: sus renglones ya se grabaron al capturarlos; se le graban el cliente y las
    ''' observaciones, y el cotizador queda listo para otra.
    ''' </summary>
    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click
        ' Registering is refused mid-line or without a quote number. OrElse stops before CLng when
        ' the text is not numeric.
        If txtProcesoDeCaptura.Text <> 0 OrElse Not IsNumeric(txtCotizacion.Text) OrElse CLng(txtCotizacion.Text) = 0 Then Exit Sub
        ActualizarInformacionDelCliente()
        ' The returned reader is closed right away. Only the rewrite of the observations is
        ' needed.
        oMantCotizaciones.RegrabarObservacionesCotizacion(pBaseDeDatos, pServidor, pAlmacen, CLng(txtCotizacion.Text), txtObservaciones.Text).Close()
        uv_Almacen = pAlmacen
        ' The warehouse and number are kept before the reset zeroes txtCotizacion, so F7 can
        ' reprint this quote.
        uv_Operacion = CLng(txtCotizacion.Text)
        MsgBox("Se registro la cotizacion numero " & txtCotizacion.Text & ".", MsgBoxStyle.Information, "COTIZACION REGISTRADA")
        ControlesEnInicioDeOperacion()
        BotonesInicioDeOperacion()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter on the dialog keeps the
        ' quote on screen.
        If MsgBox("Se dejara la cotizacion en captura. Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR COTIZACION") = MsgBoxResult.No Then Exit Sub
        ' Cancelling only resets the screen. No deletion is called here, matching the message that
        ' the quote stays in capture.
        ControlesEnInicioDeOperacion()
        BotonesInicioDeOperacion()
    End Sub
End Class
