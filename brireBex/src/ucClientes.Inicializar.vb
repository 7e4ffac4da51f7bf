' Prepares the client maintenance control. InicializarControl builds country, state and
' municipality tables from XML files in the startup folder, fills the country combo with a
' parallel array of codes, loads companies and base price lists from the database, and reads
' warehouse settings for the points system. It then sets up the controls for the current operation
' mode. For changes and deletions, it first loads the record named by pRegistro.
' MoverDatosRsAFormulario copies one client row into the controls, using the code arrays and price
' list item text built earlier. Option Strict Off allows the implicit conversions used throughout,
' such as comparing database values with Booleans and assigning numbers to Text.
Option Strict Off

Partial Public Class ucClientes
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Lista As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbDedoIzquierdo As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Holds country codes at the same positions as the names in cmbPais, so a combo index maps
    ''' straight to a code.
    ''' </summary>
    Private ArrPaises() As String
    ''' <summary>
    ''' Code array searched for the state when a client row is shown.
    ''' </summary>
    Private ArrEstados() As String
    Private ArrMunicipios() As String

    ''' <summary>
    ''' Must run only once per control: adding the same columns or tables to myDS a second time
    ''' throws.
    ''' </summary>
    Public Sub InicializarControl()
        Dim drPais, drEstado, drMunicipios As DataRow
        Dim rsAlmacen, rsEmpresas As SqlClient.SqlDataReader
        Dim xtrData As Xml.XmlTextReader = Nothing
        Dim ItemPais As Integer

        'Crear los datatables para poblar los combos
        tPaises.Columns.Add("Pais", System.Type.GetType("System.String"))
        tPaises.Columns.Add("Nombre", System.Type.GetType("System.String"))
        tPaises.Columns.Add("Predeterminado", System.Type.GetType("System.String"))
        myDS.Tables.Add(tPaises)

        tEstados.Columns.Add("Estado", System.Type.GetType("System.String"))
        tEstados.Columns.Add("Nombre", System.Type.GetType("System.String"))
        myDS.Tables.Add(tEstados)

        tMunicipios.Columns.Add("Estado", System.Type.GetType("System.String"))
        tMunicipios.Columns.Add("Municipio", System.Type.GetType("System.String"))
        tMunicipios.Columns.Add("Nombre", System.Type.GetType("System.String"))
        myDS.Tables.Add(tMunicipios)

        'Cargar las tablas con los datos de los archivos XML
        xtrData = New Xml.XmlTextReader(IO.Path.Combine(Application.StartupPath, "Paises.xml"))
        While xtrData.Read
            Select Case xtrData.NodeType
                Case Xml.XmlNodeType.Element
                    drPais = tPaises.NewRow()

                    If xtrData.HasAttributes Then
                        ' MoveToNextAttribute leaves the reader on an attribute, and the next Read
                        ' continues with the following node.
                        Do While (xtrData.MoveToNextAttribute())
                            If xtrData.Name = "Pais" Then
                                drPais("Pais") = xtrData.Value
                            ElseIf xtrData.Name = "Nombre" Then
                                drPais("Nombre") = xtrData.Value
                            ElseIf xtrData.Name = "Predeterminado" Then
                                drPais("Predeterminado") = xtrData.Value
                            End If
                        Loop
                        tPaises.Rows.Add(drPais)
                    End If
                Case Xml.XmlNodeType.Text
                Case Xml.XmlNodeType.EndElement
            End Select
        End While
		xtrData.Close()

		xtrData = New Xml.XmlTextReader(IO.Path.Combine(Application.StartupPath, "Estados.xml"))
		While xtrData.Read
			Select Case xtrData.NodeType
				Case Xml.XmlNodeType.Element
					drEstado = tEstados.NewRow()

					If xtrData.HasAttributes Then
						Do While (xtrData.MoveToNextAttribute())
							If xtrData.Name = "Estado" Then
								drEstado("Estado") = xtrData.Value
							ElseIf xtrData.Name = "Nombre" Then
								drEstado("Nombre") = xtrData.Value
							End If
						Loop
						tEstados.Rows.Add(drEstado)
					End If
				Case Xml.XmlNodeType.Text
				Case Xml.XmlNodeType.EndElement
			End Select
		End While
		xtrData.Close()

		xtrData = New Xml.XmlTextReader(IO.Path.Combine(Application.StartupPath, "Municipios.xml"))
		While xtrData.Read
			Select Case xtrData.NodeType
				Case Xml.XmlNodeType.Element
					drMunicipios = tMunicipios.NewRow()

					If xtrData.HasAttributes Then
						Do While (xtrData.MoveToNextAttribute())
							If xtrData.Name = "Estado" Then
								drMunicipios("Estado") = xtrData.Value
							ElseIf xtrData.Name = "Municipio" Then
								drMunicipios("Municipio") = xtrData.Value
							ElseIf xtrData.Name = "Nombre" Then
								drMunicipios("Nombre") = xtrData.Value
							End If
						Loop
						tMunicipios.Rows.Add(drMunicipios)
					End If
				Case Xml.XmlNodeType.Text
				Case Xml.XmlNodeType.EndElement
			End Select
		End While
		xtrData.Close()

		cmbPais.Items.Clear()

		ItemPais = 0
		' Starts both arrays with one element, so an empty country table still leaves valid
		' arrays; the Predeterminado one then holds only False.
		ReDim ArrPaises(0)
		ReDim ArrPPredeterminado(0)

		' ItemPais advances only for rows that are added, so an array position is always the
		' item's index in cmbPais.
		For Each drPais In tPaises.Rows
		    If Not IsDBNull(drPais("Pais")) Then
		        ReDim Preserve ArrPaises(ItemPais)
		        ReDim Preserve ArrPPredeterminado(ItemPais)
		        ArrPaises(ItemPais) = drPais("Pais").ToString.Trim
		        ' An empty Predeterminado counts as False; other text is compared with a Boolean,
		        ' so it must convert to Boolean, such as "True" or "False".
		        ArrPPredeterminado(ItemPais) = IIf(drPais("Predeterminado").ToString.Trim.Length = 0 OrElse drPais("Predeterminado").ToString.Trim = False, False, True)
		        cmbPais.Items.Add(drPais("Nombre").ToString.Trim)
		        ItemPais = ItemPais + 1
		    End If
		Next

		If pProcesoDeOperacion = OPERACIONES.ALTAS Then
		    ' The first position marked True wins. If rows 2 and 4 are both marked, item 2 is
		    ' selected; if none is marked, IndexOf returns -1 and no country is selected.
		    cmbPais.SelectedIndex = Array.IndexOf(ArrPPredeterminado, True)
		End If

		' Clears any state, municipality or neighbourhood left from earlier use, so a new entry
		' starts blank.
		cmbEstado.SelectedIndex = -1
		cmbMunicipio.SelectedIndex = -1
		txtColonia.Text = ""

		'Empresas
		rsEmpresas = oMantEmpresas.ConsultaEmpresasPorNombre(pBaseDeDatos, pServidor)
		' Fills cmbEmpresa and ArrEmpresa side by side from the Empresa and Descripcion columns;
		' MoverDatosRsAFormulario later searches ArrEmpresa.
		oProcGenerales.LlenarCombo(cmbEmpresa, ArrEmpresa, rsEmpresas, "Empresa", "Descripcion", Nothing, Nothing)
		rsEmpresas.Close()
		LlenarListasDePrecios()
		rsAlmacen = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
		' With no warehouse row, the points system is treated as off, the same as a False flag.
		If rsAlmacen.HasRows Then
			rsAlmacen.Read()
			RutaArchivoUtilerias = rsAlmacen("Ruta de utilerias").ToString.Trim
			If CBool(rsAlmacen("Manejar sistema de puntos")) = True Then
				ManejaSistemaDePuntos = True
				VerPuntosAcumulados(True)
				HabilitarPuntosAcumulados(True)
			Else
				ManejaSistemaDePuntos = False
				VerPuntosAcumulados(False)
				HabilitarPuntosAcumulados(False)
			End If
		Else
			ManejaSistemaDePuntos = False
			VerPuntosAcumulados(False)
			HabilitarPuntosAcumulados(False)
		End If
		rsAlmacen.Close()
		' Cleared here; MoverDatosRsAFormulario sets it to the RFC of the loaded client.
		RFCAnterior = ""
		ControlesInicioOperacion()

		Select Case pProcesoDeOperacion
			Case OPERACIONES.NINGUNA

			Case OPERACIONES.ALTAS
				ControlesAgregaModifica()
				txtCliente.Text = 0
				txtRFC.Focus()

			Case OPERACIONES.CAMBIOS
				txtCliente.Text = pRegistro
				' btnAceptarClick runs while the mode reads NINGUNA, so it takes that mode's path
				' rather than the CAMBIOS one. The mode is put back afterwards so later actions
				' still see CAMBIOS.
				pProcesoDeOperacion = OPERACIONES.NINGUNA
				btnAceptarClick()
				ControlesAgregaModifica()
				pProcesoDeOperacion = OPERACIONES.CAMBIOS

			Case OPERACIONES.BAJAS
				txtCliente.Text = pRegistro
				' Same sequence as CAMBIOS: the record is handled under NINGUNA, then the deletion
				' controls are set and the BAJAS mode restored.
				pProcesoDeOperacion = OPERACIONES.NINGUNA
				btnAceptarClick()
				ControlesBorrar()
				pProcesoDeOperacion = OPERACIONES.BAJAS
		End Select
	End Sub

	Private Sub LlenaGridDeAddendas(ByVal DS As DataSet)
		Dim drAddendas As DataRow
		Dim NoRenglon As Integer
		Dim Campos() As String
		' With no addenda rows, the grid keeps whatever it already showed.
		If DS.Tables("Addendas").Rows.Count > 0 Then
			NoRenglon = 0
			dgvAddendas.Rows.Clear()
			' The grid stays hidden while rows are added and is shown again only after txtAddendas
			' is reset.
			dgvAddendas.Visible = False
			For Each drAddendas In DS.Tables("Addendas").Rows
				' A five-element array of Nothing adds one empty row; cells are then set by
				' column: unchecked box, addenda id, description, and the client number currently
				' in txtCliente.
				ReDim Campos(4)
				dgvAddendas.Rows.Add(Campos)
				dgvAddendas.Item(0, NoRenglon).Value = False
				dgvAddendas.Item(1, NoRenglon).Value = drAddendas("Addenda")
				dgvAddendas.Item(2, NoRenglon).Value = drAddendas("Descripcion").ToString.Trim
				dgvAddendas.Item(3, NoRenglon).Value = txtCliente.Text
				NoRenglon = NoRenglon + 1
			Next
			' Filling the unchecked rows counted each one down; none is checked now.
			txtAddendas.Text = 0
			dgvAddendas.Visible = True
		End If
	End Sub

	Private Sub LlenarListasDePrecios()
		Dim rsListasDePrecios As SqlClient.SqlDataReader

		clbListaDePrecios.Items.Clear()

		'Cargar las listas de precios base
		rsListasDePrecios = oMantListasDePrecios.ConsultaListasDePreciosBase(pBaseDeDatos, pServidor, False)
		If rsListasDePrecios.HasRows Then
			Call MoverDatosListasDePreciosBase(rsListasDePrecios)
		End If
		rsListasDePrecios.Close()
	End Sub

	Private Sub MoverDatosListasDePreciosBase(ByVal rsLDP As SqlClient.SqlDataReader)
		If rsLDP.HasRows Then
			Do Until rsLDP.Read = False
				With clbListaDePrecios
					' Builds text such as "Lista: [3] 12.50%" from Lista 3, Porcentaje 12.5 and
					' Signo "%". A 0.5 percentage gives "0.50", and an empty Signo adds nothing.
					' MoverDatosRsAFormulario searches for the bracketed prefix.
					.Items.Add("Lista: [" & rsLDP("Lista").ToString.Trim & "] " & Format$(rsLDP("Porcentaje"), "##0.00") & IIf(Len(rsLDP("Signo").ToString.Trim) = 0, "", rsLDP("Signo")))
				End With
			Loop
			rsLDP.Close()
		End If
	End Sub

	''' <summary>
	''' Expects rsData already positioned on a row. A DBNull text column turns into an empty string
	''' through ToString, so it shows blank.
	''' </summary>
	Private Sub MoverDatosRsAFormulario(ByVal rsData As SqlClient.SqlDataReader)
		' Activo and the cancelled box are opposites: an active client leaves the box unchecked.
		chkRegistroCancelado.CheckState = IIf(CBool(rsData("Activo")) = True, CheckState.Unchecked, CheckState.Checked)
		txtRFC.Text = IIf(Len(rsData("RFC").ToString.Trim) = 0, "", rsData("RFC").ToString.Trim)
		RFCAnterior = IIf(Len(rsData("RFC").ToString.Trim) = 0, "", rsData("RFC").ToString.Trim)
		txtNombre.Text = IIf(Len(rsData("Nombre").ToString.Trim) = 0, "", rsData("Nombre").ToString.Trim)
		cmbEmpresa.Text = ""
		If Not IsDBNull(rsData("Empresa")) Then
			cmbEmpresa.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrEmpresa, rsData("Empresa"), True)
		End If
		txtCalle.Text = IIf(Len(rsData("Calle").ToString.Trim) = 0, "", rsData("Calle").ToString.Trim)
		txtNoExterior.Text = IIf(Len(rsData("NoExterior").ToString.Trim) = 0, "", rsData("NoExterior").ToString.Trim)
		txtNoInterior.Text = IIf(Len(rsData("NoInterior").ToString.Trim) = 0, "", rsData("NoInterior").ToString.Trim)
		cmbPais.Text = ""
		If Not IsDBNull(rsData("Pais")) Then
			cmbPais.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrPaises, rsData("Pais"), False)
		End If
		cmbEstado.Text = ""
		If Not IsDBNull(rsData("Estado")) Then
			cmbEstado.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrEstados, rsData("Estado"), False)
		End If
		cmbMunicipio.Text = ""
		If Not IsDBNull(rsData("Municipio")) Then
			cmbMunicipio.SelectedIndex = oProcGenerales.BuscaDescripcionDeCombo(ArrMunicipios, rsData("Municipio").ToString.Trim, False)
		End If
		txtColonia.Text = IIf(Len(rsData("NombreColonia").ToString.Trim) = 0, "", rsData("NombreColonia").ToString.Trim)
		txtCodigoPostal.Text = IIf(Len(rsData("CodigoPostal").ToString.Trim) = 0, "", rsData("CodigoPostal").ToString.Trim)
		txtTelefono.Text = IIf(Len(rsData("Telefono").ToString.Trim) = 0, "", rsData("Telefono").ToString.Trim)
		txtMovil.Text = IIf(Len(rsData("Movil").ToString.Trim) = 0, "", rsData("Movil").ToString.Trim)
		txtEMail1.Text = IIf(Len(rsData("e-mail1").ToString.Trim) = 0, "", rsData("e-mail1").ToString.Trim)
		txtEMail2.Text = IIf(Len(rsData("e-mail2").ToString.Trim) = 0, "", rsData("e-mail2").ToString.Trim)
		CargarCuentasFinancieras()
		' A null or non-numeric point count shows as 0.
		txtPuntosAcumulados.Text = IIf(IsNumeric(rsData("Puntos acumulados")), rsData("Puntos acumulados"), 0)
		chkHost.CheckState = CheckState.Checked
		' A null host gives an empty string, so the client counts as not invited, and
		' txtInvitadoPor is set to 0.
		If Len(rsData("Cliente host").ToString.Trim) > 0 Then
			txtInvitadoPor.Text = rsData("Cliente host")
			chkInvitado.CheckState = CheckState.Checked
		Else
			txtInvitadoPor.Text = 0
			txtClienteHost.Text = ""
			chkInvitado.CheckState = CheckState.Unchecked
		End If
		pbFotografia.Image = Nothing
		If Not IsDBNull(rsData("Fotografia")) Then
			pbFotografia.Image = IIf(IsDBNull(rsData("Fotografia")) = True, Nothing, oProcGenerales.Bytes2Image(rsData("Fotografia")))
		Else
			pbFotografia.Image = Nothing
		End If
		pbDedoIzquierdo.Image = Nothing
		pbDedoDerecho.Image = Nothing
		' Shows the limit with grouping and two decimals, such as 1234567.5 as "1,234,567.50".
		txtLimiteDeCredito.Text = IIf(Len(rsData("Limite de credito").ToString.Trim) = 0, "", Format(rsData("Limite de credito"), "###,###,###,##0.00"))
		txtListaSeleccionada.Text = IIf(Len(rsData("Lista de precios asignada").ToString.Trim) = 0, "", rsData("Lista de precios asignada").ToString.Trim)
		If Len(rsData("Lista de precios asignada").ToString.Trim) <> 0 Then
			For iSearch As Integer = 0 To clbListaDePrecios.Items.Count - 1
				' Matching includes the brackets, so list 3 matches "Lista: [3]" but not "Lista:
				' [13]". Items are only checked here, never unchecked, so earlier checks remain.
				If InStr(clbListaDePrecios.Items(iSearch).ToString, "Lista: [" & rsData("Lista de precios asignada").ToString.Trim & "]") > 0 Then
					clbListaDePrecios.SetItemChecked(iSearch, True)
				End If
			Next
		End If
		' With Option Strict Off, the database value is compared directly with True; only a value
		' equal to True checks the box.
		chkPDF.Checked = IIf(rsData("Enviar factura por correo") = True, True, False)
		chkXML.Checked = IIf(rsData("Enviar XML por correo") = True, True, False)
		txtNoIdTrib.Text = IIf(Len(rsData("NumRegIdTrib").ToString.Trim) = 0, "", rsData("NumRegIdTrib").ToString.Trim)
		txtRfcEmisorCtaOrd.Text = IIf(Len(rsData("RfcEmisorCtaOrd").ToString.Trim) = 0, "", rsData("RfcEmisorCtaOrd").ToString.Trim)
		txtNomBancoOrdExt.Text = IIf(Len(rsData("NomBancoOrdExt").ToString.Trim) = 0, "", rsData("NomBancoOrdExt").ToString.Trim)
		txtUsuario.Text = IIf(Len(rsData("Usuario").ToString.Trim) = 0, "", rsData("Usuario").ToString.Trim)
		txtFechaDeActualizacion.Text = IIf(Len(rsData("Fecha de actualizacion").ToString.Trim) = 0, "", rsData("Fecha de actualizacion").ToString.Trim)
	End Sub

End Class
