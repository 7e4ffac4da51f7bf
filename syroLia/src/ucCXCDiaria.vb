''' <summary>
''' Shows a daily collection matrix of credits and lets the cashier pay one instalment from it, then
''' print a receipt or note or issue an electronic invoice with a payment complement.
''' LlenarMatrizDeCobranza loads the summary totals and a grid with one row per credit. The grid's
''' date columns hold instalment due dates, colored against today, and the name box filters its
''' rows. Clicking a date cell runs ObtenerInformacionDeAbono to accept only the next unpaid
''' instalment, MuestraLaVentanaDeRegistroDePago to capture and save the payment, and
''' RegistrarElPagoDelAbono for the printout; the click then clears the p result fields and reloads
''' the grid. Every database call reads pServidor and pBaseDeDatos, so the host must set the
''' write-only properties before any search or date change.
''' </summary>
Public Class ucCXCDiaria

    'Declaracion de eventos para el mantenimiento
    Public Event CerrarElControl()

    'Declaración de las clases que se usan en el formulario
    Private oMantCXC As New evdeRia.clsMantCXC
    ''' <summary>
    ''' Only its SoloLetrasYNumeros key filter is used in this class.
    ''' </summary>
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' GenerarNota assigns a fresh instance before each print.
    ''' </summary>
    Private oImpNota As New clsImprimirNota.clsImprimirNota

    'Declaración de las variables que se usan en el formulario
    Dim ArrClientes() As String = Nothing
    ''' <summary>
    ''' Load sets dtpFechaActual to Now, which raises ValueChanged; while this flag is True that
    ''' change does not load the matrix.
    ''' </summary>
    Dim Cargando As Boolean = True
    ''' <summary>
    ''' Dates go to the queries in this form, and the date column headers and cell values are
    ''' compared in it too. Because yyyy-MM-dd text sorts in the same order as the dates it holds,
    ''' plain string comparison is enough to tell past, today and future.
    ''' </summary>
    Private Const MascaraDeFecha As String = "yyyy-MM-dd"
    ''' <summary>
    ''' Format mask for the three summary totals: two fixed decimals with group separators, so
    ''' 1234.5 shows as 1,234.50 in a culture that groups with commas.
    ''' </summary>
    Private Const MascaraDeMoneda As String = "###,###,###,###,##0.00"

    'Conteo de Columnas del DataGrid MatrizDeCobranza
    Private Const dgv_Cliente As Integer = 0
    ''' <summary>
    ''' The dgv_ indexes follow the column order of the Matriz table, because each grid row is added
    ''' straight from a DataRow's ItemArray; a change in that table's column order needs matching
    ''' changes here.
    ''' </summary>
    Private Const dgv_Nombre As Integer = 1
    Private Const dgv_Credito As Integer = 2
    Private Const dgv_SdoInsoluto As Integer = 3
    ''' <summary>
    ''' Instalment amount column: it is built with currency format but hidden.
    ''' </summary>
    Private Const dgv_ImpAbono As Integer = 4
    ''' <summary>
    ''' Invoice CFDI version column: it is hidden, but the click handler reads it to decide how
    ''' instalments count as paid and which invoice path runs.
    ''' </summary>
    Private Const dgv_VFactura As Integer = 5
    Private Const dgv_LFactura As Integer = 6
    Private Const dgv_NFactura As Integer = 7
    ''' <summary>
    ''' First date column.
    ''' </summary>
    Private Const dgv_ColsFijas As Integer = 8

    'Conteo de columnas del DataGrid DataGridDePago 
    Private Const gdm_Moneda As Integer = 0
    ''' <summary>
    ''' The gdm_ indexes address the first dimension of pMonedaExtranjera; each foreign-currency row
    ''' is one position along the second dimension.
    ''' </summary>
    Private Const gdm_Importe As Integer = 2
    Private Const gdm_TipoDeCambio As Integer = 3
    Private Const gdm_ValorMXN As Integer = 4

    'Conteo de Columnas del DataGrid Pagos
    Public Const gd_FecOper As Integer = 0
    Public Const gd_HorOper As Integer = 1
    Public Const gd_CveSPEI As Integer = 2
    Public Const gd_TipoCadenaPago As Integer = 3
    Public Const gd_CertPago As Integer = 4
    Public Const gd_CadPago As Integer = 5
    Public Const gd_SelloPago As Integer = 6

    ''' <summary>
    ''' The gd_ indexes address the first dimension of pDocumentos as returned by the capture
    ''' dialog; each document is one position along the second dimension.
    ''' </summary>
    Public Const gd_Documento As Integer = 7
    Public Const gd_CveFormaPago As Integer = 8
    Public Const gd_FormaPago As Integer = 9
    Public Const gd_ENumInst As Integer = 10
    Public Const gd_ENomInst As Integer = 11
    Public Const gd_ENombre As Integer = 12
    Public Const gd_ERFC As Integer = 13
    Public Const gd_ETpoDeCta As Integer = 14
    Public Const gd_ECuenta As Integer = 15
    Public Const gd_RNumInst As Integer = 16
    Public Const gd_RNomInst As Integer = 17
    Public Const gd_RNombre As Integer = 18
    Public Const gd_RRFC As Integer = 19
    Public Const gd_RTpoDeCta As Integer = 20
    Public Const gd_RCuenta As Integer = 21
    Public Const gd_RConcepto As Integer = 22
    Public Const gd_RIVA As Integer = 23
    Public Const gd_RValor As Integer = 24
    Public Const gd_Moneda As Integer = 25
    Public Const gd_TipoDeCambio As Integer = 26
    Public Const gd_ReqValLoc As Integer = 27
    Public Const gd_Borrar As Integer = 28
    ''' <summary>
    ''' Count of gd_ positions, one more than gd_Borrar.
    ''' </summary>
    Public Const gd_Columnas As Integer = 29

    'Variables resultado del pago
    Private pFechaDePago As String = ""
    ''' <summary>
    ''' The p fields receive the capture dialog's results in MuestraLaVentanaDeRegistroDePago, and
    ''' LimpiarCamposResultadoDeCapturaPago resets them after each click; a Decimal set to Nothing
    ''' holds zero.
    ''' </summary>
    Private pHoraDePago As String = ""
    Private pMetodoDePago = Nothing
    Private pImporteMN As Decimal = Nothing
    Private pImporteEnVales As Decimal = Nothing
    Private pValorAceptado As Decimal = Nothing
    Private pComisionPorVales As Decimal = Nothing
    Private pTotalME As Decimal = Nothing
    Private pMonedaExtranjera(,) = Nothing
    Private pAcumuladoDeNDC As Decimal = Nothing
    Private pSumaDeNDC As Decimal = Nothing
    Private pSumaDeDocumentos As Decimal = Nothing
    Private pDocumentos(,) = Nothing
    Private pPagoInicial As Decimal = Nothing
    Private pCantidadDeAbonos As Integer = Nothing
    Private pSaldoACredito As Decimal = Nothing
    Private pPeriodoDeTiempo As Integer = Nothing
    Private pAPartirDe = ""
    Private pObservaciones As String = ""
    Private pPagos(,) = Nothing
    Private pPuntosAcumulados As Decimal = Nothing
    Private pPuntosRequeridos As Decimal = Nothing
    Private pSaldoEnPuntos As Decimal = Nothing
    Private pTotalDelPago As Decimal = Nothing
    Private pCambio As Decimal = Nothing
    ''' <summary>
    ''' Keeps a copy of the capture's ending code; MuestraLaVentanaDeRegistroDePago branches on the
    ''' dialog's own CodigoDeFin, not on this copy.
    ''' </summary>
    Private pCodigoDeFin As String = "CANCELADO"

    'variables con informacion del servidro y base de datos actual de la empresa, usuario y perfil
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    Private pPrefijo As String = ""
    ''' <summary>
    ''' Passed to the 3.3 and 4.0 invoice generators as their demonstration flag.
    ''' </summary>
    Private pFacturacionDePrueba As Boolean = False

    ''' <summary>
    ''' The connection and user properties only store their values; every query and printout in the
    ''' class reads the stored fields.
    ''' </summary>
    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Used only as an argument when printing the note.
    ''' </summary>
    Public WriteOnly Property Prefijo As String
        Set(value As String)
            pPrefijo = value
        End Set
    End Property

    Public WriteOnly Property FacturacionDePrueba As Boolean
        Set(value As Boolean)
            pFacturacionDePrueba = value
        End Set
    End Property

    Private Sub ucCXCDiaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This raises ValueChanged while Cargando is still True, so no matrix loads here; the
        ' first load comes from a later date change or from Buscar.
        dtpFechaActual.Value = Now
        txtNombre.Text = ""
        Cargando = False
    End Sub

    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        ' The key is upper-cased only for this check; the character typed into the box is left as
        ' entered.
        Dim tecla As Short = Asc(UCase(e.KeyChar))

        ' Tecla Escape
        If tecla = 27 Then
        ElseIf tecla = 13 Then
            ' Tecla Enter
            Exit Sub
        ElseIf Not tecla = oProcGenerales.SoloLetrasYNumeros(tecla, False, True, True) Then
            ' A key is blocked unless SoloLetrasYNumeros hands back the same code; Escape and
            ' Enter are let through before that test.
            e.Handled = True
        End If
    End Sub

    Private Sub FiltrarGrid()
        'Se filtra por nombre.
        If txtNombre.Text.Trim > "" Then
            Dim mFila As Integer
            'Ocultamos todas las filas
            For mFila = 0 To dgvMatrizCXC.Rows.Count - 1
                dgvMatrizCXC.Rows(mFila).Visible = False
            Next mFila
            'Mostramos las filas que cumplen las condiciones
            For mFila = 0 To dgvMatrizCXC.Rows.Count - 1
                ' String.Contains is case-sensitive, so only names that hold the typed letters in
                ' the same case stay visible; the Nombre cell value is read late-bound.
                If dgvMatrizCXC.Item(dgv_Nombre, mFila).Value.Contains(txtNombre.Text.Trim) Then
                    dgvMatrizCXC.Rows(mFila).Visible = True
                End If
            Next mFila
        Else
            'Mostramos todas las filas
            For mFila As Integer = 0 To dgvMatrizCXC.Rows.Count - 1
                dgvMatrizCXC.Rows(mFila).Visible = True
            Next mFila
        End If
    End Sub

    Private Sub LlenarMatrizDeCobranza(Fecha As String)
        Dim DS As DataSet = Nothing
        Dim Arr() As String = Nothing
        Dim Posicion As Integer = 0
        txtNombre.Enabled = False
        ' The DataSet holds a Resumen table with the totals and may hold a Matriz table, whose
        ' column names after the fixed ones are due dates.
        DS = oMantCXC.DSInformacionDeCobranza(pBaseDeDatos, pServidor, Fecha)
        ' With no summary row, the name filter stays disabled and the three totals keep their
        ' previous text.
        If DS.Tables("Resumen").Rows.Count > 0 Then
            txtNombre.Enabled = True
            ' Totals come from the first Resumen row only.
            txtSXCR.Text = Format(DS.Tables("Resumen").Rows(0)("TotalPorPagarRetrazado"), MascaraDeMoneda)
            txtSXCH.Text = Format(DS.Tables("Resumen").Rows(0)("TotalAPagarHoy"), MascaraDeMoneda)
            txtSXCF.Text = Format(DS.Tables("Resumen").Rows(0)("TotalPorPagarFuturo"), MascaraDeMoneda)
        End If

        ' Without a Matriz table the grid is left as it was and a message is shown. A Matriz table
        ' with no rows skips the rebuild but still runs column hiding and resizing.
        If DS.Tables.Contains("Matriz") Then
            If DS.Tables("Matriz").Rows.Count > 0 Then

                ReDim Arr(DS.Tables("Matriz").Columns.Count)

                'Determina la ubicación de la fecha actual en la matriz
                For a As Integer = 0 To DS.Tables("Matriz").Columns.Count - 1
                    Arr(a) = DS.Tables("Matriz").Columns(a).ColumnName
                Next a

                ' Posicion is the index of the column named exactly like the selected date, or -1
                ' when that date has no column.
                Posicion = Array.IndexOf(Arr, Fecha)

                'Limpiar grid y columnas
                ' Mono's grid fails removing the current row when the rows above it are hidden (name filter).
                dgvMatrizCXC.CurrentCell = Nothing
                ' Rows are removed from last to first so the indexes still to visit do not shift.
                For Filas As Integer = dgvMatrizCXC.Rows.Count - 1 To 0 Step -1
                    dgvMatrizCXC.Rows.RemoveAt(Filas)
                Next Filas
                For Columnas As Integer = dgvMatrizCXC.Columns.Count - 1 To 0 Step -1
                    dgvMatrizCXC.Columns.RemoveAt(Columnas)
                Next Columnas

                ' Columns below dgv_ColsFijas become frozen text columns, so client, name and
                ' credit stay in view while scrolling; every later column is a button, so a due
                ' date can be clicked to pay it.
                For Columnas As Integer = 0 To DS.Tables("Matriz").Columns.Count - 1
                    If Columnas < dgv_ColsFijas Then
                        Dim NuevaColumnaDeTexto As New DataGridViewTextBoxColumn
                        NuevaColumnaDeTexto.HeaderText = Arr(Columnas)
                        NuevaColumnaDeTexto.Frozen = True
                        If Columnas = dgv_SdoInsoluto Or Columnas = dgv_ImpAbono Then
                            ' c2 is the .NET currency format with two decimals in the current
                            ' culture.
                            NuevaColumnaDeTexto.DefaultCellStyle.Format = "c2"
                            NuevaColumnaDeTexto.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        If Columnas = dgv_ImpAbono Then
                            ' The instalment amount travels with the row but is hidden; the amount
                            ' offered for payment comes from ObtenerInformacionDeAbono instead.
                            NuevaColumnaDeTexto.Visible() = False
                        End If
                        If Columnas = dgv_VFactura Then
                            NuevaColumnaDeTexto.Visible() = False
                        End If
                        dgvMatrizCXC.Columns.Add(NuevaColumnaDeTexto)
                    ElseIf Columnas >= dgv_ColsFijas Then
                        ' The button text is the cell's due date, and its header is the date
                        ' column name.
                        Dim NuevaColumnaDeBoton As New DataGridViewButtonColumn()
                        NuevaColumnaDeBoton.HeaderText = Arr(Columnas)
                        dgvMatrizCXC.Columns.Add(NuevaColumnaDeBoton)
                    End If
                Next Columnas

                Dim Fila As Integer = 0
                ReDim ArrClientes(DS.Tables("Matriz").Rows.Count)
                For Each r As DataRow In DS.Tables("Matriz").Rows
                    ArrClientes(Fila) = (r.Item("Nombre").ToString).Trim
                    ' Values land in columns by position, which is why the dgv_ indexes must match
                    ' the table's order.
                    dgvMatrizCXC.Rows.Add(r.ItemArray)
                    Fila += 1
                Next

                If DS.Tables("Matriz").Rows.Count > 0 Then
                    ' Today's date in the same yyyy-MM-dd form as the cell values, for the string
                    ' comparisons below.
                    Dim FechaHoy As String = Format(Now, MascaraDeFecha)

                    Try
                        ' Scrolls so the selected date appears six columns after the first
                        ' scrolled one; for example, Posicion 20 makes column 14 the first
                        ' scrolled column. When the result is not a valid column, as with -7 for a
                        ' missing date, the setter throws and the empty catch keeps the current
                        ' scroll.
                        dgvMatrizCXC.FirstDisplayedScrollingColumnIndex = Posicion - 6
                    Catch ex As Exception
                    End Try

                    'Cambia el color de fondo a las fechas del datagrid
                    For f As Integer = 0 To dgvMatrizCXC.Rows.Count - 1
                        For c As Integer = 0 To dgvMatrizCXC.Columns.Count - 1
                            ' Only non-empty date cells are colored; the index test keeps the
                            ' fixed columns plain.
                            If dgvMatrizCXC.Item(c, f).Value.ToString.Trim > "" And c >= dgv_ColsFijas Then
                                'Pinta rojo las que deben ser pagadas, azul las pendientes en el día de hoy
                                'y verde las que se pagaran despues de hoy.
                                If dgvMatrizCXC.Item(c, f).Value.ToString.Trim < FechaHoy Then
                                    dgvMatrizCXC.Item(c, f).Style.BackColor = Color.Red
                                ElseIf dgvMatrizCXC.Item(c, f).Value.ToString.Trim = FechaHoy Then
                                    dgvMatrizCXC.Item(c, f).Style.BackColor = Color.Blue
                                ElseIf dgvMatrizCXC.Item(c, f).Value.ToString.Trim > FechaHoy Then
                                    dgvMatrizCXC.Item(c, f).Style.BackColor = Color.Green
                                End If
                            End If
                        Next c
                    Next f
                End If
            End If
            'Oculta las columnas que tienen un level vacio
            OcultaColumnasVacias(True)
            'Ajusta el ancho de las columnas en el datagrid
            dgvMatrizCXC.AutoResizeColumns()
            dgvMatrizCXC.Refresh()
            ' Lets the grid repaint before the handler returns.
            Application.DoEvents()
        Else
            MsgBox("No se encontro informacion de creditos.", MsgBoxStyle.Information, "NO HAY PAGOS PENDIENTES")
        End If
    End Sub

    Private Sub dtpFechaActual_ValueChanged(sender As Object, e As EventArgs) Handles dtpFechaActual.ValueChanged
        If Cargando = False Then
            ' Runs only after Load has finished, so each later pick of a date reloads the matrix
            ' for that day.
            LlenarMatrizDeCobranza(Format(dtpFechaActual.Value, MascaraDeFecha))
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' The cell-click handler also calls this after a payment attempt to reload the grid.
        LlenarMatrizDeCobranza(Format(dtpFechaActual.Value, MascaraDeFecha))
    End Sub

    Private Sub dgvMatrizCXC_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMatrizCXC.CellClick
        Dim Cliente As Integer = 0
        Dim Nombre As String = ""
        Dim FoM As String = ""
        Dim UsoCFDICliente As String = ""
        Dim Credito As Integer = 0
        Dim FechaDeCobro = Nothing
        Dim VersionCFDIDeLaFactura = Nothing
        Dim Almacen As Integer = Nothing
        Dim Caja As Integer = Nothing
        Dim Operacion As Long = Nothing
        Dim ImporteDeAbono As Decimal = Nothing
        Dim oMantClientes As New evdeRia.clsMantClientes
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim Respuesta = Nothing
        Dim ImprimirTicket As String = "T"
        Dim ExisteCliente As Integer = 0

        ' Only date cells are payable: a click on the header row (index -1), on a fixed column or
        ' on a blank cell does nothing.
        If e.ColumnIndex >= dgv_ColsFijas Then 'cuando es columna de abonos
            If e.RowIndex >= 0 Then 'cuando es una fila valida.
                If (dgvMatrizCXC.Item(e.ColumnIndex, e.RowIndex).Value.ToString).Trim > "" Then
                    ' DefaultButton2 makes No the default, so pressing Enter declines.
                    If MsgBox("Desea realizar el pago de este abono..?", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "PAGAR ABONO") = MsgBoxResult.Yes Then
                        Cliente = dgvMatrizCXC.Item(dgv_Cliente, e.RowIndex).Value
                        Credito = dgvMatrizCXC.Item(dgv_Credito, e.RowIndex).Value
                        ' The clicked cell's due date is what ObtenerInformacionDeAbono matches to
                        ' find the instalment.
                        FechaDeCobro = dgvMatrizCXC.Item(e.ColumnIndex, e.RowIndex).Value

                        ' An empty version means the credit has no electronic invoice. In that
                        ' case ObtenerInformacionDeAbono counts instalments as paid by amount
                        ' alone, and the customer's person type and CFDI use are not read.
                        VersionCFDIDeLaFactura = dgvMatrizCXC.Item(dgv_VFactura, e.RowIndex).Value.ToString.Trim

                        'Consulta las descripciones del cliente 
                        DR = oMantClientes.ConsultaDatosClientes(pBaseDeDatos, pServidor, Cliente)
                        ' A customer who is not found only triggers a message; the flow goes on
                        ' with blank FoM and UsoCFDICliente.
                        If DR.HasRows = True Then
                            DR.Read()
                            If VersionCFDIDeLaFactura > "" Then
                                FoM = DR.Item("PersonaFisicaOMoral")
                                UsoCFDICliente = DR.Item("UsoCFDI").ToString.Trim
                            End If
                        Else
                            MsgBox("El cliente no ha sido localizado", MsgBoxStyle.Critical, "CLIENTE NO LOCALIZADO [CXCDIARIA]")
                        End If
                        DR.Close()

                        ' Returns the instalment number to pay, or 0 when the clicked date is not
                        ' the next unpaid instalment or is not found. Almacen, Caja, Operacion and
                        ' ImporteDeAbono are filled only when a number is returned.
                        ExisteCliente = ObtenerInformacionDeAbono(Credito, FechaDeCobro, VersionCFDIDeLaFactura, Almacen, Caja, Operacion, ImporteDeAbono)

                        If ExisteCliente > 0 Then
                            'Invoca el formulario para realizar la captura de pago
                            MuestraLaVentanaDeRegistroDePago(Cliente, Credito, ExisteCliente, ImporteDeAbono, Almacen, Caja, Operacion, Respuesta)
                            If Respuesta = "NORMAL" Then
                                'Registra el pago del abono
                                RegistrarElPagoDelAbono(Cliente, FoM, UsoCFDICliente, ImprimirTicket, Credito, ExisteCliente, ImporteDeAbono, VersionCFDIDeLaFactura, Almacen, Caja, Operacion)
                            End If

                            ' Clears the captured results so a later click cannot reuse them.
                            LimpiarCamposResultadoDeCapturaPago()
                        End If

                        ' Reloads the matrix after every confirmed click, whether or not a payment
                        ' was saved, so the colors and paid instalments match the database.
                        btnBuscar_Click(sender, e)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the capture dialog and, when something was paid, saves it in this order: re-record the
    ''' collection, record the payment, then foreign currencies and documents; each step runs only
    ''' when the previous one answered "OK". Results are copied into the p fields only when
    ''' TotalDelPago is above zero, so a zero capture leaves them and CodigoDeFin untouched. Public, as are
    ''' ObtenerInformacionDeAbono and RegistrarElPagoDelAbono: Cuentas por cobrar (brariLia.ucAbonosYProductos) pays the
    ''' instalment chosen there through them.
    ''' </summary>
    Public Sub MuestraLaVentanaDeRegistroDePago(Cliente As Integer, Credito As Integer, NumeroDeAbono As Integer, TotalAPagar As Decimal, Almacen As Integer, Caja As Integer, Operacion As Long, ByRef CodigoDeFin As Object)
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim oMantPagos As New evdeRia.clsMantPagos

        ' Type P with points off and zero empresa and secuencia sets up a payment capture for the
        ' instalment's operation.
        Dim ofrmCapturarPago As New clsCapturarPago.clsCapturaDePago
        With ofrmCapturarPago
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .TipoDeDocumento = "P"
            .Cliente = Cliente
            .Empresa = 0
            .Almacen = Almacen
            .Caja = Caja
            .Operacion = Operacion
            .Secuencia = 0
            .TotalEnPuntos = 0
            .TotalAPagar = TotalAPagar
            .NombreDeUsuario = pNombreDeUsuario
            .ManejaSistemaDePuntos = False
            .ImprimirTicket = "T"
            ' Opens the capture dialog; the results are read from its properties once this
            ' returns.
            .CapturarInformacion()

            If .TotalDelPago > 0 Then
                pFechaDePago = .FechaDePago
                pHoraDePago = .HoraDePago
                pMetodoDePago = .MetodoDePago
                pImporteMN = .ImporteMN
                pImporteEnVales = .ImporteEnVales
                pValorAceptado = .ValorAceptado
                pComisionPorVales = .ComisionPorVales
                pTotalME = .TotalME
                pMonedaExtranjera = .MonedaExtranjera
                pAcumuladoDeNDC = .AcumuladoDeNDC
                pSumaDeNDC = .SumaDeNDC
                pSumaDeDocumentos = .SumaDeDocumentos
                pDocumentos = .Documentos
                pPagoInicial = .PagoInicial
                ' An initial payment counts as one more instalment: PagoInicial 100 with
                ' CantidadDeAbonos 4 stores 5.
                pCantidadDeAbonos = IIf(.PagoInicial > 0, .CantidadDeAbonos + 1, .CantidadDeAbonos)
                pSaldoACredito = .SaldoACredito
                pPeriodoDeTiempo = .PeriodoDeTiempo
                pAPartirDe = .APartirDe
                pObservaciones = .Observaciones
                pPagos = .Pagos
                pPuntosAcumulados = .PuntosAcumulados
                pPuntosRequeridos = .PuntosRequeridos
                pSaldoEnPuntos = .SaldoEnPuntos
                pTotalDelPago = .TotalDelPago
                pCambio = .Cambio
                pCodigoDeFin = .CodigoDeFin

                ' CANCELADO, CREDITO and GNDC save nothing here and leave CodigoDeFin as the
                ' caller passed it.
                If .CodigoDeFin = "CANCELADO" Then
                    'Cancela el registro del proceso y sale del asistente

                ElseIf .CodigoDeFin = "NORMAL" Then

                    'Regraba el cobro del abono al credito
                    DR = oMantPagos.RegrabarCobroPorAbonoAlCredito(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, pFechaDePago, pHoraDePago, pNombreDeUsuario.Trim, Format(Now, MascaraDeFecha))

                    If DR.HasRows Then
                        DR.Read()
                        If DR.Item("Resultado") = "OK" Then
                            ' Each reader is closed before DR is reused for the next call.
                            DR.Close()
                            'Graba el pago del abono al credito
                            DR = oMantPagos.GrabarPagoPorAbonoAlCredito(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, TotalAPagar, pImporteMN, pImporteEnVales, pFechaDePago, pHoraDePago, pMetodoDePago)

                            If DR.HasRows Then
                                DR.Read()
                                If DR.Item("Resultado") = "OK" Then
                                    DR.Close()

                                    'Monedas Extranjeras
                                    For a As Integer = 0 To UBound(pMonedaExtranjera, 2)
                                        If Len(Trim(pMonedaExtranjera(gdm_Moneda, a))) > 0 Then
                                            DR = oMantPagos.GrabarPagoPorAbonoME(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, pMonedaExtranjera(gdm_Moneda, a), pMonedaExtranjera(gdm_Importe, a), pMonedaExtranjera(gdm_TipoDeCambio, a), pMonedaExtranjera(gdm_ValorMXN, a))
                                            DR.Close()
                                        End If
                                    Next a

                                    'Documentos del credito
                                    For x As Integer = 0 To UBound(pDocumentos, 2)
                                        ' Rows with a blank gd_FormaPago are skipped. The argument
                                        ' order follows GrabarPagoPorAbonoDocumentos, not the
                                        ' field order.
                                        If Len(Trim(pDocumentos(gd_FormaPago, x))) > 0 Then
                                            DR = oMantPagos.GrabarPagoPorAbonoDocumentos(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, pDocumentos(gd_FecOper, x), pDocumentos(gd_HorOper, x),
                                                                       pDocumentos(gd_CveSPEI, x), pDocumentos(gd_CertPago, x), pDocumentos(gd_CadPago, x), pDocumentos(gd_SelloPago, x), pDocumentos(gd_CveFormaPago, x), pDocumentos(gd_Documento, x), pDocumentos(gd_RValor, x), pDocumentos(gd_Moneda, x),
                                                                       pDocumentos(gd_TipoDeCambio, x), pDocumentos(gd_ENumInst, x), pDocumentos(gd_ERFC, x), pDocumentos(gd_ENombre, x), DBNull.Value,
                                                                       pDocumentos(gd_ETpoDeCta, x), pDocumentos(gd_ECuenta, x), pDocumentos(gd_TipoCadenaPago, x), DBNull.Value, pDocumentos(gd_RNumInst, x), pDocumentos(gd_RRFC, x), pDocumentos(gd_RNombre, x), DBNull.Value,
                                                                       pDocumentos(gd_RTpoDeCta, x), pDocumentos(gd_RCuenta, x), pDocumentos(gd_RConcepto, x), pDocumentos(gd_RIVA, x))
                                            DR.Close()

                                        End If
                                    Next x

                                End If
                            End If
                        End If
                    End If
                    ' Closes whichever reader the chain above last left open; closing an already
                    ' closed SqlDataReader does nothing.
                    DR.Close()

                    'ajuste de abonos
                    DR = oMantPagos.AjusteDeAbonosPorImporteDiferente(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, pNombreDeUsuario)
                    If DR.HasRows Then
                        DR.Read()
                        If DR.Item("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al realizar ajuste de abonos por importe diferente. Notifique a su administrador de sistemas.", MsgBoxStyle.Critical, "ERROR EN AJUSTE DE ABONOS")
                        ElseIf DR.Item("Resultado") = "OK" Then
                            DR.Close()
                            'ACTUALIZAR SALDO ANTERIOR EN CADA COBRO
                            DR = oMantCXC.ActualizaSaldoAnteriorEnCadaCobro(pBaseDeDatos, pServidor, Credito)
                            If DR.HasRows Then
                                DR.Read()
                                If DR.Item("Resultado") = "NOK" Then
                                    MsgBox("Ocurrio un error al actualizar saldo anterior en cada cobro. Notifique a su administrador de sistemas.", MsgBoxStyle.Critical, "ERROR EN AJUSTE DE ABONOS")
                                End If
                            End If
                            DR.Close()
                        End If
                    End If
                    DR.Close()

                    ' Only this path hands a code back to the caller, and that code is what lets
                    ' the cell-click handler go on to the printout.
                    CodigoDeFin = .CodigoDeFin
                ElseIf .CodigoDeFin = "CREDITO" Then
                ElseIf .CodigoDeFin = "GNDC" Then
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs after a NORMAL capture. PersonaFoM selects which CFDI uses are offered, and Almacen,
    ''' Caja and Operacion identify the note when option 2 is chosen.
    ''' </summary>
    Public Sub RegistrarElPagoDelAbono(Cliente As Integer, PersonaFoM As String, UsoCFDICliente As String, ImprimirTicket As String, Credito As Integer, NumeroDeAbono As Integer, TotalAPagar As Decimal,
                                        VersionCFDI As Object, Almacen As Integer, Caja As Integer, Operacion As Long)
        'Ejecuta las transacciones de la aplicación de un abono
        '-----------------------------------------------------------
        Dim oMantConsCatSAT As New evdeRia.clsConsCatSAT
        Dim DS As DataSet = Nothing
        Dim TipoDeRelacion As String = ""
        Dim vUUIDs(,) As Object
        Dim UsoCFDINuevo As String = ""
        Dim ofrmSeleccionDeImpresion As New frmSeleccionDeImpresion

        ' Loads the CFDI uses allowed for the customer's person type, for the selection dialog to
        ' offer.
        DS = oMantConsCatSAT.DSConsUsoCFDIPersFoMyTDRVisibleEnCajas(pBaseDeDatos, pServidor, PersonaFoM)
        With ofrmSeleccionDeImpresion
            .UcSeleccionDeImpresion1.BaseDeDatos = pBaseDeDatos
            .UcSeleccionDeImpresion1.Servidor = pServidor
            .UcSeleccionDeImpresion1.VentaOAbono = "A"
            .UcSeleccionDeImpresion1.DS = DS
            .UcSeleccionDeImpresion1.UsoCFDI = UsoCFDICliente
            .UcSeleccionDeImpresion1.Cliente = Cliente
            .UcSeleccionDeImpresion1.VersionCFDI = VersionCFDI

            .StartPosition = FormStartPosition.CenterScreen
            ' Modal; after it closes, the chosen option, relation type, related UUIDs and the
            ' possibly changed CFDI use are read from its control.
            .ShowDialog()

            TipoDeRelacion = .UcSeleccionDeImpresion1.TipoDeRelacion
            vUUIDs = .UcSeleccionDeImpresion1.UUIDRelacionados
            UsoCFDINuevo = .UcSeleccionDeImpresion1.UsoCFDI

            ' 0 prints nothing, 1 prints the payment comprobante for the credit, 2 prints the note
            ' of the instalment's operation, and 3 issues an electronic invoice.
            Select Case .UcSeleccionDeImpresion1.Respuesta
                Case 0

                Case 1
                    GenerarComprobanteDePago(Application.StartupPath, Credito)

                Case 2
                    GenerarNota(Application.StartupPath, Almacen, Caja, Operacion)

                Case 3
                    ' Only 3.3 and 4.0 invoices get a payment complement; any other version,
                    ' including blank, falls back to the printed comprobante.
                    Select Case VersionCFDI
                        Case "3.3", "4.0"
                            Dim FacturacionDePrueba As Boolean = pFacturacionDePrueba

                            'Actualiza el uso de CFDI en la tabla de clientes
                            ActualizaUsoCFDIxCliente(Cliente, UsoCFDINuevo)

                            'Actualiza los UUIDs involucrados en los pagos localmente
                            UUIDRelacionados(TipoDeRelacion, vUUIDs, Almacen, Caja, Operacion)

                            GenerarFacturaConComplementoDePago(Credito, NumeroDeAbono, FacturacionDePrueba, VersionCFDI)
                        Case Else
                            GenerarComprobanteDePago(Application.StartupPath, Credito)
                    End Select
            End Select
        End With
    End Sub

    Public Function ObtenerInformacionDeAbono(Credito As Integer, Fecha As Object, VersionCFDI As Object, ByRef Almacen As Integer, ByRef Caja As Integer, ByRef Operacion As Long, ByRef ImporteDeAbono As Decimal) As Integer
        'Recibe el credito y regresa el numeroDeAbono(OK) de la lista de abonos pendientes de pago o cero si
        'todos esos abonos están pagados, tambien regresa los datos de almacen,caja y operacion donde se encuentra
        'el anticipo que representa ese número de abono
        '----------------------------------------------
        Dim NumeroDeAbonoAPagar As Integer = 0        'Variable que regresa el resultado de la función
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim NumeroUltimoAbonoPagado As Integer = 0

        ' Each row can only count the paid instalments read before it, so the check depends on the
        ' rows arriving in instalment order.
        DR = oMantCXC.ConsultaAbonosXCredito(pBaseDeDatos, pServidor, Credito)
        If DR.HasRows Then
            Do While DR.Read
                'Busca el siguiente abono por pagar
                If VersionCFDI.trim > "" Then
                    If DR.Item("Letra de factura").ToString.Trim > "" And DR.Item("Factura").ToString.Trim > "" And DR.Item("Fecha de abono").ToString.Trim > "" And DR.Item("Hora de abono").ToString.Trim > "" Then
                        If DR.Item("Importe de abono") > 0 Then
                            NumeroUltimoAbonoPagado = DR.Item("NumeroDeAbono")
                        End If
                    End If
                Else
                    If DR.Item("Importe de abono") > 0 Then
                        NumeroUltimoAbonoPagado = DR.Item("NumeroDeAbono")
                    End If
                End If
                '----------------------------------------
                If DR.Item("Fecha de cobro").ToString.Trim = Fecha.ToString.Trim Then
                    If DR.Item("NumeroDeAbono") - 1 = NumeroUltimoAbonoPagado Then
                        Almacen = DR.Item("Almacen")
                        Caja = DR.Item("Caja")
                        Operacion = DR.Item("Operacion")
                        ' The amount to collect is the scheduled Importe del cobro, not the
                        ' Importe de abono already paid.
                        ImporteDeAbono = DR.Item("Importe del cobro")
                        NumeroDeAbonoAPagar = DR.Item("NumeroDeAbono")
                        Exit Do
                    Else
                        MsgBox("No se permite saltarse abonos no pagados. Seleccione el primer abono no pagado", MsgBoxStyle.Critical, "ABONOS OMITIDOS")
                        NumeroDeAbonoAPagar = 0
                        Exit Do

                    End If

                End If
            Loop
        End If
        ' When no row carries the clicked date, 0 is returned with no message, and the ByRef
        ' values keep what the caller passed.
        DR.Close()

        Return NumeroDeAbonoAPagar
    End Function

    ''' <summary>
    ''' Called only on the 3.3 and 4.0 invoice path, with the CFDI use chosen in the print dialog.
    ''' </summary>
    Private Sub ActualizaUsoCFDIxCliente(Cliente As Integer, UsoCFDI As String)
        'Actualiza el uso del CFDI en la tabla de clientes
        '-------------------------------------------------------
        Dim oMantClientes As New evdeRia.clsMantClientes
        Dim DR As SqlClient.SqlDataReader = Nothing

        ' A NOK answer only warns; the caller still goes on to record the UUIDs and issue the
        ' invoice.
        DR = oMantClientes.ActualizaUsoCFDIxCliente(pBaseDeDatos, pServidor, Cliente, UsoCFDI)
        If DR.HasRows = True Then
            DR.Read()
            If DR.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al actualizar el uso del CFDI en la base de datos. Notifique al encargado del sistema.", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR USO DEL CFDI EN LA BASE DE DATOS")
            End If
        End If
        DR.Close()
    End Sub

    Private Sub UUIDRelacionados(TipoDeRelacionCFDI As Object, UUIDsRelacionados As Object, Almacen As Integer, Caja As Integer, Operacion As Long)
        'Actualiza los UUIDs relacionados que se han ingresado a mano para el CFDI
        '---------------------------------------------------------------------------
        Dim oMantOpCaja As New evdeRia.clsMantOpCaja
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim ClienteUUID As Integer = 0
        Dim CreditoUUID As Integer = 0
        Dim OperacionUUID As Long = 0
        Dim UUID As String = ""

        ' The array's first dimension holds client, credit, operation and UUID at positions 0 to
        ' 3, and each related UUID is one column of the second dimension; Nothing means there are
        ' none.
        If Not IsNothing(UUIDsRelacionados) Then
            For x As Integer = 0 To UBound(UUIDsRelacionados, 2)
                ClienteUUID = CInt(UUIDsRelacionados(0, x))
                CreditoUUID = CInt(UUIDsRelacionados(1, x))
                OperacionUUID = CLng(UUIDsRelacionados(2, x))
                UUID = CStr(UUIDsRelacionados(3, x))

                ' x, the UUID's position in the array, is passed along with it.
                DR = oMantOpCaja.UUIDsRelacionados(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, x, TipoDeRelacionCFDI, ClienteUUID, CreditoUUID, OperacionUUID, UUID)
                If DR.HasRows = True Then
                    DR.Read()
                    ' A NOK answer warns, and the loop goes on with the next UUID.
                    If DR.Item("Resultado") = "NOK" Then
                        MsgBox("Ocurrio un error al actualizar UUIDs relacionados en la base de datos. Notifique al encargado del sistema.", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR UUIDs RELACIONADOS EN LA BASE DE DATOS")
                    End If
                End If
                DR.Close()
            Next x
        End If
    End Sub

    ''' <summary>
    ''' VersionDeDemostracion receives pFacturacionDePrueba.
    ''' </summary>
    Private Sub GenerarFacturaConComplementoDePago(Credito As Integer, NumeroDeAbono As Integer, VersionDeDemostracion As Boolean, VersionCFDI As String)
        Dim oFactura33PPD As clsFactura.clsFactura33PPD
        Dim oFactura40PPD As New clsFactura.clsFactura40PPD
        Dim oRollBack As New evdeRia.clsRollBackFactura
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim CodigoDeError As String = ""
        Dim MensajeDeError As String = ""

        Dim NombrePDF As String = Nothing
        Dim ArchivoPDF As String = Nothing
        Dim NombreXML As String = Nothing
        Dim ArchivoXML As String = Nothing
        Dim NombreCXML As String = Nothing
        Dim ArchivoCXML As String = Nothing

        ' Both versions follow the same rule: an empty CodigoDeError means success, WARNING only
        ' informs, and any other code shows the error and rolls back the invoice for that credit
        ' and instalment.
        Select Case VersionCFDI
            Case "3.3"
                oFactura33PPD = New clsFactura.clsFactura33PPD
                oFactura33PPD.GenerarCFDI33PPD(pServidor, pBaseDeDatos, Credito, NumeroDeAbono, "P", VersionDeDemostracion, NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, CodigoDeError, MensajeDeError)
                If CodigoDeError.Trim > "" Then
                    If CodigoDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & CodigoDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        oRollBack.RollBackFactura33PPD(pBaseDeDatos, pServidor, Credito, NumeroDeAbono).Close()
                    End If
                End If
            Case "4.0"
                oFactura40PPD = New clsFactura.clsFactura40PPD
                oFactura40PPD.GenerarCFDI40PPD(pServidor, pBaseDeDatos, Credito, NumeroDeAbono, "P", VersionDeDemostracion, NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, 0, False, CodigoDeError, MensajeDeError)
                If CodigoDeError.Trim > "" Then
                    If CodigoDeError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & CodigoDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        oRollBack.RollBackFactura40PPD(pBaseDeDatos, pServidor, Credito, NumeroDeAbono).Close()
                    End If
                End If
        End Select

        ' Files are sent only when no code came back at all, so a WARNING also leaves them unsent;
        ' the complement names go as blanks.
        If CodigoDeError.Trim = "" Then
            NombreCXML = ""
            ArchivoCXML = ""

            'Pasa los PDFs y XML al servidor
            EnviarFacturasAlServidor(pBaseDeDatos, pServidor, Credito, NumeroDeAbono, NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, NombreCXML, ArchivoCXML)
        End If
    End Sub

    ''' <summary>
    ''' A WARNING or error only shows a message; nothing is rolled back here.
    ''' </summary>
    Private Sub GenerarComprobanteDePago(Ruta As String, Credito As Integer)
        Dim oImprimirComprobanteP As New clsImprimirComprobanteP.clsImprimirComprobanteP
        Dim CodigoDeError As String = ""
        Dim MensajeDeError As String = ""
        Dim VistaPrevia As Boolean = False
        Dim Imprimir As Boolean = False

        VistaPrevia = False
        Imprimir = True
        ' Prints straight to the printer without preview.
        oImprimirComprobanteP.ImprimirComprobanteP(pServidor, pBaseDeDatos, Credito, VistaPrevia, Imprimir, "", CodigoDeError, MensajeDeError)

        If CodigoDeError.Trim > "" Then
            If CodigoDeError = "WARNING" Then
                MsgBox("Mensaje de advertencia: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
            Else
                MsgBox("Codigo de error: [" & CodigoDeError.Trim & "]. Mensaje de error: [" & MensajeDeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
            End If
        End If
    End Sub

    Private Sub GenerarNota(Ruta As String, Almacen As Integer, Caja As Integer, Operacion As Long)
        Dim NombreDeArchivoPDF As String = ""
        Dim ArchivoPDF As String = ""

        oImpNota = New clsImprimirNota.clsImprimirNota
        ' Prints the note of the instalment's operation, found by warehouse, register and
        ' operation, with 0 and pPrefijo as its other arguments.
        oImpNota.ImprimirNota(pServidor, pBaseDeDatos, Almacen, Caja, Operacion, 0, pPrefijo, "")
    End Sub

    ''' <summary>
    ''' Metodo que envia los archivos PDF y XML al servidor
    ''' </summary>
    Private Sub EnviarFacturasAlServidor(pBaseDeDatos As String, pServidor As String, Credito As Integer, NumeroDeAbono As Integer, pNombrePDF As String, pArchivoPDF As String, pNombreXML As String, pArchivoXML As String, pNombreCXML As String, pArchivoCXML As String)
        ' Parameters named like the class fields shadow them here, so the values passed in are the
        ' ones used; Actualizar is assigned last, after every name and content.
        Dim oLevantaPDFXML As New clsLevantaPDFXML.clsLevantaPDFyXMLPPD
        With oLevantaPDFXML
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Credito = Credito
            .NumeroDeAbono = NumeroDeAbono
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True
        End With
    End Sub

    Private Sub LimpiarCamposResultadoDeCapturaPago()
        pFechaDePago = ""
        pHoraDePago = ""
        pMetodoDePago = Nothing
        pImporteMN = Nothing
        pImporteEnVales = Nothing
        pValorAceptado = Nothing
        pComisionPorVales = Nothing
        pTotalME = Nothing
        pMonedaExtranjera = Nothing
        pAcumuladoDeNDC = Nothing
        pSumaDeNDC = Nothing
        pSumaDeDocumentos = Nothing
        pDocumentos = Nothing
        pPagoInicial = Nothing
        pCantidadDeAbonos = Nothing
        pSaldoACredito = Nothing
        pPeriodoDeTiempo = Nothing
        pAPartirDe = Nothing
        pObservaciones = ""
        pPagos = Nothing
        pPuntosAcumulados = Nothing
        pPuntosRequeridos = Nothing
        pSaldoEnPuntos = Nothing
        pTotalDelPago = Nothing
        pCambio = Nothing
        ' This becomes an empty string, not the initial CANCELADO.
        pCodigoDeFin = ""
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        ' Each change of the text re-filters the rows already loaded, without querying the
        ' database.
        FiltrarGrid()
    End Sub

    ''' <summary>
    ''' Esconde las columnas del grid que no tienen informacion.
    ''' </summary>
    ''' <param name="Ocultar"></param>
    Private Sub OcultaColumnasVacias(Ocultar As Boolean)
        ' Only date columns are checked, and a column counts as empty when every row's cell trims
        ' to empty text; a grid with no rows therefore marks every date column empty. With Ocultar
        ' False, empty columns are shown again, and columns with data are never touched.
        For c As Integer = dgv_ColsFijas To dgvMatrizCXC.Columns.Count - 1
            Dim ColumnaSinInformacion As Boolean = True
            For f As Integer = 0 To dgvMatrizCXC.Rows.Count - 1
                If dgvMatrizCXC.Item(c, f).Value.ToString.Trim > "" And c >= dgv_ColsFijas Then
                    ColumnaSinInformacion = False
                End If
            Next f
            If ColumnaSinInformacion Then
                If Ocultar = True Then
                    dgvMatrizCXC.Columns(c).Visible = False
                Else
                    dgvMatrizCXC.Columns(c).Visible = True
                End If
            End If
        Next c
    End Sub
End Class
