''' <summary>
''' Diálogo que muestra una venta del estado de cuenta: ucEstadoDeCuenta le pasa la llave de la venta
''' por UcVenta1 y lo abre con ShowDialog.
''' </summary>
Public Class frmVenta
    Inherits Form

    Friend WithEvents UcVenta1 As New ucVenta

    Public Sub New()
        Text = "Venta"
        ClientSize = New Size(993, 534)
        StartPosition = FormStartPosition.CenterParent
        UcVenta1.Dock = DockStyle.Fill
        Controls.Add(UcVenta1)
    End Sub
End Class
