''' <summary>
''' Maintains product families within a department: looking one up, adding, editing and deleting it
''' through a maintenance object that answers with data readers. A single mode field decides what
''' Accept does: in waiting mode it looks up the typed number, in add mode it saves a new row, in
''' modify mode it rewrites the row, and in delete mode it deletes it. The Controles routines switch
''' which boxes and buttons are usable for each mode, and the handlers move the control between
''' those states. The host sets server, database, user and mode and then calls InicializarControl,
''' which fills the department combo before anything else. CerrarElControl is raised after a
''' successful add or update.
''' </summary>
Public Class ucFamilias

#Region "Variables globales de configuracion"
    ''' <summary>
    ''' Raised only when GrabarFamilia returns a key above zero or RegrabarFamilia returns a number
    ''' above zero, so a failed save never closes the control.
    ''' </summary>
    Public Event CerrarElControl()
    '
    ' Parametros
    Private pServidor As String
    Private pBaseDeDatos As String

    '
    ' Datos para el log de movimientos del Sistema
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Department the host wants preselected; ControlesInicioOperacion searches ArrDepartamento for
    ''' it, and when it is absent (for example at its default of 0 with no department keyed 0) the
    ''' combo is left enabled for the user to choose.
    ''' </summary>
    Private pNivel1 As Integer = 0
    ''' <summary>
    ''' Family number that InicializarControl puts in txtNumero and looks up when the control starts
    ''' in modify or delete mode.
    ''' </summary>
    Private pRegistro As Integer = 0

    ' Arreglos para los combos
    Private ArrDepartamento() As Integer

    ' Proceso de Operacion
    Private pProcesoDeOperacion As Integer
    ''' <summary>
    ''' The four values of pProcesoDeOperacion; btnAceptarClick and btnCancelarClick branch on them,
    ''' and InicializarControl compares against the literal 2, which equals AgregandoRegistro.
    ''' </summary>
    Private Const EnEspera = 0
    Private Const BuscandoRegistro = 1
    Private Const AgregandoRegistro = 2
    Private Const ModificandoRegistro = 3
    Private Const BorrandoRegistro = 4
#End Region

#Region "Querys"
    Private rsConsDepartamentos As SqlClient.SqlDataReader = Nothing
#End Region

#Region "Objetos de la capa logica"
    ''' <summary>
    ''' Every family query, insert, update and delete goes through this object; each call returns a
    ''' SqlDataReader whose first row carries a "Resultado" column checked against "OK".
    ''' </summary>
    Private oMantFamilias As New evdeRia.clsMantFamilias
    Private oConsFamilias As New evdeRia.clsConsFamilias
    Private oConsDepartamentos As New evdeRia.clsConsDepartamentos
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
#End Region

#Region "Variables procesos particulares"
    ''' <summary>
    ''' Departamento holds the department key taken from ArrDepartamento at the combo's selected
    ''' index and is passed to every maintenance call and to the search dialog.
    ''' </summary>
    Private Departamento, Familias As Integer
    Dim PrecioDeVentaMenudeo As Decimal
    Dim PrecioDeVentaMayoreo As Decimal
    Dim PorcMenAnterior As Integer
    Dim PorcMayAnterior As Integer
    Dim ProcesarPorCombo As Boolean
#End Region

#Region "Propiedades objetos"
    '
    ' Parametros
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

    '
    ' Datos para el log de movimientos del Sistema
    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    Public WriteOnly Property Nivel1() As Integer
        Set(ByVal Value As Integer)
            pNivel1 = Value
        End Set
    End Property


    Public WriteOnly Property Registro() As Integer
        Set(ByVal Value As Integer)
            pRegistro = Value
        End Set
    End Property

    ''' <summary>
    ''' Internal routines also assign the mode through this setter; a value set by the host before
    ''' InicializarControl picks the start-up path there.
    ''' </summary>
    Public WriteOnly Property ProcesoDeOperacion() As Integer
        Set(ByVal Value As Integer)
            pProcesoDeOperacion = Value
        End Set
    End Property
#End Region

#Region "Eventos del control"
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        btnAceptarClick()
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        btnBorrarClick()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        btnBuscarClick()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        btnCancelarClick()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        btnModificarClick()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        btnNuevoClick()
    End Sub

    ''' <summary>
    ''' Shared by the three text boxes so the focused one is painted yellow; the LostFocus handler
    ''' paints it white again.
    ''' </summary>
    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus,
        txtDescripcion.GotFocus, txtObservaciones.GotFocus

        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Enter in the description box behaves like clicking Accept, so the action taken depends on
    ''' the current mode.
    ''' </summary>
    Private Sub txtDescripcion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescripcion.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(UCase(e.KeyChar))
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If KeyAscii = 13 Then
            Call btnAceptar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter runs Accept; any other key goes through SoloNumeros, and a result of 0 marks the key
    ''' handled so it never reaches the box.
    ''' </summary>
    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        'Esta rutina inmediatamente valida si el usuario presiono ENTER
        Dim KeyAscii As Short
        KeyAscii = Asc(UCase(e.KeyChar))

        If KeyAscii = 13 Then
            Call btnAceptar_Click(sender, e)
        ElseIf oProcGenerales.SoloNumeros(KeyAscii, False) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus,
        txtDescripcion.LostFocus, txtObservaciones.LostFocus

        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' The selected index is used directly into ArrDepartamento, so the array must stay in the same
    ''' order as the combo items: selecting the third item gives ArrDepartamento(2).
    ''' </summary>
    Private Sub cmbDepartamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDepartamento.SelectedIndexChanged
        If Len(Trim(cmbDepartamento.Text)) > 0 Then
            Departamento = ArrDepartamento(cmbDepartamento.SelectedIndex)
            ControlesEnPreoperacion()
        Else
            ' With no department chosen the user can neither start a new family nor type or search
            ' a number.
            btnNuevo.Enabled = False
            txtNumero.Enabled = False
            btnBuscar.Enabled = False
        End If
    End Sub

    Private Sub txtNumero_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        ' Runs on every change of the number, including the assignments of 0 made by the New and
        ' reset routines.
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
        If pProcesoDeOperacion = EnEspera Then
            If IsNumeric(txtNumero.Text) AndAlso txtNumero.Text > 0 Then
            End If
        End If
    End Sub

#End Region

#Region "Actualizar datos en las tablas"
    ''' <summary>
    ''' Returns 0 when the first row's Resultado is "OK", 1 when a row comes back with any other
    ''' result, and 2 when the reader is Nothing or has no rows; the error message is shown for 1
    ''' and 2 only.
    ''' </summary>
    Public Function BorrarFamilia() As Integer
        Dim rs As SqlClient.SqlDataReader = Nothing
        BorrarFamilia = 0

        rs = oMantFamilias.BorrarFamilias(pBaseDeDatos, pServidor, Departamento, txtNumero.Text)

        If IsNothing(rs) Then
            'No hay resultados
            BorrarFamilia = 2
            MsgBox("Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO ACTUALIZADA")
        Else
            If rs.HasRows Then
                rs.Read()
                If rs("Resultado") = "OK" Then
                Else
                    BorrarFamilia = 1
                    MsgBox("Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO ACTUALIZADA")
                End If
            Else
                'No hay resultados
                BorrarFamilia = 2
                MsgBox("Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO ACTUALIZADA")
            End If
            ' Closed only in the branch where a reader exists, since the Nothing branch has
            ' nothing to close.
            rs.Close()
        End If
    End Function

    ''' <summary>
    ''' Sends the department, the trimmed description and observations, the user name and today's
    ''' date formatted as year-month-day, and returns the new family key, or 0 when the row is
    ''' missing or not OK.
    ''' </summary>
    Public Function GrabarFamilia() As Integer
        Dim rs As SqlClient.SqlDataReader = Nothing
        GrabarFamilia = 0

        rs = oMantFamilias.GrabarDatosFamilia(pBaseDeDatos, pServidor, Departamento, txtDescripcion.Text.Trim, _
            txtObservaciones.Text.Trim, pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))

        If rs.HasRows Then
            rs.Read()
            If rs("Resultado") = "OK" Then
                ' Desplegar el mensaje que se genero la familia
                GrabarFamilia = rs("Llave")
                MsgBox("La familia de productos ha sido registrada con el número [" & rs("Llave") & "]", MsgBoxStyle.Exclamation, "FAMILIA REGISTRADA")
            Else
                MsgBox("Ha ocurrido un error al registrar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO REGISTRADA")
            End If
        Else
            MsgBox("Ha ocurrido un error al registrar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO REGISTRADA")
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' On OK it returns the family number, or 0 if txtNumero is not numeric. A row that is not OK
    ''' gives -1 and an empty result gives -2, so the caller's test for > 0 keeps the panel open.
    ''' </summary>
    Public Function RegrabarFamilia()
        ' Regraba los datos de la familia de productos
        Dim rs As SqlClient.SqlDataReader = Nothing
        RegrabarFamilia = 0

        ' Unlike the insert, the current number is sent too, so the row rewritten is the one
        ' identified by department and txtNumero.
        rs = oMantFamilias.RegrabarDatosFamilia(pBaseDeDatos, pServidor, Departamento, txtNumero.Text.Trim, txtDescripcion.Text.Trim, _
            txtObservaciones.Text.Trim, pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))

        If rs.HasRows Then
            rs.Read()
            If rs("Resultado") = "OK" Then
                ' The number is returned only if it is numeric after trimming, e.g. " 12 " returns
                ' 12; a non-numeric box leaves the result at 0 even though the update reported OK.
                If IsNumeric(txtNumero.Text.Trim) Then
                    RegrabarFamilia = CInt(txtNumero.Text.Trim)
                End If
            Else
                MsgBox("Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO ACTUALIZADA")
                RegrabarFamilia = -1
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema.", MsgBoxStyle.Exclamation, "FAMILIA NO ACTUALIZADA")
            RegrabarFamilia = -2
        End If
        rs.Close()
    End Function
#End Region

#Region "Valida que todo este correcto"
    ''' <summary>
    ''' The department check runs in every mode and stops at the first failure, focusing the
    ''' offending control; the description is required only when adding or modifying, so waiting and
    ''' delete modes pass with just a department.
    ''' </summary>
    Public Function ValidarInformacionIntroducida() As Boolean
        ' Validza que toda la informacion a grabar este correcta
        ValidarInformacionIntroducida = True

        ' Validar que el Departamento tenga valores
        ' INICIA Validacion del departamento 
        If cmbDepartamento.Text = "" Then
            MsgBox("Debe especificar un departamento", MsgBoxStyle.Information, "DEPARTAMENTO")
            ValidarInformacionIntroducida = False
            cmbDepartamento.Focus()
            Exit Function
        Else
            ' El departamento suministrado es valido
        End If
        ' TERMINA Validacion del departamento 

        If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
            If Len(txtDescripcion.Text.Trim) = 0 Then
                MsgBox("Debe especificar una descripcion para la familia", MsgBoxStyle.Information, "DESCRIPCION")
                ValidarInformacionIntroducida = False
                txtDescripcion.Focus()
                Exit Function
            End If
        End If
    End Function
