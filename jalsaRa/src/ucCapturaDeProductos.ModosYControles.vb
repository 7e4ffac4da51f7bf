' Configures a user control for capturing products and payments against an accounts-payable
' account. It sets which controls are editable in each operating mode, fills the warehouse, unit,
' time-period and tax lists from the database, loads product rows from an XML file, and builds a
' payment schedule. InicializarControl is the entry point: it fills the lists, then dispatches on
' pProcesoDeOperacion to CrearRegistro with ControlesNuevoRegistro, to ControlesModificandoNota,
' or to ControlesConsultandoCuenta. That mode value is shared state, and DistribuirPagos,
' HabilitarBotonIngresar and HabilitarControlesGenerales only allow editing while it marks adding
' or modifying. DistribuirPagos reads the credit and paid boxes and passes them to
' LlenarGridPagos, which takes its period length from ArrEquivalencias through
' ObtenerEquivalenciaEnDias.
Partial Public Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

#Region "Ventana en modo 'NuevoRegistro'"
#End Region

#Region "Ventana en modo 'ModificandoNota'"
#End Region

#Region "Ventana en modo 'ConsultandoCuenta'"

    ''' <summary>
    ''' Prepares the control for a new account: general data, products, taxes, payments and totals
    ''' are all cleared. The total boxes stay disabled, and every grid cell is left editable.
    ''' </summary>
    Private Sub ControlesNuevoRegistro()
        Dim rsPDT As SqlClient.SqlDataReader = Nothing

        'Limpiar Controles
        LimpiarControlesDatosGenerales()
        LimpiarControlesDetalleDeProductos()
        LimpiarControlesDeImpuestos()
        LimpiarControlesPagos()
        LimpiarControlesTotalesDDP()

        'Habilitar Controles
        HabilitarControlesGenerales(True)
        HabilitarControlesDetalleDeProductos(True)
        HabilitarControlesPagos(True)
        HabilitarControlesTotalesDDP(False)

        'Inhabilitar Controles
        CeldasDeProductosSoloLectura(False)
        CeldasInteresesSoloLectura(False)
        CeldasDetalleDePagosSoloLectura(False)

        ' LlenarCombo receives ArrPDT, ArrEquivalencias and the "Equivalencia en dias" column
        ' along with the combo. ObtenerEquivalenciaEnDias later reads ArrEquivalencias at the
        ' combo's selected index, so the list and the array must be filled together.
        rsPDT = oConsPDT.ConsultaPeriodosDeTiempoPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarCombo(cmbPeriodoDeTiempo, ArrPDT, rsPDT, "Periodo", "Descripcion", ArrEquivalencias, "Equivalencia en dias")
        rsPDT.Close()

        ' Tax grids are reloaded after LimpiarControlesDeImpuestos emptied them, so each starts
        ' with fresh rows or a single blank placeholder row.
        LlenarGridsDeImpuestos()

        ' Accept stays off for a new account, while btnIngresar is governed separately by
        ' HabilitarBotonIngresar.
        btnAceptar.Enabled = False
    End Sub

    ''' <summary>
    ''' Prepares the control to edit an existing account. Unlike the new-account path, payments and
    ''' taxes are not cleared, so the rows already loaded stay in place.
    ''' </summary>
    Private Sub ControlesModificandoNota()
        Dim rsPDT As SqlClient.SqlDataReader = Nothing

        tbNota.Enabled = False

        'Limpiar Controles
        LimpiarControlesDatosGenerales()
        LimpiarControlesDetalleDeProductos()
        LimpiarControlesTotalesDDP()

        'Habilitar Controles
        HabilitarControlesGenerales(True)
        HabilitarControlesDetalleDeProductos(True)
        HabilitarControlesTotalesDDP(True)

        ' The period list is refilled before ObtenerLaInformacionDeLaCuenta runs, so the period
        ' array is populated when account data is loaded.
        rsPDT = oConsPDT.ConsultaPeriodosDeTiempoPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarCombo(cmbPeriodoDeTiempo, ArrPDT, rsPDT, "Periodo", "Descripcion", ArrEquivalencias, "Equivalencia en dias")
        rsPDT.Close()
        HabilitarControlesPagos(True)

        btnAceptar.Enabled = True
        ObtenerLaInformacionDeLaCuenta()

        'Inhabilitar Controles
        CeldasDeProductosSoloLectura(False)
        CeldasInteresesSoloLectura(False)
        CeldasDetalleDePagosSoloLectura(False)

        TabInformacion.SelectedIndex = 0
        dgvProductos.Enabled = True
        dgvDetalleDePagos.Enabled = True

    End Sub

    ''' <summary>
    ''' Read-only view of an account: general, assignment, note-entry, payment and total controls
    ''' are disabled. Loading still runs, and every action button is switched off at the end.
    ''' </summary>
    Private Sub ControlesConsultandoCuenta()
        Dim rsPDT As SqlClient.SqlDataReader = Nothing 'PDT: periodo de tiempo

        'Limpiar Controles
        LimpiarControlesDatosGenerales()
        LimpiarControlesDetalleDeProductos()
        LimpiarControlesTotalesDDP()

        'Habilitar Controles
        HabilitarControlesGenerales(False)
        HabilitarControlesDeAfectacion(False)
        HabilitarCamposDeCapturaDeNota(False)
        HabilitarControlesDetalleDeProductos(True)
        HabilitarControlesTotalesDDP(False)

        rsPDT = oConsPDT.ConsultaPeriodosDeTiempoPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarCombo(cmbPeriodoDeTiempo, ArrPDT, rsPDT, "Periodo", "Descripcion", ArrEquivalencias, "Equivalencia en dias")
        rsPDT.Close()
        HabilitarControlesPagos(False)

        btnAceptar.Enabled = False
        ObtenerLaInformacionDeLaCuenta()
        ' Marks the shown account as already registered before the grid cells are locked.
        Registrado = True
        TabInformacion.SelectedIndex = 0

        'Inhabilitar Controles
        CeldasDeProductosSoloLectura(True)
        CeldasInteresesSoloLectura(True)
        CeldasDetalleDePagosSoloLectura(True)

        ' These buttons are disabled last, after ObtenerLaInformacionDeLaCuenta, so anything that
        ' call enables is switched off again.
        btnIngresar.Enabled = False
        btnHomologarCodigos.Enabled = False
        btnValidarProductos.Enabled = False
        btnAceptar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

