' Partial class of the customer user control that copies one customer record into the form and
' supports edits on that form. MoverDatosRsAFormulario reads row 0 of the "Cliente" table and then
' the "AddendasXCliente" table of the DataSet it is given. Along the way it calls
' VerificaTipoDePersonaSAT, which sets PersonaFisicaOMoral from the RFC length.
' btnBuscarRegimen_Click later hands that value to the regime search dialog. The addenda counter
' kept in txtAddendas is set by the loader and then moved by one with SumaValorSeleccionado and
' RestaValorSeleccionado. The Validating handler checks the postal code and the tax ID against
' regular expressions and keeps focus on a field that fails.
Partial Public Class ucClientes
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub CerrarElControlEventHandler()
    Public Delegate Sub EventoSalirEventHandler()

    ''' <summary>
    ''' Every read uses row 0 of "Cliente", so the DataSet must hold at least one customer row and
    ''' the columns named here. Text fields are trimmed, and a DBNull becomes an empty string
    ''' through ToString.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal DS As DataSet)
        '------------------------------------------------------------
        'Llenar los controles con la información del RecordSet
        '------------------------------------------------------------
        chkRegistroCancelado.CheckState = CType(IIf(DS.Tables("Cliente").Rows(0)("Activo"), CheckState.Unchecked, CheckState.Checked), CheckState)
        ' txtRFC must be filled before VerificaTipoDePersonaSAT runs, because that routine reads
        ' the text box to set PersonaFisicaOMoral and lblPersonaFM. RFCAnterior keeps the RFC as
        ' it was loaded.
        txtRFC.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("RFC").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("RFC").ToString.Trim), String)
        VerificaTipoDePersonaSAT()
        RFCAnterior = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("RFC").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("RFC").ToString.Trim), String)
        txtNombre.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Nombre").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Nombre").ToString.Trim), String)
        txtRegimenDeCapital.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("RegimenDeCapital").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("RegimenDeCapital").ToString.Trim), String)
        cmbEmpresa.Text = ""
        ' The combo text is blanked first. The index is looked up in the matching array only when
        ' the column isn't DBNull, so a null value leaves the combo showing no text.
        If IsDBNull(DS.Tables("Cliente").Rows(0)("Empresa")) = False Then cmbEmpresa.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrEmpresa, DS.Tables("Cliente").Rows(0)("Empresa"), True)
        txtCalle.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Calle").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Calle").ToString.Trim), String)
        txtNoExterior.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("NoExterior").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("NoExterior").ToString.Trim), String)
        txtNoInterior.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("NoInterior").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("NoInterior").ToString.Trim), String)
        cmbPais.Text = ""
        If IsDBNull(DS.Tables("Cliente").Rows(0)("Pais")) = False Then cmbPais.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrPaises, DS.Tables("Cliente").Rows(0)("Pais"), False)
        cmbEstado.Text = ""
        If IsDBNull(DS.Tables("Cliente").Rows(0)("Estado")) = False Then cmbEstado.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrEstados, DS.Tables("Cliente").Rows(0)("Estado"), False)
        cmbMunicipio.Text = ""
        If IsDBNull(DS.Tables("Cliente").Rows(0)("Municipio")) = False Then cmbMunicipio.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrMunicipios, DS.Tables("Cliente").Rows(0)("Municipio").ToString.Trim, False)

        txtColonia.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("NombreColonia").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("NombreColonia").ToString.Trim), String)
        txtCodigoPostal.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim), String)
        txtTelefono.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Telefono").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Telefono").ToString.Trim), String)
        txtMovil.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Movil").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Movil").ToString.Trim), String)
        txtEMail1.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("e-mail1").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("e-mail1").ToString.Trim), String)
        txtEMail2.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("e-mail2").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("e-mail2").ToString.Trim), String)

        Call CargarCuentasFinancieras()
        ' A value that isn't numeric, including DBNull, is shown as 0.
        txtPuntosAcumulados.Text = CType(IIf(IsNumeric(DS.Tables("Cliente").Rows(0)("Puntos acumulados")), DS.Tables("Cliente").Rows(0)("Puntos acumulados"), 0), String)

        ' chkHost is always checked here. A non-empty "Cliente host" marks the customer as invited
        ' and shows the host in txtInvitadoPor. Otherwise that box gets "0" and txtClienteHost is
        ' cleared.
        chkHost.CheckState = CheckState.Checked
        If Len(DS.Tables("Cliente").Rows(0)("Cliente host").ToString.Trim) > 0 Then
            txtInvitadoPor.Text = DS.Tables("Cliente").Rows(0)("Cliente host")
            chkInvitado.CheckState = CheckState.Checked
        Else
            txtInvitadoPor.Text = CStr(0)
            txtClienteHost.Text = ""
            chkInvitado.CheckState = CheckState.Unchecked
        End If

        pbFotografia.Image = Nothing
        If IsDBNull(DS.Tables("Cliente").Rows(0)("Fotografia")) = False Then
            pbFotografia.Image = CType(IIf(IsDBNull(DS.Tables("Cliente").Rows(0)("Fotografia")) = True, Nothing, oProcGenerales.Bytes2Image(DS.Tables("Cliente").Rows(0)("Fotografia"))), Image)
        Else
            pbFotografia.Image = Nothing
        End If
        ' Both fingerprint boxes are cleared on every load, whatever the record holds.
        pbDedoIzquierdo.Image = Nothing
        pbDedoDerecho.Image = Nothing
        ' The credit limit is formatted with grouping and two decimals. For example, 1234.5
        ' becomes "1,234.50" under a culture that uses comma grouping. An empty value stays blank.
        txtLimiteDeCredito.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Limite de credito").ToString.Trim) = 0, "", Format(DS.Tables("Cliente").Rows(0)("Limite de credito"), "###,###,###,##0.00")), String)
        txtListaSeleccionada.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Lista de precios asignada").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Lista de precios asignada").ToString.Trim), String)
        ' A non-zero length converts to True. This loop checks every list item whose text contains
        ' "Lista: [value]". A value of 3 matches "Lista: [3]" but not "Lista: [13]", because the
        ' bracket comes before the number. Items that don't match are not unchecked here.
        If Len(DS.Tables("Cliente").Rows(0)("Lista de precios asignada").ToString.Trim) Then
            For iRenglon As Integer = 0 To clbListaDePrecios.Items.Count - 1
                If InStr(clbListaDePrecios.Items(iRenglon).ToString, "Lista: [" & DS.Tables("Cliente").Rows(0)("Lista de precios asignada").ToString.Trim & "]") > 0 Then
                    clbListaDePrecios.SetItemChecked(iRenglon, True)
                End If
            Next iRenglon
        End If
        ' The PDF and XML flags are compared to True, while the test-mode flag is compared to 1.
        chkPDF.Checked = CType(IIf(DS.Tables("Cliente").Rows(0)("Enviar factura por correo") = True, True, False), Boolean)
        chkXML.Checked = CType(IIf(DS.Tables("Cliente").Rows(0)("Enviar XML por correo") = True, True, False), Boolean)
        cbFacturarModoPrueba.Checked = CType(IIf(DS.Tables("Cliente").Rows(0)("Facturar en modo prueba") = 1, True, False), Boolean)
        txtNoIdTrib.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("NumRegIdTrib").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("NumRegIdTrib").ToString.Trim), String)
        txtRfcEmisorCtaOrd.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("RfcEmisorCtaOrd").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("RfcEmisorCtaOrd").ToString.Trim), String)
        txtNomBancoOrdExt.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("NomBancoOrdExt").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("NomBancoOrdExt").ToString.Trim), String)

        txtRegimenFiscal.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("ClaveRegimenFiscal").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("ClaveRegimenFiscal").ToString.Trim), String)
        txtRegimen.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("RegimenFiscal").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("RegimenFiscal").ToString.Trim), String)

        txtUsuario.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Usuario").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Usuario").ToString.Trim), String)
        txtFechaDeActualizacion.Text = CType(IIf(Len(DS.Tables("Cliente").Rows(0)("Fecha de actualizacion").ToString.Trim) = 0, "", DS.Tables("Cliente").Rows(0)("Fecha de actualizacion").ToString.Trim), String)

        ' LlenaGridDeAddendas must fill the grid before the marking loop, because the loop looks
        ' up rows already in dgvAddendas. Column 1 holds the addenda key and column 0 the check
        ' box.
        Call LlenaGridDeAddendas(DS)
        If DS.Tables("AddendasXCliente").Rows.Count > 0 Then
            Dim iRenglon As Integer = 0
            Dim iAddendasSeleccionadas As Integer = 0
            ' The grid is hidden while check boxes are set and shown again afterwards. Only rows
            ' with an addenda key above zero count toward the number stored in txtAddendas. When
            ' "AddendasXCliente" is empty, txtAddendas keeps its previous text.
            dgvAddendas.Visible = False
            For Each oRenglon As DataRow In DS.Tables("AddendasXCliente").Rows
                If oRenglon("Addenda") > 0 Then
                    For iRenglonGrid As Integer = 0 To dgvAddendas.Rows.Count - 1
                        If dgvAddendas.Item(1, iRenglonGrid).Value = oRenglon("Addenda") Then
                            dgvAddendas.Item(0, iRenglonGrid).Value = True
                            iAddendasSeleccionadas += 1
                        End If
                    Next
                End If
            Next oRenglon
            dgvAddendas.Visible = True
            txtAddendas.Text = iAddendasSeleccionadas
        End If
    End Sub

    ''' <summary>
    ''' Lowers the selected-addenda count by one. Text that isn't numeric counts as 0, so blank text
    ''' becomes -1.
    ''' </summary>
    Private Sub RestaValorSeleccionado()
        Dim iCuenta As Integer = 0
        If IsNumeric(txtAddendas.Text) Then
            iCuenta = txtAddendas.Text
        End If
        iCuenta -= 1
        txtAddendas.Text = iCuenta
    End Sub

    ''' <summary>
    ''' Raises the selected-addenda count by one. Text that isn't numeric counts as 0, so blank text
    ''' becomes 1.
    ''' </summary>
    Private Sub SumaValorSeleccionado()
        Dim iCuenta As Integer = 0
        If IsNumeric(txtAddendas.Text) Then
            iCuenta = txtAddendas.Text
        End If
        iCuenta += 1
        txtAddendas.Text = iCuenta
    End Sub

    ''' <summary>
    ''' Shows or hides the points label, text box and group box together.
    ''' </summary>
    Private Sub VerPuntosAcumulados(ByVal Ver As Boolean)

        lblPuntosAcumulados.Visible = Ver
        txtPuntosAcumulados.Visible = Ver
        gbPuntos.Visible = Ver

    End Sub

    ''' <summary>
    ''' Opens the search dialog on the SAT database's fiscal regime table, filtered with the current
    ''' PersonaFisicaOMoral. After the modal dialog closes, a positive numeric record number fills
    ''' the key and description. Any exception while reading the result clears both fields. The form
    ''' is disposed once the results have been read.
    ''' </summary>
    Private Sub btnBuscarRegimen_Click(sender As Object, e As EventArgs) Handles btnBuscarRegimen.Click
        Dim oForm As New frmBuscar
        With oForm
            '///Inicialización de propiedades requeridas///
            .UcBuscar1.PersonaFisicaOMoral = PersonaFisicaOMoral
            .UcBuscar1.BaseDeDatos = "SAT"
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "dbo.SATRegimenFiscal"
            .UcBuscar1.CampoLlave = "RegimenFiscal"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.BuscarPorTelefono = False
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            ' ShowDialog throws if the form is already visible, so Visible is set to False before
            ' the call.
            .Visible = False
            .ShowDialog(Me)
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtRegimenFiscal.Text = .UcBuscar1.NumeroDeRegistro
                        txtRegimen.Text = .UcBuscar1.DescripcionDeRegistro
                    End If
                End If
            Catch ex As Exception
                txtRegimenFiscal.Text = ""
                txtRegimen.Text = ""
            End Try

        End With
        oForm.Dispose()
    End Sub

    Private Sub VerificaTipoDePersonaSAT()

        If txtRFC.Text.Trim > "" Then
            Dim TextoRFC As String = ""
            TextoRFC = Replace(txtRFC.Text.Trim, "-", "")
            If TextoRFC.Trim.Length() = 0 Then
                lblPersonaFM.Text = ""
            ElseIf TextoRFC.Trim.Length() = 12 Then
                PersonaFisicaOMoral = "M"
                lblPersonaFM.Text = "PERSONA MORAL"
                lblPersonaFM.ForeColor = Color.Green
            ElseIf TextoRFC.Trim.Length() = 13 Then
                PersonaFisicaOMoral = "F"
                lblPersonaFM.Text = "PERSONA FISICA"
                lblPersonaFM.ForeColor = Color.Blue
            End If
        Else
            lblPersonaFM.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both text boxes and picks the case by control name. An empty field
    ''' passes. A failing pattern shows a message and sets e.Cancel, which keeps focus in the
    ''' control.
    ''' </summary>
    Private Sub ValidarCamposIngresados_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoPostal.Validating, txtNoIdTrib.Validating
        Select Case sender.name
            Case "txtCodigoPostal"
                '<xs:pattern value="[0-9]{5}"/>
                If txtCodigoPostal.Text.Trim.Length > 0 Then
                    ' The pattern is anchored, so exactly five digits pass. "01234" passes, while
                    ' "1234" and "123456" fail.
                    If ValidaPatronDeInformacionIngresada(txtCodigoPostal.Text.Trim, "^[0-9]{5}$") = False Then
                        MsgBox("El Código Postal no cumple con las reglas de obligatoriedad publicadas en los catálogos del SAT. Verifique.", MsgBoxStyle.Critical, "CODIGO POSTAL NO VALIDO")
                        e.Cancel = True
                    End If
                End If
            Case "txtNoIdTrib"
                '<xs:pattern value="[A-Z&amp;Ñ]{3,4}[0-9]{2}(0[1-9]|1[012])(0[1-9]|[12][0-9]|3[01])[A-Z0-9]{2}[0-9A]"/>
                If txtNoIdTrib.Text.Trim.Length > 0 Then
                    If ValidaPatronDeInformacionIngresada(txtNoIdTrib.Text.Trim, "[A-Z&Ñ]{3,4}[0-9]{2}(0[1-9]|1[012])(0[1-9]|[12][0-9]|3[01])[A-Z0-9]{2}[0-9A]") = False Then
                        MsgBox("El número de identidad tributaria no cumple con las reglas de obligatoriedad publicadas en los catálogos del SAT. Verifique.", MsgBoxStyle.Critical, "NUMERO DE IDENTIDAD TRIBUTARIA NO VALIDO")
                        e.Cancel = True
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' The match ignores case and gives up after 250 ms. A timeout returns False, so the input is
    ''' treated as not matching. Other regex exceptions are not caught here.
    ''' </summary>
    Private Function ValidaPatronDeInformacionIngresada(ByVal Informacion, ByVal Pattern) As Boolean
        'Verifica si la información cumple con las reglas de validación de las cuentas
        Dim rv As Boolean
        Dim bValidacionInicial As Boolean = True
        Try
            rv = System.Text.RegularExpressions.Regex.IsMatch(Informacion, Pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase, TimeSpan.FromMilliseconds(250))
        Catch e As System.Text.RegularExpressions.RegexMatchTimeoutException
            rv = False
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Hands the fixed SAT page address for generating the fiscal status certificate to
    ''' Process.Start. The started process is not awaited or kept.
    ''' </summary>
    Private Sub pbConstanciaSF_Click(sender As Object, e As EventArgs) Handles pbConstanciaSF.Click
        Dim proStart As New Process()
        With proStart
            .StartInfo.FileName = "https://www.sat.gob.mx/aplicacion/login/53027/genera-tu-constancia-de-situacion-fiscal"
            .Start()
        End With
    End Sub



End Class
