''' <summary>
''' Diálogo que muestra los pagos de una venta del estado de cuenta: ucEstadoDeCuenta le pasa la llave
''' de la venta por UcPagos1 y lo abre con ShowDialog.
''' </summary>
Public Class frmPagos
    Inherits Form

    Friend WithEvents UcPagos1 As New ucPagos

    Public Sub New()
        Text = "Pagos"
        ClientSize = New Size(814, 377)
        StartPosition = FormStartPosition.CenterParent
        UcPagos1.Dock = DockStyle.Fill
        Controls.Add(UcPagos1)
    End Sub
End Class
