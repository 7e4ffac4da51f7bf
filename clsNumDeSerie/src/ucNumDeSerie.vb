' Serial-number picker control, shown by clsVentas.frmNumDeSerie (from the quotations screen).
''' <summary>
''' Selección del número de serie de un producto: el host da Servidor, BaseDeDatos, Producto y NombreDeUsuario y muestra
''' el control; la lista trae los números de serie del producto que no se han vendido ni cancelado. Aceptar (Enter o doble
''' clic) deja el escogido en Serie y cierra la ventana que lo contiene; cerrarla sin escoger deja Serie vacía.
''' </summary>
Public Class ucNumDeSerie

    Public Property Servidor As String
    Public Property BaseDeDatos As String
    Public Property Producto As String
    Public Property NombreDeUsuario As String
    Public ReadOnly Property Serie As String = ""

    Private Sub ucNumDeSerie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If String.IsNullOrEmpty(BaseDeDatos) Then Exit Sub
        lstSeries.Items.Clear()
        Dim Series As SqlClient.SqlDataReader = New evdeRia.clsMantNumDeSerie().ObtenerNumerosDeSeriePorProducto(BaseDeDatos, Servidor, Producto)
        While Series.Read()
            If Not Series("Vendido") And Not Series("Cancelado") Then lstSeries.Items.Add(Series("Serie").ToString.Trim)
        End While
        Series.Close()
        If lstSeries.Items.Count > 0 Then lstSeries.SelectedIndex = 0
    End Sub

    Private Sub Aceptar(sender As Object, e As EventArgs) Handles btnAceptar.Click, lstSeries.DoubleClick
        If lstSeries.SelectedIndex < 0 Then Exit Sub
        _Serie = lstSeries.SelectedItem
        FindForm()?.Hide()
    End Sub

    Private Sub lstSeries_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstSeries.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            Aceptar(sender, e)
        End If
    End Sub
End Class
