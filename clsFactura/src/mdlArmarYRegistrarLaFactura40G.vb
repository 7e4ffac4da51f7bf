''' <summary>
''' Builds an in-memory CFDI 4.0 global invoice for the general public from a DataSet holding store,
''' customer, movement, tax and payment tables, plus an optional table of related UUIDs, and fills
''' the structures the caller passes ByRef. ArmarYRegistrarLaFactura40G is the only public entry
''' point. It checks the Almacen table, then runs the private loaders in a fixed order: header,
''' global information, relations, issuer, receiver, concepts, taxes, totals, stamp complement and,
''' when flagged, addenda. The concept loader writes per-concept transfer taxes into ConImpT; the
''' tax loader groups them into ImpT and the totals step adds them up, so these three must run in
''' that order. The decimal count is set during the header step and flows through the ByRef
''' Decimales into every later format string.
''' </summary>
Module mdlArmarYRegistrarLaFactura40G

    ''' <summary>
    ''' Returns 0 on success, 1 with CodError and MsgError filled when the Almacen table has no
    ''' rows, or whatever code the header loader returns. When an expected table such as Cliente,
    ''' DatosMovimientos or DatosPago has no rows, the Rows(0) lookups inside the loaders throw, and
    ''' the exception propagates out of this function instead of becoming an error code.
    ''' </summary>
    Public Function ArmarYRegistrarLaFactura40G(ByVal BDD As String,
                                                ByVal SRV As String,
                                                ByVal Serie As Object,
                                                ByVal Folio As Object,
                                                ByVal TipoDeComprobante As String,
                                                ByVal dsInformacion As DataSet,
                                                ByVal Periodicidad As String,
                                                ByVal Meses As String,
                                                ByVal Año As String,
                                                ByRef Decimales As Integer,
                                                ByRef Comprobante As Global.clsFactura.mdlCFDI4_0.Comprobante4_0,
                                                ByRef InformacionGlobal As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0,
                                                ByRef Relacionados As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Relacionados4_0,
                                                ByRef Relacionado As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0,
                                                ByRef Emisor As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Emisor4_0,
                                                ByRef Receptor As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Receptor4_0,
                                                ByRef Concepto As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                                ByRef ConImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                                ByRef ConImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                                ByRef ConIA As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0,
                                                ByRef ConCP As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0,
                                                ByRef ConCC As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0,
                                                ByRef ConPT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0,
                                                ByRef ConPTIA As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0,
                                                ByRef Impuestos As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0,
                                                ByRef ImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                                ByRef ImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                                ByRef Complemento As Global.clsFactura.mdlCFDI4_0.TimbreFiscalDigital4_0,
                                                ByRef Addenda As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Addenda4_0,
                                                ByRef CodError As String,
                                                ByRef MsgError As String) As Integer
        Dim iError As Integer = 0

        Dim iMovs As Integer = 0

        Dim dDiferencia As Decimal = 0.0

        Dim TipoDeRelacion As String = ""

        'Se toma el control si por error se llegara a mandar un credito a través de este proceso.
        'Los creditos quedaran para la relación.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' The header must load first because it sets Decimales, through ObtenerFormaDePago,
            ' and LugarExpedicion, which the receiver step copies.
            iError = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
            If iError = 0 Then
                ' The header loader never sets Serie or Folio, so these come unchanged from the
                ' caller.
                Comprobante.Serie = Serie
                Comprobante.Folio = Folio
                Call CargaInformacionGlobal(dsInformacion, InformacionGlobal, Periodicidad, Meses, Año)
                Call CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
                Call CargaInformaciondelEmisor(dsInformacion, Emisor)
                ' This reads Comprobante.LugarExpedicion, so it depends on the header step having
                ' already run.
                Call CargaInformacionDelReceptor(dsInformacion, Comprobante, Receptor)
                Call CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Decimales)
                ' This groups the ConImpT entries built by the previous call; running it earlier
                ' would find ConImpT empty or stale.
                Call CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)
                ' Replaces the zero SubTotal, Descuento and Total placed by the header step, and
                ' the zero tax totals placed by CargaInformacionDeImpuestos, with sums over the
                ' concept arrays.
                Call ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)
                Call CargaInformacionDeComplemento(Complemento)
                ' The flag comes from the first Almacen row and is converted implicitly to
                ' Boolean.
                If dsInformacion.Tables("Almacen").Rows(0).Item("Sat Capturar Adendas") Then
                    Call CargaInformacionDeAdenda()
                End If
            End If
        Else
            ' This is the only path that reports an error through CodError and MsgError; no loader
            ' runs, and the ByRef structures are left as the caller passed them.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=. Notifique a su administrador de sistema."
            iError = 1
        End If

        Return iError

    End Function

    ''' <summary>
    ''' iError is never changed here, so the function returns 0; a missing Almacen, DatosMovimientos
    ''' or DatosPago row surfaces as an exception instead.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String,
                                                    ByVal SRV As String,
                                                    ByVal dsInformacion As DataSet,
                                                    ByRef Comprobante As Global.clsFactura.mdlCFDI4_0.Comprobante4_0,
                                                    ByVal TipoDeComprobante As String,
                                                    ByRef Decimales As Integer,
                                                    ByRef CodError As String,
                                                    ByRef MsgError As String) As Integer
        Dim sFormato As String
        Dim sFormato6 As String
        Dim sFormato3 As String

        Dim iError As Integer = 0

        Dim Folio As Integer = 0
        Dim sSerie As String = ""
        Dim sMoneda As Object = "MXN"
        Dim dTipoDeCambio As Decimal = 1.0

        'Formatos generales
        sFormato = "##########0." & New String("0", 6)
        sFormato6 = "##########0.000000"
        sFormato3 = "##########0.000"

        ' Starts at 2; ObtenerFormaDePago resets it ByRef on the next steps, and that value is the
        ' one the caller and the later loaders see.
        Decimales = 2

        Comprobante.Version = mdlCFDI4_0.v40_Version
        ' Builds local time as yyyy-MM-ddTHH:mm:ss with no UTC offset.
        Comprobante.Fecha = Format(Now, "yyyy-MM-dd") & "T" & Format(Now, "HH:mm:ss")
        ' Sello and Certificado stay blank at this point; only the certificate number is taken
        ' from the first Almacen row.
        Comprobante.Sello = ""
        ' Besides returning the payment form, this call overwrites sMoneda, dTipoDeCambio and
        ' Decimales through ByRef parameters.
        Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, sMoneda, dTipoDeCambio, Decimales)
        ' Rebuilt once Decimales is known; with 2 it becomes "##########0.00", so 1234.5 formats
        ' as "1234.50".
        sFormato = "##########0." & New String("0", Decimales)
        Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim
        Comprobante.Certificado = ""
        ' Zero placeholders; ModificaInformacionDelComprobante replaces SubTotal, Descuento and
        ' Total with the real sums.
        Comprobante.SubTotal = 0.0
        Comprobante.Descuento = 0.0
        Comprobante.Moneda = "MXN"
        Comprobante.TipoCambio = 1.0
        Comprobante.Total = 0.0
        ' Fixed CFDI catalog values: income voucher, export code 01 and single-payment method PUE.
        Comprobante.TipoDeComprobante = "I"
        Comprobante.Exportacion = "01"
        Comprobante.MetodoPago = "PUE"
        Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
        Comprobante.Confirmacion = ""

        Return iError

    End Function

    ''' <summary>
    ''' Asks the store maintenance class for the next invoice number for a store and till. Returns
    ''' True only when the reader has a row whose Resultado is "OK". In every other case it shows a
    ''' message box and returns False, leaving Folio and Serie unchanged.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String,
                                        ByVal SRV As String,
                                        ByVal Almacen As Integer,
                                        ByVal Caja As Integer,
                                        ByRef Folio As Integer,
                                        ByRef Serie As String) As Boolean
        Dim bExiste As Boolean = False
        Dim oData As New evdeRia.clsMantAlmacenes
        Dim rsFactura As SqlClient.SqlDataReader = Nothing

        rsFactura = oData.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        If rsFactura.HasRows Then
            rsFactura.Read()
            'Si el consecutivo fue obtenido sin errores...
            If rsFactura!Resultado = "OK" Then
                ' Llave holds the consecutive folio number.
                Folio = rsFactura!Llave
                ' A blank or whitespace series becomes the literal "Sin Serie"; any other value is
                ' stored trimmed.
                Serie = IIf(Len(rsFactura!Serie.ToString.Trim) = 0, "Sin Serie", rsFactura!Serie.ToString.Trim)
                bExiste = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical + vbOKOnly, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", vbCritical + vbOKOnly, "ERROR AL OBTENER INFORMACION")
        End If

        Return bExiste

    End Function

    ''' <summary>
    ''' Returns the trimmed Codigo Postal of the first Almacen row, or "" when there is no row or
    ''' the value is blank.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim sResultado As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            sResultado = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If

        Return sResultado

    End Function

    ''' <summary>
    ''' Copies the three period arguments into the global-information node unchanged; nothing is
    ''' read from the DataSet.
    ''' </summary>
    Private Sub CargaInformacionGlobal(ByVal dsInformacion As DataSet,
                                       ByRef InformacionGlobal As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.InformacionGlobal4_0,
                                       ByVal Periodicidad As String,
                                       ByVal Meses As String,
                                       ByVal Año As String)
        InformacionGlobal.Periodicidad = Periodicidad
        InformacionGlobal.Meses = Meses
        InformacionGlobal.Año = Año
    End Sub

    ''' <summary>
    ''' Runs only when the UUIDRelacionados table exists and has rows; otherwise Relacionados and
    ''' Relacionado keep whatever the caller passed in.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet,
                                             ByRef Relacionados As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Relacionados4_0,
                                             ByRef Relacionado As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Relacionados4_0.Relacionado4_0)

        Dim Fila As DataRow
        Dim Ind As Integer

        If dsInformacion.Tables.Contains("UUIDRelacionados") Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                ' The relation type is read from the first row only, so every related UUID shares
                ' it.
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")
                Ind = 0
                ' Starts with a single slot so that index 0 exists before the loop.
                ReDim Relacionado.UUID(Ind)
                For Each Fila In dsInformacion.Tables("UUIDRelacionados").Rows
                    ' Grows the array by one slot per row; with three rows UUID ends as indexes 0
                    ' to 2, in row order.
                    ReDim Preserve Relacionado.UUID(Ind)
                    Relacionado.UUID(Ind) = Fila.Item("UUID")
                    Ind += 1
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the issuer from the first Almacen row; with no rows, Emisor is left untouched.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet,
                                          ByRef Emisor As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Emisor4_0)
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim
            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub

    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet,
                                            ByVal Comprobante As Global.clsFactura.mdlCFDI4_0.Comprobante4_0,
                                            ByRef Receptor As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Receptor4_0)
        ' Only the customer number comes from data, from the first Cliente row; the indexer throws
        ' if that table is empty.
        Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim
        ' Fixed values of the CFDI 4.0 general-public receiver: generic RFC, regime 616 and use
        ' S01, so no customer tax data is needed.
        Receptor.Rfc = "XAXX010101000"
        Receptor.Nombre = "PUBLICO EN GENERAL"
        ' A general-public receiver uses the issuer's postal code as its fiscal domicile, so this
        ' copies LugarExpedicion set by the header step.
        Receptor.DomicilioFiscalReceptor = Comprobante.LugarExpedicion
        Receptor.RegimenFiscalReceptor = "616"
        Receptor.UsoCFDI = "S01"

    End Sub

    ''' <summary>
    ''' Turns every DatosMovimientos row with a numeric Operacion into one concept and attaches its
    ''' matching DatosImpuestos rows as transfer taxes in ConImpT. iConceptos indexes concepts and
    ''' iImpTraslado indexes ConImpT across all concepts, so one concept can own several ConImpT
    ''' entries. ConImpR is only reset to one default slot and is never filled here.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String,
                                            ByVal SRV As String,
                                            ByVal dsInformacion As DataSet,
                                            ByRef Concepto As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                            ByRef ConImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                            ByRef ConImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef ConIA As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.InformacionAduanera4_0,
                                            ByRef ConCP As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.CuentaPredial4_0,
                                            ByRef ConCC As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.ComplementoConcepto4_0,
                                            ByRef ConPT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0,
                                            ByRef ConPTIA As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Parte4_0.InformacionAduanera4_0,
                                            ByVal Decimales As Integer)
        Dim iConceptos As Integer = 0
        Dim iImp As Integer = 0
        Dim iImpTraslado As Integer = 0

        Dim sFormato As String
        Dim sFormato6 As String
        Dim sFormato3 As String

        Dim FilaM As DataRow
        Dim FilaI As DataRow
        Dim dImportesIVA As Decimal

        'Formatos generales
        sFormato = "##########0." & New String("0", Decimales)
        sFormato6 = "##########0.000000"
        sFormato3 = "##########0.000"

        If dsInformacion.Tables("DatosMovimientos").Rows.Count > 0 Then
            'Movimientos
            ReDim Concepto.Secuencia(iConceptos)
            ReDim Concepto.ClaveProdServ(iConceptos)
            ReDim Concepto.NoIdentificacion(iConceptos)
            ReDim Concepto.Cantidad(iConceptos)
            ReDim Concepto.ClaveUnidad(iConceptos)
            ReDim Concepto.Descripcion(iConceptos)
            ReDim Concepto.ValorUnitario(iConceptos)
            ReDim Concepto.Importe(iConceptos)
            ReDim Concepto.Descuento(iConceptos)
            ReDim Concepto.ObjetoImp(iConceptos)

            'Impuestos
            ReDim ConImpR.Secuencia(iConceptos)
            ReDim ConImpR.Base(iConceptos)
            ReDim ConImpR.Impuesto(iConceptos)
            ReDim ConImpR.TipoFactor(iConceptos)
            ReDim ConImpR.TasaOCuota(iConceptos)
            ReDim ConImpR.Importe(iConceptos)
            ReDim ConImpR.ClaveImpuesto(iConceptos)
            ReDim ConImpR.Porcentaje(iConceptos)

            'De Traslado
            ReDim ConImpT.Secuencia(iConceptos)
            ReDim ConImpT.Base(iConceptos)
            ReDim ConImpT.Impuesto(iConceptos)
            ReDim ConImpT.TipoFactor(iConceptos)
            ReDim ConImpT.TasaOCuota(iConceptos)
            ReDim ConImpT.Importe(iConceptos)
            ReDim ConImpT.ClaveImpuesto(iConceptos)
            ReDim ConImpT.Porcentaje(iConceptos)

            'Cargamos los conceptos desde los movimientos
            For Each FilaM In dsInformacion.Tables("DatosMovimientos").Rows
                ' Rows whose Operacion is not numeric are skipped and produce no concept.
                If IsNumeric(FilaM.Item("Operacion")) Then
                    ' Each array grows to iConceptos + 1 so that every concept field array keeps
                    ' the same length.
                    ReDim Preserve Concepto.Secuencia(iConceptos)
                    ReDim Preserve Concepto.ClaveProdServ(iConceptos)
                    ReDim Preserve Concepto.NoIdentificacion(iConceptos)
                    ReDim Preserve Concepto.Cantidad(iConceptos)
                    ReDim Preserve Concepto.ClaveUnidad(iConceptos)
                    ReDim Preserve Concepto.Descripcion(iConceptos)
                    ReDim Preserve Concepto.ValorUnitario(iConceptos)
                    ReDim Preserve Concepto.Importe(iConceptos)
                    ReDim Preserve Concepto.Descuento(iConceptos)
                    ReDim Preserve Concepto.ObjetoImp(iConceptos)

                    'Movimientos
                    Concepto.Secuencia(iConceptos) = iConceptos
                    ' Fixed catalog codes for a global invoice: product key 01010101 and unit ACT,
                    ' with quantity 1 and description Venta.
                    Concepto.ClaveProdServ(iConceptos) = "01010101"
                    ' Builds store-till-operation with three-digit store and till numbers; for
                    ' example, Almacen 5, Caja 12, Operacion 3401 gives "005-012-3401".
                    Concepto.NoIdentificacion(iConceptos) = Format(FilaM.Item("Almacen"), "000") & "-" & Format(FilaM.Item("Caja"), "000") & "-" & FilaM.Item("Operacion")
                    Concepto.Cantidad(iConceptos) = 1.0
                    Concepto.ClaveUnidad(iConceptos) = "ACT"
                    Concepto.Descripcion(iConceptos) = "Venta"

                    ' With Cantidad fixed at 1, unit value and amount both equal the movement
                    ' SubTotal; the discount is kept in its own field and is not subtracted here.
                    Concepto.ValorUnitario(iConceptos) = FilaM.Item("SubTotal")
                    Concepto.Importe(iConceptos) = FilaM.Item("SubTotal")
                    Concepto.Descuento(iConceptos) = FilaM.Item("Descuento")
                    Concepto.ObjetoImp(iConceptos) = "01" 'No hay impuestos trasladados relacionados; No traslados; Si traslados.

                    'Actualizamos los impuestos
                    dImportesIVA = 0.0
                    If dsInformacion.Tables("DatosImpuestos").Rows.Count > 0 Then
                        For Each FilaI In dsInformacion.Tables("DatosImpuestos").Rows
                            'Cargamos los impuestos de nivel de conceptos
                            If FilaI.Item("Almacen") = FilaM.Item("Almacen") And FilaI.Item("Caja") = FilaM.Item("Caja") And FilaI.Item("Operacion") = FilaM.Item("Operacion") Then
                                ' Rows with a base of zero or less add no transfer entry and do
                                ' not mark the concept as taxed.
                                If FilaI.Item("Base") > 0 Then
                                    'Acumulamos en los impuestos de traslados
                                    ReDim Preserve ConImpT.Secuencia(iImpTraslado)
                                    ReDim Preserve ConImpT.Base(iImpTraslado)
                                    ReDim Preserve ConImpT.Impuesto(iImpTraslado)
                                    ReDim Preserve ConImpT.TipoFactor(iImpTraslado)
                                    ReDim Preserve ConImpT.TasaOCuota(iImpTraslado)
                                    ReDim Preserve ConImpT.Importe(iImpTraslado)
                                    ReDim Preserve ConImpT.ClaveImpuesto(iImpTraslado)
                                    ReDim Preserve ConImpT.Porcentaje(iImpTraslado)

                                    ' Secuencia holds the owning concept's index, which links each
                                    ' ConImpT entry back to its concept.
                                    ConImpT.Secuencia(iImpTraslado) = iConceptos
                                    ' Base and Importe use Decimales decimals, while the rate uses
                                    ' six; for example, 0.16 becomes "0.160000" and a base of 100
                                    ' becomes "100.00".
                                    ConImpT.Base(iImpTraslado) = Format(FilaI.Item("Base"), sFormato)
                                    ConImpT.Impuesto(iImpTraslado) = FilaI.Item("ClaveImpuesto")
                                    ConImpT.TipoFactor(iImpTraslado) = FilaI.Item("TipoFactor").ToString.Trim
                                    ConImpT.TasaOCuota(iImpTraslado) = Format(FilaI.Item("TasaOCuota"), sFormato6)
                                    ConImpT.Importe(iImpTraslado) = Format(FilaI.Item("Importe"), sFormato)
                                    ' Accumulates only to decide ObjetoImp below; the total itself
                                    ' is not stored anywhere.
                                    dImportesIVA = dImportesIVA + FilaI.Item("Base")
                                    ConImpT.ClaveImpuesto(iImpTraslado) = FilaI.Item("ClaveImpuesto")
                                    ConImpT.Porcentaje(iImpTraslado) = Format(FilaI.Item("TasaOCuota"), sFormato6)

                                    iImpTraslado = iImpTraslado + 1
                                End If

                            End If
                        Next
                    End If

                    ' Overrides the "01" set earlier: "02" when at least one tax row with a
                    ' positive base matched this movement, otherwise "01".
                    Concepto.ObjetoImp(iConceptos) = IIf(dImportesIVA = 0.0, "01", "02")
                    iConceptos = iConceptos + 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Collapses the per-concept transfers into one ImpT entry per distinct combination of tax key,
    ''' factor type and rate, adding up Base and Importe. Retentions are not grouped into ImpR. The
    ''' totals set here are overwritten by ModificaInformacionDelComprobante.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String,
                                            ByVal SRV As String,
                                            ByVal ConImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                            ByVal ConImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef Impuestos As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0,
                                            ByRef ImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                            ByRef ImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                            ByVal Decimales As Integer)

        Dim iImp As Integer = 0
        Dim iImpTraslado As Integer = 0

        Dim sFormato As String
        Dim sFormato6 As String
        Dim sFormato3 As String

        'Formatos generales
        sFormato = "##########0." & New String("0", Decimales)
        sFormato6 = "##########0.000000"
        sFormato3 = "##########0.000"

        ' Zero placeholders formatted with Decimales, for example "0.00".
        Impuestos.TotalImpuestosRetenidos = Format(0, sFormato)
        Impuestos.TotalImpuestosTrasladados = Format(0, sFormato)

        ' A single empty slot; the first distinct tax overwrites it, because iImpTraslado is still
        ' 0 when the first append happens.
        ReDim ImpT.Secuencia(iImpTraslado)
        ReDim ImpT.Base(iImpTraslado)
        ReDim ImpT.Impuesto(iImpTraslado)
        ReDim ImpT.TipoFactor(iImpTraslado)
        ReDim ImpT.TasaOCuota(iImpTraslado)
        ReDim ImpT.Importe(iImpTraslado)

        'Reordenamiento de los traslados
        For IT1 As Integer = 0 To UBound(ConImpT.Base)
            ' iGveArt stays at -1 until a matching ImpT entry is found.
            Dim iGveArt As Integer = -1
            Dim dTasa6 As Decimal = 0.0

            'Un mismo concepto pudiera tener mas de un tipo de impuesto
            For IT2 As Integer = 0 To UBound(ImpT.TasaOCuota)
                'Buscamos si el impuesto ya se ha acumulado
                If ImpT.Impuesto(IT2) = ConImpT.ClaveImpuesto(IT1) And ImpT.TipoFactor(IT2) = ConImpT.TipoFactor(IT1) And ImpT.TasaOCuota(IT2) = ConImpT.TasaOCuota(IT1) Then
                    ' A match needs the same tax key, factor type and formatted six-decimal rate,
                    ' so "0.160000" and "0.080000" stay separate.
                    iGveArt = IT2
                    Exit For
                End If
            Next
            If iGveArt >= 0 Then
                ' For example, two concepts at rate 0.160000 with bases 100 and 50 and amounts 16
                ' and 8 end in one entry with base 150 and amount 24.
                ImpT.Base(iGveArt) += ConImpT.Base(IT1)
                ImpT.Importe(iGveArt) += ConImpT.Importe(IT1)
            Else
                ' A new combination appends one slot to every ImpT array; Secuencia numbers the
                ' grouped entries 0, 1, 2 and so on.
                ReDim Preserve ImpT.Secuencia(iImpTraslado)
                ReDim Preserve ImpT.Base(iImpTraslado)
                ReDim Preserve ImpT.Impuesto(iImpTraslado)
                ReDim Preserve ImpT.TipoFactor(iImpTraslado)
                ReDim Preserve ImpT.TasaOCuota(iImpTraslado)
                ReDim Preserve ImpT.Importe(iImpTraslado)

                ImpT.Secuencia(iImpTraslado) = iImpTraslado
                ImpT.Base(iImpTraslado) = ConImpT.Base(IT1)
                ImpT.Impuesto(iImpTraslado) = ConImpT.ClaveImpuesto(IT1)
                ImpT.TipoFactor(iImpTraslado) = ConImpT.TipoFactor(IT1)
                ImpT.TasaOCuota(iImpTraslado) = ConImpT.TasaOCuota(IT1)
                ' Only Importe is reformatted with Decimales on first insert; Base and TasaOCuota
                ' are copied as already formatted.
                ImpT.Importe(iImpTraslado) = Format(ConImpT.Importe(IT1), sFormato)
                iImpTraslado = iImpTraslado + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recomputes the voucher totals from the concept-level arrays instead of the grouped ImpT, so
    ''' it depends only on CargaInformacionDeConceptos having filled Concepto, ConImpT and ConImpR.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As Global.clsFactura.mdlCFDI4_0.Comprobante4_0,
                                                  ByRef Concepto As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0,
                                                  ByRef Impuestos As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Impuestos4_0,
                                                  ByRef ConImpT As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Traslados4_0.Traslado4_0,
                                                  ByRef ConImpR As Global.clsFactura.mdlCFDI4_0.Comprobante4_0.Conceptos4_0.Concepto4_0.Impuestos4_0.Retenciones4_0.Retencion4_0,
                                                  ByVal Decimales As Integer)
        Dim SubTotal As Decimal = 0.0
        Dim Descuento As Decimal = 0.0
        Dim TotalRetenidos As Decimal = 0.0
        Dim TotalTrasladados As Decimal = 0.0
        Dim Total As Decimal = 0.0

        Dim sFormato As String
        Dim sFormato6 As String
        Dim sFormato3 As String

        'Formatos generales
        sFormato = "##########0." & New String("0", Decimales)
        sFormato6 = "##########0.000000"
        sFormato3 = "##########0.000"

        ' Sums amounts and discounts over every concept slot, including a default slot when no
        ' movement qualified.
        For IC1 As Integer = 0 To UBound(Concepto.Importe)
            SubTotal = SubTotal + Concepto.Importe(IC1)
            Descuento = Descuento + Concepto.Descuento(IC1)
        Next

        ' ConImpR keeps its single reset slot, so this sum comes from that one slot.
        For IC1 As Integer = 0 To UBound(ConImpR.Base)
            TotalRetenidos = TotalRetenidos + ConImpR.Importe(IC1)
        Next

        ' Adding the per-concept entries gives the same total as adding the grouped ImpT amounts.
        For IC1 As Integer = 0 To UBound(ConImpT.Base)
            TotalTrasladados = TotalTrasladados + ConImpT.Importe(IC1)
        Next

        Comprobante.SubTotal = Format(SubTotal, sFormato)
        Comprobante.Descuento = Format(Descuento, sFormato)

        'Actualizamos los impuestos retenidos y trasladados
        Total = SubTotal - Descuento + TotalTrasladados - TotalRetenidos
        ' For example, amounts 100 and 50, a total discount of 10, transfers 16 and 8 and no
        ' retentions give 150 - 10 + 24 - 0 = 164, stored as "164.00" with two decimals.
        Comprobante.Total = Format(Total, sFormato)
        ' These replace the zero placeholders set by CargaInformacionDeImpuestos.
        Impuestos.TotalImpuestosRetenidos = Format(TotalRetenidos, sFormato)
        Impuestos.TotalImpuestosTrasladados = Format(TotalTrasladados, sFormato)

    End Sub

    ''' <summary>
    ''' Sets only the stamp version; every stamp field is left blank, and nothing in this module
    ''' fills them.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As Global.clsFactura.mdlCFDI4_0.TimbreFiscalDigital4_0)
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

    ''' <summary>
    ''' Returns the trimmed FormaDePago of the first movement row. Through ByRef it forces currency
    ''' MXN, exchange rate 1 and two decimals on the caller, which is how the header step's
    ''' Decimales gets its value.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet,
                                        ByRef Moneda As String,
                                        ByRef TipoDeCambio As Decimal,
                                        Optional ByRef Decimales As Integer = 2) As String

        Dim sFormaDePago As String = ""
        Dim sDescripcionFormaDePago As String = ""
        Dim dTotalDelPago As Decimal = 0.0
        Dim sRetorno As String = ""

        ' Only the first movement row is read, so the whole invoice takes a single payment form.
        sFormaDePago = dsInformacion.Tables("DatosMovimientos").Rows(0).Item("FormaDePago").ToString.Trim
        sDescripcionFormaDePago = dsInformacion.Tables("DatosMovimientos").Rows(0).Item("DescripcionFormaDePago").ToString.Trim
        ' DatosPago must have at least one row, or the indexer throws before any value is
        ' returned.
        dTotalDelPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Total Pagado")

        ' Fixed regardless of the data, matching the constant Moneda and TipoCambio set on the
        ' header.
        Moneda = "MXN"
        TipoDeCambio = 1.0

        ' Written back ByRef, so every later format string in the module uses two decimals.
        Decimales = 2

        'Ahora damos formato a la forma
        sRetorno = sFormaDePago.Trim

        Return sRetorno

    End Function

End Module
