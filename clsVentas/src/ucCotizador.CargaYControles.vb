' Loads, resets and switches the quotation-entry control between its states, and writes each
' captured product line into the grid, the running totals and the registration routine. A saved
' quotation is looked up by number and filled in through clsCargarCotizacion, then
' ControlesCotizacionRecuperada enables editing without clearing the loaded lines.
' ControlesEnInicioDeOperacion returns everything to a blank start state, optionally preloading
' the generic client, and ControlesEnOperacion opens a fresh capture. Printing runs an external
' program found through a database record, passing a pipe-delimited argument string. The dgvCaja
' grid, the c* capture fields and the credit fields are shared across these routines.
Imports clsBuscarXP.clsBuscarXP
Imports clsBuscar.clsBuscar
Imports clsBuscarP.clsBuscarP
Imports clsBuscarCotizacion.clsBuscarCotizacion

Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    'Mueve los datos de la cotizacion detalle al formulario
    Private Sub MoverDatosCotizacionDetalleAlFormulario(ByVal rsData As SqlClient.SqlDataReader)
        ' i is the grid row being written and grows by one per record read, so it matches the row
        ' just appended only when the grid starts with no rows.
        Dim i As Integer

        i = 0
        With rsData
            Do While .Read
                dgvCaja.Rows.Add()
                ' Only columns 0, 1, 3–5, 7, 12, 13 and 15–20 are filled, and the other columns of
                ' each row stay empty.
                dgvCaja(0, i).Value = .Item("Secuencia")
                dgvCaja(1, i).Value = .Item("Producto").ToString.Trim
                dgvCaja(3, i).Value = .Item("Descripcion").ToString.Trim
                ' Quantities always show three decimals, for example 1234.5 becomes "1,234.500".
                dgvCaja(4, i).Value = Format(.Item("Cantidad"), "###,###,###,##0.000")
                dgvCaja(5, i).Value = .Item("Unidad")
                ' The money format keeps at least two and up to six decimals, so 12.5 shows as
                ' "$12.50" and 0.123456 as "$0.123456".
                dgvCaja(7, i).Value = Format(.Item("Precio unitario"), "$###,###,###,##0.00####")
                ' Column 12 is recomputed here as unit price times quantity, with no discount
                ' applied, so 3 units at 12.5 show "$37.50".
                dgvCaja(12, i).Value = Format(.Item("Precio unitario") * .Item("Cantidad"), "$###,###,###,##0.00####")
                dgvCaja(13, i).Value = Format(.Item("Importe de descuento"), "$###,###,###,##0.00####")
                dgvCaja(15, i).Value = .Item("Numero de serie").ToString.Trim
                dgvCaja(16, i).Value = Format(.Item("Impuestos retenidos"), "$###,###,###,##0.00####")
                dgvCaja(17, i).Value = Format(.Item("Impuestos trasladados"), "$###,###,###,##0.00####")
                dgvCaja(18, i).Value = Format(.Item("Importe de aportacion excenta"), "$###,###,###,##0.00####")
                dgvCaja(19, i).Value = .Item("Valor significativo")
                dgvCaja(20, i).Value = .Item("Lista de precios")
                i += 1
            Loop
        End With
    End Sub

    Private Sub CargaCotizacionACotizacion()
        Dim Egreso As Boolean = False
        Dim DescuentoG As Decimal = 0
        Dim DescuentoD As Decimal = 0
        Dim AbonoATiempo As Boolean = False
        Dim rsCotizacion As DataSet

        ' Credit limit and available credit are zeroed before the load, so values left over from a
        ' previously shown client are not passed into the loader.
        LimiteDeCredito = 0
        Disponible = 0

        'Busca la informacion de loa cotizacion
        Me.Cursor = Cursors.WaitCursor

        rsCotizacion = BuscarInformacionDeCotizacion(pBaseDeDatos, pServidor, pAlmacen, CLng(txtCotizacion.Text))
        ' The quotation counts as found only when the returned data set's "Cotizacion" table has
        ' at least one row.
        If rsCotizacion.Tables("Cotizacion").Rows.Count > 0 Then
            Dim CargarCotizacion As New clsCargarCotizacion
            ' The loader receives the text boxes, the grid, the sub-client combo and array, the
            ' tax-detail array and the tooltip, and fills them from rsCotizacion.
            CargarCotizacion.CargarCotizacionEnControl(pBaseDeDatos, pServidor,
                                                       txtCotizacion,
                                                       txtAlmacen,
                                                       txtFechaDeCotizacion,
                                                       txtVendedor,
                                                       txtCliente,
                                                       rsCotizacion,
                                                       txtDescuentoPorClienteO,
                                                       DescuentoG,
                                                       DescuentoD,
                                                       txtAportacionExcentaO,
                                                       txtTotalAPagarO,
                                                       txtNombreDelCliente,
                                                       txtPorcentajeDeComision,
                                                       txtNombreDelVendedor,
                                                       Egreso,
                                                       txtImpuestosO,
                                                       txtSubTotalO,
                                                       AbonoATiempo,
                                                       LimiteDeCredito,
                                                       Disponible,
                                                       txtAlarma,
                                                       txtListaDePrecios,
                                                       txtPuntosAcumulados,
                                                       txtPuntosXVentaO,
                                                       txtPuntosXVenta1,
                                                       cboSubCliente,
                                                       ArrSubCliente,
                                                       pVigenciaDeCotizacionesEnDias,
                                                       dgvCaja,
                                                       cDetImpTra,
                                                       ttCotizacion)

            ' Controls are switched only after the data is in place, because
            ' ControlesCotizacionRecuperada moves focus to the vendor field. The buttons then
            ' block starting a new quotation and allow printing, registering or cancelling the
            ' loaded one.
            ControlesCotizacionRecuperada()
            btnNuevaCotizacion.Enabled = False
            btnImprimir.Enabled = True
            btnRegistrar.Enabled = True
            btnCancelar.Enabled = True
        Else
            MsgBox("No se encontro la cotizacion solicitada",
                   vbExclamation + vbOKOnly,
                   "COTIZACION NO ENCONTRADA")
        End If
        ' The wait cursor is put back on both the found and the not-found paths.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The enablement is the same as in ControlesEnOperacion, except that dgvCaja is not cleared,
    ''' so the lines of the recovered quotation stay in the grid.
    ''' </summary>
    Private Sub ControlesCotizacionRecuperada()
        txtCotizacion.Enabled = False
        btnBuscarCotizacion.Enabled = False

        txtVendedor.Enabled = True
        btnBuscarVendedor.Enabled = True

        txtCliente.Enabled = True
        btnBuscarCliente.Enabled = True
        cboSubCliente.Enabled = True

        'Checboxes
        HabilitarCheckBox(True)
        ' GetSetting reads the stored preference under "AVI5"/"OPVIS" and falls back to 1
        ' (Checked) when the key is absent. The returned string is converted implicitly to a
        ' CheckState value.
        chkProcesarManual.CheckState = GetSetting("AVI5", "OPVIS", "manual", 1)
        chkMostrarDesgloseDePrecios.CheckState = GetSetting("AVI5", "OPVIS", "dsgprec", 1)

        'Los controles que se usan en el proceso de captura
        txtCaptura.Enabled = True
        txtCaptura.Visible = True
        txtCaptura.Enabled = True
        cboPrecio.Visible = False
        cboPrecio.Enabled = False

        dgvCaja.Enabled = True

        ' The points group box is shown only when the points system is in use.
        If pManejaSistemaDePuntos = False Then
            gbPuntos.Visible = False
        Else
            gbPuntos.Visible = True
        End If

        ' Focus goes to the vendor field, so editing starts with the seller.
        txtVendedor.Focus()
    End Sub

    ''' <summary>
    ''' Enables or disables both preference checkboxes together without changing their checked
    ''' state.
    ''' </summary>
    Private Sub HabilitarCheckBox(ByVal Habilitar As Boolean)
        chkProcesarManual.Enabled = Habilitar
        chkMostrarDesgloseDePrecios.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Enables or locks the quotation-number entry and its search button as a pair.
    ''' </summary>
    Private Sub HabilitaControlesDeCotizacion(ByVal Habilitar As Boolean)
        txtCotizacion.Enabled = Habilitar
        btnBuscarCotizacion.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Toggles the grid together with the print, register and cancel buttons, which all act on the
    ''' current quotation's lines.
    ''' </summary>
    Private Sub HabilitaBotonesYGrid(ByVal Habilitar As Boolean)
        dgvCaja.Enabled = Habilitar
        btnImprimir.Enabled = Habilitar
        btnRegistrar.Enabled = Habilitar
        btnCancelar.Enabled = Habilitar
    End Sub

    'Regresa el ucCotizador a sus condiciones iniciales
    Public Sub ControlesEnInicioDeOperacion()
        ' Assigning the number 0 leaves the text "0", which is the "no quotation yet" value.
        txtCotizacion.Text = 0
        txtCotizacion.Enabled = True
        btnBuscarCotizacion.Enabled = True
        txtFechaDeCotizacion.Text = ""

        txtVendedor.Text = 0
        txtVendedor.Enabled = True
        btnBuscarVendedor.Enabled = True
        txtPorcentajeDeComision.Text = 0
        txtNombreDelVendedor.Text = ""

        ' The configured generic client is preloaded, and only a value above zero triggers a
        ' client lookup.
        txtCliente.Text = pClienteGenerico
        If pClienteGenerico > 0 Then
            Dim Offline As String = ""
            Dim SerieFactura As String = ""
            ' The client id, the storage variables and the form fields are passed into the lookup.
            ' Its Boolean result decides whether the client is shown or cleared.
            If BuscarInformacionDelCliente(pBaseDeDatos, pServidor, CInt(txtCliente.Text),
                                           RFCCliente,
                                           pManejaSistemaDePuntos,
                                           LimiteDeCredito,
                                           Disponible,
                                           txtAlarma.Text,
                                           PersonaFoM,
                                           usoCFDIxCliente,
                                           FacturarModoPrueba,
                                           Addenda,
                                           ClaveRegimenFiscal,
                                           RegimenFiscal,
                                           txtNombreDelCliente.Text,
                                           txtListaDePrecios.Text,
                                           Offline,
                                           SerieFactura,
                                           txtPuntosAcumulados.Text,
                                           txtPuntosXVenta.Text,
                                           txtPuntosXVenta1.Text) = True Then
                ' On success the billing series becomes the client-name tooltip for 8000 ms, and
                ' the sub-client list for the combo and ArrSubCliente is loaded.
                AsignaToolTipAControl(txtNombreDelCliente, SerieFactura, ttCotizacion, 8000)
                BuscarInformacionSubCliente(pBaseDeDatos, pServidor, cboSubCliente, ArrSubCliente)
            Else
                ' On failure the tooltip is blanked for 5000 ms and the client id and name are
                ' cleared.
                AsignaToolTipAControl(txtNombreDelCliente, "", ttCotizacion, 5000)
                LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
            End If
        Else
            txtNombreDelCliente.Text = ""
            txtPorcentajeDeComision.Text = 0
        End If
        btnBuscarCliente.Enabled = True
        ' These resets run after the lookup, so commission, the sub-client text and the price-list
        ' field end as 0 or empty whatever the lookup returned. The sub-client combo also stays
        ' disabled until an operation starts.
        txtPorcentajeDeComision.Text = 0
        cboSubCliente.Enabled = False
        cboSubCliente.Text = ""
        txtListaDePrecios.Text = ""

        'ChecKboxes
        HabilitarCheckBox(False)
        chkProcesarManual.CheckState = GetSetting("AVI5", "OPVIS", "manual", 1)
        chkMostrarDesgloseDePrecios.CheckState = GetSetting("AVI5", "OPVIS", "dsgprec", 1)

        'Los controles que se usan en el proceso de captura
        dgvCaja.Rows.Clear()
        txtCaptura.Enabled = False
        txtCaptura.Visible = True
        cboPrecio.Visible = False
        cboPrecio.Enabled = False
        cboPrecio.Text = ""
        txtOperacion.Text = ""
        txtObservaciones.Text = ""
        ' The points and total fields are reset to text zeros so the totals routines start from a
        ' known base.
        txtPuntosAcumulados.Text = 0
        txtPuntosXVenta.Text = 0
        txtTotalEnPuntos.Text = "0.00"
        If pManejaSistemaDePuntos = False Then
            gbPuntos.Visible = False
        Else
            gbPuntos.Visible = True
        End If
        txtDescuento.Text = "0.00"
        txtTotal.Text = "0.00"

        txtSubTotalO.Text = "0.00"
        txtDescuentoPorClienteO.Text = "0.00"
        txtImpuestosO.Text = "0.00"
        txtAportacionExcentaO.Text = "0.00"
        txtTotalAPagarO.Text = "0.00"

        ' Clears the RegistraDirecto flag so the next operation does not inherit it.
        RegistraDirecto = False
    End Sub

    ''' <summary>
    ''' Opens capture for a new quotation. It clears any grid rows and locks the quotation-number
    ''' entry, so an existing quotation cannot be looked up mid-capture.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtCotizacion.Enabled = False
        btnBuscarCotizacion.Enabled = False

        txtVendedor.Enabled = True
        btnBuscarVendedor.Enabled = True

        txtCliente.Enabled = True
        btnBuscarCliente.Enabled = True
        cboSubCliente.Enabled = True

        'Checboxes
        HabilitarCheckBox(True)
        chkProcesarManual.CheckState = GetSetting("AVI5", "OPVIS", "manual", 1)
        chkMostrarDesgloseDePrecios.CheckState = GetSetting("AVI5", "OPVIS", "dsgprec", 1)

        'Los controles que se usan en el proceso de captura
        dgvCaja.Rows.Clear()
        txtCaptura.Enabled = True
        txtCaptura.Visible = True
        txtCaptura.Enabled = True
        cboPrecio.Visible = False
        cboPrecio.Enabled = False

        If pManejaSistemaDePuntos = False Then
            gbPuntos.Visible = False
        Else
            gbPuntos.Visible = True
        End If

        txtVendedor.Focus()
    End Sub

    ''' <summary>
    ''' Looks up the "ExeDeCotizaciones" record and, if the named executable is present, runs it
    ''' with the connection and quotation data. Each missing piece shows its own message instead.
    ''' </summary>
    Private Sub GenerarCotizacion(ByVal Ruta As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long)
        Dim rsData As SqlClient.SqlDataReader = Nothing
        Dim NombreDelExe As String = ""
        Dim Instruccion As String = ""
        Dim Archivo As String = ""

        'Armamos las variables para la impresion
        rsData = oMantExecutables.DatosExecutables(pBaseDeDatos, pServidor, "ExeDeCotizaciones")

        If rsData.HasRows Then
            ' Only the first record returned is used.
            rsData.Read
            If Len(rsData.Item("Nombre del exe").ToString.Trim) > 0 Then
                ' An empty "Ruta" column puts "ImprimirCotizaciones" under the path passed in, for
                ' example "C:\Sis" becomes "C:\Sis\ImprimirCotizaciones". A non-empty column
                ' replaces the path outright.
                If Len(rsData.Item("Ruta").ToString.Trim) = 0 Then
                    Ruta = System.IO.Path.Combine(Ruta, "ImprimirCotizaciones")
                ElseIf Len(rsData.Item("Ruta").ToString.Trim) > 0 Then
                    Ruta = rsData.Item("Ruta").ToString.Trim
                ElseIf Len(Trim(rsData.Item("Ruta alterna 1"))) > 0 Then
                    Ruta = rsData.Item("Ruta alterna 1").ToString.Trim
                End If

                ' Dir returns the file name when the file exists relative to the current directory
                ' and an empty string otherwise. Matching the name is therefore the existence
                ' check.
                Archivo = Dir(rsData.Item("Nombre del exe").ToString.Trim)
                If Archivo.Trim = rsData.Item("Nombre del exe").ToString.Trim Then
                    NombreDelExe = rsData.Item("Nombre del exe").ToString.Trim
                    ' Spaces in the path become '#', so the path travels as one token in the
                    ' command string.
                    Ruta = Replace(Ruta, " ", "#")
                    ' The string has the form path|server|database|0|warehouse|quotation|. A
                    ' non-empty prefix is appended after one more '|', for example
                    ' "C:\Mi#Ruta|SRV|BD|0|3|125||P", and with no prefix the string ends in a
                    ' single '|'.
                    Instruccion = Ruta & "|"
                    Instruccion = Instruccion & pServidor & "|"
                    Instruccion = Instruccion & pBaseDeDatos & "|"
                    Instruccion = Instruccion & 0 & "|"
                    Instruccion = Instruccion & txtAlmacen.Text & "|"

                    Instruccion = Instruccion & txtCotizacion.Text & "|"
                    Instruccion = Instruccion & IIf(pPrefijo.Trim > "", "|" & pPrefijo.Trim, "")
                    EjecutarShell(NombreDelExe, Instruccion)
                Else
                    MsgBox("No existe un modulo de cotizaciones. Consulte a su administrador de sistemas.")
                End If
            Else
                MsgBox("No existe un modulo de impresion de cotizaciones. Consulte a su administrador de sistemas.")
            End If
        Else
            MsgBox("No existe un modulo de impresion de cotizaciones. Consulte a su administrador de sistemas.")
        End If
        ' The reader is closed after every branch, including the ones that only showed a message.
        rsData.Close()
    End Sub

    Private Sub ImprimirNota()

    End Sub

    Private Sub ImpresionDeNotas(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Reimpresion As Boolean)

    End Sub

