' Builds the CFDI 4.0 invoice objects from a DataSet of quotation, store, client and payment
' tables: the header, related UUIDs, issuer, receiver, concept lines with their taxes and extra
' data, the tax summary and the stamp complement. ArmarYRegistrarTraslado40 is the only public
' entry point. It runs the private loaders in a fixed order, and each loader fills caller-owned
' objects passed ByRef, so the results live in the caller's variables rather than in module state.
' The number of decimals chosen while reading the payment data flows ByRef into every later loader
' and sets the numeric masks. The header totals are finally recomputed from the concept arrays,
' replacing the provisional totals read from the quotation row.
Imports System.Data.SqlClient

Module mdlArmarYRegistrarTraslado40
    ''' <summary>
    ''' Returns 0 when every step ran, 1 when the DataSet's Almacen table has no rows, or the
    ''' nonzero code from CargaInformacionDelComprobante (7 when no folio could be reserved).
    ''' CodError and MsgError are set only on those failures. Only the header step can stop the
    ''' chain, because the loaders after it return nothing. Decimales is ByRef, so the value taken
    ''' from the chosen payment currency reaches the caller as well as the later loaders.
    ''' </summary>
    Public Function ArmarYRegistrarTraslado40(BDD As String, SRV As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, TipoDeComprobante As String,
                                     dsInformacion As DataSet, ByRef Decimales As Integer,
                                     ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0,
                                     ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0,
                                     ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0, ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0,
                                     ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                     ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                     ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                     ByRef ConIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0,
                                     ByRef ConCP As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0,
                                     ByRef ConCC As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0,
                                     ByRef ConPT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0,
                                     ByRef ConPTIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0,
                                     ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0, ByRef ImpR As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                     ByRef ImpT As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                     ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0, ByRef Addenda As mdlCFDI4_0.Comprobante4_0.Addenda4_0,
                                     ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim Retorno As Integer = 0
        Dim iConta As Integer = 0
        Dim jConta As Integer = 0
        Dim kConta As Integer = 0
        Dim oVariant As Object = Nothing
        Dim TipoDeCambio As Decimal = 0
        Dim FormaPago As String = ""

        ' The store row is required up front: the header, issuer, certificate number, place of
        ' issue and addenda flag all read row 0 of this table.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            'se carga la informacion que corresponde al comprobante-----------------------------------------------------------
            Retorno = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
            ' Order matters here. The header step may change Decimales, which the later loaders
            ' use. Concepts must be loaded before the tax summary groups them.
            ' ModificaInformacionDelComprobante must come after both, because it overwrites the
            ' header totals with sums of the concept and tax arrays.
            If Retorno = 0 Then
                'se carga la informacion de relaciones-----------------------------------------------------------------------
                CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
                'se carga la informacion del emisor--------------------------------------------------------------------------
                CargaInformaciondelEmisor(dsInformacion, Almacen, Emisor)
                'se carga la informacion del receptor------------------------------------------------------------------------
                CargaInformacionDelReceptor(dsInformacion, Receptor)
                'se carga la informacion del detalle-------------------------------------------------------------------------
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Decimales)
                'se carga la informacion de impuestos------------------------------------------------------------------------
                CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)
                'se ajusta la informacion cargada----------------------------------------------------------------------------
                ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)
                'se carga la informacion del complemento---------------------------------------------------------------------
                CargaInformacionDeComplemento(Complemento)
                'se carga la informacion de las adendas----------------------------------------------------------------------
                If dsInformacion.Tables("Almacen").Rows(0).Item("Sat Capturar Adendas") Then
                    ' The store row's flag column is read as a Boolean, and the addenda routine is
                    ' reached only when it is true.
                    CargaInformacionDeAdenda()
                End If
            End If
        Else
            ' Error branch: nothing is loaded, and the caller gets code 1 with a message naming
            ' the store number that was passed in.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Retorno = 1
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' Fills the header of Comprobante from row 0 of the Cotizacion, DatosPago and Almacen tables.
    ''' Returns 0, or 7 with ERR.FOLIOSERIE when no folio and series could be reserved; in that case
    ''' no header field is written. SubTotal, Descuento and Total set here are provisional, since
    ''' ModificaInformacionDelComprobante recalculates them later. Decimales is changed only through
    ''' ObtenerFormaDePago.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(BDD As String, SRV As String, dsInformacion As DataSet,
                                                     ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, TipoDeComprobante As String,
                                                     ByRef Decimales As Integer, ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim Retorno As Integer = 0
        Dim TipoDeCambio As Decimal = 1
        Dim Moneda As Object = "MXN"
        Dim Folio As Integer = 0
        Dim Serie As String = ""
        Dim LlaveFchCert As Object = Nothing
        Dim FechaCert As Object = Nothing
        'deficion de mascaras----------------------------------------------------------------------------------------------
        Dim MascaraDouble As String = "##########0." & New String("0", Decimales)
        Dim MascaraCantidad As String = "##########0.000000"
        Dim MascaraPorcentaje As String = "##########0.000"
        'obtiene la fecha de carga de certificados--------------------------------------------------------------------------
        LlaveFchCert = GetSetting("GARLERA5", "CNFG", "FL", Nothing)
        If Len(LlaveFchCert.ToString.Trim) > 0 Then FechaCert = LlaveFchCert
        'obtiene el folio--------------------------------------------------------------------------------------------------
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("Cotizacion").Rows(0).Item("Almacen"), 1, Folio, Serie) = True Then
            'se carga la informacion del comprobante------------------------------------------------------------------------
            Comprobante.Version = mdlCFDI4_0.v40_Version
            'se carga la informacion de folios y fechas para el comprobante--------------------------------------------------
            Comprobante.Serie = Serie
            Comprobante.Folio = Folio
            ' With no stored setting the date is built from the quotation: slashes in the date
            ' text become dashes, and a literal T joins it to the trimmed time text.
            If IsNothing(FechaCert) Then
                Comprobante.Fecha = Replace(dsInformacion.Tables("Cotizacion").Rows(0).Item("Fecha de cotizacion").ToString.Trim, "/", "-") & "T" &
                                    dsInformacion.Tables("Cotizacion").Rows(0).Item("Hora de cotizacion").ToString.Trim
            Else
                Comprobante.Fecha = Format(Now, "yyyy-MM-ddTHH:mm:ss")
            End If
            'se carga la informacion----------------------------------------------------------------------------------------
            Comprobante.Sello = ""
            ' For types P and T no payment form is looked up, so Moneda and TipoDeCambio keep
            ' their local defaults of MXN and 1, and Decimales keeps the caller's value. For any
            ' other type, ObtenerFormaDePago picks the largest payment and may replace the
            ' currency, the exchange rate and Decimales.
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then Comprobante.FormaDePago = "" Else Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, Moneda, TipoDeCambio, Decimales)
            ' Rebuilt because ObtenerFormaDePago may have changed Decimales through its ByRef
            ' argument. A currency with 3 decimals turns the mask into ##########0.000 for the
            ' amounts below.
            MascaraDouble = "##########0." & New String("0", Decimales)
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim
            Comprobante.Certificado = ""
            If TipoDeComprobante = "I" Or TipoDeComprobante = "E" Then
                Comprobante.CondicionesDePago = dsInformacion.Tables("Cotizacion").Rows(0).Item("Condiciones de pago").ToString.Trim
            Else
                Comprobante.CondicionesDePago = ""
            End If
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
                Comprobante.SubTotal = 0
            Else
                ' Provisional subtotal taken from the quotation row; it is replaced later by the
                ' sum of the concept amounts.
                Comprobante.SubTotal = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de importe de venta"), MascaraDouble)
            End If
            Comprobante.Descuento = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global importe de descuento"), MascaraDouble)
            ' TipoDeCambio starts at 1 and is changed only by the payment lookup, so the field is
            ' empty only when that lookup yields a zero rate.
            Comprobante.TipoCambio = IIf(TipoDeCambio = 0, "", TipoDeCambio)
            Comprobante.Moneda = IIf(IsDBNull(Moneda), "", Moneda)
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
                Comprobante.Total = 0
            Else
                ' Provisional total: the sale amount plus the exempt contribution plus both tax
                ' totals from the quotation row. ModificaInformacionDelComprobante later
                ' overwrites it with subtotal minus discount minus retentions plus transfers.
                Comprobante.Total = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de importe de venta") + dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de aportacion excenta") +
                                   dsInformacion.Tables("Cotizacion").Rows(0).Item("Total de impuestos retenidos") + dsInformacion.Tables("Cotizacion").Rows(0).Item("Total de impuestos trasladados"), MascaraDouble)
            End If
            Comprobante.TipoDeComprobante = TipoDeComprobante
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
                Comprobante.MetodoPago = ""
            Else
                ' Types other than P and T read the payment method from DatosPago row 0, so that
                ' table needs at least one row for them.
                Comprobante.MetodoPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim
            End If
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.Confirmacion = ""
        Else
            ' ObtenerFolioYSerie has already shown its own message box by the time this branch
            ' runs. Code 7 makes the entry point skip every later loader.
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
            Retorno = 7
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' Asks clsMantAlmacenes for the next invoice number. Success needs a row whose Resultado
    ''' column is OK; Folio then comes from Llave. Any other outcome shows a critical message box
    ''' and returns False, leaving Folio and Serie unchanged.
    ''' </summary>
    Private Function ObtenerFolioYSerie(BDD As String, SRV As String, Almacen As Integer, Caja As Integer, ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim Retorno As Boolean = False
        Dim clsAlmacenes As New evdeRia.clsMantAlmacenes
        Dim SQLResultado As SqlClient.SqlDataReader = Nothing

        'carga el consecutivo----------------------------------------------------------------------------------------------
        SQLResultado = clsAlmacenes.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        ' Only the first row is read; any further rows returned are ignored.
        If SQLResultado.HasRows Then
            SQLResultado.Read()
            'se comprueba el resultado del consecutivo---------------------------------------------------------------------
            If SQLResultado.Item("Resultado") = "OK" Then
                'carga la informacion--------------------------------------------------------------------------------------
                Folio = SQLResultado.Item("Llave")
                ' A blank series is replaced by the literal text Sin Serie, so Serie is never
                ' empty on success.
                Serie = IIf(Len(SQLResultado.Item("Serie").ToString.Trim) = 0, "Sin Serie", SQLResultado.Item("Serie").ToString.Trim)
                Retorno = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical, "ERROR AL OBTENER INFORMACION")
        End If
        ' The reader is closed whether or not a row was found.
        SQLResultado.Close()

        Return Retorno
    End Function

    ''' <summary>
    ''' Chooses the payment-form key of the single largest payment, compared in MXN terms, among
    ''' cash, vouchers, each currency row and the first payment document. Only a DatosPago method of
    ''' PUE is examined; any other method, or an empty DatosPago table, returns 99. Moneda,
    ''' TipoDeCambio and Decimales are reset to MXN, 1 and 2 first and then follow whichever payment
    ''' is winning. Ties keep the earlier candidate, because every comparison is strictly greater.
    ''' </summary>
    Private Function ObtenerFormaDePago(dsInformacion As DataSet, ByRef Moneda As String,
                                        ByRef TipoDeCambio As Decimal, Optional ByRef Decimales As Integer = 2) As String
        Dim ClaveFormaDePago As String = ""
        Dim DescrFormaDePago As String = ""
        Dim ImportePago As Decimal = 0
        Dim Retorno As String = ""
        Moneda = "MXN"
        TipoDeCambio = 1
        Decimales = 2
        ' AndAlso keeps the row 0 lookup from running on an empty table.
        If dsInformacion.Tables("DatosPago").Rows.Count > 0 AndAlso dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim = "PUE" Then
            If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then
                'se comienza con la informacion de los importes efectivos---------------------------------------------------
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe") > 0 Then
                    ClaveFormaDePago = "01"
                    DescrFormaDePago = "EFECTIVO"
                    ImportePago = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe")
                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > 0 Then
                    ' Vouchers replace cash only when strictly larger; equal amounts keep cash.
                    If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > ImportePago Then
                        ClaveFormaDePago = "08"
                        DescrFormaDePago = "VALES DE DESPENSA"
                        ImportePago = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales")
                        Moneda = "MXN"
                        TipoDeCambio = 1
                        Decimales = 2
                    End If
                End If
                'se procede con las monedas--------------------------------------------------------------------------------
                If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                    ' Example: cash 100, vouchers 150, a currency row worth 200 and a first
                    ' document worth 180 give key 01 with that row's Moneda, TipoDeCambio and
                    ' Decimales. The currency row wins because 200 beats 150, and the document's
                    ' 180 does not beat 200.
                    For i As Integer = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                        ' The comparison uses the amount converted to MXN, and ImportePago keeps
                        ' that MXN amount.
                        If dsInformacion.Tables("MonedasDePago").Rows(i).Item("ValorMXN") > ImportePago Then
                            ClaveFormaDePago = "01"
                            DescrFormaDePago = "EFECTIVO"
                            ImportePago = dsInformacion.Tables("MonedasDePago").Rows(i).Item("ValorMXN")
                            Moneda = dsInformacion.Tables("MonedasDePago").Rows(i).Item("Moneda")
                            TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(i).Item("TipoDeCambio")
                            Decimales = dsInformacion.Tables("MonedasDePago").Rows(i).Item("Decimales")
                        End If
                    Next
                End If
                'se continua con la informacion de los documentos de pago--------------------------------------------------
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en documentos") > 0 Then
                    If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                        If dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor") > ImportePago Then
                            ClaveFormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("FormaDePago")
                            DescrFormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("DescripcionFDP").ToString.Trim
                            ImportePago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor")
                            Moneda = "MXN"
                            TipoDeCambio = 1
                            Decimales = 2
                        End If
                    End If
                End If
            End If
            ' Trimmed key of the winning payment; it is empty when no amount was positive.
            Retorno = ClaveFormaDePago.Trim
        Else
            Retorno = "99"
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' Returns the store's trimmed postal code, or an empty string when the Almacen table has no
    ''' rows or the code is blank.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(dsInformacion As DataSet) As String
        Dim Retorno As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Retorno = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' Loads the relation type and the related UUIDs from the optional UUIDRelacionados table. The
    ''' table is found by scanning names, because indexing a DataTableCollection by a missing name
    ''' yields Nothing and reading its Rows would then fail. Only the first row's TipoDeRelacion is
    ''' used, while every row adds one UUID: three rows give UUID(0) to UUID(2). When the table is
    ''' absent or empty, both objects stay as the caller passed them.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(dsInformacion As DataSet,
                                             ByRef Relacionados As mdlCFDI4_0.Comprobante4_0.Relacionados4_0, ByRef Relacionado As mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0)
        Dim TbLoaded As Boolean = False
        Dim i As Integer = 0
        Dim iConta As Integer = 0
        Dim dr As DataRow
        'se carga la informacion------------------------------------------------------------------------------------------
        For i = 0 To dsInformacion.Tables.Count - 1
            If dsInformacion.Tables(i).TableName = "UUIDRelacionados" Then
                TbLoaded = True
                Exit For
            End If
        Next
        If TbLoaded = True Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")
                iConta = 0
                ' Cuts the array to one slot, so UUIDs from an earlier document are discarded
                ' before the rows are appended.
                ReDim Relacionado.UUID(iConta)
                For Each dr In dsInformacion.Tables("UUIDRelacionados").Rows
                    ReDim Preserve Relacionado.UUID(iConta)
                    Relacionado.UUID(iConta) = dr.Item("UUID")
                    iConta = iConta + 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the issuer's number, RFC, name and tax regime from the first Almacen row. The
    ''' AlmacenEmisor argument is not read, and with no rows Emisor is left untouched.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(dsInformacion As DataSet, AlmacenEmisor As Integer,
                                          ByRef Emisor As mdlCFDI4_0.Comprobante4_0.Emisor4_0)
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            'se carga la informacion------------------------------------------------------------------------------------------
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim
            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub

    Private Sub CargaInformacionDelReceptor(dsInformacion As DataSet,
                                            ByRef Receptor As mdlCFDI4_0.Comprobante4_0.Receptor4_0)
        ' With no Cliente rows the receiver is left exactly as the caller passed it.
        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            'se carga la informacion------------------------------------------------------------------------------------------
            Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim
            ' Dashes are stripped from the client RFC, so A-B-C becomes ABC.
            Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0).Item("rfc").ToString.Trim, "-", "")
            Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0).Item("nombre").ToString.Trim
            Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0).Item("Pais").ToString.Trim
            ' NumRegIdTrib is set only for a client whose Pais is not MEX; for MEX it keeps
            ' whatever value Receptor already had.
            If Receptor.ResidenciaFiscal <> "MEX" Then Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0).Item("NumRegIdTrib").ToString.Trim
            Receptor.UsoCFDI = dsInformacion.Tables("Cliente").Rows(0).Item("UsoCFDI").ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Builds the concept arrays and every per-concept side array from CotizacionDetalle and its
    ''' companion tables. Side arrays are flat across the whole document, and each entry carries the
    ''' Secuencia of its detail line. That Secuencia is how taxes, parts, customs numbers, property
    ''' accounts and concept complements are tied back to a concept. Counters run across all detail
    ''' lines rather than restarting per line. The optional tables are looked up by name on every
    ''' detail row before use.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(BDD As String, SRV As String, dsInformacion As DataSet, ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                            ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                            ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef ConIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0,
                                            ByRef ConCP As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0,
                                            ByRef ConCC As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0,
                                            ByRef ConPT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0,
                                            ByRef ConPTIA As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0,
                                            Decimales As Integer)
        Dim iConta As Integer = 0
        Dim jConta As Integer = 0
        Dim kConta As Integer = 0
        Dim MascaraDouble As String = "##########0." & New String("0", Decimales)
        Dim MascaraCantidad As String = "##########0.000000"
        Dim MascaraPorcentaje As String = "##########0.000000"
        Dim TbLoaded As Boolean = False
        Dim i As Integer = 0
        Dim dr As DataRow
        Dim drImp As DataRow
        Dim drPED As DataRow
        Dim drPRED As DataRow
        Dim ptConta As Integer
        Dim ptiaConta As Integer
        Dim iaConta As Integer
        Dim cpConta As Integer
        Dim ccConta As Integer

        'se carga toda la informacion concerniente al detalle para la factura---------------------------------------------
        If dsInformacion.Tables("CotizacionDetalle").Rows.Count > 0 Then
            ' Each array is cut to a single slot up front, which drops leftovers from an earlier
            ' call. It also keeps UBound valid for CargaInformacionDeImpuestos and
            ' ModificaInformacionDelComprobante even when no row or tax qualifies.
            ReDim Concepto.Secuencia(iConta)
            ReDim Concepto.ClaveProdServ(iConta)
            ReDim Concepto.NoIdentificacion(iConta)
            ReDim Concepto.Cantidad(iConta)
            ReDim Concepto.ClaveUnidad(iConta)
            ReDim Concepto.Unidad(iConta)
            ReDim Concepto.Descripcion(iConta)
            ReDim Concepto.ValorUnitario(iConta)
            ReDim Concepto.Importe(iConta)
            ReDim Concepto.Descuento(iConta)
            ReDim ConImpR.Secuencia(iConta)
            ReDim ConImpR.Base(iConta)
            ReDim ConImpR.Impuesto(iConta)
            ReDim ConImpR.TipoFactor(iConta)
            ReDim ConImpR.TasaOCuota(iConta)
            ReDim ConImpR.Importe(iConta)
            ReDim ConImpR.ClaveImpuesto(iConta)
            ReDim ConImpR.Porcentaje(iConta)
            ReDim ConImpT.Secuencia(iConta)
            ReDim ConImpT.Base(iConta)
            ReDim ConImpT.Impuesto(iConta)
            ReDim ConImpT.TipoFactor(iConta)
            ReDim ConImpT.TasaOCuota(iConta)
            ReDim ConImpT.Importe(iConta)
            ReDim ConImpT.ClaveImpuesto(iConta)
            ReDim ConImpT.Porcentaje(iConta)
            ' Rows with a non-numeric Cantidad produce no concept and no taxes, but the special
            ' handling further down still runs for them.
            For Each dr In dsInformacion.Tables("CotizacionDetalle").Rows
                If IsNumeric(dr.Item("Cantidad")) Then
                    ReDim Preserve Concepto.Secuencia(iConta)
                    ReDim Preserve Concepto.ClaveProdServ(iConta)
                    ReDim Preserve Concepto.NoIdentificacion(iConta)
                    ReDim Preserve Concepto.Cantidad(iConta)
                    ReDim Preserve Concepto.ClaveUnidad(iConta)
                    ReDim Preserve Concepto.Unidad(iConta)
                    ReDim Preserve Concepto.Descripcion(iConta)
                    ReDim Preserve Concepto.ValorUnitario(iConta)
                    ReDim Preserve Concepto.Importe(iConta)
                    ReDim Preserve Concepto.Descuento(iConta)
                    Concepto.Secuencia(iConta) = dr.Item("Secuencia")
                    Concepto.ClaveProdServ(iConta) = dr.Item("ClaveProdServ").ToString.Trim
                    ' A DBNull product or description becomes an empty string; the other text
                    ' columns are only trimmed.
                    Concepto.NoIdentificacion(iConta) = IIf(IsDBNull(dr.Item("Producto")), "", dr.Item("Producto").ToString.Trim)
                    Concepto.Cantidad(iConta) = Format(dr.Item("Cantidad"), MascaraCantidad)
                    Concepto.ClaveUnidad(iConta) = dr.Item("ClaveUnidad").ToString.Trim
                    Concepto.Unidad(iConta) = dr.Item("Unidad").ToString.Trim
                    Concepto.Descripcion(iConta) = IIf(IsDBNull(dr.Item("Descripcion")), "", dr.Item("Descripcion").ToString.Trim)
                    Concepto.ValorUnitario(iConta) = Format(dr.Item("Precio unitario"), MascaraDouble)
                    ' Amounts are per-unit values times quantity. Example with Decimales = 2:
                    ' price 10.5, quantity 3 and a unit discount of 1 give Importe 31.50 and
                    ' Descuento 3.00.
                    Concepto.Importe(iConta) = Format(dr.Item("Precio unitario") * dr.Item("Cantidad"), MascaraDouble)
                    Concepto.Descuento(iConta) = Format(dr.Item("Importe de Descuento") * dr.Item("Cantidad"), MascaraDouble)
                    'se carga la informacion de los impuestos derivados de este renglon de detalle-----------------------------
                    If dsInformacion.Tables("CotizacionImpuestos").Rows.Count > 0 Then
                        For Each drImp In dsInformacion.Tables("CotizacionImpuestos").Rows
                            If drImp.Item("Secuencia") = dr.Item("Secuencia") Then
                                If drImp.Item("Impuesto").ToString.Trim > "" Then
                                    If drImp.Item("Tipo de impuesto") = "R" Then
                                        'retenciones--------------------------------------------------------------------------------
                                        ReDim Preserve ConImpR.Secuencia(jConta)
                                        ReDim Preserve ConImpR.Base(jConta)
                                        ReDim Preserve ConImpR.Impuesto(jConta)
                                        ReDim Preserve ConImpR.TipoFactor(jConta)
                                        ReDim Preserve ConImpR.TasaOCuota(jConta)
                                        ReDim Preserve ConImpR.Importe(jConta)
                                        ReDim Preserve ConImpR.ClaveImpuesto(jConta)
                                        ReDim Preserve ConImpR.Porcentaje(jConta)
                                        ConImpR.Secuencia(jConta) = dr.Item("Secuencia")
                                        ConImpR.Base(jConta) = Format(drImp.Item("Base"), MascaraDouble)
                                        ConImpR.Impuesto(jConta) = drImp.Item("Impuesto")
                                        ConImpR.TipoFactor(jConta) = drImp.Item("TipoFactor")
                                        ' Tasa is held as a percentage. Dividing by 100 and
                                        ' applying the six-decimal mask turns 16 into 0.160000.
                                        ConImpR.TasaOCuota(jConta) = Format(drImp.Item("Tasa") / 100, MascaraPorcentaje)
                                        ConImpR.Importe(jConta) = Format(drImp.Item("Importe"), MascaraDouble)
                                        ConImpR.ClaveImpuesto(jConta) = drImp.Item("ClaveImpuesto")
                                        ConImpR.Porcentaje(jConta) = drImp.Item("Porcentaje")
                                        jConta = jConta + 1
                                    Else
                                        'traslados----------------------------------------------------------------------------------
                                        ReDim Preserve ConImpT.Secuencia(kConta)
                                        ReDim Preserve ConImpT.Base(kConta)
                                        ReDim Preserve ConImpT.Impuesto(kConta)
                                        ReDim Preserve ConImpT.TipoFactor(kConta)
                                        ReDim Preserve ConImpT.TasaOCuota(kConta)
                                        ReDim Preserve ConImpT.Importe(kConta)
                                        ReDim Preserve ConImpT.ClaveImpuesto(kConta)
                                        ReDim Preserve ConImpT.Porcentaje(kConta)
                                        ConImpT.Secuencia(kConta) = dr.Item("Secuencia")
                                        ConImpT.Base(kConta) = Format(drImp.Item("Base"), MascaraDouble)
                                        ConImpT.Impuesto(kConta) = drImp.Item("Impuesto")
                                        ConImpT.TipoFactor(kConta) = drImp.Item("TipoFactor").ToString.Trim
                                        ' CargaInformacionDeImpuestos compares this six-decimal
                                        ' rate text when grouping transfers, so the masks here and
                                        ' there must stay alike.
                                        ConImpT.TasaOCuota(kConta) = Format(drImp.Item("Tasa") / 100, MascaraPorcentaje)
                                        ConImpT.Importe(kConta) = Format(drImp.Item("Importe"), MascaraDouble)
                                        ConImpT.ClaveImpuesto(kConta) = drImp.Item("ClaveImpuesto")
                                        ConImpT.Porcentaje(kConta) = drImp.Item("Porcentaje")
                                        kConta = kConta + 1
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' iConta advances only for numeric quantities, so skipped rows leave no gap in
                    ' the concept arrays.
                    iConta = iConta + 1
                End If
                'se procede con los manejos especiales-------------------------------------------------------------------
                'partes y partes de informacion aduanera-----------------------------------------------------------------
                TbLoaded = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i).TableName = "Parte" Then
                        TbLoaded = True
                        Exit For
                    End If
                Next
                If TbLoaded = True Then
                    If dsInformacion.Tables("Parte").Rows.Count > 0 Then
                        If dr Is dsInformacion.Tables("CotizacionDetalle").Rows(0) Then
                            ptConta = 0
                            ReDim ConPT.Secuencia(ptConta)
                            ReDim ConPT.ClaveProdServ(ptConta)
                            ReDim ConPT.NoIdentificacion(ptConta)
                            ReDim ConPT.Cantidad(ptConta)
                            ReDim ConPT.Unidad(ptConta)
                            ReDim ConPT.Descripcion(ptConta)
                            ReDim ConPT.ValorUnitario(ptConta)
                            ReDim ConPT.Importe(ptConta)
                        End If
                        ' drImp is reused here as the part row; it no longer refers to a tax row.
                        For Each drImp In dsInformacion.Tables("Parte").Rows
                            ' A part is taken only when its Importe is positive and its Secuencia
                            ' matches the current line.
                            If drImp.Item("Importe") > 0 And drImp.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConPT.Secuencia(ptConta)
                                ReDim Preserve ConPT.ClaveProdServ(ptConta)
                                ReDim Preserve ConPT.NoIdentificacion(ptConta)
                                ReDim Preserve ConPT.Cantidad(ptConta)
                                ReDim Preserve ConPT.Unidad(ptConta)
                                ReDim Preserve ConPT.Descripcion(ptConta)
                                ReDim Preserve ConPT.ValorUnitario(ptConta)
                                ReDim Preserve ConPT.Importe(ptConta)
                                ' Only the part rows of the current detail line's Secuencia are
                                ' taken, each tagged with that Secuencia.
                                ConPT.Secuencia(ptConta) = dr.Item("Secuencia")
                                ConPT.ClaveProdServ(ptConta) = drImp.Item("ClaveProdServ")
                                ConPT.NoIdentificacion(ptConta) = drImp.Item("NoIdentificacion")
                                ConPT.Cantidad(ptConta) = Format(drImp.Item("Cantidad"), MascaraCantidad)
                                ConPT.Unidad(ptConta) = drImp.Item("Unidad")
                                ConPT.Descripcion(ptConta) = drImp.Item("Descripcion")
                                ConPT.ValorUnitario(ptConta) = Format(drImp.Item("ValorUnitario"), MascaraDouble)
                                ConPT.Importe(ptConta) = Format(drImp.Item("Importe"), MascaraDouble)
                                'comienza la carga de la informacion de parte aduanera-------------------------------------
                                TbLoaded = False
                                For i = 0 To dsInformacion.Tables.Count - 1
                                    If dsInformacion.Tables(i).TableName = "ParteIA" Then
                                        TbLoaded = True
                                        Exit For
                                    End If
                                Next
                                If TbLoaded = True Then
                                    If dsInformacion.Tables("ParteIA").Rows.Count > 0 Then
                                        ' The part customs arrays are reset only while the first
                                        ' part is being stored (ptConta = 0). After that,
                                        ' ptiaConta keeps growing across parts and lines.
                                        If ptConta = 0 Then
                                            ptiaConta = 0
                                            ReDim ConPTIA.Secuencia(ptiaConta)
                                            ReDim ConPTIA.NumeroPedimento(ptiaConta)
                                        End If
                                        For Each drPED In dsInformacion.Tables("ParteIA").Rows
                                            ' Rows with a zero or negative Pedimento, or of another
                                            ' part, are skipped.
                                            If drPED.Item("Pedimento") > 0 And drPED.Item("Secuencia") = dr.Item("Secuencia") And drPED.Item("Parte") = drImp.Item("Parte") Then
                                                ReDim Preserve ConPTIA.Secuencia(ptiaConta)
                                                ReDim Preserve ConPTIA.NumeroPedimento(ptiaConta)
                                                ' Each customs number is tagged with the detail
                                                ' line's Secuencia only, not with the part it came
                                                ' from.
                                                ConPTIA.Secuencia(ptiaConta) = dr.Item("Secuencia")
                                                ConPTIA.NumeroPedimento(ptiaConta) = drPED.Item("Pedimento")
                                                ptiaConta = ptiaConta + 1
                                            End If
                                        Next
                                    End If
                                End If
                                ' ptConta advances only for a stored part, so it also marks the
                                ' next free slot for the following detail line.
                                ptConta = ptConta + 1
                            End If
                        Next
                    End If
                End If
                ' Concept customs data is loaded whether or not a Parte table is present.
                TbLoaded = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i).TableName = "InformacionAduanera" Then
                        TbLoaded = True
                        Exit For
                    End If
                Next
                If TbLoaded = True Then
                    If dsInformacion.Tables("InformacionAduanera").Rows.Count > 0 Then
                        ' Same reset-on-first-row pattern as the parts: iaConta starts at 0 only
                        ' for Rows(0) and carries over for later lines.
                        If dr Is dsInformacion.Tables("CotizacionDetalle").Rows(0) Then
                            iaConta = 0
                            ReDim ConIA.Secuencia(iaConta)
                            ReDim ConIA.NumeroPedimento(iaConta)
                        End If
                        'se carga la informacion---------------------------------------------------------------------
                        For Each drPED In dsInformacion.Tables("InformacionAduanera").Rows
                            ' Only the current line's rows with a positive Pedimento are added.
                            If drPED.Item("Pedimento") > 0 And drPED.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConIA.Secuencia(iaConta)
                                ReDim Preserve ConIA.NumeroPedimento(iaConta)
                                ConIA.Secuencia(iaConta) = dr.Item("Secuencia")
                                ConIA.NumeroPedimento(iaConta) = drPED.Item("Pedimento")
                                iaConta = iaConta + 1
                            End If
                        Next
                    End If
                End If
                TbLoaded = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i).TableName = "CuentaPredial" Then
                        TbLoaded = True
                        Exit For
                    End If
                Next
                If TbLoaded = True Then
                    If dsInformacion.Tables("CuentaPredial").Rows.Count > 0 Then
                        ' Reset on the first detail row only; cpConta then carries across lines,
                        ' so accounts of all concepts share the arrays.
                        If dr Is dsInformacion.Tables("CotizacionDetalle").Rows(0) Then
                            cpConta = 0
                            ReDim ConCP.Secuencia(cpConta)
                            ReDim ConCP.Numero(cpConta)
                        End If
                        'se carga la informacion---------------------------------------------------------------------
                        For Each drPRED In dsInformacion.Tables("CuentaPredial").Rows
                            ' Only the line's rows with a positive NumeroCP are added.
                            If drPRED.Item("NumeroCP") > 0 And drPRED.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConCP.Secuencia(cpConta)
                                ReDim Preserve ConCP.Numero(cpConta)
                                ConCP.Secuencia(cpConta) = dr.Item("Secuencia")
                                ConCP.Numero(cpConta) = drPRED.Item("NumeroCP")
                                cpConta = cpConta + 1
                            End If
                        Next
                    End If
                End If
                TbLoaded = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i).TableName = "ComplementoConcepto" Then
                        TbLoaded = True
                        Exit For
                    End If
                Next
                If TbLoaded = True Then
                    If dsInformacion.Tables("ComplementoConcepto").Rows.Count > 0 Then
                        ' Same first-row reset; ccConta carries across lines, and each entry is
                        ' tagged with its detail Secuencia.
                        If dr Is dsInformacion.Tables("CotizacionDetalle").Rows(0) Then
                            ccConta = 0
                            ReDim ConCC.Secuencia(ccConta)
                            ReDim ConCC.ComplementoConcepto(ccConta)
                        End If
                        'se carga la informacion---------------------------------------------------------------------
                        For Each drPRED In dsInformacion.Tables("ComplementoConcepto").Rows
                            ' Only the line's rows with a positive Complemento are added.
                            If drPRED.Item("Complemento") > 0 And drPRED.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConCC.Secuencia(ccConta)
                                ReDim Preserve ConCC.ComplementoConcepto(ccConta)
                                ConCC.Secuencia(ccConta) = dr.Item("Secuencia")
                                ConCC.ComplementoConcepto(ccConta) = drPRED.Item("Complemento")
                                ccConta = ccConta + 1
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the document-level tax summary from the concept tax arrays. Retentions are copied one
    ''' for one in concept order. Transfers are grouped, so entries with the same tax key, factor
    ''' type and rate text collapse into one summed amount. Both totals are set to a formatted zero
    ''' here, and ModificaInformacionDelComprobante writes the real totals afterwards.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(BDD As String, SRV As String,
                                            ByVal ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                            ByVal ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0,
                                            ByRef ImpR As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef ImpT As mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0, Decimales As Integer)
        Dim iConta As Integer = 0
        Dim jConta As Integer = 0
        Dim MascaraDouble As String = "##########0." & New String("0", Decimales)
        Dim MascaraCantidad As String = "##########0.000000"
        Dim MascaraPorcentaje As String = "##########0.000"

        'se difinen por omision un 0 como totales de retenidos y trasladados-----------------------------------------------
        Impuestos.TotalImpuestosRetenidos = Format(0, MascaraDouble)
        Impuestos.TotalImpuestosTrasladados = Format(0, MascaraDouble)
        'redefinicion de clases y carga de informacion--------------------------------------------------------------------
        ReDim ImpR.Secuencia(iConta)
        ReDim ImpR.Impuesto(iConta)
        ReDim ImpR.Importe(iConta)
        ReDim ImpT.Secuencia(jConta)
        ReDim ImpT.Impuesto(jConta)
        ReDim ImpT.TipoFactor(jConta)
        ReDim ImpT.TasaOCuota(jConta)
        ReDim ImpT.Importe(jConta)
        'carga los impuestos retenidos------------------------------------------------------------------------------------
        For i As Integer = 0 To UBound(ConImpR.Base)
            ReDim Preserve ImpR.Secuencia(iConta)
            ReDim Preserve ImpR.Impuesto(iConta)
            ReDim Preserve ImpR.Importe(iConta)
            ' ImpR.Secuencia keeps the detail line's Secuencia, unlike the transfer summary below.
            ImpR.Secuencia(iConta) = ConImpR.Secuencia(i)
            ImpR.Impuesto(iConta) = ConImpR.Impuesto(i)
            ImpR.Importe(iConta) = Format(ConImpR.Importe(i), MascaraDouble)
            iConta = iConta + 1
        Next
        'carga los impuestos trasladados----------------------------------------------------------------------------------
        For i As Integer = 0 To UBound(ConImpT.Base)
            Dim iImporte As Decimal = 0
            Dim iPosicion As Integer = -1
            'comprueba que no exista la tasa para el impuesto dado-------------------------------------------------------
            For j As Integer = 0 To UBound(ImpT.TasaOCuota)
                ' The summary's Impuesto holds a ClaveImpuesto value, so it is compared with
                ' ConImpT.ClaveImpuesto. All three fields must match for the amounts to be merged.
                If ImpT.Impuesto(j) = ConImpT.ClaveImpuesto(i) And ImpT.TipoFactor(j) = ConImpT.TipoFactor(i) And ImpT.TasaOCuota(j) = ConImpT.TasaOCuota(i) Then
                    iPosicion = j
                    Exit For
                End If
            Next
            If iPosicion >= 0 Then
                'la tasa ya existe por lo que se acumula el importe-----------------------------------------------------------
                iImporte = ImpT.Importe(iPosicion)
                iImporte = iImporte + ConImpT.Importe(i)
                ImpT.Importe(iPosicion) = iImporte
            Else
                'la tasa no existente, por tanto la crea---------------------------------------------------------------------
                ReDim Preserve ImpT.Secuencia(jConta)
                ReDim Preserve ImpT.Impuesto(jConta)
                ReDim Preserve ImpT.TipoFactor(jConta)
                ReDim Preserve ImpT.TasaOCuota(jConta)
                ReDim Preserve ImpT.Importe(jConta)
                ' Secuencia here is the position within the summary, not a detail line number.
                ImpT.Secuencia(jConta) = jConta
                ImpT.Impuesto(jConta) = ConImpT.ClaveImpuesto(i)
                ImpT.TipoFactor(jConta) = ConImpT.TipoFactor(i)
                ImpT.TasaOCuota(jConta) = Format(ConImpT.TasaOCuota(i), MascaraCantidad)
                ImpT.Importe(jConta) = Format(ConImpT.Importe(i), MascaraDouble)
                jConta = jConta + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the header totals from the concept arrays, so it must run after the concepts and
    ''' taxes are loaded. Total is subtotal minus discount minus retentions plus transfers. Types P
    ''' and T get zero subtotal, discount and total, while the tax totals are written for every
    ''' type. Example with Decimales = 2: amounts 31.50 and 10.00, discount 3.00, no retentions and
    ''' transfers of 4.56 give SubTotal 41.50, Descuento 3.00 and Total 43.06.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As mdlCFDI4_0.Comprobante4_0, ByRef Concepto As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                                  ByRef Impuestos As mdlCFDI4_0.Comprobante4_0.Impuestos4_0, ByRef ConImpT As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                                  ByRef ConImpR As mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0, Decimales As Integer)
        Dim iBase As Decimal = 0
        Dim iDescuento As Decimal = 0
        Dim iRetenidos As Decimal = 0
        Dim iTrasladados As Decimal = 0
        Dim iDescuentoAfectacion As Decimal = 0
        Dim MascaraDouble As String = "##########0." & New String("0", Decimales)
        Dim MascaraCantidad As String = "##########0.000000"
        Dim MascaraPorcentaje As String = "##########0.000000"

        'se calcula el valor de los detalles para fijar el importe de la base de facturacion------------------------------
        For i As Integer = 0 To UBound(Concepto.Importe)
            ' The fixed-decimal text written by CargaInformacionDeConceptos is converted back to
            ' Decimal implicitly and summed as numbers.
            iBase = iBase + Concepto.Importe(i)
            iDescuento = iDescuento + Concepto.Descuento(i)
        Next
        'se calcula el valor de los impuestos------------------------------------------------------------------------------
        For i As Integer = 0 To UBound(ConImpR.Base)
            iRetenidos = iRetenidos + ConImpR.Importe(i)
        Next
        For i As Integer = 0 To UBound(ConImpT.Base)
            iTrasladados = iTrasladados + ConImpT.Importe(i)
        Next
        'se realizan los ajustes finales-----------------------------------------------------------------------------------
        If Comprobante.TipoDeComprobante = "P" Or Comprobante.TipoDeComprobante = "T" Then
            ' P and T documents always carry zero subtotal, discount and total, whatever the
            ' quotation row held.
            Comprobante.SubTotal = Format(0, MascaraDouble)
            Comprobante.Descuento = Format(0, MascaraDouble)
            Comprobante.Total = Format(0, MascaraDouble)
        Else
            Comprobante.SubTotal = Format(iBase, MascaraDouble)
            Comprobante.Descuento = Format(iDescuento, MascaraDouble)
            Comprobante.Total = Format(iBase - iDescuento - iRetenidos + iTrasladados, MascaraDouble)
        End If
        ' These totals replace the zeros written by CargaInformacionDeImpuestos.
        Impuestos.TotalImpuestosRetenidos = Format(iRetenidos, MascaraDouble)
        Impuestos.TotalImpuestosTrasladados = Format(iTrasladados, MascaraDouble)
    End Sub

    ''' <summary>
    ''' Sets the stamp complement's version and clears every stamp field to an empty string, so no
    ''' value from an earlier document remains.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI4_0.TimbreFiscalDigital4_0)
        'se carga la definicion del complemento--------------------------------------------------------------------------
        Complemento.Version = mdlCFDI4_0.cV40_Version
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
