''' <summary>
''' Consulta de precios (aviConsPrecios) desde el menú: el código escrito o el que se elige en el diálogo de
''' productos (F2) muestra la descripción y los precios por lista; un código que no existe avisa.
''' </summary>
Public Class ConsPrecios

    ''' <summary>Un producto nuevo con 116 en la lista 0 (16 de IVA) y 104.40 en la lista 1.</summary>
    Private Shared Function ProductoConPrecios() As String
        Dim Codigo = "C" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+'), (1, 'Mayoreo', 10, '-')")
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, @p1)", Codigo, "Consultado " & Codigo)
        ValorDe("INSERT INTO AVI010PLP (Producto, Lista, [Precio de venta]) VALUES (@p0, 0, 116), (@p0, 1, 104.4)", Codigo)
        ValorDe("INSERT INTO AVI010PLI (Producto, Lista, Secuencia, [Tipo de impuesto], ClaveImpuesto, Impuesto, Porcentaje, Tasa, [Impuesto calculado]) VALUES (@p0, 0, 1, 'T', '002', 'IVA', 1, 16, 16)", Codigo)
        Return Codigo
    End Function

    ''' <summary>Pulsa Enter en el código del producto.</summary>
    Private Shared Sub Enter(uc As Control)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of TextBox)(uc, "txtProducto"), {New KeyPressEventArgs(ChrW(13))})
        Inactivo()
    End Sub

    ''' <summary>Lista, precio final e impuestos trasladados de cada renglón de la rejilla de precios.</summary>
    Private Shared Function Precios(uc As Control) As String()
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")
        ' Las listas 0 y 1 del producto de la prueba; otras pruebas agregan listas.
        Return Enumerable.Range(1, fg.Rows.Count - 1).Where(Function(r) {"0", "1"}.Contains(Convert.ToString(fg(r, 0)))).
            Select(Function(r) Convert.ToString(fg(r, 0)) & "|" & Convert.ToString(fg(r, 1)) & "|" & Convert.ToString(fg(r, 8))).ToArray()
    End Function

    <Fact>
    Public Sub MuestraLosPreciosPorListaDelCodigoEscrito()
        Dim Codigo = ProductoConPrecios()
        Dim uc = AbrirDesdeElMenu("Ventas", "Consulta de precios")
        Escribir(uc, "txtProducto", Codigo)
        Enter(uc)
        Assert.Equal("Consultado " & Codigo, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.Equal({"0|116|16", "1|104.4|0"}, Precios(uc))
        Assert.True(Ctl(Of Control)(uc, "UcCapturarPrecios1").Enabled)
    End Sub

    <Fact>
    Public Sub BuscaElProductoConF2YLoConsulta()
        Dim Codigo = ProductoConPrecios()
        Dim uc = AbrirDesdeElMenu("Ventas", "Consulta de precios")
        CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
            Sub(f)
                Escribir(f, "txtCadena", Codigo)
                Pulsar(f, "btnBuscar")
                Pulsar(f, "btnAceptar")
            End Sub)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of TextBox)(uc, "txtProducto"), {New KeyEventArgs(Keys.F2)})
        Assert.Equal(Codigo, Ctl(Of TextBox)(uc, "txtProducto").Text)
        Enter(uc)
        Assert.Equal("Consultado " & Codigo, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
    End Sub

    <Fact>
    Public Sub UnCodigoQueNoExisteAvisaYNoMuestraPrecios()
        Dim uc = AbrirDesdeElMenu("Ventas", "Consulta de precios")
        Escribir(uc, "txtProducto", "NOEXISTE" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Respuestas.Enqueue(DialogResult.No)
        Enter(uc)
        Assert.Equal("El producto no se tiene registrado, desea darlo de alta...?", Mensajes.Last())
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.False(Ctl(Of Control)(uc, "UcCapturarPrecios1").Enabled)
    End Sub

    <Fact>
    Public Sub UnCodigoQueNoExisteTrasUnProductoQuitaLosDatosDelProducto()
        Dim uc = AbrirDesdeElMenu("Ventas", "Consulta de precios")
        Escribir(uc, "txtProducto", ProductoConPrecios())
        Enter(uc)
        Escribir(uc, "txtProducto", "NOEXISTE" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Respuestas.Enqueue(DialogResult.No)
        Enter(uc)
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.False(Ctl(Of Control)(uc, "UcCapturarPrecios1").Enabled)
    End Sub
End Class
