' Looks up a customer's credit accounts and shows them on three tabs: credits still owing, credits
' paid and credits overpaid. The host sets the connection and the store through the write-only
' properties and then calls InicializarControl. Typing a customer number, pressing Enter or
' picking a customer in the search dialog runs BuscarInformacion, which fills each grid and a
' hidden set of total boxes for each tab; MoverTotalesSegunElTabSeleccionado then copies the
' active tab's totals into the visible boxes. Button cells in the owing grid open the payment or
' query screen for one credit, and in the paid grid they can cancel the electronic invoice. After
' the payment or query screen closes, the lookup runs again so the grids show the new balances.
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports clsBuscar
Imports valvoTra

Public Class ucCuentasPorCobrar

    'Esta constante se utiliza para formatear las cantidades.
    Const ckstrFormatoDeEfectivo = "$###,###,###,##0.00"

    ''' <summary>
    ''' Connection settings, store and user name come from the host through the write-only
    ''' properties. Every query in this control reads them, so they must be set before
    ''' InicializarControl or any lookup runs.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    ''' <summary>
    ''' Passed through unchanged to the payment and query screens.
    ''' </summary>
    Private pVersionDeDemostracion As Boolean = True
    ''' <summary>
    ''' The store whose settings InicializarControl loads and whose receivables
    ''' ObtenerInformacionDeCreditos requests.
    ''' </summary>
    Private pAlmacen As Integer = 0
    Private pNombreDeUsuario As String = ""

    ''' <summary>
    ''' Stays True until the Load event clears it.
    ''' </summary>
    Private Cargando As Boolean = True

