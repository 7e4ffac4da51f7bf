''' <summary>
''' Diálogo de ucCuentasPorCobrar (botón Pagar de un crédito por cobrar): muestra en UcAbonosYProductos1 los abonos del
''' crédito y los productos de su venta; se cierra cuando el control lo pide.
''' </summary>
Public Class frmAbonosYProductos

    Private Sub UcAbonosYProductos1_CerrarElControl() Handles UcAbonosYProductos1.CerrarElControl
        Me.Close()
    End Sub

End Class
