' A user control that shows a purchases report in a Crystal Reports viewer for a date range,
' optionally limited to one supplier. The host sets the server, database and warehouse properties
' and then calls InicializarControl, which fills the supplier list and resets the dates. The
' generate button reads the warehouse's report folder and prefix, picks the report template,
' fetches a data set and binds it to the viewer. The combo's change handler keeps the chosen
' supplier number in Proveedor, which generation uses only when the combo has text.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports evdeRia
Imports CrystalDecisions.CrystalReports.Engine
Public Class ucRptDeCompras
    Private oMantAlmacenes As New clsMantAlmacenes
    Private oMantProveedores As New clsMantProveedores
    ''' <summary>
    ''' Supplier number set by the combo's change handler; 0 when no numeric number was read.
    ''' </summary>
    Private Proveedor As Integer = 0
    ''' <summary>
    ''' Kept between clicks, so if a later warehouse lookup returns no row, the previous prefix is
    ''' reused.
    ''' </summary>
    Private Prefijo As String = ""
    ''' <summary>
    ''' Base template name; the warehouse prefix is prepended to look for a warehouse-specific copy
    ''' first.
    ''' </summary>
    Private rptDC As String = "rpt40c01.rpt"
    Public Property Servidor() As String
        Get
            Servidor = pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public Property BaseDeDatos() As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public Property Almacen() As Integer
        Get
            Almacen = pAlmacen
        End Get
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim dtrAlm As SqlDataReader

        ' Sin renglon del almacen no hay ruta: se busca la plantilla y se avisa que no esta, en vez de fallar en .Trim.
        Dim mRutaReportes As Object = ""
        Dim vResultadoProceso As Integer = 0
        Dim vMensaje As String = ""
        Dim mNombreRpt As String = ""
        Dim HoraInicio As Object = "00:00:00"
        Dim HoraFin As Object = "23:59:59"
        'Verificacion de Fechas
        If dtpFechaDesde.Value > dtpFechaHasta.Value Then
            MsgBox("La fecha de inicio no puede ser mayor que la fecha de fin", vbCritical, "RANGO DE FECHAS")
            dtpFechaDesde.Focus()
            Exit Sub
        End If
        ' Takes only the first row returned for the warehouse.
        dtrAlm = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, Almacen)
        If dtrAlm.HasRows Then
            dtrAlm.Read()
            Prefijo = dtrAlm("Prefijo").ToString.Trim
            mRutaReportes = dtrAlm("Ruta de reportes").ToString.Trim
        End If
        dtrAlm.Close()
        ' The prefixed template wins, falling back to the plain one. With prefix "A", it tries
        ' "Arpt40c01.rpt" in the report folder, then "rpt40c01.rpt"; if neither exists, no report
        ' is built.
        If Not File.Exists(Path.Combine(mRutaReportes.Trim, Prefijo.Trim + rptDC.Trim)) Then
            If Not File.Exists(Path.Combine(mRutaReportes.Trim, rptDC.Trim)) Then
                MsgBox("No se encuentra el archivo necesario para generar el reporte alfabetico.")
                vResultadoProceso = 1
            Else
                mNombreRpt = Path.Combine(mRutaReportes.Trim, rptDC.Trim)
            End If
        Else
            mNombreRpt = Path.Combine(mRutaReportes.Trim, Prefijo.Trim + rptDC.Trim)
        End If
        If vResultadoProceso = 0 Then

            Dim DS As DataSet = New DataSet()
            Dim DS1 As DSCompras = New DSCompras
            'Segun este seleccionado o no el proveedor
            If Not cboProveedores.Text = Nothing Then
                ' Dates are passed as "yyyy-MM-dd" text, so the time part of each picker is
                ' dropped.
                DS = DS1.DSComprasXP(Proveedor, Format(dtpFechaDesde.Value, "yyyy-MM-dd"), Format(dtpFechaHasta.Value, "yyyy-MM-dd"))
            Else
                DS = DS1.DSComprasXF(Format(dtpFechaDesde.Value, "yyyy-MM-dd"), Format(dtpFechaHasta.Value, "yyyy-MM-dd"))
            End If
            Dim oReporte As New ReportDocument()
            oReporte.Load(mNombreRpt)
            ' The report binds to the table named "Reporte" in the returned data set.
            oReporte.SetDataSource(DS.Tables("Reporte")) 'Se puede pasar un DataSource un DataTable o un DataReader
            'Indicamos al visor cual es el informe que debe de mostrar
            CrystalReportViewer1.ReportSource = oReporte
            'Finalmente mostramos el informe
            CrystalReportViewer1.Show()
            CrystalReportViewer1.Visible = True
        Else
            MsgBox(vMensaje, vbCritical, "ERROR AL GENERAR REPORTE DE CORTE DE CAJA")
        End If
    End Sub

    Private Sub ControlesInicioOperacion()
        'Poner Controles Activos
        cboProveedores.Enabled = True

        'Poner Controles Inactivos
        BtnBorrarProveedor.Enabled = False
    End Sub
    Private Sub GrabarSettingsDeHoras()
        ' Stores both picker values with SaveSetting under the "AVI5" application and "CNFG"
        ' section.
        SaveSetting("AVI5", "CNFG", "dtpCDFD", dtpFechaDesde.Value)
        SaveSetting("AVI5", "CNFG", "dtpCDFH", dtpFechaHasta.Value)
    End Sub
    ''' <summary>
    ''' Enables or disables the supplier combo and its clear button together.
    ''' </summary>
    Private Sub HabilitarComboYBotonCaja(ByVal Habilitar As Boolean)
        cboProveedores.Enabled = Habilitar
        BtnBorrarProveedor.Enabled = Habilitar
    End Sub
    Public Sub InicializarControl()
        Dim dtrProveedores As SqlDataReader
        LimpiarControl()
        'Llenado de los proveedores'
        cboProveedores.HoldFields()
        cboProveedores.ClearItems()
        dtrProveedores = oMantProveedores.ConsultaProveedoresPorNombre(pBaseDeDatos, pServidor)
        If dtrProveedores.HasRows Then
            While dtrProveedores.Read()
                ' Each item joins the name and supplier number with a semicolon; the change
                ' handler reads the number back as Columns(1).
                cboProveedores.AddItem(dtrProveedores("Nombre").ToString.Trim & ";" & dtrProveedores("Proveedor"))
            End While
        End If
        dtrProveedores.Close()
        dtpFechaDesde.Value = Now()
        dtpFechaHasta.Value = Now()
    End Sub
    Private Sub LimpiarControl()
        cboProveedores.SelectedIndex = -1
        dtpFechaDesde.Value = Now()
        dtpFechaHasta.Value = Now()
    End Sub

    Private Sub cboProveedores_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProveedores.Change
        ' A non-numeric second column sets Proveedor to 0 instead of raising a conversion error.
        If IsNumeric(cboProveedores.Columns(1).Value) Then
            Proveedor = cboProveedores.Columns(1).Value
        Else
            Proveedor = 0       'Para que busque todas las compras independientemente del proveedor
        End If
    End Sub

    ''' <summary>
    ''' Proveedor keeps its last value here; generation picks the supplier query from the combo
    ''' text, not from Proveedor.
    ''' </summary>
    Private Sub BtnBorrarProveedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBorrarProveedor.Click
        cboProveedores.SelectedIndex = -1
    End Sub

End Class
