' Builds a version 3.3 invoice object graph (Comprobante3_3 and its nested parts) from a DataSet
' of sale tables. It returns 0 on success, or a nonzero code with CodError and MsgError set. The
' entry function first fills the header, which picks the folio, series, payment form, currency and
' decimals. Only when that succeeds does it fill relations, issuer, receiver, concepts with their
' per-concept taxes, the invoice-level tax summary and the complement. Decimales is shared ByRef:
' the payment-form choice sets it, and every later loader formats amounts with it.
' ModificaInformacionDelComprobante must come after the concept and tax loaders, because it
' recomputes the header amounts from the arrays they fill.
Option Explicit On

Imports evdeRia

''' <summary>
''' The entry function is the only public member. Every other routine here receives the caller's
''' objects ByRef, or reads them, and fills them in place.
''' </summary>
Module mdlArmarYRegistrarLaFactura33
#Region " ARMAR Y REGISTRAR LA FACTURA "
    ''' <summary>
    ''' Callers create every nested object beforehand and get them back filled, because nothing here
    ''' instantiates them. Return codes seen here are 0 for success, 1 for a missing warehouse row
    ''' and 7 for a failed folio/series lookup. The same DataSet must provide the tables Almacen,
    ''' Venta, DatosPago, VentaDetalle, TipoDeCambio, Cliente and VentaImpuestos. UUIDRelacionados,
    ''' Parte, ParteIA, InformacionAduanera, CuentaPredial and ComplementoConcepto are optional.
    ''' </summary>
    Public Function ArmarYRegistrarLaFactura33(ByVal BDD As String,
                                               ByVal SRV As String,
                                               ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer,
                                               ByVal TipoDeComprobante As String,
                                               ByVal dsInformacion As DataSet,
                                               ByRef Decimales As Integer,
                                               ByRef Comprobante As Comprobante3_3,
                                               ByRef Relacionados As Comprobante3_3.Relacionados3_3,
                                               ByRef Relacionado As Comprobante3_3.Relacionados3_3.Relacionado3_3,
                                               ByRef Emisor As Comprobante3_3.Emisor3_3,
                                               ByRef Receptor As Comprobante3_3.Receptor3_3,
                                               ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3,
                                               ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                               ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                               ByRef ConIA As Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3,
                                               ByRef ConCP As Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3,
                                               ByRef ConCC As Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3,
                                               ByRef ConPT As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3,
                                               ByRef ConPTIA As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3,
                                               ByRef Impuestos As Comprobante3_3.Impuestos3_3,
                                               ByRef ImpR As Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                               ByRef ImpT As Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                               ByRef Complemento As Comprobante3_3.Complementos3_3,
                                               ByRef Addenda As Comprobante3_3.Addenda3_3,
                                               ByRef CodError As String, ByRef MsgError As String) As Integer

        ' Stays 0 unless the warehouse table is empty or the header loader returns a failure code.
        Dim Res As Integer = 0
        Dim Imp As Integer = 0
        Dim AI As Integer = 0
        Dim Pedimento As Object = Nothing
        Dim Adenda As Decimal = 0

        Dim Leyenda As String = ""

        'Cargamos la información al comprobante ____________________________________________________________________
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then

            ' The header must be loaded first. Through ObtenerFormaDePago it decides Decimales,
            ' and every later loader receives Decimales to build its format pattern.
            Res = CargaInformacionDelComprobante(BDD, SRV, dsInformacion, Comprobante, TipoDeComprobante, Decimales, CodError, MsgError)

            ' On a nonzero result the other parts are left untouched, and the header loader has
            ' already set CodError and MsgError.
            If Res = 0 Then

                ' Relations come from an optional table; when it is absent, Relacionados and
                ' Relacionado keep whatever the caller passed in.
                CargaInformacionDeRelaciones(dsInformacion, Relacionados, Relacionado)

                ' The Almacen argument goes along with the DataSet, but the issuer fields are read
                ' only from the first Almacen row.
                CargaInformaciondelEmisor(dsInformacion, Almacen, Emisor)
                CargaInformacionDelReceptor(dsInformacion, Receptor)
                ' Besides the concepts, this call fills the per-concept retention and transfer
                ' arrays, ConImpR and ConImpT. The two calls that follow read both arrays.
                CargaInformacionDeConceptos(BDD, SRV, dsInformacion,
                                        Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC,
                                        ConPT, ConPTIA,
                                        Decimales)

                ' Groups the concept taxes into invoice-level retention and transfer entries. The
                ' totals are left at formatted zero for the next call to replace.
                CargaInformacionDeImpuestos(BDD, SRV, ConImpT, ConImpR, Impuestos, ImpR, ImpT, Decimales)
                ' The next call overwrites SubTotal, Descuento and Total set by the header loader,
                ' and also both tax totals, using sums over the concept and tax arrays. Moving it
                ' before the concept or tax loaders would sum empty arrays.
                ModificaInformacionDelComprobante(Comprobante, Concepto, Impuestos, ConImpT, ConImpR, Decimales)
                ' Sets the complement version and empties the remaining complement fields.
                CargaInformacionDeComplemento(Complemento)


                'Llenamos los datos de la Adenda
                If dsInformacion.Tables("Almacen").Rows(0).Item("Sat Capturar Adendas") Then
                    'Llenamos los datos de la Adenda
                    CargaInformacionDeAdenda()
                    '________________________________________________________

                End If
            End If
        Else
            ' Reached when the warehouse table has no rows; no loader runs and 1 is returned.
            CodError = "ERR.ALMACEN"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. " &
                              "Notifique a su administrador de sistema."
            Res = 1
        End If

        ' Returns 0, 1 or the nonzero code passed back by the header loader.
        Return Res
    End Function
    ''' <summary>
    ''' Fills the invoice header from the first rows of Venta, Almacen and DatosPago. It returns 7
    ''' without touching Comprobante when no folio/series is obtained, otherwise 0. Decimales is
    ''' ByRef because the payment-form choice may change it for the caller and for the later
    ''' loaders.
    ''' </summary>
    Private Function CargaInformacionDelComprobante(ByVal BDD As String,
                                                    ByVal SRV As String,
                                                    ByVal dsInformacion As DataSet,
                                                    ByRef Comprobante As Comprobante3_3,
                                                    ByVal TipoDeComprobante As String,
                                                    ByRef Decimales As Integer,
                                                    ByRef CodError As String, ByRef MsgError As String) As Integer

        Dim Res As Integer = 0

        ' Defaults for the exchange rate and currency; ObtenerFormaDePago replaces both through
        ' its ByRef parameters before they are written to the header.
        Dim TipoDeCambio As Decimal = 1
        Dim Moneda As Object = "MXN"

        Dim FolFis As Integer = 0
        Dim Serie As String = ""

        ' The pattern carries one zero per decimal place; with Decimales = 2 it is
        ' "##########0.00", so 12.5 formats as "12.50". It is rebuilt after the payment form is
        ' chosen, since that choice can change Decimales.
        Dim vbDecimales As String = "##########0." & New String("0", Decimales)
        Dim vbDecCants As String = "##########0.000000"
        Dim vbDecNums As String = "##########0.000"

        Dim Valor As Object = Nothing
        ' FchFact stays Nothing unless the setting holds text. Only whether it is Nothing is
        ' checked later; the stored text is never used as a date.
        Dim FchFact As Object = Nothing

        ' Reads the user setting under application AVI5, section CNFG, key FL. GetSetting returns
        ' an empty string when the key does not exist, and then the sale's own date is used.
        Valor = GetSetting("AVI5", "CNFG", "FL")
        If Len(Valor.ToString.Trim) > 0 Then
            FchFact = Valor
        End If

        'Obtenemos los valores de Folio y Serie _____________________________________
        If ObtenerFolioYSerie(BDD, SRV,
                              dsInformacion.Tables("Venta").Rows(0).Item("Almacen"),
                              dsInformacion.Tables("Venta").Rows(0).Item("Caja"),
                              FolFis, Serie) Then

            ' Header fields are filled only after a folio and series were obtained; the numbering
            ' call may already have shown a message box.
            Comprobante.Version = v33_Version
            Comprobante.Serie = Serie
            Comprobante.Folio = FolFis
            If IsNothing(FchFact) Then 'Obtener fecha de la venta
                ' Slashes in the sale date become dashes, then "T" and the sale time text are
                ' appended. This matches the year-first pattern of the other branch only when the
                ' stored date text is already year-first.
                Comprobante.Fecha = Replace(dsInformacion.Tables("Venta").Rows(0).Item("Fecha de venta").ToString.Trim, "/", "-") & "T" & dsInformacion.Tables("Venta").Rows(0).Item("Hora de venta").ToString.Trim
            Else 'Obtener fecha actual
                ' Any non-empty FL setting switches the invoice date to the current moment instead
                ' of the sale's date and time.
                Comprobante.Fecha = Format(Now, "yyyy-MM-ddTHH:mm:ss")
            End If
            ' Sello and Certificado are set to empty strings here, and no routine in this module
            ' fills them.
            Comprobante.Sello = ""
            ' Besides returning the payment-form code, this call overwrites Moneda, TipoDeCambio
            ' and Decimales with the values of the winning payment, or resets them to MXN, 1 and
            ' 2.
            Comprobante.FormaDePago = ObtenerFormaDePago(dsInformacion, Moneda, TipoDeCambio, Decimales)
            ' Rebuilt so that SubTotal, Descuento and Total use the decimals of the chosen
            ' payment; a winning currency row with 4 decimals gives "##########0.0000".
            vbDecimales = "##########0." & New String("0", Decimales)
            Comprobante.NoCertificado = dsInformacion.Tables("Almacen").Rows(0).Item("NoCertificado").ToString.Trim 'NoCertificado
            Comprobante.Certificado = "" '(Xml)
            ' Payment conditions are copied only for types "I" and "E"; any other type gets an
            ' empty string.
            If TipoDeComprobante = "I" Or TipoDeComprobante = "E" Then
                Comprobante.CondicionesDePago = dsInformacion.Tables("Venta").Rows(0).Item("Condiciones de pago").ToString.Trim
            Else
                Comprobante.CondicionesDePago = ""
            End If
            ' Provisional value: ModificaInformacionDelComprobante replaces it with the sum of the
            ' concept amounts.
            Comprobante.SubTotal = Format(dsInformacion.Tables("Venta").Rows(0).Item("Global de importe de venta"), vbDecimales)

            'Antes el descuento era la suma del descuento y de la aportacion excenta
            'Ahora sólo es el global
            Comprobante.Descuento = Format(dsInformacion.Tables("Venta").Rows(0).Item("Global importe de descuento"), vbDecimales)

            ' A zero exchange rate would be meaningless, so it is written as 1.
            Comprobante.TipoCambio = IIf(TipoDeCambio = 0, 1, TipoDeCambio) 'TipoDeCambio
            ' Guards against a database null reaching the currency field by writing an empty
            ' string instead.
            Comprobante.Moneda = IIf(IsDBNull(Moneda), "", Moneda) 'Moneda
            ' Types "P" and "T" get a zero total here. ModificaInformacionDelComprobante later
            ' recomputes Total for every type, so this zero is replaced when the full build runs.
            If TipoDeComprobante = "P" Or TipoDeComprobante = "T" Then
                Comprobante.Total = 0
            Else
                ' Example with 2 decimals: sale amount 100, exempt contribution 5, transferred
                ' taxes 16 and retained taxes 0 give "121.00". This value is also replaced later
                ' by the concept-based total.
                Comprobante.Total = Format(dsInformacion.Tables("Venta").Rows(0).Item("Global de importe de venta") +
                                        dsInformacion.Tables("Venta").Rows(0).Item("Global de aportacion excenta") +
                                        dsInformacion.Tables("Venta").Rows(0).Item("Total de impuestos trasladados") -
                                        dsInformacion.Tables("Venta").Rows(0).Item("Total de impuestos retenidos"), vbDecimales)
            End If
            Comprobante.TipoDeComprobante = TipoDeComprobante
            ' Read from the first DatosPago row; ObtenerFormaDePago branches on this same field.
            Comprobante.MetodoPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim
            ' Empty string when the warehouse row has no postal code.
            Comprobante.LugarExpedicion = ObtenerLugarDeExpedicion(dsInformacion)
            Comprobante.Confirmacion = ""

        Else
            ' The folio lookup failed, so the header is left as the caller passed it and the entry
            ' function skips all other loaders.
            CodError = "ERR.FOLIOSERIE"
            MsgError = "No se ha podido obtener la numeracion del folio y serie para la factura. " &
                              "Notifique a su administrador de sistema."
            ' This code is passed unchanged through the entry function to its caller.
            Return 7 'Componente.Motor.MOT.ERR.CANCELA
        End If

        Return Res
    End Function
    ''' <summary>
    ''' Asks clsMantAlmacenes for the next invoice number of the given warehouse and register. The
    ''' reader must expose columns Resultado, Llave and Serie. On success it sets Folio and Serie
    ''' and returns True. Otherwise it shows a modal error box and returns False, leaving both ByRef
    ''' values as they were.
    ''' </summary>
    Private Function ObtenerFolioYSerie(ByVal BDD As String,
                                        ByVal SRV As String,
                                        ByVal Almacen As Integer, ByVal Caja As Integer,
                                        ByRef Folio As Integer, ByRef Serie As String) As Boolean
        Dim Res As Boolean = False
        Dim oMantAlmacenes As New clsMantAlmacenes
        Dim dr As SqlClient.SqlDataReader = Nothing

        ' The reader is closed at the end of the function on both the success and the failure
        ' path.
        dr = oMantAlmacenes.ConsecutivoFacturaNivelAlmacen(BDD, SRV, Almacen, Caja)

        If dr.HasRows Then
            ' Only the first returned row is read; any further rows are ignored.
            dr.Read()
            ' Any Resultado other than "OK" counts as a failure, even when Llave carries a number.
            If dr.Item("Resultado") = "OK" Then
                Folio = dr.Item("Llave")
                ' An empty or blank series is written as the literal text "Sin Serie", so the
                ' header never receives an empty series from here.
                Serie = IIf(Len(dr.Item("Serie").ToString.Trim) = 0, "Sin Serie", dr.Item("Serie").ToString.Trim)
                Res = True
            Else
                ' The user sees this box first; afterwards the header loader sets ERR.FOLIOSERIE
                ' for the caller.
                MsgBox("Ocurrio un error al obtener el consecutivo de facturas. " &
                       "Notifique a su administrador de sistema.", MsgBoxStyle.Critical,
                       "ERROR AL OBTENER INFORMACION")
            End If
        Else
            MsgBox("Ocurrio un error al obtener el consecutivo de facturas. " &
                       "Notifique a su administrador de sistema.", MsgBoxStyle.Critical,
                       "ERROR AL OBTENER INFORMACION")
        End If
        ' Releases the reader and its connection whether or not a folio was obtained.
        dr.Close()

        Return Res

    End Function

    ''' <summary>
    ''' Chooses one payment-form code for the whole sale: the single largest payment among cash,
    ''' vouchers, each currency row and the first payment document. A later candidate replaces the
    ''' current one only when it is strictly larger, so on a tie the earlier one stays. The winner
    ''' also decides the currency, exchange rate and decimals passed back ByRef.
    ''' </summary>
    Private Function ObtenerFormaDePago(ByVal dsInformacion As DataSet,
                                         ByRef Moneda As String,
                                         ByRef TipoDeCambio As Decimal,
                                         Optional ByRef Decimales As Integer = 2) As String

        Dim ClvFPago = ""
        Dim DscFPago = ""
        Dim ImpFPago As Decimal = 0

        Dim FormaDePago = ""

        ' Base values: pesos, rate 1, two decimals. The tables read next can replace them even
        ' when no payment wins.
        Moneda = "MXN"
        TipoDeCambio = 1
        Decimales = 2

        ' The currency comes from the first detail row, and the exchange rate and decimals come
        ' from the first "TipoDeCambio" row. The payment method that wins below can replace all three.
        If dsInformacion.Tables("VentaDetalle").Rows.Count > 0 Then
            ' Only the first detail row's currency is taken, even if other rows differ.
            Moneda = dsInformacion.Tables("VentaDetalle").Rows(0).Item("Moneda").ToString.Trim
        End If
        If dsInformacion.Tables("TipoDeCambio").Rows.Count > 0 Then
            ' Only the first exchange-rate row is used; its decimals then apply to every amount
            ' formatted afterwards.
            TipoDeCambio = dsInformacion.Tables("TipoDeCambio").Rows(0).Item("ValorDeVenta")
            Decimales = dsInformacion.Tables("TipoDeCambio").Rows(0).Item("Decimales")
        End If

        ' Only "PUE" sales get a computed payment form. Any other method returns "99", keeping the
        ' currency, rate and decimals read from the detail and exchange-rate tables.
        If dsInformacion.Tables("DatosPago").Rows(0).Item("Metodo de Pago").ToString.Trim = "PUE" Then
            '__________________________________________________________________________________________________________________________________ 
            'Primero revisamos que hayan metido un pago en efectivo _________________________________________________________________________ 
            '__________________________________________________________________________________________________________________________________ 
            If dsInformacion.Tables("DatosPago").Rows.Count > 0 Then
                ' Cash in the first DatosPago row becomes the first candidate with code "01", in
                ' pesos with 2 decimals.
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe") > 0 Then
                    'La informacion del efectivo se la pasamos al pago
                    ClvFPago = "01"
                    DscFPago = "EFECTIVO" 'Efectivo
                    ImpFPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe")
                    Moneda = "MXN"
                    TipoDeCambio = 1
                    Decimales = 2
                End If
                'Si pago con vales, pero fueron mas los vales entregados que el importe a pagar, toda la venta fue pagada con vales
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > 0 Then
                    ' Vouchers win only when larger than the cash candidate. For example, cash 100
                    ' and vouchers 150 give code "08" with ImpFPago 150; with vouchers 100 the
                    ' cash entry stays.
                    If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales") > ImpFPago Then
                        'Si la forma de pago no se ha establecido antes, o si es menor a la FP Vales de despensa
                        'asignamos la forma de pago a la que mas se utilizó

                        ClvFPago = "08"
                        DscFPago = "VALES DE DESPENSA"
                        ImpFPago = dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en vales")
                        Moneda = "MXN"
                        TipoDeCambio = 1
                        Decimales = 2
                    End If
                End If

                '__________________________________________________________________________________________________________________________________
                'Buscamos el resto de monedas que se hayan utilizado para el pago ________________________________________________________________
                '__________________________________________________________________________________________________________________________________
                If dsInformacion.Tables("MonedasDePago").Rows.Count > 0 Then
                    ' Each currency row is compared against the running maximum in pesos. For
                    ' example, after vouchers at 150, a row with ValorMXN 300 wins with code "01",
                    ' and that row's currency, rate and decimals replace the peso defaults.
                    For n = 0 To dsInformacion.Tables("MonedasDePago").Rows.Count - 1
                        'Validamos si la forma de pago no esta establecida ó el monto en pesos es mayor a lo que tengamos
                        If dsInformacion.Tables("MonedasDePago").Rows(n).Item("ValorMXN") > ImpFPago Then
                            'La informacion del efectivo se la pasamos al pago
                            ClvFPago = "01"
                            DscFPago = "EFECTIVO" 'Efectivo
                            ImpFPago = dsInformacion.Tables("MonedasDePago").Rows(n).Item("ValorMXN")
                            Moneda = dsInformacion.Tables("MonedasDePago").Rows(n).Item("Moneda")
                            TipoDeCambio = dsInformacion.Tables("MonedasDePago").Rows(n).Item("TipoDeCambio")
                            Decimales = dsInformacion.Tables("MonedasDePago").Rows(n).Item("Decimales")
                        End If
                    Next
                End If

                '__________________________________________________________________________________________________________________________________
                'Buscamos el documento con mas cantidad de dinero que se haya utilizado para el pago ____________________________________________
                '__________________________________________________________________________________________________________________________________
                If dsInformacion.Tables("DatosPago").Rows(0).Item("Importe en documentos") > 0 Then
                    ' Only the first DocumentosPago row is considered, and only when the sale
                    ' shows a positive document amount.
                    If dsInformacion.Tables("DocumentosPago").Rows.Count > 0 Then
                        If dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor") > ImpFPago Then
                            ' A winning document supplies its own payment-form code, and the
                            ' currency returns to pesos with 2 decimals.
                            ClvFPago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("FormaDePago")
                            DscFPago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("DescripcionFDP").ToString.Trim
                            ImpFPago = dsInformacion.Tables("DocumentosPago").Rows(0).Item("Valor")
                            Moneda = "MXN"
                            TipoDeCambio = 1
                            Decimales = 2
                        End If
                    End If
                End If
            End If
            ' When no candidate was positive, ClvFPago is still empty, so a "PUE" sale gets an
            ' empty payment form.
            FormaDePago = ClvFPago.Trim
        Else
            ' Non-"PUE" sales are not inspected for payments at all.
            FormaDePago = "99"
        End If

        Return FormaDePago

    End Function

    ''' <summary>
    ''' Returns the trimmed postal code of the first warehouse row, or an empty string when the
    ''' table has no rows or the code is blank.
    ''' </summary>
    Private Function ObtenerLugarDeExpedicion(ByVal dsInformacion As DataSet) As String
        Dim LugarDeExpedicion = ""

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            LugarDeExpedicion = IIf(Len(dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim) = 0, "",
                                    dsInformacion.Tables("Almacen").Rows(0).Item("Codigo Postal").ToString.Trim)
        End If
        Return LugarDeExpedicion
    End Function

    ''' <summary>
    ''' Copies related-document UUIDs when the optional UUIDRelacionados table exists and has rows.
    ''' The relation type comes from the first row only, while the UUIDs of all rows are collected
    ''' in table order.
    ''' </summary>
    Private Sub CargaInformacionDeRelaciones(ByVal dsInformacion As DataSet,
                                            ByRef Relacionados As Comprobante3_3.Relacionados3_3,
                                            ByRef Relacionado As Comprobante3_3.Relacionados3_3.Relacionado3_3)
        Dim TieneInformacioDeRelaciones As Boolean = False

        ' The table is found by scanning names, because indexing Tables with a missing name yields
        ' Nothing and reading Rows from it would fail.
        For i = 0 To dsInformacion.Tables.Count - 1
            If dsInformacion.Tables.Item(i).TableName = "UUIDRelacionados" Then
                TieneInformacioDeRelaciones = True
                Exit For
            End If
        Next

        If TieneInformacioDeRelaciones Then
            If dsInformacion.Tables("UUIDRelacionados").Rows.Count > 0 Then
                Relacionados.TipoDeRelacion = dsInformacion.Tables("UUIDRelacionados").Rows(0).Item("TipoDeRelacion")

                Dim j As Integer = 0

                ' Starts with one slot; each row then grows the array to its own index, so three
                ' rows end as UUID(0 To 2).
                ReDim Relacionado.UUID(0 To j)

                For Each Fila As DataRow In dsInformacion.Tables("UUIDRelacionados").Rows
                    ReDim Preserve Relacionado.UUID(0 To j)
                    Relacionado.UUID(j) = Fila("UUID")
                    j += 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills number, RFC, name and tax regime of the issuer from the first warehouse row. Nothing
    ''' is set when the table is empty; the AlmacenEmisor argument is not read.
    ''' </summary>
    Private Sub CargaInformaciondelEmisor(ByVal dsInformacion As DataSet,
                                                  ByVal AlmacenEmisor As Integer,
                                                  ByRef Emisor As Comprobante3_3.Emisor3_3)

        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            Emisor.Numero = dsInformacion.Tables("Almacen").Rows(0).Item("Almacen")
            Emisor.Rfc = dsInformacion.Tables("Almacen").Rows(0).Item("RFC").ToString.Trim
            Emisor.Nombre = dsInformacion.Tables("Almacen").Rows(0).Item("Nombre").ToString.Trim

            Emisor.RegimenFiscal = dsInformacion.Tables("Almacen").Rows(0).Item("ClaveRegimenFiscal")
        End If
    End Sub

    ''' <summary>
    ''' Fills the receiver from the first Cliente row and leaves it untouched when the table is
    ''' empty.
    ''' </summary>
    Private Sub CargaInformacionDelReceptor(ByVal dsInformacion As DataSet,
                                            ByRef Receptor As Comprobante3_3.Receptor3_3)

        If dsInformacion.Tables("Cliente").Rows.Count > 0 Then
            Receptor.Numero = dsInformacion.Tables("Cliente").Rows(0).Item("Cliente").ToString.Trim

            ' Hyphens are stripped from the RFC, so "A-B-C" becomes "ABC".
            Receptor.Rfc = Replace(dsInformacion.Tables("Cliente").Rows(0).Item("rfc").ToString.Trim, "-", "")
            Receptor.Nombre = dsInformacion.Tables("Cliente").Rows(0).Item("nombre").ToString.Trim

            Receptor.ResidenciaFiscal = dsInformacion.Tables("Cliente").Rows(0).Item("Pais").ToString.Trim

            ' A foreign tax registration number is copied only when Pais is not "MEX"; for "MEX"
            ' the field keeps whatever the caller's object held.
            If Receptor.ResidenciaFiscal <> "MEX" Then
                Receptor.NumRegIdTrib = dsInformacion.Tables("Cliente").Rows(0).Item("NumRegIdTrib").ToString.Trim
            End If

            Receptor.UsoCFDI = dsInformacion.Tables("Cliente").Rows(0).Item("UsoCFDI").ToString.Trim

        End If
    End Sub

    ''' <summary>
    ''' Walks VentaDetalle and appends one concept per row with a numeric Cantidad. All concept
    ''' fields go into parallel arrays at index C. Tax rows, parts, part customs entries, customs
    ''' entries, property accounts and concept complements are matched to the row through Secuencia
    ''' and appended to their own arrays, each tagged with that Secuencia, so readers pair them with
    ''' concepts by key, not by position. The part, customs, property-account and complement lookups
    ''' run for every detail row, including rows skipped as concepts.
    ''' </summary>
    Private Sub CargaInformacionDeConceptos(ByVal BDD As String,
                                            ByVal SRV As String,
                                            ByVal dsInformacion As DataSet,
                                            ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3,
                                            ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef ConIA As Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3,
                                            ByRef ConCP As Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3,
                                            ByRef ConCC As Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3,
                                            ByRef ConPT As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3,
                                            ByRef ConPTIA As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3,
                                            ByVal Decimales As Integer)

        Dim vbDecimales As String = "##########0." & New String("0", Decimales)
        Dim vbDecCants As String = "##########0.000000"
        ' In this routine quantities are formatted with six decimals, unlike the three-decimal
        ' pattern declared in the header and tax routines.
        Dim vbDecNums As String = "##########0.000000"

        ' C counts stored concepts; IR and IT count retention and transfer entries across all
        ' concepts, not per concept.
        Dim C As Integer = 0
        Dim IR As Integer = 0
        Dim IT As Integer = 0
        ' The part, customs, property account and complement counters run over all concepts, so
        ' each concept keeps its own entries, found later by Secuencia.
        Dim CPT As Integer = 0, CPTIA As Integer = 0, CIA As Integer = 0, CNT As Integer = 0, CC As Integer = 0

        If dsInformacion.Tables("VentaDetalle").Rows.Count > 0 Then

            ' Every concept and tax array gets one slot before the loop, so later loops that use
            ' UBound have bounds even when no rows or no taxes qualify.
            ReDim Concepto.Secuencia(0 To C)
            ReDim Concepto.ClaveProdServ(0 To C)
            ReDim Concepto.NoIdentificacion(0 To C)
            ReDim Concepto.Cantidad(0 To C)
            ReDim Concepto.ClaveUnidad(0 To C)
            ReDim Concepto.Unidad(0 To C)
            ReDim Concepto.Descripcion(0 To C)
            ReDim Concepto.ValorUnitario(0 To C)
            ReDim Concepto.Importe(0 To C)
            ReDim Concepto.Descuento(0 To C)

            ' Retentions and transfers are sized up front, independent of the concepts, because
            ' the tax routine and ModificaInformacionDelComprobante iterate up to their UBound.
            ReDim ConImpR.Secuencia(0 To C)
            ReDim ConImpR.Base(0 To C)
            ReDim ConImpR.impuesto(0 To C)
            ReDim ConImpR.TipoFactor(0 To C)
            ReDim ConImpR.TasaOCuota(0 To C)
            ReDim ConImpR.importe(0 To C)
            ReDim ConImpR.ClaveImpuesto(0 To C)
            ReDim ConImpR.Porcentaje(0 To C)

            ReDim ConImpT.Secuencia(0 To C)
            ReDim ConImpT.Base(0 To C)
            ReDim ConImpT.impuesto(0 To C)
            ReDim ConImpT.TipoFactor(0 To C)
            ReDim ConImpT.TasaOCuota(0 To C)
            ReDim ConImpT.importe(0 To C)
            ReDim ConImpT.ClaveImpuesto(0 To C)
            ReDim ConImpT.Porcentaje(0 To C)

            ' Tax rows are matched to detail rows by Secuencia, so that value must be unique per
            ' detail row for taxes to land on one concept.
            For Each dr As DataRow In dsInformacion.Tables("VentaDetalle").Rows

                ' Rows with a non-numeric Cantidad add no concept, do not advance C and get no
                ' taxes.
                If IsNumeric(dr.Item("Cantidad")) Then
                    'Cargamos los valores al concepto
                    ReDim Preserve Concepto.Secuencia(0 To C)
                    ReDim Preserve Concepto.ClaveProdServ(0 To C)
                    ReDim Preserve Concepto.NoIdentificacion(0 To C)
                    ReDim Preserve Concepto.Cantidad(0 To C)
                    ReDim Preserve Concepto.ClaveUnidad(0 To C)
                    ReDim Preserve Concepto.Unidad(0 To C)
                    ReDim Preserve Concepto.Descripcion(0 To C)
                    ReDim Preserve Concepto.ValorUnitario(0 To C)
                    ReDim Preserve Concepto.Importe(0 To C)
                    ReDim Preserve Concepto.Descuento(0 To C)

                    ' Secuencia is the key stored with every tax, part, customs, property-account
                    ' and complement entry of this concept.
                    Concepto.Secuencia(C) = dr.Item("Secuencia")
                    Concepto.ClaveProdServ(C) = dr.Item("ClaveProdServ").ToString.Trim
                    Concepto.NoIdentificacion(C) = IIf(IsDBNull(dr.Item("Producto")), "", dr.Item("Producto").ToString.Trim)

                    ' A quantity of 2.5 is stored as "2.500000" with this six-decimal pattern.
                    Concepto.Cantidad(C) = Format(dr.Item("Cantidad"), vbDecNums)

                    Concepto.ClaveUnidad(C) = dr.Item("ClaveUnidad").ToString.Trim
                    Concepto.Unidad(C) = dr.Item("Unidad").ToString.Trim
                    Concepto.Descripcion(C) = IIf(IsDBNull(dr.Item("Descripcion")), "", dr.Item("Descripcion").ToString.Trim)
                    Concepto.ValorUnitario(C) = Format(dr.Item("Precio unitario"), vbDecimales)
                    ' Amount is unit price times quantity: 10.5 × 3 with 2 decimals gives "31.50".
                    Concepto.Importe(C) = Format(dr.Item("Precio unitario") * dr.Item("Cantidad"), vbDecimales)
                    ' The detail discount is treated as a per-unit amount and multiplied by the
                    ' quantity: 1.25 × 3 gives "3.75".
                    Concepto.Descuento(C) = Format(dr.Item("Importe de Descuento") * dr.Item("Cantidad"), vbDecimales)

                    'Obtenemos los datos de los impuestos _______________________________________________________
                    '____________________________________________________________________________________________
                    If dsInformacion.Tables("VentaImpuestos").Rows.Count > 0 Then
                        ' Every tax row is scanned for each concept, so the work grows with
                        ' concepts times tax rows.
                        For Each drI As DataRow In dsInformacion.Tables("VentaImpuestos").Rows
                            If drI.Item("Secuencia") = dr.Item("Secuencia") Then
                                ' Tax rows with a blank Impuesto are skipped and produce no entry.
                                If drI.Item("Impuesto").ToString.Trim > "" Then
                                    ' Only "R" is a retention; any other value, blank included, is
                                    ' treated as a transfer.
                                    If drI.Item("Tipo de impuesto") = "R" Then
                                        ReDim Preserve ConImpR.Secuencia(0 To IR)
                                        ReDim Preserve ConImpR.Base(0 To IR)
                                        ReDim Preserve ConImpR.impuesto(0 To IR)
                                        ReDim Preserve ConImpR.TipoFactor(0 To IR)
                                        ReDim Preserve ConImpR.TasaOCuota(0 To IR)
                                        ReDim Preserve ConImpR.importe(0 To IR)
                                        ReDim Preserve ConImpR.ClaveImpuesto(0 To IR)
                                        ReDim Preserve ConImpR.Porcentaje(0 To IR)

                                        ConImpR.Secuencia(IR) = dr.Item("Secuencia")
                                        ConImpR.Base(IR) = Format(drI.Item("Base"), vbDecimales)
                                        ConImpR.impuesto(IR) = drI.Item("Impuesto")
                                        ConImpR.TipoFactor(IR) = drI.Item("TipoFactor")
                                        ' The rate is stored as a percentage and divided by 100,
                                        ' so 16 becomes "0.160000".
                                        ConImpR.TasaOCuota(IR) = Format(drI.Item("Tasa") / 100, vbDecCants)
                                        ConImpR.importe(IR) = Format(drI.Item("Importe"), vbDecimales)
                                        ConImpR.ClaveImpuesto(IR) = drI.Item("ClaveImpuesto")
                                        ConImpR.Porcentaje(IR) = drI.Item("Porcentaje")
                                        IR = IR + 1
                                    Else
                                        ReDim Preserve ConImpT.Secuencia(0 To IT)
                                        ReDim Preserve ConImpT.Base(0 To IT)
                                        ReDim Preserve ConImpT.impuesto(0 To IT)
                                        ReDim Preserve ConImpT.TipoFactor(0 To IT)
                                        ReDim Preserve ConImpT.TasaOCuota(0 To IT)
                                        ReDim Preserve ConImpT.importe(0 To IT)
                                        ReDim Preserve ConImpT.ClaveImpuesto(0 To IT)
                                        ReDim Preserve ConImpT.Porcentaje(0 To IT)

                                        ConImpT.Secuencia(IT) = dr.Item("Secuencia")
                                        ConImpT.Base(IT) = Format(drI.Item("Base"), vbDecimales)
                                        ConImpT.impuesto(IT) = drI.Item("Impuesto")
                                        ConImpT.TipoFactor(IT) = drI.Item("TipoFactor").ToString.Trim
                                        ' Transfer rates get the same six-decimal text as
                                        ' retentions, and the tax summary compares rates in this
                                        ' form when grouping.
                                        ConImpT.TasaOCuota(IT) = Format(drI.Item("Tasa") / 100, vbDecCants)
                                        ConImpT.importe(IT) = Format(drI.Item("Importe"), vbDecimales)
                                        ConImpT.ClaveImpuesto(IT) = drI.Item("ClaveImpuesto")
                                        ConImpT.Porcentaje(IT) = drI.Item("Porcentaje")
                                        IT = IT + 1
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' Advanced only for numeric-quantity rows, so C equals the number of concepts
                    ' stored.
                    C = C + 1
                End If

                '____________________________________________________________________________________________________
                'Obtenemos la información de partes ____________________________________________________________
                Dim InfOK As Boolean = False

                ' Existence of the optional table is checked by name again for every detail row,
                ' because indexing a missing table yields Nothing.
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables.Item(i).TableName = "Parte" Then
                        InfOK = True
                        Exit For
                    End If
                Next

                If InfOK Then
                    If dsInformacion.Tables("Parte").Rows.Count > 0 Then
                        ' The part arrays grow to CPT before scanning. CPT advances only on a
                        ' match, so the slot at CPT is reused by the next matching part.
                        ReDim Preserve ConPT.Secuencia(0 To CPT)
                        ReDim Preserve ConPT.ClaveProdServ(0 To CPT)
                        ReDim Preserve ConPT.NoIdentificacion(0 To CPT)
                        ReDim Preserve ConPT.Cantidad(0 To CPT)
                        ReDim Preserve ConPT.Unidad(0 To CPT)
                        ReDim Preserve ConPT.Descripcion(0 To CPT)
                        ReDim Preserve ConPT.ValorUnitario(0 To CPT)
                        ReDim Preserve ConPT.Importe(0 To CPT)

                        For Each drP As DataRow In dsInformacion.Tables("Parte").Rows
                            'Cargamos los valores de la parte
                            If drP.Item("Importe") > 0 And drP.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConPT.Secuencia(0 To CPT)
                                ReDim Preserve ConPT.ClaveProdServ(0 To CPT)
                                ReDim Preserve ConPT.NoIdentificacion(0 To CPT)
                                ReDim Preserve ConPT.Cantidad(0 To CPT)
                                ReDim Preserve ConPT.Unidad(0 To CPT)
                                ReDim Preserve ConPT.Descripcion(0 To CPT)
                                ReDim Preserve ConPT.ValorUnitario(0 To CPT)
                                ReDim Preserve ConPT.Importe(0 To CPT)

                                ConPT.Secuencia(CPT) = dr.Item("Secuencia")
                                ConPT.ClaveProdServ(CPT) = drP.Item("ClaveProdServ")
                                ConPT.NoIdentificacion(CPT) = drP.Item("NoIdentificacion")
                                ConPT.Cantidad(CPT) = Format(drP.Item("Cantidad"), vbDecNums)
                                ConPT.Unidad(CPT) = drP.Item("Unidad")
                                ConPT.Descripcion(CPT) = drP.Item("Descripcion")
                                ConPT.ValorUnitario(CPT) = Format(drP.Item("ValorUnitario"), vbDecimales)
                                ConPT.Importe(CPT) = Format(drP.Item("Importe"), vbDecimales)

                                '____________________________________________________________________________________________________
                                'Obtenemos la información de Info Aduanera de las partes _______________________________________
                                InfOK = False
                                For i = 0 To dsInformacion.Tables.Count - 1
                                    If dsInformacion.Tables.Item(i).TableName = "ParteIA" Then
                                        InfOK = True
                                        Exit For
                                    End If
                                Next

                                If InfOK Then
                                    If dsInformacion.Tables("ParteIA").Rows.Count > 0 Then
                                        ' Same grow-before-scan pattern as the part arrays, using
                                        ' the customs counter for parts.
                                        ReDim Preserve ConPTIA.Secuencia(0 To CPTIA)
                                        ReDim Preserve ConPTIA.NumeroPedimento(0 To CPTIA)

                                        For Each drPIA As DataRow In dsInformacion.Tables("ParteIA").Rows
                                            ' A part customs entry needs a positive pedimento and
                                            ' must match both the concept's Secuencia and this
                                            ' part's Parte value.
                                            If drPIA.Item("Pedimento") > 0 And drPIA.Item("Secuencia") = dr.Item("Secuencia") And drPIA.Item("Parte") = drP.Item("Parte") Then
                                                ReDim Preserve ConPTIA.Secuencia(0 To CPTIA)
                                                ReDim Preserve ConPTIA.NumeroPedimento(0 To CPTIA)

                                                ' Only the concept's Secuencia is stored, so customs
                                                ' entries of different parts of one concept share
                                                ' the same key.
                                                ConPTIA.Secuencia(CPTIA) = dr.Item("Secuencia")
                                                ConPTIA.NumeroPedimento(CPTIA) = drPIA.Item("Pedimento")

                                                CPTIA = CPTIA + 1
                                            End If
                                        Next
                                    End If
                                End If
                                ' Advanced once per copied part, after its customs entries are
                                ' collected.
                                CPT = CPT + 1
                            End If
                        Next
                    End If
                End If

                    '____________________________________________________________________________________________________
                    '____________________________________________________________________________________________________
                    'Obtenemos la información de Info Aduanera ____________________________________________________________
                    InfOK = False
                    ' Concept-level customs entries come from InformacionAduanera when that table
                    ' exists.
                    For i = 0 To dsInformacion.Tables.Count - 1
                        If dsInformacion.Tables.Item(i).TableName = "InformacionAduanera" Then
                            InfOK = True
                            Exit For
                        End If
                    Next

                    If InfOK Then
                        If dsInformacion.Tables("InformacionAduanera").Rows.Count > 0 Then

                            ReDim Preserve ConIA.Secuencia(0 To CIA)
                            ReDim Preserve ConIA.NumeroPedimento(0 To CIA)

                            For Each drIA As DataRow In dsInformacion.Tables("InformacionAduanera").Rows
                                ' Entries need a positive pedimento and the current detail row's
                                ' Secuencia; every match is kept, so one concept can carry several
                                ' pedimentos.
                                If drIA.Item("Pedimento") > 0 And drIA.Item("Secuencia") = dr.Item("Secuencia") Then
                                    ReDim Preserve ConIA.Secuencia(0 To CIA)
                                    ReDim Preserve ConIA.NumeroPedimento(0 To CIA)

                                    ConIA.Secuencia(CIA) = dr.Item("Secuencia")
                                    ConIA.NumeroPedimento(CIA) = drIA.Item("Pedimento")

                                    CIA = CIA + 1
                                End If
                            Next
                        End If
                    End If

                '____________________________________________________________________________________________________
                'Obtenemos la información de Cuenta predial y Complemento de Concepto ______________________________
                InfOK = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables.Item(i).TableName = "CuentaPredial" Then
                        InfOK = True
                        Exit For
                    End If
                Next

                If InfOK Then
                    If dsInformacion.Tables("CuentaPredial").Rows.Count > 0 Then
                        ' Same grow-before-scan pattern; CNT advances only on a match.
                        ReDim Preserve ConCP.Secuencia(0 To CNT)
                        ReDim Preserve ConCP.Numero(0 To CNT)

                        For Each drCP As DataRow In dsInformacion.Tables("CuentaPredial").Rows
                            'Cargamos la información de Acuenta Predial
                            If drCP.Item("NumeroCP") > 0 And drCP.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConCP.Secuencia(0 To CNT)
                                ReDim Preserve ConCP.Numero(0 To CNT)

                                ConCP.Secuencia(CNT) = dr.Item("Secuencia")
                                ConCP.Numero(CNT) = drCP.Item("NumeroCP")

                                CNT = CNT + 1
                            End If
                        Next
                    End If
                End If
                InfOK = False
                For i = 0 To dsInformacion.Tables.Count - 1
                    If dsInformacion.Tables.Item(i).TableName = "ComplementoConcepto" Then
                        InfOK = True
                        Exit For
                    End If
                Next

                If InfOK Then
                    If dsInformacion.Tables("ComplementoConcepto").Rows.Count > 0 Then
                        ' Concept complements follow the same pattern, counted by CC across all
                        ' concepts.
                        ReDim Preserve ConCC.Secuencia(0 To CC)
                        ReDim Preserve ConCC.ComplementoConcepto(0 To CC)

                        For Each drCC As DataRow In dsInformacion.Tables("ComplementoConcepto").Rows

                            ' Only positive Complemento values matching the detail row's Secuencia
                            ' are copied.
                            If drCC.Item("Complemento") > 0 And drCC.Item("Secuencia") = dr.Item("Secuencia") Then
                                ReDim Preserve ConCC.Secuencia(0 To CC)
                                ReDim Preserve ConCC.ComplementoConcepto(0 To CC)

                                ConCC.Secuencia(CC) = dr.Item("Secuencia")
                                ConCC.ComplementoConcepto(CC) = drCC.Item("Complemento")

                                CC = CC + 1
                            End If
                        Next
                    End If
                End If
                '____________________________________________________________________________________________________
                '____________________________________________________________________________________________________
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the invoice-level tax summary from the per-concept arrays. Retentions are grouped by
    ''' ClaveImpuesto alone; transfers are grouped by ClaveImpuesto, TipoFactor and TasaOCuota
    ''' together. Amounts in a group are summed into one entry. Both totals are set to formatted
    ''' zero here, and ModificaInformacionDelComprobante replaces them afterwards.
    ''' </summary>
    Private Sub CargaInformacionDeImpuestos(ByVal BDD As String,
                                            ByVal SRV As String,
                                            ByVal ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByVal ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef Impuestos As Comprobante3_3.Impuestos3_3,
                                            ByRef ImpR As Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                            ByRef ImpT As Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                            ByVal Decimales As Integer)

        Dim R As Integer = 0
        Dim T As Integer = 0

        Dim vbDecimales As String = "##########0." & New String("0", Decimales)
        Dim vbDecCants As String = "##########0.000000"
        Dim vbDecNums As String = "##########0.000"

        ' Placeholders formatted with the current decimals, e.g. "0.00" for 2.
        Impuestos.TotalImpuestosRetenidos = Format(0, vbDecimales)
        Impuestos.TotalImpuestosTrasladados = Format(0, vbDecimales)
        ' One empty slot exists before grouping starts, so the first search runs over that empty
        ' slot.
        ReDim ImpR.Secuencia(0 To R)
        ReDim ImpR.Impuesto(0 To R)
        ReDim ImpR.Importe(0 To R)

        ReDim ImpT.Secuencia(0 To T)
        ReDim ImpT.Impuesto(0 To T)
        ReDim ImpT.TipoFactor(0 To T)
        ReDim ImpT.TasaOCuota(0 To T)
        ReDim ImpT.Importe(0 To T)

        '___________________________________________________________________________________________________________________
        'Buscamos si se repite esta información.
        For i As Integer = 0 To UBound(ConImpR.Base)
            Dim Importe As Decimal = 0
            Dim Pos = -1
            ' Linear search over the entries collected so far; the first entry with the same tax
            ' key receives the amount.
            For n As Integer = 0 To UBound(ImpR.Impuesto)
                If ImpR.Impuesto(n) = ConImpR.ClaveImpuesto(i) Then
                    Pos = n
                    Exit For
                End If
            Next
            ' Two concept retentions with the same key, 10.00 and 5.50, end as one entry holding
            ' their sum 15.5. The running sum is written back without Format, unlike a new entry.
            If Pos >= 0 Then
                Importe = ImpR.Importe(Pos)
                Importe = Importe + ConImpR.importe(i)
                ImpR.Importe(Pos) = Importe
            Else
                ReDim Preserve ImpR.Secuencia(0 To R)
                ReDim Preserve ImpR.Impuesto(0 To R)
                ReDim Preserve ImpR.Importe(0 To R)

                ' Here Secuencia is the summary's own index 0, 1, 2, not a concept's Secuencia.
                ImpR.Secuencia(R) = R
                ImpR.Impuesto(R) = ConImpR.ClaveImpuesto(i)
                ImpR.Importe(R) = Format(ConImpR.importe(i), vbDecimales)
                R = R + 1
            End If
        Next

        For i As Integer = 0 To UBound(ConImpT.Base)
            Dim Importe As Decimal = 0
            Dim Pos = -1
            For n As Integer = 0 To UBound(ImpT.TasaOCuota)
                ' Transfers merge only when key, factor and rate all match: two entries with the
                ' same key and rate merge, while the same key at a different rate stays a separate
                ' line.
                If ImpT.Impuesto(n) = ConImpT.ClaveImpuesto(i) And
                    ImpT.TipoFactor(n) = ConImpT.TipoFactor(i) And
                    ImpT.TasaOCuota(n) = ConImpT.TasaOCuota(i) Then
                    Pos = n
                    Exit For
                End If
            Next
            If Pos >= 0 Then
                Importe = ImpT.Importe(Pos)
                Importe = Importe + ConImpT.importe(i)
                ImpT.Importe(Pos) = Importe
            Else
                ReDim Preserve ImpT.Secuencia(0 To T)
                ReDim Preserve ImpT.Impuesto(0 To T)
                ReDim Preserve ImpT.TipoFactor(0 To T)
                ReDim Preserve ImpT.TasaOCuota(0 To T)
                ReDim Preserve ImpT.Importe(0 To T)

                ' As with retentions, Secuencia numbers the summary entries in the order their
                ' keys first appear.
                ImpT.Secuencia(T) = T
                ImpT.Impuesto(T) = ConImpT.ClaveImpuesto(i)
                ImpT.TipoFactor(T) = ConImpT.TipoFactor(i)
                ' Reformatting a rate that is already six-decimal text keeps the same six
                ' decimals.
                ImpT.TasaOCuota(T) = Format(ConImpT.TasaOCuota(i), vbDecCants)
                ImpT.Importe(T) = Format(ConImpT.importe(i), vbDecimales)
                T = T + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the header amounts from the filled arrays and overwrites those set by the header
    ''' loader. SubTotal sums the concept amounts, Descuento sums the concept discounts, and Total
    ''' is SubTotal + transfers − discount − retentions. Example with 2 decimals: amounts 31.50 and
    ''' 68.50, discount 3.75, transfers 15.40 and no retentions give SubTotal "100.00" and Total
    ''' "111.65". The exempt contribution used in the header formula does not enter this total.
    ''' </summary>
    Private Sub ModificaInformacionDelComprobante(ByRef Comprobante As Comprobante3_3,
                                                  ByRef Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3,
                                                  ByRef Impuestos As Comprobante3_3.Impuestos3_3,
                                                  ByRef ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                                  ByRef ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                                  ByVal Decimales As Integer)

        Dim SubTotal As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim Retenciones As Decimal = 0
        Dim Traslados As Decimal = 0
        Dim Adenda As Decimal = 0

        Dim vbDecimales As String = "##########0." & New String("0", Decimales)
        Dim vbDecCants As String = "##########0.000000"
        Dim vbDecNums As String = "##########0.000000"

        ' Every slot up to UBound is summed, so Importe and Descuento must have the same length,
        ' as the concept loader keeps them.
        For i As Integer = 0 To UBound(Concepto.Importe)
            SubTotal = SubTotal + Concepto.Importe(i)
            Descuento = Descuento + Concepto.Descuento(i)
        Next

        ' Sums every retention entry, not only the grouped summary entries, so the total matches
        ' the per-concept taxes.
        For i As Integer = 0 To UBound(ConImpR.Base)
            Retenciones = Retenciones + ConImpR.importe(i)
        Next

        For i As Integer = 0 To UBound(ConImpT.Base)
            Traslados = Traslados + ConImpT.importe(i)
        Next

        Comprobante.SubTotal = Format(SubTotal, vbDecimales)
        Comprobante.Descuento = Format(Descuento, vbDecimales)

        ' Applied for every comprobante type, including "P" and "T", which the header loader had
        ' set to zero.
        Comprobante.Total = Format(SubTotal + Traslados - Descuento - Retenciones, vbDecimales)

        ' Replaces the zero placeholders set by the tax summary routine with the per-concept sums.
        Impuestos.TotalImpuestosRetenidos = Format(Retenciones, vbDecimales)
        Impuestos.TotalImpuestosTrasladados = Format(Traslados, vbDecimales)
    End Sub

    ''' <summary>
    ''' Sets the complement version from a constant and sets UUID, stamp date, certifier RFC, legend
    ''' and both seals to empty strings.
    ''' </summary>
    Private Sub CargaInformacionDeComplemento(ByRef Complemento As Comprobante3_3.Complementos3_3)
        Complemento.Version = cV33_Version
        Complemento.UUID = ""
        Complemento.FechaTimbrado = ""
        Complemento.RfcProvCertif = ""
        Complemento.Leyenda = ""
        Complemento.SelloCFD = ""
        Complemento.NoCertificadoSAT = ""
        Complemento.SelloSAT = ""


    End Sub
    ''' <summary>
    ''' Called only when the warehouse row's "Sat Capturar Adendas" flag is true. It takes no
    ''' arguments, so the Addenda object the entry function receives is never passed to it.
    ''' </summary>
    Private Sub CargaInformacionDeAdenda()

    End Sub
#End Region

End Module
