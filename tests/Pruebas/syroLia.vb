''' <summary>
''' Cobranza diaria (syroLia.ucCXCDiaria) desde el menú Cuentas por cobrar: la matriz de los abonos pendientes de los
''' créditos (AVI043CXC / AVI044COB) por fecha, y el cobro de un abono con el diálogo de pago de clsCapturarPago, la elección de impresión
''' (frmSeleccionDeImpresion) y el comprobante, la nota o el complemento de pago CFDI de clsFactura. Cada prueba usa clientes nuevos
''' y fechas propias.
''' </summary>
Public Class PruebasCXCDiaria

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))

    ''' <summary>
    ''' Un cliente nuevo llamado Nombre con una venta a crédito de la tienda y caja de la configuración (una silla por cada
    ''' abono) y su crédito, con un abono de Importe en cada Fecha. Devuelve el cliente, el crédito y la operación.
    ''' </summary>
    Private Shared Function CreditoConAbonos(Nombre As String, Importe As Decimal, ParamArray Fechas() As String) As (Cliente As Integer, Credito As Integer, Operacion As Long)
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, @p1)", Cliente, Nombre)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        Dim Total = Importe * Fechas.Length
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], [Venta a credito], Cliente, " &
                "[Global de importe de venta]) VALUES (@p0, @p1, @p2, '1998/01/05', '10:00:00', 1, @p3, @p4)", Almacen, Caja, Operacion, Cliente, Total)
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, [Precio unitario], " &
                "[Precio unitario con impuestos], [Importe de venta], [Importe de venta con impuestos]) VALUES (@p0, @p1, @p2, 1, 'P038', 'SILLA', " &
                "@p3, 'PIEZA', @p5, @p5, @p4, @p4)", Almacen, Caja, Operacion, Fechas.Length, Total, Importe)
        ValorDe("INSERT INTO AVI043CXC (Almacen, Caja, Operacion, Cliente, [Cantidad de abonos], [Total a cobrar]) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                Almacen, Caja, Operacion, Cliente, Fechas.Length, Total)
        Dim Credito = CInt(ValorDe("SELECT Credito FROM AVI043CXC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        For i = 0 To Fechas.Length - 1
            ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro]) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", Almacen, Caja, Operacion, Credito, i + 1, Fechas(i), Importe)
        Next
        Return (Cliente, Credito, Operacion)
    End Function

    ''' <summary>
    ''' Un crédito como los de CreditoConAbonos, de 580.00 por abono (500.00 más IVA), de una venta facturada con un CFDI 4.0 ya
    ''' timbrado, a un cliente con RFC de persona física, código postal y régimen, en la tienda preparada para timbrar.
    ''' </summary>
    Friend Shared Function CreditoFacturado(Nombre As String, ParamArray Fechas() As String) As (Cliente As Integer, Credito As Integer, Operacion As Long)
        PrepararLaTiendaParaTimbrar()
        Dim c = CreditoConAbonos(Nombre, 580D, Fechas)
        ValorDe("UPDATE AVI023CLI SET RFC = 'XOJI740919U48', CodigoPostal = '06000', Pais = 'MEX', ClaveRegimenFiscal = 612, UsoCFDI = 'CP01' " &
                "WHERE Cliente = @p0", c.Cliente)
        ValorDe("UPDATE AVI028V01 SET [Version de factura] = '4.0', [Letra de factura] = 'F', [Numero de Factura] = @p2 WHERE Almacen = @p0 AND Caja = @p1 " &
                "AND Operacion = @p2", Almacen, Caja, c.Operacion)
        ValorDe("INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe) VALUES (@p0, @p1, @p2, 1, @p5, @p3, @p4)",
                Almacen, Caja, c.Operacion, 500D * Fechas.Length, 80D * Fechas.Length, IVA16())
        ValorDe("INSERT INTO Comprobante40 (Almacen, Caja, Operacion, Consecutivo, version, serie, folio, fecha, total, Moneda, TipoCambio, Receptor_numero, " &
                "Complemento_UUID) VALUES (@p0, @p1, @p2, 0, '4.0', 'F', @p2, '1998-01-05T10:00:00', @p3, 'MXN', '1', @p4, @p5)",
                Almacen, Caja, c.Operacion, 580D * Fechas.Length, c.Cliente, Guid.NewGuid().ToString().ToUpper())
        Return c
    End Function

    ''' <summary>Cuando se abra la elección de impresión, pide la factura (el complemento de pago) con el uso que propone.</summary>
    Friend Shared Sub Facturar()
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(
            Sub(f)
                Pulsar(f, "btnFactura")
                Pulsar(f, "btnIr")
            End Sub)
    End Sub

    ''' <summary>Abre la cobranza diaria en Fecha (la fecha del abono, para que su columna quede a la vista).</summary>
    Private Shared Function Abrir(Fecha As Date) As Control
        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cobranza diaria")
        Ctl(Of DateTimePicker)(uc, "dtpFechaActual").Value = Fecha
        Return uc
    End Function

    ''' <summary>Filtra la matriz por Nombre y pulsa la celda de la Fecha en la fila del Credito.</summary>
    Private Shared Sub PulsarAbono(uc As Control, Nombre As String, Credito As Integer, Fecha As String)
        Escribir(uc, "txtNombre", Nombre)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        MarcarCasilla(uc, "dgvMatrizCXC", Columna(dgv, Fecha).Index, Fila(dgv, Credito).Index)
    End Sub

    Private Shared Function Fila(dgv As DataGridView, Credito As Integer) As DataGridViewRow
        Return dgv.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells(2).Value) = Credito)
    End Function

    Private Shared Function Columna(dgv As DataGridView, Titulo As String) As DataGridViewColumn
        Return dgv.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.HeaderText = Titulo)
    End Function

    ''' <summary>
    ''' Cuando se abra el diálogo de pago, entrega Importe en efectivo y registra el pago; el clic llega después, por la cola de
    ''' la ventana, para que se contesten los mensajes que muestra.
    ''' </summary>
    Friend Shared Sub PagarEnEfectivo(Importe As String)
        CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
            Sub(f)
                Escribir(f, "txtImporteMN", Importe)
                f.BeginInvoke(New Action(Sub() Pulsar(f, "btnRegistrar")))
            End Sub)
    End Sub

    ''' <summary>Cuando se abra la elección de impresión, pulsa Boton.</summary>
    Friend Shared Sub Imprimir(Boton As String)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(Sub(f) Pulsar(f, Boton))
    End Sub

    Friend Shared Function Abono(Credito As Integer, Numero As Integer, Campo As String) As Object
        Return ValorDe("SELECT [" & Campo & "] FROM AVI044COB WHERE Credito = @p0 AND NumeroDeAbono = @p1", Credito, Numero)
    End Function

    ''' <summary>El número del último trabajo de la cola PDF de CUPS (0 si no hay).</summary>
    Friend Shared Function UltimoTrabajoDeImpresion() As Integer
        Dim Salida = Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
        Return Text.RegularExpressions.Regex.Matches(Salida, "^PDF-(\d+)", Text.RegularExpressions.RegexOptions.Multiline).Cast(Of Text.RegularExpressions.Match)().
            Select(Function(m) CInt(m.Groups(1).Value)).DefaultIfEmpty(0).Max()
    End Function

    <Fact>
    Public Sub MuestraLaMatrizYCobraUnAbonoEnEfectivoConSuComprobante()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoConAbonos(Nombre, 500D, "1998-03-05", "2098-03-05")
        Dim uc = Abrir(#1998-03-05#)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Dim r = Fila(dgv, c.Credito)
        Assert.Equal({CObj(c.Cliente), Nombre, 1000D}, {CObj(CInt(r.Cells(0).Value)), r.Cells(1).Value, CDec(r.Cells(3).Value)})
        Assert.Equal(Color.Red, r.Cells(Columna(dgv, "1998-03-05").Index).Style.BackColor)
        Assert.Equal(Color.Green, r.Cells(Columna(dgv, "2098-03-05").Index).Style.BackColor)
        Assert.Equal("500.00", Ctl(Of TextBox)(uc, "txtSXCH").Text)

        Dim Trabajo = UltimoTrabajoDeImpresion()
        PagarEnEfectivo("600")
        Imprimir("btnTicket")
        PulsarAbono(uc, Nombre, c.Credito, "1998-03-05")

        Assert.Equal({"Desea realizar el pago de este abono..?", "Los valores introducidos son correctos..? Continuar..?"}, Mensajes)
        Assert.Equal(500D, CDec(Abono(c.Credito, 1, "Importe de abono")))
        Assert.Equal(Format(Today, "yyyy-MM-dd"), Abono(c.Credito, 1, "Fecha de abono"))
        Assert.Equal(100D, CDec(ValorDe("SELECT [Cambio entregado] FROM AVI025PAG WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 AND Consecutivo = 1",
                                        Almacen, Caja, c.Operacion)))
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
        ' La matriz se vuelve a leer: el abono cobrado ya no se debe.
        r = Fila(dgv, c.Credito)
        Assert.Equal(500D, CDec(r.Cells(3).Value))
        Dim Cobrada = Columna(dgv, "1998-03-05")
        Assert.True(Cobrada Is Nothing OrElse r.Cells(Cobrada.Index).Value.ToString() = "")
        Assert.Equal("0.00", Ctl(Of TextBox)(uc, "txtSXCH").Text)
    End Sub

    <Fact>
    Public Sub UnPagoMenorDejaElFaltanteEnElSiguienteAbonoEImprimeLaNota()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoConAbonos(Nombre, 500D, "1998-04-06", "1998-05-06")
        Dim uc = Abrir(#1998-04-06#)
        Dim Trabajo = UltimoTrabajoDeImpresion()
        Dim Domicilio = 0
        PagarEnEfectivo("300")
        Imprimir("btnNota")
        CuandoSeAbra(Of clsImprimirNota.frmDomicilioDeEntrega)(
            Sub(f)
                Domicilio += 1
                f.Close()
            End Sub)
        PulsarAbono(uc, Nombre, c.Credito, "1998-04-06")

        Assert.Equal({"Desea realizar el pago de este abono..?", "Los valores introducidos son correctos..? Continuar..?",
                      "El importe no cubre el monto a pagar. Desea continuar.?" & vbNewLine & "(El faltante se agregará al siguiente abono)"}, Mensajes)
        Assert.Equal({300D, 300D}, {CDec(Abono(c.Credito, 1, "Importe del cobro")), CDec(Abono(c.Credito, 1, "Importe de abono"))})
        Assert.Equal({700D, 700D}, {CDec(Abono(c.Credito, 2, "Importe del cobro")), CDec(Abono(c.Credito, 2, "Saldo anterior"))})
        Assert.Equal(1, Domicilio)
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Assert.Equal(700D, CDec(Fila(dgv, c.Credito).Cells(3).Value))
    End Sub

    <Fact>
    Public Sub NoCobraSinConfirmarNiSaltandoseUnAbonoNiAlCerrarElDialogo()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoConAbonos(Nombre, 500D, "1998-06-07", "1998-07-07")
        Dim uc = Abrir(#1998-06-07#)
        Dim Abierto = 0
        CuandoSeAbra(Of clsCapturarPago.frmCapturaDePago)(
            Sub(f)
                Abierto += 1
                f.Close()
            End Sub)
        CuandoSeAbra(Of brariLia.frmSeleccionDeImpresion)(Sub(f) Abierto += 10)

        Respuestas.Enqueue(DialogResult.No)
        PulsarAbono(uc, Nombre, c.Credito, "1998-06-07")
        PulsarAbono(uc, Nombre, c.Credito, "1998-07-07")
        Assert.Equal({"Desea realizar el pago de este abono..?", "Desea realizar el pago de este abono..?",
                      "No se permite saltarse abonos no pagados. Seleccione el primer abono no pagado"}, Mensajes)
        Assert.Equal(0, Abierto)

        PulsarAbono(uc, Nombre, c.Credito, "1998-06-07")
        Assert.Equal(1, Abierto)
        Assert.Null(Abono(c.Credito, 1, "Fecha de abono"))
        Assert.Equal(0D, CDec(Abono(c.Credito, 1, "Importe de abono")))
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Assert.Equal("1998-06-07", Fila(dgv, c.Credito).Cells(Columna(dgv, "1998-06-07").Index).Value)
    End Sub

    <Fact>
    Public Sub FiltraLaMatrizPorNombreYLaVuelveALeerFiltrada()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim Norte = CreditoConAbonos(Nombre & " NORTE", 500D, "1998-08-08")
        Dim Sur = CreditoConAbonos(Nombre & " SUR", 500D, "1998-08-08")
        Dim uc = Abrir(#1998-08-08#)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Dim Visibles = Function() dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()

        Escribir(uc, "txtNombre", Nombre)
        Assert.Equal({Nombre & " NORTE", Nombre & " SUR"}, Visibles())
        Escribir(uc, "txtNombre", Nombre & " SUR")
        Assert.Equal({Nombre & " SUR"}, Visibles())
        ' Con las filas de arriba ocultas, se elige la del sur y se vuelve a buscar.
        MarcarCasilla(uc, "dgvMatrizCXC", 1, Fila(dgv, Sur.Credito).Index)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(Nombre & " SUR", Fila(dgv, Sur.Credito).Cells(1).Value)
        Escribir(uc, "txtNombre", "")
        Assert.Equal(dgv.Rows.Count, Visibles().Length)
    End Sub

    <Fact>
    Public Sub CobraUnAbonoFacturadoConSuComplementoDePagoTimbrado()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoFacturado(Nombre, "1998-09-09", "1998-10-09")
        Dim uc = Abrir(#1998-09-09#)
        PagarEnEfectivo("580")
        Facturar()
        PonerPaquete()
        Try
            PulsarAbono(uc, Nombre, c.Credito, "1998-09-09")
        Finally
            QuitarPaquete()
        End Try

        Assert.Equal({"Desea realizar el pago de este abono..?", "Los valores introducidos son correctos..? Continuar..?"}, Mensajes)
        Assert.Matches("^[0-9A-F]{8}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{12}$",
                       CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40PPD WHERE Credito = @p0 AND NumeroDeAbono = 1", c.Credito)))
        Assert.Equal(ValorDe("SELECT folio FROM Comprobante40PPD WHERE Credito = @p0 AND NumeroDeAbono = 1", c.Credito), CLng(Abono(c.Credito, 1, "Factura")))
        ' El pago salda la mitad de la factura de la venta: saldo anterior, pagado e insoluto.
        Assert.Equal({1160D, 580D, 580D}, {CDec(ValorDe("SELECT SaldoAnterior FROM DoctoRelacionado40PPD WHERE Credito = @p0", c.Credito)),
                                           CDec(ValorDe("SELECT ImporteDeAbono FROM DoctoRelacionado40PPD WHERE Credito = @p0", c.Credito)),
                                           CDec(ValorDe("SELECT SaldoInsoluto FROM DoctoRelacionado40PPD WHERE Credito = @p0", c.Credito))})
        Assert.Equal("CP01", ValorDe("SELECT UsoCFDI FROM AVI023CLI WHERE Cliente = @p0", c.Cliente))
        ' El PDF y el XML del comprobante quedan en la base de datos.
        Dim Xml = Text.Encoding.UTF8.GetString(CType(ValorDe("SELECT FacturaXML FROM FacturaPDFyXMLPPD WHERE Credito = @p0 AND NumeroDeAbono = 1", c.Credito), Byte()))
        Assert.Contains("pago20:DoctoRelacionado", Xml)
        Assert.True(CInt(ValorDe("SELECT LENGTH(FacturaPDF) FROM FacturaPDFyXMLPPD WHERE Credito = @p0 AND NumeroDeAbono = 1", c.Credito)) > 0)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Dim Cobrada = Columna(dgv, "1998-09-09")
        Assert.True(Cobrada Is Nothing OrElse Fila(dgv, c.Credito).Cells(Cobrada.Index).Value.ToString() = "")
    End Sub

    <Fact>
    Public Sub UnaVentaConRetencionEIEPSGrabaElComplementoConLosImpuestosDelDocumento()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoFacturado(Nombre, "1999-03-12", "1999-04-12")
        ' Además de su IVA, la venta lleva una retención de ISR del 10 %, dada de alta como en Catálogos → Impuestos.
        Const Retencion = "SELECT MIN(Llave) FROM AVI015IMP WHERE [Tipo de impuesto] = 'R' AND ClaveImpuesto = '001' AND Porcentaje = 10"
        If ValorDe(Retencion) Is Nothing Then
            Call New evdeRia.clsMantImpuestos().GrabarDatosImpuesto(Ajustes("BaseDeDatos"), Ajustes("Servidor"), "R", "ISR", "ISR 10%", 10, "PRUEBAS",
                                                                      Format(Now, "yyyy-MM-dd")).Close()
        End If
        ValorDe("INSERT INTO AVI028IRT SELECT Almacen, Caja, Operacion, Secuencia, @p3, Base, 100 FROM AVI028IRT WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2",
                Almacen, Caja, c.Operacion, CInt(ValorDe(Retencion)))
        ' Y un IEPS trasladado del 26.5 %, una tasa con tres decimales como fracción.
        Const IEPS = "SELECT MIN(Llave) FROM AVI015IMP WHERE [Tipo de impuesto] = 'T' AND ClaveImpuesto = '003' AND Porcentaje = 26.5"
        If ValorDe(IEPS) Is Nothing Then
            Call New evdeRia.clsMantImpuestos().GrabarDatosImpuesto(Ajustes("BaseDeDatos"), Ajustes("Servidor"), "T", "IEPS", "IEPS 26.5%", 26.5D, "PRUEBAS",
                                                                      Format(Now, "yyyy-MM-dd")).Close()
        End If
        ValorDe("INSERT INTO AVI028IRT SELECT Almacen, Caja, Operacion, Secuencia, @p3, Base, 265 FROM AVI028IRT WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2 " &
                "AND Llave = @p4", Almacen, Caja, c.Operacion, CInt(ValorDe(IEPS)), IVA16())
        Dim uc = Abrir(#1999-03-12#)
        PagarEnEfectivo("580")
        Facturar()
        PonerPaquete()
        Try
            PulsarAbono(uc, Nombre, c.Credito, "1999-03-12")
        Finally
            QuitarPaquete()
        End Try

        Assert.Matches("^[0-9A-F-]{36}$", CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40PPD WHERE Credito = @p0 AND NumeroDeAbono = 1", c.Credito)))
        Assert.Equal(1, CInt(ValorDe("SELECT COUNT(*) FROM ImpuestoPago40PPD i JOIN DoctoRelacionado40PPD d ON d.Cliente = i.Cliente " &
                                     "AND d.NumeroDePago = i.NumeroDePago WHERE d.Credito = @p0 AND i.Nivel = 'DR' AND i.TipoDeImpuesto = 'R'", c.Credito)))
        ' La base de la retención es la parte pagada de la base (500.00 de 1000.00), no lo pagado (580.00).
        Assert.Equal(500D, CDec(ValorDe("SELECT i.Base FROM ImpuestoPago40PPD i JOIN DoctoRelacionado40PPD d ON d.Cliente = i.Cliente " &
                                        "AND d.NumeroDePago = i.NumeroDePago WHERE d.Credito = @p0 AND i.Nivel = 'DR' AND i.TipoDeImpuesto = 'R'", c.Credito)))
        Assert.Equal(0.265D, CDec(ValorDe("SELECT i.Tasa FROM ImpuestoPago40PPD i JOIN DoctoRelacionado40PPD d ON d.Cliente = i.Cliente " &
                                          "AND d.NumeroDePago = i.NumeroDePago WHERE d.Credito = @p0 AND i.Nivel = 'DR' AND i.TipoDeImpuesto = 'T' AND i.Impuesto = '003'", c.Credito)))
    End Sub

    <Fact>
    Public Sub SinPaqueteDeTimbresElComplementoSeDetieneYElAbonoQuedaPendienteDeFacturar()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = CreditoFacturado(Nombre, "1998-11-10", "1998-12-10")
        Dim uc = Abrir(#1998-11-10#)
        PagarEnEfectivo("580")
        Facturar()
        PulsarAbono(uc, Nombre, c.Credito, "1998-11-10")

        Assert.Equal({"Desea realizar el pago de este abono..?", "Los valores introducidos son correctos..? Continuar..?",
                      "Codigo de error: [ERR.PAQUETE]. Mensaje de error: [Error al obtener las credenciales para facturacion. Notifique a su " &
                      "administrador de sistemas. Error: [1]]"}, Mensajes)
        Assert.Equal(580D, CDec(Abono(c.Credito, 1, "Importe de abono")))
        Assert.Null(Abono(c.Credito, 1, "Factura"))
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM Comprobante40PPD WHERE Credito = @p0", c.Credito)))
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM FacturaPDFyXMLPPD WHERE Credito = @p0", c.Credito)))
        ' Sin su complemento el abono cobrado sigue pendiente en la matriz, para facturarlo después.
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXC")
        Assert.Equal("1998-11-10", Fila(dgv, c.Credito).Cells(Columna(dgv, "1998-11-10").Index).Value)
    End Sub
End Class
