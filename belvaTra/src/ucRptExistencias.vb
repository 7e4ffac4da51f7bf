' A user control that loads a Crystal Reports file, fills it with inventory rows filtered by an
' initial character, warehouse, sort order and brand, and shows it in the embedded viewer.
' InicializarControl fills the sort and brand combos, after which each letter or digit button, or
' the accept button, runs ClickEnBotonAceptar. That routine reads the warehouse record for the
' report folder and file prefix, picks the report file, gets a DataSet from clsRptExistencias and
' binds it. Almacen, Servidor and BaseDeDatos feed these queries, so they must be set before the
' control is initialised or used.
Imports System.IO
Imports System.Data.SqlClient
Imports evdeRia


Public Class ucRptExistencias
    Dim oConsAlmacenes As New clsMantAlmacenes
    Dim oConsMarcas As New clsConsMarcas
    Private Prefijo As String = ""
    Private Ruta As String = ""
    ''' <summary>
    ''' Brand code sent to the report query; it stays 0 until cboMarcas_SelectedValueChanged sees a
    ''' non-blank brand.
    ''' </summary>
    Private Marca As Integer = 0

    Private Sub btnSeleccionado_Click(sender As Object, e As EventArgs) Handles btnA.Click, btnB.Click, btnC.Click, _
        btnD.Click, btnE.Click, btnF.Click, btnG.Click, btnH.Click, btnI.Click, btnJ.Click, btnK.Click, _
        btnL.Click, btnM.Click, btnN.Click, btnO.Click, btnP.Click, btnQ.Click, btnR.Click, btnS.Click, _
        btnT.Click, btnU.Click, btnV.Click, btnW.Click, btnX.Click, btnY.Click, btnZ.Click, btn0.Click, _
        btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, _
        btn9.Click, btnÑ.Click

        ' The button caption, trimmed, becomes the character filter, and the report runs at once
        ' without pressing accept.
        tbLetraSeleccionada.Text = Trim(sender.text)
        ClickEnBotonAceptar()

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ClickEnBotonAceptar()
    End Sub

    Private Sub ClickEnBotonAceptar()
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim letraSeleccionada As String = ""
        Dim Producto As Integer = 0
        Dim Orden As String = "D"
        Dim nombreDelAlmacen As String = ""
        Dim nombreDelReporte As String = ""
        Dim Registros As Integer = 0

        Cursor = Cursors.WaitCursor

        'Recuperamos algunos datos del almacen
        rs = oConsAlmacenes.ConsultaDatosAlmacen(BaseDeDatos, Servidor, Almacen)

        ' If no warehouse row or no name comes back, Prefijo and Ruta keep whatever an earlier
        ' click stored, starting as empty strings.
        If rs.HasRows = True Then

            rs.Read()

            If IsDBNull(rs.Item("Nombre")) = False Then
                If rs.Item("Nombre").ToString.Trim > "" Then
                    nombreDelAlmacen = rs.Item("Nombre").ToString.Trim

                    'Recuperamos el ambiente de prueba si estamos en prueba
                    Prefijo = rs.Item("Prefijo").ToString.Trim
                    Ruta = rs.Item("Ruta de reportes").ToString.Trim
                End If
            End If
        End If
        ' The reader is closed here so the later report query does not run while it is still open.
        rs.Close()


        ' With "all" checked, the text box is ignored; otherwise its value is sent as is, which is
        ' "-" if no button was pressed since the last reset.
        If chkTodos.Checked = True Then
            letraSeleccionada = ""
        Else
            letraSeleccionada = tbLetraSeleccionada.Text
        End If

        ' Grouping by brand needs a brand; the handler stops here and leaves the report untouched.
        If chkAgruparPorMarca.Checked = True And Len(cboMarcas.Text.Trim()) = 0 Then
            MsgBox("Especifico agrupar por marca, pero no selecciono alguna.", MsgBoxStyle.Exclamation, "SELECCIONAR MARCA")
            cboMarcas.Focus()
            Cursor = Cursors.Default
        Else
            ' Orden starts as "D", so any combo text other than these two captions also sorts by
            ' description.
            If cboOrden.Text.Trim() = "Descripcion" Then Orden = "D"
            If cboOrden.Text.Trim = "Producto" Then Orden = "P"

            ' The plain report is used only when grouping is off and no brand is shown; either
            ' condition selects the second report file.
            If chkAgruparPorMarca.Checked = False And Len(cboMarcas.Text.Trim()) = 0 Then
                nombreDelReporte = "rpt16exi.rpt"
            Else
                nombreDelReporte = "rpt16exi2.rpt"
            End If

            ' The prefixed file is tried first, e.g. Prefijo "T" looks for Ruta\Trpt16exi.rpt,
            ' then falls back to Ruta\rpt16exi.rpt; with neither present the user is warned and
            ' nothing loads.
            If Not IO.File.Exists(Path.Combine(Ruta.Trim, Prefijo.Trim & nombreDelReporte.Trim)) Then
                If Not IO.File.Exists(Path.Combine(Ruta.Trim, nombreDelReporte.Trim)) Then
                    MsgBox("No se encuentra el archivo necesario para generar el reporte alfabetico.")
                    Cursor = Cursors.Default
                    Exit Sub
                Else
                    nombreDelReporte = Path.Combine(Ruta.Trim, nombreDelReporte.Trim)
                End If
            Else
                nombreDelReporte = Path.Combine(Ruta.Trim, Prefijo.Trim & nombreDelReporte.Trim)
            End If
            '
            ' Para poder manejar multiples detalles, prepara todo en el DataSet y al final haces UN SOLO setdatasource del detalledel reporte
            ' Cargar el reporte

            'Llenamos el DataSet
            Dim dsListado As New DataSet
            Dim oClient As New clsRptExistencias

            ' Producto is always 0 here, so no single product is requested.
            dsListado = oClient.DSExistencias(letraSeleccionada, Almacen, Producto, Orden, Marca)

            Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            report.Load(nombreDelReporte)
            ' Only the "Lista" table of the DataSet is bound to the report, in one call.
            report.SetDataSource(dsListado.Tables.Item("Lista"))


            CrystalReportViewer1.ReportSource = report
            CrystalReportViewer1.Show()


            Cursor = Cursors.Default

        End If

    End Sub

    Private Sub chkAgruparPorMarca_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgruparPorMarca.CheckedChanged
        ' Unchecking clears the brand selection, so a brand cannot linger and force the grouped
        ' report.
        If chkAgruparPorMarca.Checked = False Then
            cboMarcas.Enabled = False
            cboMarcas.SelectedIndex = -1
        Else
            cboMarcas.Enabled = True
        End If
    End Sub

    Private Sub chkTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTodos.CheckedChanged
        ' Both directions reset the shown character to "-", so a stale letter is not reused.
        tbLetraSeleccionada.Text = "-"

        If chkTodos.Checked = False Then
            HabilitaBotones(True)
        Else
            HabilitaBotones(False)
        End If

    End Sub


    ''' <summary>
    ''' Enables or disables all 37 character buttons, A to Z, Ñ and 0 to 9.
    ''' </summary>
    Private Sub HabilitaBotones(Habilitar As Boolean)

        btnA.Enabled = Habilitar
        btnB.Enabled = Habilitar
        btnC.Enabled = Habilitar
        btnD.Enabled = Habilitar
        btnE.Enabled = Habilitar
        btnF.Enabled = Habilitar
        btnG.Enabled = Habilitar
        btnH.Enabled = Habilitar
        btnI.Enabled = Habilitar
        btnJ.Enabled = Habilitar
        btnK.Enabled = Habilitar
        btnL.Enabled = Habilitar
        btnM.Enabled = Habilitar
        btnN.Enabled = Habilitar
        btnÑ.Enabled = Habilitar
        btnO.Enabled = Habilitar
        btnP.Enabled = Habilitar
        btnQ.Enabled = Habilitar
        btnR.Enabled = Habilitar
        btnS.Enabled = Habilitar
        btnT.Enabled = Habilitar
        btnU.Enabled = Habilitar
        btnV.Enabled = Habilitar
        btnW.Enabled = Habilitar
        btnX.Enabled = Habilitar
        btnY.Enabled = Habilitar
        btnZ.Enabled = Habilitar
        btn0.Enabled = Habilitar
        btn1.Enabled = Habilitar
        btn2.Enabled = Habilitar
        btn3.Enabled = Habilitar
        btn4.Enabled = Habilitar
        btn5.Enabled = Habilitar
        btn6.Enabled = Habilitar
        btn7.Enabled = Habilitar
        btn8.Enabled = Habilitar
        btn9.Enabled = Habilitar


    End Sub

    Private Sub cboMarcas_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboMarcas.SelectedValueChanged
        If Len(cboMarcas.Text.Trim()) > 0 Then
            ' Items are added as "Descripcion;Marca", so the second column holds the brand code; a
            ' non-numeric value would make CType throw.
            Marca = CType(cboMarcas.Columns(1).Value, Integer)
        Else
            Marca = 0
        End If
    End Sub

    ''' <summary>
    ''' The sort combo starts on its first item, Descripcion, and no brand is selected.
    ''' </summary>
    Public Sub InicializarControl()
        Cursor = Cursors.WaitCursor
        Call LlenarComboOrden()
        Call LlenarComboMarcas()
        cboOrden.SelectedIndex = 0
        cboMarcas.SelectedIndex = -1

        tbLetraSeleccionada.Text = "-"
        Cursor = Cursors.Default
    End Sub


    Private Sub LlenarComboMarcas()
        'Cargamos las marcas
        Dim rs As SqlClient.SqlDataReader = Nothing

        ' Brands are listed from the same server and database set through the properties.
        rs = oConsMarcas.ConsultaMarcasPorNombre(pBaseDeDatos, pServidor)

        If rs.HasRows = True Then
            ' The list is cleared only when rows come back; an empty result leaves the previous
            ' items in place.
            cboMarcas.HoldFields()
            cboMarcas.ClearItems()
            While rs.Read() = True
                cboMarcas.AddItem(rs.Item("Descripcion").ToString.Trim & ";" & rs.Item("Marca"))
            End While

        End If
        rs.Close()

    End Sub

    Private Sub LlenarComboOrden()
        cboOrden.HoldFields()
        cboOrden.ClearItems()
        ' Only the caption text is read later to set Orden; the second column value is not used.
        cboOrden.AddItem("Descripcion;D")
        cboOrden.AddItem("Producto;P")

    End Sub

    ''' <summary>
    ''' Warehouse number passed to both the warehouse lookup and the report query.
    ''' </summary>
    Public Property Almacen() As Integer
        Get
            Return pAlmacen
        End Get
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public Property NombreDeUsuario As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property


End Class
