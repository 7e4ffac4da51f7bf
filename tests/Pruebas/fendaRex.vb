''' <summary>
''' Pagos a proveedores (fendaRex.ucCXPDiaria) desde el menú Cuentas por pagar: la matriz de los abonos
''' programados (AVI045CDP) por cuenta y fecha, y el pago de un abono con el diálogo de clsCapturarPagoCXP. Cada prueba usa
''' proveedores nuevos y fechas propias.
''' </summary>
Public Class PruebasCXPDiaria

    ''' <summary>Un proveedor nuevo llamado Nombre con la cuenta 1 y un abono de 1,500.00 en cada Fecha; devuelve su número.</summary>
    Private Shared Function ProveedorConAbonos(Nombre As String, ParamArray Fechas() As String) As Integer
        ' The next provider number is one above the largest (1 on an empty table).
        Dim Proveedor = CInt(ValorDe("SELECT COALESCE(MAX(Proveedor), 0) + 1 FROM AVI014PRV"))
        ValorDe("INSERT INTO AVI014PRV (Proveedor, Nombre) VALUES (@p0, @p1)", Proveedor, Nombre)
        ' Payments are numbered from 1 in the order of Fechas, all on account 1 and each of 1500;
        ' two dates give payments 1 and 2, owing 3000 in all.
        For i = 0 To Fechas.Length - 1
            ValorDe("INSERT INTO AVI045CDP (Proveedor, Cuenta, [Numero de pago], [Fecha programada], [Importe programado]) " &
                    "VALUES (@p0, 1, @p1, @p2, 1500)", Proveedor, i + 1, Fechas(i))
        Next
        Return Proveedor
    End Function

    ''' <summary>Filtra la matriz por Nombre y pulsa la celda de la Fecha en la fila del Proveedor.</summary>
    Private Shared Sub PulsarAbono(uc As Control, Nombre As String, Proveedor As Integer, Fecha As String)
        ' Emptying the box first makes the next write a real change of text even when Nombre is
        ' already typed, so the filter runs again.
        Escribir(uc, "txtNombre", "")
        Escribir(uc, "txtNombre", Nombre)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXP")
        ' The cell is found by the header equal to the date and by the provider number in the
        ' row's first cell.
        MarcarCasilla(uc, "dgvMatrizCXP", Columna(dgv, Fecha).Index, Fila(dgv, Proveedor).Index)
    End Sub

    Private Shared Function Fila(dgv As DataGridView, Proveedor As Integer) As DataGridViewRow
        ' Single fails the test if the provider has no row or more than one.
        Return dgv.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells(0).Value) = Proveedor)
    End Function

    Private Shared Function Columna(dgv As DataGridView, Titulo As String) As DataGridViewColumn
        ' Gives Nothing when no column has that header, which lets a caller check that a date
        ' column has gone.
        Return dgv.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.HeaderText = Titulo)
    End Function

    Private Shared Function AbonosPagados(Proveedor As Integer) As Integer
        ' A NULL abono fails the comparison with zero and is not counted.
        Return CInt(ValorDe("SELECT COUNT(*) FROM AVI045CDP WHERE Proveedor = @p0 AND [Importe de abono] > 0", Proveedor))
    End Function

    <Fact>
    Public Sub MuestraLaMatrizYPagaElPrimerAbono()
        Dim Nombre = "CXP " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ' The two due dates fall on either side of the date fixed below.
        Dim Proveedor = ProveedorConAbonos(Nombre, "1999-07-13", "2099-07-13")

        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Pagos a proveedores")
        ' Fixing the current date keeps colours and totals independent of the real clock.
        Ctl(Of DateTimePicker)(uc, "dtpFechaActual").Value = #1999-07-13#
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXP")
        Dim r = Fila(dgv, Proveedor)
        Assert.Equal(Nombre, r.Cells(1).Value)
        ' The fourth cell holds what is still owed: 2 × 1500 = 3000.
        Assert.Equal(3000D, CDec(r.Cells(3).Value))
        Assert.Equal("1999-07-13", r.Cells(Columna(dgv, "1999-07-13").Index).Value)
        ' The cell due on the fixed date is red; the one due in 2099 is green.
        Assert.Equal(Color.Red, r.Cells(Columna(dgv, "1999-07-13").Index).Style.BackColor)
        Assert.Equal(Color.Green, r.Cells(Columna(dgv, "2099-07-13").Index).Style.BackColor)
        ' Only the 1999 payment counts toward txtSXCH; once it is paid the box drops to 0.00.
        Assert.Equal("1,500.00", Ctl(Of TextBox)(uc, "txtSXCH").Text)

        ' Registered before the click that opens the payment dialog; picks EFECTIVO and accepts.
        CuandoSeAbra(Of clsCapturarPagoCXP.frmCapturaDePagoCXP)(
            Sub(f)
                Dim cmb = Ctl(Of ComboBox)(f, "cmbFormaDePago")
                cmb.SelectedIndex = cmb.FindStringExact("EFECTIVO")
                Pulsar(f, "btnAceptar")
            End Sub)
        PulsarAbono(uc, Nombre, Proveedor, "1999-07-13")

        Assert.Equal({"Desea realizar el pago de este adeudo..?"}, Mensajes)
        Assert.Equal(1500D, CDec(ValorDe("SELECT [Importe de abono] FROM AVI045CDP WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor)))
        ' EFECTIVO is stored in [Forma de pago] as 1.
        Assert.Equal(1, CInt(ValorDe("SELECT [Forma de pago] FROM AVI045CDP WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor)))
        ' La matriz se vuelve a leer: el abono pagado ya no se debe.
        r = Fila(dgv, Proveedor)
        ' After the reload the amount owed falls from 3000 to 1500, the 2099 payment alone.
        Assert.Equal(1500D, CDec(r.Cells(3).Value))
        Dim Pagada = Columna(dgv, "1999-07-13")
        ' The paid date may drop out of the matrix or remain as an empty cell; either passes.
        Assert.True(Pagada Is Nothing OrElse r.Cells(Pagada.Index).Value.ToString() = "")
        Assert.Equal("0.00", Ctl(Of TextBox)(uc, "txtSXCH").Text)
    End Sub

    <Fact>
    Public Sub PagaUnAbonoPorTransferenciaConSuReferenciaDeLetrasYNumeros()
        Dim Nombre = "CXP " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim Proveedor = ProveedorConAbonos(Nombre, "1999-11-13")
        ' The bank's name carries its own number, so FindStringExact in the dialog matches only
        ' it.
        Dim Banco = CInt(ValorDe("SELECT COALESCE(MAX(Banco), 0) + 1 FROM AVI012BAN"))
        ValorDe("INSERT INTO AVI012BAN (Banco, Descripcion) VALUES (@p0, @p1)", Banco, "BANCO CXP " & Banco)
        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Pagos a proveedores")
        Ctl(Of DateTimePicker)(uc, "dtpFechaActual").Value = #1999-11-13#
        CuandoSeAbra(Of clsCapturarPagoCXP.frmCapturaDePagoCXP)(
            Sub(f)
                Dim cmb = Ctl(Of ComboBox)(f, "cmbFormaDePago")
                cmb.SelectedIndex = cmb.FindStringExact("TRANSFERENCIA ELECTRONICA DE FONDOS")
                cmb = Ctl(Of ComboBox)(f, "cmbBanco")
                cmb.SelectedIndex = cmb.FindStringExact("BANCO CXP " & Banco)
                ' The operation number mixes letters, digits and a hyphen and must be stored
                ' unchanged.
                Escribir(f, "txtNumeroDeOperacion", "SPEI-058A")
                Pulsar(f, "btnAceptar")
            End Sub)
        PulsarAbono(uc, Nombre, Proveedor, "1999-11-13")

        Assert.Equal({"SPEI-058A", CStr(Banco)}, {"Numero de operacion", "Banco"}.Select(
                     Function(c) CStr(ValorDe("SELECT [" & c & "] FROM AVI045CDP WHERE Proveedor = @p0 AND [Numero de pago] = 1", Proveedor))))
    End Sub

    <Fact>
    Public Sub NoPagaSinConfirmarNiSaltandoseUnAbonoNiAlCerrarElDialogo()
        Dim Nombre = "CXP " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ' Two payments a month apart, so the second cannot be paid while the first is open.
        Dim Proveedor = ProveedorConAbonos(Nombre, "1999-08-13", "1999-09-13")
        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Pagos a proveedores")
        Ctl(Of DateTimePicker)(uc, "dtpFechaActual").Value = #1999-08-13#
        ' Counts openings of the payment dialog; the handler closes it without accepting.
        Dim Abierto = 0
        CuandoSeAbra(Of clsCapturarPagoCXP.frmCapturaDePagoCXP)(
            Sub(f)
                Abierto += 1
                f.Close()
            End Sub)

        ' The queued No answers only the first payment question.
        Respuestas.Enqueue(DialogResult.No)
        PulsarAbono(uc, Nombre, Proveedor, "1999-08-13")
        ' The second payment still asks the question first and is then refused for skipping
        ' payment 1, as the order of Mensajes shows.
        PulsarAbono(uc, Nombre, Proveedor, "1999-09-13")
        Assert.Equal({"Desea realizar el pago de este adeudo..?", "Desea realizar el pago de este adeudo..?",
                      "No se permite saltarse pagos no realizados. Seleccione el primer pago no realizado"}, Mensajes)
        ' Neither click opened the dialog: No stops the first, the skip rule the second.
        Assert.Equal(0, Abierto)

        PulsarAbono(uc, Nombre, Proveedor, "1999-08-13")
        ' With no No queued, the third click reaches the dialog, which closes without paying.
        Assert.Equal(1, Abierto)
        Assert.Equal(0, AbonosPagados(Proveedor))
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXP")
        Assert.Equal("1999-08-13", Fila(dgv, Proveedor).Cells(Columna(dgv, "1999-08-13").Index).Value)
    End Sub

    <Fact>
    Public Sub FiltraLaMatrizPorNombre()
        Dim Nombre = "CXP " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ProveedorConAbonos(Nombre & " NORTE", "1999-10-13")
        ProveedorConAbonos(Nombre & " SUR", "1999-10-13")
        Dim uc = AbrirDesdeElMenu("Cuentas por pagar", "Pagos a proveedores")
        Pulsar(uc, "btnBuscar")
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvMatrizCXP")
        ' Reads the names of the visible rows at each call, so it reflects the current filter.
        Dim Visibles = Function() dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()

        Escribir(uc, "txtNombre", Nombre)
        Assert.Equal({Nombre & " NORTE", Nombre & " SUR"}, Visibles())
        Escribir(uc, "txtNombre", Nombre & " SUR")
        Assert.Equal({Nombre & " SUR"}, Visibles())
        Escribir(uc, "txtNombre", "")
        ' An empty filter leaves every row visible.
        Assert.Equal(dgv.Rows.Count, Visibles().Length)
    End Sub
End Class
