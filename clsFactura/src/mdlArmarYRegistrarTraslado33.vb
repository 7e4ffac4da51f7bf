' Builds one comprobante in memory from a DataSet of quote, warehouse, client, payment and tax
' tables, filling the ByRef structures the caller passes in. ArmarYRegistrarTraslado33 first
' checks for a warehouse row. It then runs fixed steps in order: header with folio and series from
' the database, related UUIDs, issuer, receiver, concepts with their taxes and optional
' sub-entries, tax lists, recalculated header amounts, complement header and, when flagged, the
' adenda step. Decimales is passed by reference through the chain: the payment-form lookup can
' change it, and every later amount format is built from it. Concept-level entries live in
' parallel arrays that point back to their concept by Secuencia.
Imports evdeRia.modAVI5
Imports evdeRia.modAVI5.CadenasConexion
Imports System.Data.SqlClient

''' <summary>
''' Only ArmarYRegistrarTraslado33 is public, and every other routine is a private step it calls.
''' The module holds no fields, so all state travels through the arguments.
''' </summary>
Module mdlArmarYRegistrarTraslado33

    ''' <summary>
    ''' Returns 0 when the header was built, 1 when the Almacen table has no rows, and 7 (passed up
    ''' from CargaInformacionDelComprobante) when no folio could be obtained. Only that first step
    ''' can stop the chain. The later loaders are Subs that report nothing back, so a result of 0
    ''' says only that the header succeeded. The Almacen argument feeds the issuer step and the
    ''' error text, while the folio lookup takes its warehouse from the Cotizacion table.
    ''' </summary>
    Public Function ArmarYRegistrarTraslado33(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal dsInformacion As DataSet, _
                                              ByRef Decimales As Integer, _
                                              ByRef Comprobante As Comprobante3_3, _
                                              ByRef Relacionados As Comprobante3_3.Relacionados3_3, _
                                              ByRef Relacionado As Comprobante3_3.Relacionados3_3.Relacionado3_3, _
                                              ByRef Emisor As Comprobante3_3.Emisor3_3, _
                                              ByRef Receptor As Comprobante3_3.Receptor3_3, _
                                              ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3, _
                                              ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                              ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                              ByRef ConIA As Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3, _
                                              ByRef ConCP As Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3, _
                                              ByRef ConCC As Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3, _
                                              ByRef ConPT As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3, _
                                              ByRef ConPTIA As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3, _
                                              ByRef Impuestos As Comprobante3_3.Impuestos3_3, _
                                              ByRef ImpR As Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                              ByRef ImpT As Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                              ByRef Complemento As Comprobante3_3.Complementos3_3, _
                                              ByRef Addenda As Comprobante3_3.Addenda3_3, _
                                              ByRef CodError As String, _
                                              ByRef MsgError As String) As Integer
        Dim iResultado As Integer = 0

        Dim iContador1 As Integer = 0
        Dim iContador2 As Integer = 0

        Dim oObjeto As Object = Nothing

        Dim dTipoDeCambio As Decimal = 0
        Dim sMoneda As String = ""

        ' Later steps read Almacen row 0 for the certificate number, postal code, issuer data and
        ' adenda flag. An empty table therefore stops the build here, before anything is written
        ' to the output structures.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            '-------------------------------------------------------------
            ' CONSTRUYENDO LA INFORMACION GENERAL DEL COMPROBANTE
            '-------------------------------------------------------------
            iResultado = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
            ' A nonzero header result skips every remaining step and is returned as is. The order
            ' that follows matters: concepts must be loaded before the tax step reads ConImpT and
            ' ConImpR, and ModificaInformacionDelComprobante must come after both because it
            ' overwrites SubTotal, Descuento, Total and the tax totals with values summed from
            ' those arrays.
            If iResultado = 0 Then
                '-------------------------------------------------------------
                ' EXTRAYENDO EL UUID DE LOS COMPROBANTES RELACIONADOS
                '-------------------------------------------------------------
                CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)

                '-------------------------------------------------------------
                ' EXTRAYENDO LA INFORMACION DEL EMISOR
                '-------------------------------------------------------------
                CargaInformaciondelEmisor(dsInformacion, Almacen, Emisor)

                '-------------------------------------------------------------
                ' EXTRAYENDO LA INFORMACION DEL RECEPTOR
                '-------------------------------------------------------------
                CargaInformacionDelReceptor(dsInformacion, Receptor)

                '-------------------------------------------------------------
                ' FOLIANDO LOS CONCEPTOS
                '-------------------------------------------------------------
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Decimales)

                '-------------------------------------------------------------
                ' TOTALIZANDO IMPUESTOS
                '-------------------------------------------------------------
                CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)

                '-------------------------------------------------------------
                ' MODIFICA LA INFORMACION GENERAL DEL COMPROBANTE
                '-------------------------------------------------------------
                ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)

                '-------------------------------------------------------------
                ' CARGA LA INFORMACION GENERAL DEL COMPLEMENTO
                '-------------------------------------------------------------
                CargaInformacionDeComplemento(Complemento)

                ' The adenda step runs only when the first Almacen row's 'Sat Capturar Adendas'
                ' value converts to True.
                If dsInformacion.Tables("Almacen").Rows(0)("Sat Capturar Adendas") Then
                    '-------------------------------------------------------------
                    ' CARGA LA INFORMACION GENERAL DE ADENDAS
                    '-------------------------------------------------------------
                    CargaInformacionDeAdenda()
                End If
            End If
        Else
            ' CodError carries a fixed key for callers to test, and MsgError carries readable text
            ' naming the requested warehouse number.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. " & _
                       "Notifique a su administrador de sistema."

            iResultado = 1
        End If

        Return iResultado
    End Function

    ''' <summary>
    ''' Fills the header from Cotizacion row 0, Almacen row 0 and DatosPago row 0, after first
    ''' reserving a folio. Types "P" and "T" get zero SubTotal and Total and empty FormaDePago and
    ''' MetodoPago. Types "I" and "E" also carry the quote's payment conditions. Sello, Certificado
    ''' and Confirmacion are set to empty strings. When the folio lookup fails, no header field is
    ''' touched and the function returns 7 with the error texts set.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Comprobante As Comprobante3_3, ByVal TipoDeComprobante As String, ByRef Decimales As Integer, ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim iResultado As Integer = 0

        ' These starting values are what reach TipoCambio and Moneda for types P and T, because
        ' ObtenerFormaDePago is not called for those types.
        Dim dTipoDeCambio As Decimal = 1

        Dim sMoneda As Object = "MXN"

        Dim iFolio As Integer = 0
        Dim sSerie As String = ""

        Dim dFecha As Date
        Dim sHora As String

        Dim oTemp As Object = Nothing
        Dim oRegistro As Object = Nothing

        ' With Decimales = 2 this is "##########0.00", so 1234.5 formats as "1234.50" and 0.456 as
        ' "0.46". The leading # signs add no padding. The format is built again after
        ' ObtenerFormaDePago, because that call may change Decimales.
        Dim sFormatoImporteTotal As String = "##########0." & New String("0", Decimales)
        Dim sFormatoImporteUnitario As String = "##########0.000000"
        Dim sFormatoCantidad As String = "##########0.000"

        ' Reads a per-user value through the VB registry settings functions. When it holds any
        ' non-blank text, oRegistro is set and the emission date below comes from the current
        ' clock instead of the quote's stored date and time.
        oTemp = GetSetting("AVI5", "CNFG", "FL", vbNullString)
        If Len(oTemp.ToString().Trim) > 0 Then : oRegistro = oTemp : End If

        ' Folio and series are requested for the warehouse in Cotizacion row 0, with caja fixed at
        ' 1. On failure the lookup itself shows a message box before this function sets its error
        ' code.
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("Cotizacion").Rows(0)("Almacen"), 1, iFolio, sSerie) Then
            '-------------------------------------------------------------
            ' CARGA LA VERSION DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Version = v33_Version

            '-------------------------------------------------------------
            ' CARGAR SERIE DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Serie = sSerie

            '-------------------------------------------------------------
            ' CARGAR FOLIO DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Folio = iFolio

            '-------------------------------------------------------------
            ' CARGAR LA FECHA DE EMISION DEL COMPROBANTE
            '-------------------------------------------------------------
            If (IsNothing(oRegistro)) Then
                ' The quote's date text has its slashes turned into dashes and is joined to the
                ' trimmed stored time with a literal "T". The result has the same date-T-time
                ' shape the other branch produces, provided the stored date already lists its
                ' parts year first.
                Comprobante.Fecha = Replace(dsInformacion.Tables("Cotizacion").Rows(0).Item("Fecha de cotizacion").ToString.Trim, "/", "-") & "T" & dsInformacion.Tables("Cotizacion").Rows(0).Item("Hora de cotizacion").ToString.Trim
            Else
                ' Current local time, written as year-month-day, a literal T, then hours, minutes
                ' and seconds.
                Comprobante.Fecha = Format(Now, "yyyy-MM-ddTHH:mm:ss")
            End If

            '-------------------------------------------------------------
            ' CARGAR LA INFORMACION DEL SELLO DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Sello = ""

            '-------------------------------------------------------------
            ' CARGAR LA FORMA DE PAGO
            '-------------------------------------------------------------
            If (TipoDeComprobante = "P") Or (TipoDeComprobante = "T") Then
                ' For P and T the payment lookup is skipped, so Moneda stays "MXN", TipoDeCambio
                ' stays 1 and Decimales keeps whatever the caller passed in.
                Comprobante.FormaDePago = ""
            Else
                ' May switch sMoneda, dTipoDeCambio and Decimales to those of a foreign-currency
                ' payment when that payment is the largest one.
                Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, sMoneda, dTipoDeCambio, Decimales)
            End If

            ' Rebuilt because Decimales may have changed just above. For example, a winning
            ' currency row with Decimales 3 turns this into "##########0.000" for SubTotal,
            ' Descuento and Total.
            sFormatoImporteTotal = "##########0." & New String("0", Decimales)

            '-------------------------------------------------------------
            ' CARGAR EL NUM. DE CERTIFICADO (NoCertificado) DEL COMPROBANTE 
            '-------------------------------------------------------------
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim

            '-------------------------------------------------------------
            ' CARGAR EL CERTIFICADO DEL  COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Certificado = ""

            '-------------------------------------------------------------
            ' CARGAR LAS CONDICIONES DE PAGO DEL COMPROBANTE
            '-------------------------------------------------------------
            ' HAY CONDICIONES DE PAGO
            '-------------------------------------------------------------
            If (TipoDeComprobante = "I") Or (TipoDeComprobante = "E") Then
                Comprobante.CondicionesDePago = dsInformacion.Tables("Cotizacion").Rows(0).Item("Condiciones de pago").ToString.Trim
            Else
                Comprobante.CondicionesDePago = ""
            End If

            '-------------------------------------------------------------
            ' CARGAR EL SUBTOTAL DEL COMPROBANTE
            '-------------------------------------------------------------
            If (TipoDeComprobante = "P") Or (TipoDeComprobante = "T") Then
                Comprobante.SubTotal = 0
            Else
                ' This value is provisional. ModificaInformacionDelComprobante later replaces
                ' SubTotal, Descuento and Total with amounts summed from the loaded concepts.
                Comprobante.SubTotal = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de importe de venta"), sFormatoImporteTotal)
            End If

            '-------------------------------------------------------------
            ' CARGAR EL TOTAL DE DESCUENTO DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Descuento = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global importe de descuento"), sFormatoImporteTotal)

            '-------------------------------------------------------------
            ' CARGAR EL TIPO DE CAMBIO
            '-------------------------------------------------------------
            Comprobante.TipoCambio = IIf(dTipoDeCambio = 0, "", dTipoDeCambio)

            '-------------------------------------------------------------
            ' CARGAR EL TIPO DE MONEDA DEL COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.Moneda = IIf(IsDBNull(sMoneda), "", sMoneda)

            '-------------------------------------------------------------
            ' CARGAR EL TOTAL DEL COMPROBANTE COMPROBANTE
            '-------------------------------------------------------------
            ' Total = TV = GlobalNeto (de venta de la cotizacion) +
            '             ExcentoGlobal +
            '             Impuestos 
            '             Trasladados +
            '             Retenidos
            '-------------------------------------------------------------
            If (TipoDeComprobante = "P") Or (TipoDeComprobante = "T") Then
                Comprobante.Total = 0
            Else
                ' This total adds the quote's sale amount, exempt contribution and both tax
                ' totals. It is overwritten later by the concept-based total, which subtracts the
                ' discount and the retained taxes instead.
                Comprobante.Total = Format(dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de importe de venta") + _
                                           dsInformacion.Tables("Cotizacion").Rows(0).Item("Global de aportacion excenta") + _
                                           dsInformacion.Tables("Cotizacion").Rows(0).Item("Total de impuestos retenidos") + _
                                           dsInformacion.Tables("Cotizacion").Rows(0).Item("Total de impuestos trasladados"), sFormatoImporteTotal)
            End If

            '-------------------------------------------------------------
            ' CARGAR TIPO DE COMPROBANTE
            '-------------------------------------------------------------
            Comprobante.TipoDeComprobante = TipoDeComprobante

            '-------------------------------------------------------------
            ' CARGAR EL METODO DE PAGO(Catálogo: c_MetodoPago)
            '-------------------------------------------------------------
            If (TipoDeComprobante = "P") Or (TipoDeComprobante = "T") Then
                Comprobante.MetodoPago = ""
            Else
                ' MetodoPago is read from DatosPago row 0, so every type other than P and T needs
                ' at least one DatosPago row.
                Comprobante.MetodoPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim
            End If

            '-------------------------------------------------------------
            ' CARGAR EL LUGAR DE EXPEDICION(Codigo Postal del Almacen)
            '-------------------------------------------------------------
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)

            '-------------------------------------------------------------
            ' CARGAR EL CODIGO DE CONFIRMACION
            '-------------------------------------------------------------
            Comprobante.Confirmacion = ""
        Else
            ' Result 7 makes the caller skip every remaining step.
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. " & _
                       "Notifique a su administrador de sistema."

            iResultado = 7
        End If

        Return iResultado
    End Function

    ''' <summary>
    ''' Asks the warehouse maintenance class for the next invoice number. The reader's first row
    ''' must carry Resultado "OK", Llave (used as the folio) and Serie. Any other outcome shows a
    ''' critical message box and returns False, leaving Folio and Serie unchanged. The reader is
    ''' closed on both paths before returning.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim bRegresa As Boolean = False
        Dim oAlmacenes As New evdeRia.clsMantAlmacenes
        Dim oFolio As SqlDataReader = Nothing

        oFolio = oAlmacenes.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        If oFolio.HasRows Then
            oFolio.Read()
            If oFolio("Resultado") = "OK" Then
                Folio = oFolio("Llave")
                ' A blank series becomes the text "Sin Serie", and any other value is trimmed, so
                ' " A " is stored as "A".
                Serie = IIf(Len(oFolio("Serie").ToString.Trim) = 0, "Sin Serie", oFolio("Serie").ToString.Trim)
                bRegresa = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. " & _
                       "Notifique a su administrador de sistema.", vbCritical + vbOKOnly, _
                       "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. " & _
                   "Notifique a su administrador de sistema.", vbCritical + vbOKOnly, _
                   "ERROR AL OBTENER INFORMACION")
        End If

        oFolio.Close()

        Return bRegresa
    End Function

    ''' <summary>
    ''' Returns a payment-form code for "PUE" payments and "99" for any other Metodo de Pago. The
    ''' code comes from the largest single payment. Cash, vouchers, each currency row and the first
    ''' document row are compared in that order against the running maximum nNumeroDePagos. A later
    ''' source wins only when strictly larger, so on a tie the earlier one keeps the code. Only a
    ''' winning currency row sets Moneda, TipoDeCambio and Decimales to values other than MXN, 1 and
    ''' 2.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet, ByRef Moneda As String, ByRef TipoDeCambio As Decimal, Optional ByRef Decimales As Integer = 2) As String
        Dim sFormaDePago As String = ""
        Dim sDescripcionFDP As String = ""

        Dim nNumeroDePagos As Decimal = 0

        Dim sTMP As String = ""

        '------------------------------------------------------------------------------------
        ' LOS TRASLADOS NO VIAJAN EN MONEDA NACIONAL 
        ' PUES A PESAR DE QUE VIAJAN VALORIZADOS, NO TIENEN IMPORTE DE VENTA Y COSTO
        ' POR LO QUE CONSIDERE QUE PARA LOS TRASLADOS SE DEBE TOMAR LA MONEDA DE LA
        ' DE LA COTIZACION DE ORIGEN.
        '------------------------------------------------------------------------------------
        Moneda = "MXN"
        ' Reset at the start so the caller's values never survive. Because Decimales is ByRef,
        ' even a "99" result forces it back to 2.
        TipoDeCambio = 1
        Decimales = 2

        ' Only "PUE" goes through the comparison. Any other method returns "99" with the MXN
        ' defaults.
        If dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim = "PUE" Then

            If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then

                ' Cash is checked first. A positive Importe makes "01" the candidate and sets the
                ' running maximum to that amount.
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe") > 0 Then
                    sFormaDePago = "01"
                    sDescripcionFDP = "EFECTIVO"
                    nNumeroDePagos = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe")

                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If

                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > 0 Then
                    ' Vouchers replace cash only when strictly larger. Cash 500 with vales 300
                    ' keeps "01", while vales 600 switches the result to "08".
                    If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > nNumeroDePagos Then
                        sFormaDePago = "08"
                        sDescripcionFDP = "VALES DE DESPENSA"
                        nNumeroDePagos = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales")

                        Moneda = "MXN"
                        TipoDeCambio = 1
                        Decimales = 2
                    End If
                End If

                If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                    For iInd1 As Integer = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                        ' Each currency row is compared by ValorMXN. Worked case: cash 500, vales
                        ' 300, and currency rows worth 800 and 700. The 800 row wins and sets "01"
                        ' with its own Moneda, TipoDeCambio and Decimales. The 700 row then fails
                        ' to beat 800 and changes nothing.
                        If dsInformacion.Tables("MonedasDePago").Rows(iInd1).Item("ValorMXN") > nNumeroDePagos Then
                            sFormaDePago = "01"
                            sDescripcionFDP = "EFECTIVO"
                            nNumeroDePagos = dsInformacion.Tables("MonedasDePago").Rows(iInd1).Item("ValorMXN")

                            Moneda = dsInformacion.Tables("MonedasDePago").Rows(iInd1).Item("Moneda")
                            TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(iInd1).Item("TipoDeCambio")
                            Decimales = dsInformacion.Tables("MonedasDePago").Rows(iInd1).Item("Decimales")
                        End If
                    Next
                End If

                ' Documents are checked last, and only the first DocumentosPago row is compared.
                ' When it wins, its own FormaDePago code is returned and the currency settings
                ' fall back to MXN, 1 and 2.
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en documentos") > 0 Then
                    If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                        If dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor") > nNumeroDePagos Then
                            sFormaDePago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("FormaDePago")
                            sDescripcionFDP = dsInformacion.Tables("DocumentosPago").Rows(0).Item("DescripcionFDP").ToString.Trim
                            nNumeroDePagos = dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor")

                            Moneda = "MXN"
                            TipoDeCambio = 1
                            Decimales = 2
                        End If
                    End If
                End If

            End If
            ' For PUE with no positive amount in any source, sFormaDePago is still empty and an
            ' empty string is returned.
            sTMP = sFormaDePago.Trim
        Else
            sTMP = "99"
        End If

        Return sTMP
    End Function

    ''' <summary>
    ''' Returns the trimmed Codigo Postal of Almacen row 0. A DBNull value or a blank value gives an
    ''' empty string, and so does an empty table.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim sTmp As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            sTmp = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If

        Return sTmp
    End Function

    ''' <summary>
    ''' Copies related UUIDs only when the DataSet has a table named UUIDRelacionados with rows.
    ''' TipoDeRelacion comes from the first row, so every listed UUID shares one relation type.
    ''' Without the table or its rows, both output structures keep whatever they already held.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet, ByRef Relacionados As Comprobante3_3.Relacionados3_3, ByRef Relacionado As Comprobante3_3.Relacionados3_3.Relacionado3_3)
        Dim bExisteTabla As Boolean = False
        ' Table names are scanned first so that a missing table is detected rather than indexed by
        ' name.
        For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
            If dsInformacion.Tables(i1).TableName = "UUIDRelacionados" Then
                bExisteTabla = True
                Exit For
            End If
        Next

        If bExisteTabla Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")

                Dim iRelacionados As Integer = 0
                ' The array is reset to one slot, then grown to index i for row i. Three rows give
                ' UUID(0) to UUID(2) in row order, and UUIDs from any earlier call are dropped.
                ReDim Relacionado.UUID(iRelacionados)
                For Each drRelacionado As DataRow In dsInformacion.Tables("UUIDRelacionados").Rows
                    ReDim Preserve Relacionado.UUID(iRelacionados)
                    Relacionado.UUID(iRelacionados) = drRelacionado.Item("UUID")

                    iRelacionados += 1
                Next
            End If 'If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
        End If
    End Sub

    ''' <summary>
    ''' Issuer data comes from Almacen row 0: its number and regime key as stored, and its RFC and
    ''' name trimmed. With no rows the Emisor structure is left unchanged.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByVal AlmacenEmisor As Integer, ByRef Emisor As Comprobante3_3.Emisor3_3)
        '-------------------------------------------------------------
        ' CARGAR LA INFORMACION DEL EMISOR
        '-------------------------------------------------------------
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")

            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim

            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub

    ''' <summary>
    ''' Receiver data comes from Cliente row 0, and with no rows the Receptor is left as it was.
    ''' Every dash is removed from the RFC, so "AB-12-C" becomes "AB12C".
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As Comprobante3_3.Receptor3_3)
        '-------------------------------------------------------------
        ' CARGAR LA INFORMACION DEL RECEPTOR
        '-------------------------------------------------------------
        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            ' numero del cliente
            Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim

            ' rfc del cliente
            Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0).Item("rfc").ToString.Trim, "-", "")

            ' nombre del cliente
            Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0).Item("nombre").ToString.Trim

            ' clave del pais del cliente
            Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0).Item("Pais").ToString.Trim
            ' NumRegIdTrib is filled only when Pais is not "MEX"; otherwise it keeps its previous
            ' value. An empty Pais also differs from "MEX", so it takes this branch.
            If (Receptor.ResidenciaFiscal <> "MEX") Then
                Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0).Item("NumRegIdTrib").ToString.Trim
            End If

            ' uso cfdi del Catálogo UsoCFDI
            Receptor.UsoCFDI = dsInformacion.Tables("Cliente").Rows(0).Item("UsoCFDI").ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Turns each CotizacionDetalle row with a numeric Cantidad into one concept slot and copies
    ''' that row's taxes into the retention or transfer arrays. It then attaches parts, part
    ''' pedimentos, concept pedimentos, property accounts and concept complements from their
    ''' optional tables. Concept arrays are indexed by concept position, while every other array has
    ''' its own running index and stores the concept's Secuencia. Amounts are text rounded to
    ''' Decimales decimals, and rates and quantities use six decimals.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, _
                                            ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3, _
                                            ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                            ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                            ByRef ConIA As Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3, _
                                            ByRef ConCP As Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3, _
                                            ByRef ConCC As Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3, _
                                            ByRef ConPT As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3, _
                                            ByRef ConPTIA As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3, _
                                            ByVal Decimales As Integer)
        ' Holds the number of concepts written so far, which is also the next index to fill in
        ' every Concepto array.
        Dim iCtrlDetalle As Integer = 0

        ' These indexes are not reset per concept, so the taxes of all concepts are stored one
        ' after another.
        Dim iCtrlImpuestosRetenidos As Integer = 0
        Dim iCtrlImpuestosTrasladados As Integer = 0
        ' The part, customs, property account and complement counters run over all concepts, so
        ' each concept keeps its own entries, found later by Secuencia.
        Dim iPar As Integer = 0, iParIA As Integer = 0, iCtrlIA As Integer = 0
        Dim iCtrlCP As Integer = 0, iCtrlCC As Integer = 0

        Dim sFormatoImporteTotal As String = "##########0." & New String("0", Decimales)
        Dim sFormatoImporteUnitario As String = "##########0.000000"
        ' Quantities keep six decimals here, while the header and tax steps build a three-decimal
        ' quantity format of their own.
        Dim sFormatoCantidad As String = "##########0.000000"

        '-------------------------------------------------------------
        ' CARGAR LOS CONCEPTOS DEL COMPROBANTE
        '-------------------------------------------------------------
        If dsInformacion.Tables("CotizacionDetalle").Rows.Count > 0 Then

            ' Every Concepto, ConImpR and ConImpT array is reset to one empty slot, so nothing
            ' from a previous document survives.
            ReDim Concepto.Secuencia(iCtrlDetalle)
            ReDim Concepto.ClaveProdServ(iCtrlDetalle)
            ReDim Concepto.NoIdentificacion(iCtrlDetalle)
            ReDim Concepto.Cantidad(iCtrlDetalle)
            ReDim Concepto.ClaveUnidad(iCtrlDetalle)
            ReDim Concepto.Unidad(iCtrlDetalle)
            ReDim Concepto.Descripcion(iCtrlDetalle)
            ReDim Concepto.ValorUnitario(iCtrlDetalle)
            ReDim Concepto.Importe(iCtrlDetalle)
            ReDim Concepto.Descuento(iCtrlDetalle)

            ReDim ConImpR.Secuencia(iCtrlDetalle)
            ReDim ConImpR.Base(iCtrlDetalle)
            ReDim ConImpR.impuesto(iCtrlDetalle)
            ReDim ConImpR.TipoFactor(iCtrlDetalle)
            ReDim ConImpR.TasaOCuota(iCtrlDetalle)
            ReDim ConImpR.importe(iCtrlDetalle)

            ReDim ConImpR.ClaveImpuesto(iCtrlDetalle)
            ReDim ConImpR.Porcentaje(iCtrlDetalle)

            ReDim ConImpT.Secuencia(iCtrlDetalle)
            ReDim ConImpT.Base(iCtrlDetalle)
            ReDim ConImpT.impuesto(iCtrlDetalle)
            ReDim ConImpT.TipoFactor(iCtrlDetalle)
            ReDim ConImpT.TasaOCuota(iCtrlDetalle)
            ReDim ConImpT.importe(iCtrlDetalle)

            ReDim ConImpT.ClaveImpuesto(iCtrlDetalle)
            ReDim ConImpT.Porcentaje(iCtrlDetalle)

            For Each drDetalleCotizacion As DataRow In dsInformacion.Tables("CotizacionDetalle").Rows
                ' Rows whose Cantidad is not numeric, such as DBNull or text, add no concept and
                ' no taxes. The sub-entry block after this If still runs for them.
                If (IsNumeric(drDetalleCotizacion.Item("Cantidad"))) Then
                    '-------------------------------------------------------------
                    ' NUMERO UNICO DEL CONCEPTO EN EL COMPROBANTE
                    '-------------------------------------------------------------
                    ReDim Preserve Concepto.Secuencia(iCtrlDetalle)
                    ReDim Preserve Concepto.ClaveProdServ(iCtrlDetalle)
                    ReDim Preserve Concepto.NoIdentificacion(iCtrlDetalle)

                    ReDim Preserve Concepto.Cantidad(iCtrlDetalle)
                    ReDim Preserve Concepto.ClaveUnidad(iCtrlDetalle)
                    ReDim Preserve Concepto.Unidad(iCtrlDetalle)
                    ReDim Preserve Concepto.Descripcion(iCtrlDetalle)
                    ReDim Preserve Concepto.ValorUnitario(iCtrlDetalle)
                    ReDim Preserve Concepto.Importe(iCtrlDetalle)
                    ReDim Preserve Concepto.Descuento(iCtrlDetalle)

                    ' Secuencia is the key that every tax, part, pedimento, property and
                    ' complement entry uses to point back to this concept.
                    Concepto.Secuencia(iCtrlDetalle) = drDetalleCotizacion.Item("Secuencia")

                    '-------------------------------------------------------------
                    ' CLAVE DEL CATALOGO DE CLAVEPRODSER
                    '-------------------------------------------------------------
                    Concepto.ClaveProdServ(iCtrlDetalle) = drDetalleCotizacion.Item("ClaveProdServ").ToString.Trim

                    '-----------------------------------------
                    ' CLAVE DEL PRODUCTO EN EL ALMACEN EMISOR
                    '-----------------------------------------
                    Concepto.NoIdentificacion(iCtrlDetalle) = IIf(IsDBNull(drDetalleCotizacion.Item("Producto")), "", drDetalleCotizacion.Item("Producto").ToString.Trim)

                    '-----------------------------------------
                    ' CANTIDAD DEL PRODUCTO EN EL ALMACEN EMISOR
                    '-----------------------------------------
                    Concepto.Cantidad(iCtrlDetalle) = Format(drDetalleCotizacion.Item("Cantidad"), sFormatoCantidad)

                    '-------------------------------------------------------------
                    ' CLAVE DEL CATALOGO DE UNIDAD DE CFD
                    '-------------------------------------------------------------
                    Concepto.ClaveUnidad(iCtrlDetalle) = drDetalleCotizacion.Item("ClaveUnidad").ToString.Trim

                    Concepto.Unidad(iCtrlDetalle) = drDetalleCotizacion.Item("Unidad").ToString.Trim

                    '-----------------------------------------
                    ' DESCRIPCION DEL PRODUCTO EN EL ALMACEN EMISOR
                    '-----------------------------------------
                    Concepto.Descripcion(iCtrlDetalle) = IIf(IsDBNull(drDetalleCotizacion.Item("Descripcion")), "", drDetalleCotizacion.Item("Descripcion").ToString.Trim)

                    '------------------------------------------------------------------------
                    ' NOTA: EL PRECIO UNITARIO SE CARGA CON DECIMALES
                    '------------------------------------------------------------------------
                    Concepto.ValorUnitario(iCtrlDetalle) = Format(drDetalleCotizacion.Item("Precio unitario"), sFormatoImporteTotal)

                    '------------------------------------------------------------------------
                    ' NOTA: EL IMPORTE DEL CONCEPTO SE CARGA CON DECIMALES
                    ' PARA QUE EN CASO DE PRODUCTOS CON MAS DE 2 DECIMALES EN SU PRECIO
                    ' TENGA DECIMALES CONGRUENTES EN EL IMPORTE DEL CONCEPTO.
                    '------------------------------------------------------------------------
                    Concepto.Importe(iCtrlDetalle) = Format((drDetalleCotizacion.Item("Precio unitario") * _
                                                             drDetalleCotizacion.Item("Cantidad")), sFormatoImporteTotal)
                    '------------------------------------------------------------------------
                    ' NOTA: EL IMPORTE DE DESCUENTO DEL PRODUCTO EN EL ALMACEN EMISOR 
                    ' SE CARGA ACUMULADO
                    '------------------------------------------------------------------------
                    Concepto.Descuento(iCtrlDetalle) = Format(drDetalleCotizacion.Item("Importe de Descuento") * _
                                                               drDetalleCotizacion.Item("Cantidad"), sFormatoImporteTotal)

                    ' The whole tax table is scanned once per concept, and only rows with this
                    ' detail's Secuencia and a non-blank Impuesto are copied. A "Tipo de impuesto"
                    ' of "R" goes to retentions, and any other value goes to transfers.
                    If (dsInformacion.Tables("CotizacionImpuestos").Rows.Count > 0) Then
                        For Each drImpuestosDelDetalleCotizacion As DataRow In dsInformacion.Tables("CotizacionImpuestos").Rows
                            If (drImpuestosDelDetalleCotizacion.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia")) Then
                                ' A string compares greater than "" whenever it is non-empty, so
                                ' only rows whose trimmed Impuesto is blank are skipped.
                                If drImpuestosDelDetalleCotizacion.Item("Impuesto").ToString.Trim > "" Then
                                    If (drImpuestosDelDetalleCotizacion.Item("Tipo de impuesto") = "R") Then
                                        ReDim Preserve ConImpR.Secuencia(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.Base(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.impuesto(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.TipoFactor(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.TasaOCuota(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.importe(iCtrlImpuestosRetenidos)

                                        ReDim Preserve ConImpR.ClaveImpuesto(iCtrlImpuestosRetenidos)
                                        ReDim Preserve ConImpR.Porcentaje(iCtrlImpuestosRetenidos)

                                        ConImpR.Secuencia(iCtrlImpuestosRetenidos) = (drDetalleCotizacion.Item("Secuencia"))
                                        ConImpR.Base(iCtrlImpuestosRetenidos) = Format(drImpuestosDelDetalleCotizacion.Item("Base"), sFormatoImporteTotal)

                                        ConImpR.impuesto(iCtrlImpuestosRetenidos) = drImpuestosDelDetalleCotizacion.Item("Impuesto")
                                        ConImpR.TipoFactor(iCtrlImpuestosRetenidos) = drImpuestosDelDetalleCotizacion.Item("TipoFactor")
                                        ' The stored rate is a percentage. Tasa 16 becomes 0.16
                                        ' and is written as "0.160000" with the six-decimal
                                        ' format.
                                        ConImpR.TasaOCuota(iCtrlImpuestosRetenidos) = Format(drImpuestosDelDetalleCotizacion.Item("Tasa") / 100, sFormatoImporteUnitario)
                                        ConImpR.importe(iCtrlImpuestosRetenidos) = Format(drImpuestosDelDetalleCotizacion.Item("Importe"), sFormatoImporteTotal)

                                        ConImpR.ClaveImpuesto(iCtrlImpuestosRetenidos) = drImpuestosDelDetalleCotizacion.Item("ClaveImpuesto")
                                        ConImpR.Porcentaje(iCtrlImpuestosRetenidos) = drImpuestosDelDetalleCotizacion.Item("Porcentaje")

                                        ' Advanced only after a retention is stored, so the arrays
                                        ' hold no gaps.
                                        iCtrlImpuestosRetenidos = iCtrlImpuestosRetenidos + 1
                                    Else
                                        ReDim Preserve ConImpT.Secuencia(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.Base(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.impuesto(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.TipoFactor(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.TasaOCuota(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.importe(iCtrlImpuestosTrasladados)

                                        ReDim Preserve ConImpT.ClaveImpuesto(iCtrlImpuestosTrasladados)
                                        ReDim Preserve ConImpT.Porcentaje(iCtrlImpuestosTrasladados)

                                        ConImpT.Secuencia(iCtrlImpuestosTrasladados) = (drDetalleCotizacion.Item("Secuencia"))
                                        ConImpT.Base(iCtrlImpuestosTrasladados) = Format(drImpuestosDelDetalleCotizacion.Item("Base"), sFormatoImporteTotal)

                                        ConImpT.impuesto(iCtrlImpuestosTrasladados) = drImpuestosDelDetalleCotizacion.Item("Impuesto")
                                        ' CargaInformacionDeImpuestos groups transfers by
                                        ' comparing TipoFactor as text, so trimming keeps equal
                                        ' factors in one group.
                                        ConImpT.TipoFactor(iCtrlImpuestosTrasladados) = drImpuestosDelDetalleCotizacion.Item("TipoFactor").ToString.Trim
                                        ' Same percentage-to-fraction step as for retentions. This
                                        ' formatted text is also part of the grouping key in the
                                        ' tax step.
                                        ConImpT.TasaOCuota(iCtrlImpuestosTrasladados) = Format(drImpuestosDelDetalleCotizacion.Item("Tasa") / 100, sFormatoImporteUnitario)
                                        ConImpT.importe(iCtrlImpuestosTrasladados) = Format(drImpuestosDelDetalleCotizacion.Item("Importe"), sFormatoImporteTotal)

                                        ConImpT.ClaveImpuesto(iCtrlImpuestosTrasladados) = drImpuestosDelDetalleCotizacion.Item("ClaveImpuesto")
                                        ConImpT.Porcentaje(iCtrlImpuestosTrasladados) = drImpuestosDelDetalleCotizacion.Item("Porcentaje")

                                        ' Advanced only after a transfer is stored, matching the
                                        ' retention counter.
                                        iCtrlImpuestosTrasladados = iCtrlImpuestosTrasladados + 1
                                    End If 'If (drImpuestosDelDetalleCotizacion.Item("Tipo de impuesto") = "R") Then
                                End If
                            End If 'If (drImpuestosDelDetalleCotizacion.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia")) Then
                        Next
                    End If 'If (dsInformacion.Tables("CotizacionImpuestos").Rows.Count > 0) Then

                    ' Advanced only for numeric rows, so the concept arrays stay dense even when
                    ' detail rows are skipped.
                    iCtrlDetalle = iCtrlDetalle + 1
                End If  'If (IsNumeric(drDetalleCotizacion.Item("Cantidad"))) Then

                ' This block runs once for every detail row. The Parte rows of the current
                ' detail's Secuencia with a positive Importe are added after the parts of earlier
                ' concepts.
                Dim bExisteTabla As Boolean = False
                '----------------------------------------------------------------------------
                ' CARGAR LAS PARTES DE CADA CONCEPTO CUANDO VIENEN DOS O MAS CONCEPTOS 
                '----------------------------------------------------------------------------
                For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i1).TableName = "Parte" Then
                        bExisteTabla = True
                        Exit For
                    End If
                Next

                If bExisteTabla Then
                    If dsInformacion.Tables("Parte").Rows.Count > 0 Then
                        ' Pre-sizing to iPar ensures the part arrays exist before the first match.
                        ' When nothing matches, the slot at iPar stays empty until a matching part
                        ' of a later concept fills it.
                        ReDim Preserve ConPT.Secuencia(iPar)
                        ReDim Preserve ConPT.ClaveProdServ(iPar)
                        ReDim Preserve ConPT.NoIdentificacion(iPar)
                        ReDim Preserve ConPT.Cantidad(iPar)
                        ReDim Preserve ConPT.Unidad(iPar)
                        ReDim Preserve ConPT.Descripcion(iPar)
                        ReDim Preserve ConPT.ValorUnitario(iPar)
                        ReDim Preserve ConPT.Importe(iPar)
                        For Each drParte As DataRow In dsInformacion.Tables("Parte").Rows
                            ' A part is copied when its Importe is positive and its Secuencia
                            ' equals the current detail's. And evaluates both sides, so both
                            ' fields are read for every row.
                            If drParte.Item("Importe") > 0 And drParte.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") Then
                                ReDim Preserve ConPT.Secuencia(iPar)
                                ReDim Preserve ConPT.ClaveProdServ(iPar)
                                ReDim Preserve ConPT.NoIdentificacion(iPar)
                                ReDim Preserve ConPT.Cantidad(iPar)
                                ReDim Preserve ConPT.Unidad(iPar)
                                ReDim Preserve ConPT.Descripcion(iPar)
                                ReDim Preserve ConPT.ValorUnitario(iPar)
                                ReDim Preserve ConPT.Importe(iPar)
                                ' Part fields are copied as read, without the trimming applied to
                                ' concept fields.
                                ConPT.Secuencia(iPar) = (drDetalleCotizacion.Item("Secuencia"))
                                ConPT.ClaveProdServ(iPar) = drParte.Item("ClaveProdServ")
                                ConPT.NoIdentificacion(iPar) = drParte.Item("NoIdentificacion")
                                ' Part quantity uses six decimals, so Cantidad 2.5 gives
                                ' "2.500000". ValorUnitario and Importe use the Decimales format.
                                ConPT.Cantidad(iPar) = Format(drParte.Item("Cantidad"), sFormatoCantidad)
                                ConPT.Unidad(iPar) = drParte.Item("Unidad")
                                ConPT.Descripcion(iPar) = drParte.Item("Descripcion")
                                ConPT.ValorUnitario(iPar) = Format(drParte.Item("ValorUnitario"), sFormatoImporteTotal)
                                ConPT.Importe(iPar) = Format(drParte.Item("Importe"), sFormatoImporteTotal)

                                '----------------------------------------------------------------------------
                                ' CARGAR LAS INFORMACION DE ADUANA DE LA PARTE
                                '----------------------------------------------------------------------------

                                bExisteTabla = False
                                ' The table-name scan is repeated for each copied part, and it
                                ' reuses bExisteTabla, which was just cleared.
                                For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
                                    If dsInformacion.Tables(i1).TableName = "ParteIA" Then
                                        bExisteTabla = True
                                        Exit For
                                    End If
                                Next
                                ' The ParteIA rows of this part, with its Secuencia and Parte and
                                ' a positive Pedimento, are stamped with the current detail's
                                ' Secuencia, the same as its parts.
                                If bExisteTabla Then
                                    If dsInformacion.Tables("ParteIA").Rows.Count > 0 Then
                                        ReDim Preserve ConPTIA.Secuencia(iParIA)
                                        ReDim Preserve ConPTIA.NumeroPedimento(iParIA)
                                        For Each drParteIA As DataRow In dsInformacion.Tables("ParteIA").Rows
                                            ' Matching on both Secuencia and Parte keeps the
                                            ' pedimentos of two parts of one concept apart during
                                            ' the scan. The stored entry records only the
                                            ' concept's Secuencia.
                                            If drParteIA.Item("Pedimento") > 0 And drParteIA.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") And drParteIA.Item("Parte") = drParte.Item("Parte") Then
                                                ReDim Preserve ConPTIA.Secuencia(iParIA)
                                                ReDim Preserve ConPTIA.NumeroPedimento(iParIA)
                                                ConPTIA.Secuencia(iParIA) = (drDetalleCotizacion.Item("Secuencia"))
                                                ConPTIA.NumeroPedimento(iParIA) = drParteIA.Item("Pedimento")
                                                iParIA = iParIA + 1
                                            End If
                                        Next 'For Each drParteIA As DataRow In dsInformacion.Tables("ParteIA").Rows
                                    End If 'If dsInformacion.Tables("ParteIA").Rows.Count > 0 Then
                                End If 'If bExisteTabla Then

                                ' Counted once per copied part, after its pedimentos, so iPar ends
                                ' as the number of parts written across all concepts.
                                iPar = iPar + 1
                            End If 'If drParte.Item("Importe") > 0 And drParte.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") Then
                        Next 'For Each drParte As DataRow In dsInformacion.Tables("Parte").Rows
                    End If 'If dsInformacion.Tables("Parte").Rows.Count > 0 Then

                    '----------------------------------------------------------------------------
                    ' CARGAR LAS INFORMACION DE ADUANA DE CADA CONCEPTO
                    '----------------------------------------------------------------------------

                    bExisteTabla = False
                    ' This concept-level pedimento scan sits inside the Parte-table check, so it
                    ' runs only when the DataSet also has a Parte table. bExisteTabla is cleared
                    ' first because the part loop may have left it set by the ParteIA check.
                    For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
                        If dsInformacion.Tables(i1).TableName = "InformacionAduanera" Then
                            bExisteTabla = True
                            Exit For
                        End If
                    Next
                    If bExisteTabla Then
                        If dsInformacion.Tables("InformacionAduanera").Rows.Count > 0 Then
                            ReDim Preserve ConIA.Secuencia(iCtrlIA)
                            ReDim Preserve ConIA.NumeroPedimento(iCtrlIA)
                            For Each drInformacionAduanera As DataRow In dsInformacion.Tables("InformacionAduanera").Rows
                                ' Only a positive Pedimento for this concept's Secuencia is
                                ' copied. Zero and negative values are passed over.
                                If drInformacionAduanera.Item("Pedimento") > 0 And drInformacionAduanera.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") Then
                                    ReDim Preserve ConIA.Secuencia(iCtrlIA)
                                    ReDim Preserve ConIA.NumeroPedimento(iCtrlIA)
                                    ConIA.Secuencia(iCtrlIA) = (drDetalleCotizacion.Item("Secuencia"))
                                    ConIA.NumeroPedimento(iCtrlIA) = drInformacionAduanera.Item("Pedimento")
                                    iCtrlIA = iCtrlIA + 1
                                End If
                            Next
                        End If 'If dsInformacion.Tables("InformacionAduanera").Rows.Count > 0 Then
                    End If 'If bExisteTabla Then
                End If 'If bExisteTabla Then

                '----------------------------------------------------------------------------
                ' CARGAR LAS CUENTAS PREDIALES DE CADA CONCEPTO
                '----------------------------------------------------------------------------

                bExisteTabla = False
                ' Unlike the pedimento scan above, this check runs for every detail row whether or
                ' not a Parte table exists.
                For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i1).TableName = "CuentaPredial" Then
                        bExisteTabla = True
                        Exit For
                    End If
                Next
                If bExisteTabla Then
                    If dsInformacion.Tables("CuentaPredial").Rows.Count > 0 Then
                        ReDim Preserve ConCP.Secuencia(iCtrlCP)
                        ReDim Preserve ConCP.Numero(iCtrlCP)
                        For Each drCuentaPredial As DataRow In dsInformacion.Tables("CuentaPredial").Rows
                            ' NumeroCP must be positive and belong to this Secuencia, and it is
                            ' stored as read.
                            If drCuentaPredial.Item("NumeroCP") > 0 And drCuentaPredial.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") Then
                                ReDim Preserve ConCP.Secuencia(iCtrlCP)
                                ReDim Preserve ConCP.Numero(iCtrlCP)
                                ConCP.Secuencia(iCtrlCP) = (drDetalleCotizacion.Item("Secuencia"))
                                ConCP.Numero(iCtrlCP) = drCuentaPredial.Item("NumeroCP")
                                iCtrlCP = iCtrlCP + 1
                            End If
                        Next
                    End If 'If dsInformacion.Tables("CuentaPredial").Rows.Count > 0 Then
                End If 'If bExisteTabla Then

                '----------------------------------------------------------------------------
                ' CARGAR LOS COMPLEMENTOS DEL CONCEPTO DE CADA CONCEPTO
                '----------------------------------------------------------------------------

                bExisteTabla = False
                For i1 As Integer = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables(i1).TableName = "ComplementoConcepto" Then
                        bExisteTabla = True
                        Exit For
                    End If
                Next
                If bExisteTabla Then
                    If dsInformacion.Tables("ComplementoConcepto").Rows.Count > 0 Then
                        ReDim Preserve ConCC.Secuencia(iCtrlCC)
                        ReDim Preserve ConCC.ComplementoConcepto(iCtrlCC)
                        For Each drComplementoConcepto As DataRow In dsInformacion.Tables("ComplementoConcepto").Rows
                            ' Only rows with a Complemento greater than 0 for this Secuencia are
                            ' kept. The value is stored as read.
                            If drComplementoConcepto.Item("Complemento") > 0 And drComplementoConcepto.Item("Secuencia") = drDetalleCotizacion.Item("Secuencia") Then
                                ReDim Preserve ConCC.Secuencia(iCtrlCC)
                                ReDim Preserve ConCC.ComplementoConcepto(iCtrlCC)
                                ConCC.Secuencia(iCtrlCC) = (drDetalleCotizacion.Item("Secuencia"))
                                ConCC.ComplementoConcepto(iCtrlCC) = drComplementoConcepto.Item("Complemento")
                                iCtrlCC = iCtrlCC + 1
                            End If
                        Next
                    End If 'If dsInformacion.Tables("ComplementoConcepto").Rows.Count > 0 Then
                End If 'If bExisteTabla Then
            Next

        End If
    End Sub

    ''' <summary>
    ''' Builds the document-level tax lists from the concept-level ones. Every retention entry is
    ''' copied one to one. Transfers are merged so that one entry exists per distinct combination of
    ''' tax key, TipoFactor and TasaOCuota, with their amounts added. The two total fields are only
    ''' zeroed here, and the call that follows writes the real totals.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String, ByVal SRV As String, _
                                            ByVal ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                            ByVal ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                            ByRef Impuestos As Comprobante3_3.Impuestos3_3, _
                                            ByRef ImpR As Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                            ByRef ImpT As Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                            ByVal Decimales As Integer)

        Dim iCtrlImpuestosRetenidos As Integer = 0
        Dim iCtrlImpuestosTrasladados As Integer = 0

        ' With Decimales = 2 the single-entry amounts below are written as, for example, "16.00".
        Dim sFormatoImporteTotal As String = "##########0." & New String("0", Decimales)
        Dim sFormatoImporteUnitario As String = "##########0.000000"
        Dim sFormatoCantidad As String = "##########0.000"

        Impuestos.TotalImpuestosRetenidos = Format(0, sFormatoImporteTotal)
        Impuestos.TotalImpuestosTrasladados = Format(0, sFormatoImporteTotal)

        ' Both lists are reset to one slot so entries from a previous document do not remain.
        ReDim ImpR.Secuencia(iCtrlImpuestosRetenidos)
        ReDim ImpR.Impuesto(iCtrlImpuestosRetenidos)
        ReDim ImpR.Importe(iCtrlImpuestosRetenidos)

        ReDim ImpT.Secuencia(iCtrlImpuestosTrasladados)
        ReDim ImpT.Impuesto(iCtrlImpuestosTrasladados)
        ReDim ImpT.TipoFactor(iCtrlImpuestosTrasladados)
        ReDim ImpT.TasaOCuota(iCtrlImpuestosTrasladados)
        ReDim ImpT.Importe(iCtrlImpuestosTrasladados)

        '------------------------------------------------------------------------
        ' CARGA CADA UNO DE LOS IMPUESTOS RETENIDOS AL ARREGLO CORRESPONDIENTE
        '------------------------------------------------------------------------
        For iInd1 As Integer = 0 To UBound(ConImpR.Base)
            ' Retentions are not grouped: three concept retentions give three entries, each
            ' keeping its concept's Secuencia.
            ReDim Preserve ImpR.Secuencia(iCtrlImpuestosRetenidos)
            ReDim Preserve ImpR.Impuesto(iCtrlImpuestosRetenidos)
            ReDim Preserve ImpR.Importe(iCtrlImpuestosRetenidos)

            ImpR.Secuencia(iCtrlImpuestosRetenidos) = ConImpR.Secuencia(iInd1)
            ImpR.Impuesto(iCtrlImpuestosRetenidos) = ConImpR.impuesto(iInd1)
            ImpR.Importe(iCtrlImpuestosRetenidos) = Format(ConImpR.importe(iInd1), sFormatoImporteTotal)

            iCtrlImpuestosRetenidos = iCtrlImpuestosRetenidos + 1
        Next

        '------------------------------------------------------------------------
        ' CARGA CADA UNO DE LOS IMPUESTOS TRASLADADOS AL ARREGLO CORRESPONDIENTE 
        '------------------------------------------------------------------------
        Dim dTotal As Decimal
        ' Worked case: transfers with the same key, TipoFactor and "0.160000" and amounts 16.00
        ' and 8.00 become one ImpT entry of 24. A third transfer at "0.080000" opens a second
        ' entry.
        For iInd1 As Integer = 0 To UBound(ConImpT.Base)
            '-------------------------------
            dTotal = 0
            Dim iPos As Integer = -1
            ' Linear search over the entries built so far. The key taken from the concept entry is
            ' its ClaveImpuesto, not its impuesto field, and the rate is compared as formatted
            ' text.
            For iInd2 As Integer = 0 To UBound(ImpT.TasaOCuota)
                If (ImpT.Impuesto(iInd2) = ConImpT.ClaveImpuesto(iInd1)) And
                    (ImpT.TipoFactor(iInd2) = ConImpT.TipoFactor(iInd1)) And
                    (ImpT.TasaOCuota(iInd2) = ConImpT.TasaOCuota(iInd1)) Then
                    iPos = iInd2
                    Exit For
                End If
            Next
            If iPos >= 0 Then
                ' The stored text is converted to Decimal, the new amount is added, and the
                ' Decimal is written back. This merged sum is not reformatted with Decimales.
                dTotal = ImpT.Importe(iPos)
                dTotal += ConImpT.importe(iInd1)
                ImpT.Importe(iPos) = dTotal
            Else
                ReDim Preserve ImpT.Secuencia(iCtrlImpuestosTrasladados)
                ReDim Preserve ImpT.Impuesto(iCtrlImpuestosTrasladados)
                ReDim Preserve ImpT.TipoFactor(iCtrlImpuestosTrasladados)
                ReDim Preserve ImpT.TasaOCuota(iCtrlImpuestosTrasladados)
                ReDim Preserve ImpT.Importe(iCtrlImpuestosTrasladados)

                ' Secuencia here is the entry's own position (0, 1, 2 ...), not a concept
                ' Secuencia.
                ImpT.Secuencia(iCtrlImpuestosTrasladados) = iCtrlImpuestosTrasladados
                ImpT.Impuesto(iCtrlImpuestosTrasladados) = ConImpT.ClaveImpuesto(iInd1)
                ImpT.TipoFactor(iCtrlImpuestosTrasladados) = ConImpT.TipoFactor(iInd1)
                ImpT.TasaOCuota(iCtrlImpuestosTrasladados) = Format(ConImpT.TasaOCuota(iInd1), sFormatoImporteUnitario)
                ImpT.Importe(iCtrlImpuestosTrasladados) = Format(ConImpT.importe(iInd1), sFormatoImporteTotal)
                iCtrlImpuestosTrasladados = iCtrlImpuestosTrasladados + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recomputes the header amounts from the concepts instead of the quote totals. SubTotal is the
    ''' sum of concept Importe, Descuento is the sum of concept Descuento, and Total is SubTotal
    ''' minus Descuento plus transfers minus retentions. Types P and T get zeros. The two tax totals
    ''' are set from the concept-level sums for every type.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As Comprobante3_3, _
                                                  ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3, _
                                                  ByRef Impuestos As Comprobante3_3.Impuestos3_3, _
                                                  ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3, _
                                                  ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, _
                                                  ByVal Decimales As Integer)

        Dim dGlobalDeImporteDeVenta As Decimal = 0
        Dim dGlobalImporteDeDescuento As Decimal = 0
        Dim dGlobalTotalDeImpuestosRetenidos As Decimal = 0
        Dim dGlobalTotalDeImpuestosTrasladados As Decimal = 0
        Dim dImporteRetenido As Decimal = 0

        Dim sFormatoImporteTotal As String = "##########0." & New String("0", Decimales)
        Dim sFormatoImporteUnitario As String = "##########0.000000"
        Dim sFormatoCantidad As String = "##########0.000000"

        '-----------------------------------------------------------------------
        ' CALCULA EL SUBTOTAL Y EL DESCUENTO DEL COMPROBANTE (IMPORTE DE VENTA)
        '-----------------------------------------------------------------------
        For iInd1 As Integer = 0 To UBound(Concepto.Importe)
            ' Concept amounts are text already rounded to Decimales, converted back to Decimal
            ' here, so the sum matches the amounts the concepts show.
            dGlobalDeImporteDeVenta = dGlobalDeImporteDeVenta + Concepto.Importe(iInd1)

            dGlobalImporteDeDescuento = dGlobalImporteDeDescuento + Concepto.Descuento(iInd1)
        Next

        '-----------------------------------------------------------------------
        ' CALCULA LOS IMPUESTOS RETENIDOS DEL COMPROBANTE
        '-----------------------------------------------------------------------
        For iInd1 As Integer = 0 To UBound(ConImpR.Base)
            ' Retentions are summed from the concept-level list, so the total does not depend on
            ' how the tax step grouped entries.
            dGlobalTotalDeImpuestosRetenidos += ConImpR.importe(iInd1)
        Next

        '-----------------------------------------------------------------------
        ' CALCULA LOS IMPUESTOS TRASLADADOS DEL COMPROBANTE
        '-----------------------------------------------------------------------
        For iInd1 As Integer = 0 To UBound(ConImpT.Base)
            ' Transfers are likewise summed from the concept-level entries, before any grouping.
            dGlobalTotalDeImpuestosTrasladados += ConImpT.importe(iInd1)
        Next

        ' Worked case for other types: SubTotal 100.00, Descuento 10.00, transfers 14.40 and
        ' retentions 0 give a Total of "104.40".
        If (Comprobante.TipoDeComprobante = "P") Or (Comprobante.TipoDeComprobante = "T") Then
            Comprobante.SubTotal = Format(0, sFormatoImporteTotal)
            Comprobante.Descuento = Format(0, sFormatoImporteTotal)
            Comprobante.Total = Format(0, sFormatoImporteTotal)
        Else
            Comprobante.SubTotal = Format(dGlobalDeImporteDeVenta, sFormatoImporteTotal)
            Comprobante.Descuento = Format(dGlobalImporteDeDescuento, sFormatoImporteTotal)
            '-----------------------------------------------------------------------
            ' AGREGAR FORMULA DE CALCULO DEL TOTAL DEL COMPROBANTE
            '-----------------------------------------------------------------------
            Comprobante.Total = Format((dGlobalDeImporteDeVenta - dGlobalImporteDeDescuento + dGlobalTotalDeImpuestosTrasladados - dGlobalTotalDeImpuestosRetenidos), sFormatoImporteTotal)
        End If
        '-----------------------------------------------------------------------
        ' IMPUESTOS DEL COMPROBANTE
        '-----------------------------------------------------------------------
        Impuestos.TotalImpuestosRetenidos = Format(dGlobalTotalDeImpuestosRetenidos, sFormatoImporteTotal)
        Impuestos.TotalImpuestosTrasladados = Format(dGlobalTotalDeImpuestosTrasladados, sFormatoImporteTotal)
    End Sub

    ''' <summary>
    ''' Sets the complement version and clears UUID, stamp date, certifier RFC, legend, both seals
    ''' and the certificate number. Nothing from a structure reused from an earlier document
    ''' therefore survives into this one.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As Comprobante3_3.Complementos3_3)

        '-------------------------------------------------------------
        ' CARGA LA VERSION DEL COMPLEMENTO
        '-------------------------------------------------------------
        Complemento.Version = cV33_Version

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
