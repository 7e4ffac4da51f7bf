' Maintains the general percentage records of price lists. The user types or picks a list number,
' looks it up, and then edits, adds or deletes the record through the evdeRia maintenance object,
' which answers each call with a SqlDataReader. A single integer, ProcesoDeOperacion, records
' which step the form is in, and btnAceptar_Click reads it to decide whether Aceptar means lookup,
' insert or update. The Controles* helpers set which inputs and buttons are enabled and visible
' for each step, and the handlers call one of them next to each state change so that the buttons
' and the state agree. The host must set Servidor, BaseDeDatos and NombreDeUsuario before any
' button is used, because every query passes them on; InicializarControl then puts the form in its
' starting state.
Option Strict Off
Option Explicit On
Imports clsBuscar
Imports System.Data.SqlClient
Imports evdeRia
Imports clsProcGenerales

Partial Public Class ucMantPorcGenerales
    ''' <summary>
    ''' Server name passed to every oMantPG call; it is set through the Servidor property.
    ''' </summary>
    Private pServidor As String
    Private pBaseDeDatos As String
    ''' <summary>
    ''' Passed to the search dialog and sent with every insert and update; it stays empty until the
    ''' host sets NombreDeUsuario.
    ''' </summary>
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Current step of the form, holding one of the constants below; the Aceptar, Cancelar and
    ''' Borrar handlers branch on it.
    ''' </summary>
    Private ProcesoDeOperacion As Integer
    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4

    Private Const gr_Numero As Integer = 0
    Private Const gr_Descripcion As Integer = 1
    Private Const gr_Columnas As Integer = 2

    ''' <summary>
    ''' Runs every query of this form, and each of its methods used here returns an open reader that
    ''' the caller must close.
    ''' </summary>
    Private oMantPG As New evdeRia.clsMantPorcGenerales
    Private oProcGrales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Shared reader for the lookups done by Aceptar and by a declined Borrar; it is closed right
    ''' after each use.
    ''' </summary>
    Private rsLDP As SqlClient.SqlDataReader = Nothing
    ''' <summary>
    ''' In EnEspera, Aceptar is a lookup, and after a hit the state stays EnEspera with only
    ''' Modificar, Borrar and Cancelar shown. In AgregandoRegistro or ModificandoRegistro it
    ''' validates and saves instead. Any other state does nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles btnAceptar.Click
        Dim bValido As Boolean = True
        Dim bGrabado As Boolean = True
        If ProcesoDeOperacion = EnEspera Then
            ' AndAlso keeps non-numeric text from reaching the numeric comparison. Under Option
            ' Strict Off the text is compared as a number, so "12" passes while "0", "-3" and
            ' "abc" get the message.
            If IsNumeric(txtListaDePrecios.Text) AndAlso txtListaDePrecios.Text > 0 Then
                rsLDP = oMantPG.ConsultaDatosPorcGenerales(pBaseDeDatos, pServidor, txtListaDePrecios.Text)
                If rsLDP.HasRows Then
                    Call MoverDatosRsAFormulario(rsLDP)
                    Call ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", vbExclamation + vbOKOnly, "REGISTRO NO ENCONTRADO")
                    ' The focus handler is called directly so the key field is painted yellow
                    ' again without moving focus.
                    Call txtListaDePrecios_GotFocus(txtListaDePrecios, e)
                End If
                ' Closed on both branches, because ConsultaDatosPorcGenerales hands back an open
                ' reader even when it finds no row.
                rsLDP.Close()
            Else
                MsgBox("Debe digitar un código de documento", vbExclamation + vbOKOnly, "CÓDIGO DE DOCUMENTO")
                txtListaDePrecios.Focus()
            End If
        Else
            ' If validation or saving fails, the state stays AgregandoRegistro and the entered
            ' values are kept, so the user can correct them and press Aceptar again or cancel.
            If ProcesoDeOperacion = AgregandoRegistro Then
                bValido = ValidarInformacionIntroducida()
                If bValido Then
                    bGrabado = GrabarRegistro()
                    If bGrabado Then
                        Call ControlesInicioOperacion()
                        ' The next Aceptar performs a lookup again.
                        ProcesoDeOperacion = EnEspera
                        txtListaDePrecios.Focus()
                    End If
                End If
            Else
                ' Same flow as adding, but RegrabarRegistro updates the list already shown instead
                ' of creating one.
                If ProcesoDeOperacion = ModificandoRegistro Then
                    bValido = ValidarInformacionIntroducida()
                    If bValido Then
                        bGrabado = RegrabarRegistro()
                        If bGrabado Then
                            Call ControlesInicioOperacion()
                            ProcesoDeOperacion = EnEspera
                            txtListaDePrecios.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads only the first row into the fields. The caller must not have called Read already, or
    ''' the second row (or none) would be shown.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlClient.SqlDataReader)
        If rsData.HasRows Then
            rsData.Read()
            txtDescripcion.Text = Trim(rsData.Item("Descripcion").ToString.Trim)
            txtPorcentaje.Text = rsData.Item("Porcentaje")
            cmbSigno.Text = rsData.Item("Signo")

            ' The bit column becomes 1 or 0, which Option Strict Off turns into a Boolean. Setting
            ' Checked raises CheckedChanged, which updates the Si/No caption.
            chkOpcionDePrecio.Checked = IIf(rsData.Item("Mostrar como opcion de precio") = True, 1, 0)
            txtCantidadDeProducto.Text = rsData.Item("Cantidad de producto")
            ' Usuario may be DBNull on records never stamped, and in that case the field is left
            ' blank.
            If CBool(IsDBNull(rsData.Item("Usuario"))) > 0 Then
                txtUsuario.Text = ""

            Else
                txtUsuario.Text = rsData.Item("Usuario").ToString.Trim
            End If

            ' A valid date is shown as dd/MM/yyyy, for example 05/03/2021; anything else leaves
            ' the field blank.
            If IsDate(rsData.Item("Fecha de actualizacion")) Then
                txtFecha.Text = Format(CDate(rsData.Item("Fecha de actualizacion")), "dd/MM/yyyy")

            Else
                txtFecha.Text = ""

            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation with No as the default button. Yes deletes through BorrarRegistro and
    ''' reacts to its result code; No re-reads the record and shows it again.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) _
                         Handles btnBorrar.Click

        Dim pResp As String
        Dim lRes As Long
        pResp = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & _
                       "Esto podría llevarse algo de tiempo" & vbCrLf & _
                       "desea continuar con la operación...?", _
                       vbQuestion + vbYesNo + vbDefaultButton2, _
                       "BORRAR REGISTRO")

        If pResp = vbYes Then
            ProcesoDeOperacion = BorrandoRegistro
            lRes = BorrarRegistro()
            ' A zero result clears the form back to the lookup step.
            If lRes = 0 Then
                MsgBox("El registro ha sido borrado", _
                        vbInformation + vbOKOnly, _
                        "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                Call ControlesInicioOperacion()
                txtListaDePrecios.Focus()

            ElseIf lRes = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbCrLf & _
                       "Debe borrar primero los registros relacionados", _
                       vbOKOnly + vbCritical, _
                       "BORRAR REGISTRO")
                Call ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()

            Else
                ' Any other code only shows the message. ProcesoDeOperacion stays
                ' BorrandoRegistro, and the controls are left as they were.
                MsgBox("Ha ocurrido un error al borrar el registro. " & _
                       "Notifique al administrador del sistema.", _
                       vbOKOnly + vbCritical, _
                       "BORRAR REGISTRO")

            End If
        Else
            ' Declining re-reads the record from the database, so the fields show what is stored.
            rsLDP = oMantPG.ConsultaDatosPorcGenerales(pBaseDeDatos, pServidor, txtListaDePrecios.Text)
            If rsLDP.HasRows Then
                Call MoverDatosRsAFormulario(rsLDP)
                Call ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsLDP.Close()
        End If

    End Sub
    ''' <summary>
    ''' Opens the generic search dialog on table AVI015PLP, keyed by Lista and described by
    ''' Descripcion. A positive number picked there is copied into the key field, and Aceptar is
    ''' then run to load the full record.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) _
                         Handles btnBuscar.Click
        Dim bForma As New frmBuscar
        With bForma
            .UcBuscar1.BaseDeDatos = BaseDeDatos
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "AVI015PLP"
            .UcBuscar1.CampoLlave = "Lista"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = vbNullString
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' ShowDialog cannot show a form that is already visible as modal, so the form is
            ' hidden first.
            .Visible = False
            .ShowDialog(Me)
            ' Any exception while reading the chosen number or description clears both fields
            ' instead of loading a record.
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtListaDePrecios.Text = .UcBuscar1.NumeroDeRegistro
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        Call btnAceptar_Click(sender, e)
                    End If
                End If
            Catch exc As Exception
                txtListaDePrecios.Text = ""
                txtDescripcion.Text = ""
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        bForma.Dispose()
    End Sub
    ''' <summary>
    ''' While modifying, Cancelar discards the edits by reloading the stored values; if the record
    ''' no longer exists, the form is reset. In every other state it simply resets to the lookup
    ''' step.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) _
                           Handles btnCancelar.Click
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        If ProcesoDeOperacion = ModificandoRegistro Then
            rsDatos = oMantPG.ConsultaDatosPorcGenerales(pBaseDeDatos, pServidor, txtListaDePrecios.Text)
            If rsDatos.HasRows Then
                Call MoverDatosRsAFormulario(rsDatos)
                Call ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            Else
                Call ControlesInicioOperacion()
                ProcesoDeOperacion = EnEspera
                ' Under Option Strict Off the integer 0 is stored as the text "0".
                txtListaDePrecios.Text = 0
                txtDescripcion.Text = ""
                txtListaDePrecios.Focus()

            End If
            rsDatos.Close()
        Else
            Call ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            txtListaDePrecios.Text = 0
            txtDescripcion.Text = ""
            txtListaDePrecios.Focus()

        End If


    End Sub
    ''' <summary>
    ''' The key stays locked while editing, and the next Aceptar sends an update for the list number
    ''' shown.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        Call ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub
    ''' <summary>
    ''' Starting layout: only the key field, Buscar, Nuevo and Aceptar can be used. All values are
    ''' cleared to blank or zero-formatted defaults. Cancelar is disabled but stays visible.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtListaDePrecios.Enabled = True
        ' Resetting the key to 0 means a plain Aceptar is rejected until a positive number is
        ' typed or picked.
        txtListaDePrecios.Text = 0

        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""

        txtPorcentaje.Enabled = False
        txtPorcentaje.Text = "0.00"

        cmbSigno.Enabled = False
        cmbSigno.Text = ""

        chkOpcionDePrecio.Enabled = False
        chkOpcionDePrecio.Checked = False

        txtCantidadDeProducto.Enabled = False
        txtCantidadDeProducto.Text = "0.000"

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
    ''' Layout for a record that was looked up: every field is read-only, and only Modificar, Borrar
    ''' and Cancelar are offered.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtListaDePrecios.Enabled = False

        txtDescripcion.Enabled = False

        txtPorcentaje.Enabled = False

        cmbSigno.Enabled = False

        chkOpcionDePrecio.Enabled = False
        txtCantidadDeProducto.Enabled = False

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
    ''' Layout for adding or modifying: the data fields are editable and Aceptar saves them. The key
    ''' stays locked because a new list's number comes back from the database, and an existing one
    ''' must not change.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtListaDePrecios.Enabled = False

        txtDescripcion.Enabled = True

        txtPorcentaje.Enabled = True

        cmbSigno.Enabled = True

        chkOpcionDePrecio.Enabled = True
        txtCantidadDeProducto.Enabled = True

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
    ''' Same button set as the add/modify layout, except that every data field stays read-only.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtListaDePrecios.Enabled = False
        txtDescripcion.Enabled = False
        txtPorcentaje.Enabled = False

        cmbSigno.Enabled = False

        chkOpcionDePrecio.Enabled = False
        txtCantidadDeProducto.Enabled = False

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
    ''' The key shows 0 while adding, because GrabarRegistro learns the real list number from the
    ''' Llave column it gets back.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnNuevo.Click
        Call ControlesAgregaModifica()
        txtListaDePrecios.Text = 0
        txtDescripcion.Focus()
        ProcesoDeOperacion = AgregandoRegistro
    End Sub

    Private Sub txtListaDePrecios_KeyDown(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyEventArgs) _
                                   Handles txtListaDePrecios.KeyDown

        If e.KeyCode = Keys.F2 Then
        End If

    End Sub
    ''' <summary>
    ''' Enter acts as Aceptar, so it either looks up or saves depending on the state. Every other
    ''' key is passed, upper-cased, to SoloNumeros, and a returned 0 cancels the keystroke.
    ''' </summary>
    Private Sub txtListaDePrecios_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                    Handles txtListaDePrecios.KeyPress

        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))
        Select Case KeyAscii
            Case 13
                Call btnAceptar_Click(sender, e)

            Case Else
                KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
                If KeyAscii = 0 Then
                    e.Handled = True
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Only the description is required. Percentage, sign and quantity are converted or defaulted
    ''' later by GrabarRegistro.
    ''' </summary>
    Public Function ValidarInformacionIntroducida() As Boolean
        Dim bDatosOK As Boolean = True
        'validar la llave
        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", _
                   vbExclamation + vbOKOnly, _
                   "DESCRIPCION DE DOCUMENTO")
            bDatosOK = False
        Else

        End If

        Return bDatosOK
    End Function
    ''' <summary>
    ''' Converts the form into typed values: a blank description or sign becomes Nothing, and a
    ''' non-numeric percentage or quantity becomes 0. It sends them with the user and today's date,
    ''' then reads Resultado and Llave from the reply. It returns False after showing an error
    ''' message when there is no row or Resultado is not OK.
    ''' </summary>
    Public Function GrabarRegistro() As Boolean
        Dim bContinua As Boolean = True
        Dim lRes As Integer
        'Especificamos variables para instanciar el proceso de alta
        Dim rsNuevoDoc As SqlClient.SqlDataReader = Nothing

        Dim pDescripcion As Object = Nothing
        Dim pPorcentaje As Decimal = 0.0
        Dim pSigno As Object = Nothing
        Dim pMostrarComoOpcionDePrecio As Boolean = False
        Dim pCantidadDeProducto As Decimal = 0.0

        If Len(txtDescripcion.Text.Trim) > 0 Then pDescripcion = txtDescripcion.Text.Trim
        If IsNumeric(txtPorcentaje.Text) Then pPorcentaje = CDec(txtPorcentaje.Text)
        If Len(cmbSigno.Text.Trim) > 0 Then pSigno = cmbSigno.Text.Trim

        ' The sign only flips a positive percentage. For example, 5 with "-" is sent as -5, while
        ' a typed -5 stays -5 whatever the sign says.
        If pPorcentaje > 0 Then
            If pSigno = "-" Then pPorcentaje = pPorcentaje * (-1)
        End If

        pMostrarComoOpcionDePrecio = chkOpcionDePrecio.Checked
        If IsNumeric(txtCantidadDeProducto.Text) Then pCantidadDeProducto = CDec(txtCantidadDeProducto.Text)
        ' The date goes as yyyy-MM-dd text, for example 2021-03-05, so it does not depend on the
        ' display format used in txtFecha.
        rsNuevoDoc = oMantPG.GrabarPorcGenerales(pBaseDeDatos, pServidor,
                                                     pDescripcion,
                                                     pPorcentaje, pSigno,
                                                     pMostrarComoOpcionDePrecio,
                                                     pCantidadDeProducto,
                                                     pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))

        If rsNuevoDoc.HasRows Then
            rsNuevoDoc.Read()
            If rsNuevoDoc.Item("Resultado") = "OK" Then
                lRes = rsNuevoDoc.Item("Llave")
                If lRes = 0 Then
                    ' Llave 0 is the base list. The message depends on whether a percentage above
                    ' zero was typed; under Option Strict Off the text is compared as a number
                    ' here.
                    If txtPorcentaje.Text > 0 Then
                        MsgBox("Se ha creado la lista 0 o Lista base. El porcentaje se ha establecido en 0.00.", vbExclamation + vbOKOnly, "REGISTRANDO LISTA 0 (LISTA BASE)")
                    Else
                        MsgBox("Se ha creado la lista 0 o Lista base.", vbExclamation + vbOKOnly, "REGISTRANDO LISTA 0 (LISTA BASE)")
                    End If
                Else
                    MsgBox("Se ha creado la lista [" & lRes & "] correctamente.", vbExclamation + vbOKOnly, "REGISTRANDO PORCENTAJE DE LISTA DE PRECIOS")
                End If

            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
                bContinua = False
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
            bContinua = False
        End If


        rsNuevoDoc.Close()
        Return bContinua

    End Function
    ''' <summary>
    ''' Sends the control texts as they are, without the Nothing and zero defaults or the sign
    ''' negation that GrabarRegistro applies. It has no declared return type, so it returns a
    ''' Boolean boxed as Object, which the caller stores in a Boolean.
    ''' </summary>
    Public Function RegrabarRegistro()
        Dim bContinua As Boolean = True
        Dim lRes As Integer = 0
        Dim lNumero As Object = Nothing
        Dim rsNuevoDoc As SqlClient.SqlDataReader = Nothing

        rsNuevoDoc = oMantPG.RegrabarPorcGenerales(pBaseDeDatos, pServidor,
                                              txtListaDePrecios.Text,
                                              txtDescripcion.Text.Trim,
                                              txtPorcentaje.Text, cmbSigno.Text,
                                               chkOpcionDePrecio.Checked,
                                               txtCantidadDeProducto.Text,
                                               pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))


        If rsNuevoDoc.HasRows Then
            rsNuevoDoc.Read()
            If rsNuevoDoc.Item("Resultado") = "OK" Then
                MsgBox("La Lista [" & txtListaDePrecios.Text.Trim & "] se actualizo correctamente.", vbInformation + vbOKOnly, "REGISTRO ACTUALIZADO")
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
                bContinua = False
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
            bContinua = False
        End If


        rsNuevoDoc.Close()
        Return bContinua
    End Function
    ''' <summary>
    ''' Returns 0 when the reply's first row has Resultado OK, and 1 when it has another value or
    ''' there is no row; btnBorrar_Click branches on this code.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        Dim lRes As Integer = 0
        Dim rsBorrado As SqlClient.SqlDataReader = Nothing

        rsBorrado = oMantPG.BorrarDatosPorcGenerales(pBaseDeDatos, pServidor, txtListaDePrecios.Text)


        If rsBorrado.HasRows Then
            rsBorrado.Read()
            If rsBorrado.Item("Resultado") = "OK" Then
                lRes = 0
            Else
                lRes = 1
            End If
        Else
            lRes = 1
        End If
        rsBorrado.Close()
        Return lRes
    End Function
    ''' <summary>
    ''' The host calls this after setting the connection properties, so that the form opens in the
    ''' lookup step.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        txtDescripcion.Text = ""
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

    ''' <summary>
    ''' Mirrors the check state in the caption, showing Si or No.
    ''' </summary>
    Private Sub chkOpcionDePrecio_CheckedChanged(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) _
                                                 Handles chkOpcionDePrecio.CheckedChanged
        If chkOpcionDePrecio.CheckState = CheckState.Checked Then
            chkOpcionDePrecio.Text = "Si"
        Else
            chkOpcionDePrecio.Text = "No"
        End If

    End Sub

    ''' <summary>
    ''' The active key field is painted yellow, and white again when it loses focus.
    ''' </summary>
    Private Sub txtListaDePrecios_GotFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles txtListaDePrecios.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtListaDePrecios_LostFocus(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles txtListaDePrecios.LostFocus
        ' The text is checked before the background is restored.
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' One handler covers the three editable data fields, so they share the same yellow highlight
    ''' as the key field.
    ''' </summary>
    Private Sub GotFocusEnCamposDeCaptura_GotFocus(ByVal sender As Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles txtDescripcion.GotFocus, _
                                                            txtCantidadDeProducto.GotFocus, _
                                                            txtPorcentaje.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Restores the white background on the same three fields when they lose focus.
    ''' </summary>
    Private Sub txtDescripcion_LostFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles txtDescripcion.LostFocus, _
                                                 txtCantidadDeProducto.LostFocus, _
                                                 txtPorcentaje.LostFocus

        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
End Class
