Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Reporte de compras (aviRptDeCompras), desde el menú Reportes: las cuentas por pagar de los proveedores 3301 y
''' 3302 en días propios de 2033; la plantilla del reporte es la de Reportes/, en la carpeta del programa, que la tienda
''' de la configuración tiene como ruta de reportes.
''' </summary>
Public Class PruebasRptDeCompras

    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))
    Private Shared ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>La tienda (prefijo "C") con la carpeta de las plantillas, y los proveedores 3301 y 3302.</summary>
    Private Shared Sub PrepararTienda()
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("UPDATE AVI002ALM SET Prefijo = 'C', [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, Carpeta)
        ValorDe("INSERT IGNORE INTO AVI014PRV (Proveedor, Nombre) VALUES (3301, 'Papelera 033'), (3302, 'Abarrotes 033')")
    End Sub

    ''' <summary>Una cuenta por pagar (compra) de 100 más 16 de impuestos.</summary>
    Private Shared Sub Compra(Proveedor As Integer, Cuenta As Integer, Fecha As String)
        ValorDe("REPLACE INTO AVI045CXP (Proveedor, Cuenta, Almacen, Fecha, Nota, [Sub total], [Impuestos trasladados], [Total a pagar]) " &
                "VALUES (@p0, @p1, @p2, @p3, @p1, 100, 16, 116)", Proveedor, Cuenta, Almacen, Fecha)
    End Sub

    Private Shared Function Abrir(Desde As Date, Hasta As Date) As Control
        Dim uc = AbrirDesdeElMenu("Reportes", "Compras")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = Desde
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = Hasta
        Return uc
    End Function

    ''' <summary>El reporte que recibió el visor.</summary>
    Private Shared Function Reporte(uc As Control) As ReportDocument
        Return CType(Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument)
    End Function

    ''' <summary>Genera el reporte y devuelve "proveedor/cuenta" de cada renglón de su tabla Reporte.</summary>
    Private Shared Function Generar(uc As Control) As String()
        Pulsar(uc, "btnGenerar")
        Return CType(Reporte(uc).Datos, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) $"{r("Proveedor")}/{r("Cuenta")}").ToArray()
    End Function

    <Fact>
    Public Sub GeneraLasComprasDelPeriodoConLaPlantillaDeLaTienda()
        PrepararTienda()
        Compra(3301, 1, "2033-04-01")
        Compra(3302, 1, "2033-04-02")
        Compra(3301, 2, "2033-04-03")
        Dim uc = Abrir(#2033-04-01#, #2033-04-02#)

        Assert.Equal({"3301/1", "3302/1"}, Generar(uc))
        Dim Rpt = Reporte(uc)
        Assert.Equal(IO.Path.Combine(Carpeta, "rpt40c01.rpt"), Rpt.Nombre)
        Dim Renglon = CType(Rpt.Datos, DataTable).Rows(1)
        Assert.Equal("Reporte", CType(Rpt.Datos, DataTable).TableName)
        Assert.Equal("Abarrotes 033", Renglon("Nombre"))
        Assert.Equal(116D, CDec(Renglon("Total a pagar")))

        ' La plantilla con el prefijo de la tienda gana a la general.
        IO.File.WriteAllText(IO.Path.Combine(Carpeta, "Crpt40c01.rpt"), "")
        Generar(uc)
        IO.File.Delete(IO.Path.Combine(Carpeta, "Crpt40c01.rpt"))
        Assert.Equal(IO.Path.Combine(Carpeta, "Crpt40c01.rpt"), Reporte(uc).Nombre)
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub FiltraPorElProveedorElegidoHastaQueSeBorra()
        PrepararTienda()
        Compra(3301, 11, "2033-05-01")
        Compra(3302, 11, "2033-05-01")
        Compra(3301, 12, "2033-05-02")
        Dim uc = Abrir(#2033-05-01#, #2033-05-02#)
        Dim Proveedores = Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboProveedores")

        Proveedores.SelectedIndex = Proveedores.FindStringExact("Papelera 033")
        Assert.Equal({"3301/11", "3301/12"}, Generar(uc))
        Pulsar(uc, "BtnBorrarProveedor")
        Assert.Equal({"3302/11", "3301/11", "3301/12"}, Generar(uc))
    End Sub

    <Fact>
    Public Sub NoGeneraSinPlantillaNiConLasFechasAlReves()
        PrepararTienda()
        Dim uc = Abrir(#2033-07-02#, #2033-07-01#)
        Pulsar(uc, "btnGenerar")
        Assert.Equal({"La fecha de inicio no puede ser mayor que la fecha de fin"}, Mensajes)

        ValorDe("UPDATE AVI002ALM SET [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, IO.Path.Combine(Carpeta, "vacia"))
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #2033-07-01#
        Pulsar(uc, "btnGenerar")
        Assert.Null(Reporte(uc))
        Assert.Contains("No se encuentra el archivo necesario para generar el reporte alfabetico.", Mensajes)

        ' Una tienda sin renglón no tiene ruta de reportes: la plantilla se busca en la carpeta en que corre el programa.
        IO.Directory.SetCurrentDirectory(Carpeta)
        CType(uc, aviRptDeCompras.ucRptDeCompras).Almacen = 3399
        Pulsar(uc, "btnGenerar")
        Assert.Equal("rpt40c01.rpt", Reporte(uc).Nombre)
    End Sub

End Class
