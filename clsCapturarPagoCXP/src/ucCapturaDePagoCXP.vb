' A user control for rewriting an accounts-payable payment that is already recorded. The host sets
' the server, database, supplier, account, payment, user and amount through write-only properties,
' then sets TipoDeProceso; "P" fills the payment-method and bank combos and clears the inputs.
' Aceptar saves only under that process: it validates the inputs, then calls
' oMantCXP.RegrabarPagoRealizado, and on success raises CerrarElControl so the host can close the
' control. Parallel arrays filled along with each combo turn a selected index into its key.
' Servidor and BaseDeDatos must be set before TipoDeProceso, because that setter queries the
' database at once.
Imports evdeRia

Public Class ucCapturaDePagoCXP
    Public Event CerrarElControl()

#Region "Variables y objetos de la clase"
    ''' <summary>
    ''' Stays 0 until TipoDeProceso is set. "N" gives 2 and "P" gives 5; "M" and any other value
    ''' leave it unchanged. Only 5 lets btnAceptar save.
    ''' </summary>
    Dim ProcesoDeOperacion As Integer = 0

    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim pTipoDeProceso As String = ""

    Dim pProveedor As Integer = 0
    Dim pCuenta As Integer = 0
    Dim pPago As Integer = 0
    Dim pNombreDeUsuario As String = ""
    Dim pImporte As Decimal = 0.0

    ''' <summary>
    ''' These arrays are filled by LlenarComboFormaDePago, so index i of cmbFormaDePago matches
    ''' index i of each array. Of them, only ArrFormaDePago is read in this control.
    ''' </summary>
    Dim ArrFormaDePago() As String
    Dim ArrBancarizado() As Integer
    Dim ArrNumeroDeOperacion() As String
    Dim ArrREMCtaOrd() As String
    Dim ArrCtaOrd() As String
    Dim ArrPatCtaOrd() As String
    Dim ArrREMCtaBen() As String
    Dim ArrCtaBen() As String
    Dim ArrPatCtaBen() As String
    Dim ArrTipoCadenaPago() As String
    Dim ArrNomBcoEmiCtaOrdExt() As String
    Dim ArrTerminacion() As String
    ''' <summary>
    ''' Parallel to the items of cmbBanco, and read by SelectedIndex when saving.
    ''' </summary>
    Dim ArrBancos() As String

#End Region
#Region "Propiedades de la clase"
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
    ''' <summary>
    ''' For "P" the setter loads both combos right away with pServidor and pBaseDeDatos, so those
    ''' must already hold their values.
    ''' </summary>
    Public WriteOnly Property TipoDeProceso As String
        Set(value As String)
            pTipoDeProceso = value
            If pTipoDeProceso = "N" Then
                ProcesoDeOperacion = 2
            ElseIf pTipoDeProceso = "M" Then
                'Por el momento no hemos contemplado el pago de anticipos

            ElseIf pTipoDeProceso = "P" Then
                ProcesoDeOperacion = 5
                Call ControlesPagoDeCuenta()
            End If
        End Set
    End Property

    'Datos de la partida o el pago a registrar
    Public WriteOnly Property Proveedor As Integer
        Set(value As Integer)
            pProveedor = value
            ' The number is shown through implicit conversion. RegrabarRegistroDePago sends these
            ' text boxes, not the fields, as the payment's keys.
            txtProveedor.Text = pProveedor
        End Set
    End Property
    Public WriteOnly Property Cuenta As Integer
        Set(value As Integer)
            pCuenta = value
            txtCuenta.Text = pCuenta
        End Set
    End Property
    Public WriteOnly Property Pago As Integer
        Set(value As Integer)
            pPago = value
            txtPago.Text = pPago
        End Set
    End Property
    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property
    Public WriteOnly Property Importe As Decimal
        Set(value As Decimal)
            pImporte = value
        End Set
    End Property
#End Region 'Definimos las propiedades de la clase
#Region "Eventos del control"

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With a process code of 0 or 2, the click does nothing.
        If ProcesoDeOperacion = 5 Then
            If ValidaInformacion() Then
                If RegrabarRegistroDePago() Then
                    RaiseEvent CerrarElControl()
                End If
            End If
        End If
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)
        RaiseEvent CerrarElControl()
    End Sub
    ''' <summary>
    ''' One handler serves all three text boxes and highlights whichever one received focus.
    ''' </summary>
    Private Sub txtNumeroDeOperacion_GotFocus(sender As Object, e As EventArgs) Handles txtNumeroDeOperacion.GotFocus, txtImporteDePago.GotFocus, txtObservaciones.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        oProcGenerales.SeleccionaElTexto(sender)
    End Sub
    Private Sub txtNumeroDeOperacion_LostFocus(sender As Object, e As EventArgs) Handles txtNumeroDeOperacion.LostFocus, txtImporteDePago.LostFocus, txtObservaciones.LostFocus
        Dim lImporte As Decimal = 0.0
        If IsNumeric(txtImporteDePago.Text) Then
            lImporte = txtImporteDePago.Text
        End If
        ' Any of the three boxes losing focus parses the amount, but only the amount box is
        ' rewritten; for example "1500" becomes "$1,500.00", and non-numeric text becomes "$0.00".
        If sender.name = "txtImporteDePago" Then
            txtImporteDePago.Text = Format(lImporte, "$###,###,###,##0.00")
        End If
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
    Private Sub cmbFormaDePago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFormaDePago.SelectedIndexChanged
        ' Cash disables the bank and clears the operation number, but the bank selection is kept,
        ' so RegrabarRegistroDePago still sends whatever bank is selected.
        If cmbFormaDePago.Text = "EFECTIVO" Then
            cmbBanco.Enabled = False
            txtNumeroDeOperacion.Text = ""
            txtNumeroDeOperacion.Enabled = False
        Else
            cmbBanco.Enabled = True
            txtNumeroDeOperacion.Enabled = True
        End If
    End Sub
    Private Sub txtImporteDePago_TextChanged(sender As Object, e As EventArgs) Handles txtImporteDePago.TextChanged
        Dim lImporte As Decimal = 0.0
        If IsNumeric(txtImporteDePago.Text) Then
            lImporte = txtImporteDePago.Text
        End If
        ' Any amount that parses to non-zero, negative ones included, enables Aceptar.
        If lImporte <> 0 Then
            btnAceptar.Enabled = True
        Else
            btnAceptar.Enabled = False
        End If
    End Sub
