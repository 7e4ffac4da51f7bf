' Maintains legend records, each a header description with a grid of description lines, by reading
' and writing them through the oMantLeyendas object. ProcesoDeOperacion holds the current mode.
' The buttons change that mode and call one of the layout routines, which show or hide buttons and
' lock or unlock fields. Data comes back as SqlDataReaders that MoverDatosRsAFormulario copies
' into the text boxes and the fgDescripciones grid. GrabarRegistro and RegrabarRegistro send it
' back, the header first and then each grid line. Servidor, BaseDeDatos and NombreDeUsuario go
' into every database call, so the host sets them before the user presses any button;
' InicializarControl then puts the control in its idle layout.
Imports System.Data.SqlClient
Public Class ucLeyendas
    Private pServidor           As String
    Private pBaseDeDatos        As String
    Private pNombreDeUsuario    As String = ""
    ''' <summary>
    ''' Current mode, holding one of the constants below. It starts at 0, which is EnEspera;
    ''' btnAceptar_Click and btnCancelar_Click choose their branch from it.
    ''' </summary>
    Private ProcesoDeOperacion As Integer
    Private Const EnEspera = 0
    Private Const BuscandoRegistro = 1
    Private Const AgregandoRegistro = 2
    Private Const ModificandoRegistro = 3
    Private Const BorrandoRegistro = 4

    ''' <summary>
    ''' Column indexes in fgDescripciones. Row 0 is the grid's header row, so data rows start at
    ''' index 1 and Rows.Count = 1 means an empty grid.
    ''' </summary>
    Private Const gr_Numero         As Integer = 0
    Private Const gr_Descripcion    As Integer = 1
    Private Const gr_Columnas       As Integer = 2

    Private oMantLeyendas       As New evdeRia.clsMantLeyendas
    Dim oProcGrales             As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Reader shared by the lookup in btnAceptar_Click and the reload in btnBorrar_Click; each of
    ''' them closes it after use.
    ''' </summary>
    Private rsLeyendas          As SqlDataReader = Nothing

