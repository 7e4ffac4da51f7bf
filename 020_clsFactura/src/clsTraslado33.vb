' Host class of the CFDI 3.3 transfer voucher that 022 ucCaja calls (a pVersionFactura other than 3.2, 3.3 and 4.0); its generator is not written yet, so it answers with an error.
''' <summary>
''' Comprobante de traslado CFDI 3.3 de una venta (022 ucCaja.GenerarFactura). Falta su generador: el armado del comprobante
''' está en mdlArmarYRegistrarTraslado33, pero no el sellado, timbrado y registro; mientras tanto devuelve el error
''' ERR.CFDI33, con el que la caja imprime el ticket de la venta.
''' </summary>
Public Class clsTraslado33
    Public Sub GenerarCFDI3_3(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long,
                              ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean,
                              ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String,
                              Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
        CodError = "ERR.CFDI33"
        MsgError = "El comprobante de traslado CFDI 3.3 no esta disponible. Configure la version 4.0. PROCESO CANCELADO"
        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
    End Sub
End Class
