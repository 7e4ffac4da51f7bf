' Handles the capture form for a supplier payable account and its products. Event handlers
' highlight and reformat text boxes, filter keystrokes and chain recalculations: tbTotal feeds
' tbTotalAPagar, which with tbAnticipo gives tbCreditoPor and the payment distribution, and credit
' minus amount paid gives tbSaldo. btnAceptarClick validates the capture and then writes, in a
' fixed order, the general data, each product row with its stock effect, the taxes (invoices only)
' and the payment calendar, stopping at the first failure that RegistroCorrecto reports. The
' handlers share form-level state: the operation mode in pProcesoDeOperacion, pProveedor and
' pCuenta, Almacen, and the Cargando, Calculando and CargandoGrid flags that suppress
' recalculation while data is loading or already being recalculated. The helpers in the Cálculos
' region recompute a product row's total and taxes from the grids of marked transfers and
' withholdings.
Imports clsBuscar
Imports clsProcGenerales
Partial Public Class ucCapturaDeProductos
    Inherits UserControl

#Region "Eventos For Each Para Evitar Repetir Órdenes"

    Private Sub dgvProductos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvProductos.EditingControlShowing
        ' When pProcesoDeOperacion is ConsultandoRegistro, no key filter or upper-casing is applied to grid edits.
        If pProcesoDeOperacion <> ConsultandoRegistro Then
            If TypeOf e.Control Is TextBox Then
                Dim tb As TextBox = TryCast(e.Control, TextBox)

                If dgvProductos.CurrentCell.ValueType Is GetType(Integer) Then
                    ' The grid reuses one TextBox editing control for many cells, so the handler
                    ' is removed before it is added; otherwise each edit of an integer cell would
                    ' attach another copy.
                    RemoveHandler tb.KeyPress, AddressOf OnlyNumbers_KeyPress
                    AddHandler tb.KeyPress, AddressOf OnlyNumbers_KeyPress
                Else
                    ' Detaching here keeps a numeric filter left over from an earlier integer cell
                    ' from blocking text input in this cell.
                    RemoveHandler tb.KeyPress, AddressOf OnlyNumbers_KeyPress
                    CType(e.Control, TextBox).CharacterCasing = CharacterCasing.Upper
                End If
            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' A focused field gets a yellow background, and the matching LostFocus handlers paint it white
    ''' again. A field added to one Handles list usually needs adding to the other as well.
    ''' </summary>
    Private Sub CamposDeTotales_GotFocus(sender As Object, e As EventArgs) Handles tbImpuestosT.GotFocus, tbTotalPagado.GotFocus, tbSaldo.GotFocus, tbOtros.GotFocus, tbTotalAPagar.GotFocus, tbTotal.GotFocus, tbDescuento.GotFocus, tbSubTotal.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub CamposGenerales_GotFocus(sender As Object, e As EventArgs) Handles tbOrdenDeCompra.GotFocus, tbFactura.GotFocus, tbAnticipo.GotFocus, tbSerie.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub CamposCapturaNota_GotFocus(sender As Object, e As EventArgs) Handles tbCTotal.GotFocus, tbCPUnitario.GotFocus, tbCNoIdentificacion.GotFocus, tbCDescripcion.GotFocus, tbCCantidad.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNota_GotFocus(sender As Object, e As EventArgs) Handles tbNota.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbNota.KeyPress
        Dim pKeyAscii As Short

        ' The key is upper-cased before its code is compared with gp_Buscar, so the lower and
        ' upper case of that letter behave alike.
        pKeyAscii = Asc(UCase(e.KeyChar))
        If pKeyAscii = gp_Buscar Then
            ' Pressing the gp_Buscar key in the note box works like clicking Aceptar.
            btnAceptar_Click(sender, e)
        Else
            ' Every other key goes through SoloNumeros. A result of 0 is treated as a rejected
            ' key, and the key is dropped by setting Handled.
            pKeyAscii = oProcGenerales.SoloNumeros(pKeyAscii, True)
            If pKeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub CamposDeTotales_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbImpuestosT.KeyPress, tbTotalPagado.KeyPress, tbSaldo.KeyPress, tbOtros.KeyPress, tbTotalAPagar.KeyPress, tbDescuento.KeyPress, tbSubTotal.KeyPress, tbTotal.KeyPress
        Dim pKeyAscii As Short

        pKeyAscii = Asc(UCase(e.KeyChar))
        ' Here the gp_Buscar key has an empty branch: it is neither filtered nor acted on, so it
        ' reaches the box unchanged.
        If pKeyAscii = gp_Buscar Then
        Else
            pKeyAscii = oProcGenerales.SoloNumeros(pKeyAscii, True)
            If pKeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub CamposCapturaNota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCPUnitario.KeyPress, tbCCantidad.KeyPress
        Dim pKeyAscii As Short

        pKeyAscii = Asc(UCase(e.KeyChar))
        If pKeyAscii = gp_Buscar Then
        Else
            pKeyAscii = oProcGenerales.SoloNumeros(pKeyAscii, True)
            If pKeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ucCapturaDeProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Until Load clears Cargando, numAPagarEn_ValueChanged ignores changes, so values set
        ' while the control is being filled do not redistribute payments.
        Cargando = False
    End Sub

    Private Sub txtAnticipo_LostFocus(sender As Object, e As EventArgs) Handles tbAnticipo.LostFocus
        Dim Total As Decimal = 0
        Dim Anticipo As Decimal = 0

        ' A non-numeric total or advance counts as 0. With both boxes empty, 0 >= 0 holds and the
        ' warning still appears.
        If IsNumeric(tbTotalAPagar.Text) Then
            Total = tbTotalAPagar.Text
        End If

        If IsNumeric(tbAnticipo.Text) Then
            Anticipo = tbAnticipo.Text
        End If

        ' This only warns. Focus still moves and the advance keeps its value.
        If Anticipo >= Total Then
            MsgBox("El Anticipo debe ser menor al total a pagar.", MsgBoxStyle.Exclamation, "ANTICIPO")
        End If

        If IsNumeric(sender.text) Then
            ' The mask adds thousands separators and two decimals, so 1234.5 becomes "1,234.50"
            ' and a non-numeric entry becomes "0.00". Rewriting the text raises TextChanged, which
            ' recalculates the credit.
            sender.text = Format(CDec(sender.text), "###,###,###,##0.00")
        Else
            sender.text = "0.00"
        End If

        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

    End Sub

    Private Sub CamposGenerales_LostFocus(sender As Object, e As EventArgs) Handles tbOrdenDeCompra.LostFocus, tbFactura.LostFocus, tbSerie.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    Private Sub CamposDeTotales_LostFocus(sender As Object, e As EventArgs) Handles tbImpuestosT.LostFocus, tbTotalPagado.LostFocus, tbSaldo.LostFocus, tbOtros.LostFocus, tbTotalAPagar.LostFocus, tbDescuento.LostFocus, tbSubTotal.LostFocus, tbTotal.LostFocus
        If IsNumeric(sender.text) Then
            sender.text = Format(CDec(sender.text), "###,###,###,##0.00")
        Else
            sender.text = "0.00"
        End If

        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

    End Sub

    Private Sub CamposCapturaNota_LostFocus(sender As Object, e As EventArgs) Handles tbCPUnitario.LostFocus, tbCNoIdentificacion.LostFocus, tbCDescripcion.LostFocus, tbCCantidad.LostFocus
        ' Controls are matched by their Name string, so renaming tbCPUnitario or tbCCantidad
        ' silently stops the formatting. The other two boxes only lose their highlight.
        Select Case sender.name
            Case "tbCPUnitario"
                If IsNumeric(sender.text) Then
                    sender.text = Format(CDec(sender.text), "###,###,###,##0.00")
                Else
                    sender.text = "0.00"
                End If
            Case "tbCCantidad"
                If IsNumeric(sender.text) Then
                    ' Quantity keeps three decimals, so 2.5 is shown as "2.500", while the unit
                    ' price keeps two.
                    sender.text = Format(CDec(sender.text), "###,###,###,##0.000")
                Else
                    sender.text = "0.00"
                End If
        End Select
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    Private Sub txtNota_LostFocus(sender As Object, e As EventArgs) Handles tbNota.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    Private Sub cmbPeriodoDeTiempo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPeriodoDeTiempo.SelectedIndexChanged
        If cmbPeriodoDeTiempo.SelectedIndex >= 0 Then
            ' ArrPDT is indexed in parallel with the combo items. When the selection is cleared
            ' (index -1), nothing is copied, but payments are still redistributed.
            tbPeriodoDeTiempo.Text = ArrPDT(cmbPeriodoDeTiempo.SelectedIndex)
        End If

        DistribuirPagos()

        VerificaMostrarBotonAceptar()
    End Sub

    Private Sub TabInformacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabInformacion.SelectedIndexChanged
        VerificaMostrarBotonAceptar()
    End Sub

    Private Sub cboAlmacenes_TextChanged(sender As Object, e As EventArgs) Handles cboAlmacenes.TextChanged
        ' The warehouse key is taken from the second column of the combo's current item whenever
        ' the text changes. ValidaInformacion rejects the capture while it is 0.
        Almacen = cboAlmacenes.Columns(1).Value
    End Sub

    Private Sub txtNota_TextChanged(sender As Object, e As EventArgs) Handles tbNota.TextChanged
        Dim Nota As Integer = 0

        ' Empty or non-numeric text counts as 0, which disables Aceptar.
        If IsNumeric(tbNota.Text) Then
            Nota = tbNota.Text
        End If

        If Nota > 0 Then
            ' In mode 5, Aceptar stays disabled even for a valid note number.
            If pProcesoDeOperacion = 5 Then
                btnAceptar.Enabled = False
                Exit Sub
            End If
            btnAceptar.Enabled = True
        Else
            btnAceptar.Enabled = False
        End If
    End Sub

    Private Sub txtFactura_TextChanged(sender As Object, e As EventArgs) Handles tbFactura.TextChanged
        Dim Factura As Integer = 0

        If IsNumeric(tbFactura.Text) Then
            Factura = tbFactura.Text
        End If

        ' The invoice date is enabled only while modifying a record with a positive folio. A
        ' positive folio in any other mode leaves the date's state as it was.
        If Factura > 0 Then
            If pProcesoDeOperacion = ModificandoRegistro Then
                dtpFechaFactura.Enabled = True
            End If
        Else
            dtpFechaFactura.Enabled = False
        End If
    End Sub

    Private Sub txtTotal_TextChanged(sender As Object, e As EventArgs) Handles tbTotal.TextChanged
        ' Copying the total raises tbTotalAPagar.TextChanged, which runs CalcularCredito. For
        ' example, a total of 1,000.00 with an advance of 200.00 gives a credit of 800.00.
        tbTotalAPagar.Text = tbTotal.Text
        VerificaMostrarBotonAceptar()
    End Sub

    Private Sub txtAnticipo_TextChanged(sender As Object, e As EventArgs) Handles tbAnticipo.TextChanged, tbTotalAPagar.TextChanged
        ' Shared by both boxes, so changing either the advance or the amount to pay recomputes the
        ' credit and the payment distribution.
        CalcularCredito()
    End Sub

    Private Sub TotalesModificados_TextChanged(sender As Object, e As EventArgs) Handles tbImpuestosT.TextChanged, tbImpuestosR.TextChanged, tbSubTotal.TextChanged, tbDescuento.TextChanged, tbOtros.TextChanged
        Dim ImpuestosT As Decimal = 0
        Dim ImpuestosR As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim SubTotal As Decimal = 0
        Dim Otros As Decimal = 0

        If IsNumeric(tbSubTotal.Text) Then
            SubTotal = tbSubTotal.Text
        End If

        If IsNumeric(tbDescuento.Text) Then
            Descuento = tbDescuento.Text
        End If

        If IsNumeric(tbImpuestosT.Text) Then
            ImpuestosT = tbImpuestosT.Text
        End If

        If IsNumeric(tbImpuestosR.Text) Then
            ImpuestosR = tbImpuestosR.Text
        End If

        If IsNumeric(tbOtros.Text) Then
            Otros = tbOtros.Text
        End If

    End Sub

    Private Sub txtCreditoPor_TextChanged(sender As Object, e As EventArgs) Handles tbCreditoPor.TextChanged, tbTotalPagado.TextChanged
        ' Runs whenever the credit or the amount paid changes, including when CalcularCredito
        ' rewrites tbCreditoPor.
        CalcularSaldo()
    End Sub

    Private Sub tbCCantidad_TextChanged(sender As Object, e As EventArgs) Handles tbCPUnitario.TextChanged, tbCCantidad.TextChanged
        ' Calculando is used both as a number and as a condition, so any nonzero value blocks
        ' re-entry while CalcularTotal rewrites tbCTotal.
        If Calculando Then Exit Sub

        Select Case sender.name
            Case "tbCCantidad"
                ' The value records which box started the recalculation: 1 for quantity, 2 for
                ' unit price. It goes back to 0 once the total is written.
                Calculando = 1
            Case "tbCPUnitario"
                Calculando = 2
        End Select
        CalcularTotal()
        Calculando = 0
        HabilitarBotonIngresar()
    End Sub

    Private Sub tbCTotal_TextChanged(sender As Object, e As EventArgs) Handles tbCTotal.TextChanged
    End Sub

    Private Sub numAPagarEn_ValueChanged(sender As Object, e As EventArgs) Handles numAPagarEn.ValueChanged
        ' Skips redistribution while loading and in consult mode, so displaying a stored account
        ' does not rewrite its calendar.
        If Cargando Then Exit Sub
        If pProcesoDeOperacion = ConsultandoRegistro Then Exit Sub
        DistribuirPagos()

        VerificaMostrarBotonAceptar()
    End Sub

    Private Sub dtpAPartirDe_ValueChanged(sender As Object, e As EventArgs) Handles dtpAPartirDe.ValueChanged
        ' Unlike numAPagarEn, this handler does not check Cargando, so setting the date during a
        ' load still redistributes payments outside consult mode.
        If pProcesoDeOperacion = ConsultandoRegistro Then Exit Sub
        DistribuirPagos()
    End Sub

