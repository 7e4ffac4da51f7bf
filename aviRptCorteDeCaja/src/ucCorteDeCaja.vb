' Builds a cash-register closing report inside a user control. The host sets the server, database,
' store and other values through the write-only properties and then calls InicializarControl,
' which loads the store list. Choosing a store loads its registers, and choosing a register loads
' the users assigned to it; each combo has a parallel integer array, and the selected code is
' copied from that array into a text box. btnGenerar locates the .rpt file from the store's data
' row, fetches a DataSet for the chosen store, register, date, optional cashier and hour range,
' and binds its tables to the report's subreports in the viewer. The hour pickers' values and
' checked states are saved through VB's application settings and restored on initialization.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports evdeRia
Imports clsProcGenerales

Public Class ucCorteDeCaja

    ''' <summary>
    ''' Codes that line up index by index with the items of cmbAlmacenes, cmbCajas and cmbCajeros;
    ''' the selection handlers read Arr(SelectedIndex), so each array must be refilled whenever its
    ''' combo is.
    ''' </summary>
    Private ArrAlmacenes() As Integer
    Private ArrCajas() As Integer
    Private ArrCajeros() As Integer

    Private oMantAlmacenes As New clsMantAlmacenes
    Private oConsCajas As New clsConsCajas
    Private oMantCajeros As New clsMantCajeros

    ''' <summary>
    ''' Stays True until Load runs; while it is set, the hour pickers' ValueChanged handlers neither
    ''' mirror the other picker nor save.
    ''' </summary>
    Private Cargando As Boolean = True
    ''' <summary>
    ''' RutaDeReportes and Prefijo are filled from the store's data row on each generate; rptCdC is
    ''' the base report file name, which may be preceded by the store's prefix.
    ''' </summary>
    Private RutaDeReportes = ""
    Private Prefijo As String = ""
    Private rptCdC As String = "rptCorteDeCaja.rpt"
    ''' <summary>
    ''' Server and database are passed to every query the control runs, so they must be set before
    ''' InicializarControl.
    ''' </summary>
    Public WriteOnly Property Servidor() As String
        Set(value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property
    ''' <summary>
    ''' Almacen and Caja convert with CInt, so a non-numeric string throws here; pAlmacen selects
    ''' the store whose prefix and report folder btnGenerar reads.
    ''' </summary>
    Public WriteOnly Property Almacen() As String
        Set(value As String)
            pAlmacen = CInt(value)
        End Set
    End Property
    Public WriteOnly Property Caja() As String
        Set(value As String)
            pCaja = CInt(value)
        End Set
    End Property
    Public WriteOnly Property NombreDeUsuario() As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property
    ''' <summary>
    ''' Clearing the register also clears the cashier and disables its combo and clear button,
    ''' because a cashier is only chosen within a register.
    ''' </summary>
    Private Sub btnBorrarCaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrarCaja.Click

        cmbCajas.SelectedIndex = -1
        cmbCajeros.SelectedIndex = -1
        HabilitarComboYBotonCajero(False)

    End Sub

    Private Sub BtnBorrarCajero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBorrarCajero.Click

        cmbCajeros.SelectedIndex = -1

    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click

        Me.Cursor = Cursors.WaitCursor

        Dim Rdr As SqlDataReader
        Dim lError As Integer = 0
        Dim MsjDeError As String = ""

        Dim Ruta As String = ""
        Dim Cajero = Nothing

        ' Full-day range, used when the hour filter is not checked.
        Dim HoraDesde As Object = CDate("00:00:00")
        Dim HoraHasta As Object = CDate("23:59:59")

        ' The store row supplies the report folder and the file prefix; with no row, the previous
        ' values of these fields are kept.
        Rdr = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        If Rdr.HasRows() Then
            Rdr.Read()
            Prefijo = Rdr("Prefijo").ToString.Trim
            RutaDeReportes = Rdr("Ruta de reportes").ToString.Trim
        End If
        Rdr.Close()
        ' Prefers a store-specific file: with prefix "S1" it looks for S1rptCorteDeCaja.rpt, then
        ' falls back to rptCorteDeCaja.rpt, and stops with a message if neither exists.
        If Not File.Exists(Path.Combine(RutaDeReportes.Trim, Prefijo.Trim() & rptCdC.Trim())) Then
            If Not File.Exists(Path.Combine(RutaDeReportes.Trim, rptCdC.Trim())) Then
                MsgBox("No se encuentra el archivo necesario para generar el reporte alfabetico.")
                lError = 1
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                Ruta = Path.Combine(RutaDeReportes.Trim, rptCdC.Trim())
            End If
        Else
            Ruta = Path.Combine(RutaDeReportes.Trim, Prefijo.Trim() & rptCdC.Trim())
        End If

        ' Validation runs after the file check, so a missing report file is reported first.
        lError = ValidaCamposParaGenerarElReporte()

        Select Case lError

            Case 1
                MsjDeError = "No ha seleccionado el almacen necesario para generar el reporte."

            Case 2
                MsjDeError = "No ha seleccionado la caja necesaria para generar el reporte."

        End Select

        If lError = 0 Then

            ' Any non-empty text compares greater than "", so a typed or selected cashier filters
            ' the report; otherwise Nothing is passed.
            If cmbCajeros.Text > "" Then
                Cajero = cmbCajeros.Text.Trim
            End If

            ' Only the start picker's Checked is tested, since the ValueChanged handlers keep both
            ' pickers in step; only the time parts are sent, e.g. 08:30:00 to 14:00:00.
            If dtpHoraDesde.Checked Then
                HoraDesde = dtpHoraDesde.Value
                HoraHasta = dtpHoraHasta.Value
            End If

            Dim Tabla As New DataSet()
            Dim ds As New DSCorteDeCaja()

            ' Store and register come from the text boxes filled by the combo handlers, not from
            ' the combos' text; the date is sent as yyyy-MM-dd.
            Tabla = ds.DSCorte(txtAlmacen.Text, txtCaja.Text,
                               Format(dtpFecha.Value, "yyyy-MM-dd"), Cajero,
                               Format(HoraDesde, "HH:mm:ss"), Format(HoraHasta, "HH:mm:ss"))

            Dim Reporte As New ReportDocument()
            Reporte.Load(Ruta)

            ' Subreport names must match those inside the .rpt file, and table names must match
            ' those in the returned DataSet.
            Reporte.Subreports("RptEncabezado01.rpt").SetDataSource(Tabla.Tables("Encabezado"))
            Reporte.Subreports("RptEncabezado.rpt").SetDataSource(Tabla.Tables("Encabezado"))
            Reporte.Subreports("rptCCFondoDeCaja").SetDataSource(Tabla.Tables("FDC"))
            Reporte.Subreports("rptCCDetalleDePagos").SetDataSource(Tabla.Tables("DDP"))
            Reporte.Subreports("rptCCAbonosACreditos").SetDataSource(Tabla.Tables("AAC"))
            Reporte.Subreports("rptCCValesDeCaja").SetDataSource(Tabla.Tables("VDC"))
            Reporte.Subreports("rptCCDetalleDeDocumentos").SetDataSource(Tabla.Tables("DDD"))
            Reporte.Subreports("rptCCTicketsCancelados").SetDataSource(Tabla.Tables("TC"))
            Reporte.Subreports("rptCCEfectivoAEntregar").SetDataSource(Tabla.Tables("EAE"))
            ' The old report is captured before the swap and closed only after the viewer points
            ' at the new one, so the viewer never holds a closed document and each regenerate
            ' releases the previous report.
            Dim ReporteAnterior As ReportDocument = TryCast(CrystalReportViewer1.ReportSource, ReportDocument)
            CrystalReportViewer1.ReportSource = Reporte
            If ReporteAnterior IsNot Nothing Then
                ReporteAnterior.Close()
                ReporteAnterior.Dispose()
            End If
            CrystalReportViewer1.Show()
            CrystalReportViewer1.Visible = True
        Else
            MsgBox(MsjDeError, MsgBoxStyle.Critical, "ERROR AL GENERAR REPORTE DE CORTE DE CAJA")

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' On disposal the pickers go back to 09:00 and 21:00 and are saved, so the next initialization
    ''' starts from those hours.
    ''' </summary>
    Private Sub ucCorteDeCaja_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

        ResetHoras()
        GrabarSettingsDeHoras()

    End Sub

    Private Sub ucCorteDeCaja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cargando = False

    End Sub
    ''' <summary>
    ''' Selecting a store enables the register combo, resets the cashier, copies the store code from
    ''' ArrAlmacenes and reloads the registers for that code; a deselection (-1) disables both
    ''' dependent combos.
    ''' </summary>
    Private Sub cmbAlmacenes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAlmacenes.SelectedIndexChanged

        Dim Rdr As SqlDataReader

        If cmbAlmacenes.SelectedIndex >= 0 Then

            HabilitarComboYBotonCaja(True)
            HabilitarComboYBotonCajero(False)
            txtAlmacen.Text = ArrAlmacenes(cmbAlmacenes.SelectedIndex)

            Rdr = oConsCajas.ConsultaCajasPorAlmacenYCaja(pBaseDeDatos, pServidor, CInt(txtAlmacen.Text))

            ' With no rows the register combo is emptied.
            If Rdr.HasRows Then
                oProcGrales.LlenarCombo(cmbCajas, ArrCajas, Rdr, "Caja", "Descripcion", Nothing, Nothing)
            Else
                cmbCajas.Items.Clear()
                cmbCajas.Text = ""
            End If
            Rdr.Close()

            ValidaHabilitarBotonGenerar()

        Else

            HabilitarComboYBotonCaja(False)
            HabilitarComboYBotonCajero(False)

        End If
    End Sub

    Private Sub cmbCajas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCajas.SelectedIndexChanged

        Dim Rdr As SqlDataReader

        If cmbCajas.SelectedIndex >= 0 Then

            HabilitarComboYBotonCajero(True)
            txtCaja.Text = ArrCajas(cmbCajas.SelectedIndex)

            ' The cashier query uses the store code already in txtAlmacen, so the store handler
            ' must have run first.
            Rdr = oMantCajeros.UsuariosAsignadosAUnaCaja(pBaseDeDatos, pServidor, CInt(txtAlmacen.Text), CInt(txtCaja.Text))

            If Rdr.HasRows Then
                oProcGrales.LlenarCombo(cmbCajeros, ArrCajeros, Rdr, "Usuario", "Perfil", Nothing, Nothing)
            End If
            Rdr.Close()

            ValidaHabilitarBotonGenerar()

        Else

            HabilitarComboYBotonCajero(False)

        End If
    End Sub

    Private Sub cmbCajeros_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCajeros.SelectedIndexChanged

        If cmbCajeros.SelectedIndex >= 0 Then

            ' txtCajero receives the code from ArrCajeros, while btnGenerar filters by the combo's
            ' text.
            txtCajero.Text = ArrCajeros(cmbCajeros.SelectedIndex)
            ValidaHabilitarBotonGenerar()

        End If

    End Sub

    ''' <summary>
    ''' Unchecking either picker unchecks the other and resets the hours, and checking one checks
    ''' the other; both paths save, which keeps the pair consistent for btnGenerar.
    ''' </summary>
    Private Sub dtpHoraDesde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpHoraDesde.ValueChanged

        If Not Cargando Then
            If dtpHoraDesde.Checked = False Then
                dtpHoraHasta.Checked = False
                ResetHoras()
            Else
                dtpHoraHasta.Checked = True
            End If
            GrabarSettingsDeHoras()
        End If

    End Sub
    ''' <summary>
    ''' Mirror of dtpHoraDesde_ValueChanged with the roles of the two pickers swapped.
    ''' </summary>
    Private Sub dtpHoraHasta_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpHoraHasta.ValueChanged

        If Not Cargando Then
            If dtpHoraHasta.Checked = False Then
                dtpHoraDesde.Checked = False
                ResetHoras()
            Else
                dtpHoraDesde.Checked = True
            End If
            GrabarSettingsDeHoras()
        End If
    End Sub
    ''' <summary>
    ''' Returns 0 when both combos have text, 1 when only the store is empty, and 2 when the
    ''' register is empty; with both empty, the later test wins and 2 is returned.
    ''' </summary>
    Private Function ValidaCamposParaGenerarElReporte()
        Dim iError As Integer = 0

        If Len(cmbAlmacenes.Text.Trim) = 0 Then
            iError = 1
        End If

        If Len(cmbCajas.Text.Trim) = 0 Then
            iError = 2
        End If

        Return iError

    End Function
    ''' <summary>
    ''' Initial state: only the store combo is active, and Generate stays off until a selection
    ''' calls ValidaHabilitarBotonGenerar.
    ''' </summary>
    Private Sub ControlesInicioOperacion()

        cmbAlmacenes.Enabled = True
        cmbCajas.Enabled = False
        cmbCajeros.Enabled = False
        BtnBorrarCajero.Enabled = False
        btnGenerar.Enabled = False

    End Sub

    Private Sub GrabarSettingsDeHoras()

        ' Times are stored as HH:mm:ss and Checked as its Boolean string; LimpiarControl reads
        ' them back under the same keys.
        SaveSetting("AVI5", "CNFG", "dtpCCHD", Format(dtpHoraDesde.Value, "HH:mm:ss"))
        SaveSetting("AVI5", "CNFG", "dtpCCHDCH", dtpHoraDesde.Checked)
        SaveSetting("AVI5", "CNFG", "dtpCCHH", Format(dtpHoraHasta.Value, "HH:mm:ss"))
        SaveSetting("AVI5", "CNFG", "dtpCCHHCH", dtpHoraHasta.Checked)

    End Sub

    Private Sub HabilitarComboYBotonCaja(ByVal Habilitar As Boolean)

        cmbCajas.Enabled = Habilitar
        If Not Habilitar Then
            cmbCajas.Text = ""
        End If

    End Sub
    Private Sub HabilitarComboYBotonCajero(ByVal Habilitar As Boolean)

        cmbCajeros.Enabled = Habilitar
        BtnBorrarCajero.Enabled = Habilitar
        If Not Habilitar Then
            cmbCajeros.Text = ""
        End If

    End Sub
    Private Sub HabilitarBotonGenerar(ByVal Habilitar As Boolean)

        btnGenerar.Enabled = Habilitar

    End Sub
    ''' <summary>
    ''' Clears the combos and restores the pickers first, then fills the store combo and its array
    ''' from the query, then sets the initial enabled state.
    ''' </summary>
    Public Sub InicializarControl()

        Dim Rdr As SqlDataReader

        LimpiarControl()

        Rdr = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)

        oProcGrales.LlenarCombo(cmbAlmacenes, ArrAlmacenes, Rdr, "Almacen", "Nombre", Nothing, Nothing)

        Rdr.Close()

        ControlesInicioOperacion()

    End Sub

    Private Sub LimpiarControl()
        Dim FechaSett As Object = Nothing, FI As Date = Nothing, FF As Date = Nothing

        cmbAlmacenes.Text = ""
        cmbCajas.Text = ""
        cmbCajeros.Text = ""
        dtpFecha.Value = Now

        ' The default is the current date-time, so when nothing is saved the current time of day
        ' is used; 07:00 applies only when the stored text is not a date.
        FechaSett = GetSetting("AVI5", "CNFG", "dtpCCHD", CStr(Now))

        If IsDate(FechaSett) Then

            ' Only the saved time of day is kept and joined to today's date, e.g. a stored
            ' 08:30:00 gives today at 08:30:00.
            FI = CDate(Format(Now, "yyyy-MM-dd") & " " & Format(CDate(FechaSett), "HH:mm:ss"))

        Else

            FI = CDate(Format(Now, "yyyy-MM-dd") & " 07:00:00")

        End If

        FechaSett = GetSetting("AVI5", "CNFG", "dtpCCHH", CStr(Now))
        If IsDate(FechaSett) Then

            FF = CDate(Format(Now, "yyyy-MM-dd") & " " & Format(CDate(FechaSett), "HH:mm:ss"))

        Else

            FF = CDate(Format(Now, "yyyy-MM-dd") & " 21:00:00")

        End If

        ' A DateTimePicker throws when the value lies outside its MinDate–MaxDate range; the
        ' picker then falls back to now.
        Try

            dtpHoraDesde.Value = FI

        Catch eH As Exception

            dtpHoraDesde.Value = Now

        End Try

        Try

            dtpHoraHasta.Value = FF

        Catch eH As Exception

            dtpHoraHasta.Value = Now

        End Try

        ' Saved values are True/False strings; the default "0" converts to False, so the hour
        ' filter starts off when nothing is saved.
        dtpHoraDesde.Checked = CBool(GetSetting("AVI5", "CNFG", "dtpCCHDCH", "0"))
        dtpHoraHasta.Checked = CBool(GetSetting("AVI5", "CNFG", "dtpCCHHCH", "0"))

    End Sub

    Private Sub ResetHoras()

        dtpHoraDesde.Value = CDate(Format(Now, "yyyy-MM-dd") & " 09:00:00")
        dtpHoraHasta.Value = CDate(Format(Now, "yyyy-MM-dd") & " 21:00:00")

    End Sub

    ''' <summary>
    ''' Only the store is required to enable the button; the register is checked by
    ''' ValidaCamposParaGenerarElReporte when the button is clicked.
    ''' </summary>
    Private Sub ValidaHabilitarBotonGenerar()

        If Len(cmbAlmacenes.Text.Trim) > 0 Then
            HabilitarBotonGenerar(True)
        Else
            HabilitarBotonGenerar(False)
        End If

    End Sub
End Class
