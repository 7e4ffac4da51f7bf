' Product search by words control, shown by clsVentas.frmBuscarPorProducto (from the quotations screen when a code is not found).
''' <summary>
''' Busca productos por código, descripción o código de barras con las palabras dadas: el host da Servidor, BaseDeDatos,
''' NombreDeUsuario y CadenaDeBusqueda y llama BuscarRegistros; Aceptar (Enter o doble clic en un renglón) deja el código
''' del producto en NumeroDeRegistro ("" si no se escogió ninguno) y avisa con SeleccionTerminada.
''' </summary>
Public Class ucBuscarXP
    Public Event SeleccionTerminada(ByVal Sender As Object, ByVal e As EventArgs)

    Public Property Servidor As String
    Public Property BaseDeDatos As String
    Public Property NombreDeUsuario As String
    Public ReadOnly Property NumeroDeRegistro As String = ""

    Public WriteOnly Property CadenaDeBusqueda As String
        Set(ByVal value As String)
            txtCadena.Text = value
        End Set
    End Property

    ''' <summary>Llena la lista con los productos que llevan las palabras de Cadena, en ese orden.</summary>
    Public Sub BuscarRegistros(ByVal Cadena As String)
        _NumeroDeRegistro = ""
        dgvProductos.Rows.Clear()
        Dim Productos As SqlClient.SqlDataReader = New evdeRia.clsConsProductos().ConsultaProductosPorProdDescYCodBarSC(BaseDeDatos, Servidor, Replace(Cadena.Trim, " ", "%"))
        While Productos.Read()
            dgvProductos.Rows.Add(Productos("Producto").ToString.Trim, Productos("Descripcion").ToString.Trim, Productos("Codigo de barras").ToString.Trim)
        End While
        Productos.Close()
        If dgvProductos.Rows.Count > 0 Then ActiveControl = dgvProductos Else ActiveControl = txtCadena
    End Sub

    Private Sub txtCadena_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadena.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            BuscarRegistros(txtCadena.Text)
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        BuscarRegistros(txtCadena.Text)
    End Sub

    Private Sub dgvProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductos.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Aceptar(sender, e)
        End If
    End Sub

    Private Sub Aceptar(sender As Object, e As EventArgs) Handles btnAceptar.Click, dgvProductos.CellDoubleClick
        _NumeroDeRegistro = If(dgvProductos.CurrentRow Is Nothing, "", dgvProductos.CurrentRow.Cells(0).Value)
        RaiseEvent SeleccionTerminada(Me, EventArgs.Empty)
    End Sub
End Class
