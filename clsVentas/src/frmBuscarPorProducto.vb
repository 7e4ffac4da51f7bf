''' <summary>
''' Muestra la búsqueda de productos por palabras (ucBuscarXP) para el cotizador, cuando el código tecleado no es de
''' ningún producto; se oculta al escoger uno o con Escape, y el cotizador lee el escogido de UcBuscarXP1.
''' </summary>
Public Class frmBuscarPorProducto

    Private Sub UcBuscarXP1_SeleccionTerminada(ByVal Sender As Object, ByVal e As EventArgs) Handles UcBuscarXP1.SeleccionTerminada
        Hide()
    End Sub

    Private Sub frmBuscarPorProducto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Hide()
    End Sub
End Class
