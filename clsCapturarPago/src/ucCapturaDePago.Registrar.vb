' Drives the payment-capture control: entry of bank documents and foreign-currency amounts into
' grids, focus and text-change handlers that recompute totals and enable or disable controls, and
' the final registration. Most change handlers do nothing while Cargando is set, and totals are
' recomputed through SumaTodo, CalcularComisionPorVales and the grid summarizers. GenerarNDC, set
' whenever the document total changes, steers which end code btnRegistrar_Click picks, while
' IntroduciendoNDC, set by the issuing-bank lookup, is stored on each document row added.
' Registration validates the amounts, picks an end code, and unless it is ERROR copies all entered
' values and grids into the p-prefixed fields before raising SalirDePagos. If the control is
' disposed before Registrar was pressed, the end code becomes CANCELADO with a zero total.
Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

#Region "FUNCION PARA REGISTRAR EL PAGO"
    Private Sub btnRegistrar_Click(sender As System.Object, e As System.EventArgs) Handles btnRegistrar.Click
        Dim drClientes As SqlClient.SqlDataReader = Nothing
        Dim drNotaDeCred As SqlClient.SqlDataReader = Nothing
        Dim Renglon As Integer = 0
        Dim ColumnaFolio As Integer = 0
        Dim ColumnaSerie As Integer = 0
        Dim ColumnaTipoDeCambio As Integer = 0
        Dim nnSaldoACredito As Decimal = 0D
        ' Only documents of type P ask for confirmation first; declining leaves every field
        ' untouched.
        If pTipoDeDocumento = "P" Then
            If MsgBox("Los valores introducidos son correctos..? Continuar..?", vbInformation + vbYesNo + vbDefaultButton2, "VERIFICAR VALORES") = vbNo Then
                Exit Sub
            End If
        End If
        ' A non-numeric credit balance counts as zero, so it fails the PPD check below.
        If IsNumeric(txtSaldoACredito.Text) Then
            nnSaldoACredito = txtSaldoACredito.Text
        End If
        'PARA EL CASO DE CUENTAS POR COBRAR  EL CAMPO DEBE ESTAR CON SALDO
        If ArrMetodoDePago(cboMetodoDePago.SelectedIndex) = "PPD" Then
            If nnSaldoACredito = 0 Then
                MsgBox("Si selecciona PAGO DIFERIDO o EN PARCIALIDADES, el campo [Saldo a credito] de la pestaña [Credito local], no puede estar en cero. Ya que es un PAGO PARCIAL O DIFERIDO (PPD)", vbInformation, "METODO DE PAGO PPD")
                Exit Sub
            End If
        End If
        ' The Disposed handler reads this flag; once it is set, disposing the control no longer
        ' reports CANCELADO.
        ClickEnRegistrar = True
        If ArrMetodoDePago(cboMetodoDePago.SelectedIndex) = "PPD" Then
            If nudNumeroDePagos.Value = 0 Then
                MsgBox("Ha seleccionado PAGO DIFERIDO o EN PARCIALIDADES, pero no ha especificado al menos un abono. Verifique la seccion de CREDITO LOCAL", MsgBoxStyle.Exclamation, "CREDITO SIN PARCIALIDADES")
                Exit Sub
            End If
            If Len(Trim(cboPeriodosDeTiempo.Text)) = 0 Then
                MsgBox("Debe especificar el periodo en que se realizaran los pagos", MsgBoxStyle.Critical, "PERIODICIDAD DE PAGOS")
                cboPeriodosDeTiempo.Focus()
                Exit Sub
            End If
            ' A credit sale skips the shortfall checks entirely, since the unpaid amount is the
            ' credit balance.
            pCodigoDeFin = "CREDITO"
        Else
            ' When credit notes have been accumulated and GenerarNDC is set, the shortfall check
            ' is skipped and the end code, like the control's Tag, marks the case as GNDC.
            If CDec(txtAcumuladoDeNDC.Text) > 0 Then
                If GenerarNDC Then
                    Me.Tag = "GNDC"
                    pCodigoDeFin = "GNDC"
                Else
                    ' With credit notes accumulated but no note to be generated, a shortfall is an
                    ' error with no option to continue.
                    If CDec(txtTotalDelPago.Text) < CDec(txtTotalAPagar.Text) Then
                        MsgBox("El importe no cubre el monto a pagar", MsgBoxStyle.Critical, "IMPORTE INSUFICIENTE")
                        pCodigoDeFin = "ERROR"
                    Else
                        pCodigoDeFin = "NORMAL"
                    End If
                End If
            Else
                ' Without credit notes, a shortfall can still be accepted for type P documents,
                ' e.g. paying 800 of 1000 and answering Yes gives NORMAL; any other document type
                ' gets ERROR.
                If CDec(txtTotalDelPago.Text) < CDec(txtTotalAPagar.Text) Then
                    If pTipoDeDocumento = "P" Then
                        If MsgBox("El importe no cubre el monto a pagar. Desea continuar.?" + vbNewLine + "(El faltante se agregará al siguiente abono)", vbInformation + vbYesNo + vbDefaultButton2, "IMPORTE INSUFICIENTE") = vbYes Then
                            pCodigoDeFin = "NORMAL"
                        Else
                            pCodigoDeFin = "ERROR"
                        End If
                    Else
                        MsgBox("El importe no cubre el monto a pagar", MsgBoxStyle.Critical, "IMPORTE INSUFICIENTE")
                        pCodigoDeFin = "ERROR"
                    End If
                Else
                    pCodigoDeFin = "NORMAL"
                End If
            End If
        End If
        ' Nothing is copied and no event is raised on ERROR, so the user stays in the control to
        ' correct the amounts.
        If CodigoDeFin <> "ERROR" Then
            ' Date and time are stored as text, e.g. a quarter past two in the afternoon becomes
            ' "14:15:00".
            pFechaDePago = Format(dtpFechaDePago.Value, "yyyy-MM-dd")
            pHoraDePago = Format(dtpHoraDePago.Value, "HH:mm:ss")
            pExportacion = ArrExportacionC(cboExportacion.SelectedIndex)
            ' Periodicity, months and year are cleared on every registration and filled only when
            ' the hyphen-free tax id matches one of the two fixed values and pCaja is 0.
            pPeriodicidad = ""
            pMeses = ""
            pAño = ""
            If Replace(_taxId, "-", "") = "XAXX010101000" Or Replace(_taxId, "-", "") = "XEXX010101000" Then
                If pCaja = 0 Then
                    pPeriodicidad = ArrPeriodicidadC(cboPeriodicidad.SelectedIndex)
                    pMeses = ArrMesesC(cboMeses.SelectedIndex)
                    pAño = Year(dtpFechaDePago.Value)
                End If
            End If
            pMetodoDePago = ArrMetodoDePago(cboMetodoDePago.SelectedIndex)
            ' Each amount falls back to 0 when its text is not numeric; the text is converted on
            ' assignment to the field.
            pImporteMN = IIf(IsNumeric(txtImporteMN.Text), txtImporteMN.Text, 0)
            pImporteEnVales = IIf(IsNumeric(txtImporteEnVales.Text), txtImporteEnVales.Text, 0)
            pValorAceptado = IIf(IsNumeric(txtValorAceptado.Text), txtValorAceptado.Text, 0)
            pComisionPorVales = IIf(IsNumeric(txtComisionPorVales.Text), txtComisionPorVales.Text, 0)
            pTotalME = IIf(IsNumeric(txtSumaME.Text), txtSumaME.Text, 0)
            ' The array is indexed (column, row), five columns per grid row; e.g. two currency
            ' rows give a 5 by 2 array, and an empty grid gives a second dimension of length zero.
            ReDim pMonedaExtranjera(4, dgvFormaDePagoME.RowCount - 1)
            For ColumnaME As Integer = 0 To 4
                For RenglonME As Integer = 0 To dgvFormaDePagoME.RowCount - 1
                    pMonedaExtranjera(ColumnaME, RenglonME) = dgvFormaDePagoME(ColumnaME, RenglonME).Value
                Next
            Next
            pSumaDeNDC = IIf(IsNumeric(txtSumaDeNotasDeCredito.Text), txtSumaDeNotasDeCredito.Text, 0)
            pSumaDeDocumentos = IIf(IsNumeric(txtSumaDocME.Text), txtSumaDocME.Text, 0) 'CORRECCION 19 DE ENERO DE 2017
            ' The array holds gd_Columnas columns, but only columns 0 through gd_Borrar are copied
            ' below; any later slots stay Nothing.
            ReDim pDocumentos(gd_Columnas - 1, dgvDocumentos.RowCount - 1)
            For Renglon = 0 To dgvDocumentos.RowCount - 1
                For columna As Integer = 0 To gd_Borrar
                    pDocumentos(columna, Renglon) = dgvDocumentos(columna, Renglon).Value
                Next
            Next
            pPagoInicial = IIf(IsNumeric(txtPagoInicial.Text), txtPagoInicial.Text, 0)
            ' The count includes the initial payment when there is one, e.g. 3 installments plus
            ' an initial 500 gives 4.
            pNumeroDePagos = IIf(IsNumeric(nudNumeroDePagos.Value), nudNumeroDePagos.Value, 0)
            If PagoInicial > 0 Then
                pNumeroDePagos += 1
            End If
            pPeriodoDeTiempo = IIf(IsNumeric(txtPeriodoDeTiempo.Text), txtPeriodoDeTiempo.Text, 0)
            ' pAPartirDe holds a date string when there are payments and DBNull otherwise, so its
            ' consumer must handle both.
            If pNumeroDePagos > 0 Then
                pAPartirDe = Format(dtpAPartirDe.Value, "yyyy-MM-dd")
            Else
                pAPartirDe = DBNull.Value
            End If
            Dim intElemento As Integer = 0
            ' Sized for the grid rows alone; when an initial payment exists it is re-sized one
            ' larger with the initial payment in slot 0.
            ReDim pPagos(2, dgvPagos.RowCount - 1)
            If IsNumeric(txtPagoInicial.Text) Then
                If txtPagoInicial.Text > 0 Then
                    ReDim pPagos(2, dgvPagos.RowCount)
                    pPagos(gp_Pago, intElemento) = txtPagoUno.Text
                    pPagos(gp_Fecha, intElemento) = txtFechaPI.Text
                    pPagos(gp_Valor, intElemento) = txtPagoInicial.Text
                End If
            Else
                ' Forcing non-numeric text to 0 lets the numeric comparison inside the loop below
                ' work.
                txtPagoInicial.Text = 0
            End If
            For Renglon = 0 To dgvPagos.RowCount - 1
                ' Grid rows shift by one slot when an initial payment occupies slot 0, e.g. grid
                ' row 0 goes to element 1 of 0 through 3 for three rows.
                If txtPagoInicial.Text > 0 Then
                    intElemento = Renglon + 1
                Else
                    intElemento = Renglon
                End If
                For intColumna As Integer = 0 To 2
                    pPagos(intColumna, intElemento) = dgvPagos(intColumna, Renglon).Value
                Next
            Next
            pPuntosAcumulados = IIf(IsNumeric(txtPuntosAcumulados.Text), txtPuntosAcumulados.Text, 0)
            pPuntosRequeridos = IIf(IsNumeric(txtPuntosRequeridos.Text), txtPuntosRequeridos.Text, 0)
            pSaldoACredito = IIf(IsNumeric(txtSaldoACredito.Text), txtSaldoACredito.Text, 0)
            pSaldoEnPuntos = IIf(IsNumeric(txtSaldoEnPuntos.Text), txtSaldoEnPuntos.Text, 0)
            pObservaciones = rtbObservaciones.Text
            pTotalDelPago = IIf(IsNumeric(txtTotalDelPago.Text), txtTotalDelPago.Text, 0)
            pCambio = IIf(IsNumeric(txtCambio.Text), txtCambio.Text, 0)
            pTotalEnPuntos = IIf(IsNumeric(txtTotalEnPuntos.Text), txtTotalEnPuntos.Text, 0)
            ' Raised only after every field is filled, so the listener reads complete values.
            RaiseEvent SalirDePagos()
        End If
    End Sub
