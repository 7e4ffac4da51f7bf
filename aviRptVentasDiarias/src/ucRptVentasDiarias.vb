''' <summary>
''' User control that builds a daily sales Crystal report from a chosen warehouse, an optional
''' register, an optional client, a date range and a paid-status option, and shows it in an embedded
''' viewer. The host sets Servidor, BaseDeDatos, Almacen and NombreDeUsuario, then calls
''' InicializarControl, which loads general settings and the warehouse list. Picking a warehouse
''' loads its registers, and each pick writes its numeric key into a text box (txtAlmacen, txtCaja,
''' txtCliente). btnGenerar_Click reads those text boxes, finds the report file from the default
''' warehouse's route and prefix, fills a DataSet and binds it to the report.
''' </summary>
Public Class ucRptVentasDiarias

#Region "Propiedades"

    Public Property Servidor() As String
        Set(value As String)
            pServidor = value
        End Set
        Get
            Return pServidor
        End Get
    End Property
    Public Property BaseDeDatos() As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
        Get
            Return pBaseDeDatos
        End Get
    End Property
    Public Property Almacen() As String
        Set(value As String)
            pAlmacen = value
        End Set
        Get
            Return pAlmacen
        End Get
    End Property
    Public Property Caja() As String
        Set(value As String)
            pCaja = value
        End Set
        Get
            Return pCaja
        End Get
    End Property
    Public Property NombreDeUsuario() As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
        Get
            Return pNombreDeUsuario
        End Get
    End Property

#End Region

#Region "Declaraciones"

    ''' <summary>
    ''' Keys filled in step with the combo items by LlenarCombo, so combo index i maps to array
    ''' element i (read by the two SelectedIndexChanged handlers).
    ''' </summary>
    Dim ArrAlmacenes() As Integer
    Dim ArrCajas() As Integer
    Dim oMantGenerales As New evdeRia.clsMantGenerales
    Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oConsCajas As New evdeRia.clsConsCajas
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim Cargando As Boolean = True
    Dim PermitirSeleccionarAlmacen As Boolean = False
    Dim NombreAlmacen As String = ""
    ''' <summary>
    ''' A field, not a local, so it keeps the previous warehouse's prefix if a later lookup returns
    ''' no rows.
    ''' </summary>
    Dim Prefijo As String = ""
    ''' <summary>
    ''' Base report file name; a copy named with the warehouse prefix in front takes priority when
    ''' it exists.
    ''' </summary>
    Dim rptVD As String = "rpt028rvd.rpt"

#End Region

    ''' <summary>
    ''' The button is disabled and the wait cursor shown first; each early Exit Sub below restores
    ''' both, so any new exit path must do the same.
    ''' </summary>
    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        Dim Reader As SqlClient.SqlDataReader
        Dim ruta As Object = ""
        Dim Cont As Integer = 0
        Dim DescripcionError As String = ""
        Dim rutaAbsoluta As String = ""
        Dim Almacen As Integer = 0
        Dim Caja As Integer = 0
        Dim Desde As Object = "00:00:00"
        Dim Hasta As Object = "23:59:59"
        Dim Cliente As Integer = 0
        Dim Pagadas As Integer = 0

        btnGenerar.Enabled = False
        Cursor = Cursors.WaitCursor

        ' Me.Almacen is the host-set default warehouse property, not the local Almacen taken from
        ' txtAlmacen; the report path below comes from this default.
        If Me.Almacen = 0 Then
            MsgBox("No se tiene un almacen predeterminado" & vbCrLf & "Especifique el almacen en el mantenimiento a politicas", MsgBoxStyle.Information, "ALMACEN PREDETERMINADO")
            Cursor = Cursors.Default
            btnGenerar.Enabled = True
            Exit Sub
        End If

        If Len(cmbAlmacenes.Text.Trim) = 0 Then
            MsgBox("Especifique el almacen del cual desea el reporte", MsgBoxStyle.Exclamation, "CLASIFICACION")
            cmbAlmacenes.Focus()
            Cursor = Cursors.Default
            btnGenerar.Enabled = True
            Exit Sub
        End If

        If dtpFechaDesde.Value > dtpFechaHasta.Value Then
            MsgBox("La fecha de inicio no puede ser mayor que la fecha de fin", MsgBoxStyle.Critical, "RANGO DE FECHAS")
            dtpFechaDesde.Focus()
            Cursor = Cursors.Default
            btnGenerar.Enabled = True
            Exit Sub
        End If

        ' Blank or non-numeric text leaves the value at 0; for Caja, 0 is what BtnBorrarCaja
        ' produces when no register is chosen.
        If IsNumeric(txtAlmacen.Text) Then Almacen = txtAlmacen.Text
        If IsNumeric(txtCaja.Text) Then Caja = txtCaja.Text
        If IsNumeric(txtCliente.Text) Then Cliente = txtCliente.Text
        ' Encodes the radio buttons as 2 for rbtnTodas, 1 for rbtnFacturadas, otherwise 0.
        Pagadas = IIf(rbtnTodas.Checked, 2, IIf(rbtnFacturadas.Checked, 1, 0))


        'Buscar el prefijo del almacen
        Reader = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, Me.Almacen)
        ' With no rows, ruta stays "" and Path.Combine yields a bare file name, resolved against
        ' the current directory.
        If Reader.HasRows Then
            Reader.Read()
            Prefijo = Reader.Item("Prefijo").ToString.Trim
            ruta = Reader.Item("Ruta de reportes").ToString.Trim
        End If
        Reader.Close()

        ' With prefix "AB" the first probe is ruta\ABrpt028rvd.rpt; only if that is missing is
        ' ruta\rpt028rvd.rpt tried, and if neither exists the method exits.
        If Not IO.File.Exists(IO.Path.Combine(ruta.Trim, Prefijo.Trim + rptVD.Trim)) Then
            If Not IO.File.Exists(IO.Path.Combine(ruta.Trim, rptVD.Trim)) Then
                MsgBox("No se encuentra el archivo necesario para generar el reporte alfabetico.")
                Cont = 1
                Cursor = Cursors.Default
                btnGenerar.Enabled = True
                Exit Sub
            Else
                'Si no existe el reporte con prefijo asignamos el predeterminado
                rutaAbsoluta = IO.Path.Combine(ruta.Trim, rptVD.Trim)
            End If
        Else
            'Si existe, asignamos el reporte para prefijo
            rutaAbsoluta = IO.Path.Combine(ruta.Trim, Prefijo.Trim + rptVD.Trim)
        End If

        ' Returns 1 only when the warehouse combo text is blank.
        Cont = ValidaCamposParaGenerarElReporte()
        If Cont = 1 Then
            DescripcionError = "No ha seleccionado el almacen necesario para generar el reporte."
        End If

        If Cont = 0 Then
            Dim dsVtas As New DataSet
            Dim _dsVentas As New DSVentasDiarias

            ' Dates go as "yyyy/MM/dd" strings, so only the day counts; any time of day on the
            ' pickers is dropped.
            dsVtas = _dsVentas.DSVentas(Almacen, Caja, Format(dtpFechaDesde.Value, "yyyy/MM/dd"), Format(dtpFechaHasta.Value, "yyyy/MM/dd"), Cliente, Pagadas)

            Dim Rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Rpt.Load(rutaAbsoluta)

            ' The loaded .rpt must have at least one subreport, which takes the "Encabezado"
            ' table, while the main report takes "Reporte".
            Rpt.Subreports(0).SetDataSource(dsVtas.Tables.Item("Encabezado"))
            Rpt.SetDataSource(dsVtas.Tables.Item("Reporte"))
            ' The old document is captured before the new one is assigned, then closed and
            ' disposed, so the viewer never points at a closed report and each run does not leave
            ' the previous one open.
            Dim RptAnterior As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(CrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            CrystalReportViewer1.ReportSource = Rpt
            If RptAnterior IsNot Nothing Then
                RptAnterior.Close()
                RptAnterior.Dispose()
            End If
            CrystalReportViewer1.Show()
            CrystalReportViewer1.Visible = True
        Else
            MsgBox(DescripcionError, MsgBoxStyle.Critical, "ERROR AL GENERAR REPORTE DE CORTE DE CAJA")
        End If

        btnGenerar.Enabled = True
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Has no As clause, so it returns Object holding 0 or 1.
    ''' </summary>
    Private Function ValidaCamposParaGenerarElReporte()
        Dim Resultado As Integer = 0
        If Len(cmbAlmacenes.Text.Trim) = 0 Then
            Resultado = 1
        Else
            Return Resultado
        End If
        Return Resultado
    End Function
    Private Sub ControlesInicioOperacion()

        cmbAlmacenes.Enabled = True
        cmbCajas.Enabled = False
        BtnBorrarCaja.Enabled = False
        btnGenerar.Enabled = False

    End Sub
    ''' <summary>
    ''' Stores both picker values as text under AVI5/CNFG in the per-user settings kept by
    ''' SaveSetting.
    ''' </summary>
    Private Sub GrabarSettingsDeHoras()

        SaveSetting("AVI5", "CNFG", "dtpVDFD", CStr(dtpFechaDesde.Value))
        SaveSetting("AVI5", "CNFG", "dtpVDFH", CStr(dtpFechaHasta.Value))

    End Sub
    ''' <summary>
    ''' Disabling also blanks the register text so a stale register name is not left showing.
    ''' </summary>
    Private Sub HabilitarComboYBotonCaja(ByVal Habilitar As Boolean)

        cmbCajas.Enabled = Habilitar
        BtnBorrarCaja.Enabled = Habilitar

        If Not Habilitar Then cmbCajas.Text = ""

    End Sub
    Private Sub HabilitarBotonGenerar(ByVal Habilitar As Boolean)
        btnGenerar.Enabled = Habilitar
    End Sub
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Reads pServidor, pBaseDeDatos and Almacen, so the host must set those properties before
    ''' calling this.
    ''' </summary>
    Public Sub InicializarControl()

        Dim Reader As SqlClient.SqlDataReader

        LimpiarControl()

        ' With no general-settings row the warehouse list is never loaded and the combo stays
        ' empty.
        Reader = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        If Reader.HasRows Then
            Reader.Read()
            PermitirSeleccionarAlmacen = Reader.Item("Permitir seleccionar almacen")
            Reader.Close()

            ' Looks up the default warehouse's name so the combo can show it as the starting
            ' choice.
            Reader = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, Almacen)
            If Reader.HasRows Then
                Reader.Read()
                NombreAlmacen = Reader.Item("Nombre").ToString.Trim
            End If
            Reader.Close()

            Reader = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
            If Reader.HasRows Then
                ' Fills cmbAlmacenes with Nombre and ArrAlmacenes with the matching Almacen keys.
                oProcGenerales.LlenarCombo(cmbAlmacenes, ArrAlmacenes, Reader, "Almacen", "Nombre", Nothing, Nothing)
            End If
            Reader.Close()

            cmbAlmacenes.Text = NombreAlmacen


            ' When the settings forbid choosing, the combo is locked on the default warehouse
            ' name.
            If PermitirSeleccionarAlmacen Then
                cmbAlmacenes.Enabled = True
            Else
                cmbAlmacenes.Enabled = False
            End If
        Else
            Reader.Close()
        End If


        dtpFechaDesde.Value = Now
        dtpFechaHasta.Value = Now

    End Sub
    Private Sub LimpiarControl()

        cmbAlmacenes.Text = ""
        cmbCajas.Text = ""
        dtpFechaDesde.Value = Now
        dtpFechaHasta.Value = Now

    End Sub
    Private Sub ValidaHabilitarBotonGenerar()

        If Len(cmbAlmacenes.Text.Trim) > 0 Then
            HabilitarBotonGenerar(True)
        Else
            HabilitarBotonGenerar(False)
        End If

    End Sub
    ''' <summary>
    ''' Index -1 (cleared selection) disables and blanks the register controls instead of loading
    ''' registers.
    ''' </summary>
    Private Sub cmbAlmacenes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAlmacenes.SelectedIndexChanged

        Dim Reader As SqlClient.SqlDataReader

        If cmbAlmacenes.SelectedIndex >= 0 Then
            HabilitarComboYBotonCaja(True)

            txtAlmacen.Text = ArrAlmacenes(cmbAlmacenes.SelectedIndex)
            ' The register is cleared because the old one belongs to the previous warehouse.
            txtCaja.Text = ""

            ' Loads only this warehouse's registers, keyed by the text just written to txtAlmacen.
            Reader = oConsCajas.ConsultaCajasPorAlmacenYCaja(pBaseDeDatos, pServidor, txtAlmacen.Text)
            If Reader.HasRows Then
                oProcGenerales.LlenarCombo(cmbCajas, ArrCajas, Reader, "Caja", "Descripcion", Nothing, Nothing)
            End If
            Reader.Close()

            ValidaHabilitarBotonGenerar()
        Else
            HabilitarComboYBotonCaja(False)
        End If
    End Sub

    Private Sub cmbCajas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCajas.SelectedIndexChanged
        If cmbCajas.SelectedIndex >= 0 Then
            ' ArrCajas is read at the same index as the combo, relying on both being filled
            ' together.
            txtCaja.Text = ArrCajas(cmbCajas.SelectedIndex)
            ValidaHabilitarBotonGenerar()
        End If
    End Sub

    Private Sub BtnBorrarCaja_Click(sender As Object, e As EventArgs) Handles BtnBorrarCaja.Click
        ' Sin caja el reporte toma todas las cajas del almacen.
        cmbCajas.SelectedIndex = -1
        txtCaja.Text = ""
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        ' Search dialog over AVI023CLI, keyed by Cliente and showing Nombre and Fotografia.
        Dim oBuscar As New frmBuscar

        With oBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = "Fotografia"
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            ' ShowDialog cannot show a form that is already visible, so it is hidden first.
            .Visible = False
            .ShowDialog(Me)

            ' A record number of 0 or less means nothing was picked, and the client already shown
            ' stays.
            If .UcBuscar1.NumeroDeRegistro > 0 Then
                txtCliente.Text = .UcBuscar1.NumeroDeRegistro
                txtNombreDelCliente.Text = .UcBuscar1.DescripcionDeRegistro
            End If
        End With
        oBuscar.Dispose()
    End Sub
End Class
