''' <summary>
''' Estadística de ventas (aviEstadisticaVtasPorFecha) desde el menú: las líneas vendidas de un producto en el almacén,
''' entre dos fechas del mismo año y sin las ventas canceladas, en una columna por mes; el producto se escribe o se elige
''' en el diálogo de productos.
''' </summary>
Public Class EstadisticaVtasPorFecha

    ''' <summary>
    ''' Un producto nuevo con líneas vendidas en el almacén 1 en marzo (2), mayo (1) y noviembre de 2025 (3); no cuentan
    ''' una venta cancelada de mayo, otra del almacén 2 ni otra de 2024.
    ''' </summary>
    Private Shared Function ProductoVendido() As String
        Dim Codigo = "E" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, @p1)", Codigo, "Estadistica " & Codigo)
        For Each Venta In {"1|2025/03/05|0|2", "1|2025/05/10|0|1", "1|2025/05/11|1|1", "2|2025/05/12|0|1", "1|2025/11/02|0|3", "1|2024/11/02|0|1"}
            Dim c = Venta.Split("|"c)
            Dim Operacion = ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = 1", c(0))
            ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Venta cancelada]) VALUES (@p0, 1, @p1, @p2, @p3)", c(0), Operacion, c(1), c(2) = "1")
            For Secuencia = 1 To CInt(c(3))
                ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Fecha, Producto) VALUES (@p0, 1, @p1, @p2, @p3, @p4)", c(0), Operacion, Secuencia, c(1), Codigo)
            Next
        Next
        Return Codigo
    End Function

    ''' <summary>Abre la estadística desde el menú con el año 2025 completo.</summary>
    Private Shared Function Abrir() As Control
        Dim uc = AbrirDesdeElMenu("Reportes", "Estadística de ventas")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = New Date(2025, 1, 1)
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = New Date(2025, 12, 31)
        Return uc
    End Function

    Private Shared Function Grafica(uc As Control) As DataVisualization.Charting.Chart
        Return Ctl(Of DataVisualization.Charting.Chart)(uc, "chrProductos")
    End Function

    ''' <summary>Etiqueta y valor de cada columna de la gráfica.</summary>
    Private Shared Function Columnas(uc As Control) As String()
        Dim Valor = GetType(DataVisualization.Charting.DataPoint).GetField("YValue", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Grafica(uc).Series.Single().Points.Select(Function(p) p.AxisLabel & "=" & CDbl(Valor.GetValue(p))).ToArray()
    End Function

    ''' <summary>Pulsa una tecla (Enter) o una tecla de función (F1, F2) en el código del producto.</summary>
    Private Shared Sub Tecla(uc As Control, Tecla As Keys)
        Dim txt = Ctl(Of TextBox)(uc, "txtProducto")
        If Tecla = Keys.Enter Then
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {New KeyPressEventArgs(ChrW(13))})
        Else
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {New KeyEventArgs(Tecla)})
        End If
        Inactivo()
    End Sub

    <Fact>
    Public Sub GraficaPorMesLasVentasDelProductoEscrito()
        Dim Codigo = ProductoVendido()
        Dim uc = Abrir()
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Mes: MZO=2", "Mes: MAY=1", "Mes: NOV=3"}, Columnas(uc))
        ' F1 vuelve al último producto graficado y lo grafica de nuevo.
        Escribir(uc, "txtProducto", "OTRO")
        Tecla(uc, Keys.F1)
        Assert.Equal(Codigo, Ctl(Of TextBox)(uc, "txtProducto").Text)
        Assert.Equal(3, Columnas(uc).Length)
    End Sub

    <Fact>
    Public Sub EligeElProductoEnLaBusquedaYLoGrafica()
        Dim Codigo = ProductoVendido()
        Dim uc = Abrir()
        CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
            Sub(f)
                Escribir(f, "txtCadena", "Estadistica " & Codigo)
                Pulsar(f, "btnBuscar")
                Pulsar(f, "btnAceptar")
            End Sub)
        Tecla(uc, Keys.F2)
        Assert.Equal(Codigo, Ctl(Of TextBox)(uc, "txtProducto").Text)
        Assert.Equal("Estadistica " & Codigo, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Mes: MZO=2", "Mes: MAY=1", "Mes: NOV=3"}, Columnas(uc))
    End Sub

    <Fact>
    Public Sub UnProductoSinVentasAvisaYLimpiaLaPantalla()
        Dim uc = Abrir()
        Escribir(uc, "txtProducto", "SINVTAS")
        Tecla(uc, Keys.Enter)
        Assert.Equal("No se encontro informacion del producto especificado", Mensajes.Last())
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtProducto").Text)
        Assert.False(Ctl(Of Button)(uc, "btnAceptar").Enabled)
        Assert.Empty(Grafica(uc).Series)
    End Sub

    <Fact>
    Public Sub NoGraficaConFechasDeDistintoAnioNiSinProducto()
        Dim uc = Abrir()
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = New Date(2024, 12, 1)
        Escribir(uc, "txtProducto", ProductoVendido())
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El año de ambas fechas debe ser el mismo", Mensajes.Last())
        Assert.Empty(Grafica(uc).Series)
        ' Enter con el código vacío (Aceptar está deshabilitado).
        Escribir(uc, "txtProducto", "")
        Tecla(uc, Keys.Enter)
        Assert.Equal("Debe especificar un producto para reportar", Mensajes.Last())
    End Sub
End Class
