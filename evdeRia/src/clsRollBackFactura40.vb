''' <summary>
''' El mismo RollBackFactura40PPD de clsRollBackFactura, con el nombre que usa la factura 4.0 PPD.
''' </summary>
Public Class clsRollBackFactura40
    Inherits clsRollBackFactura
End Class
