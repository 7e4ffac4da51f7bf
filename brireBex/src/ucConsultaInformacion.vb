''' <summary>
''' User control that shows a read-only summary of one client's account, address and tax data.
''' Setting Cliente to a positive number triggers a load: every box is reset to its default, then
''' oMantClientes fetches a DataSet using the stored database, server and client values, and the
''' first row of its "Cliente" table fills the boxes. The load runs inside the Cliente setter, so
''' Servidor and BaseDeDatos must be set before Cliente, or the fetch uses the empty strings they
''' start with. Setting Cliente to zero or a negative value only stores it and leaves the boxes as
''' they are.
''' </summary>
Public Class ucConsultaInformacion
    Private pCliente As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Public WriteOnly Property Cliente() As Integer
        Set(ByVal Value As Integer)
            pCliente = Value
            ' Only positive ids load, and setting the same id again reloads it from the database.
            If pCliente > 0 Then MoverDatosRsAFormulario()
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property
    ''' <summary>
    ''' One instance is created with the control and reused for every load.
    ''' </summary>
    Private oMantClientes As New evdeRia.clsMantClientes

    Private Sub MoverDatosRsAFormulario()
        Dim ds As DataSet = Nothing
        ' Resetting first means a client with no row in "Cliente" shows defaults instead of the
        ' previous client's data.
        ControlesInicioOperacion()
        ds = oMantClientes.DSInformacionGeneralCliente(pBaseDeDatos, pServidor, pCliente)
        ' Only row 0 is read, so any extra rows in "Cliente" are ignored.
        If ds.Tables("Cliente").Rows.Count > 0 Then
            txtCliente.Text = ds.Tables("Cliente").Rows(0).Item("Cliente")
            ' ToString turns a DBNull column into an empty string, so null fields show as blank;
            ' otherwise the trimmed value is shown.
            txtRFC.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("RFC").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("RFC").ToString.Trim())
            ' The pattern groups thousands and keeps two decimals, e.g. 1234567.5 shows as
            ' "$1,234,567.50" and 0 as "$0.00".
            txtLimiteDeCredito.Text = Format(ds.Tables("Cliente").Rows(0).Item("Limite de credito"), "$###,###,###,##0.00")
            If ds.Tables("Saldo").Rows.Count > 0 Then
                ' Available credit is the limit minus "Total Cobrado" from the first "Saldo" row,
                ' e.g. 10000 - 2500.5 shows as "$7,499.50".
                txtDisponible.Text = Format(ds.Tables("Cliente").Rows(0).Item("Limite de credito") - ds.Tables("Saldo").Rows(0).Item("Total Cobrado"), "$###,###,###,##0.00")
            Else
                ' With no "Saldo" row the available amount shows as zero, not as the full credit
                ' limit.
                txtDisponible.Text = "$0.00"
            End If
            ' Points use the same grouping and two decimals as the money fields, but with no
            ' currency sign.
            txtPuntosAcumulados.Text = Format(ds.Tables("Cliente").Rows(0).Item("Puntos acumulados"), "###,###,###,##0.00")
            txtNombre.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim())
            ' Only this field skips the empty-check IIf; it shows the trimmed value just as the
            ' others do.
            txtEmpresa.Text = ds.Tables("Cliente").Rows(0).Item("NombreEmpresa").ToString.Trim()
            txtCalle.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("Calle").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("Calle").ToString.Trim())
            txtNoExterior.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NoExterior").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NoExterior").ToString.Trim())
            txtNoInterior.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NoInterior").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NoInterior").ToString.Trim())
            txtColonia.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NombreColonia").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NombreColonia").ToString.Trim())
            txtLocalidad.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NombreLocalidad").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NombreLocalidad").ToString.Trim())
            txtReferencia.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("Referencia").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("Referencia").ToString.Trim())
            txtMunicipio.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NombreMunicipio").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NombreMunicipio").ToString.Trim())
            txtEstado.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NombreEstado").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NombreEstado").ToString.Trim())
            txtPais.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("NombrePais").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("NombrePais").ToString.Trim())
            txtCodigoPostal.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("CodigoPostal").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("CodigoPostal").ToString.Trim())
            txtTelefono.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("Telefono").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("Telefono").ToString.Trim())
            txtMovil.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("Movil").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("Movil").ToString.Trim())
            txtEMail1.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("e-mail1").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("e-mail1").ToString.Trim())
            txtEMail2.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("e-mail2").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("e-mail2").ToString.Trim())
            txtClaveRegimenFiscal.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("ClaveRegimenFiscal").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("ClaveRegimenFiscal").ToString.Trim())
            txtRegimenFiscal.Text = IIf(Len(ds.Tables("Cliente").Rows(0).Item("RegimenFiscal").ToString.Trim()) = 0, "", ds.Tables("Cliente").Rows(0).Item("RegimenFiscal").ToString.Trim())
        End If
    End Sub

    Private Sub ControlesInicioOperacion()
        ' The integer 0 is converted to the text "0".
        txtCliente.Text = 0
        txtRFC.Text = ""
        txtLimiteDeCredito.Text = Format(0, "$###,###,###,##0.00")
        txtDisponible.Text = Format(0, "$###,###,###,##0.00")
        txtPuntosAcumulados.Text = Format(0, "###,###,###,##0.00")
        txtNombre.Text = ""
        txtEmpresa.Text = ""
        txtCalle.Text = ""
        txtNoExterior.Text = ""
        txtNoInterior.Text = ""
        txtColonia.Text = ""
        txtLocalidad.Text = ""
        txtReferencia.Text = ""
        txtMunicipio.Text = ""
        txtEstado.Text = ""
        txtPais.Text = ""
        ' The postal code defaults to five zeros instead of an empty string, unlike the other text
        ' fields.
        txtCodigoPostal.Text = "00000"
        txtTelefono.Text = ""
        txtMovil.Text = ""
        txtEMail1.Text = ""
        txtEMail2.Text = ""
        txtClaveRegimenFiscal.Text = ""
        txtRegimenFiscal.Text = ""
    End Sub
End Class