#Region "Controles y metodos del ucCotizador"

    ''' <summary>
    ''' Repeats the last product only while txtProcesoDeCaptura is 0. It copies UltimoProducto into
    ''' the capture box and runs the normal product-capture path on it.
    ''' </summary>
    Private Sub ClicEnBtnF1()
        If txtProcesoDeCaptura.Text = 0 Then
            If IsNothing(UltimoProducto) Then
                MsgBox("No hay un producto registrado que procesar", vbOKOnly + vbExclamation, "NO HAY PRODUCTO PROCESADO")
            Else
                txtCaptura.Text = UltimoProducto.ToString.Trim
                ProcesaLaCapturaDelProducto(txtCaptura.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Process.Start hands the help address to the shell, which opens it with the system's default
    ''' handler.
    ''' </summary>
    Private Sub imgBELTAVEL_Click(sender As System.Object, e As System.EventArgs) Handles imgBELTAVEL.Click
        Dim Proceso As New System.Diagnostics.Process
        With Proceso
            .StartInfo.FileName = "http://www.ayuda.example/Ayuda/Caja/Cotizacion.php"
            .Start()
        End With
    End Sub

#End Region

#Region "Procesos de cargas iniciales"

    Public Sub LecturasYAsignacionesIniciales()

    End Sub

    Public Sub CargarPelicula()

    End Sub

    ''' <summary>
    ''' Each helper gets a value, the current row cNumeroDeRenglon and the matching c* target, so
    ''' every part of the price is stored in the same row. The tax-detail arrays go into cDetImpRet
    ''' and cDetImpTra instead of the grid.
    ''' </summary>
    Private Sub MuevePreciosYTotales(ByVal PrecioPorUnidad As Decimal, ByVal ImpRetPU As Decimal, ByVal ImpTraPU As Decimal, ByVal PrecioPorUnidadSI As Decimal, ByVal TotalGlobalSI As Decimal, ByVal TotalGlobal As Decimal, ByVal Descuento As Decimal, ByVal ImporteDescontado As Decimal, ByVal ImpRetG As Decimal, ByVal ImpTraG As Decimal, ByVal DetImpRet(,) As Object, ByVal DetImpTra(,) As Object, ByVal AportacionExcenta As Decimal, ByVal ValorSignificativo As Integer, ByVal ListaDePrecios As Integer, ByVal ValorEnPuntos As Decimal)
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
        MueveDetalleImpuestosRetenidosAlArray(DetImpRet, cNumeroDeRenglon, cDetImpRet)
        MueveDetalleImpuestosTrasladadosAlArray(DetImpTra, cNumeroDeRenglon, cDetImpTra)
        MueveAportacionAlGrid(AportacionExcenta, cNumeroDeRenglon, dgvCaja, cAportacionExcenta)
        MueveValorEnPuntosSeleccionadoAlGrid(ValorEnPuntos, cNumeroDeRenglon, dgvCaja, cValorEnPuntos)
        MueveValorSiginificativoAlGrid(ValorSignificativo, cNumeroDeRenglon, dgvCaja, cValorSignificativo)
        MueveListaSeleccionadaAlGrid(ListaDePrecios, cNumeroDeRenglon, dgvCaja, cListaDePrecios)
        ' Only lines with ValorSignificativo = 1 are added to the subtotal, discount, tax,
        ' exempt-contribution, total and points boxes. Other lines are stored in the row but left
        ' out of the totals.
        If ValorSignificativo = 1 Then
            AcumulaImportesEnTotales(TotalGlobalSI, ImporteDescontado, ImpRetG, ImpTraG, AportacionExcenta, TotalGlobal, ValorEnPuntos, txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO)
        Else
        End If

        ' An empty row-to-delete reference and index 0 go into RegistrarProducto along with the
        ' quotation, client, vendor and every c* field of the line.
        Dim cEliminarEsteRenglon As System.Windows.Forms.TextBox = Nothing
        Dim cIndexDeEstaLineaAEliminar As Integer = 0

        RegistrarProducto(Programa,
                          pBaseDeDatos, pServidor, pAlmacen, cIndexDeEstaLineaAEliminar, pNombreDeUsuario, cNumeroDeRegistro, txtCotizacion, cEliminarEsteRenglon, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision,
                          cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cAportacionExcenta, cListaDePrecios, cValorSignificativo, cNumeroDeSerie, cValorEnPuntos,
                          DetImpRet, DetImpTra)

        ' The capture state is set back to product capture, the price combo is hidden, and the
        ' empty capture box is reopened for the next code.
        txtProcesoDeCaptura.Text = PorCaptura.Producto
        cboPrecio.Items.Clear()
        cboPrecio.Enabled = False
        cboPrecio.Visible = False
        txtCaptura.Text = ""
        txtCaptura.Enabled = True
        txtCaptura.Visible = True
        ' The c* capture fields are cleared only after RegistrarProducto has read them. Clearing
        ' them earlier would register an empty line, and skipping the clear would carry this
        ' line's values into the next product.
        LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
        txtCaptura.Focus()
    End Sub


#End Region

End Class
