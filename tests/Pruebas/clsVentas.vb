''' <summary>
''' La caja (clsVentas.ucCaja) y el cotizador (ucCotizador) desde el menú Ventas: la captura de productos con sus precios e
''' impuestos (el servicio AVI5m), el cobro con el diálogo de pago de clsCapturarPago, el ticket, la factura 4.0 de clsFactura y las cotizaciones
''' que se guardan, se vuelven a abrir y se hacen venta. Cada prueba hace sus propios productos y clientes.
''' </summary>
Public Class PruebasVentas

    ''' <summary>
    ''' The store, register and generic client read from the application settings fix where every
    ''' sale of this class is made and queried.
    ''' </summary>
    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))

    ''' <summary>
    ''' Un producto nuevo con su Precio (con IVA del 16%) en la lista base; su presentación deja cambiar la cantidad o el importe
    ''' al venderlo. Devuelve su código.
    ''' </summary>
    Private Shared Function Producto(Descripcion As String, Precio As Decimal, Optional CambiarCantidad As Boolean = True,
                                     Optional CambiarImporte As Boolean = False) As String
        ' "V" plus the first 9 hex digits of a new GUID, in capitals, gives a 10-character code
        ' unique to each call, so tests never share products.
        Dim Codigo = "V" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        ' The presentation number adds 1 when quantity may change and 2 when the amount may
        ' change. CambiarCantidad:=False with CambiarImporte:=True gives 92202. Each of the four
        ' combinations maps to its own row, and INSERT IGNORE reuses it when it already exists.
        Dim Presentacion = 92200 + If(CambiarCantidad, 1, 0) + If(CambiarImporte, 2, 0)
        ValorDe("INSERT IGNORE INTO AVI009PRE (Presentacion, Descripcion, [Permitir cambiar cantidad de producto], [Permitir cambiar importe del producto]) " &
                "VALUES (@p0, 'PIEZA', @p1, @p2)", Presentacion, CambiarCantidad, CambiarImporte)
        ' IVA16 is called before the product rows are written. Its return value also serves
        ' elsewhere in this class as the tax key (Llave) in AVI028IRT.
        IVA16()
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, ClaveProdServ, ClaveUnidad, Presentacion) VALUES (@p0, @p1, '27111602', 'H87', @p2)",
                Codigo, Descripcion, Presentacion)
        ' The price is stored tax-included on list 0. A price of 116 splits into 100 plus 16 of
        ' IVA in the totals asserted below.
        ValorDe("INSERT INTO AVI010PLP (Producto, Lista, [Precio de venta]) VALUES (@p0, 0, @p1)", Codigo, Precio)
        ' One transferred-tax row at 16% on list 0. A test deletes this row to get a product with
        ' no taxes.
        ValorDe("INSERT INTO AVI010PLI (Producto, Lista, Secuencia, [Tipo de impuesto], ClaveImpuesto, Impuesto, Porcentaje, Tasa) " &
                "VALUES (@p0, 0, 1, 'T', '002', 'IVA', 2, 16)", Codigo)
        Return Codigo
    End Function

    ''' <summary>Abre la pantalla Titulo de Ventas en la tienda y caja de la configuración, en el modo de captura Manual o automático.</summary>
    Private Shared Function Abrir(Titulo As String, Manual As Boolean) As Control
        ' The store, register and generic client are created idempotently before the screen opens.
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        ValorDe("INSERT IGNORE INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, 'PUBLICO EN GENERAL')", CInt(Ajustes("ClienteGenerico")))
        Dim uc = AbrirDesdeElMenu("Ventas", Titulo)
        ' The capture mode is set after opening, so it overrides whatever the screen chose on
        ' load.
        Ctl(Of CheckBox)(uc, "chkProcesarManual").Checked = Manual
        Return uc
    End Function

    ''' <summary>Escribe Texto en el cuadro Nombre y da Enter.</summary>
    Private Shared Sub Teclear(uc As Control, Nombre As String, Texto As String)
        Escribir(uc, Nombre, Texto)
        ' OnKeyPress is protected, so it is invoked through reflection with character 13. This
        ' runs the same KeyPress handlers a real Enter would.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of Control)(uc, Nombre), {New KeyPressEventArgs(ChrW(13))})
        Inactivo()
    End Sub

    ''' <summary>Cuando se abra el diálogo de pago, entrega Importe en efectivo y registra el pago.</summary>
    Private Shared Sub PagarEnEfectivo(Importe As String)
        ' The handler is registered before the action that shows the payment dialog, as every
        ' caller does. It fills only the national-currency cash amount.
        CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
            Sub(f)
                Escribir(f, "txtImporteMN", Importe)
                Pulsar(f, "btnRegistrar")
            End Sub)
    End Sub

    ''' <summary>Cuando se abra el diálogo de precio libre, teclea Precio y lo acepta.</summary>
    Private Shared Sub DarElPrecioLibre(Precio As String)
        CuandoSeAbra(Of clsVentas.frmCalculaProductoLibre)(
            Sub(f)
                ' The price is set on the TextBox and accepted with PerformClick on the dialog's
                ' own button.
                Ctl(Of TextBox)(f, "txtPrecio").Text = Precio
                Ctl(Of Button)(f, "btnAceptar").PerformClick()
            End Sub)
    End Sub

    ''' <summary>Cuando se abra la elección de impresión, pulsa Boton (y, para la factura, Ir con el uso del CFDI del cliente).</summary>
    Private Shared Sub Imprimir(Boton As String)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(
            Sub(f)
                ' For an invoice, the messages raised while pressing Ir are captured and appended
                ' to Mensajes, so tests can assert on errors from the invoicing step.
                Pulsar(f, Boton)
                ' Si Ir no deja pedir la factura, con su mensaje se elige sin impresión para que la venta termine.
                If Boton = "btnFactura" Then Mensajes.AddRange(Contestando(Sub() Pulsar(f, "btnIr")))
                ' If the dialog is still showing after those presses, no-print is chosen so the
                ' sale can still finish.
                If f.Visible Then Pulsar(f, "btnNada")
            End Sub)
    End Sub

    ''' <summary>
    ''' Reads one column of the header of an operation in the configured store and register. The
    ''' cancel test expects Nothing once the header is gone.
    ''' </summary>
    Friend Shared Function Venta(Operacion As Long, Campo As String) As Object
        Return ValorDe("SELECT [" & Campo & "] FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion)
    End Function

    ''' <summary>La operación de la última venta de la caja.</summary>
    Friend Shared Function UltimaVenta() As Long
        ' COALESCE returns 0 when the register has no sales. Since operation numbers start with
        ' the date (see the credit test), the maximum is the newest sale.
        Return CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
    End Function

    ''' <summary>El número del último trabajo de la cola PDF de CUPS (0 si no hay).</summary>
    Friend Shared Function UltimoTrabajoDeImpresion() As Integer
        ' Runs lpstat for all jobs of the PDF queue, completed ones included, and reads its whole
        ' standard output.
        Dim Salida = Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
        ' Each line beginning "PDF-<n>" yields n, and the largest is returned. DefaultIfEmpty(0)
        ' makes an empty queue give 0 instead of Max throwing.
        Return Text.RegularExpressions.Regex.Matches(Salida, "^PDF-(\d+)", Text.RegularExpressions.RegexOptions.Multiline).Cast(Of Text.RegularExpressions.Match)().
            Select(Function(m) CInt(m.Groups(1).Value)).DefaultIfEmpty(0).Max()
    End Function

    <Fact>
    Public Sub VendeDosProductosEnEfectivoYImprimeElTicket()
        ' Martillo asks for a quantity. Clavos, with CambiarCantidad:=False, is added with no
        ' quantity prompt.
        Dim Martillo = Producto("MARTILLO", 116), Clavos = Producto("CLAVOS", 58, CambiarCantidad:=False)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCaptura", Martillo)
        ' After a product code, the capture box shows the default quantity to confirm or replace.
        Assert.Equal("1.000", Ctl(Of TextBox)(uc, "txtCaptura").Text)
        Teclear(uc, "txtCaptura", "2")
        Teclear(uc, "txtCaptura", Clavos)
        ' The total is 2 × 116 + 58 = 290. The taxes are 32 + 8 = 40, the 16% inside each
        ' tax-included price.
        Assert.Equal("290.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
        Assert.Equal("40.00", Ctl(Of TextBox)(uc, "txtImpuestos").Text)

        ' The last print job is read before paying, so a larger number afterwards shows the ticket
        ' was sent.
        Dim Trabajo = UltimoTrabajoDeImpresion()
        ' Both dialog handlers are registered before Registrar opens the dialogs.
        PagarEnEfectivo("300")
        Imprimir("btnTicket")
        Pulsar(uc, "btnRegistrar")

        Dim Operacion = UltimaVenta()
        ' The header stores the pre-tax 250 and the 40 of taxes separately.
        Assert.Equal({250D, 40D}, {CDec(Venta(Operacion, "Global de importe de venta")), CDec(Venta(Operacion, "Total de impuestos trasladados"))})
        Assert.Equal(2L, CLng(ValorDe("SELECT COUNT(*) FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto IN (@p3, @p4)",
                                      Almacen, Caja, Operacion, Martillo, Clavos)))
        Assert.Equal(2D, CDec(ValorDe("SELECT Cantidad FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto = @p3",
                                      Almacen, Caja, Operacion, Martillo)))
        ' Paying 300 cash against 290 leaves a change of 10 on payment row 0.
        Assert.Equal({290D, 300D, 10D}, {CDec(ValorDe("SELECT [Total a pagar] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion)),
                                         CDec(ValorDe("SELECT Importe FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion)),
                                         CDec(ValorDe("SELECT [Cambio entregado] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion))})
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
        ' La caja queda lista para otra venta.
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvCaja").Rows.Count)
        ' The totals are back at zero, ready for another sale.
        Assert.Equal("0.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
    End Sub

    ''' <summary>Un cliente nuevo con RFC, régimen y uso de CFDI, para facturarle.</summary>
    Friend Shared Function ClienteConRFC() As Integer
        ' The next client number is one above the highest. COALESCE covers an empty table by
        ' giving 1.
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ' RFC, postal code, fiscal regime and CFDI use are the client fields this class fills in
        ' so invoicing can proceed.
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre, RFC, CodigoPostal, Pais, ClaveRegimenFiscal, RegimenFiscal, UsoCFDI) " &
                "VALUES (@p0, 'JUAN PEREZ LOPEZ', 'PELJ700101AB1', '06000', 'MEX', 612, 'Personas Fisicas con Actividades Empresariales', 'G03')", Cliente)
        Return Cliente
    End Function

    ''' <summary>
    ''' Vende un martillo al Cliente y lo cobra en efectivo, pidiendo la factura (en la Version de CFDI dada, como la caja la
    ''' recibe del ajuste VersionFactura; si no, la de la configuración).
    ''' </summary>
    Friend Shared Sub VenderConFactura(Cliente As Integer, Optional Version As String = Nothing)
        Dim Martillo = Producto("MARTILLO", 116)
        Dim uc = Abrir("Caja", Manual:=False)
        ' Only when a version is given is it forced on the register through pVersionFactura.
        ' Otherwise the register keeps the one it loaded.
        If Version IsNot Nothing Then CType(uc, clsVentas.ucCaja).pVersionFactura = Version
        ' The client is set before capturing products, so the sale is made out to them.
        Teclear(uc, "txtCliente", CStr(Cliente))
        Teclear(uc, "txtCaptura", Martillo)
        ' Quantity 1 gives a total of 116, matching the cash handed over.
        Teclear(uc, "txtCaptura", "1")
        PagarEnEfectivo("116")
        Imprimir("btnFactura")
        Pulsar(uc, "btnRegistrar")
    End Sub

    <Fact>
    Public Sub FacturaLaVentaCobradaConCFDI40()
        ' QuitarPaquete runs in Finally so the package is removed even when the sale throws. The
        ' test without a package depends on its absence.
        PrepararLaTiendaParaTimbrar()
        Dim Cliente = ClienteConRFC()
        PonerPaquete()
        Try
            VenderConFactura(Cliente)
        Finally
            QuitarPaquete()
        End Try
        Dim Operacion = UltimaVenta()
        Assert.Equal(Cliente, CInt(Venta(Operacion, "Cliente")))
        ' A nonzero invoice number marks the sale as invoiced. The failure tests expect 0.
        Assert.True(CLng(Venta(Operacion, "Numero de Factura")) > 0)
        ' The version stored on the header is "4.0".
        Assert.Equal("4.0", Venta(Operacion, "Version de factura"))
        Dim UUID = CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        ' The UUID must be 36 characters of hex digits and dashes.
        Assert.Matches("^[0-9A-Fa-f-]{36}$", UUID)
        ' The CFDI total equals the tax-included sale total of 116.
        Assert.Equal(116D, CDec(ValorDe("SELECT Total FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion)))
    End Sub

    <Fact>
    Public Sub FacturaConCFDI40UnRenglonSinImpuestosSinNodoDeImpuestos()
        PrepararLaTiendaParaTimbrar()
        Dim Cliente = ClienteConRFC()
        Dim Martillo = Producto("MARTILLO", 116), Libro = Producto("LIBRO", 50, CambiarCantidad:=False)
        ' Deleting the book's tax row makes it the untaxed line of the invoice.
        ValorDe("DELETE FROM AVI010PLI WHERE Producto = @p0", Libro)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCliente", CStr(Cliente))
        Teclear(uc, "txtCaptura", Martillo)
        Teclear(uc, "txtCaptura", "1")
        Teclear(uc, "txtCaptura", Libro)
        PagarEnEfectivo("166")
        Imprimir("btnFactura")
        ' The package is put in place only around Registrar, after the dialog handlers are
        ' registered.
        PonerPaquete()
        Try
            Pulsar(uc, "btnRegistrar")
        Finally
            QuitarPaquete()
        End Try
        Dim Operacion = UltimaVenta()
        Assert.True(CLng(Venta(Operacion, "Numero de Factura")) > 0)
        ' El renglón sin impuestos va con ObjetoImp 01 y sin nodo Impuestos; el gravado, con su traslado y sin Traslados vacíos.
        Dim cfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"
        ' The stamped XML is looked up in the temp Timbrado/xml folder by a name ending in "_"
        ' plus the trimmed invoice letter and number. Single fails on zero or several matches.
        Dim XML = XDocument.Load(IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetTempPath(), "Timbrado", "xml"),
                                                       "*_" & CStr(Venta(Operacion, "Letra de factura")).Trim & CLng(Venta(Operacion, "Numero de Factura")) & ".xml").Single())
        ' Each concept is rendered as description, ObjetoImp and the number of its Impuestos
        ' nodes. The taxed line must be "02" with one node, the untaxed one "01" with none.
        Assert.Equal({"MARTILLO 02 1", "LIBRO 01 0"}, XML.Descendants(cfdi + "Concepto").Select(Function(c) c.@Descripcion & " " & c.@ObjetoImp & " " & c.Elements(cfdi + "Impuestos").Count()))
        ' No Traslados element in the document may be empty.
        Assert.DoesNotContain(XML.Descendants(cfdi + "Traslados"), Function(t) Not t.HasElements)
    End Sub

    <Fact>
    Public Sub SinPaqueteDeTimbresNoFacturaEImprimeElTicket()
        PrepararLaTiendaParaTimbrar()
        Dim Cliente = ClienteConRFC()
        ' The print job is read before the sale, because without a package the register must still
        ' print the ticket.
        Dim Trabajo = UltimoTrabajoDeImpresion()
        VenderConFactura(Cliente)
        Dim Operacion = UltimaVenta()
        ' The invoice number stays 0 and an error message with an "[ERR." code is recorded.
        Assert.Equal(0L, CLng(Venta(Operacion, "Numero de Factura")))
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Codigo de error: [ERR."))
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
    End Sub

    <Fact>
    Public Sub SinLlaveEnLaTiendaNoFacturaYAvisaQueFalta()
        PrepararLaTiendaParaTimbrar()
        Dim Cliente = ClienteConRFC()
        ' The key file of the store is cleared. Finally calls PrepararLaTiendaParaTimbrar again
        ' after removing the package, so later tests get a store ready to stamp.
        ValorDe("UPDATE AVI002ALM SET ArchivoKey = NULL WHERE Almacen = @p0", Almacen)
        PonerPaquete()
        Try
            VenderConFactura(Cliente)
        Finally
            QuitarPaquete()
            PrepararLaTiendaParaTimbrar()
        End Try
        Assert.Equal(0L, CLng(Venta(UltimaVenta(), "Numero de Factura")))
        ' The recorded error code names the missing key.
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Codigo de error: [ERR:BASESAT3]"))
    End Sub

    ''' <summary>En el cotizador (modo manual) captura Cantidad del Producto: descripción, cantidad y el precio de la lista.</summary>
    Private Shared Sub CotizarEnManual(uc As Control, Codigo As String, Cantidad As String)
        ' In manual mode the code is entered, then whatever the capture box now shows is sent back
        ' to confirm it, then the quantity.
        Teclear(uc, "txtCaptura", Codigo)
        Teclear(uc, "txtCaptura", Ctl(Of TextBox)(uc, "txtCaptura").Text)
        Teclear(uc, "txtCaptura", Cantidad)
        Dim Precios = Ctl(Of ComboBox)(uc, "cboPrecio")
        ' After the quantity the price combo must be visible. Enter on it accepts the list price
        ' and completes the line.
        Assert.True(Precios.Visible)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Precios, {New KeyPressEventArgs(ChrW(13))})
        Inactivo()
    End Sub

    <Fact>
    Public Sub GuardaUnaCotizacionYLaVuelveAAbrir()
        Dim Martillo = Producto("MARTILLO", 116), Clavos = Producto("CLAVOS", 58)
        Dim uc = Abrir("Cotizaciones", Manual:=True)
        Pulsar(uc, "btnNuevaCotizacion")
        ' Three hammers and one box of nails: 3 × 116 + 58 = 406, with taxes of 48 + 8 = 56.
        CotizarEnManual(uc, Martillo, "3")
        CotizarEnManual(uc, Clavos, "1")
        ' The quote number is assigned by Nueva cotización before saving.
        Dim Cotizacion = CLng(Ctl(Of TextBox)(uc, "txtCotizacion").Text)
        Assert.True(Cotizacion > 0)
        Escribir(uc, "txtObservaciones", "ENTREGA EN OBRA")
        Pulsar(uc, "btnRegistrar")
        ' The quote header stores the amount before taxes. Adding its taxes gives back 406.
        Assert.Equal({406D, 56D}, {CDec(ValorDe("SELECT [Global de importe de cotizacion] + [Total de impuestos trasladados] FROM AVI028C01 WHERE Almacen = @p0 AND Operacion = @p1", Almacen, Cotizacion)),
                                   CDec(ValorDe("SELECT [Total de impuestos trasladados] FROM AVI028C01 WHERE Almacen = @p0 AND Operacion = @p1", Almacen, Cotizacion))})
        Assert.Equal("ENTREGA EN OBRA", ValorDe("SELECT Observaciones FROM AVI028C01 WHERE Almacen = @p0 AND Operacion = @p1", Almacen, Cotizacion))
        ' Saving leaves the grid empty for a new quote.
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvCaja").Rows.Count)

        ' Typing a saved quote number reloads its lines.
        Teclear(uc, "txtCotizacion", CStr(Cotizacion))
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCaja")
        ' Column 1 holds the product code and column 4 the quantity with three decimals. The lines
        ' come back in capture order.
        Assert.Equal({Martillo, Clavos}, dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.Equal("3.000", dgv.Item(4, 0).Value)
        Assert.Equal("406.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
        ' A reloaded quote can be printed.
        Assert.True(Ctl(Of Button)(uc, "btnImprimir").Enabled)
    End Sub

    <Fact>
    Public Sub LaCajaHaceVentaUnaCotizacion()
        Dim Clavos = Producto("CLAVOS", 58)
        Dim uc = Abrir("Cotizaciones", Manual:=True)
        Pulsar(uc, "btnNuevaCotizacion")
        CotizarEnManual(uc, Clavos, "4")
        ' The quote number is kept as text to be typed into the register.
        Dim Cotizacion = Ctl(Of TextBox)(uc, "txtCotizacion").Text
        Pulsar(uc, "btnRegistrar")

        uc = Abrir("Caja", Manual:=False)
        ' Typing the quote number in the register turns its lines into the current sale: 4 × 58 =
        ' 232.
        Teclear(uc, "txtCotizacion", Cotizacion)
        Assert.Equal("232.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
        ' The sale already exists before payment, so its lines and taxes can be queried now.
        Dim Operacion = UltimaVenta()
        Assert.Equal(4D, CDec(ValorDe("SELECT Cantidad FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto = @p3",
                                      Almacen, Caja, Operacion, Clavos)))
        ' The IVA rows of the lines under the IVA16 key add up to 32, the 16% inside 232.
        Assert.Equal(32D, CDec(ValorDe("SELECT SUM(Importe) FROM AVI028IRT WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Llave = @p3",
                                       Almacen, Caja, Operacion, IVA16())))
        PagarEnEfectivo("232")
        Imprimir("btnNada")
        Pulsar(uc, "btnRegistrar")
        ' The payment row records 232 as the total paid.
        Assert.Equal(232D, CDec(ValorDe("SELECT [Total pagado] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion)))
    End Sub

    <Fact>
    Public Sub BorrarUnRenglonLoQuitaDeLaVentaYCancelarQuitaLaVenta()
        ' Both products are fixed-quantity, so each code adds a line at once.
        Dim Martillo = Producto("MARTILLO", 116, CambiarCantidad:=False), Clavos = Producto("CLAVOS", 58, CambiarCantidad:=False)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCaptura", Martillo)
        Teclear(uc, "txtCaptura", Clavos)
        Dim Operacion = UltimaVenta()
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCaja")
        ' The grid is scrolled so the Borrar column is displayed before its cell in row 0 is
        ' marked.
        dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns("Borrar").Index
        MarcarCasilla(uc, "dgvCaja", dgv.Columns("Borrar").Index, 0)
        ' Marking Borrar removes the row at once, and a message naming the removed product's code
        ' is recorded.
        Assert.Contains(Mensajes, Function(m) m.Contains(Martillo))
        Assert.Equal({Clavos}, dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.Equal("58.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
        ' The header drops to the nails' 50 before taxes, and the hammer's line item is deleted.
        Assert.Equal(50D, CDec(Venta(Operacion, "Global de importe de venta")))
        Assert.Equal(0L, CLng(ValorDe("SELECT COUNT(*) FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto = @p3",
                                      Almacen, Caja, Operacion, Martillo)))

        ' Cancel deletes the sale header, so Venta returns Nothing, and it empties the grid.
        Pulsar(uc, "btnCancelar")
        Assert.Null(Venta(Operacion, "Operacion"))
        Assert.Equal(0, dgv.Rows.Count)
    End Sub

    <Fact>
    Public Sub BorrarUnRenglonConDescuentoYAportacionLosQuitaDeLosTotales()
        Dim Martillo = Producto("MARTILLO", 116, CambiarCantidad:=False), Clavos = Producto("CLAVOS", 58, CambiarCantidad:=False)
        ' A discount of 10 and a free contribution of 5 are set, valid from yesterday to tomorrow
        ' so they apply today.
        ValorDe("UPDATE AVI010PLP SET Descuento = 10, [Vigencia desde] = @p1, [Vigencia hasta] = @p2, [Aportacion libre] = 5 WHERE Producto = @p0",
                Martillo, Today.AddDays(-1), Today.AddDays(1))
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCaptura", Martillo)
        Teclear(uc, "txtCaptura", Clavos)
        ' The discount shown is 11.60, 10% of 116. The total is 116 + 58 − 11.60 = 162.40, and the
        ' contribution of 5.00 is shown apart without changing it.
        Assert.Equal({"11.60", "5.00", "162.40"}, {Ctl(Of TextBox)(uc, "txtDescuentoPorCliente").Text, Ctl(Of TextBox)(uc, "txtAportacionExcenta").Text,
                                                   Ctl(Of TextBox)(uc, "txtTotalAPagar").Text})
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCaja")
        dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns("Borrar").Index
        ' Deleting the hammer's line must take its discount and contribution out of the totals
        ' too.
        MarcarCasilla(uc, "dgvCaja", dgv.Columns("Borrar").Index, 0)
        ' Quedan los clavos: sin el descuento ni la aportación del martillo.
        Assert.Equal({"0.00", "0.00", "58.00"}, {Ctl(Of TextBox)(uc, "txtDescuentoPorCliente").Text, Ctl(Of TextBox)(uc, "txtAportacionExcenta").Text,
                                                 Ctl(Of TextBox)(uc, "txtTotalAPagar").Text})
    End Sub

    <Fact>
    Public Sub UnCodigoQueNoEsProductoSeBuscaPorSusPalabras()
        ' A random suffix makes the description match only this test's saw when searched by its
        ' words.
        Dim Descripcion = "SERRUCHO " & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim Serrucho = Producto(Descripcion, 232, CambiarCantidad:=False)
        Dim uc = Abrir("Caja", Manual:=False)
        ' The search dialog is accepted as it opens, with its first choice.
        CuandoSeAbra(Of clsVentas.frmBuscarPorProducto)(Sub(f) Pulsar(f, "btnAceptar"))
        Teclear(uc, "txtCaptura", Descripcion)
        ' Typing the description finds the product and adds it by its code.
        Assert.Equal(Serrucho, Ctl(Of DataGridView)(uc, "dgvCaja").Item(1, 0).Value)
        Assert.Equal("232.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
    End Sub

    <Fact>
    Public Sub UnProductoDePrecioLibreTomaElPrecioQueSeTeclea()
        ' A price of 0 with CambiarImporte:=True makes the register ask for the price in the
        ' free-price dialog.
        Dim Servicio = Producto("INSTALACION", 0, CambiarImporte:=True)
        Dim uc = Abrir("Caja", Manual:=False)
        ' The dialog handler is registered before the code and quantity are typed.
        DarElPrecioLibre("580")
        Teclear(uc, "txtCaptura", Servicio)
        Teclear(uc, "txtCaptura", "2")
        ' A price of 580 with tax for quantity 2 gives 1,160, split into 1,000 before taxes and
        ' 160 of tax.
        Assert.Equal({"1,000.00", "160.00", "1,160.00"}, {Ctl(Of TextBox)(uc, "txtSubTotal").Text, Ctl(Of TextBox)(uc, "txtImpuestos").Text,
                                                          Ctl(Of TextBox)(uc, "txtTotalAPagar").Text})
        Dim Operacion = UltimaVenta()
        ' The line item stores the tax-included 1,160.
        Assert.Equal(1160D, CDec(ValorDe("SELECT [Importe de venta con impuestos] FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto = @p3",
                                         Almacen, Caja, Operacion, Servicio)))
        Assert.Equal(160D, CDec(ValorDe("SELECT SUM(Importe) FROM AVI028IRT WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion)))
    End Sub

    <Fact>
    Public Sub CancelarElPrecioLibreVuelveAPedirLaCantidad()
        Dim Servicio = Producto("INSTALACION", 0, CambiarImporte:=True)
        Dim uc = Abrir("Caja", Manual:=False)
        ' The first price dialog is cancelled, leaving "2" in the capture box, so the quantity is
        ' asked again. The second attempt gives 580 and adds exactly one line.
        CuandoSeAbra(Of clsVentas.frmCalculaProductoLibre)(Sub(f) Ctl(Of Button)(f, "btnCancelar").PerformClick())
        Teclear(uc, "txtCaptura", Servicio)
        Teclear(uc, "txtCaptura", "2")
        Assert.Equal("2", Ctl(Of TextBox)(uc, "txtCaptura").Text)
        DarElPrecioLibre("580")
        Teclear(uc, "txtCaptura", "2")
        Assert.Equal(1, Ctl(Of DataGridView)(uc, "dgvCaja").Rows.Count)
        Assert.Equal("1,160.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
    End Sub

    <Fact>
    Public Sub UnPrecioLibreTrasBorrarUnRenglonNoPisaOtroRenglonDeLaVenta()
        ' The nails stay after the hammer is deleted, then the free-price service is added. The
        ' total is 58 + 580 = 638.
        Dim Martillo = Producto("MARTILLO", 116, CambiarCantidad:=False), Clavos = Producto("CLAVOS", 58, CambiarCantidad:=False)
        Dim Servicio = Producto("INSTALACION", 0, CambiarImporte:=True)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCaptura", Martillo)
        Teclear(uc, "txtCaptura", Clavos)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCaja")
        dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns("Borrar").Index
        MarcarCasilla(uc, "dgvCaja", dgv.Columns("Borrar").Index, 0)
        DarElPrecioLibre("580")
        Teclear(uc, "txtCaptura", Servicio)
        Teclear(uc, "txtCaptura", "1")
        Assert.Equal("638.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
        ' El renglón de precio libre se graba con su secuencia: los clavos, que siguen en la venta, siguen grabados.
        Assert.Equal(2L, CLng(ValorDe("SELECT COUNT(*) FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto IN (@p3, @p4)",
                                      Almacen, Caja, UltimaVenta(), Clavos, Servicio)))
    End Sub

    <Fact>
    Public Sub CerrarElPrecioLibreSinDarloVuelveAPedirLaCantidadEnLaCotizacion()
        Dim Servicio = Producto("INSTALACION", 0, CambiarImporte:=True)
        ' The quote screen in automatic mode, where closing the price dialog without an answer
        ' must also bring the quantity prompt back.
        Dim uc = Abrir("Cotizaciones", Manual:=False)
        Pulsar(uc, "btnNuevaCotizacion")
        CuandoSeAbra(Of clsVentas.frmCalculaProductoLibre)(Sub(f) f.Close())
        Teclear(uc, "txtCaptura", Servicio)
        Teclear(uc, "txtCaptura", "2")
        ' In the quote screen the pending quantity appears in txtProcesoDeCaptura rather than in
        ' the capture box.
        Assert.Equal("2", Ctl(Of TextBox)(uc, "txtProcesoDeCaptura").Text)
        DarElPrecioLibre("580")
        Teclear(uc, "txtCaptura", "2")
        Assert.Equal("1,160.00", Ctl(Of TextBox)(uc, "txtTotalAPagar").Text)
    End Sub

    Private Shared Function Existencia(Codigo As String) As Decimal
        ' Stock of a product in the configured store.
        Return CDec(ValorDe("SELECT Existencia FROM AVI010EXI WHERE Almacen = @p0 AND Producto = @p1", Almacen, Codigo))
    End Function

    <Fact>
    Public Sub LaVentaSacaDeLaExistenciaLoVendidoYUnRenglonBorradoLoDevuelve()
        Dim Martillo = Producto("MARTILLO", 116), Clavos = Producto("CLAVOS", 58)
        ' Stocks of 20 hammers and 50 boxes of nails before any sale.
        ValorDe("INSERT INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (@p0, @p1, 20), (@p0, @p2, 50)", Almacen, Martillo, Clavos)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCaptura", Clavos)
        Teclear(uc, "txtCaptura", "3")
        ' Capturing 3 nails lowers stock to 47 right away, before any payment.
        Assert.Equal(47D, Existencia(Clavos))
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCaja")
        dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns("Borrar").Index
        MarcarCasilla(uc, "dgvCaja", dgv.Columns("Borrar").Index, 0)
        ' Deleting the line gives the 3 back.
        Assert.Equal(50D, Existencia(Clavos))

        Teclear(uc, "txtCaptura", Martillo)
        Teclear(uc, "txtCaptura", "2")
        Teclear(uc, "txtCaptura", Clavos)
        Teclear(uc, "txtCaptura", "4")
        PagarEnEfectivo("500")
        Imprimir("btnNada")
        Pulsar(uc, "btnRegistrar")
        ' Two hammers and 4 nails (464 with taxes, paid with 500) leave stocks of 18 and 46.
        Assert.Equal({18D, 46D}, {Existencia(Martillo), Existencia(Clavos)})
    End Sub

    ''' <summary>Escoge en el combo Nombre de la ventana f el renglón que dice Texto.</summary>
    Private Shared Sub Elegir(f As Control, Nombre As String, Texto As String)
        Dim Combo = Ctl(Of ComboBox)(f, Nombre)
        ' FindStringExact returns −1 when no item matches, which leaves the combo with no
        ' selection.
        Combo.SelectedIndex = Combo.FindStringExact(Texto)
        Inactivo()
    End Sub

    ''' <summary>Abre la pestaña Nombre de las formas de pago del diálogo de pago f.</summary>
    Private Shared Sub Pestana(f As Control, Nombre As String)
        Ctl(Of TabControl)(f, "TabFormasDePago").SelectedTab = Ctl(Of TabPage)(f, Nombre)
        ' Switching tabs is followed by Inactivo, as every helper step here is.
        Inactivo()
    End Sub

    <Fact>
    Public Sub UnaVentaACreditoAbreSuCuentaPorCobrarConElPagoInicialYSusAbonos()
        Dim Cliente = ClienteConRFC()
        ' A lounge set of 2,900 sold to a client with an RFC, paid partly in cash.
        Dim Sala = Producto("SALA", 2900)
        Dim uc = Abrir("Caja", Manual:=False)
        Teclear(uc, "txtCliente", CStr(Cliente))
        Teclear(uc, "txtCaptura", Sala)
        Teclear(uc, "txtCaptura", "1")
        CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
            Sub(f)
                ' El pago inicial se da ya escogidos el periodo y los abonos: los abonos se vuelven a calcular sobre lo que queda.
                Elegir(f, "cboMetodoDePago", "PAGO EN PARCIALIDADES O DIFERIDO")
                Pestana(f, "tabCreditoLocal")
                Elegir(f, "cboPeriodosDeTiempo", "QUINCENA(S)")
                ' Three installments are chosen on the credit tab before the down payment is
                ' entered.
                Ctl(Of NumericUpDown)(f, "nudNumeroDePagos").Value = 3
                Pestana(f, "tabMonedaNacional")
                ' The 1,200 cash is entered after the credit choices, so the installments cover
                ' the remaining 1,700.
                Escribir(f, "txtImporteMN", "1200")
                Pulsar(f, "btnRegistrar")
            End Sub)
        Imprimir("btnNada")
        Pulsar(uc, "btnRegistrar")

        Dim Operacion = UltimaVenta()
        ' The operation number begins with today's date as yyyyMMdd.
        Assert.StartsWith(Today.ToString("yyyyMMdd"), CStr(Operacion))
        Assert.True(CBool(Venta(Operacion, "Venta a credito")))
        ' Lo que queda a crédito no es cambio entregado (el corte de caja lo resta del efectivo).
        Assert.Equal("1200.00 0.00", ValorDe("SELECT CONCAT(Importe, ' ', [Cambio entregado]) FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2",
                                             Almacen, Caja, Operacion))
        ' The receivable is found by store, register, operation and client.
        Dim Credito = ValorDe("SELECT Credito FROM AVI043CXC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Cliente = @p3", Almacen, Caja, Operacion, Cliente)
        ' The receivable holds the full 2,900 and four payments: the down payment plus three
        ' fortnightly installments.
        Assert.Equal("2900.00 4 QUINCENA(S)", ValorDe("SELECT CONCAT([Total a cobrar], ' ', [Cantidad de abonos], ' ', p.Descripcion) FROM AVI043CXC c " &
                                                      "JOIN AVI014PDT p ON p.Periodo = c.[Periodo de tiempo] WHERE Credito = @p0", Credito))
        ' Dia(n) is today plus n days in the format the query returns. The installments fall 15,
        ' 30 and 45 days out. 1,700 / 3 rounds to 566.67 twice, and the last takes the rest: 1,700
        ' − 1,133.34 = 566.66.
        Dim Dia = Function(n As Integer) Today.AddDays(n).ToString("yyyy-MM-dd")
        ' Los abonos, en centavos, suman el saldo: el último lleva la diferencia.
        Assert.Equal($"1 {Dia(0)} 1200.00 1200.00; 2 {Dia(15)} 566.67 0.00; 3 {Dia(30)} 566.67 0.00; 4 {Dia(45)} 566.66 0.00",
                     ValorDe("SELECT GROUP_CONCAT(CONCAT(NumeroDeAbono, ' ', [Fecha de cobro], ' ', [Importe del cobro], ' ', [Importe de abono]) " &
                             "ORDER BY NumeroDeAbono SEPARATOR '; ') FROM AVI044COB WHERE Credito = @p0", Credito))
    End Sub

    <Fact>
    Public Sub LosDocumentosConQueSePagaSeGrabanConElPago()
        ' Institución escoge la primera cuenta de la tienda: la de esta prueba no queda para las demás.
        Dim Banco = CInt(ValorDe("SELECT COALESCE(MAX(Banco), 0) + 1 FROM AVI012BAN"))
        ' A new bank number one above the highest, so this test's bank never matches an existing
        ' one.
        ValorDe("INSERT INTO AVI012BAN (Banco, Descripcion) VALUES (@p0, 'BANCO 022')", Banco)
        ' The account is linked to the store only during this test. Finally removes it so later
        ' tests' Institución does not choose it.
        ValorDe("INSERT INTO AVI002CFI (Almacen, Banco, Cuenta) VALUES (@p0, @p1, '012180009876543210')", Almacen, CStr(Banco))
        Dim Comedor = Producto("COMEDOR", 2200)
        ' The receiving institution is captured inside the dialog handler and stays Nothing if the
        ' dialog never opens.
        Dim Receptora As String = Nothing
        Try
            Dim uc = Abrir("Caja", Manual:=False)
            Teclear(uc, "txtCaptura", Comedor)
            Teclear(uc, "txtCaptura", "1")
            CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
                Sub(f)
                    Pestana(f, "tabDocumentos")
                    Elegir(f, "cboFormaDePago", "CHEQUE NOMINATIVO")
                    ' Institución picks the store's first account for the cheque.
                    Pulsar(f, "btnInstitucion")
                    Escribir(f, "txtNumeroDeDocumento", "4711")
                    Escribir(f, "txtValorDeDocumento", "1000")
                    ' Ir adds the document to the grid, whose first row gives the receiving
                    ' institution.
                    Pulsar(f, "btnIr")
                    Receptora = CStr(Ctl(Of DataGridView)(f, "dgvDocumentos").Item("dgvNumInstReceptora", 0).Value).Trim
                    ' The cash amount of 1,200 is entered after the cheque of 1,000 is listed.
                    Escribir(f, "txtImporteMN", "1200")
                    Pulsar(f, "btnRegistrar")
                End Sub)
            Imprimir("btnNada")
            Pulsar(uc, "btnRegistrar")
        Finally
            ValorDe("DELETE FROM AVI002CFI WHERE Almacen = @p0 AND Banco = @p1", Almacen, CStr(Banco))
        End Try

        Dim Operacion = UltimaVenta()
        Assert.NotEmpty(Receptora)
        ' The saved document row carries the payment form code, number 4711, value 1000.00 and the
        ' receiving institution read from the grid.
        Assert.Equal("02 4711 1000.00 " & Receptora, ValorDe("SELECT GROUP_CONCAT(CONCAT(FormaDePago, ' ', Documento, ' ', Valor, ' ', InstitucionReceptora)) FROM AVI025DOC " &
                                                            "WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion))
        ' The payment row keeps the document total of 1,000 apart from the 1,200 amount.
        Assert.Equal("1000.00 1200.00", ValorDe("SELECT CONCAT([Importe en documentos], ' ', Importe) FROM AVI025PAG " &
                                                "WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion))
    End Sub

    <Fact>
    Public Sub LaCajaPideElNumeroDeSerieYLoDejaVendido()
        Dim Taladro = Producto("TALADRO", 1160, CambiarCantidad:=False)
        ' Serial tracking is switched on, and two serials are made available.
        ValorDe("UPDATE AVI010PRO SET [Maneja numeros de serie] = 1 WHERE Producto = @p0", Taladro)
        ValorDe("INSERT INTO AVI010SER (Producto, Serie) VALUES (@p0, 'SN-A1'), (@p0, 'SN-A2')", Taladro)
        Dim uc = Abrir("Caja", Manual:=False)
        ' La segunda vez la serie ya está en otro renglón, y la tercera se cierra la ventana sin escoger: no agregan renglón.
        For Each Escoger In {True, True, False}
            ' On each pass a handler is registered, then the code is typed. The first two passes
            ' pick index 1 (SN-A2), so the second hits a duplicate. The third closes the window
            ' without choosing.
            CuandoSeAbra(Of clsVentas.frmNumDeSerie)(
                Sub(f)
                    ' Return after closing skips the selection and Aceptar.
                    If Not Escoger Then f.Close() : Return
                    Ctl(Of ListBox)(f, "lstSeries").SelectedIndex = 1
                    Pulsar(f, "btnAceptar")
                End Sub)
            Teclear(uc, "txtCaptura", Taladro)
        Next
        ' The duplicate pass and the closed window each leave their own message.
        Assert.Contains(Mensajes, Function(m) m.Contains("<SN-A2> ya esta registrado"))
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Debe seleccionar un numero de serie"))
        ' Only the first pass adds a line, carrying SN-A2.
        Assert.Equal({"SN-A2"}, Ctl(Of DataGridView)(uc, "dgvCaja").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("NumeroDeSerie").Value)))
        PagarEnEfectivo("1160")
        Imprimir("btnNada")
        Pulsar(uc, "btnRegistrar")

        Dim Operacion = UltimaVenta()
        Assert.Equal("SN-A2", ValorDe("SELECT [Numero de serie] FROM AVI028V02 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Producto = @p3",
                                      Almacen, Caja, Operacion, Taladro))
        ' After the sale, SN-A2 is marked sold (1) and SN-A1 stays unsold (0).
        Assert.Equal("SN-A1 0, SN-A2 1", ValorDe("SELECT GROUP_CONCAT(CONCAT(Serie, ' ', Vendido) ORDER BY Serie SEPARATOR ', ') FROM AVI010SER WHERE Producto = @p0", Taladro))
    End Sub
End Class
