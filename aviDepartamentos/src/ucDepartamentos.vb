' A WinForms user control for looking up, adding, modifying and deleting department records by
' number. The host sets the server, database, user, record and operation mode through write-only
' properties, then calls InicializarControl. The integer mode in pProcesoDeOperacion decides what
' Accept (the button or Enter in the number box) does. The four Controles routines switch which
' boxes and buttons are enabled and visible at each stage, and database work goes through the
' maintenance object, which returns SqlDataReaders. After a successful add, update or delete the
' control raises CerrarElControl so the host can close it.
Imports System.Data.SqlClient

Public Class ucDepartamentos
    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Record number preselected by the host; it is read only by InicializarControl in the modify
    ''' and delete modes.
    ''' </summary>
    Dim pRegistro As Integer = 0
    ''' <summary>
    ''' Current mode, one of the constants below; btnAceptarClick branches on it, and Cancel checks
    ''' it to decide whether to reload or reset.
    ''' </summary>
    Dim pProcesoDeOperacion As Integer = 0
    Const EnEspera As Integer = 0
    Const BuscandoRegistro As Integer = 1
    Const AgregandoRegistro As Integer = 2
    Const ModificandoRegistro As Integer = 3
    Const BorrandoRegistro As Integer = 4

    Dim oDepartamentos As New evdeRia.clsConsDepartamentos
    ''' <summary>
    ''' Each maintenance call takes the database and server names and returns an open SqlDataReader,
    ''' which the caller reads and closes.
    ''' </summary>
    Dim oMantDepartamentos As New evdeRia.clsMantDepartamentos
    ''' <summary>
    ''' Helper object for background colouring, keystroke filtering and the empty-text check used by
    ''' the focus and key handlers.
    ''' </summary>
    Dim oProcGrales As New clsProcGenerales.clsProcGenerales

    ''' <summary>
    ''' Reader for the lookup in btnAceptarClick; it is opened and closed within that one call.
    ''' </summary>
    Dim rsDepartamentos As SqlDataReader = Nothing


    'EVENTOS--------------------------------------------------------------------
    Public Event CerrarElControl()

    'PROPIEDADES
    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Registro() As Integer
        Set(ByVal value As Integer)
            pRegistro = value
        End Set
    End Property

    Public WriteOnly Property ProcesoDeOperacion() As Integer
        Set(ByVal value As Integer)
            pProcesoDeOperacion = value
        End Set
    End Property

    'EVENTOS DE LOS CONTROLES---------------------------------------------------
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Forwards to btnAceptarClick so that the button and the Enter key in the number box share
        ' one code path.
        btnAceptarClick()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        btnBorrarClick()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim frmBusqueda As New frmBuscar
        With frmBusqueda
            With .UcBuscar1
                .BaseDeDatos = pBaseDeDatos
                .Servidor = pServidor
                ' The search dialog lists the department table by its key and description columns,
                ' with no photo column and no phone search.
                .TablaOVista = "AVI007DEP"
                .CampoLlave = "Departamento"
                .CampoDescripcion = "Descripcion"
                .CampoFotografia = Nothing
                .NombreDeUsuario = pNombreDeUsuario
                .BuscarPorTelefono = False
            End With
            ' ShowDialog needs the form not to be visible already, so it is hidden before being
            ' shown modally.
            .Visible = False
            .ShowDialog(Me)
            Try
                ' A positive NumeroDeRegistro means a row was picked: its number and description
                ' are copied in and Accept is fired. Buscar is reachable only in the start layout,
                ' where the mode is EnEspera, so Accept then loads the full record. If reading the
                ' result throws, both boxes are cleared and an error is shown.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                txtNumero.Text = ""
                txtDescripcion.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "CONSULTAR REGISTRO")
            End Try
        End With
        ' Forms shown with ShowDialog are not disposed when closed, so the dialog is disposed
        ' here.
        frmBusqueda.Dispose()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim rsTmp As SqlDataReader = Nothing

        ' Cancelling a modification reloads the stored row to discard the edits and returns to the
        ' view layout. If the row no longer exists, or the mode is anything else, the control
        ' resets to the blank start layout with the mode back to EnEspera.
        If pProcesoDeOperacion = ModificandoRegistro Then
            rsTmp = oMantDepartamentos.ConsultaDatosDepartamento(pBaseDeDatos, pServidor, CInt(txtNumero.Text))
            If rsTmp.HasRows Then
                MoverDatosRsAFormulario(rsTmp)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            Else
                ControlesInicioOperacion()
                ProcesoDeOperacion = EnEspera
                txtNumero.Text = 0
                txtDescripcion.Text = ""
                txtNumero.Focus()
            End If
            rsTmp.Close()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Modificar is visible only after a record has been loaded (ControlesEnOperacion), so
    ''' txtNumero already holds an existing key.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub

    ''' <summary>
    ''' The number is set to 0 because the key comes back from the database on save as "Llave" in
    ''' GrabarRegistro.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()
        ProcesoDeOperacion = AgregandoRegistro
    End Sub

    ''' <summary>
    ''' One handler serves both the description and observations boxes and highlights whichever box
    ''' gets focus.
    ''' </summary>
    Private Sub txtDescripcion_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.GotFocus, txtObservaciones.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim KeyAscii As Int16

        ' The key is upper-cased before taking its code, so letters reach SoloNumeros as capitals.
        KeyAscii = Asc(UCase(e.KeyChar))

        ' Enter (13) acts as Accept. Any other key goes through SoloNumeros, and a 0 from it marks
        ' the key handled so it never reaches the box.
        If KeyAscii = 13 Then
            btnAceptarClick()
        Else
            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)

            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtNumero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumero.KeyDown
        If e.KeyCode = Keys.F2 Then
        End If
    End Sub

    Private Sub txtDescripcion_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.LostFocus, txtObservaciones.LostFocus
        oProcGrales.PintaFondoDelObjeto(sender, SystemColors.Control)
    End Sub

    Private Sub txtNumero_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.LostFocus
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub

    'PROCEDIMIENTOS Y FUNCIONES-------------------------------------------------
    Private Sub btnAceptarClick()
        Dim bCont As Boolean
        Dim Retorno As Long

        ' While waiting, Accept means lookup. For example, "15" queries record 15: if found, it
        ' fills the form, shows the view layout and focuses Modificar; otherwise it warns and
        ' refocuses. With "0" or "abc", AndAlso stops after the first failing test and the user is
        ' asked for a code instead.
        If pProcesoDeOperacion = EnEspera Then
            If IsNumeric(txtNumero.Text) AndAlso txtNumero.Text > 0 Then
                rsDepartamentos = oMantDepartamentos.ConsultaDatosDepartamento(pBaseDeDatos, pServidor, CInt(txtNumero.Text))
                If rsDepartamentos.HasRows Then
                    MoverDatosRsAFormulario(rsDepartamentos)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
                rsDepartamentos.Close()
            Else
                MsgBox("Debe digitar un código de documento", MsgBoxStyle.Exclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If
        ElseIf pProcesoDeOperacion = AgregandoRegistro Then
            bCont = ValidarInformacionIntroducida()
            If bCont Then
                Retorno = GrabarRegistro()
                If Retorno > 0 Then
                    RaiseEvent CerrarElControl()
                End If
            End If
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then
            bCont = ValidarInformacionIntroducida()
            If bCont Then
                Retorno = RegrabarRegistro()
                If Retorno > 0 Then
                    RaiseEvent CerrarElControl()
                End If
            End If
        ElseIf pProcesoDeOperacion = BorrandoRegistro Then
            btnBorrarClick()
        End If
    End Sub

    Private Sub btnBorrarClick()
        Dim Opcion As String
        Dim Retorno As Long

        ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not delete.
        Opcion = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & "Esto podría llevarse algo de tiempo" & vbCrLf & _
                        "desea continuar con la operación...?", _
            MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")

        If Opcion = vbYes Then
            ' The mode is set before deleting. If the generic error branch is taken, it stays
            ' BorrandoRegistro, and Accept reopens this prompt.
            ProcesoDeOperacion = BorrandoRegistro
            Retorno = BorrarRegistro()
            ' This value from BorrarRegistro gets the related-records message, and the control
            ' returns to the view layout in EnEspera mode instead of closing.
            If Retorno = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbCrLf & _
                       "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            ElseIf Retorno = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                RaiseEvent CerrarElControl()
            Else
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Layout for adding or editing: the number is locked, the text fields are editable, and only
    ''' Accept and Cancel stay usable.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = True
        txtObservaciones.Enabled = True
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
    ''' Same buttons as the edit layout, but every text box is read-only, so the only actions left
    ''' are confirming the delete or cancelling.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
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
    ''' View layout after a record is loaded: fields are read-only, and Modificar, Borrar and
    ''' Cancelar are the available actions.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        txtObservaciones.Enabled = False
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
    ''' Start layout: all fields are cleared, the number box plus Buscar, Nuevo and Accept are
    ''' enabled, and Cancel is disabled because there is nothing to cancel.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtNumero.Enabled = True
        txtNumero.Text = 0
        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""
        txtObservaciones.Enabled = False
        txtObservaciones.Text = ""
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
    ''' The host must set the properties before calling this. For modify and delete, the mode is
    ''' switched to EnEspera temporarily so that btnAceptarClick looks up pRegistro instead of
    ''' saving or deleting. The layout is then switched and the real mode restored through the
    ''' field.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        If pProcesoDeOperacion = EnEspera Then
            'Nada que hacer
        ElseIf pProcesoDeOperacion = AgregandoRegistro Then
            ControlesAgregaModifica()
            txtNumero.Text = 0
            txtDescripcion.Focus()
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            btnAceptarClick()
            ControlesAgregaModifica()
            pProcesoDeOperacion = ModificandoRegistro
        ElseIf pProcesoDeOperacion = BorrandoRegistro Then
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            btnAceptarClick()
            ControlesBorrar()
            pProcesoDeOperacion = BorrandoRegistro
        End If
    End Sub

    ''' <summary>
    ''' Reads the first row; both callers check HasRows first. A null description or observations
    ''' becomes an empty string through DBNull.ToString, while user and date are tested for DBNull
    ''' explicitly. The date is shown as dd/MM/yyyy.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlDataReader)
        rsData.Read()

        txtDescripcion.Text = Trim(rsData.Item("Descripcion").ToString.Trim)
        txtObservaciones.Text = Trim(rsData.Item("Observaciones").ToString.Trim)

        If IsDBNull(rsData.Item("Usuario")) Then
            txtUsuario.Text = ""
        Else
            txtUsuario.Text = rsData.Item("Usuario")
        End If

        If IsDBNull(rsData.Item("Fecha de actualizacion")) Then
            txtFecha.Text = ""
        Else
            txtFecha.Text = Format(CDate(rsData.Item("Fecha de actualizacion")), "dd/MM/yyyy")
        End If
    End Sub

    Private Function BorrarRegistro() As Integer
        Dim rsTmp As SqlDataReader = Nothing
        Dim Resultado As Integer = 0

        ' A reply without rows is treated as a failure (1), the same as a result other than "OK", except
        ' -2147217900 in "Codigo de error": families still use the department.
        rsTmp = oMantDepartamentos.BorrarDatosDepartamento(pBaseDeDatos, pServidor, txtNumero.Text)
        If rsTmp.HasRows Then
            rsTmp.Read()
            If rsTmp.Item("Resultado") = "OK" Then
                Resultado = 0
            ElseIf rsTmp.Item("Codigo de error") = "-2147217900" Then
                Resultado = -2147217900
            Else
                Resultado = 1
            End If
        Else
            Resultado = 1
        End If
        ' The reader is closed on every path before the status code is returned.
        rsTmp.Close()
        Return Resultado
    End Function

    ''' <summary>
    ''' Returns the new key from "Llave" on "OK", and 0 otherwise after showing an error;
    ''' btnAceptarClick treats any positive value as success. For example, "OK" with Llave 27 shows
    ''' "numero 27", returns 27, and the control closes. The row is stamped with the user name and
    ''' today's date as yyyy-MM-dd.
    ''' </summary>
    Private Function GrabarRegistro() As Integer
        Dim rsTmp As SqlDataReader = Nothing
        Dim Resultado As Integer = 0

        rsTmp = oMantDepartamentos.GrabarDatosDepartamento(pBaseDeDatos, pServidor, txtDescripcion.Text.Trim, txtObservaciones.Text.Trim, _
                                                          pNombreDeUsuario, _
                                                          Format(Now, "yyyy-MM-dd"))
        If rsTmp.HasRows Then
            rsTmp.Read()
            If rsTmp.Item("Resultado") = "OK" Then
                Resultado = rsTmp.Item("Llave")
                MsgBox("El registro se grabo con el numero " & Resultado, MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al grabar el departamento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DEPARTAMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el departamento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DEPARTAMENTO")
        End If
        rsTmp.Close()

        Return Resultado

    End Function

    ''' <summary>
    ''' Updates the loaded record with trimmed text, the user name and today's date. It returns 1 on
    ''' "OK" and 0 otherwise, and the messages are shown here, so the caller only checks the value.
    ''' </summary>
    Private Function RegrabarRegistro()
        Dim rsTmp As SqlDataReader = Nothing
        Dim Resultado As Integer = 0

        rsTmp = oMantDepartamentos.RegrabarDatosDepartamento(pBaseDeDatos, pServidor, txtNumero.Text, txtDescripcion.Text.Trim, txtObservaciones.Text.Trim, _
                                                            pNombreDeUsuario, _
                                                            Format(Now, "yyyy-MM-dd"))
        If rsTmp.HasRows Then
            rsTmp.Read()
            If rsTmp.Item("Resultado") = "OK" Then
                Resultado = 1
                MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rsTmp.Close()
        Return Resultado
    End Function

    Private Function ValidarInformacionIntroducida() As Boolean
        Dim Valido As Boolean = True

        ' The length is measured before trimming, so a description made only of spaces passes this
        ' check.
        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", MsgBoxStyle.Exclamation, "DESCRIPCION DE DOCUMENTO")
            Valido = False
        End If

        Return Valido

    End Function

    '---------------------------------------------------------------------------
End Class
