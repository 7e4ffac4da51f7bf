Imports System.Data.SqlClient
Imports System.Diagnostics

''' <summary>
''' Representación impresa de la factura CFDI 3.2 de una venta: junta los datos grabados del
''' comprobante (encabezado, conceptos, impuestos, timbre y addenda) con los del almacen emisor, se
''' los entrega al reporte, lo exporta a PDF en la carpeta de facturas PDF del almacen y lo muestra.
''' </summary>
Public Class clsRptFact32

    Private Const ReportePredeterminado As String = "rptFactura32.rpt"

    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oMantCFDI32 As New evdeRia.clsMantCFDI32

    ''' <summary>
    ''' Genera y muestra el PDF de la factura; NombreDelReporte vacio usa rptFactura32.rpt de la ruta
    ''' de reportes del almacen. No hace nada cuando el comprobante no esta grabado.
    ''' </summary>
    Public Sub GenerarReporteDeFactura(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal NombreDelReporte As String)
        Dim dsFactura As New DataSet("Factura32")

        AgregarTabla(dsFactura, "Almacen", oMantAlmacenes.ConsultaDatosAlmacen(BDD, SRV, Almacen))
        AgregarTabla(dsFactura, "Comprobante", oMantCFDI32.ConsultaDatosComprobante32ACOC(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Conceptos", oMantCFDI32.ConsultaDatosConcepto32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Impuestos", oMantCFDI32.ConsultaDatosImpuestosTR32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Complemento", oMantCFDI32.ConsultaDatoComplemento32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Addenda", oMantCFDI32.ConsultaDatoAdendas32(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        If dsFactura.Tables("Almacen").Rows.Count = 0 OrElse dsFactura.Tables("Comprobante").Rows.Count = 0 Then Exit Sub

        Dim rAlmacen As DataRow = dsFactura.Tables("Almacen").Rows(0)
        Dim rComprobante As DataRow = dsFactura.Tables("Comprobante").Rows(0)
        Dim Reporte As New ReportDocument
        Reporte.Load(rAlmacen("Ruta de reportes").ToString.Trim & IIf(NombreDelReporte.Trim = "", ReportePredeterminado, NombreDelReporte.Trim))
        Reporte.SetDataSource(dsFactura)

        Dim ArchivoPDF As String = rAlmacen("Ruta archivo de facturas PDF").ToString.Trim & rAlmacen("RFC").ToString.Trim & "_factura_" & Replace(Mid(rComprobante("fecha").ToString.Trim, 1, 10), "-", "") & "_" & rComprobante("serie").ToString.Trim & rComprobante("folio").ToString.Trim & ".pdf"
        Reporte.ExportToDisk(ExportFormatType.PortableDocFormat, ArchivoPDF)
        Try
            ' El visor de PDF del sistema, por xdg-open: en Mono 6, Process.Start(ArchivoPDF) no se lo pasa. Recibe la ruta con
            ' "/" por el "\" de la carpeta del selector de carpetas, que Mono lee como separador y xdg-open no.
            Process.Start("xdg-open", """" & ArchivoPDF.Replace("\"c, IO.Path.DirectorySeparatorChar) & """")
        Catch ex As Exception
            MsgBox("Se genero la factura en [" & ArchivoPDF & "] pero no se pudo mostrar: " & ex.Message, MsgBoxStyle.Information, "FACTURA")
        End Try
    End Sub

    Private Sub AgregarTabla(ByVal ds As DataSet, ByVal Nombre As String, ByVal rsDatos As SqlDataReader)
        Dim Tabla As New DataTable(Nombre)
        Tabla.Load(rsDatos)
        rsDatos.Close()
        ds.Tables.Add(Tabla)
    End Sub

End Class