#End Region

#Region "EVENTOS GOTFOCUS DEL USER CONTROL O FORMULARIO"
    Private Sub GotFocusCombosDocumentos_GotFocus(sender As System.Object, e As System.EventArgs) Handles cboInstReceptora.GotFocus, cboInstEmisora.GotFocus
        ' The name is read late-bound from sender; the label of the focused institution combo is
        ' shown while it has focus.
        Select Case sender.name
            Case Is = "cboInstEmisora" : lblEmisor.Visible = True
            Case Is = "cboInstReceptora" : lblReceptor.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Paints the field yellow and selects its contents; SelectAll is called late-bound, and a
    ''' sender without that member raises an exception that is ignored.
    ''' </summary>
    Private Sub GotFocusEnCampos(sender As Object, e As System.EventArgs) Handles nudNumeroDePagos.GotFocus, txtNumeroDeDocumento.GotFocus, txtImporteMN.GotFocus, txtImporteEnVales.GotFocus, txtImporteME.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        Try
            sender.selectall()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub rtbObservaciones_GotFocus(sender As System.Object, e As System.EventArgs) Handles rtbObservaciones.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        rtbObservaciones.SelectAll()
    End Sub
#End Region

#Region "EVENTOS LOSTFOCUS DEL USER CONTROL O FORMULARIO"
    Private Sub LostFocusCombosDocumentos_LostFocus(sender As System.Object, e As System.EventArgs) Handles cboInstReceptora.LostFocus, cboInstEmisora.LostFocus
        Select Case sender.name
            Case Is = "cboInstEmisora" : lblEmisor.Visible = False
            Case Is = "cboInstReceptora" : lblReceptor.Visible = False
        End Select
    End Sub
    Private Sub LostFocusEnCampos(sender As Object, e As System.EventArgs) Handles nudNumeroDePagos.LostFocus, txtNumeroDeDocumento.LostFocus, txtImporteMN.LostFocus, txtImporteEnVales.LostFocus, txtImporteME.LostFocus
        ' Only the three amount text boxes are formatted as money; the other fields are only
        ' repainted white.
        If TypeOf sender Is TextBox Then
            Select Case sender.name
                Case Is = "txtImporteMN", "txtImporteEnVales", "txtImporteME"
                    oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)
            End Select
        End If
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
    Private Sub rtbObservaciones_LostFocus(sender As System.Object, e As System.EventArgs) Handles rtbObservaciones.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
