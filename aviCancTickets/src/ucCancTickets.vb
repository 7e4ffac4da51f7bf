' Lets a user pick a store, a cash register and a date range, list the sale tickets in that range
' as either active or cancelled, preview the selected ticket as a report, and then cancel or
' reverse the cancellation of that ticket. After the connection properties are set,
' InicializarControl fills the combos and resets the controls. From then on, the change handlers
' chain together: store to register list, register to ticket list, ticket to preview. The fields
' Caja and Operacion carry the current selection. The button only acts on them once a preview has
' enabled it.
Imports evdeRia

Public Class ucCancTickets
    Private oMantGenerales As clsMantGenerales = New clsMantGenerales
    Private oConsAlmacenes As clsMantAlmacenes = New clsMantAlmacenes
    Private oConsCajas As clsConsCajas = New clsConsCajas
    Private oConsOpCaja As clsConsOpCaja = New clsConsOpCaja
    Private oMantOpCaja As clsMantOpCaja = New clsMantOpCaja
    Private oMantKardex As clsMantKardex = New clsMantKardex
    Private oMantNumDeSerie As clsMantNumDeSerie = New clsMantNumDeSerie

    ''' <summary>
    ''' Zero in Caja or Operacion means nothing is selected; the cancel button's guard and the list
    ''' loaders test for values above zero.
    ''' </summary>
    Private Caja As Integer = 0
    Private Operacion As Long = 0
    ''' <summary>
    ''' Stays True until the Load event, so combo text changes made during setup do not overwrite
    ''' Almacen or Caja from the combo's columns.
    ''' </summary>
    Private Cargando As Boolean = True
    Private NombreDelAlmacen As String = ""
    Private PermitirSeleccionarAlmacen As Boolean = False
    ''' <summary>
    ''' The two layouts are loaded by bare file name in lbxOperacion_SelectedIndexChanged, so they
    ''' are looked up relative to the process working directory.
    ''' </summary>
    Private Const rptTkt58 As String = "rptTicket58.rpt"
    Private Const rptTkt80 As String = "rptTicket.rpt"
    Private rptTkt As String = ""

    Public Property Almacen() As Integer
        Get
            Return (pAlmacen)
        End Get
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public Property Servidor() As String
        Get
            Return (pServidor)
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return (pBaseDeDatos)
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return (pNombreDeUsuario)
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' When both flags are set, the 58 layout wins, because it is tested first. If neither is set,
    ''' rptTkt keeps its previous value, which starts empty and makes the file check fail.
    ''' </summary>
    Public WriteOnly Property Ticket58() As Boolean
        Set(ByVal value As Boolean)
            pTicket58 = value
        End Set
    End Property
    Public WriteOnly Property Ticket80() As Boolean
        Set(ByVal value As Boolean)
            pTicket80 = value
        End Set
    End Property

    ''' <summary>
    ''' Servidor, BaseDeDatos and Almacen must be assigned before this call, because LlenarCombos
    ''' queries with them and picks the default store from Almacen.
    ''' </summary>
    Public Sub InicializarControl()
        LlenarCombos()
        ControlesInicioDeOperacion()
    End Sub

    Private Sub LlenarCombos()
        Dim loReader As SqlClient.SqlDataReader = Nothing

        ' lee la table GENERALES para saber si se permite seleccionar el almacen
        loReader = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        ' Only the first row is read. With no rows, PermitirSeleccionarAlmacen stays False and the
        ' store combo is later disabled.
        If (loReader.HasRows) Then
            loReader.Read()
            PermitirSeleccionarAlmacen = (loReader.Item("Permitir seleccionar almacen"))
        End If
        loReader.Close()
        'Llena el combo almacen
        cboAlmacenes.HoldFields()
        cboAlmacenes.ClearItems()
        loReader = oConsAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        If (loReader.HasRows) Then
            While (loReader.Read())
                ' The row whose id matches Almacen supplies the displayed name. If no row matches,
                ' NombreDelAlmacen stays empty and the combo shows blank text.
                If (loReader("Almacen") = pAlmacen) Then
                    NombreDelAlmacen = (loReader("Nombre"))
                    MostrarACO = (loReader.Item("Mostrar ACO"))
                    ManejarSistemaDePuntos = (loReader.Item("Manejar sistema de puntos"))
                End If
                ' Each item is "Nombre;Almacen". The semicolon splits it into two columns, so
                ' Columns(1) later yields the store id.
                cboAlmacenes.AddItem(loReader("Nombre") & ";" & loReader("Almacen"))
            End While
        End If
        loReader.Close()
        ' Setting the text raises cboAlmacenes_TextChanged when the value differs, which fills the
        ' register combo for the current Almacen.
        cboAlmacenes.Text = NombreDelAlmacen
    End Sub

    Private Sub ControlesInicioDeOperacion()
        If (PermitirSeleccionarAlmacen = False) Then
            cboAlmacenes.Enabled = False
        Else
            cboAlmacenes.Enabled = True
        End If
        rbtnNormales.Checked = True
        cboCaja.Enabled = True
        cboCaja.Text = ""
        dtpFechaDesde.Enabled = True
        ' The formatted string converts back to today's date at midnight, dropping the time of
        ' day.
        dtpFechaDesde.Value = (Format(Now, "yyyy-MM-dd"))
        dtpFechaHasta.Enabled = True
        dtpFechaHasta.Value = (Format(Now, "yyyy-MM-dd"))
        CrystalReportViewer1.Visible = False
        CrystalReportViewer1.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim Respuesta As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        ' Nothing happens unless a store, a register and a ticket are all chosen. Operacion is set
        ' only by selecting a ticket in the list.
        If Almacen > 0 And Caja > 0 And Operacion > 0 Then
            If rbtnNormales.Checked = True Then 'está cancelando un ticket
                Respuesta = MsgBox("El ticket sera cancelado y los productos serán" & vbCrLf & "reintegrados a la existencia." & vbCrLf & vbCrLf & "Desea continuar...?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "CANCELAR TICKET")
                ' DefaultButton2 makes Cancel the default, so pressing Enter does not change the
                ' ticket.
                If Respuesta = MsgBoxResult.Ok Then
                    'actualiza datos de la OpCaja
                    oMantOpCaja.CancelarDescancelarVenta(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, 1, pNombreDeUsuario, Format(Now, "yyyy-MM-dd")).Close()
                    'actualiza el status del numero de serie correspondiente al ticket consultado
                    oMantNumDeSerie.ActualizaEstadoDeNumeroDeSerie(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, "C", True)
                    'actualiza kardex
                    GrabarKardex()
                    'actualiza la busqued
                    CargarListaDeOperaciones()
                End If
            Else ' está descancelando un ticket
                ' The reverse path mirrors the cancel path, but passes 0 instead of 1 to the sale
                ' update and "V" with False to the serial number update. It then reloads the list
                ' of cancelled tickets.
                Respuesta = MsgBox("El ticket sera descancelado y los productos serán" & vbCrLf & "restados a la existencia." & vbCrLf & vbCrLf & "Desea continuar...?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "DESCANCELAR TICKET")
                If Respuesta = MsgBoxResult.Ok Then
                    'actualiza datos de la OpCaja
                    oMantOpCaja.CancelarDescancelarVenta(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, 0, pNombreDeUsuario, Format(Now, "yyyy-MM-dd")).Close()
                    'actualiza el status del numero de serie correspondiente al ticket consultado
                    oMantNumDeSerie.ActualizaEstadoDeNumeroDeSerie(pBaseDeDatos, pServidor, Almacen, Caja, Operacion, "V", False)
                    'actualiza kardex
                    GrabarKardex()
                    'actualiza la busqued
                    CargarListaDeOperaciones()
                End If
            End If
            ' The previewed ticket has left the current list after a refresh, so the viewer is
            ' hidden until another ticket is picked.
            CrystalReportViewer1.Visible = False
            CrystalReportViewer1.Enabled = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cboAlmacenes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAlmacenes.TextChanged
        Dim loReader As SqlClient.SqlDataReader = Nothing

        If (Cargando = False) Then
            ' A store change clears the register and ticket selection, so the button cannot act on
            ' a ticket from another store.
            If (cboAlmacenes.Text.Trim() > "") Then
                Almacen = cboAlmacenes.Columns(1).Value
                Caja = 0
                Operacion = 0
                btnCancelar.Enabled = False
            End If
        End If

        ' The register list is rebuilt on every text change, including during setup, using
        ' whatever Almacen holds at that moment.
        cboCaja.HoldFields()
        cboCaja.ClearItems()
        loReader = oConsCajas.ConsultaCajasPorNombreCorto(pBaseDeDatos, pServidor, Almacen)
        If (loReader.HasRows) Then
            While (loReader.Read())
                ' The register number is zero-padded to three digits; for example, 7 becomes the
                ' item "CAJA 007;7", with the numeric id in column 1.
                cboCaja.AddItem("CAJA " & Format(loReader("Caja"), "000") & ";" & loReader("Caja"))
            End While
        End If
        loReader.Close()
    End Sub

    Private Sub cboCaja_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCaja.TextChanged
        If (Cargando = False) Then
            If (cboCaja.Text.Trim() > "") Then
                Caja = cboCaja.Columns(1).Value
                CargarListaDeOperaciones()
            End If
        End If
    End Sub

        Private Sub CargarListaDeOperaciones()
        ' Any reload invalidates the chosen ticket, so Operacion is cleared and the button stays
        ' off until a new selection renders its preview.
        Operacion = 0
        btnCancelar.Enabled = False
        If (rbtnNormales.Checked = True) Then 'está cancelando un ticket
            LlenarListaDeOperacionesNormales()
        Else ' está descancelando un ticket
            LlenarListaDeOperacionesCanceladas()
        End If
        End Sub


    Private Sub LlenarListaDeOperacionesNormales()
        ' rutina para llenar la lista de operaciones de salida de acuerdo con
        ' el período especificado
        Dim loReader As SqlClient.SqlDataReader = Nothing

        ' When the start date is after the end date, or no register is chosen, the list is left as
        ' it was rather than cleared.
        If CDate(dtpFechaDesde.Value) <= CDate(dtpFechaHasta.Value) And Caja > 0 Then
            lbxOperacion.Items.Clear()
            ' The register number is passed as both register arguments, and the dates go in as
            ' "yyyy/MM/dd" text.
            loReader = oConsOpCaja.ConsultaVentasPorAlmacenYCajaNormales(pBaseDeDatos, pServidor, Almacen, Caja, Caja, Format(dtpFechaDesde.Value, "yyyy/MM/dd"), Format(dtpFechaHasta.Value, "yyyy/MM/dd"))
            If (loReader.HasRows = True) Then
                While (loReader.Read())
                    lbxOperacion.Items.Add(loReader.Item("Operacion"))
                End While
            End If
            loReader.Close()
        End If
    End Sub

    Private Sub LlenarListaDeOperacionesCanceladas()
        ' rutina para llenar la lista de operaciones de salida canceladas de acuerdo con
        ' el período especificado
        Dim loReader As SqlClient.SqlDataReader = Nothing
        Dim loCaja As Integer = 0

        If CDate(dtpFechaDesde.Value) <= CDate(dtpFechaHasta.Value) And Caja > 0 Then
            ' The register number is cut from the display text rather than taken from Caja. For
            ' "CAJA 007", characters 6 to 8 give "007", which converts to 7.
            loCaja = Mid(cboCaja.Text, 6, 3)
            lbxOperacion.Items.Clear()
            loReader = oConsOpCaja.ConsultaVentasPorAlmacenYCajaCancelados(pBaseDeDatos, pServidor, Almacen, loCaja, loCaja, Format(dtpFechaDesde.Value, "yyyy/MM/dd"), Format(dtpFechaHasta.Value, "yyyy/MM/dd"))
            If (loReader.HasRows = True) Then
                While (loReader.Read())
                    lbxOperacion.Items.Add(loReader.Item("Operacion"))
                End While
            End If
            loReader.Close()
        End If
    End Sub

    Private Sub GrabarKardex()
        Dim loReader As SqlClient.SqlDataReader = Nothing


    End Sub

    Private Sub lbxOperacion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxOperacion.SelectedIndexChanged
        If IsNumeric(lbxOperacion.Text) Then
            Me.Cursor = Cursors.WaitCursor
            ' A numeric list entry becomes the selected ticket, which the cancel button uses
            ' later.
            Operacion = lbxOperacion.Text

            If pTicket58 = True Then
                rptTkt = rptTkt58
            ElseIf pTicket80 = True Then
                rptTkt = rptTkt80
            End If
            CrystalReportViewer1.Visible = False
            CrystalReportViewer1.Enabled = False

            ' On a missing layout file the method exits before building a report, so the button
            ' stays disabled and no ticket can be changed.
            If System.IO.File.Exists(rptTkt.Trim) = False Then
                Me.Cursor = Cursors.Default
                MsgBox("No se encuentra el archivo " & rptTkt.Trim & " necesario para generar el reporte.", MsgBoxStyle.Critical, "ARCHIVO NO ENCONTRADO")
                Exit Sub
            End If

            Dim ods As New DataSet ' Dataset owner of the info to show
            Dim orl As New clsDSTicket 'Class to fill data 

            ods = orl.DSTicket(Almacen, Caja, Operacion)

            ' The previous report is detached from the viewer before it is closed and disposed, so
            ' each new selection releases the document it replaces.
            Dim RptAnterior As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(CrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If RptAnterior IsNot Nothing Then
                CrystalReportViewer1.ReportSource = Nothing
                RptAnterior.Close()
                RptAnterior.Dispose()
            End If
            Dim Rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Rpt.Load(rptTkt)
            ' Subreport positions 0, 1 and 2 must match the layout's order of header, tax totals
            ' and legend subreports. The main body gets the detail table.
            Rpt.Subreports.Item(0).SetDataSource(ods.Tables("Membrete"))
            Rpt.SetDataSource(ods.Tables("Detalle"))
            Rpt.Subreports.Item(1).SetDataSource(ods.Tables("Impuestos")) 'Cargar Subreporte con los Totales de las ventas. 
            Rpt.Subreports.Item(2).SetDataSource(ods.Tables("Leyenda"))
            CrystalReportViewer1.ReportSource = Rpt

            CrystalReportViewer1.Visible = True
            CrystalReportViewer1.Enabled = True
            Me.Cursor = Cursors.Default
            CrystalReportViewer1.Show()
            ' The button is enabled only after a preview has been shown, tying any cancel or
            ' reversal to the ticket on screen.
            btnCancelar.Enabled = True
        End If
    End Sub

    Private Sub ucCancTickets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' From here on, combo changes update Almacen and Caja and reload the lists.
        Cargando = False
    End Sub

    ''' <summary>
    ''' Both date pickers share this handler, so either bound changing reloads the list with the
    ''' current mode.
    ''' </summary>
    Private Sub dtpFechaDesde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaDesde.ValueChanged, dtpFechaHasta.ValueChanged
        CargarListaDeOperaciones()
    End Sub

    ''' <summary>
    ''' Switching between active and cancelled tickets reloads the list from the matching query.
    ''' </summary>
    Private Sub rbtnNormales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnNormales.CheckedChanged, rbtnCancelados.CheckedChanged
        CargarListaDeOperaciones()
    End Sub

End Class
