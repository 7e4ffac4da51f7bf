''' <summary>
''' Edits currency-type records (description, buy and sell exchange values, ten banknote and ten
''' coin amounts, and a significance flag) through a small state machine kept in ProcesoDeOperacion.
''' A lookup by key loads the row into the shared reader rsMantTipoDeMoneda and copies it to the
''' form. The key can be typed, or picked with F2 or Buscar from the AVI011MON search dialog. After
''' a lookup the form switches to a view layout that offers Modificar and Borrar. Nuevo and
''' Modificar unlock the fields, and Aceptar then validates and inserts or updates through
''' clsMantTpoDeMoneda. Three Controles routines define the idle, editing and viewing layouts, and
''' each handler pairs one of them with the matching state code.
''' </summary>
Public Class ucTiposDeMoneda
    Dim Cargando As Boolean = True
    Dim pAlmacen As Integer = 0
    Dim pNombreDeUsuario As String = "" 'nombre del usuario que ingresó
    Dim pServidor As String = "" 'servidor de la base de datos a conectar
    Dim pBaseDeDatos As String = "" 'basededatos utilizada
    Dim oMantTipoDeMoneda As New evdeRia.clsMantTpoDeMoneda 'clase maestro de tipos de moneda
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales 'clase procesos generales
    ''' <summary>
    ''' Shared reader that holds the last lookup result. MoverDatosRsAFormulario reads its current
    ''' row, so Read() must have positioned it first. GrabarRegistro reassigns it to the
    ''' consecutive-number query, so after an insert it no longer holds a looked-up currency.
    ''' </summary>
    Dim rsMantTipoDeMoneda As SqlClient.SqlDataReader = Nothing 'recordset de maestro de tipos de moneda
    ''' <summary>
    ''' Starts at 0, which is EnEspera, so Aceptar performs a lookup until Nuevo or Modificar
    ''' changes the state. The success and cancel paths set it back to EnEspera.
    ''' </summary>
    Private ProcesoDeOperacion As Integer 'indica el proceso que esat realizando el usuario, buscando o agregando
    ''' <summary>
    ''' State codes for ProcesoDeOperacion. btnAceptar_Click branches on EnEspera, AgregandoRegistro
    ''' and ModificandoRegistro, and btnCancelar_Click branches on BorrandoRegistro.
    ''' </summary>
    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4
    ''' <summary>
    ''' Opens the search dialog on AVI011MON, keyed by the "Tipo de moneda" column. When a positive
    ''' record number comes back, it puts the key and description on the form and runs Aceptar,
    ''' which loads the full row only while the state is EnEspera.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim oFormaBuscar As New frmBuscar
        With oFormaBuscar
            .UcBuscar1.BaseDeDatos = BaseDeDatos
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "AVI011MON"
            .UcBuscar1.CampoLlave = "Tipo de moneda"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            ' ShowDialog cannot be called on a form that is already visible, so Visible is cleared
            ' first. The call blocks until the dialog closes, so the selection below is read only
            ' after the user has finished.
            .Visible = False
            .ShowDialog(Me)
            Try
                ' A non-numeric or zero result means nothing was chosen, and the form is left as
                ' it was.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        tbMoneda.Text = .UcBuscar1.NumeroDeRegistro
                        tbNombre.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                ' Covers failures in reading the selection and in the Aceptar lookup alike.
                ' Clearing tbMoneda fires tbMoneda_TextChanged, which turns the empty text back
                ' into 0.
                tbMoneda.Text = ""
                tbNombre.Text = ""
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' after its values have been read.
        oFormaBuscar.Dispose()
    End Sub
    ''' <summary>
    ''' Unlocks the loaded record's fields for editing but keeps tbMoneda disabled, so
    ''' RegrabarRegistro updates the key that is currently displayed.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        tbNombre.Focus()
    End Sub
    ''' <summary>
    ''' Acts on ProcesoDeOperacion. In EnEspera it looks up the key in tbMoneda. In the add or
    ''' modify states it validates and saves, and it returns to the idle layout only when the save
    ''' reports a result above 0.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If ProcesoDeOperacion = EnEspera Then       'En condiciones normales, el sistema busca la moneda indicada por el usuario
            ' The text is compared as a number, which relies on tbMoneda_TextChanged keeping the
            ' box numeric. A negative key such as -3 skips the query and shows the message below.
            If tbMoneda.Text >= 0 Then
                rsMantTipoDeMoneda = oMantTipoDeMoneda.ConsultaDatosTipoDeMoneda(pBaseDeDatos, pServidor, tbMoneda.Text) 'se buscan los datos de la moneda
                If rsMantTipoDeMoneda.HasRows Then      'si es que la moneda existe
                    ' Read moves to the first returned row, and MoverDatosRsAFormulario copies
                    ' whatever row the reader is on.
                    rsMantTipoDeMoneda.Read()
                    MoverDatosRsAFormulario()           'se mueve del recordset al formulario la informacion del moneda
                    ControlesEnOperacion()              'se da la estructura al formulario para que el usuario pueda realizar sus funciones
                    btnModificar.Focus()
                Else                                    'si no existe la moneda buscada
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "REGISTRO NO ENCONTRADO")
                    ' Resets the key to 0 so the box holds a number for the next attempt.
                    tbMoneda.Text = 0
                    tbMoneda.Focus()
                End If
            Else
                MsgBox("Debe digitar un número de tipo de moneda", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "TIPO DE MONEDA")
            End If
        Else
            If ProcesoDeOperacion = AgregandoRegistro Then 'Cuando el usuario esta agregando registros nuevos a la base de datos
                If ValidarInformacionIntroducida() Then
                    ' GrabarRegistro returns the new key, or 0 when the insert reports NOK or
                    ' returns no rows. On 0 the form stays in add mode and keeps the user's data.
                    If GrabarRegistro() > 0 Then
                        ControlesInicioOperacion()
                        ProcesoDeOperacion = EnEspera
                    End If
                End If
            ElseIf ProcesoDeOperacion = ModificandoRegistro Then 'Cuando el usuario esta modificando un registro
                If ValidarInformacionIntroducida() Then
                    ' RegrabarRegistro returns 1 only on success. On 0 the form stays in modify
                    ' mode and keeps the edits.
                    If RegrabarRegistro() > 0 Then
                        ControlesInicioOperacion()
                        ProcesoDeOperacion = EnEspera
                        tbMoneda.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with No as the default button. On Yes it deletes the displayed key
    ''' through BorrarRegistro and interprets the returned code. On No it redisplays the reader's
    ''' current row and returns to the view layout.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim Resp As String
        Resp = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & _
                      "Esto podría llevarse algo de tiempo" & vbCrLf & _
                      "desea continuar con la operación...?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")
        If Resp = vbYes Then
            Cursor = Windows.Forms.Cursors.WaitCursor
            ' The state is set before the delete so that a later Cancelar restores the record view
            ' instead of clearing the form.
            ProcesoDeOperacion = BorrandoRegistro
            Dim lnBorrado As Long
            lnBorrado = BorrarRegistro()
            ' This specific return value is handled as the related-records case described in the
            ' message, and the view layout comes back. A return of 0 means the record was deleted.
            ' Any other value shows no message and leaves the state at BorrandoRegistro, so
            ' Cancelar then reloads the record view.
            If lnBorrado = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbCrLf & "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            ElseIf lnBorrado = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                ControlesInicioOperacion()
                tbMoneda.Focus()
            End If
            Cursor = Windows.Forms.Cursors.Default
        Else
            ' Rewrites the form from the reader's current row so that the view matches the stored
            ' record before Modificar is offered again.
            MoverDatosRsAFormulario()           'se mueve del recordset al formulario la informacion del moneda
            ControlesEnOperacion()              'se da la estructura al formulario para que el usuario pueda realizar sus funciones
            ProcesoDeOperacion = EnEspera
            btnModificar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On Error Resume Next lets the remaining steps run even if one of them fails. From
    ''' BorrandoRegistro it restores the record view. From any other state it returns to the idle
    ''' layout, which leaves tbMoneda's current text in place.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        On Error Resume Next
        If ProcesoDeOperacion = BorrandoRegistro Then
            MoverDatosRsAFormulario()           'se mueve del recordset al formulario la informacion del moneda
            ControlesEnOperacion()              'se da la estructura al formulario para que el usuario pueda realizar sus funciones
            ProcesoDeOperacion = EnEspera
            btnModificar.Focus()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
        End If
    End Sub
    ''' <summary>
    ''' The key is set to 0 only as a placeholder. The real key is computed by GrabarRegistro at
    ''' save time, because tbMoneda is disabled during an add.
    ''' </summary>
    Private Sub btnNuevoRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ControlesAgregaModifica()
        tbMoneda.Text = 0
        tbNombre.Focus()
        ProcesoDeOperacion = AgregandoRegistro 'se indica que el proceso actual es insertar registros nuevos
    End Sub
    Private Sub btnCancelar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnCancelar.KeyPress
        ' Asc of the upper-cased character gives the key code, and 9 is Tab. The Tab key sends the
        ' user back to the description while it is editable.
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))   'se estan capturando los eventos del teclado
        If KeyAscii = 9 Then  'tecla tabulador
            If tbNombre.Enabled = True Then             'el tabulador manda el foco a la descripcion
                tbNombre.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filters keys typed in the amount fields. ESC and Enter pass through untouched. Every other
    ''' character goes to oProcGenerales.SoloNumeros, and a 0 result marks the key as handled so it
    ''' never reaches the text box.
    ''' </summary>
    Private Sub CamposNumericos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles tbValorDeCompra.KeyPress, tbValorDeVenta.KeyPress, tbBilletes1.KeyPress,
                tbBilletes2.KeyPress, tbBilletes3.KeyPress, tbBilletes4.KeyPress,
                tbBilletes5.KeyPress, tbBilletes6.KeyPress, tbBilletes7.KeyPress,
                tbBilletes8.KeyPress, tbBilletes9.KeyPress, tbBilletes10.KeyPress,
                tbMonedas1.KeyPress, tbMonedas2.KeyPress, tbMonedas3.KeyPress,
                tbMonedas4.KeyPress, tbMonedas5.KeyPress, tbMonedas6.KeyPress,
                tbMonedas7.KeyPress, tbMonedas8.KeyPress, tbMonedas9.KeyPress,
                tbMonedas10.KeyPress
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar)) 'se trapan los eventos de teclas presionadas en el control
        If KeyAscii = 27 Then 'Presionó la tecla de ESC
        ElseIf KeyAscii = 13 Then 'presionó la tecla enter
            Exit Sub
        Else
            KeyAscii = oProcGenerales.SoloNumeros(KeyAscii, True) 'se intenta digitar algo diferente a numeros
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter in the key box runs Aceptar, so in EnEspera it performs the same lookup as the button.
    ''' </summary>
    Private Sub tbMoneda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles tbMoneda.KeyPress
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar)) 'se controlan los eventos de teclado
        If KeyAscii = 13 Then  'tecla enter
            btnAceptar_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' F2 in the key box opens the same search dialog as btnBuscar.
    ''' </summary>
    Private Sub tbMoneda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles tbMoneda.KeyDown
        If e.KeyCode = Global.System.Windows.Forms.Keys.F2 Then 'Se presiona F2 para abrir la ventana de búsquedas
            btnBuscar_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Shows the flag's value, Si or No, as the checkbox caption. The caption also follows changes
    ''' made in code by ControlesInicioOperacion and MoverDatosRsAFormulario.
    ''' </summary>
    Private Sub chbValorSignificativo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbValorSignificativo.CheckedChanged
        If chbValorSignificativo.Checked Then
            chbValorSignificativo.Text = "Si"
        Else
            chbValorSignificativo.Text = "No"
        End If
    End Sub
    ''' <summary>
    ''' Highlights the focused numeric box in yellow, and CamposNumericos_LostFocus paints it white
    ''' again.
    ''' </summary>
    Private Sub CamposNumericos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tbMoneda.GotFocus, tbValorDeCompra.GotFocus, tbValorDeVenta.GotFocus, tbBilletes1.GotFocus,
                tbBilletes2.GotFocus, tbBilletes3.GotFocus, tbBilletes4.GotFocus,
                tbBilletes5.GotFocus, tbBilletes6.GotFocus, tbBilletes7.GotFocus,
                tbBilletes8.GotFocus, tbBilletes9.GotFocus, tbBilletes10.GotFocus,
                tbMonedas1.GotFocus, tbMonedas2.GotFocus, tbMonedas3.GotFocus,
                tbMonedas4.GotFocus, tbMonedas5.GotFocus, tbMonedas6.GotFocus,
                tbMonedas7.GotFocus, tbMonedas8.GotFocus, tbMonedas9.GotFocus,
                tbMonedas10.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub
    ''' <summary>
    ''' Applies the same highlight to the description and selects its text so that typing replaces
    ''' it. sender is declared as Object, so SelectAll is resolved late, at run time.
    ''' </summary>
    Private Sub tbNombre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tbNombre.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        sender.selectall()
    End Sub
    Private Sub CamposNumericos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tbMoneda.LostFocus, tbMonedas10.LostFocus, tbMonedas9.LostFocus, tbMonedas8.LostFocus, tbMonedas7.LostFocus,
                tbMonedas6.LostFocus, tbMonedas5.LostFocus, tbMonedas4.LostFocus,
                tbMonedas3.LostFocus, tbMonedas2.LostFocus, tbMonedas1.LostFocus,
                tbBilletes1.LostFocus, tbBilletes10.LostFocus, tbBilletes2.LostFocus,
                tbBilletes3.LostFocus, tbBilletes4.LostFocus, tbBilletes5.LostFocus,
                tbBilletes6.LostFocus, tbBilletes7.LostFocus, tbBilletes8.LostFocus,
                tbBilletes9.LostFocus, tbValorDeCompra.LostFocus, tbValorDeVenta.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
    ''' <summary>
    ''' Keeps every numeric box parseable: any text that IsNumeric rejects, including empty text,
    ''' becomes 0, and focus returns to that box. For example, if the user deletes "150" in
    ''' tbBilletes3, the empty text fails and is replaced with 0. That assignment fires this handler
    ''' again, and the second pass succeeds. btnAceptar_Click relies on this when it compares
    ''' tbMoneda as a number.
    ''' </summary>
    Private Sub tbMoneda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMoneda.TextChanged, tbBilletes10.TextChanged, tbBilletes9.TextChanged, tbBilletes8.TextChanged, tbBilletes7.TextChanged, tbBilletes6.TextChanged, tbBilletes5.TextChanged, tbBilletes4.TextChanged, tbBilletes3.TextChanged, tbBilletes2.TextChanged, tbBilletes1.TextChanged, tbMonedas10.TextChanged, tbMonedas9.TextChanged, tbMonedas8.TextChanged, tbMonedas7.TextChanged, tbMonedas6.TextChanged, tbMonedas5.TextChanged, tbMonedas4.TextChanged, tbMonedas3.TextChanged, tbMonedas2.TextChanged, tbMonedas1.TextChanged, tbValorDeVenta.TextChanged, tbValorDeCompra.TextChanged
        If Not IsNumeric(sender.Text) Then
            sender.Text = 0
            sender.focus()
            ' DoEvents lets the pending focus and repaint messages run before the handler returns.
            Application.DoEvents()
        End If
    End Sub

    'funcion para borrar el moneda llave de la base de datos
    Public Function BorrarRegistro() As Long
        ' Returns the data class's code as-is. btnBorrar_Click reads 0 as deleted and one specific
        ' negative code as the related-records case.
        BorrarRegistro = oMantTipoDeMoneda.BorrarDatosTipoDeMoneda(pBaseDeDatos, pServidor, tbMoneda.Text)
    End Function

    'funcion general para validar la informacion introducida por el usuario
    Private Function ValidarInformacionIntroducida() As Boolean
        ' Only the description is required, since the amount boxes are kept numeric by the
        ' TextChanged handler. On failure it shows the message, sends focus to tbNombre, and the
        ' caller skips the save.
        ValidarInformacionIntroducida = True
        If tbNombre.Text = "" Then
            MsgBox("Debe describir un Tipo de moneda.", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "TIPO DE MONEDA")
            ValidarInformacionIntroducida = False
            tbNombre.Focus() 'se manda el foco a la descripcion
        Else
            ValidarInformacionIntroducida = True
        End If
    End Function

    'funcion para grabar un nuevo registro
    Public Function GrabarRegistro() As Long
        ' The new key is the highest existing key plus one, as reported by
        ' ConsecutivoTipoDeMoneda. If that row holds 7, the record is saved as 8, and with no rows
        ' it becomes 1. The function returns the new key on success, or 0 (the Long default) when
        ' the result row says NOK or no row comes back.
        Dim lnTipoDeMoneda As Long = 0
        Dim lnNumeroMaximoMoneda As Long = 0
        Dim rsTemporal As SqlClient.SqlDataReader = Nothing

        ' Reuses the shared reader field, which replaces any row loaded by a previous lookup.
        rsMantTipoDeMoneda = oMantTipoDeMoneda.ConsecutivoTipoDeMoneda(pBaseDeDatos, pServidor) 'se calcula el consecutivo

        If rsMantTipoDeMoneda.HasRows Then
            rsMantTipoDeMoneda.Read()
            lnNumeroMaximoMoneda = rsMantTipoDeMoneda("Tipo de moneda") + 1
        Else
            lnNumeroMaximoMoneda = 1
        End If


        ' Sends the trimmed description, the raw text of every amount box, the trimmed user name,
        ' today's date formatted yyyy/MM/dd, and the checkbox CheckState (0 unchecked, 1 checked).
        rsTemporal = oMantTipoDeMoneda.GrabarDatosTipoDeMoneda(pBaseDeDatos, pServidor, CInt(lnNumeroMaximoMoneda), tbNombre.Text.Trim, tbValorDeCompra.Text, tbValorDeVenta.Text, tbBilletes1.Text, tbBilletes2.Text, tbBilletes3.Text, tbBilletes4.Text, tbBilletes5.Text, tbBilletes6.Text, tbBilletes7.Text, tbBilletes8.Text, tbBilletes9.Text, tbBilletes10.Text, tbMonedas1.Text, tbMonedas2.Text, tbMonedas3.Text, tbMonedas4.Text, tbMonedas5.Text, tbMonedas6.Text, tbMonedas7.Text, tbMonedas8.Text, tbMonedas9.Text, tbMonedas10.Text, Trim(pNombreDeUsuario), Format(Now, "yyyy/MM/dd"), chbValorSignificativo.CheckState)

        ' The outcome is read from the "Resultado" column of the first returned row, and anything
        ' other than NOK counts as success.
        If rsTemporal.HasRows Then
            rsTemporal.Read()
            If rsTemporal("Resultado") = "NOK" Then
                MsgBox("Error " & Err.Number & " al regrabar el registro " & vbCrLf & vbCrLf & _
                       "El registro no se ha actualizado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ERROR AL REGRABAR")
            Else
                MsgBox("El registro se grabo con el numero " & lnNumeroMaximoMoneda, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "REGISTRO GRABADO")
                GrabarRegistro = lnNumeroMaximoMoneda
            End If
        End If
    End Function

    'funcion para regrabar un registro existente
    Public Function RegrabarRegistro() As Long
        ' Updates the record keyed by tbMoneda, sending the same field list as GrabarRegistro. It
        ' returns 1 when the result row is not NOK, and 0 when it is NOK or no row comes back.
        Dim rsTemporal As SqlClient.SqlDataReader = Nothing
        RegrabarRegistro = 0
        rsTemporal = oMantTipoDeMoneda.RegrabarDatosTipoDeMoneda(pBaseDeDatos, pServidor, tbMoneda.Text, tbNombre.Text.Trim, tbValorDeCompra.Text, tbValorDeVenta.Text, tbBilletes1.Text, tbBilletes2.Text, tbBilletes3.Text, tbBilletes4.Text, tbBilletes5.Text, tbBilletes6.Text, tbBilletes7.Text, tbBilletes8.Text, tbBilletes9.Text, tbBilletes10.Text, tbMonedas1.Text, tbMonedas2.Text, tbMonedas3.Text, tbMonedas4.Text, tbMonedas5.Text, tbMonedas6.Text, tbMonedas7.Text, tbMonedas8.Text, tbMonedas9.Text, tbMonedas10.Text, Trim(pNombreDeUsuario), Format(Now, "yyyy/MM/dd"), chbValorSignificativo.CheckState)
        If rsTemporal.HasRows Then
            rsTemporal.Read()
            If rsTemporal("Resultado") = "NOK" Then
                MsgBox("Error " & Err.Number & " al regrabar el registro " & vbCrLf & vbCrLf & _
                       "El registro no se ha actualizado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ERROR AL REGRABAR")
            Else
                MsgBox("El registro se ha actualizado correctamente", MsgBoxStyle.Information, "REGISTRO ACTUALIZADO")
                RegrabarRegistro = 1
            End If
        End If
    End Function
    'inicializa el control y le establece los valores iniciales
    Public Sub InicializarControl()
        ' Puts the form in the idle layout with lookup enabled. Later data calls use Servidor and
        ' BaseDeDatos, so the host sets them before any lookup.
        ControlesInicioOperacion()
        tbMoneda.Text = 0 ' Aceptar compara la llave como número; vacía no se convierte.
    End Sub

    'funcion para los controles.
    Private Sub ControlesInicioOperacion()              'restringe los controles cuando no se está efectuando ninguna operacion
        ' In the idle layout only the key box and the Buscar, Nuevo and Aceptar buttons are
        ' usable. All amounts reset to 0 and the audit fields are cleared. tbMoneda keeps its text
        ' here, so callers that need 0, such as InicializarControl, set it themselves.
        tbNombre.Text = ""                          'se inicializan los controles

        tbMoneda.Enabled = True                     'tipo de moneda llave
        tbValorDeCompra.Enabled = False
        tbValorDeVenta.Enabled = False
        tbBilletes1.Enabled = False
        tbBilletes2.Enabled = False
        tbBilletes3.Enabled = False
        tbBilletes4.Enabled = False
        tbBilletes5.Enabled = False
        tbBilletes6.Enabled = False
        tbBilletes7.Enabled = False
        tbBilletes8.Enabled = False
        tbBilletes9.Enabled = False
        tbBilletes10.Enabled = False
        tbMonedas1.Enabled = False
        tbMonedas2.Enabled = False
        tbMonedas3.Enabled = False
        tbMonedas4.Enabled = False
        tbMonedas5.Enabled = False
        tbMonedas6.Enabled = False
        tbMonedas7.Enabled = False
        tbMonedas8.Enabled = False
        tbMonedas9.Enabled = False
        tbMonedas10.Enabled = False
        chbValorSignificativo.Enabled = False
        tbValorDeCompra.Text = 0
        tbValorDeVenta.Text = 0
        tbBilletes1.Text = 0
        tbBilletes2.Text = 0
        tbBilletes3.Text = 0
        tbBilletes4.Text = 0
        tbBilletes5.Text = 0
        tbBilletes6.Text = 0
        tbBilletes7.Text = 0
        tbBilletes8.Text = 0
        tbBilletes9.Text = 0
        tbBilletes10.Text = 0
        tbMonedas1.Text = 0
        tbMonedas2.Text = 0
        tbMonedas3.Text = 0
        tbMonedas4.Text = 0
        tbMonedas5.Text = 0
        tbMonedas6.Text = 0
        tbMonedas7.Text = 0
        tbMonedas8.Text = 0
        tbMonedas9.Text = 0
        tbMonedas10.Text = 0
        chbValorSignificativo.Checked = False
        tbUsuario.Text = ""
        tbFechaDeActualizacion.Text = ""
        btnBuscar.Enabled = True
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
    End Sub
    Private Sub ControlesAgregaModifica()       'restringe los controles cuando se va a agregar o modificar
        ' In the editing layout the key box is locked so it cannot change during an add or modify,
        ' and every data field is unlocked. Only Aceptar and Cancelar stay usable, and Buscar
        ' remains visible but disabled.
        tbMoneda.Enabled = False
        tbNombre.Enabled = True
        tbValorDeCompra.Enabled = True
        tbValorDeVenta.Enabled = True
        tbBilletes1.Enabled = True
        tbBilletes2.Enabled = True
        tbBilletes3.Enabled = True
        tbBilletes4.Enabled = True
        tbBilletes5.Enabled = True
        tbBilletes6.Enabled = True
        tbBilletes7.Enabled = True
        tbBilletes8.Enabled = True
        tbBilletes9.Enabled = True
        tbBilletes10.Enabled = True
        tbMonedas1.Enabled = True
        tbMonedas2.Enabled = True
        tbMonedas3.Enabled = True
        tbMonedas4.Enabled = True
        tbMonedas5.Enabled = True
        tbMonedas6.Enabled = True
        tbMonedas7.Enabled = True
        tbMonedas8.Enabled = True
        tbMonedas9.Enabled = True
        tbMonedas10.Enabled = True
        chbValorSignificativo.Enabled = True
        btnBuscar.Enabled = False
        btnBuscar.Visible = True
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

    'funcion para pasar los datos del recordset al formulario
    Private Sub MoverDatosRsAFormulario()       'mueve la informacion del recordset al formulario
        ' Requires rsMantTipoDeMoneda to be on a row returned by the lookup, because every column
        ' is read by name from the current row. Amount columns are assigned directly, while the
        ' key, description, user and date are trimmed.
        tbMoneda.Text = Trim(rsMantTipoDeMoneda.Item("Tipo de moneda"))
        tbNombre.Text = rsMantTipoDeMoneda.Item("Descripcion").ToString.Trim
        tbValorDeCompra.Text = rsMantTipoDeMoneda.Item("Valor de cambio compra")
        tbValorDeVenta.Text = rsMantTipoDeMoneda.Item("Valor de cambio")
        tbBilletes1.Text = rsMantTipoDeMoneda.Item("Billete 1")
        tbBilletes2.Text = rsMantTipoDeMoneda.Item("Billete 2")
        tbBilletes3.Text = rsMantTipoDeMoneda.Item("Billete 3")
        tbBilletes4.Text = rsMantTipoDeMoneda.Item("Billete 4")
        tbBilletes5.Text = rsMantTipoDeMoneda.Item("Billete 5")
        tbBilletes6.Text = rsMantTipoDeMoneda.Item("Billete 6")
        tbBilletes7.Text = rsMantTipoDeMoneda.Item("Billete 7")
        tbBilletes8.Text = rsMantTipoDeMoneda.Item("Billete 8")
        tbBilletes9.Text = rsMantTipoDeMoneda.Item("Billete 9")
        tbBilletes10.Text = rsMantTipoDeMoneda.Item("Billete 10")
        tbMonedas1.Text = rsMantTipoDeMoneda.Item("Moneda 1")
        tbMonedas2.Text = rsMantTipoDeMoneda.Item("Moneda 2")
        tbMonedas3.Text = rsMantTipoDeMoneda.Item("Moneda 3")
        tbMonedas4.Text = rsMantTipoDeMoneda.Item("Moneda 4")
        tbMonedas5.Text = rsMantTipoDeMoneda.Item("Moneda 5")
        tbMonedas6.Text = rsMantTipoDeMoneda.Item("Moneda 6")
        tbMonedas7.Text = rsMantTipoDeMoneda.Item("Moneda 7")
        tbMonedas8.Text = rsMantTipoDeMoneda.Item("Moneda 8")
        tbMonedas9.Text = rsMantTipoDeMoneda.Item("Moneda 9")
        tbMonedas10.Text = rsMantTipoDeMoneda.Item("Moneda 10")
        ' IIf converts the "Valor significativo" column value to Boolean to set the checkbox,
        ' which in turn updates its Si or No caption.
        chbValorSignificativo.Checked = IIf(rsMantTipoDeMoneda.Item("Valor significativo"), True, False)
        tbUsuario.Text = rsMantTipoDeMoneda.Item("Usuario").ToString.Trim
        tbFechaDeActualizacion.Text = rsMantTipoDeMoneda.Item("Fecha de actualizacion").ToString.Trim
    End Sub

    Private Sub ControlesEnOperacion()          'habilita o restringe los controles del formulario en funcion de lo seleccionado
        ' The view layout follows a successful lookup. All fields are read-only, Nuevo and Aceptar
        ' are hidden, Modificar and Borrar are shown, and Cancelar returns to the idle layout.
        tbMoneda.Enabled = False
        tbNombre.Enabled = False
        tbValorDeCompra.Enabled = False
        tbValorDeVenta.Enabled = False
        tbBilletes1.Enabled = False
        tbBilletes2.Enabled = False
        tbBilletes3.Enabled = False
        tbBilletes4.Enabled = False
        tbBilletes5.Enabled = False
        tbBilletes6.Enabled = False
        tbBilletes7.Enabled = False
        tbBilletes8.Enabled = False
        tbBilletes9.Enabled = False
        tbBilletes10.Enabled = False
        tbMonedas1.Enabled = False
        tbMonedas2.Enabled = False
        tbMonedas3.Enabled = False
        tbMonedas4.Enabled = False
        tbMonedas5.Enabled = False
        tbMonedas6.Enabled = False
        tbMonedas7.Enabled = False
        tbMonedas8.Enabled = False
        tbMonedas9.Enabled = False
        tbMonedas10.Enabled = False
        chbValorSignificativo.Enabled = False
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
    End Sub
    Property Almacen() As Integer
        Get
            Almacen = pAlmacen
        End Get
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property
    ''' <summary>
    ''' The server and database names are passed to every clsMantTpoDeMoneda call and to the search
    ''' dialog.
    ''' </summary>
    Property Servidor() As String
        Get
            Servidor = pServidor
        End Get
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Property BaseDeDatos() As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property


    ''' <summary>
    ''' The user name is passed to the search dialog, and it is stored trimmed as the record's user
    ''' on insert and update.
    ''' </summary>
    Property NombreDeUsuario() As String
        Get
            NombreDeUsuario = pNombreDeUsuario
        End Get
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

End Class
