''' <summary>
''' Comprobante de traslado CFDI 3.3 (clsVentas.ucCaja.GenerarFactura con una version distinta de 3.2, 3.3 y 4.0,
''' TipoDeComprobante "T"): el mismo sellado, timbrado, registro y PDF que la factura 3.3 de clsFactura33, con
''' los datos de la cotizacion (clsFacturacion.DSDatosParaTraslado) armados por mdlArmarYRegistrarTraslado33.
''' </summary>
Public Class clsTraslado33
    Public Sub GenerarCFDI3_3(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long,
                              ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean,
                              ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String, ByRef ArchivoXML As String,
                              Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
        Call New clsFactura33().GenerarCFDI3_3(SRV, BDD, Almacen, Caja, Operacion, Consecutivo, TipoDeComprobante, VersionDeDemostracion, "",
                                               NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, TipoDeProceso, CodError, MsgError)
    End Sub
End Class
