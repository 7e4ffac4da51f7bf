''' <summary>
''' Búsqueda de claves de producto y servicio del SAT (clsBuscarCodProdSAT) desde el catálogo de productos (quabeLio): el botón Clave SAT
''' de un producto en captura abre frmBuscarClaveProductoSAT, y la clave elegida queda en el producto.
''' </summary>
Public Class BuscarCodProdSAT

    ''' <summary>
    ''' Da de alta un código en el catálogo de productos, pulsa Clave SAT y hace Accion en el diálogo; el diálogo se
    ''' cierra si Accion no eligió una clave. Devuelve el control de productos.
    ''' </summary>
    Private Shared Function EnElDialogo(Accion As Action(Of Form, Control)) As Control
        ' The product code begins with "S" followed by ten capitalised hex characters of a GUID,
        ' so each call enters a product in capture mode.
        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", "S" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper())
        Pulsar(uc, "btnAceptar")
        ' The handler is registered before the Clave SAT button is pressed, because the dialog
        ' opens from that press.
        CuandoSeAbra(Of Global.quabeLio.frmBuscarClaveProductoSAT)(
            Sub(f)
                Accion(f, f.Controls("UcBuscarCodProdSAT1"))
                ' The dialog is closed only when Accion left it open, so control returns to the
                ' test.
                If f.Visible Then f.Close()
            End Sub)
        Pulsar(uc, "btnBuscarClaveProdSAT")
        Return uc
    End Function

    Private Shared Function Claves(uc As Control) As String()
        ' The key is read from column 0 of each grid row.
        Return Ctl(Of DataGridView)(uc, "dgvProductos").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    Private Shared Sub Elegir(uc As Control, Clave As String)
        Dim Grid = Ctl(Of DataGridView)(uc, "dgvProductos")
        ' Selects column 1 of the row whose key matches, as a user would click it.
        Grid.CurrentCell = Grid(1, Array.IndexOf(Claves(uc), Clave))
        ' DoEvents lets the selection's events run before the next step.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub BuscaPorTextoYEligeUnaClave()
        Dim Encontradas As String() = Nothing
        Dim uc = EnElDialogo(Sub(f, b)
                                 Escribir(b, "txtCadena", "computadores")
                                 Pulsar(b, "btnBuscar")
                                 Encontradas = Claves(b)
                                 Elegir(b, "43211507")
                                 Pulsar(b, "btnAceptar")
                             End Sub)
        Assert.Equal({"43211500", "43211503", "43211507", "43211508"}, Encontradas)
        Assert.Equal("43211507", Ctl(Of TextBox)(uc, "txtCveProductoSAT").Text)
        Assert.Equal("Computadores de escritorio", Ctl(Of TextBox)(uc, "txtDescProductoSAT").Text)
    End Sub

    <Fact>
    Public Sub RecorreTipoDivisionGrupoYClase()
        Dim ConServicios As Boolean, SinServicios As Boolean, Encontradas As String() = Nothing
        EnElDialogo(Sub(f, b)
                        Dim cboTipos = Ctl(Of ComboBox)(b, "cboTipos"), cboDivisiones = Ctl(Of ComboBox)(b, "cboDivisiones")
                        ConServicios = cboDivisiones.Items.Contains("Difusión de Tecnologías de Información y Telecomunicaciones")
                        ' Index 1 switches to the second type, whose divisions no longer include
                        ' the one checked before.
                        cboTipos.SelectedIndex = 1
                        SinServicios = Not cboDivisiones.Items.Contains("Difusión de Tecnologías de Información y Telecomunicaciones")
                        cboDivisiones.SelectedItem = "Servicios Financieros y de Seguros"
                        Ctl(Of ComboBox)(b, "cboGrupos").SelectedItem = "Servicios de contabilidad y auditorias"
                        Ctl(Of ComboBox)(b, "cboClases").SelectedItem = "Servicios contables"
                        Encontradas = Claves(b)
                    End Sub)
        Assert.True(ConServicios And SinServicios)
        Assert.Equal({"84111500", "84111506"}, Encontradas)
    End Sub

    <Fact>
    Public Sub NoAceptaUnRenglonDeDivisionOGrupoNiUnaBusquedaSinResultados()
        Dim Textos As New List(Of String)
        Dim uc = EnElDialogo(Sub(f, b)
                                 Escribir(b, "txtCadena", "bebidas")
                                 Pulsar(b, "btnBuscar")
                                 ' 50200000 is a division or group row, which Aceptar must refuse.
                                 Elegir(b, "50200000")
                                 ' The texts of any message shown during the press are gathered,
                                 ' so the final check covers both messages in order.
                                 Textos.AddRange(Contestando(Sub() Pulsar(b, "btnAceptar")))
                                 Escribir(b, "txtCadena", "zzqx")
                                 Textos.AddRange(Contestando(Sub() Pulsar(b, "btnBuscar")))
                             End Sub)
        Assert.Equal({"El registro seleccionado no es elegible. Solo puede seleccionar registros cuya SubClave sea igual o mayor a [00]",
                      "No se encontro información con las palabras solicitadas."}, Textos)
        ' Both refusals leave the product's SAT key empty.
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtCveProductoSAT").Text)
    End Sub

    <Fact>
    Public Sub PaginaDeVeinteEnVeinte()
        ' Twenty-five keys from 99999901 to 99999925, deleted first so reruns do not fail on an
        ' existing key.
        For i As Integer = 1 To 25
            ValorDe("DELETE FROM SAT.SATClaveProdServ WHERE ClaveProdServ = @p0; " &
                    "INSERT INTO SAT.SATClaveProdServ (ClaveProdServ, Tipo, [Div], Gpo, Cla, SbC, Descripcion) " &
                    "VALUES (@p0, 'S', '99', '99', '99', @p1, @p2)", "999999" & i.ToString("00"), i.ToString("00"), "Prueba de paginado " & i)
        Next
        Dim Vistas As New List(Of String)
        EnElDialogo(Sub(f, b)
                        Escribir(b, "txtCadena", "prueba paginado")
                        Pulsar(b, "btnBuscar")
                        Vistas.Add(Ctl(Of Label)(b, "lblPaginas").Text & ":" & Claves(b).Length)
                        Pulsar(b, "btnAdelante")
                        Pulsar(b, "btnAdelante")
                        ' Two forward presses still end on page 2, since 25 keys make one page of
                        ' 20 and one of 5, so this records 2, 5 keys and 99999925.
                        Vistas.Add(Ctl(Of Label)(b, "lblPagina").Text & ":" & Claves(b).Length & ":" & Claves(b).Last())
                        Pulsar(b, "btnAtras")
                        Vistas.Add(Claves(b).First())
                        Pulsar(b, "btnFinal")
                        Vistas.Add(CStr(Claves(b).Length))
                        Pulsar(b, "btnInicio")
                        Vistas.Add(Ctl(Of Label)(b, "lblPagina").Text & ":" & Claves(b).Length)
                    End Sub)
        ' "2:20" is two pages with 20 shown; after Atras the first page starts at 99999901, Final
        ' shows 5, and Inicio goes back to page 1 with 20.
        Assert.Equal({"2:20", "2:5:99999925", "99999901", "5", "1:20"}, Vistas)
    End Sub
End Class