#Region " Declaracion de variables "

    ''' <summary>
    ''' Late-bound customer data filled by BuscarNombreDelCliente (person type, RFC and tax regime
    ''' key) and handed to the payment and query screens. A failed lookup leaves the values of the
    ''' previous customer in place.
    ''' </summary>
    Dim PersonaFoM = Nothing
    Dim RFC = Nothing
    Dim Regimen = Nothing

    '--------- Para controlar la propiedad enabled del control de cliente cuando el Formulario se ha descargado -----------------
    Private ProtegiendoControles As Boolean = False

    ''' <summary>
    ''' Column positions in dgvCreditosPorPagar, in the same order in which LlenarGridCreditos
    ''' builds each row. The currency lands at position cpp_Pagar, so the Pagar button cell shows it
    ''' as its text.
    ''' </summary>
    Private Const cpp_Credito As Integer = 0
    Private Const cpp_CreditoCliente As Integer = 1
    Private Const cpp_Cliente As Integer = 2
    Private Const cpp_Nombre As Integer = 3
    Private Const cpp_OrdenDeCompra As Integer = 4
    Private Const cpp_Almacen As Integer = 5
    Private Const cpp_Caja As Integer = 6
    Private Const cpp_Operacion As Integer = 7
    Private Const cpp_CantidadDeAbonos As Integer = 8
    Private Const cpp_Letra As Integer = 9
    Private Const cpp_Folio As Integer = 10
    Private Const cpp_Equivalencia As Integer = 11
    Private Const cpp_PeriodoDeTiempo As Integer = 12
    Private Const cpp_APartirDe As Integer = 13
    Private Const cpp_TotalACobrar As Integer = 14
    Private Const cpp_TotalCobrado As Integer = 15
    Private Const cpp_Saldo As Integer = 16
    Private Const cpp_VersionCFDI As Integer = 17
    Private Const cpp_Pagar As Integer = 18
    Private Const cpp_Columnas As Integer = 19

    ''' <summary>
    ''' Indexes into dgvCreditosPagados. The cancel handler reads the almacen, caja, operation,
    ''' serie and folio at these positions.
    ''' </summary>
    Private Const cp_Cancelada As Integer = 0
    Private Const cp_ClaveDeCancelacion As Integer = 1
    Private Const cp_MotivoDeCancelacion As Integer = 2
    Private Const cp_TipoDeCancelacion As Integer = 3
    Private Const cp_Credito As Integer = 4
    Private Const cp_CreditoCliente As Integer = 5
    Private Const cp_Cliente As Integer = 6
    Private Const cp_Nombre As Integer = 7
    Private Const cp_OrdenDeCompra As Integer = 8
    Private Const cp_Almacen As Integer = 9
    Private Const cp_Caja As Integer = 10
    Private Const cp_Operacion As Integer = 11
    Private Const cp_Serie As Integer = 12
    Private Const cp_Folio As Integer = 13
    Private Const cp_CantidadDeAbonos As Integer = 14
    Private Const cp_Equivalencia As Integer = 15
    Private Const cp_PeriodoDeTiempo As Integer = 16
    Private Const cp_APartirDe As Integer = 17
    Private Const cp_TotalACobrar As Integer = 18
    Private Const cp_TotalCobrado As Integer = 19
    Private Const cp_Saldo As Integer = 20
    Private Const cp_VersionCFDI As Integer = 21
    Private Const cp_RFCEmisor As Integer = 22
    Private Const cp_RFCReceptor As Integer = 23
    Private Const cp_UUID As Integer = 24
    Private Const cp_Total As Integer = 25
    Private Const cp_Sustituir As Integer = 26
    Private Const cp_Cancelar As Integer = 27
    Private Const cp_Columnas As Integer = 28

    ''' <summary>
    ''' Column positions named for the overpaid layout, which has no serie or folio columns.
    ''' LlenarGridCreditos, which fills the overpaid grid, hides columns by the cpp_ positions.
    ''' </summary>
    Private Const csp_Credito As Integer = 0
    Private Const csp_CreditoCliente As Integer = 1
    Private Const csp_Cliente As Integer = 2
    Private Const csp_Nombre As Integer = 3
    Private Const csp_OrdenDeCompra As Integer = 4
    Private Const csp_Almacen As Integer = 5
    Private Const csp_Caja As Integer = 6
    Private Const csp_Operacion As Integer = 7
    Private Const csp_CantidadDeAbonos As Integer = 8
    Private Const csp_Equivalencia As Integer = 9
    Private Const csp_PeriodoDeTiempo As Integer = 10
    Private Const csp_APartirDe As Integer = 11
    Private Const csp_TotalACobrar As Integer = 12
    Private Const csp_TotalCobrado As Integer = 13
    Private Const csp_Saldo As Integer = 14
    Private Const csp_VersionCFDI As Integer = 15
    Private Const csp_NotaDeCredito As Integer = 16
    Private Const csp_Sustituir As Integer = 17
    Private Const csp_Cancelar As Integer = 18
    Private Const csp_Columnas As Integer = 19


#End Region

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

    Public WriteOnly Property VersionDeDemostracion() As Boolean
        Set(ByVal Value As Boolean)
            pVersionDeDemostracion = Value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The work is done in btnAceptarClick so that txtCliente_Validating can also use its
        ' success flag.
        btnAceptarClick()
    End Sub

    ''' <summary>
    ''' Runs the lookup for the typed customer and returns whether a customer with a name was found.
    ''' On success it locks the customer box and Aceptar and shows the first tab; on failure it
    ''' leaves them editable and returns focus to the customer box.
    ''' </summary>
    Private Function btnAceptarClick() As Boolean
        Dim bExiste As Boolean = False

        bExiste = BuscarInformacion(Me.txtCliente.Text)

        If bExiste Then
            HabilitarControles(False)
            Me.TabCreditos.SelectedIndex = 0
        Else
            HabilitarControles(True)
            Me.txtCliente.Focus()
        End If

        btnAceptarClick = bExiste
    End Function

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Search dialog over the customer table, keyed by Cliente, with Nombre as the description
        ' and no photo field.
        Dim frmBuscar As New frmBuscar

        With frmBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            .Visible = False
            ' Modal, so the code below runs only after the user closes the dialog.
            .ShowDialog(Me)

            Try
                ' Only a numeric record number above zero counts as a pick; anything else leaves
                ' the customer box as it was.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtCliente.Text = .UcBuscar1.NumeroDeRegistro
                        txtNombre.Text = .UcBuscar1.DescripcionDeRegistro

                        ' Follows the same path as pressing Aceptar, so the grids load as soon as
                        ' a customer is picked.
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading the pick or loading the customer blanks both boxes and
                ' shows the exception message.
                txtCliente.Text = ""
                txtNombre.Text = ""
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "CLIENTE")
            End Try
        End With

        ' ShowDialog does not dispose the form, so it is released here.
        frmBuscar.Dispose()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Clears the customer, all three grids and the visible totals, then unlocks the header for
        ' a new customer.
        Me.LimpiarControles()
        Me.HabilitarControles(True)
        Me.txtCliente.Focus()
    End Sub

    ''' <summary>
    ''' Este evento se utiliza para preparar la cancelacion del pago a una nota de credito
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvCreditosPagados_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCreditosPagados.CellClick
        ' Header clicks arrive with a negative row or column index and are ignored.
        If Not e.ColumnIndex < 0 AndAlso Not e.RowIndex < 0 Then
            ' The column Name, not a cp_ position, selects the action.
            If dgvCreditosPagados.Columns(e.ColumnIndex).Name = "CPCancelar" Then
                Dim iAlmacen As Integer = 0
                Dim iCaja As Integer = 0
                Dim dblOperacion As Long = 0
                Dim sXMLOriginal As String = ""
                Dim sCodigoDeAutorizacion As String = ""
                Dim sSerie As String = ""
                Dim sMsgError As String = ""
                Dim sMsgInnerException As String = ""

                If IsNumeric(dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value) Then iAlmacen = dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value
                If IsNumeric(dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value) Then iCaja = dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value
                If IsNumeric(dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value) Then dblOperacion = dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value

                ' cp_Cancelada holds the cancelled flag, so an invoice already marked cancelled is
                ' left alone.
                If dgvCreditosPagados.Item(cp_Cancelada, e.RowIndex).Value = False Then
                    ' OK/Cancel with the second button as the default, so pressing Enter alone
                    ' answers Cancel and does not cancel the invoice.
                    If MsgBox("La factura sera cancelada." & vbCrLf & vbCrLf & "Desea continuar...?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "CANCELAR FACTURA") = MsgBoxResult.Ok Then
                        ' frmMotivo reports the user's choice in txtSalir. S means the user backed
                        ' out; A means accepted, with Motivo taken as the authorisation code. Any
                        ' other value takes neither branch.
                        Dim oFormulario As New frmMotivo
                        With oFormulario
                            .Motivo = ""
                            .ShowDialog()
                            If .txtSalir.Text = "S" Then
                                sCodigoDeAutorizacion = ""
                                MsgBox("Proceso cancelado", MsgBoxStyle.Information, "PROCESO CANCELADO")
                            ElseIf .txtSalir.Text = "A" Then
                                sCodigoDeAutorizacion = .Motivo

                                ' Wait cursor while the cancellation is generated and recorded.
                                Me.Cursor = Cursors.WaitCursor

                                ' GenerarCancelacionCFDI33 receives the row's store, caja and
                                ' operation, the issuer and receiver RFC, the UUID, the total, the
                                ' folio and the serie. sSerie, sMsgError and sMsgInnerException
                                ' are read back after it returns.
                                Dim clsCancelarCFDI As New clsFactura.clsGenerarCancelacion33
                                Dim sXMLCancelacion As String = ""

                                sXMLCancelacion = clsCancelarCFDI.GenerarCancelacionCFDI33(pServidor,
                                                                                           pBaseDeDatos,
                                                                                           Me.dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value,
                                                                                           0,
                                                                                           Me.dgvCreditosPagados.Item(cp_RFCEmisor, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_RFCReceptor, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_UUID, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_Total, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_Folio, e.RowIndex).Value,
                                                                                           Me.dgvCreditosPagados.Item(cp_Serie, e.RowIndex).Value,
                                                                                           False,
                                                                                           sSerie,
                                                                                           sMsgError,
                                                                                           sMsgInnerException)

                                ' The cancellation is recorded with CancelarFacturaEmitida only
                                ' when both error texts are blank. That call receives the returned
                                ' XML, the serie and the authorisation code.
                                If sMsgError.Trim = "" And sMsgInnerException.Trim = "" Then

                                    Dim oFactura As New evdeRia.clsMantFacturas

                                    Call oFactura.CancelarFacturaEmitida(pBaseDeDatos,
                                                                         pServidor,
                                                                         Me.dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value,
                                                                         Me.dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value,
                                                                         Me.dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value,
                                                                         0,
                                                                         sXMLCancelacion, sXMLOriginal, sSerie, sCodigoDeAutorizacion)
                                Else
                                    ' Shows the error code and the inner message together so the
                                    ' user can report both.
                                    MsgBox("Error al cancelar factura. Codigo[" & sMsgError.Trim & "]. Mensaje:[" & sMsgInnerException & "].")
                                End If

                                ' Restores the cursor after either outcome of the cancellation
                                ' call.
                                Me.Cursor = Cursors.Default
                            End If
                            .Dispose()
                        End With
                    End If
                End If

            ElseIf dgvCreditosPagados.Columns(e.ColumnIndex).Name = "CPSustituir" Then
                Dim iAlmacen As Integer = 0
                Dim iCaja As Integer = 0
                Dim dblOperacion As Long = 0

                If IsNumeric(dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value) Then iAlmacen = dgvCreditosPagados.Item(cp_Almacen, e.RowIndex).Value
                If IsNumeric(dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value) Then iCaja = dgvCreditosPagados.Item(cp_Caja, e.RowIndex).Value
                If IsNumeric(dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value) Then dblOperacion = dgvCreditosPagados.Item(cp_Operacion, e.RowIndex).Value

                ' Paints the whole row yellow on red while the question is open, so the user sees
                ' which credit is meant. Choosing Cancel clears the back colour and sets the text
                ' back to black.
                For i As Integer = 0 To Me.dgvCreditosPagados.Rows(e.RowIndex).Cells.Count - 1
                    Me.dgvCreditosPagados.Item(i, e.RowIndex).Style.BackColor = Color.Red
                    Me.dgvCreditosPagados.Item(i, e.RowIndex).Style.ForeColor = Color.Yellow
                Next

                ' The credit is named as store-caja-operation; for store 2, caja 1 and operation
                ' 123 the message shows [2-1-123].
                If MsgBox("El credito: [" & iAlmacen & "-" & iCaja & "-" & dblOperacion & "] será eliminado. Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "BORRAR PRODUCTO DE LA NOTA") = MsgBoxResult.Ok Then
                Else
                    For i As Integer = 0 To Me.dgvCreditosPagados.Rows(e.RowIndex).Cells.Count - 1
                        Me.dgvCreditosPagados.Item(i, e.RowIndex).Style.BackColor = System.Drawing.Color.Empty
                        Me.dgvCreditosPagados.Item(i, e.RowIndex).Style.ForeColor = Color.Black
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub dgvCreditosPorPagar_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCreditosPorPagar.CellClick
        ' Header clicks arrive with a negative index and are ignored.
        If Not e.ColumnIndex < 0 AndAlso Not e.RowIndex < 0 Then
            Dim sVersionCFDI As String = ""
            If dgvCreditosPorPagar.Columns(e.ColumnIndex).Name = "CPPPagar" Then


                Dim iAlmacen As Integer = 0
                Dim iCaja As Integer = 0
                Dim dblOperacion As Long = 0
                Dim dblCanceladoTotal As Decimal = 0
                Dim iCredito As Integer = 0

                Dim sMoneda = Nothing

                ' A key that is not numeric stays 0.
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Almacen, e.RowIndex).Value) Then iAlmacen = dgvCreditosPorPagar.Item(cpp_Almacen, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Caja, e.RowIndex).Value) Then iCaja = dgvCreditosPorPagar.Item(cpp_Caja, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Operacion, e.RowIndex).Value) Then dblOperacion = dgvCreditosPorPagar.Item(cpp_Operacion, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Credito, e.RowIndex).Value) Then iCredito = dgvCreditosPorPagar.Item(cpp_Credito, e.RowIndex).Value
                ' The invoice version is passed on so the payment screen knows which invoice
                ' format applies.
                sVersionCFDI = dgvCreditosPorPagar.Item(cpp_VersionCFDI, e.RowIndex).Value

                ' cpp_Pagar is the Pagar button cell, whose text LlenarGridCreditos filled with
                ' the currency. An empty currency leaves sMoneda as Nothing.
                If dgvCreditosPorPagar.Item(cpp_Pagar, e.RowIndex).Value.ToString.Trim.Length > 0 Then sMoneda = dgvCreditosPorPagar.Item(cpp_Pagar, e.RowIndex).Value

                ' The caja's settings decide the ticket flag. A numeric Imprimir ticket of 1 gives
                ' T and any other number gives N; a caja with no row, or a non-numeric value,
                ' keeps the flag InicializarControl set.
                Dim oMantCajas As New evdeRia.clsMantCajas
                Dim rsCaja As SqlClient.SqlDataReader = Nothing

                rsCaja = oMantCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, iAlmacen, iCaja)
                If rsCaja.HasRows Then
                    rsCaja.Read()

                    If IsNumeric(rsCaja.Item("Imprimir ticket")) Then ImprimirTicket = IIf(rsCaja.Item("Imprimir ticket") = 1, "T", "N")
                End If
                rsCaja.Close()

                Dim oFormulario As New frmAbonosYProductos
                ' The payment screen opens maximized.
                oFormulario.WindowState = FormWindowState.Maximized

                With oFormulario.UcAbonosYProductos1
                    .Servidor = pServidor
                    .BaseDeDatos = pBaseDeDatos
                    .VersionDeDemostracion = pVersionDeDemostracion

                    .VersionCFDI = sVersionCFDI

                    .Cliente = txtCliente.Text
                    .RFC = RFC
                    .NombreCliente = txtNombre.Text
                    .PersonaFoM = PersonaFoM
                    .Regimen = Regimen
                    ' Empresa is always sent as 0.
                    .Empresa = 0

                    .Credito = iCredito
                    .Almacen = iAlmacen
                    .Caja = iCaja
                    .Operacion = dblOperacion

                    ' The first eight characters of the operation number are split 4-2-2 with
                    ' slashes to form FechaOrigen; an operation of 12345678901 gives 1234/56/78.
                    Dim sAux As String = Mid(dgvCreditosPorPagar.Item(cpp_Operacion, e.RowIndex).Value, 1, 8)

                    .FechaOrigen = Mid(sAux, 1, 4) & "/" & Mid(sAux, 5, 2) & "/" & Mid(sAux, 7, 2)
                    .OrdenDeCompra = dgvCreditosPorPagar.Item(cpp_OrdenDeCompra, e.RowIndex).Value
                    .Moneda = sMoneda
                    .NombreDeUsuario = pNombreDeUsuario
                    ' Hands over the ticket flag set just above or by InicializarControl.
                    .ImprimirTicket = mdlDefinicionesGlobales.ImprimirTicket
                    ' P selects payment mode; the Consultar branch sends C.
                    .TipoDeProceso = "P"

                    oFormulario.ShowDialog(Me)

                    ' Re-runs the lookup after the dialog closes, so the grids and totals show
                    ' what was paid. On success it also locks the header again.
                    btnAceptar_Click(sender, e)
                End With
                oFormulario.Dispose()

            ElseIf dgvCreditosPorPagar.Columns(e.ColumnIndex).Name = "FPPConsultar" Then


                ' Uses the same keys as the payment branch, but the query screen gets no
                ' FechaOrigen, order, currency or ticket flag.
                Dim iAlmacen As Integer = 0
                Dim iCaja As Integer = 0
                Dim dblOperacion As Long = 0
                Dim iCredito As Integer = 0
                Dim sMoneda = Nothing

                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Almacen, e.RowIndex).Value) Then iAlmacen = dgvCreditosPorPagar.Item(cpp_Almacen, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Caja, e.RowIndex).Value) Then iCaja = dgvCreditosPorPagar.Item(cpp_Caja, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Operacion, e.RowIndex).Value) Then dblOperacion = dgvCreditosPorPagar.Item(cpp_Operacion, e.RowIndex).Value
                If IsNumeric(dgvCreditosPorPagar.Item(cpp_Credito, e.RowIndex).Value) Then iCredito = dgvCreditosPorPagar.Item(cpp_Credito, e.RowIndex).Value
                sVersionCFDI = dgvCreditosPorPagar.Item(cpp_VersionCFDI, e.RowIndex).Value

                If dgvCreditosPorPagar.Item(cpp_Pagar, e.RowIndex).Value.ToString.Trim.Length > 0 Then sMoneda = dgvCreditosPorPagar.Item(cpp_Pagar, e.RowIndex).Value

                Dim oFormulario As New frmAbonosYProductos

                With oFormulario.UcAbonosYProductos1
                    .Servidor = pServidor
                    .BaseDeDatos = pBaseDeDatos
                    .VersionDeDemostracion = pVersionDeDemostracion

                    .VersionCFDI = sVersionCFDI

                    .Cliente = txtCliente.Text
                    .RFC = RFC
                    .NombreCliente = txtNombre.Text
                    .PersonaFoM = PersonaFoM
                    .Regimen = Regimen
                    .Empresa = 0

                    .Credito = iCredito
                    .Almacen = iAlmacen
                    .Caja = iCaja
                    .Operacion = dblOperacion

                    ' C opens the screen in query mode rather than payment mode.
                    .TipoDeProceso = "C"
                    .NombreDeUsuario = pNombreDeUsuario

                    oFormulario.ShowDialog(Me)

                    ' Reloads the grids once the query screen closes.
                    btnAceptar_Click(sender, e)
                End With
                oFormulario.Dispose()

            ElseIf dgvCreditosPorPagar.Columns(e.ColumnIndex).Name = "CPPCancelar" Then
                ' Paints the row yellow on red while the question is shown; choosing Cancel
                ' restores the default back colour and black text.
                For i As Integer = 0 To Me.dgvCreditosPorPagar.Rows(e.RowIndex).Cells.Count - 1
                    Me.dgvCreditosPorPagar.Item(i, e.RowIndex).Style.BackColor = Color.Red
                    Me.dgvCreditosPorPagar.Item(i, e.RowIndex).Style.ForeColor = Color.Yellow
                Next

                ' Item 5 is the cpp_Almacen column, so the message shows the store of the chosen
                ' credit.
                If MsgBox("El credito: [" & Me.dgvCreditosPorPagar.Item(5, e.RowIndex).Value & "] será eliminado de la nota. Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "BORRAR PRODUCTO DE LA NOTA") = MsgBoxResult.Ok Then
                Else
                    For i As Integer = 0 To Me.dgvCreditosPorPagar.Rows(e.RowIndex).Cells.Count - 1
                        Me.dgvCreditosPorPagar.Item(i, e.RowIndex).Style.BackColor = System.Drawing.Color.Empty
                        Me.dgvCreditosPorPagar.Item(i, e.RowIndex).Style.ForeColor = Color.Black
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub txtCliente_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.EnabledChanged
        ' The search button follows the customer box, so HabilitarControles does not need to
        ' toggle it.
        btnBuscar.Enabled = txtCliente.Enabled
    End Sub

    Private Sub txtCliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.GotFocus
        ' The box turns yellow while it has focus and goes back to white when focus leaves.
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub ucCuentasPorCobrar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks the end of loading.
        Me.Cargando = False
    End Sub

    Private Sub txtCliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        ' Key code of the uppercased character. Keys.Enter is 13, the carriage return the box
        ' receives when Enter is pressed.
        Dim iKeyAscii As Short = Asc(UCase(e.KeyChar))

        If iKeyAscii = System.Windows.Forms.Keys.Enter Then
            btnAceptar_Click(sender, e)
        Else
            ' SoloNumeros returns 0 for a key it rejects, and that key is then swallowed; the
            ' second argument is always True here.
            iKeyAscii = oProcGenerales.SoloNumeros(iKeyAscii, True)
            If iKeyAscii = 0 Then e.Handled = True
        End If

    End Sub


    '///////////////////////////////////////////////////////////////////
    Private Sub TabCreditos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCreditos.SelectedIndexChanged
        ' Switching tabs swaps the visible totals for that tab's hidden ones.
        MoverTotalesSegunElTabSeleccionado(TabCreditos.SelectedIndex)
    End Sub

    Private Sub txtCliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        ' Leaving the box with a positive number runs the lookup and keeps focus in the box if no
        ' customer was found. Empty, non-numeric or zero text passes without a lookup.
        If IsNumeric(txtCliente.Text) Then
            If txtCliente.Text > 0 Then
                ' Skipped while HabilitarControles is toggling controls, because disabling the
                ' focused box can raise Validating again in the middle of a lookup.
                If Not ProtegiendoControles Then
                    If Not btnAceptarClick() Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    '////////////////////////////////////////////////////////////////////
    Private Sub HabilitarControles(ByVal Habilitar As Boolean)
        ' Stays True for the duration of the toggle so txtCliente_Validating does not start a
        ' second lookup.
        ProtegiendoControles = True

        'Controles del encabezado
        txtCliente.Enabled = Habilitar

        btnAceptar.Enabled = Habilitar
        ProtegiendoControles = False
    End Sub

    ''' <summary>
    ''' Must run after Servidor, BaseDeDatos and Almacen are set, because both queries read them.
    ''' </summary>
    Public Sub InicializarControl()
        Dim rsData As SqlClient.SqlDataReader = Nothing

        rsData = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        If rsData.HasRows Then
            rsData.Read()

            ' Taken from the store's settings.
            ManejaSistemaDePuntos = rsData.Item("Manejar sistema de puntos")
        End If
        rsData.Close()

        ' Caja 99 of the store supplies the default ticket flag: 1 gives T and any other value
        ' gives N. If the store has no such caja, the flag is left unchanged.
        rsData = oMantCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, pAlmacen, 99)
        If rsData.HasRows Then
            rsData.Read()

            ImprimirTicket = IIf(rsData.Item("Imprimir Ticket") = 1, "T", "N")
        End If
        rsData.Close()

        txtCliente.Enabled = True

        ' Clears any previous customer before the header is enabled.
        Me.LimpiarControles()

        btnAceptar.Enabled = True
        btnCancelar.Enabled = True

    End Sub

    ''' <summary>
    ''' Resets only the visible totals. The hidden totals for each tab keep their last values until
    ''' the next lookup rewrites them.
    ''' </summary>
    Private Sub LimpiarControles()
        txtCliente.Text = ""
        txtNombre.Text = ""

        dgvCreditosPorPagar.Rows.Clear()
        dgvCreditosPagados.Rows.Clear()
        dgvCreditosSobrePagados.Rows.Clear()

        txtTotalACobrar.Text = "$0.00"
        txtTotalCobrado.Text = "$0.00"
        txtSaldo.Text = "$0.00"
    End Sub

    ''' <summary>
    ''' Reads every remaining row of rsData into Grid in the cpp_ order, sums the three amounts and
    ''' writes the raw sums into the three boxes passed in; it serves the owing and overpaid grids.
    ''' It does not clear Grid or close the reader, so the caller does both.
    ''' </summary>
    Private Sub LlenarGridCreditos(ByVal rsData As SqlClient.SqlDataReader, ByRef Grid As DataGridView, ByRef TotalACobrar As TextBox, ByRef TotalCobrado As TextBox, ByRef Saldo As TextBox)
        Dim iNumeroDeRegistros As Integer = 0

        Dim dblTotalACobrar As Decimal = 0
        Dim dblTotalCobrado As Decimal = 0
        Dim dblSaldo As Decimal = 0

        Do While rsData.Read()
            With Grid
                iNumeroDeRegistros += 1

                ' A null column becomes 0 or an empty string; any other value is trimmed text
                ' converted to the declared type.
                Dim iCredito As Integer = IIf(IsDBNull(rsData.Item("Credito")) = True, 0, rsData.Item("Credito").ToString.Trim)
                Dim iCreditoCliente As Integer = IIf(IsDBNull(rsData.Item("CreditoCliente")) = True, 0, rsData.Item("CreditoCliente").ToString.Trim)
                Dim iCliente As Integer = IIf(IsDBNull(rsData.Item("Cliente")) = True, 0, rsData.Item("Cliente").ToString.Trim)
                Dim sNombreDelCliente As String = IIf(IsDBNull(rsData.Item("NombreCliente")) = True, "", rsData.Item("NombreCliente").ToString.Trim)
                Dim sOrdenDeCompra As String = IIf(IsDBNull(rsData.Item("Orden de compra")) = True, "", rsData.Item("Orden de compra").ToString.Trim)
                Dim iAlmacen As Integer = IIf(IsDBNull(rsData.Item("Almacen")) = True, 0, rsData.Item("Almacen").ToString.Trim)
                Dim iCaja As Integer = IIf(IsDBNull(rsData.Item("Caja")) = True, 0, rsData.Item("Caja").ToString.Trim)
                Dim dblOperacion As Long = IIf(IsDBNull(rsData.Item("Operacion")) = True, 0, rsData.Item("Operacion").ToString.Trim)
                Dim sSerieDeFactura As String = IIf(IsDBNull(rsData.Item("Letra de factura")) = True, "", rsData.Item("Letra de factura").ToString.Trim)
                Dim sFolioDeFactura As String = IIf(IsDBNull(rsData.Item("Numero de factura")) = True, "", rsData.Item("Numero de factura").ToString.Trim)
                Dim iCantidadDeAbonos As Integer = IIf(IsDBNull(rsData.Item("Cantidad de abonos")) = True, 0, rsData.Item("Cantidad de abonos").ToString.Trim)
                Dim iPeriodoDeTiempo As Integer = IIf(IsDBNull(rsData.Item("Periodo de tiempo")) = True, 0, rsData.Item("Periodo de tiempo").ToString.Trim)
                Dim sEquivalencia As String = IIf(IsDBNull(rsData.Item("Descripcion")) = True, "", rsData.Item("Descripcion").ToString.Trim)
                Dim sAPartirDe As String = IIf(IsDBNull(rsData.Item("A partir de")) = True, "", rsData.Item("A partir de").ToString.Trim)
                ' An amount that is not numeric counts as 0, both in the row and in the sums.
                Dim TotalACobrar1 As Decimal = IIf(IsNumeric(rsData.Item("Total a cobrar")) = True, rsData.Item("Total a cobrar"), 0)
                Dim dblTotalCobrado1 As Decimal = IIf(IsNumeric(rsData.Item("Total cobrado")) = True, rsData.Item("Total cobrado"), 0)
                Dim dblSaldo1 As Decimal = IIf(IsNumeric(rsData.Item("Saldo")) = True, rsData.Item("Saldo"), 0)
                Dim sVersionDeFactura As String = IIf(IsDBNull(rsData.Item("VersionDeFactura")) = True, "", rsData.Item("VersionDeFactura").ToString.Trim)
                Dim sMoneda As String = IIf(IsDBNull(rsData.Item("Moneda")) = True, "", rsData.Item("Moneda").ToString.Trim)

                ' Every cell is stored as text, with the three amounts currency-formatted; 2500
                ' shows as $2,500.00 in the cell while the running sum stays a Decimal.
                Dim sDatos As String() = New String() {iCredito, iCreditoCliente, iCliente, sNombreDelCliente, sOrdenDeCompra,
                                                       iAlmacen, iCaja, dblOperacion, iCantidadDeAbonos,
                                                       sSerieDeFactura, sFolioDeFactura, sEquivalencia,
                                                       iPeriodoDeTiempo, sAPartirDe,
                                                       Format(TotalACobrar1, ckstrFormatoDeEfectivo),
                                                       Format(dblTotalCobrado1, ckstrFormatoDeEfectivo),
                                                       Format(dblSaldo1, ckstrFormatoDeEfectivo),
                                                       sVersionDeFactura, sMoneda
                                                       }

                ' The sums come from the Decimal values, not from the formatted cell text.
                dblTotalACobrar += TotalACobrar1
                dblTotalCobrado += dblTotalCobrado1
                dblSaldo += dblSaldo1

                .Rows.Add(sDatos)

            End With
        Loop

        With Grid
            ' Hides details that the owing and overpaid views do not show; the cells keep their
            ' values.
            .Columns(cpp_CreditoCliente).Visible = False
            .Columns(cpp_OrdenDeCompra).Visible = False
            .Columns(cpp_Equivalencia).Visible = False
            .Columns(cpp_PeriodoDeTiempo).Visible = False

            .AutoResizeColumns()
        End With

        ' Writes the raw Decimal text, such as 2500.5, which MoverTotalesSegunElTabSeleccionado
        ' later turns into $2,500.50.
        TotalACobrar.Text = CStr(dblTotalACobrar)
        TotalCobrado.Text = CStr(dblTotalCobrado)
        Saldo.Text = CStr(dblSaldo)
    End Sub

    ''' <summary>
    ''' Works like LlenarGridCreditos, but for the paid grid in the cp_ order. It adds the
    ''' cancellation status, the RFCs, the UUID and the invoice total that the cancel button needs.
    ''' </summary>
    Private Sub LlenarGridCP(ByVal rsData As SqlClient.SqlDataReader, ByRef Grid As DataGridView, ByRef TotalACobrar As TextBox, ByRef TotalCobrado As TextBox, ByRef Saldo As TextBox)
        Dim iNumeroDeRegistros As Integer = 0

        Dim dblTotalACobrar As Decimal = 0
        Dim dblTotalCobrado As Decimal = 0
        Dim dblSaldo As Decimal = 0

        Do While rsData.Read()
            With Grid
                iNumeroDeRegistros += 1

                ' A null Cancelada counts as not cancelled. Because the row array is of String,
                ' the flag is stored as its text.
                Dim bCancelada As Boolean = IIf(IsDBNull(rsData.Item("Cancelada")) = True, False, rsData.Item("Cancelada"))
                Dim sClaveDeCancelacion As String = IIf(IsDBNull(rsData.Item("ClaveDeCancelacion").ToString.Trim) = True, "", rsData.Item("ClaveDeCancelacion").ToString.Trim)
                Dim sMotivoDeCancelacion As String = IIf(IsDBNull(rsData.Item("MotivoDeCancelacion").ToString.Trim) = True, "", rsData.Item("MotivoDeCancelacion").ToString.Trim)
                Dim sTipoDeCancelacion As String = IIf(IsDBNull(rsData.Item("TipoDeCancelacion").ToString.Trim) = True, "", rsData.Item("TipoDeCancelacion").ToString.Trim)


                Dim iCredito As Integer = IIf(IsDBNull(rsData.Item("Credito")) = True, 0, rsData.Item("Credito").ToString.Trim)
                Dim iCreditoCliente As Integer = IIf(IsDBNull(rsData.Item("CreditoCliente")) = True, 0, rsData.Item("CreditoCliente").ToString.Trim)
                Dim iCliente As Integer = IIf(IsDBNull(rsData.Item("Cliente")) = True, 0, rsData.Item("Cliente").ToString.Trim)
                Dim sNombreDelCliente As String = IIf(IsDBNull(rsData.Item("NombreCliente")) = True, "", rsData.Item("NombreCliente").ToString.Trim)
                Dim sOrdenDeCompra As String = IIf(IsDBNull(rsData.Item("Orden de compra")) = True, "", rsData.Item("Orden de compra").ToString.Trim)
                Dim iAlmacen As Integer = IIf(IsDBNull(rsData.Item("Almacen")) = True, 0, rsData.Item("Almacen").ToString.Trim)
                Dim iCaja As Integer = IIf(IsDBNull(rsData.Item("Caja")) = True, 0, rsData.Item("Caja").ToString.Trim)
                Dim dblOperacion As Long = IIf(IsDBNull(rsData.Item("Operacion")) = True, 0, rsData.Item("Operacion").ToString.Trim)
                Dim sSerieDeFactura As String = IIf(IsDBNull(rsData.Item("Letra de factura")) = True, "", rsData.Item("Letra de factura").ToString.Trim)
                Dim sFolioDeFactura As String = IIf(IsDBNull(rsData.Item("Numero de factura")) = True, "", rsData.Item("Numero de factura").ToString.Trim)
                Dim iCantidadDeAbonos As Integer = IIf(IsDBNull(rsData.Item("Cantidad de abonos")) = True, 0, rsData.Item("Cantidad de abonos").ToString.Trim)
                Dim sEquivalencia As String = IIf(IsDBNull(rsData.Item("Descripcion")) = True, "", rsData.Item("Descripcion").ToString.Trim)
                Dim iPeriodoDeTiempo As Integer = IIf(IsDBNull(rsData.Item("Periodo de tiempo")) = True, 0, rsData.Item("Periodo de tiempo").ToString.Trim)
                Dim sAPartirDe As String = IIf(IsDBNull(rsData.Item("A partir de")) = True, "", rsData.Item("A partir de").ToString.Trim)
                Dim TotalACobrar1 As Decimal = IIf(IsNumeric(rsData.Item("Total a cobrar")) = True, rsData.Item("Total a cobrar"), 0)
                Dim dblTotalCobrado1 As Decimal = IIf(IsNumeric(rsData.Item("Total cobrado")) = True, rsData.Item("Total cobrado"), 0)
                Dim dblSaldo1 As Decimal = IIf(IsNumeric(rsData.Item("Saldo")) = True, rsData.Item("Saldo"), 0)
                Dim sVersionDeFactura As String = IIf(IsDBNull(rsData.Item("VersionDeFactura")) = True, "", rsData.Item("VersionDeFactura").ToString.Trim)
                Dim sRFCEmisor As String = IIf(IsDBNull(rsData.Item("EmisorRFC")) = True, "", rsData.Item("EmisorRFC").ToString.Trim)
                Dim sRFCReceptor As String = IIf(IsDBNull(rsData.Item("ReceptorRFC")) = True, "", rsData.Item("ReceptorRFC").ToString.Trim)
                Dim sUUID As String = IIf(IsDBNull(rsData.Item("UUID")) = True, "", rsData.Item("UUID").ToString.Trim)
                ' The invoice total goes into the row unformatted, because the cancel handler
                ' passes that cell as-is to the cancellation call.
                Dim dblTotal1 As Decimal = IIf(IsNumeric(rsData.Item("Total")) = True, rsData.Item("Total"), 0)


                Dim sDatos As String() = New String() {bCancelada, sClaveDeCancelacion, sMotivoDeCancelacion, sTipoDeCancelacion, iCredito, iCreditoCliente, iCliente, sNombreDelCliente, sOrdenDeCompra,
                                                       iAlmacen, iCaja, dblOperacion, sSerieDeFactura, sFolioDeFactura, iCantidadDeAbonos, sEquivalencia,
                                                       iPeriodoDeTiempo, sAPartirDe,
                                                       Format(TotalACobrar1, ckstrFormatoDeEfectivo),
                                                       Format(dblTotalCobrado1, ckstrFormatoDeEfectivo),
                                                       Format(dblSaldo1, ckstrFormatoDeEfectivo),
                                                       sVersionDeFactura, sRFCEmisor, sRFCReceptor, sUUID, dblTotal1}


                dblTotalACobrar += TotalACobrar1
                dblTotalCobrado += dblTotalCobrado1
                dblSaldo += dblSaldo1

                .Rows.Add(sDatos)

            End With
        Loop

        ' Hidden columns stay readable by the cancel handler, which reads cell values whether or
        ' not they are visible.
        With Grid
            .Columns(cp_Cliente).Visible = False
            .Columns(cp_Nombre).Visible = False
            .Columns(cp_CreditoCliente).Visible = False
            .Columns(cp_OrdenDeCompra).Visible = False
            .Columns(cp_Almacen).Visible = False
            .Columns(cp_Caja).Visible = False
            .Columns(cp_Operacion).Visible = False

            .Columns(cp_Equivalencia).Visible = False
            .Columns(cp_PeriodoDeTiempo).Visible = False
            .AutoResizeColumns()
        End With

        TotalACobrar.Text = CStr(dblTotalACobrar)
        TotalCobrado.Text = CStr(dblTotalCobrado)
        Saldo.Text = CStr(dblSaldo)
    End Sub

    ''' <summary>
    ''' Copies one tab's hidden totals into the shared visible boxes with currency format: tab 0 is
    ''' owing, 1 paid and 2 overpaid. Any other index leaves the visible boxes as they are.
    ''' </summary>
    Private Sub MoverTotalesSegunElTabSeleccionado(ByVal Tab As Integer)
        Select Case Tab
            Case 0  'Por pagar
                Me.txtTotalACobrar.Text = Format(CDec(txtCPPTotalACobrar.Text), ckstrFormatoDeEfectivo)
                Me.txtTotalCobrado.Text = Format(CDec(txtCPPTotalCobrado.Text), ckstrFormatoDeEfectivo)
                Me.txtSaldo.Text = Format(CDec(txtCPPSaldo.Text), ckstrFormatoDeEfectivo)

            Case 1  'Pagados
                Me.txtTotalACobrar.Text = Format(CDec(txtCPTotalACobrar.Text), ckstrFormatoDeEfectivo)
                Me.txtTotalCobrado.Text = Format(CDec(txtCPTotalCobrado.Text), ckstrFormatoDeEfectivo)
                Me.txtSaldo.Text = Format(CDec(txtCPSaldo.Text), ckstrFormatoDeEfectivo)

            Case 2  'SobrePagados
                Me.txtTotalACobrar.Text = Format(CDec(txtCSPTotalACobrar.Text), ckstrFormatoDeEfectivo)
                Me.txtTotalCobrado.Text = Format(CDec(txtCSPTotalCobrado.Text), ckstrFormatoDeEfectivo)
                Me.txtSaldo.Text = Format(CDec(txtCSPSaldo.Text), ckstrFormatoDeEfectivo)

            Case 3

        End Select

    End Sub

    ''' <summary>
    ''' Returns True only when the key is a positive number and the customer has a name. In that
    ''' case it reloads all three grids and their totals and shows the active tab's totals. For 0, a
    ''' non-numeric key or an unknown customer it returns False and leaves the grids untouched.
    ''' </summary>
    Private Function BuscarInformacion(ByVal oCliente As Object) As Boolean
        Dim rsRegistro As SqlClient.SqlDataReader = Nothing
        Dim bResultado As Boolean = False
        Dim iCliente As Integer = 0

        If IsNumeric(oCliente) Then iCliente = oCliente

        If iCliente > 0 Then
            ' An empty name means the customer was not found, and the lookup stops there.
            txtNombre.Text = Me.BuscarNombreDelCliente(iCliente)

            If Len(txtNombre.Text.Trim) > 0 Then
                '---------------- Buscar los creditos por pagar --------------------------------
                bResultado = True
                dgvCreditosPorPagar.Rows.Clear()

                ' The marker selects the set: - for credits still owing, = for paid, + for
                ' overpaid.
                rsRegistro = ObtenerInformacionDeCreditos(iCliente, "-")
                If rsRegistro.HasRows Then
                    Call LlenarGridCreditos(rsRegistro, Me.dgvCreditosPorPagar, Me.txtCPPTotalACobrar, Me.txtCPPTotalCobrado, Me.txtCPPSaldo)
                Else
                    ' With no rows the hidden totals are set to 0, so a later tab switch still has
                    ' a number to convert.
                    txtCPPTotalACobrar.Text = 0
                    txtCPPTotalCobrado.Text = 0
                    txtCPPSaldo.Text = 0
                End If
                ' Each reader is closed before the next query reuses the variable.
                rsRegistro.Close()

                '----------------- Buscar creditos pagados ------------------------------------
                dgvCreditosPagados.Rows.Clear()

                rsRegistro = ObtenerInformacionDeCreditos(iCliente, "=")
                If rsRegistro.HasRows Then
                    Call LlenarGridCP(rsRegistro, Me.dgvCreditosPagados, Me.txtCPTotalACobrar, Me.txtCPTotalCobrado, Me.txtCPSaldo)
                Else
                    txtCPTotalACobrar.Text = 0
                    txtCPTotalCobrado.Text = 0
                    txtCPSaldo.Text = 0
                End If
                rsRegistro.Close()

                '------------------------ Buscar los creditos sobrepagados -----------------------
                dgvCreditosSobrePagados.Rows.Clear()

                rsRegistro = ObtenerInformacionDeCreditos(iCliente, "+")
                If rsRegistro.HasRows Then
                    LlenarGridCreditos(rsRegistro, Me.dgvCreditosSobrePagados, Me.txtCSPTotalACobrar, Me.txtCSPTotalCobrado, Me.txtCSPSaldo)
                Else
                    txtCSPTotalACobrar.Text = 0
                    txtCSPTotalCobrado.Text = 0
                    txtCSPSaldo.Text = 0
                End If
                rsRegistro.Close()
                ' Refreshes the visible totals for whichever tab is open, since the tab may not
                ' change.
                MoverTotalesSegunElTabSeleccionado(TabCreditos.SelectedIndex)
            End If
        End If

        BuscarInformacion = bResultado

    End Function

    ''' <summary>
    ''' Returns the trimmed name and stores the person type, RFC and regime for the payment screens.
    ''' An unknown customer shows a message and returns an empty string, which makes
    ''' BuscarInformacion return False.
    ''' </summary>
    Private Function BuscarNombreDelCliente(ByVal NumeroDeCliente As Integer) As String
        Dim sResultado As String = ""
        Dim rsRegistro As SqlClient.SqlDataReader = Nothing

        rsRegistro = oMantClientes.ConsultaDatosClientes(pBaseDeDatos, pServidor, NumeroDeCliente)
        If rsRegistro.HasRows Then
            rsRegistro.Read()
            sResultado = rsRegistro.Item("Nombre").ToString.Trim
            PersonaFoM = rsRegistro.Item("PersonaFisicaOMoral").ToString.Trim
            RFC = rsRegistro.Item("RFC").ToString.Trim
            Regimen = rsRegistro.Item("ClaveRegimenFiscal")
        Else
            MsgBox("No se ha encontrado el registro del proveedor especificado.", MsgBoxStyle.Exclamation, "PROVEEDOR")
        End If
        rsRegistro.Close()

        BuscarNombreDelCliente = sResultado
    End Function


    ''' <summary>
    ''' Asks for the selected store's receivables using the text in txtCliente. That text holds the
    ''' same key as NumeroDeCliente, because BuscarInformacion receives txtCliente.Text from
    ''' btnAceptarClick.
    ''' </summary>
    Private Function ObtenerInformacionDeCreditos(ByVal NumeroDeCliente As Integer, ByVal TipoDeRegistros As String) As System.Data.SqlClient.SqlDataReader
        ObtenerInformacionDeCreditos = oMantCXC.ConsultaCuentasPorCobrar(pBaseDeDatos, pServidor, pAlmacen, txtCliente.Text, TipoDeRegistros)

    End Function


End Class
