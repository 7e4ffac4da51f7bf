''' <summary>
''' Lets the user choose how a finished sale or credit is printed (nothing, ticket, note or invoice)
''' and, for an invoice, the CFDI use and any related earlier CFDI with their relation type. The
''' host sets connection, customer, fiscal regime and sale/credit mode, then DS to fill both combos
''' from the "TipoDeRelacionSAT" and "UsoCFDISAT" tables, then VersionCFDI, whose setter reads the
''' mode and regime to enable the buttons. Choosing invoice expands the control and waits for btnIr
''' to validate; the other buttons collapse it. After SalirDeSeleccionDeImpresion the host reads
''' Respuesta, TipoDeRelacion, UsoCFDI and UUIDRelacionados, and CambioDeTamaño tells it to resize
''' to TamañoVertical.
''' </summary>
Public Class ucSeleccionDeImpresion
    ''' <summary>
    ''' Raised when a choice is final: directly by the nothing, ticket and note buttons, or by btnIr
    ''' once the invoice data passes validation.
    ''' </summary>
    Public Event SalirDeSeleccionDeImpresion()
    ''' <summary>
    ''' Raised after MostrarControlesOcultos changes the height, so the host can read TamañoVertical
    ''' and resize around the control.
    ''' </summary>
    Public Event CambioDeTamaño()

    ''' <summary>
    ''' Column positions in dgvUUIDRelacionados; they must match the designer's column order,
    ''' because cells are addressed by these indices and btnIr copies them into rows 0 to 3 of
    ''' ArrRelacionados.
    ''' </summary>
    Private Const dgv_Almacen As Integer = 0
    Private Const dgv_Caja As Integer = 1
    Private Const dgv_Operacion As Integer = 2
    Private Const dgv_UUID As Integer = 3
    Private Const dgv_Borrar As Integer = 4
    Private Const dgv_Columnas As Integer = 5

    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pCliente As Integer = 0
    Private pRegimenFiscal As Integer = 0
    Private pRespuesta As Integer = 0
    Private pVentaOAbono As String = ""
    ''' <summary>
    ''' Starts at the collapsed height and is overwritten with the real height each time
    ''' MostrarControlesOcultos runs.
    ''' </summary>
    Private pTamañoVertical As Integer = frm_SmallHeight
    Private pTipoDeRelacion As String = ""
    Private pUsoCFDI As String = ""
    Private pDS As DataSet = Nothing
    ''' <summary>
    ''' Set only by btnIr, as a 4-by-N array whose rows 0 to 3 hold warehouse, till, operation and
    ''' UUID for each of the N related documents.
    ''' </summary>
    Private pUUIDRelacionados(,) As Object
    Private pVersionCFDI As String = Nothing
    Private Cargando As Boolean = True
    ''' <summary>
    ''' Parallel to the combo items: ArrTDR and ArrUSO hold each item's key and ArrPredefinido flags
    ''' the default use, all indexed by the combo's SelectedIndex.
    ''' </summary>
    Private ArrTDR() As Object = Nothing
    Private ArrUSO() As String = Nothing
    Private ArrPredefinido() As Boolean = Nothing
    Private TDR As String = Nothing
    ''' <summary>
    ''' Parallel arrays returned by the UUID selector; the same index across all four describes one
    ''' document.
    ''' </summary>
    Private ArrAlm() As Integer = Nothing
    Private ArrCja() As Integer = Nothing
    Private ArrOpe() As Object = Nothing
    Private ArrUUID() As String = Nothing
    Private ArrRelacionados(,) As Object = Nothing
    ''' <summary>
    ''' Heights for the collapsed and expanded layouts; the width stays fixed in both.
    ''' </summary>
    Private Const frm_SmallHeight As Integer = 139
    Private Const frm_BigHeight As Integer = 356
    Private Const frm_Width As Integer = 455

    ''' <summary>
    ''' Helper used only to fill the two combos from pDS.
    ''' </summary>
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales

    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property Cliente() As Integer
        Set(ByVal value As Integer)
            pCliente = value
        End Set
    End Property

    Public WriteOnly Property RegimenFiscal As Integer
        Set(ByVal value As Integer)
            pRegimenFiscal = value
        End Set
    End Property

    Public WriteOnly Property VentaOAbono As String
        Set(ByVal value As String)
            pVentaOAbono = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the chosen output as set by the buttons: 0 nothing, 1 ticket, 2 note, 3 invoice.
    ''' </summary>
    Public Property Respuesta() As Integer
        Get
            Return pRespuesta
        End Get
        Set(ByVal value As Integer)
            pRespuesta = value
        End Set
    End Property

    Public ReadOnly Property TamañoVertical As Integer
        Get
            Return pTamañoVertical
        End Get
    End Property

    Public ReadOnly Property TipoDeRelacion() As String
        Get
            Return pTipoDeRelacion
        End Get
    End Property

    Public Property UsoCFDI() As String
        Get
            Return pUsoCFDI
        End Get
        Set(ByVal value As String)
            pUsoCFDI = value
            ' In Visual Basic a Nothing string compares equal to "", so Nothing or blank leaves
            ' the combo as it is. A value missing from ArrUSO gives IndexOf -1, which clears the
            ' selection; ArrUSO must already be filled by the DS setter.
            If pUsoCFDI > "" Then
                cboUsoCFDI.SelectedIndex = Array.IndexOf(ArrUSO, pUsoCFDI)
            End If
        End Set
    End Property

    Public WriteOnly Property DS() As DataSet
        Set(ByVal value As DataSet)
            pDS = value

            ' Each combo is refilled only when its table has rows; an empty table leaves the
            ' earlier items and key arrays as they were.
            If Not IsNothing(pDS) Then
                If pDS.Tables("TipoDeRelacionSAT").Rows.Count > 0 Then
                    LlenarComboTipoDeRelacion()
                End If

                If pDS.Tables("UsoCFDISAT").Rows.Count > 0 Then
                    LlenarComboUsoCFDI()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing until btnIr runs with a relation type chosen, and reset to Nothing when btnIr runs
    ''' without one.
    ''' </summary>
    Public ReadOnly Property UUIDRelacionados() As Object
        Get
            Return pUUIDRelacionados
        End Get
    End Property

    Public WriteOnly Property VersionCFDI As String
        Set(ByVal value As String)
            pVersionCFDI = value
            ' The buttons depend on pVentaOAbono and pRegimenFiscal, so those must be set before
            ' this property. For a sale ("V") every button is enabled, the invoice button only
            ' when the regime is positive; for a credit ("A") only the invoice button is enabled.
            ' A blank version allows nothing and ticket but never an invoice.
            If (pVersionCFDI.ToString.Trim > "") Then

                If pVentaOAbono = "V" Then
                    btnNada.Enabled = True
                    btnTicket.Enabled = True
                    btnNota.Enabled = True
                    If pRegimenFiscal > 0 Then
                        btnFactura.Enabled = True
                    Else
                        btnFactura.Enabled = False
                    End If
                ElseIf pVentaOAbono = "A" Then
                    btnNada.Enabled = False
                    btnTicket.Enabled = False
                    btnNota.Enabled = False
                    btnFactura.Enabled = True
                End If
            Else
                btnNada.Enabled = True
                btnTicket.Enabled = True
                btnFactura.Enabled = False
            End If
        End Set
    End Property

    Private Sub btnAgregarUUID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregarUUID.Click
        ' Opens the external selector for this customer's CFDI and copies back four parallel
        ' arrays when it reports a result.
        Dim oUUIDEmisorCliente As New clsUUIDEmisorCliente.clsUUIDEmisorCliente
        With oUUIDEmisorCliente
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Receptor = pCliente
            .VentaOAbono = pVentaOAbono

            .SeleccionarUUIDs()
            If .Resultado Then
                ArrAlm = .ArrAlmacen
                ArrCja = .ArrCaja
                ArrOpe = .ArrOperacion
                ArrUUID = .ArrUUID

                ' The grid is rebuilt from the selector's result, so adding again replaces the
                ' list rather than appending to it. Entries with a blank UUID are skipped, so grid
                ' rows need not line up with array indices.
                dgvUUIDRelacionados.Rows.Clear()
                If Not IsNothing(ArrUUID) Then
                    Dim Fila As Integer = 0
                    For Cont As Integer = 0 To UBound(ArrUUID)
                        If ArrUUID(Cont) > "" Then
                            dgvUUIDRelacionados.Rows.Add()
                            Fila = dgvUUIDRelacionados.Rows.Count - 1
                            dgvUUIDRelacionados.Item(dgv_Almacen, Fila).Value = ArrAlm(Cont)
                            dgvUUIDRelacionados.Item(dgv_Caja, Fila).Value = ArrCja(Cont)
                            dgvUUIDRelacionados.Item(dgv_Operacion, Fila).Value = ArrOpe(Cont)
                            dgvUUIDRelacionados.Item(dgv_UUID, Fila).Value = ArrUUID(Cont)
                            ' The delete column carries an empty value; the cell click handler
                            ' finds it by column name.
                            dgvUUIDRelacionados.Item(dgv_Borrar, Fila).Value = ""
                        End If
                    Next
                End If
            End If
        End With

    End Sub

    Private Sub btnBorrarTipoDeRelacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBorrarTipoDeRelacion.Click
        cboTipoDeRelacion.SelectedIndex = -1
    End Sub

    Private Sub btnIr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIr.Click
        ' A relation type with no related rows is rejected, so a type is never returned without
        ' documents to relate.
        If cboTipoDeRelacion.Text.Trim > "" Then
            If dgvUUIDRelacionados.Rows.Count = 0 Then
                MsgBox("Debe especificar los CFDI afectados por el tipo de relacion, o dejar en blanco la seleccion de tipo de relacion.",
                       vbOKOnly Or vbCritical,
                       "TIPO DE RELACION")
                cboTipoDeRelacion.Select()
                cboTipoDeRelacion.Focus()
                Exit Sub
            End If
            pTipoDeRelacion = ArrTDR(cboTipoDeRelacion.SelectedIndex)
            If pTipoDeRelacion > "" Then
                ' The first bound fixes four rows; the second is the last grid row. For example,
                ' three grid rows give ReDim (3, 2), a 4-by-3 array. Rows whose UUID cell is blank
                ' leave their column as Nothing.
                ReDim ArrRelacionados(3, dgvUUIDRelacionados.Rows.Count - 1)
                For Cont As Integer = 0 To dgvUUIDRelacionados.Rows.Count - 1
                    With dgvUUIDRelacionados
                        If .Item(dgv_UUID, Cont).Value > "" Then
                            ArrRelacionados(0, Cont) = .Item(dgv_Almacen, Cont).Value
                            ArrRelacionados(1, Cont) = .Item(dgv_Caja, Cont).Value
                            ArrRelacionados(2, Cont) = .Item(dgv_Operacion, Cont).Value
                            ArrRelacionados(3, Cont) = .Item(dgv_UUID, Cont).Value
                        End If
                    End With
                Next
                pUUIDRelacionados = ArrRelacionados
            End If
        Else
            ' With no relation type the grid contents are ignored and any earlier result is
            ' cleared.
            pTipoDeRelacion = ""
            pUUIDRelacionados = Nothing
        End If

        If cboUsoCFDI.Text.Trim > "" Then
            ' If the combo shows text but has no selected index, ArrUSO(-1) throws and is
            ' swallowed, leaving pUsoCFDI at its earlier value.
            Try
                pUsoCFDI = ArrUSO((cboUsoCFDI.SelectedIndex))
            Catch ex As Exception
            End Try

            ' Relation data is already stored at this point, so an early exit here keeps it while
            ' the user picks another use.
            If pVentaOAbono = "V" Then
                If pUsoCFDI = "S01" Then
                    MsgBox("En una venta directa NO puede utilizar el uso S01=Sin efectos fiscales. Seleccione algun otro concepto.",
                           vbOKOnly Or vbCritical,
                           "USO DEL CFDI")
                    cboUsoCFDI.Focus()
                    Exit Sub
                End If
            End If

            ' The P01 check applies only when the version is exactly "4.0"; when it does not apply
            ' or passes, the selection is finished. The control stays expanded after this event.
            If pVersionCFDI = "4.0" And pUsoCFDI = "P01" Then
                MsgBox("Para la facturacion 4.0 no puede utilizar el uso P01=Por Definir. Seleccione algun otro concepto.",
                           vbOKOnly Or vbCritical,
                           "USO DEL CFDI")
                cboUsoCFDI.Focus()
            Else
                RaiseEvent SalirDeSeleccionDeImpresion()
            End If
        Else
            MsgBox("Debe especificar cual será el uso que se le dé al CFDI",
                   vbOKOnly Or vbCritical,
                   "USO DEL CFDI")
            cboUsoCFDI.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The three non-invoice buttons share one pattern: store the answer, collapse, report the new
    ''' height, then finish. Resizing is raised first so the host sees the collapsed height before
    ''' it leaves.
    ''' </summary>
    Private Sub btnNada_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNada.Click
        pRespuesta = 0

        MostrarControlesOcultos(False)
        RaiseEvent CambioDeTamaño()
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

    Private Sub btnTicket_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTicket.Click
        pRespuesta = 1

        MostrarControlesOcultos(False)
        RaiseEvent CambioDeTamaño()
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

    Private Sub btnNota_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNota.Click
        pRespuesta = 2

        MostrarControlesOcultos(False)
        RaiseEvent CambioDeTamaño()
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

    Private Sub btnFactura_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFactura.Click
        ' Unlike the other buttons this does not finish the selection; it expands the details and
        ' leaves completion to btnIr.
        pRespuesta = 3

        MostrarControlesOcultos(True)

        RaiseEvent CambioDeTamaño()

        btnIr.Select()
        btnIr.Focus()
    End Sub

    Private Sub dgvUUIDRelacionados_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvUUIDRelacionados.CellClick
        ' Negative indices come from header clicks and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            With dgvUUIDRelacionados
                ' The column is matched by its designer name rather than by dgv_Borrar, so
                ' renaming the column would stop deletions.
                If .Columns(e.ColumnIndex).Name = "dgvBorrar" Then
                    ' The row is highlighted while the confirmation is open; No is the default
                    ' button, so pressing Enter keeps the row and restores its colors.
                    For Cont As Integer = 0 To .Rows(e.RowIndex).Cells.Count - 1
                        .Item(Cont, e.RowIndex).Style.BackColor = Color.Red
                        .Item(Cont, e.RowIndex).Style.ForeColor = Color.Yellow
                    Next
                    If MsgBox("El UUID: [" & .Item(dgv_UUID, e.RowIndex).Value & "] será borrado de la lista, desea continuar.?",
                              MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                              "BORRAR UUID") = MsgBoxResult.No Then
                        For Cont As Integer = 0 To .Rows(e.RowIndex).Cells.Count - 1
                            .Item(Cont, e.RowIndex).Style.BackColor = Color.Empty
                            .Item(Cont, e.RowIndex).Style.ForeColor = Color.Black
                        Next
                        Exit Sub
                    Else
                        ' Removal affects only the grid; btnIr builds ArrRelacionados from the
                        ' grid, so a deleted row is not returned.
                        .Rows.RemoveAt(e.RowIndex)
                    End If
                End If
            End With
        End If

    End Sub

    Private Sub ucSeleccionDeImpresion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The control always opens collapsed, with the invoice details hidden.
        MostrarControlesOcultos(False)
    End Sub

    Private Sub cboTipoDeRelacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTipoDeRelacion.SelectedIndexChanged
        ' Clearing the relation type, by btnBorrarTipoDeRelacion or otherwise, also empties the
        ' related list, so a list cannot remain without a type.
        If cboTipoDeRelacion.Text.Trim > "" Then
            btnBorrarTipoDeRelacion.Enabled = True
            btnAgregarUUID.Enabled = True
            dgvUUIDRelacionados.Enabled = True
            TDR = ArrTDR(cboTipoDeRelacion.SelectedIndex)
        Else
            btnBorrarTipoDeRelacion.Enabled = False
            btnAgregarUUID.Enabled = False
            dgvUUIDRelacionados.Rows.Clear()
            dgvUUIDRelacionados.Enabled = False
        End If
    End Sub

    Private Sub MostrarControlesOcultos(ByVal Mostrar As Boolean)
        ' Sets size and visibility together and records the resulting height in pTamañoVertical
        ' for the host.
        Me.Width = frm_Width
        If Mostrar = True Then
            Me.Height = frm_BigHeight
            ' Preselects the use the host handed in (UsoCFDI) when the list holds it, else the entry
            ' flagged as predefined. If none is flagged, IndexOf gives -1 and nothing is selected.
            If cboUsoCFDI.Items.Count > 0 Then cboUsoCFDI.SelectedIndex = If(Array.IndexOf(ArrUSO, pUsoCFDI) >= 0, Array.IndexOf(ArrUSO, pUsoCFDI), Array.IndexOf(ArrPredefinido, True))
        Else
            Me.Height = frm_SmallHeight
            ' Clearing the use on collapse makes the next expansion start again from the
            ' handed-in or predefined entry.
            cboUsoCFDI.SelectedIndex = -1
        End If
        pTamañoVertical = Me.Height

        lblTipoDeRelacion.Visible = Mostrar
        pbTipoDeRelacion.Visible = Mostrar
        cboTipoDeRelacion.Visible = Mostrar
        btnBorrarTipoDeRelacion.Visible = Mostrar
        btnAgregarUUID.Visible = Mostrar
        dgvUUIDRelacionados.Visible = Mostrar

        ' For a credit the use controls stay hidden even when expanded; a mode other than "V" or
        ' "A" leaves their visibility as it was.
        If pVentaOAbono = "V" Then
            lblUsoCFDI.Visible = Mostrar
            cboUsoCFDI.Visible = Mostrar
        ElseIf pVentaOAbono = "A" Then
            lblUsoCFDI.Visible = False
            cboUsoCFDI.Visible = False
        End If

        btnIr.Visible = Mostrar

        ' An exception here stops the remaining Enabled changes and is swallowed.
        Try
            lblTipoDeRelacion.Enabled = Mostrar
            pbTipoDeRelacion.Enabled = Mostrar
            cboTipoDeRelacion.Enabled = Mostrar
            ' The relation buttons and grid follow whether a relation type is chosen, not Mostrar,
            ' matching cboTipoDeRelacion_SelectedIndexChanged.
            If cboTipoDeRelacion.Text.Trim > "" Then
                btnBorrarTipoDeRelacion.Enabled = True
                btnAgregarUUID.Enabled = True
                dgvUUIDRelacionados.Enabled = True
            Else
                btnBorrarTipoDeRelacion.Enabled = False
                btnAgregarUUID.Enabled = False
                dgvUUIDRelacionados.Enabled = False
            End If
            lblUsoCFDI.Enabled = Mostrar
            cboUsoCFDI.Enabled = Mostrar
            btnIr.Enabled = Mostrar
        Catch ex As Exception
        End Try

    End Sub

    Private Sub LlenarComboTipoDeRelacion()
        ' btnIr and cboTipoDeRelacion_SelectedIndexChanged index ArrTDR with the combo's
        ' SelectedIndex, so they rely on this helper leaving the array aligned item for item with
        ' the combo.
        oProcGenerales.LlenarComboLlaveAlfabeticaDS(cboTipoDeRelacion,
                                                    ArrTDR,
                                                    pDS,
                                                    "TipoDeRelacionSAT",
                                                    "TipoDeRelacion",
                                                    "Descripcion"
                                                    )

    End Sub

    Private Sub LlenarComboUsoCFDI()
        ' Besides the keys in ArrUSO, this overload also yields ArrPredefinido, which
        ' MostrarControlesOcultos uses to preselect a default use.
        oProcGenerales.LlenarComboLlaveAlfabeticaDS(cboUsoCFDI,
                                                    ArrUSO,
                                                    ArrPredefinido,
                                                    pDS,
                                                    "UsoCFDISAT",
                                                    "UsoCFDI",
                                                    "Descripcion"
                                                    )
    End Sub

    Private Sub pbTipoDeRelacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbTipoDeRelacion.Click
        ' Help text shown when the relation icon is clicked.
        MsgBox("En caso de que la factura que se va a generar tenga relacion con facturas anteriores," &
               vbCrLf & "Especifique el tipo de relación y dé clic en el botón agregar [+]. " &
               vbCrLf & vbCrLf & "Seleccione y agregue las que correspondan." &
               vbCrLf & "entonces, a partir de ese dia, se contarán 15 dias de la quincena. " &
               vbCrLf & "Esto es: 23 DE NOVIEMBRE + 15 (Días) = 8 DE DICIEMBRE PARA SU ABONO.",
               vbOKOnly Or vbInformation,
               "USO DEL CAMPO [A PARTIR DE:]")
    End Sub

    Private Sub pbTipoDeRelacion_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pbTipoDeRelacion.MouseHover
        ' The hand cursor is set on the whole control while the pointer is over the icon and
        ' restored when it leaves.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub pbTipoDeRelacion_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbTipoDeRelacion.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
