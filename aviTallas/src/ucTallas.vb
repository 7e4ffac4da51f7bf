' A Windows Forms user control for maintaining Tallas records, each a numeric key with a
' description: it looks them up, adds them, edits them and deletes them through
' evdeRia.clsMantTallas. Each of that class's calls returns a SqlDataReader whose first row
' carries a "Resultado" column. The host sets Servidor, BaseDeDatos, NombreDeUsuario, Registro and
' ProcesoDeOperacion, then calls InicializarControl. From then on pProcesoDeOperacion decides what
' Aceptar does, and three layout routines show or hide the buttons for each stage. After a
' successful save, update or delete the control raises CerrarElControl so the host can close it.
' Option Strict Off lets lines such as txtNumero.Text = 0 and rs.Item("Resultado") = "OK" convert
' types implicitly.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports evdeRia
Imports clsProcGenerales

Public Class ucTallas

    ''' <summary>
    ''' Connection and user values arrive only through the write-only properties below and are
    ''' passed on each database call.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Record key loaded by InicializarControl when the control opens in modify or delete mode.
    ''' </summary>
    Private pRegistro As Integer = 0
    ''' <summary>
    ''' Holds one of the constants below and selects which branch of btnAceptarClick runs.
    ''' </summary>
    Private pProcesoDeOperacion As Integer = 0

    'Proceso de operación
    Const EnEspera As Integer = 0
    Const BuscandoRegistro As Integer = 1
    Const AgregandoRegistro As Integer = 2
    Const ModificandoRegistro As Integer = 3
    Const BorrandoRegistro As Integer = 4

    Private oMantTallas As New evdeRia.clsMantTallas
    Private oConsTallas As New evdeRia.clsConsTallas
    ''' <summary>
    ''' Shared helpers for focus colouring, key filtering and empty-text validation.
    ''' </summary>
    Private oProcGrales As New clsProcGenerales.clsProcGenerales

    ''' <summary>
    ''' Reader shared by the lookup paths; each method that opens it also closes it before
    ''' returning.
    ''' </summary>
    Private rsTallas As SqlDataReader = Nothing


    'Controles de no, cerrando el control se cierra la pestaña.
    Public Event CerrarElControl()

#Region "Propiedades que recibe el control"

    ''' <summary>
    ''' These setters only store values, so they must all be assigned before InicializarControl
    ''' reads them.
    ''' </summary>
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

    ''' <summary>
    ''' A value that matches none of the mode constants leaves the control in the starting layout
    ''' with no further action.
    ''' </summary>
    Public WriteOnly Property ProcesoDeOperacion As Integer
        Set(value As Integer)
            pProcesoDeOperacion = value
        End Set
    End Property
#End Region

#Region "Eventos de los controles"

    ''' <summary>
    ''' The handlers forward to parameterless routines so other code, such as the Enter key, the
    ''' search dialog and InicializarControl, can run the same logic.
    ''' </summary>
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
    ''' Paints the focused box yellow as a visual cue.
    ''' </summary>
    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Enter acts like the Aceptar button. Any other key goes through SoloNumeros, and a return of
    ''' 0 means the character is rejected by marking the event handled.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        Const TeclaEnter As Short = 13
        Dim KeyAscii As Short = CShort(Asc(UCase(e.KeyChar)))

        If KeyAscii = TeclaEnter Then
            btnAceptar_Click(sender, e)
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

    ''' <summary>
    ''' Delegates the check that the number box is not left blank to the shared helper.
    ''' </summary>
    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub

#End Region

