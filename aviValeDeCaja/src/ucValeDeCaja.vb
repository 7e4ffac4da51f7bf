' Implements a cash-voucher screen that looks up an existing voucher by number, creates a new one,
' marks one as canceled and prints it again. ProcesoDeOperacion holds the screen state, and
' btnAceptar_Click branches on it: while waiting it loads a voucher, and while adding it
' validates, saves, prints and raises ValeDeCajaGrabado. The write-only properties supply the
' server, database, store and register values that are passed to every data and print call, so the
' host should set them before the buttons are used and call InicializarControl to reset the
' screen. Each data call returns a SqlDataReader, and the calling method closes it.
Imports System.Data.SqlClient
Imports evdeRia

Public Class ucValeDeCaja
    ''' <summary>
    ''' Server and database names, passed to each lookup, save, cancel and print call; they can only
    ''' be set through the write-only properties.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    ''' <summary>
    ''' Store and register numbers that limit every voucher lookup, save, cancel and print to one
    ''' register.
    ''' </summary>
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    ''' <summary>
    ''' Stored with each new voucher by GrabarRegistro.
    ''' </summary>
    Private pNombreDeUsuario As String = ""

    ''' <summary>
    ''' Raised once a new voucher is saved and printed, with its number (frmValeDeCajaDesdeNDC of aviNotaDeCredito).
    ''' </summary>
    Public Event ValeDeCajaGrabado(ByVal ValeDeCaja As Int64)

    ''' <summary>
    ''' Starts at 0 (EnEspera) because of the Integer default; in this class it is only ever
    ''' assigned EnEspera or AgregandoRegistro.
    ''' </summary>
    Dim ProcesoDeOperacion As Integer


    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4
    ''' <summary>
    ''' Helper objects are created once per control instance and reused by every handler.
    ''' </summary>
    Dim oMantValesDeCaja As New clsMantValesDeCaja
    Dim oMantExecutables As New clsMantExecutables
    Dim oProcGrales As New clsProcGenerales.clsProcGenerales
    'Obsoletas
    Dim objStreamWriter As System.IO.StreamWriter
    Dim objStreamReader As System.IO.StreamReader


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
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)

            pAlmacen = value
        End Set
    End Property
    Public WriteOnly Property Caja() As Integer
        Set(ByVal value As Integer)

            pCaja = value
        End Set
    End Property

    
    ''' <summary>
    ''' Also runs when Enter is pressed in txtValeDeCaja or txtValor, so Enter in txtValor while
    ''' adding triggers a save.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        Dim rsDatos As SqlDataReader = Nothing

        If ProcesoDeOperacion = EnEspera Then
            ' AndAlso stops a non-numeric text from reaching the late-bound "> 0" comparison; for
            ' example "0" is rejected and "15" goes on to the lookup.
            If IsNumeric(txtValeDeCaja.Text) AndAlso txtValeDeCaja.Text > 0 Then
                rsDatos = oMantValesDeCaja.ConsultaDatosVDC(pBaseDeDatos, pServidor, pAlmacen, pCaja, txtValeDeCaja.Text)
                ' Only HasRows is checked here, because MoverDatosRsAFormulario performs the Read
                ' itself.
                If rsDatos.HasRows Then
                    MoverDatosRsAFormulario(rsDatos)
                    ControlesEnOperacion()
                    BotonesEnOperacion()
                    btnCancelar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "REGISTRO NO ENCONTRADO")
                    txtValeDeCaja.Focus()
                End If
                ' The reader is closed whether or not a row was found.
                rsDatos.Close()
            Else
                MsgBox("Debe digitar un código de presentacion", MsgBoxStyle.Exclamation, "CÓDIGO DE PRESENTACION")
                txtValeDeCaja.Focus()
            End If
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            ' A nonzero result from GrabarRegistro leaves the screen in add mode with the typed
            ' data intact, so the user can retry.
            If ValidarInformacionIntroducida() Then
                If GrabarRegistro() = 0 Then
                    ControlesInicioOperacion()
                    ProcesoDeOperacion = EnEspera
                    txtValeDeCaja.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter does not cancel the
        ' voucher.
        If MsgBox("El registro será cancelado. NO SE BORRARA DE LA BASE DE DATOS. Desea continuar con la operacion?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information + MsgBoxStyle.YesNo, "CANCELAR VALE DE CAJA") = MsgBoxResult.Yes Then
            ' BorrarRegistro returns 1 only when no row comes back, so a row that is not "OK"
            ' still resets the screen after its message.
            If BorrarRegistro() = 0 Then
                ControlesInicioOperacion()
                ProcesoDeOperacion = EnEspera
                txtValeDeCaja.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Discards the loaded or partly typed voucher without any data call.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ControlesInicioOperacion()
        ProcesoDeOperacion = EnEspera
        txtValeDeCaja.Focus()
    End Sub

    ''' <summary>
    ''' The state is switched before the fields are enabled, so the next Aceptar takes the save
    ''' path.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ProcesoDeOperacion = AgregandoRegistro
        ControlesAgrega()
        BotonesAceptaCancela()
        txtValor.Focus()
    End Sub

    Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click
        ReimprimirValeDeCaja(True)
    End Sub

   

    ''' <summary>
    ''' Shared handler: the focused box turns yellow, and the LostFocus handler turns it back to
    ''' white.
    ''' </summary>
    Private Sub txtValeDeCaja_GotFocus(sender As Object, e As EventArgs) Handles txtValeDeCaja.GotFocus, txtValor.GotFocus, txtCliente.GotFocus, txtConcepto.GotFocus
        oProcGrales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Key code 13 is compared after the first filtering pass. Any other key goes through a second
    ''' pass with a different flag for each box, and a result of 0 suppresses the key.
    ''' </summary>
    Private Sub txtValeDeCaja_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValeDeCaja.KeyPress, txtValor.KeyPress
        Dim aviKeyAscii As Int16 = Asc(e.KeyChar)
        aviKeyAscii = oProcGrales.SoloNumeros(aviKeyAscii, True)

        If aviKeyAscii = 13 Then
            btnAceptar_Click(sender, e)
        Else
            ' sender.name is late-bound, so this relies on Option Strict being off.
            Select Case sender.name
                Case "txtValeDeCaja"
                    aviKeyAscii = oProcGrales.SoloNumeros(aviKeyAscii, False)
                Case "txtValor"
                    aviKeyAscii = oProcGrales.SoloNumeros(aviKeyAscii, True)
            End Select
            If aviKeyAscii = 0 Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub txtValeDeCaja_LostFocus(sender As Object, e As EventArgs) Handles txtValeDeCaja.LostFocus, txtValor.LostFocus, txtCliente.LostFocus, txtConcepto.LostFocus
        Select Case sender.name
            Case "txtValor"
                ' Reformats the value as currency, which is the text GrabarRegistro later sends to
                ' the save call.
                oProcGrales.AplicaFormatoDeMoneda(txtValor, txtValor.Text)
        End Select
        oProcGrales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' Add mode: Reimprimir is visible but disabled because no number exists until the save. Borrar
    ''' is hidden.
    ''' </summary>
    Private Sub BotonesAceptaCancela()
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnCancelar.Enabled = True

        btnReimprimir.Enabled = False
        btnReimprimir.Visible = True
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
    End Sub

    Private Sub BotonesAgregaModifica()
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
        btnCancelar.Enabled = True

        btnReimprimir.Enabled = True
        btnReimprimir.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
    End Sub

    ''' <summary>
    ''' Waiting mode: Reimprimir and Borrar are hidden because no voucher is loaded.
    ''' </summary>
    Private Sub BotonesEnEspera()
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnCancelar.Enabled = True

        btnReimprimir.Enabled = False
        btnReimprimir.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
    End Sub

    ''' <summary>
    ''' After a lookup, Aceptar is hidden so the loaded voucher cannot be submitted again.
    ''' Reimprimir and Borrar act on the number in txtValeDeCaja.
    ''' </summary>
    Private Sub BotonesEnOperacion()
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
        btnCancelar.Enabled = True

        btnReimprimir.Enabled = True
        btnReimprimir.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
    End Sub

    ''' <summary>
    ''' Returns 0 when a result row exists, whether Resultado is "OK" or not, and 1 when no row is
    ''' returned.
    ''' </summary>
    Private Function BorrarRegistro() As Integer
        BorrarRegistro = 0
        Dim rsDatos As SqlDataReader = Nothing
        ' The number box is disabled after a lookup, so it still holds the loaded voucher's
        ' number.
        rsDatos = oMantValesDeCaja.CancelarValeDeCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, CInt(txtValeDeCaja.Text.Trim))

        If rsDatos.HasRows Then
            rsDatos.Read()
            If rsDatos.Item("Resultado") = "OK" Then
                MsgBox("El registro ha sido cancelado correctamente.", MsgBoxStyle.Information, "REGISTRO CANCELADO")
            Else
                MsgBox("Se encontro un problema al cancelar el registro. Notifique a su administrador de sistemas. Error:[" + rsDatos.Item("Codigo de error").ToString.Trim + "]", MsgBoxStyle.Information, "REGISTRO CANCELADO")
            End If
        Else
            MsgBox("Hubo un problema al CANCELAR el vale de caja. Notifique a su administrador de sistemas.", MsgBoxStyle.Information, "VALE DE CAJA")
            BorrarRegistro = 1
        End If
        rsDatos.Close()

    End Function

    ''' <summary>
    ''' The number box stays disabled because the number comes from the save result, not from the
    ''' user.
    ''' </summary>
    Private Sub ControlesAgrega()
        LimpiarControles()
        txtValeDeCaja.Enabled = False
        txtValor.Enabled = True
        txtConcepto.Enabled = True
        txtCliente.Enabled = True

    End Sub

    Private Sub ControlesEnOperacion()
        txtValeDeCaja.Enabled = False
        txtValor.Enabled = False
        txtConcepto.Enabled = False

        txtCliente.Enabled = False


    End Sub

    Private Sub ControlesEnEspera()
        txtValeDeCaja.Enabled = True
        txtValor.Enabled = False
        txtConcepto.Enabled = False
        txtCliente.Enabled = False

    End Sub

    ''' <summary>
    ''' Full reset used after a save, a cancel, Cancelar and InicializarControl. It does not change
    ''' ProcesoDeOperacion, so each caller sets EnEspera itself.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        LimpiarControles()
        ControlesEnEspera()
        BotonesEnEspera()
    End Sub

    Private Sub ControlesModifica()
        txtValeDeCaja.Enabled = False
        txtValor.Enabled = True
        txtConcepto.Enabled = True
        txtCliente.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the trimmed client and concept, the value text as displayed, and the local clock as
    ''' "yyyy-MM-dd" and "HH:mm:ss" strings (3:05:09 PM becomes "15:05:09").
    ''' </summary>
    Private Function GrabarRegistro() As Int64
        GrabarRegistro = 0
        Dim rsDatos As SqlDataReader = Nothing
        Dim NomArchivoColaImpr As Object = Nothing
        Dim ComandoSQL As String = ""
        rsDatos = oMantValesDeCaja.GrabarDatosValeDeCaja(pBaseDeDatos, _
                                                         pServidor, _
                                                         pAlmacen, _
                                                         pCaja, _
                                                         txtCliente.Text.Trim, _
                                                         txtConcepto.Text.Trim, _
                                                         txtValor.Text, _
                                                         Format(Now, "yyyy-MM-dd"), _
                                                         Format(Now, "HH:mm:ss"), _
                                                         pNombreDeUsuario)

        If rsDatos.HasRows Then
            rsDatos.Read()
            ' "Llave" holds the number of the new voucher.
            MsgBox("El registro se grabo con el numero " & rsDatos("Llave"), MsgBoxStyle.Information, "REGISTRO GRABADO")

            ' Must come before the print call, because ReimprimirValeDeCaja reads the voucher
            ' number from this box.
            txtValeDeCaja.Text = rsDatos("Llave")
            Cursor = Cursors.WaitCursor
            ReimprimirValeDeCaja(False)
            Cursor = Cursors.Default
            ' Raised only after the voucher is saved and printed.
            RaiseEvent ValeDeCajaGrabado(rsDatos("Llave"))
        Else
            MsgBox("Hubo un problema al registrar el vale de caja. Notifique a su administrador de sistemas.", MsgBoxStyle.Information, "VALE DE CAJA")
            GrabarRegistro = 1
        End If
        rsDatos.Close()

    End Function
    ''' <summary>
    ''' Public entry point for the host. The literal 0 is EnEspera.
    ''' </summary>
    Public Sub InicializarControl()
        ControlesInicioOperacion()
        ProcesoDeOperacion = 0
    End Sub
    ''' <summary>
    ''' The number and value boxes are set to "0" rather than emptied, so both TextChanged handlers
    ''' run during a reset.
    ''' </summary>
    Private Sub LimpiarControles()
        txtValeDeCaja.Text = 0
        txtValor.Text = 0
        txtConcepto.Text = ""
        txtCliente.Text = ""
        lblUsuario.Text = ""
        lblFecha.Text = ""
        lblHora.Text = ""
        lblCancelado.Visible = False
    End Sub

    ''' <summary>
    ''' Reads exactly one row; callers check HasRows first. A Valor of 1234.5 shows as "1,234.50".
    ''' Only Fecha, Hora and Usuario are checked for DBNull before use.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(rsData As SqlDataReader)
        rsData.Read()
        txtValor.Text = Format(rsData("Valor"), "#,###,##0.00")
        txtConcepto.Text = Trim(rsData("Concepto"))
        txtCliente.Text = Trim(rsData("Nombre del cliente"))
        lblFecha.Text = IIf(Not IsDBNull(rsData("Fecha")), rsData("Fecha"), "")
        lblHora.Text = IIf(Not IsDBNull(rsData("Hora")), rsData("Hora"), "")
        lblUsuario.Text = IIf(Not IsDBNull(rsData("Usuario")), rsData("Usuario"), "")
        ' The canceled label appears when Activo is false, which is how a canceled voucher is
        ' shown instead of being deleted.
        lblCancelado.Visible = IIf(rsData("Activo"), False, True)
    End Sub

    ''' <summary>
    ''' Prints whatever number is in txtValeDeCaja, with an empty string as the output file name.
    ''' </summary>
    Private Sub ReimprimirValeDeCaja(Reimpresion As Boolean)
        Dim oImprimir As New clsImprimirVDC
        Dim CodigoDeError As Integer = 0

        'Sinopsis de la llamada al método
        'la Primer varible de Decimal es el almacen, la segunda la caja, 
        'Long es el numero de vale de caja, la ultima el nombre del
        'archivo donde se colocara la salida
        CodigoDeError = oImprimir.ImprimirVDC(pServidor, pBaseDeDatos, pAlmacen, pCaja, txtValeDeCaja.Text, "")


    End Sub

    ''' <summary>
    ''' Checks value, then concept, then client, and stops at the first empty one with a message and
    ''' focus on that field. Only emptiness is tested, so the "0" left by LimpiarControles passes
    ''' the value check.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        ValidarInformacionIntroducida = True
        If Len(txtValor.Text) = 0 Then
            MsgBox("Debe especificar un valor para el vale", MsgBoxStyle.Exclamation, "VALOR DEL VALE")
            ValidarInformacionIntroducida = False
            txtValor.Focus()
        ElseIf Len(txtConcepto.Text) = 0 Then
            MsgBox("Debe especificar un concepto para el vale", MsgBoxStyle.Exclamation, "CONCEPTO DEL VALE")
            ValidarInformacionIntroducida = False
            txtConcepto.Focus()
        ElseIf Len(txtCliente.Text) = 0 Then
            MsgBox("Debe especificar el nombre del cliente", MsgBoxStyle.Exclamation, "NOMBRE DEL CLIENTE")
            ValidarInformacionIntroducida = False
            txtCliente.Focus()
        Else

        End If
    End Function

    ''' <summary>
    ''' The number box and the value box are sent to different helpers on every text change,
    ''' including the changes made by LimpiarControles.
    ''' </summary>
    Private Sub txtValeDeCaja_TextChanged(sender As Object, e As EventArgs) Handles txtValeDeCaja.TextChanged, txtValor.TextChanged
        Select Case sender.name
            Case "txtValeDeCaja"
                oProcGrales.ValidaNulosCampoN(sender, False)
            Case Else
                oProcGrales.ValidaQueElTextoNoQuedeVacio(sender)

        End Select
    End Sub
End Class
