''' <summary>
''' Catálogo de productos (quabeLio) desde el menú: alta de un código, captura y grabación, consulta,
''' cambio, copia y baja; búsqueda con el diálogo de productos, precios por lista, kit, fotografía y números de serie.
''' </summary>
Public Class MantProductos

    ''' <summary>
    ''' The code is "P" followed by the first 10 hex digits of a new GUID in upper case, so it is
    ''' always 11 characters. Each test builds its own code, which keeps its rows apart from rows
    ''' left by other tests or earlier runs.
    ''' </summary>
    Friend Shared Function CodigoNuevo() As String
        Return "P" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
    End Function

    ''' <summary>Escribe el código y lo da de alta (el mensaje "no registrado" se contesta Sí).</summary>
    Friend Shared Function DarDeAlta(Codigo As String) As Control
        ' The code is typed into the products screen opened from the menu, and then Aceptar is
        ' pressed. The same screen is returned, so the caller continues the capture on it.
        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    ''' <summary>Escribe Valor en la celda (Fila, Columna) de la rejilla de precios, como al capturarla (la fila 1 es la lista 0).</summary>
    Friend Shared Sub CapturarPrecio(uc As Control, Fila As Integer, Columna As Integer, Valor As String)
        ' The price tab is selected before the grid is edited, so the edit happens on the page
        ' that is shown.
        Ctl(Of TabControl)(uc, "tabProductos").SelectedTab = Ctl(Of TabPage)(uc, "pagPrecio")
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")
        ' The grid is addressed here through its DataGridView rows, which are zero-based, so Fila
        ' 1 maps to Rows(0). The FlexGrid indexer used by the other tests sees that same row as
        ' row 1, which is list 0. Columna is passed through unchanged.
        fg.CurrentCell = CType(fg, DataGridView).Rows(Fila - 1).Cells(Columna)
        ' The cell is opened for editing, filled through the editing control and committed with
        ' EndEdit. The value therefore goes through the grid's edit path, as typed input would,
        ' rather than being set directly.
        fg.BeginEdit(True)
        fg.EditingControl.Text = Valor
        fg.EndEdit()
    End Sub

    ''' <summary>Marca el IVA de 16 % entre los impuestos trasladados de la captura de precios.</summary>
    Friend Shared Sub MarcarIva(uc As Control)
        ' The second tab of tcImpuestos (index 1) holds dgvImpTra. The box in column 2 is checked
        ' on the first row whose column 3 is "IVA" and column 6 is "16". If no such row exists,
        ' First throws, and the test fails at this point.
        Ctl(Of TabControl)(uc, "tcImpuestos").SelectedIndex = 1
        MarcarCasilla(uc, "dgvImpTra", 2, Ctl(Of DataGridView)(uc, "dgvImpTra").Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(3).Value) = "IVA" AndAlso CStr(r.Cells(6).Value) = "16").Index)
    End Sub

    ''' <summary>
    ''' Capturar fills the fields that a product needs before Aceptar will save it in these tests:
    ''' name, SAT key, unit "Pieza" and currency "PESO".
    ''' </summary>
    Friend Shared Sub Capturar(uc As Control, Nombre As String)
        Escribir(uc, "txtNombre", Nombre)
        Escribir(uc, "txtCveProductoSAT", "43211507")
        Ctl(Of ComboBox)(uc, "cmbMedida").SelectedItem = "Pieza"
        Ctl(Of ComboBox)(uc, "cmbTipoDeMoneda").SelectedItem = "PESO"
    End Sub

    <Fact>
    Public Sub AltaConsultaCambioYBaja()
        Dim Codigo = CodigoNuevo()
        ' A department and a family named after the code are created straight in the database, so
        ' that their combo items are unique. LAST_INSERT_ID returns the new department key, and
        ' the family row points to it.
        Dim Departamento = CInt(ValorDe("INSERT INTO AVI007DEP (Descripcion) VALUES (@p0); SELECT LAST_INSERT_ID()", "Depto " & Codigo))
        ValorDe("INSERT INTO AVI008FAM (Departamento, Descripcion) VALUES (@p0, @p1)", Departamento, "Familia " & Codigo)
        Dim uc = DarDeAlta(Codigo)
        ' This message shows that the typed code started a new record instead of loading an
        ' existing one.
        Assert.Equal("El producto no se tiene registrado, desea darlo de alta...?", Mensajes.Last())
        Capturar(uc, "Producto de prueba")
        Ctl(Of ComboBox)(uc, "cmbDepartamento").SelectedItem = "Depto " & Codigo
        Ctl(Of ComboBox)(uc, "cmbFamilia").SelectedItem = "Familia " & Codigo
        Escribir(uc, "txtPrecioDeLista", "120")
        Escribir(uc, "txtExistencia", "5")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro ha sido grabado", Mensajes.Last())
        ' Choosing "Pieza" in the screen is expected to be saved as this unit key. The stock of 5
        ' is expected in warehouse 1.
        Assert.Equal("H87", ValorDe("Select ClaveUnidad from AVI010PRO where Producto = @p0", Codigo))
        Assert.Equal(5.0, ValorDe("Select Existencia from AVI010EXI where Almacen = 1 and Producto = @p0", Codigo))

        ' Typing the same code and pressing Aceptar reloads the saved product, so each field below
        ' is read back from storage.
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Producto de prueba", Ctl(Of TextBox)(uc, "txtNombre").Text)
        Assert.Equal("Pieza", Ctl(Of ComboBox)(uc, "cmbMedida").Text)
        Assert.Equal("Familia " & Codigo, Ctl(Of ComboBox)(uc, "cmbFamilia").Text)
        ' The price entered as "120" comes back formatted as currency.
        Assert.Equal("$120.00", Ctl(Of TextBox)(uc, "txtPrecioDeLista").Text)
        Assert.Equal("5", Ctl(Of TextBox)(uc, "txtExistencia").Text)

        ' Modificar has to be pressed before the name can be changed and saved again.
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtNombre", "Producto cambiado")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Producto cambiado", ValorDe("Select Descripcion from AVI010PRO where Producto = @p0", Codigo))
        ' Un nombre de más de 60 letras se graba entero también al cambiarlo.
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        ' The 70-character name is longer than 60, so this checks that the full text reaches
        ' Descripcion when an existing product is updated.
        Escribir(uc, "txtNombre", New String("N"c, 70))
        Pulsar(uc, "btnAceptar")
        Assert.Equal(New String("N"c, 70), ValorDe("Select Descripcion from AVI010PRO where Producto = @p0", Codigo))

        ' The product is reloaded and then deleted. Assert.Null relies on ValorDe giving Nothing
        ' when the query finds no row.
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI010PRO where Producto = @p0", Codigo))
    End Sub

    <Fact>
    Public Sub NoGrabaSinNombreNiAceptaUnCodigoQueYaExiste()
        Dim Codigo = CodigoNuevo()
        Dim uc = DarDeAlta(Codigo)
        ' Aceptar is pressed with the name still empty, so the name check must stop the save.
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe especificar el nombre del producto", Mensajes.Last())

        ' After Cancelar and Nuevo, the same code is typed again. It is expected to be refused as
        ' existing, and the code box is expected to be emptied.
        Pulsar(uc, "btnCancelar")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro no puede ser dado de alta porque ya existe", Mensajes.Last())
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtProducto").Text)
    End Sub

    <Fact>
    Public Sub BuscaUnProductoConElDialogoYLoMuestra()
        Dim Codigo = CodigoNuevo()
        ' The product is inserted directly so that the search dialog has a known row to find by
        ' its code.
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, @p1)", Codigo, "Buscado " & Codigo)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        ' The handler is registered before the click that opens the dialog, so it is already
        ' waiting when frmBuscarProducto appears. It searches for the code and accepts the result.
        CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
            Sub(f)
                Escribir(f, "txtCadena", Codigo)
                Pulsar(f, "btnBuscar")
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(Codigo, Ctl(Of TextBox)(uc, "txtProducto").Text)
        Assert.Equal("Buscado " & Codigo, Ctl(Of TextBox)(uc, "txtNombre").Text)
        ' After a product is loaded from the search dialog, Modificar is expected to be enabled.
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Enabled)
    End Sub
    <Fact>
    Public Sub GrabaLosPreciosCapturadosPorLista()
        ' INSERT IGNORE creates list 0 only when it is missing, without failing on a duplicate.
        ' Row 1 of the price grid depends on list 0 being there.
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Codigo = CodigoNuevo()
        Dim uc = DarDeAlta(Codigo)
        Capturar(uc, "Producto con precio")
        ' Row 1, column 1 is the sale price of list 0.
        CapturarPrecio(uc, 1, 1, "116")
        Pulsar(uc, "btnAceptar")
        Assert.Equal(116.0, ValorDe("SELECT [Precio de venta] FROM AVI010PLP WHERE Producto = @p0 AND Lista = 0", Codigo))
    End Sub

    <Fact>
    Public Sub AlVolverAAbrirElProductoLaListaConservaSuPorcentajeNegativo()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Porcentajes = AbrirDesdeElMenu("Catálogos", "Porcentajes de listas de precios")
        Pulsar(Porcentajes, "btnNuevo")
        Escribir(Porcentajes, "txtDescripcion", "Mayoreo")
        Escribir(Porcentajes, "txtPorcentaje", "10")
        Escribir(Porcentajes, "cmbSigno", "-")
        Pulsar(Porcentajes, "btnAceptar")
        ' The new list number is taken from the text between brackets. For example, "Se ha creado
        ' la lista [7] correctamente." splits on '[' and ']' into three parts, and part 1 is "7".
        Dim Lista = CInt(Mensajes.Last().Split("["c, "]"c)(1))
        Dim Codigo = CodigoNuevo()
        Dim uc = DarDeAlta(Codigo)
        Capturar(uc, "Producto con mayoreo")
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")
        ' Only rows 1 to Count - 1 are searched, skipping row 0. For example, if Count is 4, rows
        ' 1, 2 and 3 are checked. The row chosen is the one whose column 0 holds the new list
        ' number.
        Dim Fila = Enumerable.Range(1, fg.Rows.Count - 1).First(Function(f) CInt(fg(f, 0)) = Lista)
        ' Column 2 holds the list's percentage. It is set before the base price so that the next
        ' step recalculates with -10.
        CapturarPrecio(uc, Fila, 2, "-10")
        CapturarPrecio(uc, 1, 1, "174")
        Pulsar(uc, "btnAceptar")

        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        ' After the product is reopened in modify mode, the negative percentage must still be -10
        ' and must not have turned positive.
        Assert.Equal(-10D, CDec(fg(Fila, 2)))
        ' A new base price forces the rows to be recalculated. For example, if the row above shows
        ' 290, the expected value is 290 × 0.9 = 261.00.
        CapturarPrecio(uc, 1, 1, "290")
        ' Cada lista toma el precio de la anterior con su porcentaje: -10 % lo baja.
        Assert.Equal(Math.Round(CDec(fg(Fila - 1, 1)) * 0.9D, 2), CDec(fg(Fila, 1)))
    End Sub

    <Fact>
    Public Sub CopiaUnProductoConLosPreciosEImpuestosDelQueSeVe()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Anterior = CodigoNuevo(), Copia = CodigoNuevo()
        Dim uc = DarDeAlta(Anterior)
        Capturar(uc, "Original")
        CapturarPrecio(uc, 1, 1, "116")
        ' IVA is checked before the first save, so the original product already has tax rows for
        ' the copy to take.
        MarcarIva(uc)
        Pulsar(uc, "btnAceptar")

        Escribir(uc, "txtProducto", Anterior)
        Pulsar(uc, "btnAceptar")
        ' Copiar is pressed while the original is shown. The new code and name then go through the
        ' normal Aceptar steps.
        Pulsar(uc, "btnCopiar")
        Escribir(uc, "txtProducto", Copia)
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtNombre", "Copia")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro ha sido grabado", Mensajes.Last())
        Assert.Equal("Copia", ValorDe("SELECT Descripcion FROM AVI010PRO WHERE Producto = @p0", Copia))
        Assert.Equal(116.0, ValorDe("SELECT [Precio de venta] FROM AVI010PLP WHERE Producto = @p0 AND Lista = 0", Copia))
        ' Tax key '002' for list 0 is expected to be 16. This fits 116 being a price that includes
        ' tax: 116 / 1.16 = 100 base plus 16 tax.
        Assert.Equal(16.0, ValorDe("SELECT [Impuesto calculado] FROM AVI010PLI WHERE Producto = @p0 AND Lista = 0 AND ClaveImpuesto = '002'", Copia))
    End Sub

    <Fact>
    Public Sub AgregaUnaListaDePreciosYLaBorraDesdeElProducto()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim Codigo = CodigoNuevo(), Descripcion = "Lista " & Codigo
        Dim uc = DarDeAlta(Codigo)
        Capturar(uc, "Producto con listas")
        ' The product is saved, reloaded and put into modify mode before a list is added from its
        ' price tab.
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")

        Dim Textos As List(Of String) = Nothing
        CuandoSeAbra(Of Global.quabeLio.frmAgregarListaDePrecios)(
            Sub(f)
                Pulsar(f, "btnNuevo")
                Escribir(f, "txtDescripcion", Descripcion)
                Escribir(f, "txtPorcentaje", "5")
                Escribir(f, "cmbSigno", "-")
                ' Contestando collects into Textos the messages raised while Aceptar runs. The
                ' test expects exactly one message, the creation notice.
                Textos = Contestando(Sub() Pulsar(f, "btnAceptar"))
                ' The dialog is closed here, inside the handler.
                f.Close()
            End Sub)
        Ctl(Of TabControl)(uc, "tabProductos").SelectedTab = Ctl(Of TabPage)(uc, "pagPrecio")
        Pulsar(uc, "btnAgregarLista")
        Assert.Matches("^Se ha creado la lista \[\d+\] correctamente\.$", Textos.Single())
        ' CInt and then CStr turn the bracketed text into the plain number text used to match
        ' column 0 of dgvLdP. For example, "07" becomes "7".
        Dim Lista = CStr(CInt(Textos.Single().Split("["c, "]"c)(1)))
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvLdP")
        ' Single requires exactly one row for the new list.
        Dim Fila = dgv.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = Lista).Index

        ' The protected OnCellContentClick is called through reflection with column 5 of that row.
        ' This raises the grid's CellContentClick handlers as a click on that cell would. The
        ' messages checked next show it asks to delete the list.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {New DataGridViewCellEventArgs(5, Fila)})
        Inactivo()
        Assert.Equal("¿Desea borrar la lista de precios " & Lista & "?", Mensajes.Last())
        ' The list must be gone both from AVI015PLP and from the rows of the grid.
        Assert.Null(ValorDe("SELECT Descripcion FROM AVI015PLP WHERE Lista = @p0", Lista))
        Assert.DoesNotContain(Lista, dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
    End Sub
    <Fact>
    Public Sub ArmaUnKitConDosProductosYLoVuelveAMostrar()
        Dim Codigo = CodigoNuevo(), Piezas = {CodigoNuevo(), CodigoNuevo()}
        For Each Pieza In Piezas
            ' Two plain products are inserted to serve as the kit's pieces.
            ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, @p1)", Pieza, "Pieza " & Pieza)
        Next
        Dim uc = DarDeAlta(Codigo)
        Capturar(uc, "Kit de prueba")
        Ctl(Of TabControl)(uc, "tabProductos").SelectedTab = Ctl(Of TabPage)(uc, "pagKit")
        ' The kit box is checked before any piece is added.
        Ctl(Of CheckBox)(uc, "chkKitArmado").Checked = True
        ' For each piece, the search handler is registered first. The kit search button is then
        ' clicked, and the piece is added with quantity 2.
        For Each Pieza In Piezas
            CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
                Sub(f)
                    Escribir(f, "txtCadena", Pieza)
                    Pulsar(f, "btnBuscar")
                    Pulsar(f, "btnAceptar")
                End Sub)
            Pulsar(uc, "btnBuscarKit")
            Escribir(uc, "txtCantidadKit", "2")
            Pulsar(uc, "btnOkKit")
        Next
        Pulsar(uc, "btnAceptar")
        ' COUNT is compared as a Long, 2L, to match the type the query returns.
        Assert.Equal(2L, ValorDe("SELECT COUNT(*) FROM AVI010KIT WHERE Almacen = 1 AND Producto = @p0", Codigo))

        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Dim Renglones = Ctl(Of DataGridView)(uc, "dgvProductosKit").Rows.Cast(Of DataGridViewRow)()
        ' The grid is expected to list the pieces in code order, whatever order they were added
        ' in. Each row reads "code|Pieza code|2.000", with the quantity shown to three decimals.
        Assert.Equal(Piezas.OrderBy(Function(p) p).Select(Function(p) p & "|Pieza " & p & "|2.000").ToArray(), Renglones.Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value).ToArray())
        Assert.True(Ctl(Of CheckBox)(uc, "chkKitArmado").Checked)
    End Sub
    <Fact>
    Public Sub MuestraLaFotografiaLaConservaAlCambiarYLaQuita()
        Dim Codigo = CodigoNuevo(), Foto As Byte()
        ' A blank 30×20 bitmap is saved as PNG bytes and stored as the product photo.
        Using Imagen As New Bitmap(30, 20), Bytes As New IO.MemoryStream
            Imagen.Save(Bytes, Imaging.ImageFormat.Png)
            Foto = Bytes.ToArray()
        End Using
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, Fotografia) VALUES (@p0, 'Con foto', @p1)", Codigo, Foto)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        ' The loop runs twice. The first pass saves the product without touching the photo, and
        ' the size check on the second pass shows the photo survived that save. The second pass
        ' removes the photo before saving.
        For Each Quitar In {False, True}
            Escribir(uc, "txtProducto", Codigo)
            Pulsar(uc, "btnAceptar")
            Ctl(Of CheckBox)(uc, "chbMostrarFotografia").Checked = True
            Assert.Equal(New Size(30, 20), Ctl(Of PictureBox)(uc, "pbFotografia").Image.Size)
            Pulsar(uc, "btnModificar")
            Capturar(uc, "Con foto")
            If Quitar Then Pulsar(uc, "btnQuitarImagen")
            Pulsar(uc, "btnAceptar")
        Next
        Assert.Null(ValorDe("SELECT Fotografia FROM AVI010PRO WHERE Producto = @p0", Codigo))
    End Sub
    <Fact>
    Public Sub MuestraLosNumerosDeSerieDelProducto()
        Dim Codigo = CodigoNuevo()
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, 'Con series')", Codigo)
        ' Two serials are inserted, one marked sold and one not.
        ValorDe("INSERT INTO AVI010SER (Producto, Serie, Vendido) VALUES (@p0, 'SN-1', 1), (@p0, 'SN-2', 0)", Codigo)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Dim Series = Ctl(Of DataGridView)(uc, "dgvSeriesRegistradas").Rows.Cast(Of DataGridViewRow)()
        ' The rows are expected to be numbered 1 and 2, with Vendido 1 shown as "Si" and 0 shown
        ' as "No".
        Assert.Equal({"1|SN-1|Si", "2|SN-2|No"}, Series.Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value).ToArray())
    End Sub
    <Fact>
    Public Sub RegistraSeriesConProveedorYFacturaYMuestraLasDeEsaFactura()
        Dim Codigo = CodigoNuevo(), Proveedor = "Proveedor " & Codigo
        ValorDe("INSERT INTO AVI014PRV (Nombre) VALUES (@p0)", Proveedor)
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion) VALUES (@p0, 'Con series')", Codigo)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Ctl(Of TabControl)(uc, "tabProductos").SelectedTab = Ctl(Of TabPage)(uc, "pagStock")
        Ctl(Of CheckBox)(uc, "chkManejaNumerosDeSerie").Checked = True
        Ctl(Of ComboBox)(uc, "cmbProveedor").SelectedItem = Proveedor
        ' Each entry is an invoice number and a serial. For example, "10 A-1" gives invoice "10"
        ' and serial "A-1".
        For Each Serie In {"10 A-1", "11 B-1", "11 B-2"}
            Escribir(uc, "txtNFactura", Serie.Split(" "c)(0))
            Escribir(uc, "txtNumeroDeSerie", Serie.Split(" "c)(1))
            Pulsar(uc, "btnOk")
        Next
        Dim Series = Ctl(Of DataGridView)(uc, "dgvSeriesRegistradas").Rows.Cast(Of DataGridViewRow)()
        ' After the last entry, only the serials of invoice 11 are expected to show. The grid's
        ' new-row placeholder is left out of the comparison.
        Assert.Equal({"B-1", "B-2"}, Series.Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
    End Sub
    <Fact>
    Public Sub LaClaveSatEscritaMuestraSuDescripcion()
        Dim uc = DarDeAlta(CodigoNuevo())
        ' The form is activated and the key box is focused before typing. Focus then moves to
        ' txtNombre, so the key box is left the way a user would leave it.
        uc.FindForm().Activate()
        Ctl(Of TextBox)(uc, "txtCveProductoSAT").Focus()
        Escribir(uc, "txtCveProductoSAT", "43211507")
        Ctl(Of TextBox)(uc, "txtNombre").Focus()
        Inactivo()
        Assert.Equal("Computadores de escritorio", Ctl(Of TextBox)(uc, "txtDescProductoSAT").Text)
    End Sub
    <Fact>
    Public Sub ElProductoConNumerosDeSerieLosConservaAlLeerloYGrabarlo()
        Dim Codigo = CodigoNuevo()
        ' The column name contains spaces, so it is quoted with backticks.
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, `Maneja numeros de serie`) VALUES (@p0, 'Con series', 1)", Codigo)
        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Maneja numeros de serie", Ctl(Of CheckBox)(uc, "chkManejaNumerosDeSerie").Text)
        Pulsar(uc, "btnModificar")
        ' Because the saved flag is on, the serial input is expected to be enabled once the
        ' product is in modify mode.
        Assert.True(Ctl(Of TextBox)(uc, "txtNumeroDeSerie").Enabled)
        Capturar(uc, "Con series")
        Pulsar(uc, "btnAceptar")
        Assert.True(CBool(ValorDe("SELECT `Maneja numeros de serie` FROM AVI010PRO WHERE Producto = @p0", Codigo)))
    End Sub
    <Fact>
    Public Sub AlLeerUnProductoSusPreciosSeVenYSeGrabanComoEstaban()
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        ' The new list number is one above the highest existing list. For example, if MAX is 3,
        ' the new list is 4. List 0 is inserted first, so MAX always has a row to work on.
        Dim Lista = CInt(ValorDe("SELECT MAX(Lista) + 1 FROM AVI015PLP"))
        ValorDe("INSERT INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (@p0, 'Lista 012', 0, '+')", Lista)
        Dim Codigo = CodigoNuevo()
        Dim uc = DarDeAlta(Codigo)
        Capturar(uc, "Precio propio")
        CapturarPrecio(uc, 1, 1, "116")
        ' This first save sets the base price, and the row for the new list is saved with it.
        Pulsar(uc, "btnAceptar")
        ' Un precio de esa lista que no sale de la lista 0, como lo deja Listas de precios.
        ValorDe("UPDATE AVI010PLP SET `Precio de venta` = 150 WHERE Producto = @p0 AND Lista = @p1", Codigo, Lista)

        Escribir(uc, "txtProducto", Codigo)
        Pulsar(uc, "btnAceptar")
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")
        ' The grid row whose column 0 is the new list must show the 150 set directly in the table,
        ' not a value worked out from list 0.
        Assert.Equal(150D, CDec(fg(Enumerable.Range(1, fg.Rows.Count - 1).First(Function(f) CInt(fg(f, 0)) = Lista), 1)))
        Pulsar(uc, "btnModificar")
        ' Modificar and Aceptar are pressed with no edits. The stored 150 must stay, so saving
        ' does not recalculate that list's price.
        Pulsar(uc, "btnAceptar")
        Assert.Equal(150.0, ValorDe("SELECT `Precio de venta` FROM AVI010PLP WHERE Producto = @p0 AND Lista = @p1", Codigo, Lista))
    End Sub
End Class
