''' <summary>
''' Pone una cotización guardada (las tablas Cotizacion e Impuestos de DSDatosCotizacion) en la pantalla de la caja o del
''' cotizador: sus datos, su cliente y vendedor, sus renglones en el grid con el detalle de sus impuestos trasladados, y
''' sus totales en los cuadros ocultos (O) de donde la pantalla los muestra.
''' </summary>
Public Class clsCargarCotizacion

    ''' <summary>
    ''' CotizacionOK queda True mientras la cotización siga vigente (VigenciaEnDias después de su fecha; 0, sin límite);
    ''' FacturarAlCliente, cuando su cliente tiene RFC. AportacionExcenta recibe la suma de la de los renglones y
    ''' OtrosCargos, 0. La vigencia se muestra como ayuda sobre la fecha.
    ''' </summary>
    Public Sub CargarCotizacionEnControl(ByVal BaseDeDatos As String, ByVal Servidor As String,
                                         ByVal txtCotizacion As TextBox, ByVal txtAlmacen As TextBox, ByVal txtFechaDeCotizacion As TextBox,
                                         ByVal txtVendedor As TextBox, ByVal txtCliente As TextBox, ByVal DS As DataSet,
                                         ByVal txtDescuentoPorClienteO As TextBox, ByRef AportacionExcenta As Decimal, ByRef OtrosCargos As Decimal,
                                         ByVal txtAportacionExcentaO As TextBox, ByVal txtTotalAPagarO As TextBox, ByVal txtNombreDelCliente As TextBox,
                                         ByVal txtPorcentajeDeComision As TextBox, ByVal txtNombreDelVendedor As TextBox, ByRef CotizacionOK As Boolean,
                                         ByVal txtImpuestosO As TextBox, ByVal txtSubTotalO As TextBox, ByRef FacturarAlCliente As Boolean,
                                         ByRef LimiteDeCredito As Decimal, ByRef Disponible As Decimal, ByVal txtAlarma As TextBox,
                                         ByVal txtListaDePrecios As TextBox, ByVal txtPuntosAcumulados As TextBox, ByVal txtPuntosXVentaO As TextBox,
                                         ByVal txtPuntosXVenta1 As TextBox, ByVal cboSubCliente As ComboBox, ByRef ArrSubCliente As Object,
                                         ByVal VigenciaEnDias As Integer, ByVal dgvCaja As DataGridView, ByRef cDetImpTra()(,) As Object,
                                         ByVal ttCotizacion As ToolTip)
        ' The header fields are read from the first row of the same Cotizacion table that the loop
        ' below walks as lines, so the table must hold at least one row.
        Dim Encabezado As DataRow = DS.Tables("Cotizacion").Rows(0)
        ' RFC starts as an empty string, so when no client is looked up FacturarAlCliente ends
        ' False at the RFC test below.
        Dim RFC As Object = "", Persona As String = "", Uso As String = "", Modo As Integer = 0, Addenda As String = ""
        Dim ClaveRegimen As Object = 0, Regimen As String = ""
        Dim Texto As String = "", Importe As Decimal = 0

        txtAlmacen.Text = Encabezado("Almacen")
        txtFechaDeCotizacion.Text = Encabezado("Fecha de cotizacion").ToString.Trim
        ' Starting True means a quote with no validity limit (0 days) or with a date that is not
        ' readable counts as valid.
        CotizacionOK = True
        If VigenciaEnDias > 0 AndAlso IsDate(txtFechaDeCotizacion.Text) Then
            Dim Vence As Date = CDate(txtFechaDeCotizacion.Text).AddDays(VigenciaEnDias)
            ' Today carries no time part and the test is <=, so a quote dated day D with 15 days
            ' of validity is still valid on D+15 and expires on D+16.
            CotizacionOK = Today <= Vence
            ttCotizacion.SetToolTip(txtFechaDeCotizacion, IIf(CotizacionOK, "Vigente hasta el ", "Vencio el ") & Format(Vence, "dd/MM/yyyy"))
        End If

        ' A missing salesperson shows as 0 instead of leaving the box unfilled.
        txtVendedor.Text = IIf(IsDBNull(Encabezado("Vendedor")), 0, Encabezado("Vendedor"))
        txtNombreDelVendedor.Text = Encabezado("Nombre del vendedor").ToString.Trim
        txtPorcentajeDeComision.Text = Encabezado("Porcentaje de comision")

        ' A missing client becomes 0, so the CInt below converts cleanly and the AndAlso skips the
        ' client lookup.
        txtCliente.Text = IIf(IsDBNull(Encabezado("Cliente")), 0, Encabezado("Cliente"))
        ' The name is cleared first, so a skipped or unsuccessful lookup leaves no earlier
        ' client's name on screen.
        txtNombreDelCliente.Text = ""
        If CInt(txtCliente.Text) > 0 AndAlso BuscarInformacionDelCliente(BaseDeDatos, Servidor, CInt(txtCliente.Text), RFC, True, LimiteDeCredito, Disponible,
                                                                           txtAlarma.Text, Persona, Uso, Modo, Addenda, ClaveRegimen, Regimen,
                                                                           txtNombreDelCliente.Text, txtListaDePrecios.Text, "", "",
                                                                           txtPuntosAcumulados.Text, "", txtPuntosXVenta1.Text) Then
            BuscarInformacionSubCliente(BaseDeDatos, Servidor, cboSubCliente, ArrSubCliente)
            ' The combo entry is chosen by the position of the header's Sub Cliente key in
            ' ArrSubCliente; when the key is absent IndexOf gives -1, which leaves the combo with
            ' nothing selected.
            If Not IsNothing(ArrSubCliente) Then cboSubCliente.SelectedIndex = Array.IndexOf(ArrSubCliente, CInt(Encabezado("Sub Cliente")))
        End If
        ' Any RFC that is not blank after trimming compares greater than "", so only a client with
        ' a tax ID is invoiced by name.
        FacturarAlCliente = RFC.ToString.Trim > ""

        For Each Total In {txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO}
            ' All six hidden totals are set to 0 before the loop, so after it they reflect only
            ' this quote's significant lines.
            Total.Text = 0
        Next
        AportacionExcenta = 0
        ' OtrosCargos is always 0 for a loaded quote, since none of the quote's columns feed it.
        OtrosCargos = 0
        ' Lines from an earlier sale or quote are removed before this quote's lines are added.
        dgvCaja.Rows.Clear()
        For Each Linea As DataRow In DS.Tables("Cotizacion").Rows
            ' Rows with no Secuencia carry no line data and get no grid row.
            If IsDBNull(Linea("Secuencia")) Then Continue For
            ' Rows.Add returns the index of the new row, and every Mueve call plus the tax detail
            ' below use that same index.
            Dim Renglon As Integer = dgvCaja.Rows.Add()
            dgvCaja.Item(0, Renglon).Value = Linea("Secuencia")
            MueveElCampoProductoAlGrid(Linea("Producto").ToString.Trim, Renglon, dgvCaja, Texto)
            MueveClaveProdServAlGrid(Linea("ClaveProdServ").ToString.Trim, Renglon, dgvCaja, Texto)
            MueveLaDescripcionAlGrid(Linea("Descripcion").ToString, Renglon, dgvCaja, Texto)
            MueveCantidadAlGrid(Linea("Cantidad"), Renglon, dgvCaja, Importe)
            MueveUnidadAlGrid(Linea("Unidad").ToString.Trim, Renglon, dgvCaja, Texto)
            MueveClaveUnidadAlGrid(Linea("ClaveUnidad").ToString.Trim, Renglon, dgvCaja, Texto)
            MuevePrecioPorUnidadAlGrid(Linea("Precio unitario con impuestos"), Renglon, dgvCaja, Importe)
            MuevePrecioPorUnidadSIAlGrid(Linea("Precio unitario"), Renglon, dgvCaja, Importe)
            MueveTotalGlobalSIAlGrid(Linea("Importe de cotizacion"), Renglon, dgvCaja, Importe)
            MueveTotalGlobalAlGrid(Linea("Importe de cotizacion con impuestos"), Renglon, dgvCaja, Importe)
            MueveDescuentoAlGrid(Linea("Porcentaje de descuento"), Renglon, dgvCaja, Importe)
            MueveImporteDescontadoAlGrid(Linea("Importe de descuento"), Renglon, dgvCaja, Importe)
            MueveNumeroDeSerieAlGrid(Linea("Numero de serie").ToString.Trim, Renglon, dgvCaja, Texto)
            MueveImpuestosRetenidosAlGrid(Linea("Impuestos retenidos"), Renglon, dgvCaja, Importe)
            MueveImpuestosTrasladadosAlGrid(Linea("Impuestos trasladados"), Renglon, dgvCaja, Importe)
            MueveAportacionAlGrid(Linea("Importe de aportacion excenta"), Renglon, dgvCaja, Importe)
            ' The Valor significativo flag is stored in the grid as 1 or 0.
            MueveValorSiginificativoAlGrid(IIf(Linea("Valor significativo"), 1, 0), Renglon, dgvCaja, Importe)
            MueveListaSeleccionadaAlGrid(Linea("Lista de precios"), Renglon, dgvCaja, Importe)
            MueveValorEnPuntosSeleccionadoAlGrid(Linea("Valor en puntos"), Renglon, dgvCaja, Importe)

            ' Los impuestos trasladados del renglón, en el orden de sus columnas: nombre, tasa, importe, clave y clave de la tasa.
            Dim Trasladados = DS.Tables("Impuestos").Select("Secuencia = " & Linea("Secuencia") & " AND [Tipo de impuesto] = 'T'")
            ' The second bound is at least 0, so a line with no transferred taxes still gets a
            ' 5-by-1 array whose cells stay Nothing; with two taxes it is 5-by-2, one column per
            ' tax.
            Dim Detalle(4, Math.Max(Trasladados.Length - 1, 0)) As Object
            For i As Integer = 0 To Trasladados.Length - 1
                Detalle(0, i) = Trasladados(i)("Impuesto") : Detalle(1, i) = Trasladados(i)("Tasa") : Detalle(2, i) = Trasladados(i)("Importe")
                Detalle(3, i) = Trasladados(i)("ClaveImpuesto") : Detalle(4, i) = Trasladados(i)("Porcentaje")
            Next
            ' The detail array is stored under the grid row index, so cDetImpTra stays aligned
            ' with dgvCaja.
            MueveDetalleImpuestosTrasladadosAlArray(Detalle, Renglon, cDetImpTra)

            ' Lines not marked significant still appear in the grid but add nothing to the totals
            ' or to AportacionExcenta.
            If Linea("Valor significativo") Then
                AcumulaImportesEnTotales(Linea("Importe de cotizacion"), Linea("Importe de descuento"), Linea("Impuestos retenidos"),
                                         Linea("Impuestos trasladados"), Linea("Importe de aportacion excenta"),
                                         Linea("Importe de cotizacion con impuestos"), Linea("Valor en puntos"),
                                         txtSubTotalO, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtPuntosXVentaO)
                ' The exempt contribution is summed here in parallel with its hidden textbox, so
                ' the caller receives it as a number.
                AportacionExcenta += Linea("Importe de aportacion excenta")
            End If
        Next
    End Sub
End Class
