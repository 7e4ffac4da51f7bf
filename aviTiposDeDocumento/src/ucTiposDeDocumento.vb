' A user control that looks up, adds, edits and deletes document types in a SQL Server database
' through the evdeRia query and maintenance classes. The integer field ProcesoDeOperacion holds
' the current mode, and btnAceptar_Click branches on it: in waiting mode it loads the record whose
' number is in txtNumero, and in add or modify mode it validates and then saves. Three layout
' routines switch the fields and buttons between a start state, a record-loaded state and an edit
' state, and each handler sets the mode to match. Every database call passes the server and
' database held by the public properties, and each returns a SqlDataReader that the caller reads
' once and closes.
Imports System.Data.SqlClient
Imports clsProcGenerales.clsProcGenerales
Imports evdeRia.clsConsTpoDeDocto
Imports evdeRia.clsMantTiposDeDocumento
Imports clsBuscar

Public Class ucTiposDeDocumento
    Dim pServidor As String
    Dim pBaseDeDatos As String
    Dim pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Holds the current mode, one of the constants below. An Integer starts at 0, so the control
    ''' is in EnEspera even before InicializarControl runs.
    ''' </summary>
    Dim ProcesoDeOperacion As Integer
    Const EnEspera = 0
    Const BuscandoRegistro = 1
    Const AgregandoRegistro = 2
    Const ModificandoRegistro = 3
    Const BorrandoRegistro = 4

    Private oDocumentos As New evdeRia.clsConsTpoDeDocto
    Private oMantDocumentos As New evdeRia.clsMantTiposDeDocumento
    Private oProcGrales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Reader shared by the accept and delete handlers. Each call replaces it with a fresh query
    ''' result and closes it before the handler returns.
    ''' </summary>
    Private rsDocumentos As SqlClient.SqlDataReader = Nothing
    ''' <summary>
    ''' Also runs when Enter is pressed in txtNumero and after a search picks a record. In waiting
    ''' mode the number must be above 0 by Val, so "12" loads record 12, while "0" or "abc" gives 0
    ''' and shows the warning. In add or modify mode the form returns to the start layout only when
    ''' the save reports success; otherwise the edit layout stays so the user can retry or cancel.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim Valida As Boolean
        Dim Registro As Long
        If ProcesoDeOperacion = EnEspera Then
            If Val(txtNumero.Text) > 0 Then
                rsDocumentos = oDocumentos.ConsultaDocumentosPorTDD(pBaseDeDatos, pServidor, txtNumero.Text)
                If rsDocumentos.HasRows = True Then
                    MoverDatosRsAFormulario(rsDocumentos)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    ' Calls the GotFocus handler directly, which passes the box and Color.Yellow
                    ' to PintaFondoDelObjeto; focus itself is not moved.
                    txtNumero_GotFocus(txtNumero, e)
                End If
                ' Closes the reader on both the found and not-found paths.
                rsDocumentos.Close()
            Else
                MsgBox("Debe digitar un código de documento", MsgBoxStyle.Exclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            ' Validation runs first, so an empty description never reaches the database.
            Valida = ValidarInformacionIntroducida()
            If Valida = True Then
                Registro = GrabarRegistro()
                ' GrabarRegistro returns the new key, or 0 when the insert did not report OK.
                If Registro > 0 Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If
        ElseIf ProcesoDeOperacion = ModificandoRegistro Then
            Valida = ValidarInformacionIntroducida()
            If Valida = True Then
                ' RegrabarRegistro returns 1 on success and 0 otherwise.
                Registro = RegrabarRegistro()
                If Registro > 0 Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Advances the reader to its first row, so the caller must have checked HasRows. Only
    ''' Descripcion is read without a null check; Usuario and the update date are blanked when the
    ''' column is DBNull. The date is shown day first, as dd/MM/yyyy.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(rsData As SqlDataReader)
        rsData.Read()
        txtDescripcion.Text = Trim(rsData.Item("Descripcion"))

        If IsDBNull(rsData.Item("Usuario")) = True Then
            txtUsuario.Text = ""
        Else
            txtUsuario.Text = rsData.Item("Usuario")
        End If

        If IsDBNull(rsData.Item("Fecha de actualizacion")) = True Then
            txtFecha.Text = ""
        Else
            txtFecha.Text = Format(CDate(rsData.Item("Fecha de actualizacion")), "dd/MM/yyyy")
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with No as the default button. On Yes the mode becomes
    ''' BorrandoRegistro and BorrarRegistro decides the outcome: 0 clears the form back to the start
    ''' layout; the -2147217900 code shows the related-records message and keeps the record loaded;
    ''' any other value shows a generic error. On No the record is queried again to refresh the
    ''' fields, and the record-loaded layout is kept.
    ''' </summary>
    Private Sub btnBorrar_Click() Handles btnBorrar.Click
        Dim Borra As String
        Dim Registro As Long
        Borra = MsgBox("El registro será eliminado de la base de datos" + vbCrLf + vbCrLf + "Esto podría llevarse algo de tiempo" + vbCrLf + "desea continuar con la operación...?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "BORRAR REGISTRO")
        If Borra = vbYes Then
            ProcesoDeOperacion = BorrandoRegistro
            Registro = BorrarRegistro()
            If Registro = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." + vbCrLf + "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            ElseIf Registro = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                ControlesInicioOperacion()
                txtNumero.Focus()
            Else
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
            End If
        Else
            rsDocumentos = oDocumentos.ConsultaDocumentosPorTDD(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsDocumentos.HasRows = True Then
                MoverDatosRsAFormulario(rsDocumentos)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsDocumentos.Close()
        End If
    End Sub
    Private Sub btnBuscar_Click()
    End Sub
    ''' <summary>
    ''' In modify mode the record is read again from the database, which discards any unsaved edits
    ''' to the description. If it no longer has rows, the form resets instead. From any other mode
    ''' the form resets directly to the start layout.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim Registros As SqlClient.SqlDataReader = Nothing
        If ProcesoDeOperacion = ModificandoRegistro Then
            Registros = oDocumentos.ConsultaDocumentosPorTDD(pBaseDeDatos, pServidor, txtNumero.Text)
            If Registros.HasRows = True Then
                MoverDatosRsAFormulario(Registros)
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
            Registros.Close()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Only the description becomes editable. The number stays locked, so RegrabarRegistro updates
    ''' the record that is shown.
    ''' </summary>
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub
    ''' <summary>
    ''' Start layout: only the number is editable. Buscar, Nuevo and Aceptar are shown, Modificar
    ''' and Borrar are hidden, Cancelar is disabled, and every field is cleared.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtNumero.Enabled = True
        txtNumero.Text = 0
        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""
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
    ''' Record-loaded layout: all fields are read-only, and only Modificar, Borrar and Cancelar are
    ''' available.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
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
    ''' Edit layout, shared by adding and modifying: the description is editable and only Aceptar
    ''' and Cancelar act.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = True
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
    ''' Same as the edit layout, except that the description stays read-only.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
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
    ''' The number is set to 0 because GrabarRegistro sends no number; the key comes back from the
    ''' database and is shown in the confirmation message.
    ''' </summary>
    Private Sub btnNuevo_Click() Handles btnNuevo.Click
        ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()

        ProcesoDeOperacion = AgregandoRegistro

    End Sub
    ''' <summary>
    ''' On Tab, focus returns to txtNumero, but only while that box is enabled.
    ''' </summary>
    Private Sub btnSalir_KeyPress(KeyAscii As Integer)
        If KeyAscii = Keys.Tab Then
            If txtNumero.Enabled = True Then
                txtNumero.Focus()
            End If
        End If
    End Sub
    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub
    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown
        If e.KeyCode = Keys.F2 Then
        End If
    End Sub
    ''' <summary>
    ''' The key is upper-cased before Asc. Enter, code 13, triggers the same logic as the Aceptar
    ''' button. Any other key goes to SoloNumeros with True, and a returned 0 suppresses it by
    ''' setting e.Handled.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim KeyAscii As Int16 = Asc(UCase(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            btnAceptar_Click(sender, e)
        Else
            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Delegates to ValidaQueElTextoNoQuedeVacio, passing the box that lost focus.
    ''' </summary>
    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub
    ''' <summary>
    ''' Warns and returns False when the description is empty. This is the only check before an add
    ''' or a modify.
    ''' </summary>
    Public Function ValidarInformacionIntroducida() As Boolean
        Dim strMsgError As String
        Dim Resultado As Boolean = True
        'Valida que los campos no esten vacios
        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", MsgBoxStyle.Exclamation, "DESCRIPCION DE DOCUMENTO")
            Resultado = False
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Sends the trimmed description, today's date as yyyy-MM-dd and the user name. It expects a
    ''' row with the columns Resultado and Llave. When Resultado is "OK", Llave becomes the return
    ''' value and is reported; for example, Llave 15 shows "El registro se grabo con el numero 15".
    ''' Any other result, or no row at all, shows the error message and returns 0.
    ''' </summary>
    Function GrabarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim Mensaje As String
        Dim RsRecibeDatos As SqlDataReader = Nothing

        RsRecibeDatos = oMantDocumentos.GrabarDatosDocumento(pBaseDeDatos, pServidor, Trim(txtDescripcion.Text), Format(Now, "yyyy-MM-dd"), pNombreDeUsuario)

        If RsRecibeDatos.HasRows = True Then
            RsRecibeDatos.Read()
            If RsRecibeDatos.Item("Resultado") = "OK" Then
                Resultado = RsRecibeDatos.Item("Llave")
                Mensaje = "El registro se grabo con el numero " + CStr(Resultado)
                MsgBox(Mensaje, MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        RsRecibeDatos.Close()

        Return Resultado
    End Function

    ''' <summary>
    ''' Works like GrabarRegistro, but also passes the number from txtNumero to identify the row. It
    ''' returns 1 on "OK" and 0 otherwise, with a message in each case.
    ''' </summary>
    Function RegrabarRegistro()
        Dim Resultado As Integer = 0
        Dim Mensaje As String
        Dim RsRecibeDatos As SqlDataReader = Nothing

        RsRecibeDatos = oMantDocumentos.RegrabarDatosDocumento(pBaseDeDatos, pServidor, txtNumero.Text, Trim(txtDescripcion.Text), Format(Now, "yyyy-MM-dd"), pNombreDeUsuario)

        If RsRecibeDatos.HasRows = True Then
            RsRecibeDatos.Read()
            If RsRecibeDatos.Item("Resultado") = "OK" Then
                Resultado = 1
                Mensaje = "El registro [" + txtNumero.Text.Trim + "] se actualizo correctamente."
                MsgBox(Mensaje, MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        RsRecibeDatos.Close()

        Return Resultado
    End Function
    ''' <summary>
    ''' The result codes are the reverse of the save routines: 0 means Resultado was "OK", and 1
    ''' means any other value or no row. No message is shown here; btnBorrar_Click reports the
    ''' outcome.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim Mensaje As String
        Dim RsRecibeDatos As SqlDataReader = Nothing

        RsRecibeDatos = oMantDocumentos.BorrarDocumento(pBaseDeDatos, pServidor, txtNumero.Text)

        If RsRecibeDatos.HasRows = True Then
            RsRecibeDatos.Read()
            If RsRecibeDatos.Item("Resultado") = "OK" Then
                Resultado = 0
            Else
                Resultado = 1
            End If
        Else
            Resultado = 1
        End If
        RsRecibeDatos.Close()

        Return Resultado
    End Function
    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Puts the controls into the start layout and the mode into waiting, ready for a number to be
    ''' typed or searched.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        txtDescripcion.Text = ""
    End Sub

    ''' <summary>
    ''' Plain pass-through properties. Each database call reads the fields at the moment it runs, so
    ''' a change applies from the next call.
    ''' </summary>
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

    ''' <summary>
    ''' Opens frmBuscar as a modal dialog, set up for the AVI006TDD table keyed by Documento. When
    ''' the dialog closes, a numeric NumeroDeRegistro above 0 is copied into the fields, and the
    ''' accept logic then loads the full record. Buscar is shown only in the start layout, so that
    ''' call runs in waiting mode. Any exception while reading the result or loading the record
    ''' clears both fields and shows its message, and the form is disposed afterwards.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim f As New frmBuscar
        With f
            'Propiedades del objeto
            .UcBuscar1.BaseDeDatos = BaseDeDatos
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "AVI006TDD"
            .UcBuscar1.CampoLlave = "Documento"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' ShowDialog raises an InvalidOperationException if the form is already visible, so it
            ' is hidden first.
            .Visible = False
            'Carga el formulario de busqueda
            .ShowDialog(Me)

            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        'Si el criterio de busqueda trajo algun valor
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                txtNumero.Text = ""
                txtDescripcion.Text = ""
                MsgBox("Ha ocurrido un error al cargar el registro. " + ex.Message, MsgBoxStyle.Critical, "BUSCAR REGISTRO")
            End Try


        End With
        f.Dispose()

    End Sub
End Class
