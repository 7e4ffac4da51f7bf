''' <summary>
''' El estado de cuenta del cliente (garneLix.ucEstadoDeCuenta) dentro de la ficha de clientes (brireBex, Catálogos →
''' Clientes, pestaña Estado de cuenta): desde un renglón se abren la venta (frmVenta) y sus pagos (frmPagos), y el estado
''' se imprime en la impresora predeterminada (la cola PDF). Los saldos los prueba brireBex.vb.
''' </summary>
Public Class EstadoDeCuenta

    ''' <summary>La ficha de clientes lee los países junto al programa; Clientes (brireBex.vb) los pone ahí.</summary>
    Shared Sub New()
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Clientes).TypeHandle)
    End Sub

    ''' <summary>
    ''' Un cliente nuevo con una venta de enero de 2025: dos renglones, dos pagos (el primero con dos documentos, el
    ''' segundo con uno). Devuelve el número del cliente; la venta es la operación Cliente*10 de la tienda 36, caja 1.
    ''' </summary>
    Private Shared Function NuevoCliente() As Integer
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre, Empresa) SELECT COALESCE(MAX(Cliente), 0) + 1, 'JUAN PEREZ', 'FERRETERIA PEREZ' FROM AVI023CLI")
        Dim C = CInt(ValorDe("SELECT MAX(Cliente) FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, `Fecha de venta`, `Hora de venta`, Cliente, `Global de importe de venta`, `Total de impuestos trasladados`) " &
                "VALUES (36, 1, @p0, '2025/01/10', '10:00:00', @p1, 500, 80)", C * 10L, C)
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, `Importe de venta`) " &
                "VALUES (36, 1, @p0, 1, 'TOR-001', 'TORNILLO', 100, 'PZA', 300), (36, 1, @p0, 2, 'TAL-010', 'TALADRO', 1, 'PZA', 200)", C * 10L)
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, `Total a pagar`, `Total pagado`) VALUES (36, 1, @p0, 0, 580, 300), (36, 1, @p0, 1, 280, 280)", C * 10L)
        ValorDe("INSERT INTO AVI025DOC (Almacen, Caja, Operacion, Consecutivo, Secuencia, FormaDePago, Institucion, Documento, Valor) " &
                "VALUES (36, 1, @p0, 0, 1, '02', 'BANAMEX', 'CHEQUE 4471', 150), (36, 1, @p0, 0, 2, '04', 'BBVA', 'TARJETA 9921', 150), " &
                "(36, 1, @p0, 1, 1, '03', 'HSBC', 'TRANSF 8812', 280)", C * 10L)
        Return C
    End Function

    ''' <summary>Trae al cliente a la ficha y procesa su estado de cuenta de enero de 2025, como quien usa la pestaña.</summary>
    Private Shared Function EstadoDeCuentaDe(Cliente As Integer) As Control
        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Escribir(uc, "txtCliente", CStr(Cliente))
        Pulsar(uc, "btnAceptar")
        Ctl(Of TabControl)(uc, "TabClientes").SelectedTab = Ctl(Of TabPage)(uc, "TabEstadoDeCuenta")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #2025-01-01#
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = #2025-01-31#
        Pulsar(uc, "btnProcesar")
        Return uc
    End Function

    ''' <summary>Un clic en la celda del botón Columna ("ecVenta", "ecPagos") del primer renglón del detalle.</summary>
    Private Shared Sub PulsarEnElDetalle(uc As Control, Columna As String)
        MarcarCasilla(uc, "dgvDetalle", Ctl(Of DataGridView)(uc, "dgvDetalle").Columns(Columna).Index, 0)
    End Sub

    ''' <summary>Los valores de la columna Indice de la rejilla, separados por comas.</summary>
    Private Shared Function Valores(dgv As DataGridView, Indice As Integer) As String
        Return String.Join(",", dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(Indice).Value))
    End Function

    <Fact>
    Public Sub AbreLaVentaDeUnRenglonConSusProductosYTotales()
        Dim uc = EstadoDeCuentaDe(NuevoCliente())
        Dim Vista As New List(Of String)
        CuandoSeAbra(Of garneLix.frmVenta)(
            Sub(f)
                Vista.AddRange({"txtNombreDelCliente", "txtEmpresa", "txtSubTotal", "txtImpuestos", "txtTotalAPagar"}.Select(Function(n) Ctl(Of TextBox)(f, n).Text))
                Vista.Add(Valores(Ctl(Of DataGridView)(f, "dgvCaja"), 1))
                f.Close()
            End Sub)
        PulsarEnElDetalle(uc, "ecVenta")

        Assert.Equal({"JUAN PEREZ", "FERRETERIA PEREZ", "$500.00", "$80.00", "$580.00", "TOR-001,TAL-010"}, Vista)
    End Sub

    <Fact>
    Public Sub AbreLosPagosDeUnRenglonYLosDocumentosDeCadaPago()
        Dim uc = EstadoDeCuentaDe(NuevoCliente())
        Dim Vista As New List(Of String)
        CuandoSeAbra(Of garneLix.frmPagos)(
            Sub(f)
                Dim dgv = Ctl(Of DataGridView)(f, "dgvDocumentos")
                Dim Documentos = Function() Valores(dgv, 0) & " " & Valores(dgv, 1) & " " & Valores(dgv, 3)
                Vista.AddRange({Valores(Ctl(Of DataGridView)(f, "dgvPagos"), 3), Documentos()})
                MarcarCasilla(f, "dgvPagos", 4, 1)      ' el segundo pago muestra solo sus documentos
                Vista.Add(Documentos())
                f.Close()
            End Sub)
        PulsarEnElDetalle(uc, "ecPagos")

        Assert.Equal({"0,1", "02,04 BANAMEX,BBVA 150.000,150.000", "03 HSBC 280.000"}, Vista)
    End Sub

    <Fact>
    Public Sub ImprimeElEstadoDeCuentaEnteroEnLaHoja()
        Dim Cliente = NuevoCliente()
        ' Una segunda venta del mes, sin pagos y de importes grandes.
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, `Fecha de venta`, `Hora de venta`, Cliente, `Global de importe de venta`, `Total de impuestos trasladados`) " &
                "VALUES (36, 1, @p0, '2025/01/20', '12:00:00', @p1, 108125, 17300)", Cliente * 10L + 1, Cliente)
        Dim uc = EstadoDeCuentaDe(Cliente)
        Dim Desde = Now.AddSeconds(-1)
        Pulsar(uc, "btnImprimir")

        ' Los renglones llegan enteros a la hoja, hasta la última columna (Saldo).
        Dim Hoja = PruebasVentas.HojaImpresa(Desde, "CLIENTE " & Cliente & " ")
        Assert.Empty(Mensajes)
        Assert.Matches("OPERACION DE VENTA\s+580\.00\s+580\.00\s+0\.00", Hoja)
        Assert.Matches("OPERACION DE VENTA\s+125,425\.00\s+0\.00\s+125,425\.00", Hoja)
        Assert.Matches("Saldo global\s+Cargos\s+\$126,005\.00\s+Abonos\s+\$580\.00\s+Saldo\s+\$125,425\.00", Hoja)
    End Sub
End Class
