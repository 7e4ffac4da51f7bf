' Stock enquiry control, shown by clsVentas.frmConsultarExistencias (F4 at the register).
''' <summary>
''' Consulta de existencias: el host da Servidor, BaseDeDatos, Almacen y NombreDeUsuario y llama InicializarControl; se
''' teclea el código del producto y Enter muestra su descripción y, en el almacén, su existencia, su stock mínimo y máximo
''' y su anaquel.
''' </summary>
Public Class ucConsExistencias

    Public Property Servidor As String
    Public Property BaseDeDatos As String
    Public Property Almacen As Integer
    Public Property NombreDeUsuario As String

    Public Sub InicializarControl()
        txtProducto.Text = ""
        LimpiarDatos()
        txtProducto.Focus()
    End Sub

    Private Sub LimpiarDatos()
        For Each Cuadro In {txtDescripcion, txtExistencia, txtStockMinimo, txtStockMaximo, txtAnaquel}
            Cuadro.Text = ""
        Next
    End Sub

    Private Sub txtProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProducto.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ConsultarExistencia()
        End If
    End Sub

    Private Sub ConsultarExistencia()
        LimpiarDatos()
        If txtProducto.Text.Trim = "" Then Exit Sub
        Dim Datos As SqlClient.SqlDataReader = New evdeRia.clsMantProductos().ConsultaDatosProducto(BaseDeDatos, Servidor, txtProducto.Text.Trim)
        If Not Datos.Read() Then
            Datos.Close()
            MsgBox("El producto no se tiene registrado.", MsgBoxStyle.Exclamation, "PRODUCTO NO REGISTRADO")
            txtProducto.Focus()
            Exit Sub
        End If
        txtDescripcion.Text = Datos("Descripcion").ToString.Trim
        Datos.Close()

        Datos = New evdeRia.clsMantExistencias().ConsultaDatosExistencia(BaseDeDatos, Servidor, Almacen, txtProducto.Text.Trim)
        If Datos.Read() Then
            txtExistencia.Text = Format(Datos("Existencia"), "###,###,##0.000")
            txtStockMinimo.Text = Format(Datos("Stock minimo"), "###,###,##0.000")
            txtStockMaximo.Text = Format(Datos("Stock maximo"), "###,###,##0.000")
            txtAnaquel.Text = Datos("Anaquel").ToString.Trim
        Else
            txtExistencia.Text = Format(0, "###,###,##0.000")
        End If
        Datos.Close()
        txtProducto.SelectAll()
    End Sub
End Class
