''' <summary>
''' Builds an in-memory invoice from a DataSet of sale, warehouse, customer, payment and tax tables.
''' It fills caller-owned comprobante structures passed ByRef, one section per private routine.
''' ArmarYRegistrarLaFactura40 first checks for the warehouse row, then fills the header: folio and
''' serie from the database, date, payment form, currency and provisional totals. It stops there if
''' that step fails; otherwise it fills global information, relations, issuer, receiver, concepts
''' with their per-concept taxes and the grouped document taxes, and then recomputes subtotal,
''' discount and total from the concepts. Decimales is shared state: the header step can change it,
''' and every later step formats amounts with it.
''' </summary>
Module mdlArmarYRegistrarLaFactura40

    ''' <summary>
    ''' Returns 0 when the structures were filled, 1 when the DataSet has no Almacen row, and 7 when
    ''' no folio and serie could be obtained. The helpers index tables by name, such as Venta,
    ''' VentaDetalle, DatosPago and Cliente. The optional tables (UUIDRelacionados, ACuentaTerceros,
    ''' CInformacionAduanera, CuentaPredial, ComplementoConcepto, Parte, ParteIA) are checked with
    ''' Tables.Contains first.
    ''' </summary>
    Function ArmarYRegistrarLaFactura40(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
            ByVal TipoDeComprobante As String, _
            ByVal dsInformacion As DataSet, _
            ByRef Decimales As Integer, _
            ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, _
            ByRef InformacionGlobal As mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0, _
            ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0, _
            ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0, _
            ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0, ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0, _
            ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0, ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
            ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
            ByRef ConACT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0, _
            ByRef ConIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0, _
            ByRef ConCP As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0, _
            ByRef ConCC As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0, _
            ByRef ConPT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0, _
            ByRef ConPTIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0, _
            ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0, _
            ByRef ImpR As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
            ByRef ImpT As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
            ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0, _
            ByRef Addenda As mdlCFDI4_0.Comprobante4_0.Addenda4_0, _
            ByRef PCECFDI As Boolean, _
                 ByRef PCGCFDISP As Boolean, _
            ByRef CodError As String, ByRef MsgError As String) As Integer

        Dim ValorDevuelto As Integer = 0

        ' Without a warehouse row there is no certificate number, issuer data or postal code, so
        ' nothing is built and code 1 is returned.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' Fills the header and obtains folio and serie. It may also change Decimales through
            ' the payment-form choice, so it has to run before every step that formats amounts.
            ValorDevuelto = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)

            If ValorDevuelto = 0 Then
                ' The remaining steps run only when the header succeeded. None of them returns a
                ' status, so from here the result stays 0.
                CargaInformacionGlobal(dsInformacion, InformacionGlobal)
                CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
                CargaInformaciondelEmisor(dsInformacion, PCECFDI, PCGCFDISP, Almacen, Emisor)
                CargaInformacionDelReceptor(dsInformacion, Receptor)
                ' Concepts must be loaded before the tax step, which reads the ConImpT and ConImpR
                ' arrays filled here. They must also come before the recalculation, which sums the
                ' concept amounts.
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConACT, ConIA, ConCP, ConCC, ConPT, ConPTIA, Decimales)
                CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)
                'Modifica subtotal, descuento y total de la factura:
                ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)
                ' The stamp complement is only initialised here, with its version and blank
                ' fields.
                CargaInformacionDeComplemento(Complemento)
                ' Adenda capture is driven by a flag in the first Almacen row.
                If CBool(dsInformacion.Tables("Almacen").Rows(0)("Sat Capturar Adendas")) Then
                    CargaInformacionDeAdenda()
                End If
            End If
        Else
            ' Code 1 marks a missing warehouse, and the message includes the requested Almacen
            ' number.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            ValorDevuelto = 1
        End If

        Return ValorDevuelto
    End Function

    ''' <summary>
    ''' Fills the header fields of Comprobante and returns 0. When ObtenerFolioYSerie fails it
    ''' returns 7 with CodError and MsgError set, and Comprobante is left untouched. SubTotal,
    ''' Descuento and Total set here come from the Venta header row and are provisional:
    ''' ModificaInformacionDelComprobante later replaces SubTotal and Descuento, and Total except
    ''' for P and T documents, with sums over the concepts.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, ByVal TipoDeComprobante As String, ByRef Decimales As Integer, _
                                     ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim ValorDevuelto As Integer = 0
        Dim TipoDeCambio As Decimal = 1.0
        Dim Moneda As Object = "MXN"
        Dim Folio As Integer = 0
        Dim Serie As String = ""
        Dim Informacion As Object = Nothing
        Dim TimbreFecha As Object = Nothing
        Dim NG As String

        ' NG is a custom numeric format with Decimales fixed places. For example, Decimales = 2
        ' gives "##########0.00", so 12.5 formats as "12.50" and 0 as "0.00".
        NG = "##########0." & New String("0", Decimales)

        ' GetSetting reads the FL value under AVI5\CNFG from the registry-backed VB application
        ' settings and yields an empty string when it is absent. Any non-blank value makes the
        ' document carry the current time instead of the sale time.
        Informacion = GetSetting("AVI5", "CNFG", "FL")
        If Len(Informacion.ToString.Trim) > 0 Then TimbreFecha = Informacion

        ' Folio and serie are requested for the warehouse and cash register stored on the first
        ' Venta row, not for the Almacen and Caja arguments of the entry point.
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("Venta").Rows(0)("Almacen"), dsInformacion.Tables("Venta").Rows(0)("Caja"), Folio, Serie) = True Then
            ' Datos a nivel de comprobante        
            Comprobante.Version = v40_Version
            Comprobante.Serie = Serie
            Comprobante.Folio = Folio
            If IsNothing(TimbreFecha) Then
                ' The stored sale date has its slashes turned into dashes and is joined to the
                ' sale time with a literal "T".
                Comprobante.Fecha = Replace(dsInformacion.Tables("Venta").Rows(0)("Fecha de venta").ToString.Trim, "/", "-") & "T" & dsInformacion.Tables("Venta").Rows(0)("Hora de venta").ToString.Trim
            Else
                ' The pattern uses HH, so the hour is written in 24-hour form.
                Comprobante.Fecha = Format(Now, "yyyy-MM-ddTHH:mm:ss")
            End If
            Comprobante.Sello = ""
            ' Returns the payment-form code and, through ByRef, the currency, exchange rate and
            ' decimal count of the chosen payment. Decimales is the caller's variable, so a new
            ' value here reaches every later step.
            Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, Moneda, TipoDeCambio, Decimales)
            ' NG is rebuilt because ObtenerFormaDePago may have reset Decimales; nothing between
            ' the first build and this point uses NG.
            NG = "##########0." & New String("0", Decimales)

            ' Only the certificate number is taken from the warehouse row; certificate and seal
            ' stay empty here.
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0)("NoCertificado").ToString.Trim
            Comprobante.Certificado = ""
            If TipoDeComprobante = "I" Or TipoDeComprobante = "E" Then
                Comprobante.CondicionesDePago = dsInformacion.Tables("Venta").Rows(0)("Condiciones de pago").ToString.Trim
            Else
                Comprobante.CondicionesDePago = ""
            End If
            Comprobante.SubTotal = Format(dsInformacion.Tables("Venta").Rows(0)("Global de importe de venta"), NG)
            Comprobante.Descuento = Format(dsInformacion.Tables("Venta").Rows(0)("Global importe de descuento"), NG)
            ' A zero exchange rate is written as 1.
            Comprobante.Moneda = IIf(IsDBNull(Moneda), "", Moneda)
            Comprobante.TipoCambio = IIf(TipoDeCambio = 0, 1, TipoDeCambio)
            'Si es pago o traslado, el total siempre será de 0
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
                Comprobante.Total = 0
            Else
                ' Provisional total = sale amount + exempt contribution + transferred taxes −
                ' retained taxes, all read from the Venta row. For example, 100 + 0 + 16 − 0
                ' formats as "116.00" with two decimals.
                Comprobante.Total = Format(dsInformacion.Tables("Venta").Rows(0)("Global de importe de venta") + dsInformacion.Tables("Venta").Rows(0)("Global de aportacion excenta") + dsInformacion.Tables("Venta").Rows(0)("Total de impuestos trasladados") - dsInformacion.Tables("Venta").Rows(0)("Total de impuestos retenidos"), NG)
            End If
            Comprobante.TipoDeComprobante = TipoDeComprobante
            Comprobante.Exportacion = dsInformacion.Tables("Venta").Rows(0)("Exportacion").ToString.Trim
            ' MetodoPago is read from the first DatosPago row. The same value decides, in
            ' ObtenerFormaDePago, whether a specific payment form or "99" is used.
            Comprobante.MetodoPago = dsInformacion.Tables("DatosPago").Rows(0)("Metodo de Pago").ToString.Trim
            ' The expedition place is the warehouse postal code, or an empty string.
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.Confirmacion = ""
        Else
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
            ValorDevuelto = 7
        End If
        Return ValorDevuelto
    End Function

    ''' <summary>
    ''' Asks the warehouse maintenance class for the next invoice consecutive of the given warehouse
    ''' and register. It returns True only when a row came back with Resultado = "OK". On any other
    ''' outcome it shows a critical message box itself and returns False, leaving Folio and Serie
    ''' unchanged; the caller then sets its own error code.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim ValorDevuelto As Boolean = False
        Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
        Dim Datos As SqlClient.SqlDataReader = Nothing

        Datos = oMantAlmacenes.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)

        If Datos.HasRows = True Then
            Datos.Read()
            If Datos.Item("Resultado") = "OK" Then
                Folio = Datos.Item("Llave")
                ' A blank serie is replaced by the literal "Sin Serie", so Serie is never empty
                ' when this returns True.
                Serie = IIf(Len(Datos.Item("Serie").ToString.Trim) = 0, "Sin Serie", Datos.Item("Serie").ToString.Trim)
                ValorDevuelto = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
        End If

        Datos.Close()
        Return ValorDevuelto
    End Function

    ''' <summary>
    ''' Chooses the payment-form code for the header. For PUE it compares, in this order, the cash
    ''' amount, the vouchers, each currency row and the first document payment. A candidate replaces
    ''' the current one only when it is strictly larger, so ties keep the earlier choice. Any other
    ''' MetodoPago gives "99". The ByRef Moneda, TipoDeCambio and Decimales end up describing the
    ''' winning payment, or the values read before the comparison.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet, ByRef Moneda As String, ByRef TipoDeCambio As Decimal, Optional ByRef Decimales As Integer = 2) As String
        Dim FormaDePagoAutorizada As String = ""
        Dim DCFormaDePago As String = ""
        Dim FPWS As Decimal = 0.0
        Dim FormaDePago As String = ""

        ' These defaults hold when no table overrides them: MXN, rate 1 and two decimals.
        Moneda = "MXN"
        TipoDeCambio = 1
        Decimales = 2

        ' The currency of the first sale line overrides the MXN default.
        If dsInformacion.Tables("VentaDetalle").Rows.Count > 0 Then
            Moneda = dsInformacion.Tables("VentaDetalle").Rows(0)("Moneda").ToString.Trim
        End If

        ' A TipoDeCambio row supplies both the purchase rate and the decimal count, replacing the
        ' defaults.
        If dsInformacion.Tables("TipoDeCambio").Rows.Count > 0 Then
            TipoDeCambio = dsInformacion.Tables("TipoDeCambio").Rows(0)("Valor a la compra")
            Decimales = dsInformacion.Tables("TipoDeCambio").Rows(0)("Decimales")
        End If

        If dsInformacion.Tables("DatosPago").Rows(0)("Metodo de Pago").ToString.Trim = "PUE" Then
            If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then

                ' Cash, code "01", becomes the first candidate and resets currency, rate and
                ' decimals to MXN, 1 and 2.
                If dsInformacion.Tables("DatosPago").Rows(0)("Importe") > 0 Then
                    FormaDePagoAutorizada = "01"
                    DCFormaDePago = "EFECTIVO"
                    FPWS = dsInformacion.Tables("DatosPago").Rows(0)("Importe")
                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If
                If dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales") > 0 Then
                    ' Vouchers win over cash only with a larger amount. Cash 100 with vouchers 100
                    ' keeps "01"; vouchers 120 give "08".
                    If dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales") > FPWS Then
                        FormaDePagoAutorizada = "08"
                        DCFormaDePago = "VALES DE DESPENSA"
                        FPWS = dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales")
                        Moneda = "MXN"
                        TipoDeCambio = 1
                        Decimales = 2
                    End If
                End If

                If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                    For i As Integer = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                        ' Each currency row with a larger peso value wins as cash in that
                        ' currency, with its own rate; Decimales keeps whatever the previous step
                        ' left. Example: cash 200 and one row worth 300 yield "01" with that row's
                        ' currency and rate.
                        If dsInformacion.Tables("MonedasDePago").Rows(i)("ValorMXN") > FPWS Then
                            FormaDePagoAutorizada = "01"
                            DCFormaDePago = "EFECTIVO"
                            FPWS = dsInformacion.Tables("MonedasDePago").Rows(i)("ValorMXN")
                            Moneda = dsInformacion.Tables("MonedasDePago").Rows(i)("Moneda")
                            TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(i)("TipoDeCambio")
                        End If
                    Next
                End If

                If dsInformacion.Tables("DatosPago").Rows(0)("Importe en documentos") > 0 Then
                    If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                        ' Only the first DocumentosPago row is compared, and its own FormaDePago
                        ' code is taken as it is when its Valor is larger. After the 300 currency
                        ' row above, a document of 300 leaves the currency choice in place. One of
                        ' 350 replaces it with MXN, rate 1 and two decimals.
                        If dsInformacion.Tables("DocumentosPago").Rows(0)("Valor") > FPWS Then
                            FormaDePagoAutorizada = dsInformacion.Tables("DocumentosPago").Rows(0)("FormaDePago")
                            DCFormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0)("DescripcionFDP").ToString.Trim
                            FPWS = dsInformacion.Tables("DocumentosPago").Rows(0)("Valor")
                            Moneda = "MXN"
                            TipoDeCambio = 1
                            Decimales = 2
                        End If
                    End If
                End If
            End If
            ' If no payment amount was positive, no candidate was set and an empty string is
            ' returned.
            FormaDePago = FormaDePagoAutorizada.Trim

        Else
            ' Methods other than PUE return "99" without examining payment amounts. Currency, rate
            ' and decimals keep the values taken from the VentaDetalle and TipoDeCambio tables.
            FormaDePago = "99"


        End If

        Return FormaDePago

    End Function
    ''' <summary>
    ''' Returns the first Almacen row's trimmed postal code, or an empty string when the table has
    ''' no rows or the code is blank.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim LugarDeExpedicion As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            LugarDeExpedicion = IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim)
        End If
        Return LugarDeExpedicion


    End Function

    ''' <summary>
    ''' Copies periodicity, months and year from the first Venta row only when the periodicity text
    ''' is non-blank. Otherwise InformacionGlobal is left as the caller passed it.
    ''' </summary>
    Private Sub CargaInformacionGlobal(ByVal dsInformacion As DataSet, ByRef InformacionGlobal As mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0)
        If Not IsNothing(dsInformacion.Tables("Venta").Rows(0)("Periodicidad").ToString.Trim) Then
            ' Comparing against "" is True for any non-empty trimmed text.
            If dsInformacion.Tables("Venta").Rows(0)("Periodicidad").ToString.Trim > "" Then

                InformacionGlobal.Periodicidad = dsInformacion.Tables("Venta").Rows(0)("Periodicidad")
                InformacionGlobal.Meses = dsInformacion.Tables("Venta").Rows(0)("Meses")
                InformacionGlobal.Año = dsInformacion.Tables("Venta").Rows(0)("Año")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects related UUIDs when the optional UUIDRelacionados table exists and has rows. The
    ''' relation type comes from the first row only, so all related UUIDs share it. UUIDs are stored
    ''' in row order; three rows give UUID(0) to UUID(2).
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet, ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0, ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0)
        Dim drRenglon As DataRow
        If dsInformacion.Tables.Contains("UUIDRelacionados") Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0)("TipoDeRelacion")
                Dim indice As Integer = 0
                ' Starts a fresh one-element array, discarding any UUIDs already in Relacionado;
                ' the loop then grows it by one for each row.
                ReDim Relacionado.UUID(indice)
                For Each drRenglon In dsInformacion.Tables("UUIDRelacionados").Rows
                    ReDim Preserve Relacionado.UUID(indice)
                    Relacionado.UUID(indice) = drRenglon("UUID")
                    indice += 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the issuer's number, RFC, name and tax regime key from the first Almacen row. Nothing
    ''' is set when the table is empty.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByVal PCECFDI As Boolean, ByVal PCGCFDISP As Boolean, ByVal AlmacenEmisor As Integer, ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0)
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

    ''' <summary>
    ''' Fills the receiver from the first Cliente row; nothing changes when the table is empty.
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0)
        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0)("Cliente").ToString.Trim
            ' Dashes are removed from the customer RFC, so a value stored with separators is
            ' written without them.
            Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0)("rfc").ToString.Trim, "-", "")
            Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0)("nombre").ToString.Trim
            Receptor.DomicilioFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim
            Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0)("Pais").ToString.Trim
            ' The foreign tax registration number is read only when the country is not "MEX". For
            ' MEX, Receptor keeps whatever value it already had.
            If Not Receptor.ResidenciaFiscal = "MEX" Then
                Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0)("NumRegIdTrib").ToString.Trim
            End If
            Receptor.RegimenFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("ClaveRegimenFiscal").ToString.Trim
            Receptor.UsoCFDI = dsInformacion.Tables("Cliente").Rows(0)("UsoCFDI").ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Turns each VentaDetalle row into a concept and attaches its tax, third-party, customs,
    ''' property-account, complement and part data. Concept data live in parallel arrays indexed by
    ''' position and tied back to the sale line by Secuencia. Concept taxes, customs numbers,
    ''' property accounts, complements, parts and part pedimentos each have their own running index
    ''' across all concepts. Amounts use NG; quantities and rates use six decimals.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0, _
                                            ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, _
                                            ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, _
                                            ByRef ConACT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0, _
                                            ByRef ConIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0, _
                                            ByRef ConCP As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0, _
                                            ByRef ConCC As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0, _
                                            ByRef ConPT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0, _
                                            ByRef ConPTIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0, _
                                            ByVal Decimales As Integer)
        ' ConcImpT counts concepts, ConcImpR retentions and ConcImpDet transfers. The three run
        ' independently, so the i-th concept and the i-th tax entry need not belong to the same
        ' sale line.
        Dim ConcImpT As Integer = 0
        Dim ConcImpR As Integer = 0
        Dim ConcImpDet As Integer = 0
        ' The customs, property account, complement and part counters run over all concepts, so
        ' each concept keeps its own entries, found later by Secuencia.
        Dim indIA As Integer = 0
        Dim indCP As Integer = 0, indCC As Integer = 0, indPARTE As Integer = 0, indPARTEIA As Integer = 0
        Dim TotImpDet As Decimal
        Dim NG As String
        Dim NGC As String
        Dim NGT As String
        NG = "##########0." & New String("0", Decimales)
        ' Rates and quantities always get six decimals regardless of Decimales; 0.16 becomes
        ' "0.160000".
        NGT = "##########0.000000"
        NGC = "##########0.000000"

        If dsInformacion.Tables("VentaDetalle").Rows.Count > 0 Then
            ' Each array is reset to a single element before the loop, dropping earlier contents.
            ' If no row qualifies, the concept and tax arrays keep that one empty element, which
            ' the later UBound loops still visit.
            ReDim Concepto.Secuencia(ConcImpT)
            ReDim Concepto.ClaveProdServ(ConcImpT)
            ReDim Concepto.NoIdentificacion(ConcImpT)
            ReDim Concepto.Cantidad(ConcImpT)
            ReDim Concepto.ClaveUnidad(ConcImpT)
            ReDim Concepto.Unidad(ConcImpT)
            ReDim Concepto.Descripcion(ConcImpT)
            ReDim Concepto.ValorUnitario(ConcImpT)
            ReDim Concepto.Importe(ConcImpT)
            ReDim Concepto.Descuento(ConcImpT)
            ReDim Concepto.ObjetoImp(ConcImpT)

            ReDim ConImpT.Secuencia(ConcImpT)
            ReDim ConImpT.Base(ConcImpT)
            ReDim ConImpT.Impuesto(ConcImpT)
            ReDim ConImpT.TipoFactor(ConcImpT)
            ReDim ConImpT.TasaOCuota(ConcImpT)
            ReDim ConImpT.Importe(ConcImpT)
            ReDim ConImpT.ClaveImpuesto(ConcImpT)
            ReDim ConImpT.Porcentaje(ConcImpT)

            ReDim ConImpR.Secuencia(ConcImpT)
            ReDim ConImpR.Base(ConcImpT)
            ReDim ConImpR.Impuesto(ConcImpT)
            ReDim ConImpR.TipoFactor(ConcImpT)
            ReDim ConImpR.TasaOCuota(ConcImpT)
            ReDim ConImpR.Importe(ConcImpT)
            ReDim ConImpR.ClaveImpuesto(ConcImpT)
            ReDim ConImpR.Porcentaje(ConcImpT)

            For Each drRenglonConcep As DataRow In dsInformacion.Tables("VentaDetalle").Rows
                ' Only rows whose Cantidad is numeric become concepts. Rows failing this test skip
                ' the concept and tax part but still pass through the third-party, customs,
                ' property, complement and part blocks below.
                If IsNumeric(drRenglonConcep("Cantidad")) Then

                    ReDim Preserve Concepto.Secuencia(ConcImpT)
                    ReDim Preserve Concepto.ClaveProdServ(ConcImpT)
                    ReDim Preserve Concepto.NoIdentificacion(ConcImpT)
                    ReDim Preserve Concepto.Cantidad(ConcImpT)
                    ReDim Preserve Concepto.ClaveUnidad(ConcImpT)
                    ReDim Preserve Concepto.Unidad(ConcImpT)
                    ReDim Preserve Concepto.Descripcion(ConcImpT)
                    ReDim Preserve Concepto.ValorUnitario(ConcImpT)
                    ReDim Preserve Concepto.Importe(ConcImpT)
                    ReDim Preserve Concepto.Descuento(ConcImpT)
                    ReDim Preserve Concepto.ObjetoImp(ConcImpT)

                    ' Secuencia links this concept to its VentaImpuestos rows and to its customs,
                    ' property, complement and part rows.
                    Concepto.Secuencia(ConcImpT) = drRenglonConcep("Secuencia")
                    Concepto.ClaveProdServ(ConcImpT) = drRenglonConcep("ClaveProdServ").ToString.Trim
                    Concepto.NoIdentificacion(ConcImpT) = IIf(IsDBNull(drRenglonConcep("Producto")), "", drRenglonConcep("Producto").ToString.Trim)
                    ' Quantity is written with six decimals; 3 gives "3.000000".
                    Concepto.Cantidad(ConcImpT) = Format(drRenglonConcep("Cantidad"), NGC)
                    Concepto.ClaveUnidad(ConcImpT) = drRenglonConcep("ClaveUnidad").ToString.Trim
                    Concepto.Unidad(ConcImpT) = drRenglonConcep("Unidad").ToString.Trim
                    Concepto.Descripcion(ConcImpT) = IIf(IsDBNull(drRenglonConcep("Descripcion")), "", drRenglonConcep("Descripcion").ToString.Trim)
                    Concepto.ValorUnitario(ConcImpT) = Format(drRenglonConcep("Precio unitario"), NG)
                    ' Importe and Descuento are computed from unit values. Price 10.50 × quantity
                    ' 3 gives "31.50", and a unit discount of 1 × 3 gives "3.00".
                    Concepto.Importe(ConcImpT) = Format(drRenglonConcep("Precio unitario") * drRenglonConcep("Cantidad"), NG)
                    Concepto.Descuento(ConcImpT) = Format(drRenglonConcep("Importe de Descuento") * drRenglonConcep("Cantidad"), NG)
                    ' This value is provisional. After the tax loop it is replaced by "01" when no
                    ' tax base was found for the line and by "02" otherwise.
                    Concepto.ObjetoImp(ConcImpT) = "01"
                    TotImpDet = 0
                    If dsInformacion.Tables("VentaImpuestos").Rows.Count > 0 Then
                        For Each drRenglonImpuesto As DataRow In dsInformacion.Tables("VentaImpuestos").Rows
                            ' Taxes are matched to the concept by Secuencia. The whole
                            ' VentaImpuestos table is scanned for every concept, and rows with a
                            ' blank Impuesto are ignored.
                            If drRenglonImpuesto("Secuencia") = drRenglonConcep("Secuencia") Then
                                If drRenglonImpuesto("Impuesto").ToString.Trim > "" Then
                                    ' Tipo de impuesto "R" makes a retention entry; any other
                                    ' value is treated as a transfer.
                                    If drRenglonImpuesto("Tipo de impuesto") = "R" Then
                                        ReDim Preserve ConImpR.Secuencia(ConcImpR)
                                        ReDim Preserve ConImpR.Base(ConcImpR)
                                        ReDim Preserve ConImpR.Impuesto(ConcImpR)
                                        ReDim Preserve ConImpR.TipoFactor(ConcImpR)
                                        ReDim Preserve ConImpR.TasaOCuota(ConcImpR)
                                        ReDim Preserve ConImpR.Importe(ConcImpR)
                                        ReDim Preserve ConImpR.ClaveImpuesto(ConcImpR)
                                        ReDim Preserve ConImpR.Porcentaje(ConcImpR)
                                        ConImpR.Secuencia(ConcImpR) = drRenglonConcep("Secuencia")
                                        ConImpR.Base(ConcImpR) = Format(drRenglonImpuesto("Base"), NG)
                                        ConImpR.Impuesto(ConcImpR) = drRenglonImpuesto("Impuesto")
                                        ConImpR.TipoFactor(ConcImpR) = drRenglonImpuesto("TipoFactor")
                                        ' Tasa is stored as a percentage and divided by 100, so 16
                                        ' becomes "0.160000".
                                        ConImpR.TasaOCuota(ConcImpR) = Format(drRenglonImpuesto("Tasa") / 100, NGT)
                                        ConImpR.Importe(ConcImpR) = Format(drRenglonImpuesto("Importe"), NG)
                                        ' TotImpDet sums the bases of this line's taxes, retained
                                        ' and transferred alike. It only decides the ObjetoImp
                                        ' code, so a line whose taxes all have base 0 is also
                                        ' marked "01".
                                        TotImpDet += drRenglonImpuesto("Base")
                                        ConImpR.ClaveImpuesto(ConcImpR) = drRenglonImpuesto("ClaveImpuesto")
                                        ConImpR.Porcentaje(ConcImpR) = drRenglonImpuesto("Porcentaje")
                                        ConcImpR += 1
                                    Else
                                        ReDim Preserve ConImpT.Secuencia(ConcImpDet)
                                        ReDim Preserve ConImpT.Base(ConcImpDet)
                                        ReDim Preserve ConImpT.Impuesto(ConcImpDet)
                                        ReDim Preserve ConImpT.TipoFactor(ConcImpDet)
                                        ReDim Preserve ConImpT.TasaOCuota(ConcImpDet)
                                        ReDim Preserve ConImpT.Importe(ConcImpDet)
                                        ReDim Preserve ConImpT.ClaveImpuesto(ConcImpDet)
                                        ReDim Preserve ConImpT.Porcentaje(ConcImpDet)

                                        ConImpT.Secuencia(ConcImpDet) = drRenglonConcep("Secuencia")
                                        ConImpT.Base(ConcImpDet) = Format(drRenglonImpuesto("Base"), NG)
                                        ConImpT.Impuesto(ConcImpDet) = drRenglonImpuesto("Impuesto")
                                        ConImpT.TipoFactor(ConcImpDet) = drRenglonImpuesto("TipoFactor").ToString.Trim
                                        ConImpT.TasaOCuota(ConcImpDet) = Format(drRenglonImpuesto("Tasa") / 100, NGT)
                                        ConImpT.Importe(ConcImpDet) = Format(drRenglonImpuesto("Importe"), NG)
                                        TotImpDet += drRenglonImpuesto("Base")
                                        ConImpT.ClaveImpuesto(ConcImpDet) = drRenglonImpuesto("ClaveImpuesto")
                                        ConImpT.Porcentaje(ConcImpDet) = drRenglonImpuesto("Porcentaje")
                                        ConcImpDet += 1

                                    End If
                                End If
                            End If
                        Next
                    End If
                    'OBJETO DE IMPUESTO
                    Concepto.ObjetoImp(ConcImpT) = IIf(TotImpDet = 0, "01", "02")
                    ' The concept index advances only for accepted rows.
                    ConcImpT += 1
                End If
                'A CUENTA DE TERCEROS:
                If dsInformacion.Tables.Contains("ACuentaTerceros") Then
                    ' The third-party data are read from the sale line itself (RFCACT, NombreACT,
                    ' RegimenACT, DomicilioACT); the ACuentaTerceros table only has to exist and
                    ' have rows. ConACT holds one set of values, so each line overwrites it and
                    ' the last VentaDetalle row's values remain.
                    If dsInformacion.Tables("ACuentaTerceros").Rows.Count > 0 Then
                        ConACT.RfcACuentaTerceros = drRenglonConcep("RFCACT")
                        ConACT.NombreACuentaTerceros = drRenglonConcep("NombreACT")
                        ConACT.RegimenFiscalACuentaTerceros = drRenglonConcep("RegimenACT")
                        ConACT.DomicilioFiscalACuentaTerceros = drRenglonConcep("DomicilioACT")
                    End If
                End If
                'INFORMACION ADUANERA
                If dsInformacion.Tables.Contains("CInformacionAduanera") Then
                    If dsInformacion.Tables("CInformacionAduanera").Rows.Count > 0 Then
                        Dim drRenglonIA As DataRow = Nothing
                        ' ReDim Preserve keeps the entries of earlier concepts. The same applies
                        ' to CuentaPredial, ComplementoConcepto, Parte and ParteIA.
                        ReDim Preserve ConIA.Secuencia(indIA)
                        ReDim Preserve ConIA.NumeroPedimento(indIA)
                        For Each drRenglonIA In dsInformacion.Tables("CInformacionAduanera").Rows
                            ' Only positive pedimento numbers of this concept's Secuencia are
                            ' kept. If there are none, the element added by the ReDim above stays
                            ' empty.
                            If drRenglonIA("NumeroPedimento") > 0 And drRenglonIA("Secuencia") = drRenglonConcep("Secuencia") Then
                                ReDim Preserve ConIA.Secuencia(indIA)
                                ReDim Preserve ConIA.NumeroPedimento(indIA)
                                ConIA.Secuencia(indIA) = drRenglonConcep("Secuencia")
                                ConIA.NumeroPedimento(indIA) = drRenglonIA("NumeroPedimento")
                                indIA += 1
                            End If
                        Next
                    End If
                End If
                'CUENTA PREDIAL
                If dsInformacion.Tables.Contains("CuentaPredial") Then
                    If dsInformacion.Tables("CuentaPredial").Rows.Count > 0 Then
                        Dim drRenglonCP As DataRow
                        ReDim Preserve ConCP.Secuencia(indCP)
                        ReDim Preserve ConCP.Numero(indCP)
                        For Each drRenglonCP In dsInformacion.Tables("CuentaPredial").Rows
                            ' A property account number must be positive and belong to this line's
                            ' Secuencia. Matching follows the same slot pattern as the customs
                            ' numbers.
                            If drRenglonCP("NumeroCP") > 0 And drRenglonCP("Secuencia") = drRenglonConcep("Secuencia") Then
                                ReDim Preserve ConCP.Secuencia(indCP)
                                ReDim Preserve ConCP.Numero(indCP)
                                ConCP.Secuencia(indCP) = drRenglonConcep("Secuencia")
                                ConCP.Numero(indCP) = drRenglonCP("NumeroCP")
                                indCP += 1
                            End If
                        Next
                    End If
                End If
                'COMPLEMENTO DEL CONCEPTO
                If dsInformacion.Tables.Contains("ComplementoConcepto") Then
                    If dsInformacion.Tables("ComplementoConcepto").Rows.Count > 0 Then
                        Dim drRenglonCC As DataRow
                        ReDim Preserve ConCC.Secuencia(indCC)
                        ReDim Preserve ConCC.ComplementoConcepto(indCC)
                        For Each drRenglonCC In dsInformacion.Tables("ComplementoConcepto").Rows
                            ' Complement rows are accepted when their Complemento value is
                            ' positive and their Secuencia matches.
                            If drRenglonCC("Complemento") > 0 And drRenglonCC("Secuencia") = drRenglonConcep("Secuencia") Then
                                ReDim Preserve ConCC.Secuencia(indCC)
                                ReDim Preserve ConCC.ComplementoConcepto(indCC)
                                ConCC.Secuencia(indCC) = drRenglonConcep("Secuencia")
                                ConCC.ComplementoConcepto(indCC) = drRenglonCC("Complemento")
                                indCC += 1
                            End If
                        Next
                    End If
                End If
                'DECLARACION DE LAS PARTES
                If dsInformacion.Tables.Contains("Parte") Then
                    ' Each qualifying part fills eight parallel arrays at indPARTE. The part's own
                    ' pedimentos are gathered before indPARTE moves on.
                    If dsInformacion.Tables("Parte").Rows.Count > 0 Then
                        Dim drRenglonParte As DataRow
                        ReDim Preserve ConPT.Secuencia(indPARTE)
                        ReDim Preserve ConPT.ClaveProdServ(indPARTE)
                        ReDim Preserve ConPT.NoIdentificacion(indPARTE)
                        ReDim Preserve ConPT.Cantidad(indPARTE)
                        ReDim Preserve ConPT.Unidad(indPARTE)
                        ReDim Preserve ConPT.Descripcion(indPARTE)
                        ReDim Preserve ConPT.ValorUnitario(indPARTE)
                        ReDim Preserve ConPT.Importe(indPARTE)
                        For Each drRenglonParte In dsInformacion.Tables("Parte").Rows
                            ' Parts qualify by a positive Importe and a matching Secuencia.
                            ' ClaveProdServ, NoIdentificacion, Unidad and Descripcion are copied
                            ' without trimming.
                            If drRenglonParte("Importe") > 0 And drRenglonParte("Secuencia") = drRenglonConcep("Secuencia") Then
                                ReDim Preserve ConPT.Secuencia(indPARTE)
                                ReDim Preserve ConPT.ClaveProdServ(indPARTE)
                                ReDim Preserve ConPT.NoIdentificacion(indPARTE)
                                ReDim Preserve ConPT.Cantidad(indPARTE)
                                ReDim Preserve ConPT.Unidad(indPARTE)
                                ReDim Preserve ConPT.Descripcion(indPARTE)
                                ReDim Preserve ConPT.ValorUnitario(indPARTE)
                                ReDim Preserve ConPT.Importe(indPARTE)

                                ConPT.Secuencia(indPARTE) = drRenglonConcep("Secuencia")
                                ConPT.ClaveProdServ(indPARTE) = drRenglonParte("ClaveProdServ")
                                ConPT.NoIdentificacion(indPARTE) = drRenglonParte("NoIdentificacion")
                                ConPT.Cantidad(indPARTE) = Format(drRenglonParte("Cantidad"), NGC)
                                ConPT.Unidad(indPARTE) = drRenglonParte("Unidad")
                                ConPT.Descripcion(indPARTE) = drRenglonParte("Descripcion")
                                ConPT.ValorUnitario(indPARTE) = Format(drRenglonParte("ValorUnitario"), NG)
                                ConPT.Importe(indPARTE) = Format(drRenglonParte("Importe"), NG)

                                'PEDIMENTOS DE LAS PARTES DE CADA CONCEPTO
                                If dsInformacion.Tables.Contains("ParteIA") Then
                                    If dsInformacion.Tables("ParteIA").Rows.Count > 0 Then
                                        Dim drRenglonParteIA As DataRow
                                        ' The pedimentos of this part, the ParteIA rows with its
                                        ' Secuencia and Parte, are added after those of earlier
                                        ' parts, tagged with the Secuencia of the current concept.
                                        ReDim Preserve ConPTIA.Secuencia(indPARTEIA)
                                        ReDim Preserve ConPTIA.NumeroPedimento(indPARTEIA)
                                        For Each drRenglonParteIA In dsInformacion.Tables("ParteIA").Rows
                                            ' A part pedimento needs a positive number, the
                                            ' concept's Secuencia and the same Parte key as the
                                            ' current part row. Only Secuencia is stored with it,
                                            ' so pedimentos of different parts of one concept are
                                            ' told apart only by their order in the arrays.
                                            If drRenglonParteIA("Pedimento") > 0 And drRenglonParteIA("Secuencia") = drRenglonConcep("Secuencia") And drRenglonParteIA("Parte") = drRenglonParte("Parte") Then
                                                ReDim Preserve ConPTIA.Secuencia(indPARTEIA)
                                                ReDim Preserve ConPTIA.NumeroPedimento(indPARTEIA)

                                                ConPTIA.Secuencia(indPARTEIA) = drRenglonConcep("Secuencia")
                                                ConPTIA.NumeroPedimento(indPARTEIA) = drRenglonParteIA("Pedimento")
                                                indPARTEIA += 1
                                            End If
                                        Next
                                    End If
                                End If
                                ' The part index advances only inside the match, so a non-matching
                                ' part row adds nothing.
                                indPARTE += 1
                            End If
                        Next
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the document-level tax summary from the concept taxes. Retentions are grouped by
    ''' ClaveImpuesto alone; transfers are grouped by ClaveImpuesto, TipoFactor and TasaOCuota
    ''' together. Importe is summed for both, and Base as well for transfers. Within each summary,
    ''' Secuencia is the entry's position, not a sale-line number. The summary totals are only
    ''' zeroed here; ModificaInformacionDelComprobante sets them.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String, ByVal SRV As String, ByVal ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, ByVal ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0, _
                                            ByRef ImpR As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, ByRef ImpT As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, ByVal Decimales As Integer)
        Dim ImpuestosRet As Integer = 0
        Dim ImpuestosTras As Integer = 0
        Dim NG As String
        NG = "##########0." & New String("0", Decimales)

        'IMPUESTOS RETENIDOS EN EL COMPROBANTE:
        Impuestos.TotalImpuestosRetenidos = Format(0, NG)
        ' Both totals start as zero in the current format, such as "0.00".
        Impuestos.TotalImpuestosTrasladados = Format(0, NG)
        ' The summary arrays restart with one element, which the first new tax key overwrites at
        ' index 0.
        ReDim ImpR.Secuencia(ImpuestosRet)
        ReDim ImpR.Impuesto(ImpuestosRet)
        ReDim ImpR.Importe(ImpuestosRet)

        ReDim ImpT.Secuencia(ImpuestosTras)
        ReDim ImpT.Base(ImpuestosTras)
        ReDim ImpT.Impuesto(ImpuestosTras)
        ReDim ImpT.TipoFactor(ImpuestosTras)
        ReDim ImpT.TasaOCuota(ImpuestosTras)
        ReDim ImpT.Importe(ImpuestosTras)

        Dim indICR As Integer
        For indICR = 0 To UBound(ConImpR.Base)
            Dim IExisteImp As Integer = -1
            For IImp As Integer = 0 To UBound(ImpR.Impuesto)
                ' A linear search looks for an existing entry with the same tax key, and the first
                ' match is used.
                If ImpR.Impuesto(IImp) = ConImpR.ClaveImpuesto(indICR) Then
                    IExisteImp = IImp
                    Exit For
                End If
            Next
            If IExisteImp >= 0 Then
                ImpR.Importe(IExisteImp) += ConImpR.Importe(indICR)
            Else
                ReDim Preserve ImpR.Secuencia(ImpuestosRet)
                ReDim Preserve ImpR.Impuesto(ImpuestosRet)
                ReDim Preserve ImpR.Importe(ImpuestosRet)
                ' A new key is appended at ImpuestosRet, with that position as its Secuencia.
                ImpR.Secuencia(ImpuestosRet) = ImpuestosRet
                ImpR.Impuesto(ImpuestosRet) = ConImpR.ClaveImpuesto(indICR)
                ImpR.Importe(ImpuestosRet) = Format(ConImpR.Importe(indICR), NG)
                ImpuestosRet += 1
            End If
        Next

        For indICT As Integer = 0 To UBound(ConImpT.Base)
            Dim IExisteImpT As Integer = -1
            For IImp As Integer = 0 To UBound(ImpT.TasaOCuota)
                ' Example: two transfers with the same key, TipoFactor and rate "0.160000" merge
                ' into one entry; a third at "0.080000" starts a second entry.
                If ImpT.Impuesto(IImp) = ConImpT.ClaveImpuesto(indICT) And ImpT.TipoFactor(IImp) = ConImpT.TipoFactor(indICT) And ImpT.TasaOCuota(IImp) = ConImpT.TasaOCuota(indICT) Then
                    IExisteImpT = IImp
                    Exit For
                End If
            Next
            If IExisteImpT >= 0 Then
                ' For a merged transfer, both amount and base accumulate into the existing entry.
                ImpT.Importe(IExisteImpT) += ConImpT.Importe(indICT)
                ImpT.Base(IExisteImpT) += ConImpT.Base(indICT)
            Else
                ReDim Preserve ImpT.Secuencia(ImpuestosTras)
                ReDim Preserve ImpT.Base(ImpuestosTras)
                ReDim Preserve ImpT.Impuesto(ImpuestosTras)
                ReDim Preserve ImpT.TipoFactor(ImpuestosTras)
                ReDim Preserve ImpT.TasaOCuota(ImpuestosTras)
                ReDim Preserve ImpT.Importe(ImpuestosTras)
                ImpT.Secuencia(ImpuestosTras) = ImpuestosTras
                ImpT.Base(ImpuestosTras) = ConImpT.Base(indICT)
                ImpT.Impuesto(ImpuestosTras) = ConImpT.ClaveImpuesto(indICT)
                ImpT.TipoFactor(ImpuestosTras) = ConImpT.TipoFactor(indICT)
                ImpT.TasaOCuota(ImpuestosTras) = ConImpT.TasaOCuota(indICT)
                ImpT.Importe(ImpuestosTras) = Format(ConImpT.Importe(indICT), NG)
                ImpuestosTras += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the header's SubTotal and Descuento with sums over all concept slots. It sets the
    ''' document tax totals from the concept-level retentions and transfers. It recomputes Total
    ''' except for P and T documents, which keep the 0 set earlier.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0, ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0, _
                                                  ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0, ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, ByVal Decimales As Integer)
        Dim TotalConcepImportes As Decimal = 0.0
        Dim TotalConcepDescuentos As Decimal = 0.0
        Dim TotalConcepRetenidos As Decimal = 0.0
        Dim TotalConcepTrasladados As Decimal = 0.0
        Dim NG As String
        NG = "##########0." & New String("0", Decimales)

        For indOf As Integer = 0 To UBound(Concepto.Importe)
            TotalConcepImportes += Concepto.Importe(indOf)
            TotalConcepDescuentos += Concepto.Descuento(indOf)
        Next

        For indICR As Integer = 0 To UBound(ConImpR.Base)
            TotalConcepRetenidos += ConImpR.Importe(indICR)
        Next

        For indICT As Integer = 0 To UBound(ConImpT.Base)
            TotalConcepTrasladados += ConImpT.Importe(indICT)
        Next

        Comprobante.SubTotal = Format(TotalConcepImportes, NG)
        Comprobante.Descuento = Format(TotalConcepDescuentos, NG)
        ' Total = importes + transfers − discounts − retentions; for example, 31.50 + 4.54 − 3.00
        ' − 0 = "33.04".
        If Not (Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T") Then
            Comprobante.Total = Format(TotalConcepImportes + TotalConcepTrasladados - TotalConcepDescuentos - TotalConcepRetenidos, NG)
        End If
        ' These totals come from the concept arrays, not from the grouped ImpR and ImpT entries,
        ' so they do not depend on how CargaInformacionDeImpuestos merged keys.
        Impuestos.TotalImpuestosRetenidos = Format(TotalConcepRetenidos, NG)
        Impuestos.TotalImpuestosTrasladados = Format(TotalConcepTrasladados, NG)
    End Sub

    ''' <summary>
    ''' Sets the stamp's version and blanks every other field, so the structure starts with no UUID,
    ''' stamping date, seals or SAT certificate number.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0)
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
End Module
