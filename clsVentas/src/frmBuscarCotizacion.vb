''' <summary>
''' Muestra la búsqueda de cotizaciones (clsBuscarCotizacion.ucBuscarCotizacion) para la caja y el cotizador; se oculta al aceptar una o con
''' Escape, y quien la abrió lee la escogida de UcBuscarCotizacion1.
''' </summary>
Public Class frmBuscarCotizacion

    Private Sub UcBuscarCotizacion1_SeleccionTerminada(ByVal Sender As Object, ByVal e As clsBuscarCotizacion.SeleccionTerminadaEventArgs) Handles UcBuscarCotizacion1.SeleccionTerminada
        Hide()
    End Sub

    Private Sub frmBuscarCotizacion_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Hide()
    End Sub
End Class
