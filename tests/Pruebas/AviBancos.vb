''' <summary>
''' Catálogos de bancos y de tipos de moneda (AviBancos) desde el menú: alta, búsqueda con el diálogo
''' de búsqueda, cambio y baja; y las reglas de cada uno (descripción obligatoria, número inexistente,
''' número que sigue al mayor, moneda usada en pagos); la moneda hecha aquí lleva su clave del SAT al
''' producto y a sus precios en pesos.
''' </summary>
Public Class PruebasAviBancos

    ''' <summary>
    ''' La moneda de clave USD, hecha en Catálogos → Tipos de moneda como DOLAR (compra 19, venta 20) si aún no está;
    ''' devuelve su descripción.
    ''' </summary>
    Friend Shared Function Dolar() As String
        If ValorDe("Select Descripcion from AVI011MON where Clave = 'USD'") Is Nothing Then
            Dim uc = AbrirDesdeElMenu("Catálogos", "Tipos de moneda")
            Pulsar(uc, "btnNuevo")
            Escribir(uc, "tbNombre", "DOLAR")
            Escribir(uc, "tbValorDeCompra", "19")
            Escribir(uc, "tbValorDeVenta", "20")
            Pulsar(uc, "btnAceptar")
        End If
        Return CStr(ValorDe("Select Descripcion from AVI011MON where Clave = 'USD'"))
    End Function

    <Fact>
    Public Sub UnProductoEnLaMonedaHechaAquiLaConservaYMuestraSuPrecioEnPesos()
        Dim Moneda = Dolar()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Producto = MantProductos.CodigoNuevo()
        Dim p = MantProductos.DarDeAlta(Producto)
        MantProductos.Capturar(p, "Taladro importado")
        Ctl(Of ComboBox)(p, "cmbTipoDeMoneda").SelectedItem = Moneda
        MantProductos.MarcarIva(p)
        MantProductos.CapturarPrecio(p, 1, 1, "12.76")
        Pulsar(p, "btnAceptar")
        Escribir(p, "txtProducto", Producto)
        Pulsar(p, "btnAceptar")
        Assert.Equal(Moneda, Ctl(Of ComboBox)(p, "cmbTipoDeMoneda").Text)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Listas de precios")
        Escribir(uc, "txtProducto", Producto)
        Pulsar(uc, "btnBuscar")
        Assert.Equal("255.20", Ctl(Of DataGridView)(uc, "dgvListasDePrecios").Rows.Cast(Of DataGridViewRow)().
                     Where(Function(r) CStr(r.Cells("Lista").Value) = "0").Select(Function(r) CStr(r.Cells("PrecioMN").Value)).Single())
    End Sub

    <Fact>
    Public Sub BancoAltaBusquedaCambioYBaja()
        Dim Descripcion = "BANCO " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()

        ' Las extensiones se quedan como las pone Nuevo.
        Dim uc = AbrirDesdeElMenu("Catálogos", "Bancos")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "tbInstitucion", Descripcion)
        Escribir(uc, "tbTelefono1", "8112345678")
        Ctl(Of CheckBox)(uc, "chbEmisorNDC").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el número ", Mensajes.Last())
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())

        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "tbBanco").Text)
        ' Con el banco a la vista su código ya no se cambia: Borrar y Modificar usan el del banco que se ve.
        Assert.False(Ctl(Of TextBox)(uc, "tbBanco").Enabled)
        Assert.Equal("8112345678", Ctl(Of TextBox)(uc, "tbTelefono1").Text)
        Assert.True(Ctl(Of CheckBox)(uc, "chbEmisorNDC").Checked)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "tbTelefono1", "8187654321")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("8187654321", ValorDe("Select [Telefono 1] from AVI012BAN where Banco = @p0", Numero))

        Escribir(uc, "tbBanco", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI012BAN where Banco = @p0", Numero))
    End Sub

    <Fact>
    Public Sub BancoPideCodigoExistenteYDescripcion()
        Dim Inexistente = ValorDe("Select COALESCE(MAX(Banco), 0) + 1 from AVI012BAN")
        Dim uc = AbrirDesdeElMenu("Catálogos", "Bancos")
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "tbBanco", CStr(Inexistente))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe digitar un código de banco", "El registro no existe.", "Debe especificar un banco"}, Mensajes)

        ' El banco desaparece entre la consulta y la baja: no se dice que se borró.
        Pulsar(uc, "btnCancelar")
        ValorDe("INSERT INTO AVI012BAN (Banco, Descripcion) VALUES (@p0, 'BANCO QUE DESAPARECE')", Inexistente)
        Escribir(uc, "tbBanco", CStr(Inexistente))
        Pulsar(uc, "btnAceptar")
        ValorDe("DELETE FROM AVI012BAN WHERE Banco = @p0", Inexistente)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", Mensajes.Last())
    End Sub

    <Fact>
    Public Sub MonedaAltaBusquedaCambioYBaja()
        ' Con monedas ya grabadas, la nueva lleva el número que sigue al mayor.
        Dim Siguiente = CInt(ValorDe("Select MAX([Tipo de moneda]) + 1 from AVI011MON"))
        Dim Descripcion = "MONEDA " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()

        Dim uc = AbrirDesdeElMenu("Catálogos", "Tipos de moneda")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "tbNombre", Descripcion)
        Escribir(uc, "tbValorDeCompra", "17.5")
        Escribir(uc, "tbValorDeVenta", "18.25")
        Ctl(Of CheckBox)(uc, "chbValorSignificativo").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro se grabo con el numero " & Siguiente, Mensajes.Last())

        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Siguiente), Ctl(Of TextBox)(uc, "tbMoneda").Text)
        Assert.Equal("17.5", Ctl(Of TextBox)(uc, "tbValorDeCompra").Text)
        Assert.Equal("Si", Ctl(Of CheckBox)(uc, "chbValorSignificativo").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "tbValorDeVenta", "19")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro se ha actualizado correctamente", Mensajes.Last())
        Assert.Equal(19.0, ValorDe("Select [Valor de cambio] from AVI011MON where [Tipo de moneda] = @p0", Siguiente))

        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI011MON where [Tipo de moneda] = @p0", Siguiente))
    End Sub

    <Fact>
    Public Sub MonedaPideDescripcionYNoSeBorraSiLaUsanLosPagos()
        Dim Numero = CInt(ValorDe("Select COALESCE(MAX([Tipo de moneda]), 0) + 1 from AVI011MON"))
        ValorDe("INSERT INTO AVI011MON ([Tipo de moneda], Descripcion) VALUES (@p0, 'EN PAGOS')", Numero)
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Tipo de moneda]) VALUES (1, 1, @p0, 0, @p1)", 900000000 + Numero, Numero)

        ' Recién abierto, Aceptar busca la moneda 0.
        Dim uc = AbrirDesdeElMenu("Catálogos", "Tipos de moneda")
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"El registro no existe.", "Debe describir un Tipo de moneda."}, Mensajes)

        Pulsar(uc, "btnCancelar")
        Escribir(uc, "tbMoneda", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.StartsWith("El registro tiene relacion con otras tablas.", Mensajes.Last())
        Assert.Equal("EN PAGOS", ValorDe("Select Descripcion from AVI011MON where [Tipo de moneda] = @p0", Numero))
    End Sub
End Class
