' Maintains tax records in a user control that moves between an idle state, adding and modifying,
' tracked in ProcesoDeOperacion, and shows or hides inputs and buttons through the Controles
' layout routines. Every database step goes through oMantImpuestos, which hands back a
' SqlDataReader that the caller reads and then closes. A lookup reader's first row fills the form
' through MoverDatosRsAFormulario, while after a save, update or delete the "Resultado" column
' decides success. btnAceptar dispatches on the current state: when idle it looks up the typed
' number, and when adding or modifying it validates and then saves. Servidor and BaseDeDatos are
' passed to every query, and InicializarControl sets the starting layout.
Imports System.Data.SqlClient
Public Class ucImpuestos
    Private pServidor As String
    Private pBaseDeDatos As String
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Holds one of the state constants below; its default of 0 equals EnEspera, so a fresh control
    ''' starts idle.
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
    Private oMantImpuestos As New evdeRia.clsMantImpuestos
    Private oProcGrales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Shared reader for lookups made by btnAceptar and btnBorrar; each of them closes it right
    ''' after copying the row into the form.
    ''' </summary>
    Private rsImpuestos As SqlDataReader = Nothing

    ''' <summary>
    ''' Runs from the button, from Enter in the number and percentage boxes, and from btnBuscar
    ''' after a selection, so its effect always depends on ProcesoDeOperacion at that moment.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim DatosCorrectos As Boolean = True
        Dim DatosRegistrados As Boolean = True

        If ProcesoDeOperacion = EnEspera Then
            'Se estan tratando de recuperar los datos del registro capturado
            If IsNumeric(txtNumero.Text) AndAlso txtNumero.Text > 0 Then
                ' The lookup runs only when the text is numeric and above zero, using VB's
                ' implicit string-to-number comparison; "0" or "abc" goes to the message instead.
                rsImpuestos = oMantImpuestos.ConsultaDatosImpuesto(pBaseDeDatos, pServidor, txtNumero.Text)
                If rsImpuestos.HasRows Then
                    MoverDatosRsAFormulario(rsImpuestos)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    ' Calling the focus handler here only paints the number box yellow; it does
                    ' not move focus.
                    txtNumero_GotFocus(sender, e)
                End If
                rsImpuestos.Close()
            Else
                MsgBox("Debe digitar un código de documento", MsgBoxStyle.Exclamation, "CÓDIGO DE DOCUMENTO")
                Call txtNumero.Focus()
            End If
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            DatosCorrectos = ValidarInformacionIntroducida()
            If DatosCorrectos Then
                ' If validation or the save fails, the state stays AgregandoRegistro and the edit
                ' layout stays on, so the user can correct the data and press Aceptar again.
                DatosRegistrados = GrabarRegistro()
                If DatosRegistrados Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If
        ElseIf ProcesoDeOperacion = ModificandoRegistro Then
            DatosCorrectos = ValidarInformacionIntroducida()
            If DatosCorrectos Then
                ' As with adding, a failure keeps the state at ModificandoRegistro so the edited
                ' values are not lost.
                DatosRegistrados = RegrabarRegistro()
                If DatosRegistrados Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtNumero.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first row; with no rows nothing is changed, so the form keeps whatever it
    ''' showed before.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlDataReader)
        Dim LimpiarFormularioAntesDeMover As Boolean = True

        If rsData.HasRows Then
            rsData.Read()
            ' Any code other than "R" is shown as "Trasladado", matching the save side, which
            ' sends "R" for "Retenido" and "T" for anything else.
            cmbTipoDeImpuesto.Text = IIf(rsData("Tipo de impuesto") = "R", "Retenido", "Trasladado")
            txtImpuesto.Text = rsData("Impuesto")
            txtDescripcion.Text = Trim(rsData("Descripcion").ToString)
            txtPorcentaje.Text = rsData("Porcentaje")

            ' Only Usuario and the update date are checked for DBNull; each shows as empty text
            ' when null.
            If Not IsDBNull(rsData("Usuario")) Then
                txtUsuario.Text = rsData("Usuario")
            Else
                txtUsuario.Text = ""
            End If
            If Not IsDBNull(rsData("Fecha de actualizacion")) Then
                ' The stored date is shown as two-digit day, two-digit month and four-digit year
                ' separated by slashes.
                txtFecha.Text = Format(CDate(rsData("Fecha de actualizacion")), "dd/MM/yyyy")
            Else
                txtFecha.Text = ""
            End If
        End If
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt does not
        ' delete.
        Dim Respuesta As String = MsgBox("El registro será eliminado de la base de datos" & vbNewLine & vbNewLine & "Esto podría llevarse algo de tiempo" & vbNewLine & "desea continuar con la operación...?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO")
        Dim MensajeDelServidor As Long
        If Respuesta = vbYes Then
            'Se va a borrar el documento
            ProcesoDeOperacion = BorrandoRegistro
            MensajeDelServidor = BorrarRegistro()
            If MensajeDelServidor = -2147217900 Then
                MsgBox("El registro tiene relacion con otras tablas." & vbNewLine & "Debe borrar primero los registros relacionados", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnBorrar.Focus()
            ElseIf MensajeDelServidor = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                ProcesoDeOperacion = EnEspera
                ControlesInicioOperacion()
                txtNumero.Focus()
            Else
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
            End If
        Else
            'No se borra el documento
            rsImpuestos = oMantImpuestos.ConsultaDatosImpuesto(pBaseDeDatos, pServidor, txtNumero.Text)
            ' On No, the record is read again and the view layout restored; if it no longer exists
            ' the screen is left as it is.
            If rsImpuestos.HasRows Then
                MoverDatosRsAFormulario(rsImpuestos)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            End If
            rsImpuestos.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the search form modally on the "AVI015IMP" view keyed by "Llave" and filtered on
    ''' "Impuesto"; a positive selected number is copied in and btnAceptar is run, which performs
    ''' the lookup because Buscar is only enabled in the idle starting layout.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim ofBuscar As New frmBuscar
        ' CampoLlave es el valor del registro
        ' CampoDescripcion es una cadena que ayuda a buscar en valor del registro, ya que no se puede buscar en campos numericos
        With ofBuscar
            .UcBuscar1.BaseDeDatos = BaseDeDatos
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "AVI015IMP"
            .UcBuscar1.CampoLlave = "Llave"
            .UcBuscar1.CampoDescripcion = "Impuesto" 'especificar un campo para que use el filtro
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' ShowDialog cannot open a form that is already visible, so it is hidden first.
            .Visible = False
            Call .ShowDialog(Me)
            ' Errors while reading the selection or during the lookup it triggers are caught here,
            ' and both boxes are cleared.
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                        txtImpuesto.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                txtNumero.Text = ""
                txtImpuesto.Text = ""
                MsgBox("Ha ocurrido un error al consultar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "CONSULTAR REGISTRO")
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        ofBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' While modifying, cancel reloads the stored values and discards the edits; in any other
    ''' state, including adding, it resets to the starting layout.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim rsData As SqlDataReader = Nothing
        If ProcesoDeOperacion = ModificandoRegistro Then
            rsData = oMantImpuestos.ConsultaDatosImpuesto(pBaseDeDatos, pServidor, txtNumero.Text)
            If rsData.HasRows Then
                MoverDatosRsAFormulario(rsData)
                ControlesEnOperacion()
                ProcesoDeOperacion = EnEspera
                btnModificar.Focus()
            Else
                ' The record is gone, so the form falls back to the starting layout as if nothing
                ' had been loaded.
                ControlesInicioOperacion()
                ProcesoDeOperacion = EnEspera
                ' Assigning 0 to Text stores the string "0".
                txtNumero.Text = 0
                txtDescripcion.Text = ""
                txtNumero.Focus()
            End If
            rsData.Close()
        Else
            ControlesInicioOperacion()
            ProcesoDeOperacion = EnEspera
            txtNumero.Text = 0
            txtDescripcion.Text = ""
            txtNumero.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Modificar is only visible in the view layout after a successful lookup, so txtNumero already
    ''' holds a loaded record number.
    ''' </summary>
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        cmbTipoDeImpuesto.Focus()
    End Sub

    ''' <summary>
    ''' Starting layout: only the number box, Buscar, Nuevo and Aceptar are active; every field is
    ''' cleared and the percentage is reset to "0.00".
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtNumero.Enabled = True
        txtNumero.Text = 0
        cmbTipoDeImpuesto.Enabled = False
        cmbTipoDeImpuesto.Text = ""
        txtImpuesto.Enabled = False
        txtImpuesto.Text = ""
        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""
        txtPorcentaje.Enabled = False
        txtPorcentaje.Text = "0.00"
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
    ''' View layout after a lookup: all fields are locked and only Modificar, Borrar and Cancelar
    ''' can be used.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        txtNumero.Enabled = False
        cmbTipoDeImpuesto.Enabled = False
        txtImpuesto.Enabled = False
        txtDescripcion.Enabled = False
        txtPorcentaje.Enabled = False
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
    ''' Edit layout shared by adding and modifying; the number stays locked because on a new record
    ''' the key comes back from the save as "Llave".
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        txtNumero.Enabled = False
        cmbTipoDeImpuesto.Enabled = True
        txtImpuesto.Enabled = True
        txtDescripcion.Enabled = True
        txtPorcentaje.Enabled = True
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
    ''' Layout with every field locked and only Aceptar and Cancelar usable.
    ''' </summary>
    Private Sub ControlesBorrar()
        txtNumero.Enabled = False
        cmbTipoDeImpuesto.Enabled = False
        txtImpuesto.Enabled = False
        txtDescripcion.Enabled = False
        txtPorcentaje.Enabled = False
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
    ''' The number is set to 0 for a new record; the state changes after focus moves to the type
    ''' combo.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ControlesAgregaModifica()
        txtNumero.Text = 0
        cmbTipoDeImpuesto.Focus()
        ProcesoDeOperacion = AgregandoRegistro
    End Sub

    ''' <summary>
    ''' Shared by four text boxes to paint the focused box yellow; the LostFocus handler paints it
    ''' white again.
    ''' </summary>
    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus, txtImpuesto.GotFocus, txtDescripcion.GotFocus, txtPorcentaje.GotFocus
        Call oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown
        If e.KeyCode = Keys.F2 Then
        End If
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim Caracter As Short

        ' Enter (code 13) acts as Aceptar; any other character goes to SoloNumeros with False, and
        ' a result of 0 sets Handled so the key is not typed.
        Caracter = Asc(UCase(e.KeyChar))
        If Caracter = 13 Then
            btnAceptar_Click(sender, e)
        Else
            Caracter = oProcGrales.SoloNumeros(Caracter, False)
            If Caracter = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPorcentaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentaje.KeyPress
        Dim Caracter As Short

        ' Same filtering as the number box, but SoloNumeros is called with True here.
        Caracter = Asc(UCase(e.KeyChar))
        If Caracter = 13 Then
            btnAceptar_Click(sender, e)
        Else
            Caracter = oProcGrales.SoloNumeros(Caracter, True)
            If Caracter = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus, txtImpuesto.LostFocus, txtDescripcion.LostFocus, txtPorcentaje.LostFocus
        Call oProcGrales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing one message; the description is
    ''' optional and the percentage only has to pass IsNumeric, so "-5" is accepted.
    ''' </summary>
    Public Function ValidarInformacionIntroducida() As Boolean
        Dim Devolver As Boolean = True
        If Len(cmbTipoDeImpuesto.Text.Trim) = 0 Then
            MsgBox("Debe seleccionar un tipo de impuesto.", MsgBoxStyle.Exclamation, "TIPO DE IMPUESTO")
            Devolver = False
        ElseIf Len(txtImpuesto.Text.Trim) = 0 Then
            MsgBox("Debe especificar un nombre de impuesto. Ej: IVA, ISR, ISPT. etc.", MsgBoxStyle.Exclamation, "IMPUESTO")
            Devolver = False
        ElseIf Not IsNumeric(txtPorcentaje.Text) Then
            MsgBox("Debe especificar un porcentaje de impuesto", MsgBoxStyle.Exclamation, "PORCENTAJE")
            Devolver = False
        End If
        Return Devolver
    End Function

    Public Function GrabarRegistro() As Boolean
        Dim Devolver As Boolean = True
        Dim NumeroRegistrado As Integer = 0
        Dim GrabaJustificante As Integer = 0
        Dim InformacionDelRegistro = Nothing
        Dim rsData As SqlDataReader = Nothing
        ' Sends the type code, trimmed texts, the raw percentage text, the user name and today's
        ' date as yyyy-MM-dd; success needs a first row whose "Resultado" is "OK", and then
        ' "Llave" holds the new record number shown to the user.
        rsData = oMantImpuestos.GrabarDatosImpuesto(pBaseDeDatos, pServidor, IIf(cmbTipoDeImpuesto.Text.Trim = "Retenido", "R", "T"), txtImpuesto.Text.Trim, txtDescripcion.Text.Trim, txtPorcentaje.Text, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))
        If rsData.HasRows Then
            rsData.Read()
            If rsData.Item("Resultado") = "OK" Then
                NumeroRegistrado = rsData.Item("Llave")
                'Verificar si se genera el justificante
                If Devolver Then
                    MsgBox("El registro se grabo con el numero: " & NumeroRegistrado & " correctamente.", MsgBoxStyle.Information, "REGISTRO GRABADO")
                End If
            Else
                MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
                Devolver = False
            End If
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            Devolver = False
        End If
        ' Every path through the checks above reaches this Close, so the reader is released
        ' whether the save succeeded or not.
        rsData.Close()
        Return Devolver
    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding the Boolean, which
    ''' btnAceptar stores in a Boolean.
    ''' </summary>
    Public Function RegrabarRegistro()
        Dim Devolver As Boolean = True
        Dim NumeroRegistrado As Integer = 0
        Dim InformacionDelRegistro = Nothing
        Dim rsData As SqlDataReader = Nothing
        ' Same arguments as GrabarRegistro plus the number in txtNumero, which identifies the
        ' record being updated.
        rsData = oMantImpuestos.RegrabarDatosImpuesto(pBaseDeDatos, pServidor, txtNumero.Text, IIf(cmbTipoDeImpuesto.Text.Trim = "Retenido", "R", "T"), txtImpuesto.Text.Trim, txtDescripcion.Text.Trim, txtPorcentaje.Text, pNombreDeUsuario, Format(Now(), "yyyy-MM-dd"))
        If rsData.HasRows Then
            rsData.Read()
            If rsData.Item("Resultado") = "OK" Then
                'Verificar si se genera el justificante
                If Devolver Then
                    MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information, "REGISTRO ACTUALIZADO")
                End If
            Else
                MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
                Devolver = False
            End If
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
            Devolver = False
        End If
        rsData.Close()
        Return Devolver
    End Function

    ''' <summary>
    ''' Returns 0 when the first row's "Resultado" is "OK", and 1 for any other value or when no row
    ''' came back.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        Dim Devolver As Integer = 0
        Dim rsData As SqlDataReader = Nothing
        rsData = oMantImpuestos.BorrarDatosImpuesto(pBaseDeDatos, pServidor, txtNumero.Text)
        If rsData.HasRows Then
            rsData.Read()
            If rsData.Item("Resultado") = "OK" Then
                Devolver = 0
            Else
                Devolver = 1
            End If
        Else
            Devolver = 1
        End If
        rsData.Close()
        Return Devolver
    End Function

    ''' <summary>
    ''' Paints the description box yellow on focus, the same color the shared handler uses.
    ''' </summary>
    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        Call oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Puts the control in its starting layout, sets the state to idle and clears the description.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        txtDescripcion.Text = ""
    End Sub

    ''' <summary>
    ''' Passed to every oMantImpuestos call and to the search form as the server to connect to.
    ''' </summary>
    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    ''' <summary>
    ''' Passed with Servidor to every query and to the search form.
    ''' </summary>
    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    ''' <summary>
    ''' Recorded with each save and update, and handed to the search form; it starts as an empty
    ''' string.
    ''' </summary>
    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

End Class