#End Region

#Region "LLENADO DE CONTROLES"
    ''' <summary>
    ''' Rebuilds the payment schedule from the credit and paid boxes, only in adding, modifying or
    ''' mode 6, and only when the credit is above zero and a period is selected. Text that is not
    ''' numeric counts as 0, so an empty credit box skips the rebuild.
    ''' </summary>
    Private Sub DistribuirPagos()
        Dim ACredito As Decimal = 0.0
        Dim Pagado As Decimal = 0.0
        Dim Saldo As Decimal = 0.0

        If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Or pProcesoDeOperacion = 6 Then
            If IsNumeric(tbCreditoPor.Text) Then ACredito = CDec(tbCreditoPor.Text)
            If IsNumeric(tbTotalPagado.Text) Then Pagado = CDec(tbTotalPagado.Text)
            If IsNumeric(tbSaldo.Text) Then Saldo = CDec(tbSaldo.Text)
            If (ACredito > 0 And cmbPeriodoDeTiempo.SelectedIndex > -1) Then
                ' LlenarGridPagos overwrites Pagado and Saldo through ByRef; the value read from
                ' tbSaldo is replaced, not used.
                LlenarGridPagos(CInt(numAPagarEn.Value),
                                ACredito,
                                dgvDetalleDePagos,
                                dtpAPartirDe.Value,
                                Pagado,
                                Saldo)

                tbTotalPagado.Text = Format(Pagado, "###,###,###,##0.00")
                tbSaldo.Text = Format(Saldo, "###,###,###,##0.00")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables btnIngresar only when quantity, unit price and total are all above zero and the mode
    ''' is adding or modifying. For example, quantity 2, price 5 and total 0 leaves it off.
    ''' </summary>
    Private Sub HabilitarBotonIngresar()
        Dim Cantidad As Decimal = 0.0
        Dim PUnitario As Decimal = 0.0
        Dim Total As Decimal = 0.0

        ' Text is assigned to a Decimal by implicit conversion, guarded by IsNumeric; a blank or
        ' non-numeric box leaves the value at 0.
        If IsNumeric(tbCCantidad.Text) Then Cantidad = tbCCantidad.Text
        If IsNumeric(tbCPUnitario.Text) Then PUnitario = tbCPUnitario.Text
        If IsNumeric(tbCTotal.Text) Then Total = tbCTotal.Text

        If Cantidad > 0 And PUnitario > 0 And Total > 0 Then
            If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                btnIngresar.Enabled = True
            Else
                btnIngresar.Enabled = False
            End If
        Else
            btnIngresar.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Fills the unit combo from a DataSet, with ClaveUnidad as the key and Nombre shown.
    ''' </summary>
    Private Sub LlenarComboDeUnidades()
        Dim rsUdM As DataSet

        rsUdM = oConsUdM.DSConsultaUnidadDeMedidaPorDescripcion(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboDS(cboCClaveDeUnidad, rsUdM, "UdeM", "ClaveUnidad", "Nombre")
    End Sub
    ''' <summary>
    ''' Loads withheld ("R") and transferred ("T") tax definitions into their grids. When a query
    ''' returns no rows, the grid gets one placeholder row with blank text, minimum and maximum "0",
    ''' the include flag unchecked, and a total of 0.00.
    ''' </summary>
    Public Sub LlenarGridsDeImpuestos()
        Dim rsData As SqlClient.SqlDataReader = Nothing

        dgvImpuestosR.Rows.Clear()
        rsData = oMantImpuestos.ConsultaDatosImpuestos(pBaseDeDatos, pServidor, "R")
        ' When rows exist, LlenarDGVImpRet reads and closes the reader; only the empty branch
        ' closes it here.
        If rsData.HasRows Then
            LlenarDGVImpRet(rsData)
        Else
            With dgvImpuestosR
                Dim Vacio(gp_Total - 1) As String
                .Rows.Add(Vacio)
            End With
            dgvImpuestosR(ir_Impuesto, 0).Value = ""
            dgvImpuestosR(ir_Porcentaje, 0).Value = ""
            dgvImpuestosR(ir_IncluirImpuesto, 0).Value = False
            dgvImpuestosR(ir_Descripcion, 0).Value = ""
            dgvImpuestosR(ir_RangoOFijo, 0).Value = ""
            dgvImpuestosR(ir_ValorMinimo, 0).Value = "0"
            dgvImpuestosR(ir_ValorMaximo, 0).Value = "0"
            dgvImpuestosR(ir_Factor, 0).Value = ""
            dgvImpuestosR(ir_LocalOFederal, 0).Value = ""
            txtTotImpRet.Text = Format(0, "###,###,###,##0.00")
            rsData.Close()
        End If

        dgvImpuestosT.Rows.Clear()
        rsData = oMantImpuestos.ConsultaDatosImpuestos(pBaseDeDatos, pServidor, "T")
        If rsData.HasRows Then
            LlenarDGVImpTra(rsData)
        Else
            With dgvImpuestosT
                Dim Vacio(gp_Total - 1) As String
                .Rows.Add(Vacio)
            End With
            dgvImpuestosT(it_Impuesto, 0).Value = ""
            dgvImpuestosT(it_Porcentaje, 0).Value = ""
            dgvImpuestosT(it_IncluirImpuesto, 0).Value = False
            dgvImpuestosT(it_Descripcion, 0).Value = ""
            dgvImpuestosT(it_RangoOFijo, 0).Value = ""
            dgvImpuestosT(it_ValorMinimo, 0).Value = "0"
            dgvImpuestosT(it_ValorMaximo, 0).Value = "0"
            dgvImpuestosT(it_Factor, 0).Value = ""
            dgvImpuestosT(it_LocalOFederal, 0).Value = ""
            txtTotImpTra.Text = Format(0, "###,###,###,##0.00")
            rsData.Close()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the withheld-tax grid from an open reader and closes that reader, so the caller
    ''' must not use it afterwards. The grid is hidden and disabled while rows are added, then shown
    ''' again.
    ''' </summary>
    Private Sub LlenarDGVImpRet(ByVal rsData As SqlClient.SqlDataReader)
        Dim rsData2 As SqlClient.SqlDataReader = Nothing
        Dim B As Integer = 0

        dgvImpuestosR.Visible = False

        dgvImpuestosR.Rows.Clear()
        dgvImpuestosR.Enabled = False
        Do While rsData.Read()
            ' The grid was just cleared, so row B is always the row added here, and B counts rows
            ' read.
            dgvImpuestosR.Rows.Add(New String(gp_Total - 1) {})
            dgvImpuestosR(ir_Impuesto, B).Value = rsData("Impuesto").ToString.Trim
            dgvImpuestosR(ir_Porcentaje, B).Value = rsData("Porcentaje").ToString.Trim

            ' Each tax loads unchecked, so none is included until the user selects it.
            dgvImpuestosR(ir_IncluirImpuesto, B).Value = False

            dgvImpuestosR(ir_Descripcion, B).Value = rsData("Descripcion").ToString.Trim
            dgvImpuestosR(ir_RangoOFijo, B).Value = rsData("RangoOFijo").ToString.Trim
            dgvImpuestosR(ir_ValorMinimo, B).Value = rsData("ValorMinimo").ToString.Trim
            dgvImpuestosR(ir_ValorMaximo, B).Value = rsData("ValorMaximo").ToString.Trim
            dgvImpuestosR(ir_Factor, B).Value = rsData("Factor").ToString.Trim
            dgvImpuestosR(ir_LocalOFederal, B).Value = rsData("LocalOFederal").ToString.Trim

            B = B + 1
        Loop

        ' Totals are computed once, after every row is in the grid.
        SumarizaImpuestosRetenidos()

        rsData.Close()
        dgvImpuestosR.Enabled = True
        dgvImpuestosR.Visible = True
    End Sub
    ''' <summary>
    ''' Same as LlenarDGVImpRet, but for transferred taxes, with it_ columns and
    ''' SumarizaImpuestosTrasladados.
    ''' </summary>
    Private Sub LlenarDGVImpTra(ByVal rsData As SqlClient.SqlDataReader)
        Dim rsData2 As SqlClient.SqlDataReader = Nothing
        Dim B As Integer = 0

        dgvImpuestosT.Visible = False

        dgvImpuestosT.Rows.Clear()
        dgvImpuestosT.Enabled = False
        Do While rsData.Read()
            dgvImpuestosT.Rows.Add(New String(gp_Total - 1) {})
            dgvImpuestosT(it_Impuesto, B).Value = rsData("Impuesto").ToString.Trim
            dgvImpuestosT(it_Porcentaje, B).Value = rsData("Porcentaje").ToString.Trim
            dgvImpuestosT(it_IncluirImpuesto, B).Value = False
            dgvImpuestosT(it_Descripcion, B).Value = rsData("Descripcion").ToString.Trim
            dgvImpuestosT(it_RangoOFijo, B).Value = rsData("RangoOFijo").ToString.Trim
            dgvImpuestosT(it_ValorMinimo, B).Value = rsData("ValorMinimo").ToString.Trim
            dgvImpuestosT(it_ValorMaximo, B).Value = rsData("ValorMaximo").ToString.Trim
            dgvImpuestosT(it_Factor, B).Value = rsData("Factor").ToString.Trim
            dgvImpuestosT(it_LocalOFederal, B).Value = rsData("LocalOFederal").ToString.Trim
            B = B + 1
        Loop

        SumarizaImpuestosTrasladados()

        rsData.Close()
        dgvImpuestosT.Enabled = True
        dgvImpuestosT.Visible = True
    End Sub
    Private Sub LlenarDGVTotales(ByVal rsData As SqlClient.SqlDataReader)

    End Sub
#End Region

#Region "HABILITAR CONTROLES"
    ''' <summary>
    ''' Builds payment rows into Grid and returns the paid amount and balance through Pagado and
    ''' Saldo. With no payment made, or with the credit fully paid, the schedule is rebuilt from
    ''' scratch: 1000 over 3 payments gives 333.33, 333.33 and 333.34. NumeroDePagos must be at
    ''' least 1 in those branches, since Decimal division by zero throws.
    ''' </summary>
    Private Sub LlenarGridPagos(ByVal NumeroDePagos As Integer,
                                ByVal ACredito As Decimal,
                                ByRef Grid As DataGridView,
                                ByVal APartirDe As Date,
                                ByRef Pagado As Decimal,
                                ByRef Saldo As Decimal)
        Dim NoPago As Integer = 0
        Dim FechaAux As Date = CDate(Nothing)
        Dim Equivalencia As Integer = 0
        Dim CRecurrente As Decimal = 0.0

        Dim PagoRecurrente As String = ""
        Dim IAN As String = ""
        Dim PagareNo As String = ""
        Dim FechaAnticipo As Date = CDate(Nothing)
        Dim MontoAnticipo As Decimal = 0.0
        Dim TipoPago As String = ""


        Dim Diferencia As Decimal = 0.0
        Dim NoHayCuenta As Integer = 0
        Dim ACredito2 As Decimal = ACredito
        Dim Pagado2 As Decimal = Pagado
        Dim Saldo2 As Decimal = 0.0

        ' Period length in days: 0 when no period is selected, which gives every payment the same
        ' date.
        Equivalencia = ObtenerEquivalenciaEnDias()
        FechaAux = APartirDe
        If Pagado2 = ACredito Then
            ' Format rounds the share to two decimals before it is stored as a Decimal. Diferencia
            ' keeps the rounding remainder (1000 − 3 × 333.33 = 0.01), which is added to the last
            ' payment.
            CRecurrente = Format((ACredito / NumeroDePagos), "###,###,###,##0.00")
            Diferencia = ACredito - (CRecurrente * NumeroDePagos)
            ' These branches clear dgvDetalleDePagos directly; the only caller passes that same
            ' grid as Grid.
            dgvDetalleDePagos.Rows.Clear()

        ElseIf Pagado2 = 0 Then
            CRecurrente = Format((ACredito / NumeroDePagos), "###,###,###,##0.00")
            Diferencia = ACredito - (CRecurrente * NumeroDePagos)
            dgvDetalleDePagos.Rows.Clear()
        Else
            ' Walks the rows backwards so that RemoveAt does not shift rows not yet visited.
            ' Column 7 holds the amount paid on a row; rows with a zero or non-numeric amount are
            ' dropped, and the others are counted in NoHayCuenta.
            For X = Grid.Rows.Count - 1 To 0 Step -1
                If IsNumeric(Grid(7, X).Value) Then
                    If Grid(7, X).Value = 0 Then
                        Grid.Rows.RemoveAt(X)
                    Else
                        NoHayCuenta = NoHayCuenta + 1
                    End If
                Else
                    Grid.Rows.RemoveAt(X)
                End If
            Next
            ' The paid payments stay as the first rows: the balance is spread over the others,
            ' which fall due from the period after the last paid one.
            FechaAux = DateAdd("d", Equivalencia * NoHayCuenta, FechaAux)
            ' Divides the unpaid amount over the remaining payments, with at least 1 as divisor.
            ' For example, credit 900, 300 paid over one kept row, and 3 payments gives 600 / 2 =
            ' 300 each.
            CRecurrente = Format(((ACredito2 - Pagado2) / Math.Max(NumeroDePagos - NoHayCuenta, 1)), "###,###,###,##0.00")
            Diferencia = ACredito2 - Pagado2 - (CRecurrente * (NumeroDePagos - NoHayCuenta))

        End If

        Grid.Visible = False
        ' Numbering continues after the kept rows: with 1 kept row and 3 payments, the new rows
        ' are 002 and 003.
        NoPago = Grid.Rows.Count

        Do While NoPago < NumeroDePagos
            With Grid
                NoPago = NoPago + 1
                ' Each new date is one period after the previous one; with 30 days, the first new
                ' payment falls 30 days after APartirDe (or after the last kept row) and the next
                ' one 60 days after.
                FechaAux = DateAdd("d", Equivalencia, FechaAux)
                If NoPago = NumeroDePagos Then
                    CRecurrente = CRecurrente + Diferencia
                End If

                ' Nine cells per row: number, due date, amount, then blank recurrence, IAN and
                ' note fields. The advance date is blank because FechaAnticipo keeps year 1, the
                ' advance amount is 0.00, and the payment type is blank.
                Dim Extras() As String = {Format(NoPago, "000"),
                                          Format(FechaAux, "yyyy-MM-dd"),
                                          Format(CRecurrente, "###,###,###,##0.00"),
                                          PagoRecurrente,
                                          IAN,
                                          PagareNo,
                                          IIf(Year(FechaAnticipo) = 1, "", Format(FechaAnticipo, "yyyy-MM-dd")),
                                          Format(MontoAnticipo, "###,###,###,##0.00"),
                                          TipoPago}

                Pagado2 = Pagado2 + MontoAnticipo
                .Rows.Add(Extras)
            End With
        Loop
        Grid.AutoResizeColumns()
        Grid.Visible = True
        ' Pagado and Saldo are overwritten, not added to. MontoAnticipo stays 0 here, so Pagado
        ' returns the amount passed in and Saldo returns ACredito less it.
        Saldo2 = ACredito2 - Pagado2
        Pagado = Pagado2
        Saldo = Saldo2

    End Sub

#End Region

    ''' <summary>
    ''' Enables the warehouse, date and note/invoice radio buttons per Habilitar. The other fields
    ''' depend on the checked radio and the mode: an invoice opens series, invoice number and XML
    ''' reading, a note opens the note number, and both only while adding or modifying.
    ''' </summary>
    Private Sub HabilitarControlesGenerales(ByVal Habilitar As Boolean)
        cboAlmacenes.Enabled = Habilitar
        dtpFechaFactura.Enabled = Habilitar
        rbNota.Enabled = Habilitar
        rbFactura.Enabled = Habilitar

        If rbFactura.Checked Then
            If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                tbNota.Enabled = False
                btnLeerXML.Enabled = True
                tbSerie.Enabled = True
                tbFactura.Enabled = True
                tbOrdenDeCompra.Enabled = True
            Else
                tbNota.Enabled = False
                btnLeerXML.Enabled = False
                tbSerie.Enabled = False
                tbFactura.Enabled = False
                tbOrdenDeCompra.Enabled = False
            End If
        Else
            If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                tbNota.Enabled = True
                btnLeerXML.Enabled = False
                tbSerie.Enabled = False
                tbFactura.Enabled = False
            Else
                tbNota.Enabled = False
                btnLeerXML.Enabled = False
                tbSerie.Enabled = False
                tbFactura.Enabled = False
            End If
        End If
        ' Set after the branches, so Habilitar alone decides the purchase-order box whatever the
        ' branches above set.
        tbOrdenDeCompra.Enabled = Habilitar
    End Sub
    ''' <summary>
    ''' Switches the three assignment check boxes together.
    ''' </summary>
    Private Sub HabilitarControlesDeAfectacion(ByVal Habilitar As Boolean)
        chbOmitir.Enabled = Habilitar
        chbEmasP.Enabled = Habilitar
        chbEen0EmasP.Enabled = Habilitar
    End Sub
    ''' <summary>
    ''' Switches the manual note-entry fields, including the unit combo, together.
    ''' </summary>
    Private Sub HabilitarCamposDeCapturaDeNota(ByVal Habilitar As Boolean)
        tbCNoIdentificacion.Enabled = Habilitar
        tbCDescripcion.Enabled = Habilitar
        tbCCantidad.Enabled = Habilitar
        cboCClaveDeUnidad.Enabled = Habilitar
        tbCPUnitario.Enabled = Habilitar
        tbCTotal.Enabled = Habilitar

    End Sub
    Private Sub HabilitarControlesDetalleDeProductos(ByVal Habilitar As Boolean)

    End Sub
    ''' <summary>
    ''' Switches the six total boxes together; they are disabled for new accounts and consultation,
    ''' and enabled when modifying.
    ''' </summary>
    Private Sub HabilitarControlesTotalesDDP(ByVal Habilitar As Boolean)
        tbSubTotal.Enabled = Habilitar
        tbDescuento.Enabled = Habilitar
        tbImpuestosT.Enabled = Habilitar
        tbImpuestosR.Enabled = Habilitar
        tbOtros.Enabled = Habilitar
        tbTotal.Enabled = Habilitar
    End Sub
    ''' <summary>
    ''' Switches the advance, number of payments, period and start-date inputs used by
    ''' DistribuirPagos.
    ''' </summary>
    Private Sub HabilitarControlesPagos(ByVal Habilitar As Boolean)
        tbAnticipo.Enabled = Habilitar
        numAPagarEn.Enabled = Habilitar
        cmbPeriodoDeTiempo.Enabled = Habilitar
        dtpAPartirDe.Enabled = Habilitar
    End Sub
    ''' <summary>
    ''' For each row checked in gp_EmasP or column 16, copies the code in column 1 into gp_Buscar
    ''' and looks up its stock in the current warehouse. Found rows get their stock and turn light
    ''' sea green; rows not found get an empty code, stock 0, and turn orange.
    ''' </summary>
    Private Sub HomologarCodigos(ByVal Grid As DataGridView)
        Dim rsExistencias As SqlClient.SqlDataReader = Nothing

        For I = 0 To Grid.Rows.Count - 1
            If Grid(gp_EmasP, I).Value = True Or Grid(16, I).Value = True Then
                Grid(gp_Buscar, I).Value = Grid(1, I).Value
                rsExistencias = oMantExistencias.ConsultaDatosExistencia(pBaseDeDatos, pServidor, Almacen, Grid(gp_Buscar, I).Value)
                If rsExistencias.HasRows Then
                    rsExistencias.Read()
                    Grid(gp_Existencia, I).Value = rsExistencias("Existencia")
                    Grid.Rows.Item(I).DefaultCellStyle.BackColor = Color.LightSeaGreen
                Else
                    Grid(gp_Buscar, I).Value = ""
                    Grid(gp_Existencia, I).Value = 0
                    Grid.Rows.Item(I).DefaultCellStyle.BackColor = System.Drawing.Color.Orange
                End If
                ' One reader is opened and closed per checked row, so none stays open across
                ' iterations.
                rsExistencias.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Abre la cuenta del proveedor; la base de datos da su número, que se muestra en tbCuenta.
    ''' </summary>
    Private Sub CrearRegistro()
        ' Only the first returned row is read. "OK" in Resultado stores Llave in Cuenta, other
        ' values show the error code, and no row leaves Cuenta unchanged with no message.
        Dim DatosLeidos As SqlClient.SqlDataReader = Nothing

        DatosLeidos = oMantCXP.CrearRegistro(pBaseDeDatos, pServidor, pProveedor, pNombreDeUsuario, Format(Now, MascaraFechaAMD))
        If DatosLeidos.Read() Then
            If DatosLeidos.Item("Resultado") = "OK" Then
                Cuenta = DatosLeidos.Item("Llave")
            Else
                MsgBox("Ha ocurrido un error al crear la cuenta por pagar. " & DatosLeidos.Item("Codigo de error").ToString.Trim, MsgBoxStyle.Exclamation, "CREAR CUENTA")
            End If
        End If
        DatosLeidos.Close()
    End Sub

    ''' <summary>
    ''' Returns 0 when no period is selected, so callers never index ArrEquivalencias with -1.
    ''' </summary>
    Private Function ObtenerEquivalenciaEnDias() As Integer
        If cmbPeriodoDeTiempo.SelectedIndex < 0 Then Return 0
        Return ArrEquivalencias(cmbPeriodoDeTiempo.SelectedIndex)
    End Function

    ''' <summary>
    ''' Fills the warehouse, unit and tax lists and loads general and warehouse data before the mode
    ''' dispatch, so later steps find the lists populated.
    ''' </summary>
    Public Sub InicializarControl()
        rbNota.Checked = True

        LlenarComboAlmacenes()

        LlenarComboDeUnidades()
        LlenarGridsDeImpuestos()
        ConsultaDatosGenerales()
        ConsultaDatosAlmacen()

        ' Without permission, the warehouse is fixed to AlmacenPoliticas and locked.
        If PermitirSeleccionarAlmacen Then
            cboAlmacenes.Enabled = True
        Else
            cboAlmacenes.Text = AlmacenPoliticas
            cboAlmacenes.Enabled = False
        End If

        If pProcesoDeOperacion = 0 Then
        ElseIf pProcesoDeOperacion = 1 Then
            Dim rsPDT As SqlClient.SqlDataReader = Nothing
            ' Modes 1 and ConsultandoRegistro both open the account read-only.
            ControlesConsultandoCuenta()
        ElseIf pProcesoDeOperacion = AgregandoRegistro Then 'Capturar nuevo registro
            ' The account is created before the controls are reset, so Cuenta is set when capture
            ' begins.
            CrearRegistro()
            ControlesNuevoRegistro()
            If PermitirSeleccionarAlmacen Then
                cboAlmacenes.Focus()
            Else
                dtpFechaFactura.Focus()
            End If
        ElseIf pProcesoDeOperacion = ConsultandoRegistro Then 'Consulta
            ControlesConsultandoCuenta()
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then 'Modificar
            tbCuenta.Text = pCuenta
            ' The mode is held at 0 during btnAceptarClick and ControlesModificandoNota, then
            ' restored. While it is 0, HabilitarControlesGenerales takes its non-editing branches,
            ' and DistribuirPagos and HabilitarBotonIngresar do nothing.
            pProcesoDeOperacion = 0
            btnAceptarClick()
            ControlesModificandoNota()
            pProcesoDeOperacion = ModificandoRegistro
            If PermitirSeleccionarAlmacen Then
                cboAlmacenes.Focus()
            Else
                dtpFechaFactura.Focus()
            End If
        ElseIf pProcesoDeOperacion = 4 Then 'Consulta de nota
            tbCuenta.Text = pCuenta
            ' As in modifying, mode 0 is held while the account loads and the controls are locked,
            ' then restored to 4.
            pProcesoDeOperacion = 0
            btnAceptarClick()
            ControlesConsultandoCuenta()
            pProcesoDeOperacion = 4
        ElseIf pProcesoDeOperacion = 5 Then 'Eliminar 
        End If

    End Sub

    ''' <summary>
    ''' Loads product rows from an XML file into dgvProductos. All parsed structures are reset
    ''' first, so values from an earlier file cannot remain if parsing stops partway.
    ''' </summary>
    Private Sub ImportarArchivo(ByVal Archivo As String)

        Comprobante = Nothing
        Relacionados = Nothing
        Relacionado = Nothing
        Emisor = Nothing
        Receptor = Nothing
        Concepto = Nothing
        ConImpT = Nothing
        ConImpR = Nothing
        ConIA = Nothing
        ConCP = Nothing
        ConCC = Nothing
        ConPT = Nothing
        ConPTIA = Nothing
        Impuestos = Nothing
        ImpR = Nothing
        ImpT = Nothing
        Complemento = Nothing
        Addenda = Nothing

#Region "Limpiar totales"
        LimpiarControlesTotalesDDP()
#End Region

#Region "Cargar detalle de productos"
        ' DoEvents lets the wait cursor appear before parsing starts.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        dgvProductos.DataSource = Nothing
        dgvProductos.Rows.Clear()

        'Se procesa el XML para obtener la información
        If Not ProcesarXMLxManual(Archivo, Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' CargandoGrid is true only while rows are being added.
        CargandoGrid = True
        ' Concepto.Cantidad sets the row count; the other Concepto arrays and ConImpR and ConImpT
        ' importe are read at the same index, so they must be at least as long.
        For I As Integer = 0 To UBound(Concepto.Cantidad)
            ' The row array has gp_Buscar cells, so gp_Total and gp_ClaveSAT must be below
            ' gp_Buscar. Cell 0 holds the zero-based concept index.
            Dim IncialBuscar(0 To gp_Buscar - 1) As Object
            IncialBuscar(0) = I
            IncialBuscar(1) = Concepto.NoIdentificacion(I)
            IncialBuscar(2) = Concepto.Descripcion(I)
            IncialBuscar(3) = Concepto.Cantidad(I)
            IncialBuscar(4) = Concepto.ClaveUnidad(I)
            IncialBuscar(5) = Concepto.Unidad(I)
            IncialBuscar(6) = Concepto.ValorUnitario(I)
            IncialBuscar(7) = Concepto.Descuento(I)
            IncialBuscar(8) = ConImpR.importe(I)
            IncialBuscar(9) = ConImpT.importe(I)
            IncialBuscar(gp_Total) = Concepto.Importe(I)
            IncialBuscar(gp_ClaveSAT) = Concepto.ClaveProdServ(I)

            dgvProductos.Rows.Add(IncialBuscar)

        Next
        CargandoGrid = False

        dgvProductos.AutoResizeColumns()
        Me.Cursor = Cursors.Default
        Application.DoEvents()
#End Region
    End Sub

    ''' <summary>
    ''' Resets note entry: quantity uses three decimals, price and total use two, and no unit is
    ''' selected.
    ''' </summary>
    Private Sub LimpiarControlesCapturaNota()
        tbCNoIdentificacion.Text = ""
        tbCDescripcion.Text = ""
        tbCCantidad.Text = Format(0, "0.000")
        cboCClaveDeUnidad.SelectedIndex = -1
        tbCPUnitario.Text = Format(0, "0.00")
        tbCTotal.Text = Format(0, "0.00")
    End Sub

    Private Sub LimpiarControlesDatosGenerales()
        dtpFechaFactura.Value = Now
        tbNota.Text = ""
        tbSerie.Text = ""
        tbFactura.Text = ""
        tbOrdenDeCompra.Text = ""

    End Sub
    Private Sub LimpiarControlesDetalleDeProductos()
        dgvProductos.Rows.Clear()
    End Sub
    Private Sub LimpiarControlesDeImpuestos()
        dgvImpuestosR.Rows.Clear()
        dgvImpuestosT.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Zeroes the six total boxes; ImportarArchivo calls this before parsing too.
    ''' </summary>
    Private Sub LimpiarControlesTotalesDDP()
        tbSubTotal.Text = "0.00"
        tbDescuento.Text = "0.00"
        tbImpuestosT.Text = "0.00"
        tbImpuestosR.Text = "0.00"
        tbOtros.Text = "0.00"
        tbTotal.Text = "0.00"
    End Sub
    ''' <summary>
    ''' Resets payments: the payment count goes to its minimum and no period is selected, so
    ''' DistribuirPagos does nothing until a period is chosen.
    ''' </summary>
    Private Sub LimpiarControlesPagos()
        tbTotalAPagar.Text = "0.00"
        tbAnticipo.Text = "0.00"
        tbCreditoPor.Text = "0.00"
        numAPagarEn.Value = numAPagarEn.Minimum
        cmbPeriodoDeTiempo.SelectedIndex = -1
        dtpAPartirDe.Value = Now
        dgvDetalleDePagos.Rows.Clear()
        tbTotalPagado.Text = "0.00"
        tbSaldo.Text = "0.00"

    End Sub
    ''' <summary>
    ''' Deselects every row and unchecks the include flag in both tax grids.
    ''' </summary>
    Private Sub LimpiarElementosSeleccionadosIntereses()
        LimpiarElementosSeleccionadosInteresesR()
        LimpiarElementosSeleccionadosInteresesT()
    End Sub
    Private Sub LimpiarElementosSeleccionadosInteresesR()
        For X = 0 To dgvImpuestosR.Rows.Count - 1
            dgvImpuestosR.Rows.Item(X).Selected = False
            dgvImpuestosR(ir_IncluirImpuesto, X).Value = False
        Next
    End Sub
    Private Sub LimpiarElementosSeleccionadosInteresesT()
        For X = 0 To dgvImpuestosT.Rows.Count - 1
            dgvImpuestosT.Rows.Item(X).Selected = False
            dgvImpuestosT(it_IncluirImpuesto, X).Value = False
        Next
    End Sub
    ''' <summary>
    ''' Each item is "Nombre;Almacen". The list is rebuilt only when the query returns rows;
    ''' otherwise the current items stay, and the reader is closed in both cases.
    ''' </summary>
    Private Sub LlenarComboAlmacenes()
        Dim rsAlmacenes As SqlClient.SqlDataReader = Nothing

        rsAlmacenes = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        If rsAlmacenes.HasRows Then
            cboAlmacenes.HoldFields()
            cboAlmacenes.ClearItems()
            Do While rsAlmacenes.Read()
                cboAlmacenes.AddItem(rsAlmacenes("Nombre").ToString.Trim & ";" & rsAlmacenes("Almacen"))
            Loop
        End If
        rsAlmacenes.Close()
    End Sub
#Region "HomologarCodigos"

#End Region

End Class
