''' <summary>
''' Builds, inside the caller's ByRef structures from mdlCFDI4_0, a voucher that records one payment
''' against one earlier sale. It fills the header, related UUIDs, issuer, receiver, a fixed one-line
''' concept, the payment complement with its related document and taxes, the payment totals and an
''' empty stamp block. ArmarYRegistrarLaFactura40PPD is the only public entry point and calls the
''' private loaders in a fixed order. Every value is read from named tables of the supplied DataSet,
''' except folio and series, which come from one database call. The loaders share the module-level
''' MascaraSegunMoneda mask and the Decimales value that ObtenerFormaDePago sets while the payment
''' complement loads, so the tax and totals loaders must run after it.
''' </summary>
Module mdlArmarYRegistrarLaFactura40PPD

    ''' <summary>
    ''' Exchange-rate mask: digits before the point are optional except the last, and four decimals
    ''' are always written, so 17.25 becomes "17.2500" and 1 becomes "1.0000".
    ''' </summary>
    Private Const MascaraTipoCambio As String = "###########0.0000"
    ''' <summary>
    ''' Same four-decimal layout as MascaraTipoCambio, kept as a separate constant for rates and
    ''' quotas.
    ''' </summary>
    Private Const MascaraTasaOCuota As String = "###########0.0000"
    ''' <summary>
    ''' Currency mask shared by every loader in the module. It starts with four decimals and is
    ''' rebuilt from Decimales as "##########0." plus one zero per decimal, so Decimales 2 gives
    ''' "##########0.00" and 1234.5 is written "1234.50". Because it is module state, a mask left by
    ''' one call is seen by the next until it is rebuilt.
    ''' </summary>
    Private MascaraSegunMoneda As String = "###########0.0000"

    ''' <summary>
    ''' Runs the loaders in order and returns 0 on success. It returns 1 when the Almacen table has
    ''' no row, or the nonzero code from the header loader (7 when no folio and series were
    ''' obtained), and sets CodError and MsgError in those cases. Decimales travels ByRef down to
    ''' the payment complement loader, where ObtenerFormaDePago sets it from the chosen payment
    ''' currency. The tax and totals loaders then read that value, so their place after the
    ''' complement must be kept. On an early return, every later structure is left as received.
    ''' </summary>
    Public Function ArmarYRegistrarLaFactura40PPD(ByVal BDD As String, ByVal SRV As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer _
                                                  , ByVal TipoDeComprobante As String, ByVal dsInformacion As DataSet, ByRef Decimales As Integer _
                                                  , ByRef Comprobante As mdlCFDI4_0.Comprobante4_0 _
                                                  , ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0 _
                                                  , ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0 _
                                                  , ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0 _
                                                  , ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0 _
                                                  , ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0 _
                                                  , ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0 _
                                                  , ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0 _
                                                  , ByRef ConACT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ACuentaTerceros4_0 _
                                                  , ByRef ConIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0 _
                                                  , ByRef ConCP As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0 _
                                                  , ByRef ConCC As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0 _
                                                  , ByRef ConPT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0 _
                                                  , ByRef ConPTIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0 _
                                                  , ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0 _
                                                  , ByRef ImpR As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0 _
                                                  , ByRef ImpT As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0 _
                                                  , ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0 _
                                                  , ByRef Addenda As mdlCFDI4_0.Comprobante4_0.Addenda4_0 _
                                                  , ByRef ComplementoPagos As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos _
                                                  , ByRef ComplementoTotales As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales _
                                                  , ByRef ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago _
                                                  , ByRef ComplementoDocumentoRelacionado As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado _
                                                  , ByRef ComplementoRetencionDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.RetencionesDR.RetencionDR _
                                                  , ByRef ComplementoTrasladoDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.TrasladosDR.TrasladoDR _
                                                  , ByRef ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP _
                                                  , ByRef ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP _
                                                  , ByRef CodError As String, ByRef MsgError As String) As Integer

        ' Holds the header loader's return code; only a nonzero value stops the build.
        Dim intError As Integer = 0

        Dim Folio As Integer = 0
        Dim Serie As String = ""
        Dim Almacen As Integer = 0

        Dim ImportePagado As Decimal = 0

        'Verificar que exista informacion de informacion de Almacen
        'Si no hay informacion almacenada del almacen, entonces no se continua con la generacion del XML
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
        Else
            ' Without a warehouse row, the issuer, expedition place and adenda flag cannot be
            ' read, so the build ends here with code 1 before any structure is touched.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=. Notifique a su administrador de sistema."
            Return 1
        End If

        ' Runs first because it reserves the folio and series; a failure here returns before any
        ' other part is filled.
        intError = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
        If intError <> 0 Then Return intError

        ' Related UUIDs are optional; an absent or empty UUIDRelacionados table leaves
        ' Relacionados and Relacionado unchanged.
        CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)

        ' The issuer fields come from Almacen row 0, which the check above guarantees.
        CargaInformaciondelEmisor(dsInformacion, Credito, Emisor)

        CargaInformacionDelReceptor(dsInformacion, Receptor)

        ' Adds one fixed concept line with zero amounts; Decimales is passed by value here, so
        ' this call cannot change it.
        CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, Decimales)

        ' Must precede the tax and totals loaders. It selects the payment form, sets Decimales and
        ' MascaraSegunMoneda, and fills Monto and TipoCambioP, which the totals step reads.
        CargaInformacionDeComplementoRecepcionDePagos(dsInformacion, ComplementoPagos, ComplementoPago, ComplementoDocumentoRelacionado _
                                                      , ComplementoRetencionDR, ComplementoTrasladoDR, ComplementoRetencionP, ComplementoTrasladoP, Decimales)

        ' Rebuilds the mask from the Decimales chosen above and fills the payment-level retention
        ' and transfer arrays, one entry per matching ImpuestosPorAbono row.
        CargaInformacionDeImpuestos(dsInformacion, ComplementoRetencionP, ComplementoTrasladoP, Decimales)

        ' Reads the Monto and TipoCambioP arrays filled at the complement step, so ComplementoPago
        ' must already hold at least one element.
        ModificaLaInformacionDeComplementoTotales(dsInformacion, ComplementoTotales, ComplementoPago, ComplementoRetencionP, ComplementoTrasladoP, Decimales)

        ' Sets only the version of the stamp block and leaves its other fields empty as
        ' placeholders.
        CargaInformacionDeComplemento(Complemento)

        ' The flag is read from Almacen row 0, which the opening check ensured exists.
        If dsInformacion.Tables("Almacen").Rows(0)("Sat Capturar Adendas") Then
            CargaInformacionDeAdenda()
        End If

        ' Zero means every loader ran; it does not mean that the tax tables held any rows.
        Return 0

    End Function

    ''' <summary>
    ''' Fills the voucher header after reserving a folio and series for the warehouse and cash
    ''' register in DatosCredito row 0. It returns 7 with error texts when that reservation fails,
    ''' otherwise 0. Sello, Certificado, SubTotal, Total and Confirmacion are set to empty or zero
    ''' and Moneda to "XXX", so the header carries no amounts of its own.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Comprobante As mdlCFDI4_0.Comprobante4_0 _
                                                        , ByVal TipoDeComprobante As String, ByRef Decimales As Integer, ByRef CodError As String, ByRef MsgError As String) As Integer

        Dim intError As Integer = 0

        Dim ipTipoDeCambio As Decimal = 1
        Dim ipMoneda = "MXN"

        Dim Folio As Integer = 0
        Dim Serie As String = ""

        ' DatosCredito must hold a row; Almacen and Caja come from its first row and go to the
        ' database consecutive query.
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("DatosCredito").Rows(0)("Almacen"), dsInformacion.Tables("DatosCredito").Rows(0)("Caja"), Folio, Serie) Then
            ' Version is the module constant v40_Version, which is separate from the cV40_Version
            ' used for the complements below.
            Comprobante.Version = mdlCFDI4_0.v40_Version
            Comprobante.Serie = Serie
            Comprobante.Folio = Folio
            ' Local clock time, formatted as year-month-day, a literal T, then 24-hour time with
            ' seconds and no zone offset.
            Comprobante.Fecha = Format(Now, "yyyy-MM-dd'T'HH:mm:ss")
            Comprobante.Sello = ""
            ' Only the certificate number is filled here; the certificate body and the seal stay
            ' empty.
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0)("NoCertificado").ToString.Trim
            Comprobante.Certificado = ""
            Comprobante.SubTotal = 0
            Comprobante.Moneda = "XXX"
            Comprobante.Total = 0
            Comprobante.TipoDeComprobante = TipoDeComprobante
            Comprobante.Exportacion = "01"
            ' Takes the warehouse postal code, or an empty string when that column is blank.
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.Confirmacion = ""
        Else
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
            ' ArmarYRegistrarLaFactura40PPD passes this code back to its own caller unchanged.
            Return 7
        End If

        Return intError

    End Function

    ''' <summary>
    ''' Asks the warehouse maintenance class for the next consecutive at warehouse and cash-register
    ''' level, and reads only the first row of the reader. It returns True only when that row's
    ''' Resultado is "OK", setting Folio from Llave and Serie from Serie. In every other case it
    ''' shows a message box and returns False, leaving Folio and Serie untouched.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer _
                                        , ByVal Caja As Integer, ByRef Folio As Integer, ByRef Serie As String) As Boolean

        Dim Resultado As Boolean = False

        Dim cAlmacenes As New evdeRia.clsMantAlmacenes
        Dim dr As SqlClient.SqlDataReader

        dr = cAlmacenes.ConsecutivoComplementoDePagoNivelAlmacen(BDD, SRV, Almacen, Caja)

        'Si el almacen no trajo information entonces no continua el proceso
        If dr.HasRows Then
            dr.Read()

            ' The comparison is against the exact text "OK"; any other Resultado counts as
            ' failure.
            If dr.Item("Resultado") = "OK" Then
                Folio = dr.Item("Llave")
                ' A blank or whitespace series is replaced by the text "Sin Serie", so Serie is
                ' never empty on success.
                Serie = IIf(Len(dr.Item("Serie").ToString.Trim) = 0, "Sin Serie", dr.Item("Serie").ToString.Trim)
                Resultado = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical, "ERROR AL OBTENER INFORMACION")
        End If
        ' The reader is closed on both the success and the failure paths before returning.
        dr.Close()

        Return Resultado

    End Function

    ''' <summary>
    ''' Returns the trimmed "Codigo Postal" of Almacen row 0, or an empty string when the table has
    ''' no row or the value is blank. A DBNull value also yields an empty string, through ToString.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim Resultado As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Resultado = IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Codigo Postal").ToString.Trim)
        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Copies the relation type from the first UUIDRelacionados row, and the UUID of every row into
    ''' Relacionado.UUID in table order. The single TipoDeRelacion applies to all UUIDs, so if rows
    ''' carry different relation types, only the first row's type is kept.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet, ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0 _
                                                        , ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0)

        Dim Row As DataRow
        Dim n As Integer

        If dsInformacion.Tables.Contains("UUIDRelacionados") Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                'dimensionar arresglo de relacionados
                'dimensionar arresglo de concceptos relacionados

                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0)("TipoDeRelacion")

                ' Starts the array at one element. The loop below grows it with ReDim Preserve so
                ' earlier UUIDs survive; for example, three rows end as indices 0, 1 and 2.
                n = 0
                ReDim Preserve Relacionado.UUID(n)

                For Each Row In dsInformacion.Tables("UUIDRelacionados").Rows
                    ReDim Preserve Relacionado.UUID(n)
                    Relacionado.UUID(n) = Row("UUID")
                    n += 1
                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the issuer's number, RFC, name and tax regime from Almacen row 0; with no row, the
    ''' structure is left as it was.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByVal AlmacenEmisor As Integer, ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0)

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then

            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0)("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0)("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0)("Nombre").ToString.Trim
            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0)("ClaveRegimenFiscal")

        End If

    End Sub

    ''' <summary>
    ''' Fills the receiver from Cliente row 0 when that table exists and has a row. The receiver's
    ''' country decides the RFC: any value other than "MEX", including an empty country, gets the
    ''' generic foreign RFC, while MEX customers keep their own RFC without hyphens.
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0)

        If dsInformacion.Tables.Contains("Cliente") Then

            If dsInformacion.Tables("Cliente").Rows.Count > 0 Then

                Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0)("Cliente").ToString.Trim
                Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0)("nombre").ToString.Trim

                Receptor.DomicilioFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim
                Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0)("Pais").ToString.Trim

                ' NumRegIdTrib is taken only for a non-empty country other than MEX; an empty
                ' country skips it.
                If Receptor.ResidenciaFiscal <> "MEX" Then
                    If Receptor.ResidenciaFiscal > "" Then
                        Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0)("NumRegIdTrib").ToString.Trim
                    End If
                End If

                If Receptor.ResidenciaFiscal <> "MEX" Then
                    Receptor.Rfc = "XEXX010101000"
                Else
                    ' Hyphens are stripped, so "AB-12" is written as "AB12".
                    Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0)("rfc").ToString.Trim, "-", "")
                End If
                ' For either generic RFC, the receiver's postal code is replaced by the issuer's
                ' expedition place. Otherwise the customer's own CodigoPostal stays, which makes
                ' this the final value of DomicilioFiscalReceptor.
                If Receptor.Rfc = "XAXX010101000" Or Receptor.Rfc = "XEXX010101000" Then
                    Receptor.DomicilioFiscalReceptor = ObtenerLugarDeExpedicion(dsInformacion)
                Else
                    Receptor.DomicilioFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("CodigoPostal").ToString.Trim
                End If
                Receptor.RegimenFiscalReceptor = dsInformacion.Tables("Cliente").Rows(0)("ClaveRegimenFiscal").ToString.Trim
                ' The use code is the same fixed value for every receiver this module builds.
                Receptor.UsoCFDI = "CP01"

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sizes every concept array to one element and writes a single fixed line with quantity 1 and
    ''' zero unit value and amount. No DataSet values are used, so every voucher built here carries
    ''' the same concept.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String _
                                                           , ByVal dsInformacion As DataSet, ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0 _
                                                           , ByVal Decimales As Integer)

        Dim n As Integer = 0

        ReDim Concepto.Secuencia(n)
        ReDim Concepto.ClaveProdServ(n)
        ReDim Concepto.NoIdentificacion(n)
        ReDim Concepto.Cantidad(n)
        ReDim Concepto.ClaveUnidad(n)
        ReDim Concepto.Unidad(n)
        ReDim Concepto.Descripcion(n)
        ReDim Concepto.ValorUnitario(n)
        ReDim Concepto.Importe(n)
        ReDim Concepto.Descuento(n)
        ReDim Concepto.ObjetoImp(n)

        ' The Preserve pass uses the same size, so the arrays stay at one element.
        ReDim Preserve Concepto.Secuencia(n)
        ReDim Preserve Concepto.ClaveProdServ(n)
        ReDim Preserve Concepto.NoIdentificacion(n)
        ReDim Preserve Concepto.Cantidad(n)
        ReDim Preserve Concepto.ClaveUnidad(n)
        ReDim Preserve Concepto.Unidad(n)
        ReDim Preserve Concepto.Descripcion(n)
        ReDim Preserve Concepto.ValorUnitario(n)
        ReDim Preserve Concepto.Importe(n)
        ReDim Preserve Concepto.Descuento(n)
        ReDim Preserve Concepto.ObjetoImp(n)

        With Concepto
            ' The concept is numbered from 1 here, while the payment complement numbers its
            ' entries from 0.
            .Secuencia(n) = 1
            .ClaveProdServ(n) = "84111506"
            .Cantidad(n) = 1
            .ClaveUnidad(n) = "ACT"
            .Descripcion(n) = "Pago"
            .ValorUnitario(n) = 0
            .Importe(n) = 0
            .ObjetoImp(n) = "01"
        End With

    End Sub

    ''' <summary>
    ''' Fills the payment complement for one payment at index 0 and, when DatosCobro has a row, one
    ''' related document with its tax breakdown. The payment form, currency, exchange rate and
    ''' Decimales come from ObtenerFormaDePago, and the decimal count then shapes MascaraSegunMoneda
    ''' for all amounts. It needs DatosPago row 0 and a DocumentosPago table, plus VentaOrigen row 0
    ''' when DatosCobro has rows. Retention and transfer lines for the document are added only when
    ''' ObtenerObjetoDeImpuesto reports a positive accumulated base of that kind.
    ''' </summary>
    Private Sub CargaInformacionDeComplementoRecepcionDePagos(ByRef dsInformacion As DataSet _
                                                            , ByRef ComplementoPagos As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos _
                                                            , ByRef ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago _
                                                            , ByRef ComplementoDocumentoRelacionado As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado _
                                                            , ByRef ComplementoRetencionDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.RetencionesDR.RetencionDR _
                                                            , ByRef ComplementoTrasladoDR As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.DoctoRelacionado.ImpuestosDR.TrasladosDR.TrasladoDR _
                                                            , ByRef ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP _
                                                            , ByRef ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP _
                                                            , ByRef Decimales As Integer)

        Dim ipTipoDeCambio As Decimal = 1
        Dim ipMoneda = "MXN"

        Dim ExisteRetencion As Boolean = False
        Dim ExisteTraslado As Boolean = False

        ComplementoPagos.Version = mdlCFDI4_0.cV40_Version

        Dim n As Integer = 0

        ' ReDim without Preserve recreates every payment array with one element, discarding any
        ' earlier contents.
        ReDim ComplementoPago.Secuencia(n)
        ReDim ComplementoPago.FechaPago(n)
        ReDim ComplementoPago.FormaDePagoP(n)
        ReDim ComplementoPago.MonedaP(n)
        ReDim ComplementoPago.TipoCambioP(n)
        ReDim ComplementoPago.Monto(n)
        ReDim ComplementoPago.NumOperacion(n)
        ReDim ComplementoPago.RfcEmisorCtaOrd(n)
        ReDim ComplementoPago.NomBancoOrdExt(n)
        ReDim ComplementoPago.CtaOrdenante(n)
        ReDim ComplementoPago.RfcEmisorCtaBen(n)
        ReDim ComplementoPago.CtaBeneficiario(n)
        ReDim ComplementoPago.TipoCadPago(n)
        ReDim ComplementoPago.CertPago(n)
        ReDim ComplementoPago.CadPago(n)
        ReDim ComplementoPago.SelloPago(n)

        With ComplementoPago

            ' The only payment is numbered 0. The related document and its tax lines copy this
            ' number to link back to it.
            .Secuencia(n) = n
            ' Concatenates the stored date text, a literal "T" and the time text; no parsing or
            ' reformatting is done.
            .FechaPago(n) = dsInformacion.Tables("DatosPago").Rows(0)("Fecha del pago").ToString.Trim & "T" & dsInformacion.Tables("DatosPago").Rows(0)("Hora del Pago").ToString.Trim
            ' Sets ipMoneda, ipTipoDeCambio and Decimales by reference, so the mask on the next
            ' line must be rebuilt after this call, not before it.
            .FormaDePagoP(n) = ObtenerFormaDePago(dsInformacion, ipMoneda, ipTipoDeCambio, Decimales)
            MascaraSegunMoneda = "##########0." & New String("0"c, Decimales)
            .MonedaP(n) = ipMoneda
            ' For MXN the rate is written as "1.0000"; otherwise the chosen rate gets four
            ' decimals, so 17.25 becomes "17.2500".
            If Not ipMoneda = "MXN" Then
                .TipoCambioP(n) = Format(ipTipoDeCambio, MascaraTipoCambio)
            Else
                .TipoCambioP(n) = Format(1, MascaraTipoCambio)
            End If

            ' The amount uses the payment currency's decimals; for example, 250 with Decimales 2
            ' is written "250.00".
            .Monto(n) = Format(dsInformacion.Tables("DatosPago").Rows(0)("Total Pagado"), MascaraSegunMoneda)

            ' For form "01", or when DocumentosPago has no row, the operation number is the form
            ' code itself. Otherwise it is the Documento of DocumentosPago row 0.
            If ComplementoPago.FormaDePagoP(n) = "01" Or dsInformacion.Tables("DocumentosPago").Rows.Count = 0 Then
                .NumOperacion(n) = .FormaDePagoP(n).Trim
            Else
                .NumOperacion(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("Documento").ToString.Trim
            End If

            ' The bank account and payment-chain fields come only from DocumentosPago row 0; with
            ' no row, they stay empty.
            If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                ' The ordering account issuer's RFC is written only when non-blank, while the
                ' account fields below are copied even when blank.
                If dsInformacion.Tables("DocumentosPago").Rows(0)("RFCEmisorCuentaOrdenante").ToString.Trim > "" Then
                    .RfcEmisorCtaOrd(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("RFCEmisorCuentaOrdenante").ToString.Trim
                End If
                .CtaOrdenante(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("CtaOrdenante").ToString.Trim
                .RfcEmisorCtaBen(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("RfcEmisorCtaBen").ToString.Trim
                .CtaBeneficiario(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("CtaBeneficiario").ToString.Trim
                ' The four chain fields are written together, and only when TipoCadenaPago is
                ' non-blank.
                If dsInformacion.Tables("DocumentosPago").Rows(0)("TipoCadenaPago").ToString.Trim > "" Then
                    .TipoCadPago(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("TipoCadenaPago").ToString.Trim
                    .CertPago(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("CertPago").ToString.Trim
                    ' Every "|" in CadPago is written as the character reference &#124;.
                    .CadPago(n) = Replace(dsInformacion.Tables("DocumentosPago").Rows(0)("CadPago").ToString.Trim, "|", "&#124;")
                    .SelloPago(n) = dsInformacion.Tables("DocumentosPago").Rows(0)("SelloPago").ToString.Trim
                End If
            End If

        End With

        ' Only the first DatosCobro and VentaOrigen rows are used, so the payment is related to
        ' exactly one earlier document.
        If dsInformacion.Tables("DatosCobro").Rows.Count > 0 Then

            n = 0

            ' ReDim without Preserve recreates each related-document array with one element.
            ReDim ComplementoDocumentoRelacionado.Secuencia(n)
            ReDim ComplementoDocumentoRelacionado.IdDocumento(n)
            ReDim ComplementoDocumentoRelacionado.Serie(n)
            ReDim ComplementoDocumentoRelacionado.Folio(n)
            ReDim ComplementoDocumentoRelacionado.MonedaDR(n)
            ReDim ComplementoDocumentoRelacionado.EquivalenciaDR(n)
            ReDim ComplementoDocumentoRelacionado.NumParcialidad(n)
            ReDim ComplementoDocumentoRelacionado.ImpSaldAnt(n)
            ReDim ComplementoDocumentoRelacionado.ImpPagado(n)
            ReDim ComplementoDocumentoRelacionado.ImpSaldoInsoluto(n)
            ReDim ComplementoDocumentoRelacionado.ObjetoImpDR(n)

            With ComplementoDocumentoRelacionado
                .Secuencia(n) = ComplementoPago.Secuencia(n)
                ' The related document is identified by the sale's Complemento_UUID, together with
                ' its series and folio, all taken as trimmed text from VentaOrigen row 0.
                .IdDocumento(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("Complemento_UUID").ToString.Trim
                .Serie(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("Serie").ToString.Trim
                .Folio(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("Folio").ToString.Trim

                .MonedaDR(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("Moneda").ToString.Trim
                ' Equal currencies give "1.0000". Every path with differing currencies takes the
                ' sale's TipoCambio as stored, without the four-decimal mask.
                If .MonedaDR(n) = ComplementoPago.MonedaP(n) Then
                    .EquivalenciaDR(n) = Format(1, MascaraTipoCambio)
                Else
                    If .MonedaDR(n) = "MXN" Then
                        If ComplementoPago.MonedaP(n) = "MXN" Then
                            .EquivalenciaDR(n) = Format(1, MascaraTipoCambio)
                        Else
                            .EquivalenciaDR(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("TipoCambio")
                        End If
                    Else
                        If ComplementoPago.MonedaP(n) = "MXN" Then
                            .EquivalenciaDR(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("TipoCambio")
                        Else
                            .EquivalenciaDR(n) = dsInformacion.Tables("VentaOrigen").Rows(0)("TipoCambio")
                        End If
                    End If
                End If

                ' The installment number is copied as-is from NumeroDeAbono in DatosCobro row 0.
                .NumParcialidad(n) = dsInformacion.Tables("DatosCobro").Rows(0)("NumeroDeAbono")
                .ImpSaldAnt(n) = Format(dsInformacion.Tables("DatosCobro").Rows(0)("SaldoAnterior"), MascaraSegunMoneda)
                .ImpPagado(n) = Format(dsInformacion.Tables("DatosCobro").Rows(0)("Importe de abono"), MascaraSegunMoneda)

                ' A negative balance means the payment exceeded what was owed, and the excess is
                ' taken off the amount applied. For example, an installment of 1000 with
                ' SaldoInsoluto -50 gives ImpPagado "950.00" and ImpSaldoInsoluto 0.
                If dsInformacion.Tables("DatosCobro").Rows(0)("SaldoInsoluto") < 0 Then
                    .ImpPagado(n) = Format(dsInformacion.Tables("DatosCobro").Rows(0)("Importe de abono") + dsInformacion.Tables("DatosCobro").Rows(0)("SaldoInsoluto"), MascaraSegunMoneda)
                Else
                    .ImpPagado(n) = Format(dsInformacion.Tables("DatosCobro").Rows(0)("Importe de abono"), MascaraSegunMoneda)
                End If
                ' A negative balance is written as the number 0 rather than formatted text; any
                ' other balance is formatted with the currency mask.
                .ImpSaldoInsoluto(n) = IIf(dsInformacion.Tables("DatosCobro").Rows(0)("SaldoInsoluto") < 0, 0, Format(dsInformacion.Tables("DatosCobro").Rows(0)("SaldoInsoluto"), MascaraSegunMoneda))

                ' Also sets ExisteRetencion and ExisteTraslado by reference, and these decide
                ' below whether any document-level tax lines are written.
                .ObjetoImpDR(n) = ObtenerObjetoDeImpuesto(dsInformacion, ExisteRetencion, ExisteTraslado)

            End With

            ' Each kind of tax is written by its own pass over ImpuestosPorAbono, keeping only
            ' rows of that kind whose BaseAcumulada is above zero. The index m counts only the
            ' rows kept.
            If dsInformacion.Tables.Contains("ImpuestosPorAbono") Then
                'Si hay impuestos de Retenciones
                If ExisteRetencion = True Then
                    Dim m As Integer = 0
                    For Each Row As DataRow In dsInformacion.Tables("ImpuestosPorAbono").Rows
                        If Row("TipoDeImpuesto") = "R" Then
                            If Row("BaseAcumulada") > 0 Then
                                ' ReDim Preserve grows the arrays by one element per kept row; on
                                ' the first kept row it resizes them to a single element.
                                ReDim Preserve ComplementoRetencionDR.Secuencia(m)
                                ReDim Preserve ComplementoRetencionDR.BaseDR(m)
                                ReDim Preserve ComplementoRetencionDR.ImpuestoDR(m)
                                ReDim Preserve ComplementoRetencionDR.TipoFactorDR(m)
                                ReDim Preserve ComplementoRetencionDR.TasaOCuotaDR(m)
                                ReDim Preserve ComplementoRetencionDR.ImporteDR(m)
                                ReDim Preserve ComplementoRetencionDR.ClaveImpuestoDR(m)
                                ReDim Preserve ComplementoRetencionDR.PorcentajeDR(m)

                                With ComplementoRetencionDR
                                    .Secuencia(m) = ComplementoDocumentoRelacionado.Secuencia(n)
                                    ' The retention base is the row's BaseParcial, as in the
                                    ' transfer block below, so ImporteDR is BaseDR by the rate.
                                    .BaseDR(m) = Format(Row("BaseParcial"), MascaraSegunMoneda)
                                    .ImpuestoDR(m) = Row("ClaveImpuesto")
                                    .TipoFactorDR(m) = Row("TipoFactor")
                                    ' The rate is the plain quotient without formatting: Tasa 10
                                    ' gives 0.1, and 0 stays 0.
                                    .TasaOCuotaDR(m) = IIf(Row("Tasa") = 0, 0, Row("Tasa") / 100)
                                    .ImporteDR(m) = Format(Row("ImpuestoParcial"), MascaraSegunMoneda).ToString.Trim
                                    .ClaveImpuestoDR(m) = Row("impuesto").ToString.Trim
                                    ' PorcentajeDR keeps the raw Tasa, such as 16, unlike the
                                    ' fractional TasaOCuotaDR.
                                    .PorcentajeDR(m) = Row("Tasa")
                                End With
                                m += 1
                            End If
                        End If
                    Next
                End If

                'Si hay impuestos de Traslados
                If ExisteTraslado = True Then
                    Dim m As Integer = 0
                    For Each Row As DataRow In dsInformacion.Tables("ImpuestosPorAbono").Rows
                        If Row("TipoDeImpuesto") = "T" Then
                            ' Rows with zero or negative BaseAcumulada are skipped even when their
                            ' kind matches.
                            If Row("BaseAcumulada") > 0 Then
                                'Dimensionar el arreglo para el complementoTrasladoDR
                                ReDim Preserve ComplementoTrasladoDR.Secuencia(m)
                                ReDim Preserve ComplementoTrasladoDR.BaseDR(m)
                                ReDim Preserve ComplementoTrasladoDR.ImpuestoDR(m)
                                ReDim Preserve ComplementoTrasladoDR.TipoFactorDR(m)
                                ReDim Preserve ComplementoTrasladoDR.TasaOCuotaDR(m)
                                ReDim Preserve ComplementoTrasladoDR.ImporteDR(m)
                                ReDim Preserve ComplementoTrasladoDR.ClaveImpuestoDR(m)
                                ReDim Preserve ComplementoTrasladoDR.PorcentajeDR(m)

                                With ComplementoTrasladoDR
                                    .Secuencia(m) = ComplementoDocumentoRelacionado.Secuencia(n)
                                    ' Base and amount use the currency mask, so a BaseParcial of
                                    ' 862.07 with Decimales 2 becomes "862.07".
                                    .BaseDR(m) = Format(Row("BaseParcial"), MascaraSegunMoneda).ToString.Trim
                                    .ImpuestoDR(m) = Row("ClaveImpuesto").ToString.Trim
                                    .TipoFactorDR(m) = Row("TipoFactor").ToString.Trim
                                    ' Like TasaOCuotaP, this rate is written with six decimals
                                    ' whatever the currency, so a Tasa of 26.5 becomes "0.265000".
                                    .TasaOCuotaDR(m) = IIf(Row("Tasa") = 0, 0, Format(Row("Tasa") / 100, "###########0.000000").ToString.Trim)
                                    .ImporteDR(m) = Format(Row("ImpuestoParcial"), MascaraSegunMoneda).ToString.Trim
                                    .ClaveImpuestoDR(m) = Row("impuesto").ToString.Trim
                                    .PorcentajeDR(m) = Row("Tasa")
                                End With
                                m += 1
                            End If
                        End If
                    Next
                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Resets the stamp block. Its version comes from the same constant as the payment complement
    ''' version, and every other field stays empty until stamping fills it.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0)

        Complemento.Version = mdlCFDI4_0.cV40_Version
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""

    End Sub

    ''' <summary>
    ''' Adds tax and payment totals onto the current values of ComplementoTotales, converting each
    ''' row with that row's TipoDeCambio. Retentions use ImpuestoAcumulado, transfers use
    ''' BaseParcial and ImpuestoParcial grouped by IVA rate 0, 8 or 16, and exempt transfers add
    ''' only their base. The payment amounts are multiplied by the TipoDeCambio of the last row the
    ''' loop visited, since Row keeps that value after the loop ends.
    ''' </summary>
    Private Sub CargaInformacionDeComplementoTotales(ByVal dsInformacion As DataSet, ByRef ComplementoTotales As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales _
                                                        , ByVal ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago _
                                                        , ByVal Decimales As Integer)

        Dim Row As DataRow = Nothing

        For Each Row In dsInformacion.Tables("ImpuestosPorAbono").Rows
            Select Case Row("TipoDeImpuesto")
                Case "R"
                    'Sumariza los totales verificando antes el tipo de impuestos
                    Select Case Row("Impuesto")
                        Case "IVA"
                            ' Each converted product is formatted with the currency mask and
                            ' converted back when added, so 10.004 at a rate of 1 adds 10.
                            ComplementoTotales.TotalRetencionesIVA += Format(Row("ImpuestoAcumulado") * Row("TipoDeCambio"), MascaraSegunMoneda)
                        Case "ISR"
                            ComplementoTotales.TotalRetencionesISR += Format(Row("ImpuestoAcumulado") * Row("TipoDeCambio"), MascaraSegunMoneda)
                        Case "IEPS"
                            ComplementoTotales.TotalRetencionesIEPS += Format(Row("ImpuestoAcumulado") * Row("TipoDeCambio"), MascaraSegunMoneda)
                    End Select

                Case "T"
                    'Sumariza los totales verificando antes el tipo factor
                    Select Case Row("TipoFactor").ToString.Trim
                        ' Only IVA rows with a rate of exactly 0, 8 or 16 add to these totals;
                        ' other taxes or rates add nothing.
                        Case "Tasa", "Cuota"
                            Select Case Row("Impuesto")
                                Case "IVA"
                                    Select Case Row("Tasa")
                                        Case 0
                                            ComplementoTotales.TotalTrasladosBaseIVA0 += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                                            ComplementoTotales.TotalTrasladosImpuestoIVA0 += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)

                                        Case 8
                                            ComplementoTotales.TotalTrasladosBaseIVA8 += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                                            ComplementoTotales.TotalTrasladosImpuestoIVA8 += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)

                                        Case 16
                                            ComplementoTotales.TotalTrasladosBaseIVA16 += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                                            ComplementoTotales.TotalTrasladosImpuestoIVA16 += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)

                                    End Select
                            End Select

                        ' Exempt rows add only their base, because no tax amount is totalled for
                        ' them.
                        Case "Exento"
                            ComplementoTotales.TotalTrasladosBaseIVAExento += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                    End Select
            End Select
        Next
        For i As Integer = 0 To UBound(ComplementoPago.Monto)
            ComplementoTotales.MontoTotalPagos += Format(ComplementoPago.Monto(i), MascaraSegunMoneda) * Row("TipoDeCambio")
        Next

    End Sub

    ''' <summary>
    ''' Writes the payment-level retention and transfer arrays from ImpuestosPorAbono, one element
    ''' per row of each kind in table order. Rows are copied one by one and are not merged by tax.
    ''' Each pair of arrays is recreated on the first matching row, so a kind with no rows keeps
    ''' whatever its arrays held before.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal dsInformacion As DataSet _
                                        , ByRef ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP _
                                        , ByRef ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP _
                                        , ByVal Decimales As Integer)

        Dim n As Integer = 0
        Dim m As Integer = 0

        ' Rebuilding the mask here makes the amounts follow the Decimales received, whatever mask
        ' was set last.
        MascaraSegunMoneda = "##########0." & New String("0"c, Decimales)

        'Agrupar por impuesto de retencion y sumarizar
        For Each Row As DataRow In dsInformacion.Tables("ImpuestosPorAbono").Rows
            If Row("TipoDeImpuesto") = "R" Then
                'Dimensionar el arreglo para el ComplementoRetenciones
                If n = 0 Then
                    ' The first match recreates the arrays without Preserve, discarding earlier
                    ' contents; later matches grow them by one element.
                    ReDim ComplementoRetencionP.SecuenciaP(n)
                    ReDim ComplementoRetencionP.ImpuestoP(n)
                    ReDim ComplementoRetencionP.ImporteP(n)
                    ReDim ComplementoRetencionP.ClaveImpuestoP(n)
                    ReDim ComplementoRetencionP.PorcentajeP(n)
                Else
                    ReDim Preserve ComplementoRetencionP.SecuenciaP(n)
                    ReDim Preserve ComplementoRetencionP.ImpuestoP(n)
                    ReDim Preserve ComplementoRetencionP.ImporteP(n)
                    ReDim Preserve ComplementoRetencionP.ClaveImpuestoP(n)
                    ReDim Preserve ComplementoRetencionP.PorcentajeP(n)
                End If

                With ComplementoRetencionP
                    ' Every payment-level line is numbered 0, the index of the only payment.
                    .SecuenciaP(n) = 0
                    .ImpuestoP(n) = Row("ClaveImpuesto").ToString.Trim
                    .ImporteP(n) = Format(Row("ImpuestoParcial"), MascaraSegunMoneda)
                    .ClaveImpuestoP(n) = Row("Impuesto").ToString.Trim
                    ' For retentions, PorcentajeP holds the rate as a six-decimal fraction: Tasa
                    ' 16 gives "0.160000" and 0 gives "0.000000". The transfer block stores the
                    ' raw Tasa in its PorcentajeP instead.
                    .PorcentajeP(n) = IIf(Row("Tasa") > 0, Format(Row("Tasa") / 100, "###########0.000000").ToString.Trim, Format(0, "###########0.000000").ToString.Trim)
                End With

                n += 1
            End If
        Next

        'Agrupar por impuesto de traslados y sumarizar
        For Each Row As DataRow In dsInformacion.Tables("ImpuestosPorAbono").Rows
            If Row("TipoDeImpuesto") = "T" Then
                'Dimensionar el arreglo para el complementoTrasladoP
                If m = 0 Then
                    ReDim ComplementoTrasladoP.SecuenciaP(m)
                    ReDim ComplementoTrasladoP.BaseP(m)
                    ReDim ComplementoTrasladoP.ImpuestoP(m)
                    ReDim ComplementoTrasladoP.TipoFactorP(m)
                    ReDim ComplementoTrasladoP.TasaOCuotaP(m)
                    ReDim ComplementoTrasladoP.ImporteP(m)
                    ReDim ComplementoTrasladoP.ClaveImpuestoP(m)
                    ReDim ComplementoTrasladoP.PorcentajeP(m)
                Else
                    ReDim Preserve ComplementoTrasladoP.SecuenciaP(m)
                    ReDim Preserve ComplementoTrasladoP.BaseP(m)
                    ReDim Preserve ComplementoTrasladoP.ImpuestoP(m)
                    ReDim Preserve ComplementoTrasladoP.TipoFactorP(m)
                    ReDim Preserve ComplementoTrasladoP.TasaOCuotaP(m)
                    ReDim Preserve ComplementoTrasladoP.ImporteP(m)
                    ReDim Preserve ComplementoTrasladoP.ClaveImpuestoP(m)
                    ReDim Preserve ComplementoTrasladoP.PorcentajeP(m)
                End If

                With ComplementoTrasladoP
                    .SecuenciaP(m) = 0
                    ' Base and amount use the currency mask, so 100 with Decimales 2 is written
                    ' "100.00".
                    .BaseP(m) = Format(Row("BaseParcial"), MascaraSegunMoneda)
                    .ImpuestoP(m) = Row("ClaveImpuesto").ToString.Trim
                    .TipoFactorP(m) = Row("TipoFactor").ToString.Trim
                    ' Uses six decimals regardless of the currency, as the DR rate does.
                    .TasaOCuotaP(m) = IIf(Row("Tasa") > 0, Format(Row("Tasa") / 100, "###########0.000000"), Format(0, "###########0.000000"))
                    .ImporteP(m) = Format(Row("ImpuestoParcial"), MascaraSegunMoneda)
                    .ClaveImpuestoP(m) = Row("Impuesto").ToString.Trim
                    ' Keeps the raw Tasa, such as 16, alongside the formatted TasaOCuotaP.
                    .PorcentajeP(m) = Row("Tasa")
                End With

                m += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recomputes the payment totals from scratch in local Decimal sums, then overwrites each
    ''' ComplementoTotales field with the mask-formatted result, replacing any earlier values.
    ''' Retentions sum ImpuestoParcial by IVA, ISR or IEPS. Transfers sum BaseParcial and
    ''' ImpuestoParcial for IVA at rates 0, 8 and 16, and exempt transfers sum only their base.
    ''' Every row is converted by its own TipoDeCambio, while MontoTotalPagos multiplies each
    ''' payment amount by that payment's TipoCambioP.
    ''' </summary>
    Private Sub ModificaLaInformacionDeComplementoTotales(ByVal dsInformacion As DataSet, ByRef ComplementoTotales As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Totales _
                                                        , ByVal ComplementoPago As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago _
                                                        , ByVal ComplementoRetencionP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.RetencionesP.RetencionP _
                                                        , ByVal ComplementoTrasladoP As mdlCFDI4_0.ComplementoRecepcionDePagos20.Pagos.Pago.ImpuestosP.TrasladosP.TrasladoP _
                                                        , ByVal Decimales As Integer)

        Dim Row As DataRow = Nothing

        Dim TotalRetencionesIVA As Decimal = 0
        Dim TotalRetencionesISR As Decimal = 0
        Dim TotalRetencionesIEPS As Decimal = 0
        Dim TotalTrasladosBaseIVA0 As Decimal = 0
        Dim TotalTrasladosImpuestoIVA0 As Decimal = 0
        Dim TotalTrasladosBaseIVA8 As Decimal = 0
        Dim TotalTrasladosImpuestoIVA8 As Decimal = 0
        Dim TotalTrasladosBaseIVA16 As Decimal = 0
        Dim TotalTrasladosImpuestoIVA16 As Decimal = 0
        Dim TotalTrasladosBaseIVAExento As Decimal = 0
        Dim MontoTotalPagos As Decimal = 0

        ' The mask follows the Decimales chosen for the payment currency and applies to every
        ' total, even though the totals are converted with each row's exchange rate.
        MascaraSegunMoneda = "##########0." & New String("0"c, Decimales)

        For Each Row In dsInformacion.Tables("ImpuestosPorAbono").Rows
            Select Case Row("TipoDeImpuesto")
                Case "R"
                    'Sumariza los totales verificando antes el tipo de impuestos
                    Select Case Row("Impuesto")
                        Case "IVA"
                            ' Each converted amount is rounded by the mask before it is added; for
                            ' example, an ImpuestoParcial of 10 at TipoDeCambio 17.255 with
                            ' Decimales 2 adds 172.55.
                            TotalRetencionesIVA += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                        Case "ISR"
                            TotalRetencionesISR += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                        Case "IEPS"
                            TotalRetencionesIEPS += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                    End Select

                Case "T"
                    'Sumariza los totales verificando antes el tipo factor
                    Select Case Row("TipoFactor").ToString.Trim
                        ' Only IVA rows whose Tasa is exactly 0, 8 or 16 are counted here; any
                        ' other tax or rate adds nothing to the totals.
                        Case "Tasa", "Cuota"
                            Select Case Row("Impuesto")
                                Case "IVA"
                                    Select Case Row("Tasa")
                                        Case 0
                                            TotalTrasladosBaseIVA0 += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                                            TotalTrasladosImpuestoIVA0 += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)

                                        Case 8
                                            TotalTrasladosBaseIVA8 += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                                            TotalTrasladosImpuestoIVA8 += Format(Row("ImpuestoParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)

                                        Case 16
                                            ' In this branch the base and tax are rounded first
                                            ' and converted afterwards. So BaseParcial 100.456 at
                                            ' TipoDeCambio 2 adds 100.46 times 2, giving 200.92,
                                            ' where rounding the product would give 200.91.
                                            TotalTrasladosBaseIVA16 += Format(Row("BaseParcial"), MascaraSegunMoneda) * Row("TipoDeCambio")
                                            TotalTrasladosImpuestoIVA16 += Format(Row("ImpuestoParcial"), MascaraSegunMoneda) * Row("TipoDeCambio")

                                    End Select
                            End Select

                        Case "Exento"
                            TotalTrasladosBaseIVAExento += Format(Row("BaseParcial") * Row("TipoDeCambio"), MascaraSegunMoneda)
                    End Select
            End Select
        Next
        ' Monto and TipoCambioP are both text and are converted to numbers for the product;
        ' "250.00" times "17.2500" adds 4312.5.
        For i As Integer = 0 To UBound(ComplementoPago.Monto)
            MontoTotalPagos += Format(ComplementoPago.Monto(i), MascaraSegunMoneda) * ComplementoPago.TipoCambioP(i)
        Next

        'Después de sumarizar les da formato a los totales
        ComplementoTotales.TotalRetencionesIVA = Format(TotalRetencionesIVA, MascaraSegunMoneda)
        ComplementoTotales.TotalRetencionesISR = Format(TotalRetencionesISR, MascaraSegunMoneda)
        ComplementoTotales.TotalRetencionesIEPS = Format(TotalRetencionesIEPS, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosBaseIVA0 = Format(TotalTrasladosBaseIVA0, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosImpuestoIVA0 = Format(TotalTrasladosImpuestoIVA0, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosBaseIVA8 = Format(TotalTrasladosBaseIVA8, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosImpuestoIVA8 = Format(TotalTrasladosImpuestoIVA8, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosBaseIVA16 = Format(TotalTrasladosBaseIVA16, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosImpuestoIVA16 = Format(TotalTrasladosImpuestoIVA16, MascaraSegunMoneda)
        ComplementoTotales.TotalTrasladosBaseIVAExento = Format(TotalTrasladosBaseIVAExento, MascaraSegunMoneda)
        ' Like the other totals, the sum is written as mask-formatted text, so 4312.5 with
        ' Decimales 2 becomes "4312.50".
        ComplementoTotales.MontoTotalPagos = Format(MontoTotalPagos, MascaraSegunMoneda)

    End Sub

    Private Sub CargaInformacionDeAdenda()

    End Sub

    ''' <summary>
    ''' Picks the payment form by the largest single amount among cash, vouchers, each
    ''' foreign-currency row valued in MXN, and then the first document row, checked in that order.
    ''' A later candidate wins only when strictly larger, so ties keep the earlier one. Along with
    ''' the form code, it sets Moneda, TipoDeCambio and Decimales. When DatosPago is empty, or every
    ''' amount is zero, the result is an empty string and the outputs stay MXN, 1 and 2.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet _
                                    , ByRef Moneda As String _
                                    , ByRef TipoDeCambio As Decimal _
                                    , Optional ByRef Decimales As Integer = 2) As String
        Dim FormaDePago As String = ""
        Dim DescFormaDePago As String = ""
        Dim ImporteMayor As Decimal = 0
        Dim Resultado As String = ""

        ' The ByRef outputs are reset first, so the caller's previous values never survive.
        Moneda = "MXN"
        TipoDeCambio = 1
        Decimales = 2

        If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then

            'Buscar el primero que tenga valor diferente de cero y si solo uno entonces es el que se queda  
            'Efectivo/VDD
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe") > 0 Then
                ' Cash is checked first, with nothing to beat, so any positive cash amount becomes
                ' the starting choice in MXN at rate 1 with two decimals.
                FormaDePago = "01"
                DescFormaDePago = "EFECTIVO"
                ImporteMayor = dsInformacion.Tables("DatosPago").Rows(0)("Importe")
                Moneda = "MXN"
                TipoDeCambio = 1
                Decimales = 2
            End If
            'Validar si es mayor al de la Forma de Pago Efectivo
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales") > 0 Then
                ' Vouchers replace cash only when strictly larger; an equal amount keeps cash.
                If dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales") > ImporteMayor Then
                    FormaDePago = "08"
                    DescFormaDePago = "VALES DE DESPENSA"
                    ImporteMayor = dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales")
                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If
            End If

            'Verificar si las divisas en conjunto son mayores a FPOtros 06,07,09, Efectivo(01)            
            If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                ' For example, cash 500, vouchers 300 and a currency row worth 700 in MXN give
                ' "01" with that row's currency, rate and decimals; a document worth 800 would
                ' then replace it.
                For i As Integer = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                    ' A winning currency row keeps the form "01" but switches the currency, rate
                    ' and decimals to that row's values.
                    If dsInformacion.Tables("MonedasDePago").Rows(i)("ValorMXN") > ImporteMayor Then
                        FormaDePago = "01"
                        DescFormaDePago = "EFECTIVO"
                        ImporteMayor = dsInformacion.Tables("MonedasDePago").Rows(i)("ValorMXN")
                        Moneda = dsInformacion.Tables("MonedasDePago").Rows(i)("Moneda")
                        TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(i)("TipoDeCambio")
                        Decimales = dsInformacion.Tables("MonedasDePago").Rows(i)("Decimales")
                    End If
                Next
            End If

            ' Documents compete only when the payment has an amount in documents and
            ' DocumentosPago has a row. Only row 0's Valor is compared, and Decimales returns to 2
            ' when it wins.
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe en documentos") > 0 Then
                If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                    If dsInformacion.Tables("DocumentosPago").Rows(0)("Valor") > ImporteMayor Then
                        FormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0)("FormaDePago")
                        DescFormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0)("DescripcionFDP").ToString.Trim
                        ImporteMayor = dsInformacion.Tables("DocumentosPago").Rows(0)("Valor")
                        Moneda = dsInformacion.Tables("DocumentosPago").Rows(0)("Moneda")
                        TipoDeCambio = dsInformacion.Tables("DocumentosPago").Rows(0)("TipoDeCambio")
                        Decimales = 2
                    End If
                End If
            End If

        End If

        ' The returned code is trimmed; ComplementoPago compares it with "01" to choose
        ' NumOperacion.
        Resultado = FormaDePago.Trim
        Return Resultado

    End Function

    ''' <summary>
    ''' Adds up BaseAcumulada separately for "R" and "T" rows of AcumuladoDeImpuestos, and sets
    ''' Retenciones and Traslados to whether each sum is positive. It returns "01" when neither sum
    ''' is positive, otherwise "02". Without that table, both flags are False and the result is
    ''' "01"; rows of any other kind are ignored.
    ''' </summary>
    Private Function ObtenerObjetoDeImpuesto(ByVal dsInformacion As DataSet, ByRef Retenciones As Boolean, ByRef Traslados As Boolean) As String
        Dim Resultado As String = ""
        Dim BaseRetenciones As Decimal = 0
        Dim BaseTraslados As Decimal = 0

        If dsInformacion.Tables.Contains("AcumuladoDeImpuestos") Then
            'Si la base acumulada (R o T) es > 0 implica que al menos un concepto de la factura contiene este impuesto
            For nConceptos As Integer = 0 To dsInformacion.Tables("AcumuladoDeImpuestos").Rows.Count - 1
                If dsInformacion.Tables("AcumuladoDeImpuestos").Rows(nConceptos)("TipoDeImpuesto") = "R" Then
                    BaseRetenciones += dsInformacion.Tables("AcumuladoDeImpuestos").Rows(nConceptos)("BaseAcumulada")
                End If
                If dsInformacion.Tables("AcumuladoDeImpuestos").Rows(nConceptos)("TipoDeImpuesto") = "T" Then
                    BaseTraslados += dsInformacion.Tables("AcumuladoDeImpuestos").Rows(nConceptos)("BaseAcumulada")
                End If
            Next
        End If

        'Verificar si la base es mayor que cero para registrar la o las tasas en el XML
        Retenciones = IIf(BaseRetenciones > 0, True, False)
        Traslados = IIf(BaseTraslados > 0, True, False)

        ' Either kind alone is enough for "02", for example a transfer base of 100 with no
        ' retentions.
        Resultado = IIf(Not Retenciones And Not Traslados, "01", "02")
        Return Resultado

    End Function

    ''' <summary>
    ''' Returns the tax part of a paid amount, in proportion to base plus tax: ImportePagado times
    ''' ImpuestoAcumulado, divided by BaseAcumulada plus ImpuestoAcumulado, since the multiply and
    ''' divide by 100 cancel. For example, 580 paid against a base of 1000 and tax of 160 gives
    ''' 580*100/1160 = 50, then 50*160 = 8000, then 8000/100 = 80. A base plus tax of zero raises
    ''' DivideByZeroException for these Decimal values.
    ''' </summary>
    Private Function CalcularPorcentajeProporcional(ByVal ImportePagado As Decimal, ByVal ImpuestoAcumulado As Decimal, ByVal BaseAcumulada As Decimal) As Decimal
        Dim Proporcion As Decimal = 0


        'Calcular la proporcion
        Proporcion = ((((ImportePagado * 100) / (BaseAcumulada + ImpuestoAcumulado)) * ImpuestoAcumulado) / 100)


        Return Proporcion

    End Function

End Module
