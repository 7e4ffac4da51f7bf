' Loads a saved supplier account into this control and keeps its totals and buttons current.
' ObtenerLaInformacionDeLaCuenta drives the load. It reads the header, the product lines and the
' payment calendar through oMantCXP, hands each SqlDataReader to a method that copies its rows
' into text boxes or grids, and closes each reader before asking for the next.
' MoverInformacionDeImpuestosAEstructura reads tax rows into the parallel arrays of ConImpR and
' ConImpT, and MostrarImpuestosDelProducto later matches those arrays against the tax grids to
' tick one line's taxes. The Sumariza methods recompute figures from the grids, and
' VerificaMostrarBotonAceptar enables buttons from the total and the payment plan.
Imports evdeRia
Imports System.Data.SqlClient
Imports C1.Win.C1List
Imports clsProcGenerales

Partial Public Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Ticks, in the retained and transferred tax grids, the taxes stored for one product line. A
    ''' negative NumeroDeRegistro leaves the grids untouched, and nothing is ticked unless rbFactura
    ''' is checked. A grid row matches when its tax name equals the stored impuesto and its maximum
    ''' value equals the stored rate times 100, so a stored TasaOCuota of 0.16 matches a row showing
    ''' 16.
    ''' </summary>
    Private Sub MostrarImpuestosDelProducto(ByVal NumeroDeRegistro As Integer)
        If Not (NumeroDeRegistro < 0) Then
            LimpiarElementosSeleccionadosIntereses()
            If rbFactura.Checked Then
                ' Leídas de la cuenta grabada, las retenciones son solo las de los renglones que las tienen, con su Secuencia.
                Dim R As Integer = If(IsNothing(ConImpR.Secuencia), NumeroDeRegistro, Array.IndexOf(ConImpR.Secuencia, NumeroDeRegistro))
                If Not IsNothing(ConImpR.impuesto) AndAlso R >= 0 Then
                    For iR As Integer = 0 To dgvImpuestosR.Rows.Count - 1
                        ' Several rows can match, and each one found is ticked; the loop does not
                        ' stop after the first.
                        If dgvImpuestosR.Item(ir_Impuesto, iR).Value = ConImpR.impuesto(R) And dgvImpuestosR.Item(ir_ValorMaximo, iR).Value = ConImpR.TasaOCuota(R) * 100 Then
                            dgvImpuestosR.Item(ir_IncluirImpuesto, iR).Value = True
                            dgvImpuestosR.Refresh()
                        End If
                    Next
                End If
                If Not IsNothing(ConImpT.impuesto) Then
                    For iT As Integer = 0 To dgvImpuestosT.Rows.Count - 1
                        ' While adding a record the arrays are indexed by NumeroDeRegistro itself;
                        ' neither branch does a Secuencia lookup for transferred taxes.
                        If pProcesoDeOperacion = AgregandoRegistro Then
                            If dgvImpuestosT.Item(it_Impuesto, iT).Value = ConImpT.impuesto(NumeroDeRegistro) And dgvImpuestosT.Item(it_ValorMaximo, iT).Value = ConImpT.TasaOCuota(NumeroDeRegistro) * 100 Then
                                ' Unlike the retained grid, the matched cell here is also
                                ' selected, not only set to True.
                                dgvImpuestosT.Item(it_IncluirImpuesto, iT).Selected = True
                                dgvImpuestosT.Item(it_IncluirImpuesto, iT).Value = True
                                dgvImpuestosT.Refresh()
                            End If
                        Else
                            ' Outside AgregandoRegistro, transferred taxes are looked up one position
                            ' before NumeroDeRegistro (the saved line's Secuencia).
                            If dgvImpuestosT.Item(it_Impuesto, iT).Value = ConImpT.impuesto(NumeroDeRegistro - 1) And dgvImpuestosT.Item(it_ValorMaximo, iT).Value = ConImpT.TasaOCuota(NumeroDeRegistro - 1) * 100 Then
                                dgvImpuestosT.Item(it_IncluirImpuesto, iT).Selected = True
                                dgvImpuestosT.Item(it_IncluirImpuesto, iT).Value = True
                                dgvImpuestosT.Refresh()
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the payment calendar grid from the reader and writes the sum of paid amounts to
    ''' tbTotalPagado. A field that is DBNull, non-numeric or not a date falls back to 0 or an empty
    ''' string, so a row with gaps still produces a full grid line.
    ''' </summary>
    Private Sub MoverInformacionDePagosAPantalla(ByVal rsData As SqlDataReader, ByRef Grid As DataGridView)
        Dim fila() As String
        Dim paImporteAbono As Decimal = 0


        Grid.Rows.Clear()
        While rsData.Read
            Dim pNumeroDePago As Integer = 0
            Dim pfechaProgramada As String = ""
            Dim pImporteProgramado As Decimal = 0
            Dim pFormaDePago As String = ""
            Dim pBanco As String = ""
            Dim pNumeroDeOperacion As String = ""
            Dim pFechaDeAbono As String = ""
            Dim pImporteDeAbono As Decimal = 0
            Dim pObservaciones As String = ""

            If IsNumeric(rsData("Numero de pago")) Then
                pNumeroDePago = rsData("Numero de pago")
            End If
            If IsDate(rsData("Fecha programada")) Then
                pfechaProgramada = rsData("Fecha programada")
            End If
            If IsNumeric(rsData("Importe programado")) Then
                pImporteProgramado = rsData("Importe programado")
            End If
            If Not IsDBNull(rsData("FormaDePagoDescripcion")) Then
                pFormaDePago = rsData("FormaDePagoDescripcion").ToString.Trim
            End If
            If Not IsDBNull(rsData("BancoDescripcion")) Then
                pBanco = rsData("BancoDescripcion").ToString.Trim
            End If
            If Not IsDBNull(rsData("Numero de operacion")) Then
                pNumeroDeOperacion = rsData("Numero de operacion").ToString.Trim
            End If
            If IsNumeric(rsData("Importe de abono")) Then
                pImporteDeAbono = rsData("Importe de abono")
            End If
            ' Only positive payments count toward the paid total, and only they show a payment
            ' date; a scheduled row with 0 paid shows a blank date. For example, rows paid 500.00,
            ' 0 and 250.00 give 750.00.
            If pImporteDeAbono > 0 Then
                paImporteAbono += pImporteDeAbono
                If IsDate(rsData("Fecha de abono")) Then
                    pFechaDeAbono = rsData("Fecha de abono")
                End If
            End If
            If Not IsDBNull(rsData("Observaciones")) Then
                pObservaciones = rsData("Observaciones").ToString.Trim
            End If
            ' The nine values go into the grid's columns by position, so their order must match
            ' the columns. The payment number is padded to three digits, so 7 shows as 007.
            fila = New String() {Format(pNumeroDePago, "000"), _
                                 pfechaProgramada, _
                                 Format(pImporteProgramado, "###,###,###,##0.00"), _
                                 pFormaDePago, _
                                 pBanco, _
                                 pNumeroDeOperacion, _
                                 pFechaDeAbono, _
                                 Format(pImporteDeAbono, "###,###,###,##0.00"), _
                                 pObservaciones}
            Dim Renglon As Integer = Grid.Rows.Add(fila)
            ' The grid shows the names of the form of payment and the bank; their keys and the hour of
            ' the payment go in the cells' Tag, so that saving the calendar again keeps them.
            Grid(gdp_FormaDePago, Renglon).Tag = rsData("Forma de pago")
            Grid(gdp_Banco, Renglon).Tag = rsData("Banco")
            Grid(gdp_FechaDePago, Renglon).Tag = rsData("Hora de abono")
        End While
        Grid.AutoResizeColumns()

        ' Written once after the loop; an empty reader leaves the grid cleared and this box at
        ' 0.00.
        tbTotalPagado.Text = Format(paImporteAbono, "###,###,###,##0.00")
    End Sub
    ''' <summary>
    ''' Replaces the product grid's rows with one line per reader row. The grid stays hidden during
    ''' the fill and is shown again only after its columns are resized and refreshed.
    ''' </summary>
    Private Sub MoverInformacionDeProductosAPantalla(ByVal rsData As SqlDataReader, ByRef Grid As DataGridView)
        Dim fila() As String

        Grid.Visible = False
        Grid.Rows.Clear()
        While rsData.Read
            ' Values go into the grid's columns by position, so this array must follow their
            ' order. Quantity keeps three decimals and amounts two, so a quantity of 1234.5 shows
            ' as 1,234.500. Metodo de impacto fills three flag columns: 0 sets the first, 1 the
            ' second and 2 the third. Any other value leaves all three False.
            fila = New String() {rsData("Secuencia"), _
                                 rsData("Producto").ToString.Trim, _
                                 rsData("Descripcion").ToString.Trim, _
                                 Format(rsData("Cantidad"), "###,###,###,##0.000"), _
                                 rsData("ClaveUnidad").ToString.Trim, _
                                 rsData("Unidad").ToString.Trim, _
                                 Format(rsData("Precio unitario"), "###,###,###,##0.00"), _
                                 Format(rsData("Importe de descuento"), "###,###,###,##0.00"), _
                                 Format(rsData("Impuestos retenidos"), "###,###,###,##0.00"), _
                                 Format(rsData("Impuestos trasladados"), "###,###,###,##0.00"), _
                                 Format(rsData("Total"), "###,###,###,##0.00"), _
                                 rsData("ClaveProdServ").ToString.Trim, _
                                 IIf(rsData("Metodo de impacto") = 0, True, False), _
                                 rsData("Producto local").ToString.Trim, _
                                 0, _
                                 IIf(rsData("Metodo de impacto") = 1, True, False), _
                                 IIf(rsData("Metodo de impacto") = 2, True, False), _
                                    ""}
            Grid.Rows.Add(fila)
        End While
        Grid.AutoResizeColumns()
        Grid.Refresh()
        Grid.Visible = True
    End Sub
    ''' <summary>
    ''' Copies the account's header row into the text boxes; only one row is read, so the reader
    ''' must be positioned before its first row. A missing invoice date falls back to the current
    ''' date and time.
    ''' </summary>
    Private Sub MoverInformacionGeneralALaPantalla(ByVal rsData As SqlDataReader)
        pProveedor = pProveedor
        tbNombre.Text = pNombreProveedor
        rsData.Read()
        dtpFechaFactura.Value = IIf(IsDBNull(rsData("Fecha de factura")), Now, rsData("Fecha de factura"))
        tbNota.Text = rsData("Nota").ToString.Trim
        tbSerie.Text = rsData("Letra de factura").ToString.Trim
        tbFactura.Text = rsData("Factura").ToString.Trim
        ' The document type follows which number is present. Only a note number checks rbNota, and
        ' only an invoice number checks rbFactura; with both or neither, the radio buttons keep
        ' their current state.
        If tbNota.Text.ToString.Trim.Length > 0 And tbFactura.Text.ToString.Trim.Length = 0 Then
            rbNota.Checked = True
            rbFactura.Checked = False
        ElseIf tbNota.Text.ToString.Trim.Length = 0 And tbFactura.Text.ToString.Trim.Length > 0 Then
            rbNota.Checked = False
            rbFactura.Checked = True
        End If
        tbOrdenDeCompra.Text = rsData("Orden de compra").ToString.Trim
        tbSubTotal.Text = Format(rsData("Sub total"), "###,###,###,##0.00")
        tbDescuento.Text = Format(rsData("Importe de descuento"), "###,###,###,##0.00")
        tbImpuestosT.Text = Format(rsData("Impuestos trasladados"), "###,###,###,##0.00")
        tbImpuestosR.Text = Format(rsData("Impuestos retenidos"), "###,###,###,##0.00")
        tbOtros.Text = Format(rsData("Importe excento"), "###,###,###,##0.00")
        ' tbTotal and tbTotalAPagar are both filled from the same Total a pagar column.
        tbTotal.Text = Format(rsData("Total a pagar"), "###,###,###,##0.00")
        tbTotalAPagar.Text = Format(rsData("Total a pagar"), "###,###,###,##0.00")
        tbAnticipo.Text = Format(rsData("Anticipo"), "###,###,###,##0.00")

        ' Runs after every amount box above has been filled and before the payment plan fields are
        ' loaded.
        CalcularSaldo()
        numAPagarEn.Value = rsData("Cantidad de pagos")
        ' The stored period value is turned into a combo position through ArrPDT.
        cmbPeriodoDeTiempo.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrPDT, rsData("Periodo de tiempo"), True)
        dtpAPartirDe.Value = rsData("A partir de")

    End Sub
    ''' <summary>
    ''' Appends each tax row of the reader to ConImpR when Tipo de impuesto is R, or to ConImpT when
    ''' it is T; rows of any other type are skipped. The arrays are not cleared first, so a second
    ''' call adds to what is already there.
    ''' </summary>
    Private Sub MoverInformacionDeImpuestosAEstructura(ByVal rsData As SqlDataReader)
        While rsData.Read
            If rsData("Tipo de impuesto").ToString.Trim = "R" Then
                ' ClaveImpuesto being Nothing marks the structure as empty, and then the first row
                ' allocates one slot in each of the eight arrays.
                If IsNothing(ConImpR.ClaveImpuesto) Then
                    ReDim ConImpR.Secuencia(0)
                    ReDim ConImpR.Base(0)
                    ReDim ConImpR.impuesto(0)
                    ReDim ConImpR.TipoFactor(0)
                    ReDim ConImpR.TasaOCuota(0)
                    ReDim ConImpR.importe(0)
                    ReDim ConImpR.ClaveImpuesto(0)
                    ReDim ConImpR.Porcentaje(0)
                Else
                    ' Secuencia grows by one, and the other seven arrays are resized to its new
                    ' upper bound. This keeps all eight the same length, so index k describes the
                    ' same tax in each. With two rows stored, a third makes every upper bound 2.
                    ReDim Preserve ConImpR.Secuencia(UBound(ConImpR.Secuencia) + 1)
                    ReDim Preserve ConImpR.Base(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.impuesto(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.TipoFactor(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.TasaOCuota(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.importe(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.ClaveImpuesto(UBound(ConImpR.Secuencia))
                    ReDim Preserve ConImpR.Porcentaje(UBound(ConImpR.Secuencia))
                End If
                ' Each value goes into the slot just created. Secuencia records the product line
                ' the tax belongs to, and MostrarImpuestosDelProducto searches it to find a line's
                ' entry.
                ConImpR.Secuencia(UBound(ConImpR.Secuencia)) = rsData("Secuencia")
                ConImpR.Base(UBound(ConImpR.Base)) = rsData("Base")
                ConImpR.impuesto(UBound(ConImpR.impuesto)) = rsData("Impuesto").ToString.Trim
                ConImpR.TipoFactor(UBound(ConImpR.TipoFactor)) = rsData("TipoFactor").ToString.Trim
                ConImpR.TasaOCuota(UBound(ConImpR.TasaOCuota)) = rsData("Tasa")
                ConImpR.importe(UBound(ConImpR.importe)) = rsData("Importe")
                ConImpR.ClaveImpuesto(UBound(ConImpR.ClaveImpuesto)) = rsData("ClaveImpuesto").ToString.Trim
                ConImpR.Porcentaje(UBound(ConImpR.Porcentaje)) = rsData("Porcentaje")
            ElseIf rsData("Tipo de impuesto").ToString.Trim = "T" Then
                ' Same allocation scheme as for retained taxes, applied to ConImpT.
                If IsNothing(ConImpT.ClaveImpuesto) Then
                    ReDim ConImpT.Secuencia(0)
                    ReDim ConImpT.Base(0)
                    ReDim ConImpT.impuesto(0)
                    ReDim ConImpT.TipoFactor(0)
                    ReDim ConImpT.TasaOCuota(0)
                    ReDim ConImpT.importe(0)
                    ReDim ConImpT.ClaveImpuesto(0)
                    ReDim ConImpT.Porcentaje(0)
                Else
                    ReDim Preserve ConImpT.Secuencia(UBound(ConImpT.Secuencia) + 1)
                    ReDim Preserve ConImpT.Base(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.impuesto(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.TipoFactor(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.TasaOCuota(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.importe(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.ClaveImpuesto(UBound(ConImpT.Secuencia))
                    ReDim Preserve ConImpT.Porcentaje(UBound(ConImpT.Secuencia))
                End If
                ConImpT.Secuencia(UBound(ConImpT.Secuencia)) = rsData("Secuencia")
                ConImpT.Base(UBound(ConImpT.Base)) = rsData("Base")
                ConImpT.impuesto(UBound(ConImpT.impuesto)) = rsData("Impuesto").ToString.Trim
                ConImpT.TipoFactor(UBound(ConImpT.TipoFactor)) = rsData("TipoFactor").ToString.Trim
                ConImpT.TasaOCuota(UBound(ConImpT.TasaOCuota)) = rsData("Tasa")
                ConImpT.importe(UBound(ConImpT.importe)) = rsData("Importe")
                ConImpT.ClaveImpuesto(UBound(ConImpT.ClaveImpuesto)) = rsData("ClaveImpuesto").ToString.Trim
                ConImpT.Porcentaje(UBound(ConImpT.Porcentaje)) = rsData("Porcentaje")
            End If
        End While
    End Sub
    ''' <summary>
    ''' Accepts only digits and backspace (character 8). Any other key, including a decimal point or
    ''' minus sign, is dropped and a beep plays.
    ''' </summary>
    Private Sub OnlyNumbers_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            e.Handled = True
            System.Media.SystemSounds.Beep.Play()
        End If
    End Sub
    ''' <summary>
    ''' Loads the account named by pProveedor and pCuenta in a fixed order: header, product lines,
    ''' taxes through ActualizaInformacionDeImpuestos, then the payment calendar. When the header
    ''' query returns no rows, nothing else is requested and the screen keeps its previous content.
    ''' </summary>
    Private Sub ObtenerLaInformacionDeLaCuenta()
        Dim rsData As SqlDataReader = Nothing

        rsData = oMantCXP.ObtenerInformacionDatosGenerales(pBaseDeDatos, pServidor, pProveedor, pCuenta)
        If rsData.HasRows Then
            MoverInformacionGeneralALaPantalla(rsData)
            ' Each reader is closed before the next query is issued, and the last one opened is
            ' closed at the end whether or not it had rows.
            rsData.Close()

            rsData = oMantCXP.ObtenerInformacionDeProductosCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta)
            If rsData.HasRows Then
                MoverInformacionDeProductosAPantalla(rsData, dgvProductos)
            End If
            rsData.Close()
            ' Runs after the product grid step, even when there were no product lines.
            ActualizaInformacionDeImpuestos()

            rsData = oMantCXP.ObtenerInformacionDePagosCXP(pBaseDeDatos, pServidor, pProveedor, pCuenta)
            'OBTENER EL DETALLE DE PAGOS.
            If rsData.HasRows Then
                MoverInformacionDePagosAPantalla(rsData, dgvDetalleDePagos)
            End If
        End If
        rsData.Close()
    End Sub
    ''' <summary>
    ''' Counts the checked rows of the retained tax grid and shows that count, not an amount, in
    ''' txtTotImpRet; three ticked rows show 3.
    ''' </summary>
    Private Sub SumarizaImpuestosRetenidos()
        Dim TotalDeImpuestosRetenidos As Decimal = 0
        Dim iR As Integer

        For iR = 0 To dgvImpuestosR.Rows.Count - 1
            If dgvImpuestosR.Rows(iR).Cells(ir_IncluirImpuesto).Value Then
                TotalDeImpuestosRetenidos += 1
            End If
        Next
        txtTotImpRet.Text = TotalDeImpuestosRetenidos
    End Sub
    ''' <summary>
    ''' Same count for the transferred tax grid, written to txtTotImpTra.
    ''' </summary>
    Private Sub SumarizaImpuestosTrasladados()
        Dim TotalDeImpuestosTrasladados As Decimal = 0
        Dim iR As Integer

        For iR = 0 To dgvImpuestosT.Rows.Count - 1
            If dgvImpuestosT.Rows(iR).Cells(it_IncluirImpuesto).Value Then
                TotalDeImpuestosTrasladados += 1
            End If
        Next
        txtTotImpTra.Text = TotalDeImpuestosTrasladados
    End Sub
    ''' <summary>
    ''' Adds up the retained tax, transferred tax and total columns of every product line, then
    ''' rewrites the subtotal, both tax boxes and the account total. A cell that is not numeric,
    ''' such as an empty one, counts as 0 rather than raising an error.
    ''' </summary>
    Private Sub SumarizaDetalleDeProductos(ByVal Grid As DataGridView)
        Dim pTotalDeLaCuenta As Decimal = 0
        Dim pTotalDeImpRet As Decimal = 0
        Dim pTotalDeImpTrasl As Decimal = 0

        For iR As Integer = 0 To Grid.Rows.Count - 1
            Dim pTotEnLineaRet As Decimal = 0
            Dim pTotEnLineaTras As Decimal = 0
            Dim pTotEnLineaTota As Decimal = 0
            If IsNumeric(Grid.Item(gp_ImpuestoR, iR).Value) Then
                pTotEnLineaRet = Grid.Item(gp_ImpuestoR, iR).Value
            End If
            If IsNumeric(Grid.Item(gp_ImpuestoT, iR).Value) Then
                pTotEnLineaTras = Grid.Item(gp_ImpuestoT, iR).Value
            End If
            If IsNumeric(Grid.Item(gp_Total, iR).Value) Then
                pTotEnLineaTota = Grid.Item(gp_Total, iR).Value
            End If
            pTotalDeImpRet += pTotEnLineaRet
            pTotalDeImpTrasl += pTotEnLineaTras
            pTotalDeLaCuenta += pTotEnLineaTota
        Next

        ' Each line's total is before taxes, as the XML and the saved account give it: the total is
        ' the subtotal plus transferred minus retained taxes, as ProcesarXMLxManual computes it. For
        ' example, 1,000.00 of lines, 160.00 transferred and 0.00 retained give 1,160.00.
        tbTotal.Text = Format(pTotalDeLaCuenta + pTotalDeImpTrasl - pTotalDeImpRet, "###,###,###,##0.00")
        tbImpuestosR.Text = Format(pTotalDeImpRet, "###,###,###,##0.00")
        tbImpuestosT.Text = Format(pTotalDeImpTrasl, "###,###,###,##0.00")
        tbSubTotal.Text = Format(pTotalDeLaCuenta, "###,###,###,##0.00")
    End Sub
    ''' <summary>
    ''' Chooses between btnSiguiente and btnAceptar. With a positive total, at least one payment and
    ''' a chosen period, Aceptar is enabled, unless the record is only being consulted, when both
    ''' are off. With a positive total but no complete plan, only Siguiente is on. A total of 0 or
    ''' less enables only Aceptar, and a non-numeric total changes neither button.
    ''' </summary>
    Private Sub VerificaMostrarBotonAceptar()
        If IsNumeric(tbTotal.Text) Then
            If tbTotal.Text > 0 Then
                If (numAPagarEn.Value >= 1) And (cmbPeriodoDeTiempo.SelectedIndex >= 0) Then
                    If pProcesoDeOperacion = ConsultandoRegistro Then
                        btnSiguiente.Enabled = False
                        btnAceptar.Enabled = False
                    Else
                        btnSiguiente.Enabled = False
                        btnAceptar.Enabled = True
                    End If
                Else
                    btnSiguiente.Enabled = True
                    btnAceptar.Enabled = False
                End If
            Else
                btnSiguiente.Enabled = False
                btnAceptar.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the product search dialog modally, set up with this control's database, server and
    ''' user. It returns the chosen record number, or an empty string when the dialog closed with
    ''' Escape, nothing was chosen, or reading the choice failed.
    ''' </summary>
    Private Function BuscarProducto() As String
        Dim pProductoE As String = ""
        Dim Buscar As New frmBuscarProducto
        With Buscar
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscarP1.InicializarControl()
            .Visible = False

            .ShowDialog(Me)

            Try
                If Not CerrarPorEscape Then
                    If Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                        pProductoE = .UcBuscarP1.NumeroDeRegistro
                    End If
                End If
                ' CerrarPorEscape is reset after every search, so an Escape on one search does not
                ' cancel the next.
                CerrarPorEscape = False
            Catch ex As Exception
                pProductoE = ""
            End Try

        End With
        ' ShowDialog does not dispose the form when it closes, so it is disposed here after its
        ' result has been read.
        Buscar.Dispose()
        Return pProductoE
    End Function
End Class
