' Lets the user pick a SAT product or service code, either by drilling down through cascading
' combos (tipo, división, grupo, clase) or by a paged text search, with both paths filling the
' same six-column grid. Entering a grid row copies its clave and description into the values the
' host reads through NumeroDeRegistro and TextoDeRegistro. That row also decides whether it may be
' accepted. Accepting through the button, a double-click, or Insert or Enter in the grid raises
' SeleccionTerminada and sets OpcionDeSalida to "A". Servidor and BaseDeDatos must be set before
' any combo or search event runs, because every query receives them.
Imports clsProcGenerales
Imports evdeRia

Public Class ucBuscarCodProdSAT
    Public Event SeleccionTerminada(ByVal Sender As Object, ByVal e As SeleccionTerminadaEventArgs)
    ''' <summary>
    ''' Column and row index of the last grid cell entered, written by dgvProductos_CellEnter and
    ''' dgvProductos_RowEnter.
    ''' </summary>
    Dim Columna As Integer = 0
    Dim Renglon As Integer = 0
    Dim pServidor As String
    Dim pBaseDeDatos As String
    Dim pNombreDeUsuario As String
    ''' <summary>
    ''' Backing values for the three read-only properties. pSalir mirrors txtSalir through its
    ''' TextChanged handler.
    ''' </summary>
    Dim pRegistro, pTexto, pSalir As String
    Dim ArrTipo() As String = Nothing
    ''' <summary>
    ''' Parallel to the items of the matching combo. The code indexes them by that combo's
    ''' SelectedIndex to get the key sent to the next query.
    ''' </summary>
    Dim ArrDivision() As Object = Nothing
    Dim ArrGrupo() As Object = Nothing
    Dim ArrClase() As Object = Nothing
    Dim cTipo As String = ""
    Dim cDivision As String = ""
    Dim cGrupo As String = ""
    Dim cClase As String = ""
    Dim cSubClase As String = ""

    ''
    '  Instancias de las clases utilizadas
    '
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oConsGenerica As New evdeRia.clsAccesarBdD
    Dim oConsCatSAT As New clsConsCatSAT
    ''
    '  Para el grid necesitaremos identificar las columnas por medio 
    '  de sus nombres, para ello creo las constantes siguientes.
    '
    Const dgv_Clave As Integer = 0
    ''' <summary>
    ''' Indexes match the order in which DefinirGridSeriesRegistradas adds the columns. dgv_Columnas
    ''' lets RowEnter tell whether the grid has been defined.
    ''' </summary>
    Const dgv_Div As Integer = 1
    Const dgv_Gpo As Integer = 2
    Const dgv_Cla As Integer = 3
    Const dgv_SbC As Integer = 4
    Const dgv_Descripcion As Integer = 5
    Const dgv_Columnas As Integer = 6

    ''' <summary>
    ''' Rows requested per page from the text search.
    ''' </summary>
    Dim PageSize As Integer = 20
    Dim ClicEnAceptar As Boolean = False
    ''' <summary>
    ''' Starts True so nothing can be accepted until RowEnter has examined a real row.
    ''' </summary>
    Dim NoElegible As Boolean = True

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    Public ReadOnly Property NumeroDeRegistro() As String
        Get
            Return pRegistro
        End Get
    End Property

    Public ReadOnly Property TextoDeRegistro() As String
        Get
            Return pTexto
        End Get
    End Property

    Public ReadOnly Property OpcionDeSalida() As String
        Get
            Return pSalir
        End Get
    End Property

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ClicEnBotonAceptar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Starting a new text search discards the combo path. Resetting NoElegible forces the user
        ' to enter a result row again before accepting.
        LimpiarCombos()
        cTipo = ""
        cDivision = ""
        cGrupo = ""
        cClase = ""
        cSubClase = ""
        NoElegible = True

        Dim PageNumber As Integer = 1
        BuscarPorTexto(PageNumber)
        ' The navigation panel is shown only when the search left a positive number in lblPaginas.
        ' An empty result leaves the label unchanged, so a positive count from an earlier search
        ' can still show the panel.
        If IsNumeric(lblPaginas.Text) Then
            If CDbl(lblPaginas.Text) > 0 Then
                lblPagina.Text = PageNumber
                HabilitarBotonesDeNavegacion(True)
            Else
                HabilitarBotonesDeNavegacion(False)
            End If
        Else
            HabilitarBotonesDeNavegacion(False)
        End If
    End Sub

    Private Sub btnInicio_Click(sender As Object, e As EventArgs) Handles btnInicio.Click
        Dim PageNumber As Integer = 1
        lblPagina.Text = PageNumber
        BuscarPorTexto(PageNumber)
    End Sub

    Private Sub btnAtras_Click(sender As Object, e As EventArgs) Handles btnAtras.Click
        Dim PageNumber As Integer = 0
        If IsNumeric(lblPagina.Text) Then
            PageNumber = CInt(lblPagina.Text)
        End If
        ' Clamped at 1. For example, page 1 becomes 0 and then back to 1, and a non-numeric label
        ' also ends at 1.
        PageNumber = PageNumber - 1
        If PageNumber < 1 Then
            PageNumber = 1
        End If
        lblPagina.Text = PageNumber
        BuscarPorTexto(PageNumber)
    End Sub

    Private Sub btnAdelante_Click(sender As Object, e As EventArgs) Handles btnAdelante.Click
        Dim PageNumber As Integer = 0
        Dim NumPages As Integer = 0
        If IsNumeric(lblPagina.Text) Then
            PageNumber = CInt(lblPagina.Text)
        End If
        If IsNumeric(lblPaginas.Text) Then
            NumPages = CInt(lblPaginas.Text)
        End If
        PageNumber = PageNumber + 1
        ' Clamped to the value in lblPaginas. Page 3 of 3 becomes 4 and then back to 3. If the
        ' label is not numeric, NumPages stays 0 and page 0 is requested.
        If PageNumber > NumPages Then
            PageNumber = NumPages
        End If
        BuscarPorTexto(PageNumber)
        lblPagina.Text = PageNumber
    End Sub

    Private Sub btnFinal_Click(sender As Object, e As EventArgs) Handles btnFinal.Click
        Dim NumPages As Integer = 0
        If IsNumeric(lblPaginas.Text) Then
            NumPages = CInt(lblPaginas.Text)
        End If
        lblPagina.Text = NumPages
        BuscarPorTexto(NumPages)
    End Sub

    Private Sub dgvProductos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.CellDoubleClick
        ClicEnBotonAceptar()
    End Sub

    Private Sub txtCadena_TextChanged(sender As Object, e As EventArgs) Handles txtCadena.TextChanged
        ' Clearing the search text hides paging, because the pages shown belong to the previous
        ' text.
        If Len(txtCadena.Text.Trim) = 0 Then
            HabilitarBotonesDeNavegacion(False)
        End If
    End Sub

    Private Sub ucBuscarCodProdSAT_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposal goes through the same rule as leaving the control, so an unaccepted selection
        ' is dropped either way.
        ucBuscarCodProdSAT_Leave(sender, e)
    End Sub

    Private Sub ucBuscarCodProdSAT_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        ' Unless a selection was accepted, NumeroDeRegistro returns empty after the control loses
        ' focus. pTexto is not cleared and keeps the last row entered.
        If ClicEnAceptar = False Then
            pRegistro = ""
        End If
    End Sub

    Public Sub InicializarControl()
        ' Through txtSalir_TextChanged this sets OpcionDeSalida to "S", the value kept when the
        ' user never accepts.
        txtSalir.Text = "S"
        cTipo = ""
        cDivision = ""
        cGrupo = ""
        cClase = ""
        cSubClase = ""
        HabilitarBotonesDeNavegacion(False)

        ' Setting index 0 fires cboTipos_SelectedIndexChanged and loads the divisions. cboTipos
        ' must already contain items. If index 0 was already selected, no event fires and the
        ' divisions are not reloaded.
        cboTipos.SelectedIndex = 0

        cboTipos.Focus()
    End Sub

    Private Sub ucBuscarCodProdSat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reset so a fresh load does not inherit an earlier acceptance that would stop Leave from
        ' clearing pRegistro.
        ClicEnAceptar = False
        dgvProductos.Rows.Clear()
        txtRegistro.Text = ""

        cboTipos.Focus()
    End Sub

    Private Sub cboTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipos.SelectedIndexChanged
        ' Choosing from any combo clears the search text, which also hides the paging buttons
        ' through txtCadena_TextChanged.
        txtCadena.Text = ""
        If cboTipos.SelectedIndex >= 0 Then
            ' Only the first character of the trimmed tipo text is sent as the tipo key. When no
            ' division comes back, cboDivisiones keeps its previous items.
            Dim DS As DataSet = oConsCatSAT.DSConsultaDivisionesPorTipo(pBaseDeDatos, pServidor, Mid(cboTipos.Text.Trim, 1, 1))
            If DS.Tables("Divisiones").Rows.Count > 0 Then
                oProcGenerales.LlenarComboDS(cboDivisiones, ArrDivision, DS, "Divisiones", "Div", "Descripcion")
            End If
        End If
    End Sub

    Private Sub cboDivisiones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDivisiones.SelectedIndexChanged
        txtCadena.Text = ""
        If cboDivisiones.SelectedIndex >= 0 Then
            Dim DS As DataSet = oConsCatSAT.DSConsultaGruposPorDivision(pBaseDeDatos, pServidor, ArrDivision(cboDivisiones.SelectedIndex))
            If DS.Tables("Grupos").Rows.Count > 0 Then
                oProcGenerales.LlenarComboDS(cboGrupos, ArrGrupo, DS, "Grupos", "Gpo", "Descripcion")
            End If
        End If
    End Sub

    Private Sub cboGrupos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGrupos.SelectedIndexChanged
        txtCadena.Text = ""
        If cboGrupos.SelectedIndex >= 0 Then
            ' Reads the current index of cboDivisiones as well, so a division must still be
            ' selected when a grupo is chosen.
            Dim DS As DataSet = oConsCatSAT.DSConsultaClasesPorDivisionYGrupo(pBaseDeDatos, pServidor, ArrDivision(cboDivisiones.SelectedIndex), ArrGrupo(cboGrupos.SelectedIndex))
            If DS.Tables("Clases").Rows.Count > 0 Then
                oProcGenerales.LlenarComboDS(cboClases, ArrClase, DS, "Clases", "Cla", "Descripcion")
            End If
        End If
    End Sub

    Private Sub cboClases_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClases.SelectedIndexChanged
        Dim DS As DataSet
        Dim NumRows As Integer = 0
        Dim Renglon As Integer = 0
        Dim ArregloColumnas() As String = Nothing
        Dim Fila As System.Data.DataRow
        txtCadena.Text = ""
        If cboClases.SelectedIndex >= 0 Then
            ' The deepest level of the drill-down goes straight into the grid instead of another
            ' combo. It needs division, grupo and clase all still selected.
            DS = oConsCatSAT.DSConsultaSubClasesPorDivisionGrupoYClase(pBaseDeDatos, pServidor, ArrDivision(cboDivisiones.SelectedIndex), ArrGrupo(cboGrupos.SelectedIndex), ArrClase(cboClases.SelectedIndex))
            If DS.Tables("SubClases").Rows.Count > 0 Then
                ' la columna [0] contiene la información más sustancial, (da acceso instantáneo a la consulta)
                NumRows = DS.Tables("SubClases").Rows.Count
                ' This Renglon is a local that hides the field, so counting rows here does not
                ' change the row index kept by RowEnter.
                Renglon = 0
                DefinirGridSeriesRegistradas(NumRows)
                For Each Fila In DS.Tables("SubClases").Rows
                    With dgvProductos
                        ArregloColumnas = New String() {Fila("ClaveProdServ").ToString.Trim, Fila("Div").ToString.Trim, Fila("Gpo").ToString.Trim, Fila("Cla").ToString.Trim, Fila("SbC").ToString.Trim, Fila("Descripcion").ToString.Trim}
                        .Rows.Add(ArregloColumnas)
                        Renglon = Renglon + 1
                    End With
                Next
            End If
        End If
    End Sub

    Private Sub dgvProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductos.KeyDown
        ' Suppressing the key keeps Enter from moving to the next row before the current one is
        ' accepted.
        If e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            ClicEnBotonAceptar()
        End If
    End Sub

    Private Sub dgvProductos_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.RowEnter
        Renglon = e.RowIndex
        ' The column-count check skips rows entered before DefinirGridSeriesRegistradas has built
        ' all six columns. The clave is still read from its hidden column.
        If dgvProductos.Columns.Count = dgv_Columnas Then
            txtRegistro.Text = dgvProductos(dgv_Clave, e.RowIndex).Value
            pRegistro = dgvProductos(dgv_Clave, e.RowIndex).Value
            pTexto = dgvProductos(dgv_Descripcion, e.RowIndex).Value
            ' A row whose Cla column is exactly "00" is marked not eligible. Every other value
            ' allows acceptance.
            If dgvProductos(dgv_Cla, e.RowIndex).Value = "00" Then
                NoElegible = True
            Else
                NoElegible = False
            End If
        End If
    End Sub

    Private Sub ClicEnBotonAceptar()
        If NoElegible Then
            MsgBox("El registro seleccionado no es elegible. Solo puede seleccionar registros cuya SubClave sea igual o mayor a [00]", vbCritical, "REGISTRO NO ELEGIBLE")
        Else
            ' Written before the event is raised so a handler already sees OpcionDeSalida as "A".
            ' ClicEnAceptar keeps Leave from clearing pRegistro afterwards.
            txtSalir.Text = "A"
            ClicEnAceptar = True
            ''  Validaciones realizadas satisfactoriamente.
            Dim e As SeleccionTerminadaEventArgs = New SeleccionTerminadaEventArgs
            e.ErrorNumber = SeleccionTerminadaEstatus.SeleccionRealizada
            e.Message = "Registro seleccionado."
            RaiseEvent SeleccionTerminada(Me, e)
        End If
    End Sub

    ''
    '  Definiciones de los encabezados que tiene la consulta
    '
    Private Sub DefinirGridSeriesRegistradas(ByVal Registros As Integer)
        ' A request for zero rows is raised to one before RowCount is set.
        If Registros = 0 Then
            Registros = 1
        End If
        With dgvProductos
            .Rows.Clear()
            ' Columns are rebuilt on every fill, so the column-count check in RowEnter fails until
            ' all six exist again.
            .Columns.Clear()
            .RowCount = Registros
            .ColumnCount = 0
            .Columns.Add("dgvClave", "Clave")
            .Columns.Add("dgvDivision", "Div")
            .Columns.Add("dgvGrupo", "Gpo")
            .Columns.Add("dgvClase", "Cla")
            .Columns.Add("dgvSubClase", "SbC")
            .Columns.Add("dgvDescripcion", "Descripcion")
            .AutoResizeColumns()
            ' The clave stays hidden but remains readable by RowEnter through dgv_Clave.
            .Columns(dgv_Clave).Visible = False
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Turquoise
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Without this, the blank new-row line would be a row RowEnter could read values from.
            .AllowUserToAddRows = False
        End With
    End Sub

    Private Sub BuscarPorTexto(ByVal PageNumber As Integer)
        Dim TotalRows As Integer = 0
        Dim DS As DataSet
        Dim NumRows As Integer = 0
        Dim Renglon As Integer = 0
        Dim ArregloColumnas() As String = Nothing
        Dim Criterio As String = ""
        Dim Fila As System.Data.DataRow
        ' Each space becomes %, so "tornillo acero" is sent as "tornillo%acero".
        Criterio = Replace(txtCadena.Text, " ", "%")
        ' Cleared before querying, so a search with no results leaves an empty grid instead of
        ' stale rows.
        dgvProductos.Rows.Clear()
        DS = oConsCatSAT.DSConsultaSubClasesPorTexto(pBaseDeDatos, pServidor, PageSize, PageNumber, TotalRows, Criterio)
        If DS.Tables("SubClasesXTexto").Rows.Count > 0 Then
            ' la columna [0] contiene la información más sustancial, (da acceso instantáneo a la consulta)
            NumRows = DS.Tables("SubClasesXTexto").Rows.Count
            Renglon = 0
            DefinirGridSeriesRegistradas(NumRows)
            For Each Fila In DS.Tables("SubClasesXTexto").Rows
                With dgvProductos
                    ArregloColumnas = New String() {Fila("ClaveProdServ").ToString.Trim, Fila("Div").ToString.Trim, Fila("Gpo").ToString.Trim, Fila("Cla").ToString.Trim, Fila("SbC").ToString.Trim, Fila("Descripcion").ToString.Trim}
                    .Rows.Add(ArregloColumnas)
                    Renglon = Renglon + 1
                End With
            Next
            ' Set only when rows came back, and used by the Adelante and Final buttons as the last
            ' page number.
            lblPaginas.Text = TotalRows
        Else
            MsgBox("No se encontro información con las palabras solicitadas.", vbExclamation, "LA BUSQUEDA NO ARROJO RESULTADOS")
        End If
    End Sub

    Private Sub LimpiarCombos()
        cboDivisiones.Items.Clear()
        cboGrupos.Items.Clear()
        cboClases.Items.Clear()
    End Sub

    Private Sub HabilitarBotonesDeNavegacion(ByVal Habilitar As Boolean)
        ' Hiding the group box hides the whole panel. btnInicio and btnFinal are also enabled or
        ' disabled explicitly.
        gbBotonesPaginacion.Visible = Habilitar
        btnInicio.Enabled = Habilitar
        btnInicio.Enabled = Habilitar
        btnFinal.Enabled = Habilitar
        btnFinal.Enabled = Habilitar
    End Sub

    Private Sub txtCadena_GotFocus(sender As Object, e As EventArgs) Handles txtCadena.GotFocus
        txtCadena.BackColor = Color.Yellow
        txtCadena.SelectAll()
    End Sub

    Private Sub txtCadena_LostFocus(sender As Object, e As EventArgs) Handles txtCadena.LostFocus
        txtCadena.BackColor = Color.White
    End Sub

    Private Sub txtCadena_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadena.KeyPress
        Dim Key As Short
        ' Keys.Escape and Keys.Enter have the same numeric values as the Escape and
        ' carriage-return characters, which makes the comparisons below work.
        Key = Asc(UCase(e.KeyChar))
        ' Escape is accepted with no action.
        If Key = Keys.Escape Then
        ElseIf Key = Keys.Enter Then
            ' Enter with only blanks does not start a search.
            If Len(txtCadena.Text.Trim) > 0 Then
                btnBuscar_Click(sender, e)
            End If
        Else
            ' The keystroke is kept only when SoloLetrasYNumeros returns the same code it was
            ' given. Any other result discards the character.
            If Key = oProcGenerales.SoloLetrasYNumeros(Key, True, True, True) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtSalir_TextChanged(sender As Object, e As EventArgs) Handles txtSalir.TextChanged
        pSalir = txtSalir.Text
    End Sub

    Private Sub dgvProductos_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.CellEnter
        Columna = e.ColumnIndex
    End Sub
End Class
