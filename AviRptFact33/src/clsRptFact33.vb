Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO.Compression

''' <summary>
''' Representación impresa de la factura CFDI 3.3 de una venta: junta los datos que quedaron grabados
''' del comprobante (encabezado, conceptos, impuestos, timbre y, si se pide, la addenda) con los del
''' almacen emisor, se los entrega al reporte y lo exporta a PDF en la carpeta de facturas PDF del
''' almacen con el nombre del XML (RFC_factura_aaaammdd_SerieFolio.pdf).
''' </summary>
Public Class clsRptFact33

    Private Const ReportePredeterminado As String = "rptFactura33.rpt"

    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oMantCFDI33 As New evdeRia.clsMantCFDI33

    ''' <summary>
    ''' Si GenerarReporteDeFactura33 muestra el PDF que genera: la reimpresión (aviReimprimirFactura) lo pide; el timbrado (clsFactura) solo pide su nombre
    ''' y su ruta.
    ''' </summary>
    Public Property MostrarPDF As Boolean

    ''' <summary>
    ''' Genera el PDF de la factura. NombreDelReporte vacio usa rptFactura33.rpt de la ruta de reportes
    ''' del almacen; IncluirAddenda no vacio agrega la addenda. Devuelve el nombre y la ruta del PDF, o
    ''' ambos vacios cuando el comprobante no esta grabado.
    ''' </summary>
    Public Sub GenerarReporteDeFactura33(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal NombreDelReporte As String, ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String)
        Dim dsFactura As New DataSet("Factura33")

        NombrePDF = ""
        ArchivoPDF = ""
        AgregarTabla(dsFactura, "Almacen", oMantAlmacenes.ConsultaDatosAlmacen(BDD, SRV, Almacen))
        AgregarTabla(dsFactura, "Comprobante", oMantCFDI33.ConsultaDatosComprobante33ACOC(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Conceptos", oMantCFDI33.ConsultaDatosConcepto33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Impuestos", oMantCFDI33.ConsultaDatosImpuestosTR33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        AgregarTabla(dsFactura, "Complemento", oMantCFDI33.ConsultaDatoComplemento33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        If IncluirAddenda > "" Then
            AgregarTabla(dsFactura, "Addenda", oMantCFDI33.ConsultaDatoAdendas33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        End If
        If dsFactura.Tables("Almacen").Rows.Count = 0 OrElse dsFactura.Tables("Comprobante").Rows.Count = 0 Then Exit Sub

        Dim rAlmacen As DataRow = dsFactura.Tables("Almacen").Rows(0)
        Dim rComprobante As DataRow = dsFactura.Tables("Comprobante").Rows(0)
        Dim Reporte As New ReportDocument
        Reporte.Load(rAlmacen("Ruta de reportes").ToString.Trim & IIf(NombreDelReporte.Trim = "", ReportePredeterminado, NombreDelReporte.Trim))
        Reporte.SetDataSource(dsFactura)

        NombrePDF = rAlmacen("RFC").ToString.Trim & "_factura_" & Replace(Mid(rComprobante("fecha").ToString.Trim, 1, 10), "-", "") & "_" & rComprobante("serie").ToString.Trim & rComprobante("folio").ToString.Trim & ".pdf"
        ArchivoPDF = rAlmacen("Ruta archivo de facturas PDF").ToString.Trim & NombrePDF
        Reporte.ExportToDisk(ExportFormatType.PortableDocFormat, ArchivoPDF)
        If MostrarPDF Then MostrarPDFDeFacturas33(rAlmacen("Ruta archivo de facturas PDF").ToString.Trim, NombrePDF)
    End Sub

    ''' <summary>
    ''' Deja en la carpeta de facturas PDF del almacen el PDF y el XML que se grabaron de la factura,
    ''' juntos en un ZIP. DesdeOVentas queda en 1 cuando habia un PDF grabado (se muestra ese), y en 0
    ''' cuando no (hay que generar el reporte).
    ''' </summary>
    Public Sub DescargarArchivosDeFacturas33(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByRef DesdeOVentas As Integer, ByRef RutaDelArchivo As String, ByRef NumeroDeVenta As Integer, ByRef ArchivoZIP As String)
        DesdeOVentas = 0
        Dim rsAlmacen As SqlDataReader = oMantAlmacenes.ConsultaDatosAlmacen(BDD, SRV, Almacen)
        If rsAlmacen.Read() Then RutaDelArchivo = rsAlmacen("Ruta archivo de facturas PDF").ToString.Trim
        rsAlmacen.Close()

        Using Conexion As New SqlConnection(CadenaDeConexion(SRV, BDD)), Comando As New SqlCommand("sp_DatosFacturaPDFyXML", Conexion)
            Comando.CommandType = CommandType.StoredProcedure
            Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
            Conexion.Open()
            Using rsArchivos As SqlDataReader = Comando.ExecuteReader()
                If rsArchivos.Read() AndAlso Not IsDBNull(rsArchivos("FacturaPDF")) Then
                    ArchivoZIP = Path.ChangeExtension(rsArchivos("NombrePDF").ToString.Trim, ".zip")
                    If File.Exists(RutaDelArchivo & ArchivoZIP) Then File.Delete(RutaDelArchivo & ArchivoZIP)
                    Using Zip As ZipArchive = ZipFile.Open(RutaDelArchivo & ArchivoZIP, ZipArchiveMode.Create)
                        For Each Campo As String In {"PDF", "XML"}
                            If Not IsDBNull(rsArchivos("Factura" & Campo)) Then
                                Dim Contenido As Byte() = rsArchivos("Factura" & Campo)
                                File.WriteAllBytes(RutaDelArchivo & rsArchivos("Nombre" & Campo).ToString.Trim, Contenido)
                                Using Entrada As Stream = Zip.CreateEntry(rsArchivos("Nombre" & Campo).ToString.Trim).Open()
                                    Entrada.Write(Contenido, 0, Contenido.Length)
                                End Using
                            End If
                        Next
                    End Using
                    DesdeOVentas = 1
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Abre con el visor de PDF del sistema el PDF que DescargarArchivosDeFacturas33 dejo junto a su ZIP (o el que genero
    ''' GenerarReporteDeFactura33 o clsRptFact33PPD). Lo abre xdg-open: en Mono 6, Process.Start(ArchivoPDF) no se lo pasa.
    ''' xdg-open recibe la ruta con "/" por el "\" de la carpeta del selector de carpetas, que Mono lee como separador y él no.
    ''' </summary>
    Public Sub MostrarPDFDeFacturas33(ByVal RutaDelArchivo As String, ByVal ArchivoZIP As String)
        Dim ArchivoPDF As String = RutaDelArchivo & Path.ChangeExtension(ArchivoZIP, ".pdf")
        If File.Exists(ArchivoPDF) Then
            Try
                Process.Start("xdg-open", """" & ArchivoPDF.Replace("\"c, IO.Path.DirectorySeparatorChar) & """")
            Catch ex As Exception
                MsgBox("La factura quedo en [" & ArchivoPDF & "] pero no se pudo mostrar: " & ex.Message, MsgBoxStyle.Information, "FACTURA")
            End Try
        End If
    End Sub

    Private Sub AgregarTabla(ByVal ds As DataSet, ByVal Nombre As String, ByVal rsDatos As SqlDataReader)
        Dim Tabla As New DataTable(Nombre)
        Tabla.Load(rsDatos)
        rsDatos.Close()
        ds.Tables.Add(Tabla)
    End Sub

    Private Function CadenaDeConexion(ByVal SRV As String, ByVal BDD As String) As String
        Dim Ajustes = System.Configuration.ConfigurationManager.AppSettings
        Return "Data Source=" & SRV & ";Initial Catalog=" & BDD & ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL")
    End Function

End Class
