Imports System.Data.SqlClient

''' <summary>
''' Representación impresa del comprobante de pago CFDI 3.3 (complemento de pagos 1.0) de un abono a
''' un credito: los datos del credito, del pago y de los documentos que salda, del almacen emisor y del
''' cliente, entregados al reporte y exportados a PDF en la carpeta de facturas PDF del almacen.
''' </summary>
Public Class clsRptFact33PPD

    Private Const ReportePredeterminado As String = "rptFactura33PPD.rpt"

    Private oFacturar As New evdeRia.clsFacturacion
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes

    ''' <summary>
    ''' Si GenerarReporteDeFactura33PPD muestra el PDF que genera: la reimpresión (aviReimprimirFactura) lo pide; el timbrado (clsFactura) solo pide
    ''' su nombre y su ruta.
    ''' </summary>
    Public Property MostrarPDF As Boolean

    ''' <summary>
    ''' Genera el PDF del pago NumeroDeAbono del credito; NombreDelReporte vacio usa rptFactura33PPD.rpt
    ''' de la ruta de reportes del almacen. Cliente y NumeroDePago van en el encabezado del reporte.
    ''' Devuelve el nombre y la ruta del PDF, vacios cuando el credito o su almacen no existen.
    ''' </summary>
    Public Sub GenerarReporteDeFactura33PPD(ByVal SRV As String, ByVal BDD As String, ByVal Cliente As Integer, ByVal NumeroDePago As Integer, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal NombreDelReporte As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String)
        NombrePDF = ""
        ArchivoPDF = ""
        Dim dsPago As DataSet = oFacturar.DSDatosParaFacturar33PPD(BDD, SRV, Credito, NumeroDeAbono)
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
        If MostrarPDF Then Call New AviRptFact33.clsRptFact33().MostrarPDFDeFacturas33(rAlmacen("Ruta archivo de facturas PDF").ToString.Trim, NombrePDF)
    End Sub

    ''' <summary>
    ''' Deja en la carpeta de facturas PDF del almacen del credito el PDF y el XML que se grabaron de
    ''' sus comprobantes de pago (NumeroDePago = 0, todos; si no, el de ese abono).
    ''' </summary>
    Public Sub DescargarArchivosDeFacturas33PPD(ByVal SRV As String, ByVal BDD As String, ByVal Credito As Integer, ByVal NumeroDePago As Integer)
        Dim dsPago As DataSet = oFacturar.DSDatosParaFacturar33PPD(BDD, SRV, Credito, NumeroDePago)
        If dsPago.Tables("Almacen") Is Nothing OrElse dsPago.Tables("Almacen").Rows.Count = 0 Then Exit Sub
        Dim Ruta As String = dsPago.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim

        Dim Ajustes = System.Configuration.ConfigurationManager.AppSettings
        Using Conexion As New SqlConnection("Data Source=" & SRV & ";Initial Catalog=" & BDD & ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL")),
              Comando As New SqlCommand("sp_DatosFacturaPDFyXMLPPD", Conexion)
            Comando.CommandType = CommandType.StoredProcedure
            Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
            Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDePago
            Conexion.Open()
            Using rsArchivos As SqlDataReader = Comando.ExecuteReader()
                While rsArchivos.Read()
                    For Each Campo As String In {"PDF", "XML"}
                        If Not IsDBNull(rsArchivos("Factura" & Campo)) Then
                            File.WriteAllBytes(Ruta & rsArchivos("Nombre" & Campo).ToString.Trim, rsArchivos("Factura" & Campo))
                        End If
                    Next
                End While
            End Using
        End Using
    End Sub

End Class
