' Implements the button actions and control-state switching for a customer maintenance user
' control. The shared field pProcesoDeOperacion is the mode: NINGUNA looks up a customer, ALTAS
' adds one, CAMBIOS edits one and BAJAS deletes one. Handlers set the mode first and then call
' ControlesInicioOperacion, ControlesEnOperacion, ControlesAgregaModifica or ControlesBorrar,
' which enable, show and reset the controls for that mode. btnAceptarClick acts according to the
' mode, and a successful save or delete raises CerrarElControl. Data comes from oMantClientes and
' related objects using pServidor and pBaseDeDatos, and each SqlDataReader is closed by the method
' that asked for it.
Imports System.Data.SqlClient
Imports evdeRia

Partial Public Class ucClientes
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Server and database names passed to every data call in this file; they must be set before
    ''' any button is used.
    ''' </summary>
    Private pServidor As String
    Private pBaseDeDatos As String
    ''' <summary>
    ''' The first True entry gives the cmbPais index used as the default country on reset and on a
    ''' new record; with no True entry IndexOf gives -1, which clears the selection.
    ''' </summary>
    Private ArrPPredeterminado() As Boolean
    ''' <summary>
    ''' Passed to LlenarCombo alongside cmbEmpresa each time the company list is refreshed.
    ''' </summary>
    Private ArrEmpresa() As Integer

    Friend WithEvents clbListaDePrecios As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnBuscarHost As System.Windows.Forms.Button
    Friend WithEvents txtListaSeleccionada As System.Windows.Forms.TextBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbMunicipio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEstado As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPais As System.Windows.Forms.ComboBox
    Friend WithEvents chkXML As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF As System.Windows.Forms.CheckBox
    Friend WithEvents UcEstadoDeCuenta1 As garneLix.ucEstadoDeCuenta
    Friend WithEvents btnProcesar As Button
    Friend WithEvents dtpFechaHasta As DateTimePicker
    Friend WithEvents dtpFechaDesde As DateTimePicker
    Friend WithEvents dgvVentas As DataGridView
    Friend WithEvents txtColonia As TextBox
    Friend WithEvents dgvCuentasBancarias As DataGridView
    Friend WithEvents btnAgregarCuentas As Button
    Friend WithEvents txtRfcEmisorCtaOrd As TextBox
    Friend WithEvents txtNomBancoOrdExt As TextBox
    Friend WithEvents txtNoIdTrib As TextBox
    Friend WithEvents pbFotografia As PictureBox

    ''' <summary>
    ''' Refreshes a combo from the database while keeping the user's current text. Only the name
    ''' "btnEmpresa" is handled, so any other name does nothing.
    ''' </summary>
    Private Sub ActualizaInformacionDelCombo(ByVal Boton As String)
        Dim rsGen As SqlDataReader
        Dim Seleccionado As String = ""
        Select Case Boton
            Case "btnEmpresa"
                ' The text is saved before the refill, because refilling the combo can replace
                ' what is shown.
                Seleccionado = cmbEmpresa.Text
                rsGen = oMantEmpresas.ConsultaEmpresasPorNombre(pBaseDeDatos, pServidor)
                oProcGenerales.LlenarCombo(cmbEmpresa, ArrEmpresa, rsGen, "Empresa", "Descripcion", Nothing, Nothing)
                ' The reader is closed right after the fill, since LlenarCombo has already taken
                ' all its rows.
                rsGen.Close()
                Try
                    cmbEmpresa.Text = Seleccionado
                Catch
                    cmbEmpresa.Text = ""
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Does the Aceptar action for the current mode: a lookup in NINGUNA, an insert in ALTAS, an
    ''' update in CAMBIOS, or the delete confirmation in BAJAS.
    ''' </summary>
    Private Sub btnAceptarClick()
        Dim Resultado As String = ""
        Dim ExisteCliente As Boolean = False
        Dim Clave As Long = 0
        Dim Registro As Integer = 0
        Dim DS As DataSet = Nothing

        Select Case pProcesoDeOperacion
            Case OPERACIONES.NINGUNA
                ' AndAlso makes sure the numeric comparison runs only after IsNumeric passes; a
                ' code of 0 or less is refused. For example "0" or "abc" both show the message
                ' asking for a customer code.
                If IsNumeric(txtCliente.Text) AndAlso txtCliente.Text > 0 Then
                    DS = oMantClientes.DSInformacionGeneralCliente(pBaseDeDatos, pServidor, txtCliente.Text)
                    ' A missing "Cliente" table and an empty one are both reported as a record
                    ' that does not exist.
                    If DS.Tables.Contains("Cliente") Then
                        If DS.Tables("Cliente").Rows.Count > 0 Then
                            MoverDatosRsAFormulario(DS)
                            ' After a successful lookup the form becomes read-only, with Modificar
                            ' and Borrar offered.
                            ControlesEnOperacion()
                            btnModificar.Focus()
                        Else
                            MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                            txtCliente.Focus()
                        End If
                    Else
                        MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                        txtCliente.Focus()
                    End If
                Else
                    MsgBox("Debe digitar un código de cliente", vbExclamation, "CÓDIGO DE CLIENTE")
                    txtCliente.Focus()
                End If
            Case OPERACIONES.ALTAS
                If ValidarInformacionIntroducida() Then
                    ' Only a return of 0 from GrabarRegistro closes the control; any other value
                    ' leaves the form in add mode so the user can correct it.
                    If GrabarRegistro() = 0 Then
                        ' When pAgregarCliente is set, the new code and trimmed name are stored in
                        ' pCliente and pNomCliente before the close event is raised. Both branches
                        ' close the control.
                        If pAgregarCliente = True Then
                            pCliente = txtCliente.Text
                            pNomCliente = txtNombre.Text.Trim
                            RaiseEvent CerrarElControl()
                        Else
                            RaiseEvent CerrarElControl()
                        End If
                    End If
                End If
            Case OPERACIONES.CAMBIOS
                If ValidarInformacionIntroducida() Then
                    ' As with an insert, the control closes only when RegrabarRegistro returns 0.
                    If RegrabarRegistro() = 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            Case OPERACIONES.BAJAS
                btnBorrarClick()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the bank-account dialog for the current customer code and then reloads the grid, so
    ''' accounts added in the dialog show up once it closes.
    ''' </summary>
    Private Sub btnAgregarCuentasClick()
        Dim AgregarCuenta As New frmAgregarCuentasFinancieras
        AgregarCuenta.Servidor = pServidor
        AgregarCuenta.BaseDeDatos = pBaseDeDatos
        AgregarCuenta.Cliente = txtCliente.Text
        AgregarCuenta.ShowDialog(Me)
        AgregarCuenta.Dispose()
        CargarCuentasFinancieras()
    End Sub

    Private Sub btnAgregarFotografiaClick()
    End Sub

    ''' <summary>
    ''' Opens the generic search form on the customer view, searching by key, name, photo and phone.
    ''' A chosen record is loaded through btnAceptarClick, which does the lookup only while
    ''' pProcesoDeOperacion is NINGUNA.
    ''' </summary>
    Private Sub btnBuscarClick()
        Dim oBuscar As New frmBuscar
        With oBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = "Fotografia"
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = True
            ' ShowDialog cannot open a form that is already visible, so it is hidden before the
            ' call.
            .Visible = False
            .ShowDialog(Me)
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    ' A record number of 0 or less, or a non-numeric one, is treated as no choice,
                    ' and the form is left unchanged.
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtCliente.Text = .UcBuscar1.NumeroDeRegistro
                        txtNombre.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptarClick()
                    End If
                End If
            Catch ex As Exception
                txtCliente.Text = ""
                txtNombre.Text = ""
            End Try
        End With
        oBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the current customer after confirmation; vbDefaultButton2 makes Cancel the default
    ''' answer. The stored procedure's "Resultado" column must be "OK" for the control to close.
    ''' </summary>
    Private Sub btnBorrarClick()
        Dim rsGen As SqlDataReader = Nothing
        If MsgBox("El registro será eliminado de la base de datos." & vbCrLf & vbCrLf & "Esto podría llevarse algo de tiempo" & vbCrLf & "desea continuar con la operación...?", vbOKCancel + vbQuestion + vbDefaultButton2, "BORRAR REGISTRO") = vbOK Then
            ' The mode stays BAJAS after a failed delete, so a later Aceptar comes back here
            ' through btnAceptarClick.
            pProcesoDeOperacion = OPERACIONES.BAJAS
            rsGen = oMantClientes.BorrarCliente(pBaseDeDatos, pServidor, txtCliente.Text)
            ' A reader with no rows is reported as a failed delete, the same as a non-OK result.
            If rsGen.HasRows Then
                rsGen.Read()
                If rsGen.Item("Resultado") = "OK" Then
                    RaiseEvent CerrarElControl()
                Else
                    MsgBox("Ha ocurrido un error al intentar borrar el registro del cliente. Notifique al encargado del sistema.", vbExclamation, "REGISTRO NO ELIMINADO")
                    btnBorrar.Focus()
                End If
            Else
                MsgBox("Ha ocurrido un error al intentar borrar el registro del cliente. Notifique al encargado del sistema.", vbExclamation, "REGISTRO NO ELIMINADO")
                btnBorrar.Focus()
            End If
            rsGen.Close()
        Else
            btnBorrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' In edit mode, after confirmation, the saved record is read again so edits are discarded; if
    ''' it no longer exists the form is reset. Declining keeps the edit open. In any other mode the
    ''' form goes straight back to its starting state.
    ''' </summary>
    Private Sub btnCancelarClick()
        Dim rsGen As SqlDataReader = Nothing
        If pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
            If MsgBox("Esta seguro de cancelar la edición. Los cambios realizados se perderán.", vbOKCancel + vbQuestion + vbDefaultButton2, "CANCELAR PROCESO") = vbOK Then
                rsGen = oMantClientes.ConsultaDatosClientes(pBaseDeDatos, pServidor, txtCliente.Text)
                If rsGen.HasRows Then
                    rsGen.Read()
                    ' This reload uses the reader form of MoverDatosRsAFormulario; Read must be
                    ' called first so the reader is on the row.
                    MoverDatosRsAFormulario(rsGen)
                    ControlesEnOperacion()
                    pProcesoDeOperacion = OPERACIONES.NINGUNA
                    btnModificar.Focus()
                Else
                    ControlesInicioOperacion()
                    pProcesoDeOperacion = OPERACIONES.NINGUNA
                    MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                    txtCliente.Focus()
                End If
                rsGen.Close()
            End If
        Else
            ControlesInicioOperacion()
            pProcesoDeOperacion = OPERACIONES.NINGUNA
            txtCliente.Focus()
        End If
    End Sub

    Private Sub btnDedoIzquierdoClick()

    End Sub

    Private Sub btnEmpresaClick()
        ' The company list can be refreshed only while adding or editing, when the combo can be
        ' changed.
        If pProcesoDeOperacion = OPERACIONES.ALTAS Or pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
            ActualizaInformacionDelCombo(btnEmpresa.Name)
        End If
    End Sub

    ''' <summary>
    ''' Loads a JPG into the photo box, scaled by CargarImagen to the box's current width and
    ''' height.
    ''' </summary>
    Private Sub btnImagenDeArchivoClick()
        Dim Archivo As Object
        Dim AnchoOriginal As Integer = pbFotografia.Width
        Dim AltoOriginal As Integer = pbFotografia.Height
        Dim TamanoArchivoOriginal As Decimal = 0
        With ofd
            .Filter = "Imagenes JPG *.jpg|*.jpg"
            .FilterIndex = 1
            ' FileName is cleared before the dialog and its result is not checked, so cancelling
            ' passes an empty name to CargarImagen.
            .FileName = ""
            .ShowDialog()
            Archivo = .FileName
        End With
        Try
            With pbFotografia
                .Image = oProcGenerales.CargarImagen(Archivo, AnchoOriginal, AltoOriginal)
            End With
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    Private Sub btnLimpiarEmpresaClick()
        cmbEmpresa.Text = ""
    End Sub

    Private Sub btnModificarClick()
        ' The mode must be set before ControlesAgregaModifica, which branches on it to enable the
        ' cancelled flag and the statement-of-account controls.
        pProcesoDeOperacion = OPERACIONES.CAMBIOS
        ControlesAgregaModifica()
        txtRFC.Focus()
    End Sub

    Private Sub btnNuevoClick()
        ' ALTAS is set first so ControlesAgregaModifica clears and locks the cancelled flag and
        ' selects the default country.
        pProcesoDeOperacion = OPERACIONES.ALTAS
        ControlesAgregaModifica()
        txtCliente.Text = 0
        ' Clearing RFCAnterior means no RFC counts as already checked for the new record.
        RFCAnterior = ""
        TabClientes.SelectedTab = TabClientes.TabPages.Item(0)
        txtRFC.Focus()
    End Sub

    ''' <summary>
    ''' Hands the connection, customer code and date range to the statement-of-account control and
    ''' has it build the statement.
    ''' </summary>
    Private Sub btnProcesarClick()
        UcEstadoDeCuenta1.Servidor = pServidor
        UcEstadoDeCuenta1.BaseDeDatos = pBaseDeDatos
        UcEstadoDeCuenta1.Cliente = txtCliente.Text
        ' Slashes in the picker text become dashes, so a value shown as dd/MM/yyyy is passed as
        ' dd-MM-yyyy; other display formats pass through with only their slashes changed.
        UcEstadoDeCuenta1.FechaDesde = Replace(dtpFechaDesde.Text, "/", "-")
        UcEstadoDeCuenta1.FechaHasta = Replace(dtpFechaHasta.Text, "/", "-")
        UcEstadoDeCuenta1.GenerarEstadoDeCuenta()
    End Sub

    Private Sub btnQuitarFotografiaClick()
        pbFotografia.Image = Nothing
    End Sub

    ''' <summary>
    ''' Checks the RFC through ValidarFormatoDeRFC, which returns a result code and fills Clave with
    ''' an existing customer number. Codes 1 to 4 are format errors, 5 means the RFC is already
    ''' registered under Clave, and 6 means it is free.
    ''' </summary>
    Private Sub btnValidarRFCClick()
        Dim Formato As Integer
        Dim Clave As Integer = 0
        If pProcesoDeOperacion = OPERACIONES.ALTAS Or pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
            If Len(Trim(txtRFC.Text)) > 0 Then
                Formato = ValidarFormatoDeRFC(txtRFC.Text, Clave)
                Select Case Formato
                    Case 1
                        MsgBox("El formato del RFC es XXXX-999999-XXX" & vbCrLf & vbCrLf & "Separado por guiones", vbExclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                    Case 2
                        MsgBox("Solo existe un separador en el RFC", vbExclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                    Case 3
                        MsgBox("Debe existir un guion separador entre las iniciales y la fecha del RFC", vbExclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                    Case 4
                        MsgBox("Debe existir un guion separador entre la fecha y la homoclave del RFC", vbExclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                    Case 5
                        MsgBox("El cliente ya se encuentra registrado con el numero: " & Clave, vbExclamation, "CLIENTE YA REGISTRADO")
                    Case 6
                        MsgBox("El cliente no se encuentra registrado. Puede proseguir con su alta", vbExclamation, "CLIENTE NO REGISTRADO")
                End Select
                ' Codes 1 to 5 keep focus on the RFC. Any other code, including 6, records the
                ' trimmed RFC in RFCAnterior as the last accepted value and moves on to the name.
                If Formato >= 1 And Formato <= 5 Then
                    txtRFC.Focus()
                Else
                    RFCAnterior = txtRFC.Text.Trim
                    txtNombre.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes one bank account of the current customer by its Registro number. Only a "NOK" result
    ''' shows a message; no rows or any other value passes silently. The grid is not reloaded here.
    ''' </summary>
    Private Sub BorrarRegistroDeGridDeCuentasFinancieras(ByVal Registro As Integer)
        Dim rsGen As SqlDataReader = Nothing
        rsGen = oMantClientes.BorrarCuentaFinanciera(pBaseDeDatos, pServidor, txtCliente.Text, Registro)
        If rsGen.HasRows Then
            rsGen.Read()
            If rsGen.Item("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al borrar la cuenta financiera del cliente. Notifique a su Administrador de sistemas.", vbExclamation, "ERROR AL BORRAR CUENTA FINANCIERA")
            End If
        End If
        rsGen.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the bank-account grid from the database. A non-numeric or zero customer code skips
    ''' everything, including the clear, so the grid keeps its earlier rows.
    ''' </summary>
    Private Sub CargarCuentasFinancieras()
        Dim Cliente As Integer = 0
        Dim rsGen As SqlDataReader = Nothing
        ' Rengs is an empty seven-element array, used only to add a blank row that is then filled
        ' cell by cell.
        Dim Rengs(6) As String
        Dim i As Integer = 0
        If IsNumeric(txtCliente.Text) = True Then
            Cliente = txtCliente.Text.Trim
        End If
        If Cliente > 0 Then

            dgvCuentasBancarias.Rows.Clear()
            rsGen = oMantClientes.ConsultaCuentasFinancieras(pBaseDeDatos, pServidor, txtCliente.Text)
            If rsGen.HasRows = True Then
                While rsGen.Read
                    dgvCuentasBancarias.Rows.Add(Rengs)
                    ' i follows the row just added, which holds because the grid was cleared
                    ' before the loop. Columns 0 to 4 take the record's fields and column 5 is
                    ' left empty.
                    dgvCuentasBancarias.Item(0, i).Value = rsGen.Item("Registro")
                    dgvCuentasBancarias.Item(1, i).Value = rsGen.Item("Banco")
                    dgvCuentasBancarias.Item(2, i).Value = rsGen.Item("Nombre")
                    dgvCuentasBancarias.Item(3, i).Value = rsGen.Item("RFC")
                    dgvCuentasBancarias.Item(4, i).Value = rsGen.Item("Cuenta")
                    dgvCuentasBancarias.Item(5, i).Value = ""
                    i += 1
                End While
            End If
            rsGen.Close()
            dgvCuentasBancarias.AutoResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the editable fields for an add or an edit. The parts that differ by mode depend on
    ''' pProcesoDeOperacion having been set beforehand.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtCliente.Enabled = False
        btnBuscar.Enabled = False
        If pProcesoDeOperacion = OPERACIONES.ALTAS Then
            chkRegistroCancelado.Checked = False
            chkRegistroCancelado.Enabled = False
        ElseIf pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
            chkRegistroCancelado.Enabled = True
        End If
        txtRFC.Enabled = True
        btnValidarRFC.Enabled = True
        txtNombre.Enabled = True
        txtCalle.Enabled = True
        txtNoExterior.Enabled = True
        txtNoInterior.Enabled = True
        cmbPais.Enabled = True
        If pProcesoDeOperacion = OPERACIONES.ALTAS Then
            cmbPais.SelectedIndex = Array.IndexOf(ArrPPredeterminado, True)
        End If
        cmbEstado.Enabled = True
        cmbMunicipio.Enabled = True
        txtColonia.Enabled = True
        txtCodigoPostal.Enabled = True
        txtTelefono.Enabled = True
        txtMovil.Enabled = True
        txtEMail1.Enabled = True
        txtEMail2.Enabled = True
        ' With the points flag set, these calls show and enable the points fields; chkHost stays
        ' disabled either way.
        VerPuntosAcumulados(ManejaSistemaDePuntos)
        HabilitarPuntosAcumulados(ManejaSistemaDePuntos)
        txtLimiteDeCredito.Enabled = True
        txtListaSeleccionada.Enabled = True
        clbListaDePrecios.Enabled = True
        chkPDF.Enabled = True
        chkXML.Enabled = True
        btnAgregarCuentas.Enabled = True
        dgvCuentasBancarias.Enabled = True
        cbFacturarModoPrueba.Enabled = True
        ' The addenda list is loaded when an add or edit starts with an empty grid; a looked-up customer keeps its ticks.
        If dgvAddendas.Rows.Count = 0 Then
            Dim DsAddendas As DataSet = oConsAddendas.DSListaDeAddendas(pServidor)
            LlenaGridDeAddendas(DsAddendas)
        End If
        dgvAddendas.Enabled = True
        ' The statement-of-account range and button are disabled for a new customer, which has no
        ' code yet, and enabled when editing.
        If pProcesoDeOperacion = OPERACIONES.ALTAS Then
            dtpFechaDesde.Enabled = False
            dtpFechaHasta.Enabled = False
            btnProcesar.Enabled = False
        ElseIf pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
            dtpFechaDesde.Enabled = True
            dtpFechaHasta.Enabled = True
            btnProcesar.Enabled = True
        End If
        ' Only Aceptar and Cancelar remain usable while the record is being changed.
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts from the read-only view and then switches the buttons to the confirm-or-cancel pair
    ''' used for a delete.
    ''' </summary>
    Private Sub ControlesBorrar()
        ControlesEnOperacion()
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Read-only view of a loaded customer: every data field is locked, the statement-of-account
    ''' controls stay usable, and Modificar, Borrar and Cancelar are offered.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtCliente.Enabled = False
        btnBuscar.Enabled = False
        chkRegistroCancelado.Enabled = False
        txtRFC.Enabled = False
        btnValidarRFC.Enabled = False
        txtNombre.Enabled = False
        txtCalle.Enabled = False
        txtNoExterior.Enabled = False
        txtNoInterior.Enabled = False
        cmbPais.Enabled = False
        cmbEstado.Enabled = False
        cmbMunicipio.Enabled = False
        txtColonia.Enabled = False
        txtCodigoPostal.Enabled = False
        txtTelefono.Enabled = False
        txtMovil.Enabled = False
        txtEMail1.Enabled = False
        txtEMail2.Enabled = False
        VerPuntosAcumulados(ManejaSistemaDePuntos)
        HabilitarPuntosAcumulados(ManejaSistemaDePuntos)
        ' These explicit False values come after HabilitarPuntosAcumulados, so they win over it;
        ' the points flag only decides whether the points section is visible here.
        chkHost.Enabled = False
        chkInvitado.Enabled = False
        txtInvitadoPor.Enabled = False
        btnBuscarHost.Enabled = False
        txtPuntos.Enabled = False
        txtClienteHost.Enabled = False
        txtLimiteDeCredito.Enabled = False
        txtListaSeleccionada.Enabled = False
        clbListaDePrecios.Enabled = False
        chkPDF.Enabled = False
        chkXML.Enabled = False
        btnAgregarCuentas.Enabled = False
        dgvCuentasBancarias.Enabled = False
        cbFacturarModoPrueba.Enabled = False
        dgvAddendas.Enabled = False
        dtpFechaDesde.Enabled = True
        dtpFechaHasta.Enabled = True
        btnProcesar.Enabled = True
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
        btnModificar.Enabled = True
        btnModificar.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: every field is cleared to its default and locked,
    ''' and only the code, Buscar, Nuevo and Aceptar stay usable. The mode itself is set by the
    ''' callers.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtCliente.Enabled = True
        txtCliente.Text = 0
        btnBuscar.Enabled = True
        txtPuntosAcumulados.Text = "0.0000"
        chkRegistroCancelado.Enabled = False
        chkRegistroCancelado.CheckState = CheckState.Unchecked
        txtRFC.Enabled = False
        txtRFC.Text = ""
        btnValidarRFC.Enabled = False
        txtNombre.Enabled = False
        txtNombre.Text = ""
        txtCalle.Enabled = False
        txtCalle.Text = ""
        txtNoExterior.Enabled = False
        txtNoExterior.Text = ""
        txtNoInterior.Enabled = False
        txtNoInterior.Text = ""
        cmbPais.Enabled = False
        ' The default country is chosen again through the first True entry of ArrPPredeterminado.
        cmbPais.SelectedIndex = Array.IndexOf(ArrPPredeterminado, True)
        cmbEstado.Enabled = False
        cmbMunicipio.SelectedIndex = -1
        cmbMunicipio.Enabled = False
        txtColonia.Text = ""
        txtColonia.Enabled = False
        txtCodigoPostal.Enabled = False
        txtCodigoPostal.Text = "00000"
        txtTelefono.Enabled = False
        txtTelefono.Text = ""
        txtMovil.Enabled = False
        txtMovil.Text = ""
        txtEMail1.Enabled = False
        txtEMail1.Text = ""
        txtEMail2.Enabled = False
        txtEMail2.Text = ""
        btnAgregarCuentas.Enabled = False
        dgvCuentasBancarias.Enabled = False
        dgvCuentasBancarias.Rows.Clear()
        txtAddendas.Text = 0
        cbFacturarModoPrueba.CheckState = CheckState.Unchecked
        cbFacturarModoPrueba.Enabled = False
        ' An empty addenda grid makes the next ControlesAgregaModifica load the addenda list
        ' again.
        dgvAddendas.Rows.Clear()
        dgvAddendas.Enabled = False
        VerPuntosAcumulados(ManejaSistemaDePuntos)
        HabilitarPuntosAcumulados(ManejaSistemaDePuntos)
        chkHost.Enabled = False
        chkHost.CheckState = CheckState.Unchecked
        chkInvitado.Enabled = False
        chkInvitado.CheckState = CheckState.Unchecked
        btnAgregarCuentas.Enabled = False
        dgvCuentasBancarias.Enabled = False
        txtInvitadoPor.Enabled = False
        txtInvitadoPor.Text = "0"
        btnBuscarHost.Enabled = False
        txtPuntos.Enabled = False
        txtPuntos.Text = "0"
        txtClienteHost.Enabled = False
        txtClienteHost.Text = "0"
        txtLimiteDeCredito.Enabled = False
        txtLimiteDeCredito.Text = "0.00"
        txtListaSeleccionada.Enabled = False
        txtListaSeleccionada.Text = ""
        clbListaDePrecios.Enabled = False
        ' The price lists are loaded again on each reset, which replaces the earlier ticks.
        LlenarListasDePrecios()
        chkPDF.Checked = True
        chkPDF.Enabled = False
        chkXML.Checked = True
        chkXML.Enabled = False
        txtUsuario.Text = ""
        txtFechaDeActualizacion.Text = ""
        dgvVentas.Rows.Clear()
        dgvAddendas.Rows.Clear()
        dtpFechaDesde.Enabled = False
        dtpFechaHasta.Enabled = False
        btnProcesar.Enabled = False
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        ' Aceptar stays enabled so a typed customer code can be looked up in NINGUNA mode.
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows or hides the points section according to Habilitar and enables its input controls to
    ''' match. chkHost is disabled in every case.
    ''' </summary>
    Private Sub HabilitarPuntosAcumulados(ByVal Habilitar As Boolean)
        lblPuntosAcumulados.Visible = Habilitar
        txtPuntosAcumulados.Visible = Habilitar
        gbPuntos.Visible = Habilitar
        chkHost.Enabled = False
        chkInvitado.Enabled = Habilitar
        txtInvitadoPor.Enabled = Habilitar
        btnBuscarHost.Enabled = Habilitar
        txtPuntos.Enabled = Habilitar
        txtClienteHost.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Enables or disables these three text boxes together, using the single Habilitar flag.
    ''' </summary>
    Private Sub HabilitarInformacionDeExtranjero(ByVal Habilitar As Boolean)
        txtNoIdTrib.Enabled = Habilitar
        txtRfcEmisorCtaOrd.Enabled = Habilitar
        txtNomBancoOrdExt.Enabled = Habilitar
    End Sub
End Class
