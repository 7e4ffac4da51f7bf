' Provides a user control for maintaining colour records, where one record is looked up by number,
' created, edited or deleted through clsMantColores. Each of those calls returns a SqlDataReader
' whose "Resultado" column is "OK" on success. The host sets Servidor, BaseDeDatos,
' NombreDeUsuario, Registro and ProcesoDeOperacion, then calls InicializarControl. From then on
' pProcesoDeOperacion acts as a mode that decides what the Aceptar button does, and the Controles*
' methods switch which fields and buttons are usable. On a successful save, update or delete the
' control raises CerrarElControl so the host can close it.
Imports clsBuscar
Imports evdeRia
Imports clsProcGenerales
Imports System.Data.SqlClient

Public Class ucColores
    Public Event CerrarElControl()
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    Private pRegistro As Integer = 0
    ''' <summary>
    ''' Current mode, holding one of the constants below. btnAceptarClick branches on it, so every
    ''' path that changes the screen layout also sets or restores it.
    ''' </summary>
    Private pProcesoDeOperacion As Integer = 0

    Const EnEspera As Integer = 0
    Const BuscandoRegistro As Integer = 1
    Const AgregandoRegistro As Integer = 2
    Const ModificandoRegistro As Integer = 3
    Const BorrandoRegistro As Integer = 4

    Private oMantColores As New clsMantColores
    Private oConsColores As New clsConsColores
    Private oProcGrales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Reader shared by the lookup in btnAceptarClick, which closes it once the form has been
    ''' filled.
    ''' </summary>
    Dim rsColores As SqlDataReader = Nothing

    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Registro As Integer
        Set(value As Integer)
            pRegistro = value
        End Set
    End Property

    Public WriteOnly Property ProcesoDeOperacion As Integer
        Set(value As Integer)
            pProcesoDeOperacion = value
        End Set
    End Property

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
    ''' Each editable text box is highlighted yellow when it gains focus.
    ''' </summary>
    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown
        If e.KeyCode = Keys.F2 Then
        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Aceptar, so typing a number and pressing Enter runs the lookup when the mode
    ''' is EnEspera.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))
        If KeyAscii = 13 Then
            btnAceptar_Click(sender, e)
            Exit Sub

        End If

        ' SoloNumeros returns 0 for a key it rejects. Setting Handled then stops the character
        ' from reaching the text box.
        KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub


    ''' <summary>
    ''' Returns 0 when the server reports "OK" and 1 for a non-OK reply or an empty result.
    ''' btnBorrarClick treats 0 as success.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        BorrarRegistro = 0
        Dim rsResultado As SqlDataReader = Nothing
        rsResultado = oMantColores.BorrarDatosColor(pBaseDeDatos, pServidor, txtNumero.Text)

        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado.Item("Resultado") = "OK" Then
                BorrarRegistro = 0
            Else
                BorrarRegistro = 1  '--- algo ocurrio en el proceso
            End If
        Else
            BorrarRegistro = 1
        End If
        rsResultado.Close()

    End Function

    ''' <summary>
    ''' Inserts a new colour and returns the key the server assigns, or 0 on failure. For example, a
    ''' "Llave" of 15 makes btnAceptarClick see 15 &gt; 0 and raise CerrarElControl. The date is
    ''' sent as yyyy-MM-dd text.
    ''' </summary>
    Private Function GrabarRegistro() As Integer
        GrabarRegistro = 0
        Dim rsResultado As SqlDataReader = Nothing

        rsResultado = oMantColores.GrabarDatosColor(pBaseDeDatos, pServidor, txtDescripcion.Text.Trim, txtColorAbreviado.Text.Trim, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))


        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado.Item("Resultado") = "OK" Then
                GrabarRegistro = rsResultado.Item("Llave")
                MsgBox("El registro se grabo con el numero " & GrabarRegistro, vbInformation, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rsResultado.Close()
    End Function
    ''' <summary>
    ''' Updates the record whose number is in txtNumero. It returns 1 on "OK" and 0 otherwise, and
    ''' btnAceptarClick only checks for a value above 0.
    ''' </summary>
    Private Function RegrabarRegistro()
        RegrabarRegistro = 0
        Dim rsResultado As SqlDataReader = Nothing
        rsResultado = oMantColores.RegrabarDatosColor(pBaseDeDatos, pServidor, txtNumero.Text, txtDescripcion.Text.Trim, txtColorAbreviado.Text.Trim, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))

        If rsResultado.HasRows Then
            rsResultado.Read()
            If rsResultado.Item("Resultado") = "OK" Then
                RegrabarRegistro = 1
                MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", vbInformation, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rsResultado.Close()

    End Function


    ''' <summary>
    ''' Only checks that the description is not empty. The abbreviated colour is not validated.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        ValidarInformacionIntroducida = True
        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", vbExclamation, "DESCRIPCION DE DOCUMENTO")
            ValidarInformacionIntroducida = False
        Else
            '---- Validaciones correctas
        End If
    End Function

    ''' <summary>
    ''' In EnEspera mode this looks up the number in txtNumero. In the other modes it commits the
    ''' pending add, update or delete.
    ''' </summary>
    Private Sub btnAceptarClick()
        If pProcesoDeOperacion = EnEspera Then '--- Inicio General del proceso
            ' IsNumeric runs first and AndAlso short-circuits, so text such as "abc" never reaches
            ' the numeric comparison. "0" fails the > 0 test and shows the prompt.
            If IsNumeric(txtNumero.Text) AndAlso txtNumero.Text > 0 Then

                rsColores = oMantColores.ConsultaDatosColores(pBaseDeDatos, pServidor, txtNumero.Text)

                If rsColores.HasRows Then

                    ' MoverDatosRsAFormulario performs the Read itself, so the reader must not
                    ' have been advanced before this call.
                    MoverDatosRsAFormulario(rsColores)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else

                    MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
                rsColores.Close()
            Else
                MsgBox("Debe digitar un código de documento", vbExclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If
        Else
            ' Validation happens before any database call. A failed validation leaves the mode
            ' unchanged so the user can correct the fields and press Aceptar again.
            If pProcesoDeOperacion = AgregandoRegistro Then
                Dim resultado As Boolean = ValidarInformacionIntroducida()
                If resultado = True Then
                    Dim retorno As Long = GrabarRegistro()
                    If retorno > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = ModificandoRegistro Then
                Dim resultado As Boolean = ValidarInformacionIntroducida()
                If resultado = True Then
                    Dim retorno As Long = RegrabarRegistro()
                    If retorno > 0 Then
                        RaiseEvent CerrarElControl()
                    End If
                End If
            ElseIf pProcesoDeOperacion = BorrandoRegistro Then
                btnBorrarClick()

            End If
        End If
    End Sub

    Private Sub btnBorrarClick()
        ' vbDefaultButton2 makes "No" the default, so pressing Enter on the prompt cancels the
        ' delete.
        Dim retVal As String = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & _
                        "Esto podría llevarse algo de tiempo" & vbCrLf & _
                        "desea continuar con la operación...?", vbQuestion + vbYesNo + vbDefaultButton2, "BORRAR REGISTRO")
        If retVal = vbYes Then
            ' The mode is set before deleting. This way, if the delete fails, pressing Aceptar
            ' again routes back here.
            pProcesoDeOperacion = BorrandoRegistro
            Dim retorno As Long = BorrarRegistro()

            Select Case retorno
                Case -2147217900    '--- No se puede borrar el registro
                    MsgBox("El registro tiene relacion con otras tablas." & vbNewLine & "Debe borrar primero los registros relacionados", vbCritical, "BORRAR REGISTRO")
                    ControlesEnOperacion()
                    pProcesoDeOperacion = EnEspera
                    btnBorrar.Focus()
                Case 0
                    ' Only a return of 0 counts as success and closes the control.
                    MsgBox("El registro ha sido borrado", vbInformation, "REGISTRO BORRADO")
                    RaiseEvent CerrarElControl()
                Case Else
                    MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", vbCritical, "BORRAR REGISTRO")

            End Select


        End If
    End Sub

    ''' <summary>
    ''' Opens the generic search dialog on table AVI039COL, keyed by "Color" and showing
    ''' "Descripcion". The dialog is shown modally, so the code after ShowDialog runs once the user
    ''' closes it.
    ''' </summary>
    Private Sub btnBuscarClick()

        Dim ofrmBuscar As New frmBuscar
        With ofrmBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI039COL"

            .UcBuscar1.CampoLlave = "Color"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False   '-- Hay que especificar si se va a buscar por telefono. Es caracteristica en catalogo de clientes
            .Visible = False
            .ShowDialog(Me)
            Try
                ' A positive chosen number is copied into txtNumero and loaded through
                ' btnAceptarClick. That call performs the lookup only when the mode is EnEspera.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        btnAceptarClick()
                    End If
                End If
            Catch ex As Exception
                ' Any error while reading the selection clears the number so no partial value is
                ' left behind.
                txtNumero.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", vbCritical, "CONSULTAR REGISTRO")
            End Try

        End With
        ' The form was opened with ShowDialog, so it is disposed explicitly here.
        ofrmBuscar.Dispose()
    End Sub

    Private Sub btnCancelarClick()
        Dim rsTemp As SqlDataReader = Nothing
        ' When editing, cancel discards the edits by reloading the stored record. The layout then
        ' returns to the read-only view of that record.
        If pProcesoDeOperacion = ModificandoRegistro Then
            rsTemp = oMantColores.ConsultaDatosColores(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsTemp.HasRows Then
                MoverDatosRsAFormulario(rsTemp)
                ControlesEnOperacion()

                pProcesoDeOperacion = EnEspera
                btnModificar.Focus()

            Else
                ' If the record no longer exists, the control falls back to the empty starting
                ' layout.
                ControlesInicioOperacion()
                pProcesoDeOperacion = EnEspera
                txtNumero.Text = 0
                txtDescripcion.Text = ""
                txtNumero.Focus()
            End If
            rsTemp.Close()
        Else
            ' Cancelling from any other mode resets the control to the starting layout with number
            ' 0.
            ControlesInicioOperacion()
            pProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub

    Private Sub btnModificarClick()
        pProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub

    ''' <summary>
    ''' The number is set to 0 because the key is assigned by the server and returned by
    ''' GrabarRegistro.
    ''' </summary>
    Private Sub btnNuevoClick()
        ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()
        pProcesoDeOperacion = AgregandoRegistro
    End Sub


    ''' <summary>
    ''' Starting layout: only the number field, Buscar, Nuevo and Aceptar are usable, and every
    ''' record field is cleared.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtNumero.Enabled = True
        txtNumero.Text = 0

        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""

        txtColorAbreviado.Enabled = False
        txtColorAbreviado.Text = ""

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
    ''' Layout after a successful lookup: the record is read-only and only Modificar, Borrar and
    ''' Cancelar are available.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        txtColorAbreviado.Enabled = False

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
    ''' Layout for add and edit: description and abbreviated colour are editable, the number is
    ''' locked, and only Aceptar and Cancelar remain.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = True
        txtColorAbreviado.Enabled = True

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
    ''' Layout for a delete requested by the host: everything is read-only and Aceptar is shown,
    ''' which leads to btnBorrarClick while the mode is BorrandoRegistro.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        txtColorAbreviado.Enabled = False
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
    ''' Must be called after the properties are set, because it reads pProcesoDeOperacion and
    ''' pRegistro. EnEspera mode leaves the starting layout as it is.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        If pProcesoDeOperacion = EnEspera Then

        ElseIf pProcesoDeOperacion = AgregandoRegistro Then

            ControlesAgregaModifica()
            txtNumero.Text = 0
            txtDescripcion.Focus()

        ElseIf pProcesoDeOperacion = ModificandoRegistro Then

            ' The mode is switched to EnEspera briefly so btnAceptarClick loads record pRegistro
            ' instead of saving. Restoring ModificandoRegistro before that call would make Aceptar
            ' save the empty form.
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            btnAceptarClick()
            ControlesAgregaModifica()
            pProcesoDeOperacion = ModificandoRegistro

        ElseIf pProcesoDeOperacion = BorrandoRegistro Then

            ' Uses the same temporary switch to EnEspera as the edit case, so the record is loaded
            ' first and then shown in the delete layout.
            txtNumero.Text = pRegistro
            pProcesoDeOperacion = EnEspera
            btnAceptarClick()
            ControlesBorrar()
            pProcesoDeOperacion = BorrandoRegistro

        End If
    End Sub

    ''' <summary>
    ''' The caller must already have checked HasRows, because this method reads the first row
    ''' without checking whether Read succeeded. Null user or date values become empty text.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(rsData As SqlDataReader)
        rsData.Read()
        txtDescripcion.Text = rsData.Item("Descripcion").ToString.Trim
        txtColorAbreviado.Text = rsData.Item("Color Abreviado").ToString.Trim

        If Not IsDBNull(rsData.Item("Usuario")) Then
            txtUsuario.Text = rsData.Item("Usuario")
        Else
            txtUsuario.Text = ""
        End If

        If Not IsDBNull(rsData.Item("Fecha de actualizacion")) Then
            ' The date is shown as dd/MM/yyyy, even though GrabarRegistro and RegrabarRegistro
            ' send it as yyyy-MM-dd.
            txtFecha.Text = Format(CDate(rsData.Item("Fecha de actualizacion")), "dd/MM/yyyy")
        Else
            txtFecha.Text = ""
        End If

    End Sub


End Class
