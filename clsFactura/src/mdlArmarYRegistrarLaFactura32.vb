''' <summary>
''' Fills the caller's invoice structures from a DataSet holding one sale with its store, emitter
''' store, customer, payment, line-item and tax tables, and returns an integer status code.
''' ArmarYRegistrarLaFactura32 first works out which store number is the emitter. Only if that
''' succeeds does it run the private loaders in a fixed order: header, emitter, issued-at place,
''' receiver, line items, taxes, complement and, when the store row asks for it, the addenda. The
''' issued-at loader compares its fields with the Emisor and DF values the emitter loader has just
''' written, so that order must hold. Folio and serie come from a database call through
''' evdeRia.clsMantAlmacenes, which shows a message box when it fails. The line-item and tax loaders
''' append to arrays inside the structures instead of replacing them.
''' </summary>
Module mdlArmarYRegistrarLaFactura32

    ''' <summary>
    ''' Returns 0 on success, 1 when the Almacen table has no rows, 2 when no emitter store can be
    ''' resolved, or 7 when folio and serie cannot be obtained. CodError is set only for codes 1 and
    ''' 2, and MsgError is set for codes 1, 2 and 7. Every structure is passed ByRef and filled in
    ''' place, so the caller sees partial results when a later step stops early. The Almacen
    ''' parameter is used only in the error text, because the loaders read store numbers from the
    ''' DataSet.
    ''' </summary>
    Function ArmarYRegistrarLaFactura32(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                        ByVal TipoDeComprobante As String, _
                                        ByVal dsInformacion As DataSet, _
                                        ByRef Comprobante As mdlCFDI3_2.Comprobante3_2, _
                                        ByRef Emisor As mdlCFDI3_2.Comprobante3_2.Emisor3_2, _
                                        ByRef Expedido As mdlCFDI3_2.Comprobante3_2.Emisor3_2.ExpedidoEn3_2, _
                                        ByRef DF As mdlCFDI3_2.Comprobante3_2.Emisor3_2.DomicilioFiscal3_2, _
                                        ByRef Receptor As mdlCFDI3_2.Comprobante3_2.Receptor3_2, _
                                        ByRef RF As mdlCFDI3_2.Comprobante3_2.Emisor3_2.RegimenFiscal3_2, _
                                        ByRef D As mdlCFDI3_2.Comprobante3_2.Receptor3_2.Domicilio3_2, _
                                        ByRef Con As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2, _
                                        ByRef ConIA As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.InformacionAduanera3_2, _
                                        ByRef ConCP As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.CuentaPredial3_2, _
                                        ByRef ConCC As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.ComplementoConcepto3_2, _
                                        ByRef ConPT As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2, _
                                        ByRef PTIA As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.Parte3_2.InformacionAduanera3_2, _
                                        ByRef Impuestos As mdlCFDI3_2.Comprobante3_2.Impuestos3_2, _
                                        ByRef ImpRet As mdlCFDI3_2.Comprobante3_2.Impuestos3_2.Retenciones3_2.Retencion3_2, _
                                        ByRef ImpTra As mdlCFDI3_2.Comprobante3_2.Impuestos3_2.Traslados3_2.Traslado3_2, _
                                        ByRef Complemento As mdlCFDI3_2.Comprobante3_2.Complemento3_2, _
                                        ByRef CodError As String, _
                                        ByRef MsgError As String) As Integer

        ' Holds the status code and also gates each later stage, since every stage runs only while
        ' it is still 0.
        Dim intError As Integer = 0
        ' Zero means "no emitter resolved", and the checks below rely on that. For that reason a
        ' row whose Almacen value is 0 cannot be chosen as emitter.
        Dim AlmacenEmisor As Integer = 0

        Dim NumCtaPago As Object = Nothing
        Dim TipoCambio As Decimal = 0D
        Dim Moneda As String = ""
        'VARIABLES PARA OBTENER EL FOLIO Y LA SERIE
        Dim SerieFact As String
        Dim FolioFact As Integer


        ' Only row 0 of the Almacen table is used, both here and in the loaders; it is the store
        ' the sale belongs to.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' When the store's Expedidor flag is set, the emitter is looked up in the
            ' AlmacenEmisor table; otherwise the store itself is the emitter.
            If CBool(dsInformacion.Tables("Almacen").Rows(0)("Expedidor")) Then
                If dsInformacion.Tables("AlmacenEmisor").Rows.Count > 0 Then
                    Dim rowE As DataRow
                    ' The first AlmacenEmisor row flagged Emisor is used. If none is flagged,
                    ' AlmacenEmisor stays 0 and error 2 is returned.
                    For Each rowE In dsInformacion.Tables("AlmacenEmisor").Rows
                        If CBool(rowE("Emisor")) Then
                            ' The column value is assigned to an Integer through late binding, so
                            ' a null Almacen in the flagged row raises an exception instead of
                            ' returning a code.
                            AlmacenEmisor = rowE("Almacen")
                            Exit For
                        End If
                    Next
                    If AlmacenEmisor = 0 Then
                        CodError = "ERR.EMISOR"
                        MsgError = "No se ha podido obtener la informacion del Almacen Emisor. Notifique a su administrador de sistema."
                        intError = 2
                    End If
                Else
                    ' An empty AlmacenEmisor table gives the same code 2 as a table with no
                    ' flagged row.
                    CodError = "ERR.EMISOR"
                    MsgError = "No se ha podido obtener la informacion del Almacen Emisor. Notifique a su administrador de sistema."
                    intError = 2
                End If
            Else
                ' A store that is not an Expedidor issues its own invoices, so its own number is
                ' the emitter.
                AlmacenEmisor = dsInformacion.Tables("Almacen").Rows(0)("Almacen")
            End If
        Else
            ' Code 1 skips every later stage, so none of the ByRef structures is touched.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            intError = 1
        End If

        If intError = 0 Then
            ' The header is loaded first because it fetches the folio and serie. If that fetch
            ' returns 7, the emitter, receiver, line and tax structures stay as the caller passed
            ' them.
            intError = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Consecutivo, MsgError)
            If intError = 0 Then
                '==========================================================================================
                '=================================        EMISOR        ===================================
                '==========================================================================================
                If CBool(dsInformacion.Tables("Almacen").Rows(0)("Expedidor")) Then
                    If dsInformacion.Tables("AlmacenEmisor").Rows.Count > 0 Then
                        CargaInformaciondelEmisor(dsInformacion, "AlmacenEmisor", AlmacenEmisor, Emisor, DF, RF)
                    Else
                        CargaInformaciondelEmisor(dsInformacion, "Almacen", AlmacenEmisor, Emisor, DF, RF)
                    End If
                Else
                    CargaInformaciondelEmisor(dsInformacion, "Almacen", AlmacenEmisor, Emisor, DF, RF)
                End If
                '==========================================================================================
                '=================================       EXPEDIDO       ===================================
                '==========================================================================================
                CargaInformacionDeExpedido(dsInformacion, Expedido, Emisor, DF)
                '==========================================================================================
                '=================================        RECEPTOR      ===================================
                '==========================================================================================
                CargaInformacionDelReceptor(dsInformacion, Receptor, D)
                '==========================================================================================
                '================================        CONCEPTOS      ===================================
                '==========================================================================================
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Con, ConCP)
                '==========================================================================================
                '===============================        IMPUESTOS       ===================================
                '==========================================================================================
                CargaInformacionDeImpuestos(BDD, SRV, dsInformacion, Impuestos, ImpRet, ImpTra)
                '==========================================================================================
                '===============================      COMPLEMENTOS      ===================================
                '==========================================================================================
                CargaInformacionDeComplemento(Complemento)
                '==========================================================================================
                '==================================        ADENDAS       ==================================
                '==========================================================================================
                If CBool(dsInformacion.Tables("Almacen").Rows(0)("Sat Capturar Adendas")) Then
                    CargaInformacionDeAdenda()
                End If
            End If
        End If

        Return intError

    End Function
    ''' <summary>
    ''' Fills the header fields from row 0 of Venta and returns 0, or 7 when ObtenerFolioYSerie
    ''' fails. In that case Comprobante is left untouched and only MsgError is set.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Comprobante As mdlCFDI3_2.Comprobante3_2, ByVal TipoDeComprobante As String, ByVal Consecutivo As Integer, ByRef MsgError As String) As Integer
        Dim intError As Integer = 0
        ' ObtenerMetodoDePago receives this variable ByRef but never assigns it, so
        ' Comprobante.NumCtaPago ends up with this default text.
        Dim NumCtaPago As Object = "NO IDENTIFICADA"
        ' ObtenerDatosTipoDeCambio overwrites both this and Moneda before they are used.
        Dim TipoCambio As Decimal = 1D
        Dim Moneda As Object = "MXN"
        'VARIABLES PARA OBTENER EL FOLIO Y LA SERIE
        Dim SerieFact As String = "Sin Serie"
        Dim FolioFact As Integer = 0

        Dim FolioD As Object = Nothing
        Dim SerieD As Object = Nothing
        Dim FechaD As Object = Nothing
        Dim MontoD As Object = Nothing


        ' The folio counter is chosen by the Almacen and Caja of the Venta row, not by the store
        ' and register numbers passed to the public function.
        If ObtenerFolioYSerie(BDD, SRV, dsInformacion.Tables("Venta").Rows(0)("Almacen"), dsInformacion.Tables("Venta").Rows(0)("Caja"), FolioFact, SerieFact) Then
            Comprobante.version = mdlCFDI3_2.v32_Version
            Comprobante.serie = SerieFact
            Comprobante.folio = FolioFact
            ' Slashes in the sale-date text become dashes, and then "T" and the trimmed sale-time
            ' text are appended. The result's exact form therefore depends on how those columns
            ' render as text.
            Comprobante.fecha = Replace(dsInformacion.Tables("Venta").Rows(0)("Fecha de venta").ToString.Trim(), "/", "-") & "T" & dsInformacion.Tables("Venta").Rows(0)("Hora de venta").ToString.Trim
            ' The seal and certificate fields are left empty here; no code in this module fills
            ' them.
            Comprobante.sello = ""
            ' ObtenerFormaDePago gets the Consecutivo the caller passed to ArmarYRegistrarLaFactura32.
            Comprobante.formaDePago = ObtenerFormaDePago(dsInformacion.Tables("Venta").Rows(0)("Numero de pagos"), Consecutivo)

            Comprobante.noCertificado = dsInformacion.Tables("Almacen").Rows(0)("NoCertificado").ToString.Trim
            Comprobante.certificado = ""
            Comprobante.condicionesDePago = dsInformacion.Tables("Venta").Rows(0)("Condiciones de pago").ToString.Trim
            ' The "##########.000000" format always gives six decimals and drops a zero integer
            ' part. For example, 1234.5 becomes "1234.500000" and 0.5 becomes ".500000".
            Comprobante.subTotal = Format(oProcGenerales.ConvierteADouble(dsInformacion.Tables("Venta").Rows(0)("Global de importe de venta")), "##########.000000")
            Comprobante.descuento = Format(oProcGenerales.ConvierteADouble(dsInformacion.Tables("Venta").Rows(0)("Global importe de descuento")), "##########.000000")
            Comprobante.motivoDescuento = ""

            ' This always writes "MXN" and 1, so TipoCambio becomes 1 and Moneda becomes "MXN" on
            ' the next two lines.
            ObtenerDatosTipoDeCambio(dsInformacion, Moneda, TipoCambio)
            Comprobante.TipoCambio = IIf(TipoCambio = 0, "", TipoCambio)
            Comprobante.Moneda = IIf(IsDBNull(Moneda), "", Moneda)
            ' The four Venta columns are added as raw values before ConvierteADouble runs. For
            ' example, 100 + 0 + 0 + 16 gives 116, which is formatted as "116.000000".
            Comprobante.total = Format(oProcGenerales.ConvierteADouble(dsInformacion.Tables("Venta").Rows(0)("Global de importe de venta") + dsInformacion.Tables("Venta").Rows(0)("Global de aportacion excenta") + dsInformacion.Tables("Venta").Rows(0)("Total de impuestos retenidos") + dsInformacion.Tables("Venta").Rows(0)("Total de impuestos trasladados")), "##########.000000")
            Comprobante.tipoDeComprobante = TipoDeComprobante
            Comprobante.metodoDePago = ObtenerMetodoDePago(dsInformacion, NumCtaPago)
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.NumCtaPago = NumCtaPago

            If dsInformacion.Tables("Venta").Rows(0)("Observaciones").ToString.Trim <> Nothing Then
                Comprobante.Observaciones = dsInformacion.Tables("Venta").Rows(0)("Observaciones").ToString.Trim
            Else
                Comprobante.Observaciones = ""
            End If
            '==========================================================================================
            '=================================        DOCUMENTO RELACIONADO         ===================================
            '==========================================================================================
            If Consecutivo > 0 Then
                ObtenerFolioSerieFechaYMontoOriginal(dsInformacion.Tables("Venta").Rows(0)("Almacen"), _
                                                 dsInformacion.Tables("Venta").Rows(0)("Caja"), _
                                                 dsInformacion.Tables("Venta").Rows(0)("Operacion"), _
                                                 Consecutivo, FolioD, SerieD, FechaD, MontoD)
                Comprobante.FolioFiscalOrig = FolioD
                Comprobante.SerieFolioFiscalOrig = SerieD
                Comprobante.FechaFolioFiscalOrig = FechaD
                Comprobante.MontoFolioFiscalOrig = MontoD
            Else
                Comprobante.FolioFiscalOrig = ""
                Comprobante.SerieFolioFiscalOrig = ""
                Comprobante.FechaFolioFiscalOrig = ""
                Comprobante.MontoFolioFiscalOrig = ""
            End If
        Else
            ' CodError is not assigned for this failure, so it keeps whatever value the caller
            ' passed in.
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. Notifique a su administrador de sistema."
            intError = 7
        End If

        Return intError
    End Function

    ''' <summary>
    ''' Returns True on success despite the variable's name. On success it sets Folio from the
    ''' reader's Llave column and Serie from its Serie column. Only the first row of the reader is
    ''' read, and any failure also shows a modal message box, so this path needs an interactive
    ''' session.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim bError As Boolean = False
        Dim oProcMant As New evdeRia.clsMantAlmacenes
        Dim oData As SqlClient.SqlDataReader = Nothing

        ' The reader is produced by the store-maintenance class from the database and server
        ' names, and it is closed below on both the success and failure paths.
        oData = oProcMant.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        If oData.HasRows Then
            oData.Read()
            ' Only a Resultado value of exactly "OK" counts as success; any other value takes the
            ' error branch and leaves Folio and Serie unchanged.
            If oData("Resultado") = "OK" Then
                Folio = oData("Llave")
                ' A blank or whitespace-only Serie is replaced by the text "Sin Serie", which
                ' matches the caller's default.
                Serie = IIf(Len(oData("Serie").ToString.Trim) = 0, "Sin Serie", oData("Serie").ToString.Trim)
                bError = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", _
                       MsgBoxStyle.Critical, _
                       "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", _
                       MsgBoxStyle.Critical, _
                       "ERROR AL OBTENER INFORMACION")
        End If

        oData.Close()
        Return bError
    End Function

    ''' <summary>
    ''' Zero payments means a single payment. Otherwise the text names the installment: Consecutivo
    ''' 2 and NumeroDePagos 3 give "Parcialidad 2 de 3".
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal NumeroDePagos As Integer, ByVal Consecutivo As Integer) As String
        Dim Formadepago As String = ""

        If NumeroDePagos = 0 Then
            Formadepago = "Pago en una sola exhibicion."
        Else
            Formadepago = "Parcialidad " & Consecutivo & " de " & NumeroDePagos
        End If

        Return Formadepago
    End Function

    ''' <summary>
    ''' Ignores the DataSet and always returns MXN at rate 1. The caller passes Object and Decimal
    ''' variables to these String and Integer ByRef parameters, and Visual Basic copies the
    ''' converted values back into them after the call.
    ''' </summary>
    Private Sub ObtenerDatosTipoDeCambio(ByVal dsInformacion As DataSet, Optional ByRef Moneda As String = "", Optional ByRef TipoDeCambio As Integer = 0)
        Moneda = "MXN"
        TipoDeCambio = 1
    End Sub

    ''' <summary>
    ''' Builds a comma-separated description of the payment methods from row 0 of DatosPago, and
    ''' returns "" when that table is empty. For example, Importe 50 and "Importe en vales" 20 give
    ''' "01 EFECTIVO, 08 VALES DE DESPENSA".
    ''' </summary>
    Private Function ObtenerMetodoDePago(ByVal dsInformacion As DataSet, ByRef NumCtaPago As Object) As String
        Dim R As String = ""

        If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe") > 0 Then R += ("01 EFECTIVO")
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe en vales") > 0 Then
                ' A separator is added only when earlier text exists, so the list never starts
                ' with a comma.
                If Len(R.Trim) > 0 Then R += (", ")
                R = R & "08 VALES DE DESPENSA"
            End If
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe en moneda extranjera") > 0 Then
                If Len(R.Trim) > 0 Then R += (", ")
                ' The exchange rate is shown as the raw "Valor de cambio" value inside the
                ' brackets, for example "[T.C.=17.5]".
                R = R & "99 OTROS (MONEDA EXTRANJERA [T.C.=" & dsInformacion.Tables("DatosPago").Rows(0)("Valor de cambio") & "])"
            End If
            ' Or evaluates both columns, so either amount being positive causes every
            ' DocumentosPago row to be listed.
            If dsInformacion.Tables("DatosPago").Rows(0)("Importe en documentos") > 0 Or _
               dsInformacion.Tables("DatosPago").Rows(0)("Importe en documentos internos") > 0 Then
                If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                    Dim DP As DataRow
                    For Each DP In dsInformacion.Tables("DocumentosPago").Rows
                        If Len(R.Trim) > 0 Then R += (", ")
                        ' The method code "100 N/A" is shown as "No Aplica"; any other method text
                        ' is copied unchanged.
                        If DP("Metodo de pago").ToString.Trim = "100 N/A" Then
                            R += ("No Aplica")
                        Else
                            R += (DP("Metodo de pago").ToString.Trim)
                        End If

                        ' Comparing with "" using > is true for any non-empty string, so this test
                        ' means "Institucion is not blank".
                        If DP("Institucion").ToString.Trim > "" Then R += (" " & DP("Institucion").ToString.Trim)
                        ' The ending and document number are appended only when Documento is
                        ' non-empty.
                        If DP("Documento").ToString.Trim > "" Then
                            If DP("Terminacion").ToString.Trim > "" Then R += (" " & DP("Terminacion").ToString.Trim)
                            R += (" " & DP("Documento").ToString.Trim)
                        End If
                    Next DP
                End If
            End If

        End If

        Return R

    End Function

    ''' <summary>
    ''' Joins Localidad, Municipio, Estado and Pais from row 0 of Almacen with ", " and keeps a
    ''' separator even for blank parts. For example, a blank Localidad with "X", "Y" and "Z" gives
    ''' ", X, Y, Z". An empty table gives "".
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim R As String = ""
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            R = IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Localidad").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Localidad").ToString.Trim) & ", " & _
                        IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Municipio").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Municipio").ToString.Trim) & ", " & _
                        IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Estado").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Estado").ToString.Trim) & ", " & _
                        IIf(Len(dsInformacion.Tables("Almacen").Rows(0)("Pais").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0)("Pais").ToString.Trim)
        End If

        Return R
    End Function


    Private Sub ObtenerFolioSerieFechaYMontoOriginal(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                                     ByRef FolioO As Object, ByRef SerieO As Object, ByRef FechaO As Object, ByRef MontoO As Object)

    End Sub

    ''' <summary>
    ''' Searches table Tabla for the first row whose Almacen equals AlmacenEmisor and copies that
    ''' row into Emisor, DF and RF. If no row matches, all three structures are left unchanged.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByVal Tabla As String, ByVal AlmacenEmisor As Integer, ByRef Emisor As mdlCFDI3_2.Comprobante3_2.Emisor3_2, ByRef DF As mdlCFDI3_2.Comprobante3_2.Emisor3_2.DomicilioFiscal3_2, ByRef RF As mdlCFDI3_2.Comprobante3_2.Emisor3_2.RegimenFiscal3_2)
        If dsInformacion.Tables(Tabla).Rows.Count > 0 Then
            Dim rowA As DataRow
            For Each rowA In dsInformacion.Tables(Tabla).Rows
                If AlmacenEmisor = rowA("Almacen") Then
                    Dim Telefonos As String = ""
                    '==========================================================================================
                    '=================================        DOMICILIO FISCAL     ===================================
                    '==========================================================================================
                    Emisor.numero = rowA("Almacen")
                    ' Dashes are removed from the RFC, so "AB-12-C" becomes "AB12C".
                    Emisor.rfc = Replace(rowA("RFC").ToString.Trim, "-", "")
                    Emisor.nombre = rowA("Nombre").ToString.Trim
                    DF.calle = rowA("Calle").ToString.Trim
                    DF.noExterior = rowA("noExterior").ToString.Trim
                    DF.noInterior = rowA("noInterior").ToString.Trim
                    DF.colonia = rowA("colonia").ToString.Trim
                    DF.localidad = rowA("localidad").ToString.Trim
                    DF.referencia = rowA("referencia").ToString.Trim
                    DF.municipio = rowA("municipio").ToString.Trim
                    DF.estado = rowA("estado").ToString.Trim
                    DF.pais = rowA("pais").ToString.Trim
                    DF.codigoPostal = rowA("Codigo postal").ToString.Trim
                    ' Null checks decide how the phone numbers are joined: both numbers give "uno
                    ' - dos", and only one gives just that number. A non-null but blank first
                    ' phone with second phone "555" still gives " - 555".
                    If IsDBNull(rowA("Telefono uno")) = False Then
                        Telefonos += rowA("Telefono uno").ToString.Trim
                        If IsDBNull(rowA("Telefono dos")) = False Then
                            Telefonos += " - " & rowA("Telefono dos").ToString.Trim
                        End If
                    Else
                        If IsDBNull(rowA("Telefono dos")) = False Then
                            Telefonos += rowA("Telefono dos").ToString.Trim
                        End If
                    End If
                    DF.telefono = Telefonos
                    '==========================================================================================
                    '=================================       REGIMEN FISCAL        ===================================
                    '==========================================================================================
                    RF.Regimen = Split(rowA("RegimenFiscal"), "|")
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the issued-at place from the Almacen rows. Address parts equal to the emitter's
    ''' fiscal address are blanked, so only the differing parts remain. Municipio, estado and pais
    ''' fall back to the fiscal address when they are blank. Each row overwrites E, so with several
    ''' rows the last row's values are kept.
    ''' </summary>
    Private Sub CargaInformacionDeExpedido(ByVal dsInformacion As DataSet, ByRef E As mdlCFDI3_2.Comprobante3_2.Emisor3_2.ExpedidoEn3_2, ByVal Emisor As mdlCFDI3_2.Comprobante3_2.Emisor3_2, ByVal DF As mdlCFDI3_2.Comprobante3_2.Emisor3_2.DomicilioFiscal3_2)
        '==========================================================================================
        '=================================          EXPEDIDO EN         ===================================
        '==========================================================================================
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Dim rowA As DataRow
            For Each rowA In dsInformacion.Tables("Almacen").Rows
                E.numero = IIf(CInt(rowA("Almacen")) = Emisor.numero, Emisor.numero, CInt(rowA("Almacen")))
                E.Calle = IIf(rowA("calle").ToString.Trim = DF.calle, "", rowA("calle").ToString.Trim)
                E.nombre = IIf(rowA("Nombre").ToString.Trim = Emisor.nombre, Emisor.nombre, rowA("Nombre").ToString.Trim)
                E.noExterior = IIf(rowA("noExterior").ToString.Trim = DF.noExterior, "", rowA("noExterior").ToString.Trim)
                E.noInterior = IIf(rowA("noInterior").ToString.Trim = DF.noInterior, "", rowA("noInterior").ToString.Trim)
                E.colonia = IIf(rowA("colonia").ToString.Trim = DF.colonia, "", rowA("colonia").ToString.Trim)
                E.localidad = IIf(rowA("localidad").ToString.Trim = DF.localidad, "", rowA("localidad").ToString.Trim)
                E.referencia = IIf(rowA("referencia").ToString.Trim = DF.referencia, "", rowA("referencia").ToString.Trim)
                ' The fallback is reversed for municipio, estado and pais. A blank value takes the
                ' fiscal address's value, and a non-blank value is kept even when it matches.
                E.municipio = IIf(rowA("municipio").ToString.Trim = "", DF.municipio, rowA("municipio").ToString.Trim)
                E.estado = IIf(rowA("estado").ToString.Trim = "", DF.estado, rowA("estado").ToString.Trim)
                E.pais = IIf(rowA("pais").ToString.Trim = "", DF.pais, rowA("pais").ToString.Trim)
                E.codigoPostal = IIf(rowA("Codigo postal").ToString.Trim = DF.codigoPostal, "", rowA("Codigo postal").ToString.Trim)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies row 0 of Cliente into the receiver and its address, and leaves both unchanged when
    ''' there is no customer row. The address values come from the Nombre* columns, not from the
    ''' plain colonia, localidad, municipio, estado and pais columns.
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As mdlCFDI3_2.Comprobante3_2.Receptor3_2, ByRef D As mdlCFDI3_2.Comprobante3_2.Receptor3_2.Domicilio3_2)
        '==========================================================================================
        '=================================        RECEPTOR     ===================================
        '==========================================================================================
        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            Receptor.numero = dsInformacion.Tables("Cliente").Rows(0)("Cliente").ToString.Trim
            ' Dashes are removed from the RFC, just as for the emitter.
            Receptor.rfc = Replace(dsInformacion.Tables("Cliente").Rows(0)("rfc").ToString.Trim, "-", "")
            Receptor.nombre = dsInformacion.Tables("Cliente").Rows(0)("nombre").ToString.Trim
            D.calle = dsInformacion.Tables("Cliente").Rows(0)("calle").ToString.Trim
            D.noExterior = dsInformacion.Tables("Cliente").Rows(0)("noExterior").ToString.Trim
            D.noInterior = dsInformacion.Tables("Cliente").Rows(0)("noInterior").ToString.Trim
            D.colonia = dsInformacion.Tables("Cliente").Rows(0)("NombreColonia").ToString.Trim
            D.localidad = dsInformacion.Tables("Cliente").Rows(0)("NombreLocalidad").ToString.Trim
            D.referencia = dsInformacion.Tables("Cliente").Rows(0)("referencia").ToString.Trim
            D.municipio = dsInformacion.Tables("Cliente").Rows(0)("NombreMunicipio").ToString.Trim
            D.estado = dsInformacion.Tables("Cliente").Rows(0)("NombreEstado").ToString.Trim
            D.pais = dsInformacion.Tables("Cliente").Rows(0)("NombrePais").ToString.Trim
            D.codigoPostal = dsInformacion.Tables("Cliente").Rows(0)("codigoPostal").ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Appends one slot to each parallel Con array and to CP.Numero for every VentaDetalle row
    ''' whose Cantidad is numeric. All eight arrays must keep the same upper bound, because each
    ''' value is written at that shared last index.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Con As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2, ByRef CP As mdlCFDI3_2.Comprobante3_2.Conceptos3_2.Concepto3_2.CuentaPredial3_2)
        Dim i As Integer = 0

        If dsInformacion.Tables("VentaDetalle").Rows.Count > 0 Then
            Dim rowD As DataRow
            For Each rowD In dsInformacion.Tables("VentaDetalle").Rows
                'TOMAMOS EN CUENTA LOS PRODUCTOS QUE REALMENTE SE VENDIERON
                If IsNumeric(rowD("Cantidad")) Then
                    ' A Nothing cantidad array marks the first line, so every array is created
                    ' with one slot. After that, each array is grown by one with ReDim Preserve.
                    If IsNothing(Con.cantidad) Then
                        ReDim Con.Secuencia(0)
                        ReDim Con.cantidad(0)
                        ReDim Con.unidad(0)
                        ReDim Con.noIdentificacion(0)
                        ReDim Con.descripcion(0)
                        ReDim Con.valorUnitario(0)
                        ReDim Con.importe(0)
                        ReDim CP.Numero(0)
                    Else
                        ReDim Preserve Con.Secuencia(UBound(Con.Secuencia) + 1)
                        ReDim Preserve Con.cantidad(UBound(Con.cantidad) + 1)
                        ReDim Preserve Con.unidad(UBound(Con.unidad) + 1)
                        ReDim Preserve Con.noIdentificacion(UBound(Con.noIdentificacion) + 1)
                        ReDim Preserve Con.descripcion(UBound(Con.descripcion) + 1)
                        ReDim Preserve Con.valorUnitario(UBound(Con.valorUnitario) + 1)
                        ReDim Preserve Con.importe(UBound(Con.importe) + 1)
                        ReDim Preserve CP.Numero(UBound(CP.Numero) + 1)
                    End If
                    ' Rows with a null or non-numeric Cantidad are skipped, so array positions can
                    ' differ from VentaDetalle row positions; Secuencia keeps the link to the
                    ' source row.
                    Con.Secuencia(UBound(Con.Secuencia)) = rowD("Secuencia")
                    Con.cantidad(UBound(Con.cantidad)) = rowD("Cantidad")
                    Con.unidad(UBound(Con.unidad)) = rowD("Unidad")
                    Con.noIdentificacion(UBound(Con.noIdentificacion)) = IIf(IsDBNull(rowD("Numero de serie")), "", rowD("Numero de serie").ToString.Trim)
                    Con.descripcion(UBound(Con.descripcion)) = IIf(IsDBNull(rowD("Descripcion")), "", rowD("Descripcion").ToString.Trim)
                    Con.valorUnitario(UBound(Con.valorUnitario)) = rowD("Precio unitario")
                    ' The line amount is calculated here, not read from the row. For example, a
                    ' price of 12.5 and a quantity of 3 give 37.5.
                    Con.importe(UBound(Con.importe)) = rowD("Precio unitario") * rowD("Cantidad")
                    ' Each line receives an empty property-account number so that CP.Numero stays
                    ' the same length as the Con arrays.
                    CP.Numero(UBound(CP.Numero)) = ""
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the two tax totals from row 0 of Venta. Then each VentaImpuestos row with a positive
    ''' Importe is appended either to the retention arrays, when the type is "R", or to the transfer
    ''' arrays, for any other type. Rows whose Importe is zero or negative are skipped.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String, ByVal SRV As String, ByVal dsInformacion As DataSet, ByRef Impuestos As mdlCFDI3_2.Comprobante3_2.Impuestos3_2, ByRef ImpRet As mdlCFDI3_2.Comprobante3_2.Impuestos3_2.Retenciones3_2.Retencion3_2, ByRef ImpTra As mdlCFDI3_2.Comprobante3_2.Impuestos3_2.Traslados3_2.Traslado3_2)
        Impuestos.totalImpuestosRetenidos = dsInformacion.Tables("Venta").Rows(0)("Total de impuestos retenidos")
        Impuestos.totalImpuestosTrasladados = dsInformacion.Tables("Venta").Rows(0)("Total de impuestos trasladados")
        If dsInformacion.Tables("VentaImpuestos").Rows.Count > 0 Then
            Dim rowI As DataRow
            For Each rowI In dsInformacion.Tables("VentaImpuestos").Rows
                If rowI("Importe") > 0 Then
                    If rowI("Tipo de impuesto") = "R" Then
                        '==========================================================================================
                        '=================================        RETENCIONES      ===================================
                        '==========================================================================================
                        If IsNothing(ImpRet.impuesto) Then
                            ReDim ImpRet.Secuencia(0)
                            ReDim ImpRet.impuesto(0)
                            ReDim ImpRet.importe(0)
                        Else
                            ReDim Preserve ImpRet.Secuencia(UBound(ImpRet.Secuencia) + 1)
                            ReDim Preserve ImpRet.impuesto(UBound(ImpRet.impuesto) + 1)
                            ReDim Preserve ImpRet.importe(UBound(ImpRet.importe) + 1)
                        End If
                        ImpRet.Secuencia(UBound(ImpRet.Secuencia)) = rowI("Secuencia")
                        ImpRet.impuesto(UBound(ImpRet.impuesto)) = rowI("Impuesto")
                        ' The index is taken from the impuesto array, which matches importe's
                        ' bound because all of the retention arrays grow together.
                        ImpRet.importe(UBound(ImpRet.impuesto)) = rowI("Importe")
                    Else
                        '==========================================================================================
                        '=================================         TRASLADADOS     ===================================
                        '==========================================================================================
                        If IsNothing(ImpTra.impuesto) Then
                            ' Transfers also carry a Tasa per row, so four parallel arrays are
                            ' kept in step, in place of three for retentions.
                            ReDim ImpTra.Secuencia(0)
                            ReDim ImpTra.impuesto(0)
                            ReDim ImpTra.tasa(0)
                            ReDim ImpTra.importe(0)
                        Else
                            ReDim Preserve ImpTra.Secuencia(UBound(ImpTra.Secuencia) + 1)
                            ReDim Preserve ImpTra.impuesto(UBound(ImpTra.impuesto) + 1)
                            ReDim Preserve ImpTra.tasa(UBound(ImpTra.tasa) + 1)
                            ReDim Preserve ImpTra.importe(UBound(ImpTra.importe) + 1)
                        End If
                        ImpTra.Secuencia(UBound(ImpTra.Secuencia)) = rowI("Secuencia")
                        ImpTra.impuesto(UBound(ImpTra.impuesto)) = rowI("Impuesto")
                        ImpTra.tasa(UBound(ImpTra.impuesto)) = rowI("Tasa")
                        ImpTra.importe(UBound(ImpTra.impuesto)) = rowI("Importe")
                    End If
                End If
            Next rowI
        End If
    End Sub

    ''' <summary>
    ''' Sets the complement version from mdlCFDI3_2.cV32_Version and clears every stamp field to an
    ''' empty string, so no earlier values are carried over.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI3_2.Comprobante3_2.Complemento3_2)
        '==========================================================================================
        '=============================        COMPLEMENTOS      ===================================
        '==========================================================================================
        Complemento.version = mdlCFDI3_2.cV32_Version
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.SelloCFD = ""
        Complemento.noCertificadoSAT = ""
        Complemento.SelloSAT = ""
    End Sub

    Private Sub CargaInformacionDeAdenda()
        '==========================================================================================
        '===================================        ADENDAS      ==================================
        '==========================================================================================
    End Sub

End Module
