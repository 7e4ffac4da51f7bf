''' <summary>
''' A user control for viewing and editing one record of general parameters: a warehouse-selection
''' flag, a profit-margin flag, and SMTP server, user, password and port, read and written through
''' oMantGenerales. The host must set Servidor and BaseDeDatos before calling InicializarControl.
''' With a saved row, InicializarControl fills the screen in view mode; without one, it clears the
''' fields and opens edit mode. Modificar unlocks the fields, Aceptar saves them and relocks on
''' success, and Cancelar reloads the saved values.
''' </summary>
Public Class ucParametrosGenerales
    Private pServidor As String
    Private pBaseDeDatos As String
    Private pNombreDeUsuario As String = ""
    Private oMantGenerales As New evdeRia.clsMantGenerales
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales

    ''AL DAR CLICK EN ACEPTAR, REGRABARA LA BASE CON LOS PARAMETROS GENERALES Y DE CORREO SMTP
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ActualizarInformacion()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ' Switches to edit mode without reloading, so the fields keep the values already on
        ' screen.
        ControlesAgrega()
    End Sub

    ''AL DAR CLICK EN CANCELAR, VUELVE A MOSTRAR LOS PARAMETROS GRABADOS
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Reloading discards unsaved edits; when no row is saved, the fields are cleared and the
        ' control stays in edit mode.
        InicializarControl()
    End Sub

    Private Sub ActualizarInformacion()
        Dim rsData As SqlClient.SqlDataReader = Nothing
        ' The IIf calls turn each check box state into a Boolean, and the SMTP texts are trimmed.
        ' The database name is passed before the server name.
        rsData = oMantGenerales.RegrabarGenerales(BaseDeDatos, Servidor, IIf(chbMargenDeUtilidad.CheckState = CheckState.Checked, True, False), IIf(chbSeleccionarAlmacen.CheckState = CheckState.Checked, True, False), tbServidorSMTP.Text.Trim, tbUsuarioSMTP.Text.Trim, tbPasswordSMTP.Text.Trim, tbPuertoSMTP.Text.Trim)
        ' The outcome comes from the first returned row. Resultado "NOK" reports failure along
        ' with the "Codigo de error" column; any other value counts as success. With no rows, or
        ' on failure, the control stays in edit mode.
        If rsData.HasRows Then
            rsData.Read()
            If rsData.Item("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al registrar Generales. Error:" & rsData.Item("Codigo de error"), MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR GENERALES")
            Else
                ControlesEnOperacion()
            End If
        Else
            MsgBox("Ha ocurrido un error al registrar Generales.", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR GENERALES")
        End If
        rsData.Close()
    End Sub

    Public Sub InicializarControl()
        Dim rsData As SqlClient.SqlDataReader = Nothing
        ' Whether any row comes back decides the starting mode.
        rsData = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        If rsData.HasRows Then
            MoverInformacionAPantalla(rsData)
            ControlesEnOperacion()
        Else
            LimpiarControles()
            ControlesAgrega()
        End If
        rsData.Close()
    End Sub

    Private Sub MoverInformacionAPantalla(ByVal rsData As SqlClient.SqlDataReader)
        ' Only the first row is read. The confirm-password box is cleared rather than filled, so
        ' it starts empty after each load.
        rsData.Read()
        tbNumero.Text = rsData.Item("Llave")
        chbSeleccionarAlmacen.Checked = IIf(CBool(rsData.Item("Permitir seleccionar almacen")) = True, True, False)
        chbMargenDeUtilidad.Checked = IIf(CBool(rsData.Item("Utilizar margen de utilidad")) = True, True, False)
        tbServidorSMTP.Text = rsData.Item("Servidor de correo SMTP").ToString.Trim
        tbUsuarioSMTP.Text = rsData.Item("Usuario de correo SMTP").ToString.Trim
        tbPasswordSMTP.Text = rsData.Item("Password de correo SMTP").ToString.Trim
        tbConfirmaPassword.Text = ""
        tbPuertoSMTP.Text = rsData.Item("Puerto de correo SMTP").ToString.Trim
    End Sub

    Private Sub LimpiarControles()
        chbSeleccionarAlmacen.Checked = False
        chbMargenDeUtilidad.Checked = False
        tbServidorSMTP.Text = ""
        tbUsuarioSMTP.Text = ""
        tbPasswordSMTP.Text = ""
        tbConfirmaPassword.Text = ""
        tbPuertoSMTP.Text = ""
    End Sub

    ''' <summary>
    ''' View mode: fields locked and only Modificar usable.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        HabilitarControles(False)
        btnModificar.Enabled = True
        btnAceptar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit mode: fields unlocked and only Aceptar and Cancelar usable.
    ''' </summary>
    Private Sub ControlesAgrega()
        HabilitarControles(True)
        btnModificar.Enabled = False
        btnAceptar.Enabled = True
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlocks the fields but leaves the buttons as in view mode.
    ''' </summary>
    Private Sub ControlesModifica()
        HabilitarControles(True)
        btnModificar.Enabled = True
        btnAceptar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' tbNumero is not in this list, so these mode changes never alter its Enabled state.
    ''' </summary>
    Private Sub HabilitarControles(ByVal Habilitar As Boolean)
        chbSeleccionarAlmacen.Enabled = Habilitar
        chbMargenDeUtilidad.Enabled = Habilitar
        tbServidorSMTP.Enabled = Habilitar
        tbUsuarioSMTP.Enabled = Habilitar
        tbPasswordSMTP.Enabled = Habilitar
        tbConfirmaPassword.Enabled = Habilitar
        tbPuertoSMTP.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' This handler is shared by both check boxes and accesses sender late-bound. It sets the
    ''' caption to "Si" or "No". It also runs when code changes Checked during a load or clear, but
    ''' only if the value actually changes.
    ''' </summary>
    Private Sub chbSeleccionarAlmacen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbSeleccionarAlmacen.CheckedChanged, chbMargenDeUtilidad.CheckedChanged
        If sender.checked = True Then
            sender.text = "Si"
        Else
            sender.text = "No"
        End If
    End Sub

    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Private Sub btnProbarEnvioDeCorreo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProbarEnvioDeCorreo.Click
        ' The dialog receives the current, possibly unsaved, SMTP values. ShowDialog blocks until
        ' the dialog closes, and only then is the dialog disposed.
        Dim oPruebaEnvioDeCorreo As New frmPruebaEnvioDeCorreo()
        With oPruebaEnvioDeCorreo
            .tbServidor.Text = tbServidorSMTP.Text.Trim
            .tbUsuario.Text = tbUsuarioSMTP.Text.Trim
            .tbPassword.Text = tbPasswordSMTP.Text.Trim
            .tbPuerto.Text = tbPuertoSMTP.Text.Trim
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

End Class