#End Region

#Region "Acciones para cada tipo de operacion"
    ''' <summary>
    ''' Dispatches Accept by mode: waiting looks up the typed number, adding validates and inserts,
    ''' modifying validates and rewrites, deleting goes to the delete confirmation; nothing happens
    ''' at all when no department text is shown.
    ''' </summary>
    Private Sub btnAceptarClick()
        Dim rs As SqlClient.SqlDataReader = Nothing, rsTmp As SqlClient.SqlDataReader = Nothing
        Dim ValorCorrecto As Boolean
        Dim Llave As Long = 0
        ' String comparison against an empty string, true for any non-blank department text.
        If cmbDepartamento.Text.Trim > "" Then
            If pProcesoDeOperacion = EnEspera Then
                ' Esta buscando un registro a modificar
                rsTmp = oMantFamilias.ConsultaDatosFamilia(pBaseDeDatos, pServidor, Departamento, txtNumero.Text)

                ' A found record moves the control to its view state with Modify and Delete
                ' offered; the mode stays EnEspera until one of those buttons is pressed.
                If rsTmp.HasRows Then
                    'Si encontre el registro, los pasa a las cajas de texto
                    MoverDatosRsAlFormulario(rsTmp)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    ' No se encontro el registro
                    MsgBox("No se ha encontrado la familia solicitada.", MsgBoxStyle.Exclamation, "FAMILIA NO ENCONTRADA")
                    txtNumero.Focus()
                End If
                ' The lookup reader is closed on both the found and not-found paths.
                rsTmp.Close()
            ElseIf pProcesoDeOperacion = AgregandoRegistro Then
                ' Libera el registro 
                ValorCorrecto = ValidarInformacionIntroducida()
                If ValorCorrecto Then
                    ' GrabarFamilia's Integer result widens into this Long; only a positive key
                    ' raises CerrarElControl, so on failure the add screen stays open for another
                    ' try.
                    Llave = GrabarFamilia()
                    If Llave > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = ModificandoRegistro Then
                ' Regraba el registro 
                If ValidarInformacionIntroducida() Then
                    If RegrabarFamilia() > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = BorrandoRegistro Then
                ' Borra el registro
                btnBorrarClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button; Yes switches to delete mode and calls
    ''' BorrarFamilia, where a result of 0 shows success and resets the screen to its starting
    ''' state.
    ''' </summary>
    Private Sub btnBorrarClick()
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Respuesta As String
        Respuesta = MsgBox("El registro será eliminado de la base de datos" & vbNewLine & vbNewLine & _
                           "Esto podría llevarse algo de tiempo" & vbNewLine & _
                           "desea continuar con la operación...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + _
                           MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")
        If Respuesta = vbYes Then
            ' The mode is assigned through the property, which only stores the value; no control
            ' state changes until the branches below.
            ProcesoDeOperacion = BorrandoRegistro
            ' Pasa el proceso de Borrar
            Dim mBorraRegistro As Long = BorrarFamilia()
            If mBorraRegistro = -2147217900 Then
                ' Tiene relacion el registro con otras tablas, no se borro
                MsgBox("El registro tiene relacion con otras tablas." & vbNewLine & "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            ElseIf mBorraRegistro = 0 Then
                ' Se borro el regisro 
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                ControlesInicioOperacion()
                cmbDepartamento.Focus()
            End If
        Else
            ' On No the record is read again from the database and shown in view mode, so any
            ' earlier state is replaced by the stored values; if the row is gone the screen is
            ' left as it was.
            rs = oMantFamilias.ConsultaDatosFamilia(pBaseDeDatos, pServidor, Departamento, txtNumero.Text)
            If rs.HasRows Then
                MoverDatosRsAlFormulario(rs)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the search dialog on table AVI008FAM filtered by the current department, with Familia
    ''' as key and Descripcion as text; a positive numeric selection is copied into the boxes and
    ''' Accept is run, which in waiting mode loads the full record.
    ''' </summary>
    Private Sub btnBuscarClick()
        Dim frmBuscarReg As New frmBuscar
        With frmBuscarReg
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI008FAM"
            .UcBuscar1.CampoLlavePrimaria = "Departamento"
            .UcBuscar1.LlavePrimaria = Departamento
            .UcBuscar1.CampoLlave = "Familia"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' ShowDialog cannot be called on a form that is already visible, so the form is hidden
            ' first.
            .Visible = False
            .ShowDialog(Me)
            Try
                ' Cargar el registro seleccionado y desplegarlo en pantalla
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        ' Asigna los datos a las cajas de texto
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        ' Manda ejecutar el boton de aceptar
                        btnAceptarClick()
                    End If
                End If
            Catch ex As Exception
                ' Any error while reading the selection clears both boxes so no partial record is
                ' left showing.
                txtNumero.Text = ""
                txtDescripcion.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "CONSULTAR REGISTRO")
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmBuscarReg.Dispose()
    End Sub

    ''' <summary>
    ''' The record is queried before checking the mode; in modify mode it restores the stored values
    ''' over any edits and returns to view mode, otherwise the whole screen is reset.
    ''' </summary>
    Private Sub btnCancelarClick()
        Dim rs As SqlClient.SqlDataReader = Nothing
        rs = oMantFamilias.ConsultaDatosFamilia(pBaseDeDatos, pServidor, Departamento, txtNumero.Text)
        If pProcesoDeOperacion = ModificandoRegistro Then
            MoverDatosRsAlFormulario(rs)
            ControlesEnOperacion()
            ProcesoDeOperacion = EnEspera
            btnModificar.Focus()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            cmbDepartamento.Focus()
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Modify only unlocks the description and observations; the record itself was already loaded
    ''' by Accept in waiting mode.
    ''' </summary>
    Private Sub btnModificarClick()
        ProcesoDeOperacion = ModificandoRegistro
        'Una vez que cargues los datos en el formulario, pon la operacion en 3 Modificando
        ControlesModifica()
        txtDescripcion.Focus()
    End Sub

    ''' <summary>
    ''' The number shows 0 during capture because the real key comes back from GrabarFamilia after
    ''' the insert.
    ''' </summary>
    Private Sub btnNuevoClick()
        ' Prepara las pantalla para agregar datos
        ControlesAgregaRegistro()
        ' Asigna el numero de registro para llevar a cabo la captura
        txtNumero.Text = 0
        ProcesoDeOperacion = AgregandoRegistro
        txtNumero.Focus()
    End Sub
#End Region

#Region "Controles"
    ''' <summary>
    ''' Department and number are locked during capture so Departamento cannot change under the
    ''' record being added.
    ''' </summary>
    Private Sub ControlesAgregaRegistro()
        btnDepartamento.Enabled = False
        cmbDepartamento.Enabled = False
        txtNumero.Enabled = False
        btnBuscar.Enabled = False
        txtDescripcion.Enabled = True
        txtObservaciones.Enabled = True
        btnNuevo.Enabled = False
        btnModificar.Enabled = False
        btnAceptar.Visible = True
        btnAceptar.Enabled = True
        btnBorrar.Visible = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Used when the control starts in delete mode: only Accept stays usable, and with the mode set
    ''' to BorrandoRegistro Accept leads to the delete confirmation.
    ''' </summary>
    Public Sub ControlesBorrar()
        cmbDepartamento.Enabled = False
        txtNumero.Enabled = False
        btnBuscar.Enabled = False
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnAceptar.Visible = True
        btnAceptar.Enabled = True
        btnBorrar.Visible = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex can raise SelectedIndexChanged, which for a matching department sets
    ''' Departamento and runs ControlesEnPreoperacion; the assignments below then override that
    ''' state, so their order after this line matters.
    ''' </summary>
    Public Sub ControlesInicioOperacion()
        cmbDepartamento.SelectedIndex = Array.IndexOf(ArrDepartamento, pNivel1)
        ' Without a preselected department the user chooses one in the combo.
        cmbDepartamento.Enabled = (cmbDepartamento.SelectedIndex = -1)
        txtNumero.Enabled = False
        txtNumero.Text = 0
        btnBuscar.Enabled = False
        ' Clears the description, observations, user and date boxes so no data from a previous
        ' record remains.
        LimpiarCampos()
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnAceptar.Visible = True
        btnAceptar.Enabled = True
        btnBorrar.Visible = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' View state after a record is loaded: the record is read-only, Modify, Delete, Search and
    ''' Cancel are offered, and Accept is hidden.
    ''' </summary>
    Public Sub ControlesEnOperacion()
        cmbDepartamento.Enabled = True
        txtNumero.Enabled = False
        btnBuscar.Enabled = True
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
        btnModificar.Enabled = True
        btnModificar.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
        btnCancelar.Enabled = True
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
    End Sub

    ''' <summary>
    ''' State after a department is chosen: a number can be typed or searched, or a new family
    ''' started, and Accept performs the lookup.
    ''' </summary>
    Public Sub ControlesEnPreoperacion()
        cmbDepartamento.Enabled = True
        txtNumero.Enabled = True
        btnBuscar.Enabled = True
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnAceptar.Visible = True
        btnAceptar.Enabled = True
        btnBorrar.Visible = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit state: only the description and observations are writable; Modify stays visible but
    ''' disabled and Accept saves the changes.
    ''' </summary>
    Public Sub ControlesModifica()
        cmbDepartamento.Enabled = False
        txtNumero.Enabled = False
        btnBuscar.Enabled = False
        txtDescripcion.Enabled = True
        txtObservaciones.Enabled = True
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnModificar.Enabled = False
        btnModificar.Visible = True
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnCancelar.Enabled = True
    End Sub
#End Region

#Region "Inicializa"
    ''' <summary>
    ''' The combo must be filled first because ControlesInicioOperacion looks up pNivel1 in
    ''' ArrDepartamento; for modify and delete the mode is briefly set to EnEspera so
    ''' btnAceptarClick performs a lookup of pRegistro, then the mode's control state is applied and
    ''' the mode restored.
    ''' </summary>
    Public Sub InicializarControl()
        ' Carga las listas 
        LlenarComboDepartamentos()

        ControlesInicioOperacion()
        If pProcesoDeOperacion = EnEspera Then
            ' Espera instrucciones,no hacemos nada
        ElseIf pProcesoDeOperacion = 2 Then
            ' Rutina de Agregar 
            ControlesAgregaRegistro()
            txtNumero.Text = 0
            txtDescripcion.Focus()
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then
            ' Rutina de Modificar
            txtNumero.Text = pRegistro
            ' Busca el registro
            pProcesoDeOperacion = EnEspera
            ' The lookup only runs when the combo shows a department, which here depends on
            ' pNivel1 matching one of the loaded keys.
            btnAceptarClick()
            ' After the lookup, the add layout is reused for editing because it unlocks the
            ' description and observations while keeping department and number locked.
            ControlesAgregaRegistro()
            pProcesoDeOperacion = ModificandoRegistro
        ElseIf pProcesoDeOperacion = BorrandoRegistro Then
            ' Rutina de Borrar
            txtNumero.Text = pRegistro
            ' Busca el registro
            pProcesoDeOperacion = EnEspera
            btnAceptarClick()
            ControlesBorrar()
            pProcesoDeOperacion = BorrandoRegistro
        End If
    End Sub

    ''' <summary>
    ''' Also clears the read-only user and date boxes that MoverDatosRsAlFormulario fills.
    ''' </summary>
    Private Sub LimpiarCampos()
        txtDescripcion.Text = ""
        txtObservaciones.Text = ""
        txtUsuario.Text = ""
        txtFecha.Text = ""
    End Sub

    ''' <summary>
    ''' When the query returns no rows the combo is left empty and ArrDepartamento keeps whatever it
    ''' held before.
    ''' </summary>
    Private Sub LlenarComboDepartamentos()
        ' Carga el combo de departamentos 
        Dim rs As SqlClient.SqlDataReader = Nothing
        rs = oConsDepartamentos.ConsultaDepartamentosPorNombre(pBaseDeDatos, pServidor)
        cmbDepartamento.Items.Clear()
        If rs.HasRows Then
            oProcGenerales.LlenarCombo(cmbDepartamento, ArrDepartamento, rs, "Departamento", "Descripcion", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Reads one row and copies four columns into the boxes, trimming each and turning database
    ''' nulls into empty strings; the date is shown as its ToString text.
    ''' </summary>
    Private Sub MoverDatosRsAlFormulario(ByVal rsConsFamilia As SqlClient.SqlDataReader)
        ' Pasa los datos del RecortSet a las cajas 
        rsConsFamilia.Read()

        'Descripcion 
        If Not IsDBNull(rsConsFamilia("Descripcion")) Then
            txtDescripcion.Text = rsConsFamilia("Descripcion").ToString.Trim
        Else
            txtDescripcion.Text = ""
        End If

        'Observaciones
        If Not IsDBNull(rsConsFamilia("Observaciones")) Then
            txtObservaciones.Text = rsConsFamilia("Observaciones").ToString.Trim
        Else
            txtObservaciones.Text = ""
        End If

        'USUARIO 
        If Not IsDBNull(rsConsFamilia("Usuario")) Then
            txtUsuario.Text = rsConsFamilia("Usuario").ToString.Trim
        Else
            txtUsuario.Text = ""
        End If

        'FECHA 
        If Not IsDBNull(rsConsFamilia("Fecha de actualizacion")) Then
            txtFecha.Text = rsConsFamilia("Fecha de actualizacion").ToString.Trim
        Else
            txtFecha.Text = ""
        End If

    End Sub

#End Region


End Class
