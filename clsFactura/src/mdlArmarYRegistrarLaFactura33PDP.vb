' Builds an invoice-style payment receipt from the named tables of a DataSet. It fills
' caller-supplied ByRef structures: header, related UUIDs, issuer, receiver, one fixed concept,
' the payment complement and a blank stamp complement. The entry function checks the Almacen table
' first, then loads the header, which draws the folio and series from the database through
' evdeRia.clsMantAlmacenes. Only when the header succeeds do the other loaders run, in a fixed
' order. ObtenerFormaDePago chooses the payment form by the largest amount paid, and also sets the
' currency, exchange rate and decimal count that later format the payment amount. Failures come
' back as a nonzero Integer with CodError and MsgError set.
Imports evdeRia
Module mdlArmarYRegistrarLaFactura33PDP

#Region "Armar y RegistrarfactuRa"
    ''' <summary>
    ''' Returns 0 on success, 1 when the Almacen table has no rows, or the code from the header
    ''' loader (7 when no folio could be obtained). On a nonzero result, every ByRef structure other
    ''' than Comprobante and the error strings is left as the caller passed it.
    ''' </summary>
    Public Function ArmarYRegistrarLaFactura33PPD(ByVal BDD As String, ByVal SRV As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal TipoDeComprobante As String, ByVal dsInformacion As DataSet, ByRef Decimales As Integer, _
                                                  ByRef Comprobante As mdlCFDI3_3.Comprobante3_3, ByRef Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3, ByRef Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3, ByRef Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3, ByRef Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3, ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3, ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3, ByRef Addenda As mdlCFDI3_3.Comprobante3_3.Addenda3_3, _
                                                  ByRef ComplementoPagos As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos, ByRef ComplementoPago As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago, ByRef ComplementoDocumentoRelacionado As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago.DoctoRelacionado, ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim Resultado As Integer
        Dim Folio As Integer
        Dim Almacen As Integer
        Dim Valor As Object
        Dim TipoDeCambio As Decimal
        TipoDeCambio = 0
        Dim Serie As String
        Serie = ""
        ' Almacen row 0 is read by the header, issuer and addenda steps, so it must exist before
        ' any of them run.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' The header goes first because it takes the next folio from the database; if that
            ' fails the remaining loaders are skipped entirely.
            Resultado = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
            If Resultado = 0 Then
                Call CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
                Call CargaInformaciondelEmisor(dsInformacion, Credito, Emisor)
                Call CargaInformacionDelReceptor(dsInformacion, Receptor)
                ' Concepts receive Decimales as it stands here. The next call can overwrite it,
                ' because ObtenerFormaDePago sets Decimales ByRef all the way back to the caller.
                Call CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, Decimales)
                ' After this call the caller's Decimales holds 2, or the Decimales of the winning
                ' MonedasDePago row, whatever value was passed in.
                Call CargaInformacionDeComplementoRecepcionDePagos(dsInformacion, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado, Decimales)
                Call CargaInformacionDeComplemento(Complemento)
                ' The column value is converted implicitly to Boolean, so a null or non-boolean
                ' value in "Sat Capturar Adendas" raises a conversion error rather than skipping.
                If dsInformacion.Tables("Almacen").Rows(0).Item("Sat Capturar Adendas") Then Call CargaInformacionDeAdenda()
            End If
        Else
            ' Result 1 is distinct from the header's 7, so the caller can tell a missing Almacen
            ' row from a folio failure.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=. Notifique a su administrador de sistema."
            Resultado = 1
        End If
        Return Resultado
    End Function
#End Region

#Region "Carga la Informacion que requiere el comprobante"
    ''' <summary>
    ''' Fills the header only after a folio and series are obtained. Amounts start at 0, Moneda is
    ''' the fixed "XXX", and Sello, Certificado and Confirmacion are empty strings. Decimales is
    ''' passed in but not changed here.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Comprobante As mdlCFDI3_3.Comprobante3_3, ByVal TipoDeComprobante As String, ByRef Decimales As Integer, ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim Folio As Integer
        Dim Serie As String
        Dim TipoDeCambio As Decimal = 1
        Dim Moneda = "MXN"
        Dim Resultado As Integer
        Resultado = 0
        Folio = 0
        Serie = ""
        ' Almacen and Caja come from DatosCredito row 0 and are converted implicitly to Integer
        ' for the lookup.
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("DatosCredito").Rows(0).Item("Almacen"), dsInformacion.Tables("DatosCredito").Rows(0).Item("Caja"), Folio, Serie) Then
            Comprobante.Version = v33_Version
            Comprobante.Serie = Serie
            Comprobante.Folio = Folio
            ' Uses the local clock with a literal T and no time-zone offset, at second precision.
            Comprobante.Fecha = Format(Now, "yyyy-MM-dd'T'HH:mm:ss")
            Comprobante.Sello = ""
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim
            Comprobante.Certificado = ""
            Comprobante.SubTotal = 0
            Comprobante.Moneda = "XXX"
            Comprobante.Total = 0
            Comprobante.TipoDeComprobante = TipoDeComprobante
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.Confirmacion = ""
        Else
            ' Result 7 reaches the entry function unchanged, and Comprobante keeps whatever it
            ' held before.
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
            Resultado = 7
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Asks the database for the next invoice number for this Almacen and Caja. It succeeds only
    ''' when the first row's "Resultado" is "OK". Either failure path shows a modal critical MsgBox
    ''' and returns False, leaving Folio and Serie untouched.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, _
                                        ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim Resultado As Boolean
        Dim Parametros As evdeRia.clsMantAlmacenes
        Dim dtDatos As SqlClient.SqlDataReader
        Resultado = False
        Parametros = New evdeRia.clsMantAlmacenes
        dtDatos = Nothing
        dtDatos = Parametros.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        If dtDatos.HasRows Then
            dtDatos.Read()
            ' Only the first row is read; any further rows in the reader are ignored.
            If dtDatos.Item("Resultado") = "OK" Then
                Folio = dtDatos.Item("Llave")
                ' A series that is blank after trimming becomes the literal "Sin Serie". For
                ' example, "  " gives "Sin Serie" and "A " gives "A".
                Serie = IIf(Len(dtDatos.Item("Serie").ToString.Trim) = 0, "Sin Serie", dtDatos.Item("Serie").ToString.Trim)
                Resultado = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
        End If
        ' The reader is closed on both the success and failure paths before returning.
        dtDatos.Close()
        Return Resultado
    End Function

    ''' <summary>
    ''' Returns the trimmed "Codigo Postal" of Almacen row 0, or an empty string when the table has
    ''' no rows. Both IIf branches give the same trimmed text.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim LugarDeExpedicion As String = ""
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            LugarDeExpedicion = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If
        Return LugarDeExpedicion
    End Function
    ''' <summary>
    ''' Copies related UUIDs only when a table named UUIDRelacionados exists and has rows. Otherwise
    ''' Relacionados and Relacionado are not touched.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet, ByRef Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3, ByRef Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3)
        'CFDIRelacionados
        Dim Existe As Boolean = False
        ' The table is searched by name first because indexing DataSet.Tables with a missing name
        ' returns Nothing, and reading .Rows from Nothing would throw.
        For c As Integer = 0 To dsInformacion.Tables.Count - 1
            If dsInformacion.Tables(c).TableName = "UUIDRelacionados" Then
                Existe = True
                Exit For
            End If
        Next
        If Existe Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                ' TipoDeRelacion comes from row 0 only and applies to every UUID collected below.
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")
                Dim i As Integer = 0
                ReDim Relacionado.UUID(i)
                For Each Fila As DataRow In dsInformacion.Tables("UUIDRelacionados").Rows
                    ' Grows the array by one element per row while keeping earlier entries; with
                    ' three rows, UUID ends with indexes 0 to 2.
                    ReDim Preserve Relacionado.UUID(i)
                    Relacionado.UUID(i) = Fila.Item("UUID")
                    i = i + 1
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Takes the issuer's number, trimmed RFC, trimmed name and regime key from Almacen row 0. The
    ''' AlmacenEmisor argument is not read.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByVal AlmacenEmisor As Integer, ByRef Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3)
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim
            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub
    ''' <summary>
    ''' Fills the receiver from Cliente row 0. CInt throws if "Cliente" is not numeric text. UsoCFDI
    ''' is fixed to "P01" whatever the row holds.
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3)
        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            Receptor.Numero = CInt(dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim)
            Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0).Item("nombre").ToString.Trim
            Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0).Item("Pais").ToString.Trim
            ' NumRegIdTrib is filled only for a non-empty country other than "MEX"; an empty Pais
            ' leaves it unset.
            If Receptor.ResidenciaFiscal <> "MEX" Then
                If Receptor.ResidenciaFiscal > "" Then Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0).Item("NumRegIdTrib").ToString.Trim
            End If
            ' Every Pais other than "MEX", including empty, gets the fixed generic RFC. A "MEX"
            ' client's RFC loses its hyphens, so "ABC-010101-XY1" becomes "ABC010101XY1".
            If Receptor.ResidenciaFiscal <> "MEX" Then
                Receptor.Rfc = "XEXX010101000"
            Else
                Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0).Item("rfc").ToString.Trim, "-", "")
            End If
            'Uso del CFDI del Receptor
            Receptor.UsoCFDI = "P01"
        End If
    End Sub

    ''' <summary>
    ''' Produces exactly one concept at index 0 with fixed values. NoIdentificacion, Unidad and
    ''' Descuento are sized but not assigned, so they keep their default value.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3, ByVal Decimales As Integer)
        Dim cont As Integer
        cont = 0
        ReDim Concepto.Secuencia(cont)
        ReDim Concepto.ClaveProdServ(cont)
        ReDim Concepto.NoIdentificacion(cont)
        ReDim Concepto.Cantidad(cont)
        ReDim Concepto.ClaveUnidad(cont)
        ReDim Concepto.Unidad(cont)
        ReDim Concepto.Descripcion(cont)
        ReDim Concepto.ValorUnitario(cont)
        ReDim Concepto.Importe(cont)
        ReDim Concepto.Descuento(cont)
        ' ReDim Preserve to the same upper bound keeps each array at one element; the element was
        ' just cleared by the ReDim above.
        ReDim Preserve Concepto.Secuencia(cont)
        ReDim Preserve Concepto.ClaveProdServ(cont)
        ReDim Preserve Concepto.NoIdentificacion(cont)
        ReDim Preserve Concepto.Cantidad(cont)
        ReDim Preserve Concepto.ClaveUnidad(cont)
        ReDim Preserve Concepto.Unidad(cont)
        ReDim Preserve Concepto.Descripcion(cont)
        ReDim Preserve Concepto.ValorUnitario(cont)
        ReDim Preserve Concepto.Importe(cont)
        ReDim Preserve Concepto.Descuento(cont)

        ' Quantity 1 and zero amounts, matching the header's zero SubTotal and Total; the money
        ' paid is carried in the payment complement's Monto instead.
        Concepto.Secuencia(cont) = 1
        Concepto.ClaveProdServ(cont) = "84111506"
        Concepto.Cantidad(cont) = 1
        Concepto.ClaveUnidad(cont) = "ACT"
        Concepto.Descripcion(cont) = "Pago"
        Concepto.ValorUnitario(cont) = "0"
        Concepto.Importe(cont) = "0"
    End Sub

    ''' <summary>
    ''' Sets Version from cV33_Version and every other stamp field to an empty string.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3)
        Complemento.Version = cV33_Version
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""
    End Sub
