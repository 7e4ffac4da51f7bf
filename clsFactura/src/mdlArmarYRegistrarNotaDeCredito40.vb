' Builds an electronic credit note in CFDI 4.0 form from a DataSet holding warehouse, customer,
' note and tax tables, and writes the result into structures the caller owns and passes ByRef.
' ArmarYRegistrarNotaDeCredito40 checks the warehouse table and then fills, in order, the header,
' the related UUIDs, the issuer, the receiver, the line concepts with their taxes, the document
' tax summary, the recomputed totals and a blank stamp block. The per-line tax arrays built while
' loading the concepts feed both the tax summary and the totals. Decimales is shared state: the
' header step may overwrite it from the source invoice, and every later step formats amounts with
' it.
Imports clsFactura.mdlCFDI4_0
Imports clsFactura.mdlCFDI4_0.Comprobante4_0
Imports clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0
Imports clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0

Module mdlArmarYRegistrarNotaDeCredito40
#Region "Procedimientos Comunes Para la Generacion del Comprobante Fiscal Digital"
	''' <summary>
	''' Returns 0 when every step ran, 1 when the Almacen table has no rows, or the header step's
	''' code, which is 7 when no folio and series could be obtained. CodError and MsgError carry the
	''' text. Only the header step can stop the sequence, because the later loaders report nothing
	''' back. InformacionGlobal is accepted, but no step called here writes it.
	''' </summary>
	Public Function ArmarYRegistrarNotaDeCredito40(ByVal BDD As String, ByVal SRV As String, _
										   ByVal Almacen As Integer, ByVal Caja As Integer, _
										   ByVal NotaDeCredito As Integer, _
										   ByVal TipoDeComprobante As String, _
										   ByVal dsInformacion As DataSet, _
										   ByRef Decimales As Integer, _
										   ByRef Comprobante As Comprobante4_0, _
										   ByRef InformacionGlobal As Comprobante4_0.InformacionGlobal4_0, _
										   ByRef Relacionados As Comprobante4_0.Relacionados4_0, _
										   ByRef Relacionado As Comprobante4_0.Relacionados4_0.Relacionado4_0, _
										   ByRef Emisor As Comprobante4_0.Emisor4_0, _
										   ByRef Receptor As Comprobante4_0.Receptor4_0, _
										   ByRef Concepto As Comprobante4_0.Conceptos4_0.Concepto4_0, _
										   ByRef ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
										   ByRef ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
										   ByRef ConACT As Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0, _
										   ByRef ConIA As Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0, _
										   ByRef ConCP As Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0, _
										   ByRef ConCC As Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0, _
										   ByRef ConPT As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0, _
										   ByRef ConPTIA As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0, _
										   ByRef Impuestos As Comprobante4_0.Impuestos4_0, _
										   ByRef ImpR As Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
										   ByRef ImpT As Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
										   ByRef Complemento As TimbreFiscalDigital4_0, _
										   ByRef Addenda As Comprobante4_0.Addenda4_0, _
										   ByRef PCECFDI As Boolean, _
										   ByRef PCGCFDISP As Boolean, _
										   ByRef CodError As String, _
										   ByRef MsgError As String) As Integer
		Dim IntError As Integer = 0
		Dim ConImpC As Integer = 0
		Dim ConActC As Integer = 0

		Dim Condiciones As Object = Nothing
		Dim mdlPrecio As Decimal = 0

		Dim Descripcion As String = ""

		' Every loader reads row 0 of Almacen, so an empty table is rejected before any structure
		' is touched.
		If dsInformacion.Tables("Almacen").Rows.Count > 0 Then

			IntError = CargaInformacionDelComprobante(BDD, SRV, Almacen, Caja, dsInformacion, _
													  Comprobante, TipoDeComprobante, Decimales, _
													  CodError, MsgError)
			If IntError = 0 Then
				'Realizar el barrido y asignacion de la informacion correspondiente para cada elemento
				CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
				CargaInformaciondelEmisor(dsInformacion, PCECFDI, PCGCFDISP, Almacen, Emisor)
				CargaInformacionDelReceptor(dsInformacion, Receptor)
				' Must run before the tax and total steps, because it builds the per-line ConImpT
				' and ConImpR arrays that those steps read.
				CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConACT, ConIA, _
											ConCP, ConCC, ConPT, ConPTIA, Decimales)
				' Sets the document tax totals to zero and groups the line taxes.
				' ModificaInformacionDelComprobante writes the real totals afterwards, so swapping
				' these two calls would leave the totals at zero.
				CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)

				' Replaces the SubTotal and Total read from the NdC row with sums over the
				' concepts and line taxes.
				ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)

				CargaInformacionDeComplemento(Complemento)

				' The flag is read from the first Almacen row. CBool throws if that column holds
				' DBNull.
				If CBool(dsInformacion.Tables("Almacen").Rows(0)("Sat Capturar Adendas")) Then CargaInformacionDeAdenda()
			End If
		Else
			CodError = "ERR.ALMACEN"
			MsgError = "No se ha podido obtener la informacion del Almacen=[" & CStr(Almacen) & "]. Notifique a su administrador de sistema."
			IntError = 1
		End If

		Return IntError

	End Function

	''' <summary>
	''' Fills the header fields and returns 0, or returns 7 when ObtenerFolioYSerieNDC fails, in
	''' which case the header is left untouched. Decimales comes in ByRef and is overwritten by
	''' ObtenerFormaDePago, and that new value flows back to the caller for the later steps.
	''' </summary>
	Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, _
													ByVal Almacen As Integer, ByVal Caja As Integer, _
													ByVal dsInformacion As DataSet, _
													ByRef Comprobante As Comprobante4_0, _
													ByVal TipoDeComprobante As String, _
													ByRef Decimales As Integer, _
													ByRef CodError As String, _
													ByRef MsgError As String) As Integer
		Dim IntError As Integer = 0
		Dim TipoDeCambioSAT As Decimal = 1
		Dim MonedaSAT As Object = "MXN"
		Dim Folio As Integer = 0
		Dim Serie As String = ""

		Dim strSetting As Object = Nothing
		Dim dtFEmision As Object = Nothing
		' With Decimales = 2 the format is "##########0.00", so Format(12.347, it) yields "12.35"
		' before CDbl turns it back into a number.
		Dim mdlFormatoDecimales As String = "##########0." & New String("0", Decimales)
		Dim mdlFormatoCantidad As String = "##########0.000000"
		Dim mdlFormatoTasaCuota As String = "##########0.000"
		' Reads the registry value FL under AVI5/CNFG. GetSetting returns an empty string when the
		' key is absent, and then the note's own stored date is used.
		strSetting = GetSetting("AVI5", "CNFG", "FL")
		If Len(strSetting.ToString.Trim) > 0 Then dtFEmision = strSetting

		'Se obtiene el Folio y la serie
		If ObtenerFolioYSerieNDC(BDD, SRV, Almacen, Caja, Folio, Serie) Then
			Comprobante.Version = v40_Version
			Comprobante.Serie = Serie
			Comprobante.Folio = CStr(Folio)
			If IsNothing(dtFEmision) Then
				' Slashes in the stored date become dashes, and "T" plus the stored hour is
				' appended to form the date-time text.
				Comprobante.Fecha = Replace(dsInformacion.Tables("NdC").Rows(0)("Fecha").ToString.Trim, "/", "-") & "T" & dsInformacion.Tables("NdC").Rows(0)("Hora").ToString.Trim
			Else
				' Any non-blank FL setting makes the document carry the current local time instead
				' of the stored one.
				Comprobante.Fecha = Format(Now(), "yyyy-MM-ddTHH:mm:ss")
			End If
			Comprobante.Sello = ""
			' Also resets MonedaSAT, TipoDeCambioSAT and Decimales from the source invoice table.
			' This is why the format string is rebuilt on the next line with the possibly new
			' precision.
			Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, MonedaSAT, TipoDeCambioSAT, Decimales)
			mdlFormatoDecimales = "##########0." & New String("0", Decimales)

			Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0)("NoCertificado").ToString.Trim
			Comprobante.Certificado = ""
			' Payment conditions are copied only for types "I" and "E"; every other type gets an
			' empty string.
			If TipoDeComprobante = "I" Or TipoDeComprobante = "E" Then
				Comprobante.CondicionesDePago = dsInformacion.Tables("NdC").Rows(0)("Condiciones").ToString.Trim
			Else
				Comprobante.CondicionesDePago = ""
			End If
			' This SubTotal, and the Total below, are provisional, because
			' ModificaInformacionDelComprobante later recomputes both from the concepts.
			Comprobante.SubTotal = CDbl(Format(dsInformacion.Tables("NdC").Rows(0)("SubTotal"), mdlFormatoDecimales))
			Comprobante.Moneda = IIf(IsDBNull(MonedaSAT), "", MonedaSAT)
			' An exchange rate of 0 is stored as 1.
			Comprobante.TipoCambio = IIf(TipoDeCambioSAT = 0, 1, TipoDeCambioSAT)
			' Types "P" and "T" start with a zero total.
			If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
				Comprobante.Total = 0
			Else
				Comprobante.Total = CDbl(Format(dsInformacion.Tables("NdC").Rows(0)("Total"), mdlFormatoDecimales))
			End If
			Comprobante.TipoDeComprobante = TipoDeComprobante
			' Exportacion and MetodoPago are fixed to "01" and "PUE" for every note built here.
			Comprobante.Exportacion = "01"

			Comprobante.MetodoPago = "PUE"

			Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
			Comprobante.Confirmacion = ""
		Else
			CodError = "ERR.FOLIOSERIE"
			MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
			IntError = 7
		End If

		Return IntError

	End Function

	''' <summary>
	''' Reads the next invoice-level consecutive for the warehouse and register. It returns True and
	''' sets Folio from Llave and Serie from Serie only when the first row's Resultado is "OK"; a
	''' blank series is replaced with "Sin Serie". Otherwise it shows a message box and leaves both
	''' outputs unchanged.
	''' </summary>
	Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, _
										ByVal Almacen As Integer, ByVal Caja As Integer, _
										ByRef Folio As Integer, ByRef Serie As String) As Boolean
		Dim boolOK As Boolean = False
		Dim clsAlm As New evdeRia.clsMantAlmacenes
		Dim dtrAlm As SqlClient.SqlDataReader = Nothing

		dtrAlm = clsAlm.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)

		If dtrAlm.HasRows Then
			dtrAlm.Read()

			If dtrAlm("Resultado") = "OK" Then
				Folio = dtrAlm("Llave")
				Serie = IIf(Len(dtrAlm("Serie").ToString.Trim) = 0, "Sin Serie", dtrAlm("Serie").ToString.Trim)
				boolOK = True
			Else
				MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
			End If
		Else
			MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
		End If

		Return boolOK

	End Function
	''' <summary>
	''' Keeps the same contract as ObtenerFolioYSerie but reads the credit-note consecutive and
	''' closes the reader before returning. The failure message box is modal, so the caller waits
	''' until the user dismisses it.
	''' </summary>
	Private Function ObtenerFolioYSerieNDC(ByVal BDD As String, ByVal SRV As String, _
										ByVal Almacen As Integer, ByVal Caja As Integer, _
										ByRef Folio As Integer, ByRef Serie As String) As Boolean
		Dim boolOK As Boolean = False
		Dim clsAlm As New evdeRia.clsMantAlmacenes
		Dim dtrAlm As SqlClient.SqlDataReader = Nothing

		dtrAlm = clsAlm.ConsecutivoNotasDeCreditoNivelAlmacen(BDD, SRV, Almacen, Caja)

		If dtrAlm.HasRows Then
			dtrAlm.Read()

			If dtrAlm("Resultado") = "OK" Then
				Folio = dtrAlm("Llave")
				Serie = IIf(Len(dtrAlm("Serie").ToString.Trim) = 0, "Sin Serie", dtrAlm("Serie").ToString.Trim)
				boolOK = True
			Else
				MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
			End If
		Else
			MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
		End If

		dtrAlm.Close()

		Return boolOK

	End Function
	''' <summary>
	''' Returns "15" when the FOrigenI table has at least one row, and an empty string otherwise.
	''' Moneda, TipoDeCambio and Decimales are first reset to MXN, 1 and 2, so the incoming values
	''' never survive. With a source row, they take that row's Moneda, TipoCambio and Decimales
	''' instead.
	''' </summary>
	Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet, _
									   ByRef Moneda As String, _
									   ByRef TipoDeCambio As Decimal, _
									   Optional ByRef Decimales As Integer = 2) As String
		Dim mdlCondiciones As String = ""
		Dim Descripcion As String = ""
		Dim mdlPrecio As Decimal = 0

		Dim mdlFPago As String = ""

		Moneda = "MXN"
		TipoDeCambio = 1
		Decimales = 2

		If dsInformacion.Tables("FOrigenI").Rows.Count > 0 Then
			mdlFPago = "15"

			'INICIO ACTUALIZACION
			Moneda = dsInformacion.Tables("FOrigenI").Rows(0)("Moneda").ToString.Trim
			' CDec and CInt throw if TipoCambio or Decimales is DBNull in the source row.
			TipoDeCambio = CDec(dsInformacion.Tables("FOrigenI").Rows(0)("TipoCambio"))
			Decimales = CInt(dsInformacion.Tables("FOrigenI").Rows(0)("Decimales"))
			'FIN ACTUALIZACION

		End If

		Return mdlFPago

	End Function

	''' <summary>
	''' Returns the trimmed postal code of the first Almacen row, or an empty string when the table
	''' is empty or the code is blank.
	''' </summary>
	Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
		Dim Lugar As String = ""

		If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
			Lugar = IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim)
		End If

		Return Lugar

	End Function
	''' <summary>
	''' Copies Periodicidad, Meses and Año from the first Venta row only when Periodicidad has text;
	''' otherwise InformacionGlobal keeps whatever it held. The test &gt; "" is true for any
	''' non-empty string. Indexing row 0 throws if Venta has no rows.
	''' </summary>
	Private Sub CargaInformacionGlobal(ByVal dsInformacion As DataSet, _
									   ByRef InformacionGlobal As Comprobante4_0.InformacionGlobal4_0)
		If Not IsNothing(dsInformacion.Tables("Venta").Rows(0)("Periodicidad").ToString.Trim) Then
			If dsInformacion.Tables("Venta").Rows(0)("Periodicidad").ToString.Trim > "" Then
				InformacionGlobal.Periodicidad = dsInformacion.Tables("Venta").Rows(0)("Periodicidad")
				InformacionGlobal.Meses = dsInformacion.Tables("Venta").Rows(0)("Meses")
				InformacionGlobal.Año = dsInformacion.Tables("Venta").Rows(0)("Año")
			End If
		End If

	End Sub

#Region "Relaciones"
	''' <summary>
	''' Sets relation type "01" and stores one UUID per NdC row, in row order, so a UUID repeated on
	''' several rows is stored once for each row. When NdC is missing or empty, Relacionados and
	''' Relacionado keep their previous contents.
	''' </summary>
	Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet, _
											 ByRef Relacionados As Comprobante4_0.Relacionados4_0, _
											 ByRef Relacionado As Comprobante4_0.Relacionados4_0.Relacionado4_0)

		Dim Fila As DataRow
		Dim J As Integer

		If dsInformacion.Tables.Contains("NdC") Then
			If dsInformacion.Tables("NdC").Rows.Count > 0 Then
				'Aun no se utiliza
				Relacionados.TipoDeRelacion = "01"

				J = 0
				' Sizing to index 0 first discards any UUIDs from an earlier call, and the loop
				' then grows the array by one slot per row.
				ReDim Relacionado.UUID(J)

				For Each Fila In dsInformacion.Tables("NdC").Rows
					ReDim Preserve Relacionado.UUID(J)

					Relacionado.UUID(J) = Fila("UUID")

					J += 1
				Next

			End If
		End If

	End Sub