#End Region

    Private Sub dgvProductos_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.RowEnter
        ' gRegistro is set before the CargandoGrid check, so the current row index is tracked even
        ' while the grid is being filled.
        gRegistro = e.RowIndex
        If CargandoGrid Then Exit Sub
        ' A row with no Secuencia, such as a row not yet saved, clears the selected taxes instead
        ' of showing them.
        If IsNothing(dgvProductos.Item(gp_Secuencia, e.RowIndex).Value) Then
            LimpiarElementosSeleccionadosIntereses()
            Exit Sub
        End If

        If dgvProductos.Item(gp_Secuencia, e.RowIndex).Value >= 0 Then
            ' Si la partida existe
            MostrarImpuestosDelProducto(dgvProductos.Item(gp_Secuencia, e.RowIndex).Value)
        End If
    End Sub

#Region "Rutinas Del Control"

    Private Sub btnAceptarClick()
        Dim Nota As Integer = 0
        Dim Serie As String = ""
        Dim Factura As Integer = 0

        ' Only the number of the checked document kind is read. If neither radio button is
        ' checked, both stay 0 and an add does nothing.
        If rbNota.Checked Then
            If IsNumeric(tbNota.Text) Then
                Nota = tbNota.Text
            End If
        Else
            If rbFactura.Checked Then
                Serie = tbSerie.Text.Trim
                If IsNumeric(tbFactura.Text) Then
                    Factura = tbFactura.Text
                End If
            End If
        End If

        ' Each write runs only if the previous one returned True, and the first failure stops the
        ' chain. Steps already written are not undone here, and Registrado, the button states and
        ' CerrarElControl change only after every step succeeds.
        If pProcesoDeOperacion = AgregandoRegistro Then
            If rbNota.Checked Then
                If Nota > 0 Then
                    If ValidaInformacion() = True Then
                        If ActualizaInformacionGeneral() = True Then
                            If ActualizarDetalleCXP() = True Then
                                If ActualizaInformacionDeCalendarioDePagos() = True Then
                                    MsgBox("El registro ha sido actualizado correctamente.",, )
                                    Registrado = True
                                    btnAceptar.Enabled = False
                                    btnCancelar.Enabled = False
                                    RaiseEvent CerrarElControl()
                                End If
                            End If
                        End If
                    End If
                Else
                    MsgBox("Debe especificar un numero de Nota para registrar.",, )
                End If
            Else
                If rbFactura.Checked Then
                    If Factura > 0 Then
                        If ValidaInformacion() = True Then
                            If ActualizaInformacionGeneral() = True Then
                                If ActualizarDetalleCXP() = True Then
                                    ' Taxes are written only for invoices, between the product
                                    ' detail and the payment calendar.
                                    If ActualizarInformacionDeImpuestosCXP() = True Then
                                        If ActualizaInformacionDeCalendarioDePagos() = True Then
                                            MsgBox("El registro ha sido actualizado correctamente.",, )
                                            Registrado = True
                                            btnAceptar.Enabled = False
                                            btnCancelar.Enabled = False
                                            RaiseEvent CerrarElControl()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        MsgBox("Debe especificar un numero de Nota para registrar.",, )
                    End If
                End If
            End If
        Else
            ' Modifying (or mode 6) rewrites only the general data and the calendar. Product
            ' detail, stock and taxes are not touched.
            If pProcesoDeOperacion = ModificandoRegistro Or pProcesoDeOperacion = 6 Then
                If ValidaInformacion() = True Then
                    If ActualizaInformacionGeneral() = True Then
                        ' The stored calendar is deleted first, so the grid rows replace it as a
                        ' whole rather than being added on top.
                        BorrarRegistrosDeCalendarioDePagos()
                        If ActualizaInformacionDeCalendarioDePagos() = True Then
                            RaiseEvent CerrarElControl()
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Function ValidaInformacion() As Boolean
        ' Checks run in this order, and the first failure shows its message and stops. The
        ' homologation check runs last and only after a warehouse and at least one product are
        ' present.
        If Almacen = 0 Then
            MsgBox("Debe seleccionar el almacen donde se recibe la mercancia.", MsgBoxStyle.Exclamation, "ALMACEN")
            Return False
        End If
        If dgvProductos.Rows.Count = 0 Then
            MsgBox("Debe registrar al menos un producto.", MsgBoxStyle.Exclamation, "PRODUCTOS")
            Return False
        End If
        Return btnValidarProductosClick()
    End Function

    ''' <summary>
    ''' Los productos que afectan existencias (EmasP o Een0EmasP) deben estar homologados con un
    ''' producto local (columna Buscar); los que no lo están se marcan en naranja.
    ''' </summary>
    Private Function btnValidarProductosClick() As Boolean
        Dim SinHomologar As Integer = 0

        For Each vRow As DataGridViewRow In dgvProductos.Rows
            ' CBool of an empty cell is False, so a row with neither stock flag is never required
            ' to have a local product.
            If CBool(vRow.Cells(gp_EmasP).Value) Or CBool(vRow.Cells(gp_Een0EmasP).Value) Then
                If Convert.ToString(vRow.Cells(gp_Buscar).Value).Trim = "" Then
                    ' Unmatched rows are painted orange. Nothing here repaints a row after it gets
                    ' its local product.
                    vRow.DefaultCellStyle.BackColor = Color.Orange
                    SinHomologar += 1
                End If
            End If
        Next
        If SinHomologar > 0 Then
            MsgBox("Existen " & SinHomologar & " productos que afectan existencias sin un producto local.", MsgBoxStyle.Exclamation, "VALIDAR PRODUCTOS")
            Return False
        End If
        Return True
    End Function

    Private Function ActualizaInformacionGeneral() As Boolean
        Dim Periodo As Integer = 0
        Dim Anticipo As Decimal = 0

        ' A cleared period counts as 0, and so does a non-numeric advance.
        If cmbPeriodoDeTiempo.SelectedIndex >= 0 Then Periodo = ArrPDT(cmbPeriodoDeTiempo.SelectedIndex)
        If IsNumeric(tbAnticipo.Text) Then Anticipo = tbAnticipo.Text

        ' Una nota guarda su número; una factura, su serie y folio.
        Return RegistroCorrecto(oMantCXP.ActualizarCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta, Almacen, Format(Now, MascaraFechaAMD),
                                                       tbOrdenDeCompra.Text, IIf(rbNota.Checked, tbNota.Text, Nothing),
                                                       IIf(rbFactura.Checked, tbFactura.Text, Nothing), IIf(rbFactura.Checked, tbSerie.Text.Trim, Nothing),
                                                       Format(dtpFechaFactura.Value, MascaraFechaAMD), numAPagarEn.Value, Periodo,
                                                       Format(dtpAPartirDe.Value, MascaraFechaAMD), Anticipo, pNombreDeUsuario, Format(Now, MascaraFechaAMD)),
                                "Ha ocurrido un error al registrar los datos generales de la cuenta.")
    End Function

    ''' <summary>
    ''' Graba cada renglón del detalle (Secuencia = renglón + 1) y, si afecta existencias, las del
    ''' producto local: 1 suma la cantidad (EmasP), 2 la deja como existencia (Een0EmasP).
    ''' </summary>
    Private Function ActualizarDetalleCXP() As Boolean
        For Each vRow As DataGridViewRow In dgvProductos.Rows
            ' Importe turns blank or non-numeric cells into 0, so a partial row is written with
            ' zeros instead of failing.
            Dim Cantidad As Decimal = Importe(vRow.Cells(gp_Cantidad).Value)
            Dim PUnitario As Decimal = Importe(vRow.Cells(gp_PrecioUnitario).Value)
            Dim Descuento As Decimal = Importe(vRow.Cells(gp_Descuento).Value)
            Dim ImpR As Decimal = Importe(vRow.Cells(gp_ImpuestoR).Value)
            Dim ImpT As Decimal = Importe(vRow.Cells(gp_ImpuestoT).Value)
            Dim PUnitarioCI As Decimal = PUnitario
            Dim ProductoLocal As String = Convert.ToString(vRow.Cells(gp_Buscar).Value).Trim
            Dim Metodo As Integer = 0

            ' If both stock flags are set, EmasP wins and the method is 1.
            If CBool(vRow.Cells(gp_EmasP).Value) Then
                Metodo = 1
            ElseIf CBool(vRow.Cells(gp_Een0EmasP).Value) Then
                Metodo = 2
            End If
            ' Unit price with discount and taxes spread over the quantity. For example, quantity
            ' 4, price 25, discount 10, transfers 14.40 and withholdings 0 give (100 - 10 + 14.40)
            ' / 4 = 26.10. A zero quantity keeps the plain price and avoids dividing by zero.
            If Cantidad <> 0 Then PUnitarioCI = (Cantidad * PUnitario - Descuento + ImpT - ImpR) / Cantidad

            If Not RegistroCorrecto(oMantCXP.ActualizarDetalleCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta, vRow.Index + 1,
                                                                  Convert.ToString(vRow.Cells(gp_NoIdentificacion).Value), Convert.ToString(vRow.Cells(gp_Descripcion).Value),
                                                                  ProductoLocal, Cantidad, Convert.ToString(vRow.Cells(gp_Unidad).Value),
                                                                  Convert.ToString(vRow.Cells(gp_ClaveSAT).Value), Convert.ToString(vRow.Cells(gp_CveUnidad).Value),
                                                                  PUnitario, PUnitarioCI, ImpR, ImpT, Descuento, 0, Nothing, Cantidad, True, True,
                                                                  Format(Now, MascaraFechaAMD), Metodo),
                                    "Ha ocurrido un error al registrar el detalle de productos de la cuenta.") Then
                Return False
            End If
            ' Stock is updated right after its row is written, so a failure partway through leaves
            ' the earlier rows and their stock changes in place.
            If Metodo > 0 And ProductoLocal <> "" Then
                If Not RegistroCorrecto(oMantCXP.ActualizarExistenciaCXP(pBaseDeDatos, pServidor, Almacen, ProductoLocal, Cantidad, Metodo),
                                        "Ha ocurrido un error al actualizar las existencias del producto " & ProductoLocal & ".") Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Los impuestos de cada concepto leídos del XML, con la Secuencia de su renglón (concepto + 1).
    ''' </summary>
    Private Function ActualizarInformacionDeImpuestosCXP() As Boolean
        ' AndAlso writes withholdings only after every transfer has been written without error.
        Return RegistrarImpuestos("T", ConImpT.impuesto, ConImpT.TasaOCuota, ConImpT.importe, ConImpT.Base, ConImpT.TipoFactor) AndAlso
               RegistrarImpuestos("R", ConImpR.impuesto, ConImpR.TasaOCuota, ConImpR.importe, ConImpR.Base, ConImpR.TipoFactor)
    End Function

    Private Function RegistrarImpuestos(Tipo As String, Impuesto() As String, Tasa() As Double, ImporteImp() As Double, Base() As Double, TipoFactor() As String) As Boolean
        ' A tax kind the XML did not fill has no array, which counts as nothing to write.
        If IsNothing(Impuesto) Then Return True
        ' The loop runs over the bounds of Impuesto, and the other arrays are read at the same
        ' index, so they must be at least as long. Empty entries are skipped but still use their
        ' index, so the sequence h + 1 stays tied to the concept's position.
        For h As Integer = 0 To UBound(Impuesto)
            If Not String.IsNullOrEmpty(Impuesto(h)) Then
                ' The last argument is the rate as a whole number: CInt(0.08 * 100) gives 8, and
                ' CInt rounds off any floating-point remainder.
                If Not RegistroCorrecto(oMantCXP.RegistrarImpuestosCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta, h + 1, 1, Tipo, Impuesto(h),
                                                                       Tasa(h), ImporteImp(h), Base(h), TipoFactor(h), Impuesto(h), CInt(Tasa(h) * 100)),
                                        "Ha ocurrido un error al registrar los impuestos de la cuenta.") Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    Private Function ActualizaInformacionDeCalendarioDePagos() As Boolean
        ' Each payment row is written in grid order. Payment method and bank are sent from the
        ' cells' Tag, not their displayed Value, and the payment date is sent from both. An empty
        ' grid writes nothing and succeeds.
        For Each vRow As DataGridViewRow In dgvDetalleDePagos.Rows
            If Not RegistroCorrecto(oMantCXP.RegrabarCalendarioDePagosParaProveedor(pBaseDeDatos, pServidor, pProveedor, pCuenta,
                                                                                    CInt(vRow.Cells(gdp_NumeroDePago).Value), vRow.Cells(gdp_FechaProgramada).Value,
                                                                                    Importe(vRow.Cells(gdp_ImporteProgramado).Value), vRow.Cells(gdp_FormaDePago).Tag, vRow.Cells(gdp_Banco).Tag,
                                                                                    vRow.Cells(gdp_NumeroDeOperacion).Value, Importe(vRow.Cells(gdp_ImportePagado).Value),
                                                                                    vRow.Cells(gdp_FechaDePago).Value, vRow.Cells(gdp_FechaDePago).Tag, vRow.Cells(gdp_Observaciones).Value,
                                                                                    pNombreDeUsuario, Format(Now, MascaraFechaAMD)),
                                    "Ha ocurrido un error al registrar el calendario de pagos.") Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Lee el renglón de estado de un procedimiento y lo cierra; un Resultado "NOK" se avisa con
    ''' Mensaje y devuelve False.
    ''' </summary>
    Friend Shared Function RegistroCorrecto(DatosLeidos As SqlClient.SqlDataReader, Mensaje As String) As Boolean
        Dim Correcto As Boolean = True

        ' A reader with no row counts as success. The reader is always closed before returning, so
        ' callers pass it directly from the data call.
        If DatosLeidos.Read() Then
            If DatosLeidos.Item("Resultado") = "NOK" Then
                MsgBox(Mensaje & " " & DatosLeidos.Item("Codigo de error").ToString.Trim, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ERROR AL GRABAR")
                Correcto = False
            End If
        End If
        DatosLeidos.Close()
        Return Correcto
    End Function

    Private Function Importe(Valor As Object) As Decimal
        ' Nothing, blank or non-numeric values all become 0.
        If IsNumeric(Valor) Then Return CDec(Valor)
        Return 0
    End Function

    Private Sub ActualizaInformacionDeImpuestos()
        Dim DatosLeidos As SqlClient.SqlDataReader = Nothing

        DatosLeidos = oMantCXP.ObtenerInformacionDeImpuestosPorNotaCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta)

        ' Taxes are moved into the structure only when the account has some. The reader is closed
        ' either way.
        If DatosLeidos.HasRows Then
            MoverInformacionDeImpuestosAEstructura(DatosLeidos)
        End If
        DatosLeidos.Close()
    End Sub

    ''' <summary>
    ''' Each call writes one field into the last column of the 2-D array, with the row picked by
    ''' field name; "Cantidad", for example, goes to row 2. The caller must grow the second
    ''' dimension before filling a new concept, and unknown field names are ignored.
    ''' </summary>
    Private Sub AgregarValorAlArray(ByRef ArrConcepto As Object(,), Campo As String, Valor As Object)
        Select Case Campo
            Case "ClaveProdServ"
                ArrConcepto(0, UBound(ArrConcepto, 2)) = Valor
            Case "NoIdentificacion"
                ArrConcepto(1, UBound(ArrConcepto, 2)) = Valor
            Case "Cantidad"
                ArrConcepto(2, UBound(ArrConcepto, 2)) = Valor
            Case "ClaveUnidad"
                ArrConcepto(3, UBound(ArrConcepto, 2)) = Valor
            Case "Unidad"
                ArrConcepto(4, UBound(ArrConcepto, 2)) = Valor
            Case "Descripcion"
                ArrConcepto(5, UBound(ArrConcepto, 2)) = Valor
            Case "ValorUnitario"
                ArrConcepto(6, UBound(ArrConcepto, 2)) = Valor
            Case "Importe"
                ArrConcepto(7, UBound(ArrConcepto, 2)) = Valor
            Case "Descuento"
                ArrConcepto(8, UBound(ArrConcepto, 2)) = Valor
        End Select
    End Sub

    ''' <summary>
    ''' Same scheme for a transfer tax: five rows, 0 to 4, in the last column.
    ''' </summary>
    Private Sub AgregarTrasladoAlArray(ByRef ArrImpTra As Object(,), Campo As String, Valor As Object)
        Select Case Campo
            Case "Base"
                ArrImpTra(0, UBound(ArrImpTra, 2)) = Valor
            Case "Impuesto"
                ArrImpTra(1, UBound(ArrImpTra, 2)) = Valor
            Case "TipoFactor"
                ArrImpTra(2, UBound(ArrImpTra, 2)) = Valor
            Case "TasaOCuota"
                ArrImpTra(3, UBound(ArrImpTra, 2)) = Valor
            Case "Importe"
                ArrImpTra(4, UBound(ArrImpTra, 2)) = Valor
        End Select
    End Sub

    Private Sub BorrarCuenta(Proveedor As Integer, Cuenta As Integer)
        Dim DatosLeidos As SqlClient.SqlDataReader = Nothing

        DatosLeidos = oMantCXP.BorrarCuentaCXP(pBaseDeDatos, pServidor, Proveedor, Cuenta)

        ' A "NOK" result is only reported. The caller gets no indication that the deletion failed.
        If DatosLeidos.HasRows Then
            DatosLeidos.Read()
            If DatosLeidos.Item("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al limpiar la CXP no utilizada. " _
                       & "Notifique a su administrador de sistemas.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ERROR EN RENTAVO")
            End If
        End If
        DatosLeidos.Close()
    End Sub

    Private Sub BorrarRegistrosDeCalendarioDePagos()
        ' The result of the deletion is closed without being read, so a failed deletion is not
        ' reported before the calendar is rewritten.
        oMantCXP.BorrarCalendarioDePagosParaProveedor(pBaseDeDatos, pServidor, pProveedor, pCuenta).Close()
    End Sub

#Region "Cálculos"

    ''' <summary>
    ''' Vuelve a calcular el renglón iRenglon de los productos tras editar su celda iColumna (el
    ''' precio unitario cuando se marca un impuesto), como llegan los conceptos del XML: el total es
    ''' cantidad por precio unitario (o, editado el total, el precio es total entre cantidad), y sus
    ''' impuestos, los marcados en las rejillas de traslados y de retenciones, cada uno su tasa en por
    ''' ciento (columna 6, la de MostrarImpuestosDelProducto) sobre el total menos el descuento. Un
    ''' impuesto escrito en su celda se queda. Después suma los totales de la cuenta.
    ''' </summary>
    Private Sub CalculaPreciosDelGridDeProductos(iRenglon As Integer, iColumna As Integer)
        ' A row index outside the grid does nothing, not even the account totals.
        If iRenglon < 0 Or iRenglon >= dgvProductos.Rows.Count Then Exit Sub
        Dim Renglon As DataGridViewRow = dgvProductos.Rows(iRenglon)
        Dim Cantidad As Decimal = Importe(Renglon.Cells(gp_Cantidad).Value)
        ' For example, quantity 3 at 10.00 gives 30.00. The rounded product is used unless the
        ' total itself was edited.
        Dim Total As Decimal = Math.Round(Cantidad * Importe(Renglon.Cells(gp_PrecioUnitario).Value), 2)

        Select Case iColumna
            Case gp_Cantidad, gp_PrecioUnitario, gp_Descuento, gp_Total
                If iColumna = gp_Total Then
                    Total = Importe(Renglon.Cells(gp_Total).Value)
                    ' Editing the total recalculates the price, so 31.00 over a quantity of 3 is
                    ' shown as 10.33. The price is stored as formatted text, which Importe reads
                    ' back later.
                    If Cantidad <> 0 Then Renglon.Cells(gp_PrecioUnitario).Value = Format(Total / Cantidad, "###,###,###,##0.00")
                End If
                ' Taxes apply to the total minus the discount. With a total of 30.00 and a
                ' discount of 5.00, a single marked rate of 16 gives 4.00.
                Dim Base As Decimal = Total - Importe(Renglon.Cells(gp_Descuento).Value)
                Renglon.Cells(gp_Total).Value = Format(Total, "###,###,###,##0.00")
                Renglon.Cells(gp_ImpuestoT).Value = Format(ImpuestosMarcados(dgvImpuestosT, Base), "###,###,###,##0.00")
                Renglon.Cells(gp_ImpuestoR).Value = Format(ImpuestosMarcados(dgvImpuestosR, Base), "###,###,###,##0.00")
            ' An edited tax cell is left as typed, and only the account totals are summed again.
            ' Edits to any other column return without summing.
            Case gp_ImpuestoT, gp_ImpuestoR
            Case Else
                Exit Sub
        End Select
        SumarizaDetalleDeProductos(dgvProductos)
    End Sub

    Private Function ImpuestosMarcados(Grid As DataGridView, Base As Decimal) As Decimal
        Dim Suma As Decimal = 0

        For Each vRow As DataGridViewRow In Grid.Rows
            If CBool(vRow.Cells(it_IncluirImpuesto).Value) Then
                ' Each marked tax is rounded separately with Math.Round, which rounds halves to
                ' even, and then added. On a base of 25.00, rates 16 and 4 give 4.00 + 1.00 =
                ' 5.00.
                Suma += Math.Round(Base * Importe(vRow.Cells(it_ValorMaximo).Value) / 100, 2)
            End If
        Next
        Return Suma
    End Function

    Private Sub CalcularCredito()
        Dim Total As Decimal = 0
        Dim Anticipo As Decimal = 0
        Dim Credito As Decimal = 0

        If IsNumeric(tbTotalAPagar.Text) Then
            Total = tbTotalAPagar.Text
        End If

        If IsNumeric(tbAnticipo.Text) Then
            Anticipo = tbAnticipo.Text
        End If

        ' An advance larger than the amount to pay gives a negative credit, shown with a minus
        ' sign. Writing tbCreditoPor also raises CalcularSaldo.
        Credito = Total - Anticipo

        tbCreditoPor.Text = Format(Credito, "###,###,###,##0.00")

        DistribuirPagos()
    End Sub

    Private Sub CalcularSaldo()
        Dim CreditoPor As Decimal = 0
        Dim TotalPagado As Decimal = 0
        Dim Saldo As Decimal = 0

        If IsNumeric(tbCreditoPor.Text) Then
            CreditoPor = tbCreditoPor.Text
        End If

        If IsNumeric(tbTotalPagado.Text) Then
            TotalPagado = tbTotalPagado.Text
        End If

        ' For example, a credit of 800.00 with 300.00 paid leaves a balance of 500.00.
        Saldo = CreditoPor - TotalPagado

        tbSaldo.Text = Format(Saldo, "###,###,###,##0.00")
    End Sub

    Private Sub CalcularTotal()
        Dim Cantidad As Decimal = 0
        Dim PUnitario As Decimal = 0
        Dim Total As Decimal = 0

        If IsNumeric(tbCCantidad.Text) Then
            Cantidad = tbCCantidad.Text
        End If

        If IsNumeric(tbCPUnitario.Text) Then
            PUnitario = tbCPUnitario.Text
        End If

        If IsNumeric(tbCTotal.Text) Then
            Total = tbCTotal.Text
        End If

        ' The total is always overwritten with quantity times price, whatever tbCTotal held. For
        ' example, 2.500 at 3.30 gives 8.25. The result is rounded only by the two-decimal mask.
        Total = Cantidad * PUnitario
        tbCTotal.Text = Format(Total, "###,###,###,##0.00")

    End Sub

#End Region

    ''' <summary>
    ''' True makes every column read-only and False makes every column editable, including any
    ''' column set read-only in the designer.
    ''' </summary>
    Private Sub CeldasDeProductosSoloLectura(Habilitar As Boolean)
        Dim i As Integer = 0
        For i = 0 To dgvProductos.Columns.Count - 1 Step 1
            dgvProductos.Columns(i).ReadOnly = Habilitar
        Next
    End Sub

    Private Sub CeldasDetalleDePagosSoloLectura(Habilitar As Boolean)
        Dim i As Integer = 0
        For i = 0 To dgvDetalleDePagos.Columns.Count - 1 Step 1
            dgvDetalleDePagos.Columns(i).ReadOnly = Habilitar
        Next
    End Sub

    ''' <summary>
    ''' Applies the same setting to both tax grids, withholdings first and then transfers.
    ''' </summary>
    Private Sub CeldasInteresesSoloLectura(Habilitar As Boolean)
        Dim i As Integer = 0
        For i = 0 To dgvImpuestosR.Columns.Count - 1 Step 1
            dgvImpuestosR.Columns(i).ReadOnly = Habilitar
        Next

        For i = 0 To dgvImpuestosT.Columns.Count - 1 Step 1
            dgvImpuestosT.Columns(i).ReadOnly = Habilitar
        Next
    End Sub

    Private Sub ConsultaDatosGenerales()
        Dim DatosLeidos As SqlClient.SqlDataReader = Nothing

        ' Only the warehouse-selection setting is read. With no rows, PermitirSeleccionarAlmacen
        ' keeps its previous value.
        DatosLeidos = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        If DatosLeidos.HasRows = True Then
            DatosLeidos.Read()
            PermitirSeleccionarAlmacen = DatosLeidos.Item("Permitir seleccionar almacen")
        End If
        DatosLeidos.Close()
    End Sub

    Private Sub ConsultaDatosAlmacen()
        Dim DatosLeidos As SqlClient.SqlDataReader = Nothing

        ' Depends on Almacen already being set, normally by cboAlmacenes_TextChanged. An unknown
        ' warehouse leaves AlmacenPoliticas unchanged.
        DatosLeidos = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, Almacen)
        If DatosLeidos.HasRows = True Then

            DatosLeidos.Read()
            AlmacenPoliticas = DatosLeidos.Item("Nombre").ToString.Trim

        End If
        DatosLeidos.Close()
    End Sub

#End Region


End Class
