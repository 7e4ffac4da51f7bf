Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

''' <summary>
''' Cancelar tickets (aviCancTickets) desde el menú Ventas: en la caja 25 de la tienda de la configuración elige un
''' ticket, lo muestra (las tablas que recibe el visor) y lo cancela o lo descancela: la venta queda marcada, los productos
''' vuelven a la existencia o salen de ella y el número de serie vendido cambia de estado. El reporte del ticket de 80 mm
''' (rptTicket.rpt, una de las plantillas de Reportes/) se busca en la carpeta actual: la del programa, como lo inicia iniciar.sh.
''' </summary>
Public Class PruebasCancTickets

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test starts in the program folder. That
    ''' is where rptTicket.rpt is looked up, even after a test that moved elsewhere.
    ''' </summary>
    Public Sub New()
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
    End Sub

    Private Shared ReadOnly Almacen As Integer = CInt(System.Configuration.ConfigurationManager.AppSettings("Almacen"))
    ''' <summary>
    ''' Every sale, combo choice and state query uses box 25.
    ''' </summary>
    Private Const Caja As Integer = 25

    ''' <summary>
    ''' La venta Operacion de la caja 25 de la tienda Tienda, del día Fecha: un televisor con la serie "SN" & Operacion y dos
    ''' cables (200 más 32 de impuestos, pagó 250). La tienda tiene 4 televisores y 10 cables.
    ''' </summary>
    Private Shared Sub Venta(Operacion As Long, Fecha As Date, Optional Cancelada As Boolean = False, Optional Tienda As Integer = 0)
        ' Tienda 0 means the configured store. Other stores get the name "Tienda 025", which the
        ' tests later pick from the store combo.
        If Tienda = 0 Then Tienda = Almacen
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Tienda, If(Tienda = Almacen, "Almacen de pruebas", "Tienda 025"))
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Tienda, Caja)
        ' Earlier rows of the same operation are removed first, so a rerun inserts the sale
        ' cleanly.
        For Each Tabla In {"AVI028V01", "AVI028V02", "AVI025PAG"}
            ValorDe("DELETE FROM " & Tabla & " WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Tienda, Caja, Operacion)
        Next
        ' The net amount is 200 and the taxes are 32, for a total of 232. The date is written in
        ' yyyy/MM/dd form.
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], [Global de importe de venta], " &
                "[Total de impuestos trasladados], [Venta cancelada]) VALUES (@p0, @p1, @p2, @p3, '10:00:00', 200, 32, @p4)",
                Tienda, Caja, Operacion, Format(Fecha, "yyyy/MM/dd"), Cancelada)
        ' The net amount 200 is the television line of 150 plus the cable line of 50, which covers
        ' two cables.
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, [Importe de venta], [Numero de serie]) " &
                "VALUES (@p0, @p1, @p2, 1, 'TV025', 'Televisor', 1, 150, @p3), (@p0, @p1, @p2, 2, 'CAB025', 'Cable', 2, 50, NULL)",
                Tienda, Caja, Operacion, "SN" & Operacion)
        ' Paid 250 against a total of 232, which leaves 18 in change.
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], [Cambio entregado], Importe) " &
                "VALUES (@p0, @p1, @p2, 0, 232, 250, 18, 232)", Tienda, Caja, Operacion)
        ValorDe("DELETE FROM AVI010EXI WHERE Almacen = @p0 AND Producto IN ('TV025', 'CAB025')", Tienda)
        ' Stock is reset to 4 televisions and 10 cables, the base that Estado compares against.
        ValorDe("INSERT INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (@p0, 'TV025', 4), (@p0, 'CAB025', 10)", Tienda)
        ValorDe("DELETE FROM AVI010SER WHERE Serie = @p0", "SN" & Operacion)
        ' The serial is sold unless the sale is cancelled, and marked cancelled only when it is.
        ' This gives 1 and 0 for a live sale.
        ValorDe("INSERT INTO AVI010SER (Producto, Serie, Vendido, Cancelado) VALUES ('TV025', @p0, @p1, @p2)", "SN" & Operacion, Not Cancelada, Cancelada)
    End Sub

    ''' <summary>"cancelada;televisores;cables;vendido;cancelado": la venta, la existencia y su número de serie.</summary>
    Private Shared Function Estado(Operacion As Long) As String
        ' CONCAT_WS joins the five values with ';'. A fresh sale reads "0;4;10;1;0". After
        ' cancelling it reads "1;5;12;0;1": the one television and two cables return to stock. The
        ' stock subqueries always read the configured store.
        Return CStr(ValorDe("SELECT CONCAT_WS(';', v.[Venta cancelada], " &
                            "(SELECT e.Existencia FROM AVI010EXI e WHERE e.Almacen = @p0 AND e.Producto = 'TV025'), " &
                            "(SELECT e.Existencia FROM AVI010EXI e WHERE e.Almacen = @p0 AND e.Producto = 'CAB025'), s.Vendido, s.Cancelado) " &
                            "FROM AVI028V01 v, AVI010SER s WHERE v.Almacen = @p0 AND v.Caja = @p1 AND v.Operacion = @p2 AND s.Serie = @p3",
                            Almacen, Caja, Operacion, "SN" & Operacion))
    End Function

    ''' <summary>Abre la pantalla desde el menú, marca normales o cancelados y elige la caja 25.</summary>
    Private Shared Function Abrir(Cancelados As Boolean) As Control
        Dim uc = AbrirDesdeElMenu("Ventas", "Cancelar tickets")
        Ctl(Of RadioButton)(uc, If(Cancelados, "rbtnCancelados", "rbtnNormales")).Checked = True
        Dim Cajas = Ctl(Of ComboBox)(uc, "cboCaja")
        ' The box is chosen by its exact combo text, "CAJA 025".
        Cajas.SelectedIndex = Cajas.FindStringExact("CAJA 025")
        Return uc
    End Function

    Private Shared Function Tickets(uc As Control) As Long()
        Return Ctl(Of ListBox)(uc, "lbxOperacion").Items.Cast(Of Object)().Select(Function(o) CLng(o)).ToArray()
    End Function

    Private Shared Sub Elegir(uc As Control, Operacion As Long)
        Dim Lista = Ctl(Of ListBox)(uc, "lbxOperacion")
        ' If the operation is not in the list, IndexOf gives -1 and nothing is selected.
        Lista.SelectedIndex = Lista.Items.IndexOf(Operacion)
        Inactivo()
    End Sub

    Private Shared Function Columna(Tabla As Object, Nombre As String) As String()
        ' Invariant culture keeps decimals such as "232.00" independent of the machine's locale.
        Return CType(Tabla, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(Nombre), Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    <Fact>
    Public Sub CancelaYDescancelaUnTicket()
        Venta(2501, Today)
        Dim uc = Abrir(False)
        Elegir(uc, 2501)
        Pulsar(uc, "btnCancelar")
        Assert.StartsWith("El ticket sera cancelado", Mensajes.Last())
        Assert.Equal("1;5;12;0;1", Estado(2501))
        ' The normal-ticket list no longer shows a cancelled ticket. Reopening with cancelled
        ' tickets lists it again, so it can be uncancelled.
        Assert.DoesNotContain(2501L, Tickets(uc))

        uc = Abrir(True)
        Elegir(uc, 2501)
        Pulsar(uc, "btnCancelar")
        Assert.StartsWith("El ticket sera descancelado", Mensajes.Last())
        Assert.Equal("0;4;10;1;0", Estado(2501))
        Assert.DoesNotContain(2501L, Tickets(uc))
    End Sub

    <Fact>
    Public Sub MuestraElTicketConMembreteTotalesYLeyendaDeLaCaja()
        Venta(2502, Today)
        ' Fixed ids of 25 with INSERT IGNORE reuse the same letterhead and legend on every run.
        ' Step 264 attaches them to the box.
        ValorDe("INSERT IGNORE INTO AVI020MEM (Membrete, Descripcion) VALUES (25, 'Tickets 025')")
        ValorDe("INSERT IGNORE INTO AVI020REN VALUES (25, 1, 'ABARROTES 025'), (25, 2, 'RFC XAXX010101000')")
        ValorDe("INSERT IGNORE INTO AVI021LEY (Leyenda, Descripcion) VALUES (25, 'Gracias 025')")
        ValorDe("INSERT IGNORE INTO AVI021REN VALUES (25, 1, 'GRACIAS POR SU COMPRA')")
        ValorDe("UPDATE AVI003CAJ SET Membrete = 25, Leyenda = 25 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja)
        Dim uc = Abrir(False)
        Elegir(uc, 2502)

        Dim Rpt = CType(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").ReportSource, ReportDocument)
        Assert.Equal("rptTicket.rpt", Rpt.Nombre)
        ' The three subreports are, in order, the letterhead lines, the totals (232.00 = 200 + 32,
        ' change 18.00) and the legend.
        Assert.Equal({"ABARROTES 025", "RFC XAXX010101000"}, Columna(Rpt.Subreports(0).Datos, "Descripcion"))
        Assert.Equal({"TV025", "CAB025"}, Columna(Rpt.Datos, "Producto"))
        Assert.Equal({"232.00"}, Columna(Rpt.Subreports(1).Datos, "Total"))
        Assert.Equal({"18.00"}, Columna(Rpt.Subreports(1).Datos, "Cambio entregado"))
        Assert.Equal({"GRACIAS POR SU COMPRA"}, Columna(Rpt.Subreports(2).Datos, "Descripcion"))
        Assert.True(Ctl(Of Button)(uc, "btnCancelar").Enabled)
    End Sub

    <Fact>
    Public Sub SiNoSeConfirmaElTicketQuedaIgual()
        Venta(2503, Today)
        Dim uc = Abrir(False)
        Elegir(uc, 2503)
        ' The queued Cancel answers the confirmation, so the sale, stock and serial stay as they
        ' were, and the ticket stays listed.
        Respuestas.Enqueue(DialogResult.Cancel)
        Pulsar(uc, "btnCancelar")
        Assert.Equal("0;4;10;1;0", Estado(2503))
        Assert.Contains(2503L, Tickets(uc))
    End Sub

    <Fact>
    Public Sub SinElArchivoDelReporteNoMuestraNiCancela()
        Venta(2504, Today)
        ' El programa corre en una carpeta sin las plantillas.
        IO.Directory.SetCurrentDirectory(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "sin-plantillas")).FullName)
        Try
            Dim uc = Abrir(False)
            Elegir(uc, 2504)
            ' Single also checks that the missing-file message is the only one shown.
            Assert.Equal("No se encuentra el archivo rptTicket.rpt necesario para generar el reporte.", Mensajes.Single())
            Assert.False(Ctl(Of CrystalReportViewer)(uc, "CrystalReportViewer1").Visible)
            Pulsar(uc, "btnCancelar")
            Assert.Equal("0;4;10;1;0", Estado(2504))
        Finally
            IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        End Try
    End Sub

    <Fact>
    Public Sub ListaLosTicketsDelAlmacenCajaPeriodoYEstadoElegidos()
        ' Four sales: one today, one yesterday, one cancelled today and one in another store. By
        ' default only today's normal sale is listed.
        Venta(2505, Today)
        Venta(2506, Today.AddDays(-1))
        Venta(2507, Today, Cancelada:=True)
        Venta(2508, Today, Tienda:=2599)
        Dim uc = Abrir(False)
        Assert.Contains(2505L, Tickets(uc))
        Assert.DoesNotContain(2506L, Tickets(uc))
        Assert.DoesNotContain(2507L, Tickets(uc))
        ' Moving the start date back one day brings in yesterday's sale.
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = Today.AddDays(-1)
        Assert.Contains(2506L, Tickets(uc))
        Ctl(Of RadioButton)(uc, "rbtnCancelados").Checked = True
        ' Only 2505 to 2508 are checked, since cancelled tickets left by other tests can appear in
        ' the same list.
        Assert.Equal({2507L}, Tickets(uc).Where(Function(t) t >= 2505 AndAlso t <= 2508).ToArray())

        ' Con permiso de elegir almacén se ven las cajas y los tickets de otro.
        ValorDe("INSERT INTO AVI001GEN ([Permitir seleccionar almacen]) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM AVI001GEN)")
        ' The INSERT adds a row only when the table is empty. The UPDATE then turns the permission
        ' on whatever row exists.
        ValorDe("UPDATE AVI001GEN SET [Permitir seleccionar almacen] = 1")
        uc = AbrirDesdeElMenu("Ventas", "Cancelar tickets")
        Dim Almacenes = Ctl(Of ComboBox)(uc, "cboAlmacenes")
        Almacenes.SelectedIndex = Almacenes.FindStringExact("Tienda 025")
        Dim Cajas = Ctl(Of ComboBox)(uc, "cboCaja")
        Cajas.SelectedIndex = Cajas.FindStringExact("CAJA 025")
        Assert.Contains(2508L, Tickets(uc))
    End Sub

    <Fact>
    Public Sub CambiarDeAlmacenTrasElegirElTicketNoCancelaElDelOtroAlmacen()
        Venta(2509, Today)
        ' The same operation number exists in both stores, so the test can show whose sale the
        ' cancel button acts on.
        Venta(2509, Today, Tienda:=2599)
        ValorDe("INSERT INTO AVI001GEN ([Permitir seleccionar almacen]) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM AVI001GEN)")
        ValorDe("UPDATE AVI001GEN SET [Permitir seleccionar almacen] = 1")
        Dim uc = Abrir(False)
        Elegir(uc, 2509)
        Dim Almacenes = Ctl(Of ComboBox)(uc, "cboAlmacenes")
        Almacenes.SelectedIndex = Almacenes.FindStringExact("Tienda 025")
        Pulsar(uc, "btnCancelar")
        ' The other store's sale stays uncancelled after the store changes behind the chosen
        ' ticket.
        Assert.Equal(0, CInt(ValorDe("SELECT [Venta cancelada] FROM AVI028V01 WHERE Almacen = 2599 AND Caja = @p0 AND Operacion = 2509", Caja)))
    End Sub
End Class
