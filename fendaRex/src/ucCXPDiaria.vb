' Builds and shows an accounts-payable grid for a chosen date and starts the payment capture for a
' clicked installment. Changing the date or clicking search reloads the grid from oMantCXP: six
' fixed columns (supplier, name, account, balance, hidden amount, hidden operation) followed by
' one button column per date, colored against today. Typing in the name box filters rows by name.
' Clicking a nonempty date cell asks for confirmation, then ObtenerInformacionDeAbono picks the
' matching scheduled installment and rejects skipped ones. MuestraLaVentanaDeRegistroDePago
' captures the payment and copies its results into the read-only properties, which are then
' cleared before the grid reloads. Servidor and BaseDeDatos must be set before the first load,
' since every data call passes them.
Imports System.ComponentModel
Public Class ucCXPDiaria

    Public Event CerrarElControl()

    Private oMantCXP As New evdeRia.clsMantCXP
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales

    ''' <summary>
    ''' Refilled on each load with the trimmed name of every grid row; ReDim gives it one slot more
    ''' than the row count, so the last slot stays Nothing.
    ''' </summary>
    Private ArrProveedores() As String = Nothing


    ''' <summary>
    ''' True while the control loads, so setting the date picker in Load does not fire a query
    ''' through ValueChanged; Load clears it last.
    ''' </summary>
    Private Cargando As Boolean = True

    ''' <summary>
    ''' Used both for the query date and for comparing cell text as strings; with year, month and
    ''' day zero-padded in that order, string order matches date order.
    ''' </summary>
    Private Const MascaraDeFecha As String = "yyyy-MM-dd"
    Private Const MascaraDeMoneda As String = "###,###,###,###,##0.00"

    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pTipoDeProceso As String = ""
    Private pProveedor As Integer = 0
    Private pCuenta As Integer = 0
    Private pNumeroDePago As Integer = 0
    Private pNombreDeUsuario As String = ""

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
    Public WriteOnly Property TipoDeProceso As String
        Set(value As String)
            pTipoDeProceso = value
        End Set
    End Property
    Public WriteOnly Property Proveedor As Integer
        Set(value As Integer)
            pProveedor = value
        End Set
    End Property
    Public WriteOnly Property Cuenta As Integer
        Set(value As Integer)
            pCuenta = value
        End Set
    End Property
    Public WriteOnly Property NumeroDePago As Integer
        Set(value As Integer)
            pNumeroDePago = value
        End Set
    End Property
    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Results of the last payment capture. MuestraLaVentanaDeRegistroDePago fills them only when
    ''' the captured amount is above zero, and LimpiarCamposResultadoDeCapturaPago resets them,
    ''' leaving pCodigoDeFin as an empty string rather than its initial "CANCELADO".
    ''' </summary>
    Private pImporteDePago As Decimal = 0
    Private pMetodoDePago As Object = Nothing
    Private pBanco As Object = Nothing
    Private pNumeroDeOperacion As Object = Nothing
    Private pFechaDePago As String = ""
    Private pImporteMN As Decimal = 0
    Private pObservaciones As Object = Nothing
    Private pCodigoDeFin As String = "CANCELADO"

    ''' <summary>
    ''' Positions of the fixed columns that come before the date columns.
    ''' </summary>
    Private Const dgv_Proveedor As Integer = 0
    Private Const dgv_Nombre As Integer = 1
    Private Const dgv_Cuenta As Integer = 2
    Private Const dgv_SdoInsoluto As Integer = 3
    Private Const dgv_ImpAbono As Integer = 4
    Private Const dgv_Operacion As Integer = 5
    ''' <summary>
    ''' Count of fixed columns; any grid column index at or above it is a date column.
    ''' </summary>
    Private Const dgv_ColsFijas As Integer = 6

    Public WriteOnly Property ImporteDePago As Decimal
        Set(value As Decimal)
            pImporteDePago = value
        End Set
    End Property
    ''' <summary>
    ''' The backing field is an Object, so the value is converted to String on return; Nothing stays
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property MetodoDePago As String
        Get
            Return pMetodoDePago
        End Get
    End Property
    Public ReadOnly Property Banco As String
        Get
            Return pBanco
        End Get
    End Property
    Public ReadOnly Property NumeroDeOperacion As String
        Get
            Return pNumeroDeOperacion
        End Get
    End Property
    Public ReadOnly Property FechaDePago As String
        Get
            Return pFechaDePago
        End Get
    End Property
    Public ReadOnly Property ImporteMN As Decimal
        Get
            Return pImporteMN
        End Get
    End Property
    Public ReadOnly Property Observaciones As Object
        Get
            Return pObservaciones
        End Get
    End Property
    Public ReadOnly Property CodigoDeFin As String
        Get
            Return pCodigoDeFin
        End Get
    End Property

    Private Sub ucCXPDiaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtpFechaActual.Value = Now()
        txtNombre.Text = ""
        Cargando = False
    End Sub

    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        ' The key is uppercased only for this check; the character typed into the box keeps its
        ' case.
        Dim _KeyAscii As Short = Asc(UCase(e.KeyChar))
        Select Case _KeyAscii
            Case 27
            Case 13 'ENTER
            ' Matches when the helper returns the same code as the key, so the key is accepted;
            ' any other key falls to Case Else and is discarded. Escape and Enter pass through
            ' untouched.
            Case oProcGenerales.SoloLetrasYNumeros(_KeyAscii, False, True, True) 'SOLO NUMEROS Y LETRAS
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Hides every row, then shows rows whose name contains the trimmed text; the match is
    ''' case-sensitive. Blank text shows all rows.
    ''' </summary>
    Private Sub FiltrarGrid()
        If txtNombre.Text.Trim > "" Then
            For i = 0 To dgvMatrizCXP.Rows.Count - 1
                dgvMatrizCXP.Rows(i).Visible = False
            Next
            For i = 0 To dgvMatrizCXP.Rows.Count - 1
                If dgvMatrizCXP.Item(dgv_Nombre, i).Value.Contains(txtNombre.Text.Trim) Then
                    dgvMatrizCXP.Rows(i).Visible = True
                End If
            Next
        Else
            For i = 0 To dgvMatrizCXP.Rows.Count - 1
                dgvMatrizCXP.Rows(i).Visible = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the given yyyy-MM-dd date. The "Resumen" table feeds the three totals
    ''' and enables name filtering; the "Matriz" table supplies both the columns and the rows.
    ''' </summary>
    Private Sub LlenarMatrizDeCXP(Fecha As String)
        Dim dtsInfoCXP As DataSet = Nothing
        Dim ArrColumnas() As String = Nothing
        Dim ColFechaActual As Integer = 0
        Dim dtrRow As DataRow
        Dim I As Integer
        Dim J As Integer

        ' Name filtering stays off unless the summary returns a row.
        txtNombre.Enabled = False
        dtsInfoCXP = oMantCXP.DSInformacionDeCXP(pBaseDeDatos, pServidor, Fecha)

        If dtsInfoCXP.Tables.Contains("Resumen") Then
            If dtsInfoCXP.Tables("Resumen").Rows.Count > 0 Then
                txtNombre.Enabled = True
                ' Totals for overdue, due today and future payments, in that order.
                txtSXCR.Text = Format(dtsInfoCXP.Tables("Resumen").Rows(0)("TotalPorPagarRetrazado"), MascaraDeMoneda)
                txtSXCH.Text = Format(dtsInfoCXP.Tables("Resumen").Rows(0)("TotalAPagarHoy"), MascaraDeMoneda)
                txtSXCF.Text = Format(dtsInfoCXP.Tables("Resumen").Rows(0)("TotalPorPagarFuturo"), MascaraDeMoneda)
            End If
        End If
        If dtsInfoCXP.Tables.Contains("Matriz") Then
            If dtsInfoCXP.Tables("Matriz").Rows.Count > 0 Then
                ' ReDim with the column count gives one extra, empty slot. IndexOf then finds the
                ' column whose name equals the date string, or -1 when there is none.
                ReDim ArrColumnas(dtsInfoCXP.Tables("Matriz").Columns.Count)
                For I = 0 To dtsInfoCXP.Tables("Matriz").Columns.Count - 1
                    ArrColumnas(I) = dtsInfoCXP.Tables("Matriz").Columns(I).ColumnName
                Next
                ColFechaActual = Array.IndexOf(ArrColumnas, Fecha)
                ' The grid is rebuilt on every load because the set of date columns depends on the
                ' returned data.
                ' Mono's grid fails removing the current row when the rows above it are hidden (name filter).
                dgvMatrizCXP.CurrentCell = Nothing
                ' Removed from the bottom up so the remaining indexes stay valid during the loop.
                For I = dgvMatrizCXP.Rows.Count - 1 To 0 Step -1
                    dgvMatrizCXP.Rows.RemoveAt(I)
                Next
                For I = dgvMatrizCXP.Columns.Count - 1 To 0 Step -1
                    dgvMatrizCXP.Columns.RemoveAt(I)
                Next
                Dim ColumnasVariables As Integer = dtsInfoCXP.Tables("Matriz").Columns.Count - 1
                Dim FilasVariables As Integer = dtsInfoCXP.Tables("Matriz").Rows.Count - 1
                For J = 0 To ColumnasVariables
                    ' The fixed columns are frozen text columns. Balance and payment amount use
                    ' currency format; the amount and the operation are hidden but kept, because
                    ' CellClick reads the amount from its hidden column.
                    If J < dgv_ColsFijas Then
                        Dim Columna As New DataGridViewTextBoxColumn
                        Columna.HeaderText = ArrColumnas(J)
                        Columna.Frozen = True
                        If J = dgv_SdoInsoluto Or J = dgv_ImpAbono Then
                            Columna.DefaultCellStyle.Format = "c2"
                            Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        If J = dgv_ImpAbono Then
                            Columna.Visible = False
                        End If
                        If J = dgv_Operacion Then
                            Columna.Visible = False
                        End If
                        dgvMatrizCXP.Columns.Add(Columna)
                    ElseIf J >= dgv_ColsFijas Then
                        ' Date columns are buttons whose caption is the cell's value, so only
                        ' cells with a date look clickable.
                        Dim Columna As New DataGridViewButtonColumn
                        Columna.HeaderText = ArrColumnas(J)
                        dgvMatrizCXP.Columns.Add(Columna)
                    End If
                Next
                I = 0
                ReDim ArrProveedores(dtsInfoCXP.Tables("Matriz").Rows.Count)
                For Each dtrRow In dtsInfoCXP.Tables("Matriz").Rows
                    ArrProveedores(I) = dtrRow("Nombre").ToString.Trim
                    ' Values are added by position, so the Matriz column order must match the
                    ' fixed-column constants above.
                    dgvMatrizCXP.Rows.Add(dtrRow.ItemArray)
                    I += 1
                Next
                ' Always true here, since this branch is only reached when Matriz has rows.
                If dtsInfoCXP.Tables("Matriz").Rows.Count > 0 Then
                    Dim FechaHoy As String = Format(Now(), MascaraDeFecha)
                    Try
                        ' Scrolls so the chosen date's column shows first after the frozen block.
                        ' If the date column was not found, IndexOf gives -1 and the index becomes
                        ' -7; the setter throws and the catch leaves the scroll position
                        ' unchanged.
                        dgvMatrizCXP.FirstDisplayedScrollingColumnIndex = ColFechaActual - 6
                    Catch ex As Exception
                    End Try
                    ' Coloring compares against the system date, not the picker date. Cells dated
                    ' before today turn red, today blue and later green, using the string order of
                    ' the date mask.
                    For Fi = 0 To dgvMatrizCXP.Rows.Count - 1
                        For Ci = 0 To dgvMatrizCXP.Columns.Count - 1
                            If dgvMatrizCXP.Item(Ci, Fi).Value.ToString.Trim > "" And Ci >= dgv_ColsFijas Then
                                If dgvMatrizCXP.Item(Ci, Fi).Value.ToString.Trim < FechaHoy Then
                                    dgvMatrizCXP.Item(Ci, Fi).Style.BackColor = Color.Red
                                ElseIf dgvMatrizCXP.Item(Ci, Fi).Value.ToString.Trim = FechaHoy Then
                                    dgvMatrizCXP.Item(Ci, Fi).Style.BackColor = Color.Blue
                                ElseIf dgvMatrizCXP.Item(Ci, Fi).Value.ToString.Trim > FechaHoy Then
                                    dgvMatrizCXP.Item(Ci, Fi).Style.BackColor = Color.Green
                                End If
                            End If
                        Next
                    Next
                End If
            Else
                ' Only rows are cleared here; the columns from the previous load remain.
                dgvMatrizCXP.Rows.Clear()
            End If
            ' Date columns with no value in any row are hidden, and AutoResizeColumns then sizes
            ' the visible ones.
            OcultaColumnasVacias(True)
            dgvMatrizCXP.AutoResizeColumns()
            dgvMatrizCXP.Refresh()
            ' Lets the grid repaint before the handler returns.
            Application.DoEvents()
        Else
            ' Shown only when no Matriz table comes back at all; an empty table takes the branch
            ' above instead.
            MsgBox("No se encontro informacion de Cuentas.", MsgBoxStyle.Information, "NO HAY PAGOS PENDIENTES")
        End If
    End Sub

    Private Sub dtpFechaActual_ValueChanged(sender As Object, e As EventArgs) Handles dtpFechaActual.ValueChanged
        If Not Cargando Then
            LlenarMatrizDeCXP(Format(dtpFechaActual.Value, MascaraDeFecha))
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        LlenarMatrizDeCXP(Format(dtpFechaActual.Value, MascaraDeFecha))
    End Sub

    ''' <summary>
    ''' Acts only on date columns, data rows (the header row is -1) and cells with a date. After a
    ''' Yes, the grid always reloads, whether or not a payment was recorded.
    ''' </summary>
    Private Sub dgvMatrizCXP_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMatrizCXP.CellClick
        Dim oMantProveedores As New evdeRia.clsMantProveedores
        Dim drlLocalizaProveedor As SqlClient.SqlDataReader = Nothing
        Dim CodigoDeFin As Object = Nothing

        If e.ColumnIndex >= dgv_ColsFijas Then
            If e.RowIndex >= 0 Then
                If dgvMatrizCXP.Item(e.ColumnIndex, e.RowIndex).Value.ToString.Trim > "" Then
                    Dim CodigoDeProveedor As Integer = 0
                    Dim CodigoDeCuenta As Integer = 0
                    Dim NumeroDePago As Integer = 0
                    Dim Fecha As Object = Nothing
                    Dim TotalAPagar As New Decimal(0)
                    Dim Resultado As Long = 0
                    Dim NombreDelProveedor As String = ""
                    If MsgBox("Desea realizar el pago de este adeudo..?", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "REGISTRAR PAGO") = MsgBoxResult.Yes Then
                        CodigoDeProveedor = CInt(dgvMatrizCXP.Item(dgv_Proveedor, e.RowIndex).Value)
                        CodigoDeCuenta = CInt(dgvMatrizCXP.Item(dgv_Cuenta, e.RowIndex).Value)
                        Fecha = dgvMatrizCXP.Item(e.ColumnIndex, e.RowIndex).Value
                        ' Read from the hidden amount column; ObtenerInformacionDeAbono replaces
                        ' it by reference with the scheduled amount of the installment it accepts.
                        TotalAPagar = CDec(dgvMatrizCXP.Item(dgv_ImpAbono, e.RowIndex).Value)

                        drlLocalizaProveedor = oMantProveedores.ConsultaDatosProveedores(pBaseDeDatos, pServidor, CodigoDeProveedor)
                        If drlLocalizaProveedor.HasRows Then
                            drlLocalizaProveedor.Read()
                            NombreDelProveedor = drlLocalizaProveedor("PersonaFisicaOMoral")
                        Else
                            ' When the supplier is missing, only this message is shown and the
                            ' payment lookup still runs.
                            MsgBox("El Proveedor no ha sido localizado", MsgBoxStyle.Critical, "Proveedor NO LOCALIZADO [CXCDIARIA]")
                        End If
                        drlLocalizaProveedor.Close()

                        NumeroDePago = ObtenerInformacionDeAbono(CodigoDeProveedor, CodigoDeCuenta, Fecha, TotalAPagar)
                        ' Zero means no installment matched the clicked date or it was rejected,
                        ' so no capture window opens.
                        If NumeroDePago > 0 Then
                            MuestraLaVentanaDeRegistroDePago(CodigoDeProveedor, CodigoDeCuenta, NumeroDePago, TotalAPagar, CodigoDeFin)
                            LimpiarCamposResultadoDeCapturaPago()
                        End If
                        btnBuscar_Click(sender, e)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands connection data, supplier, account, installment number and amount to the capture
    ''' object, with process type "P". CapturarInformacion is called only after these are set, and
    ''' the results are copied back only when the captured amount is above zero.
    ''' </summary>
    Private Sub MuestraLaVentanaDeRegistroDePago(Proveedor As Integer, Cuenta As Integer, NumeroDePago As Integer, TotalAPagar As Decimal, ByRef CodigoDeFin As Object)
        Dim drlPagos As SqlClient.SqlDataReader = Nothing
        Dim oMantPagos As New evdeRia.clsMantPagos

        Dim fCapturaDePago As New clsCapturarPagoCXP.clsCapturaDePagoCXP
        With fCapturaDePago
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .TipoDeProceso = "P"
            .Proveedor = Proveedor
            .Cuenta = Cuenta
            .NumeroDePago = NumeroDePago
            .NombreDeUsuario = pNombreDeUsuario
            .ImporteDePago = TotalAPagar

            .CapturarInformacion()

            If .ImporteMN > 0 Then
                pMetodoDePago = .MetodoDePago
                pBanco = .Banco
                pNumeroDeOperacion = .NumeroDeOperacion
                pFechaDePago = .FechaDePago
                pImporteMN = .ImporteMN
                pObservaciones = .Observaciones
                pCodigoDeFin = .CodigoDeFin
                Select Case .CodigoDeFin
                    Case "CANCELADO"
                    Case "NORMAL"
                    Case "GNDC"
                End Select
            End If
        End With
        ' Finalizar is called whether or not a payment was captured.
        fCapturaDePago.Finalizar()
    End Sub

    ''' <summary>
    ''' Walks the account's installments in reader order and tracks the highest-numbered one with a
    ''' positive paid amount and a nonempty paid date. When an installment's scheduled date equals
    ''' the clicked text, it is accepted only if its number is one above the last paid one. For
    ''' example, with 1 and 2 paid, clicking installment 3 gives 3 - 1 = 2, so it returns 3 and sets
    ''' the scheduled amount; clicking 4 shows the message and returns 0. The check depends on rows
    ''' arriving in ascending installment order.
    ''' </summary>
    Private Function ObtenerInformacionDeAbono(Proveedor As Integer, Cuenta As Integer, Fecha As Object, ByRef ImporteDeAbono As Decimal) As Integer
        Dim Resultado As Integer = 0
        Dim drlPagosXcuenta As SqlClient.SqlDataReader = Nothing
        Dim NumeroDePagoAnterior As Integer = 0
        drlPagosXcuenta = oMantCXP.ConsultaPagosXCuenta(pBaseDeDatos, pServidor, Proveedor, Cuenta)
        If drlPagosXcuenta.HasRows Then
            Do While drlPagosXcuenta.Read
                ' This runs before the date test for the same row. An already paid installment
                ' that is clicked becomes the last paid one itself, so its own check fails and it
                ' is rejected.
                If drlPagosXcuenta("Importe de abono") > 0 And drlPagosXcuenta("Fecha de abono").ToString.Trim > "" Then
                    If drlPagosXcuenta("Importe de abono") > 0 Then
                        NumeroDePagoAnterior = CInt(drlPagosXcuenta("Numero de pago"))
                    End If
                End If
                If drlPagosXcuenta("Fecha programada").ToString.Trim = Fecha.ToString.Trim Then
                    If drlPagosXcuenta("Numero de pago") - 1 = NumeroDePagoAnterior Then
                        Proveedor = drlPagosXcuenta("Proveedor")
                        Cuenta = drlPagosXcuenta("Cuenta")
                        ' This name has no local declaration, so the assignment goes through the
                        ' class's write-only property into pNumeroDePago. The Proveedor and Cuenta
                        ' assignments only change the ByVal parameters.
                        NumeroDePago = drlPagosXcuenta("Numero de pago")
                        ImporteDeAbono = drlPagosXcuenta("Importe programado")
                        Resultado = drlPagosXcuenta("Numero de pago")
                        Exit Do
                    Else
                        MsgBox("No se permite saltarse pagos no realizados. Seleccione el primer pago no realizado", MsgBoxStyle.Critical, "PAGOS OMITIDOS")
                        Resultado = 0
                        Exit Do
                    End If
                End If
            Loop
        End If
        drlPagosXcuenta.Close()
        ' Also 0 when no scheduled date matches; in that case no message is shown.
        Return Resultado
    End Function

    Private Sub LimpiarCamposResultadoDeCapturaPago()
        pMetodoDePago = Nothing
        pBanco = Nothing
        pNumeroDeOperacion = Nothing
        pFechaDePago = ""
        pImporteMN = 0
        pObservaciones = Nothing
        pCodigoDeFin = ""
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        ' Refilters on every text change, including when the box is cleared.
        FiltrarGrid()
    End Sub

    ''' <summary>
    ''' For each date column, SinFecha stays true only if every row's cell is blank. Such columns
    ''' are hidden or shown according to Ocultar, and columns holding any date are left as they are.
    ''' With no rows, every date column counts as blank.
    ''' </summary>
    Private Sub OcultaColumnasVacias(Ocultar As Boolean)
        Dim SinFecha As Boolean = False
        For I = dgv_ColsFijas To dgvMatrizCXP.Columns.Count - 1
            SinFecha = True
            For J = 0 To dgvMatrizCXP.Rows.Count - 1
                If dgvMatrizCXP.Item(I, J).Value.ToString.Trim > "" And I >= dgv_ColsFijas Then
                    SinFecha = False
                End If
            Next
            If SinFecha Then
                If Ocultar Then
                    dgvMatrizCXP.Columns(I).Visible = False
                Else
                    dgvMatrizCXP.Columns(I).Visible = True
                End If
            End If
        Next
    End Sub

End Class
