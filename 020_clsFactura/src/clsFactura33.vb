' Host class of the CFDI 3.3 invoice that 022 ucCaja calls (pVersionFactura "3.3"); its generator (sealing, stamping and keeping the 3.3 voucher) is not written yet, so it answers with an error.
''' <summary>
''' Factura CFDI 3.3 de una venta (022 ucCaja.GenerarFactura). Falta su generador: el armado del comprobante está en
''' mdlArmarYRegistrarLaFactura33, pero no el sellado, timbrado y registro de la versión 3.3 (clsFactura40.GenerarCFDI4_0 los
''' hace para la 4.0); mientras tanto devuelve el error ERR.CFDI33, con el que la caja imprime el ticket de la venta.
''' </summary>
Public Class clsFactura33
    Public Sub GenerarCFDI3_3(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long,
                              ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean,
                              ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String,
                              ByRef ArchivoXML As String, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "",
                              Optional ByRef MsgError As String = "", Optional ByRef xSerie As String = "", Optional ByRef xFolio As String = "")
        CodError = "ERR.CFDI33"
        MsgError = "La facturacion CFDI 3.3 no esta disponible. Configure la version 4.0. PROCESO CANCELADO"
        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
    End Sub
End Class