#End Region

#Region "Emisor"
	''' <summary>
	''' Copies the number, RFC, name and regime key from the first Almacen row. With no rows,
	''' nothing is written.
	''' </summary>
	Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, _
										  ByVal PCECFDI As Boolean, _
										  ByVal PCGCFDISP As Boolean, _
										  ByVal AlmacenEmisor As Integer, _
										  ByRef Emisor As Comprobante4_0.Emisor4_0)
		If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
			Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0)("Almacen")
			Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0)("RFC").ToString.Trim
			Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0)("Nombre").ToString.Trim
			Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0)("ClaveRegimenFiscal")
			If PCECFDI Or PCGCFDISP Then
				Emisor.FacAtrAdquiriente = ""
			Else
				Emisor.FacAtrAdquiriente = ""
			End If
		End If
	End Sub

#End Region

#Region "Receptor"
	''' <summary>
	''' Fills the receiver from the first Cliente row and writes nothing when there are no rows.
	''' Dashes are stripped from the RFC.
	''' </summary>
	Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, _
											ByRef Receptor As Comprobante4_0.Receptor4_0)
		If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
			Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0)("Cliente").ToString.Trim
			Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0)("rfc").ToString.Trim, "-", "")
			Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0)("nombre").ToString.Trim
			Receptor.DomicilioFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim
			Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0)("Pais").ToString.Trim
			' Only a receiver whose Pais is not "MEX" gets a foreign tax id; for "MEX",
			' NumRegIdTrib keeps its previous value.
			If Receptor.ResidenciaFiscal <> "MEX" Then
				Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0)("NumRegIdTrib").ToString.Trim
			End If
			Receptor.RegimenFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("ClaveRegimenFiscal").ToString.Trim
			Receptor.UsoCFDI = dsInformacion.Tables("Cliente").Rows(0)("UsoCFDI").ToString.Trim
		End If

	End Sub
