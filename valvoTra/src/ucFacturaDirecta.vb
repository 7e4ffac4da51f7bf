''' <summary>
''' Ventana para decidir si se imprime la factura directa (clsVentas.frmImprimirFacturaDirecta): 0 = sin
''' impresión, 1 = imprimir. Igual que ucSeleccionDeImpresion, deja la respuesta y avisa al host.
''' </summary>
Public Class ucFacturaDirecta
    Private pRespuesta As Integer = 0

    Public Event SalirDeFacturaDirecta()

    Public Property Respuesta() As Integer
        Get
            Return pRespuesta
        End Get
        Set(ByVal value As Integer)
            pRespuesta = value
        End Set
    End Property

    Private Sub btnSinImpresion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSinImpresion.Click
        pRespuesta = 0
        RaiseEvent SalirDeFacturaDirecta()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        pRespuesta = 1
        RaiseEvent SalirDeFacturaDirecta()
    End Sub
End Class
