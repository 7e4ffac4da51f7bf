' Looks up colonias by postal code and hands one back to the calling form. The caller sets
' Servidor and CodigoPostal before the form loads; at load a valid code runs the same search as
' the Buscar button or the Enter key. ValidaBuscaYMueveInformacion checks the typed code, runs the
' query and fills the grid through MoverLaInformacionAlGrid. RowEnter and double click keep
' RegistroSeleccionado current, and AsignaRegistro copies that row's names into fields exposed by
' read-only properties, then hides the form.
Imports System.Data.SqlClient
Public Class frmBuscarPorCP
    ''' <summary>
    ''' The first three fields hold what the caller passes in; _Estado through _Localidad hold the
    ''' chosen row's names, readable after the form hides.
    ''' </summary>
    Dim _Servidor As Object = Nothing
    Dim _BaseDeDatos As Object = Nothing
    Dim _CodigoPostal As Object = Nothing
    Dim _Estado As Object = Nothing
    Dim _Municipio As Object = Nothing
    Dim _Colonia As String = Nothing
    Dim _Localidad As String = Nothing
    ''' <summary>
    ''' Grid row that Aceptar returns; starts at the first row and follows RowEnter and double
    ''' clicks.
    ''' </summary>
    Dim RegistroSeleccionado As Integer = 0
    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            _Servidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            _BaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property CodigoPostal() As String
        Set(ByVal value As String)
            _CodigoPostal = value
        End Set
    End Property

    Public ReadOnly Property Estado() As Object
        Get
            Return _Estado
        End Get
    End Property

    Public ReadOnly Property Municipio() As Object
        Get
            Return _Municipio
        End Get
    End Property

    Public ReadOnly Property Colonia() As Object
        Get
            Return _Colonia
        End Get
    End Property

    Public ReadOnly Property Localidad() As String
        Get
            Return _Localidad
        End Get
    End Property
    ''' <summary>
    ''' Column positions in dgvColonias, and slots in the row array built for each record: a number
    ''' and a name for estado, municipio, colonia and localidad, with the postal code at 6.
    ''' </summary>
    Const dgv_NEstado = 0
    Const dgv_Estado = 1
    Const dgv_NMunicipio = 2
    Const dgv_Municipio = 3
    Const dgv_NColonia = 4
    Const dgv_Colonia = 5
    Const dgv_CP = 6
    Const dgv_NLocalidad = 7
    Const dgv_Localidad = 8
    Const dgv_Columnas = 9
    Private Sub mtbCP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbCP.GotFocus
        mtbCP.BackColor = Color.Yellow
        mtbCP.SelectAll()
    End Sub
    Private Sub mtbCP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCP.KeyPress
        ' Enter starts the search; Esc, Backspace and the digits 0 to 9 pass through, and any
        ' other key is swallowed.
        Dim KeyAscii As Short = CShort(Asc(UCase(e.KeyChar)))
        If KeyAscii = 13 Then
            ValidaBuscaYMueveInformacion()
        Else
            If KeyAscii = 27 Or KeyAscii = 8 Or (KeyAscii >= 48 And KeyAscii <= 57) Then

            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        'Esta rutina se comunica con la base de datos y se trae los registros de acuerdo con el criterio a buscar
        ValidaBuscaYMueveInformacion()
    End Sub
    Private Sub MoverLaInformacionAlGrid(ByVal rsData As SqlClient.SqlDataReader)
        ' Filled with one record's values per loop pass and reused for every row added.
        Dim row(dgv_Columnas) As String
        Dim cuantos As Integer = -1

        ' The grid stays hidden while it is cleared and refilled, so a new search replaces the old
        ' results instead of adding to them.
        Me.dgvColonias.Visible = False : Me.dgvColonias.Rows.Clear()
        Do While rsData.Read()
            cuantos = cuantos + 1
            ' A null column becomes an empty string and other values are trimmed, so the grid
            ' never holds DBNull.
            row(dgv_NEstado) = IIf(IsDBNull(rsData("Estado")) = True, "", rsData("Estado").ToString.Trim)
            row(dgv_Estado) = IIf(IsDBNull(rsData("NombreEstado")) = True, "", rsData("NombreEstado").ToString.Trim)
            row(dgv_NMunicipio) = IIf(IsDBNull(rsData("Municipio")) = True, "", rsData("Municipio").ToString.Trim)
            row(dgv_Municipio) = IIf(IsDBNull(rsData("NombreMunicipio")) = True, "", rsData("NombreMunicipio").ToString.Trim)
            row(dgv_NColonia) = IIf(IsDBNull(rsData("Colonia")) = True, "", rsData("Colonia").ToString.Trim)
            row(dgv_Colonia) = IIf(IsDBNull(rsData("NombreColonia")) = True, "", rsData("NombreColonia").ToString.Trim)
            row(dgv_CP) = IIf(IsDBNull(rsData("CodigoPostal")) = True, "", rsData("CodigoPostal").ToString.Trim)
            row(dgv_NLocalidad) = IIf(IsDBNull(rsData("Localidad")) = True, "", rsData("Localidad").ToString.Trim)
            row(dgv_Localidad) = IIf(IsDBNull(rsData("NombreLocalidad")) = True, "", rsData("NombreLocalidad").ToString.Trim)
            dgvColonias.Rows.Add(row)
            ' Every column is resized after each row, so widths fit the widest text added so far.
            For index As Integer = 0 To dgvColonias.ColumnCount - 1
                dgvColonias.AutoResizeColumn(index)
            Next
        Loop
        ' The reader is closed here once all rows are read, so the caller of this method does not
        ' close it.
        rsData.Close()
        Me.dgvColonias.Visible = True
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Captura la salida y regresa la información a quién solicitó la forma
        AsignaRegistro()
    End Sub
    Private Sub dgvColonias_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColonias.CellDoubleClick
        ' A double click on a column header gives row -1, which is no colonia.
        If e.RowIndex < 0 Then Exit Sub
        RegistroSeleccionado = e.RowIndex
        AsignaRegistro()
    End Sub
    Private Sub AsignaRegistro()
        ' A postal code with no colonias leaves the grid empty: there is no row to return.
        If dgvColonias.Rows.Count = 0 Then Exit Sub
        Me.txtSalir.Text = "A"
        ' Only the name columns are returned; the number columns stay in the grid.
        _Estado = dgvColonias.Item(dgv_Estado, RegistroSeleccionado).Value
        _Municipio = dgvColonias.Item(dgv_Municipio, RegistroSeleccionado).Value
        _Colonia = dgvColonias.Item(dgv_Colonia, RegistroSeleccionado).Value
        _Localidad = dgvColonias.Item(dgv_Localidad, RegistroSeleccionado).Value

        ' Hide rather than Close keeps the form object alive, so the caller can still read Estado,
        ' Municipio, Colonia and Localidad.
        Me.Hide()
    End Sub
    Private Sub ValidaBuscaYMueveInformacion()
        ' The masked text must be numeric and above 999: the lowest postal code is 01000, and the
        ' search pads the number back to five digits.
        If IsNumeric(mtbCP.Text) = True Then
            ' The text is compared as a number: "45000" gives 45000 and searches, while "00999"
            ' gives 999 and shows the five-digit message.
            If mtbCP.Text > 999 Then
                MoverLaInformacionAlGrid(oConsColonias.BuscarColoniasPorCP("EMCL", _Servidor, mtbCP.Text))
                ' Moving focus to a filled grid enters its first row, which resets
                ' RegistroSeleccionado through RowEnter.
                Me.dgvColonias.Focus()
            Else
                MsgBox("El codigo postal en México consta de 5 digitos.")
                mtbCP.Focus()
            End If
        Else
            MsgBox("No ha especificado un código postal válido.")
            mtbCP.Focus()
        End If
    End Sub
    Private Sub dgvColonias_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColonias.RowEnter
        ' Keeps the selection in step with keyboard and mouse moves, so Aceptar returns the row
        ' the user is on.
        RegistroSeleccionado = e.RowIndex
    End Sub
    Private Sub frmBuscaPorCP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Searches at load only when the caller set CodigoPostal above 999; CodigoPostal must be
        ' set before the form loads.
        If _CodigoPostal.ToString.Trim > "" Then
            'Tenemos CP para buscar
            If IsNumeric(_CodigoPostal) = True Then
                ' For example "01000" is 1000 and searches at once, while "0999" is 999 and only
                ' moves focus to the postal code box.
                If _CodigoPostal > 999 Then
                    mtbCP.Text = _CodigoPostal
                    btnBuscar_Click(sender, e)
                Else
                    mtbCP.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub mtbCP_LostFocus(sender As Object, e As EventArgs) Handles mtbCP.LostFocus
        ' Restores the white background that GotFocus replaced with yellow.
        mtbCP.BackColor = Color.White
    End Sub
End Class
