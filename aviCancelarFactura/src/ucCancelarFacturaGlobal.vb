' Lists the global invoices of a chosen month in a grid, lets the user tick rows, and cancels the
' ticked ones one at a time. The host sets the write-only connection, warehouse and client
' properties, then calls InicializarControl, before any search or cancellation runs. A search
' copies reader rows into grid columns addressed by the fac_ constants. Each tick change recounts
' the ticked rows into two labels, and the cancel button reads those labels back as its
' precondition. CancelarFacturas gets a key and reason from a dialog, copies the ticked rows into
' an array addressed by the ele_ constants, generates and records each cancellation, then reloads
' the grid.
Imports System.Data.SqlClient
Public Class ucCancelarFacturaGlobal
    ''' <summary>
    ''' LlenarCombos uses this object for the warehouse list; the search and CancelarFacturas use
    ''' oFacturaGlobal for the grid rows.
    ''' </summary>
    Dim oConsAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oFacturaGlobal As New evdeRia.clsConsFacturas
    Dim Cargando As Boolean = True
    ''' <summary>
    ''' Kept between calls of LlenarCombos, so if a later call finds no matching warehouse the combo
    ''' shows the name found earlier.
    ''' </summary>
    Dim NombreDelAlmacen As String = ""

    '===========================
    '   DATA GRID CONSULTA
    '===========================
    Const fac_Cancelada as integer = 0
    ''' <summary>
    ''' The fac_ constants are grid column indexes. They must follow the column order built in the
    ''' designer, because every read and write of a cell goes through them.
    ''' </summary>
    Const fac_ClaveDeCancelacion as integer = 1
    Const fac_MotivoDeCancelacion as integer = 2
    Const fac_Serie as integer = 3
    Const fac_Folio as integer = 4
    Const fac_Fecha as integer = 5
    Const fac_FormaDePago as integer = 6
    Const fac_SubTotal as integer = 7
    Const fac_Total as integer = 8
    Const fac_Emisor as integer = 9
    Const fac_RFCEmisor as integer = 10
    Const fac_Receptor as integer = 11
    Const fac_RFCReceptor as integer = 12
    Const fac_UUID as integer = 13
    Const fac_VersionCFDI As Integer = 14
    Const fac_Año As Integer = 15
    Const fac_Meses As Integer = 16
    Const fac_Cancelar as integer = 17
    ''' <summary>
    ''' Used as the upper bound of the blank object array passed to Rows.Add, so a new row starts
    ''' empty before each cell is filled.
    ''' </summary>
    Const fac_Columnas as integer = 18
    '======================================
    '======================================
    Const ele_Serie = 0
    ''' <summary>
    ''' The ele_ constants index the first dimension of the per-invoice array in CancelarFacturas.
    ''' The second dimension is the invoice, so ReDim Preserve can grow it.
    ''' </summary>
    Const ele_Folio = 1
    Const ele_RFCReceptor = 2
    Const ele_UUID = 3
    Const ele_Total = 4
    Const ele_ClaveDeCancelacion = 5
    Const ele_FolioSustitucion = 6
    ''' <summary>
    ''' This is an upper bound, not a count: 6 gives the seven slots 0 to 6, with
    ''' ele_FolioSustitucion as the last.
    ''' </summary>
    Const ele_Columnas = 6
    ''' <summary>
    ''' These backing fields are only set through the write-only properties below. They must hold
    ''' values before InicializarControl runs, because it queries with pBaseDeDatos and pServidor
    ''' and matches pAlmacen.
    ''' </summary>
    Private pAlmacen As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    Private pPermitirSeleccionarAlmacen As Boolean = False
    Private pClienteGenerico As Integer = 0
    Public WriteOnly Property Almacen As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
    Public WriteOnly Property Servidor As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property NombreDeUsuario As String
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property
    Public WriteOnly Property PermitirSeleccionarAlmacen As Boolean
        Set(ByVal value As Boolean)
            pPermitirSeleccionarAlmacen = value
        End Set
    End Property
    Public WriteOnly Property ClienteGenerico As Integer
        Set(ByVal value As Integer)
            pClienteGenerico = value
        End Set
    End Property

    Private Sub btnBuscarFacturas_Click(sender As Object, e As EventArgs) Handles btnBuscarFacturas.Click
        btnBuscarFacturasClick()
    End Sub
    ''' <summary>
    ''' Ticks or unticks every row, then writes the count and value totals itself. Setting cell
    ''' values in code does not go through the dirty-cell handler.
    ''' </summary>
    Private Sub chbSeleccionarTodo_CheckedChanged(sender As Object, e As EventArgs) Handles chbSeleccionarTodo.CheckedChanged
        Dim Cantidad As Integer = 0
        Dim Total As Decimal = 0

        If dgvFacturas.Rows.Count > 0 Then
            If chbSeleccionarTodo.Checked = True Then
                chbSeleccionarTodo.Text = "Si"
                For Each r As DataGridViewRow In dgvFacturas.Rows
                    r.Cells(fac_Cancelar).Value = True
                    Cantidad += 1
                    ' Cells that are not numeric are counted but add nothing to the value.
                    If IsNumeric(r.Cells(fac_Total).Value) Then
                        Total += r.Cells(fac_Total).Value
                    End If
                Next
            Else
                chbSeleccionarTodo.Text = "No"
                For Each r As DataGridViewRow In dgvFacturas.Rows
                    r.Cells(fac_Cancelar).Value = False
                Next
                Cantidad = 0
                Total = 0
            End If
        Else
            ' With an empty grid the box is forced back to unchecked. When that changes the state,
            ' this handler runs again, takes the unchecked branch and shows zeros.
            chbSeleccionarTodo.CheckState = CheckState.Unchecked
        End If
        lblFacturasSeleccionadas.Text = Format(Cantidad, "###,###,###,##0")
        lblValorSeleccionado.Text = Format(Total, "###,###,###,##0.00")
    End Sub
    ''' <summary>
    ''' A checkbox cell keeps its old Value until the edit is committed. Committing on the first
    ''' dirty change makes the recount see the new tick right away, not only after the cell loses
    ''' focus.
    ''' </summary>
    Private Sub dgvFacturas_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvFacturas.CurrentCellDirtyStateChanged
        If dgvFacturas.IsCurrentCellDirty Then
            dgvFacturas.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CuentaRegistrosSeleccionados()
        End If
    End Sub


    ''' <summary>
    ''' Clears the grid and reloads it for the chosen year and month. It also runs after a
    ''' cancellation run, so rows coloured there are redrawn without colour.
    ''' </summary>
    Private Sub btnBuscarFacturasClick()
        Dim mcdReader As SqlDataReader = Nothing
        Dim Año As Integer = 0
        Dim Mes As Integer = 0

        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()
        dgvFacturas.Visible = False

        ' The grid is shown again before leaving, because it was hidden above.
        If cboMeses.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un mes Decimal periodicidad", MsgBoxStyle.Exclamation, "SELECCIONE EL MES DEL PERIODO")
            cboMeses.Select()
            cboMeses.Focus()
            dgvFacturas.Visible = True
            Exit Sub
        End If

        ' The year comes from the date picker formatted as a four-digit string, converted to
        ' Integer on assignment.
        Año = Format(dtpAño.Value, "yyyy")
        ' Month names are listed in order, so index 0 gives month 1, sent as "01"; index 11 gives
        ' "12".
        Mes = cboMeses.SelectedIndex + 1

        chbSeleccionarTodo.CheckState = CheckState.Unchecked
        lblFacturasSeleccionadas.Text = Format(0, "###,###,###,##0")

        mcdReader = oFacturaGlobal.ConsultaFacturasGlobalesPorAñoMes(pBaseDeDatos, pServidor, Año, Format(Mes, "00"))

        If mcdReader.HasRows Then
            Do While mcdReader.Read
                With dgvFacturas
                    Dim SubTotal As Decimal = 0
                    Dim Total As Decimal = 0

                    If IsNumeric(mcdReader.Item("subTotal")) Then SubTotal = mcdReader.Item("subTotal")
                    If IsNumeric(mcdReader.Item("total")) Then Total = mcdReader.Item("total")

                    .Rows.Add(New Object(fac_Columnas) {})

                    .Item(fac_Cancelada, .Rows.Count - 1).Value = mcdReader.Item("Cancelada")
                    .Item(fac_ClaveDeCancelacion, .Rows.Count - 1).Value = mcdReader.Item("TipoDeCancelacion")
                    .Item(fac_MotivoDeCancelacion, .Rows.Count - 1).Value = mcdReader.Item("MotivoDeCancelacion")
                    .Item(fac_Serie, .Rows.Count - 1).Value = mcdReader.Item("Serie")
                    .Item(fac_Folio, .Rows.Count - 1).Value = mcdReader.Item("Folio")
                    .Item(fac_Fecha, .Rows.Count - 1).Value = mcdReader.Item("Fecha")
                    .Item(fac_FormaDePago, .Rows.Count - 1).Value = mcdReader.Item("FormaDePago")
                    .Item(fac_SubTotal, .Rows.Count - 1).Value = mcdReader.Item("SubTotal")
                    .Item(fac_Total, .Rows.Count - 1).Value = mcdReader.Item("Total")
                    .Item(fac_Emisor, .Rows.Count - 1).Value = mcdReader.Item("Emisor_numero")
                    .Item(fac_RFCEmisor, .Rows.Count - 1).Value = mcdReader.Item("Emisor_rfc")
                    .Item(fac_Receptor, .Rows.Count - 1).Value = mcdReader.Item("Receptor_numero")
                    .Item(fac_RFCReceptor, .Rows.Count - 1).Value = mcdReader.Item("Receptor_rfc")
                    .Item(fac_UUID, .Rows.Count - 1).Value = mcdReader.Item("Complemento_UUID")
                    .Item(fac_VersionCFDI, .Rows.Count - 1).Value = mcdReader.Item("Version")
                    .Item(fac_Año, .Rows.Count - 1).Value = mcdReader.Item("Año")
                    .Item(fac_Meses, .Rows.Count - 1).Value = mcdReader.Item("Meses")
                    ' Starts unticked. 0 does not equal True in the tick checks, so the row is not
                    ' counted.
                    .Item(fac_Cancelar, .Rows.Count - 1).Value = 0
                End With
            Loop
        End If
        dgvFacturas.AutoResizeColumns()
        dgvFacturas.Visible = True
    End Sub
    Private Sub ControlesInicioDeOperacion()
        If pPermitirSeleccionarAlmacen = False Then
            cboAlmacenes.Enabled = False
        Else
            cboAlmacenes.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Same sums as the select-all handler, but only over ticked rows, so the labels always reflect
    ''' the current ticks.
    ''' </summary>
    Private Sub CuentaRegistrosSeleccionados()
        Dim Cantidad As Integer = 0
        Dim Total As Decimal = 0
        For Each r As DataGridViewRow In dgvFacturas.Rows
            If r.Cells(fac_Cancelar).Value = True Then
                Cantidad += 1
                If IsNumeric(r.Cells(fac_Total).Value) Then
                    Total += r.Cells(fac_Total).Value
                End If
            End If
        Next
        lblFacturasSeleccionadas.Text = Format(Cantidad, "###,###,###,##0")
        lblValorSeleccionado.Text = Format(Total, "###,###,###,##0.00")
    End Sub
    ''' <summary>
    ''' Shows the generic client number as the default client, fills the warehouse combo, then
    ''' applies the warehouse permission.
    ''' </summary>
    Public Sub InicializarControl()
        txtCliente.Text = pClienteGenerico
        LlenarCombos()
        ControlesInicioDeOperacion()
    End Sub
    Private Sub LlenarCombos()
        Dim dsOrigen As New DataSet
        Dim mcdReader As SqlDataReader = Nothing

        cboAlmacenes.HoldFields()
        cboAlmacenes.ClearItems()

        mcdReader = oConsAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)

        If mcdReader.HasRows Then
            Do While mcdReader.Read
                ' The combo text is set to the name whose Almacen equals pAlmacen. Each item
                ' stores the name and the number joined by ";".
                If mcdReader.Item("Almacen") = pAlmacen Then
                    NombreDelAlmacen = mcdReader.Item("Nombre")
                End If
                cboAlmacenes.AddItem(mcdReader.Item("Nombre") & ";" & mcdReader.Item("Almacen"))
            Loop
        End If
        mcdReader.Close()
        cboAlmacenes.Text = NombreDelAlmacen
    End Sub

    ''' <summary>
    ''' Count and total are parsed from the labels, not recounted, so they depend on the tick
    ''' handlers having run. A missing client number is checked before the selection.
    ''' </summary>
    Private Sub btnCancelarFacturas_Click(sender As Object, e As EventArgs) Handles btnCancelarFacturas.Click
        Dim Cliente As Integer = 0
        Dim Cantidad As Integer = 0
        Dim Total As Decimal = 0

        ' Non-numeric text leaves Cliente at 0, which is treated the same as no client.
        If IsNumeric(txtCliente.Text) Then Cliente = txtCliente.Text
        If IsNumeric(lblFacturasSeleccionadas.Text) Then Cantidad = lblFacturasSeleccionadas.Text
        If IsNumeric(lblValorSeleccionado.Text) Then Total = lblValorSeleccionado.Text

        If Cliente = 0 Then
            MsgBox("La cancelacion requiere del número de cliente de las facturas a cancelar. Especifiquelo.", MsgBoxStyle.Exclamation, "NUMERO DE CLIENTE")
            txtCliente.Select()
            txtCliente.Focus()
        Else
            ' This guard is what ensures CancelarFacturas finds at least one ticked row when it
            ' builds its array.
            If Cantidad > 0 Then
                If MsgBox("Desea cancelar todas las facturas seleccionadas.?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR SELECCIONADAS") = MsgBoxResult.Yes Then
                    CancelarFacturas()
                End If
            Else
                MsgBox("Se requiere seleccionar facturas a cancelar", MsgBoxStyle.Exclamation, "SELECCIONE FACTURAS")
                txtCliente.Select()
                txtCliente.Focus()
            End If
        End If
    End Sub
    Private Sub CancelarFacturas()
        Dim Cliente As Integer = 0
        Dim Cantidad As Integer = 0
        Dim RFCEmisor As Object = Nothing

        Dim ClaveCancelacion As String = ""
        Dim MotivoCancelacion As String = ""
        Dim vUUIDRelacionados(,) As Object = Nothing
        Dim UUIDSustitucion As Object = Nothing
        Dim ErrNumero As String = ""
        Dim ErrDescripcion As String = ""
        Dim XmlURIRespuestaCancelacion As String = ""

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim Folio As Long = 0
        Dim acuseSAT As String = ""

        If IsNumeric(txtCliente.Text) Then Cliente = txtCliente.Text

        ' The dialog gets the client and connection and is shown modally. Its hidden txtSalir text
        ' tells how it closed: "S" stops the run, "A" goes on, and any other value does nothing
        ' before disposal.
        Dim EvtosCancelacion As New frmMotivo With {.Cliente = Cliente, .Servidor = pServidor, .BaseDeDatos = pBaseDeDatos}
        EvtosCancelacion.VentaOAbono = "V"
        EvtosCancelacion.InicializarControl()
        EvtosCancelacion.ShowDialog()

        If EvtosCancelacion.txtSalir.Text = "S" Then
            ClaveCancelacion = ""
            MotivoCancelacion = ""
            MsgBox("Proceso cancelado", MsgBoxStyle.Information, "PROCESO CANCELADO")
        ElseIf EvtosCancelacion.txtSalir.Text = "A" Then
            'Asigna los valores capturados por el usuario al emitir la cancelacion de la factura
            '=================================================================================
            ClaveCancelacion = EvtosCancelacion.ClaveCancelacion
            MotivoCancelacion = EvtosCancelacion.Motivo
            vUUIDRelacionados = EvtosCancelacion.UUIDRelacionados

            ' Only key "01" takes a replacing UUID, read from the first entry of the dialog's
            ' related array. Every other key sends an empty string.
            If ClaveCancelacion = "01" Then
                UUIDSustitucion = vUUIDRelacionados(ele_UUID, 0)
            Else
                UUIDSustitucion = ""
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim mcdReader As SqlDataReader = Nothing
            Dim sCancelacion As String = ""

            '------------------------------------------------------------------------------------------------
            Dim Primera As Boolean = True
            Dim vFacturasACancelar(,) As Object = Nothing

            For Each fila As DataGridViewRow In dgvFacturas.Rows
                If fila.Cells(fac_Cancelar).Value = True Then
                    ' The array starts as one column on the first ticked row and then grows by one
                    ' column per row. Example: three ticked rows give bounds (6, 2).
                    If IsNothing(vFacturasACancelar) Then
                        ReDim vFacturasACancelar(ele_Columnas, 0)
                    Else
                        ReDim Preserve vFacturasACancelar(ele_Columnas, UBound(vFacturasACancelar, 2) + 1)
                    End If
                    ' The issuer RFC is taken from the first ticked row only and is reused for
                    ' every invoice in the run.
                    If Primera = True Then
                        RFCEmisor = fila.Cells(fac_RFCEmisor).Value
                        Primera = False
                    End If
                    vFacturasACancelar(ele_Serie, UBound(vFacturasACancelar, 2)) = fila.Cells(fac_Serie).Value
                    vFacturasACancelar(ele_Folio, UBound(vFacturasACancelar, 2)) = fila.Cells(fac_Folio).Value
                    vFacturasACancelar(ele_RFCReceptor, UBound(vFacturasACancelar, 2)) = fila.Cells(fac_RFCReceptor).Value
                    vFacturasACancelar(ele_UUID, UBound(vFacturasACancelar, 2)) = fila.Cells(fac_UUID).Value
                    ' Thousands separators are stripped from the text of the total, so "1,234.50"
                    ' is sent as "1234.50".
                    vFacturasACancelar(ele_Total, UBound(vFacturasACancelar, 2)) = Replace(fila.Cells(fac_Total).Value.ToString.Trim, ",", "")
                    ' Every invoice in one run gets the same key, reason and replacing UUID from
                    ' the single dialog.
                    vFacturasACancelar(ele_ClaveDeCancelacion, UBound(vFacturasACancelar, 2)) = ClaveCancelacion
                    vFacturasACancelar(ele_FolioSustitucion, UBound(vFacturasACancelar, 2)) = UUIDSustitucion
                End If
            Next
            '------------------------------------------------------------------------------------------------
            For k = 0 To UBound(vFacturasACancelar, 2)
                ErrNumero = ""
                ErrDescripcion = ""
                Dim oCancelacion As New clsFactura.clsGenerarCancelacion40
                sCancelacion = oCancelacion.GenerarCancelacionGlobalCFDI40(pServidor, pBaseDeDatos, pAlmacen, vFacturasACancelar(ele_Serie, k), vFacturasACancelar(ele_Folio, k), RFCEmisor, vFacturasACancelar(ele_RFCReceptor, k), Now, vFacturasACancelar(ele_UUID, k), vFacturasACancelar(ele_Total, k), vFacturasACancelar(ele_ClaveDeCancelacion, k), vFacturasACancelar(ele_FolioSustitucion, k), False, XmlURIRespuestaCancelacion, ErrNumero, ErrDescripcion)
                ' The record step runs only when both error strings are still blank after
                ' generation. It then stores the generated text, the key, the response URI and the
                ' reason.
                If ErrNumero.Trim = "" And ErrDescripcion.Trim = "" Then
                    Dim oMantFacturas As New evdeRia.clsMantFacturas
                    mcdReader = oMantFacturas.CancelarFacturaGlobalEmitida(pBaseDeDatos, pServidor, pAlmacen, vFacturasACancelar(ele_Serie, k), vFacturasACancelar(ele_Folio, k), sCancelacion, ClaveCancelacion, XmlURIRespuestaCancelacion, MotivoCancelacion)
                    If mcdReader.HasRows Then
                        mcdReader.Read()
                        ' On "OK", the first row whose folio equals the cancelled folio turns
                        ' orange and is scrolled into view. DoEvents repaints the grid during the
                        ' loop, so progress shows.
                        If mcdReader.Item("Resultado") = "OK" Then
                            For Each r As DataGridViewRow In dgvFacturas.Rows
                                If r.Cells(fac_Folio).Value = vFacturasACancelar(ele_Folio, k) Then
                                    r.DefaultCellStyle.BackColor = Color.Orange
                                    dgvFacturas.FirstDisplayedScrollingRowIndex = r.Index
                                    ' Controla los eventos de Windows que lleguen a la cola del interprete
                                    Application.DoEvents()
                                    Exit For
                                End If
                            Next
                        Else
                            MsgBox("Error al cancelar factura emitida. Notifique a su administrador de sistemas")
                        End If
                    End If
                    mcdReader.Close()
                Else
                    MsgBox("Error al cancelar factura. Codigo[" + ErrNumero.Trim + "]. Mensaje:[" + ErrDescripcion + "].")
                End If
            Next
            ' Reloads the grid so it shows the stored state. This clears the colours and ticks,
            ' and the cursor goes back to normal afterwards.
            btnBuscarFacturasClick()
            Me.Cursor = Cursors.Default
        End If

        ' Disposed on every path, including when the dialog was closed without going on.
        EvtosCancelacion.Dispose()
        EvtosCancelacion = Nothing
    End Sub
End Class
