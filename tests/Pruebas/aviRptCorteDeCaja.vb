Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

''' <summary>
''' Corte de caja (aviRptCorteDeCaja), desde el menú Reportes: con la tienda, la caja y la fecha elegidas
''' arma las tablas del reporte (DSCorteDeCaja) y se las entrega al visor. Cada prueba usa su propia tienda y su
''' propio día; el archivo del reporte se busca en la ruta de reportes de la tienda de la configuración: la carpeta del
''' programa, con las plantillas de Reportes/.
''' </summary>
Public Class PruebasCorteDeCaja

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Plantillas As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>La tienda de la configuración con la carpeta de reportes y el prefijo dados.</summary>
    Private Shared Sub Reportes(Ruta As String, Prefijo As String)
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", CInt(Ajustes("Almacen")))
        ValorDe("UPDATE AVI002ALM SET [Ruta de reportes] = @p1, Prefijo = @p2 WHERE Almacen = @p0", CInt(Ajustes("Almacen")), Ruta, Prefijo)
    End Sub

    ''' <summary>
    ''' Un día de la caja 1 de la tienda Almacen: fondo 500 más un incremento de 100; venta 1 (10:00, 300) pagada con 250 en
    ''' efectivo y 100 en una tarjeta, cambio 50; venta 2 (11:00, 1000) a crédito con 200 de enganche y un abono programado;
    ''' venta 3 (12:00, 80) cancelada; un abono de 150 en efectivo (13:00) a la venta 4, a crédito del día anterior; un vale de
    ''' caja de 30 (14:00).
    ''' </summary>
    Private Shared Sub PrepararElDia(Almacen As Integer, Fecha As Date)
        Dim F = Format(Fecha, "yyyy-MM-dd"), FV = Format(Fecha, "yyyy/MM/dd"), Anterior = Format(Fecha.AddDays(-1), "yyyy/MM/dd")
        For Each Tabla In {"AVI002ALM", "AVI003CAJ", "AVI003EDC", "AVI028V01", "AVI025PAG", "AVI025DOC", "AVI003VDC"}
            ValorDe("DELETE FROM " & Tabla & " WHERE Almacen = @p0", Almacen)
        Next
        ValorDe("INSERT INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen, "Corte " & Almacen)
        ValorDe("INSERT INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, 1)", Almacen)
        ValorDe("INSERT IGNORE INTO AVI023CLI (Cliente, Nombre) VALUES (61, 'Cliente del corte')")
        ValorDe("INSERT INTO AVI003EDC (Almacen, Caja, [Fecha de operacion], [Hora de operacion], [Efectivo al iniciar el dia], " &
                "[Hora de incremento 1], [Importe de incremento 1]) VALUES (@p0, 1, @p1, '08:00:00', 500, '09:30:00', 100)", Almacen, F)
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Venta a credito], " &
                "[Global de importe de venta], [Venta cancelada]) VALUES (@p0, 1, 1, @p1, '10:00:00', 61, 0, 300, 0), " &
                "(@p0, 1, 2, @p1, '11:00:00', 61, 1, 1000, 0), (@p0, 1, 3, @p1, '12:00:00', 61, 0, 80, 1), " &
                "(@p0, 1, 4, @p2, '12:00:00', 61, 1, 400, 0)", Almacen, FV, Anterior)
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], [Cambio entregado], Importe, " &
                "[Importe en documentos], [Fecha programada], [Fecha del pago], [Hora del pago]) VALUES " &
                "(@p0, 1, 1, 0, 300, 350, 50, 250, 100, NULL, NULL, NULL), (@p0, 1, 2, 0, 1000, 200, 0, 200, 0, NULL, NULL, NULL), " &
                "(@p0, 1, 2, 1, 400, 0, 0, 0, 0, '2030-01-01', NULL, NULL), (@p0, 1, 3, 0, 80, 80, 0, 80, 0, NULL, NULL, NULL), " &
                "(@p0, 1, 4, 1, 150, 150, 0, 150, 0, @p1, @p1, '13:00:00')", Almacen, F)
        ValorDe("INSERT INTO AVI025DOC (Almacen, Caja, Operacion, Consecutivo, Secuencia, FormaDePago, Institucion, Documento, Valor) " &
                "VALUES (@p0, 1, 1, 0, 1, '04', 'Banco del corte', '4321', 100)", Almacen)
        ValorDe("INSERT INTO AVI003VDC (Almacen, Caja, [Vale de caja], [Nombre del cliente], Concepto, Valor, Fecha, Hora) " &
                "VALUES (@p0, 1, 1, 'Cliente del corte', 'Devolucion', 30, @p1, '14:00:00')", Almacen, F)
    End Sub

    ''' <summary>Abre el corte desde el menú y elige la tienda Almacen, la caja 1 y la fecha, como lo haría una persona.</summary>
    Private Shared Function Abrir(Almacen As Integer, Fecha As Date) As Control
        Dim uc = AbrirDesdeElMenu("Reportes", "Corte de caja")
        Dim Almacenes = Ctl(Of ComboBox)(uc, "cmbAlmacenes")
        Almacenes.SelectedIndex = Almacenes.FindStringExact("Corte " & Almacen)
        Ctl(Of ComboBox)(uc, "cmbCajas").SelectedIndex = 0
        Ctl(Of DateTimePicker)(uc, "dtpFecha").Value = Fecha
        Return uc
    End Function

    ''' <summary>El reporte que recibió el visor.</summary>
    Private Shared Function Reporte(uc As Control) As ReportDocument
        Return CType(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument)
    End Function

    ''' <summary>Los renglones de la tabla que recibió el subreporte, como texto "columna=valor; ...", solo las columnas dadas.</summary>
    Private Shared Function Renglones(uc As Control, Subreporte As String, ParamArray Columnas() As String) As String()
        Dim Tabla = CType(Reporte(uc).Subreports(Subreporte).Datos, DataTable)
        Return Tabla.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("; ", Columnas.Select(Function(c) c & "=" & Convert.ToString(r(c), Globalization.CultureInfo.InvariantCulture)))).ToArray()
    End Function

    <Fact>
    Public Sub EntregaAlVisorLasTablasDelCorteDelDia()
        Reportes(Plantillas, "")
        PrepararElDia(611, #2003-04-10#)
        Dim uc = Abrir(611, #2003-04-10#)
        Ctl(Of DateTimePicker)(uc, "dtpHoraDesde").Checked = False
        Pulsar(uc, "btnGenerar")

        Assert.Empty(Mensajes)
        Assert.Equal(IO.Path.Combine(Plantillas, "rptCorteDeCaja.rpt"), Reporte(uc).Nombre)
        Assert.Equal({"RptEncabezado01.rpt", "RptEncabezado.rpt", "rptCCFondoDeCaja", "rptCCDetalleDePagos", "rptCCAbonosACreditos",
                      "rptCCValesDeCaja", "rptCCDetalleDeDocumentos", "rptCCTicketsCancelados", "rptCCEfectivoAEntregar"},
                     Reporte(uc).Subreports.Select(Function(s) s.Nombre))
        Assert.Equal({"Nombre=Corte 611"}, Renglones(uc, "RptEncabezado.rpt", "Nombre"))
        Assert.Equal({"Fondo=500.00; Incremento1=100.00; Total=600.00"}, Renglones(uc, "rptCCFondoDeCaja", "Fondo", "Incremento1", "Total"))
        ' Sin horas marcadas entra el día entero; la venta cancelada va aparte y no cuenta.
        Assert.Equal({"Operacion=1; TotalEfectivo=200.00; TotalDocumentos=100.00; TotalCredito=0.00",
                      "Operacion=2; TotalEfectivo=200.00; TotalDocumentos=0.00; TotalCredito=800.00"},
                     Renglones(uc, "rptCCDetalleDePagos", "Operacion", "TotalEfectivo", "TotalDocumentos", "TotalCredito"))
        Assert.Equal({"Operacion=4; Consecutivo=1; TotalEfectivo=150.00"}, Renglones(uc, "rptCCAbonosACreditos", "Operacion", "Consecutivo", "TotalEfectivo"))
        Assert.Equal({"Concepto=Devolucion; Valor=30.00"}, Renglones(uc, "rptCCValesDeCaja", "Concepto", "Valor"))
        Assert.Equal({"FormaDePago=04; Documento=4321; Valor=100.00"}, Renglones(uc, "rptCCDetalleDeDocumentos", "FormaDePago", "Documento", "Valor"))
        Assert.Equal({"Operacion=3; TotalImporteDeVenta=80.00"}, Renglones(uc, "rptCCTicketsCancelados", "Operacion", "TotalImporteDeVenta"))
        ' Fondo 600 + efectivo de ventas 400 + efectivo de abonos 150 - vales de caja 30.
        Assert.Equal({"EfectivoDeVentas=400.00; EfectivoDeAbonos=150.00; Documentos=100.00; EfectivoAEntregar=1120.00"},
                     Renglones(uc, "rptCCEfectivoAEntregar", "EfectivoDeVentas", "EfectivoDeAbonos", "Documentos", "EfectivoAEntregar"))
    End Sub

    <Fact>
    Public Sub ConLasHorasMarcadasSoloCuentaLoDeEseLapso()
        Reportes(Plantillas, "")
        PrepararElDia(612, #2003-04-11#)
        Dim uc = Abrir(612, #2003-04-11#)
        ' Al marcar la hora de inicio se marca también la de fin.
        Dim Desde = Ctl(Of DateTimePicker)(uc, "dtpHoraDesde"), Hasta = Ctl(Of DateTimePicker)(uc, "dtpHoraHasta")
        Desde.Checked = True
        Desde.Value = Desde.Value.Date.AddHours(10.5)
        Hasta.Value = Hasta.Value.Date.AddHours(13.5)
        Assert.True(Hasta.Checked)
        Pulsar(uc, "btnGenerar")

        Assert.Equal({"Operacion=2"}, Renglones(uc, "rptCCDetalleDePagos", "Operacion"))
        Assert.Equal({"Operacion=4"}, Renglones(uc, "rptCCAbonosACreditos", "Operacion"))
        Assert.Empty(Renglones(uc, "rptCCValesDeCaja", "Valor"))
        Assert.Equal({"EfectivoAEntregar=950.00"}, Renglones(uc, "rptCCEfectivoAEntregar", "EfectivoAEntregar"))
    End Sub

    <Fact>
    Public Sub UsaElReporteConPrefijoYAvisaSiFaltaElArchivoOLaCaja()
        PrepararElDia(613, #2003-04-12#)

        ' El archivo con el prefijo de la tienda gana al simple.
        Reportes(Plantillas, "B")
        IO.File.WriteAllText(IO.Path.Combine(Plantillas, "BrptCorteDeCaja.rpt"), "")
        Dim uc = Abrir(613, #2003-04-12#)
        Pulsar(uc, "btnGenerar")
        IO.File.Delete(IO.Path.Combine(Plantillas, "BrptCorteDeCaja.rpt"))
        Assert.Equal(IO.Path.Combine(Plantillas, "BrptCorteDeCaja.rpt"), Reporte(uc).Nombre)

        ' Sin ningún archivo no se genera.
        Reportes(IO.Path.Combine(Plantillas, "vacia"), "B")
        uc = Abrir(613, #2003-04-12#)
        Pulsar(uc, "btnGenerar")
        Assert.Null(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource)
        Assert.Equal({"No se encuentra el archivo necesario para generar el reporte alfabetico."}, Mensajes)

        ' La tienda basta para habilitar Generar; sin caja avisa.
        Reportes(Plantillas, "")
        uc = Abrir(613, #2003-04-12#)
        Pulsar(uc, "btnBorrarCaja")
        Assert.False(Ctl(Of ComboBox)(uc, "cmbCajeros").Enabled)
        Pulsar(uc, "btnGenerar")
        Assert.Null(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource)
        Assert.Equal({"No ha seleccionado la caja necesaria para generar el reporte."}, Mensajes)
    End Sub

    <Fact>
    Public Sub UnaTiendaSinCajasNoConservaLasCajasDeLaAnterior()
        Reportes(Plantillas, "")
        PrepararElDia(614, #2003-04-13#)
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (615, 'Corte 615')")
        Dim uc = Abrir(614, #2003-04-13#)
        Dim Almacenes = Ctl(Of ComboBox)(uc, "cmbAlmacenes")
        Almacenes.SelectedIndex = Almacenes.FindStringExact("Corte 615")

        Assert.Equal(0, Ctl(Of ComboBox)(uc, "cmbCajas").Items.Count)
        Pulsar(uc, "btnGenerar")
        Assert.Null(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource)
        Assert.Equal({"No ha seleccionado la caja necesaria para generar el reporte."}, Mensajes)
    End Sub

End Class
