Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Reporte de existencias (belvaTra), desde el menú Reportes. Los productos de las pruebas (claves "E26...") tienen
''' existencias en la tienda de la configuración; la plantilla del reporte es la de Reportes/, en la carpeta del programa,
''' que la tienda tiene como ruta de reportes.
''' </summary>
Public Class PruebasRptExistencias

    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))
    Private Shared ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' La carpeta de las plantillas como la de la tienda; las marcas 2601 y 2602; y las existencias de cinco productos, uno de
    ''' ellos solo en otra tienda.
    ''' </summary>
    Private Shared Sub PrepararExistencias()
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("UPDATE AVI002ALM SET Prefijo = NULL, [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, Carpeta)
        ValorDe("REPLACE INTO AVI013MAR (Marca, Descripcion) VALUES (2601, 'MARCA 026 A'), (2602, 'MARCA 026 B')")
        ValorDe("REPLACE INTO AVI010PRO (Producto, Descripcion, Marca) VALUES ('E26M1', 'MAZO 026', 2601), " &
                "('E26M2', 'MACETA 026', 2602), ('E26M3', 'MOLDE 026', 2601), ('E26N1', 'NUEZ 026', 2601), ('E26N2', 'ÑAME 026', 2602)")
        ValorDe("REPLACE INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (@p0, 'E26M1', 4), (@p0, 'E26M2', 6), " &
                "(@p0, 'E26N1', 8), (@p0, 'E26N2', 1), (@p0 + 1, 'E26M3', 5)", Almacen)
    End Sub

    ''' <summary>El reporte que recibió el visor.</summary>
    Private Shared Function Reporte(uc As Control) As ReportDocument
        Return CType(Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument)
    End Function

    ''' <summary>Pulsa el botón y devuelve los productos de las pruebas de la tabla Lista, en su orden.</summary>
    Private Shared Function Generar(uc As Control, Boton As String) As String()
        Pulsar(uc, Boton)
        Dim Lista = CType(Reporte(uc).Datos, DataTable)
        Assert.Equal("Lista", Lista.TableName)
        Return Lista.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Producto"))).Where(Function(p) p.StartsWith("E26")).ToArray()
    End Function

    <Fact>
    Public Sub LaLetraDaLasExistenciasDeLaTiendaEnElOrdenElegido()
        PrepararExistencias()
        Dim uc = AbrirDesdeElMenu("Reportes", "Existencias")

        Assert.Equal({"E26M2", "E26M1"}, Generar(uc, "btnM"))
        Assert.Equal(IO.Path.Combine(Carpeta, "rpt16exi.rpt"), Reporte(uc).Nombre)
        Assert.Equal(6.0, CDbl(CType(Reporte(uc).Datos, DataTable).Select("Producto = 'E26M2'")(0)("Existencia")))
        Ctl(Of ComboBox)(uc, "cboOrden").Text = "Producto"
        Assert.Equal({"E26M1", "E26M2"}, Generar(uc, "btnM"))
        Assert.Equal({"E26N2"}, Generar(uc, "btnÑ"))
        Assert.Empty(Mensajes)

        ' Cada informe cierra el lector de la tienda: generarlo otra vez no deja conexiones abiertas.
        Dim Conexiones = Function() CLng(ValorDe("SELECT COUNT(*) FROM information_schema.PROCESSLIST"))
        Dim Antes = Conexiones()
        For i = 1 To 10
            Generar(uc, "btnM")
        Next
        Assert.InRange(Conexiones() - Antes, -100L, 2L)
    End Sub

    <Fact>
    Public Sub TodosLosProductosDeLaMarcaElegidaConLaPlantillaPorMarca()
        PrepararExistencias()
        Dim uc = AbrirDesdeElMenu("Reportes", "Existencias")
        Ctl(Of CheckBox)(uc, "chkTodos").Checked = True
        Ctl(Of CheckBox)(uc, "chkAgruparPorMarca").Checked = True
        Ctl(Of ComboBox)(uc, "cboMarcas").Text = "MARCA 026 A"

        Assert.Equal({"E26M1", "E26N1"}, Generar(uc, "btnAceptar"))
        Assert.Equal(IO.Path.Combine(Carpeta, "rpt16exi2.rpt"), Reporte(uc).Nombre)

        ' Sin agrupar por marca vuelven todas las marcas y la plantilla general.
        Ctl(Of CheckBox)(uc, "chkAgruparPorMarca").Checked = False
        Assert.Equal({"E26M2", "E26M1", "E26N1", "E26N2"}, Generar(uc, "btnAceptar"))
        Assert.Equal(IO.Path.Combine(Carpeta, "rpt16exi.rpt"), Reporte(uc).Nombre)
    End Sub

    <Fact>
    Public Sub NoGeneraSinMarcaAlAgruparNiSinPlantilla()
        PrepararExistencias()
        Dim uc = AbrirDesdeElMenu("Reportes", "Existencias")
        Ctl(Of CheckBox)(uc, "chkAgruparPorMarca").Checked = True
        Pulsar(uc, "btnM")
        Ctl(Of CheckBox)(uc, "chkAgruparPorMarca").Checked = False
        ValorDe("UPDATE AVI002ALM SET [Ruta de reportes] = @p1 WHERE Almacen = @p0", Almacen, IO.Path.Combine(Carpeta, "vacia"))
        Pulsar(uc, "btnM")

        Assert.Null(Reporte(uc))
        Assert.Equal(Cursors.Default, uc.Cursor)
        Assert.Equal({"Especifico agrupar por marca, pero no selecciono alguna.",
                      "No se encuentra el archivo necesario para generar el reporte alfabetico."}, Mensajes)
    End Sub

End Class