#End Region

#Region "Conceptos"
	Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String, _
											ByVal dsInformacion As DataSet, _
											ByRef Concepto As Comprobante4_0.Conceptos4_0.Concepto4_0, _
											ByRef ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
											ByRef ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
											ByRef ConACT As Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0, _
											ByRef ConIA As Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0, _
											ByRef ConCP As Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0, _
											ByRef ConCC As Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0, _
											ByRef ConPT As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0, _
											ByRef ConPTIA As Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0, _
											ByVal Decimales As Integer)
		Dim K As Integer = 0
		Dim I As Integer = 0
		Dim J As Integer = 0

		Dim Fila As DataRow
		Dim Dato As Object

		Dim mdlFormatoDecimales As String = "##########0." & New String("0", Decimales)
		Dim mdlFormatoCantidad As String = "##########0.000000"
		Dim mdlFormatoTasaCuota As String = "##########0.000000"

		Dim ArregloDeDescripciones() As String = Nothing
		Dim Descripcion As String = Nothing
		Dim ContadorDeDescripciones As Integer = 0

		If dsInformacion.Tables("NdC").Rows.Count > 0 Then
			ReDim Concepto.Secuencia(K)
			ReDim Concepto.ClaveProdServ(K)
			ReDim Concepto.NoIdentificacion(K)
			ReDim Concepto.Cantidad(K)
			ReDim Concepto.ClaveUnidad(K)
			ReDim Concepto.Unidad(K)
			ReDim Concepto.Descripcion(K)
			ReDim Concepto.ValorUnitario(K)
			ReDim Concepto.Importe(K)
			ReDim Concepto.Descuento(K)
			ReDim Concepto.ObjetoImp(K)

			ReDim ConImpT.Secuencia(J)
			ReDim ConImpT.Base(J)
			ReDim ConImpT.Impuesto(J)
			ReDim ConImpT.TipoFactor(J)
			ReDim ConImpT.TasaOCuota(J)
			ReDim ConImpT.Importe(J)
			ReDim ConImpT.ClaveImpuesto(J)
			ReDim ConImpT.Porcentaje(J)
			ReDim ConImpR.Secuencia(I)
			ReDim ConImpR.Base(I)
			ReDim ConImpR.Impuesto(I)
			ReDim ConImpR.TipoFactor(I)
			ReDim ConImpR.TasaOCuota(I)
			ReDim ConImpR.Importe(I)
			ReDim ConImpR.ClaveImpuesto(I)
			ReDim ConImpR.Porcentaje(I)

			' The description list covers every NdC row, including rows later skipped for a
			' non-numeric Cantidad.
			For Each Fila In dsInformacion.Tables("NdC").Rows
				ReDim Preserve ArregloDeDescripciones(ContadorDeDescripciones)
				ArregloDeDescripciones(ContadorDeDescripciones) = Fila("Descripcion del producto").ToString.Trim + " "
				ContadorDeDescripciones += 1
			Next

			' All concept rows share one description: each product text plus a space, joined with
			' "y ". For example "Tornillo" and "Tuerca" become "Tornillo y Tuerca" after the Trim
			' below.
			Descripcion = String.Join("y ", ArregloDeDescripciones)
			For Each Dato In dsInformacion.Tables("NdC").Rows
				' A row whose Cantidad is not numeric produces no concept and no taxes, and K does
				' not advance for it.
				If IsNumeric(Dato("Cantidad")) Then

					ReDim Preserve Concepto.Secuencia(K)
					ReDim Preserve Concepto.ClaveProdServ(K)
					ReDim Preserve Concepto.NoIdentificacion(K)
					ReDim Preserve Concepto.Cantidad(K)
					ReDim Preserve Concepto.ClaveUnidad(K)
					ReDim Preserve Concepto.Unidad(K)
					ReDim Preserve Concepto.Descripcion(K)
					ReDim Preserve Concepto.ValorUnitario(K)
					ReDim Preserve Concepto.Importe(K)
					ReDim Preserve Concepto.Descuento(K)
					ReDim Preserve Concepto.ObjetoImp(K)

					'Identificadores
					Concepto.Secuencia(K) = CInt(Dato("Consecutivo"))
					Concepto.ClaveProdServ(K) = Dato("ClaveProdServ").ToString.Trim
					Concepto.NoIdentificacion(K) = IIf(IsDBNull(Dato("NoIdentificacion")), "", Dato("NoIdentificacion").ToString.Trim)
					' Quantity is always rounded to six decimals, independent of Decimales.
					Concepto.Cantidad(K) = CDbl(Format(Dato("Cantidad"), mdlFormatoCantidad))
					Concepto.ClaveUnidad(K) = Dato("ClaveUnidad").ToString.Trim
					Concepto.Unidad(K) = Dato("Unidad").ToString.Trim
					Concepto.Descripcion(K) = Descripcion.Trim

					' The row's SubTotal is treated as the unit value. With Decimales = 2, a
					' SubTotal of 10.5 and a Cantidad of 3 give ValorUnitario 10.50 and Importe
					' 31.50.
					Concepto.ValorUnitario(K) = CDbl(Format(Dato("SubTotal"), mdlFormatoDecimales))

					'Asigna el Importe -> ValorUnitario x Cantidad
					Concepto.Importe(K) = CDbl(Format(Dato("SubTotal") * Dato("Cantidad"), mdlFormatoDecimales))

					'Asigna el Descuento -> Unitario x Cantidad
					Concepto.Descuento(K) = CDbl(Format(Dato("Descuento") * Dato("Cantidad"), mdlFormatoDecimales))

					' Provisional value, overwritten after the tax scan below.
					Concepto.ObjetoImp(K) = "01"

					'Calcula el total de los impuestos relacionados al concepto
					Dim mdlTotalTasasDeImpuesto As Decimal = 0

					' Scans every tax row for each concept and matches on Consecutivo alone, so
					' the work grows with concepts times tax rows.
					If dsInformacion.Tables("NdCImpuestos").Rows.Count > 0 Then
						For Each Imp As DataRow In dsInformacion.Tables("NdCImpuestos").Rows
							If Imp("Consecutivo") = Dato("Consecutivo") Then
								If Imp("Impuesto").ToString.Trim > "" Then
									If Imp("Tipo de impuesto") = "R" Then
										ReDim Preserve ConImpR.Secuencia(I)
										ReDim Preserve ConImpR.Base(I)
										ReDim Preserve ConImpR.Impuesto(I)
										ReDim Preserve ConImpR.TipoFactor(I)
										ReDim Preserve ConImpR.TasaOCuota(I)
										ReDim Preserve ConImpR.Importe(I)
										ReDim Preserve ConImpR.ClaveImpuesto(I)
										ReDim Preserve ConImpR.Porcentaje(I)

										ConImpR.Secuencia(I) = CInt(Dato("Consecutivo"))
										ConImpR.Base(I) = CDbl(Format(Imp("Base"), mdlFormatoDecimales))
										ConImpR.Impuesto(I) = CStr(Imp("Impuesto"))
										ConImpR.TipoFactor(I) = CStr(Imp("TipoFactor"))
										' Tasa arrives as a percentage: 16 is divided to 0.16 and
										' formatted as "0.160000". The summary step groups
										' transfers on this formatted value.
										ConImpR.TasaOCuota(I) = Format((Imp("Tasa") / 100), mdlFormatoTasaCuota)
										ConImpR.Importe(I) = CDbl(Format(Imp("Importe"), mdlFormatoDecimales))

										' The running sum adds tax bases, not amounts, and is used
										' only to choose ObjetoImp after the scan.
										mdlTotalTasasDeImpuesto += Imp("Base")
										ConImpR.ClaveImpuesto(I) = CStr(Imp("ClaveImpuesto"))
										ConImpR.Porcentaje(I) = CInt(Imp("Porcentaje"))

										I += 1

									Else
										If Imp("Tipo de impuesto") = "T" Then
											ReDim Preserve ConImpT.Secuencia(J)
											ReDim Preserve ConImpT.Base(J)
											ReDim Preserve ConImpT.Impuesto(J)
											ReDim Preserve ConImpT.TipoFactor(J)
											ReDim Preserve ConImpT.TasaOCuota(J)
											ReDim Preserve ConImpT.Importe(J)
											ReDim Preserve ConImpT.ClaveImpuesto(J)
											ReDim Preserve ConImpT.Porcentaje(J)

											ConImpT.Secuencia(J) = CInt(Dato("Consecutivo"))
											ConImpT.Base(J) = CDbl(Format(Imp("Base"), mdlFormatoDecimales))
											ConImpT.Impuesto(J) = CStr(Imp("Impuesto"))
											ConImpT.TipoFactor(J) = Imp("TipoFactor").ToString.Trim
											ConImpT.TasaOCuota(J) = Format((Imp("Tasa") / 100), mdlFormatoTasaCuota)
											ConImpT.Importe(J) = CDbl(Format(Imp("Importe"), mdlFormatoDecimales))

											mdlTotalTasasDeImpuesto += Imp("Base")

											ConImpT.ClaveImpuesto(J) = CStr(Imp("ClaveImpuesto"))
											ConImpT.Porcentaje(J) = CInt(Imp("Porcentaje"))

											J += 1
										End If
									End If
								End If
							End If
						Next
					End If

					'Determina objetoimp en base a tasadeimpuesto (Si es mayor a cero entonces ObjetoImp=02 pues grava, si no entonces ObjetoImp=01 no grava)
					Concepto.ObjetoImp(K) = IIf(mdlTotalTasasDeImpuesto = 0, "01", "02")

					' K advances only here, so the concept arrays stay dense even when rows are
					' skipped.
					K += 1
				End If
			Next
		End If

	End Sub
