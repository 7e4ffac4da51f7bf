Imports System.Data.SqlClient

Imports clsImprimirMovimientos.Funciones
Imports clsManipularArchivosYProcesos
Imports clsModulos.clsCDP
Imports clsModulos.clsDN
Imports clsProcGenerales
Imports clsBaseDeDatos
Imports clsGlobalesCTD

Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

    Private Sub dgvFormaDePagoME_CellClick(
        sender As Object,
        e As System.Windows.Forms.DataGridViewCellEventArgs
        ) Handles dgvFormaDePagoME.CellClick
        ' Clicks on the column header or row header arrive with index -1 and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgvFormaDePagoME.Columns(e.ColumnIndex).Name = "dgvBorrarTDM" Then
                Dim i As Integer

                ' The row is painted red on yellow so it stands out while the confirmation is
                ' shown. Cancelling restores the colours.
                For i = 0 To dgvFormaDePagoME.Rows(e.RowIndex).Cells.Count - 1
                    dgvFormaDePagoME.Item(i, e.RowIndex).Style.BackColor = Color.Red
                    dgvFormaDePagoME.Item(i, e.RowIndex).Style.ForeColor = Color.Yellow
                Next

                ' The gdm_NombreDeMoneda column holds the currency shown in the confirmation.
                If MsgBox("El pago con la moneda: [" & dgvFormaDePagoME.Item(gdm_NombreDeMoneda, e.RowIndex).Value.Trim & "] será eliminado. Desea continuar?",
                          MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel,
                          "BORRAR PAGO EN MONEDA EXTRANJERA DEL REGISTRO") = vbCancel Then

                    For i = 0 To dgvFormaDePagoME.Rows(e.RowIndex).Cells.Count - 1
                        dgvFormaDePagoME.Item(i, e.RowIndex).Style.BackColor = Color.Empty
                        dgvFormaDePagoME.Item(i, e.RowIndex).Style.ForeColor = Color.Black
                    Next
                    Exit Sub
                Else
                    dgvFormaDePagoME.Rows.RemoveAt(e.RowIndex)
                    ' The total is recalculated after removal so txtSumaME matches the remaining
                    ' rows.
                    SumarizarValoresDelGridDeMonedaExtranjera()
                End If

            End If
        End If
    End Sub

    Private Sub cboInstitucion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInstEmisora.SelectedIndexChanged
        Dim Rs As SqlClient.SqlDataReader = Nothing

        If cboInstEmisora.SelectedIndex >= 0 Then
            Rs = oMantClientes.ConsultaCuentasFinancierasXBanco(pBaseDeDatos, pServidor, pCliente, ArrBancos(cboInstEmisora.SelectedIndex))

            cboCuentaEmisora.Items.Clear()

            If Rs.HasRows Then
                oProcGenerales.LlenarComboArrayA(cboCuentaEmisora, ArrCtaCli, Rs, "Banco", "Cuenta")
            End If

            ' A reader is opened only when a bank is selected, and it is closed on that same path.
            Rs.Close()
        End If
    End Sub


    Private Sub cboInstReceptora_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInstReceptora.SelectedIndexChanged
        Dim Rs As SqlClient.SqlDataReader = Nothing

        If cboInstReceptora.SelectedIndex >= 0 Then
            Rs = oMantAlmacenes.ConsultaCuentasFinancierasXBanco(pBaseDeDatos, pServidor, pAlmacen, ArrBancos(cboInstReceptora.SelectedIndex))

            cboCuentaReceptora.Items.Clear()

            If Rs.HasRows Then
                oProcGenerales.LlenarComboArrayA(cboCuentaReceptora, ArrCtaEmp, Rs, "Banco", "Cuenta")
            End If

            Rs.Close()
        End If
    End Sub


    Private Sub cboTiposDeMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTiposDeMoneda.SelectedIndexChanged
        txtTipoDeMoneda.Text = ""

        If cboTiposDeMoneda.SelectedIndex >= 0 Then
            txtTipoDeMoneda.Text = ArrTDM(cboTiposDeMoneda.SelectedIndex)
        End If
    End Sub


    Private Sub cboTiposDeMonedaD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTiposDeMonedaD.SelectedIndexChanged
        txtTipoDeMonedaD.Text = ""

        If cboTiposDeMonedaD.SelectedIndex >= 0 Then
            txtTipoDeMonedaD.Text = ArrTDM(cboTiposDeMonedaD.SelectedIndex)
            txtValorDeCompraD.Text = ArrTDMVC(cboTiposDeMonedaD.SelectedIndex)

            ' The purchase value is hidden for "MXN". Any other non-empty code shows it. An empty
            ' code leaves the controls as they were.
            If ArrTDM(cboTiposDeMonedaD.SelectedIndex) = "MXN" Then
                lblValorDeCompra.Visible = False
                txtValorDeCompraD.Enabled = False
                txtValorDeCompraD.Visible = False

            ElseIf ArrTDM(cboTiposDeMonedaD.SelectedIndex) > "" Then
                lblValorDeCompra.Visible = True
                txtValorDeCompraD.Enabled = True
                txtValorDeCompraD.Visible = True

            End If
        End If
    End Sub


    Private Sub cboPeriodosDeTiempo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPeriodosDeTiempo.SelectedIndexChanged
        Dim HayPagoInicial As Boolean
        Dim TotalDePagos As Decimal

        If cboPeriodosDeTiempo.SelectedIndex >= 0 Then
            txtPeriodoDeTiempo.Text = ArrPDT(cboPeriodosDeTiempo.SelectedIndex)

            nudNumeroDePagos.Enabled = True

            ' An initial payment counts only when the text is numeric and greater than zero.
            HayPagoInicial = IIf(IsNumeric(txtPagoInicial.Text), IIf(CDbl(txtPagoInicial.Text) > 0, True, False), False)
            TotalDePagos = 0.0

            dgvPagos.Visible = True

            ' Assigning the formatted date string drops the time of day, and the start date is
            ' reset to today each time the period changes.
            dtpAPartirDe.Value = Format(Now, "yyyy-MM-dd")

            ' Intervalo comes from ArrPDT, which is filled from the "Equivalencia en dias" column,
            ' so it is a count of days.
            TotalDePagos = CalcularCantidadDePagos(HayPagoInicial, nudNumeroDePagos.Value, txtSaldoACredito.Text,
                                                   dtpAPartirDe.Value, txtPeriodoDeTiempo.Text)
            ' A positive schedule total always enables registration. Otherwise the general check
            ' decides.
            If TotalDePagos > 0 Then
                btnRegistrar.Enabled = True
            Else
                If ValidarSiHabilitaBotonRegistrar() Then
                    btnRegistrar.Enabled = True
                Else
                    btnRegistrar.Enabled = False
                End If
            End If
            lblVentaACredito.Visible = True

        End If
    End Sub
    ''' <summary>
    '''   Determina las acciones que se deben realizar al cambiar el método de pago.
    ''' </summary>
    Private Sub cboMetodoDePago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMetodoDePago.SelectedIndexChanged
        'Si el método seleccionado es por Parcialidades hay que validar que esté especificado el número de cliente.
        If cboMetodoDePago.SelectedIndex = mdp_Parcialidades Then
            ' Installment payments need a customer number greater than zero. Otherwise the local
            ' credit tab stays disabled and a warning is shown.
            If pCliente > 0 Then
                HabilitarCreditoLocal(True)
            Else
                HabilitarCreditoLocal(False)
                MsgBox("Para pagos en parcialidades la venta requiere un número de cliente.",
                        MsgBoxStyle.Exclamation, "NÚMERO DE CLIENTE NO ESPECIFICADO")
            End If
        Else
            HabilitarCreditoLocal(False)
        End If
    End Sub

    Private Sub CalcularComisionPorVales()
        Dim ImporteComisionPorVales As Decimal = 0.0
        Dim ImporteConDescuento As Decimal = 0.0
        Dim PorcentajePorVales As Decimal = 0.0

        'Los datos de importe, porcentaje y comisión no pueden estar vacíos
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(txtImporteEnVales)
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(txtPorcentajePorVales)

        ' A non-numeric percentage counts as zero, so there is no commission and the accepted
        ' value equals the full voucher amount.
        If IsNumeric(txtPorcentajePorVales.Text) Then
            PorcentajePorVales = txtPorcentajePorVales.Text
        Else
            PorcentajePorVales = 0.0
        End If

        If PorcentajePorVales > 0 Then
            ' For example, 1,000.00 in vouchers at 3 percent gives a commission of 30.00 and an
            ' accepted value of 970.00.
            ImporteComisionPorVales = CDec(txtImporteEnVales.Text) * (CDec(txtPorcentajePorVales.Text) / 100)
        Else
            ImporteComisionPorVales = 0.0
        End If

        ImporteConDescuento = CDec(txtImporteEnVales.Text) - ImporteComisionPorVales
        txtComisionPorVales.Text = Format(ImporteComisionPorVales, "###,###,##0.00")
        txtValorAceptado.Text = Format(ImporteConDescuento, "###,###,##0.00")
    End Sub

    Private Function CalcularCantidadDePagos(HayPagoInicial As Boolean, NumDePagos As Integer, Saldo As Decimal, APartirDe As Date, Intervalo As Integer) As Decimal
        Dim Importe As Decimal = 0.0
        Dim MontoPago As Decimal = 0.0
        Dim Diferencia As Decimal = 0.0
        Dim TotalAcumulado As Integer = 0
        Dim ElDia As Date = APartirDe
        Dim i As Integer = 0
        Dim row2Ad As String()
        Dim IdxPago As Integer = 0

        ' With zero payments the grid is not cleared and the function returns 0.
        If NumDePagos > 0 Then
            ' The balance is split evenly in cents, as the instalments are stored, and the last
            ' payment takes off Diferencia so that they add up to it: 24.80 over 3 payments gives
            ' 8.27, 8.27 and 8.26.
            MontoPago = Math.Round(Saldo / NumDePagos, 2)
            Diferencia = (MontoPago * NumDePagos) - Saldo


            dgvPagos.Rows.Clear()

            For i = 1 To NumDePagos
                ' The date moves forward before it is used, so the first payment falls one
                ' interval after APartirDe, not on it. With a 15-day interval and 3 payments, they
                ' fall at days 15, 30 and 45.
                ElDia = DateAdd(DateInterval.Day, Intervalo, ElDia)
                If i = NumDePagos Then
                    MontoPago = MontoPago - Diferencia
                End If

                ' With an initial payment the rows are numbered from 2, so number 1 is left for
                ' the initial payment.
                If HayPagoInicial Then
                    IdxPago = i + 1
                Else
                    IdxPago = i
                End If

                row2Ad = New String() {IdxPago, Format(ElDia, "yyyy-MM-dd"), Format(MontoPago, "###,###,###,##0.0000")}

                dgvPagos.Rows.Add(row2Ad)

                Importe = Importe + MontoPago
            Next

            ' At least one row was added above, so scrolling to the last row never uses index -1.
            dgvPagos.FirstDisplayedScrollingRowIndex = dgvPagos.Rows.Count() - 1
        End If
        Return Importe
    End Function


    Private Sub CargarMonedaExtranjera()
        Dim Rs As SqlClient.SqlDataReader = Nothing

        txtValorDeCambio.Text = Format(0, "0.00")

        If cboTiposDeMoneda.SelectedIndex >= 0 Then
            Rs = oConsTDM.ConsultaDatosTiposDeMoneda(pBaseDeDatos, pServidor, ArrTDM(cboTiposDeMoneda.SelectedIndex))

            If Rs.HasRows Then
                Rs.Read()
                ' This uses the "Valor a la compra" column with four decimals. If no row is found,
                ' the value stays at 0.00.
                txtValorDeCambio.Text = Format(Rs("Valor a la compra"), "###,##0.0000")
            End If
            Rs.Close()
        End If
    End Sub


    Private Sub HabilitarControlesBancarizados1(Habilitar As Boolean)
        lblTipoCadenaPago.Enabled = Habilitar
        pbTipoCadenaPago.Enabled = Habilitar
        cboTipoCadenaPago.Enabled = Habilitar
        btnBorrarTipoCadenaPago.Enabled = Habilitar

        pbInstitucionFinanciera.Enabled = Habilitar
        btnInstitucion.Enabled = Habilitar
        cboInstEmisora.Enabled = Habilitar
        btnLimpiarInstEmisora.Enabled = Habilitar
        cboInstReceptora.Enabled = Habilitar
        btnLimpiarInstReceptora.Enabled = Habilitar

        pbNotasDeCredito.Enabled = Habilitar
        btnBuscarNDC.Enabled = Habilitar

        pbNumeroDeCuenta.Enabled = Habilitar
        cboCuentaEmisora.Enabled = Habilitar
        cboCuentaReceptora.Enabled = Habilitar

    End Sub

    Private Sub HabilitarControlesBancarizados2(Habilitar As Boolean)
        pbSPEI.Visible = Habilitar
        pbSPEI.Enabled = Habilitar
        btnSPEI.Visible = Habilitar
        btnSPEI.Enabled = Habilitar
        pbLeerCEP.Visible = Habilitar
        pbLeerCEP.Enabled = Habilitar
        btnLeerCEP.Visible = Habilitar
        btnLeerCEP.Enabled = Habilitar
    End Sub

    Private Sub HabilitarCreditoLocal(Habilitar As Boolean)

        If Habilitar Then
            Try
                TabFormasDePago.TabPages.Add(tabCreditoLocal)
                ' Item(tab_CreditoLocal) is expected to be tabCreditoLocal after the Add, so this depends on how
                ' many tabs come before it. Any exception is caught and ignored, which skips the
                ' rest of this branch, including enabling btnRegistrar.
                TabFormasDePago.TabPages.Item(tab_CreditoLocal).Enabled = Habilitar
                cboPeriodosDeTiempo.Enabled = Habilitar
                ' Selecting index 0 raises cboPeriodosDeTiempo_SelectedIndexChanged, which builds
                ' the schedule before nudNumeroDePagos is set to 1 below.
                cboPeriodosDeTiempo.SelectedIndex = 0
                nudNumeroDePagos.Value = 1
                'Al ser Parcialidades ya tiene número de Cliente
                btnRegistrar.Enabled = True
            Catch ex As Exception

            End Try
        Else
            Try
                ' The tab is disabled before Remove, because after removal Item(tab_CreditoLocal) would point at
                ' a different tab.
                TabFormasDePago.TabPages.Item(tab_CreditoLocal).Enabled = Habilitar
                TabFormasDePago.TabPages.Remove(tabCreditoLocal)
                cboPeriodosDeTiempo.Enabled = Habilitar
                ' Index -1 does not rebuild the schedule, since the handler only acts on indexes
                ' of 0 or above.
                cboPeriodosDeTiempo.SelectedIndex = -1
                nudNumeroDePagos.Enabled = Habilitar
                nudNumeroDePagos.Value = 0
                If ValidarSiHabilitaBotonRegistrar() Then
                    btnRegistrar.Enabled = True
                Else
                    btnRegistrar.Enabled = False
                End If
            Catch ex As Exception

            End Try
        End If

        ' This line is outside the Try blocks, so the combo state is set even when a branch threw.
        cboPeriodosDeTiempo.Enabled = Habilitar
    End Sub

    Private Sub HabilitarACuentaDeTerceros(Habilitar As Boolean)
        lblPeriodicidad.Visible = Habilitar
        cboPeriodicidad.Enabled = Habilitar
        cboPeriodicidad.Visible = Habilitar
        lblMeses.Visible = Habilitar
        cboMeses.Enabled = Habilitar
        cboMeses.Visible = Habilitar

        If Habilitar Then
            Try
                TabFormasDePago.TabPages.Add(tabACuentaDeTerceros)
                ' Item(tab_ACT) is expected to be tabACuentaDeTerceros after the Add. Any failure is
                ' caught and ignored.
                TabFormasDePago.TabPages.Item(tab_ACT).Enabled = Habilitar
            Catch ex As Exception

            End Try
        Else
            Try
                ' The tab is disabled before Remove, while Item(tab_ACT) still refers to it.
                TabFormasDePago.TabPages.Item(tab_ACT).Enabled = Habilitar
                TabFormasDePago.TabPages.Remove(tabACuentaDeTerceros)
            Catch ex As Exception

            End Try
        End If

        txtRFCACT.Enabled = Habilitar
        btnValidarRFCACT.Enabled = Habilitar
        txtNombreACT.Enabled = Habilitar
        btnBuscarRegimenACT.Enabled = Habilitar
    End Sub

    Public Sub InicializarElFormulario()
        ' Runs first, while the seven tabs of the designer are all there: it addresses the
        ' third-party tab as Item(tab_ACT), and HabilitarCreditoLocal later counts on the credit tab
        ' being Item(tab_CreditoLocal).
        VerificaHabilitarTabACuentaDeTerceros()
        ' The combos and their arrays must be filled before LimpiarCampos, which selects indexes
        ' and looks up "MXN" in ArrTDM.
        LlenarCombos()
        LimpiarCampos()
        MostrarCombosPorRFCGenerico()
        'cuando se carga el formulario, borrar el tab de puntos
        TabFormasDePago.TabPages.Remove(tabPuntos)
        ''cuando se carga el formulario, habilitar el tab de moneda nacional
        TabFormasDePago.SelectedTab = tabMonedaNacional

        'cuando se carga el formulario
        'Si se tiene saldo de NDC acreditable el foco debe ponerse en el grid
        'de NDC, de otra forma, debe ir a tx de importe moneda nactional
        If CDec(txtAcumuladoDeNDC.Text) > 0 Then
            dgvDocumentos.Focus()
        Else
            txtImporteMN.Select()
            txtImporteMN.Focus()
        End If
    End Sub

    Private Sub LlenarCombos()
        Dim Rs As SqlClient.SqlDataReader = Nothing
        Dim Ds As DataSet

        Rs = oMantFormasDePago.ConsultaFormasDePagoPorDescripcion(pBaseDeDatos, pServidor)

        oProcGenerales.LlenarComboFormaDePago(
                    cboFormaDePago, ArrFormaDePago, ArrBancarizado, ArrNumeroDeOperacion,
                    ArrREMCtaOrd, ArrCtaOrd, ArrPatCtaOrd, ArrREMCtaBen, ArrCtaBen, ArrPatCtaBen,
                    ArrTipoCadenaPago, ArrNomBcoEmiCtaOrdExt, ArrTerminacion,
                    Rs, "FormaDePago", "Descripcion"
                    )

        Rs.Close()

        'LLENA EL COMBO TIPO DE CADENA
        Rs = oConsTCP.ConsultaTCPPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboArrayA(cboTipoCadenaPago, ArrTCP, Rs, "TipoCadena", "Descripcion")
        Rs.Close()

        'LLENA EL COMBO DE INST FINANCIERAS EMISORA
        Rs = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboArrayA(cboInstEmisora, ArrBancos, Rs, "Banco", "Descripcion")
        Rs.Close()

        'LLENA EL COMBO DE INST FINANCIERAS RECEPTORA
        Rs = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        ' ArrBancos is refilled by the same query. Both bank combos index into it, so the query
        ' must return the same order for both.
        oProcGenerales.LlenarComboArrayA(cboInstReceptora, ArrBancos, Rs, "Banco", "Descripcion")
        Rs.Close()

        'LLENA EL COMBO DE TIPOS DE MONEDA PARA FORMAS DE MONEDA EXTRANJERA
        Rs = oConsTDM.ConsultaTiposDeMonedaPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboLlaveAlfabetica(cboTiposDeMoneda, ArrTDM, Rs, "Moneda", "Descripcion")
        Rs.Close()
        ArrTDM = Nothing

        'LLENA EL COMBO QUE DETERMINA LOS TIPOS DE MONEDA PARA PAGAR EN DOCUMENTOS
        Rs = oConsTDM.ConsultaTiposDeMonedaPorNombre(pBaseDeDatos, pServidor)
        ' ArrTDM is refilled here and also serves cboTiposDeMoneda and CargarMonedaExtranjera, so
        ' both currency combos depend on the same query order. ArrTDMVC holds the purchase value
        ' for each entry at the same index.
        oProcGenerales.LlenarComboTipoDeMonedaDocumentos(cboTiposDeMonedaD, ArrTDM, ArrTDMVC, Rs, "Moneda", "Descripcion")
        ' If "MXN" is not in the list, IndexOf returns -1 and no currency is selected.
        cboTiposDeMonedaD.SelectedIndex = Array.IndexOf(ArrTDM, "MXN")
        Rs.Close()

        'LLENA EL COMBO DE PERIODOS DE TIEMPO
        Rs = oConsPDT.ConsultaPeriodosDeTiempoPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarCombo(cboPeriodosDeTiempo, ArrPDT, Rs, "Equivalencia en dias", "Descripcion", ArrIdxPTD, "Periodo")
        Rs.Close()

        'LLENA EL COMBO DE MÉTODOS DE PAGO
        Rs = oMantMetodosDePago.ConsultaMetodosDePagoPorDescripcion(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboLlaveAlfabetica(cboMetodoDePago, ArrMetodoDePago, ArrMetodoDePagoP, Rs, "MetodoDePago", "Descripcion", "Predeterminado")
        Rs.Close()

        Ds = Nothing
        Ds = oConsSAT.DSConsultaExportacion(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboDS(cboExportacion, ArrExportacionC, Ds, "Exportacion", "Exportacion", "Descripcion")


        Ds = Nothing
        Ds = oConsSAT.DSConsultaPeriodicidad(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboDS(cboPeriodicidad, ArrPeriodicidadC, Ds, "Periodicidad", "Periodicidad", "Descripcion")

        Rs.Close()
    End Sub

    Private Sub LimpiarCampos()
        'LIMPIAMOS COMBOS
        cboExportacion.SelectedIndex = 0
        cboPeriodicidad.SelectedIndex = -1
        cboMeses.SelectedIndex = -1

        Bancarizado = False
        SPEI = False

        txtTotalEnPuntos.Text = "0.00" 'se utiliza en el proceso de Salvar_Pagos... AQUI SOLO LO INICIALIZAMOS
        txtTotalAPagar.Text = "0.00" 'Se utiliza en calcular Saldo

        cboMetodoDePago.SelectedIndex = BuscaRegistroPredeterminado()

        '****************************************
        'LIMPIAMOS LOS CONTROLES DE LA PESTAÑA DE PAGO EN MONEDA NACIONAL
        txtImporteMN.Text = "0.00"
        txtImporteEnVales.Text = "0.00"
        txtValorAceptado.Text = "0.00"
        txtComisionPorVales.Text = "0.00"

        '****************************************
        'LIMPIAMOS LOS CONTROLES DE LA PESTAÑA DE PAGO EN MONEDA EXTRANJERA
        cboTiposDeMoneda.SelectedIndex = -1
        txtTipoDeMoneda.Text = ""
        txtImporteME.Text = "0.00"
        txtValorDeCambio.Text = "0.00"
        txtTotalME.Text = "0.00"
        txtSumaME.Text = "0.00"
        dgvFormaDePagoME.Rows.Clear()

        'Agregar Pagar con Notas de crédito
        txtAcumuladoDeNDC.Text = "0.00"
        txtSumaDeNotasDeCredito.Text = 0
        txtSumaDocME.Text = 0

        '****************************************
        'LIMPIAMOS LOS CONTROLES DE LA PESTAÑA DE PAGO EN DOCUMENTOS
        cboFormaDePago.SelectedIndex = -1
        cboInstEmisora.SelectedIndex = -1
        cboCuentaEmisora.SelectedIndex = -1
        txtValorDeDocumento.Text = "0.00"
        cboInstReceptora.SelectedIndex = -1
        cboCuentaReceptora.SelectedIndex = -1
        cboTiposDeMonedaD.SelectedIndex = Array.IndexOf(ArrTDM, "MXN")
        txtTipoDeMonedaD.Text = "MXN"
        dgvDocumentos.Rows.Clear()

        '****************************************
        'LIMPIAMOS LOS CONTROLES DE LA PESTAÑA DE A CRÉDITO
        txtSaldoACredito.Text = "0.00"
        rtbObservaciones.Text = ""
        txtPagoInicial.Text = "0.00"
        cboPeriodosDeTiempo.Text = ""
        txtPeriodoDeTiempo.Text = ""
        dtpAPartirDe.Value = Format(Now, "yyyy-MM-dd")
        nudNumeroDePagos.Value = "0"
        dgvPagos.Rows.Clear()

        '****************************************
        'LIMPIAMOS LOS CONTROLES DE LA PESTAÑA DE PUNTOS
        txtPuntosAcumulados.Text = "0.00"
        txtPuntosRequeridos.Text = "0.00"
        txtSaldoEnPuntos.Text = "0.00"
        txtTotalDelPago.Text = "0.00"
        txtCambio.Text = "0.00"

        Cargando = False

    End Sub

    Private Sub MostrarCombosPorRFCGenerico()
        ' The periodicity and month combos are shown and preset only for the two generic tax IDs.
        If Replace(_taxId, "-", "") = "XAXX010101000" Or Replace(_taxId, "-", "") = "XEXX010101000" Then
            cboPeriodicidad.Visible = True
            cboPeriodicidad.Enabled = True
            cboPeriodicidad.SelectedIndex = 0
            cboMeses.Visible = True
            cboMeses.Enabled = True
            cboMeses.SelectedIndex = 0
        Else
            cboPeriodicidad.Visible = False
            cboPeriodicidad.Enabled = False
            cboPeriodicidad.SelectedIndex = -1
            cboMeses.Visible = False
            cboMeses.Enabled = False
            cboMeses.SelectedIndex = -1
        End If
    End Sub


    ''' <summary>
    ''' Utiliza el tipo de cambio del grid para poder hacer
    ''' la suma de los documentos pagados
    ''' </summary>
    Private Sub SumarizarValoresDelGridDeDocumentos()
        Dim i As Integer = 0
        Dim SumaTotalDePagosNDC As Decimal = 0.0
        Dim SumaTotalEnMN As Decimal = 0.0
        Dim ImporteDelRenglon As Decimal = 0.0

        Dim MonedaDeLaNota As String = "MXN"  'Moneda de la nota
        Dim TDM As String = "MXN"
        Dim TipoDeCambio As Decimal = 0.0

        If txtMoneda.Text.Trim.Length > 0 Then
            MonedaDeLaNota = txtMoneda.Text.Trim
        End If

        txtAcumuladoDeNDC.Text = 0

        For i = 0 To dgvDocumentos.Rows.Count - 1
            ' SumaTotalEnMN adds each row's value in pesos: a document in another currency counts at
            ' the row's exchange rate, and that value in pesos also goes to gd_ValorEnMN.
            TipoDeCambio = dgvDocumentos.Item(gd_TipoDeCambio, i).Value
            TDM = dgvDocumentos.Item(gd_Moneda, i).Value
            If MonedaDeLaNota = "MXN" Then
                'si la nota es en pesos
                If TDM = "MXN" Then
                    'El documento es en pesos
                    ImporteDelRenglon = dgvDocumentos.Item(gd_RValor, i).Value
                    SumaTotalEnMN += ImporteDelRenglon
                Else
                    'El documento es en otra moneda, se debe multiplicar por el tc del grid
                    ImporteDelRenglon = dgvDocumentos.Item(gd_RValor, i).Value * TipoDeCambio
                    dgvDocumentos.Item(gd_ValorEnMN, i).Value = ImporteDelRenglon
                    SumaTotalEnMN += ImporteDelRenglon
                End If
            Else
                'la nota esta en dolares
                If TDM = "MXN" Then
                    'El documento es en pesos, multiplicar por el tc del grid
                    ImporteDelRenglon = dgvDocumentos.Item(gd_RValor, i).Value
                    dgvDocumentos.Item(gd_ValorEnMN, i).Value = ImporteDelRenglon * TipoDeCambio
                    SumaTotalEnMN += ImporteDelRenglon
                Else
                    'El docuemnto es en dolares
                    ImporteDelRenglon = dgvDocumentos.Item(gd_RValor, i).Value
                    SumaTotalEnMN += ImporteDelRenglon
                End If
            End If
            If dgvDocumentos.Item(gd_ReqValLoc, i).Value > 0 Then
                ' Only rows with gd_ReqValLoc above zero count toward txtAcumuladoDeNDC. With + on
                ' a text and a number, Visual Basic converts the text and adds the values instead
                ' of joining them.
                txtAcumuladoDeNDC.Text += ImporteDelRenglon
            End If
        Next

        txtSumaDocME.Text = SumaTotalEnMN + SumaTotalDePagosNDC
    End Sub


    ''' <summary>
    '''   Procedimiento que se encarga de sumar la columna Importe
    '''   Se usa al terminar de capturar una forma de pago en monea extranjera
    ''' </summary>
    Private Sub SumarizarValoresDelGridDeMonedaExtranjera()
        Dim SumaTotalDeLaFormaDePagoME As Decimal = 0.0
        Dim i As Integer = 0

        txtSumaME.Text = 0
        For i = 0 To dgvFormaDePagoME.Rows.Count - 1
            ' The rows' value in pesos, which SumaTodo adds to the payment. An empty grid leaves the total at 0.
            SumaTotalDeLaFormaDePagoME += dgvFormaDePagoME.Item(gdm_ValorMXN, i).Value
        Next

        txtSumaME.Text = SumaTotalDeLaFormaDePagoME
    End Sub

End Class
