''' <summary>
''' Reglas de impuestos de la captura de precios (clsCapturarPrecios), en la pestaña de precios de Catálogos →
''' Productos: el precio final de la lista 0 se escribe y luego se marca la casilla Incluir del impuesto.
''' </summary>
Public Class CapturarPrecios

    ''' <summary>Da de alta un código nuevo en Catálogos → Productos y escribe Precio como precio final de la lista 0.</summary>
    Private Shared Function ConPrecio(Precio As String) As Control
        ValorDe("INSERT IGNORE INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (0, 'Base', 0, '+')")
        Dim uc = AbrirDesdeElMenu("Catálogos", "Productos")
        Escribir(uc, "txtProducto", "P" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper())
        Pulsar(uc, "btnAceptar")
        Ctl(Of TabControl)(uc, "tabProductos").SelectedTab = Ctl(Of TabPage)(uc, "pagPrecio")
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")
        fg.CurrentCell = CType(fg, DataGridView).Rows(0).Cells(1)
        fg.BeginEdit(True)
        fg.EditingControl.Text = Precio
        fg.EndEdit()
        Return uc
    End Function

    ''' <summary>Marca en la rejilla Nombre (dgvImpRet o dgvImpTra) el impuesto de esa descripción y ese %.</summary>
    Private Shared Sub Marcar(uc As Control, Nombre As String, Impuesto As String, Tasa As String)
        Ctl(Of TabControl)(uc, "tcImpuestos").SelectedIndex = If(Nombre = "dgvImpRet", 0, 1)
        Dim Fila = Ctl(Of DataGridView)(uc, Nombre).Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(3).Value) = Impuesto AndAlso CStr(r.Cells(6).Value) = Tasa).Index
        MarcarCasilla(uc, Nombre, 2, Fila)
    End Sub

    Private Shared Function Celda(uc As Control, Columna As Integer) As String
        Return Convert.ToString(Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgListasDePrecios")(1, Columna))
    End Function

    <Fact>
    Public Sub LaRetencionMarcadaRecalculaElPrecioConSuPorcentaje()
        Dim uc = ConPrecio("200")
        Marcar(uc, "dgvImpRet", "ISR", "35")
        Assert.Equal("70.00", Celda(uc, 7))         ' 35 % de 200
        Assert.Equal("130.00", Celda(uc, 9))
    End Sub

    <Fact>
    Public Sub DosImpuestosTrasladadosSeCalculanCadaUnoSobreElPrecio()
        Dim uc = ConPrecio("116")
        Marcar(uc, "dgvImpTra", "IVA", "16")
        Marcar(uc, "dgvImpTra", "IEPS", "8")
        Assert.Equal("24.59", Celda(uc, 8))         ' 16 de IVA más 8.59 de IEPS incluidos en 116
    End Sub
End Class
