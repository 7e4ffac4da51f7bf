' Holds the property setters and event handlers of a user control for capturing a supplier
' account's products in the dgvProductos grid. The host passes in connection data, operation mode,
' account and supplier through write-only properties before use. Product rows come from the manual
' capture fields or an XML import, and prices are recalculated when cells or tax grids change.
' dgvProductos_CellEnter stores the current cell in gColumna and gRegistro, which the Buscar click
' and every dirty-state handler read later. The three flag checkboxes and their grid columns are
' kept mutually exclusive. Cancelling or closing deletes the account unless Registrado is True.
Imports System.Data.SqlClient

Partial Public Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"

#Region "Propiedades"

    ''' <summary>
    ''' Only stored in pServidor; in this file it is read as the server argument of the stock lookup
    ''' in the Buscar click, so it must be set before that click.
    ''' </summary>
    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored in pBaseDeDatos; used with Servidor by the stock lookup, so both must be set
    ''' first.
    ''' </summary>
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    ''' <summary>
    ''' Compared with ConsultandoRegistro, AgregandoRegistro and ModificandoRegistro to lock
    ''' editing, allow searching and switch between Nota and Factura capture. Setting it does not
    ''' itself refresh any control's enabled state.
    ''' </summary>
    Public WriteOnly Property ProcesoDeOperacion() As Integer
        Set(ByVal Value As Integer)
            pProcesoDeOperacion = Value
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the value, shows it in tbCuenta. Together with Proveedor it identifies the
    ''' account that BorrarCuenta removes.
    ''' </summary>
    Public WriteOnly Property Cuenta() As Integer
        Set(ByVal Value As Integer)
            pCuenta = Value
            tbCuenta.Text = CStr(pCuenta)
        End Set
    End Property

    ''' <summary>
    ''' Stored without any display; it is the supplier key passed to BorrarCuenta.
    ''' </summary>
    Public WriteOnly Property Proveedor() As Integer
        Set(ByVal Value As Integer)
            pProveedor = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and mirrored into tbNombre for display.
    ''' </summary>
    Public WriteOnly Property NombreProveedor() As String
        Set(ByVal Value As String)
            pNombreProveedor = Value
            tbNombre.Text = pNombreProveedor
        End Set
    End Property
    ''' <summary>
    ''' Only stored; nothing in this file reads it.
    ''' </summary>
    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    ''' <summary>
    ''' The host sets 1 to signal the window is closing; any other value is only stored. If
    ''' Registrado is still False, the account is deleted with the current pProveedor and pCuenta,
    ''' so those must be set beforehand. Setting 1 a second time would delete again.
    ''' </summary>
    Public WriteOnly Property CerrandoLaVentana() As Integer
        Set(ByVal Value As Integer)
            pCerrandoLaVentana = Value
            If pCerrandoLaVentana = 1 Then
                If Registrado = False Then
                    Call BorrarCuenta(pProveedor, pCuenta)
                End If
            End If
        End Set
    End Property


#End Region

#End Region

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Delegates to btnAceptarClick.
        Call btnAceptarClick()

    End Sub

    ''' <summary>
    ''' Unlocks the product grid so cells begin editing on a keystroke or F2.
    ''' </summary>
    Private Sub btnAgregarProductos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        dgvProductos.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        dgvProductos.Enabled = True

    End Sub

    ''' <summary>
    ''' The confirmation defaults to No, so pressing Enter keeps the capture open. On Yes the
    ''' account is deleted unless Registrado, then the host is told to close. On No nothing changes.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        Dim oDrE As SqlDataReader = Nothing

        If MsgBox("Al cancelar el proceso se borrará toda la información registrada. Desea salir del registro?", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CANCELAR CAPTURA") = MsgBoxResult.Yes Then

            'Borra los datos registrado
            If Registrado = False Then
                Call BorrarCuenta(pProveedor, pCuenta)
            End If

            ' Raised after the deletion, so the host closes the control only once the data is
            ' gone.
            RaiseEvent CerrarElControl()

        End If

    End Sub

    Private Sub btnHomologarCodigos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHomologarCodigos.Click

        ' Passes the whole product grid to HomologarCodigos.
        HomologarCodigos(dgvProductos)

    End Sub

    ''' <summary>
    ''' Builds one grid row from the capture fields, appends it, clears the fields and re-totals the
    ''' grid.
    ''' </summary>
    Private Sub btnIngresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIngresar.Click

        'Ingresa el producto seleccionado o capturado
        Dim vRenglon(18) As Object
        Dim vRegistro As Integer = 0

        ' For example, with rows 0 to 2 present Count is 3, and the new row gets Secuencia 3.
        vRegistro = dgvProductos.Rows.Count 'Es el siguiente disponible, ya que renglon es un Indice base cero

        ' Set only around Rows.Add and cleared right after it.
        CargandoGrid = True

        ' The row array has 19 slots (0 to 18). Slots 7 to 9 start at zero, and the three flags
        ' are stored as True or False from the checkboxes, as the grid's readers compare them.
        vRenglon(gp_Secuencia) = vRegistro
        vRenglon(gp_NoIdentificacion) = tbCNoIdentificacion.Text.Trim
        vRenglon(gp_Descripcion) = tbCDescripcion.Text.Trim
        ' Quantity, unit price and total are copied as the raw text of their boxes; no parsing
        ' happens here.
        vRenglon(gp_Cantidad) = tbCCantidad.Text
        ' Convert.ToString turns a missing selection (Nothing) into an empty string instead of
        ' throwing.
        vRenglon(gp_CveUnidad) = Convert.ToString(cboCClaveDeUnidad.SelectedValue).Trim
        vRenglon(gp_Unidad) = cboCClaveDeUnidad.Text.Trim 'Es necesario para poder crear la información necesaria a la cuenta por pagar
        vRenglon(gp_PrecioUnitario) = tbCPUnitario.Text
        vRenglon(gp_Descuento) = 0
        vRenglon(gp_ImpuestoR) = 0
        vRenglon(gp_ImpuestoT) = 0
        vRenglon(gp_Total) = tbCTotal.Text
        vRenglon(gp_ClaveSAT) = "" 'NO APLICA AUN PARA ESTE PROCESO
        vRenglon(gp_Omitir) = chbOmitir.Checked
        vRenglon(gp_Buscar) = ""
        vRenglon(gp_Existencia) = 0
        vRenglon(gp_EmasP) = chbEmasP.Checked
        vRenglon(gp_Een0EmasP) = chbEen0EmasP.Checked
        vRenglon(gp_Procesado) = 0

        dgvProductos.Rows.Add(vRenglon)
        CargandoGrid = False

        'Debe limpiar los controles para ingresar un nuevo producto
        LimpiarControlesCapturaNota()

        'Volver a calcular importes y descuento
        SumarizaDetalleDeProductos(dgvProductos)

        ' Returns focus to the first capture field, ready for the next product.
        tbCNoIdentificacion.Focus()

    End Sub

    ''' <summary>
    ''' Shows a single-file picker that opens in the user's Downloads folder and filters for XML
    ''' files, then imports the chosen file.
    ''' </summary>
    Private Sub btnLeerXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeerXML.Click

        'Leer un XML del CFDI para llenar el detalle de productos
        Dim vManejadorDeVentana As OpenFileDialog = New OpenFileDialog
        Dim vFicheroXml As String = ""

        vManejadorDeVentana.CheckFileExists = True
        vManejadorDeVentana.CheckPathExists = True
        vManejadorDeVentana.InitialDirectory = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile), "Downloads")
        vManejadorDeVentana.Multiselect = False
        vManejadorDeVentana.DefaultExt = "xml"
        vManejadorDeVentana.FileName = ""
        vManejadorDeVentana.Filter = "Archivos XML (*.xml)|*.xml|Todos los archivos (*.*)|*.*"
        vManejadorDeVentana.Title = "Seleccionar fichero XML a a importar."

        ' If the dialog is cancelled, vFicheroXml stays empty and the check below skips the
        ' import.
        If vManejadorDeVentana.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Try
                vFicheroXml = vManejadorDeVentana.FileName
            Catch Exc As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Exc.Message)
            End Try
        End If

        ' True for any name that is not blank after trimming; a blank or whitespace-only name
        ' imports nothing.
        If vFicheroXml.Trim > "" Then
            Call ImportarArchivo(vFicheroXml)
        End If

    End Sub

    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click

        ' Moves the user to the payments tab.
        TabInformacion.SelectedTab = tabPagos

    End Sub

    Private Sub btnValidarProductos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidarProductos.Click

        ' Delegates to btnValidarProductosClick.
        btnValidarProductosClick()

    End Sub

    Private Sub dgvProductos_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dgvProductos.CellBeginEdit

        ' When pProcesoDeOperacion is ConsultandoRegistro the product grid is read-only: every edit is cancelled
        ' here and the Buscar click is ignored.
        If pProcesoDeOperacion = ConsultandoRegistro Then
            e.Cancel = True
        End If

    End Sub

    Private Sub dgvProductos_CellClick(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs) Handles dgvProductos.CellClick

        ' Clicks on column 0 and on the header row are ignored.
        If e.ColumnIndex > 0 AndAlso e.RowIndex >= 0 Then
            ' Dispatches on the clicked column's Name. Only Buscar does work here.
            If dgvProductos.Columns(e.ColumnIndex).Name = "Borrar" Then


            ElseIf dgvProductos.Columns(e.ColumnIndex).Name = "Buscar" Then

                If pProcesoDeOperacion = ConsultandoRegistro Then
                    Exit Sub
                End If

                'Buscar el producto para revision
                If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                    ' The row comes from gRegistro, set by CellEnter, not from e.RowIndex. Rows
                    ' whose total is zero or negative are not searched.
                    If dgvProductos.Item(gp_Total, gRegistro).Value > 0 Then
                        Dim vRenglon As String = ""

                        vRenglon = BuscarProducto() 'Se dentra en busqueda General
                        ' An empty result from BuscarProducto leaves the row untouched.
                        If vRenglon.Trim.Length > 0 Then

                            dgvProductos.Item(gp_Buscar, gRegistro).Value = vRenglon.Trim
                            Dim oReader As SqlDataReader = Nothing

                            'Solo capturarà el articulo si esta encontrado
                            oReader = oMantExistencias.ConsultaDatosExistencia(pBaseDeDatos, pServidor, Almacen, dgvProductos.Item(gp_Buscar, gRegistro).Value)

                            ' Only the first record is read. When found, its stock is stored and
                            ' the row turns light sea green. When not found, the search key is
                            ' cleared, stock reset to 0 and the row turns orange.
                            If oReader.HasRows Then
                                oReader.Read()
                                dgvProductos.Item(gp_Existencia, gRegistro).Value = oReader.Item("Existencia")

                                dgvProductos.Rows(gRegistro).DefaultCellStyle.BackColor = Color.LightSeaGreen

                            Else
                                'Regresar el renglón al default
                                dgvProductos.Item(gp_Buscar, gRegistro).Value = ""
                                dgvProductos.Item(gp_Existencia, gRegistro).Value = 0
                                dgvProductos.Rows(gRegistro).DefaultCellStyle.BackColor = Color.Orange

                            End If
                            ' Closed on both the found and not-found paths before the handler
                            ' returns.
                            oReader.Close()

                        End If
                    End If

                End If

            ElseIf dgvProductos.Columns(e.ColumnIndex).Name = "Producto" Then


            End If

        End If

    End Sub

    Private Sub dgvProductos_CellEnter(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs) Handles dgvProductos.CellEnter

        ' These shared fields let later handlers, including those of the tax grids, know which
        ' product row and column are current.
        gColumna = e.ColumnIndex
        gRegistro = e.RowIndex

    End Sub

    Private Sub dgvProductos_CellEndEdit(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs) Handles dgvProductos.CellEndEdit

        ' Ignores header cells, whose indexes are negative.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If

        ' Passes the edited column so the recalculation knows which value of the row changed.
        Call CalculaPreciosDelGridDeProductos(e.RowIndex, e.ColumnIndex)

    End Sub

    Private Sub RadioButtonsNotaFactura_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFactura.CheckedChanged, rbNota.CheckedChanged
        ' Factura enables the XML import and the series and invoice fields and locks manual
        ' capture. Nota does the reverse. Both apply only when adding or modifying.
        If rbFactura.Checked = True Then
            ' When only consulting a record, neither branch changes any control, so they keep
            ' their previous state.
            If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                tbNota.Enabled = False
                btnLeerXML.Enabled = True
                tbSerie.Enabled = True
                tbFactura.Enabled = True

                gbCapturaP.Enabled = False

            End If

        Else
            If pProcesoDeOperacion = AgregandoRegistro Or pProcesoDeOperacion = ModificandoRegistro Then
                tbNota.Enabled = True
                btnLeerXML.Enabled = False
                tbSerie.Enabled = False
                tbFactura.Enabled = False

                gbCapturaP.Enabled = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Checking unchecks the other two boxes; each of those raises its own handler, which clears
    ''' its column. Every row then gets Omitir True and the other two flags False. Unchecking clears
    ''' only the Omitir column.
    ''' </summary>
    Private Sub chbOmitir_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chbOmitir.CheckedChanged

        If chbOmitir.CheckState = CheckState.Checked Then
            If chbEmasP.CheckState = CheckState.Checked Or chbEen0EmasP.CheckState = CheckState.Checked Then
                chbEmasP.CheckState = CheckState.Unchecked
                chbEen0EmasP.CheckState = CheckState.Unchecked
            End If

            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_Omitir).Value = False
                vRow.Cells(gp_EmasP).Value = False
                vRow.Cells(gp_Een0EmasP).Value = False
                ' This branch runs only while chbOmitir is checked, so every row ends with Omitir
                ' True.
                If chbOmitir.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Omitir).Value = True
                ElseIf chbEmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_EmasP).Value = True
                ElseIf chbEen0EmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Een0EmasP).Value = True

                End If
            Next
        Else
            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_Omitir).Value = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as chbOmitir. Checking clears the other boxes and marks every row EmasP only.
    ''' Unchecking clears only the EmasP column.
    ''' </summary>
    Private Sub chbEmasP_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chbEmasP.CheckedChanged

        If chbEmasP.CheckState = CheckState.Checked Then
            If chbOmitir.CheckState = CheckState.Checked Or chbEen0EmasP.CheckState = CheckState.Checked Then
                chbOmitir.CheckState = CheckState.Unchecked
                chbEen0EmasP.CheckState = CheckState.Unchecked
            End If

            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_Omitir).Value = False
                vRow.Cells(gp_EmasP).Value = False
                vRow.Cells(gp_Een0EmasP).Value = False
                ' Omitir was just unchecked above, so rows fall through to the EmasP branch.
                If chbOmitir.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Omitir).Value = True
                ElseIf chbEmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_EmasP).Value = True
                ElseIf chbEen0EmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Een0EmasP).Value = True

                End If
            Next
        Else
            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_EmasP).Value = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same pattern again, applied to the Een0EmasP flag.
    ''' </summary>
    Private Sub chbEen0EmasP_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chbEen0EmasP.CheckedChanged

        If chbEen0EmasP.CheckState = CheckState.Checked Then
            If chbOmitir.CheckState = CheckState.Checked Or chbEmasP.CheckState = CheckState.Checked Then
                chbOmitir.CheckState = CheckState.Unchecked
                chbEmasP.CheckState = CheckState.Unchecked
            End If

            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_Omitir).Value = False
                vRow.Cells(gp_EmasP).Value = False
                vRow.Cells(gp_Een0EmasP).Value = False
                ' Both other boxes were just unchecked, so every row ends with only Een0EmasP
                ' True.
                If chbOmitir.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Omitir).Value = True
                ElseIf chbEmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_EmasP).Value = True
                ElseIf chbEen0EmasP.CheckState = CheckState.Checked Then
                    vRow.Cells(gp_Een0EmasP).Value = True

                End If
            Next
        Else
            ' Unchecking clears only the Een0EmasP column.
            For Each vRow As DataGridViewRow In dgvProductos.Rows
                vRow.Cells(gp_Een0EmasP).Value = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Commits the edit at once, so a checkbox or combo change counts without leaving the cell.
    ''' Transferred taxes are then re-summed and the unit price recalculated. The recalculated row
    ''' is gRegistro, the product row last entered, not a row of this tax grid.
    ''' </summary>
    Private Sub dgvImpuestosT_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvImpuestosT.CurrentCellDirtyStateChanged
        If dgvImpuestosT.IsCurrentCellDirty Then
            dgvImpuestosT.CommitEdit(DataGridViewDataErrorContexts.Commit)
            SumarizaImpuestosTrasladados()

            'Se requiere afectar el precio unitario
            Call CalculaPreciosDelGridDeProductos(gRegistro, gp_PrecioUnitario)
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the transferred-tax grid, but re-sums retained taxes before repricing product
    ''' row gRegistro.
    ''' </summary>
    Private Sub dgvImpuestosR_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvImpuestosR.CurrentCellDirtyStateChanged
        If dgvImpuestosR.IsCurrentCellDirty Then
            dgvImpuestosR.CommitEdit(DataGridViewDataErrorContexts.Commit)
            SumarizaImpuestosRetenidos()

            'Se requiere afectar el precio unitario
            Call CalculaPreciosDelGridDeProductos(gRegistro, gp_PrecioUnitario)
        End If

    End Sub

    Private Sub dgvProductos_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvProductos.CurrentCellDirtyStateChanged

        If dgvProductos.IsCurrentCellDirty Then
            ' Committing first makes the new checkbox value readable before the other flags are
            ' compared.
            dgvProductos.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' Per-row version of the checkbox exclusion: setting one of Omitir, EmasP or Een0EmasP
            ' clears the other two in the row gColumna and gRegistro point at.
            If gColumna = gp_Omitir Then
                If dgvProductos.Item(gp_Een0EmasP, gRegistro).Value = True Or dgvProductos.Item(gp_EmasP, gRegistro).Value = True Then
                    dgvProductos.Item(gp_Een0EmasP, gRegistro).Value = False
                    dgvProductos.Item(gp_EmasP, gRegistro).Value = False
                End If

            ElseIf gColumna = gp_EmasP Then
                If dgvProductos.Item(gp_Omitir, gRegistro).Value = True Or dgvProductos.Item(gp_Een0EmasP, gRegistro).Value = True Then
                    dgvProductos.Item(gp_Omitir, gRegistro).Value = False
                    dgvProductos.Item(gp_Een0EmasP, gRegistro).Value = False
                End If

            ElseIf gColumna = gp_Een0EmasP Then
                If dgvProductos.Item(gp_Omitir, gRegistro).Value = True Or dgvProductos.Item(gp_EmasP, gRegistro).Value = True Then
                    dgvProductos.Item(gp_Omitir, gRegistro).Value = False
                    dgvProductos.Item(gp_EmasP, gRegistro).Value = False
                End If

            End If

        End If

    End Sub

End Class