#End Region

#Region "EVENTOS TEXTCHANGED O VALUECHANGED DEL USER CONTROL O FORMULARIO"
    ''' <summary>
    ''' Any change to the local-currency amount, the foreign-currency sum or the accepted value
    ''' recomputes the totals, except while loading.
    ''' </summary>
    Private Sub txtImporteMN_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSumaME.TextChanged, txtImporteMN.TextChanged, txtValorAceptado.TextChanged
        If Not Cargando Then
            oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
            SumaTodo()
        End If
    End Sub
    Private Sub txtImporteEnVales_TextChanged(sender As Object, e As System.EventArgs) Handles txtImporteEnVales.TextChanged
        If Not Cargando Then
            oProcGenerales.ValidaQueElTextoNoQuedeVacio(txtImporteEnVales)
            CalcularComisionPorVales()
        End If
    End Sub
    ''' <summary>
    ''' The percentage recomputes the commission and is written with SaveSetting under fixed keys on
    ''' each change.
    ''' </summary>
    Private Sub txtPorcentajePorVales_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPorcentajePorVales.TextChanged
        If Not Cargando Then
            oProcGenerales.ValidaQueElTextoNoQuedeVacio(txtPorcentajePorVales)
            CalcularComisionPorVales()
            SaveSetting("AVI5", "OLEDB", "PpPcVal", txtPorcentajePorVales.Text)
        End If
    End Sub
    ''' <summary>
    ''' Runs even while loading; a blank currency disables the amount field, and any non-blank text
    ''' enables it and moves focus there.
    ''' </summary>
    Private Sub cboTiposDeMoneda_TextChanged(sender As Object, e As System.EventArgs) Handles cboTiposDeMoneda.TextChanged
        CargarMonedaExtranjera()
        If cboTiposDeMoneda.Text.Trim > "" Then
            txtImporteME.Enabled = True
            txtImporteME.Select()
            txtImporteME.Focus()
        Else
            txtImporteME.Enabled = False
        End If
    End Sub
    Private Sub txtImporteME_TextChanged(sender As Object, e As System.EventArgs) Handles txtImporteME.TextChanged
        If Not Cargando Then
            Dim nImporteME As Decimal = 0D
            ' The rate defaults to 1 when its text is not numeric, e.g. 100 at 17.25 gives
            ' "1,725.00", and 100 with no rate gives "100.00".
            Dim nValorDeCambio As Decimal = 1D
            If IsNumeric(txtImporteME.Text) Then
                nImporteME = txtImporteME.Text
            End If
            If IsNumeric(txtValorDeCambio.Text) Then
                nValorDeCambio = txtValorDeCambio.Text
            End If
            If IsNumeric(txtImporteME.Text) Then
                txtTotalME.Text = Format(nImporteME * nValorDeCambio, "###,###,##0.00")
            Else
                txtTotalME.Text = ""
            End If
        End If
    End Sub
    Private Sub cboFormaDePago_TextChanged(sender As Object, e As System.EventArgs) Handles cboInstReceptora.TextChanged, cboFormaDePago.TextChanged, cboInstEmisora.TextChanged
        If Not Cargando Then
            Select Case sender.name
                Case Is = "cboFormaDePago"
                    btnLimpiarFormaDePago.Enabled = True
                ' The issuing-bank case queries the bank by the code at the same position in
                ' ArrBancos, reads one row and closes the reader before leaving.
                Case Is = "cboInstitucion", "cboInstEmisora"
                    Dim drDatosDeBanco As SqlClient.SqlDataReader = Nothing
                    If Len(cboInstEmisora.Text.Trim) > 0 Then
                        btnLimpiarInstEmisora.Enabled = True
                        cboCuentaEmisora.Enabled = True
                        drDatosDeBanco = oMantBancos.ConsultaDatosBanco(pBaseDeDatos, pServidor, ArrBancos(cboInstEmisora.SelectedIndex))
                        If drDatosDeBanco.HasRows Then
                            drDatosDeBanco.Read()
                            'VERIFICA SI EL BANCO REQUIERE CONSULTAR CUALES DE LAS NOTAS DE CREDITO SON LAS QUE SE APLICARAN
                            If drDatosDeBanco("Requiere validacion local") Then
                                IntroduciendoNDC = True
                                btnBuscarNDC.Enabled = True
                                cboCuentaEmisora.Enabled = False
                                txtValorDeDocumento.Enabled = False
                                btnBuscarNDC.Focus()
                            Else
                                IntroduciendoNDC = False
                                btnBuscarNDC.Enabled = False
                                cboCuentaEmisora.Enabled = True
                                txtValorDeDocumento.Enabled = True
                            End If
                        Else
                            cboCuentaEmisora.Enabled = False
                            txtValorDeDocumento.Enabled = True
                        End If
                        drDatosDeBanco.Close()
                    Else
                        cboCuentaEmisora.Enabled = False
                        txtValorDeDocumento.Enabled = True
                    End If
                Case Is = "cboInstReceptora"
                    txtValorDeDocumento.Enabled = True
                    If Len(cboInstReceptora.Text.Trim) > 0 Then
                        btnLimpiarInstReceptora.Enabled = True
                        cboCuentaReceptora.Enabled = True
                    Else
                        btnLimpiarInstReceptora.Enabled = False
                        cboCuentaReceptora.Enabled = True
                    End If
            End Select
        End If
    End Sub
    Private Sub txtSumaDeDocumentos_TextChanged(sender As Object, e As System.EventArgs) Handles txtSumaDocME.TextChanged
        If Not Cargando Then
            ' GenerarNDC is True only when the document sum does not exceed the accumulated credit
            ' notes yet exceeds the amount due, e.g. documents 1200, notes 1500, due 1000 gives
            ' True; documents 1600 gives False.
            If CDec(txtSumaDocME.Text) > CDec(txtAcumuladoDeNDC.Text) Then '14 de mayo de 2016
                GenerarNDC = False
            Else
                If CDec(txtSumaDocME.Text) > CDec(txtTotalAPagar.Text) Then
                    GenerarNDC = True
                Else
                    GenerarNDC = False
                End If
            End If
            SumaTodo()
        End If
    End Sub
    Private Sub txtTotalDelPago_TextChanged(sender As Object, e As System.EventArgs) Handles txtTotalDelPago.TextChanged
        If Not Cargando Then
            ' Registrar is enabled only while the payment total is above zero.
            If ValidarSiHabilitaBotonRegistrar() Then
                btnRegistrar.Enabled = True
            Else
                btnRegistrar.Enabled = False
            End If
        End If
    End Sub

    Private Function ValidarSiHabilitaBotonRegistrar() As Boolean
        Dim nBanderaRegistrar As Boolean = False
        Dim nTotalDelPago As Decimal = 0D
        If IsNumeric(txtTotalDelPago.Text) Then
            ' The IsNumeric test is on the raw text; the dollar sign is removed before conversion,
            ' and non-numeric text leaves the total at 0.
            nTotalDelPago = Replace(txtTotalDelPago.Text, "$", "")
        End If
        If nTotalDelPago > 0 Then
            nBanderaRegistrar = True
        Else
            nBanderaRegistrar = False
        End If
        Return nBanderaRegistrar
    End Function
    Private Sub txtCambio_TextChanged(sender As Object, e As System.EventArgs) Handles txtCambio.TextChanged
        If Not Cargando Then
            oProcGenerales.ValidaQueElTextoNoQuedeVacio(txtCambio)
            ' The change is red when negative, black at zero and blue when positive.
            If txtCambio.Text < 0 Then
                txtCambio.ForeColor = Color.Red
            ElseIf txtCambio.Text = 0 Then
                txtCambio.ForeColor = Color.Black
            ElseIf txtCambio.Text > 0 Then
                txtCambio.ForeColor = Color.Blue
            End If
        End If
    End Sub
    Private Sub txtSaldoACredito_TextChanged(sender As Object, e As System.EventArgs) Handles txtSaldoACredito.TextChanged
        If Not Cargando Then
            ' Con un periodo y abonos escogidos, los pagos se vuelven a calcular sobre el nuevo saldo, como al escoger el periodo.
            If cboPeriodosDeTiempo.SelectedIndex >= 0 AndAlso nudNumeroDePagos.Value > 0 Then cboPeriodosDeTiempo_SelectedIndexChanged(sender, e)
        End If
    End Sub
    Private Sub nudNumeroDePagos_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudNumeroDePagos.ValueChanged
        ' An initial payment counts only when its text is numeric and above zero.
        Dim HayPagoInicial As Boolean = If(IsNumeric(txtPagoInicial.Text), IIf(txtPagoInicial.Text > 0, True, False), False)
        ' Zero installments hides the schedule, clears the period and resets the start date to
        ' today without a time part.
        If nudNumeroDePagos.Value = 0 Then
            dgvPagos.Visible = False
            lblVentaACredito.Visible = False
            cboPeriodosDeTiempo.Text = ""
            dtpAPartirDe.Value = Format(Now, "yyyy-MM-dd")
        Else
            Dim nSaldoFaltante As Decimal = 0D
            dgvPagos.Visible = True
            dtpAPartirDe.Value = Format(Now, "yyyy-MM-dd")
            ' The schedule starts today; the returned remaining balance enables Registrar even if
            ' nothing is paid now, otherwise the payment total decides.
            nSaldoFaltante = CalcularCantidadDePagos(HayPagoInicial, nudNumeroDePagos.Value, txtSaldoACredito.Text, dtpAPartirDe.Value, txtPeriodoDeTiempo.Text)
            If nSaldoFaltante > 0 Then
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
#End Region

    Private Sub dgvDocumentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDocumentos.CellClick
        ' Negative indices, such as header clicks, are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgvDocumentos.Columns(e.ColumnIndex).Name = "dgvBorrar" Then
                ' The row is painted red and yellow before asking, so the user sees which row the
                ' prompt refers to; Cancel restores its colors.
                For columna As Integer = 0 To dgvDocumentos.Rows(e.RowIndex).Cells.Count - 1
                    dgvDocumentos(columna, e.RowIndex).Style.BackColor = Color.Red
                    dgvDocumentos(columna, e.RowIndex).Style.ForeColor = Color.Yellow
                Next

                ' The gd_Documento column holds the document number shown in the prompt.
                If MsgBox("El documento: [" & dgvDocumentos(gd_Documento, e.RowIndex).Value.Trim & "] será eliminado del registro de documentos. Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "BORRAR DOCUMENTO DEL REGISTRO") = MsgBoxResult.Cancel Then
                    For columna As Integer = 0 To dgvDocumentos.Rows(e.RowIndex).Cells.Count - 1
                        dgvDocumentos(columna, e.RowIndex).Style.BackColor = Color.Empty
                        dgvDocumentos(columna, e.RowIndex).Style.ForeColor = Color.Black
                    Next
                    Exit Sub
                End If
                ' After removal the totals are recomputed from the rows left in the grid.
                dgvDocumentos.Rows.RemoveAt(e.RowIndex)
                SumarizarValoresDelGridDeDocumentos()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the document being captured (form of payment, banks, accounts, value and currency, and the
    ''' CEP data when one was read) as one row of dgvDocumentos in the gd_ column order, and adds it up.
    ''' </summary>
    Private Sub btnIr_Click(sender As Object, e As EventArgs) Handles btnIr.Click
        ' Slots not set below, such as the CEP fields when none was read, stay Nothing in the new
        ' row.
        Dim Renglon(gd_Columnas - 1) As Object
        Dim Valor As Decimal = 0D
        Dim TipoDeCambio As Decimal = 1D

        ' A non-numeric value counts as zero and so is rejected with the same message as a missing
        ' form of payment.
        If IsNumeric(txtValorDeDocumento.Text) Then Valor = txtValorDeDocumento.Text
        If cboFormaDePago.SelectedIndex < 0 Or Valor <= 0 Then
            MsgBox("Seleccione la forma de pago y escriba el valor del documento", MsgBoxStyle.Exclamation, "DOCUMENTO INCOMPLETO")
            Exit Sub
        End If
        ' The rate stays 1 for MXN or a non-numeric rate, e.g. 100 USD at 17.00 stores 1700 as the
        ' value in MXN.
        If txtTipoDeMonedaD.Text.Trim <> "MXN" And IsNumeric(txtValorDeCompraD.Text) Then TipoDeCambio = txtValorDeCompraD.Text
        If SPEI Then
            Renglon(gd_FecOper) = FechaOperacion
            Renglon(gd_HorOper) = HoraOperacion
            Renglon(gd_CveSPEI) = ClaveSPEI
            Renglon(gd_CertPago) = CertPago
            Renglon(gd_CadPago) = CadPago
            Renglon(gd_SelloPago) = SelloPago
            Renglon(gd_ENombre) = ENombre
            Renglon(gd_ERFC) = _payerTaxId
            Renglon(gd_ETpoDeCta) = ETipoCuenta
            Renglon(gd_RNombre) = RNombre
            Renglon(gd_RRFC) = _receiverTaxId
            Renglon(gd_RTpoDeCta) = RTipoCuenta
            Renglon(gd_RConcepto) = RConcepto
            Renglon(gd_RIVA) = RIVA
        End If
        If cboTipoCadenaPago.SelectedIndex >= 0 Then Renglon(gd_TipoCadenaPago) = ArrTCP(cboTipoCadenaPago.SelectedIndex)
        Renglon(gd_Documento) = txtNumeroDeDocumento.Text.Trim
        Renglon(gd_CveFormaPago) = ArrFormaDePago(cboFormaDePago.SelectedIndex)
        Renglon(gd_FormaPago) = cboFormaDePago.Text
        If cboInstEmisora.SelectedIndex >= 0 Then Renglon(gd_ENumInst) = ArrBancos(cboInstEmisora.SelectedIndex)
        Renglon(gd_ENomInst) = cboInstEmisora.Text
        Renglon(gd_ECuenta) = cboCuentaEmisora.Text.Trim
        If cboInstReceptora.SelectedIndex >= 0 Then Renglon(gd_RNumInst) = ArrBancos(cboInstReceptora.SelectedIndex)
        Renglon(gd_RNomInst) = cboInstReceptora.Text
        Renglon(gd_RCuenta) = cboCuentaReceptora.Text.Trim
        Renglon(gd_RValor) = Valor
        Renglon(gd_Moneda) = txtTipoDeMonedaD.Text.Trim
        Renglon(gd_TipoDeCambio) = TipoDeCambio
        Renglon(gd_ValorEnMN) = Valor * TipoDeCambio
        ' Stores 1 when the issuing bank required local validation at the time of capture,
        ' otherwise 0.
        Renglon(gd_ReqValLoc) = IIf(IntroduciendoNDC, 1, 0)
        dgvDocumentos.Rows.Add(Renglon)

        txtNumeroDeDocumento.Text = ""
        txtValorDeDocumento.Text = "0.00"
        ' Clearing SPEI keeps the CEP data from being copied into the next document row.
        SPEI = False
        SumarizarValoresDelGridDeDocumentos()
    End Sub

    ''' <summary>
    ''' Adds the foreign-currency amount being captured as one row of dgvFormaDePagoME (gdm_ order) and adds
    ''' the grid up.
    ''' </summary>
    Private Sub btnIrME_Click(sender As Object, e As EventArgs) Handles btnIrME.Click
        Dim Renglon(gdm_Elementos - 1) As Object

        ' OrElse stops before CDec when the amount is not numeric, so the conversion only sees
        ' numeric text.
        If cboTiposDeMoneda.SelectedIndex < 0 OrElse Not IsNumeric(txtImporteME.Text) OrElse CDec(txtImporteME.Text) <= 0 Then
            MsgBox("Seleccione la moneda y escriba el importe", MsgBoxStyle.Exclamation, "MONEDA EXTRANJERA INCOMPLETA")
            Exit Sub
        End If
        Renglon(gdm_Moneda) = txtTipoDeMoneda.Text
        Renglon(gdm_NombreDeMoneda) = cboTiposDeMoneda.Text
        Renglon(gdm_Importe) = CDec(txtImporteME.Text)
        Renglon(gdm_TipoDeCambio) = CDec(txtValorDeCambio.Text)
        ' The MXN value is the total already computed by txtImporteME_TextChanged.
        Renglon(gdm_ValorMXN) = IIf(IsNumeric(txtTotalME.Text), txtTotalME.Text, 0)
        dgvFormaDePagoME.Rows.Add(Renglon)

        ' Resetting the amount also fires txtImporteME_TextChanged, which recomputes the displayed
        ' total for the next entry.
        txtImporteME.Text = "0.00"
        SumarizarValoresDelGridDeMonedaExtranjera()
    End Sub

    Private Sub btnLimpiarFormaDePago_Click(sender As Object, e As EventArgs) Handles btnLimpiarFormaDePago.Click
        ' Clearing the selection changes the combo text, and the TextChanged handler then updates
        ' the dependent controls.
        cboFormaDePago.SelectedIndex = -1
    End Sub
    Private Sub btnLimpiarInstEmisora_Click(sender As Object, e As EventArgs) Handles btnLimpiarInstEmisora.Click
        cboInstEmisora.SelectedIndex = -1
    End Sub
    Private Sub btnLimpiarInstReceptora_Click(sender As Object, e As EventArgs) Handles btnLimpiarInstReceptora.Click
        cboInstReceptora.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Removes the chosen foreign-currency row, as its Borrar cell does (with the same confirmation).
    ''' </summary>
    Private Sub btnBorrarME_Click(sender As Object, e As EventArgs) Handles btnBorrarME.Click
        ' Without a current row there is nothing to delete.
        If dgvFormaDePagoME.CurrentRow Is Nothing Then Exit Sub
        ' Builds a cell-click event for the current row in the dgvBorrarTDM column and passes it
        ' to the grid's own handler.
        dgvFormaDePagoME_CellClick(dgvFormaDePagoME, New DataGridViewCellEventArgs(dgvFormaDePagoME.Columns("dgvBorrarTDM").Index,
                                                                                   dgvFormaDePagoME.CurrentRow.Index))
    End Sub

    ''' <summary>
    ''' Picks the receiving institution, the business's own: the bank of the store's first financial account (kept with the
    ''' store), and that account.
    ''' </summary>
    Private Sub btnInstitucion_Click(sender As Object, e As EventArgs) Handles btnInstitucion.Click
        Dim Rs As SqlClient.SqlDataReader = oMantAlmacenes.ConsultaCuentasFinancieras(pBaseDeDatos, pServidor, pAlmacen)

        ' Only the first account row is used.
        If Rs.Read() Then
            ' IndexOf and FindStringExact return -1 when there is no match, which leaves the combo
            ' with no selection.
            cboInstReceptora.SelectedIndex = Array.IndexOf(ArrBancos, Rs("Banco").ToString.Trim)
            cboCuentaReceptora.SelectedIndex = cboCuentaReceptora.FindStringExact(Rs("Cuenta").ToString.Trim)
        End If
        ' The reader is closed whether or not a row was found.
        Rs.Close()
    End Sub

    ''' <summary>
    ''' A dialog left without Registrar reports CANCELADO and nothing paid.
    ''' </summary>
    Private Sub ucCapturaDePago_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Not ClickEnRegistrar Then
            pCodigoDeFin = "CANCELADO"
            pTotalDelPago = 0
        End If
    End Sub

End Class
