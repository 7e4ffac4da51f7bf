' Works out the totals of a payment being captured and reads a SPEI payment receipt (CEP, an XML
' file) into the control, alongside the help pop-ups and the rules that switch groups of controls
' on or off. SumaTodo adds up the amount boxes and fills in the total, the change and the local
' credit fields. VerificaHabilitarTabDeCreditoLocal then reads back the total that SumaTodo wrote,
' so SumaTodo has to run first. Several handlers look up arrays such as ArrBancarizado,
' ArrPatCtaOrd, ArrPatCtaBen and ArrTCP using a combo's SelectedIndex, so each array must stay in
' the same order as that combo's items. The Bancarizado flag is set when the payment form changes
' and is later read by the account Validating handlers.
Imports System.Text.RegularExpressions

Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl


    '-- Control de habilitacion de la DataGrid

    '*************************************************************
    ' --  PROCEDIMIENTO:  SumaTodo - PCP
    ' --
    ' --  FECHA DE CREACION: 01 de Diciembre de 2016
    '******************************************************
    Private Sub SumaTodo()
        Dim Efectivo As Decimal
        Dim DocMonOrig As Decimal
        Dim ValorAcep As Decimal
        Dim ValorME As Decimal
        Dim Pagos As Decimal
        Dim ValorPagar As Decimal

        ' Every partial amount starts at zero, so a box that is empty or not numeric adds nothing
        ' to the sum instead of raising an error.
        Efectivo = 0
        DocMonOrig = 0
        ValorAcep = 0
        ValorME = 0
        Pagos = 0
        ValorPagar = 0

        '--Para EFECTIVO
        If IsNumeric(txtImporteMN.Text) Then Efectivo = CDec(txtImporteMN.Text)

        '--Para DOCUMENTO EN MONEDA DE ORIGEN
        If IsNumeric(txtSumaDocME.Text) Then DocMonOrig = CDec(txtSumaDocME.Text)

        '--Para otros: VALOR ACEPTADO
        If IsNumeric(txtValorAceptado.Text) Then ValorAcep = CDec(txtValorAceptado.Text)

        '--Para VALOR POR CONCEPTO EN MONEDA EXTRANJERA
        If IsNumeric(txtSumaME.Text) Then ValorME = CDec(txtSumaME.Text)

        ' The amount due goes through the same IsNumeric guard, so a blank total to pay counts as
        ' zero and the whole payment becomes change.
        If IsNumeric(txtTotalAPagar.Text) Then ValorPagar = CDec(txtTotalAPagar.Text)

        '-- Suma
        Pagos = Efectivo + DocMonOrig + ValorAcep + ValorME

        ' The format groups thousands and keeps two decimals, so 1234.5 is shown as "$1,234.50".
        ' Other methods read this formatted text back as the payment total.
        txtTotalDelPago.Text = Format(Pagos, "$###,###,###,##0.00")

        ' The change is payments minus amount due. Example: cash 100 plus accepted value 50 gives
        ' Pagos 150, and against 200 due the change is 50 below zero. Refresh repaints the box at
        ' once.
        txtCambio.Text = Format(Pagos - ValorPagar, "$###,###,###,##0.00")
        txtCambio.Refresh()

        '--- Asignar a la Informacion de Credito Local informacion de los valores para el credito.
        If Pagos > 0 Then
            ' Three outcomes. If 0 < Pagos < ValorPagar, the payment is a down payment dated today
            ' and the rest goes to credit: with Pagos 150 and ValorPagar 200, PagoInicial is
            ' "$150.00" and SaldoACredito is "$50.00". If Pagos >= ValorPagar, nothing goes to
            ' credit. If Pagos <= 0, the whole amount due is credit.
            If Pagos < ValorPagar Then      '-- Verificar si realiza un pago inicial o se desconoce cuando se pagara
                txtPagoInicial.Text = txtTotalDelPago.Text
                txtFechaPI.Text = Format(Now, "yyyy-MM-dd")
                txtSaldoACredito.Text = Format(ValorPagar - Pagos, "$###,###,###,##0.00")
            Else
                txtPagoInicial.Text = "$0.00"
                txtFechaPI.Text = ""
                txtSaldoACredito.Text = "$0.00"
            End If
        Else
            ' With no payment at all there is no down payment and no date, and the number of
            ' payments is reset to zero.
            txtPagoInicial.Text = "$0.00"
            txtFechaPI.Text = ""
            txtSaldoACredito.Text = Format(ValorPagar, "$###,###,###,##0.00")
            nudNumeroDePagos.Value = 0  '-- Verificar si el cliente/proveedor desconoce cuando realizara el pago
        End If

    End Sub
    '*****************************************************************
    '
    '   PROCEDIMIENTO: PCP- lclp ubicado en ucCapturaDePago.vb
    ' OBJETIVO: Verifica si se permite habilitar la pestaña o funciones para dar credito al cliente.
    '
    '*****************************************************************
    Private Sub VerificaHabilitarTabDeCreditoLocal()
        ' Credit is offered only when pCliente is positive and the shown total is numeric and
        ' below the amount due. In every other case the credit controls are switched off.
        If pCliente > 0 Then
            If IsNumeric(txtTotalDelPago.Text) Then     'El valor es numerico
                ' txtTotalDelPago holds the text written by SumaTodo, so the result depends on
                ' SumaTodo having run after the last change to the amounts.
                If CDec(txtTotalDelPago.Text) < CDec(txtTotalAPagar.Text) Then      '-- Verificar si realiza un pago inicial o se desconoce cuando se pagara
                    HabilitarCreditoLocal(True)
                Else
                    HabilitarCreditoLocal(False)
                End If
            Else    'El valor NO es numerico
                HabilitarCreditoLocal(False)
            End If
        Else
            HabilitarCreditoLocal(False)
        End If
    End Sub
    '*****************************************************************
    '
    '   PROCEDIMIENTO:  - PCP ubicado en ucCapturaDePago.vb
    ' OBJETIVO: Verifica si se permite habilitar la pestaña o funciones para cuenta de terceros.
    '
    '*****************************************************************
    Private Sub VerificaHabilitarTabACuentaDeTerceros()

        ' The third-party option needs a positive pCliente and a tax id that, with its hyphens
        ' removed, equals one of two fixed values. "XAXX-010101-000" matches in the same way as
        ' the unhyphenated form.
        If pCliente > 0 Then
            If Replace(_taxId, "-", "") = "XAXX010101000" Or Replace(_taxId, "-", "") = "XEXX010101000" Then

                HabilitarACuentaDeTerceros(True)

            Else
                HabilitarACuentaDeTerceros(False)
            End If
        Else
            HabilitarACuentaDeTerceros(False)
        End If

    End Sub
    '****************************************************************************
    '
    ' Procedimiento: BuscaRegistroPredeterminado -PCP ubicado en ucCapturaDePago.vb
    ' Objetivo: bUSCA EL REGISTRO PREDETERMINADO EN LA LISTA DE TIPOS DE CADENAPP 
    '
    ' Devuelve: Un entero
    '
    '   Fecha:          01/03/2016
    '***************************************************************************
    Private Function BuscaRegistroPredeterminado() As Integer
        ' Array.IndexOf returns -1 when no entry is True. Otherwise it gives the index of
        ' the first entry flagged True.
        Return Array.IndexOf(ArrMetodoDePagoP, True)
    End Function
    ''' <summary>
    ''' Shows how the [A partir de:] date is used: it is the first day from which the term of each
    ''' period is counted.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        MsgBox("Es la fecha de inicio del conteo de días de plazo. " & vbCrLf & vbCrLf &
               "EJEMPLO: Si el periodo de tiempo asignado es [Quincena(s)] y el campo [A partir de:] se asigna a un 23 de noviembre de algun año," & vbCrLf &
               "entonces, a partir de ese dia, se contarán 15 dias de la quincena. " & vbCrLf & vbCrLf &
                "Esto es: 23 DE NOVIEMBRE + 15 (Días) = 8 DE DICIEMBRE PARA SU ABONO.", MsgBoxStyle.Information, "USO DEL CAMPO [A PARTIR DE:]")
    End Sub
    ''' <summary>
    ''' The hand cursor while hovering, and the default cursor on leave, mark the picture as
    ''' clickable.
    ''' </summary>
    Private Sub PictureBox1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub
    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub imgBELTAVEL_Click(sender As Object, e As EventArgs) Handles imgBELTAVEL.Click
        ' A Process given a web address as its file name is opened through the shell, so the help
        ' page comes up in the default browser.
        Dim proc As New Process

        With proc
            .StartInfo.FileName = "http://www.ayuda-soporte.example/Ayuda/CxC/CapturaDePago.php"
            .Start()
        End With
    End Sub

    Private Sub cboFormaDePago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFormaDePago.SelectedIndexChanged
        ' A SelectedIndex of -1 (nothing chosen) leaves the flag and the controls as they were.
        ' Otherwise ArrBancarizado, indexed like the combo items, decides: a value of 1 marks a
        ' bank payment.
        If cboFormaDePago.SelectedIndex >= 0 Then
            If ArrBancarizado(cboFormaDePago.SelectedIndex) = 1 Then
                Bancarizado = True
                HabilitarControlesBancarizados1(True)
            Else
                ' A non-bank payment form also switches off the second group of controls, which
                ' cboTipoCadenaPago would otherwise leave enabled.
                Bancarizado = False
                HabilitarControlesBancarizados1(False)
                HabilitarControlesBancarizados2(False)
            End If
        End If
    End Sub

    Private Sub btnSPEI_Click(sender As Object, e As EventArgs) Handles btnSPEI.Click
        Dim oFrmExploradorWeb As frmExploradorWeb

        ' The browser form is opened with Show, which does not wait, so the wait cursor covers
        ' only building the form and InicializarControl.
        Me.Cursor = Cursors.WaitCursor
        oFrmExploradorWeb = New frmExploradorWeb
        With oFrmExploradorWeb
            .WindowState = FormWindowState.Normal
            ' Points the embedded browser at Banxico's CEP page, where the user downloads the
            ' receipt that btnLeerCEP later reads.
            .txtURL.Text = "http://www.banxico.org.mx/cep/"
            .InicializarControl()
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnLeerCEP_Click(sender As Object, e As EventArgs) Handles btnLeerCEP.Click
        Dim ArchivoCEP As New OpenFileDialog
        Dim cNombre As String = ""
        Dim cCompletoName As String = ""
        Dim cBreve As String = ""
        Dim cTipo As String = ""
        Dim n As Integer
        Dim ES_R As String = ""


        '--Inicialización de variables
        FechaOperacion = Nothing
        HoraOperacion = Nothing
        ClaveSPEI = Nothing
        ' The chain type code comes from ArrTCP at the index selected in cboTipoCadenaPago.
        TipoCadenaPago = ArrTCP(cboTipoCadenaPago.SelectedIndex)
        CertPago = Nothing
        CadPago = Nothing
        SelloPago = Nothing
        EBanco = Nothing
        ENombre = Nothing
        ETipoCuenta = Nothing
        ECuenta = Nothing
        _payerTaxId = Nothing
        RBanco = Nothing
        RNombre = Nothing
        RTipoCuenta = Nothing
        RCuenta = Nothing
        _receiverTaxId = Nothing
        RConcepto = Nothing
        RIVA = Nothing
        RMontoPago = Nothing

        ArchivoCEP.Title = "BUSCAR ARCHIVO CEP (xml)"
        ArchivoCEP.CheckFileExists = True
        ArchivoCEP.CheckPathExists = True
        ArchivoCEP.DefaultExt = "*.xml"
        ArchivoCEP.Filter = "XML (*.xml)|*.xml|Todos los archivos (*.*)|*.*"
        ArchivoCEP.FilterIndex = 1
        ' The dialog opens in the user's Downloads folder, which is where a CEP downloaded from
        ' the browser usually lands.
        ArchivoCEP.InitialDirectory = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads")

        ' The dialog result is not checked. A cancelled dialog leaves FileName empty, and the test
        ' below then skips everything.
        ArchivoCEP.ShowDialog()
        cCompletoName = ArchivoCEP.FileName.Trim
        If cCompletoName.Trim > "" Then

            ' n is the 1-based position of the last dot in the file name, or 0 if there is none.
            ' Only n = 0 is rejected here; content that is not XML is caught later by the
            ' XmlException handler.
            n = InStrRev(ArchivoCEP.SafeFileName, ".", -1, CompareMethod.Text)
            cBreve = ArchivoCEP.SafeFileName.Trim
            cNombre = ArchivoCEP.SafeFileName.Trim

            If n = 0 Then
                MsgBox("El archivo debe ser de tipos .xml.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
                Exit Sub
            Else

                Dim reader As System.Xml.XmlTextReader = Nothing
                Try
                reader = New System.Xml.XmlTextReader(cCompletoName)
                ' With no resolver, the reader does not fetch external DTDs or entities referenced
                ' by the file.
                reader.XmlResolver = Nothing
                '--Nos movemos por todos los nodos que nos encontremos
                While reader.Read()
                    Select Case reader.NodeType
                        Case Xml.XmlNodeType.Element ' Al encontrar un elemento <xx></xx>
                            Debug.Print("<" & reader.Name)
                            ' ES_R records which section the reader is in: S for SPEI_Tercero, E
                            ' for Ordenante, R for Beneficiario. It is never reset at an end
                            ' element, so attributes of any later element are assigned to the last
                            ' section seen.
                            If reader.Name = "SPEI_Tercero" Then
                                ES_R = "S"
                            ElseIf reader.Name = "Ordenante" Then
                                ES_R = "E"
                            ElseIf reader.Name = "Beneficiario" Then
                                ES_R = "R"
                            End If
                            If reader.HasAttributes Then 'Si el nodo tiene atributos
                                'Nos movemos por los atributos del nodo
                                While reader.MoveToNextAttribute
                                    'Mostramos todos los atributos de cada nodo
                                    Debug.Print(" {0}='{1}'", reader.Name, reader.Value)
                                    ' The same attribute name goes to different fields depending
                                    ' on the section. For example, Nombre under Ordenante sets
                                    ' ENombre, while Nombre under Beneficiario sets RNombre.
                                    ' Attributes not listed are ignored.
                                    If ES_R = "S" Then
                                        Select Case reader.Name
                                            Case "FechaOperacion"
                                                FechaOperacion = reader.Value
                                            Case "Hora"
                                                HoraOperacion = reader.Value
                                            Case "ClaveSPEI"
                                                ClaveSPEI = reader.Value
                                            Case "numeroCertificado"
                                                CertPago = reader.Value
                                            Case "cadenaCDA"
                                                CadPago = reader.Value
                                            Case "sello"
                                                SelloPago = reader.Value
                                        End Select
                                    ElseIf ES_R = "E" Then
                                        Select Case reader.Name
                                            Case "BancoEmisor"
                                                EBanco = reader.Value
                                            Case "Nombre"
                                                ENombre = reader.Value
                                            Case "TipoCuenta"
                                                ETipoCuenta = reader.Value
                                            Case "Cuenta"
                                                ECuenta = reader.Value
                                            Case "RFC"
                                                _payerTaxId = reader.Value
                                        End Select
                                    ElseIf ES_R = "R" Then
                                        Select Case reader.Name
                                            Case "BancoReceptor"
                                                RBanco = reader.Value
                                            Case "Nombre"
                                                RNombre = reader.Value
                                            Case "TipoCuenta"
                                                RTipoCuenta = reader.Value
                                            Case "Cuenta"
                                                RCuenta = reader.Value
                                            Case "RFC"
                                                _receiverTaxId = reader.Value
                                            Case "Concepto"
                                                RConcepto = reader.Value
                                            Case "IVA"
                                                RIVA = reader.Value
                                            Case "MontoPago"
                                                RMontoPago = reader.Value
                                        End Select
                                    End If
                                End While
                            End If
                            Debug.Print(">")
                        Case Xml.XmlNodeType.Text 'Al encontrar Texto
                            Debug.Print(reader.Value)
                        Case Xml.XmlNodeType.EndElement 'Al encontrar un Elemento final </xxx>
                            Debug.Print("</" & reader.Name)
                            Debug.Print(">")
                    End Select
                End While
                Catch ex As System.Xml.XmlException
                    ' Only XmlException is caught here, so input/output errors propagate to the
                    ' caller. The Finally block still closes the reader after Exit Sub.
                    MsgBox("El archivo seleccionado no es un archivo XML válido.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
                    Exit Sub
                Finally
                    If reader IsNot Nothing Then reader.Close()
                End Try
            End If

            ' Shows the values read from the file for review. The modal dialog blocks until it is
            ' closed, and its result does not change what happens next.
            Dim ofrmMuestraInformacion As New frmMuestraInformacion

            With ofrmMuestraInformacion
                ' String.Concat turns a field left as Nothing into an empty string, so Trim never
                ' runs on Nothing when an attribute was missing from the file.
                .txtFecha.Text = String.Concat(FechaOperacion).Trim
                .txtHora.Text = String.Concat(HoraOperacion).Trim
                .txtSPEI.Text = String.Concat(ClaveSPEI).Trim
                .txtCertificado.Text = String.Concat(CertPago).Trim
                .txtCadena.Text = String.Concat(CadPago).Trim
                .txtSello.Text = String.Concat(SelloPago).Trim
                .txtEBanco.Text = String.Concat(EBanco).Trim
                .txtECuenta.Text = String.Concat(ECuenta).Trim
                .txtENombre.Text = String.Concat(ENombre).Trim
                .txtERFC.Text = String.Concat(_payerTaxId).Trim
                .txtETipoDeCuenta.Text = String.Concat(ETipoCuenta).Trim
                .txtRBanco.Text = String.Concat(RBanco).Trim
                .txtRCuenta.Text = String.Concat(RCuenta).Trim
                .txtRNombre.Text = String.Concat(RNombre).Trim
                .txtRRFC.Text = String.Concat(_receiverTaxId).Trim
                .txtRTipoDeCuenta.Text = String.Concat(RTipoCuenta).Trim
                .txtRConcepto.Text = String.Concat(RConcepto).Trim
                .txtRMonto.Text = String.Concat(RMontoPago).Trim
                .txtRIVA.Text = String.Concat(RIVA).Trim
                .ShowDialog(Me)
                .Dispose()
            End With

            '--Actualización de controles

            cboInstEmisora.Text = String.Concat(EBanco).Trim
            cboCuentaEmisora.Text = String.Concat(ECuenta).Trim
            txtNumeroDeDocumento.Text = ""
            cboInstReceptora.Text = String.Concat(RBanco).Trim
            cboCuentaReceptora.Text = String.Concat(RCuenta).Trim
            txtValorDeDocumento.Text = String.Concat(RMontoPago).Trim
            SPEI = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and the other pb*_Click handlers show a short help text in a modal frmMensaje
    ''' and dispose of it once it is closed.
    ''' </summary>
    Private Sub pbFormaDePago_Click(sender As Object, e As EventArgs) Handles pbFormaDePago.Click
        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "Seleccione la forma en que se recibió el pago. Algunas opciones pueden requerir información adicional."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub cboTipoCadenaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoCadenaPago.SelectedIndexChanged
        ' Any chosen chain type enables the second group of bank controls. A cleared selection
        ' (-1) disables it.
        If cboTipoCadenaPago.SelectedIndex >= 0 Then
            HabilitarControlesBancarizados2(True)

        Else
            HabilitarControlesBancarizados2(False)
        End If
    End Sub

    Private Sub pbTipoCadenaPago_Click(sender As Object, e As EventArgs) Handles pbTipoCadenaPago.Click
        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "El tipo de cadena de pago actualmente maneja solo uno llamado SPEI. Si selecciona la opción será requerida mas información."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbSPEI_Click(sender As Object, e As EventArgs) Handles pbSPEI.Click   'Al parecer este no tiene uso

        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "Cuando recibe una transferencia electronica, solicite el comprobante de la transferencia para poder descargar el archivo CEP de la pagina de BANXICO. " &
            "Ingrese los datos, descargue el archivo y de clic en el botón leer CEP."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbLeerCEP_Click(sender As Object, e As EventArgs) Handles pbLeerCEP.Click
        Dim ofrmMensaje As New frmMensaje
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub btnBorrarTipoCadenaPago_Click(sender As Object, e As EventArgs) Handles btnBorrarTipoCadenaPago.Click
        ' Setting -1 raises cboTipoCadenaPago_SelectedIndexChanged, which in turn disables the
        ' second group of controls.
        cboTipoCadenaPago.SelectedIndex = -1
    End Sub

    Private Sub pbOperacion_Click(sender As Object, e As EventArgs) Handles pbOperacion.Click
        Dim ofrmMensaje As New frmMensaje

        ' The help text lists what the operation number can hold, including the tracking key when
        ' the payment is SPEI.
        ofrmMensaje.txtMensaje.Text = "Expresar el número de cheque, número de autorización, número de referencia, CLAVE DE RASTREO en caso de ser SPEI, línea de captura o algún número de referencia análogo que identifique la operación que ampara el pago efectuado."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbNumeroDeCuenta_Click(sender As Object, e As EventArgs) Handles pbNumeroDeCuenta.Click
        Dim ofrmMensaje As New frmMensaje

        ' The account help refers the user to the SAT rules, which are the rules that the regex
        ' patterns in ArrPatCtaOrd and ArrPatCtaBen check.
        ofrmMensaje.txtMensaje.Text = "Número de la cuenta con la que se realiza el pago." & vbCrLf & vbCrLf &
            "Considerar las reglas de obligatoriedad publicadas en la página del SAT."

        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbNumeroDeCuentaR_Click(sender As Object, e As EventArgs) Handles pbNumeroDeCuentaR.Click
        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "El número de cuenta receptor darlo de alta En Almacen > Configurar > Pestaña Configuración." & vbCrLf &
            "Considerar las reglas de obligatoriedad publicadas en la página del SAT."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbNotasDeCredito_Click(sender As Object, e As EventArgs) Handles pbNotasDeCredito.Click
        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "Botón para buscar las notas de credito del cliente. Proceso detenido hasta validar con el SAT la forma de proceso."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub pbInstitucionFinanciera_Click(sender As Object, e As EventArgs) Handles pbInstitucionFinanciera.Click
        Dim ofrmMensaje As New frmMensaje

        ofrmMensaje.txtMensaje.Text = "Seleccione la institucion financiera que emite el pago (Emisor) y la institucion financiera que recibe el pago (Receptor). En este caso, el Emisor es nuestro cliente, y el Receptor es nuestra empresa o negocio."
        ofrmMensaje.ShowDialog(Me)
        ofrmMensaje.Dispose()
    End Sub

    Private Sub cboCuentaEmisora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboCuentaEmisora.Validating
        ' The payer account is checked only for bank payment forms and only when it is not blank,
        ' so an empty account always passes. The pattern is taken from ArrPatCtaOrd at the payment
        ' form's index, and e.Cancel keeps focus in the combo until the text matches.
        If Bancarizado Then
            If cboCuentaEmisora.Text.Trim > "" Then
                If Not ValidaCuentaEmisorReceptor(cboCuentaEmisora.Text.Trim, ArrPatCtaOrd(cboFormaDePago.SelectedIndex)) Then
                    MsgBox("La cuenta especificada no cumple con las reglas de obligatoriedad publicadas en la página del SAT", MsgBoxStyle.Critical, "NUMERO DE CUENTA NO VALIDA")
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    Private Sub cboCuentaReceptora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboCuentaReceptora.Validating
        ' Same rule as the payer account, but the beneficiary pattern comes from ArrPatCtaBen for
        ' the selected payment form.
        If Bancarizado Then
            If cboCuentaReceptora.Text.Trim > "" Then
                If Not ValidaCuentaEmisorReceptor(cboCuentaReceptora.Text.Trim, ArrPatCtaBen(cboFormaDePago.SelectedIndex)) Then
                    MsgBox("La cuenta especificada no cumple con las reglas de obligatoriedad publicadas en la página del SAT", MsgBoxStyle.Critical, "NUMERO DE CUENTA NO VALIDA")
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The parameters are untyped, so both are turned into trimmed text before matching.
    ''' </summary>
    Private Function ValidaCuentaEmisorReceptor(Cuenta, Pattern) As Boolean
        Dim Valido As Boolean = False
        Try
            ' Case is ignored, and the match succeeds if the pattern is found anywhere in the
            ' account, unless the pattern itself anchors the start and end. The 250 ms limit keeps
            ' a slow pattern from freezing validation.
            Valido = Regex.Match(Cuenta.ToString.Trim, Pattern.ToString.Trim, RegexOptions.IgnoreCase, TimeSpan.FromMilliseconds(250)).Success
        Catch ex As RegexMatchTimeoutException
            ' A match that times out counts as an invalid account, so the Validating handlers
            ' cancel and show their error message.
            Valido = False
        End Try
        Return Valido
    End Function

    Private Sub cboCuentaEmisora_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCuentaEmisora.SelectedIndexChanged

    End Sub

    Private Sub cboPeriodicidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPeriodicidad.SelectedIndexChanged
        Dim DsMeses As DataSet = Nothing
        Dim cPeriodicidad As String = ""

        ' A blank periodicity leaves cPeriodicidad empty, which then takes the same path as any
        ' code other than "05".
        If cboPeriodicidad.Text.Trim > "" Then
            cPeriodicidad = cboPeriodicidad.SelectedValue
        End If

        ' Only code "05" (months) is passed to the month query; every other periodicity asks for
        ' the list with Nothing.
        If cPeriodicidad = "05" Then 'meses
            DsMeses = oConsSAT.DSConsultaMeses(pBaseDeDatos, pServidor, cPeriodicidad)
        Else
            DsMeses = oConsSAT.DSConsultaMeses(pBaseDeDatos, pServidor, Nothing)
        End If
        ' Fills cboMeses and ArrMesesC from the "Meses" table. The DataSet is disposed after
        ' LlenarComboDS returns.
        oProcGenerales.LlenarComboDS(cboMeses, ArrMesesC, DsMeses, "Meses", "Meses", "Descripcion")
        DsMeses.Dispose()

    End Sub

    Public Delegate Sub SalirDePagosEventHandler()
End Class
