''' <summary>
''' Catálogo de cajas (aviCajas) desde el menú: alta, búsqueda con el diálogo de búsqueda, cambio y baja de una
''' caja de la tienda de la configuración; asignación de cajeros; impresoras (diálogo de impresoras instaladas, la
''' cola PDF de CUPS), membretes y leyendas de cada documento.
''' </summary>
Public Class PruebasCajas

    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))

    ''' <summary>Abre el catálogo con la tienda de la configuración elegida.</summary>
    Private Shared Function AbrirCajas() As Control
        ' INSERT IGNORE leaves an existing row for the configured store untouched, so the test can
        ' run again on the same database without failing here.
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen, "Almacen de pruebas")
        Dim uc = AbrirDesdeElMenu("Catálogos", "Cajas")
        ' The combo is selected by its text, so the store's stored name is read back and trimmed
        ' to match the entry the catalog shows.
        Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboAlmacenes").Text = Trim(CStr(ValorDe("SELECT Nombre FROM AVI002ALM WHERE Almacen = @p0", Almacen)))
        Return uc
    End Function

    ''' <summary>Una caja nueva de la tienda, hecha en la base de datos; devuelve su número.</summary>
    Private Shared Function CajaNueva() As Integer
        ' Numbers are per store. If this store has boxes 1, 2 and 5, the new box gets 6; if it has
        ' none, COALESCE turns the NULL maximum into 0 and the new box gets 1.
        Dim Caja = CInt(ValorDe("SELECT COALESCE(MAX(Caja), 0) + 1 FROM AVI003CAJ WHERE Almacen = @p0", Almacen))
        ValorDe("INSERT INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        Return Caja
    End Function

    ''' <summary>
    ''' Typing the number and pressing accept loads an existing box into a freshly opened catalog.
    ''' The tests use this both for boxes they created and for a number that does not exist.
    ''' </summary>
    Private Shared Function AbrirLaCaja(Caja As Integer) As Control
        Dim uc = AbrirCajas()
        Escribir(uc, "txtNumero", CStr(Caja))
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        Dim uc = AbrirCajas()
        Pulsar(uc, "btnNuevo")
        Ctl(Of RadioButton)(uc, "rbTicket").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        ' The new number is the last space-separated word of the save message. For example, "El
        ' registro se grabo con el numero 7" gives 7.
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())
        ' A successful save closes the catalog, so each later step opens it again.
        Assert.True(uc.IsDisposed)
        ' Choosing the ticket radio button is stored as 1 in [Imprimir ticket]. Step 59 checks
        ' that the note radio button stores 0.
        Assert.Equal(1, ValorDe("SELECT [Imprimir ticket] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Numero))

        uc = AbrirCajas()
        ' The handler is registered before btnBuscar is pressed at step 52, because the search
        ' dialog opens during that click.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                ' The search text pads the number to three digits, so box 7 is searched as "Caja
                ' numero: 007". The first result is then taken.
                Escribir(f, "txtCadena", "Caja numero: " & Format(Numero, "000"))
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.True(Ctl(Of RadioButton)(uc, "rbTicket").Checked)

        Pulsar(uc, "btnModificar")
        Ctl(Of RadioButton)(uc, "rbNota").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.Equal(0, ValorDe("SELECT [Imprimir ticket] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Numero))

        uc = AbrirLaCaja(Numero)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("SELECT Caja FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Numero))
    End Sub

    <Fact>
    Public Sub NumeraPorTiendaYRechazaLoIncompletoYLoQueNoExiste()
        ' The next number for the configured store is read before a box is added to another store
        ' at Siguiente + 5. If that other store's box counted, the new box would be numbered
        ' Siguiente + 6 instead of Siguiente.
        Dim Siguiente = CInt(ValorDe("SELECT COALESCE(MAX(Caja), 0) + 1 FROM AVI003CAJ WHERE Almacen = @p0", Almacen))
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen + 1, "Otra tienda")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen + 1, Siguiente + 5)

        Dim uc = AbrirCajas()
        Pulsar(uc, "btnNuevo")
        ' Accepting without choosing ticket or note is rejected with a message, and the catalog
        ' stays open.
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe seleccionar el documento a imprimir", Mensajes.Last())
        Assert.False(uc.IsDisposed)
        Ctl(Of RadioButton)(uc, "rbNota").Checked = True
        Pulsar(uc, "btnAceptar")
        ' Las cajas de otra tienda no cuentan para el número.
        Assert.Equal("El registro se grabo con el numero " & Siguiente, Mensajes.Last())

        ' The number Siguiente + 999 is not expected to exist. After the "not found" message, the
        ' form falls back to showing btnNuevo.
        uc = AbrirLaCaja(Siguiente + 999)
        Assert.Equal("El registro no existe.", Mensajes.Last())
        Assert.True(Ctl(Of Button)(uc, "btnNuevo").Visible)
    End Sub

    <Fact>
    Public Sub AsignaYDesasignaCajeros()
        Dim Caja = CajaNueva()
        ' Eight hex characters from a GUID make the profile unique, so repeated runs do not
        ' collide. Step 93 finds the generated Usuario by this profile.
        Dim Perfil = "Caj" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ValorDe("INSERT INTO AVI004USU (Grupo, Perfil, Nombre, Ubicacion) VALUES (1, @p0, 'Cajero de pruebas', 'Mostrador 9')", Perfil)
        Dim Usuario = CInt(ValorDe("SELECT Usuario FROM AVI004USU WHERE Perfil = @p0", Perfil))
        Dim uc = AbrirLaCaja(Caja)
        Dim NoAsignados = Ctl(Of ListBox)(uc, "lbNoAsignados"), Asignados = Ctl(Of ListBox)(uc, "lbAsignados")

        ' Selecting the profile in the unassigned list fills the group, group name and location
        ' boxes from the user and group tables.
        NoAsignados.SelectedIndex = NoAsignados.Items.IndexOf(Perfil)
        Assert.Equal("1", Ctl(Of TextBox)(uc, "txtGrupo").Text)
        Assert.Equal(Trim(CStr(ValorDe("SELECT Descripcion FROM AVI004GRU WHERE Grupo = 1"))), Ctl(Of TextBox)(uc, "txtNombreDeGrupo").Text)
        Assert.Equal("Mostrador 9", Ctl(Of TextBox)(uc, "txtUbicacion").Text)
        Pulsar(uc, "btnAsignar")
        Assert.Equal({Perfil}, Asignados.Items.Cast(Of String)())
        Assert.DoesNotContain(Perfil, NoAsignados.Items.Cast(Of String)())
        ' COUNT(*) comes back as a Long, hence 1L and 0L. Step 110 counts over the whole box, not
        ' just this user.
        Assert.Equal(1L, ValorDe("SELECT COUNT(*) FROM AVI003CJR WHERE Almacen = @p0 AND Caja = @p1 AND Usuario = @p2", Almacen, Caja, Usuario))

        Asignados.SelectedIndex = 0
        Pulsar(uc, "btnDesasignar")
        Assert.Empty(Asignados.Items)
        Assert.Contains(Perfil, NoAsignados.Items.Cast(Of String)())
        Assert.Equal(0L, ValorDe("SELECT COUNT(*) FROM AVI003CJR WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
    End Sub

    <Fact>
    Public Sub AsignaImpresoraMembreteYLeyendaPorDocumento()
        Dim Caja = CajaNueva()
        ' The suffix keeps the letterhead and legend descriptions unique, so each can be found
        ' again by its text.
        Dim Sufijo = Guid.NewGuid().ToString("N").Substring(0, 8)
        ValorDe("INSERT INTO AVI020MEM (Descripcion) VALUES (@p0)", "Membrete " & Sufijo)
        Dim Membrete = CInt(ValorDe("SELECT Membrete FROM AVI020MEM WHERE Descripcion = @p0", "Membrete " & Sufijo))
        ValorDe("INSERT INTO AVI020REN (Membrete, Renglon, Descripcion) VALUES (@p0, 1, 'LA TIENDA'), (@p0, 2, 'RFC XAXX010101000')", Membrete)
        ValorDe("INSERT INTO AVI021LEY (Descripcion) VALUES (@p0)", "Leyenda " & Sufijo)
        Dim Leyenda = CInt(ValorDe("SELECT Leyenda FROM AVI021LEY WHERE Descripcion = @p0", "Leyenda " & Sufijo))
        ValorDe("INSERT INTO AVI021REN (Leyenda, Renglon, Descripcion) VALUES (@p0, 1, 'GRACIAS POR SU COMPRA')", Leyenda)
        ' The test needs at least one installed printer. The first one is the one the printer
        ' dialog is expected to list in row 1.
        Dim Impresora = System.Drawing.Printing.PrinterSettings.InstalledPrinters(0)

        Dim uc = AbrirLaCaja(Caja)
        Pulsar(uc, "btnModificar")
        ' Choosing a letterhead or legend by text fills its grid with that entry's lines. Steps
        ' 130 and 131 read those lines from column 1.
        Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboMembreteNDC").Text = "Membrete " & Sufijo
        Ctl(Of C1.Win.C1List.C1Combo)(uc, "CboLeyendaCot").Text = "Leyenda " & Sufijo
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgMembreteNDC")
        Assert.Equal({"LA TIENDA", "RFC XAXX010101000"}, {CStr(fg(1, 1)), CStr(fg(2, 1))})
        Assert.Equal("GRACIAS POR SU COMPRA", Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgLeyendaCot")(1, 1))

        ' El botón del renglón de facturas abre las impresoras instaladas; se elige la primera con doble clic.
        CuandoSeAbra(Of aviCajas.frmBuscarImpresoras)(
            Sub(f)
                Dim Lista = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "fgImpresoras")
                Lista.Row = 1
                Invocar(Lista, "OnDoubleClick", EventArgs.Empty)
            End Sub)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvImpresoras")
        ' The grid rows are Tickets, Notas and Facturas, so row index 2 is invoices.
        Assert.Equal({"Tickets", "Notas", "Facturas"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        ' The arguments are column 0 and row 2: a content click in the invoice row, which opens
        ' the printer dialog handled above.
        Invocar(dgv, "OnCellContentClick", New DataGridViewCellEventArgs(0, 2))
        ' The chosen printer name lands in column 1 of the same row.
        Assert.Equal(Impresora, dgv(1, 2).Value)
        Pulsar(uc, "btnAceptar")

        Assert.Equal(Membrete, ValorDe("SELECT [Membrete de nota de credito] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        Assert.Equal(Leyenda, ValorDe("SELECT [Leyenda de cotizacion] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        Assert.Equal(Impresora, ValorDe("SELECT [Nombre impresora de facturas] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ' Only the invoice row was given a printer, so the ticket printer column stays NULL.
        Assert.Null(ValorDe("SELECT [Nombre impresora de tickets] FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))

        uc = AbrirLaCaja(Caja)
        Assert.Equal("Membrete " & Sufijo, Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboMembreteNDC").Text)
        ' The ticket letterhead was never chosen, so after reloading its combo has no selection.
        Assert.Equal(-1, Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboMembreteT").SelectedIndex)
        Assert.Equal(Impresora, Ctl(Of DataGridView)(uc, "dgvImpresoras")(1, 2).Value)
    End Sub

    ''' <summary>Lo que hace un clic del ratón en el control: llama a su método protegido Metodo.</summary>
    Private Shared Sub Invocar(Control As Control, Metodo As String, e As EventArgs)
        ' The method is looked up by the exact runtime type of e, for example
        ' OnDoubleClick(EventArgs) or OnCellContentClick(DataGridViewCellEventArgs). If no method
        ' has that exact parameter type, GetMethod returns Nothing and the call fails.
        Control.GetType().GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(Control, {e})
        Inactivo()
    End Sub
End Class
