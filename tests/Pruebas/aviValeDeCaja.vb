''' <summary>
''' Vales de caja (aviValeDeCaja) desde el menú Caja: emitir e imprimir, consultar, reimprimir y cancelar un vale
''' de la tienda y la caja de la configuración; el vale necesita concepto y no se cancela dos veces. La impresión va
''' a la cola PDF de CUPS.
''' </summary>
Public Class aviValeDeCaja

    ''' <summary>
    ''' AppSettings is shared by every test in this class.
    ''' </summary>
    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    ''' <summary>
    ''' The store and register come from the Almacen and Caja settings; CInt throws if either is
    ''' missing.
    ''' </summary>
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))

    ''' <summary>El día de hoy de la caja, abierto o cerrado.</summary>
    Private Shared Sub PrepararElDia(Cerrada As Boolean)
        ' Deleting first and then inserting leaves exactly one row for today in the requested open
        ' or closed state, whatever earlier runs left.
        ValorDe("DELETE FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = @p2", Almacen, Caja, Today)
        ValorDe("INSERT INTO AVI003EDC (Almacen, Caja, [Fecha de operacion], [Hora de operacion], [Caja cerrada]) " &
                "VALUES (@p0, @p1, @p2, '08:00:00', @p3)", Almacen, Caja, Today, Cerrada)
    End Sub

    ''' <summary>Un vale de hoy, con el número siguiente de la caja.</summary>
    Private Shared Function GrabarVale(Activo As Boolean) As Integer
        ' INSERT ... SELECT numbers the new voucher as the register's highest number + 1, or 1
        ' when it has none, thanks to COALESCE. The date is stored as a "yyyy-MM-dd" string.
        ValorDe("INSERT INTO AVI003VDC (Almacen, Caja, [Vale de caja], [Nombre del cliente], Concepto, Valor, Fecha, Hora, Usuario, Activo) " &
                "SELECT @p0, @p1, COALESCE(MAX([Vale de caja]), 0) + 1, 'Ana Ruiz', 'Cambio de producto', 1250.5, @p2, '09:30:00', 'CAJERO', @p3 " &
                "FROM AVI003VDC WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja, Format(Today, "yyyy-MM-dd"), Activo)
        ' Reads back the highest number, which is the voucher just inserted unless another insert
        ' for this register happens in between.
        Return CInt(ValorDe("SELECT MAX([Vale de caja]) FROM AVI003VDC WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
    End Function

    Private Shared Function Activo(Vale As Integer) As Boolean
        Return CBool(ValorDe("SELECT Activo FROM AVI003VDC WHERE Almacen = @p0 AND Caja = @p1 AND [Vale de caja] = @p2", Almacen, Caja, Vale))
    End Function

    ''' <summary>El número del último trabajo de la cola PDF de CUPS (0 si no hay).</summary>
    Private Shared Function UltimoTrabajoDeImpresion() As Integer
        ' Runs CUPS lpstat for every job of the PDF queue and reads its whole output.
        Dim Salida = Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
        ' Multiline makes ^ match at each line, so a line like "PDF-12 ..." yields 12. No jobs
        ' gives 0 through DefaultIfEmpty. Callers compare the number before and after printing.
        Return Text.RegularExpressions.Regex.Matches(Salida, "^PDF-(\d+)", Text.RegularExpressions.RegexOptions.Multiline).Cast(Of Text.RegularExpressions.Match)().
            Select(Function(m) CInt(m.Groups(1).Value)).DefaultIfEmpty(0).Max()
    End Function

    Private Shared Function Consultar(Vale As Integer) As Control
        Dim uc = AbrirDesdeElMenu("Caja", "Vales de caja")
        Escribir(uc, "txtValeDeCaja", CStr(Vale))
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    <Fact>
    Public Sub EmiteElValeYLoImprime()
        ' The register's day is opened before a voucher is issued.
        PrepararElDia(False)
        Dim Trabajo = UltimoTrabajoDeImpresion()
        Dim uc = AbrirDesdeElMenu("Caja", "Vales de caja")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtValor", "1250.5")
        Escribir(uc, "txtConcepto", "Devolucion en efectivo")
        Escribir(uc, "txtCliente", "Juan Perez")
        Pulsar(uc, "btnAceptar")

        ' Single also checks that saving shows exactly one message.
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Single())
        Dim Vale = CInt(Mensajes.Single().Split(" "c).Last())
        ' One query checks value, client, user "Administrador" and today's date together.
        Assert.Equal(1250.5D, CDec(ValorDe("SELECT Valor FROM AVI003VDC WHERE Almacen = @p0 AND Caja = @p1 AND [Vale de caja] = @p2 " &
                                           "AND [Nombre del cliente] = 'Juan Perez' AND Usuario = @p3 AND Fecha = @p4",
                                           Almacen, Caja, Vale, "Administrador", Format(Today, "yyyy-MM-dd"))))
        Assert.True(Activo(Vale))
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
        ' La forma queda lista para otro vale.
        Assert.Equal("0", Ctl(Of TextBox)(uc, "txtValeDeCaja").Text)
        Assert.True(Ctl(Of Button)(uc, "btnNuevo").Visible)
    End Sub

    <Fact>
    Public Sub NoEmiteElValeSinConcepto()
        PrepararElDia(False)
        ' This counts the whole table, so any insert at all would fail the later comparison.
        Dim Antes = ValorDe("SELECT COUNT(*) FROM AVI003VDC")
        Dim uc = AbrirDesdeElMenu("Caja", "Vales de caja")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtValor", "100")
        Escribir(uc, "txtCliente", "Juan Perez")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe especificar un concepto para el vale"}, Mensajes)
        Assert.Equal(Antes, ValorDe("SELECT COUNT(*) FROM AVI003VDC"))
    End Sub

    <Fact>
    Public Sub ConsultaElValeYMarcaElCancelado()
        ' A voucher written straight to the table, without preparing the day, is enough for a
        ' lookup.
        Dim Vale = GrabarVale(True)
        Dim uc = Consultar(Vale)
        ' 1250.5 is shown as "1,250.50", with a thousands separator and two decimals.
        Assert.Equal("1,250.50", Ctl(Of TextBox)(uc, "txtValor").Text)
        Assert.Equal("Cambio de producto", Ctl(Of TextBox)(uc, "txtConcepto").Text)
        Assert.Equal("Ana Ruiz", Ctl(Of TextBox)(uc, "txtCliente").Text)
        Assert.Equal({Format(Today, "yyyy-MM-dd"), "09:30:00", "CAJERO"},
                     {Ctl(Of Label)(uc, "lblFecha").Text, Ctl(Of Label)(uc, "lblHora").Text, Ctl(Of Label)(uc, "lblUsuario").Text})
        Assert.False(Ctl(Of Label)(uc, "lblCancelado").Visible)

        uc = Consultar(GrabarVale(False))
        Assert.True(Ctl(Of Label)(uc, "lblCancelado").Visible)
        ' Un vale nuevo no hereda la marca del consultado.
        Pulsar(uc, "btnCancelar")
        Pulsar(uc, "btnNuevo")
        Assert.False(Ctl(Of Label)(uc, "lblCancelado").Visible)

        ' This number is past the vouchers just created, so no record is found and the fields stay
        ' empty.
        uc = Consultar(Vale + 1000)
        Assert.Equal({"El registro no existe."}, Mensajes)
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtCliente").Text)
        ' El número borrado y Aceptar (la caja no pone "0" al salir).
        Escribir(uc, "txtValeDeCaja", "")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe digitar un código de presentacion", Mensajes.Last())
    End Sub

    <Fact>
    Public Sub ReimprimeElValeConsultado()
        Dim uc = Consultar(GrabarVale(True))
        ' The job number is captured after the lookup, so only the reprint can raise it.
        Dim Trabajo = UltimoTrabajoDeImpresion()
        Pulsar(uc, "btnReimprimir")
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
    End Sub

    <Fact>
    Public Sub CancelaElValeSinBorrarloSoloSiSeConfirma()
        PrepararElDia(False)
        Dim Vale = GrabarVale(True)
        Dim uc = Consultar(Vale)
        ' Answering No leaves the voucher active.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.True(Activo(Vale))

        ' With no No queued, the second press goes through with the cancellation.
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido cancelado correctamente.", Mensajes.Last())
        Assert.False(Activo(Vale))
        ' After cancelling, the form resets the number to "0".
        Assert.Equal("0", Ctl(Of TextBox)(uc, "txtValeDeCaja").Text)
    End Sub

    <Fact>
    Public Sub NoCancelaDosVeces()
        PrepararElDia(False)
        ' The voucher is saved already inactive, so cancelling it reports the "ya estaba
        ' cancelado" error.
        Dim Cancelado = GrabarVale(False)
        Dim uc = Consultar(Cancelado)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Se encontro un problema al cancelar el registro. Notifique a su administrador de sistemas. Error:[El vale de caja ya estaba cancelado]", Mensajes.Last())
    End Sub
End Class
