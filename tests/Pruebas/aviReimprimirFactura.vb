''' <summary>
''' Reimprimir facturas (aviReimprimirFactura.ucReimprimirFactura) desde el menú Facturación: lista las ventas facturadas
''' de la caja, las fechas y el cliente, reimprime la factura (aviRptFact40 genera su PDF; AviRptFact33/aviRptFact40 bajan el PDF y el XML guardados) y
''' el comprobante de pago de un abono de una venta PPD (aviRptFact40PPD), y muestra cada PDF con el visor de PDF del sistema (xpdf, por
''' xdg-open). Las facturas se ponen con ValorDe en días propios de 2005, cada prueba con su cliente; los PDF quedan en una
''' carpeta temporal que la tienda tiene como carpeta de facturas PDF.
''' </summary>
Public Class PruebasReimprimirFactura

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private Shared ReadOnly Almacen As Integer = CInt(Ajustes("Almacen")), Caja As Integer = CInt(Ajustes("Caja"))
    Private Shared ReadOnly Carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "fact055") & "/"

    ''' <summary>La tienda (RFC AAA010101AAA, la carpeta de PDF) con su caja, y un cliente nuevo con un nombre propio.</summary>
    Private Shared Function ClienteNuevo() As (Cliente As Integer, Nombre As String)
        IO.Directory.CreateDirectory(Carpeta)
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ' La carpeta de PDF como la deja el selector de carpetas de Almacenes: con "\" al final.
        ValorDe("UPDATE AVI002ALM SET RFC = 'AAA010101AAA', [Ruta archivo de facturas PDF] = @p1 WHERE Almacen = @p0", Almacen, Carpeta.TrimEnd("/"c) & "\")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        Dim Nombre = "REIMPRESION " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, @p1)", Cliente, Nombre)
        Return (Cliente, Nombre)
    End Function

    ''' <summary>
    ''' Una venta de 100 más 16 de IVA del cliente en Fecha (aaaa/MM/dd), facturada en Version con serie R y el folio de su
    ''' operación (Version "" es una venta sin factura); la de 4.0 con su comprobante (Metodo, un UUID nuevo). Devuelve la operación.
    ''' </summary>
    Private Shared Function Venta(Cliente As Integer, Fecha As String, Version As String, Optional Metodo As String = "PUE") As Long
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Venta a credito], [Numero de Factura], " &
                "[Letra de factura], [Version de factura], [Global de importe de venta], [Total de impuestos trasladados]) " &
                "VALUES (@p0, @p1, @p2, @p3, '10:00:00', @p4, @p5, @p6, 'R', @p7, 100, 16)",
                Almacen, Caja, Operacion, Fecha, Cliente, Metodo = "PPD", If(Version = "", 0, Operacion), Version)
        If Version = "4.0" Then
            ValorDe("INSERT INTO Comprobante40 (Almacen, Caja, Operacion, Consecutivo, serie, folio, fecha, total, version, metodoDePago, " &
                    "Receptor_numero, Complemento_UUID) VALUES (@p0, @p1, @p2, 0, 'R', @p2, @p3, 116, '4.0', @p4, @p5, UUID())",
                    Almacen, Caja, Operacion, Replace(Fecha, "/", "-") & "T10:00:00", Metodo, Cliente)
        End If
        Return Operacion
    End Function

    ''' <summary>
    ''' El crédito de la venta PPD Operacion del Cliente, en dos abonos de 58: el 1 pagado, con su comprobante de pago timbrado
    ''' (serie P, folio 501, NumeroDePago 7, un UUID nuevo), y el 2 sin pagar. Devuelve el crédito y el UUID del comprobante.
    ''' </summary>
    Private Shared Function CreditoConUnAbonoPagado(Operacion As Long, Cliente As Integer) As (Credito As Integer, UUID As String)
        ValorDe("INSERT INTO AVI043CXC (Almacen, Caja, Operacion, Cliente, [Cantidad de abonos], [Total a cobrar]) VALUES (@p0, @p1, @p2, @p3, 2, 116)",
                Almacen, Caja, Operacion, Cliente)
        Dim Credito = CInt(ValorDe("SELECT Credito FROM AVI043CXC WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        ValorDe("INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, [Fecha de cobro], [Importe del cobro], [Fecha de abono], " &
                "[Importe de abono], [Letra de factura], Factura) VALUES (@p0, @p1, @p2, @p3, 1, '2005-07-01', 58, '2005-07-01', 58, 'P', 501), " &
                "(@p0, @p1, @p2, @p3, 2, '2005-08-01', 58, NULL, 0, NULL, NULL)", Almacen, Caja, Operacion, Credito)
        Dim UUID = Guid.NewGuid().ToString().ToUpper()
        ValorDe("INSERT INTO Comprobante40PPD (Credito, NumeroDeAbono, serie, folio, Complemento_UUID, NumeroDePago) VALUES (@p0, 1, 'P', 501, @p1, 7)", Credito, UUID)
        Return (Credito, UUID)
    End Function

    ''' <summary>
    ''' Si el visor de PDF (xpdf, que xdg-open abre) muestra Archivo: espera hasta 10 s a un xpdf cuya línea de órdenes lo nombre,
    ''' y cierra los que encuentre. Antes lleva el puntero a la esquina de la pantalla, fuera de la ventana del visor: Mono se
    ''' queda preguntando por el puntero a una ventana ajena que desaparece debajo de él (BadWindow sin fin).
    ''' </summary>
    Friend Shared Function SeMuestra(Archivo As String) As Boolean
        Cursor.Position = New Drawing.Point(Screen.PrimaryScreen.Bounds.Right - 1, Screen.PrimaryScreen.Bounds.Bottom - 1)
        Dim Limite = Now.AddSeconds(10)
        Do
            Dim Visores = IO.Directory.GetDirectories("/proc").Select(Function(d) IO.Path.GetFileName(d)).Where(Function(p) p.All(AddressOf Char.IsDigit)).
                Where(Function(p)
                          Dim Orden As String() = {}
                          Try
                              Orden = IO.File.ReadAllText("/proc/" & p & "/cmdline").Split(ChrW(0))
                          Catch ex As IO.IOException
                          End Try
                          Return Orden.Length > 1 AndAlso IO.Path.GetFileName(Orden(0)).StartsWith("xpdf") AndAlso Orden.Contains(Archivo)
                      End Function).ToList()
            For Each Visor In Visores
                Process.GetProcessById(CInt(Visor)).Kill()
            Next
            If Visores.Count > 0 Then Return True
            Threading.Thread.Sleep(200)
        Loop While Now < Limite
        Return False
    End Function

    ''' <summary>El texto del PDF que escribe el reporte (stubs/CrystalDecisions), con sus renglones partidos vueltos a unir.</summary>
    Friend Shared Function TextoDe(Archivo As String) As String
        Return Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(Archivo)).Replace(") Tj T*" & vbLf & "(  ", "")
    End Function

    ''' <summary>Abre la pantalla desde el menú con las fechas Desde y Hasta, y elige la caja de la configuración (si Caja).</summary>
    Friend Shared Function Abrir(Desde As Date, Hasta As Date, Optional ConCaja As Boolean = True) As Control
        Dim uc = AbrirDesdeElMenu("Facturación", "Reimprimir facturas")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = Desde
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = Hasta
        If ConCaja Then
            Dim Cajas = Ctl(Of ComboBox)(uc, "cboCaja")
            Cajas.SelectedIndex = Cajas.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = "CAJA " & Format(Caja, "000"))
        End If
        Return uc
    End Function

    Friend Shared Function Columna(uc As Control, Rejilla As String, Nombre As String) As Object()
        Return Ctl(Of DataGridView)(uc, Rejilla).Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(Nombre).Value).ToArray()
    End Function

    ''' <summary>Pulsa el botón de la columna Nombre en la fila Fila de la rejilla.</summary>
    Friend Shared Sub PulsarCelda(uc As Control, Rejilla As String, Nombre As String, Fila As Integer)
        Dim dgv = Ctl(Of DataGridView)(uc, Rejilla)
        dgv.FirstDisplayedScrollingColumnIndex = dgv.Columns(Nombre).Index
        MarcarCasilla(uc, Rejilla, dgv.Columns(Nombre).Index, Fila)
    End Sub

    <Fact>
    Public Sub ListaLasFacturasDelClienteBuscado()
        Dim c = ClienteNuevo(), Otro = ClienteNuevo()
        Dim Operacion = Venta(c.Cliente, "2005/03/01", "4.0")
        Venta(c.Cliente, "2005/03/01", "")
        Venta(c.Cliente, "2005/03/02", "4.0")
        Venta(Otro.Cliente, "2005/03/01", "4.0")
        Dim UUID = CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Operacion))
        Dim uc = Abrir(#2005-03-01#, #2005-03-01#)

        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", c.Nombre)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscarCliente")
        Assert.Equal(CStr(c.Cliente), Ctl(Of TextBox)(uc, "txtCliente").Text)
        Assert.Equal(c.Nombre, Ctl(Of TextBox)(uc, "txtNombreDelCliente").Text)
        Pulsar(uc, "btnBuscar")

        Assert.Equal({CObj(CStr(Operacion))}, Columna(uc, "dgvVentas", "cOperacion"))
        Assert.Equal({CObj(UUID)}, Columna(uc, "dgvVentas", "cUUID"))
        Assert.Equal({CObj("PUE")}, Columna(uc, "dgvVentas", "MetodoDePago"))
        Assert.Equal(116D, CDec(Columna(uc, "dgvVentas", "cTotalDeLaVenta")(0)))
    End Sub

    <Fact>
    Public Sub ReimprimeDosFacturasYElComprobanteDeUnAbonoYMuestraCadaUno()
        Dim c = ClienteNuevo()
        Dim Contado = Venta(c.Cliente, "2005/09/01", "4.0"), Credito = Venta(c.Cliente, "2005/09/01", "4.0", "PPD")
        Dim Pago = CreditoConUnAbonoPagado(Credito, c.Cliente)
        Dim Uno = Carpeta & "AAA010101AAA_factura_20050901_R" & Contado & ".pdf", Otra = Carpeta & "AAA010101AAA_factura_20050901_R" & Credito & ".pdf"
        Dim Comprobante = Carpeta & "AAA010101AAA_pago_" & Pago.Credito & "_1.pdf"
        For Each Archivo In {Uno, Otra, Comprobante}
            If IO.File.Exists(Archivo) Then IO.File.Delete(Archivo)
        Next
        Dim uc = Abrir(#2005-09-01#, #2005-09-01#)
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnBuscar")
        Dim Filas = Columna(uc, "dgvVentas", "cOperacion").Select(Function(o) CLng(o)).ToList()

        ' Sin PDF guardado, el de cada factura se genera en la carpeta de facturas PDF de la tienda, con sus datos, y se muestra.
        PulsarCelda(uc, "dgvVentas", "Reimprimir", Filas.IndexOf(Contado))
        Assert.True(SeMuestra(Uno))
        PulsarCelda(uc, "dgvVentas", "Reimprimir", Filas.IndexOf(Credito))
        Assert.True(SeMuestra(Otra))
        For Each Factura In {(Uno, Contado), (Otra, Credito)}
            Dim Texto = TextoDe(Factura.Item1)
            Assert.Contains("rptFactura40.rpt", Texto)
            Assert.Contains("folio: " & Factura.Item2 & ";", Texto)
            Assert.Contains(CStr(ValorDe("SELECT Complemento_UUID FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1 AND Operacion = @p2", Almacen, Caja, Factura.Item2)), Texto)
        Next

        ' El comprobante del abono pagado de la venta PPD.
        PulsarCelda(uc, "dgvVentas", "VerPagos", Filas.IndexOf(Credito))
        PulsarCelda(uc, "dgvPagos", "RDPReimprimir", 0)
        Assert.True(SeMuestra(Comprobante))
        Dim Recibo = TextoDe(Comprobante)
        Assert.Contains("rptFactura40PPD.rpt", Recibo)
        Assert.Contains("Cliente: " & c.Cliente & "; NumeroDePago: 7; Credito: " & Pago.Credito & "; NumeroDeAbono: 1", Recibo)
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub DescargaElPDFYElXMLGuardadosDeLaFacturaConSuZIP()
        Dim c = ClienteNuevo()
        Dim Operacion = Venta(c.Cliente, "2005/04/01", "3.3")
        Dim Nombre = "AAA010101AAA_factura_R" & Operacion
        ' Un PDF de una página en blanco que el visor abre.
        Dim PDF = Text.Encoding.ASCII.GetBytes("%PDF-1.4 factura " & Operacion & vbLf & "1 0 obj <</Type /Catalog /Pages 2 0 R>> endobj" & vbLf &
                                               "2 0 obj <</Type /Pages /Kids [3 0 R] /Count 1>> endobj" & vbLf &
                                               "3 0 obj <</Type /Page /Parent 2 0 R /MediaBox [0 0 200 200]>> endobj" & vbLf & "trailer <</Root 1 0 R>>" & vbLf & "%%EOF" & vbLf)
        Dim XML = Text.Encoding.UTF8.GetBytes("<cfdi:Comprobante Folio=""" & Operacion & """/>")
        ValorDe("INSERT INTO FacturaPDFyXML (Almacen, Caja, Operacion, Consecutivo, NombrePDF, FacturaPDF, NombreXML, FacturaXML) " &
                "VALUES (@p0, @p1, @p2, 0, @p3, @p4, @p5, @p6)", Almacen, Caja, Operacion, Nombre & ".pdf", PDF, Nombre & ".xml", XML)
        Dim uc = Abrir(#2005-04-01#, #2005-04-01#)
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnBuscar")
        Assert.Equal({CObj("3.3")}, Columna(uc, "dgvVentas", "Version"))

        ' Después de dejar los archivos se muestra el PDF guardado.
        PulsarCelda(uc, "dgvVentas", "Reimprimir", 0)
        Assert.True(SeMuestra(Carpeta & Nombre & ".pdf"))
        Assert.Equal(PDF, IO.File.ReadAllBytes(Carpeta & Nombre & ".pdf"))
        Assert.Equal(XML, IO.File.ReadAllBytes(Carpeta & Nombre & ".xml"))
        ' El ZIP guarda los nombres de sus archivos tal cual.
        Dim Zip = Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(Carpeta & Nombre & ".zip"))
        Assert.StartsWith("PK", Zip)
        Assert.Contains(Nombre & ".pdf", Zip)
        Assert.Contains(Nombre & ".xml", Zip)
    End Sub

    <Fact>
    Public Sub SoloBuscaConCajaYConLasFechasEnOrden()
        Dim c = ClienteNuevo()
        Venta(c.Cliente, "2005/05/02", "4.0")
        Dim uc = Abrir(#2005-05-02#, #2005-05-02#, ConCaja:=False)
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnBuscar")
        Assert.Empty(Columna(uc, "dgvVentas", "cOperacion"))

        uc = Abrir(#2005-05-03#, #2005-05-02#)
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnBuscar")
        Assert.Empty(Columna(uc, "dgvVentas", "cOperacion"))
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #2005-05-02#
        Pulsar(uc, "btnBuscar")
        Assert.Single(Columna(uc, "dgvVentas", "cOperacion"))
    End Sub

    <Fact>
    Public Sub MuestraLosAbonosDeUnaFacturaPPDConElUUIDDeSuComplemento()
        Dim c = ClienteNuevo()
        Dim Contado = Venta(c.Cliente, "2005/06/01", "4.0")
        Dim Operacion = Venta(c.Cliente, "2005/06/01", "4.0", "PPD")
        Venta(c.Cliente, "2005/06/01", "4.0", "PPD")
        Dim Pago = CreditoConUnAbonoPagado(Operacion, c.Cliente)
        Dim Credito = Pago.Credito, UUID = Pago.UUID
        Dim uc = Abrir(#2005-06-01#, #2005-06-01#)
        Escribir(uc, "txtCliente", CStr(c.Cliente))
        Pulsar(uc, "btnBuscar")
        Dim Filas = Columna(uc, "dgvVentas", "cOperacion").Select(Function(o) CLng(o)).ToList()
        Assert.Equal({"PUE", "PPD", "PPD"}, Columna(uc, "dgvVentas", "MetodoDePago").Cast(Of String)())
        Assert.Equal(CStr(Credito), Columna(uc, "dgvVentas", "Credito")(Filas.IndexOf(Operacion)))

        ' Una factura de contado no tiene abonos.
        PulsarCelda(uc, "dgvVentas", "VerPagos", Filas.IndexOf(Contado))
        Assert.Equal({"La factura seleccionada pertenece al metodo: <PAGO EN UNA SOLA EXHIBICION>. No tiene facturas con complemento de pago."}, Mensajes)

        PulsarCelda(uc, "dgvVentas", "VerPagos", Filas.IndexOf(Operacion))
        Assert.Equal({CObj(1), 2}, Columna(uc, "dgvPagos", "RDPNumeroDeAbono"))
        Assert.Equal({CObj(UUID), ""}, Columna(uc, "dgvPagos", "RDPUUID"))
        Assert.Equal({CObj(7), 0}, Columna(uc, "dgvPagos", "RDPNumeroDePago"))

        ' El abono sin pagar no tiene comprobante que reimprimir.
        Mensajes.Clear()
        PulsarCelda(uc, "dgvPagos", "RDPReimprimir", 1)
        Assert.Equal({"El registro no ha sido pagado aun. No hay documento que reimprimir."}, Mensajes)

        ' La otra venta PPD no levantó crédito.
        Mensajes.Clear()
        PulsarCelda(uc, "dgvVentas", "VerPagos", Filas.IndexOf(Operacion + 1))
        Assert.Equal({"No se encontro informacion del credito seleccionado. Verifique con su administrador de sistemas."}, Mensajes)
    End Sub
End Class
