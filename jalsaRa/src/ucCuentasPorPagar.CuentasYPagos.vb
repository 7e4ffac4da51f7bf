Imports System.Data.SqlClient

''' <summary>
''' Las cuentas por pagar de un proveedor: por pagar, pagadas, sobre-pagadas y canceladas, con el
''' calendario de pagos de la cuenta elegida, donde se paga (clsCapturarPagoCXP) o se restaura un pago; Nuevo captura
''' una compra del proveedor, Modifica cambia la cuenta elegida y el botón de la cuenta la muestra, en
''' una ventana con ucCapturaDeProductos. Una cuenta se cancela, se reactiva o, cancelada, se borra.
''' </summary>
Partial Public Class ucCuentasPorPagar
    Inherits System.Windows.Forms.UserControl

#Region "Propiedades"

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

#End Region

    Public Sub InicializarControl()
        LimpiarControles()
        HabilitarControles(True)
        txtProveedor.Focus()
    End Sub

    Private Sub txtProveedor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtProveedor.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtProveedor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtProveedor.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    Private Sub txtProveedor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtProveedor.KeyPress
        Dim iKeyAscii As Short = Asc(UCase(e.KeyChar))

        If iKeyAscii = Keys.Enter Then
            btnAceptar_Click(sender, e)
        Else
            iKeyAscii = oProcGenerales.SoloNumeros(iKeyAscii, False)
            If iKeyAscii = 0 Then e.Handled = True
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        If BuscarInformacion() Then
            HabilitarControles(False)
            TabFacturas.SelectedIndex = 0
        Else
            txtProveedor.Focus()
        End If
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
        Dim frmBuscar As New frmBuscar

        With frmBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI014PRV"
            .UcBuscar1.CampoLlave = "Proveedor"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            .Visible = False
            .ShowDialog(Me)

            If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                If .UcBuscar1.NumeroDeRegistro > 0 Then
                    txtProveedor.Text = .UcBuscar1.NumeroDeRegistro
                    btnAceptar_Click(sender, e)
                End If
            End If
        End With
        frmBuscar.Dispose()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        InicializarControl()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNuevo.Click
        CapturarCuenta(AgregandoRegistro, 0)
    End Sub

    ''' <summary>
    ''' Modifica la cuenta del renglón elegido: sus datos generales y su calendario de pagos.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModificar.Click
        If pCuenta > 0 And Not pCuentaCancelada Then CapturarCuenta(ModificandoRegistro, pCuenta)
    End Sub

    ''' <summary>
    ''' El botón de la columna Cuenta (0) muestra la cuenta del renglón; el de Cancelar (10) la cancela.
    ''' </summary>
    Private Sub dgvCuentas_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvCuentasPorPagar.CellClick, dgvCuentasPagadas.CellClick, dgvCuentasSobrePagadas.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Cuenta As Integer = sender.Item(fpp_Cuenta, e.RowIndex).Value

        Select Case e.ColumnIndex
            Case fpp_Cuenta
                CapturarCuenta(ConsultandoRegistro, Cuenta)
            Case fpp_Cancelar
                If MsgBox("La cuenta " & Cuenta & " será cancelada. Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR CUENTA") = MsgBoxResult.Yes Then
                    CancelarReactivarCuenta(Cuenta, 1)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Muestra el calendario de pagos de la cuenta del renglón; el de una cuenta cancelada no admite pagos.
    ''' </summary>
    Private Sub dgvCuentas_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvCuentasPorPagar.RowEnter, dgvCuentasPagadas.RowEnter, dgvCuentasSobrePagadas.RowEnter, dgvCuentasCanceladas.RowEnter
        If CargandoInformacion Then Exit Sub
        pCuenta = sender.Item(fpp_Cuenta, e.RowIndex).Value
        pCuentaCancelada = sender Is dgvCuentasCanceladas
        LlenarGridPagos()
    End Sub

    ''' <summary>
    ''' En las canceladas, Cuenta (0) muestra la cuenta, Reactivar (10) la vuelve a las vigentes y
    ''' Borrar (11) la borra con sus productos, impuestos y calendario de pagos.
    ''' </summary>
    Private Sub dgvCuentasCanceladas_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvCuentasCanceladas.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Cuenta As Integer = dgvCuentasCanceladas.Item(fc_Cuenta, e.RowIndex).Value

        Select Case e.ColumnIndex
            Case fc_Cuenta
                CapturarCuenta(ConsultandoRegistro, Cuenta)
            Case fc_Reactivar
                If MsgBox("La cuenta " & Cuenta & " será reactivada. Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "REACTIVAR CUENTA") = MsgBoxResult.Yes Then
                    CancelarReactivarCuenta(Cuenta, 0)
                End If
            Case fc_Borrar
                If MsgBox("La cuenta " & Cuenta & " y toda su información serán borradas. Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "BORRAR CUENTA") = MsgBoxResult.Yes Then
                    ucCapturaDeProductos.RegistroCorrecto(oMantCXP.BorrarCuentaCXP(pBaseDeDatos, pServidor, CInt(txtProveedor.Text), Cuenta),
                                                          "Ha ocurrido un error al borrar la cuenta.")
                    BuscarInformacion()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Pagar registra, en la ventana de captura de pagos (clsCapturarPagoCXP), el primer pago no realizado de la
    ''' cuenta por su importe programado; Cancelar restaura como no realizado un pago hecho. Los pagos
    ''' de una cuenta cancelada no se tocan.
    ''' </summary>
    Private Sub dgvPagosCXP_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvPagosCXP.CellClick
        If e.RowIndex < 0 Or pCuentaCancelada Then Exit Sub
        Dim Renglon As DataGridViewRow = dgvPagosCXP.Rows(e.RowIndex)
        Dim Pago As Integer = Renglon.Cells(gp_NumeroDePago).Value

        If e.ColumnIndex = dgvdPagar.Index And Renglon.Cells(dgvdPagar.Index).Value = "Pagar" Then
            Dim Pendiente As DataGridViewRow = dgvPagosCXP.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(dgvdPagar.Index).Value = "Pagar")
            If Pendiente IsNot Renglon Then
                MsgBox("No se permite saltarse pagos no realizados. Seleccione el primer pago no realizado", MsgBoxStyle.Critical, "PAGOS OMITIDOS")
                Exit Sub
            End If
            Dim CapturaDePago As New clsCapturarPagoCXP.clsCapturaDePagoCXP
            With CapturaDePago
                .Servidor = pServidor
                .BaseDeDatos = pBaseDeDatos
                .TipoDeProceso = "P"
                .Proveedor = CInt(txtProveedor.Text)
                .Cuenta = pCuenta
                .NumeroDePago = Pago
                .NombreDeUsuario = pNombreDeUsuario
                .ImporteDePago = Decimal.Parse(Renglon.Cells(gp_ImporteProgramado).Value, Globalization.NumberStyles.Currency)
                .CapturarInformacion()
                .Finalizar()
            End With
            BuscarInformacion()
            LlenarGridPagos()
        ElseIf e.ColumnIndex = dgvdCancelar.Index And Renglon.Cells(dgvdCancelar.Index).Value = "Cancelar" Then
            If MsgBox("El pago " & Pago & " volverá a quedar como no realizado. Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR PAGO") = MsgBoxResult.Yes Then
                ucCapturaDeProductos.RegistroCorrecto(oMantCXP.RestaurarPagoDeUnaCuentaDeUnProveedor(pBaseDeDatos, pServidor, CInt(txtProveedor.Text), pCuenta, Pago),
                                                      "Ha ocurrido un error al restaurar el pago.")
                BuscarInformacion()
                LlenarGridPagos()
            End If
        End If
    End Sub

    Private Sub TabFacturas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabFacturas.SelectedIndexChanged
        MoverTotalesSegunElTabSeleccionado(TabFacturas.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Abre ucCapturaDeProductos para el proveedor en el proceso dado (nueva, modificación o consulta) en una
    ''' ventana; si el usuario la cierra, la cuenta nueva no registrada se borra (CerrandoLaVentana).
    ''' Después vuelve a leer las cuentas.
    ''' </summary>
    Private Sub CapturarCuenta(ByVal Proceso As Integer, ByVal Cuenta As Integer)
        Dim Captura As New ucCapturaDeProductos
        Dim Ventana As New Form With {.Text = "Cuenta por pagar de " & txtNombre.Text, .Size = New Size(1050, 720),
                                      .StartPosition = FormStartPosition.CenterParent}

        With Captura
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .NombreDeUsuario = pNombreDeUsuario
            .Proveedor = CInt(txtProveedor.Text)
            .NombreProveedor = txtNombre.Text
            .ProcesoDeOperacion = Proceso
            .Cuenta = Cuenta
            .Dock = DockStyle.Fill
        End With
        Ventana.Controls.Add(Captura)
        AddHandler Captura.CerrarElControl, AddressOf Ventana.Close
        ' Solo una cuenta nueva se borra si la ventana se cierra sin registrarla.
        If Proceso = AgregandoRegistro Then AddHandler Ventana.FormClosing, Sub() Captura.CerrandoLaVentana = 1
        Captura.InicializarControl()
        Ventana.ShowDialog(Me)
        Ventana.Dispose()

        BuscarInformacion()
    End Sub

    ''' <summary>
    ''' Cancela (Estatus 1) o reactiva (Estatus 0) la cuenta del proveedor y vuelve a leer las cuentas.
    ''' </summary>
    Private Sub CancelarReactivarCuenta(ByVal Cuenta As Integer, ByVal Estatus As Integer)
        ucCapturaDeProductos.RegistroCorrecto(oMantCXP.CancelarReactivarCuentaCXP(pBaseDeDatos, pServidor, CInt(txtProveedor.Text), Cuenta, Estatus,
                                                                                  pNombreDeUsuario, Format(Now, MascaraFechaAMD)),
                                              "Ha ocurrido un error al cancelar o reactivar la cuenta.")
        BuscarInformacion()
    End Sub

    Private Sub HabilitarControles(ByVal Habilitar As Boolean)
        txtProveedor.Enabled = Habilitar
        btnBuscar.Enabled = Habilitar
        btnAceptar.Enabled = Habilitar
        btnNuevo.Enabled = Not Habilitar
        btnModificar.Enabled = Not Habilitar
    End Sub

    Private Sub LimpiarControles()
        txtProveedor.Text = ""
        txtNombre.Text = ""
        pCuenta = 0
        dgvCuentasPorPagar.Rows.Clear()
        dgvCuentasPagadas.Rows.Clear()
        dgvCuentasSobrePagadas.Rows.Clear()
        dgvCuentasCanceladas.Rows.Clear()
        dgvPagosCXP.Rows.Clear()
        lblAPagar.Text = CeroPesos
        lblAnticipo.Text = CeroPesos
        lblPagado.Text = CeroPesos
        lblSaldo.Text = CeroPesos
    End Sub

    ''' <summary>
    ''' Busca el proveedor de txtProveedor y llena las cuentas por pagar ("-"), pagadas ("="),
    ''' sobre-pagadas ("+") y canceladas ("C") con sus totales. Devuelve False si el proveedor no existe.
    ''' </summary>
    Private Function BuscarInformacion() As Boolean
        Dim rsData As SqlDataReader = Nothing
        Dim Proveedor As Integer = 0

        If IsNumeric(txtProveedor.Text) Then Proveedor = txtProveedor.Text
        rsData = oMantProveedores.ConsultaDatosProveedores(pBaseDeDatos, pServidor, Proveedor)
        If Not rsData.Read() Then
            rsData.Close()
            MsgBox("No se ha encontrado el registro del proveedor especificado.", MsgBoxStyle.Exclamation, "PROVEEDOR")
            Return False
        End If
        txtNombre.Text = rsData.Item("Nombre").ToString.Trim
        rsData.Close()

        CargandoInformacion = True
        LlenarGridCuentas(Proveedor, "-", dgvCuentasPorPagar, txtFPPAPagar, txtFPPAnticipo, txtFPPPagado, txtFPPSaldo, "Cancelar")
        LlenarGridCuentas(Proveedor, "=", dgvCuentasPagadas, txtFPAPagar, txtFPAnticipo, txtFPPagado, txtFPSaldo, "Cancelar")
        LlenarGridCuentas(Proveedor, "+", dgvCuentasSobrePagadas, txtFSPAPagar, txtFSPAnticipo, txtFSPPagado, txtFSPSaldo, "Cancelar")
        LlenarGridCuentas(Proveedor, "C", dgvCuentasCanceladas, txtFCAPagar, txtFCAnticipo, txtFCPagado, txtFCSaldo, "Reactivar", "Borrar")
        CargandoInformacion = False
        dgvPagosCXP.Rows.Clear()
        MoverTotalesSegunElTabSeleccionado(TabFacturas.SelectedIndex)
        Return True
    End Function

    ''' <summary>
    ''' Llena la rejilla con las cuentas del tipo dado, en el orden de las columnas fpp_ y con los
    ''' Botones de la rejilla tras el saldo, y deja sus sumas en las cajas ocultas de la pestaña.
    ''' </summary>
    Private Sub LlenarGridCuentas(ByVal Proveedor As Integer, ByVal TipoDeRegistro As String, ByVal Grid As DataGridView,
                                  ByVal APagar As TextBox, ByVal Anticipo As TextBox, ByVal Pagado As TextBox, ByVal Saldo As TextBox,
                                  ByVal ParamArray Botones() As String)
        Dim rsData As SqlDataReader = oMantCXP.ConsultaCuentasPorPagar(pBaseDeDatos, pServidor, Proveedor, TipoDeRegistro)
        Dim Totales(3) As Decimal

        Grid.Rows.Clear()
        Do While rsData.Read()
            Dim Importes() As Decimal = {rsData("Total a pagar"), rsData("Anticipo"), rsData("Total pagado"), rsData("Saldo")}
            Grid.Rows.Add(New String() {rsData("Cuenta"), rsData("Fecha").ToString.Trim, rsData("Nota").ToString,
                                        rsData("Letra de factura").ToString.Trim, rsData("Factura").ToString,
                                        rsData("Fecha de factura").ToString.Trim, Format(Importes(0), MascaraMoneda),
                                        Format(Importes(1), MascaraMoneda), Format(Importes(2), MascaraMoneda),
                                        Format(Importes(3), MascaraMoneda)}.Concat(Botones).ToArray())
            For i As Integer = 0 To 3
                Totales(i) += Importes(i)
            Next
        Loop
        rsData.Close()
        Grid.AutoResizeColumns()

        APagar.Text = CStr(Totales(0))
        Anticipo.Text = CStr(Totales(1))
        Pagado.Text = CStr(Totales(2))
        Saldo.Text = CStr(Totales(3))
    End Sub

    Private Sub MoverTotalesSegunElTabSeleccionado(ByVal Tab As Integer)
        Dim Cajas() As TextBox = Nothing

        Select Case Tab
            Case 0  'Por pagar
                Cajas = {txtFPPAPagar, txtFPPAnticipo, txtFPPPagado, txtFPPSaldo}
            Case 1  'Pagadas
                Cajas = {txtFPAPagar, txtFPAnticipo, txtFPPagado, txtFPSaldo}
            Case 2  'Sobre-pagadas
                Cajas = {txtFSPAPagar, txtFSPAnticipo, txtFSPPagado, txtFSPSaldo}
            Case 3  'Canceladas
                Cajas = {txtFCAPagar, txtFCAnticipo, txtFCPagado, txtFCSaldo}
            Case Else
                Exit Sub
        End Select
        lblAPagar.Text = Format(Val(Cajas(0).Text), MascaraMoneda)
        lblAnticipo.Text = Format(Val(Cajas(1).Text), MascaraMoneda)
        lblPagado.Text = Format(Val(Cajas(2).Text), MascaraMoneda)
        lblSaldo.Text = Format(Val(Cajas(3).Text), MascaraMoneda)
    End Sub

    ''' <summary>
    ''' El calendario de pagos de la cuenta pCuenta, en el orden de las columnas gp_; un pago con
    ''' importe y fecha de abono está hecho y lleva el botón Cancelar, los demás el de Pagar (ninguno
    ''' en una cuenta cancelada).
    ''' </summary>
    Private Sub LlenarGridPagos()
        Dim rsData As SqlDataReader = oMantCXP.ObtenerInformacionDePagosCXP(pBaseDeDatos, pServidor, CInt(txtProveedor.Text), pCuenta)

        dgvPagosCXP.Rows.Clear()
        Do While rsData.Read()
            Dim Pagado As Boolean = rsData("Importe de abono") > 0 And rsData("Fecha de abono").ToString.Trim > ""
            dgvPagosCXP.Rows.Add(New String() {Format(rsData("Numero de pago"), "000"), rsData("Fecha programada").ToString.Trim,
                                               Format(rsData("Importe programado"), MascaraMoneda), Format(rsData("Importe de abono"), MascaraMoneda),
                                               rsData("FormaDePagoDescripcion").ToString.Trim, rsData("Numero de operacion").ToString.Trim,
                                               rsData("BancoDescripcion").ToString.Trim, rsData("Fecha de abono").ToString.Trim,
                                               rsData("Observaciones").ToString.Trim, IIf(Pagado Or pCuentaCancelada, "", "Pagar"),
                                               IIf(Pagado And Not pCuentaCancelada, "Cancelar", "")})
        Loop
        rsData.Close()
        dgvPagosCXP.AutoResizeColumns()
    End Sub

End Class
