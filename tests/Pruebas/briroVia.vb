''' <summary>
''' Reporte de nota de crédito (briroVia): un programa aparte que recibe en la línea de órdenes
''' "ruta|almacen|caja|nota|servidor|base de datos|reimpresion|prefijo" y muestra la nota en el visor de reportes. Ninguna
''' parte del programa lo arranca y su ventana lee la línea de órdenes del proceso (y lo termina con End si falla), así que la
''' prueba llama, como lo hace la ventana, a clsRptNotaDeCredito con el servidor y la base de datos de la configuración.
''' </summary>
Public Class PruebasRptNotaDeCredito

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings

    <Fact>
    Public Sub ReuneElMembreteYLaLeyendaDeLaCajaConLosRenglonesDeLaNota()
        Const Almacen As Integer = 56, Caja As Integer = 1
        Dim Sufijo = Guid.NewGuid().ToString("N").Substring(0, 8)
        ValorDe("INSERT INTO AVI020MEM (Descripcion) VALUES (@p0)", "Membrete " & Sufijo)
        Dim Membrete = CInt(ValorDe("SELECT Membrete FROM AVI020MEM WHERE Descripcion = @p0", "Membrete " & Sufijo))
        ValorDe("INSERT INTO AVI020REN VALUES (@p0, 1, 'LA TIENDA 56'), (@p0, 2, 'RFC XAXX010101000')", Membrete)
        ValorDe("INSERT INTO AVI021LEY (Descripcion) VALUES (@p0)", "Leyenda " & Sufijo)
        Dim Leyenda = CInt(ValorDe("SELECT Leyenda FROM AVI021LEY WHERE Descripcion = @p0", "Leyenda " & Sufijo))
        ValorDe("INSERT INTO AVI021REN VALUES (@p0, 1, 'GRACIAS POR SU PREFERENCIA')", Leyenda)
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        ValorDe("UPDATE AVI003CAJ SET [Membrete de nota de credito] = @p2, [Leyenda de nota de credito] = @p3 WHERE Almacen = @p0 AND Caja = @p1",
                Almacen, Caja, Membrete, Leyenda)
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, 'CLIENTE DE LA NOTA 056')", Cliente)
        ValorDe("INSERT INTO AVI027NDC (Descripcion, Cliente, Fecha, Hora, Valor) VALUES (@p0, @p1, '2033-06-01', '10:15:00', 150)", "Devolucion " & Sufijo, Cliente)
        Dim Nota = CInt(ValorDe("SELECT [Nota de credito] FROM AVI027NDC WHERE Descripcion = @p0", "Devolucion " & Sufijo))
        ValorDe("INSERT INTO AVI027NDD ([Nota de credito], Consecutivo, Cantidad, Unidad, Descripcion, Importe) " &
                "VALUES (@p0, 2, 1, 'PZA', 'PANTALON', 50), (@p0, 1, 2, 'PZA', 'CAMISA', 100)", Nota)

        Dim ds = New briroVia.clsRptNotaDeCredito().DSNotaDeCredito(Almacen, Caja, Nota, Ajustes("Servidor"), Ajustes("BaseDeDatos"))

        Dim Textos = Function(Tabla As String, Columna As String) ds.Tables(Tabla).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(Columna))).ToArray()
        Assert.Equal({"LA TIENDA 56", "RFC XAXX010101000"}, Textos("Membrete", "Descripcion"))
        Assert.Equal({"GRACIAS POR SU PREFERENCIA"}, Textos("Leyenda", "Descripcion"))
        Assert.Equal({"CAMISA", "PANTALON"}, Textos("Detalle", "Descripcion del producto"))
        Assert.Equal({"CLIENTE DE LA NOTA 056"}, Textos("Detalle", "Nombre").Distinct())
        Assert.Equal(150D, CDec(ds.Tables("Detalle").Rows(0)("Valor")))
    End Sub

End Class
