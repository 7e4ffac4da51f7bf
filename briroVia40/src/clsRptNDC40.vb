''' <summary>
''' Representación impresa de la nota de credito CFDI 4.0: los datos de la nota, su complemento, sus
''' impuestos y las facturas de origen, con los del almacen emisor y del cliente, entregados al reporte
''' y exportados a PDF en la carpeta de facturas PDF del almacen.
''' </summary>
Public Class clsRptNDC40

    Private Const ReportePredeterminado As String = "rptNotaDeCredito40.rpt"

    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' Genera el PDF de la nota de credito; NombreDelReporte vacio usa rptNotaDeCredito40.rpt de la ruta
    ''' de reportes del almacen; IncluirAddenda va en el encabezado del reporte. Devuelve el nombre y la
    ''' ruta del PDF, vacios cuando la nota o el almacen no existen.
    ''' </summary>
    Public Sub GenerarReporteDeNDC40(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal NotaDeCredito As Integer, ByVal NombreDelReporte As String, ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String)
        NombrePDF = ""
        ArchivoPDF = ""
        Dim dsNota As DataSet = oFacturar.DSDatosParaNotaDeCredito40(BDD, SRV, Almacen, NotaDeCredito)
        If dsNota.Tables("Almacen").Rows.Count = 0 Then Exit Sub

        Dim Encabezado As DataTable = dsNota.Tables.Add("Encabezado")
        Encabezado.Columns.Add("NotaDeCredito", GetType(Integer))
        Encabezado.Columns.Add("IncluirAddenda", GetType(String))
        Encabezado.Rows.Add(NotaDeCredito, IncluirAddenda)

        Dim rAlmacen As DataRow = dsNota.Tables("Almacen").Rows(0)
        Dim Reporte As New ReportDocument
        Reporte.Load(rAlmacen("Ruta de reportes").ToString.Trim & IIf(NombreDelReporte.Trim = "", ReportePredeterminado, NombreDelReporte.Trim))
        Reporte.SetDataSource(dsNota)

        NombrePDF = rAlmacen("RFC").ToString.Trim & "_NDC_" & NotaDeCredito & ".pdf"
        ArchivoPDF = rAlmacen("Ruta archivo de facturas PDF").ToString.Trim & NombrePDF
        Reporte.ExportToDisk(ExportFormatType.PortableDocFormat, ArchivoPDF)
    End Sub

End Class
