''' <summary>
''' Cuentas por cobrar (brariLia.ucCuentasPorCobrar) desde el menú: se elige un cliente con el diálogo de búsqueda o por
''' su número y se listan sus créditos por cobrar, pagados y sobrepagados, con sus totales; Pagar muestra los abonos y los
''' productos del crédito (frmAbonosYProductos), donde se paga un abono, y al cerrarse vuelve a leer los créditos.
''' </summary>
Public Class CuentasPorCobrar

    ''' <summary>
    ''' Un cliente nuevo con tres créditos de la tienda 1, caja 1: uno de 1,000.00 en dos abonos con uno pagado (por cobrar, de la
    ''' venta de dos sillas), uno de 300.00 pagado y uno de 200.00 al que se abonaron 250.00. Devuelve el número del cliente.
    ''' </summary>
    Private Shared Function ClienteConCreditos(Nombre As String) As Integer
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre, RFC) VALUES (@p0, @p1, 'XEXX010101AB1')", Cliente, Nombre)
        Dim Creditos = {(Dia:="15", Total:=1000D, Abonos:={500D, 0D}), (Dia:="16", Total:=300D, Abonos:={300D}), (Dia:="17", Total:=200D, Abonos:={250D})}
        For n = 0 To 2
            Dim Operacion = CLng("202401" & Creditos(n).Dia & Format(Cliente Mod 10000, "0000"))
            ValorDe("INSERT INTO AVI043CXC (Almacen, Caja, Operacion, Cliente, CreditoCliente, [Orden de compra], [Cantidad de abonos], " &
                    "[Periodo de tiempo], [A partir de], [Total a cobrar]) VALUES (1, 1, @p0, @p1, @p2, 'OC-7', @p3, 4, '2024/02/15', @p4)",
                    Operacion, Cliente, n + 1, Creditos(n).Abonos.Length, Creditos(n).Total)
            Dim Credito = ValorDe("SELECT Credito FROM AVI043CXC WHERE Operacion = @p0", Operacion)
            For a = 0 To Creditos(n).Abonos.Length - 1
                ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro], " &
                        "[Fecha de abono], [Importe de abono]) VALUES (1, 1, @p0, @p1, @p2, @p3, @p4, @p5, @p6)", Operacion, Credito, a + 1,
                        "2024/0" & (a + 2) & "/15", Creditos(n).Total / Creditos(n).Abonos.Length,
                        If(Creditos(n).Abonos(a) > 0, "2024/0" & (a + 2) & "/15", CObj(DBNull.Value)), Creditos(n).Abonos(a))
            Next
        Next
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, " &
                "[Precio unitario con impuestos], [Importe de venta con impuestos]) VALUES (1, 1, @p0, 1, 'P007', 'SILLA', 2, 'PIEZA', 500, 1000)",
                CLng("20240115" & Format(Cliente Mod 10000, "0000")))
        Return Cliente
    End Function

    Private Shared Function Celdas(uc As Control, Rejilla As String, Columna As String) As String()
        Return Ctl(Of DataGridView)(uc, Rejilla).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(Columna).Value)).ToArray()
    End Function

    Private Shared Function Totales(uc As Control) As String()
        Return {Ctl(Of TextBox)(uc, "txtTotalACobrar").Text, Ctl(Of TextBox)(uc, "txtTotalCobrado").Text, Ctl(Of TextBox)(uc, "txtSaldo").Text}
    End Function

    <Fact>
    Public Sub ListaLosCreditosDelClienteElegidoSegunSuSaldoYLimpia()
        Dim Nombre = "CLIENTE " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim Cliente = ClienteConCreditos(Nombre)
        ' El crédito pagado se facturó por 348.00: con ese total se arma su cancelación.
        ValorDe("INSERT INTO Comprobante40 (Almacen, Caja, Operacion, total) VALUES (1, 1, @p0, 348)", CLng("20240116" & Format(Cliente Mod 10000, "0000")))

        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cuentas por cobrar")
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Nombre)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")

        Assert.Equal(CStr(Cliente), Ctl(Of TextBox)(uc, "txtCliente").Text)
        Assert.Equal(Nombre, Ctl(Of TextBox)(uc, "txtNombre").Text)
        Assert.False(Ctl(Of TextBox)(uc, "txtCliente").Enabled)
        Assert.Equal({"$500.00"}, Celdas(uc, "dgvCreditosPorPagar", "CPPSaldo"))
        Assert.Equal({"$0.00"}, Celdas(uc, "dgvCreditosPagados", "CPSaldo"))
        Assert.Equal(348D, CDec(Celdas(uc, "dgvCreditosPagados", "CPTotal").Single()))
        Assert.Equal({"-$50.00"}, Celdas(uc, "dgvCreditosSobrePagados", "CSPSaldo"))
        Assert.Equal({"$1,000.00", "$500.00", "$500.00"}, Totales(uc))
        ' Los totales de abajo son los de la pestaña que se ve.
        Ctl(Of C1.Win.C1Command.C1DockingTab)(uc, "TabCreditos").SelectedIndex = 2
        Assert.Equal({"$200.00", "$250.00", "-$50.00"}, Totales(uc))

        Pulsar(uc, "btnCancelar")
        Assert.True(Ctl(Of TextBox)(uc, "txtCliente").Enabled)
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtNombre").Text)
        Assert.Empty(Celdas(uc, "dgvCreditosPorPagar", "CPPSaldo"))
        Assert.Equal({"$0.00", "$0.00", "$0.00"}, Totales(uc))
    End Sub

    ''' <summary>
    ''' Abre Pagar en el primer crédito por cobrar del cliente y, en el diálogo de abonos, paga el abono del renglón Renglon
    ''' con el botón Pagar abono (fuera del aviso del vigilante, para que éste atienda el diálogo de pago y la elección de
    ''' impresión); devuelve lo que el diálogo muestra luego: encabezado, importes abonados, productos y folios de los abonos.
    ''' </summary>
    Private Shared Function PagarDesdeElDialogo(uc As Control, Renglon As Integer) As (Encabezado As String(), Abonos As String(), Productos As String(), Folios As String())
        Dim Vista As (Encabezado As String(), Abonos As String(), Productos As String(), Folios As String()) = Nothing
        CuandoSeAbra(Of brariLia.frmAbonosYProductos)(
            Sub(f)
                Dim dgv = Ctl(Of DataGridView)(f, "dgvAbonos")
                dgv.CurrentCell = dgv.Rows(Renglon).Cells("ABFechaDeCobro")
                f.BeginInvoke(New Action(
                    Sub()
                        Pulsar(f, "btnPagar")
                        Vista = ({"txtCliente", "txtOperacion", "txtFechaOrigen", "txtOrdenDeCompra", "txtMoneda"}.Select(Function(n) Ctl(Of TextBox)(f, n).Text).ToArray(),
                                 Celdas(f, "dgvAbonos", "ABImporteDeAbono"), Celdas(f, "dgvProductos", "PRDescripcion"), Celdas(f, "dgvAbonos", "ABFolio"))
                        Pulsar(f, "btnSalir")
                    End Sub))
            End Sub)
        MarcarCasilla(uc, "dgvCreditosPorPagar", 18, 0)
        Return Vista
    End Function

    <Fact>
    Public Sub PagarCobraElAbonoElegidoLoMuestraEnElDialogoYEnLosCreditosEImprimeSuComprobante()
        Dim Cliente = ClienteConCreditos("CLIENTE PAGAR")
        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cuentas por cobrar")
        Escribir(uc, "txtCliente", CStr(Cliente))
        Pulsar(uc, "btnAceptar")
        Dim Trabajo = PruebasCXCDiaria.UltimoTrabajoDeImpresion()
        PruebasCXCDiaria.PagarEnEfectivo("500")
        PruebasCXCDiaria.Imprimir("btnTicket")
        ' El primer abono es el pago inicial, ya pagado; se paga el segundo.
        Dim Vista = PagarDesdeElDialogo(uc, 1)

        Dim Operacion = "20240115" & Format(Cliente Mod 10000, "0000")
        Assert.Equal({Cliente & " CLIENTE PAGAR", "1-1-" & Operacion, "2024/01/15", "OC-7", "MXN"}, Vista.Encabezado)
        Assert.Equal({"$500.00", "$500.00"}, Vista.Abonos)
        Assert.Equal({"SILLA"}, Vista.Productos)
        Assert.Equal({"Los valores introducidos son correctos..? Continuar..?"}, Mensajes)
        Assert.True(PruebasCXCDiaria.UltimoTrabajoDeImpresion() > Trabajo)
        ' Al cerrar, el crédito saldado pasa a los pagados.
        Assert.Empty(Celdas(uc, "dgvCreditosPorPagar", "CPPSaldo"))
        Assert.Equal({"$0.00", "$0.00", "$0.00"}, Totales(uc))
        Assert.Equal({Operacion, "20240116" & Format(Cliente Mod 10000, "0000")}, Celdas(uc, "dgvCreditosPagados", "CPOperacion"))
    End Sub

    <Fact>
    Public Sub SinPaqueteDeTimbresElComplementoDelAbonoPagadoSeDetiene()
        Dim Nombre = "CXC " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim c = PruebasCXCDiaria.CreditoFacturado(Nombre, "1999-01-11", "1999-02-11")
        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cuentas por cobrar")
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnAceptar")
        PruebasCXCDiaria.PagarEnEfectivo("580")
        PruebasCXCDiaria.Facturar()
        Dim Vista = PagarDesdeElDialogo(uc, 0)

        Assert.Equal({"Los valores introducidos son correctos..? Continuar..?",
                      "Codigo de error: [ERR.PAQUETE]. Mensaje de error: [Error al obtener las credenciales para facturacion. Notifique a su " &
                      "administrador de sistemas. Error: [1]]"}, Mensajes)
        Assert.Equal({"$580.00", "$0.00"}, Vista.Abonos)
        Assert.Equal({"", ""}, Vista.Folios)
        Assert.Equal(0, CInt(ValorDe("SELECT COUNT(*) FROM Comprobante40PPD WHERE Credito = @p0", c.Credito)))
        Assert.Equal({"$1,160.00", "$580.00", "$580.00"}, Totales(uc))
    End Sub

    <Fact>
    Public Sub UnClienteQueNoExisteSeAvisaYSigueLaCaptura()
        Dim uc = AbrirDesdeElMenu("Cuentas por cobrar", "Cuentas por cobrar")
        Escribir(uc, "txtCliente", CStr(CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))))
        Pulsar(uc, "btnAceptar")

        Assert.Equal({"No se ha encontrado el registro del proveedor especificado."}, Mensajes)
        Assert.True(Ctl(Of TextBox)(uc, "txtCliente").Enabled)
        Assert.True(Ctl(Of Button)(uc, "btnAceptar").Enabled)
        Assert.Empty(Celdas(uc, "dgvCreditosPorPagar", "CPPSaldo"))
    End Sub
End Class
