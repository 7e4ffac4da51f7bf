Imports evdeRia

''' <summary>
''' Product search panel. The host sets Servidor, BaseDeDatos and NombreDeUsuario, the user searches
''' by product, description or bar code, and Aceptar raises SeleccionTerminada; the host then reads
''' the product code from NumeroDeRegistro ("" when nothing was accepted).
''' </summary>
Public Class ucBuscarP
    ''' <summary>
    ''' SeleccionTerminada is raised only from ClicEnBotonAceptar, and always with
    ''' SeleccionRealizada and "Registro seleccionado.", even when no row was current and
    ''' NumeroDeRegistro is "".
    ''' </summary>
    Public Event SeleccionTerminada(ByVal Sender As Object, ByVal e As SeleccionTerminadaEventArgs)

    ''' <summary>
    ''' Servidor and BaseDeDatos are passed to the product query on every search without being
    ''' checked, so the host must set them before the first search.
    ''' </summary>
    Dim pServidor As String
    Dim pBaseDeDatos As String
    Dim pNombreDeUsuario As String
    ''' <summary>
    ''' Starting at "" makes NumeroDeRegistro read "" before anything has been accepted.
    ''' </summary>
    Dim pRegistro As String = ""

    Dim oConsProductos As New clsConsProductos

    ''' <summary>
    ''' Column 0 holds the product code, because BuscarProductos adds Producto as the first element
    ''' of each row; ClicEnBotonAceptar reads this index back.
    ''' </summary>
    Const dgv_Producto As Integer = 0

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

    ''' <summary>
    ''' The accepted product code; it is set only by Aceptar.
    ''' </summary>
    Public ReadOnly Property NumeroDeRegistro() As String
        Get
            Return pRegistro
        End Get
    End Property

    ''' <summary>
    ''' Lets the host reuse the control. It clears the code accepted earlier, so a later
    ''' SeleccionTerminada cannot expose a stale value, and it empties the search box and the list.
    ''' </summary>
    Public Sub InicializarControl()
        pRegistro = ""
        txtCadena.Text = ""
        dgvProductos.Rows.Clear()
        txtCadena.Focus()
    End Sub

    Private Sub ucBuscarP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvProductos.Rows.Clear()
        txtCadena.Focus()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        BuscarProductos()
    End Sub

    Private Sub txtCadena_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadena.KeyPress
        ' Asc of the typed character is compared with the numeric value of Keys.Enter (13).
        ' Marking it handled stops the box from processing the Enter character itself.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            BuscarProductos()
        End If
    End Sub

    Private Sub BuscarProductos()
        Dim MiConsulta As SqlClient.SqlDataReader
        ' Words are joined by "%", e.g. "tornillo acero" -> "tornillo%acero".
        Dim Criterio As String = Replace(txtCadena.Text.Trim, " ", "%")

        ' The list is emptied before the query, so a search with no results does not leave the
        ' previous results on screen.
        dgvProductos.Rows.Clear()
        Try
            ' Each row read fills the three grid columns in order: product code, description and
            ' bar code, all trimmed.
            MiConsulta = oConsProductos.ConsultaProductosPorProdDescYCodBarSC(pBaseDeDatos, pServidor, Criterio)
            While MiConsulta.Read
                dgvProductos.Rows.Add(New String() {MiConsulta("Producto").ToString.Trim, MiConsulta("Descripcion").ToString.Trim, MiConsulta("Codigo de barras").ToString.Trim})
            End While
            MiConsulta.Close()
        Catch
            ' On a failure, rows read before the error stay in the grid, and focus does not move.
            MsgBox("No se pudieron obtener los registros. Error >" & Err.Description & "<", MsgBoxStyle.Exclamation, "ERROR DE LECTURA")
            Exit Sub
        End Try

        ' With results, focus goes to the grid so that Enter or Insert accepts the highlighted
        ' row. With none, focus returns to the box to retype the words.
        If dgvProductos.Rows.Count > 0 Then
            dgvProductos.Focus()
        Else
            MsgBox("No se encontro información con las palabras solicitadas.", vbExclamation, "LA BUSQUEDA NO ARROJO RESULTADOS")
            txtCadena.Focus()
        End If
    End Sub

    Private Sub dgvProductos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a column header does not accept
        ' anything.
        If e.RowIndex >= 0 Then
            ClicEnBotonAceptar()
        End If
    End Sub

    Private Sub dgvProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductos.KeyDown
        If e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            ClicEnBotonAceptar()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ClicEnBotonAceptar()
    End Sub

    Private Sub ClicEnBotonAceptar()
        ' Set before raising the event so the host can read NumeroDeRegistro; with no row it is "".
        If dgvProductos.CurrentRow Is Nothing Then
            pRegistro = ""
        Else
            ' The cell value is an Object and is assigned to a String here. Option Strict Off
            ' allows this, and it yields the trimmed code stored by BuscarProductos.
            pRegistro = dgvProductos.CurrentRow.Cells(dgv_Producto).Value
        End If
        Dim InfoResultado As New SeleccionTerminadaEventArgs
        InfoResultado.ErrorNumber = SeleccionTerminadaEstatus.SeleccionRealizada
        InfoResultado.Message = "Registro seleccionado."
        RaiseEvent SeleccionTerminada(Me, InfoResultado)
    End Sub

    Private Sub txtCadena_GotFocus(sender As Object, e As EventArgs) Handles txtCadena.GotFocus
        ' The yellow background marks the focused box. SelectAll lets new typing replace the
        ' previous search instead of appending to it.
        txtCadena.BackColor = Color.Yellow
        txtCadena.SelectAll()
    End Sub

    Private Sub txtCadena_LostFocus(sender As Object, e As EventArgs) Handles txtCadena.LostFocus
        txtCadena.BackColor = Color.White
    End Sub
End Class
