' Maintains bank records in a user control: it looks up a bank by code, shows its fields, and
' adds, modifies or deletes it through oMantBancos, which returns SqlDataReaders.
' ProcesoDeOperacion holds the current mode, and btnAceptar_Click decides what to do by reading
' it, so every button handler sets it before or after acting. Three Controles routines set which
' fields are editable and which buttons are shown for each stage (blank start, viewing a record,
' editing). The host sets Servidor, BaseDeDatos and NombreDeUsuario and calls InicializarControl,
' because every database call and the search form read those values.
Imports System.Data.SqlClient

Public Class ucBancos
    ''' <summary>
    ''' Provides the focus colouring and keystroke filtering used by the event handlers below.
    ''' </summary>
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oMantBancos As New evdeRia.clsMantBancos

    ''' <summary>
    ''' Connection target passed unchanged to each oMantBancos call and to the search form.
    ''' </summary>
    Private pServidor As String
    Private pBaseDeDatos As String

    ''' <summary>
    ''' Starts empty so the Trim calls in GrabarRegistro and RegrabarRegistro have a string to work
    ''' on even if the host never sets a user.
    ''' </summary>
    Dim pNombreDeUsuario As String = ""

    ''' <summary>
    ''' Current mode of the control. btnAceptar_Click acts on EnEspera, AgregandoRegistro and
    ''' ModificandoRegistro. BorrandoRegistro is set only during a delete.
    ''' </summary>
    Dim ProcesoDeOperacion As Integer
    Const EnEspera As Integer = 0
    Const BuscandoRegistro As Integer = 1
    Const AgregandoRegistro As Integer = 2
    Const ModificandoRegistro As Integer = 3
    Const BorrandoRegistro As Integer = 4

    ''' <summary>
    ''' The one button that confirms every stage: in EnEspera it loads the record whose code is in
    ''' tbBanco; in add or modify mode it validates and saves. The Enter key in the numeric boxes
    ''' and a successful search also route here.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim rsCodigo As SqlDataReader = Nothing
        Dim DatosValidados As Boolean

        Dim NumeroDeRegistro As Long

        If ProcesoDeOperacion = EnEspera Then
            ' The code must be numeric and positive. For example "12" is looked up, while "0",
            ' "-3" or "abc" get the message below and the query is skipped.
            If IsNumeric(tbBanco.Text) AndAlso CDbl(tbBanco.Text) > 0 Then
                rsCodigo = oMantBancos.ConsultaDatosBanco(Me.BaseDeDatos, Me.Servidor, tbBanco.Text)

                ' An empty reader means no bank has that code. The form stays in its start state
                ' so the user can type another.
                If rsCodigo.HasRows = False Then
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    tbBanco.Focus()
                Else
                    ' Fills the fields, then locks them and shows Modificar/Borrar for the loaded
                    ' record.
                    MoverDatosRsAFormulario(rsCodigo)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                End If
                ' The reader is closed on both paths so its connection is released before any
                ' later query.
                rsCodigo.Close()
            Else
                MsgBox("Debe digitar un código de banco", MsgBoxStyle.Exclamation, "CODIGO DE BANCO")
                tbBanco.Focus()
            End If

        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            DatosValidados = ValidarInformacionIntroducida()

            If DatosValidados = True Then
                ' A result of 0 means saved. Any other value leaves the form in add mode with the
                ' fields still editable, so the user can correct and retry or cancel.
                NumeroDeRegistro = GrabarRegistro()

                If NumeroDeRegistro = 0 Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    tbBanco.Focus()
                End If
            End If

        ElseIf ProcesoDeOperacion = ModificandoRegistro Then

            DatosValidados = ValidarInformacionIntroducida()

            If DatosValidados = True Then
                ' Same flow as adding, but the existing code in tbBanco identifies the row to
                ' overwrite.
                NumeroDeRegistro = RegrabarRegistro()

                If NumeroDeRegistro = 0 Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    tbBanco.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the first row of the reader into the form. The caller has already checked HasRows, so
    ''' the single Read is expected to land on a row. Each field is cleared or defaulted first, then
    ''' overwritten only when the column has content. This means no value from a previously shown
    ''' bank can remain.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlDataReader)
        tbInstitucion.Text = ""
        tbDireccion.Text = ""

        rsData.Read()

        If Len(rsData("Descripcion").ToString.Trim) > 0 Then tbInstitucion.Text = Trim(rsData("Descripcion"))
        If Len(rsData("Direccion").ToString.Trim) > 0 Then tbDireccion.Text = rsData("Direccion").ToString.Trim

        chbEmisorNDC.Checked = False
        ' The check box reflects the validation flag column and defaults to unchecked.
        If CBool(rsData("Requiere validacion local")) Then chbEmisorNDC.Checked = True

        ' Phones default to "0" rather than blank, so an empty column still shows a numeric value.
        tbTelefono1.Text = "0"
        tbTelefono2.Text = "0"
        tbTelefono3.Text = "0"
        If Len(rsData("Telefono 1").ToString.Trim) > 0 Then tbTelefono1.Text = rsData("Telefono 1").ToString.Trim
        If Len(rsData("Telefono 2").ToString.Trim) > 0 Then tbTelefono2.Text = rsData("Telefono 2").ToString.Trim
        If Len(rsData("Telefono 3").ToString.Trim) > 0 Then tbTelefono3.Text = rsData("Telefono 3").ToString.Trim

        tbExtension1.Text = "0"
        tbExtension2.Text = "0"
        tbExtension3.Text = "0"
        ' Extensions are copied only when numeric. For example, a blank value or "ext 5" leaves
        ' "0", which keeps the value convertible when the record is saved again.
        If IsNumeric(rsData("Extension telefono 1").ToString.Trim) Then tbExtension1.Text = rsData("Extension telefono 1").ToString.Trim
        If IsNumeric(rsData("Extension telefono 2").ToString.Trim) Then tbExtension2.Text = rsData("Extension telefono 2").ToString.Trim
        If IsNumeric(rsData("Extension telefono 3").ToString.Trim) Then tbExtension3.Text = rsData("Extension telefono 3").ToString.Trim

        tbContacto1.Text = ""
        tbContacto2.Text = ""
        tbContacto3.Text = ""
        tbContacto4.Text = ""
        If Len(rsData("Contacto 1").ToString.Trim) > 0 Then tbContacto1.Text = rsData("Contacto 1").ToString.Trim
        If Len(rsData("Contacto 2").ToString.Trim) > 0 Then tbContacto2.Text = rsData("Contacto 2").ToString.Trim
        If Len(rsData("Contacto 3").ToString.Trim) > 0 Then tbContacto3.Text = rsData("Contacto 3").ToString.Trim
        If Len(rsData("Contacto 4").ToString.Trim) > 0 Then tbContacto4.Text = rsData("Contacto 4").ToString.Trim

        tbPaginaWeb.Text = ""
        tbEMail.Text = ""
        If Len(rsData("Pagina web").ToString.Trim) > 0 Then tbPaginaWeb.Text = rsData("Pagina web").ToString.Trim
        If Len(rsData("Correo electronico").ToString.Trim) > 0 Then tbEMail.Text = rsData("Correo electronico").ToString.Trim

        tbUsuario.Text = ""
        tbFechaDeActualizacion.Text = ""
        If Len(rsData("Usuario").ToString.Trim) > 0 Then tbUsuario.Text = rsData("Usuario").ToString.Trim
        If Len(rsData("Fecha de actualizacion").ToString.Trim) > 0 Then tbFechaDeActualizacion.Text = rsData("Fecha de actualizacion").ToString.Trim
    End Sub

    ''' <summary>
    ''' Deletes the loaded record after a confirmation prompt, whose default button is No, so
    ''' pressing Enter cancels.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim RespuestaUsuario As String

        RespuestaUsuario = MsgBox("El registro será eliminado de la base de datos" & vbNewLine & vbNewLine & _
               "Esto podria llevarse algo de tiempo" & vbNewLine & _
               "Desea continuar con la operación", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")

        ' The mode is set to BorrandoRegistro for the duration of the delete call.
        If RespuestaUsuario = MsgBoxResult.Yes Then
            Dim ErrorGrabacion As Long

            ProcesoDeOperacion = BorrandoRegistro
            ErrorGrabacion = BorrarRegistro()

            ' A result of 0 returns to the blank start state. The specific code tested next keeps
            ' the record on screen and explains that related rows must be removed first.
            If ErrorGrabacion = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                ControlesInicioOperacion()
                tbBanco.Focus()

            ElseIf ErrorGrabacion = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbNewLine & "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            Else
                ' For any other result the message is shown and the mode and controls are left as
                ' they are.
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
            End If
        Else
            ' Declining the prompt returns to viewing the same record.
            ControlesEnOperacion()
            ProcesoDeOperacion = EnEspera
            btnModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared search form modally over the bank table, keyed by the Banco column and
    ''' listing Descripcion, with no photo and no phone search.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim fBusca As New frmBuscar
        With fBusca
            .UcBuscar1.BaseDeDatos = Me.BaseDeDatos
            .UcBuscar1.Servidor = Me.Servidor

            .UcBuscar1.TablaOVista = "AVI012BAN"

            .UcBuscar1.CampoLlave = "Banco"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing

            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario

            .UcBuscar1.BuscarPorTelefono = False

            ' ShowDialog refuses a form that is already visible, so the form is hidden before
            ' being shown modally.
            .Visible = False
            .ShowDialog(Me)

            Try
                ' A positive numeric record number means the user picked a bank. Its code and
                ' description are placed on the form, and btnAceptar_Click then loads the full
                ' record. This works because the search is only reachable in EnEspera.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        tbBanco.Text = .UcBuscar1.NumeroDeRegistro
                        tbInstitucion.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                ' If reading the search result throws, both boxes are cleared instead of leaving a
                ' partial selection.
                tbBanco.Text = ""
                tbInstitucion.Text = ""
            End Try

        End With
        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        fBusca.Dispose()
    End Sub

    ''' <summary>
    ''' In modify mode, cancelling goes back to viewing the record without any database call. In
    ''' every other mode it resets to the blank start state.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        If ProcesoDeOperacion = ModificandoRegistro Then
            ControlesEnOperacion()
            ProcesoDeOperacion = EnEspera
            btnModificar.Focus()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            tbBanco.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the fields for editing. tbBanco stays locked, so the code sent by RegrabarRegistro
    ''' is the one that was loaded.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        tbInstitucion.Focus()
    End Sub

    ''' <summary>
    ''' Blank start state: only the code box, search and Nuevo/Aceptar are usable, and all data
    ''' fields are emptied and locked.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        tbBanco.Enabled = True
        ' The Integer is converted to the text "0" by implicit conversion.
        tbBanco.Text = 0
        tbInstitucion.Enabled = False
        tbInstitucion.Text = ""

        chbEmisorNDC.Enabled = False
        chbEmisorNDC.Checked = False

        tbDireccion.Enabled = False
        tbDireccion.Text = ""

        tbTelefono1.Enabled = False
        tbTelefono1.Text = ""

        tbTelefono2.Enabled = False
        tbTelefono2.Text = ""

        tbTelefono3.Enabled = False
        tbTelefono3.Text = ""

        tbExtension1.Enabled = False
        tbExtension1.Text = ""

        tbExtension2.Enabled = False
        tbExtension2.Text = ""

        tbExtension3.Enabled = False
        tbExtension3.Text = ""

        tbContacto1.Enabled = False
        tbContacto1.Text = ""

        tbContacto2.Enabled = False
        tbContacto2.Text = ""

        tbContacto3.Enabled = False
        tbContacto3.Text = ""

        tbContacto4.Enabled = False
        tbContacto4.Text = ""

        tbPaginaWeb.Enabled = False
        tbPaginaWeb.Text = ""

        tbEMail.Enabled = False
        tbEMail.Text = ""

        ' The user and update date boxes are display-only and are never enabled here, only
        ' cleared.
        tbUsuario.Text = ""
        tbFechaDeActualizacion.Text = ""

        btnBuscar.Enabled = True

        ' Cancelar stays visible but disabled, so the button layout does not shift.
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
        btnCancelar.Visible = True
    End Sub

    ''' <summary>
    ''' Viewing state after a record loads: every field is locked, and only Modificar, Borrar and
    ''' Cancelar are offered. Field values are left untouched.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        tbBanco.Enabled = False
        tbInstitucion.Enabled = False

        chbEmisorNDC.Enabled = False

        tbDireccion.Enabled = False

        tbTelefono1.Enabled = False
        tbTelefono2.Enabled = False
        tbTelefono3.Enabled = False
        tbExtension1.Enabled = False
        tbExtension2.Enabled = False
        tbExtension3.Enabled = False
        tbContacto1.Enabled = False
        tbContacto2.Enabled = False
        tbContacto3.Enabled = False
        tbContacto4.Enabled = False

        tbPaginaWeb.Enabled = False
        tbEMail.Enabled = False

        btnBuscar.Enabled = False

        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
        btnModificar.Enabled = True
        btnModificar.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
        btnCancelar.Enabled = True
        btnCancelar.Visible = True
    End Sub

    ''' <summary>
    ''' Editing state shared by add and modify: all data fields are editable except the code, and
    ''' only Aceptar and Cancelar are offered.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        tbBanco.Enabled = False
        tbInstitucion.Enabled = True

        chbEmisorNDC.Enabled = True

        tbDireccion.Enabled = True

        tbTelefono1.Enabled = True
        tbTelefono2.Enabled = True
        tbTelefono3.Enabled = True
        tbExtension1.Enabled = True
        tbExtension2.Enabled = True
        tbExtension3.Enabled = True
        tbContacto1.Enabled = True
        tbContacto2.Enabled = True
        tbContacto3.Enabled = True
        tbContacto4.Enabled = True

        tbPaginaWeb.Enabled = True
        tbEMail.Enabled = True

        btnBuscar.Enabled = False

        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = True
        btnCancelar.Visible = True
    End Sub

    ''' <summary>
    ''' Locks every field and offers only Aceptar and Cancelar.
    ''' </summary>
    Private Sub ControlesBorrar()
        tbBanco.Enabled = False
        tbInstitucion.Enabled = False

        chbEmisorNDC.Enabled = False

        tbDireccion.Enabled = False

        tbTelefono1.Enabled = False
        tbTelefono2.Enabled = False
        tbTelefono3.Enabled = False
        tbExtension1.Enabled = False
        tbExtension2.Enabled = False
        tbExtension3.Enabled = False
        tbContacto1.Enabled = False
        tbContacto2.Enabled = False
        tbContacto3.Enabled = False
        tbContacto4.Enabled = False

        tbPaginaWeb.Enabled = False
        tbEMail.Enabled = False

        btnBuscar.Enabled = False

        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = True
        btnCancelar.Visible = True
    End Sub

    ''' <summary>
    ''' Starts a new bank. The code shows 0 because GrabarRegistro always sends key 0 and reads the
    ''' assigned number back.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ControlesAgregaModifica()

        tbBanco.Text = 0
        ' Las extensiones se graban como números; vacías (como las deja ControlesInicioOperacion) no se convierten.
        tbExtension1.Text = 0 : tbExtension2.Text = 0 : tbExtension3.Text = 0
        tbInstitucion.Focus()

        ProcesoDeOperacion = AgregandoRegistro
    End Sub

    ''' <summary>
    ''' Highlights whichever text box gains focus. The LostFocus handler below restores white.
    ''' </summary>
    Private Sub GotFocusTodosLosCampos_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBanco.GotFocus, tbInstitucion.GotFocus, tbDireccion.GotFocus, tbTelefono1.GotFocus, tbExtension1.GotFocus, tbTelefono2.GotFocus, tbExtension2.GotFocus, tbTelefono3.GotFocus, tbExtension3.GotFocus, tbContacto1.GotFocus, tbContacto2.GotFocus, tbContacto3.GotFocus, tbContacto4.GotFocus, tbEMail.GotFocus, tbPaginaWeb.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' F2 in the code box opens the same search as the Buscar button.
    ''' </summary>
    Private Sub tbBanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbBanco.KeyDown
        If e.KeyCode = Keys.F2 Then
            btnBuscar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the code, phone and extension boxes: Enter confirms the current stage, and other
    ''' keys pass through the numeric filter.
    ''' </summary>
    Private Sub tbBanco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbBanco.KeyPress, tbTelefono1.KeyPress, tbExtension1.KeyPress, tbTelefono2.KeyPress, tbExtension2.KeyPress, tbTelefono3.KeyPress, tbExtension3.KeyPress
        Dim KeyAscii As Short

        ' The character is upper-cased before taking its code, so letters reach the filter in a
        ' single case.
        KeyAscii = Asc(UCase(e.KeyChar))

        ' 13 is the carriage return produced by Enter. From a phone box in add or modify mode,
        ' this saves the record.
        If KeyAscii = 13 Then
            btnAceptar_Click(sender, e)
        Else
            ' When SoloNumeros returns 0, setting Handled discards the keystroke so it never
            ' reaches the box.
            If oProcGenerales.SoloNumeros(KeyAscii, False) = 0 Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles every text box and restores the white background set on
    ''' focus.
    ''' </summary>
    Private Sub tbBanco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBanco.LostFocus, tbInstitucion.LostFocus, tbTelefono1.LostFocus, tbExtension1.LostFocus, tbTelefono2.LostFocus, tbExtension2.LostFocus, tbDireccion.LostFocus, tbContacto1.LostFocus, tbContacto2.LostFocus, tbContacto3.LostFocus, tbContacto4.LostFocus, tbEMail.LostFocus, tbPaginaWeb.LostFocus, tbExtension3.LostFocus, tbTelefono3.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' The only requirement checked is a non-empty institution name. The message is shown here, so
    ''' callers just stop on False.
    ''' </summary>
    Function ValidarInformacionIntroducida() As Boolean
        ValidarInformacionIntroducida = True

        If Len(tbInstitucion.Text) = 0 Then
            MsgBox("Debe especificar un banco", MsgBoxStyle.Exclamation, "DESCRIPCION")
            ValidarInformacionIntroducida = False
        End If
    End Function

    ''' <summary>
    ''' Inserts a new bank and returns 0 on success or 1 when the procedure reports anything but OK.
    ''' </summary>
    Function GrabarRegistro() As Long
        Dim rsGrabacion As SqlDataReader = Nothing

        Dim ErrorGrabacion As Long = 0

        ' Key 0 is sent for the new row. The update date comes from the local clock formatted as
        ' yyyy-MM-dd, and the current user is recorded with it.
        rsGrabacion = oMantBancos.GrabarDatosBanco(BaseDeDatos, Servidor, 0, _
                                             tbInstitucion.Text.Trim, chbEmisorNDC.Checked, _
                                             tbDireccion.Text.Trim, tbTelefono1.Text, tbExtension1.Text, _
                                             tbTelefono2.Text, tbExtension2.Text, _
                                             tbTelefono3.Text, tbExtension3.Text, _
                                             DBNull.Value, _
                                             tbContacto1.Text.Trim, tbContacto2.Text.Trim, _
                                             tbContacto3.Text.Trim, tbContacto4.Text.Trim, _
                                             tbEMail.Text.Trim, tbPaginaWeb.Text, pNombreDeUsuario.Trim, Format(Now(), "yyyy-MM-dd"))

        ' An empty reader skips both messages and leaves the result at 0.
        If rsGrabacion.HasRows = True Then
            rsGrabacion.Read()

            ' The first row's Resultado decides success, and Llave holds the number under which
            ' the bank was stored, which is shown to the user.
            If rsGrabacion.Item("Resultado") = "OK" Then
                MsgBox("El registro se grabo con el número  " & rsGrabacion.Item("Llave"), MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("El registro no ha sido grabado. Notifique a su encargado de sistemas", MsgBoxStyle.Critical, "REGISTRO NO GRABADO")
                ErrorGrabacion = 1
            End If
        End If
        rsGrabacion.Close()

        GrabarRegistro = ErrorGrabacion
    End Function

    ''' <summary>
    ''' Overwrites the loaded bank using the code in tbBanco. The check box is sent as 1 or 0 here,
    ''' while GrabarRegistro passes the Boolean itself.
    ''' </summary>
    Function RegrabarRegistro() As Long
        Dim rsGrabacion As SqlDataReader = Nothing
        Dim ErrorGrabacion As Integer = 0

        rsGrabacion = oMantBancos.RegrabarDatosBanco(BaseDeDatos, Servidor, _
                                                tbBanco.Text, tbInstitucion.Text.Trim, _
                                                IIf(chbEmisorNDC.Checked = True, 1, 0), _
                                                tbDireccion.Text.Trim, tbTelefono1.Text, tbExtension1.Text, _
                                                tbTelefono2.Text, tbExtension2.Text, _
                                                tbTelefono3.Text, tbExtension3.Text, _
                                                "", _
                                                tbContacto1.Text.Trim, tbContacto2.Text.Trim, _
                                                tbContacto3.Text.Trim, tbContacto4.Text.Trim, _
                                                tbEMail.Text.Trim, tbPaginaWeb.Text, pNombreDeUsuario.Trim, Format(Now(), "yyyy-MM-dd"))
        ' The returned reader is closed without being read, so the result stays 0 unless the call
        ' throws.
        rsGrabacion.Close()

        RegrabarRegistro = ErrorGrabacion
    End Function

    ''' <summary>
    ''' Deletes the bank whose code is in tbBanco and returns 0 on success or 1 otherwise.
    ''' </summary>
    Function BorrarRegistro() As Long
        Dim rsGrabacion As SqlDataReader = Nothing
        Dim ErrorGrabacion As Integer = 0

        rsGrabacion = oMantBancos.BorrarDatosBanco(BaseDeDatos, Servidor, tbBanco.Text)
        ' Only a first row whose Resultado is OK counts as deleted.
        If rsGrabacion.Read() = False OrElse rsGrabacion.Item("Resultado") <> "OK" Then ErrorGrabacion = 1
        rsGrabacion.Close()
        BorrarRegistro = ErrorGrabacion
    End Function

    ''' <summary>
    ''' Entry point for the host: puts the control in the blank start state and EnEspera mode, ready
    ''' for a code or a search.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        tbBanco.Text = 0
    End Sub

    ''' <summary>
    ''' The Servidor and BaseDeDatos properties simply store and return the values that every
    ''' database call and the search form receive.
    ''' </summary>
    Public Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
        Get
            Return pServidor
        End Get
    End Property

    Public Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
        Get
            Return pBaseDeDatos
        End Get
    End Property

    Public Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
        Get
            Return pNombreDeUsuario
        End Get
    End Property

End Class
