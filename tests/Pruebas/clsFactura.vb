''' <summary>
''' Los CFDI 3.3 y 3.2 de clsFactura: la factura 3.3 de la caja (clsFactura33, con la versión 3.3 que la caja recibe del ajuste
''' VersionFactura), el comprobante de traslado de una cotización (clsTraslado33, como la caja lo llama), la factura 3.2
''' (clsFactura.GenerarCFDI3_2), la reimpresión de una factura 3.3 en Facturación → Reimprimir facturas (aviReimprimirFactura → AviRptFact33) y el
''' comprobante de pago 3.3 de un abono (clsFactura33PPD, como lo llama Cobranza diaria). El PAC (stubs/PAC) revisa cada sello con
''' la cadena original de su versión; solo la prueba pone el paquete de timbres.
''' </summary>
Public Class PruebasFactura

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))

    ''' <summary>
    ''' Builds the query by putting Campo into the SQL text, so Campo must be a column name of
    ''' Comprobante33. It is fixed to Consecutivo = 0, so it reads the invoice of the sale itself
    ''' and never that of an installment. The test at 371 expects Nothing when the sale left no 3.3
    ''' row.
    ''' </summary>
    Private Shared Function Comprobante33(Operacion As Long, Campo As String) As Object
        Return ValorDe("SELECT " & Campo & " FROM Comprobante33 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion)
    End Function

    ''' <summary>
    ''' Vende un martillo con factura en la caja, con la Version de CFDI dada y un paquete de timbres; devuelve la operación, que
    ''' quedó facturada en esa versión sin error.
    ''' </summary>
    Private Shared Function VentaFacturadaEnLaCaja(Version As String) As Long
        ' The client is created before the stamp package is put. Try/Finally takes the package
        ' away even if the sale throws, so tests that never call PonerPaquete, like the one at
        ' 362, still start without it.
        Dim Cliente = PruebasVentas.ClienteConRFC()
        PonerPaquete()
        Try
            PruebasVentas.VenderConFactura(Cliente, Version)
        Finally
            QuitarPaquete()
        End Try
        Dim Operacion = PruebasVentas.UltimaVenta()
        ' Mensajes collects the messages the sale showed; "Codigo de error" is the prefix the test
        ' at 370 looks for when stamping fails.
        Assert.DoesNotContain(Mensajes, Function(m) m.StartsWith("Codigo de error"))
        ' Checks that the sale stored the version that was requested, so a 3.2 request that
        ' silently ran as 3.3 fails here.
        Assert.Equal(Version, PruebasVentas.Venta(Operacion, "Version de factura"))
        Return Operacion
    End Function

    ''' <summary>Una venta facturada y timbrada con la 3.3 por clsFactura (Timbrado.FacturaTimbrada): el UUID de su factura y su operación.</summary>
    Private Shared Function Factura33Timbrada() As (UUID As String, Operacion As Long)
        ' The leading space in the pattern keeps it to an attribute named exactly UUID, and Match
        ' takes the first occurrence in the stamped file.
        Dim UUID = Text.RegularExpressions.Regex.Match(IO.File.ReadAllText(FacturaTimbrada("3.3")), " UUID=""([^""]+)""").Groups(1).Value
        ' The operation is found by UUID alone, without the store and register filters used
        ' elsewhere.
        Return (UUID, CLng(ValorDe("SELECT Operacion FROM Comprobante33 WHERE Complemento_UUID = @p0", UUID)))
    End Function

    ''' <summary>El XML timbrado que la caja subió a la base (FacturaPDFyXML) con el PDF de la venta.</summary>
    Private Shared Function XMLGuardado(Operacion As Long) As String
        Return Text.Encoding.UTF8.GetString(CType(ValorDe("SELECT FacturaXML FROM FacturaPDFyXML WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion), Byte()))
    End Function

    <Fact>
    Public Sub SinPaqueteLaFactura33SeDetieneEnLaRevisionDelPaqueteEImprimeElTicket()
        ' The store is prepared but PonerPaquete is never called, which is what drives the sale
        ' into the package check.
        PrepararLaTiendaParaTimbrar()
        Dim Cliente = PruebasVentas.ClienteConRFC()
        ' The print-job counter is taken before the sale so that 372 can prove a ticket was
        ' printed after it.
        Dim Trabajo = PruebasVentas.UltimoTrabajoDeImpresion()
        PruebasVentas.VenderConFactura(Cliente, "3.3")
        Dim Operacion = PruebasVentas.UltimaVenta()
        ' A zero invoice number means the sale was never given a folio.
        Assert.Equal(0L, CLng(PruebasVentas.Venta(Operacion, "Numero de Factura")))
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Codigo de error: [ERR.PAQUETE]"))
        Assert.Null(Comprobante33(Operacion, "folio"))
        Assert.True(PruebasVentas.UltimoTrabajoDeImpresion() > Trabajo)
    End Sub

    <Fact>
    Public Sub LaCajaFacturaConCFDI33SelladoTimbradoYGrabado()
        PrepararLaTiendaParaTimbrar()
        Dim Operacion = VentaFacturadaEnLaCaja("3.3")
        Dim Folio = CLng(PruebasVentas.Venta(Operacion, "Numero de Factura"))
        Assert.Equal(Folio, CLng(Comprobante33(Operacion, "folio")))
        ' One product of 100.00 at 16 % gives 16.00 of tax and 116.00 in all, the same Base and
        ' Importe that the XML check at 390 expects.
        Assert.Equal({116D, 16D}, {CDec(Comprobante33(Operacion, "total")), CDec(Comprobante33(Operacion, "TotalImpuestosTrasladados"))})
        Assert.Equal("PELJ700101AB1", Comprobante33(Operacion, "Receptor_rfc"))
        Dim UUID = CStr(Comprobante33(Operacion, "Complemento_UUID"))
        ' The pattern checks only length and characters (36 uppercase hex digits or hyphens), not
        ' where the hyphens fall.
        Assert.Matches("^[0-9A-F-]{36}$", UUID)
        ' Sums only the transferred ('T') tax rows of the sale, which must add up to the header's
        ' 16.00.
        Assert.Equal(16D, CDec(ValorDe("SELECT SUM(importe) FROM ImpuestoRT33 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND TipoDeImpuesto = 'T'", Almacen, Caja, Operacion)))
        ' La caja sube a la base el XML timbrado y el PDF que quedaron en las carpetas de la tienda.
        Dim XML = XMLGuardado(Operacion)
        Assert.Contains("Version=""3.3""", XML)
        Assert.Contains("UUID=""" & UUID & """", XML)
        Assert.Contains("<cfdi:Traslado Base=""100.00"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""16.00"" />", XML)
        ' The blob's first bytes are read as ASCII and must begin with the PDF file signature.
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(CType(ValorDe("SELECT FacturaPDF FROM FacturaPDFyXML WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion), Byte())))
    End Sub

    <Fact>
    Public Sub ElTotalDeLaFacturaLeRestaElDescuento()
        PrepararLaTiendaParaTimbrar()
        ' Un producto de 100.00 con 10.00 de descuento y el IVA sobre 90.00: 100.00 - 10.00 + 14.40.
        For Each Version In {"3.3", "4.0"}
            ' The same discount case runs for 3.3 and 4.0; 14.40 is 16 % of 90.00.
            Dim XML = IO.File.ReadAllText(FacturaTimbrada(Version, Descuento:=10))
            Assert.Contains(" Descuento=""10.00""", XML)
            ' The leading space keeps this from matching SubTotal=, so only the Total attribute is
            ' checked.
            Assert.Contains(" Total=""104.40""", XML)
        Next
    End Sub

    <Fact>
    Public Sub TimbraElComprobanteDeTrasladoDeUnaCotizacion()
        PrepararLaTiendaParaTimbrar()
        ' COALESCE makes the first quotation number 1 when the store has none yet.
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028C01 WHERE Almacen = @p0", Almacen))
        ValorDe("INSERT INTO AVI028C01 (Almacen, Operacion, Cliente, [Global de importe de cotizacion], [Total de impuestos trasladados]) " &
                "VALUES (@p0, @p1, @p2, 200, 32)", Almacen, Operacion, CInt(Ajustes("ClienteGenerico")))
        ' Two pieces at 100 give the 200 of the header; the tax row at 413 is 16 % of that 200,
        ' which gives the 32.
        ValorDe("INSERT INTO AVI028C02 (Almacen, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, [Precio unitario], " &
                "[Importe de cotizacion]) VALUES (@p0, @p1, 1, 'P006', 'PRODUCTO 006', 2, 'PIEZA', 100, 200)", Almacen, Operacion)
        ValorDe("INSERT INTO AVI028CIT (Almacen, Operacion, Secuencia, [Tipo de impuesto], Impuesto, Tasa, ClaveImpuesto, Porcentaje, Base, Importe) " &
                "VALUES (@p0, @p1, 1, 'T', 'IVA', 16, '002', 16, 200, 32)", Almacen, Operacion)
        ' The expected folio is the store's counter plus one, read before the call; 428 checks
        ' that the counter moved to exactly that value.
        Dim Folio = CLng(ValorDe("SELECT [Consecutivo de facturas] + 1 FROM AVI002ALM WHERE Almacen = @p0", Almacen))
        ' These variables are passed ByRef and receive the generated file names, paths and any
        ' error code and message.
        Dim NombrePDF = "", ArchivoPDF = "", NombreXML = "", ArchivoXML = "", Codigo = "", Mensaje = ""
        PonerPaquete()
        Try
            ' Como la caja lo llama con una versión que no es 3.2, 3.3 ni 4.0.
            Call New clsFactura.clsTraslado33().GenerarCFDI3_3(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, Caja, Operacion, 0, "T", False,
                                                              NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, Codigo, Mensaje)
        Finally
            QuitarPaquete()
        End Try
        ' Concatenating the code and the message compares both with empty in a single check.
        Assert.Equal("", Codigo & Mensaje)
        Assert.Equal({"T", CStr(Folio)}, {CStr(Comprobante33(Operacion, "tipoDeComprobante")), CStr(Comprobante33(Operacion, "folio"))})
        ' Although the quotation holds 200 plus 32 of tax, the transfer voucher stores a total of
        ' 0. The XML checks below show zero totals, unit price and amount still on the concept,
        ' and no taxes or FormaPago.
        Assert.Equal(0D, CDec(Comprobante33(Operacion, "total")))
        Assert.Equal(Folio, CLng(ValorDe("SELECT [Consecutivo de facturas] FROM AVI002ALM WHERE Almacen = @p0", Almacen)))
        Dim UUID = CStr(Comprobante33(Operacion, "Complemento_UUID"))
        Dim XML = IO.File.ReadAllText(ArchivoXML)
        Assert.Contains("TipoDeComprobante=""T""", XML)
        Assert.Contains("SubTotal=""0"" Moneda=""MXN"" Total=""0""", XML)
        Assert.Contains("Cantidad=""2.000000"" ClaveUnidad=""H87"" Unidad=""PIEZA"" Descripcion=""PRODUCTO 006"" ValorUnitario=""100"" Importe=""200""", XML)
        Assert.DoesNotContain("cfdi:Impuestos", XML)
        Assert.DoesNotContain("FormaPago=", XML)
        Assert.Contains("UUID=""" & UUID & """", XML)
        ' The returned XML name is the file-name part of the returned path.
        Assert.Equal(IO.Path.GetFileName(ArchivoXML), NombreXML)
        Assert.Contains(UUID, PruebasReimprimirFactura.TextoDe(ArchivoPDF))
    End Sub

    <Fact>
    Public Sub LaCajaFacturaConCFDI32()
        PrepararLaTiendaParaTimbrar()
        ' La 3.2 lleva el domicilio fiscal y los regímenes del emisor.
        ValorDe("UPDATE AVI002ALM SET Calle = 'REFORMA', Pais = 'MEXICO', RegimenFiscal = 'REGIMEN GENERAL DE LEY' WHERE Almacen = @p0", Almacen)
        ' Runs the same sale path with "3.2" as the version, so it goes to the 3.2 generator and
        ' its tables.
        Dim Operacion = VentaFacturadaEnLaCaja("3.2")
        ' Does the same as Comprobante33, but reads from the 3.2 header table.
        Dim Comprobante32 = Function(Campo As String) ValorDe("SELECT " & Campo & " FROM Comprobante32 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion)
        Dim UUID = CStr(Comprobante32("Complemento_UUID"))
        Assert.Matches("^[0-9A-F-]{36}$", UUID)
        Assert.Equal({116D, 16D}, {CDec(Comprobante32("total")), CDec(Comprobante32("totalImpuestosTrasladados"))})
        Assert.Equal("PELJ700101AB1", Comprobante32("Receptor_rfc"))
        ' The sale has one product, so exactly one concept row is expected.
        Assert.Equal(1L, CLng(ValorDe("SELECT COUNT(*) FROM Concepto32 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion)))
        Dim XML = XMLGuardado(Operacion)
        ' The 3.2 attribute is lowercase "version" and the check is case-sensitive, unlike
        ' "Version" at 388.
        Assert.Contains("version=""3.2""", XML)
        Assert.Contains("UUID=""" & UUID & """", XML)
        ' AviRptFact32 muestra la factura con el visor de PDF.
        Dim PDF = CStr(ValorDe("SELECT [Ruta archivo de facturas PDF] FROM AVI002ALM WHERE Almacen = @p0", Almacen)) & "AAA010101AAA_factura_" &
                  Replace(Mid(CStr(Comprobante32("fecha")), 1, 10), "-", "") & "_" & CStr(Comprobante32("serie")) & CStr(Comprobante32("folio")) & ".pdf"
        ' The path above takes the first ten characters of fecha and drops the hyphens, so a fecha
        ' in yyyy-MM-dd form becomes yyyyMMdd, followed by serie and folio.
        Assert.True(PruebasReimprimirFactura.SeMuestra(PDF))
        Assert.Contains(UUID, PruebasReimprimirFactura.TextoDe(PDF))
    End Sub

    <Fact>
    Public Sub LaFactura32DeUnaParcialidadDiceCualEs()
        PrepararLaTiendaParaTimbrar()
        ValorDe("UPDATE AVI002ALM SET Calle = 'REFORMA', Pais = 'MEXICO', RegimenFiscal = 'REGIMEN GENERAL DE LEY' WHERE Almacen = @p0", Almacen)
        ' Una venta de 116.00 al cliente genérico en tres pagos; se factura el segundo, con su consecutivo.
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ' The sale is written directly: 100 plus 16 of tax, with 3 as [Numero de pagos].
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Global de importe de venta], " &
                "[Total de impuestos trasladados], [Numero de pagos]) VALUES (@p0, @p1, @p2, DATE_FORMAT(CURDATE(), '%Y/%m/%d'), '10:30:00', @p3, 100, 16, 3)",
                Almacen, Caja, Operacion, CInt(Ajustes("ClienteGenerico")))
        ' One piece at 100 (116 with tax), matching the header.
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, [Precio unitario], " &
                "[Precio unitario con impuestos], [Importe de venta], [Importe de venta con impuestos], [Impuestos trasladados]) " &
                "VALUES (@p0, @p1, @p2, 1, 'P006', 'PRODUCTO 006', 1, 'PIEZA', 100, 116, 100, 116, 16)", Almacen, Caja, Operacion)
        ' The sale's tax row uses the key from IVA16(), with base 100 and tax 16.
        ValorDe("INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe) VALUES (@p0, @p1, @p2, 1, @p3, 100, 16)", Almacen, Caja, Operacion, IVA16())
        Dim Codigo = "", Mensaje = ""
        PonerPaquete()
        Try
            ' The sixth argument, 2, is the consecutive. It is also where 484 reads formaDePago,
            ' and the expected "de 3" matches the [Numero de pagos] stored at 469.
            Call New clsFactura.clsFactura().GenerarCFDI3_2(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, Caja, Operacion, 2, "ingreso", False, False, Codigo, Mensaje)
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("", Codigo & Mensaje)
        Assert.Equal("Parcialidad 2 de 3", ValorDe("SELECT formaDePago FROM Comprobante32 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 2",
                                                   Almacen, Caja, Operacion))
    End Sub

    <Fact>
    Public Sub ReimprimirFacturasReimprimeUnaFactura33ConLoQueQuedoGrabado()
        PrepararLaTiendaParaTimbrar()
        Dim f = Factura33Timbrada()
        Dim UUID = f.UUID, Operacion = f.Operacion
        ' The expected file name uses today's date, because the invoice from Factura33Timbrada is
        ' read here as issued today.
        Dim PDF = CStr(ValorDe("SELECT [Ruta archivo de facturas PDF] FROM AVI002ALM WHERE Almacen = @p0", Almacen)) & "AAA010101AAA_factura_" &
                  Format(Today, "yyyyMMdd") & "_" & CStr(Comprobante33(Operacion, "serie")) & CStr(Comprobante33(Operacion, "folio")) & ".pdf"
        ' File.Delete does not throw when the file is absent. Removing it means 505 can only pass
        ' if reprinting writes the PDF again.
        IO.File.Delete(PDF)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        Dim uc = PruebasReimprimirFactura.Abrir(Today, Today)
        Escribir(uc, "txtCliente", Ajustes("ClienteGenerico"))
        Pulsar(uc, "btnBuscar")
        ' The operation is matched as a string inside the column values. Fila is -1 when the sale
        ' is not listed, and then the indexing on the next line fails.
        Dim Fila = Array.IndexOf(PruebasReimprimirFactura.Columna(uc, "dgvVentas", "cOperacion"), CObj(CStr(Operacion)))
        Assert.Equal({"3.3", UUID}, {CStr(PruebasReimprimirFactura.Columna(uc, "dgvVentas", "Version")(Fila)), CStr(PruebasReimprimirFactura.Columna(uc, "dgvVentas", "cUUID")(Fila))})

        ' Sin PDF ni XML guardados, el PDF se genera con lo que la factura dejó en las tablas de la 3.3, y se muestra.
        PruebasReimprimirFactura.PulsarCelda(uc, "dgvVentas", "Reimprimir", Fila)
        Assert.True(PruebasReimprimirFactura.SeMuestra(PDF))
        Dim Texto = PruebasReimprimirFactura.TextoDe(PDF)
        ' The report name in the PDF text shows that the 3.3 report built it.
        Assert.Contains("rptFactura33.rpt", Texto)
        Assert.Contains(UUID, Texto)
        Assert.Contains("PRODUCTO 006", Texto)
    End Sub

    <Fact>
    Public Sub ElComplementoDePago33DeUnAbonoSeTimbraYSeGraba()
        PrepararLaTiendaParaTimbrar()
        ' Una venta de 116.00 facturada con un CFDI 3.3, a crédito en dos abonos de 58.00; el primero se cobró.
        Dim f = Factura33Timbrada()
        ' Factura holds the invoice UUID; 543 expects it as the IdDocumento of the payment
        ' complement.
        Dim Factura = f.UUID, Operacion = f.Operacion
        ' Two installments over 116 make 58 each.
        ValorDe("INSERT INTO AVI043CXC (Almacen, Caja, Operacion, Cliente, [Cantidad de abonos], [Total a cobrar]) VALUES (@p0, @p1, @p2, @p3, 2, 116)",
                Almacen, Caja, Operacion, CInt(Ajustes("ClienteGenerico")))
        ' Credito is not given in the insert, so it is read back for the later rows and calls.
        Dim Credito = CInt(ValorDe("SELECT Credito FROM AVI043CXC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        ' First installment: 58 paid against a previous balance of 116.
        ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro], [Fecha de abono], " &
                "[Importe de abono], [Saldo anterior]) VALUES (@p0, @p1, @p2, @p3, 1, '2026-01-10', 58, '2026-01-10', 58, 116)", Almacen, Caja, Operacion, Credito)
        ' The payment row's consecutive 1 matches NumeroDeAbono 1. The amount goes in Importe here
        ' and in [Importe en vales] at 550, and the FormaDePagoP that 542 and 560 expect differs
        ' between the two.
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], Importe, [Fecha del pago], [Hora del pago]) " &
                "VALUES (@p0, @p1, @p2, 1, 58, 58, 58, '2026-01-10', '12:00:00')", Almacen, Caja, Operacion)
        Dim NombrePDF = "", ArchivoPDF = "", NombreXML = "", ArchivoXML = "", Codigo = "", Mensaje = ""
        PonerPaquete()
        Try
            ' Como Cobranza diaria (syroLia) lo llama para el abono de una venta facturada con la 3.3.
            Call New clsFactura.clsFactura33PPD().GenerarCFDI33PPD(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Credito, 1, "P", False,
                                                                 NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, Codigo, Mensaje)
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("", Codigo & Mensaje)
        Dim UUID = CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante33PPD WHERE Credito = @p0 AND NumeroDeAbono = 1", Credito))
        Assert.Matches("^[0-9A-F-]{36}$", UUID)
        Assert.Equal(ValorDe("SELECT folio FROM Comprobante33PPD WHERE Credito = @p0", Credito), CLng(ValorDe("SELECT Factura FROM AVI044COB WHERE Credito = @p0 AND NumeroDeAbono = 1", Credito)))
        ' The remaining balance is 116 − 58 = 58.
        Assert.Equal({116D, 58D, 58D}, {CDec(ValorDe("SELECT SaldoAnterior FROM DoctoRelacionado33PPD WHERE Credito = @p0", Credito)),
                                        CDec(ValorDe("SELECT ImporteDeAbono FROM DoctoRelacionado33PPD WHERE Credito = @p0", Credito)),
                                        CDec(ValorDe("SELECT SaldoInsoluto FROM DoctoRelacionado33PPD WHERE Credito = @p0", Credito))})
        Dim XML = IO.File.ReadAllText(ArchivoXML)
        ' FechaPago joins the payment date with the payment time stored in AVI025PAG.
        Assert.Contains("<pago10:Pago FechaPago=""2026-01-10T12:00:00"" FormaDePagoP=""01"" MonedaP=""MXN"" Monto=""58.00""", XML)
        Assert.Contains("<pago10:DoctoRelacionado IdDocumento=""" & Factura & """", XML)
        Assert.Contains("UUID=""" & UUID & """", XML)
        Assert.True(IO.File.Exists(ArchivoPDF))

        ' El segundo abono se pagó con vales, sin documentos: su recibo se timbra con la forma de pago 08.
        ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro], [Fecha de abono], " &
                "[Importe de abono], [Saldo anterior]) VALUES (@p0, @p1, @p2, @p3, 2, '2026-01-20', 58, '2026-01-20', 58, 58)", Almacen, Caja, Operacion, Credito)
        ' The second installment starts from the 58 still owed.
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], [Importe en vales], [Fecha del pago], " &
                "[Hora del pago]) VALUES (@p0, @p1, @p2, 2, 58, 58, 58, '2026-01-20', '12:00:00')", Almacen, Caja, Operacion)
        ' The Finally above already took the package away, so it has to be put again for the
        ' second stamp.
        PonerPaquete()
        Try
            ' The output variables are reused, so 560 reads the file path returned by this second
            ' call.
            Call New clsFactura.clsFactura33PPD().GenerarCFDI33PPD(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Credito, 2, "P", False,
                                                                 NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, Codigo, Mensaje)
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("", Codigo & Mensaje)
        Assert.Contains("<pago10:Pago FechaPago=""2026-01-20T12:00:00"" FormaDePagoP=""08"" MonedaP=""MXN"" Monto=""58.00""", IO.File.ReadAllText(ArchivoXML))
    End Sub

End Class
