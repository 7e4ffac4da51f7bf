''' <summary>
''' Revisión de ventas (clsRevisionDeVentas.ucRevisionDeVentas), desde el menú Ventas: lista las ventas (o sus
''' productos) de la tienda de la configuración por día, rango o mes y caja, y borra las que se marcan.
''' </summary>
Public Class PruebasRevisionDeVentas

    ''' <summary>
    ''' Una venta de la tienda 1 (con su pago) por cada producto dado como {clave, importe}: importe más 16% de impuestos.
    ''' </summary>
    Private Shared Sub Venta(Caja As Integer, Operacion As Long, Fecha As String, ParamArray Productos()() As Object)
        ' INSERT IGNORE lets every call create store 1 and its two registers without failing when
        ' they already exist. Callers can then use register 1 or 2.
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (1, 'Almacen de pruebas')")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (1, 1), (1, 2)")
        ' Payments and line items are deleted before the header. Clearing all three tables for the
        ' operation lets a test rerun with the same fixed operation numbers and start from a
        ' single clean sale.
        For Each Tabla In {"AVI025PAG", "AVI028V02", "AVI028V01"}
            ValorDe("DELETE FROM " & Tabla & " WHERE Almacen = 1 AND Operacion = @p0", Operacion)
        Next
        ' Importe is the pre-tax sum of the given amounts. With {A1, 50} and {A2, 25} it is 75,
        ' the header taxes are 12, and the payment total is 87. Those are the figures the first
        ' test expects in the grid row.
        Dim Importe = Productos.Sum(Function(p) CDec(p(1)))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], [Global de importe de venta], [Total de impuestos trasladados]) " &
                "VALUES (1, @p0, @p1, @p2, '10:00:00', @p3, @p4)", Caja, Operacion, Fecha, Importe, Importe * 0.16D)
        ' One payment row, Consecutivo 0, carries the tax-included total (Importe × 1.16). No
        ' amount paid or change is set.
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar]) VALUES (1, @p0, @p1, 0, @p2)", Caja, Operacion, Importe * 1.16D)
        ' Secuencia starts at 1 and follows the order of the arguments. Each line has quantity 1,
        ' the description "Producto " plus its key, and taxes of 16% of its own amount.
        For i = 0 To Productos.Length - 1
            ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, [Importe de venta], [Impuestos trasladados]) " &
                    "VALUES (1, @p0, @p1, @p2, @p3, @p4, 1, @p5, @p6)", Caja, Operacion, i + 1, Productos(i)(0), "Producto " & CStr(Productos(i)(0)), Productos(i)(1), CDec(Productos(i)(1)) * 0.16D)
        Next
    End Sub

    ''' <summary>Abre la revisión, elige el periodo (rbtnDia, rbtnRango, rbtnMes) y la vista (rbtnVenta, rbtnProducto).</summary>
    Private Shared Function Abrir(Periodo As String, Vista As String) As Control
        Dim uc = AbrirDesdeElMenu("Ventas", "Revisión de ventas")
        Ctl(Of RadioButton)(uc, Periodo).Checked = True
        Ctl(Of RadioButton)(uc, Vista).Checked = True
        Return uc
    End Function

    ''' <summary>Busca y devuelve los renglones de la rejilla, sin la secuencia ni la casilla, unidos con "|".</summary>
    Private Shared Function Buscar(uc As Control) As String()
        ' The collect button is pressed on every call, so the rows read always reflect the
        ' database at that moment, including deletions made behind the screen.
        Pulsar(uc, "btnRecopilarInformacion")
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMovimientos")
        ' Skip(1) drops the first column and Take(ColumnCount - 2) drops the last one. With the 9
        ' columns of the sale view this keeps columns 1 to 7, leaving out the checkbox at index 8.
        Return dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Skip(1).Take(dgv.ColumnCount - 2).Select(Function(c) CStr(c.Value)))).ToArray()
    End Function

    Private Shared Function Operaciones(uc As Control) As Long()
        ' Field 2 of each joined row is the operation, after store and register, as in
        ' "1|2|310102|...". The result keeps the grid order.
        Return Buscar(uc).Select(Function(r) CLng(r.Split("|"c)(2))).ToArray()
    End Function

    Private Shared Function Existe(Operacion As Long) As Boolean
        ' Only the header table is checked. The first test checks line items and payments
        ' separately.
        Return ValorDe("SELECT COUNT(*) FROM AVI028V01 WHERE Almacen = 1 AND Operacion = @p0", Operacion) > 0
    End Function

    <Fact>
    Public Sub ListaLasVentasDelDiaYBorraLasMarcadas()
        ' Two sales share a day on different registers. The third falls on the next day, so the
        ' day filter must leave it out.
        Venta(1, 310101, "1998/03/10", {"A1", 100D})
        Venta(2, 310102, "1998/03/10", {"A1", 50D}, {"A2", 25D})
        Venta(1, 310103, "1998/03/11", {"A1", 10D})

        Dim uc = Abrir("rbtnDia", "rbtnVenta")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #1998-03-10#
        ' Each sale row shows the pre-tax amount, its taxes, a zero column and the total. For the
        ' second sale: 75 + 12 + 0 = 87.
        Assert.Equal({"1|1|310101|$100.00|$16.00|$0.00|$116.00", "1|2|310102|$75.00|$12.00|$0.00|$87.00"}, Buscar(uc))
        ' Apply stays disabled while no checkbox is marked.
        Assert.False(Ctl(Of Button)(uc, "btnAplicarCambios").Enabled)

        ' Column 8 is the checkbox left out by Buscar. Row 1 is operation 310102, the two-product
        ' sale.
        MarcarCasilla(uc, "dgvMovimientos", 8, 1)
        Pulsar(uc, "btnAplicarCambios")
        ' No answer is queued here, yet the sale is deleted below. The single recorded message is
        ' the confirmation question for whole sales.
        Assert.Equal({"Desea eliminar los registros seleccionados?, la información podría no ser recuperable."}, Mensajes)
        Assert.False(Existe(310102))
        ' Deleting a sale also removes its line items and its payment rows, so no orphan rows
        ' remain for that operation.
        Assert.Equal(0, CInt(ValorDe("SELECT (SELECT COUNT(*) FROM AVI028V02 WHERE Almacen = 1 AND Operacion = 310102) + " &
                                      "(SELECT COUNT(*) FROM AVI025PAG WHERE Almacen = 1 AND Operacion = 310102)")))
        Assert.True(Existe(310101))
        ' The re-query returns only the unmarked sale from the same day.
        Assert.Equal({310101L}, Operaciones(uc))
    End Sub

    <Fact>
    Public Sub QuitaLosProductosMarcadosYGuardaLaVistaElegida()
        ' A single sale with two products of 100 and 40, so the product view shows two rows of the
        ' same operation.
        Venta(1, 310201, "1998/04/10", {"B1", 100D}, {"B2", 40D})

        Dim uc = Abrir("rbtnRango", "rbtnProducto")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #1998-04-09#
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = #1998-04-10#
        ' In the product view each line carries its own tax and total. For B2: 40 + 6.40 + 0 =
        ' 46.40, with quantity shown with three decimals.
        Assert.Equal({"1|1|310201|B1|Producto B1|1.000|$100.00|$16.00|$0.00|$116.00", "1|1|310201|B2|Producto B2|1.000|$40.00|$6.40|$0.00|$46.40"}, Buscar(uc))

        ' In the product view the checkbox is column 11. Row 1 is B2.
        MarcarCasilla(uc, "dgvMovimientos", 11, 1)
        Pulsar(uc, "btnAplicarCambios")
        Assert.Equal({"Desea eliminar los productos seleccionados?, la información podría no ser recuperable."}, Mensajes)
        ' Only B1 remains, and the header amount drops from 140 to 100. Deleting a product
        ' rewrites the sale header, not just the line.
        Assert.Equal("B1", ValorDe("SELECT GROUP_CONCAT(Producto) FROM AVI028V02 WHERE Almacen = 1 AND Operacion = 310201"))
        Assert.Equal(100D, CDec(ValorDe("SELECT [Global de importe de venta] FROM AVI028V01 WHERE Almacen = 1 AND Operacion = 310201")))

        ' El periodo y la vista de la última vez que se aplicaron cambios son los de la siguiente apertura.
        uc = AbrirDesdeElMenu("Ventas", "Revisión de ventas")
        ' The control is reopened straight from the menu, so these radio states come from what was
        ' saved when changes were applied.
        Assert.True(Ctl(Of RadioButton)(uc, "rbtnRango").Checked)
        Assert.True(Ctl(Of RadioButton)(uc, "rbtnProducto").Checked)
        ' Range mode enables the end date and disables the month picker.
        Assert.True(Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Enabled)
        Assert.False(Ctl(Of DateTimePicker)(uc, "dtpMes").Enabled)
    End Sub

    <Fact>
    Public Sub FiltraPorRangoMesYCaja()
        ' The four sales sit at two days in a row, the last day of a month, and the first day of
        ' the next month, alternating registers. Each filter boundary has a sale on both sides.
        Venta(1, 310301, "1998/05/10", {"C1", 10D})
        Venta(2, 310302, "1998/05/11", {"C1", 10D})
        Venta(1, 310303, "1998/05/31", {"C1", 10D})
        Venta(2, 310304, "1998/06/01", {"C1", 10D})

        Dim uc = Abrir("rbtnRango", "rbtnVenta")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #1998-05-10#
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = #1998-05-11#
        ' Both ends of the range are included.
        Assert.Equal({310301L, 310302L}, Operaciones(uc))

        Ctl(Of RadioButton)(uc, "rbtnMes").Checked = True
        Ctl(Of DateTimePicker)(uc, "dtpMes").Value = #1998-05-01#
        ' Month mode includes the 31st but not the first of the following month.
        Assert.Equal({310301L, 310302L, 310303L}, Operaciones(uc))

        ' The register filter combines with the month filter and leaves only the register-2 sale
        ' inside the month.
        Ctl(Of ComboBox)(uc, "cboCaja").Text = "CAJA 002"
        Assert.Equal({310302L}, Operaciones(uc))
        ' Clearing the register empties the combo text and brings back every sale of the month.
        Pulsar(uc, "btnBorrarCaja")
        Assert.Equal("", Ctl(Of ComboBox)(uc, "cboCaja").Text)
        Assert.Equal({310301L, 310302L, 310303L}, Operaciones(uc))
    End Sub

    <Fact>
    Public Sub AplicarPideMarcasYConfirmacionYAvisaLoQueNoPudoBorrar()
        ' Two sales on the same day, so rows 0 and 1 are 310401 and 310402.
        Venta(1, 310401, "1998/07/10", {"D1", 10D})
        Venta(1, 310402, "1998/07/10", {"D1", 20D})
        Dim uc = Abrir("rbtnDia", "rbtnVenta")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #1998-07-10#
        Assert.Equal({310401L, 310402L}, Operaciones(uc))
        Dim Aplicar = Ctl(Of Button)(uc, "btnAplicarCambios")

        ' Marcar habilita Aplicar y desmarcar lo deshabilita.
        MarcarCasilla(uc, "dgvMovimientos", 8, 0)
        ' Marking one box is enough to enable Apply.
        Assert.True(Aplicar.Enabled)
        ' Marking the same cell again unmarks it. With no box marked, Apply is disabled again.
        MarcarCasilla(uc, "dgvMovimientos", 8, 0)
        Assert.False(Aplicar.Enabled)

        ' Sin confirmación no se borra nada.
        MarcarCasilla(uc, "dgvMovimientos", 8, 0)
        ' The queued No answers the confirmation question, so pressing Apply leaves the marked
        ' sale in the database.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnAplicarCambios")
        Assert.True(Existe(310401))

        ' Una venta que ya no existe se avisa y las demás marcadas se borran.
        MarcarCasilla(uc, "dgvMovimientos", 8, 1)
        ' The first sale's header is removed behind the grid, so its deletion fails while both
        ' rows stay marked.
        ValorDe("DELETE FROM AVI028V01 WHERE Almacen = 1 AND Operacion = 310401")
        Pulsar(uc, "btnAplicarCambios")
        ' The failure is reported with the product-deletion message even in the sale view.
        ' Processing continues with the other marked rows.
        Assert.Equal("Ocurrio un error al Eliminar el producto de la venta. Notifique a su Administrador de sistemas.", Mensajes.Last())
        Assert.False(Existe(310402))
    End Sub
End Class
