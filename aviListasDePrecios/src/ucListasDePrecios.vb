''' <summary>
''' A user control for viewing and editing price lists. Each search runs one of two queries, by
''' product code or by the list picked in the combo, and fills the grid. For every price row it also
''' looks up the product's description and its currency's sale value, which gives a converted final
''' price. The host must set Servidor and BaseDeDatos before calling InicializarControl, because
''' every query uses them. That call fills the list combo and the chart, and clicking an Editar cell
''' opens the capture form prefilled from that row, then reloads the grid in the current search
''' mode.
''' </summary>
Public Class ucListasDePrecios
#Region " Declaraciones de objetos de clases "
    Dim oMantListasDePrecios As New evdeRia.clsMantListasDePrecios
    Dim oMantTdM As New evdeRia.clsMantTpoDeMoneda
    Dim oMantProductos As New evdeRia.clsMantProductos
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim ArrPorcentajes() As Decimal
    ''' <summary>
    ''' Key of each item in CboListaDePrecios, filled by LlenarCombo; SelectedIndex is used directly
    ''' as an index into it.
    ''' </summary>
    Dim ArrListasDePrecios() As Integer
    Private pAlmacen As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pNombreDeUsuario As String = ""
#End Region

#Region " Codigo bajo escrutinio "
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        LlenarGridPorProducto()
    End Sub

    Private Sub BtnBuscarLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarLista.Click
        LlenarGridPorLista()
    End Sub
#End Region

#Region " Procedimientos del control "

    Public Sub InicializarControl()
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        ' If the radio button was not already checked, this raises CheckedChanged, so the product
        ' search panel is shown before any data loads.
        RbtnProducto.Checked = True

        ' por lista
        rsDatos = oMantListasDePrecios.ConsultaListasDePreciosCaracteristicasGenerales(BaseDeDatos, Servidor)
        If rsDatos.HasRows Then
            Call oProcGenerales.LlenarCombo(CboListaDePrecios, _
                                            ArrListasDePrecios, _
                                            rsDatos, _
                                            "Lista", _
                                            "Lista")
        End If
        rsDatos.Close()
        ' grafica general
        rsDatos = oMantListasDePrecios.ConsultaListasDePreciosCaracteristicasGenerales(BaseDeDatos, Servidor)
        If rsDatos.HasRows Then
            LlenarGraficaDePorcentajesGenerales(rsDatos)
        End If
        rsDatos.Close()
    End Sub

    Private Sub LlenarGridPorProducto()
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        ' The product code is trimmed so surrounding spaces typed in the box do not stop a match.
        rsDatos = oMantListasDePrecios.ConsultaListasDePreciosPorProducto(BaseDeDatos, Servidor, txtProducto.Text.Trim, True)
        If rsDatos.HasRows Then
            Call MoverDatosListasDePrecios(rsDatos)
        Else
            ' Without this, an empty result would leave the previous search's rows in the grid.
            dgvListasDePrecios.Rows.Clear()
        End If
        rsDatos.Close()
    End Sub

    Private Sub LlenarGridPorLista()
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        ' This needs ArrListasDePrecios to hold one entry per combo item, in the same order.
        ' SelectedIndex -1 (nothing selected) is outside the array, so there is no list to show.
        If CboListaDePrecios.SelectedIndex < 0 Then Exit Sub
        rsDatos = oMantListasDePrecios.ConsultaListasDePreciosPorLista(BaseDeDatos, Servidor, ArrListasDePrecios(CboListaDePrecios.SelectedIndex))
        If rsDatos.HasRows Then
            Call MoverDatosListasDePrecios(rsDatos)
        Else
            ' Same as the product search: with no rows, the grid is emptied rather than left
            ' showing the previous list.
            dgvListasDePrecios.Rows.Clear()
        End If
        rsDatos.Close()
    End Sub

    Private Sub LlenarListasDePrecios(Optional ByVal SoloOpcionesDePrecio As Boolean = False)
        ' Reloads the grid in whichever search mode is active, so the refresh after editing keeps
        ' the user's view.
        If RbtnProducto.Checked Then
            LlenarGridPorProducto()
        ElseIf RbtnLista.Checked Then
            LlenarGridPorLista()
        End If
    End Sub

    ''' <summary>
    ''' Adds one column per row read to chrPGeneral, with the Porcentaje value as its height and a
    ''' label that shows its value.
    ''' </summary>
    Private Sub LlenarGraficaDePorcentajesGenerales(ByVal rsData As SqlClient.SqlDataReader)
        Dim i As Integer = 0
        Dim objDataPoint As System.Windows.Forms.DataVisualization.Charting.DataPoint
        chrPGeneral.BackColor = Color.Gray
        Dim chtArea As New System.Windows.Forms.DataVisualization.Charting.ChartArea
        With chtArea
            .BorderWidth = 2
            .BackColor = Color.LightGray
        End With
        chrPGeneral.ChartAreas.Add(chtArea)

        Dim chtSeries As New System.Windows.Forms.DataVisualization.Charting.Series
        With chtSeries
            .ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
            .IsValueShownAsLabel = True
            .LegendText = "Porcentaje"
            .BorderWidth = 1
            .BorderColor = Color.DarkBlue
            .LabelBackColor = Color.Yellow
        End With

        Dim chtLegend As New System.Windows.Forms.DataVisualization.Charting.Legend
        With chtLegend
            .Title = "% de diferencia"
            .BackColor = Color.Yellow
            .IsDockedInsideChartArea = False
        End With
        chrPGeneral.Legends.Add(chtLegend)
        With rsData
            If .HasRows Then
                While .Read
                    objDataPoint = New DataVisualization.Charting.DataPoint
                    ' X is the row's position in read order, not the list number, so the columns
                    ' are evenly spaced as 0, 1, 2 and so on.
                    objDataPoint.SetValueXY(CDbl(i), CDbl(rsData("Porcentaje")))
                    ' The list number goes only in the axis label, so list 3 read second appears
                    ' at x = 1 labelled "Lista:3".
                    objDataPoint.AxisLabel = "Lista:" & rsData("Lista").ToString.Trim
                    i += 1
                    chtSeries.Points.Add(objDataPoint)
                End While
                .Close()
            End If
        End With

        ' The axes are rescaled after all points exist, so the Y range fits the largest percentage
        ' read.
        chtArea.RecalculateAxesScale()
        chrPGeneral.Series.Add(chtSeries)
    End Sub

    Private Sub MoverDatosListasDePrecios(ByVal rsLDP As SqlClient.SqlDataReader)
        Dim rsDatosDelProducto As SqlClient.SqlDataReader = Nothing
        Dim rsDatosDeLaMoneda As SqlClient.SqlDataReader = Nothing
        Dim ValorDeCompra As Decimal = 0
        Dim ValorDeVenta As Decimal = 0
        Dim bolMonedaLocalizada As Boolean = False

        ' The grid is hidden while rows are added and shown again at the end, so it is not
        ' repainted once per row.
        dgvListasDePrecios.Visible = False
        dgvListasDePrecios.Rows.Clear()
        With rsLDP
            If .HasRows Then
                Me.Cursor = Cursors.WaitCursor


                While .Read
                    ' Cargamos datos del producto y de la moneda del mismo
                    If Not bolMonedaLocalizada OrElse rsDatosDelProducto("Producto").ToString.Trim <> .Item("Producto").ToString.Trim Then
                        ' The previous product reader is closed before a new one is opened.
                        If rsDatosDelProducto IsNot Nothing Then rsDatosDelProducto.Close()
                        rsDatosDelProducto = oMantProductos.ConsultaDatosProducto(BaseDeDatos, Servidor, .Item("Producto"))
                        If rsDatosDelProducto.HasRows Then
                            rsDatosDelProducto.Read()
                            rsDatosDeLaMoneda = oMantTdM.ConsultaDatosTipoDeMoneda(BaseDeDatos, Servidor, rsDatosDelProducto("Moneda"))
                            If rsDatosDeLaMoneda.HasRows Then
                                rsDatosDeLaMoneda.Read()
                                ' ValorDeCompra and ValorDeVenta keep their last values until a
                                ' currency is found; if none is ever found, ValorDeVenta stays 0.
                                ValorDeCompra = rsDatosDeLaMoneda.Item("ValorDeCompra")
                                ValorDeVenta = rsDatosDeLaMoneda.Item("ValorDeVenta")
                                bolMonedaLocalizada = True
                            End If
                            rsDatosDeLaMoneda.Close()
                        End If
                    End If
                    With dgvListasDePrecios
                        ' Values are stored as text. For example, a final price of 1234.5 formats
                        ' as "1,234.50", and a discount of 5 as "5.00".
                        .Rows.Add(New String() {rsLDP("Lista"), _
                                  rsLDP("Producto").ToString.Trim, _
                                  rsDatosDelProducto("Descripcion").ToString.Trim, _
                                  Format(rsLDP("Precio de venta"), "###,###,##0.00"), _
                                  Format(rsLDP("Descuento"), "##0.00"), _
                                  Format(rsLDP("Precio menos descuento"), "###,###,##0.00"), _
                                  Format(rsLDP("Impuestos retenidos"), "##0.00"), _
                                  Format(rsLDP("impuestos trasladados"), "###,###,##0.00"), _
                                  Format(rsLDP("Precio de venta"), "###,###,##0.00"), _
                                  Format(rsLDP("Aportacion libre"), "###,###,##0.00"), _
                                  Format(rsLDP("Precio final"), "###,###,##0.00"), _
                                  Format(rsLDP("Precio final") * ValorDeVenta, "###,###,##0.00"), _
                                  rsLDP("Hasta agotar existencias"), _
                                  IIf(Len(rsLDP("Vigencia desde").ToString.Trim) = 0, "", rsLDP("Vigencia desde")), _
                                  IIf(Len(rsLDP("Vigencia hasta").ToString.Trim) = 0, "", rsLDP("Vigencia hasta"))})

                    End With
                End While
                Call .Close()
                rsDatosDelProducto.Close()
                dgvListasDePrecios.Enabled = True
                Me.Cursor = Cursors.Default
            Else ' mover_Datos
                dgvListasDePrecios.Enabled = False
            End If ' .hasRows
        End With 'rsLDP
        ' Columns are sized after all rows are in, so widths fit the longest text.
        dgvListasDePrecios.AutoResizeColumns()
        dgvListasDePrecios.Visible = True
    End Sub
#End Region

#Region " Eventos del control "
    ''' <summary>
    ''' Handles both radio buttons, so either one changing switches the search panels. Producto and
    ''' Descripcion are hidden in product mode and shown in list mode.
    ''' </summary>
    Private Sub RbtnProducto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbtnProducto.CheckedChanged, RbtnLista.CheckedChanged
        If RbtnProducto.Checked Then
            gbProducto.Visible = True
            gbProducto.Enabled = True
            gbLista.Visible = False
            gbLista.Enabled = False
            dgvListasDePrecios.Columns("Producto").Visible = False
            dgvListasDePrecios.Columns("Descripcion").Visible = False
        ElseIf RbtnLista.Checked Then
            gbProducto.Visible = False
            gbProducto.Enabled = False
            gbLista.Visible = True
            gbLista.Enabled = True
            dgvListasDePrecios.Columns("Producto").Visible = True
            dgvListasDePrecios.Columns("Descripcion").Visible = True
        End If
    End Sub

    Private Sub txtProducto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProducto.GotFocus
        ' The box is highlighted yellow while it has focus; LostFocus restores the normal window
        ' color.
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtProducto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProducto.KeyPress
        ' The character is upper-cased before it is converted to a code, so 13 (carriage return,
        ' the Enter key) runs the search.
        Dim kcTecla As Short = Asc(UCase(e.KeyChar))
        If kcTecla = 13 Then
            Call btnBuscar_Click(sender, e)
        Else
            kcTecla = oProcGenerales.SoloLetrasYNumeros(kcTecla, False, True, True)

            ' A result of 0 from SoloLetrasYNumeros marks the keystroke as handled, so it never
            ' reaches the text box.
            If kcTecla = 0 Then e.Handled = True
        End If
    End Sub

    Private Sub txtProducto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProducto.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, SystemColors.Window)
    End Sub

    Private Sub dgvListasDePrecios_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvListasDePrecios.CellClick
        ' Header clicks report index -1, so they are ignored.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If dgvListasDePrecios.Columns(e.ColumnIndex).Name = "Editar" Then
                Dim ofrmDetalle As New clsCapturaLDP.clsCapturaLDP
                Dim bolGravaImpuestos As Boolean = False
                Dim bolAsignarDescuento As Boolean = False
                ' determinar si el producto marcado tiene impuestos 
                If IsNumeric(dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpRet").Value) Then
                    If dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpRet").Value > 0 Then
                        bolGravaImpuestos = True
                    Else
                        If IsNumeric(dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpTra").Value) Then
                            If dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpTra").Value > 0 Then
                                bolGravaImpuestos = True
                            End If
                        End If
                    End If
                Else
                    If IsNumeric(dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpTra").Value) Then
                        If dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpTra").Value > 0 Then
                            bolGravaImpuestos = True
                        End If
                    End If
                End If

                ' determinar si se asigna descuento
                If dgvListasDePrecios.Rows(e.RowIndex).Cells("HastaAgotarExistencias").Value = True Then
                    bolAsignarDescuento = True
                Else
                    If IsDate(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaDesde").Value) And IsDate(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaHasta").Value) Then
                        If Year(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaDesde").Value) > 1950 And Year(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaHasta").Value) > 1950 Then
                            bolAsignarDescuento = True
                        End If
                    End If
                End If
                With ofrmDetalle
                    .Servidor = Servidor
                    .BaseDeDatos = BaseDeDatos
                    .Almacen = Almacen
                    .NombreDeUsuario = NombreDeUsuario
                    .Producto = dgvListasDePrecios.Rows(e.RowIndex).Cells("Producto").Value
                    .TipoDeProceso = "M"
                    .ListaDePrecios = dgvListasDePrecios.Rows(e.RowIndex).Cells("Lista").Value
                    .PrecioDeVenta = dgvListasDePrecios.Rows(e.RowIndex).Cells("PrecioDeVenta").Value
                    .Descuento = dgvListasDePrecios.Rows(e.RowIndex).Cells("Descuento").Value
                    .GravaImpuestos = bolGravaImpuestos
                    .ImpuestosRetenidos = dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpRet").Value
                    .ImpuestosTrasladados = dgvListasDePrecios.Rows(e.RowIndex).Cells("ImpTra").Value
                    .AportacionExcenta = dgvListasDePrecios.Rows(e.RowIndex).Cells("AportacionExcenta").Value
                    .PrecioFinal = dgvListasDePrecios.Rows(e.RowIndex).Cells("PrecioNeto").Value
                    .AsignarDescuento = bolAsignarDescuento ' revisar banderas, para asignar descuentos
                    ' The checkbox cell's Boolean is mapped to a CheckState for the form: False
                    ' gives Unchecked, and anything else gives Checked.
                    .HastaAgotarExistencias = IIf(dgvListasDePrecios.Rows(e.RowIndex).Cells("HastaAgotarExistencias").Value = False, CheckState.Unchecked, CheckState.Checked)
                    ' A blank date cell becomes the current date and time.
                    .FechaDesde = IIf(Len(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaDesde").Value) = 0, Now, dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaDesde").Value)
                    .FechaHasta = IIf(Len(dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaHasta").Value) = 0, Now, dgvListasDePrecios.Rows(e.RowIndex).Cells("VigenciaHasta").Value)
                    .CapturarInformacion()
                    ' The grid is reloaded after the form returns, so saved changes appear in the
                    ' current search mode.
                    Call LlenarListasDePrecios()
                    dgvListasDePrecios.Enabled = True
                End With
            End If
        End If
    End Sub
#End Region

#Region " Propiedades "
    ''' <summary>
    ''' Almacen and NombreDeUsuario are used only to prefill the edit form.
    ''' </summary>
    Public Property Almacen() As Integer
        Get
            Return pAlmacen
        End Get
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property

    ''' <summary>
    ''' Servidor and BaseDeDatos are passed to every query here and to the edit form, so they must
    ''' be set before InicializarControl is called.
    ''' </summary>
    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Choosing a list loads it straight away, the same as pressing its search button. An empty
    ''' selection is ignored by LlenarGridPorLista.
    ''' </summary>
    Private Sub CboListaDePrecios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboListaDePrecios.SelectedIndexChanged
        BtnBuscarLista_Click(sender, e)
    End Sub
End Class