#Region "BOTONERA"

    ''' <summary>
    ''' Does a lookup by number in EnEspera, and validates and saves in the add and modify modes.
    ''' txtNumero's Enter key and btnBuscar also call it.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        Dim Resp        As Long
        Dim Validado    As Boolean = True
        Dim Grabado     As Boolean = True
        Dim Respuesta   As Object

        ' Grid editing is switched off in every mode. If a save fails it comes back only when the
        ' grid regains focus in an edit mode (see fgDescripciones_GotFocus).
        HabilitarFuncionesDelGrid(False)

        If ProcesoDeOperacion = EnEspera Then
            ' Val reads leading digits, so "12abc" gives 12, and an empty box gives 0, which shows
            ' the prompt instead of querying.
            If Val(txtNumero.Text) > 0 Then
                rsLeyendas = oMantLeyendas.ConsultaDatosLeyendas(pBaseDeDatos, pServidor, txtNumero.Text)
                If rsLeyendas.HasRows = True Then
                    MoverDatosRsAFormulario(rsLeyendas)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", vbExclamation + vbOKOnly, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
                ' The reader is closed on both branches, whether or not a record was found.
                rsLeyendas.Close()
            Else
                MsgBox("Debe digitar un código de documento", vbOKOnly + vbExclamation, "CÓDIGO DE DOCUMENTO")
                txtNumero.Focus()
            End If
            ' Returns here so the lookup never reaches the save branches.
            Exit Sub
            
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            ' If validation or saving fails, the layout stays as it is, so the user can correct the
            ' data and press Aceptar again. Once the header is saved, GrabarRegistro switches the
            ' mode to ModificandoRegistro so a retry updates that header.
            Validado = ValidarInformacionIntroducida()
            If Validado Then
                Grabado = GrabarRegistro()
                If Grabado Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If

        ElseIf ProcesoDeOperacion = ModificandoRegistro Then
            ' A failed update leaves the mode and layout unchanged, so the user can correct the
            ' data and press Aceptar again.
            Validado = ValidarInformacionIntroducida()
            If Validado Then
                Grabado = RegrabarRegistro()
                If Grabado Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Each row of the reader repeats the header fields and carries at most one line. The first row
    ''' fills the text boxes, and each row with a non-null Renglon adds one grid row. For example, a
    ''' header with three lines gives three rows: the text boxes are filled once and the grid gets
    ''' rows 1 to 3.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlDataReader)
        Dim PrimerMovimiento As Boolean = True
        ' Three-element blank row used as the template for AddItem; its cells are filled by index
        ' right after.
        Dim renglon(2) As Object
        Dim i As Integer

        ' Drops every data row left from the previous record and keeps only the header row.
        fgDescripciones.Rows.Count = 1

        If rsData.HasRows Then
            Do While rsData.Read
                If PrimerMovimiento Then
                    txtDescripcion.Text = Trim(rsData("Descripcion")) 
                    If IsDBNull(rsData("Usuario")) Then
                        txtUsuario.Text = ""
                    Else
                        txtUsuario.Text = rsData("Usuario")
                    End If
                    If IsDBNull(rsData("Fecha de actualizacion")) Then
                        txtFecha.Text = ""
                    Else
                        ' The date is shown as dd/MM/yyyy, while the save methods send the current
                        ' date as yyyy-MM-dd.
                        txtFecha.Text = Format(CDate(rsData("Fecha de actualizacion")), "dd/MM/yyyy")
                    End If
                    PrimerMovimiento = False
                End If

                If Not IsDBNull(rsData("Renglon")) Then

                    fgDescripciones.AddItem(renglon)
                    ' Index of the row AddItem has just appended.
                    i = fgDescripciones.Rows.Count - 1
                    fgDescripciones.Item(i, gr_Numero) = rsData("Renglon")
                    fgDescripciones.Item(i, gr_Descripcion) = rsData("DescripcionLeyenda")
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes it deletes and acts on the code
    ''' from BorrarRegistro. On No it reloads the record as it is stored.
    ''' </summary>
    Private Sub btnBorrar_Click(sender As System.Object, e As System.EventArgs) Handles btnBorrar.Click

        Dim Respuesta As String
        Respuesta = MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & _
                           "Esto podría llevarse algo de tiempo" & vbCrLf & _
                           "desea continuar con la operación...?", vbYesNo + vbQuestion + vbDefaultButton2, "BORRAR REGISTRO")
        If Respuesta = vbYes Then
            ProcesoDeOperacion = BorrandoRegistro

            ' 0 means deleted and returns the control to idle. The -2147217900 branch keeps the
            ' record shown with its buttons. Any other value shows an error and leaves the mode at
            ' BorrandoRegistro with the layout unchanged; Cancelar then returns to idle, because
            ' that mode is not ModificandoRegistro.
            Select Case BorrarRegistro()
                Case 0
                    MsgBox("El registro ha sido borrado", vbInformation + vbOKOnly, "REGISTRO BORRADO")
                    ProcesoDeOperacion = EnEspera
                    ControlesInicioOperacion()
                    txtNumero.Focus()
                Case -2147217900
                    MsgBox("El registro tiene relacion con otras tablas." & vbCrLf & _
                           "Debe borrar primero los registros relacionados", vbCritical + vbOKOnly, "BORRAR REGISTRO")
                    ControlesEnOperacion()
                    ProcesoDeOperacion = EnEspera
                    btnBorrar.Focus()
                Case Else
                    MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", vbCritical + vbOKOnly, "BORRAR REGISTRO")
            End Select
        Else
            ' Reads the record again, so the form shows what is stored and the mode is back to
            ' EnEspera.
            rsLeyendas = oMantLeyendas.ConsultaDatosLeyendas(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsLeyendas.HasRows = True Then
                MoverDatosRsAFormulario(rsLeyendas)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsLeyendas.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the search dialog on table AVI021LEY, keyed by Leyenda. When it returns a positive
    ''' number, the record is loaded through btnAceptar_Click. Buscar is visible only in the idle
    ''' layout, so that call runs as a lookup.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscar.Click
        Dim frmB As New frmBuscar

        With frmB
            .UcBuscar1.BaseDeDatos = BaseDeDatos
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "AVI021LEY"
            .UcBuscar1.CampoLlave = "Leyenda"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            .Visible = False
            .ShowDialog(Me)
            ' Any exception while reading the selection or loading the record clears both fields
            ' and shows a message.
            Try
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
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", vbCritical + vbOKOnly, "CONSULTAR REGISTRO")
            End Try

        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmB.Dispose()
    End Sub

    ''' <summary>
    ''' In modify mode, it throws away the edits by reloading the record and going back to the
    ''' read-only view. If the record no longer exists, it resets to idle. In every other mode it
    ''' resets to idle.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Dim rsLey As SqlDataReader = Nothing
        If ProcesoDeOperacion = ModificandoRegistro Then
            rsLey = oMantLeyendas.ConsultaDatosLeyendas(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsLey.HasRows Then
                MoverDatosRsAFormulario(rsLey)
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
            rsLey.Close()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub
    
    ''' <summary>
    ''' txtNumero stays locked while editing, because RegrabarRegistro and the cancel reload both
    ''' use its text as the key.
    ''' </summary>
    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtDescripcion.Focus()
    End Sub

#End Region

#Region "CONTROLES EN OPERACION"

    ''' <summary>
    ''' Idle layout: only number entry, Buscar, Nuevo and Aceptar are usable. The text fields and
    ''' the grid are cleared. Cancelar is disabled but stays visible.
    ''' </summary>
    Private Sub ControlesInicioOperacion()

        txtNumero.Enabled = True
        txtNumero.Text = 0

        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""

        HabilitarFuncionesDelGrid(False)

        fgDescripciones.Rows.Count = 1
        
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
    ''' Read-only view of a loaded record: only Modificar, Borrar and Cancelar are offered.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        HabilitarFuncionesDelGrid(False)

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
    ''' Editing layout used for both new and modified records: the description and the grid are
    ''' editable, Aceptar saves and Cancelar abandons.
    ''' </summary>
    Private Sub ControlesAgregaModifica()

        txtNumero.Enabled = False
        txtDescripcion.Enabled = True
        HabilitarFuncionesDelGrid(True)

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
    ''' Layout with every field locked and only Aceptar and Cancelar available.
    ''' </summary>
    Private Sub ControlesBorrar()

        txtNumero.Enabled = False
        txtDescripcion.Enabled = False
        HabilitarFuncionesDelGrid(False)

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

#End Region

    ''' <summary>
    ''' The number stays 0 until GrabarRegistro writes in the key returned for the new header.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As System.Object, e As System.EventArgs) Handles btnNuevo.Click
        ControlesAgregaModifica()
        txtNumero.Text = 0
        txtDescripcion.Focus()
        ProcesoDeOperacion = AgregandoRegistro
    End Sub

    Private Sub txtNumero_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNumero.KeyDown
        If e.KeyCode = Keys.F2 Then

        End If
    End Sub

    ''' <summary>
    ''' The key is upper-cased and turned into its character code. Enter (13) runs the lookup, and
    ''' txtNumero is enabled only in the idle layout. Any other key goes through SoloNumeros; a
    ''' result of 0 marks the key as handled, so it is discarded.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim KeyAscii As Short = CShort(Asc(UCase(e.KeyChar)))
        If KeyAscii = 13 Then
            btnAceptar_Click(sender, e)
        Else
            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As System.EventArgs) Handles txtNumero.LostFocus
        oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub

#Region "METODOS PARA GRABAR REGISTROS"
    ''' <summary>
    ''' Checks only that the description box is not empty; the grid lines are not checked.
    ''' </summary>
    Public Function ValidarInformacionIntroducida() As Boolean

        Dim ExisteInformacionCorrecta   As Boolean = True

        If Len(txtDescripcion.Text) = 0 Then
            MsgBox("Debe especificar un documento", vbOKOnly + vbExclamation, "DESCRIPCION DE DOCUMENTO")
            ExisteInformacionCorrecta = False
        Else

        End If
        Return ExisteInformacionCorrecta
    End Function

    ''' <summary>
    ''' Inserts the header and reads Resultado and Llave from the first row. On OK the key goes into
    ''' txtNumero and the mode becomes ModificandoRegistro before the lines are sent, so a retry
    ''' updates this header instead of adding another. Each grid line is then sent on its own. The
    ''' loop goes on after a failed line, so every failure gets its own message, and the result is
    ''' False if any line failed.
    ''' </summary>
    Public Function GrabarRegistro() As Boolean

        Dim regGrabado                  As Boolean = True

        Dim llave                       As Integer = 0
        Dim i                           As Integer = 0

        Dim renglon                     As Object = Nothing
        Dim rs                          As SqlDataReader = Nothing


        rs = oMantLeyendas.GrabarLeyenda(pBaseDeDatos, pServidor, Trim(txtDescripcion.Text), pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))
        If rs.HasRows Then
            rs.Read()
            If rs.Item("Resultado") = "OK" Then

                llave = rs.Item("Llave")
                txtNumero.Text = llave
                ProcesoDeOperacion = ModificandoRegistro

                ' Starts at 1 to skip the header row; with no data rows the loop does not run.
                For i = 1 To fgDescripciones.Rows.Count - 1
                    renglon = fgDescripciones.Item(i, gr_Descripcion)
                    ' Closes the previous reader, from the header or the prior line, before the
                    ' next call replaces it.
                    rs.Close()
                    ' Every line is sent with 0 as its second numeric argument; the grid's line
                    ' numbers are not sent.
                    rs = oMantLeyendas.ActualizarDatosLeyenda(pBaseDeDatos, pServidor, llave, 0, Trim(renglon))
                    If rs.HasRows Then
                        rs.Read()
                        ' Only "NOK" counts as a failure; an empty reader or any other value
                        ' leaves the line counted as saved.
                        If rs.Item("Resultado") = "NOK" Then
                            MsgBox("Error al registrar la descripcion del Leyenda. Linea numero: " & fgDescripciones.Item(i, gr_Numero) & ". Notifique a su administrador de sistema")
                            regGrabado = False
                        End If
                    End If
                Next

                If regGrabado Then
                    MsgBox("El registro se grabo con el numero: " & llave & " correctamente.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "REGISTRO GRABADO")
                End If

            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
                regGrabado = False
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
            regGrabado = False
        End If
        ' Closes whichever reader is still open, whatever branch was taken.
        rs.Close()


        Return regGrabado
    End Function

    ''' <summary>
    ''' Same steps as GrabarRegistro, but it updates the existing header keyed by txtNumero and then
    ''' sends every grid line again. No return type is declared, so the Boolean comes back as
    ''' Object.
    ''' </summary>
    Public Function RegrabarRegistro()
        Dim regGrabado                  As Boolean = True

        Dim llave                       As Integer = 0
        Dim i                           As Integer

        Dim renglon                     As Object = Nothing
        Dim rs                          As SqlDataReader = Nothing


        rs = oMantLeyendas.RegrabarLeyenda(pBaseDeDatos, pServidor, txtNumero.Text, Me.txtDescripcion.Text.Trim, pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))
        If rs.HasRows Then
            rs.Read()
            If rs.Item("Resultado") = "OK" Then

                For i = 1 To fgDescripciones.Rows.Count - 1
                    renglon = fgDescripciones.Item(i, gr_Descripcion)
                    rs.Close()
                    rs = oMantLeyendas.ActualizarDatosLeyenda(pBaseDeDatos, pServidor, txtNumero.Text, 0, Trim(renglon))
                    If rs.HasRows Then
                        rs.Read()
                        If rs.Item("Resultado") = "NOK" Then
                            MsgBox("Error al registrar la descripcion del Leyenda. Linea numero: " & fgDescripciones.Item(i, gr_Numero) & ". Notifique a su administrador de sistema")
                            regGrabado = False
                        End If
                    End If
                Next

                If regGrabado Then
                    MsgBox("El Leyenda [" & txtNumero.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "REGISTRO ACTUALIZADO")
                End If

            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
                regGrabado = False
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", vbCritical + vbOKOnly, "ERROR AL REGISTRAR DOCUMENTO")
            regGrabado = False
        End If
        rs.Close()
        Return regGrabado
    End Function

    ''' <summary>
    ''' Returns 0 when the first result row has Resultado "OK". It returns 1 for any other value and
    ''' for an empty reader.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        Dim value   As Integer = 0
        Dim reg     As SqlDataReader = Nothing

        reg = oMantLeyendas.BorrarDatosLeyenda(pBaseDeDatos, pServidor, txtNumero.Text)
        If reg.HasRows Then
            reg.Read()
            If reg.Item("Resultado") = "OK" Then
                value = 0
            Else
                value = 1
            End If
        Else
            value = 1
        End If

        reg.Close()
        Return value

    End Function

    Private Sub txtDescripcion_GotFocus(sender As Object, e As System.EventArgs) Handles txtDescripcion.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

#End Region

    ''' <summary>
    ''' Resets the layout and the mode to idle; the host calls it after setting the connection
    ''' properties.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        txtDescripcion.Text = ""

    End Sub

#Region "PROPIEDADES PUBLICAS"

    ''' <summary>
    ''' Passed unchanged to every oMantLeyendas call and to the search dialog.
    ''' </summary>
    Public Property Servidor() As String
        Get
            Servidor = pServidor
        End Get
        Set(ByVal sValue As String)
            pServidor = sValue
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(ByVal sValue As String)
            pBaseDeDatos = sValue
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            NombreDeUsuario = pNombreDeUsuario
        End Get
        Set(ByVal sValue As String)
            pNombreDeUsuario = sValue
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Editing is allowed only while the grid has focus in an add or modify mode; Leave and
    ''' LostFocus switch it off again.
    ''' </summary>
    Private Sub fgDescripciones_GotFocus(sender As Object, e As System.EventArgs) Handles fgDescripciones.GotFocus
        If ProcesoDeOperacion = AgregandoRegistro Or ProcesoDeOperacion = ModificandoRegistro Then
            HabilitarFuncionesDelGrid(True)
        Else
            HabilitarFuncionesDelGrid(False)
        End If
    End Sub

    Private Sub fgDescripciones_Leave(sender As Object, e As System.EventArgs) Handles fgDescripciones.Leave
        HabilitarFuncionesDelGrid(False)
    End Sub

    Private Sub fgDescripciones_LostFocus(sender As Object, e As System.EventArgs) Handles fgDescripciones.LostFocus
        HabilitarFuncionesDelGrid(False)
    End Sub

    ''' <summary>
    ''' Sets add, delete and edit permissions together, so the grid is either fully editable or
    ''' fully read-only.
    ''' </summary>
    Private Sub HabilitarFuncionesDelGrid(ByVal Habilitar As Boolean)
        fgDescripciones.AllowAddNew = Habilitar
        fgDescripciones.AllowDelete = Habilitar
        fgDescripciones.AllowEditing = Habilitar
    End Sub


End Class
