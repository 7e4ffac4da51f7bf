''' <summary>
''' El diálogo de pago (clsCapturarPago.ucCapturaDePago) con moneda extranjera y documentos: una venta de Ventas → Caja
''' pagada en parte con dos monedas (una hecha en Catálogos → Tipos de moneda), cada una en su renglón; el renglón de moneda
''' extranjera que se quita, la institución receptora que se escoge en el cobro de un abono (Cuentas por cobrar → Cobranza
''' diaria) y se graba con el pago, con las monedas del abono en su renglón cada una y en pesos en el pago; y el precio en
''' pesos de Catálogos → Listas de precios, que busca la moneda del producto por su clave.
''' </summary>
Public Class PruebasCapturarPago

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))

    ''' <summary>Abre la caja con un producto nuevo de Precio sin impuestos (se vende uno al teclear su código).</summary>
    Private Shared Function CajaConUnProducto(Precio As Decimal) As Control
        Dim Codigo = "P" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        ValorDe("INSERT IGNORE INTO AVI009PRE (Presentacion, Descripcion) VALUES (91900, 'PIEZA')")
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, ClaveProdServ, ClaveUnidad, Presentacion) VALUES (@p0, 'TALADRO', '27111602', 'H87', 91900)", Codigo)
        ValorDe("INSERT INTO AVI010PLP (Producto, Lista, [Precio de venta]) VALUES (@p0, 0, @p1)", Codigo, Precio)
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        ValorDe("INSERT IGNORE INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, 'PUBLICO EN GENERAL')", CInt(Ajustes("ClienteGenerico")))
        Dim uc = AbrirDesdeElMenu("Ventas", "Caja")
        Ctl(Of CheckBox)(uc, "chkProcesarManual").Checked = False
        Escribir(uc, "txtCaptura", Codigo)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of Control)(uc, "txtCaptura"), {New KeyPressEventArgs(ChrW(13))})
        Inactivo()
        Return uc
    End Function

    ''' <summary>Muestra la pestaña Nombre del diálogo de pago f, como un clic en ella.</summary>
    Private Shared Sub Pestana(f As Form, Nombre As String)
        Inactivo()
        Ctl(Of TabControl)(f, "TabFormasDePago").SelectedTab = Ctl(Of TabPage)(f, Nombre)
        Inactivo()
    End Sub

    ''' <summary>
    ''' Cuando se abra el diálogo de pago, le hace Accion contestando con Aceptar sus mensajes, que agrega a Vista, y lo cierra
    ''' si quedó abierto (sin registrar, o con un pago rechazado).
    ''' </summary>
    Private Shared Sub EnElDialogoDePago(Vista As List(Of String), Accion As Action(Of Form))
        CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
            Sub(f)
                Vista.AddRange(Contestando(Sub() Accion(f)))
                If f.Visible Then f.Close()
            End Sub)
    End Sub

    ''' <summary>En el diálogo f, escoge la moneda Descripcion y agrega Importe de ella al pago.</summary>
    Private Shared Sub AgregarMonedaExtranjera(f As Form, Descripcion As String, Importe As String)
        Pestana(f, "tabMonedaExtranjera")
        Dim cbo = Ctl(Of ComboBox)(f, "cboTiposDeMoneda")
        cbo.SelectedIndex = cbo.Items.IndexOf(Descripcion)
        Escribir(f, "txtImporteME", Importe)
        Pulsar(f, "btnIrME")
    End Sub

    <Fact>
    Public Sub UnaVentaPagadaEnDolaresYEurosGuardaCadaMonedaConSuTipoDeCambioYElPagoEnPesos()
        Dim Dolar = "DOLAR " & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim Monedas = AbrirDesdeElMenu("Catálogos", "Tipos de moneda")
        Pulsar(Monedas, "btnNuevo")
        Escribir(Monedas, "tbNombre", Dolar)
        Escribir(Monedas, "tbValorDeCompra", "17.5")
        Escribir(Monedas, "tbValorDeVenta", "18.25")
        Pulsar(Monedas, "btnAceptar")
        Dim Numero = CInt(ValorDe("SELECT MAX([Tipo de moneda]) + 1 FROM AVI011MON"))
        Dim Euro = "EURO " & Numero
        ValorDe("INSERT INTO AVI011MON ([Tipo de moneda], Descripcion, [Valor de cambio compra], [Valor de cambio]) VALUES (@p0, @p1, 20, 21)", Numero, Euro)

        Dim uc = CajaConUnProducto(1000)
        Dim Vista As New List(Of String)
        EnElDialogoDePago(Vista,
            Sub(f)
                AgregarMonedaExtranjera(f, Dolar, "20")
                Vista.Add(Ctl(Of TextBox)(f, "txtValorDeCambio").Text)
                AgregarMonedaExtranjera(f, Euro, "5")
                Pestana(f, "tabMonedaNacional")
                Escribir(f, "txtImporteMN", "550")
                Vista.AddRange(Ctl(Of DataGridView)(f, "dgvFormaDePagoME").Rows.Cast(Of DataGridViewRow)().Select(
                               Function(r) CStr(r.Cells(1).Value) & " " & CDec(r.Cells(3).Value).ToString("0.00") & " " & CDec(r.Cells(4).Value).ToString("0.00")))
                Vista.Add(Ctl(Of TextBox)(f, "txtTotalDelPago").Text)
                Pulsar(f, "btnRegistrar")
            End Sub)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(Sub(f) Pulsar(f, "btnNada"))
        Pulsar(uc, "btnRegistrar")

        Assert.Equal({"17.5000", Dolar & " 17.50 350.00", Euro & " 20.00 100.00", "$1,000.00"}, Vista)
        Dim Operacion = CLng(ValorDe("SELECT MAX(Operacion) FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ' El pago guarda en pesos lo que se dio en moneda extranjera (así lo suman el ticket y el corte de caja).
        Assert.Equal({450D, 1000D, 0D}, {"Importe en moneda extranjera", "Total pagado", "Cambio entregado"}.Select(
                     Function(c) CDec(ValorDe("SELECT [" & c & "] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0",
                                              Almacen, Caja, Operacion))))
        ' Cada moneda queda en su renglón, en su moneda y con su tipo de cambio, y así la lee la factura.
        Assert.Equal($"1 {Dolar} 20.00 17.5000 350.00; 2 {Euro} 5.00 20.0000 100.00",
                     ValorDe("SELECT GROUP_CONCAT(CONCAT(l.Secuencia, ' ', m.Descripcion, ' ', l.Importe, ' ', l.[Valor de cambio], ' ', l.ValorMXN) " &
                             "ORDER BY l.Secuencia SEPARATOR '; ') FROM AVI025PME l JOIN AVI011MON m ON m.[Tipo de moneda] = l.[Tipo de moneda] " &
                             "WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0", Almacen, Caja, Operacion))
        Dim Factura = New evdeRia.clsFacturacion().DSDatosParaFacturar(Ajustes("BaseDeDatos"), Ajustes("Servidor"), Almacen, Caja, Operacion, 0)
        Assert.Equal({"20.00 17.5000 350.00", "5.00 20.0000 100.00"}, Factura.Tables("MonedasDePago").Rows.Cast(Of DataRow)().Select(
                     Function(r) CDec(r("Importe")).ToString("0.00") & " " & CDec(r("TipoDeCambio")).ToString("0.0000") & " " & CDec(r("ValorMXN")).ToString("0.00")))
    End Sub

    <Fact>
    Public Sub BorrarQuitaElRenglonEscogidoDeMonedaExtranjeraYSuValorDelPago()
        Dim Numero = CInt(ValorDe("SELECT MAX([Tipo de moneda]) + 1 FROM AVI011MON"))
        Dim Euro = "EURO " & Numero
        ValorDe("INSERT INTO AVI011MON ([Tipo de moneda], Descripcion, [Valor de cambio compra], [Valor de cambio]) VALUES (@p0, @p1, 20, 21)", Numero, Euro)
        Dim uc = CajaConUnProducto(1000)
        Dim Vista As New List(Of String)
        EnElDialogoDePago(Vista,
            Sub(f)
                AgregarMonedaExtranjera(f, Euro, "10")
                AgregarMonedaExtranjera(f, Euro, "30")
                Dim dgv = Ctl(Of DataGridView)(f, "dgvFormaDePagoME")
                If dgv.Rows.Count > 0 Then dgv.CurrentCell = dgv.Item(1, 0)
                Pulsar(f, "btnBorrarME")
                Vista.Add(String.Join(" ", dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDec(r.Cells(2).Value).ToString("0.00"))))
                Vista.Add(Ctl(Of TextBox)(f, "txtTotalDelPago").Text)
            End Sub)
        Pulsar(uc, "btnRegistrar")
        Pulsar(uc, "btnCancelar")

        Assert.Equal({"30.00", "$600.00", "El pago con la moneda: [" & Euro & "] será eliminado. Desea continuar?"}, Vista)
    End Sub

    <Fact>
    Public Sub ElPagoDelAbonoGrabaLaInstitucionReceptoraYCadaMonedaEnSuRenglonYEnPesos()
        ' Un banco y la cuenta de la tienda en él; un dólar y un euro; un cliente nuevo con una venta a crédito de un abono de 500.00.
        Dim Banco = CInt(ValorDe("SELECT COALESCE(MAX(Banco), 0) + 1 FROM AVI012BAN"))
        ValorDe("INSERT INTO AVI012BAN (Banco, Descripcion) VALUES (@p0, 'BANCO 019')", Banco)
        ValorDe("INSERT INTO AVI002CFI (Almacen, Banco, Cuenta) VALUES (@p0, @p1, '012180001234567891')", Almacen, CStr(Banco))
        Dim Numero = CInt(ValorDe("SELECT MAX([Tipo de moneda]) + 1 FROM AVI011MON"))
        Dim Dolar = "DOLAR " & Numero, Euro = "EURO " & Numero + 1
        ValorDe("INSERT INTO AVI011MON ([Tipo de moneda], Descripcion, [Valor de cambio compra], [Valor de cambio]) VALUES " &
                "(@p0, @p1, 18.5, 19), (@p0 + 1, @p2, 20, 21)", Numero, Dolar, Euro)
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, @p1)", Cliente, Nombre)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], [Venta a credito], Cliente, [Global de importe de venta]) " &
                "VALUES (@p0, @p1, @p2, '1999/01/05', '10:00:00', 1, @p3, 500)", Almacen, Caja, Operacion, Cliente)
        ValorDe("INSERT INTO AVI043CXC (Almacen, Caja, Operacion, Cliente, [Cantidad de abonos], [Total a cobrar]) VALUES (@p0, @p1, @p2, @p3, 1, 500)",
                Almacen, Caja, Operacion, Cliente)
        Dim Credito = CInt(ValorDe("SELECT Credito FROM AVI043CXC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro]) " &
                "VALUES (@p0, @p1, @p2, @p3, 1, '1999-02-05', 500)", Almacen, Caja, Operacion, Credito)

        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cobranza diaria")
        Ctl(Of DateTimePicker)(uc, "dtpFechaActual").Value = #1999-02-05#
        EnElDialogoDePago(New List(Of String),
            Sub(f)
                AgregarMonedaExtranjera(f, Dolar, "2")
                AgregarMonedaExtranjera(f, Euro, "2.5")
                Pestana(f, "tabDocumentos")
                Dim Formas = Ctl(Of ComboBox)(f, "cboFormaDePago")
                Formas.SelectedIndex = Formas.Items.IndexOf("TRANSFERENCIA ELECTRONICA DE FONDOS")
                Pulsar(f, "btnInstitucion")
                Escribir(f, "txtNumeroDeDocumento", "TR-019")
                Escribir(f, "txtValorDeDocumento", "413")
                Pulsar(f, "btnIr")
                Pulsar(f, "btnRegistrar")
            End Sub)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(Sub(f) Pulsar(f, "btnNada"))
        Escribir(uc, "txtNombre", Nombre)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        MarcarCasilla(uc, "dgvMatrizCXC", dgv.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.HeaderText = "1999-02-05").Index,
                      dgv.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells(2).Value) = Credito).Index)

        Dim Documento = Function(Campo As String) ValorDe("SELECT [" & Campo & "] FROM AVI025DOC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 1",
                                                           Almacen, Caja, Operacion)
        Assert.Equal({CStr(Banco), "012180001234567891", "TR-019", "MXN"},
                     {"InstitucionReceptora", "CtaBeneficiario", "Documento", "Moneda"}.Select(Function(c) CStr(Documento(c))))
        Assert.Equal(413D, CDec(Documento("Valor")))
        ' El pago guarda en pesos lo que se dio en moneda extranjera, como la venta de la caja (así lo suma el corte de caja)...
        Assert.Equal({87D, 500D, 500D}, {"Importe en moneda extranjera", "Total pagado", "Total a pagar"}.Select(
                     Function(c) CDec(ValorDe("SELECT [" & c & "] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 1",
                                              Almacen, Caja, Operacion))))
        ' ...y cada moneda en su renglón, que el complemento de pago lee con su tipo de cambio.
        Dim Recibo = New evdeRia.clsFacturacion().DSDatosParaFacturar40PPD(Ajustes("BaseDeDatos"), Ajustes("Servidor"), Credito, 1)
        Assert.Equal({"2.00 18.5000 37.00", "2.50 20.0000 50.00"}, Recibo.Tables("MonedasDePago").Rows.Cast(Of DataRow)().Select(
                     Function(r) $"{CDec(r("Importe")):0.00} {CDec(r("TipoDeCambio")):0.0000} {CDec(r("ValorMXN")):0.00}"))
    End Sub

    ''' <summary>En el diálogo f, agrega un documento de transferencia de Valor en la moneda Moneda ("" la que tenga).</summary>
    Private Shared Sub AgregarDocumento(f As Form, Moneda As String, Valor As String)
        Pestana(f, "tabDocumentos")
        Dim Formas = Ctl(Of ComboBox)(f, "cboFormaDePago")
        Formas.SelectedIndex = Formas.Items.IndexOf("TRANSFERENCIA ELECTRONICA DE FONDOS")
        Dim Monedas = Ctl(Of ComboBox)(f, "cboTiposDeMonedaD")
        If Moneda <> "" Then Monedas.SelectedIndex = Monedas.Items.IndexOf(Moneda)
        Escribir(f, "txtValorDeDocumento", Valor)
        Pulsar(f, "btnIr")
    End Sub

    <Fact>
    Public Sub UnDocumentoEnDolaresCuentaEnElPagoYSeGrabaPorSuValorEnPesos()
        Dim Dolar = PruebasAviBancos.Dolar()
        Dim Compra = CDec(ValorDe("SELECT [Valor de cambio compra] FROM AVI011MON WHERE Clave = 'USD'"))
        Dim uc = CajaConUnProducto(10 * Compra)
        Dim Vista As New List(Of String)
        EnElDialogoDePago(Vista,
            Sub(f)
                AgregarDocumento(f, Dolar, "10")
                Vista.Add(Ctl(Of TextBox)(f, "txtTotalDelPago").Text)
                Pulsar(f, "btnRegistrar")
            End Sub)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(Sub(f) Pulsar(f, "btnNada"))
        Pulsar(uc, "btnRegistrar")

        Assert.Equal({Format(10 * Compra, "$###,###,###,##0.00")}, Vista)
        Dim Operacion = CLng(ValorDe("SELECT MAX(Operacion) FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        Assert.Equal(10 * Compra, CDec(ValorDe("SELECT Valor FROM AVI025DOC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 0",
                                               Almacen, Caja, Operacion)))
    End Sub

    <Fact>
    Public Sub DocumentosDeUnBancoConValidacionLocalQueRebasanElTotalCierranElDialogoTrasUnIntentoCorto()
        Dim Banco = CInt(ValorDe("SELECT COALESCE(MAX(Banco), 0) + 1 FROM AVI012BAN"))
        ValorDe("INSERT INTO AVI012BAN (Banco, Descripcion, [Requiere validacion local]) VALUES (@p0, @p1, 1)", Banco, "BANCO NDC " & Banco)
        Dim uc = CajaConUnProducto(1000)
        Dim Vista As New List(Of String)
        EnElDialogoDePago(Vista,
            Sub(f)
                Pestana(f, "tabDocumentos")
                Dim Emisora = Ctl(Of ComboBox)(f, "cboInstEmisora")
                Emisora.SelectedIndex = Emisora.Items.IndexOf("BANCO NDC " & Banco)
                AgregarDocumento(f, "", "500")
                Pulsar(f, "btnRegistrar")
                AgregarDocumento(f, "", "700")
                Pulsar(f, "btnRegistrar")
                Vista.Add(f.Visible.ToString())
            End Sub)
        Pulsar(uc, "btnRegistrar")
        Pulsar(uc, "btnCancelar")

        ' El primer intento no cubre el total; el segundo rebasa el total con notas de crédito por validar y sale del diálogo.
        Assert.Equal({"False", "El importe no cubre el monto a pagar"}, Vista)
    End Sub

    <Fact>
    Public Sub LasListasDePreciosMuestranElPrecioEnPesosPorLaClaveDeLaMonedaDelProducto()
        ' Catálogos → Productos graba la moneda del producto con su clave del SAT.
        Dim Lista = CInt(ValorDe("SELECT COALESCE(MAX(Lista), 0) + 1 FROM AVI015PLP"))
        ValorDe("INSERT INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (@p0, 'Lista 019', 0, '+')", Lista)
        PruebasAviBancos.Dolar()
        Dim Esperado As New List(Of String)
        For Each p In {(Moneda:="MXN", Precio:=10D, EnPesos:="10.00"), (Moneda:="USD", Precio:=50D, EnPesos:="1,000.00")}
            Dim Producto = "M" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
            ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, Moneda) VALUES (@p0, 'BROCA', @p1)", Producto, p.Moneda)
            ValorDe("INSERT INTO AVI010PLP (Producto, Lista, [Precio de venta]) VALUES (@p0, @p1, @p2)", Producto, Lista, p.Precio)
            Esperado.Add(Producto & " " & p.EnPesos)
        Next

        Dim uc = AbrirDesdeElMenu("Catálogos", "Listas de precios")
        Ctl(Of RadioButton)(uc, "RbtnLista").Checked = True
        Dim cbo = Ctl(Of ComboBox)(uc, "CboListaDePrecios")
        cbo.SelectedIndex = cbo.Items.IndexOf(CStr(Lista))
        Inactivo()

        Assert.Equal(Esperado.OrderBy(Function(s) s).ToArray(), Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Cast(Of DataGridViewRow)().
                     Select(Function(r) CStr(r.Cells("Producto").Value) & " " & CStr(r.Cells("PrecioMN").Value)).OrderBy(Function(s) s).ToArray())
    End Sub
End Class
