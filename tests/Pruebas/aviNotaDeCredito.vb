''' <summary>
''' Notas de crédito (aviNotaDeCredito.ucNotaDeCredito) desde el menú Facturación: una nota a un cliente por parte de una
''' factura timbrada suya, grabada y timbrada como CFDI 4.0 de egreso (clsFactura.clsNotaDeCredito40 ante stubs/PAC), con su PDF y su
''' XML guardados (clsLevantaPDFXML) e impresa (clsImprimirNotaDeCredito); sin paquete de timbres (stubs/clsTimbres) se detiene en la revisión y se reversa. O
''' pagada con un vale de caja (aviValeDeCaja dentro de frmValeDeCajaDesdeNDC), grabada y aplicada.
''' </summary>
Public Class PruebasNotaDeCredito

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings

    ''' <summary>
    ''' Un cliente nuevo con Facturas facturas timbradas de 116.00 (100.00 más 16.00 de IVA) de la tienda; devuelve el cliente y
    ''' el UUID de la última.
    ''' </summary>
    Private Shared Function ClienteConFacturas(Optional Facturas As Integer = 1) As (Cliente As Integer, UUID As String)
        Dim Almacen = CInt(Ajustes("Almacen")), Caja = CInt(Ajustes("Caja")), UUID = ""
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre, RFC, CodigoPostal, Pais, ClaveRegimenFiscal, UsoCFDI) " &
                "VALUES (@p0, @p1, 'CACX7605101P8', '06000', 'MEX', 612, 'G02')", Cliente, "CLIENTE DE PRUEBA " & Cliente)
        For i = 1 To Facturas
            Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM Comprobante40 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
            UUID = Guid.NewGuid().ToString().ToUpper()
            ValorDe("INSERT INTO Comprobante40 (Almacen, Caja, Operacion, Consecutivo, version, serie, folio, fecha, formaDePago, subtotal, total, " &
                    "TotalImpuestosTrasladados, Moneda, TipoCambio, tipoDeComprobante, Receptor_numero, Receptor_rfc, Receptor_nombre, Complemento_version, " &
                    "Complemento_UUID) VALUES (@p0, @p1, @p2, 1, '4.0', 'N', @p2, @p3, '01', 100, 116, 16, 'MXN', '1', 'I', @p4, 'CACX7605101P8', " &
                    "'CLIENTE DE PRUEBA', '1.1', @p5)", Almacen, Caja, Operacion, Format(Now, "yyyy-MM-ddTHH:mm:ss"), Cliente, UUID)
            ValorDe("INSERT INTO ImpuestoRT40 (Almacen, Caja, Operacion, Consecutivo, Secuencia, Base, TipoDeImpuesto, impuesto, TipoFactor, tasa, importe, " &
                    "ClaveImpuesto, Porcentaje) VALUES (@p0, @p1, @p2, 1, 1, 100, 'T', '002', 'Tasa', 0.16, 16, '002', 16)", Almacen, Caja, Operacion)
        Next
        Return (Cliente, UUID)
    End Function

    ''' <summary>
    ''' Abre la pantalla, empieza una nota con Descripcion para el cliente (su número y Enter, o con PorNombre buscado por su
    ''' nombre), le da el Valor y agrega la primera factura de la lista, sin confirmar su importe.
    ''' </summary>
    Private Shared Function Capturar(Cliente As Integer, Valor As String, Optional Descripcion As String = "Descuento por pronto pago",
                                     Optional PorNombre As Boolean = False) As Control
        Dim uc = AbrirDesdeElMenu("Facturación", "Notas de crédito")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        If PorNombre Then
            CuandoSeAbra(Of aviCajas.frmBuscar)(
                Sub(f)
                    Escribir(f, "txtCadena", "CLIENTE DE PRUEBA " & Cliente)
                    Pulsar(f, "btnBuscar")
                    Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                    Pulsar(f, "btnAceptar")
                End Sub)
            Pulsar(uc, "btnBuscarCliente")
        Else
            Escribir(uc, "txtCliente", CStr(Cliente))
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of TextBox)(uc, "txtCliente"), {New KeyPressEventArgs(ChrW(13))})
        End If
        Escribir(uc, "txtValorNdeC", Valor)
        Clic(uc, "dgvFacturas", "gfAgregar", 0)
        Return uc
    End Function

    ''' <summary>Un clic en la celda (Columna, Fila) de la rejilla, llevada antes a la vista.</summary>
    Private Shared Sub Clic(uc As Control, Rejilla As String, Columna As String, Fila As Integer)
        Dim dgv = Ctl(Of DataGridView)(uc, Rejilla)
        dgv.CurrentCell = dgv(Columna, Fila)
        MarcarCasilla(uc, Rejilla, dgv.Columns(Columna).Index, Fila)
    End Sub

    ''' <summary>Confirma Valor como el importe de la factura agregada Fila (frmCapturarValor).</summary>
    Private Shared Sub ConfirmarImporte(uc As Control, Fila As Integer, Valor As String)
        CuandoSeAbra(Of aviNotaDeCredito.frmCapturarValor)(
            Sub(f)
                Escribir(f, "txtValor", Valor)
                Pulsar(f, "btnAceptar")
            End Sub)
        Clic(uc, "dgvFacturasS", "gfsImporte", Fila)
    End Sub

    Private Shared Function Texto(uc As Control, Nombre As String) As String
        Return Ctl(Of TextBox)(uc, Nombre).Text
    End Function

    ''' <summary>El número del último trabajo de la cola PDF de CUPS (0 si no hay).</summary>
    Private Shared Function UltimoTrabajoDeImpresion() As Integer
        Dim Salida = Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
        Return Text.RegularExpressions.Regex.Matches(Salida, "^PDF-(\d+)", Text.RegularExpressions.RegexOptions.Multiline).Cast(Of Text.RegularExpressions.Match)().
            Select(Function(m) CInt(m.Groups(1).Value)).DefaultIfEmpty(0).Max()
    End Function

    ''' <summary>El XML timbrado de la nota, que se guarda en segundo plano (espera hasta 30 segundos).</summary>
    Private Shared Function XMLDeLaNota(Nota As Integer) As String
        Dim Limite = Now.AddSeconds(30)
        Do While ValorDe("SELECT NombreXML FROM NDCPDFyXML WHERE NotaDeCredito = @p0", Nota) Is Nothing AndAlso Now < Limite
            Inactivo()
            Threading.Thread.Sleep(100)
        Loop
        Return Text.Encoding.UTF8.GetString(CType(ValorDe("SELECT FacturaXML FROM NDCPDFyXML WHERE NotaDeCredito = @p0", Nota), Byte()))
    End Function

    <Fact>
    Public Sub SinPaqueteDeTimbresLaNotaSeDetieneEnLaRevisionYSeReversa()
        QuitarPaquete()
        Dim uc = Capturar(ClienteConFacturas().Cliente, "29")
        ConfirmarImporte(uc, 0, "29")
        Assert.Equal("29.00", Texto(uc, "txtTotalNDC"))
        Pulsar(uc, "btnAceptar")

        Dim Nota = CInt(Texto(uc, "txtNotaDeCredito"))
        Assert.True(Nota > 0)
        Assert.Equal({"Codigo de error: [ERR.PAQUETE]. Mensaje de error: [Error al obtener las credenciales para facturacion. Notifique a su " &
                      "administrador de sistemas. Error: [1]]"}, Mensajes.Skip(1))
        Assert.Null(ValorDe("SELECT Cliente FROM AVI027NDC WHERE [Nota de credito] = @p0", Nota))
        Assert.Null(ValorDe("SELECT Consecutivo FROM AVI027NDD WHERE [Nota de credito] = @p0", Nota))
    End Sub

    <Fact>
    Public Sub ConPaqueteLaNotaSeTimbraGuardaSuPDFYXMLYSeImprime()
        PrepararLaTiendaParaTimbrar()
        ValorDe("UPDATE AVI002ALM SET [Letra de notas de credito] = 'NC' WHERE Almacen = @p0", CInt(Ajustes("Almacen")))
        Dim Descripcion = "Bonificacion " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Factura = ClienteConFacturas()
        Dim uc = Capturar(Factura.Cliente, "29", Descripcion)
        ConfirmarImporte(uc, 0, "29")
        PonerPaquete()
        Try
            Pulsar(uc, "btnAceptar")
        Finally
            QuitarPaquete()
        End Try

        ' Timbrada: 25.00 más 4.00 de IVA, la cuarta parte de la factura, con la que queda relacionada.
        Dim Nota = CInt(Texto(uc, "txtNotaDeCredito"))
        Assert.Equal("La nota de credito se grabó con el número: " & Format(Nota, "0000000"), Mensajes.Last())
        Assert.Equal(2, Mensajes.Count)
        Assert.Matches("^[0-9A-F-]{36}$", CStr(ValorDe("SELECT Complemento_UUID FROM ComprobanteNDC40 WHERE NotaDeCredito = @p0", Nota)))
        Assert.Equal("E NC 25.00 4.00 29.00", ValorDe("SELECT CONCAT_WS(' ', tipoDeComprobante, serie, FORMAT(subtotal, 2), FORMAT(TotalImpuestosTrasladados, 2), " &
                                                    "FORMAT(total, 2)) FROM ComprobanteNDC40 WHERE NotaDeCredito = @p0", Nota))
        Assert.Equal(Factura.UUID, ValorDe("SELECT UUID FROM UUIDRelacionadoNDC40 WHERE NotaDeCredito = @p0", Nota))

        ' El PDF y el XML timbrado se guardan en segundo plano.
        Assert.Contains("tfd:TimbreFiscalDigital", XMLDeLaNota(Nota))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(CType(ValorDe("SELECT FacturaPDF FROM NDCPDFyXML WHERE NotaDeCredito = @p0", Nota), Byte()), 0, 4))

        ' Una nota que no existe no se carga; la grabada se busca por su descripción y se imprime.
        Pulsar(uc, "btnCancelar")
        Escribir(uc, "txtNotaDeCredito", "9999999")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro no existe.", Mensajes.Last())
        Assert.False(Ctl(Of Button)(uc, "btnImprimir").Enabled)
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscarNDC")
        Assert.Equal(CStr(Nota), Texto(uc, "txtNotaDeCredito"))
        Assert.Equal("29.00", Texto(uc, "txtTotalNDC"))
        Dim Trabajo = UltimoTrabajoDeImpresion()
        Pulsar(uc, "btnImprimir")
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
    End Sub

    <Fact>
    Public Sub UnaNotaDeDosFacturasLlevaEnCadaConceptoSoloElIVADeSuFactura()
        PrepararLaTiendaParaTimbrar()
        ValorDe("UPDATE AVI002ALM SET [Letra de notas de credito] = 'NC' WHERE Almacen = @p0", CInt(Ajustes("Almacen")))
        Dim uc = Capturar(ClienteConFacturas(2).Cliente, "58")
        Clic(uc, "dgvFacturas", "gfAgregar", 1)
        ConfirmarImporte(uc, 0, "29")
        ConfirmarImporte(uc, 1, "29")
        PonerPaquete()
        Try
            Pulsar(uc, "btnAceptar")
        Finally
            QuitarPaquete()
        End Try

        ' Un concepto por factura, cada uno con un solo traslado: el de su secuencia.
        Dim Nota = CInt(Texto(uc, "txtNotaDeCredito"))
        Dim Xml = XMLDeLaNota(Nota)
        Assert.Equal({1, 1}, Text.RegularExpressions.Regex.Matches(Xml, "<cfdi:Concepto .*?</cfdi:Concepto>", Text.RegularExpressions.RegexOptions.Singleline).
                     Cast(Of Text.RegularExpressions.Match)().Select(Function(m) Text.RegularExpressions.Regex.Matches(m.Value, "<cfdi:Traslado ").Count))
    End Sub

    <Fact>
    Public Sub ComoValeDeCajaLaNotaSeGrabaSeAplicaYElValeSeImprime()
        Dim Cliente = ClienteConFacturas().Cliente
        Dim uc = Capturar(Cliente, "29")
        ConfirmarImporte(uc, 0, "29")
        Ctl(Of RadioButton)(uc, "rbtnGenerarVDC").PerformClick()
        Dim Trabajo = UltimoTrabajoDeImpresion()
        Dim DelVale As List(Of String) = Nothing
        CuandoSeAbra(Of aviNotaDeCredito.frmValeDeCajaDesdeNDC)(
            Sub(f)
                Pulsar(f, "btnNuevo")
                Escribir(f, "txtValor", "29")
                Escribir(f, "txtConcepto", "Nota de credito")
                Escribir(f, "txtCliente", "CLIENTE DE PRUEBA " & Cliente)
                DelVale = Contestando(Sub() Pulsar(f, "btnAceptar"))
            End Sub)
        Pulsar(uc, "btnAceptar")

        ' El vale se graba e imprime, el diálogo termina y la nota se graba y se aplica fuera de una venta.
        Dim Vale = CInt(DelVale.Single().Split(" "c).Last())
        Assert.Equal("El registro se grabo con el numero " & Vale, DelVale.Single())
        Assert.Equal({"El vale de caja se grabo con el numero " & Vale}, Mensajes)
        Assert.Equal(29D, CDec(ValorDe("SELECT Valor FROM AVI003VDC WHERE Almacen = @p0 AND Caja = @p1 AND [Vale de caja] = @p2 AND Activo",
                                       CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")), Vale)))
        Assert.True(UltimoTrabajoDeImpresion() > Trabajo)
        Dim Nota = CInt(Texto(uc, "txtNotaDeCredito"))
        Assert.Equal("29.00 1 0", ValorDe("SELECT CONCAT_WS(' ', Valor, [Nota aplicada], [Operacion de aplicacion]) FROM AVI027NDC " &
                                         "WHERE [Nota de credito] = @p0 AND Cliente = @p1", Nota, Cliente))
    End Sub

    <Fact>
    Public Sub NoGrabaSinConfirmarElImporteNiConUnValorDistintoAlDeLasFacturas()
        Dim Cliente = ClienteConFacturas().Cliente
        Dim uc = Capturar(Cliente, "29")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("No coincide el valor de la nota de credito con el total de importes de la nota de credito", Mensajes(1))
        Assert.StartsWith("Confirmar valor de participacion de la factura [0] con valor de [116", Mensajes(2))

        Mensajes.Clear()
        ConfirmarImporte(uc, 0, "30")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"No coincide el valor de la nota de credito con el total de importes de la nota de credito"}, Mensajes.Skip(1))
        Assert.Null(ValorDe("SELECT [Nota de credito] FROM AVI027NDC WHERE Cliente = @p0", Cliente))
    End Sub

    <Fact>
    Public Sub UnaFacturaSeAgregaUnaSolaVezYAlQuitarlaVuelveALaLista()
        Dim uc = Capturar(ClienteConFacturas().Cliente, "116")
        Dim Seleccionadas = Ctl(Of DataGridView)(uc, "dgvFacturasS")
        Clic(uc, "dgvFacturas", "gfAgregar", 0)
        Assert.Equal({"No se permite agregar mas de una vez la factura seleccionada."}, Mensajes)
        Assert.Equal(1, Seleccionadas.Rows.Count)

        Clic(uc, "dgvFacturasS", "gfsQuitar", 0)
        Assert.Equal(0, Seleccionadas.Rows.Count)
        Assert.Equal("0.00", Texto(uc, "txtTotalNDC"))
        Clic(uc, "dgvFacturas", "gfAgregar", 0)
        Assert.Equal(1, Seleccionadas.Rows.Count)
        Assert.Equal("116.00", Texto(uc, "txtTotalNDC"))
    End Sub

    <Fact>
    Public Sub LasFacturasDelClienteBuscadoSePaginanDeCincuentaEnCincuenta()
        Dim Cliente = ClienteConFacturas(51).Cliente
        Dim uc = Capturar(Cliente, "116", PorNombre:=True)
        Assert.Equal(CStr(Cliente), Texto(uc, "txtCliente"))
        Dim Facturas = Ctl(Of DataGridView)(uc, "dgvFacturas")
        Assert.Equal(("1", "2", 50), (Texto(uc, "tbPagina"), Texto(uc, "tbPaginas"), Facturas.Rows.Count))
        Pulsar(uc, "btnAdelante")
        Assert.Equal(("2", "2", 1), (Texto(uc, "tbPagina"), Texto(uc, "tbPaginas"), Facturas.Rows.Count))
        Pulsar(uc, "btnAdelante")
        Assert.Equal(("2", 1), (Texto(uc, "tbPagina"), Facturas.Rows.Count))
        Pulsar(uc, "btnInicio")
        Assert.Equal(("1", 50), (Texto(uc, "tbPagina"), Facturas.Rows.Count))

        ' La factura agregada sigue agregada al volver a su página, y se quita desde otra página.
        Dim Seleccionadas = Ctl(Of DataGridView)(uc, "dgvFacturasS")
        Clic(uc, "dgvFacturas", "gfAgregar", 0)
        Assert.Equal({"No se permite agregar mas de una vez la factura seleccionada."}, Mensajes)
        Assert.Equal((1, "116.00"), (Seleccionadas.Rows.Count, Texto(uc, "txtTotalNDC")))
        Pulsar(uc, "btnAdelante")
        Clic(uc, "dgvFacturasS", "gfsQuitar", 0)
        Assert.Equal((0, "0.00"), (Seleccionadas.Rows.Count, Texto(uc, "txtTotalNDC")))
        Pulsar(uc, "btnInicio")
        Clic(uc, "dgvFacturas", "gfAgregar", 0)
        Assert.Equal(1, Seleccionadas.Rows.Count)
    End Sub
End Class
