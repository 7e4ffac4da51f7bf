' Backs a client-record user control: the host configures it through write-only properties, reads
' the current client through read-only ones, and the event handlers here forward most button
' clicks to the class's matching ...Click routines. Shared state ties the handlers together.
' pProcesoDeOperacion (add, change or none) decides whether the invoices tab loads data, whether
' leaving the RFC box revalidates it, and what the bank-accounts button does without a client
' number. txtAddendas holds the count of checked addenda rows, which the grid handlers keep
' current and use to allow a single addenda. Key handlers filter typed characters through
' oProcGenerales, and focus handlers paint fields yellow on entry and white on exit.
Imports clsProcGenerales

Partial Public Class ucClientes
    Inherits UserControl

    Friend WithEvents pbDedoDerecho As System.Windows.Forms.PictureBox
    Friend WithEvents btnEmpresa As System.Windows.Forms.Button
    Friend WithEvents btnLimpiarEmpresa As System.Windows.Forms.Button
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblPuntosAcumulados As System.Windows.Forms.Label
    Friend WithEvents txtPuntosAcumulados As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvAddendas As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAddendas As System.Windows.Forms.TextBox
    Friend WithEvents AddIncluir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AddAddenda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbFacturarModoPrueba As System.Windows.Forms.CheckBox
    Friend WithEvents txtRegimenFiscal As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarRegimen As System.Windows.Forms.Button
    Friend WithEvents txtRegimen As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lblPersonaFM As System.Windows.Forms.Label
    Friend WithEvents pbConstanciaSF As System.Windows.Forms.PictureBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtRegimenDeCapital As System.Windows.Forms.TextBox

