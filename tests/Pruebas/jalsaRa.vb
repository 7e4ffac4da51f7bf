Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Captura de compras (jalsaRa) desde el menú Cuentas por pagar: las cuentas de un proveedor
''' (ucCuentasPorPagar) y, en su ventana, la captura de una nota o de una factura leída de su CFDI
''' (ucCapturaDeProductos) con su calendario de pagos; la matriz de pagos (fendaRex) y el reporte de compras
''' (aviRptDeCompras) leen lo capturado. Cada prueba usa un proveedor nuevo.
''' </summary>
Public Class PruebasCapturaDeCompras

    ''' <summary>
    ''' Store number read from the test configuration and shared by every test here. ProveedorNuevo
    ''' makes sure a store row with this number exists, and ElegirAlmacen then picks that store by
    ''' its name.
    ''' </summary>
    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))

    ''' <summary>La tienda de pruebas, elegible en la captura, y un proveedor nuevo; devuelve su número.</summary>
    Private Shared Function ProveedorNuevo() As Integer
        ' The row is inserted only when AVI001GEN is empty, so the UPDATE below always has a row
        ' to set. On a table that already has rows, nothing is added.
        ValorDe("INSERT INTO AVI001GEN ([Permitir seleccionar almacen]) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM AVI001GEN)")
        ' The flag is set on every row, including rows that existed before, so the capture window
        ' lets the store be chosen.
        ValorDe("UPDATE AVI001GEN SET [Permitir seleccionar almacen] = 1")
        ' INSERT IGNORE leaves an existing row with this store number untouched, so repeated runs
        ' don't fail. ElegirAlmacen selects by the name "Almacen de pruebas", which only a newly
        ' inserted row is sure to carry.
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ' The next provider number is one past the highest, and on an empty table COALESCE makes
        ' the first provider 1. A fresh provider has no accounts, so the tests can query Cuenta =
        ' 1 and expect a single row in the accounts grid.
        Dim Proveedor = CInt(ValorDe("SELECT COALESCE(MAX(Proveedor), 0) + 1 FROM AVI014PRV"))
        ValorDe("INSERT INTO AVI014PRV (Proveedor, Nombre) VALUES (@p0, @p1)", Proveedor, "PROVEEDOR " & Proveedor)
        Return Proveedor
    End Function

    ''' <summary>Abre Captura de compras con el proveedor y pulsa Nuevo; Captura se aplica a la ventana de la captura.</summary>
    Private Shared Function CapturarCompra(Proveedor As Integer, Captura As Action(Of Form)) As Control
        ' Opens the capture, types the provider and confirms it, which loads that provider's
        ' accounts into uc before a new purchase is started.
        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Captura de compras")
        Escribir(uc, "txtProveedor", CStr(Proveedor))
        Pulsar(uc, "btnAceptar")
        ' Con la ventana ya en su ciclo de mensajes, para que se contesten los mensajes que muestre.
        CuandoSeAbra(Of Form)(Sub(f) f.BeginInvoke(New Action(Sub() Captura(f))))
        ' The handler above must already be registered here, because this click is what opens the
        ' capture window. Callers check their results right after this function returns.
        Pulsar(uc, "btnNuevo")
        Return uc
    End Function

    ''' <summary>Registra a mano un producto de la nota.</summary>
    Private Shared Sub IngresarProducto(f As Form, Codigo As String, Cantidad As String, Precio As String)
        Escribir(f, "tbCNoIdentificacion", Codigo)
        Escribir(f, "tbCDescripcion", "PRODUCTO " & Codigo)
        Escribir(f, "tbCCantidad", Cantidad)
        Escribir(f, "tbCPUnitario", Precio)
        ' Takes the first unit key, so the combo must hold at least one item.
        Ctl(Of ComboBox)(f, "cboCClaveDeUnidad").SelectedIndex = 0
        Pulsar(f, "btnIngresar")
    End Sub

    ''' <summary>Pide pagar la cuenta en Pagos abonos mensuales.</summary>
    Private Shared Sub PagarEn(f As Form, Pagos As Integer)
        ' Value must lie between the control's Minimum and Maximum, or NumericUpDown throws.
        Ctl(Of NumericUpDown)(f, "numAPagarEn").Value = Pagos
        Dim Periodo = Ctl(Of ComboBox)(f, "cmbPeriodoDeTiempo")
        ' FindStringExact returns -1 when the text is missing, which leaves the period unselected
        ' instead of failing here.
        Periodo.SelectedIndex = Periodo.FindStringExact("MES(ES)")
    End Sub

    Private Shared Sub ElegirAlmacen(f As Form)
        ' Selects by the name inserted in ProveedorNuevo, so ProveedorNuevo must have run first.
        Ctl(Of C1.Win.C1List.C1Combo)(f, "cboAlmacenes").Text = "Almacen de pruebas"
    End Sub

    ''' <summary>
    ''' Records a note of 10 units at 2.50 paid in two monthly payments. It then checks that the
    ''' account, its product, its schedule, the stock, the accounts grid, the account window, the
    ''' payment matrix and the purchases report all agree on 25.00.
    ''' </summary>
    <Fact>
    Public Sub CapturaUnaNotaConSuCalendarioYLaMatrizYElReporteLaLeen()
        Dim Proveedor = ProveedorNuevo()
        Dim Producto = "P" & Proveedor
        ' Starting stock of 5 for the code the note will use, so the stock check below can see the
        ' 10 received units.
        ValorDe("INSERT INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (@p0, @p1, 5)", Almacen, Producto)

        Dim uc = CapturarCompra(Proveedor,
            Sub(f)
                ElegirAlmacen(f)
                Escribir(f, "tbNota", "77")
                ' With this box checked, an entered product must be matched to a local product
                ' before saving, as the third test shows. btnHomologarCodigos supplies that match
                ' here, and the check below expects the local product to equal the entered code.
                Ctl(Of CheckBox)(f, "chbEmasP").Checked = True
                IngresarProducto(f, Producto, "10", "2.50")
                Pulsar(f, "btnHomologarCodigos")
                PagarEn(f, 2)
                Pulsar(f, "btnAceptar")
            End Sub)

        ' Only one message is expected for the whole capture, so no validation message may appear
        ' before the save.
        Assert.Equal({"El registro ha sido actualizado correctamente."}, Mensajes)
        Assert.Equal(77, CInt(ValorDe("SELECT Nota FROM AVI045CXP WHERE Proveedor = @p0 AND Cuenta = 1", Proveedor)))
        ' 10 units × 2.50 = 25.00.
        Assert.Equal(25D, CDec(ValorDe("SELECT [Total a pagar] FROM AVI045CXP WHERE Proveedor = @p0 AND Cuenta = 1", Proveedor)))
        Assert.Equal(Producto, ValorDe("SELECT [Producto local] FROM AVI045PCP WHERE Proveedor = @p0 AND Secuencia = 1", Proveedor))
        ' HAVING COUNT(*) = 2 makes the query yield no row unless exactly two scheduled payments
        ' exist. The check therefore fails on a wrong count as well as on a wrong sum.
        Assert.Equal(25D, CDec(ValorDe("SELECT SUM([Importe programado]) FROM AVI045CDP WHERE Proveedor = @p0 HAVING COUNT(*) = 2", Proveedor)))
        ' 5 in stock plus 10 received = 15.
        Assert.Equal(15.0, CDbl(ValorDe("SELECT Existencia FROM AVI010EXI WHERE Almacen = @p0 AND Producto = @p1", Almacen, Producto)))
        Dim Cuentas = Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar")
        ' Single() also requires that the provider has only this one account. Column 9 shows the
        ' total as currency.
        Assert.Equal("$25.00", Cuentas.Rows.Cast(Of DataGridViewRow)().Single().Cells(9).Value)

        ' El botón de la cuenta la muestra como se grabó.
        Dim Productos = 0, Total = ""
        ' Registered before the click below, which opens the account's window. The handler reads
        ' the product count and the total, then closes the window so the test can go on.
        CuandoSeAbra(Of Form)(
            Sub(f)
                Productos = Ctl(Of DataGridView)(f, "dgvProductos").Rows.Count
                Total = Ctl(Of TextBox)(f, "tbTotal").Text
                f.Close()
            End Sub)
        MarcarCasilla(uc, "dgvCuentasPorPagar", 0, 0)
        Assert.Equal(1, Productos)
        Assert.Equal("25.00", Total)

        uc = AbrirDesdeElMenu("Cuentas por pagar", "Pagos a proveedores")
        Pulsar(uc, "btnBuscar")
        ' The matrix lists every provider, so the row is found by provider number in column 0.
        ' Column 3 must carry this account's 25.00.
        Dim Matriz = Ctl(Of DataGridView)(uc, "dgvMatrizCXP").Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells(0).Value) = Proveedor)
        Assert.Equal(25D, CDec(Matriz.Cells(3).Value))

        ' Points the store's report folder at the test output folder before the report is
        ' generated.
        ValorDe("UPDATE AVI002ALM SET [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, AppDomain.CurrentDomain.BaseDirectory)
        uc = AbrirDesdeElMenu("Reportes", "Compras")
        Pulsar(uc, "btnGenerar")
        ' Reads the DataTable behind the report the viewer was given, not the rendered page.
        Dim Reporte = CType(CType(Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument).Datos, DataTable)
        ' The report holds other providers too, so Single picks this provider's row.
        Assert.Equal(25D, CDec(Reporte.Rows.Cast(Of DataRow)().Single(Function(r) CInt(r("Proveedor")) = Proveedor)("Total a pagar")))
    End Sub

    ''' <summary>
    ''' Seeds an account worth 30 in one payment, reopens it with Modificar and asks for three
    ''' payments. It then checks that the schedule was rebuilt without adding a second account.
    ''' </summary>
    <Fact>
    Public Sub ModificaElCalendarioDeLaCuentaElegidaSinBorrarla()
        Dim Proveedor = ProveedorNuevo()
        ValorDe("INSERT INTO AVI045CXP (Proveedor, Cuenta, Almacen, Fecha, Nota, [Sub total], [Total a pagar], [Cantidad de pagos], [Periodo de tiempo], [A partir de]) " &
                "VALUES (@p0, 1, @p1, '2026-01-10', 79, 30, 30, 1, 4, '2026-01-10')", Proveedor, Almacen)
        ' One product, 3 × 10 = 30, matching the account total.
        ValorDe("INSERT INTO AVI045PCP (Proveedor, Cuenta, Secuencia, Producto, Descripcion, Cantidad, [Precio unitario]) VALUES (@p0, 1, 1, 'X', 'X', 3, 10)", Proveedor)
        ValorDe("INSERT INTO AVI045CDP (Proveedor, Cuenta, [Numero de pago], [Fecha programada], [Importe programado]) VALUES (@p0, 1, 1, '2026-02-09', 30)", Proveedor)

        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Captura de compras")
        Escribir(uc, "txtProveedor", CStr(Proveedor))
        Pulsar(uc, "btnAceptar")
        ' Clicking column 1 of the account row selects it, so btnModificar acts on this account.
        MarcarCasilla(uc, "dgvCuentasPorPagar", 1, 0)
        Dim Nota = ""
        ' BeginInvoke lets the window finish opening and loading the account before it is read and
        ' changed.
        CuandoSeAbra(Of Form)(Sub(f) f.BeginInvoke(New Action(
            Sub()
                Nota = Ctl(Of TextBox)(f, "tbNota").Text
                ElegirAlmacen(f)
                PagarEn(f, 3)
                Pulsar(f, "btnAceptar")
            End Sub)))
        Pulsar(uc, "btnModificar")

        ' The note number shows the window loaded the existing account.
        Assert.Equal("79", Nota)
        ' 30 over 3 payments = 10.00 each. Reading in payment order also shows the old single
        ' payment of 30 is gone.
        Assert.Equal("10.00,10.00,10.00", ValorDe("SELECT GROUP_CONCAT([Importe programado] ORDER BY [Numero de pago]) FROM AVI045CDP WHERE Proveedor = @p0", Proveedor))
        Assert.Equal(3, CInt(ValorDe("SELECT [Cantidad de pagos] FROM AVI045CXP WHERE Proveedor = @p0 AND Nota = 79", Proveedor)))
        ' Still one row, so modifying replaced the schedule instead of adding an account.
        Assert.Equal(1, Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar").Rows.Count)
    End Sub

    <Fact>
    Public Sub NoGrabaSinAlmacenNiProductosNiConProductosSinHomologarYAlCancelarBorraLaCuenta()
        Dim Proveedor = ProveedorNuevo()
        Dim Cuentas = 0
        ' The same window gets several Aceptar attempts in a row, and each failed attempt leaves
        ' it open. The order of these steps fixes the order of the messages asserted below.
        CapturarCompra(Proveedor,
            Sub(f)
                Escribir(f, "tbNota", "78")
                ' No store chosen yet, which produces the first message.
                Pulsar(f, "btnAceptar")
                ElegirAlmacen(f)
                ' Store chosen but no product, which produces the second message.
                Pulsar(f, "btnAceptar")
                Ctl(Of CheckBox)(f, "chbEmasP").Checked = True
                IngresarProducto(f, "SIN-LOCAL", "1", "10")
                PagarEn(f, 1)
                ' A product with chbEmasP checked but never matched to a local product, which
                ' produces the third message.
                Pulsar(f, "btnAceptar")
                ' Read while the window is still open: an account row already exists for the
                ' provider during capture. That is why cancelling has to delete it.
                Cuentas = CInt(ValorDe("SELECT COUNT(*) FROM AVI045CXP WHERE Proveedor = @p0", Proveedor))
                ' Cancelling asks for confirmation (the fourth message) and then removes the
                ' account and its products, as the counts below show.
                Pulsar(f, "btnCancelar")
            End Sub)

        Assert.Equal({"Debe seleccionar el almacen donde se recibe la mercancia.", "Debe registrar al menos un producto.",
                      "Existen 1 productos que afectan existencias sin un producto local.",
                      "Al cancelar el proceso se borrará toda la información registrada. Desea salir del registro?"}, Mensajes)
        Assert.Equal(1, Cuentas)
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM AVI045CXP WHERE Proveedor = @p0", Proveedor)))
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM AVI045PCP WHERE Proveedor = @p0", Proveedor)))
    End Sub

    <Fact>
    Public Sub CapturaUnaFacturaDesdeSuCFDIConSusImpuestosYElProductoLocalBuscado()
        Dim Proveedor = ProveedorNuevo()
        ' Un código que ningún otro contenga: la búsqueda encuentra los que lo contienen.
        Dim Producto = "P" & Proveedor & "L" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, 'LAPIZ LOCAL')", Producto)
        ValorDe("INSERT INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (@p0, @p1, 5)", Almacen, Producto)
        Dim Archivo = IO.Path.Combine(IO.Path.GetTempPath(), "cfdi008.xml")
        ' Two concepts. LAP-01 is 100 × 2.00 = 200.00, with 32.00 transferred at 16 % and 8.00
        ' withheld at 4 %. GOM-09 is 20 × 5.00 = 100.00, with 16.00 transferred and nothing
        ' withheld. The header agrees: subtotal 300.00, transferred 48.00, withheld 8.00, and
        ' total 300 + 48 − 8 = 340.00.
        IO.File.WriteAllText(Archivo,
            "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Serie=""FA"" Folio=""1234"" SubTotal=""300.00"" Total=""340.00"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""PROVEEDOR"" RegimenFiscal=""601""/><cfdi:Conceptos>" &
            Concepto("LAP-01", "100", "2.00", "200.00", "32.00", "8.00") & Concepto("GOM-09", "20", "5.00", "100.00", "16.00") &
            "</cfdi:Conceptos><cfdi:Impuestos TotalImpuestosRetenidos=""8.00"" TotalImpuestosTrasladados=""48.00"">" &
            "<cfdi:Retenciones><cfdi:Retencion Impuesto=""002"" Importe=""8.00""/></cfdi:Retenciones><cfdi:Traslados>" &
            "<cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""48.00""/></cfdi:Traslados></cfdi:Impuestos>" &
            "</cfdi:Comprobante>")

        Dim Leido = ""
        Dim uc = CapturarCompra(Proveedor,
            Sub(f)
                ElegirAlmacen(f)
                Ctl(Of RadioButton)(f, "rbFactura").Checked = True
                ' Supplies the file that btnLeerXML asks for, so it must come before that click.
                ElegirArchivo(Archivo)
                Pulsar(f, "btnLeerXML")
                ' Captures the header and the line count as the window shows them right after
                ' reading.
                Leido = $"{Ctl(Of TextBox)(f, "tbSerie").Text}-{Ctl(Of TextBox)(f, "tbFactura").Text} {Ctl(Of DataGridView)(f, "dgvProductos").Rows.Count} " &
                        $"{Ctl(Of TextBox)(f, "tbSubTotal").Text} {Ctl(Of TextBox)(f, "tbImpuestosT").Text} {Ctl(Of TextBox)(f, "tbImpuestosR").Text} {Ctl(Of TextBox)(f, "tbTotal").Text}"
                ' El primer concepto suma a las existencias del producto local que se busca en su celda Buscar.
                Ctl(Of DataGridView)(f, "dgvProductos").FirstDisplayedScrollingColumnIndex = 12
                ' This click comes before the product search handler is registered, so the search
                ' is opened by the column 13 click below.
                MarcarCasilla(f, "dgvProductos", 15, 0)
                CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
                    Sub(b)
                        ' The code is unique, so the search returns only this product and Aceptar
                        ' takes it.
                        Escribir(b, "txtCadena", Producto)
                        Pulsar(b, "btnBuscar")
                        Pulsar(b, "btnAceptar")
                    End Sub)
                MarcarCasilla(f, "dgvProductos", 13, 0)
                PagarEn(f, 1)
                Pulsar(f, "btnAceptar")
            End Sub)

        ' Series and folio FA-1234, 2 lines, then 300.00, 48.00, 8.00 and 340.00, as traced in the
        ' XML above.
        Assert.Equal("FA-1234 2 300.00 48.00 8.00 340.00", Leido)
        Assert.Equal(Producto, ValorDe("SELECT [Producto local] FROM AVI045PCP WHERE Proveedor = @p0 AND Secuencia = 1", Proveedor))
        ' Only the first concept was matched to the local product: 5 + 100 units = 105.
        Assert.Equal(105.0, CDbl(ValorDe("SELECT Existencia FROM AVI010EXI WHERE Almacen = @p0 AND Producto = @p1", Almacen, Producto)))
        ' The account keeps the invoice's series and folio, the 8.00 withheld and the 340.00
        ' total.
        Assert.Equal("FA 1234 8.00 340.00", ValorDe("SELECT CONCAT([Letra de factura], ' ', Factura, ' ', [Impuestos retenidos], ' ', [Total a pagar]) FROM AVI045CXP WHERE Proveedor = @p0", Proveedor))
        Assert.Equal("1 T 002 0.160000 32.00,1 R 002 0.040000 8.00,2 T 002 0.160000 16.00",
                     ValorDe("SELECT GROUP_CONCAT(CONCAT(Secuencia, ' ', [Tipo de impuesto], ' ', Impuesto, ' ', Tasa, ' ', Importe) ORDER BY Secuencia, [Tipo de impuesto] DESC) FROM AVI045ICP WHERE Proveedor = @p0", Proveedor))

        ' La cuenta grabada se vuelve a ver con su retención, que solo tiene su primer renglón.
        Dim Vista = ""
        ' Registered before the click on the account row below, which reopens the saved invoice.
        CuandoSeAbra(Of Form)(Sub(f)
                                  Vista = $"{Ctl(Of TextBox)(f, "tbImpuestosR").Text} {Ctl(Of TextBox)(f, "tbTotal").Text}"
                                  f.Close()
                              End Sub)
        MarcarCasilla(uc, "dgvCuentasPorPagar", 0, 0)
        Assert.Equal("8.00 340.00", Vista)
        ' Mensajes still holds only the save confirmation, so reading the XML, searching and
        ' reopening showed no message.
        Assert.Equal({"El registro ha sido actualizado correctamente."}, Mensajes)
    End Sub

    <Fact>
    Public Sub CapturaUnaNotaConElIvaMarcadoEnTrasladosYLaGrabaConSuImpuesto()
        Dim Proveedor = ProveedorNuevo()
        Dim Totales = ""
        CapturarCompra(Proveedor,
            Sub(f)
                ElegirAlmacen(f)
                Escribir(f, "tbNota", "81")
                ' Two lines: 10 × 2.50 = 25.00 and 2 × 50 = 100.00.
                IngresarProducto(f, "A" & Proveedor, "10", "2.50")
                IngresarProducto(f, "B" & Proveedor, "2", "50")
                ' El IVA del 16 % de la segunda línea: se elige la línea y se marca el impuesto.
                MarcarCasilla(f, "dgvProductos", 1, 1)
                ' The row with tax code "002" and rate "16" in column 6. First throws if the grid
                ' has no such row.
                Dim Iva = Ctl(Of DataGridView)(f, "dgvImpuestosT").Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "002" AndAlso CStr(r.Cells(6).Value) = "16")
                ' Marks that tax for the selected second line only.
                MarcarCasilla(f, "dgvImpuestosT", 2, Iva.Index)
                Totales = $"{Ctl(Of TextBox)(f, "tbSubTotal").Text} {Ctl(Of TextBox)(f, "tbImpuestosT").Text} {Ctl(Of TextBox)(f, "tbTotal").Text}"
                PagarEn(f, 2)
                Pulsar(f, "btnAceptar")
            End Sub)

        ' Subtotal 25 + 100 = 125.00. Tax is 16 % of the second line's 100 = 16.00. Total 125 + 16
        ' = 141.00.
        Assert.Equal("125.00 16.00 141.00", Totales)
        Assert.Equal({"El registro ha sido actualizado correctamente."}, Mensajes)
        Assert.Equal("125.00 16.00 141.00", ValorDe("SELECT CONCAT([Sub total], ' ', [Impuestos trasladados], ' ', [Total a pagar]) FROM AVI045CXP WHERE Proveedor = @p0", Proveedor))
        ' Transferred tax per line, in line order: the first line has none and the second has
        ' 16.00.
        Assert.Equal("0.00,16.00", ValorDe("SELECT GROUP_CONCAT([Impuestos trasladados] ORDER BY Secuencia) FROM AVI045PCP WHERE Proveedor = @p0", Proveedor))
        ' The schedule covers the total with tax, not the subtotal.
        Assert.Equal(141D, CDec(ValorDe("SELECT SUM([Importe programado]) FROM AVI045CDP WHERE Proveedor = @p0", Proveedor)))
    End Sub

    ''' <summary>Un proveedor nuevo con la cuenta 1, de 30.00 en dos pagos de 15.00; abre sus cuentas y elige la cuenta.</summary>
    Private Shared Function CuentaDeDosPagos() As (uc As Control, Proveedor As Integer)
        Dim Proveedor = ProveedorNuevo()
        ValorDe("INSERT INTO AVI045CXP (Proveedor, Cuenta, Almacen, Fecha, Nota, [Sub total], [Total a pagar], [Cantidad de pagos], [Periodo de tiempo], [A partir de]) " &
                "VALUES (@p0, 1, @p1, '2026-01-10', 82, 30, 30, 2, 4, '2026-01-10')", Proveedor, Almacen)
        ' Two payments of 15 that add up to the total of 30, each 30 days after the date before
        ' it.
        ValorDe("INSERT INTO AVI045CDP (Proveedor, Cuenta, [Numero de pago], [Fecha programada], [Importe programado]) VALUES (@p0, 1, 1, '2026-02-09', 15), (@p0, 1, 2, '2026-03-11', 15)", Proveedor)
        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Captura de compras")
        Escribir(uc, "txtProveedor", CStr(Proveedor))
        Pulsar(uc, "btnAceptar")
        ' Selecting the account fills dgvPagosCXP with its two payments, which the callers rely
        ' on.
        MarcarCasilla(uc, "dgvCuentasPorPagar", 1, 0)
        Return (uc, Proveedor)
    End Function

    <Fact>
    Public Sub PagaElPrimerPagoDesdeElCalendarioYLoRestaura()
        Dim Cuenta = CuentaDeDosPagos()
        Dim uc = Cuenta.uc, Proveedor = Cuenta.Proveedor
        Dim Pagos = Ctl(Of DataGridView)(uc, "dgvPagosCXP")
        Assert.Equal(2, Pagos.Rows.Count)

        ' El segundo no se paga antes que el primero.
        MarcarCasilla(uc, "dgvPagosCXP", 9, 1)
        ' Registered before the click on the first payment, which opens the payment window. The
        ' handler picks cash and confirms.
        CuandoSeAbra(Of clsCapturarPagoCXP.frmCapturaDePagoCXP)(
            Sub(f)
                Dim cmb = Ctl(Of ComboBox)(f, "cmbFormaDePago")
                cmb.SelectedIndex = cmb.FindStringExact("EFECTIVO")
                Pulsar(f, "btnAceptar")
            End Sub)
        MarcarCasilla(uc, "dgvPagosCXP", 9, 0)

        Assert.Equal("15.00 1", ValorDe("SELECT CONCAT([Importe de abono], ' ', [Forma de pago]) FROM AVI045CDP WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor))
        ' Column 8 of the account row follows what has been paid: 15.00 now, and 0.00 after the
        ' undo below.
        Assert.Equal("$15.00", Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar").Rows(0).Cells(8).Value)
        ' Once paid, column 10 of the row offers the undo.
        Assert.Equal("Cancelar", Pagos.Rows(0).Cells(10).Value)

        MarcarCasilla(uc, "dgvPagosCXP", 10, 0)
        Assert.Equal({"No se permite saltarse pagos no realizados. Seleccione el primer pago no realizado",
                      "El pago 1 volverá a quedar como no realizado. Desea continuar?"}, Mensajes)
        ' Once undone, no payment of this provider keeps an amount or a date.
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM AVI045CDP WHERE Proveedor = @p0 AND ([Importe de abono] <> 0 OR [Fecha de abono] IS NOT NULL)", Proveedor)))
        Assert.Equal("$0.00", Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar").Rows(0).Cells(8).Value)
        Assert.Equal("Pagar", Pagos.Rows(0).Cells(9).Value)
    End Sub

    <Fact>
    Public Sub ModificarLaCuentaConElPrimerPagoHechoLoConservaYRepartePorPagarElSaldo()
        Dim Cuenta = CuentaDeDosPagos()
        Dim uc = Cuenta.uc, Proveedor = Cuenta.Proveedor
        ' A product worth 3 × 10 = 30, so the account has content to save when it is modified.
        ValorDe("INSERT INTO AVI045PCP (Proveedor, Cuenta, Secuencia, Producto, Descripcion, Cantidad, [Precio unitario]) VALUES (@p0, 1, 1, 'X', 'X', 3, 10)", Proveedor)
        ' Marks the first payment as already paid, with a form, bank and time that the
        ' modification must keep.
        ValorDe("UPDATE AVI045CDP SET [Importe de abono] = 15, [Fecha de abono] = '2026-02-09', [Forma de pago] = 1, Banco = 2, [Hora de abono] = '10:30:00' " &
                "WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor)
        CuandoSeAbra(Of Form)(Sub(f) f.BeginInvoke(New Action(
            Sub()
                ElegirAlmacen(f)
                PagarEn(f, 3)
                Pulsar(f, "btnAceptar")
            End Sub)))
        Pulsar(uc, "btnModificar")

        ' The paid first payment stays at 15.00 scheduled and 15.00 paid. The balance of 30 − 15 =
        ' 15 is spread over the other two of the three payments, 7.50 each, still 30 days apart.
        Assert.Equal("1 2026-02-09 15.00 15.00,2 2026-03-11 7.50 0.00,3 2026-04-10 7.50 0.00",
                     ValorDe("SELECT GROUP_CONCAT(CONCAT([Numero de pago], ' ', [Fecha programada], ' ', [Importe programado], ' ', [Importe de abono]) " &
                             "ORDER BY [Numero de pago]) FROM AVI045CDP WHERE Proveedor = @p0", Proveedor))
        ' El pago hecho conserva su forma de pago, su banco y su hora.
        Assert.Equal("1 2 10:30:00", ValorDe("SELECT CONCAT_WS(' ', [Forma de pago], Banco, [Hora de abono]) FROM AVI045CDP WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor))
    End Sub

    <Fact>
    Public Sub CancelaLaCuentaQueSeVeEntreLasCanceladasSinPagosLaReactivaYLaBorra()
        Dim Cuenta = CuentaDeDosPagos()
        Dim uc = Cuenta.uc, Proveedor = Cuenta.Proveedor
        ' Column 10 of the account row cancels the account after a confirmation (the first
        ' message).
        MarcarCasilla(uc, "dgvCuentasPorPagar", 10, 0)

        ' Estatus 1 marks the account as cancelled, and it returns to 0 after the reactivation
        ' below.
        Assert.Equal(1, CInt(ValorDe("SELECT Estatus FROM AVI045CXP WHERE Proveedor = @p0", Proveedor)))
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar").Rows.Count)
        ' Tab index 3 shows the cancelled accounts grid.
        Ctl(Of C1.Win.C1Command.C1DockingTab)(uc, "TabFacturas").SelectedIndex = 3
        Dim Canceladas = Ctl(Of DataGridView)(uc, "dgvCuentasCanceladas")
        Assert.Equal("1", Canceladas.Rows.Cast(Of DataGridViewRow)().Single().Cells(0).Value)
        Assert.Equal("$30.00", Ctl(Of Label)(uc, "lblAPagar").Text)

        ' Sus pagos se ven pero no se pagan.
        MarcarCasilla(uc, "dgvCuentasCanceladas", 1, 0)
        Dim Abierto = 0
        ' Counts every payment window that opens and closes each one, so a wrongly opened window
        ' can't block the test.
        CuandoSeAbra(Of clsCapturarPagoCXP.frmCapturaDePagoCXP)(Sub(f)
                                                                    Abierto += 1
                                                                    f.Close()
                                                                End Sub)
        ' Clicking a payment of a cancelled account opens nothing, so Abierto stays 0.
        MarcarCasilla(uc, "dgvPagosCXP", 9, 0)
        Assert.Equal(2, Ctl(Of DataGridView)(uc, "dgvPagosCXP").Rows.Count)
        Assert.Equal(0, Abierto)

        ' Column 10 in the cancelled grid reactivates the account (the second message).
        MarcarCasilla(uc, "dgvCuentasCanceladas", 10, 0)
        Assert.Equal({"La cuenta 1 será cancelada. Desea continuar?", "La cuenta 1 será reactivada. Desea continuar?"}, Mensajes)
        Assert.Equal(0, CInt(ValorDe("SELECT Estatus FROM AVI045CXP WHERE Proveedor = @p0", Proveedor)))
        Assert.Equal(0, Canceladas.Rows.Count)
        Assert.Equal(1, Ctl(Of DataGridView)(uc, "dgvCuentasPorPagar").Rows.Count)

        ' Cancelada otra vez, se borra con su calendario.
        Ctl(Of C1.Win.C1Command.C1DockingTab)(uc, "TabFacturas").SelectedIndex = 0
        MarcarCasilla(uc, "dgvCuentasPorPagar", 10, 0)
        Ctl(Of C1.Win.C1Command.C1DockingTab)(uc, "TabFacturas").SelectedIndex = 3
        ' Column 11 deletes the cancelled account after its confirmation.
        MarcarCasilla(uc, "dgvCuentasCanceladas", 11, 0)
        Assert.Equal("La cuenta 1 y toda su información serán borradas. Desea continuar?", Mensajes.Last())
        ' Adds both counts, so one check covers the account and its schedule.
        Assert.Equal(0, CInt(ValorDe("SELECT (SELECT COUNT(*) FROM AVI045CXP WHERE Proveedor = @p0) + (SELECT COUNT(*) FROM AVI045CDP WHERE Proveedor = @p0)", Proveedor)))
        Assert.Equal(0, Canceladas.Rows.Count)
    End Sub

    ''' <summary>Un concepto con su IVA trasladado del 16 % y, si se da, su IVA retenido del 4 %.</summary>
    Private Shared Function Concepto(Codigo As String, Cantidad As String, Precio As String, Importe As String, Iva As String, Optional Retencion As String = "") As String
        ' Values are inserted as given, not computed, so callers must pass a consistent amount and
        ' tax, such as 100 × 2.00 = 200.00 with 32.00 at 16 %. An empty Retencion leaves out the
        ' Retenciones element.
        Return $"<cfdi:Concepto ClaveProdServ=""44121706"" NoIdentificacion=""{Codigo}"" Cantidad=""{Cantidad}"" ClaveUnidad=""H87"" Unidad=""PIEZA"" " &
               $"Descripcion=""PRODUCTO {Codigo}"" ValorUnitario=""{Precio}"" Importe=""{Importe}""><cfdi:Impuestos><cfdi:Traslados>" &
               $"<cfdi:Traslado Base=""{Importe}"" Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""{Iva}""/>" &
               "</cfdi:Traslados>" & If(Retencion = "", "", $"<cfdi:Retenciones><cfdi:Retencion Base=""{Importe}"" Impuesto=""002"" TipoFactor=""Tasa"" " &
               $"TasaOCuota=""0.040000"" Importe=""{Retencion}""/></cfdi:Retenciones>") & "</cfdi:Impuestos></cfdi:Concepto>"
    End Function
End Class
