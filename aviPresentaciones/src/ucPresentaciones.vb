REM *********************************************************************************
REM Nombre de clase: ucPresentaciones
REM Proposito de la clase: mantenimiento de presentaciones de productos
REM *********************************************************************************

Public Class ucPresentaciones
    REM *** DECLARACION DE VARIABLES DE PROPIEDADES ***
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Record number supplied by the host. It is read only in InicializarControl, in the
    ''' ModificandoRegistro and BorrandoRegistro branches, where it is copied into txtNumero before
    ''' the lookup.
    ''' </summary>
    Private pRegistro As Integer = 0
    ''' <summary>
    ''' Current mode, holding one of the constants declared below. btnAceptarClick, btnBorrarClick,
    ''' btnCancelarClick and InicializarControl branch on it. The click methods also change it as
    ''' the user moves between searching, viewing, editing and deleting.
    ''' </summary>
    Private pProcesoDeOperacion As Integer = 0

    REM *** DECLARACION DE OTRAS PROPIEDADES CONVENCIONALES DEL CONTROL
    Public Event CerrarElControl()

    REM *** DECLARACION DE MIS PROPIEDADES PUBLICAS ***
    Public WriteOnly Property Servidor() As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Registro() As Integer
        Set(value As Integer)
            pRegistro = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the mode does not change the screen by itself. The layout and the initial lookup
    ''' only follow when the host calls InicializarControl.
    ''' </summary>
    Public WriteOnly Property ProcesoDeOperacion() As Integer
        Set(value As Integer)
            pProcesoDeOperacion = value
        End Set
    End Property

    REM *** DECLARACION DE VARIABLES PUBLICAS ***
    Const EnEspera = 0
    ''' <summary>
    ''' These values are what pProcesoDeOperacion holds. When Aceptar is pressed with a nonzero mode
    ''' that is not 2, 3 or 4, it matches no branch in btnAceptarClick and does nothing.
    ''' </summary>
    Const BuscandoRegistro = 1
    Const AgregandoRegistro = 2
    Const ModificandoRegistro = 3
    Const BorrandoRegistro = 4

    REM *** DECLARACION DE MIS METODOS DE CONTROL ***
    Private oMantPresentaciones As New evdeRia.clsMantPresentaciones
    Private oConsPresentaciones As New evdeRia.clsConsPresentacion
    Private oProcGrales As New clsProcGenerales.clsProcGenerales

    REM *** DECLARACION DE VARIABLES DE RECORDSETS ***
    Private rsPresentaciones As SqlClient.SqlDataReader = Nothing

    REM *** EVENTOS DE LOS CONTROLES DE OBJETOS ***
    Private Sub chkFracciones_CheckedChanged(sender As Object, e As EventArgs) Handles chkImporte.CheckedChanged, chkDescripcion.CheckedChanged, chkCantidad.CheckedChanged, chkFracciones.CheckedChanged
        ' One handler serves all four check boxes and writes "Si" or "No" as each box's caption.
        ' Because it also fires when MoverDatosRsAFormulario sets Checked, the captions follow
        ' loaded data as well as clicks. Any state other than Checked, including Indeterminate,
        ' shows "No". The sender is late-bound as Object, so Text and CheckState are resolved at
        ' run time.
        If sender.CheckState = CheckState.Checked Then
            sender.text = "Si"
        Else
            sender.text = "No"
        End If
    End Sub

    ''' <summary>
    ''' Each click handler delegates to a parameterless method. This lets btnBuscarClick,
    ''' InicializarControl and the Enter key in txtNumero run the same logic without building event
    ''' arguments.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Call btnAceptarClick()
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        Call btnBorrarClick()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call btnCancelarClick()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Call btnModificarClick()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Call btnNuevoClick()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Call btnBuscarClick()
    End Sub

    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        Call oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        Call oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' Enter (13) acts as a press of Aceptar. Every other key goes through
        ' oProcGrales.SoloNumeros, and a returned 0 sets e.Handled, so that keystroke never
        ' reaches the box.
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))
        If KeyAscii = 13 Then
            ' The KeyPressEventArgs is passed on as plain EventArgs. The Aceptar handler ignores
            ' both arguments.
            Call btnAceptar_Click(sender, e)
        Else
            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown

        If e.KeyCode = Keys.F2 Then

        End If
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        Call oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub

    ''' <summary>
    ''' Deletes the presentation whose key is in txtNumero. It returns 0 only when the first row's
    ''' Resultado column equals "OK", and 1 when the reader is empty or reports anything else.
    ''' btnBorrarClick treats 0 as success, which is the reverse of GrabarRegistro and
    ''' RegrabarRegistro, where a positive value means success.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim rsResultado As SqlClient.SqlDataReader = Nothing

        rsResultado = oMantPresentaciones.BorrarDatosPresentacion(pBaseDeDatos, pServidor, txtNumero.Text)
        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado("Resultado") = "OK" Then
                Resultado = 0
            Else
                Resultado = 1
            End If
        Else
            Resultado = 1
        End If
        rsResultado.Close()

        Return Resultado
    End Function

    ''' <summary>
    ''' Inserts a new presentation and returns the key read from the Llave column on success, or 0
    ''' on failure. No record number is sent, so the key comes back from the store. For example, if
    ''' Llave is 17, the message shows "numero 17" and 17 is returned. btnAceptarClick then raises
    ''' CerrarElControl because 17 &gt; 0.
    ''' </summary>
    Private Function GrabarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim rsResultado As SqlClient.SqlDataReader = Nothing

        ' The four CheckState values go as their enum values (Unchecked 0, Checked 1). The user
        ' name and today's date, as yyyy-MM-dd text, are stored with the row.
        rsResultado = oMantPresentaciones.GrabarDatosPresentacion(pBaseDeDatos, pServidor, txtDescripcion.Text.Trim, chkFracciones.CheckState, chkCantidad.CheckState, chkImporte.CheckState, chkDescripcion.CheckState, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))
        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado("Resultado") = "OK" Then
                Resultado = rsResultado("Llave")
                MsgBox("El registro se grabo con el numero " & Resultado, vbInformation, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rsResultado.Close()

        Return Resultado
    End Function

    ''' <summary>
    ''' Updates the row keyed by txtNumero. It returns 1 when Resultado is "OK" and 0 otherwise.
    ''' Because there is no As clause, the function returns Object, and btnAceptarClick widens it
    ''' into a Long.
    ''' </summary>
    Private Function RegrabarRegistro()
        Dim Resultado As Integer = 0
        Dim rsResultado As SqlClient.SqlDataReader = Nothing

        rsResultado = oMantPresentaciones.RegrabarDatosPresentacion(pBaseDeDatos, pServidor, txtNumero.Text, txtDescripcion.Text.Trim, chkFracciones.CheckState, chkCantidad.CheckState, chkImporte.CheckState, chkDescripcion.CheckState, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))
        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado("Resultado") = "OK" Then
                Resultado = 1
                MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", vbInformation, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rsResultado.Close()

        Return Resultado
    End Function
    ''' <summary>
    ''' The only rule enforced before saving is a non-empty description. The length is measured on
    ''' the untrimmed text.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        Dim Respuesta As Boolean = True

        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", vbExclamation + vbOKOnly, "DESCRIPCION DE DOCUMENTO")
            Respuesta = False
        Else

        End If
        Return Respuesta
    End Function

    ''' <summary>
    ''' In EnEspera mode empty or non-numeric text in txtNumero is treated as a missing number.
    ''' In the other modes Aceptar validates and saves, or deletes.
    ''' </summary>
    Private Sub btnAceptarClick()
        '1. Verificar que proceso se esta realizando con esta llamada al aceptar: buscar, agregar, modificar...
        If pProcesoDeOperacion = EnEspera Then
            '2.1 Verificar que el dato introducido sea un numero mayor a CERO (0)
            If IsNumeric(txtNumero.Text) AndAlso CDbl(txtNumero.Text) > 0 Then
                '3.1 Buscar este numero en la tabla; si el registro existe, desplegar la información en el formulario
                rsPresentaciones = oMantPresentaciones.ConsultaDatosPresentaciones(pBaseDeDatos, pServidor, txtNumero.Text)
                ' The HasRows check must come first, because MoverDatosRsAFormulario calls Read
                ' itself and assumes a row exists. When the record is found, the form switches to
                ' the view layout. For example, "12" loads record 12, while "0" or "-3" fails the
                ' > 0 test and shows the missing-number message.
                If rsPresentaciones.HasRows Then
                    Call MoverDatosRsAFormulario(rsPresentaciones)
                    Call ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
                ' The shared reader is closed on both the found and not-found paths.
                ' btnBorrarClick reopens the same field later.
                rsPresentaciones.Close()
            Else
                MsgBox("Debe digitar un código de documento", vbExclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If
        Else
            Dim ValidarDatos As Boolean
            Dim Resultado As Long
            If pProcesoDeOperacion = AgregandoRegistro Then
                '2.2.
                ValidarDatos = ValidarInformacionIntroducida()
                If ValidarDatos Then
                    Resultado = GrabarRegistro()
                    ' Only a positive result closes the control. On failure the edit layout and
                    ' typed data stay, so the user can correct them and press Aceptar again.
                    If Resultado > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = ModificandoRegistro Then
                '2.3
                ValidarDatos = ValidarInformacionIntroducida()
                If ValidarDatos Then
                    Resultado = RegrabarRegistro()
                    If Resultado > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = BorrandoRegistro Then
                '2.4
                Call btnBorrarClick()
            End If
        End If
    End Sub

    Private Sub btnBorrarClick()
        ' vbDefaultButton2 makes No the default answer, so pressing Enter on this prompt does not
        ' delete.
        Dim resp As String = MsgBox("El registro será eliminado de la base de datos" & vbNewLine & vbNewLine &
                "Esto podría llevarse algo de tiempo" & vbNewLine &
                "desea continuar con la operación...?", vbDefaultButton2 + vbQuestion + vbYesNo, "BORRAR REGISTRO")
        If resp = vbYes Then
            ' The mode is set before the delete so that the failure paths below leave or reset it
            ' explicitly.
            pProcesoDeOperacion = BorrandoRegistro
            Dim rsResultado As Long = BorrarRegistro()
            If rsResultado = 0 Then
                MsgBox("El registro ha sido borrado", vbInformation, "REGISTRO BORRADO")
                RaiseEvent CerrarElControl()
            ElseIf rsResultado = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbNewLine & "Debe borrar primero los registros relacionados", vbCritical, "BORRAR REGISTRO")
                Call ControlesEnOperacion()
                pProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            Else
                ' On this path pProcesoDeOperacion stays BorrandoRegistro and the layout is left
                ' unchanged. A later Aceptar therefore asks for confirmation again.
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", vbCritical, "BORRAR REGISTRO")
            End If
        Else
            ' Declining reloads the record and restores the view layout and EnEspera mode. This
            ' also undoes the ControlesBorrar layout set by InicializarControl. If the row no
            ' longer exists, the layout and mode are left as they were, but the reader is still
            ' closed.
            rsPresentaciones = oMantPresentaciones.ConsultaDatosPresentaciones(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsPresentaciones.HasRows Then
                Call MoverDatosRsAFormulario(rsPresentaciones)
                Call ControlesEnOperacion()
                pProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsPresentaciones.Close()
        End If
    End Sub

    ''' <summary>
    ''' In ModificandoRegistro mode, Cancel throws away unsaved edits by re-reading the stored row.
    ''' In every other mode it returns to the empty search state. Assigning the number 0 to Text
    ''' relies on implicit conversion and shows "0".
    ''' </summary>
    Private Sub btnCancelarClick()
        Dim rsLocal As SqlClient.SqlDataReader = Nothing

        If pProcesoDeOperacion = ModificandoRegistro Then
            rsLocal = oMantPresentaciones.ConsultaDatosPresentaciones(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsLocal.HasRows Then
                Call MoverDatosRsAFormulario(rsLocal)
                Call ControlesEnOperacion()
                pProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            Else
                ' The row vanished while it was being edited, so the form falls back to the search
                ' state instead of showing stale data.
                Call ControlesInicioOperacion()
                pProcesoDeOperacion = EnEspera
                txtNumero.Text = 0
                txtDescripcion.Text = ""
                txtNumero.Focus()
            End If
            rsLocal.Close()
        Else
            Call ControlesInicioOperacion()
            pProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Modificar is visible only in the view layout, after a successful lookup.
    ''' ControlesAgregaModifica keeps txtNumero disabled, so the key that RegrabarRegistro sends
    ''' cannot change during the edit.
    ''' </summary>
    Private Sub btnModificarClick()
        pProcesoDeOperacion = ModificandoRegistro
        Call ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub

    ''' <summary>
    ''' The number is shown as 0 because no key exists until GrabarRegistro gets one back from the
    ''' store.
    ''' </summary>
    Private Sub btnNuevoClick()
        Call ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()
        pProcesoDeOperacion = AgregandoRegistro
    End Sub

    ''' <summary>
    ''' Opens the generic search dialog on the AVI009PRE table, with Presentacion as key and
    ''' Descripcion as text. A chosen record is then loaded through btnAceptarClick. Buscar is
    ''' enabled only by ControlesInicioOperacion, and on the paths that call it the mode is set to
    ''' or left at EnEspera. The lookup branch therefore runs.
    ''' </summary>
    Private Sub btnBuscarClick()
        Dim usrBuscar As New frmBuscar
        With usrBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI009PRE"
            .UcBuscar1.CampoLlave = "Presentacion"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' ShowDialog raises an error on a form that is already visible, so the form is hidden
            ' before the call.
            .Visible = False
            .ShowDialog(Me)
            Try
                ' Only a numeric, positive selection triggers a load. Closing the dialog without a
                ' choice leaves the form untouched. Any exception while reading the selection
                ' clears both boxes and reports an error.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        ' The description set here is overwritten by MoverDatosRsAFormulario once
                        ' the lookup succeeds.
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        Call btnAceptarClick()
                    End If
                End If
            Catch ex As Exception
                txtNumero.Text = ""
                txtDescripcion.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", vbCritical, "CONSULTAR REGISTRO")
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly after use.
        usrBuscar.Dispose()
    End Sub

    REM *** METODOS Y FUNCIONES PROPIAS DE ESTA CLASE ***
    Private Sub ControlesInicioOperacion()
        ' Search state: only the number box is editable, and it is reset to 0. All data fields and
        ' the audit boxes are cleared. Modificar and Borrar are hidden, and Cancelar is disabled.
        txtNumero.Enabled = True
        txtNumero.Text = 0
        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""
        chkFracciones.Enabled = False
        chkFracciones.Checked = False
        chkCantidad.Enabled = False
        chkCantidad.Checked = False
        chkImporte.Enabled = False
        chkImporte.Checked = False
        chkDescripcion.Enabled = False
        chkDescripcion.Checked = False
        btnBuscar.Enabled = True
        btnBuscar.Visible = True
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
        txtUsuario.Text = ""
        txtFecha.Text = ""
    End Sub

    ''' <summary>
    ''' View state after a successful lookup: everything is read-only and only Modificar, Borrar and
    ''' Cancelar are active. The loaded field values are kept, not cleared.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        chkFracciones.Enabled = False
        chkCantidad.Enabled = False
        chkImporte.Enabled = False
        chkDescripcion.Enabled = False
        btnBuscar.Enabled = False
        btnBuscar.Visible = False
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
    ''' Edit state, used for both Nuevo and Modificar. The description and flags are editable, and
    ''' Aceptar saves according to the current mode.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = True
        chkFracciones.Enabled = True
        chkCantidad.Enabled = True
        chkImporte.Enabled = True
        chkDescripcion.Enabled = True
        btnBuscar.Enabled = False
        btnBuscar.Visible = False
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
    ''' Delete-confirmation state, used only by InicializarControl. All fields are locked, and
    ''' Aceptar is the only way on: in BorrandoRegistro mode it leads to btnBorrarClick. Cancelar is
    ''' disabled here.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        chkFracciones.Enabled = False
        chkCantidad.Enabled = False
        chkImporte.Enabled = False
        chkDescripcion.Enabled = False
        btnBuscar.Enabled = False
        btnBuscar.Visible = False
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' The host is expected to set Servidor, BaseDeDatos, NombreDeUsuario, ProcesoDeOperacion and,
    ''' for modify or delete, Registro before calling this. In those two modes the mode is briefly
    ''' set to EnEspera so that btnAceptarClick performs the lookup. The layout is then replaced and
    ''' the requested mode restored. For example, Registro 25 with mode 3 loads record 25, opens it
    ''' for editing, and leaves mode 3, so Aceptar calls RegrabarRegistro. If record 25 is missing,
    ''' the not-found message appears, but the edit layout is still applied.
    ''' </summary>
    Public Sub InicializarControl()
        Call ControlesInicioOperacion()

        If pProcesoDeOperacion = EnEspera Then

        ElseIf pProcesoDeOperacion = AgregandoRegistro Then
            Call ControlesAgregaModifica()
            txtNumero.Text = 0
            txtDescripcion.Focus()
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            Call btnAceptarClick()
            Call ControlesAgregaModifica()
            pProcesoDeOperacion = ModificandoRegistro
        ElseIf pProcesoDeOperacion = BorrandoRegistro Then
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            Call btnAceptarClick()
            Call ControlesBorrar()
            pProcesoDeOperacion = BorrandoRegistro
        End If
    End Sub

    ''' <summary>
    ''' Advances the reader to its first row itself, so callers must check HasRows and must not call
    ''' Read beforehand. The four flag columns are assigned straight to Checked. Usuario and the
    ''' update date are checked for DBNull and shown blank when null. The date is displayed as
    ''' dd/MM/yyyy, although the save methods send yyyy-MM-dd.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlClient.SqlDataReader)
        rsData.Read()
        txtDescripcion.Text = Trim(rsData("Descripcion"))
        chkFracciones.Checked = rsData("Permite fracciones")
        chkCantidad.Checked = rsData("Permitir cambiar cantidad de producto")
        chkImporte.Checked = rsData("Permitir cambiar importe del producto")
        chkDescripcion.Checked = rsData("Permitir cambiar descripcion del producto")
        If Not CBool(IsDBNull(rsData("Usuario"))) Then
            txtUsuario.Text = rsData("Usuario")
        Else
            txtUsuario.Text = ""
        End If
        If Not CBool(IsDBNull(rsData("Fecha de actualizacion"))) Then
            txtFecha.Text = Format(CDate(rsData("Fecha de actualizacion")), "dd/MM/yyyy")
        Else
            txtFecha.Text = ""
        End If
    End Sub
End Class