#End Region

#Region "Carga Informacion del Complemento de Recepcion de Pagos"
    ''' <summary>
    ''' Builds one Pago at index 0 from DatosPago row 0, then at most one related document when
    ''' DatosCobro has rows. ObtenerFormaDePago must run before Formato is built, because it sets
    ''' Moneda, TipoDeCambio and Decimales.
    ''' </summary>
    Private Sub CargaInformacionDeComplementoRecepcionDePagos(ByRef dsInformacion As DataSet, ByRef ComplementoPagos As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos, ByRef ComplementoPago As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago, ByRef ComplementoDocumentoRelacionado As mdlCFDI3_3.ComplementoRecepcionDePagos.Pagos.Pago.DoctoRelacionado, ByRef Decimales As Integer)
        Dim TipoDeCambio As Decimal = 1
        Dim Moneda = "MXN"
        Dim Formato As String
        ' The complement version is the fixed text "1.0", separate from the header and stamp
        ' versions.
        ComplementoPagos.Version = "1.0"
        Dim cont As Integer = 0
        ReDim ComplementoPago.Secuencia(cont)
        ReDim ComplementoPago.FechaPago(cont)
        ReDim ComplementoPago.FormaDePagoP(cont)
        ReDim ComplementoPago.MonedaP(cont)
        ReDim ComplementoPago.TipoCambioP(cont)
        ReDim ComplementoPago.Monto(cont)
        ReDim ComplementoPago.NumOperacion(cont)
        ReDim ComplementoPago.RfcEmisorCtaOrd(cont)
        ReDim ComplementoPago.NomBancoOrdExt(cont)
        ReDim ComplementoPago.CtaOrdenante(cont)
        ReDim ComplementoPago.RfcEmisorCtaBen(cont)
        ReDim ComplementoPago.CtaBeneficiario(cont)
        ReDim ComplementoPago.TipoCadPago(cont)
        ReDim ComplementoPago.CertPago(cont)
        ReDim ComplementoPago.CadPago(cont)
        ReDim ComplementoPago.SelloPago(cont)

        ' Secuencia is 0 here and on the related document, which ties the two together.
        ComplementoPago.Secuencia(cont) = cont
        'Comprobante de Pago
        ComplementoPago.FechaPago(cont) = dsInformacion.Tables("DatosPago").Rows(0).Item("Fecha del pago").ToString.Trim & "T" & dsInformacion.Tables("DatosPago").Rows(0).Item("Hora del Pago").ToString.Trim
        ComplementoPago.FormaDePagoP(cont) = ObtenerFormaDePago(dsInformacion, Moneda, TipoDeCambio, Decimales)
        ' With Decimales 2 the pattern is "##########0.00", so a "Total Pagado" of 1234.5 becomes
        ' "1234.50". The string "0" is converted to its first Char for the repeat.
        Formato = "##########0." & New String("0", Decimales)
        ComplementoPago.MonedaP(cont) = Moneda
        ' For MXN, TipoCambioP(0) stays at its default after the ReDim above.
        If Not Moneda = "MXN" Then ComplementoPago.TipoCambioP(cont) = TipoDeCambio.ToString()
        ComplementoPago.Monto(cont) = Format(dsInformacion.Tables("DatosPago").Rows(0).Item("Total Pagado"), Formato)
        ' A cash payment, or one with no DocumentosPago row, uses its form as its operation
        ' number. Any other form reads DocumentosPago row 0.
        If ComplementoPago.FormaDePagoP(cont) = "01" Or dsInformacion.Tables("DocumentosPago").Rows.Count = 0 Then
            ComplementoPago.NumOperacion(cont) = ComplementoPago.FormaDePagoP(cont).Trim
        Else
            ComplementoPago.NumOperacion(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("Documento").ToString.Trim
        End If
        ' RfcEmisorCtaOrd is set only when non-blank. CtaOrdenante, RfcEmisorCtaBen and
        ' CtaBeneficiario are copied even when empty.
        If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
            If dsInformacion.Tables("DocumentosPago").Rows(0).Item("RFCEmisorCuentaOrdenante").ToString.Trim > "" Then ComplementoPago.RfcEmisorCtaOrd(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("RFCEmisorCuentaOrdenante").ToString.Trim
            ComplementoPago.CtaOrdenante(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("CtaOrdenante").ToString.Trim
            ComplementoPago.RfcEmisorCtaBen(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("RfcEmisorCtaBen").ToString.Trim
            ComplementoPago.CtaBeneficiario(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("CtaBeneficiario").ToString.Trim
            ' TipoCadPago, CertPago, CadPago and SelloPago are set together or not at all, keyed
            ' on a non-blank "TipoCadenaPago".
            If dsInformacion.Tables("DocumentosPago").Rows(0).Item("TipoCadenaPago").ToString.Trim > "" Then
                ComplementoPago.TipoCadPago(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("TipoCadenaPago").ToString.Trim
                ComplementoPago.CertPago(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("CertPago").ToString.Trim
                ' "&#124;" is the XML character reference for "|". The stored chain then has no
                ' raw pipe but reads back as the same text.
                ComplementoPago.CadPago(cont) = Replace(dsInformacion.Tables("DocumentosPago").Rows(0).Item("CadPago").ToString.Trim, "|", "&#124;")
                ComplementoPago.SelloPago(cont) = dsInformacion.Tables("DocumentosPago").Rows(0).Item("SelloPago").ToString.Trim
            End If

        End If

        ' The related document draws from VentaOrigen row 0 and DatosCobro row 0; with no
        ' DatosCobro rows, ComplementoDocumentoRelacionado is left untouched.
        If dsInformacion.Tables("DatosCobro").Rows.Count > 0 Then
            Dim conta As Integer = 0

            ReDim ComplementoDocumentoRelacionado.Secuencia(conta)
            ReDim ComplementoDocumentoRelacionado.IdDocumento(conta)
            ReDim ComplementoDocumentoRelacionado.Serie(conta)
            ReDim ComplementoDocumentoRelacionado.Folio(conta)
            ReDim ComplementoDocumentoRelacionado.MonedaDR(conta)
            ReDim ComplementoDocumentoRelacionado.TipoCambioDR(conta)
            ReDim ComplementoDocumentoRelacionado.MetodoDePagoDR(conta)
            ReDim ComplementoDocumentoRelacionado.NumParcialidad(conta)
            ReDim ComplementoDocumentoRelacionado.ImpSaldAnt(conta)
            ReDim ComplementoDocumentoRelacionado.ImpPagado(conta)
            ReDim ComplementoDocumentoRelacionado.ImpSaldoInsoluto(conta)

            ComplementoDocumentoRelacionado.Secuencia(conta) = cont
            ComplementoDocumentoRelacionado.IdDocumento(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("Complemento_UUID").ToString.Trim
            ComplementoDocumentoRelacionado.Serie(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("Serie").ToString.Trim
            ComplementoDocumentoRelacionado.Folio(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("Folio").ToString.Trim
            ComplementoDocumentoRelacionado.MonedaDR(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("Moneda").ToString.Trim
            ComplementoDocumentoRelacionado.TipoCambioDR(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("TipoCambio")
            ComplementoDocumentoRelacionado.MetodoDePagoDR(conta) = dsInformacion.Tables("VentaOrigen").Rows(0).Item("metodoDePago").ToString.Trim
            ' NumParcialidad comes from the DatosCobro row, not from the NumeroDeAbono argument of
            ' the entry function.
            ComplementoDocumentoRelacionado.NumParcialidad(conta) = dsInformacion.Tables("DatosCobro").Rows(0).Item("NumeroDeAbono")
            ComplementoDocumentoRelacionado.ImpSaldAnt(conta) = dsInformacion.Tables("DatosCobro").Rows(0).Item("SaldoAnterior")
            ComplementoDocumentoRelacionado.ImpPagado(conta) = dsInformacion.Tables("DatosCobro").Rows(0).Item("Importe de abono")
            ' A negative remaining balance is clamped to 0, so -0.5 gives 0 and 150 gives 150. IIf
            ' evaluates both branches, but both are plain column reads.
            ComplementoDocumentoRelacionado.ImpSaldoInsoluto(conta) = IIf(dsInformacion.Tables("DatosCobro").Rows(0).Item("SaldoInsoluto") < 0, 0, dsInformacion.Tables("DatosCobro").Rows(0).Item("SaldoInsoluto"))
        End If

    End Sub

#End Region

#Region "Carga Informacion de Adendas"
    Private Sub CargaInformacionDeAdenda()
        'Informacion de la Adenda
    End Sub
#End Region

    ''' <summary>
    ''' Resets Moneda, TipoDeCambio and Decimales to MXN, 1 and 2, then, for "PUE", keeps the form
    ''' whose amount is strictly largest. Candidates are checked in order: cash Importe, vouchers,
    ''' each MonedasDePago row, then the first DocumentosPago row. With Importe 100, vales 300, a
    ''' currency row worth 250 and a document worth 300, the result is "08", since 300 is not
    ''' greater than 300. When no amount is positive the result is an empty string.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet, ByRef Moneda As String, ByRef TipoDeCambio As Decimal, Optional ByRef Decimales As Integer = 2) As String
        Dim Num01 As String = ""
        Dim Metodo As String = ""
        Dim mayor As Decimal = 0
        Dim Forma As String = ""
        Moneda = "MXN"
        TipoDeCambio = 1
        Decimales = 2
        ' Any method other than "PUE" returns "99" immediately, with currency, rate and decimals
        ' left at their MXN defaults.
        If dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim = "PUE" Then
            If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe") > 0 Then
                    Num01 = "01"
                    Metodo = "EFECTIVO"
                    mayor = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe")
                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > 0 Then
                    ' Strict comparison means a tie with the cash amount keeps "01".
                    If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > mayor Then
                        Num01 = "08"
                        Metodo = "VALES DE DESPENSA"
                        mayor = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales")
                        Moneda = "MXN"
                        TipoDeCambio = 1
                        Decimales = 2
                    End If
                End If
                If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                    ' Each currency row competes against the running maximum, so a later row wins
                    ' only with a strictly larger ValorMXN.
                    For H As Integer = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                        If dsInformacion.Tables("MonedasDePago").Rows(H).Item("ValorMXN") > mayor Then
                            Num01 = "01"
                            Metodo = "EFECTIVO"
                            mayor = dsInformacion.Tables("MonedasDePago").Rows(H).Item("ValorMXN")
                            ' This is the only branch that sets a currency other than MXN. Its
                            ' rate and decimal count flow back ByRef into TipoCambioP and the
                            ' Monto format.
                            Moneda = dsInformacion.Tables("MonedasDePago").Rows(H).Item("Moneda")
                            TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(H).Item("TipoDeCambio")
                            Decimales = dsInformacion.Tables("MonedasDePago").Rows(H).Item("Decimales")
                        End If
                    Next
                End If
                ' Documents compete only when DatosPago reports a positive "Importe en
                ' documentos", and only the first DocumentosPago row is compared.
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en documentos") > 0 Then
                    If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                        If dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor") > mayor Then
                            ' The document's own FormaDePago key is used as stored, converted
                            ' implicitly to String.
                            Num01 = dsInformacion.Tables("DocumentosPago").Rows(0).Item("FormaDePago")
                            Metodo = dsInformacion.Tables("DocumentosPago").Rows(0).Item("DescripcionFDP").ToString.Trim
                            mayor = dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor")
                            Moneda = "MXN"
                            TipoDeCambio = 1
                            Decimales = 2
                        End If
                    End If
                End If
            End If
            ' Trimmed here so the caller compares a clean key, such as in the "01" test that
            ' chooses NumOperacion.
            Forma = Num01.Trim
        Else
            Forma = "99"
        End If
        Return Forma
    End Function


End Module