#End Region

	''' <summary>
	''' Recomputes the header totals from the arrays built by CargaInformacionDeConceptos. SubTotal
	''' is the sum of concept Importe, Descuento is the sum of concept Descuento, and Total is
	''' SubTotal plus transfers minus discount minus retentions. For example, Importe 100, transfers
	''' 16, discount 10 and retentions 4 give a Total of 102.00 at two decimals. Each loop runs to
	''' UBound, so the default slot of an otherwise empty array is included.
	''' </summary>
	Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As Comprobante4_0, _
												  ByRef Concepto As Comprobante4_0.Conceptos4_0.Concepto4_0, _
												  ByRef Impuestos As Comprobante4_0.Impuestos4_0, _
												  ByRef ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
												  ByRef ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
												  ByVal Decimales As Integer)
		Dim I As Integer
		Dim SubTotal As Decimal = 0
		Dim Descuento As Decimal = 0
		Dim Retenciones As Decimal = 0
		Dim Traslados As Decimal = 0
		Dim Total As Decimal = 0
		Dim mdlFormatoDecimales As String = "##########0." & New String("0", Decimales)

		For I = 0 To UBound(Concepto.Importe)
			SubTotal += Concepto.Importe(I)
			Descuento += Concepto.Descuento(I)
		Next
		For I = 0 To UBound(ConImpR.Base)
			Retenciones += ConImpR.Importe(I)
		Next
		For I = 0 To UBound(ConImpT.Base)
			Traslados += ConImpT.Importe(I)
		Next

		' The sums are rounded only here, once, using the Decimales format.
		Comprobante.SubTotal = CDbl(Format(SubTotal, mdlFormatoDecimales))
		Comprobante.Descuento = CDbl(Format(Descuento, mdlFormatoDecimales))
		Comprobante.Total = CDbl(Format(SubTotal + Traslados - Descuento - Retenciones, mdlFormatoDecimales))
		Impuestos.TotalImpuestosRetenidos = CDbl(Format(Retenciones, mdlFormatoDecimales))
		Impuestos.TotalImpuestosTrasladados = CDbl(Format(Traslados, mdlFormatoDecimales))

	End Sub
	''' <summary>
	''' Builds the document tax summary. Retentions are merged by ClaveImpuesto, adding their
	''' amounts. Transfers are merged only when ClaveImpuesto, TipoFactor and TasaOCuota all match,
	''' and then both base and amount are added. For example, two transfer lines with the same key
	''' and factor at "0.160000", with bases 100 and 50 and amounts 16 and 8, become one entry with
	''' base 150 and amount 24. Secuencia holds the position in the summary, not a concept number.
	''' </summary>
	Private Sub CargaInformacionDeImpuestos(ByVal BDD As String, ByVal SRV As String, _
										   ByVal ConImpT As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
										   ByVal ConImpR As Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
										   ByRef Impuestos As Comprobante4_0.Impuestos4_0, _
										   ByRef ImpR As Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
										   ByRef ImpT As Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
										   ByVal Decimales As Integer)
		Dim I As Integer = 0
		Dim J As Integer = 0

		Dim mdlFormatoDecimales As String = "##########0." & New String("0", Decimales)
		Dim mdlFormatoCantidad As String = "##########0.000000"
		Dim mdlFormatoTasa As String = "##########0.000"

		' The totals are zeroed here and filled later by ModificaInformacionDelComprobante.
		Impuestos.TotalImpuestosRetenidos = CDbl(Format(0, mdlFormatoDecimales))
		Impuestos.TotalImpuestosTrasladados = CDbl(Format(0, mdlFormatoDecimales))

		'Inicializa los resultados
		ReDim ImpR.Secuencia(I)
		ReDim ImpR.Impuesto(I)
		ReDim ImpR.Importe(I)

		ReDim ImpT.Secuencia(J)
		ReDim ImpT.Base(J)
		ReDim ImpT.Impuesto(J)
		ReDim ImpT.TipoFactor(J)
		ReDim ImpT.TasaOCuota(J)
		ReDim ImpT.Importe(J)

		For R As Integer = 0 To UBound(ConImpR.Base)
			Dim encontrado As New Decimal
			Dim encontrado_k As Integer = -1
			encontrado = 0
			' Searches linearly over the entries added so far, and the first match wins.
			For P As Integer = 0 To UBound(ImpR.Impuesto)
				If ImpR.Impuesto(P) = ConImpR.ClaveImpuesto(R) Then
					encontrado_k = P
					Exit For
				End If
			Next
			'INICIO ACTUALIZACION 0.0.01
			If encontrado_k >= 0 Then
				' A match adds the line's amount to the existing entry and creates no new slot.
				ImpR.Importe(encontrado_k) += ConImpR.Importe(R)
			Else
				ReDim Preserve ImpR.Secuencia(I)
				ReDim Preserve ImpR.Impuesto(I)
				ReDim Preserve ImpR.Importe(I)
				ImpR.Secuencia(I) = I
				ImpR.Impuesto(I) = ConImpR.ClaveImpuesto(R)
				ImpR.Importe(I) = CDbl(Format((ConImpR.Importe(R)), mdlFormatoDecimales))

				I += 1
			End If
			'FIN ACTUALIZACION -> i=+1
		Next

		'Suma los traslados
		For T As Integer = 0 To UBound(ConImpT.Base)
			Dim encontrado As New Decimal
			Dim encontrado_k As Integer = -1
			encontrado = 0
			For P As Integer = 0 To UBound(ImpT.TasaOCuota)
				If ImpT.Impuesto(P) = ConImpT.ClaveImpuesto(T) And ImpT.TipoFactor(P) = ConImpT.TipoFactor(T) And ImpT.TasaOCuota(P) = ConImpT.TasaOCuota(T) Then
					encontrado_k = P
					Exit For
				End If
			Next

			'Encontro? Si es asi, no agrega registro a la estructura
			'INICIO ACTUALIZACION 0.0.01
			If encontrado_k >= 0 Then
				' Base and amount both accumulate, so the merged entry keeps each tax paired with
				' its base.
				ImpT.Importe(encontrado_k) += ConImpT.Importe(T)
				ImpT.Base(encontrado_k) += ConImpT.Base(T)
			Else
				ReDim Preserve ImpT.Secuencia(J)
				ReDim Preserve ImpT.Base(J)
				ReDim Preserve ImpT.Impuesto(J)
				ReDim Preserve ImpT.TipoFactor(J)
				ReDim Preserve ImpT.TasaOCuota(J)
				ReDim Preserve ImpT.Importe(J)
				ImpT.Secuencia(J) = J

				ImpT.Base(J) = ConImpT.Base(T)
				ImpT.Impuesto(J) = ConImpT.ClaveImpuesto(T)
				ImpT.TipoFactor(J) = ConImpT.TipoFactor(T)
				ImpT.TasaOCuota(J) = ConImpT.TasaOCuota(T)
				ImpT.Importe(J) = CDbl(Format((ConImpT.Importe(T)), mdlFormatoDecimales))

				J += 1
			End If
			'FIN ACTUALIZACION -> j +=1
		Next

	End Sub

	Private Sub CargaInformacionDeComplemento(ByRef Complemento As TimbreFiscalDigital4_0)
		' Only the version is set; the UUID, stamping date, provider RFC, legend, seals and
		' certificate number all start as empty strings.
		Complemento.Version = cV40_Version
		Complemento.UUID = ""
		Complemento.FechaTimbrado = ""
		Complemento.RfcProvCertif = ""
		Complemento.Leyenda = ""
		Complemento.SelloCFD = ""
		Complemento.NoCertificadoSAT = ""
		Complemento.SelloSAT = ""
	End Sub

	Private Sub CargaInformacionDeAdenda()
	End Sub

#End Region

End Module
