' A user control for reviewing a store's sales over a day, a date range or a month, and for
' deleting chosen sales or single product lines from them. The host sets the server, database and
' store properties and then calls InicializarControl, which restores the last date mode and view
' from the AVI5/CNFG settings, fills the store and till combos and sets which controls are
' enabled. Gathering rebuilds the grid's columns for the chosen view and loads one row per record
' returned by a single query, each with an unticked Procesar box. Ticking boxes keeps a running
' count in txtAplicar, which enables the apply button. Applying asks for confirmation, sends one
' delete per ticked row and saves the date mode and view back to the settings.
Imports evdeRia
Imports System.Data.SqlClient

Public Class ucRevisionDeVentas
    Private oMantGenerales As New clsMantGenerales
    Private oMantAlmacenes As New clsMantAlmacenes
    Private oConsCajas As New clsConsCajas
    Private oConsOpCaja As New clsConsOpCaja
    Private oMantOpCaja As New clsMantOpCaja
    Private oRollBack As New clsRollBackFactura

    ''' <summary>
    ''' The date masks are used with Format for the pickers' start values and for the dates sent to
    ''' the gather query; the currency mask turns 1234.5 into "$1,234.50" for the grid's money
    ''' cells.
    ''' </summary>
    Const MascaraFecha As String = "yyyy/MM/dd"
    Const MascaraMes As String = "yyyy/MM"
    Const MascaraMoneda As String = "$###,###,###,##0.00"

    ''' <summary>
    ''' Store number used by every query; the host sets it through Almacen, and it is replaced when
    ''' the user picks another store in the combo after Load.
    ''' </summary>
    Private pAlmacen As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    Private Aplicar As Boolean = False
    ''' <summary>
    ''' Till filter sent as-is to the gather query; it starts at 0 and only cboCaja_TextChanged and
    ''' btnBorrarCaja change it.
    ''' </summary>
    Private Caja As Integer = 0
    ''' <summary>
    ''' Stays True until Load; while it is True, the combo TextChanged handlers skip reading the
    ''' selected item, so filling the combos during setup leaves pAlmacen and Caja unchanged.
    ''' </summary>
    Private Cargando As Boolean = True
    Private NombreDelAlmacen As String = ""
    ''' <summary>
    ''' Read from the general data in LlenarCombos; it decides whether cboAlmacenes is enabled, and
    ''' it stays False if that query returns no row.
    ''' </summary>
    Private PermitirSeleccionarAlmacen As Boolean = False
    ''' <summary>
    ''' Date mode code: "D" day, "R" range, "M" month; the radio handlers set it and
    ''' btnAplicarCambios_Click saves it.
    ''' </summary>
    Private Seleccion As String = "D"
    ''' <summary>
    ''' View code: "V" one row per sale operation with its totals, "P" one row per product line.
    ''' </summary>
    Private Proceso As String = "V"

    ''' <summary>
    ''' Cell indexes for the product view; they must follow the order in which the gather adds
    ''' columns, because cells are read back by these numbers. dgv_PColumnas is one past the last
    ''' index.
    ''' </summary>
    Const dgv_PSecuencia = 0
    Const dgv_PAlmacen = 1
    Const dgv_PCaja = 2
    Const dgv_POperacion = 3
    Const dgv_PProducto = 4
    Const dgv_PDescripcion = 5
    Const dgv_PCantidad = 6
    Const dgv_PSubTotal = 7
    Const dgv_PImpuestos = 8
    Const dgv_PDescuento = 9
    Const dgv_PTotal = 10
    Const dgv_PProcesar = 11
    Const dgv_PColumnas = 12

    ''' <summary>
    ''' Cell indexes for the sales view, kept in step with the column order built in the gather;
    ''' dgv_VColumnas is one past the last index.
    ''' </summary>
    Const dgv_VSecuencia = 0
    Const dgv_VAlmacen = 1
    Const dgv_VCaja = 2
    Const dgv_VOperacion = 3
    Const dgv_VSubTotal = 4
    Const dgv_VImpuestos = 5
    Const dgv_VDescuento = 6
    Const dgv_VTotal = 7
    Const dgv_VProcesar = 8
    Const dgv_VColumnas = 9


    ''' <summary>
    ''' Setting this from cboAlmacenes_TextChanged also changes the store used by the till list, the
    ''' gather query and the store lookup.
    ''' </summary>
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    ''' <summary>
    ''' LlenarCombos must run first because it sets PermitirSeleccionarAlmacen, which
    ''' ControlesInicioDeOperacion then reads to enable the store combo.
    ''' </summary>
    Public Sub InicializarControl()
        Seleccion = GetSetting("AVI5", "CNFG", "RDVSel", "D")
        Proceso = GetSetting("AVI5", "CNFG", "RDVPro", "V")

        LlenarCombos()
        ControlesInicioDeOperacion()
    End Sub

    Private Sub LlenarCombos()
        Dim rsInfoAux As SqlClient.SqlDataReader = Nothing
        rsInfoAux = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        If rsInfoAux.HasRows Then
            rsInfoAux.Read()
            ' The column is read as a Boolean; if the query returns no row, the flag keeps its
            ' False default.
            PermitirSeleccionarAlmacen = rsInfoAux.Item("Permitir seleccionar almacen")
        End If
        rsInfoAux.Close()

        cboAlmacenes.HoldFields()
        cboAlmacenes.ClearItems()
        rsInfoAux = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        If rsInfoAux.HasRows Then
            Do While rsInfoAux.Read
                ' The loop's name for pAlmacen is a fallback, and the ConsultaDatosAlmacen lookup
                ' below replaces it when that lookup returns a row.
                If rsInfoAux.Item("Almacen") = pAlmacen Then
                    NombreDelAlmacen = rsInfoAux.Item("Nombre")
                End If
                ' Each item is "name;number", and the number is what cboAlmacenes_TextChanged
                ' reads back from Columns(1).
                cboAlmacenes.AddItem(rsInfoAux.Item("Nombre") & ";" & rsInfoAux.Item("Almacen"))
            Loop
        End If
        rsInfoAux.Close()

        rsInfoAux = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        If rsInfoAux.HasRows = True Then
            rsInfoAux.Read()
            NombreDelAlmacen = rsInfoAux.Item("Nombre")
        End If

        rsInfoAux.Close()

        ' Setting Text raises cboAlmacenes_TextChanged, which loads the tills of this store; if no
        ' name was found, the text is empty.
        cboAlmacenes.Text = NombreDelAlmacen.Trim
    End Sub

    ''' <summary>
    ''' Reapplies the saved mode and view; any code outside "D"/"R"/"M" or "V"/"P" leaves every
    ''' option unticked and, for the date mode, every picker disabled.
    ''' </summary>
    Private Sub ControlesInicioDeOperacion()
        Dim SeleccionGuardada As String = GetSetting("AVI5", "CNFG", "RDVSel", "D")
        Dim ProcesoGuardado As String = GetSetting("AVI5", "CNFG", "RDVPro", "V")


        ' The date string is converted back to a Date, so both day pickers start at today and the
        ' month picker at the current month.
        dtpFechaDesde.Value = Format(Now(), MascaraFecha)
        dtpFechaHasta.Value = Format(Now(), MascaraFecha)
        dtpMes.Value = Format(Now(), MascaraMes)

        Seleccion = SeleccionGuardada
        Proceso = ProcesoGuardado

        Select Case Seleccion
            Case "D"
                rbtnDia.Checked = True
                rbtnRango.Checked = False
                rbtnMes.Checked = False

                dtpFechaDesde.Enabled = True
                dtpFechaHasta.Enabled = False
                dtpMes.Enabled = False
            Case "R"
                ' Both day and range are set here, and the code relies on the range button ending
                ' up checked with both day pickers enabled.
                rbtnDia.Checked = True
                rbtnRango.Checked = True
                rbtnMes.Checked = False

                dtpFechaDesde.Enabled = True
                dtpFechaHasta.Enabled = True
                dtpMes.Enabled = False
            Case "M"
                rbtnDia.Checked = False
                rbtnRango.Checked = False
                rbtnMes.Checked = True

                dtpFechaDesde.Enabled = False
                dtpFechaHasta.Enabled = False
                dtpMes.Enabled = True
            Case Else
                rbtnDia.Checked = False
                rbtnRango.Checked = False
                rbtnMes.Checked = False

                dtpFechaDesde.Enabled = False
                dtpFechaHasta.Enabled = False
                dtpMes.Enabled = False
        End Select

        Select Case Proceso
            Case "V"
                rbtnVenta.Checked = True
                rbtnProducto.Checked = False
            Case "P"
                rbtnVenta.Checked = False
                rbtnProducto.Checked = True
            Case Else
                rbtnVenta.Checked = False
                rbtnProducto.Checked = False
        End Select

        If PermitirSeleccionarAlmacen = False Then
            cboAlmacenes.Enabled = False
        Else
            cboAlmacenes.Enabled = True
        End If

        ' The till text is cleared, but Caja keeps whatever value it already holds.
        cboCaja.Enabled = True
        cboCaja.Text = ""

        btnRecopilarInformacion.Enabled = True
        ' Apply stays off until a gather has run and at least one row is ticked.
        btnAplicarCambios.Enabled = False
    End Sub

    ''' <summary>
    ''' After Load, the store number is taken from the selected item and written to pAlmacen through
    ''' Almacen. The till list is always rebuilt for pAlmacen, even during setup; till 7 becomes the
    ''' item "CAJA 007;7".
    ''' </summary>
    Private Sub cboAlmacenes_TextChanged(sender As Object, e As EventArgs) Handles cboAlmacenes.TextChanged
        Dim rsInfoAux As SqlClient.SqlDataReader = Nothing

        If Cargando = False Then
            If cboAlmacenes.Text.Trim > "" Then
                Almacen = cboAlmacenes.Columns(1).Value
            End If
        End If

        cboCaja.HoldFields()
        cboCaja.ClearItems()
        rsInfoAux = oConsCajas.ConsultaCajasPorNombreCorto(pBaseDeDatos, pServidor, pAlmacen)
        If rsInfoAux.HasRows Then
            Do While rsInfoAux.Read
                cboCaja.AddItem("CAJA " & Format(rsInfoAux.Item("Caja"), "000") & ";" & rsInfoAux.Item("Caja"))
            Loop
        End If
        rsInfoAux.Close()
    End Sub

    ''' <summary>
    ''' The number comes from the item's second column; an empty text leaves Caja unchanged, and
    ''' only btnBorrarCaja puts it back to 0.
    ''' </summary>
    Private Sub cboCaja_TextChanged(sender As Object, e As EventArgs) Handles cboCaja.TextChanged
        If Cargando = False Then
            If cboCaja.Text.Trim > "" Then
                Caja = cboCaja.Columns(1).Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' The X beside the till combo clears it, so the search covers every till again (Caja 0).
    ''' </summary>
    Private Sub btnBorrarCaja_Click(sender As Object, e As EventArgs) Handles btnBorrarCaja.Click
        cboCaja.Text = ""
        Caja = 0
    End Sub

    Private Sub ucRevisionDeVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cargando = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch for the view selected now, runs the query and loads its rows;
    ''' the Procesar count is reset, so apply stays off until something is ticked.
    ''' </summary>
    Private Sub btnRecopilarInformacion_Click(sender As Object, e As EventArgs) Handles btnRecopilarInformacion.Click
        Dim oMantOpCaja As New clsMantOpCaja
        Dim rsInfoAux As SqlDataReader = Nothing
        Dim Registro() As String = Nothing

        Dim Incremento As String = ""
        Dim ProcesoDeInformacion As String = ""
        Dim TipoDeProceso As String = ""

        ' Later checks overwrite earlier ones; if no button is checked, an empty code goes to the
        ' query.
        If rbtnDia.Checked = True Then Incremento = "D"
        If rbtnRango.Checked = True Then Incremento = "R"
        If rbtnMes.Checked = True Then Incremento = "M"

        If rbtnVenta.Checked = True Then ProcesoDeInformacion = "V"
        If rbtnProducto.Checked = True Then ProcesoDeInformacion = "P"

        ' Rows and then columns are removed from last to first so that the remaining indexes stay
        ' valid while deleting.
        For RowInfo = dgvMovimientos.Rows.Count - 1 To 0 Step -1
            dgvMovimientos.Rows.RemoveAt(RowInfo)
        Next RowInfo

        For ColmInfo = dgvMovimientos.Columns.Count - 1 To 0 Step -1
            dgvMovimientos.Columns.RemoveAt(ColmInfo)
        Next ColmInfo

        ' Resetting the count raises txtAplicar_TextChanged, which turns the apply button off.
        txtAplicar.Text = 0

        Select Case ProcesoDeInformacion
            Case "V"
                ' The loop runs up to dgv_VColumnas (9) inclusive; 9 matches no Case, so exactly 9
                ' columns (0 to 8) are added and the checkbox sits at index 8 = dgv_VProcesar.
                For NumColumna = 0 To dgv_VColumnas
                    Select Case NumColumna
                        Case dgv_VSecuencia, dgv_VAlmacen, dgv_VCaja, dgv_VOperacion
                            Dim DataGridViewColumn As System.Windows.Forms.DataGridViewTextBoxColumn
                            DataGridViewColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
                            DataGridViewColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                            DataGridViewColumn.ReadOnly = True
                            Select Case NumColumna
                                Case dgv_VSecuencia
                                    DataGridViewColumn.HeaderText = "Secuencia"
                                Case dgv_VAlmacen
                                    DataGridViewColumn.HeaderText = "Almacen"
                                Case dgv_VCaja
                                    DataGridViewColumn.HeaderText = "Caja"
                                Case dgv_VOperacion
                                    DataGridViewColumn.HeaderText = "Operacion"
                            End Select

                            Me.dgvMovimientos.Columns.Add(DataGridViewColumn)

                        Case dgv_VSubTotal, dgv_VImpuestos, dgv_VDescuento, dgv_VTotal
                            Dim DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
                            DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
                            DataGridViewTextBoxColumn.DefaultCellStyle.Format = "c2"
                            DataGridViewTextBoxColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                            DataGridViewTextBoxColumn.ReadOnly = True
                            Select Case NumColumna
                                Case dgv_VSubTotal
                                    DataGridViewTextBoxColumn.HeaderText = "SubTotal"
                                Case dgv_VImpuestos
                                    DataGridViewTextBoxColumn.HeaderText = "Impuestos"
                                Case dgv_VDescuento
                                    DataGridViewTextBoxColumn.HeaderText = "Descuento"
                                Case dgv_VTotal
                                    DataGridViewTextBoxColumn.HeaderText = "Total"
                            End Select
                            Me.dgvMovimientos.Columns.Add(DataGridViewTextBoxColumn)

                        Case dgv_VProcesar
                            Dim column As New DataGridViewCheckBoxColumn()
                            column.ReadOnly = False
                            column.HeaderText = "Procesar"
                            dgvMovimientos.Columns.Add(column)
                    End Select
                Next

            Case "P"
                ' The loop runs up to 12 and 12 matches no Case, so 12 columns are added with the
                ' checkbox at index 11 = dgv_PProcesar; if neither view is selected, no columns
                ' are built.
                For NumColumna = 0 To dgv_PColumnas
                    Select Case NumColumna
                        Case dgv_PSecuencia, dgv_PAlmacen, dgv_PCaja, dgv_POperacion, dgv_PProducto, dgv_PDescripcion
                            Dim DataGridViewColumn As System.Windows.Forms.DataGridViewTextBoxColumn
                            DataGridViewColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
                            DataGridViewColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                            DataGridViewColumn.ReadOnly = True
                            Select Case NumColumna
                                Case dgv_PSecuencia
                                    DataGridViewColumn.HeaderText = "Secuencia"
                                Case dgv_PAlmacen
                                    DataGridViewColumn.HeaderText = "Almacen"
                                Case dgv_PCaja
                                    DataGridViewColumn.HeaderText = "Caja"
                                Case dgv_POperacion
                                    DataGridViewColumn.HeaderText = "Operacion"
                                Case dgv_PProducto
                                    DataGridViewColumn.HeaderText = "Producto"
                                Case dgv_PDescripcion
                                    DataGridViewColumn.HeaderText = "Descripción"

                            End Select

                            Me.dgvMovimientos.Columns.Add(DataGridViewColumn)

                        Case dgv_PCantidad, dgv_PSubTotal, dgv_PImpuestos, dgv_PDescuento, dgv_PTotal
                            Dim DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
                            DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
                            DataGridViewTextBoxColumn.ReadOnly = True
                            DataGridViewTextBoxColumn.DefaultCellStyle.Format = "c2"
                            DataGridViewTextBoxColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                            Select Case NumColumna
                                Case dgv_PCantidad
                                    DataGridViewTextBoxColumn.HeaderText = "Cantidad"
                                Case dgv_PSubTotal
                                    DataGridViewTextBoxColumn.HeaderText = "SubTotal"
                                Case dgv_PImpuestos
                                    DataGridViewTextBoxColumn.HeaderText = "Impuestos"
                                Case dgv_PDescuento
                                    DataGridViewTextBoxColumn.HeaderText = "Descuento"
                                Case dgv_PTotal
                                    DataGridViewTextBoxColumn.HeaderText = "Total"
                            End Select

                            Me.dgvMovimientos.Columns.Add(DataGridViewTextBoxColumn)

                        Case dgv_PProcesar
                            Dim column As New DataGridViewCheckBoxColumn()
                            column.ReadOnly = False
                            column.HeaderText = "Procesar"
                            dgvMovimientos.Columns.Add(column)

                    End Select
                Next

        End Select

        ' All three date values are sent whatever the mode; Incremento tells the query which of
        ' them to use, and pAlmacen and Caja narrow the result.
        rsInfoAux = oMantOpCaja.DatosRevisionMovimientosGlobal(pBaseDeDatos, pServidor, Incremento, ProcesoDeInformacion, Format(dtpFechaDesde.Value, MascaraFecha), Format(dtpFechaHasta.Value, MascaraFecha), Format(dtpMes.Value, MascaraMes), pAlmacen, Caja)

        dgvMovimientos.Rows.Clear()
        dgvMovimientos.Rows.Clear()

        If rsInfoAux.HasRows Then
            Dim Renglon As Integer = 0

            Do While rsInfoAux.Read

                ' Renglon numbers the rows 1, 2, 3… in read order and fills the Secuencia column.
                Renglon = Renglon + 1

                Select Case ProcesoDeInformacion
                    Case "V"
                        With dgvMovimientos
                            ' Values go in by position, so this order must match the dgv_V
                            ' indexes; the money fields are already formatted strings, and the
                            ' last element leaves Procesar unticked.
                            Registro = New String() {Renglon, _
                                                     rsInfoAux.Item("Almacen"), _
                                                     rsInfoAux.Item("Caja"), _
                                                     rsInfoAux.Item("Operacion"), _
                                                     Format(rsInfoAux.Item("SubTotal"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Impuestos"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Descuento"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Total"), MascaraMoneda), _
                                                     False}

                            .Rows.Add(Registro)
                        End With

                    Case "P"
                        With dgvMovimientos
                            ' Same layout for the product view, matching the dgv_P indexes;
                            ' product code and description are trimmed, and the trimmed code is
                            ' what the delete sends back later.
                            Registro = New String() {Renglon, _
                                                     rsInfoAux.Item("Almacen"), _
                                                     rsInfoAux.Item("Caja"), _
                                                     rsInfoAux.Item("Operacion"), _
                                                     rsInfoAux.Item("Producto").ToString.Trim, _
                                                     rsInfoAux.Item("Descripcion").ToString.Trim, _
                                                     rsInfoAux.Item("Cantidad"), _
                                                     Format(rsInfoAux.Item("SubTotal"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Impuestos"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Descuento"), MascaraMoneda), _
                                                     Format(rsInfoAux.Item("Total"), MascaraMoneda), _
                                                     False}
                            .Rows.Add(Registro)
                        End With

                End Select
            Loop
        End If

        ' The reader is closed whether or not it returned rows.
        If rsInfoAux.IsClosed = False Then rsInfoAux.Close()

        ' Columns are sized after all rows are in, and DoEvents lets the grid repaint before the
        ' handler returns.
        dgvMovimientos.AutoResizeColumns()
        dgvMovimientos.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub dgvMovimientos_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMovimientos.CellEnter
    End Sub

    ''' <summary>
    ''' Keeps txtAplicar equal to the number of ticked Procesar cells by adding or subtracting one
    ''' per change; header changes (RowIndex -1) are ignored.
    ''' </summary>
    Private Sub dgvMovimientos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMovimientos.CellValueChanged
        If e.RowIndex >= 0 Then

                ' The column index is taken from the view button as it is checked now, so it
                ' matches the grid only while that choice is the same as at the last gather.
                If rbtnVenta.Checked = True Then

                    If e.ColumnIndex = dgv_VProcesar Then
                        Dim Contador As Integer = 0

                        ' The count lives in the text box itself; a non-numeric text counts as 0.
                        If IsNumeric(txtAplicar.Text) Then
                            Contador = txtAplicar.Text
                        Else
                            Contador = 0
                        End If

                        ' A cell that becomes True adds one and one that becomes False subtracts
                        ' one; ticking three rows and unticking one leaves 2.
                        If dgvMovimientos.Rows(e.RowIndex).Cells(dgv_VProcesar).Value = True Then
                            Contador += 1
                        ElseIf dgvMovimientos.Rows(e.RowIndex).Cells(dgv_VProcesar).Value = False Then
                            Contador -= 1
                        End If
                        txtAplicar.Text = Contador
                    End If

                Else

                    If e.ColumnIndex = dgv_PProcesar Then

                        Dim Contador As Integer = 0

                        If IsNumeric(txtAplicar.Text) Then
                            Contador = txtAplicar.Text
                        Else
                            Contador = 0
                        End If

                        If dgvMovimientos.Rows(e.RowIndex).Cells(dgv_PProcesar).Value = True Then
                            Contador += 1
                        ElseIf dgvMovimientos.Rows(e.RowIndex).Cells(dgv_PProcesar).Value = False Then
                            Contador -= 1
                        End If
                        txtAplicar.Text = Contador

                    End If

                End If
        End If
    End Sub

    ''' <summary>
    ''' Committing as soon as a checkbox turns dirty makes CellValueChanged fire on the click
    ''' itself, rather than only when the cell loses focus, so the count updates at once.
    ''' </summary>
    Private Sub dgvMovimientos_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvMovimientos.CurrentCellDirtyStateChanged
        If dgvMovimientos.IsCurrentCellDirty Then
            dgvMovimientos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Records each control's enabled state first, so the same state can be restored after
    ''' everything is locked during the deletes.
    ''' </summary>
    Private Sub btnAplicarCambios_Click(sender As Object, e As EventArgs) Handles btnAplicarCambios.Click
        Dim EstadoDia As Boolean = rbtnDia.Enabled
        Dim EstadoRango As Boolean = rbtnRango.Enabled
        Dim EstadoMes As Boolean = rbtnMes.Enabled
        Dim EstadoVenta As Boolean = rbtnVenta.Enabled
        Dim EstadoProducto As Boolean = rbtnProducto.Enabled
        Dim EstadoFechaDesde As Boolean = dtpFechaDesde.Enabled
        Dim EstadoFechaHasta As Boolean = dtpFechaHasta.Enabled
        Dim EstadoMesDt As Boolean = dtpMes.Enabled
        Dim EstadoAlmacenes As Boolean = cboAlmacenes.Enabled
        Dim EstadoCaja As Boolean = cboCaja.Enabled
        Dim MsgAlerta As String = ""

        ' If neither view is checked, the prompt text stays empty.
        If rbtnVenta.Checked = True Then
            MsgAlerta = "Desea eliminar los registros seleccionados?, la información podría no ser recuperable."
        ElseIf rbtnProducto.Checked = True Then
            MsgAlerta = "Desea eliminar los productos seleccionados?, la información podría no ser recuperable."
        End If

        ' DefaultButton2 makes No the default answer. Only Yes deletes anything; saving the
        ' settings and restoring the controls happen either way.
        If MsgBox(MsgAlerta, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "BORRAR INFORMACION") = MsgBoxResult.Yes Then

            Cursor = Cursors.WaitCursor

            rbtnDia.Enabled = False
            rbtnRango.Enabled = False
            rbtnMes.Enabled = False
            rbtnVenta.Enabled = False
            rbtnProducto.Enabled = False
            dtpFechaDesde.Enabled = False
            dtpFechaHasta.Enabled = False
            dtpMes.Enabled = False
            cboAlmacenes.Enabled = False
            cboCaja.Enabled = False
            btnBorrarCaja.Enabled = False
            btnRecopilarInformacion.Enabled = False
            btnAplicarCambios.Enabled = False

            ' One backend call per ticked row, in grid order; a failed row shows its own message
            ' and the loop goes on. The grid keeps showing deleted rows until the next gather.
            For Renglon = 0 To dgvMovimientos.Rows.Count - 1
                If rbtnVenta.Checked = True Then
                    If dgvMovimientos.Rows(Renglon).Cells(dgv_VProcesar).Value = True Then
                        ' Store, till and operation come from the row's own cells, not from
                        ' pAlmacen or Caja, so each row is deleted with its own keys.
                        EliminarElRegistroDeVenta(dgvMovimientos.Item(dgv_VAlmacen, Renglon).Value, dgvMovimientos.Item(dgv_VCaja, Renglon).Value, dgvMovimientos.Item(dgv_VOperacion, Renglon).Value)
                    End If
                ElseIf rbtnProducto.Checked = True Then
                    If dgvMovimientos.Rows(Renglon).Cells(dgv_PProcesar).Value = True Then
                        EliminarElProductoDeLaVenta(dgvMovimientos.Item(dgv_PAlmacen, Renglon).Value, dgvMovimientos.Item(dgv_PCaja, Renglon).Value, dgvMovimientos.Item(dgv_POperacion, Renglon).Value, dgvMovimientos.Item(dgv_PProducto, Renglon).Value)
                    End If
                End If
            Next

            Cursor = Cursors.Default

        End If

        ' The mode and view are saved so that the next InicializarControl restores them.
        SaveSetting("AVI5", "CNFG", "RDVSel", Seleccion)
        SaveSetting("AVI5", "CNFG", "RDVPro", Proceso)

        rbtnDia.Enabled = EstadoDia
        rbtnRango.Enabled = EstadoRango
        rbtnMes.Enabled = EstadoMes
        rbtnVenta.Enabled = EstadoVenta
        rbtnProducto.Enabled = EstadoProducto
        dtpFechaDesde.Enabled = EstadoFechaDesde
        dtpFechaHasta.Enabled = EstadoFechaHasta
        dtpMes.Enabled = EstadoMesDt
        cboAlmacenes.Enabled = EstadoAlmacenes
        cboCaja.Enabled = EstadoCaja
        ' The clear-till button follows the till combo's restored state, and both action buttons
        ' are turned back on whatever state they had before.
        btnBorrarCaja.Enabled = cboCaja.Enabled
        btnRecopilarInformacion.Enabled = True
        btnAplicarCambios.Enabled = True
    End Sub

    ''' <summary>
    ''' The parameters Almacen and Caja hide the class's property and field, so only the values
    ''' passed in are used here.
    ''' </summary>
    Private Sub EliminarElRegistroDeVenta(Almacen As Integer, Caja As Integer, Operacion As Long)
        Dim oMantOpCaja As New clsMantOpCaja
        Dim rsInfoAux As SqlDataReader = Nothing

        rsInfoAux = oMantOpCaja.EliminarElRegistroDeVenta(pBaseDeDatos, pServidor, Almacen, Caja, Operacion)

        If rsInfoAux.HasRows Then
            rsInfoAux.Read()
            ' Only a "NOK" result is reported; an empty result or any other value passes without a
            ' message.
            If rsInfoAux.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al Eliminar el producto de la venta. Notifique a su Administrador de sistemas.", MsgBoxStyle.Critical, "ERROR EN LA ELIMINACION")
            End If
        End If
        rsInfoAux.Close()
    End Sub

    ''' <summary>
    ''' Deletes one product line of a sale, keyed by store, till, operation and the trimmed product
    ''' code from the grid, and reports a "NOK" result the same way as the sale delete.
    ''' </summary>
    Private Sub EliminarElProductoDeLaVenta(Almacen As Integer, Caja As Integer, Operacion As Long, Producto As String)
        Dim oMantOpCaja As New clsMantOpCaja
        Dim rsInfoAux As SqlDataReader = Nothing

        rsInfoAux = oMantOpCaja.EliminarElProductoDeLaVenta(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, Producto)

        If rsInfoAux.HasRows Then
            rsInfoAux.Read()
            If rsInfoAux.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al Eliminar el producto de la venta. Notifique a su Administrador de sistemas.", MsgBoxStyle.Critical, "ERROR EN LA ELIMINACION")
            End If
        End If
        rsInfoAux.Close()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well, and this handler doesn't test Checked, so
    ''' Seleccion ends up set by whichever radio handler runs last.
    ''' </summary>
    Private Sub rbtnDia_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnDia.CheckedChanged
        dtpFechaDesde.Enabled = True
        dtpFechaHasta.Enabled = False
        dtpMes.Enabled = False
        Seleccion = "D"
    End Sub

    Private Sub rbtnRango_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnRango.CheckedChanged
        dtpFechaDesde.Enabled = True
        dtpFechaHasta.Enabled = True
        dtpMes.Enabled = False
        Seleccion = "R"
    End Sub

    Private Sub rbtnMes_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnMes.CheckedChanged
        dtpFechaDesde.Enabled = False
        dtpFechaHasta.Enabled = False
        dtpMes.Enabled = True
        Seleccion = "M"
    End Sub

    ''' <summary>
    ''' Drives the apply button from the tick count: a count of 0 or a non-numeric text disables it.
    ''' </summary>
    Private Sub txtAplicar_TextChanged(sender As Object, e As EventArgs) Handles txtAplicar.TextChanged
        Dim Contador As Integer = 0

        If IsNumeric(txtAplicar.Text) Then
            Contador = txtAplicar.Text
        Else
            Contador = 0
        End If

        ' A negative count matches neither branch, so the button keeps its current state.
        If Contador = 0 Then
            btnAplicarCambios.Enabled = False
        ElseIf Contador > 0 Then
            btnAplicarCambios.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Proceso is only written to the settings when apply is clicked; like the date handlers, this
    ''' one also runs when the button is unchecked.
    ''' </summary>
    Private Sub rbtnVenta_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnVenta.CheckedChanged
        Proceso = "V"
    End Sub

    Private Sub rbtnProducto_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnProducto.CheckedChanged
        Proceso = "P"
    End Sub
End Class
