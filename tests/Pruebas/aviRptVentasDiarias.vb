Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Reporte de ventas diarias (aviRptVentasDiarias), desde el menú Reportes. Las ventas de cada prueba son de la
''' tienda de la configuración en días propios de 2003; la plantilla del reporte es la de Reportes/, en la carpeta del
''' programa, que la tienda tiene como ruta de reportes.
''' </summary>
Public Class PruebasRptVentasDiarias

    ''' <summary>
    ''' The store number comes from the Almacen app setting, so CInt throws if it is missing. Every
    ''' helper and test in this class writes to and filters on this one store.
    ''' </summary>
    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))
    ''' <summary>
    ''' This is the program folder. PrepararTienda sets it as the store's report path, so the report
    ''' templates are looked up here, and the expected template paths below are built from it.
    ''' </summary>
    Private Shared ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>La tienda (prefijo "V") con la carpeta de las plantillas, sus cajas 1 y 2, y los clientes 1401 y 1402.</summary>
    Private Shared Sub PrepararTienda()
        ' The FROM DUAL ... WHERE NOT EXISTS form inserts the general row only when the table is
        ' empty, so the setup can run before every test.
        ValorDe("INSERT INTO AVI001GEN ([Permitir seleccionar almacen]) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM AVI001GEN)")
        ' INSERT IGNORE keeps an existing row. The UPDATE that follows then resets the prefix and
        ' report path on every run, which undoes a path left pointing at the "vacia" folder.
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("UPDATE AVI002ALM SET Prefijo = 'V', [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, Carpeta)
        ' Both registers are needed because the register filter test selects "Caja numero: 002".
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, 1), (@p0, 2)", Almacen)
        ' The name "Cliente uno 014" is what the search dialog looks for in the client filter
        ' test.
        ValorDe("INSERT IGNORE INTO AVI023CLI (Cliente, Nombre) VALUES (1401, 'Cliente uno 014'), (1402, 'Cliente dos 014')")
    End Sub

    ''' <summary>Una venta de 100 más 16 de impuestos; Factura 0 es una venta sin facturar.</summary>
    Private Shared Sub Venta(Tienda As Integer, Caja As Integer, Operacion As Long, Fecha As String, Cliente As Integer, Factura As Integer)
        ' REPLACE lets a rerun reuse the same operation numbers. Each sale totals 100 + 16 = 116,
        ' which is the value checked in the report's Total column. Fecha is passed as a
        ' "yyyy/MM/dd" string.
        ValorDe("REPLACE INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Numero de Factura], " &
                "[Global de importe de venta], [Total de impuestos trasladados]) VALUES (@p0, @p1, @p2, @p3, '10:00:00', @p4, @p5, 100, 16)",
                Tienda, Caja, Operacion, Fecha, Cliente, Factura)
    End Sub

    ''' <summary>
    ''' Opens the form from the menu and sets both date pickers before anything is generated, so
    ''' each test starts on its own days of 2003.
    ''' </summary>
    Private Shared Function Abrir(Desde As Date, Hasta As Date) As Control
        Dim uc = AbrirDesdeElMenu("Reportes", "Ventas diarias")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = Desde
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = Hasta
        Return uc
    End Function

    ''' <summary>El reporte que recibió el visor.</summary>
    Private Shared Function Reporte(uc As Control) As ReportDocument
        ' When nothing has been generated the viewer has no source, so this returns Nothing, which
        ' the failure test asserts.
        Return CType(Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument)
    End Function

    ''' <summary>Genera el reporte y devuelve las operaciones de su tabla Reporte.</summary>
    Private Shared Function Generar(uc As Control) As Long()
        Pulsar(uc, "btnGenerar")
        ' Reads the Operacion column in row order, so each assertion checks both which sales were
        ' kept and their order.
        Return CType(Reporte(uc).Datos, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CLng(r("Operacion"))).ToArray()
    End Function

    <Fact>
    Public Sub GeneraLasVentasDelPeriodoConLaPlantillaDeLaTienda()
        PrepararTienda()
        ' Three sales on consecutive days; 14003 falls outside the 04-01..04-02 range. The sales
        ' mix registers 1 and 2 and invoiced and uninvoiced sales, so the default filters must
        ' keep all of them.
        Venta(Almacen, 1, 14001, "2003/04/01", 1401, 0)
        Venta(Almacen, 2, 14002, "2003/04/02", 1402, 7)
        Venta(Almacen, 1, 14003, "2003/04/03", 1401, 0)
        Dim uc = Abrir(#2003-04-01#, #2003-04-02#)

        Assert.Equal({14001L, 14002L}, Generar(uc))
        Dim Rpt = Reporte(uc)
        Assert.Equal(IO.Path.Combine(Carpeta, "rpt028rvd.rpt"), Rpt.Nombre)
        ' Row 1 is sale 14002, and its Total of 116 is 100 + 16.
        Assert.Equal(116D, CDec(CType(Rpt.Datos, DataTable).Rows(1)("Total")))
        ' The first subreport carries an "Encabezado" table whose first row holds the configured
        ' store.
        Dim Encabezado = CType(Rpt.Subreports(0).Datos, DataTable)
        Assert.Equal("Encabezado", Encabezado.TableName)
        Assert.Equal(Almacen, CInt(Encabezado.Rows(0)("Almacen")))

        ' La plantilla con el prefijo de la tienda gana a la general.
        IO.File.WriteAllText(IO.Path.Combine(Carpeta, "Vrpt028rvd.rpt"), "")
        ' The empty file named with the store prefix "V" exists only during this generation. It is
        ' deleted before the assertion so a failure cannot leave it behind for other tests.
        Generar(uc)
        IO.File.Delete(IO.Path.Combine(Carpeta, "Vrpt028rvd.rpt"))
        Assert.Equal(IO.Path.Combine(Carpeta, "Vrpt028rvd.rpt"), Reporte(uc).Nombre)
        ' None of the generations, including the one with the empty template, may show a message.
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub FiltraPorFacturaYPorElClienteBuscado()
        PrepararTienda()
        ' All three sales fall on the same day. Only 14011 is uninvoiced; 14011 and 14013 belong
        ' to client 1401.
        Venta(Almacen, 1, 14011, "2003/05/01", 1401, 0)
        Venta(Almacen, 1, 14012, "2003/05/01", 1402, 8)
        Venta(Almacen, 2, 14013, "2003/05/01", 1401, 9)
        Dim uc = Abrir(#2003-05-01#, #2003-05-01#)

        Ctl(Of RadioButton)(uc, "rbtnFacturadas").Checked = True
        Assert.Equal({14012L, 14013L}, Generar(uc))
        Ctl(Of RadioButton)(uc, "rbtnNoFacturadas").Checked = True
        Assert.Equal({14011L}, Generar(uc))

        Ctl(Of RadioButton)(uc, "rbtnTodas").Checked = True
        ' The handler is registered before btnBuscarCliente is pressed because the search dialog
        ' opens during that click.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", "Cliente uno 014")
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscarCliente")
        Assert.Equal("Cliente uno 014", Ctl(Of TextBox)(uc, "txtNombreDelCliente").Text)
        ' With "all" selected and client 1401 chosen, the report keeps that client's uninvoiced
        ' 14011 and invoiced 14013.
        Assert.Equal({14011L, 14013L}, Generar(uc))
    End Sub

    <Fact>
    Public Sub FiltraPorCajaHastaQueSeBorraOSeCambiaDeTienda()
        PrepararTienda()
        ' Allowing store selection makes cmbAlmacenes usable for the switch to store 1499.
        ValorDe("UPDATE AVI001GEN SET [Permitir seleccionar almacen] = 1")
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (1499, 'Tienda 014')")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (1499, 1)")
        Venta(Almacen, 1, 14021, "2003/06/01", 1401, 0)
        Venta(Almacen, 2, 14022, "2003/06/01", 1401, 0)
        ' This sale belongs to the second store, so it appears only after that store is selected.
        Venta(1499, 1, 14023, "2003/06/01", 1401, 0)
        Dim uc = Abrir(#2003-06-01#, #2003-06-01#)
        Dim Cajas = Ctl(Of ComboBox)(uc, "cmbCajas")

        Cajas.SelectedIndex = Cajas.Items.IndexOf("Caja numero: 002")
        Assert.Equal({14022L}, Generar(uc))
        ' Clearing the register brings back sales from both registers.
        Pulsar(uc, "BtnBorrarCaja")
        Assert.Equal({14021L, 14022L}, Generar(uc))

        ' La caja elegida en una tienda no filtra el reporte de otra.
        Cajas.SelectedIndex = Cajas.Items.IndexOf("Caja numero: 002")
        Dim Tiendas = Ctl(Of ComboBox)(uc, "cmbAlmacenes")
        ' Register 2 stays selected in the combo, yet the other store's report shows its register
        ' 1 sale 14023.
        Tiendas.SelectedIndex = Tiendas.Items.IndexOf("Tienda 014")
        Assert.Equal({14023L}, Generar(uc))
    End Sub

    <Fact>
    Public Sub NoGeneraSinPlantillaNiConLasFechasAlReves()
        PrepararTienda()
        ' The range starts after it ends, which produces the first expected message and no report.
        Dim uc = Abrir(#2003-07-02#, #2003-07-01#)
        Pulsar(uc, "btnGenerar")
        ' The report path now points to a folder without templates, which produces the second
        ' message.
        ValorDe("UPDATE AVI002ALM SET [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, IO.Path.Combine(Carpeta, "vacia"))
        ' Fixing the start date lets the second press get past the date check and reach the
        ' template lookup.
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #2003-07-01#
        Pulsar(uc, "btnGenerar")

        Assert.Null(Reporte(uc))
        ' After both failures the Generate button must be enabled again.
        Assert.True(Ctl(Of Button)(uc, "btnGenerar").Enabled)
        Assert.Equal({"La fecha de inicio no puede ser mayor que la fecha de fin",
                      "No se encuentra el archivo necesario para generar el reporte alfabetico."}, Mensajes)
    End Sub

End Class
