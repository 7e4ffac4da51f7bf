''' <summary>
''' Listas de precios (aviListasDePrecios) desde Catálogos → Listas de precios: los precios de un producto por
''' lista con los impuestos capturados en Catálogos → Productos, la gráfica de porcentajes generales, los productos de
''' una lista y la edición de un renglón con el diálogo de clsCapturaLDP (clsCapturaLDP.frmCapturaLDP).
''' </summary>
Public Class aviListasDePrecios

    ''' <summary>Una lista nueva con su porcentaje general y su signo; devuelve su número.</summary>
    Private Shared Function NuevaLista(Porcentaje As Decimal, Signo As String) As Integer
        ' COALESCE makes the first list 1 when AVI015PLP is empty; otherwise the number is the
        ' highest plus one.
        Dim Lista = CInt(ValorDe("SELECT COALESCE(MAX(Lista), 0) + 1 FROM AVI015PLP"))
        ValorDe("INSERT INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (@p0, 'Lista 051', @p1, @p2)", Lista, Porcentaje, Signo)
        Return Lista
    End Function

    ''' <summary>Un producto nuevo en la moneda Moneda (como lo graba Catálogos → Productos: el número de la moneda).</summary>
    Private Shared Function NuevoProducto(Descripcion As String, Moneda As Integer) As String
        ValorDe("INSERT IGNORE INTO AVI011MON (`Tipo de moneda`, Descripcion, `Valor de cambio compra`, `Valor de cambio`) VALUES (51, 'DOLAR 051', 19, 20)")
        ' The product code is "L" followed by ten uppercase hex characters.
        Dim Producto = "L" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, Moneda) VALUES (@p0, @p1, @p2)", Producto, Descripcion, CStr(Moneda))
        Return Producto
    End Function

    Private Shared Sub Precio(Producto As String, Lista As Integer, PrecioDeVenta As Decimal, Descuento As Decimal, Retenidos As Decimal,
                              Trasladados As Decimal, Aportacion As Decimal, HastaAgotar As Boolean, Desde As Object, Hasta As Object)
        ' Nothing for Desde or Hasta is stored as DBNull, leaving that validity date NULL.
        ValorDe("INSERT INTO AVI010PLP (Producto, Lista, `Precio de venta`, Descuento, `Impuestos retenidos`, `Impuestos trasladados`, " &
                "`Aportacion libre`, `Hasta agotar existencias`, `Vigencia desde`, `Vigencia hasta`) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                Producto, Lista, PrecioDeVenta, Descuento, Retenidos, Trasladados, Aportacion, HastaAgotar, If(Desde, DBNull.Value), If(Hasta, DBNull.Value))
    End Sub

    ''' <summary>Abre la pantalla y busca las listas de precios de Producto.</summary>
    Private Shared Function PorProducto(Producto As String) As Control
        Dim uc = AbrirDesdeElMenu("Catálogos", "Listas de precios")
        Escribir(uc, "txtProducto", Producto)
        Pulsar(uc, "btnBuscar")
        Return uc
    End Function

    ''' <summary>
    ''' The row is matched by comparing the Lista cell and the number as strings. First throws if
    ''' the screen shows no row for that list.
    ''' </summary>
    Private Shared Function Renglon(uc As Control, Lista As Integer) As DataGridViewRow
        Return Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Lista").Value) = CStr(Lista))
    End Function

    ''' <summary>Pulsa Editar en el renglón de la lista Lista (el diálogo se atiende con CuandoSeAbra).</summary>
    Private Shared Sub Editar(uc As Control, Lista As Integer)
        ' The cell used is the one in the "Editar" column of that list's row; the dialog it opens
        ' must already have a handler registered.
        MarcarCasilla(uc, "dgvListasDePrecios", Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Columns("Editar").Index, Renglon(uc, Lista).Index)
    End Sub

    <Fact>
    Public Sub MuestraLosPreciosDeUnProductoPorListaYLaGraficaDePorcentajes()
        Dim Lista = NuevaLista(10, "-")
        Dim SinPrecio = NuevaLista(5, "+")
        Dim Producto = NuevoProducto("Martillo", 51)
        ' The arguments are a 200 sale price, 15 discount, 0 withheld, 32 transferred taxes, 5
        ' free contribution and no sell-until-out flag.
        Precio(Producto, Lista, 200, 15, 0, 32, 5, False, Nothing, Nothing)

        Dim uc = PorProducto(Producto)

        Dim r = Renglon(uc, Lista)
        ' The expected values fit this trace: 200 less 15 percent is 170, plus the 5 contribution
        ' is 175 net, and 175 × 20 (currency 51) is 3,500.00. The 32 of taxes is shown but is not
        ' part of the 175.
        Assert.Equal({"200.00", "15.00", "170.00", "32.00", "5.00", "175.00", "3,500.00"},
                     {"PrecioDeVenta", "Descuento", "Precio", "ImpTra", "AportacionExcenta", "PrecioNeto", "PrecioMN"}.Select(Function(c) CStr(r.Cells(c).Value)))
        ' A list with no price row for the product still appears, with 0.00.
        Assert.Equal("0.00", CStr(Renglon(uc, SinPrecio).Cells("PrecioNeto").Value))
        Dim Puntos = Ctl(Of DataVisualization.Charting.Chart)(uc, "chrPGeneral").Series(0).Points
        Dim Punto = Puntos.First(Function(p) p.AxisLabel = "Lista:" & Lista)
        ' La gráfica no expone el valor de un punto sino en su campo YValue.
        Assert.Equal(-10.0, CDbl(GetType(DataVisualization.Charting.DataPoint).GetField("YValue", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Punto)))
    End Sub

    <Fact>
    Public Sub MuestraLosImpuestosDeUnPrecioCapturadoEnProductosOEditadoYNadaDeUnCodigoQueNoExiste()
        ' List 0 is created only if missing; the product captured below is expected to get its
        ' price on it.
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Producto = MantProductos.CodigoNuevo()
        Dim p = MantProductos.DarDeAlta(Producto)
        MantProductos.Capturar(p, "Nivel")
        MantProductos.CapturarPrecio(p, 1, 1, "174")
        MantProductos.MarcarIva(p)
        Pulsar(p, "btnAceptar")

        Dim uc = PorProducto(Producto)
        Dim Base = Renglon(uc, 0)
        ' 174 splits as 150 plus 24, and 24 is 16 percent of 150.
        Assert.Equal({"174.00", "24.00"}, {CStr(Base.Cells("PrecioDeVenta").Value), CStr(Base.Cells("ImpTra").Value)})
        ' The handler is registered before Editar, which opens the dialog. The new 232 again
        ' splits as 200 plus 32.
        CuandoSeAbra(Of clsCapturaLDP.frmCapturaLDP)(
            Sub(f)
                Escribir(f, "txtPrecioDeVenta", "232")
                Escribir(f, "txtImpuestosTrasladados", "32")
                Pulsar(f, "btnAceptar")
            End Sub)
        Editar(uc, 0)
        Assert.Equal({"232.00", "32.00"}, {CStr(Renglon(uc, 0).Cells("PrecioDeVenta").Value), CStr(Renglon(uc, 0).Cells("ImpTra").Value)})
        ' A random "Z" code that no product has.
        Escribir(uc, "txtProducto", "Z" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper())
        Pulsar(uc, "btnBuscar")
        Assert.Empty(Mensajes)
        ' Los precios del producto buscado antes no quedan a la vista como si fueran del código nuevo.
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Count)
    End Sub

    <Fact>
    Public Sub EditaUnRenglonConElDialogoYMuestraElPrecioGrabado()
        ' A list with 0 percent and a product in currency 1, so no general percentage or currency
        ' 51 enters the expected values.
        Dim Lista = NuevaLista(0, "+")
        Dim Producto = NuevoProducto("Pinzas", 1)
        Precio(Producto, Lista, 200, 15, 0, 32, 5, False, Nothing, Nothing)
        Dim uc = PorProducto(Producto)

        CuandoSeAbra(Of clsCapturaLDP.frmCapturaLDP)(
            Sub(f)
                ' The dialog opens showing the same 175.00 final price as the first test (200 less
                ' 15 percent, plus 5).
                Assert.Equal("175.00", Ctl(Of TextBox)(f, "txtPrecioFinal").Text)
                Escribir(f, "txtPrecioDeVenta", "300")
                Pulsar(f, "btnAceptar")
            End Sub)
        Editar(uc, Lista)

        Assert.Empty(Mensajes)
        Assert.Equal(300.0, CDbl(ValorDe("SELECT `Precio de venta` FROM AVI010PLP WHERE Producto = @p0 AND Lista = @p1", Producto, Lista)))
        ' Only the sale price was retyped; the transferred taxes stay 32.
        Assert.Equal(32.0, CDbl(ValorDe("SELECT `Impuestos trasladados` FROM AVI010PLP WHERE Producto = @p0 AND Lista = @p1", Producto, Lista)))
        ' 300 less 15 percent is 255, plus 5 is 260.00.
        Assert.Equal("260.00", CStr(Renglon(uc, Lista).Cells("PrecioNeto").Value))
    End Sub

    <Fact>
    Public Sub EditarPasaAlDialogoLosImpuestosYLaVigenciaDelRenglon()
        Dim ConFechas = NuevaLista(0, "+")
        Dim HastaAgotar = NuevaLista(0, "+")
        Dim Retencion = NuevaLista(0, "+")
        Dim Producto = NuevoProducto("Serrucho", 1)
        ' Each of the three lists differs in one thing: validity dates with 16 of taxes, the
        ' sell-until-out flag, or 4 of withheld taxes.
        Precio(Producto, ConFechas, 100, 10, 0, 16, 0, False, "2026-03-01", "2026-04-30")
        Precio(Producto, HastaAgotar, 100, 10, 0, 0, 0, True, Nothing, Nothing)
        Precio(Producto, Retencion, 100, 0, 4, 0, 0, False, Nothing, Nothing)
        Dim uc = PorProducto(Producto)

        Dim Vistos As New List(Of String)
        For Each Lista In {ConFechas, HastaAgotar, Retencion}
            CuandoSeAbra(Of clsCapturaLDP.frmCapturaLDP)(
                Sub(f)
                    ' Each dialog adds one line: the three checkbox states and both dates as
                    ' yyyy-MM-dd.
                    Vistos.Add(String.Join(" ", Ctl(Of CheckBox)(f, "chkGravaImpuestos").Checked, Ctl(Of CheckBox)(f, "chkAsignarDescuento").Checked,
                                           Ctl(Of CheckBox)(f, "chkHastaAgotarExistencias").Checked, Ctl(Of DateTimePicker)(f, "dtpHAEDesde").Value.ToString("yyyy-MM-dd"),
                                           Ctl(Of DateTimePicker)(f, "dtpHAEHasta").Value.ToString("yyyy-MM-dd")))
                    ' btnSalir closes the dialog without saving, so every list is read unchanged.
                    Pulsar(f, "btnSalir")
                End Sub)
            ' A handler is registered on each pass because each Editar opens a new dialog.
            Editar(uc, Lista)
        Next

        ' Rows with NULL dates show today's date in the dialog. The taxes box is checked with
        ' either transferred (16) or withheld (4) taxes, and the discount box only when Descuento
        ' is not 0.
        Dim Hoy = Today.ToString("yyyy-MM-dd")
        Assert.Equal({"True True False 2026-03-01 2026-04-30", $"False True True {Hoy} {Hoy}", $"True False False {Hoy} {Hoy}"}, Vistos)
    End Sub

    <Fact>
    Public Sub PorListaMuestraCadaProductoConSuDescripcionYSuMoneda()
        Dim Lista = NuevaLista(0, "+")
        Dim Vacia = NuevaLista(0, "+")
        Dim Pesos = NuevoProducto("Clavos", 1)
        ' Pesos is in currency 1 and Dolares in currency 51 (exchange 20), so 50 becomes 1,000.00
        ' and 10 stays 10.00.
        Dim Dolares = NuevoProducto("Taladro", 51)
        Precio(Pesos, Lista, 10, 0, 0, 0, 0, False, Nothing, Nothing)
        Precio(Dolares, Lista, 50, 0, 0, 0, 0, False, Nothing, Nothing)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Listas de precios")
        ' This switches the screen from search by product to search by list.
        Ctl(Of RadioButton)(uc, "RbtnLista").Checked = True
        ' Buscar antes de elegir una lista no muestra nada.
        Pulsar(uc, "BtnBuscarLista")
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Count)
        Dim cbo = Ctl(Of ComboBox)(uc, "CboListaDePrecios")
        ' The combo holds list numbers as text, so the index is found by the string. Inactivo is
        ' called before the grid is read.
        cbo.SelectedIndex = cbo.Items.IndexOf(CStr(Lista))
        Inactivo()

        Dim Vistos = Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) String.Join(" ", r.Cells("Producto").Value, r.Cells("Descripcion").Value, r.Cells("PrecioMN").Value)).ToArray()
        ' Both codes start with "L" and random hex, so their order is unpredictable. The expected
        ' lines are sorted, and the grid is expected in that same sorted order.
        Assert.Equal({String.Join(" ", Pesos, "Clavos", "10.00"), String.Join(" ", Dolares, "Taladro", "1,000.00")}.OrderBy(Function(s) s), Vistos)

        ' Una lista sin productos deja la rejilla vacía, no con los de la lista anterior.
        cbo.SelectedIndex = cbo.Items.IndexOf(CStr(Vacia))
        Inactivo()
        Assert.Equal(0, Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Count)
    End Sub
End Class
