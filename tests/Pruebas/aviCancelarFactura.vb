''' <summary>
''' Cancelar facturas globales (aviCancelarFactura.ucCancelarFacturaGlobal) desde el menú Facturación: lista las facturas
''' globales de un año y periodo, y cancela las marcadas ante el PAC (stubs/PAC) con el motivo de frmMotivo. Las facturas se
''' timbran antes con clsFactura (clsFactura40.GenerarCFDI4_0) en la tienda de la configuración, para su cliente genérico; el
''' paquete de timbres (stubs/clsTimbres) solo existe mientras la prueba lo pone. La cancelación de una sola factura
''' (clsFactura.clsGenerarCancelacion40.GenerarCancelacionCFDI40) se llama como clase.
''' </summary>
Public Class PruebasCancelarFactura

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Const Año As Integer = 2001

    ''' <summary>
    ''' Una venta de 116.00 al cliente genérico, facturada y timbrada como global (periodicidad, Meses de Año) con un
    ''' paquete que se quita al terminar. Devuelve la serie, el folio y el UUID de la factura.
    ''' </summary>
    Private Shared Function FacturaGlobalTimbrada(Meses As String) As (Serie As String, Folio As String, UUID As String)
        PrepararLaTiendaParaTimbrar()
        Dim Almacen = CInt(Ajustes("Almacen")), Caja = CInt(Ajustes("Caja"))
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Global de importe de venta], " &
                "[Total de impuestos trasladados], Periodicidad, Meses, [Año]) VALUES (@p0, @p1, @p2, DATE_FORMAT(CURDATE(), '%Y/%m/%d'), '10:30:00', @p3, " &
                "100, 16, @p4, @p5, @p6)", Almacen, Caja, Operacion, CInt(Ajustes("ClienteGenerico")), If(CInt(Meses) > 12, "05", "04"), Meses, CStr(Año))
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, [Precio unitario], " &
                "[Precio unitario con impuestos], [Importe de venta], [Importe de venta con impuestos], [Impuestos trasladados]) " &
                "VALUES (@p0, @p1, @p2, 1, 'P006', 'PRODUCTO 006', 1, 'PIEZA', 100, 116, 100, 116, 16)", Almacen, Caja, Operacion)
        ValorDe("INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe) VALUES (@p0, @p1, @p2, 1, @p3, 100, 16)", Almacen, Caja, Operacion, IVA16())
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], Importe) VALUES (@p0, @p1, @p2, 0, 116, 116, 116)",
                Almacen, Caja, Operacion)
        Dim NombrePDF = "", ArchivoPDF = "", NombreXML = "", ArchivoXML = "", Codigo = "", Mensaje = "", Serie = "", Folio = ""
        PonerPaquete()
        Try
            Call New clsFactura.clsFactura40().GenerarCFDI4_0(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, Caja, Operacion, 0, "I", False, "",
                NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, False, False, Codigo, Mensaje, Serie, Folio)
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("", Codigo & Mensaje)
        Return (Serie, Folio, CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2",
                                           Almacen, Caja, Operacion)))
    End Function

    ''' <summary>Abre la pantalla (si uc es Nothing) y busca las facturas globales del periodo Indice (0 enero ... 12 enero-febrero ...) de Año.</summary>
    Private Shared Function Buscar(Indice As Integer, Optional uc As Control = Nothing) As Control
        If uc Is Nothing Then uc = AbrirDesdeElMenu("Facturación", "Cancelar facturas")
        Ctl(Of DateTimePicker)(uc, "dtpAño").Value = New Date(Año, 6, 1)
        Ctl(Of ComboBox)(uc, "cboMeses").SelectedIndex = Indice
        Pulsar(uc, "btnBuscarFacturas")
        Return uc
    End Function

    Private Shared Function UUIDs(uc As Control) As IEnumerable(Of String)
        Return Ctl(Of DataGridView)(uc, "dgvFacturas").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("UUID").Value)).ToList()
    End Function

    ''' <summary>Marca todas las facturas y pulsa cancelar, contestando el motivo con la clave Clave (o cerrándolo, con Nothing).</summary>
    Private Shared Sub CancelarTodas(uc As Control, Clave As String)
        Ctl(Of CheckBox)(uc, "chbSeleccionarTodo").Checked = True
        CuandoSeAbra(Of aviCancelarFactura.frmMotivo)(
            Sub(f)
                If Clave Is Nothing Then f.Close() : Return
                Dim Claves = Ctl(Of ComboBox)(f, "cboClaveCancelacion")
                Claves.SelectedIndex = Claves.Items.Cast(Of String)().ToList().FindIndex(Function(d) d.StartsWith(Clave))
                Ctl(Of TextBox)(f, "txtMotivo").Text = "Importe equivocado"
                Ctl(Of Button)(f, "btnAceptar").PerformClick()
            End Sub)
        Pulsar(uc, "btnCancelarFacturas")
    End Sub

    Private Shared Function Cancelada(Serie As String, Folio As String) As Boolean
        Return CBool(ValorDe("SELECT Cancelada FROM Comprobante40 WHERE serie = @p0 AND folio = @p1", Serie, Folio))
    End Function

    <Fact>
    Public Sub CancelaLaFacturaGlobalMarcadaAnteElPAC()
        Dim Factura = FacturaGlobalTimbrada("05")
        Dim uc = Buscar(4)
        Assert.Equal(Ajustes("ClienteGenerico"), Ctl(Of TextBox)(uc, "txtCliente").Text)
        Assert.Equal({Factura.UUID}, UUIDs(uc))
        Ctl(Of CheckBox)(uc, "chbSeleccionarTodo").Checked = True
        Assert.Equal("1", Ctl(Of Label)(uc, "lblFacturasSeleccionadas").Text)
        Assert.Equal("116.00", Ctl(Of Label)(uc, "lblValorSeleccionado").Text)

        PonerPaquete()
        Try
            CancelarTodas(uc, "02")
        Finally
            QuitarPaquete()
        End Try

        Assert.Equal({"Desea cancelar todas las facturas seleccionadas.?"}, Mensajes)
        Assert.True(Cancelada(Factura.Serie, Factura.Folio))
        Assert.Equal("02", ValorDe("SELECT ClaveDeCancelacion FROM Comprobante40 WHERE serie = @p0 AND folio = @p1", Factura.Serie, Factura.Folio))
        Assert.Equal("Cancelable sin aceptación", ValorDe("SELECT TipoDeCancelacion FROM Comprobante40 WHERE serie = @p0 AND folio = @p1", Factura.Serie, Factura.Folio))
        ' El acuse del PAC queda guardado con la factura.
        Dim Acuse = Text.Encoding.UTF8.GetString(CType(ValorDe("SELECT XMLCancelacion FROM FacturaPDFyXMLG WHERE Serie = @p0 AND Folio = @p1",
                                                                 Factura.Serie, Factura.Folio), Byte()))
        Assert.Contains("UUID=""" & Factura.UUID & """ Estatus=""201""", Acuse)
        ' La solicitud, que lleva la llave de la tienda, no se queda en su carpeta de utilerías.
        Assert.False(IO.File.Exists(CStr(ValorDe("SELECT [Ruta de utilerias] FROM AVI002ALM WHERE Almacen = @p0", CInt(Ajustes("Almacen")))) &
                                    "CancelacionG" & Factura.Folio & Factura.Serie & ".xml"))
        ' La lista se vuelve a leer: la factura aparece cancelada, con su motivo.
        Dim Fila = Ctl(Of DataGridView)(uc, "dgvFacturas").Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("UUID").Value) = Factura.UUID)
        Assert.True(CBool(Fila.Cells("Cancelada").Value))
        Assert.Equal("Importe equivocado", Fila.Cells("MotivoDeCancelacion").Value)
    End Sub

    <Fact>
    Public Sub SinPaqueteDeTimbresLaCancelacionSeDetieneEnLaRevision()
        Dim Factura = FacturaGlobalTimbrada("06")
        Dim uc = Buscar(5)
        CancelarTodas(uc, "03")

        Assert.Equal({"Desea cancelar todas las facturas seleccionadas.?",
                      "Error al cancelar factura. Codigo[ERR.PAQUETE]. Mensaje:[Error al obtener las credenciales para facturacion. " &
                      "Notifique a su administrador de sistemas. Error: [1]]."}, Mensajes)
        Assert.False(Cancelada(Factura.Serie, Factura.Folio))
        Assert.Null(ValorDe("SELECT XMLCancelacion FROM FacturaPDFyXMLG WHERE Serie = @p0 AND Folio = @p1", Factura.Serie, Factura.Folio))
    End Sub

    <Fact>
    Public Sub ElPeriodoBimestralBuscaSuClaveYUnaFacturaQueElPACNoConoceNoSeCancela()
        ' Una factura global de enero-febrero (Meses 13) que el PAC no timbró.
        PrepararLaTiendaParaTimbrar()
        Dim UUID = Guid.NewGuid().ToString().ToUpper()
        Dim Folio = CLng(ValorDe("SELECT COALESCE(MAX(folio), 0) + 1000 FROM Comprobante40 WHERE serie = 'G'"))
        ValorDe("INSERT INTO Comprobante40 (Almacen, Caja, Operacion, Consecutivo, serie, folio, total, version, Periodicidad, Meses, [Año], " &
                "Emisor_rfc, Receptor_numero, Receptor_rfc, Complemento_UUID) VALUES (@p0, 99, @p1, 0, 'G', @p1, 50, '4.0', '05', '13', @p2, " &
                "'AAA010101AAA', @p3, 'XAXX010101000', @p4)", CInt(Ajustes("Almacen")), Folio, CStr(Año), CInt(Ajustes("ClienteGenerico")), UUID)

        Dim uc = Buscar(0)
        Assert.DoesNotContain(UUID, UUIDs(uc))
        Buscar(12, uc)
        Assert.Contains(UUID, UUIDs(uc))

        PonerPaquete()
        Try
            CancelarTodas(uc, "02")
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("Error al cancelar factura. Codigo[205]. Mensaje:[La cancelacion ha fallado].", Mensajes.Last())
        Assert.False(Cancelada("G", CStr(Folio)))
        ' La llave de la tienda no se queda escrita en su carpeta de utilerías.
        Assert.False(IO.File.Exists(CStr(ValorDe("SELECT [Ruta de utilerias] FROM AVI002ALM WHERE Almacen = @p0", CInt(Ajustes("Almacen")))) & "llave.pem"))
    End Sub

    <Fact>
    Public Sub UnaSolaFacturaQueElPACNoConoceNoSeCancelaYNoDejaLaLlave()
        ' Por clsFactura.clsGenerarCancelacion40.GenerarCancelacionCFDI40, la cancelación de una sola factura.
        PrepararLaTiendaParaTimbrar()
        Dim Almacen = CInt(Ajustes("Almacen")), Tipo = "", Codigo = "", Mensaje = ""
        Dim Utilerias = CStr(ValorDe("SELECT [Ruta de utilerias] FROM AVI002ALM WHERE Almacen = @p0", Almacen))
        PonerPaquete()
        Try
            Call New clsFactura.clsGenerarCancelacion40().GenerarCancelacionCFDI40(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, CInt(Ajustes("Caja")), 1, 0,
                "AAA010101AAA", "XAXX010101000", Format(Now, "yyyy-MM-ddTHH:mm:ss"), Guid.NewGuid().ToString().ToUpper(), 50D, 1, "A", "02", "", False,
                Tipo, Codigo, Mensaje)
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("205", Codigo)
        Assert.False(IO.File.Exists(Utilerias & "llave.pem"))
        Assert.False(IO.File.Exists(Utilerias & "Cancelacion1A.xml"))
    End Sub

    <Fact>
    Public Sub ConElMotivo01SeEligeLaFacturaQueSustituye()
        Dim Factura = FacturaGlobalTimbrada("08"), Sustituta = FacturaGlobalTimbrada("09")
        Dim uc = Buscar(7)
        Ctl(Of CheckBox)(uc, "chbSeleccionarTodo").Checked = True
        Dim AceptarAntes As Boolean = True, Elegida As String = ""
        CuandoSeAbra(Of clsUUIDEmisorCliente.frmUUIDEmisorCliente)(
            Sub(f)
                Dim dgv = Ctl(Of DataGridView)(f, "dgvUUIDRelacionados")
                Dim Fila = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("dgvUUID").Value) = Sustituta.UUID).Index
                dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns("dgvSeleccionar").Index
                MarcarCasilla(f, "dgvUUIDRelacionados", dgv.Columns("dgvSeleccionar").Index, Fila)
                Pulsar(f, "btnAceptar")
            End Sub)
        CuandoSeAbra(Of aviCancelarFactura.frmMotivo)(
            Sub(f)
                Ctl(Of ComboBox)(f, "cboClaveCancelacion").SelectedIndex = 0
                Ctl(Of TextBox)(f, "txtMotivo").Text = "Se sustituye"
                AceptarAntes = Ctl(Of Button)(f, "btnAceptar").Enabled
                ' Desde la ventana del motivo, no desde el aviso de que se abrió, para que el buscador se atienda igual.
                f.BeginInvoke(Sub()
                                  Pulsar(f, "btnAgregarUUID")
                                  Elegida = Ctl(Of TextBox)(f, "txtUUIDSustitucion").Text
                                  Pulsar(f, "btnAceptar")
                              End Sub)
            End Sub)
        PonerPaquete()
        Try
            Pulsar(uc, "btnCancelarFacturas")
        Finally
            QuitarPaquete()
        End Try

        ' Sin la factura que sustituye no se puede aceptar la clave 01.
        Assert.False(AceptarAntes)
        Assert.Equal(Sustituta.UUID, Elegida)
        Assert.Equal({"Desea cancelar todas las facturas seleccionadas.?"}, Mensajes)
        Assert.True(Cancelada(Factura.Serie, Factura.Folio))
        Assert.Equal("01", ValorDe("SELECT ClaveDeCancelacion FROM Comprobante40 WHERE serie = @p0 AND folio = @p1", Factura.Serie, Factura.Folio))
        Assert.False(Cancelada(Sustituta.Serie, Sustituta.Folio))
    End Sub

    <Fact>
    Public Sub NoCancelaSinClienteNiFacturasMarcadasNiSinMotivo()
        Dim Factura = FacturaGlobalTimbrada("07")
        Dim uc = Buscar(6)
        Pulsar(uc, "btnCancelarFacturas")
        Assert.Equal({"Se requiere seleccionar facturas a cancelar"}, Mensajes)

        ' Se cierra la ventana del motivo sin aceptar.
        Mensajes.Clear()
        CancelarTodas(uc, Nothing)
        Assert.Equal({"Desea cancelar todas las facturas seleccionadas.?", "Proceso cancelado"}, Mensajes)
        Assert.False(Cancelada(Factura.Serie, Factura.Folio))

        ' Sin cliente genérico no se pide ni la confirmación.
        Mensajes.Clear()
        CType(uc, aviCancelarFactura.ucCancelarFacturaGlobal).ClienteGenerico = 0
        CType(uc, aviCancelarFactura.ucCancelarFacturaGlobal).InicializarControl()
        Pulsar(uc, "btnCancelarFacturas")
        Assert.Equal({"La cancelacion requiere del número de cliente de las facturas a cancelar. Especifiquelo."}, Mensajes)
    End Sub
End Class