#Region "Variables del modulo"

    Public Event CerrarElControl As CerrarElControlEventHandler
    Public Event EventoSalir As EventoSalirEventHandler
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Read-only view of pCliente; the host cannot change the current client through this property.
    ''' </summary>
    ReadOnly Property NumCliente() As Integer
        Get
            NumCliente = pCliente
        End Get
    End Property
    ReadOnly Property NomCliente() As String
        Get
            NomCliente = pNomCliente
        End Get
    End Property

    ''' <summary>
    ''' Setting True resets the control and puts it in add mode; setting False only stores the flag
    ''' and changes nothing on screen.
    ''' </summary>
    WriteOnly Property AgregarCliente() As Boolean
        Set(value As Boolean)
            pAgregarCliente = value

            If pAgregarCliente Then
                InicializarControl()
                ControlesAgregaModifica()
                ' Cancel is disabled so the new record starts with that button unavailable.
                btnCancelar.Enabled = False
                ' Later handlers depend on ALTAS: TabFacturas_Enter loads no invoices in this
                ' mode, btnAgregarCuentas_Click explains why accounts cannot be added yet, and
                ' txtRFC_LostFocus does not revalidate.
                pProcesoDeOperacion = OPERACIONES.ALTAS
                txtRFC.Select()
                txtRFC.Focus()
                ' DoEvents lets the reset and focus change paint before the setter returns to the
                ' host.
                Application.DoEvents()
            End If

        End Set
    End Property

    WriteOnly Property Almacen() As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property

    ''' <summary>
    ''' pServidor and pBaseDeDatos are handed to the postal-code search window opened with F1 in
    ''' txtCodigoPostal.
    ''' </summary>
    WriteOnly Property Servidor() As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    WriteOnly Property BaseDeDatos() As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    WriteOnly Property NombreDeUsuario() As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    WriteOnly Property Registro() As Integer
        Set(value As Integer)
            pRegistro = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the operation mode directly, without the reset and focus changes that AgregarCliente
    ''' performs.
    ''' </summary>
    WriteOnly Property ProcesoDeOperacion() As Integer
        Set(value As Integer)
            pProcesoDeOperacion = value
        End Set
    End Property

    ''' <summary>
    ''' The control's Text is the client number box, so reading or assigning Text on the control
    ''' acts on txtCliente.
    ''' </summary>
    Public Overrides Property Text() As String
        Set(ByVal Value As String)
            txtCliente.Text = Value
        End Set
        Get
            Return txtCliente.Text
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Shows the check state as the caption "Si" or "No".
    ''' </summary>
    Private Sub chkRegistroCancelado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRegistroCancelado.CheckedChanged
        If chkRegistroCancelado.CheckState = CheckState.Checked Then
            chkRegistroCancelado.Text = "Si"
        Else
            chkRegistroCancelado.Text = "No"
        End If
    End Sub

    ''' <summary>
    ''' Late-bound on sender, so one handler serves both the PDF and XML boxes; any sender must
    ''' expose Checked and Text.
    ''' </summary>
    Private Sub CheckBoxDeFacturacion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDF.CheckedChanged, chkXML.CheckedChanged
        If sender.checked Then
            sender.text = "Si"
        Else
            sender.text = "No"
        End If
    End Sub

    Private Sub cbFacturarModoPrueba_CheckedChanged(sender As Object, e As EventArgs) Handles cbFacturarModoPrueba.CheckedChanged
        If cbFacturarModoPrueba.Checked Then
            cbFacturarModoPrueba.Text = "Si"
        Else
            cbFacturarModoPrueba.Text = "No"
        End If
    End Sub

    ''' <summary>
    ''' Allows only one addenda: if the count in txtAddendas is above zero, editing any row whose
    ''' column 0 is unchecked is cancelled. Example: one addenda checked, a click on another row is
    ''' refused, while the checked row can still be edited and unchecked, which drops the count to
    ''' 0.
    ''' </summary>
    Private Sub dgvAddendas_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvAddendas.CellBeginEdit
        Dim Cantidad As Integer = 0

        ' Empty or non-numeric text counts as zero, so nothing is blocked.
        Cantidad = IIf(IsNumeric(txtAddendas.Text), txtAddendas.Text, 0)

        If dgvAddendas.Item(0, e.RowIndex).Value = False Then
            If Cantidad > 0 Then
                MsgBox("No se permite manejar mas de una addenda para un cliente", MsgBoxStyle.Critical, "SELECCION MULTIPLE NO PERMITIDA")
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking the dgvBorrar column deletes a bank account after confirmation; the row is painted
    ''' red on yellow while the dialog is open so the user sees which row is meant.
    ''' </summary>
    Private Sub dgvCuentasBancarias_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCuentasBancarias.CellClick
        Dim Renglon As Integer = 0

        ' Header cells report an index of -1 and are ignored.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

        Renglon = e.RowIndex
        If dgvCuentasBancarias.Columns(e.ColumnIndex).Name = "dgvBorrar" Then
            For Columna As Integer = 0 To dgvCuentasBancarias.Rows(Renglon).Cells.Count - 1
                dgvCuentasBancarias(Columna, Renglon).Style.BackColor = Color.Red
                dgvCuentasBancarias(Columna, Renglon).Style.ForeColor = Color.Yellow
            Next

            ' The message names the account from column 4 and the institution from column 2;
            ' DefaultButton2 makes Cancel the default, so pressing Enter keeps the row.
            If MsgBox("La cuenta: [" & dgvCuentasBancarias.Item(4, Renglon).Value.ToString.Trim & "] De la Institucion: [" & dgvCuentasBancarias.Item(2, Renglon).Value.ToString.Trim & "] será eliminada del registro de Cliente. Desea continuar?", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO DE CUENTA FINANCIERA") = MsgBoxResult.Cancel Then

                ' Cancelling restores the row's normal colours and leaves it in the grid.
                For Columna As Integer = 0 To dgvCuentasBancarias.Rows(Renglon).Cells.Count - 1
                    dgvCuentasBancarias(Columna, Renglon).Style.BackColor = Color.Empty
                    dgvCuentasBancarias(Columna, Renglon).Style.ForeColor = Color.Black
                Next
                Exit Sub
            End If

            ' The stored record is removed using the key in column 0 before the grid row goes,
            ' because that key is read from the row itself.
            BorrarRegistroDeGridDeCuentasFinancieras(dgvCuentasBancarias.Item(0, Renglon).Value)

            dgvCuentasBancarias.Rows.RemoveAt(Renglon)
        End If

    End Sub

    ''' <summary>
    ''' Only changes to column 0, the include checkbox, alter the addenda count: checking adds to
    ''' it, unchecking subtracts.
    ''' </summary>
    Private Sub dgvAddendas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAddendas.CellValueChanged
        Dim Cantidad As Integer = 0


        ' Negative row indexes are ignored.
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = 0 Then
            Cantidad = IIf(IsNumeric(txtAddendas.Text), txtAddendas.Text, 0)
            If dgvAddendas.Item(0, e.RowIndex).Value = True Then
                SumaValorSeleccionado()
            ElseIf dgvAddendas.Item(0, e.RowIndex).Value = False Then
                RestaValorSeleccionado()
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        btnAceptarClick()
    End Sub

    ''' <summary>
    ''' Accounts need a client number already assigned; an empty, zero or non-numeric txtCliente
    ''' leaves numCte at 0.
    ''' </summary>
    Private Sub btnAgregarCuentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarCuentas.Click
        Dim numCte As Integer = 0

        If IsNumeric(txtCliente.Text) Then
            numCte = txtCliente.Text.Trim
        End If

        If numCte > 0 Then
            btnAgregarCuentasClick()
        ElseIf pProcesoDeOperacion = OPERACIONES.ALTAS Then
            MsgBox("Aun no se tiene asignado un numero de cliente. Termine el ALTA del registro e Introduzca las cuentas utilizando el boton [Modificar Registro].")
        End If
    End Sub

    Private Sub btnAgregarFotografia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarFotografia.Click
        btnAgregarFotografiaClick()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        btnBuscarClick()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        btnBorrarClick()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        btnCancelarClick()
    End Sub

    Private Sub btnDedoIzquierdo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDedoIzquierdo.Click
        btnDedoIzquierdoClick()
    End Sub

    Private Sub btnEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa.Click
        btnEmpresaClick()
    End Sub

    Private Sub btnImagenDeArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagenDeArchivo.Click
        btnImagenDeArchivoClick()
    End Sub

    Private Sub btnLimpiarEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiarEmpresa.Click
        btnLimpiarEmpresaClick()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        btnModificarClick()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        btnNuevoClick()
    End Sub

    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        btnProcesarClick()
    End Sub

    Private Sub btnQuitarFotografia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarFotografia.Click
        btnQuitarFotografiaClick()
    End Sub

    Private Sub btnValidarRFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidarRFC.Click
        btnValidarRFCClick()
    End Sub

    ''' <summary>
    ''' Commits a checkbox click at once, so CellValueChanged updates the addenda count on the click
    ''' itself rather than when the cell loses focus, and the next CellBeginEdit sees the new count.
    ''' </summary>
    Private Sub dgvAddendas_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvAddendas.CurrentCellDirtyStateChanged
        If dgvAddendas.IsCurrentCellDirty Then
            dgvAddendas.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Loads invoices for the client when the tab is entered, only for a positive numeric client
    ''' number and only in CAMBIOS or NINGUNA mode; lblMensajeFacturas is shown while the work runs.
    ''' </summary>
    Private Sub TabFacturas_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabFacturas.Enter
        lblMensajeFacturas.Visible = True

        If IsNumeric(txtCliente.Text) Then
            ' The IsNumeric check comes first, so this implicit string-to-number comparison cannot
            ' fail to convert.
            If txtCliente.Text > 0.0 Then
                If pProcesoDeOperacion = OPERACIONES.CAMBIOS Or pProcesoDeOperacion = OPERACIONES.NINGUNA Then
                    If dgvVentas.RowCount > 0 Then

                        ' A grid that already has rows is reloaded only if the user answers Yes;
                        ' No is the default.
                        If MsgBox("El grid contiene informacion. Desea actualizarla", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "INFORMACION DE FACTURAS") = MsgBoxResult.Yes Then
                            ' The grid is hidden during the fill and shown again afterwards.
                            dgvVentas.Visible = False
                            LlenarListaDeOperacionesNormales()
                            dgvVentas.Visible = True
                        End If

                    Else
                        dgvVentas.Visible = False
                        LlenarListaDeOperacionesNormales()
                        dgvVentas.Visible = True
                    End If
                End If
            End If
        End If

        lblMensajeFacturas.Visible = False
    End Sub

    ''' <summary>
    ''' Highlights the entered field and selects its text, so typing replaces the old value.
    ''' </summary>
    Private Sub txtCliente_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.GotFocus, txtCalle.GotFocus, txtNoInterior.GotFocus, txtNoExterior.GotFocus, _
                txtClienteHost.GotFocus, txtCodigoPostal.GotFocus, txtEMail1.GotFocus, txtEMail2.GotFocus, txtInvitadoPor.GotFocus, txtMovil.GotFocus, _
                txtNombre.GotFocus, txtPuntos.GotFocus, txtRFC.GotFocus, txtTelefono.GotFocus, txtLimiteDeCredito.GotFocus, txtRegimenDeCapital.GotFocus

        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)

        sender.selectall()
    End Sub

    ''' <summary>
    ''' Makes the price list single-choice: every other item is unchecked, and the clicked item
    ''' becomes the selection so its text can be read.
    ''' </summary>
    Private Sub clbListaDePrecios_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbListaDePrecios.ItemCheck
        Dim renglon As Integer = e.Index
        Dim i As Integer = 0

        ' The clicked item itself is left alone here, since its new state is applied by the
        ' control after this event.
        For i = 0 To clbListaDePrecios.Items.Count - 1
            If i <> renglon Then
                clbListaDePrecios.SetItemChecked(i, False)
            End If
        Next

        For i = 0 To clbListaDePrecios.Items.Count - 1
            If i = renglon Then
                ' Selecting the row makes clbListaDePrecios.Text return this item's text for the
                ' extraction below.
                clbListaDePrecios.SelectedIndex = renglon
                ' Takes the list number between "[" and "]" in the item text; for example
                ' "Lista: [12] 5.00-" gives "12".
                txtListaSeleccionada.Text = Mid(clbListaDePrecios.Text, InStr(clbListaDePrecios.Text, "[") + 1, InStr(clbListaDePrecios.Text, "]") - InStr(clbListaDePrecios.Text, "[") - 1)
            End If
        Next

    End Sub

    Private Sub txtCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
        ' F2 runs the client search.
        If e.KeyCode = Keys.F2 Then btnBuscar_Click(sender, e)
    End Sub

    Private Sub txtCodigoPostal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoPostal.KeyDown
        ' F1 opens the postal-code search seeded with the typed code.
        If e.KeyCode = Keys.F1 Then
            Dim ventana As New frmBuscarPorCP

            ventana.Servidor = pServidor
            ventana.BaseDeDatos = pBaseDeDatos
            ventana.CodigoPostal = txtCodigoPostal.Text
            ventana.ShowDialog(Me)

            ' A txtSalir value of "A" marks an accepted choice; only then are country, state,
            ' municipality and neighbourhood copied, with the country fixed to "Mexico".
            If ventana.txtSalir.Text = "A" Then
                cmbPais.Text = "Mexico"
                cmbEstado.Text = ventana.Estado
                cmbMunicipio.Text = ventana.Municipio
                txtColonia.Text = ventana.Colonia
            End If
            ' Values are read from the window before it is disposed.
            ventana.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Enter accepts the client number; any other key goes through SoloNumeros, and a returned 0
    ''' means the key is rejected.
    ''' </summary>
    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim Key As Short

        Key = Asc(UCase(e.KeyChar))

        ' Keys.Enter is 13, the same code as the carriage return that Enter produces in KeyPress.
        If Key = Keys.Enter Then
            btnAceptar_Click(sender, e)
            Exit Sub
        Else
            Key = oProcGenerales.SoloNumeros(Key, False)
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCodigoPostal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoPostal.KeyPress
        Dim Key As Short

        Key = Asc(e.KeyChar)
        Key = oProcGenerales.SoloNumeros(Key, False)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the other numeric fields, except that SoloNumeros is called with True.
    ''' </summary>
    Private Sub txtLimiteDeCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLimiteDeCredito.KeyPress
        Dim Key As Short

        Key = Asc(e.KeyChar)
        Key = oProcGenerales.SoloNumeros(Key, True)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter validates the RFC; other keys are uppercased first and then filtered by
    ''' LetrasYNumerosRFC, which returns 0 for a rejected key.
    ''' </summary>
    Private Sub txtRFC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRFC.KeyPress
        Dim Key As Short

        Key = Asc(UCase(e.KeyChar))

        If Key = Keys.Enter Then
            btnValidarRFC_Click(sender, e)
            Exit Sub
        Else
            Key = oProcGenerales.LetrasYNumerosRFC(Key, False, True, False)

            If Key = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Phone and mobile fields share the plain numeric filter.
    ''' </summary>
    Private Sub txtTelefono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelefono.KeyPress, txtMovil.KeyPress
        Dim Key As Short

        Key = Asc(e.KeyChar)
        Key = oProcGenerales.SoloNumeros(Key, False)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the message even when leaving the tab while the load is still showing it.
    ''' </summary>
    Private Sub TabFacturas_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabFacturas.Leave

        lblMensajeFacturas.Visible = False

    End Sub

    ''' <summary>
    ''' Restores the white background set on entry.
    ''' </summary>
    Private Sub txtCliente_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.LostFocus, txtCodigoPostal.LostFocus, txtCalle.LostFocus, txtEMail1.LostFocus, txtEMail2.LostFocus, _
                          txtClienteHost.LostFocus, txtInvitadoPor.LostFocus, txtMovil.LostFocus, txtNombre.LostFocus, txtNoExterior.LostFocus, txtNoInterior.LostFocus, txtPuntos.LostFocus, txtTelefono.LostFocus, _
                          txtRegimenDeCapital.LostFocus

        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

    End Sub

    ''' <summary>
    ''' After the white background is restored, the typed amount is rewritten in currency format.
    ''' </summary>
    Private Sub txtLimiteDeCredito_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLimiteDeCredito.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

        oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)
    End Sub


    ''' <summary>
    ''' A non-empty RFC sets the SAT person type and is formatted; in change mode it is revalidated
    ''' only when it differs from RFCAnterior.
    ''' </summary>
    Private Sub txtRFC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRFC.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

        ' An empty RFC only gets the background reset.
        If Len(txtRFC.Text) > 0 Then

            VerificaTipoDePersonaSAT()

            oProcGenerales.AplicaFormatoRFC(sender, sender)

            If pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
                If txtRFC.Text = RFCAnterior Then
                    'SIN CAMBIO
                Else
                    btnValidarRFC_Click(sender, e)
                End If
            End If

        End If
    End Sub


End Class
