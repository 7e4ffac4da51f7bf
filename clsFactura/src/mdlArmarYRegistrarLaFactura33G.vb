' Builds an in-memory CFDI 3.3 invoice from a DataSet of warehouse, client, movement, tax and
' payment tables, filling the structures the caller passes by reference.
' ArmarYRegistrarLaFactura33G runs a fixed sequence: header, related UUIDs, issuer, receiver,
' concepts with their per-concept taxes, grouped invoice taxes, header totals, then the
' complement. The order matters because the grouped taxes are built from the per-concept tax
' arrays, and the totals are summed from both the concept and per-concept tax arrays. Decimales is
' shared by reference and set to 2 while the header loads, so every later amount is formatted with
' two decimals. The outcome returns as an Integer code together with CodError and MsgError.
Imports System.Data.SqlClient
Imports evdeRia.mdlCliente

Module mdlArmarYRegistrarLaFactura33G
    ''' <summary>
    ''' Returns 0 once the header loads, or 1 with CodError ERR.ALMACEN when the Almacen table has
    ''' no rows. The Almacen, Cliente, DatosMovimientos and DatosPago tables are read on the success
    ''' path, so the DataSet must carry them.
    ''' </summary>
    Public Function ArmarYRegistrarLaFactura33G(ByVal BDD As String, ByVal SRV As String,
                                                ByVal Serie As Object,
                                                ByVal Folio As Object,
                                                ByVal TipoDeComprobante As String,
                                                ByVal dsInformacion As DataSet,
                                                ByRef Decimales As Integer,
                                                ByRef Comprobante As mdlCFDI3_3.Comprobante3_3,
                                                ByRef Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3,
                                                ByRef Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3,
                                                ByRef Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3,
                                                ByRef Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3,
                                                ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3,
                                                ByRef ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                                ByRef ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                                ByRef ConIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3,
                                                ByRef ConCP As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3,
                                                ByRef ConCC As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3,
                                                ByRef ConPT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3,
                                                ByRef ConPTIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3,
                                                ByRef Impuestos As mdlCFDI3_3.Comprobante3_3.Impuestos3_3,
                                                ByRef ImpR As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                                ByRef ImpT As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                                ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3,
                                                ByRef Addenda As mdlCFDI3_3.Comprobante3_3.Addenda3_3,
                                                ByRef CodError As String,
                                                ByRef MsgError As String) As Integer

        Dim iResultado As Integer = 0
        Dim zCtrl As Integer = 0
        Dim RegistroInfo As Decimal = 0
        Dim sInfo As String = ""
        '--------------------------------------------------------------------------------------------------
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            ' Header loading sets Decimales to 2 through the ByRef chain before any amount below
            ' is formatted.
            iResultado = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)
            If iResultado = 0 Then
                ' The caller's Serie and Folio replace the empty Serie and the 0 Folio written by
                ' the header loader; Convert.ToString turns a Nothing argument into an empty
                ' string.
                Comprobante.Serie = Convert.ToString(Serie)
                Comprobante.Folio = Convert.ToString(Folio)
                CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)
                CargaInformaciondelEmisor(dsInformacion, Emisor)
                CargaInformacionDelReceptor(dsInformacion, Receptor)
                ' Concepts must load before taxes, because CargaInformacionDeImpuestos groups the
                ' per-concept traslados that this call writes into ConImpT.
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Decimales)
                CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)
                ' Runs after both tax steps because it replaces the zero totals with sums over
                ' Concepto, ConImpT and ConImpR.
                ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)
                CargaInformacionDeComplemento(Complemento)
                ' The column value of the first Almacen row is used directly as a Boolean
                ' condition for the addenda step.
                If dsInformacion.Tables("Almacen").Rows(0).Item("Sat Capturar Adendas") Then
                    CargaInformacionDeAdenda()
                End If
            End If
        Else
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=. Notifique a su administrador de sistema."
            iResultado = 1
        End If
        Return iResultado
    End Function

    ''' <summary>
    ''' Fills the header with type I, method PUE, the current local time, the first warehouse row's
    ''' certificate number and postal code, and the currency data from ObtenerFormaDePago. Amounts
    ''' start at zero. Every path shown returns 0.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String, ByVal SRV As String,
                                                    ByVal dsInformacion As DataSet,
                                                    ByRef Comprobante As mdlCFDI3_3.Comprobante3_3,
                                                    ByVal TipoDeComprobante As String,
                                                    ByRef Decimales As Integer,
                                                    ByRef CodError As String, ByRef MsgError As String) As Integer
        Dim iResultado As Integer = 0
        Dim Moneda As Object = "MXN"
        Dim TipoDeCambio As Decimal = 1.0

        '------ Dar Formato a los montos
        Dim cTotales As String = ""
        Dim cCantidad As String = ""
        Dim cPrecios As String = ""
        Dim Serie As String = ""
        Dim Folio As Integer = 0

        ' cTotales is built from the incoming Decimales and rebuilt after ObtenerFormaDePago. With
        ' 2 decimals it becomes ##########0.00, so 1234.5 formats as 1234.50.
        cTotales = "##########0." + New String("0", Decimales)
        cCantidad = "##########0.000000"
        cPrecios = "##########0.000"
        ' Decimales is ByRef, so this 2 flows back to ArmarYRegistrarLaFactura33G and into every
        ' later formatting step.
        Decimales = 2

        Comprobante.Version = mdlCFDI3_3.v33_Version
        Comprobante.Serie = Serie
        Comprobante.Folio = Folio.ToString
        ' Joins the local date and time with a literal T in the yyyy-MM-ddTHH:mm:ss shape; Now is
        ' read twice, so the two halves come from separate clock readings.
        Comprobante.Fecha = Format(Now, "yyyy-MM-dd") + "T" + Format(Now, "HH:mm:ss")
        Comprobante.Sello = ""
        ' ObtenerFormaDePago also sets Moneda to MXN, TipoDeCambio to 1 and Decimales to 2 through
        ' its ByRef parameters, before they are copied into the header below.
        Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, Moneda, TipoDeCambio, Decimales)
        cTotales = "##########0." + New String("0", Decimales)
        Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim
        Comprobante.Certificado = ""

        '***Inicializacion de variables de datos del comprobante
        Comprobante.SubTotal = 0.0
        ' Subtotal, discount and total stay zero here until ModificaInformacionDelComprobante
        ' replaces them.
        Comprobante.Descuento = 0.0
        Comprobante.Moneda = Moneda
        Comprobante.TipoCambio = TipoDeCambio
        Comprobante.Total = 0.0
        Comprobante.TipoDeComprobante = "I"
        Comprobante.MetodoPago = "PUE"
        ' Empty when the warehouse postal code is blank.
        Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
        Comprobante.Confirmacion = ""        '----> Omitir Nodo segun tabla de requerimientos

        Return iResultado
    End Function

    ''' <summary>
    ''' Asks the warehouse maintenance class for the next invoice consecutive of a warehouse and
    ''' Caja, reading only the first row returned. On a Resultado of OK it fills Folio from Llave
    ''' and Serie from the trimmed Serie column, using Sin Serie when that is blank, and returns
    ''' True. Any other outcome shows a critical message box and returns False, leaving Folio and
    ''' Serie untouched.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String, ByVal SRV As String,
                                        ByVal Almacen As Integer, ByVal Caja As Integer,
                                        ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim Resultado As Boolean = False
        Dim rDatos As New evdeRia.clsMantAlmacenes
        Dim dRow As SqlDataReader = Nothing

        dRow = rDatos.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)
        If dRow.HasRows Then
            dRow.Read()
            If dRow.Item("Resultado") = "OK" Then
                Folio = dRow.Item("Llave")
                Serie = IIf(Len(dRow.Item("Serie").ToString.Trim) = 0, "Sin Serie", dRow.Item("Serie").ToString.Trim)
                Resultado = True
            Else
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
        End If

        Return Resultado
    End Function

    ''' <summary>
    ''' Returns the trimmed Codigo Postal of the first Almacen row, or an empty string when the
    ''' table has no rows or the code is blank.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim LugarDeExpedicion As String = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            LugarDeExpedicion = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "", dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If

        Return LugarDeExpedicion
    End Function

    ''' <summary>
    ''' Loads related UUIDs only when the DataSet holds a UUIDRelacionados table with rows;
    ''' otherwise Relacionados and Relacionado are left as received.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet,
                                             ByRef Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3,
                                             ByRef Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3)
        Dim ExistenRelacionados As Boolean = False
        Dim iCtrl As Integer = 0

        ' Checking the table names first keeps the code from indexing a table the DataSet may not
        ' contain.
        For iCtrl = 0 To (dsInformacion.Tables.Count - 1)
            If dsInformacion.Tables(iCtrl).TableName = "UUIDRelacionados" Then
                ExistenRelacionados = True
                Exit For
            End If
        Next

        If ExistenRelacionados Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                ' A single TipoDeRelacion covers the whole set and is taken from the first row
                ' only.
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")

                Dim uRow As DataRow
                Dim Indice As Integer = 0
                ReDim Relacionado.UUID(Indice)
                For Each uRow In dsInformacion.Tables("UUIDRelacionados").Rows
                    ' Grows the array by one slot per row, so three rows end with UUID indexes 0,
                    ' 1 and 2.
                    ReDim Preserve Relacionado.UUID(Indice)
                    Relacionado.UUID(Indice) = uRow.Item("UUID")

                    Indice += 1
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Copies the issuer number, RFC, name and regime key from the first Almacen row; with no rows,
    ''' Emisor is left unchanged.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet, ByRef Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3)
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim
            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub

    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet, ByRef Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3)

        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then

            ' Only the first Cliente row is used. Name, fiscal residence and foreign tax id are
            ' blanked, and the use code is fixed.
            Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim
            Receptor.Nombre = ""
            Receptor.ResidenciaFiscal = ""
            Receptor.NumRegIdTrib = ""
            ' Hyphens are stripped from the RFC, so AB-12 becomes AB12.
            Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0).Item("rfc").ToString.Trim, "-", "")
            Receptor.UsoCFDI = "P01"
        End If
    End Sub

    ''' <summary>
    ''' Turns each DatosMovimientos row with a numeric Operacion into one concept of quantity 1,
    ''' whose unit value and amount are the movement SubTotal. It also gathers that movement's
    ''' positive DatosImpuestos rows into the flat ConImpT arrays. Renglon counts kept concepts and
    ''' RenglonImpuesto counts tax entries across all concepts, so one concept may own several
    ''' ConImpT slots, linked back through ConImpT.Secuencia.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String, ByVal SRV As String,
                                            ByVal dsInformacion As DataSet,
                                            ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3,
                                            ByRef ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByRef ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef ConIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3,
                                            ByRef ConCP As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3,
                                            ByRef ConCC As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3,
                                            ByRef ConPT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3,
                                            ByRef ConPTIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3,
                                            ByVal Decimales As Integer)
        Dim Renglon As Integer = 0
        Dim RenglonImpuesto As Integer = 0
        Dim iRet As Integer = 0

        '------ Dar Formato a los montos
        Dim cTotales As String = ""
        Dim cCantidad As String = ""
        Dim cPrecios As String = ""

        cTotales = "##########0." + New String("0", Decimales)
        cCantidad = "##########0.000000"
        cPrecios = "##########0.000"

        If dsInformacion.Tables("DatosMovimientos").Rows.Count > 0 Then

            ' Every array is reset to a single slot before the loop. If no row has a numeric
            ' Operacion, each array still holds one default element, and later loops bounded by
            ' UBound will visit it.
            ReDim Concepto.Secuencia(Renglon)
            ReDim Concepto.ClaveProdServ(Renglon)
            ReDim Concepto.NoIdentificacion(Renglon)
            ReDim Concepto.Cantidad(Renglon)
            ReDim Concepto.ClaveUnidad(Renglon)
            ReDim Concepto.Unidad(Renglon)
            ReDim Concepto.Descripcion(Renglon)
            ReDim Concepto.ValorUnitario(Renglon)
            ReDim Concepto.Importe(Renglon)
            ReDim Concepto.Descuento(Renglon)

            ' The retention arrays get only this single slot; nothing in this method writes
            ' retention values.
            ReDim ConImpR.Secuencia(Renglon)
            ReDim ConImpR.Base(Renglon)
            ReDim ConImpR.impuesto(Renglon)
            ReDim ConImpR.TipoFactor(Renglon)
            ReDim ConImpR.TasaOCuota(Renglon)
            ReDim ConImpR.importe(Renglon)
            ReDim ConImpR.ClaveImpuesto(Renglon)
            ReDim ConImpR.Porcentaje(Renglon)

            ReDim ConImpT.Secuencia(Renglon)
            ReDim ConImpT.Base(Renglon)
            ReDim ConImpT.impuesto(Renglon)
            ReDim ConImpT.TipoFactor(Renglon)
            ReDim ConImpT.TasaOCuota(Renglon)
            ReDim ConImpT.importe(Renglon)
            ReDim ConImpT.ClaveImpuesto(Renglon)
            ReDim ConImpT.Porcentaje(Renglon)

            Dim pRow As DataRow
            For Each pRow In dsInformacion.Tables("DatosMovimientos").Rows
                ' Rows whose Operacion is not numeric are skipped without advancing Renglon, which
                ' keeps concept indexes dense from 0.
                If IsNumeric(pRow.Item("Operacion")) Then
                    ReDim Preserve Concepto.Secuencia(Renglon)
                    ReDim Preserve Concepto.ClaveProdServ(Renglon)
                    ReDim Preserve Concepto.NoIdentificacion(Renglon)
                    ReDim Preserve Concepto.Cantidad(Renglon)
                    ReDim Preserve Concepto.ClaveUnidad(Renglon)
                    ReDim Preserve Concepto.Unidad(Renglon)
                    ReDim Preserve Concepto.Descripcion(Renglon)
                    ReDim Preserve Concepto.ValorUnitario(Renglon)
                    ReDim Preserve Concepto.Importe(Renglon)
                    ReDim Preserve Concepto.Descuento(Renglon)

                    Concepto.Secuencia(Renglon) = Renglon
                    Concepto.ClaveProdServ(Renglon) = "01010101"

                    ' Almacen and Caja are padded to three digits and Operacion is appended as is,
                    ' so Almacen 5, Caja 2 and Operacion 1234 give 005-002-1234.
                    Concepto.NoIdentificacion(Renglon) = Format(pRow.Item("Almacen"), "000") + "-" + Format(pRow.Item("Caja"), "000") + "-" & pRow.Item("Operacion")
                    Concepto.Cantidad(Renglon) = Format(1, "0")
                    Concepto.ClaveUnidad(Renglon) = "ACT"
                    Concepto.Unidad(Renglon) = ""
                    Concepto.Descripcion(Renglon) = "Venta"
                    ' With a quantity of 1, unit value and amount are both the movement SubTotal;
                    ' the discount is kept apart and is subtracted only in the header total.
                    Concepto.ValorUnitario(Renglon) = pRow.Item("SubTotal")
                    Concepto.Importe(Renglon) = pRow.Item("SubTotal")
                    Concepto.Descuento(Renglon) = pRow.Item("Descuento")

                    ''Obtener Informacion de los Impuestos
                    If dsInformacion.Tables("DatosImpuestos").Rows.Count > 0 Then
                        Dim iRow As DataRow
                        For Each iRow In dsInformacion.Tables("DatosImpuestos").Rows
                            ' Tax rows are matched on Almacen, Caja and Operacion by scanning the
                            ' whole DatosImpuestos table for each concept; And evaluates all three
                            ' comparisons.
                            If iRow.Item("Almacen") = pRow.Item("Almacen") And
                               iRow.Item("Caja") = pRow.Item("Caja") And
                               iRow.Item("Operacion") = pRow.Item("Operacion") Then
                                ' Only taxes with a positive Importe become entries, so a
                                ' zero-amount rate produces no traslado.
                                If iRow.Item("Importe") > 0 Then
                                    ReDim Preserve ConImpT.Secuencia(RenglonImpuesto)
                                    ReDim Preserve ConImpT.Base(RenglonImpuesto)
                                    ReDim Preserve ConImpT.impuesto(RenglonImpuesto)
                                    ReDim Preserve ConImpT.TipoFactor(RenglonImpuesto)
                                    ReDim Preserve ConImpT.TasaOCuota(RenglonImpuesto)
                                    ReDim Preserve ConImpT.importe(RenglonImpuesto)
                                    ReDim Preserve ConImpT.ClaveImpuesto(RenglonImpuesto)
                                    ReDim Preserve ConImpT.Porcentaje(RenglonImpuesto)

                                    ' Secuencia stores the concept index rather than the tax
                                    ' index, which ties this tax to its concept.
                                    ConImpT.Secuencia(RenglonImpuesto) = Renglon
                                    ConImpT.Base(RenglonImpuesto) = Format(iRow.Item("Base"), cTotales)
                                    ConImpT.impuesto(RenglonImpuesto) = iRow.Item("ClaveImpuesto")
                                    ConImpT.TipoFactor(RenglonImpuesto) = iRow.Item("TipoFactor").ToString.Trim
                                    ' TasaOCuota uses six decimals, so 0.16 becomes 0.160000;
                                    ' CargaInformacionDeImpuestos groups on this formatted text.
                                    ConImpT.TasaOCuota(RenglonImpuesto) = Format(iRow.Item("TasaOCuota"), cCantidad)
                                    ConImpT.importe(RenglonImpuesto) = Format(iRow.Item("Importe"), cTotales)
                                    ConImpT.ClaveImpuesto(RenglonImpuesto) = iRow.Item("ClaveImpuesto")
                                    ConImpT.Porcentaje(RenglonImpuesto) = Format(iRow.Item("TasaOCuota"), cCantidad)

                                    RenglonImpuesto += 1
                                End If
                            End If
                        Next
                    End If

                    Renglon += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the invoice-level tax lists from the per-concept arrays. Each retention slot is
    ''' copied one to one, while traslados are merged into one entry per distinct impuesto,
    ''' TipoFactor and TasaOCuota, with their importes summed.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String, ByVal SRV As String,
                                            ByVal ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByVal ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef Impuestos As mdlCFDI3_3.Comprobante3_3.Impuestos3_3,
                                            ByRef ImpR As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef ImpT As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByVal Decimales As Integer)
        Dim iRetenciones As Integer = 0
        Dim iTraslados As Integer = 0

        '------ Dar Formato a los montos
        Dim cTotales As String = ""
        Dim cCantidad As String = ""
        Dim cPrecios As String = ""

        '------ Dar Formato a los montos
        cTotales = "##########0." + New String("0", Decimales)
        cCantidad = "##########0.000000"
        cPrecios = "##########0.000"

        '------- Inicializar Variables
        Impuestos.TotalImpuestosRetenidos = Format(0, cTotales)
        ' Both totals start as a formatted zero and are recomputed by
        ' ModificaInformacionDelComprobante.
        Impuestos.TotalImpuestosTrasladados = Format(0, cTotales)

        ' Each list starts with one slot and its counter at 0, so the first appended retention or
        ' new traslado group overwrites that slot instead of adding a second one.
        ReDim ImpR.Secuencia(iRetenciones)
        ReDim ImpR.Impuesto(iRetenciones)
        ReDim ImpR.Importe(iRetenciones)

        ReDim ImpT.Secuencia(iTraslados)
        ReDim ImpT.Impuesto(iTraslados)
        ReDim ImpT.TipoFactor(iTraslados)
        ReDim ImpT.TasaOCuota(iTraslados)
        ReDim ImpT.Importe(iTraslados)

        '----- Descargar el Detalle de Retenciones
        Dim rCtrl As Integer = 0
        ' Visits every ConImpR slot, including the single default slot left by
        ' CargaInformacionDeConceptos.
        For rCtrl = 0 To UBound(ConImpR.Base)
            ReDim Preserve ImpR.Secuencia(iRetenciones)
            ReDim Preserve ImpR.Impuesto(iRetenciones)
            ReDim Preserve ImpR.Importe(iRetenciones)

            ImpR.Secuencia(iRetenciones) = ConImpR.Secuencia(rCtrl)
            ImpR.Impuesto(iRetenciones) = ConImpR.impuesto(rCtrl)
            ImpR.Importe(iRetenciones) = Format(ConImpR.importe(rCtrl), cTotales)

            iRetenciones += 1
        Next

        '----- Descargar el Detalle de Traslados
        Dim tCtrl As Integer = 0
        For tCtrl = 0 To UBound(ConImpT.Base)
            Dim ImporteDelGrupo As Decimal = 0.0
            Dim Renglon As Integer = -1
            Dim tCtrl1 As Integer = 0
            ' Linear search of the groups built so far; Renglon stays -1 when no group matches on
            ' all three keys.
            For tCtrl1 = 0 To UBound(ImpT.TasaOCuota)
                If ImpT.Impuesto(tCtrl1) = ConImpT.ClaveImpuesto(tCtrl) And
                   ImpT.TipoFactor(tCtrl1) = ConImpT.TipoFactor(tCtrl) And
                   ImpT.TasaOCuota(tCtrl1) = ConImpT.TasaOCuota(tCtrl) Then
                    Renglon = tCtrl1
                    Exit For
                End If
            Next
            ' Two concepts with the same clave, factor and rate and importes of 16.00 and 8.00 end
            ' as a single group holding 24.
            If Renglon >= 0 Then
                ImporteDelGrupo = ImpT.Importe(Renglon)
                ImporteDelGrupo += ConImpT.importe(tCtrl)
                ImpT.Importe(Renglon) = ImporteDelGrupo
            Else
                ReDim Preserve ImpT.Secuencia(iTraslados)
                ReDim Preserve ImpT.Impuesto(iTraslados)
                ReDim Preserve ImpT.TipoFactor(iTraslados)
                ReDim Preserve ImpT.TasaOCuota(iTraslados)
                ReDim Preserve ImpT.Importe(iTraslados)

                ' A group's Secuencia is its position in ImpT and is unrelated to concept
                ' numbering.
                ImpT.Secuencia(iTraslados) = iTraslados
                ImpT.Impuesto(iTraslados) = ConImpT.ClaveImpuesto(tCtrl)
                ImpT.TipoFactor(iTraslados) = ConImpT.TipoFactor(tCtrl)
                ImpT.TasaOCuota(iTraslados) = Format(ConImpT.TasaOCuota(tCtrl), cCantidad)
                ImpT.Importe(iTraslados) = Format(ConImpT.importe(tCtrl), cTotales)

                iTraslados += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the header amounts from the per-concept arrays rather than from the grouped ImpT
    ''' list. SubTotal and Descuento sum the concepts, and Total is SubTotal minus Descuento plus
    ''' traslados minus retenciones. With SubTotal 100, Descuento 10, traslados 14.40 and no
    ''' retentions, Total is 104.40.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As mdlCFDI3_3.Comprobante3_3,
                                                  ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3,
                                                  ByRef Impuestos As mdlCFDI3_3.Comprobante3_3.Impuestos3_3,
                                                  ByRef ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                                  ByRef ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                                  ByVal Decimales As Integer)
        '------ Dar Formato a los montos
        Dim Ctrl As Integer = 0
        Dim SubTotal As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim TotalRetenciones As Decimal = 0
        Dim TotalTraslados As Decimal = 0
        Dim TotalImporte As Decimal = 0

        Dim cTotales As String = ""
        Dim cCantidad As String = ""
        Dim cPrecios As String = ""

        cTotales = "##########0." + New String("0", Decimales)
        cCantidad = "##########0.000000"
        cPrecios = "##########0.000"

        ' Stored amounts are converted implicitly to Decimal as they are added, so every slot
        ' visited must hold a numeric value or numeric text.
        For Ctrl = 0 To UBound(Concepto.Importe)
            SubTotal += Concepto.Importe(Ctrl)
            Descuento += Concepto.Descuento(Ctrl)
        Next

        For Ctrl = 0 To UBound(ConImpR.Base)
            TotalRetenciones += ConImpR.importe(Ctrl)
        Next
        For Ctrl = 0 To UBound(ConImpT.Base)
            TotalTraslados += ConImpT.importe(Ctrl)
        Next

        ' Each result is formatted with cTotales, which uses two decimals once Decimales has been
        ' set to 2.
        Comprobante.SubTotal = Format(SubTotal, cTotales)
        Comprobante.Descuento = Format(Descuento, cTotales)
        Comprobante.Total = Format(SubTotal - Descuento + TotalTraslados - TotalRetenciones, cTotales)

        ' These overwrite the zero totals written by CargaInformacionDeImpuestos.
        Impuestos.TotalImpuestosRetenidos = Format(TotalRetenciones, cTotales)
        Impuestos.TotalImpuestosTrasladados = Format(TotalTraslados, cTotales)
    End Sub

    ''' <summary>
    ''' Sets the complement version and leaves every stamp field empty.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3)
        Complemento.Version = mdlCFDI3_3.cV33_Version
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
    ''' Returns payment form 01 (Efectivo) and sets Moneda to MXN, TipoDeCambio to 1 and Decimales
    ''' to 2 through its ByRef parameters. It reads Total Pagado from the first DatosPago row, so
    ''' that table must hold at least one row for the call to succeed.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet, ByRef Moneda As String, ByRef TipoDeCambio As Decimal,
                                        Optional ByRef Decimales As Integer = 2) As String
        Dim FormaDePago As String = ""
        Dim FormaPago As String = ""
        Dim TotalPagado As Decimal = 0.0
        Dim Concepto As String = ""

        '****** PROGRAMADOR NOTA:
        'Aqui existen variantes por cliente, ya que se debe de obtener la forma de pago.
        'Aqui estamos tomando en cuenta que todas las facturas son de contado a credito siempre con Mxn

        'FORMA___DE___PAGO		Obligatorio	    Texto	    2    	Clave de la forma de pago del catálogo de formas de pago.			x2.2	x3.2	x3.3

        '01 Efectivo Efectivo.  01 = Efectivo.
        '02 Cheque nominativo  Cheque nominativo. 02 = Cheque nominativo.
        '03 Transferencia electrónica de fondos  Transferencia electrónica de fondos. 03 = Transferencia electrónica de fondos.
        '04 Tarjeta de crédito  Tarjeta de crédito. 04 = Tarjeta de crédito.
        '05 Monedero electrónico  Monedero electrónico. 05 = Monedero electrónico.
        '06 Dinero electrónico  Dinero electrónico. 06 = Dinero electrónico.
        '08 Vales de despensa  Vales de despensa. 08 = Vales de despensa.
        '12 Dación en pago Dación en pago. 12 = Dación en pago.
        '13 Pago por subrogación Pago por subrogación. 13 = Pago por subrogación.
        '14 Pago por consignación  Pago por consignación. 14 = Pago por consignación.
        '15 Condonación Condonación. 15 = Condonación.
        '17 Compensación Compensación. 17 = Compensación.
        '23 Novación Novación. 23 = Novación.
        '24 Confusión Confusión. 24 = Confusión.
        '25 Remisión de deuda Remisión de deuda. 25 = Remisión de deuda.
        '26 Prescripción o caducidad Prescripción o caducidad. 26 = Prescripción o caducidad.
        '27 A satisfacción del acreedor A satisfacción del acreedor. 27 = A satisfacción del acreedor.
        '28 Tarjeta de débito Tarjeta de débito. 28 = Tarjeta de débito.
        '29 Tarjeta de servicios Tarjeta de servicios. 29 = Tarjeta de servicios.
        '99 Por definir Por definir. 99 = Por definir.

        '--el campo por default: 01 Efectivo
        FormaPago = "01"
        Concepto = "EFECTIVO"
        '----Para la mayoria de los clientes el usar el campo DatosPagos es suficiente y correcto.

        '*****************************************************************
        '--- Obtener el Estado de Cuenta
        TotalPagado = dsInformacion.Tables("DatosPago").Rows(0).Item("Total Pagado")
        '--- Establecer la Moneda y el Tipo de Cambio
        Moneda = "MXN"
        TipoDeCambio = 1.0
        '--- Determinar el Numero de Decimales
        Decimales = 2

        ' The returned value is the trimmed default code; no DataSet value changes it.
        FormaDePago = FormaPago.Trim

        Return FormaDePago
    End Function

End Module