#End Region
#Region "Funciones y subs"
    Private Function RegrabarRegistroDePago() As Boolean
        ' The result stays False on a zero amount, on an empty reader, or on a "NOK" row.
        RegrabarRegistroDePago = False

        Dim dtrConsulta As SqlClient.SqlDataReader = Nothing

        Dim lFormaDePago As Integer = 0
        Dim lBanco As Object = Nothing
        Dim lNumeroDeOperacion As Object = Nothing
        Dim lImporte As Decimal = 0
        Dim lFechaDeOperacion As Object = Nothing
        Dim lHoraDeOperacion As Object = Nothing
        Dim lObservaciones As Object = Nothing

        ' ArrFormaDePago holds strings, and the key is converted implicitly to Integer here.
        If cmbFormaDePago.SelectedIndex > -1 Then lFormaDePago = ArrFormaDePago(cmbFormaDePago.SelectedIndex)
        ' When no bank is selected, lBanco stays Nothing and is passed as such.
        If cmbBanco.SelectedIndex > -1 Then lBanco = ArrBancos(cmbBanco.SelectedIndex)
        ' The operation number is sent as typed, letters too, as validation only requires that it
        ' is not empty; an empty one (cash) is sent as Nothing.
        If txtNumeroDeOperacion.Text <> "" Then lNumeroDeOperacion = txtNumeroDeOperacion.Text
        If IsNumeric(txtImporteDePago.Text) Then lImporte = txtImporteDePago.Text
        ' The date and the time both come from the same picker and are sent as separate strings.
        lFechaDeOperacion = Format(dtpFechaDeOperacion.Value, "yyyy-MM-dd")
        lHoraDeOperacion = Format(dtpFechaDeOperacion.Value, "HH:mm:ss")
        lObservaciones = txtObservaciones.Text

        'Regrabamos el registro de pago y checamos si se ha podido registrar
        If Not lImporte = 0 Then
            ' The last argument is today's date, formatted the same way as the operation date.
            dtrConsulta = oMantCXP.RegrabarPagoRealizado(pBaseDeDatos, pServidor, txtProveedor.Text, txtCuenta.Text, txtPago.Text, lFormaDePago, lBanco, lNumeroDeOperacion, lImporte, lFechaDeOperacion, lHoraDeOperacion, lObservaciones, pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))
            ' When the reader returns no rows, no message is shown and the function returns False.
            If dtrConsulta.HasRows Then
                dtrConsulta.Read()
                ' Only the exact value "NOK" counts as failure; any other value is success.
                If dtrConsulta.Item("Resultado") = "NOK" Then
                    Call MsgBox("Ha ocurrido un error al actualizar el calendario de pagos. Notifique a su administrador de sistemas.", MsgBoxStyle.Exclamation, "ACTUALIZAR REGISTRO DE PAGO")
                    RegrabarRegistroDePago = False
                Else
                    RegrabarRegistroDePago = True

                End If
            End If
            dtrConsulta.Close()
        End If 'If Not lImporte = 0 Then
        Exit Function
    End Function
    ''' <summary>
    ''' Each check runs in order: payment method, then bank for non-cash, then operation number once
    ''' a bank is chosen. Once one of these fails, the later ones are skipped, but the amount is
    ''' checked regardless. So a missing method together with a zero amount shows two messages.
    ''' </summary>
    Private Function ValidaInformacion() As Boolean
        Dim lImporte As Decimal = 0.0
        Dim lValidaOK As Boolean = True
        If IsNumeric(txtImporteDePago.Text) Then
            lImporte = txtImporteDePago.Text
        End If
        If cmbFormaDePago.SelectedIndex = -1 Then
            Call MsgBox("Debe seleccionar una forma de pago.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "FORMA DE PAGO")
            lValidaOK = False
        End If
        If lValidaOK = True Then
            If cmbFormaDePago.Text <> "EFECTIVO" Then
                If cmbBanco.SelectedIndex = -1 Then
                    Call MsgBox("Debe seleccionar una institucion financiera.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "INSTITUCION FINANCIERA")
                    lValidaOK = False
                End If
            End If
        End If
        If lValidaOK = True Then
            If cmbFormaDePago.Text <> "EFECTIVO" Then
                If cmbBanco.SelectedIndex > -1 Then
                    If txtNumeroDeOperacion.Text = "" Then
                        Call MsgBox("Debe especificar el numero de operacion con la que se realizo el pago.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "NUMERO DE OPERACION")
                        lValidaOK = False
                    End If
                End If
            End If
        End If
        If lImporte = 0 Then
            Call MsgBox("Debe especificar una cantidad diferente de cero.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "IMPORTE DE PAGO")
            lValidaOK = False
        End If
        Return lValidaOK
    End Function
    ''' <summary>
    ''' Loads the same combos as ControlesPagoDeCuenta, here through a new clsMantFormasDePago, but
    ''' clears no inputs. It may be called without setting TipoDeProceso, in which case Aceptar will
    ''' not save.
    ''' </summary>
    Public Sub InicializarControl()
        Dim dtrConsulta As SqlClient.SqlDataReader = Nothing

        'Llenamos las formas de pago
        Dim oFormasDePago As New clsMantFormasDePago
        dtrConsulta = oFormasDePago.ConsultaFormasDePagoPorDescripcion(pBaseDeDatos, pServidor)
        Call oProcGenerales.LlenarComboFormaDePago(cmbFormaDePago, ArrFormaDePago, ArrBancarizado, ArrNumeroDeOperacion, ArrREMCtaOrd, ArrCtaOrd, ArrPatCtaOrd, ArrREMCtaBen, ArrCtaBen, ArrPatCtaBen, ArrTipoCadenaPago, ArrNomBcoEmiCtaOrdExt, ArrTerminacion, dtrConsulta, "FormaDePago", "Descripcion")
        dtrConsulta.Close()

        'Llenamos los bancos
        dtrConsulta = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        Call oProcGenerales.LlenarComboArrayA(cmbBanco, ArrBancos, dtrConsulta, "Banco", "Descripcion")
        dtrConsulta.Close()
        ' Importe must be set before this call. For example, 1500 is shown as "1,500.00", without
        ' the dollar sign the LostFocus handler adds.
        If pImporte > 0 Then
            txtImporteDePago.Text = Format(pImporte, "###,###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Runs from the TipoDeProceso setter when the value is "P", after which the control is ready
    ''' for a new entry.
    ''' </summary>
    Private Sub ControlesPagoDeCuenta()
        Dim dtrConsulta As SqlClient.SqlDataReader = Nothing

        'Llenamos las formas de pago
        dtrConsulta = oMantFDP.ConsultaFormasDePagoPorDescripcion(pBaseDeDatos, pServidor)
        Call oProcGenerales.LlenarComboFormaDePago(cmbFormaDePago, ArrFormaDePago, ArrBancarizado, ArrNumeroDeOperacion, ArrREMCtaOrd, ArrCtaOrd, ArrPatCtaOrd, ArrREMCtaBen, ArrCtaBen, ArrPatCtaBen, ArrTipoCadenaPago, ArrNomBcoEmiCtaOrdExt, ArrTerminacion, dtrConsulta, "FormaDePago", "Descripcion")
        dtrConsulta.Close()

        'Llenamos los bancos
        dtrConsulta = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        Call oProcGenerales.LlenarComboArrayA(cmbBanco, ArrBancos, dtrConsulta, "Banco", "Descripcion")
        dtrConsulta.Close()

        'Y limpiamos controles
        Call LimpiarControles()
        ' The amount was reset to zero above, and that change also runs txtImporteDePago's
        ' TextChanged handler, which disables Aceptar for a zero amount.
        btnAceptar.Enabled = False

    End Sub
    Private Sub LimpiarControles()
        ' Clearing the selection can raise SelectedIndexChanged. Since the empty text is not
        ' "EFECTIVO", the bank and operation number end up enabled.
        cmbFormaDePago.SelectedIndex = -1
        cmbBanco.SelectedIndex = -1
        txtNumeroDeOperacion.Text = ""
        dtpFechaDeOperacion.Value = Now
        ' Uses the same "$" format that the LostFocus handler writes.
        txtImporteDePago.Text = "$0.00"
        txtObservaciones.Text = ""
    End Sub
#End Region 'Subs y funciones de la clase
End Class
