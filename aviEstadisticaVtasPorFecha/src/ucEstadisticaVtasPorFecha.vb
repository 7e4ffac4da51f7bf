''' <summary>
''' Lets the user pick a product and a date range within one calendar year, then draws a column
''' chart of how many of that product's non-cancelled sale rows fall in each month for the
''' configured warehouse. The host sets Servidor, BaseDeDatos, Almacen and NombreDeUsuario and calls
''' InicializarControl before reporting, because the month labels used by the chart are filled only
''' there. Product input arrives by typing, Enter, F1 (repeat the last report) or F2 (search form).
''' It passes through ValidarInformacion into ConfigurarGrafica, which runs the query and rebuilds
''' the chart, while UltimoProducto keeps the last validated code between reports.
''' </summary>
Public Class ucEstadisticaVtasPorFecha

    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Trimmed code of the last product that passed validation, reloaded by F1.
    ''' </summary>
    Private UltimoProducto

    Private oClaseGral As New evdeRia.clsAccesarBdD
    Private oMantProductos As New evdeRia.clsMantProductos
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Indexes 1 to 12 hold month abbreviations and index 0 is unused, so the two-digit month from
    ''' the query maps directly, e.g. "03" gives 3 and then "MZO".
    ''' </summary>
    Dim ArrMes(12) As String

    Public Sub InicializarControl()
        ' ReDim empties the array, so LlenarArrayMeses must run right after it or every axis label
        ' would lose its month.
        ReDim ArrMes(12)
        LlenarArrayMeses()
        dtpFechaDesde.Value = Now
        dtpFechaHasta.Value = Now
        ' If the box held text, clearing it raises TextChanged, which calls this method once more;
        ' the nested call finds the text already empty, so the chain stops there and Aceptar ends
        ' up disabled.
        txtProducto.Text = ""
        txtDescripcion.Text = ""
    End Sub

    Private Sub LlenarArrayMeses()
        ArrMes(1) = "ENE"
        ArrMes(2) = "FEB"
        ArrMes(3) = "MZO"
        ArrMes(4) = "ABR"
        ArrMes(5) = "MAY"
        ArrMes(6) = "JUN"
        ArrMes(7) = "JUL"
        ArrMes(8) = "AGO"
        ArrMes(9) = "SET"
        ArrMes(10) = "OCT"
        ArrMes(11) = "NOV"
        ArrMes(12) = "DIC"
    End Sub

    ''' <summary>
    ''' The product is remembered only after validation succeeds, so F1 never replays a rejected
    ''' entry.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If ValidarInformacion() Then
            UltimoProducto = Trim(txtProducto.Text)
            ConfigurarGrafica()
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failed check, showing one message and moving focus to the offending
    ''' control. Both dates must share a year because the query groups by month alone, so 2023-12-15
    ''' to 2024-01-10 would merge into bars that mix two years.
    ''' </summary>
    Private Function ValidarInformacion() As Boolean
        ValidarInformacion = True

        If Format(dtpFechaDesde.Value, "yyyy") <> Format(dtpFechaHasta.Value, "yyyy") Then
            MsgBox("El año de ambas fechas debe ser el mismo", MsgBoxStyle.Exclamation, "ERROR EN AÑO DE FECHAS")
            ValidarInformacion = False
            dtpFechaDesde.Focus()
            Exit Function
        End If

        If Len(Trim(txtProducto.Text)) = 0 Then
            MsgBox("Debe especificar un producto para reportar", MsgBoxStyle.Exclamation, "ESPECIFIQUE UN CODIGO DE PRODUCTO")
            ValidarInformacion = False
            txtProducto.Focus()
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Returns the trimmed Descripcion of the first row found for the product, or "" when no row
    ''' exists; the reader is closed in both cases.
    ''' </summary>
    Private Function ObtenerDescripcionDelProductoSeleccionado(Producto) As String
        Dim oDataReaderTmp As SqlClient.SqlDataReader = Nothing

        '-----> Aqui debo buscar el producto que el usuario selecciono y llenar la descripcion del mismo
        ObtenerDescripcionDelProductoSeleccionado = ""

        oDataReaderTmp = oMantProductos.ConsultaDatosProducto(pBaseDeDatos, pServidor, Producto)
        If oDataReaderTmp.HasRows Then
            oDataReaderTmp.Read()
            '-----> Si ya existe el codigo producto entonces
            ObtenerDescripcionDelProductoSeleccionado = Trim(oDataReaderTmp.Item("Descripcion"))
        End If
        oDataReaderTmp.Close()

    End Function

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' The search form receives this control's connection settings and user name, and it is
        ' disposed after use whatever the outcome, since the catch handles every exception.
        Dim frmBuscarProductoTmp As New frmBuscarProducto

        With frmBuscarProductoTmp
            .UcBuscarP1.BaseDeDatos = BaseDeDatos
            .UcBuscarP1.Servidor = Servidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            ' The form is hidden first because ShowDialog cannot open a form that is already
            ' visible.
            .Visible = False

            .ShowDialog(Me)

            Try
                If CerrarPorEscape = False Then

                    ' Any non-empty result counts as a selection; assigning it to txtProducto
                    ' raises TextChanged, which enables Aceptar.
                    If Len(.UcBuscarP1.NumeroDeRegistro) > Nothing Then
                        txtProducto.Text = .UcBuscarP1.NumeroDeRegistro
                        txtDescripcion.Text = ObtenerDescripcionDelProductoSeleccionado(txtProducto.Text)
                        txtProducto.Focus()
                    End If
                End If

                ' The escape flag is cleared so the next search starts from a known state.
                CerrarPorEscape = False
            Catch ex As Exception
                txtProducto.Text = ""
            End Try

            '---> Quitar la referencia al formulario
            .Dispose()
        End With

    End Sub

    Private Sub txtProducto_GotFocus(sender As Object, e As EventArgs) Handles txtProducto.GotFocus
        ' Selecting all lets a new code typed in replace the old one instead of being appended to
        ' it.
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        txtProducto.SelectAll()
    End Sub

    Private Sub txtProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProducto.KeyDown

        ' The KeyEventArgs is passed on as the click handlers' EventArgs, which works because both
        ' handlers take the base type.
        If e.KeyCode = Keys.F1 Then
            If Len(Trim(UltimoProducto)) > Nothing Then
                txtProducto.Text = Trim(UltimoProducto)
                btnAceptar_Click(sender, e)
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            btnBuscar_Click(sender, e)
        End If

    End Sub

    Private Sub txtProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProducto.KeyPress
        ' Upper-casing lets lowercase letters pass the A–Z test. Backspace, digits, letters, "."
        ' and "-" are kept. Enter (13) runs the report without being marked handled, and
        ' everything else is swallowed: 'a' becomes 65 and is kept, while '*' (42) is blocked.
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))

        Select Case KeyAscii
            Case 8 'permitir retroceso
            ' Digits match neither branch and so fall through untouched, which accepts them.
            Case Is < Asc("0"), Is > Asc("9") 'valores validos
                If Chr(KeyAscii) <> "." And Chr(KeyAscii) <> "-" And (KeyAscii < Asc("A") Or KeyAscii > Asc("Z")) Then

                    If KeyAscii = 13 Then
                        btnAceptar_Click(sender, e)
                    Else
                        e.Handled = True
                    End If

                End If
        End Select
    End Sub

    Private Sub txtProducto_TextChanged(sender As Object, e As EventArgs) Handles txtProducto.TextChanged
        If Len(Trim(txtProducto.Text)) = 0 Then
            '-----> Si el ussuario borra la informacion entonces inicializo los controles y deshabilito el boton para que no reporte 90 mil productos
            InicializarControl()
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Clears series, areas and legends first so a new report never stacks on the previous one. The
    ''' series joins the chart only after all rows are read, so when no rows come back the chart
    ''' keeps an empty area.
    ''' </summary>
    Private Sub ConfigurarGrafica()
        ' Nothing assigned to an Integer is 0, so the first point gets X = 0.
        Dim iContador As Integer = Nothing
        Dim SQLConsulta As String = ""
        Dim oDataReaderTmp As SqlClient.SqlDataReader = Nothing

        '-----> Codigo para llenar el chart
        Me.chrProductos.BackColor = Color.Gray
        chrProductos.Series.Clear()
        chrProductos.ChartAreas.Clear()
        chrProductos.Legends.Clear()

        ' Add a ChartArea
        Dim area As New DataVisualization.Charting.ChartArea
        area.BorderWidth = 2 ' Border width is 2
        area.BackColor = Color.LightGray
        chrProductos.ChartAreas.Add(area)

        Dim datosDeLaGrafica As New DataVisualization.Charting.Series
        datosDeLaGrafica.ChartType = DataVisualization.Charting.SeriesChartType.Column '-----> Indicar el tipo de grafica (barras, pie, column, line, etc)
        datosDeLaGrafica.IsValueShownAsLabel = True '------> mostrar etiquetas
        datosDeLaGrafica.LegendText = "Porcentaje" '----------> Texto alado de la legenda general
        datosDeLaGrafica.BorderWidth = 1 '------------> Grosor de las barras
        datosDeLaGrafica.BorderColor = Color.DarkBlue  '------------> Color del borde de las barras
        datosDeLaGrafica.LabelBackColor = Color.Yellow '----------> Color de la etiqueta del indicador (leyenda de las barras)

        '------> Titulo de la grafica -----------------------------------------------------------------
        Dim Titulo As New DataVisualization.Charting.Legend
        Titulo.Title = "% de diferencia"
        Titulo.BackColor = Color.Yellow
        '------> Agregar el control a esta legenda
        Titulo.IsDockedInsideChartArea = False '--------------->Le da el nuevo formato
        chrProductos.Legends.Add(Titulo)

        '-----> Realizo la consulta
        SQLConsulta = "Select  count(Producto) as [Numero de productos], " & _
                        "Substring(Fecha, 6,2) as Mes " & _
                        "From sp_VentasYVentasDetalle_V " & _
                        "Where Almacen = " & Almacen & "And Fecha >='" & Format(dtpFechaDesde.Value, "yyyy/MM/dd") & "' And " & _
                        "Fecha <='" & Format(dtpFechaHasta.Value, "yyyy/MM/dd") & "' And " & _
                        "Producto ='" & Replace(Trim(txtProducto.Text), "'", "''") & "' And " & _
                        "[Operacion cancelada] = 0 " & _
                        " Group by Substring(Fecha, 6,2)"

        ' Fecha is compared as text against bounds in yyyy/MM/dd form, and its characters 6–7 are
        ' read as the month. Single quotes in the product code are doubled before it is embedded.
        oDataReaderTmp = oClaseGral.ConsultaGenericaDeInformacion(pBaseDeDatos, pServidor, SQLConsulta)

        With oDataReaderTmp
            If .HasRows Then
                Dim puntoDeLaGrafica As System.Windows.Forms.DataVisualization.Charting.DataPoint

                Do While .Read()
                    puntoDeLaGrafica = New DataVisualization.Charting.DataPoint
                    ' X is a running index, not the month number, so bars are evenly spaced and
                    ' months with no sales get no bar: rows "02"=5 and "04"=3 become (0,5) "Mes:
                    ' FEB" and (1,3) "Mes: ABR".
                    puntoDeLaGrafica.SetValueXY(iContador, CDbl(oDataReaderTmp("Numero de productos")))
                    ' The month text is trimmed and converted with CInt, so "03" selects
                    ' ArrMes(3).
                    puntoDeLaGrafica.AxisLabel = "Mes: " & ArrMes(CInt(oDataReaderTmp("Mes").ToString.Trim))

                    iContador = iContador + 1
                    datosDeLaGrafica.Points.Add(puntoDeLaGrafica)
                Loop
                .Close()

            Else
                .Close()
                ' Resetting clears the product, which also disables Aceptar through TextChanged
                ' before focus returns to the box.
                MsgBox("No se encontro informacion del producto especificado", MsgBoxStyle.OkOnly, "INFORMACION NO ENCONTRADA")
                InicializarControl()
                txtProducto.Focus()
                Exit Sub
            End If
        End With


        '-----> Mostrar la grafica 
        area.RecalculateAxesScale()
        chrProductos.Series.Add(datosDeLaGrafica)
        '-----> fin de Codigo para llenar el chart

    End Sub

    ''' <summary>
    ''' Passed to every query and to the search form.
    ''' </summary>
    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    ''' <summary>
    ''' Concatenated straight into the query's WHERE clause as a number.
    ''' </summary>
    Public Property Almacen() As Integer
        Get
            Return pAlmacen
        End Get
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

End Class
