Imports System.Data.SqlClient

''' <summary>
''' Representación impresa del comprobante de pago CFDI 4.0 (complemento de pagos 2.0) de un abono a
''' un credito: los datos del credito, del pago y de los documentos que salda, del almacen emisor y del
''' cliente, entregados al reporte y exportados a PDF en la carpeta de facturas PDF del almacen.
''' </summary>
Public Class clsRptFact40PPD

    Private Const ReportePredeterminado As String = "rptFactura40PPD.rpt"

    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' Si GenerarReporteDeFactura40PPD muestra el PDF que genera: la reimpresión (aviReimprimirFactura) lo pide; el timbrado (clsFactura) solo pide
    ''' su nombre y su ruta.
    ''' </summary>
    Public Property MostrarPDF As Boolean

    ''' <summary>
    ''' Genera el PDF del pago NumeroDeAbono del credito; NombreDelReporte vacio usa rptFactura40PPD.rpt
    ''' de la ruta de reportes del almacen. Cliente y NumeroDePago van en el encabezado del reporte.
    ''' Devuelve el nombre y la ruta del PDF, vacios cuando el credito o su almacen no existen.
    ''' </summary>
    Public Sub GenerarReporteDeFactura40PPD(ByVal SRV As String, ByVal BDD As String, ByVal Cliente As Integer, ByVal NumeroDePago As Integer, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal NombreDelReporte As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String)
        NombrePDF = ""
        ArchivoPDF = ""
        Dim dsPago As DataSet = oFacturar.DSDatosParaFacturar40PPD(BDD, SRV, Credito, NumeroDeAbono)
        If dsPago.Tables("Almacen") Is Nothing OrElse dsPago.Tables("Almacen").Rows.Count = 0 Then Exit Sub

        Dim Encabezado As DataTable = dsPago.Tables.Add("Encabezado")
        For Each Columna As String In {"Cliente", "NumeroDePago", "Credito", "NumeroDeAbono"}
            Encabezado.Columns.Add(Columna, GetType(Integer))
        Next
        Encabezado.Rows.Add(Cliente, NumeroDePago, Credito, NumeroDeAbono)

        Dim rAlmacen As DataRow = dsPago.Tables("Almacen").Rows(0)
        Dim Reporte As New ReportDocument
        Reporte.Load(rAlmacen("Ruta de reportes").ToString.Trim & IIf(NombreDelReporte.Trim = "", ReportePredeterminado, NombreDelReporte.Trim))
        Reporte.SetDataSource(dsPago)

        NombrePDF = rAlmacen("RFC").ToString.Trim & "_pago_" & Credito & "_" & NumeroDeAbono & ".pdf"
        ArchivoPDF = rAlmacen("Ruta archivo de facturas PDF").ToString.Trim & NombrePDF
        Reporte.ExportToDisk(ExportFormatType.PortableDocFormat, ArchivoPDF)
        ' Como la factura: con el visor de PDF del sistema.
        If MostrarPDF Then Call New aviRptFact40.clsRptFact40().MostrarPDFDeFacturas40(rAlmacen("Ruta archivo de facturas PDF").ToString.Trim, NombrePDF)
    End Sub

End Class