#Region "Métodos y funciones del formulario"



    ''' <summary>
    ''' Returns 0 only when the first row's Resultado is "OK". A non-OK result or an empty reader
    ''' both return 1, and btnBorrarClick chooses its message from this value.
    ''' </summary>
    Private Function BorrarRegistro() As Integer

        BorrarRegistro = 0
        Dim rs As SqlDataReader = Nothing
        Dim QuedanRegistros As Integer = 0

        ' The key is sent as the raw text of the number box.
        rs = oMantTallas.BorrarDatosTalla(pBaseDeDatos, pServidor, txtNumero.Text)

        If rs.HasRows = True Then
            rs.Read()
            If rs.Item("Resultado") = "OK" Then
                BorrarRegistro = 0
            Else
                BorrarRegistro = 1
            End If
        Else
            BorrarRegistro = 1
        End If

        rs.Close()
        Return BorrarRegistro
    End Function



    ''' <summary>
    ''' Inserts a new record with the trimmed description, the user and today's date as yyyy-MM-dd.
    ''' It returns the server's "Llave", for example 15, or 0 on failure, and btnAceptarClick treats
    ''' any value above 0 as success.
    ''' </summary>
    Private Function GrabarRegistro() As Integer

        GrabarRegistro = 0
        Dim rs As SqlDataReader = Nothing

        rs = oMantTallas.GrabarDatosTalla(pBaseDeDatos, pServidor, Trim(txtDescripcion.Text), pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))

        If rs.HasRows = True Then
            rs.Read()
            If rs.Item("Resultado") = "OK" Then
                GrabarRegistro = rs.Item("Llave")
                MsgBox("El registro se grabo con el numero " & GrabarRegistro, MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If

        rs.Close()
        Return GrabarRegistro
    End Function


    ''' <summary>
    ''' Updates the description of the record in txtNumero. It returns 1 when Resultado is "OK" and
    ''' 0 otherwise, and has no declared type, so the result is an Object that the caller stores in
    ''' a Long.
    ''' </summary>
    Private Function RegrabarRegistro()

        RegrabarRegistro = 0
        Dim rs As SqlDataReader = Nothing

        rs = oMantTallas.RegrabarDatosTalla(pBaseDeDatos, pServidor, txtNumero.Text, txtDescripcion.Text.Trim, pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))

        If rs.HasRows = True Then
            rs.Read()
            If rs.Item("Resultado") = "OK" Then
                RegrabarRegistro = 1
                MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information, "REGISTRO GRABADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If

        rs.Close()
        Return RegrabarRegistro
    End Function

    ''' <summary>
    ''' Only checks that the description is not empty. Len counts spaces, so a description of blanks
    ''' passes here and is trimmed by the save routines.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean

        ValidarInformacionIntroducida = True

        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", MsgBoxStyle.Exclamation, "DESCRIPCION DE DOCUMENTO")
            ValidarInformacionIntroducida = False
        Else

        End If

        Return ValidarInformacionIntroducida

    End Function

    ''' <summary>
    ''' Dispatches Aceptar by mode: lookup while waiting, insert when adding, update when modifying,
    ''' and confirmation when deleting.
    ''' </summary>
    Private Sub btnAceptarClick()

        Dim Validacion As Boolean
        Dim Resultado As Long

        If pProcesoDeOperacion = EnEspera Then     'Accion cuando se desencadena el botón buscar, verifica que el registro exista.
            ' Rejects "0", negatives and non-numeric text. For "3.7", CDbl gives 3.7 > 0, so it
            ' passes, and CLng then rounds it to key 4.
            If IsNumeric(txtNumero.Text) AndAlso CDbl(txtNumero.Text) > 0 Then
                rsTallas = oMantTallas.ConsultaDatosTallas(pBaseDeDatos, pServidor, CLng(txtNumero.Text))
                ' On a hit the record fills the form and the read-only layout appears, but the
                ' mode stays EnEspera until Modificar or Borrar changes it.
                If rsTallas.HasRows Then
                    MoverDatosRsAFormulario(rsTallas)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
                rsTallas.Close()
            Else
                MsgBox("Debe digitar un código de documento", MsgBoxStyle.Exclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If

        ElseIf pProcesoDeOperacion = AgregandoRegistro Then
            ' In add mode the control closes only when GrabarRegistro returns a positive key; on
            ' failure the form stays open for another try.
            Validacion = ValidarInformacionIntroducida()
            If Validacion = True Then
                Resultado = GrabarRegistro()
                If Resultado > 0 Then
                    RaiseEvent CerrarElControl()
                End If
            End If
        ElseIf pProcesoDeOperacion = ModificandoRegistro Then
            Validacion = ValidarInformacionIntroducida()
            If Validacion = True Then
                Resultado = RegrabarRegistro()
                If Resultado > 0 Then
                    RaiseEvent CerrarElControl()
                End If
            End If
        ElseIf pProcesoDeOperacion = BorrandoRegistro Then
            ' Reached when InicializarControl opened the control in delete mode and the user
            ' presses Aceptar.
            btnBorrarClick()
        End If


    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes it deletes; on No it reloads the
    ''' record and goes back to waiting.
    ''' </summary>
    Private Sub btnBorrarClick()

        Dim Respuesta As String

        'Pide confirmación para borrar
        Respuesta = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & "Esto podría llevarse algo de tiempo" & vbCrLf & "desea continuar con la operación...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")
        If Respuesta = vbYes Then
            'Se desea borrar
            pProcesoDeOperacion = BorrandoRegistro
            ' 0 means deleted and closes the control. Any other result shows an error and leaves
            ' the mode set to BorrandoRegistro.
            Select Case BorrarRegistro()
                Case -2147217900
                    MsgBox("El registro tiene relacion con otras tablas." & vbCrLf & "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                    ControlesEnOperacion()
                    pProcesoDeOperacion = EnEspera
                    btnBorrar.Focus()
                Case 0
                    MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                    RaiseEvent CerrarElControl()
                Case Else
                    MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
            End Select
        Else
            ' Reloading requires txtNumero to hold a number, because CLng is applied directly to
            ' the text.
            rsTallas = oMantTallas.ConsultaDatosTallas(pBaseDeDatos, pServidor, CLng(txtNumero.Text))
            If rsTallas.HasRows Then
                MoverDatosRsAFormulario(rsTallas)
                ControlesEnOperacion()
                pProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsTallas.Close()
        End If


    End Sub

    ''' <summary>
    ''' Opens the shared search dialog against table AVI046TAL, keyed by Talla and described by
    ''' Descripcion. A positive record number picked there is copied to the form, and
    ''' btnAceptarClick then loads it through the waiting-mode lookup.
    ''' </summary>
    Private Sub btnBuscarClick()

        Dim f As New frmBuscar
        With f

            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI046TAL"
            .UcBuscar1.CampoLlave = "Talla"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False

            ' ShowDialog cannot be called on a form that is already visible, so the form is hidden
            ' first.
            .Visible = False
            .ShowDialog(Me)

            ' Any failure while reading the chosen record or looking it up clears both boxes and
            ' shows a generic error instead of propagating.
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptarClick()
                    End If
                End If
            Catch ex As Exception
                txtNumero.Text = ""
                txtDescripcion.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "CONSULTAR REGISTRO")
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        f.Dispose()

    End Sub

    ''' <summary>
    ''' While modifying, Cancel re-reads the record from the database, which discards unsaved edits.
    ''' If the record is gone, or in any other mode, the control resets to the starting layout.
    ''' </summary>
    Private Sub btnCancelarClick()

        Dim rs As SqlDataReader = Nothing

        If pProcesoDeOperacion = ModificandoRegistro Then
            rs = oMantTallas.ConsultaDatosTallas(pBaseDeDatos, pServidor, CLng(txtNumero.Text))
            If rs.HasRows Then
                MoverDatosRsAFormulario(rs)
                ControlesEnOperacion()
                pProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            Else
                ControlesInicioOperacion()
                pProcesoDeOperacion = EnEspera
                ' Under Option Strict Off the integer 0 becomes the text "0".
                txtNumero.Text = 0
                txtDescripcion.Text = ""
                txtNumero.Focus()
            End If
            rs.Close()
        Else
            ControlesInicioOperacion()
            pProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlocks only the description; the key stays fixed while modifying.
    ''' </summary>
    Private Sub btnModificarClick()
        pProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub

    ''' <summary>
    ''' The number shows 0 because the key is assigned by the server and reported by GrabarRegistro.
    ''' </summary>
    Private Sub btnNuevoClick()

        ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()
        pProcesoDeOperacion = AgregandoRegistro

    End Sub

    ''' <summary>
    ''' Starting layout: the number is editable and search, new and accept are offered. The audit
    ''' boxes are cleared, and Cancel is disabled but stays visible because only Enabled is set.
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
    ''' Read-only layout after a record is loaded, which offers modify, delete and cancel.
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
    ''' Editing layout: only the description is writable, and only accept and cancel are available.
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
    ''' Delete layout: all fields are locked, and Aceptar routes to the delete confirmation.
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
    ''' Entry point the host calls after setting the properties. For modify or delete it switches to
    ''' EnEspera briefly so btnAceptarClick performs the lookup, then applies the target layout and
    ''' restores the mode. This order matters because the lookup's ControlesEnOperacion would
    ''' otherwise overwrite the layout.
    ''' </summary>
    Public Sub InicializarControl()

        ControlesInicioOperacion()

        If pProcesoDeOperacion = EnEspera Then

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
    ''' Advances to the first row, so callers must check HasRows first. Null user and date columns
    ''' become empty text, and the date is shown day/month/year.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(rsData As SqlDataReader)


        rsData.Read()


        txtDescripcion.Text = Trim(rsData.Item("Descripcion"))

        If IsDBNull(rsData.Item("Usuario")) Then
            txtUsuario.Text = ""
        Else
            txtUsuario.Text = rsData.Item("Usuario")
        End If

        If Not IsDBNull(rsData.Item("Fecha de actualizacion")) Then
            txtFecha.Text = Format(CDate(rsData.Item("Fecha de actualizacion")), "dd/MM/yyyy")
        Else
            txtFecha.Text = ""
        End If

    End Sub

#End Region


End Class
