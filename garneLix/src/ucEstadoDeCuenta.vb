''' <summary>
''' A user control that shows a customer's account statement: the opening balance, a grid of sale
''' movements, and the period, later and overall balances, each split into charges, payments and
''' balance. The host sets Servidor, BaseDeDatos, Cliente (or Proveedor) and the date range, then
''' calls GenerarEstadoDeCuenta. That call asks evdeRia.clsEstadoDeCuenta for a DataSet, and
''' ProcesoCliente spreads it over the text boxes and grid. Printing stays disabled until a
''' statement is generated, and clicking the sale or payments column of a row opens a modal window
''' for that movement using the same server and database.
''' </summary>
Public Class ucEstadoDeCuenta
    ''' <summary>
    ''' Column indexes into dgvDetalle, shared by the fill, print and click code, so they have to
    ''' follow the designer's column order or values land in the wrong cells.
    ''' </summary>
    Private Const ec_Fecha As Integer = 0
    Private Const ec_Hora As Integer = 1
    Private Const ec_Almacen As Integer = 2
    Private Const ec_Caja As Integer = 3
    Private Const ec_Operacion As Integer = 4
    Private Const ec_Consecutivo As Integer = 5
    Private Const ec_Concepto As Integer = 6
    Private Const ec_Cargos As Integer = 7
    Private Const ec_Abonos As Integer = 8
    Private Const ec_Saldo As Integer = 9
    Private Const ec_Venta As Integer = 10
    Private Const ec_Pagos As Integer = 11
    Private Const ec_Columnas As Integer = 12
    ''' <summary>
    ''' Connection data, keys and date range are only set through write-only properties and then
    ''' passed on to the query and to the child windows.
    ''' </summary>
    Private pCliente As Integer = 0
    Private pProveedor As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pFecDsd As String = ""
    Private pFecHst As String = ""
    ''' <summary>
    ''' Created once per control and reused by every GenerarEstadoDeCuenta call.
    ''' </summary>
    Private oEDC As New evdeRia.clsEstadoDeCuenta


    ''' <summary>Servidor donde se obtiene la información</summary>
    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    ''' <summary>Base de datos donde se obtiene la información</summary>
    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    ''' <summary>El codigo de Cliente</summary>
    Public WriteOnly Property Cliente As Integer
        Set(value As Integer)
            pCliente = value
            ' A zero customer blanks every total and the grid and disables them, so figures from
            ' the previous customer don't stay on screen.
            If pCliente = 0 Then
                LimpiarCampos()
                HabilitarCampos(False)
            End If
        End Set
    End Property

    ''' <summary>El codigo de Proveedor</summary>
    Public WriteOnly Property Proveedor As Integer
        Set(value As Integer)
            pProveedor = value
        End Set
    End Property

    ''' <summary>Codigo fecha a revisar</summary>
    Public WriteOnly Property FechaDesde As String
        Set(value As String)
            pFecDsd = value
        End Set
    End Property
    ''' <summary>Codigo fecha a revisar</summary>
    Public WriteOnly Property FechaHasta As String
        Set(value As String)
            pFecHst = value
        End Set
    End Property

    Private Sub ucEstadoDeCuenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LimpiarCampos()
        ' Fields start disabled only when no customer and neither date was set before loading;
        ' otherwise they stay as the designer left them.
        If pCliente = 0 And pFecDsd = "" And pFecHst = "" Then HabilitarCampos(False)
        btnImprimir.Enabled = False
    End Sub
    Private Sub HabilitarCampos(ByVal Habilitar As Boolean)
        txtCargosAnt.Enabled = Habilitar
        txtAbonosAnt.Enabled = Habilitar
        txtSaldoAnt.Enabled = Habilitar
        dgvDetalle.Enabled = Habilitar
        txtCargosAct.Enabled = Habilitar
        txtAbonosAct.Enabled = Habilitar
        txtSaldoAct.Enabled = Habilitar
        txtCargosPos.Enabled = Habilitar
        txtAbonosPos.Enabled = Habilitar
        txtSaldoPos.Enabled = Habilitar
        txtCargosGlo.Enabled = Habilitar
        txtAbonosGlo.Enabled = Habilitar
        txtSaldoGlo.Enabled = Habilitar
    End Sub
    Private Sub LimpiarCampos()
        ' The pattern gives a dollar sign, thousands separators and two decimals, so 0 shows as
        ' "$0.00" and 1234.5 would show as "$1,234.50".
        txtCargosAnt.Text = Format(0, "$###,###,###,##0.00")
        txtAbonosAnt.Text = Format(0, "$###,###,###,##0.00")
        txtSaldoAnt.Text = Format(0, "$###,###,###,##0.00")

        dgvDetalle.Rows.Clear()

        txtCargosAct.Text = Format(0, "$###,###,###,##0.00")
        txtAbonosAct.Text = Format(0, "$###,###,###,##0.00")
        txtSaldoAct.Text = Format(0, "$###,###,###,##0.00")

        txtCargosPos.Text = Format(0, "$###,###,###,##0.00")
        txtAbonosPos.Text = Format(0, "$###,###,###,##0.00")
        txtSaldoPos.Text = Format(0, "$###,###,###,##0.00")

        txtCargosGlo.Text = Format(0, "$###,###,###,##0.00")
        txtAbonosGlo.Text = Format(0, "$###,###,###,##0.00")
        txtSaldoGlo.Text = Format(0, "$###,###,###,##0.00")
    End Sub

    ''' <summary>Generar el brineno</summary>
    Public Sub GenerarEstadoDeCuenta()
        ' The customer takes priority: when both codes are positive only the customer statement is
        ' built, and with neither positive nothing is loaded and the fields keep their state.
        Me.Cursor = Cursors.WaitCursor
        If pCliente > 0 Then
            ProcesoCliente()
            HabilitarCampos(True)
            btnImprimir.Enabled = True
        ElseIf pProveedor > 0 Then
            ProcesoProveedor()
            HabilitarCampos(True)
            btnImprimir.Enabled = True
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ProcesoCliente()
        ' The DataSet must hold the tables SaldoAnterior, Detalle, SaldoActual, SaldoPosterior and
        ' SaldoGlobal with the column names read below.
        Dim oDts As DataSet = oEDC.EstadoDeCuentaPorCliente(pBaseDeDatos, pServidor, pCliente, pFecDsd, pFecHst)
        ' Every part of the statement, grid included, is refreshed only when SaldoAnterior has at
        ' least one row; otherwise the values already shown stay.
        If oDts.Tables("SaldoAnterior").Rows.Count > 0 Then
            Dim oRow As DataRow = Nothing
            ' When the table has several rows each one overwrites the boxes, so the last row's
            ' figures are what remains.
            For Each oRow In oDts.Tables("SaldoAnterior").Rows
                txtCargosAnt.Text = Format(oRow("TotalAnt"), "$###,###,###,##0.00")
                txtAbonosAnt.Text = Format(oRow("PagosAnt"), "$###,###,###,##0.00")
                txtSaldoAnt.Text = Format(oRow("SaldoAnt"), "$###,###,###,##0.00")

                ' The sign is read back from the formatted text: red for negative, blue for
                ' positive, black for zero.
                If CDbl(txtSaldoAnt.Text) < 0 Then
                    txtSaldoAnt.ForeColor = Color.Red
                ElseIf CDbl(txtSaldoAnt.Text) > 0 Then
                    txtSaldoAnt.ForeColor = Color.Blue
                Else
                    txtSaldoAnt.ForeColor = Color.Black
                End If
            Next
            oRow = Nothing
            dgvDetalle.Rows.Clear()
            ' A grid row is added when the grid is empty or when its last row already has a date;
            ' a last row with an empty date is reused and overwritten instead.
            For Each oRow In oDts.Tables("Detalle").Rows
                'Verificando renglón nuevo
                If dgvDetalle.Rows.Count = 0 Then
                    'Esta vacío, agregando renglón
                    dgvDetalle.Rows.Add()
                Else
                    'si hay renglones
                    If dgvDetalle(ec_Fecha, dgvDetalle.Rows.Count - 1).Value > "" Then dgvDetalle.Rows.Add()
                End If
                dgvDetalle(ec_Fecha, dgvDetalle.Rows.Count - 1).Value = oRow("FechaDeVenta")
                dgvDetalle(ec_Hora, dgvDetalle.Rows.Count - 1).Value = oRow("HoraDeVenta")
                dgvDetalle(ec_Almacen, dgvDetalle.Rows.Count - 1).Value = oRow("Almacen")
                dgvDetalle(ec_Caja, dgvDetalle.Rows.Count - 1).Value = oRow("Caja")
                dgvDetalle(ec_Operacion, dgvDetalle.Rows.Count - 1).Value = oRow("Operacion")
                ' Every detail row gets consecutive 0 and the fixed concept text, whatever the
                ' source row holds.
                dgvDetalle(ec_Consecutivo, dgvDetalle.Rows.Count - 1).Value = 0
                dgvDetalle(ec_Concepto, dgvDetalle.Rows.Count - 1).Value = "OPERACION DE VENTA"
                dgvDetalle(ec_Cargos, dgvDetalle.Rows.Count - 1).Value = oRow("Cargos")
                dgvDetalle(ec_Abonos, dgvDetalle.Rows.Count - 1).Value = oRow("Abonos")
                dgvDetalle(ec_Saldo, dgvDetalle.Rows.Count - 1).Value = oRow("Saldo")
                ' The balance cell is coloured from the raw value's sign, with the same red, blue
                ' and black rule as the totals.
                If oRow("Saldo") < 0 Then
                    dgvDetalle(ec_Saldo, dgvDetalle.Rows.Count - 1).Style.ForeColor = Color.Red
                ElseIf oRow("Saldo") > 0 Then
                    dgvDetalle(ec_Saldo, dgvDetalle.Rows.Count - 1).Style.ForeColor = Color.Blue
                Else
                    dgvDetalle(ec_Saldo, dgvDetalle.Rows.Count - 1).Style.ForeColor = Color.Black
                End If
            Next
            oRow = Nothing
            ' The current, later and global totals follow the same pattern, and again the last row
            ' of each table wins.
            For Each oRow In oDts.Tables("SaldoActual").Rows
                txtCargosAct.Text = Format(oRow("TotalAct"), "$###,###,###,##0.00")
                txtAbonosAct.Text = Format(oRow("PagosAct"), "$###,###,###,##0.00")
                txtSaldoAct.Text = Format(oRow("SaldoAct"), "$###,###,###,##0.00")

                If CDbl(txtSaldoAct.Text) < 0 Then
                    txtSaldoAct.ForeColor = Color.Red
                ElseIf CDbl(txtSaldoAct.Text) > 0 Then
                    txtSaldoAct.ForeColor = Color.Blue
                Else
                    txtSaldoAct.ForeColor = Color.Black
                End If
            Next
            oRow = Nothing
            For Each oRow In oDts.Tables("SaldoPosterior").Rows
                txtCargosPos.Text = Format(oRow("TotalPos"), "$###,###,###,##0.00")
                txtAbonosPos.Text = Format(oRow("PagosPos"), "$###,###,###,##0.00")
                txtSaldoPos.Text = Format(oRow("SaldoPos"), "$###,###,###,##0.00")

                If CDbl(txtSaldoPos.Text) < 0 Then
                    txtSaldoPos.ForeColor = Color.Red
                ElseIf CDbl(txtSaldoPos.Text) > 0 Then
                    txtSaldoPos.ForeColor = Color.Blue
                Else
                    txtSaldoPos.ForeColor = Color.Black
                End If
            Next
            oRow = Nothing
            For Each oRow In oDts.Tables("SaldoGlobal").Rows
                txtCargosGlo.Text = Format(oRow("TotalGlo"), "$###,###,###,##0.00")
                txtAbonosGlo.Text = Format(oRow("PagosGlo"), "$###,###,###,##0.00")
                txtSaldoGlo.Text = Format(oRow("SaldoGlo"), "$###,###,###,##0.00")

                If CDbl(txtSaldoGlo.Text) < 0 Then
                    txtSaldoGlo.ForeColor = Color.Red
                ElseIf CDbl(txtSaldoGlo.Text) > 0 Then
                    txtSaldoGlo.ForeColor = Color.Blue
                Else
                    txtSaldoGlo.ForeColor = Color.Black
                End If
            Next

        End If
    End Sub
    Private Sub ProcesoProveedor()

    End Sub

    ''' <summary>
    ''' Imprime el estado de cuenta que se muestra (los cuatro saldos y el detalle) en la impresora predeterminada, llevado
    ''' al ancho de la hoja por mdlImpresion (clsImprimirNota) como las notas y los tickets.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' The printout is fixed-width text in this order: title, opening balance, column header,
        ' one line per grid row, then the period, later and overall totals.
        Dim Lineas As New List(Of String)
        Lineas.Add("ESTADO DE CUENTA DEL CLIENTE " & pCliente & "  DEL " & pFecDsd & " AL " & pFecHst)
        Lineas.Add("")
        Lineas.Add(LineaDeSaldo(Label13.Text, txtCargosAnt, txtAbonosAnt, txtSaldoAnt))
        Lineas.Add("")
        ' The widths match the row format below: -11 means left-aligned in 11 characters and 14
        ' right-aligned in 14, so each header sits above its values.
        Lineas.Add(String.Format("{0,-11}{1,-9}{2,4}{3,4} {4,-15}{5,-20}{6,14}{7,14}{8,14}", "Fecha", "Hora", "A.", "C.", "Operacion", "Descripcion", "Cargos", "Abonos", "Saldo"))
        For Each Renglon As DataGridViewRow In dgvDetalle.Rows
            ' Amounts use N2, so a charge of 1234.5 prints as "1,234.50" right-aligned in 14
            ' characters, without the dollar sign the boxes show.
            Lineas.Add(String.Format("{0,-11}{1,-9}{2,4}{3,4} {4,-15}{5,-20}{6,14:N2}{7,14:N2}{8,14:N2}", Renglon.Cells(ec_Fecha).Value, Renglon.Cells(ec_Hora).Value,
                                     Renglon.Cells(ec_Almacen).Value, Renglon.Cells(ec_Caja).Value, Renglon.Cells(ec_Operacion).Value,
                                     Renglon.Cells(ec_Concepto).Value, Renglon.Cells(ec_Cargos).Value, Renglon.Cells(ec_Abonos).Value, Renglon.Cells(ec_Saldo).Value))
        Next
        Lineas.Add("")
        Lineas.Add(LineaDeSaldo(Label14.Text, txtCargosAct, txtAbonosAct, txtSaldoAct))
        Lineas.Add(LineaDeSaldo(Label15.Text, txtCargosPos, txtAbonosPos, txtSaldoPos))
        Lineas.Add(LineaDeSaldo(Label16.Text, txtCargosGlo, txtAbonosGlo, txtSaldoGlo))

        ' The length of the longest built line is passed along with the title and lines; with an
        ' empty grid the header and total lines still set it.
        MandarAImprimir("Estado de cuenta del cliente " & pCliente, Lineas, Lineas.Max(Function(l) l.Length), 0, "")
    End Sub

    Private Function LineaDeSaldo(Titulo As String, Cargos As TextBox, Abonos As TextBox, Saldo As TextBox) As String
        ' The box texts are used as shown, already with "$" and separators, each right-aligned in
        ' 16 characters after a 34-character left-aligned title.
        Return String.Format("{0,-34}Cargos {1,16}   Abonos {2,16}   Saldo {3,16}", Titulo, Cargos.Text, Abonos.Text, Saldo.Text)
    End Function


    Private Sub ucEstadoDeCuenta_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
    ' Positions are offsets from the current size; for a control 800 wide the group is 790 wide,
    ' the charges label sits at 292 and its box at 348.
    gbSaldoAnterior.Width = Me.Width - 10
    lblCargosAnt.Left = gbSaldoAnterior.Width - 498
    txtCargosAnt.Left = gbSaldoAnterior.Width - 442
    lblAbonosAnt.Left = gbSaldoAnterior.Width - 326
    txtAbonosAnt.Left = gbSaldoAnterior.Width - 267
    lblSaldoAnt.Left = gbSaldoAnterior.Width - 153
    txtSaldoAnt.Left = gbSaldoAnterior.Width - 106

    pbAvance.Width = Me.Width - 10
    dgvDetalle.Width = Me.Width - 10
    ' 200 pixels are kept below the grid for the three total groups and the print button; a height
    ' of 600 leaves a 400-high grid.
    dgvDetalle.Height = Me.Height - 200

    gbSaldoDelPeriodo.Width = gbSaldoAnterior.Width
    ' The three lower groups sit 37 pixels apart from the bottom up; at height 600 their tops are
    ' 453, 490 and 527, and the button's is 569.
    gbSaldoDelPeriodo.Top = Me.Height - 147
    lblCargosAct.Left = lblCargosAnt.Left
    txtCargosAct.Left = txtCargosAnt.Left
    lblAbonosAct.Left = lblAbonosAnt.Left
    txtAbonosAct.Left = txtAbonosAnt.Left
    lblSaldoAct.Left = lblSaldoAnt.Left
    txtSaldoAct.Left = txtSaldoAnt.Left

    gbSaldoPosterior.Width = gbSaldoAnterior.Width
    gbSaldoPosterior.Top = Me.Height - 110
    lblCargosPos.Left = lblCargosAnt.Left
    txtCargosPos.Left = txtCargosAnt.Left
    lblAbonosPos.Left = lblAbonosAnt.Left
    txtAbonosPos.Left = txtAbonosAnt.Left
    lblSaldoPos.Left = lblSaldoAnt.Left
    txtSaldoPos.Left = txtSaldoAnt.Left

    gbSaldoGlobal.Width = gbSaldoAnterior.Width
    gbSaldoGlobal.Top = Me.Height - 73
    lblCargosGlo.Left = lblCargosAnt.Left
    txtCargosGlo.Left = txtCargosAnt.Left
    lblAbonosGlo.Left = lblAbonosAnt.Left
    txtAbonosGlo.Left = txtAbonosAnt.Left
    lblSaldoGlo.Left = lblSaldoAnt.Left
    txtSaldoGlo.Left = txtSaldoAnt.Left

    btnImprimir.Left = Me.Width - 81
    btnImprimir.Top = Me.Height - 31
    End Sub

    Private Sub dgvDetalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellClick
        Dim iRow As Integer = 0
        Dim iAlmacen As Integer = 0
        Dim iCaja As Integer = 0
        Dim lOperacion As Long = 0
        ' Header clicks carry a negative row or column index and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            iRow = e.RowIndex
            ' The warehouse, register and operation are read for any cell click and converted
            ' implicitly from the cell values, but only the two named columns act on them.
            iAlmacen = dgvDetalle(ec_Almacen, iRow).Value
            iCaja = dgvDetalle(ec_Caja, iRow).Value
            lOperacion = dgvDetalle(ec_Operacion, iRow).Value

            If dgvDetalle.Columns(e.ColumnIndex).Name = "ecVenta" Then
                MostrarVenta(iAlmacen, iCaja, lOperacion)

            ElseIf dgvDetalle.Columns(e.ColumnIndex).Name = "ecPagos" Then
                MostrarPagos(iAlmacen, iCaja, lOperacion)
            End If
        End If
    End Sub
    Private Sub MostrarVenta(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long)
        ' A new form is built for each click; ShowDialog blocks until it closes, and Dispose is
        ' needed because a form shown modally is not disposed on closing.
        Dim frm As New frmVenta

        With frm.UcVenta1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Almacen = Almacen
            .Caja = Caja
            .Operacion = Operacion
            .ShowInformation = True
        End With
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub MostrarPagos(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long)
        ' Same modal pattern as MostrarVenta, opening the payments window for the clicked
        ' movement.
        Dim frm As New frmPagos

        With frm.UcPagos1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Almacen = Almacen
            .Caja = Caja
            .Operacion = Operacion
            .ShowInformation = True
        End With
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
