' A user control for picking a quotation: the operator can filter by salesperson, customer and a
' date range, sees up to 100 matching quotations in a grid, and accepts one, which raises
' SeleccionTerminada. The host must set Servidor and BaseDeDatos before calling InicializarControl
' or searching, because every query reads those two properties. Moving through the grid copies the
' current row's quotation number into txtRegistro. Accepting copies that text into pRegistro,
' which NumeroDeRegistro exposes. Leaving or disposing the control without accepting clears
' pRegistro.
Imports System.Data.SqlClient
Imports C1.Win.C1List
Imports evdeRia
Imports C1.Win.C1FlexGrid

Public Class ucBuscarCotizacion
    Public Event SeleccionTerminada(Sender As Object, e As SeleccionTerminadaEventArgs)

    Private pServidor As String
    Private pBaseDeDatos As String
    Private pNombreDeUsuario As String
    Private pRegistro As String
    ''' <summary>
    ''' LlenarCombo fills these arrays alongside cboVendedor and cboCliente, so a combo's
    ''' SelectedIndex is also the index of that entry's numeric ID here.
    ''' </summary>
    Private ArrVendedor() As Integer
    Private ArrCliente() As Integer
    Private cVendedor As String = ""
    Private cCliente As String = ""
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oConsGenerica As New clsAccesarBdD
    Dim oMantVendedores As New clsMantVendedores
    Dim oConsClientes As New clsConsClientes

    ''' <summary>
    ''' Only btnAceptar_Click sets this to True, and Load resets it. The Leave handler uses it to
    ''' decide whether to keep pRegistro.
    ''' </summary>
    Private ClicEnAceptar As Boolean = False
    Private ColActual As Integer = 0
    Private RowActual As Integer = 0

    ''' <summary>
    ''' Grid column indexes. gc_Columnas also sizes the blank row array in BuscarRegistros, and
    ''' because VB arrays are declared by upper bound, that array has six elements, indexes 0
    ''' through 5.
    ''' </summary>
    Const gc_Cotizacion As Integer = 0
    Const gc_Fecha As Integer = 1
    Const gc_Valor As Integer = 2
    Const gc_Cliente As Integer = 3
    Const gc_Vendedor As Integer = 4
    Const gc_Columnas As Integer = 5

    ''' <summary>
    ''' Disposal runs the same check as Leave, so a selection that was never accepted is not kept.
    ''' </summary>
    Private Sub ucBuscarCotizacion_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ucBuscarCotizacion_Leave(sender, e)
    End Sub

    ''' <summary>
    ''' Without an accept, NumeroDeRegistro returns an empty string after focus leaves the control.
    ''' </summary>
    Private Sub ucBuscarCotizacion_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        If (ClicEnAceptar = False) Then
            pRegistro = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads only the salesperson list here. The customer list loads the first time chbCliente is
    ''' checked. Both filters start off and both date pickers start at the current date and time.
    ''' </summary>
    Public Sub InicializarControl()
        Dim MiConsulta As SqlDataReader = Nothing

        MiConsulta = oMantVendedores.ConsultaVendedores(BaseDeDatos, Servidor)
        oProcGenerales.LlenarCombo(cboVendedor, ArrVendedor, MiConsulta, "Vendedor", "Nombre")
        MiConsulta.Close()

        chbVendedor.Checked = False
        chbCliente.Checked = False

        cboVendedor.Enabled = False
        cboCliente.Enabled = False

        cboVendedor.Text = Nothing
        cboCliente.Text = Nothing

        dtpFecDsd.Value = Now
        dtpFecHst.Value = Now
    End Sub

    Private Sub ucBuscarCotizacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClicEnAceptar = False
        txtRegistro.Text = ""
    End Sub

    Private Sub chbVendedor_CheckedChanged(sender As Object, e As EventArgs) Handles chbVendedor.CheckedChanged
        If chbVendedor.CheckState = CheckState.Unchecked Then
            cboVendedor.Text = Nothing
        End If

        ' The CheckState converts to Boolean: Unchecked (0) disables the combo and Checked (1)
        ' enables it.
        cboVendedor.Enabled = chbVendedor.CheckState
    End Sub

    Private Sub chbCliente_CheckedChanged(sender As Object, e As EventArgs) Handles chbCliente.CheckedChanged
        Dim MiConsulta As SqlDataReader = Nothing

        If chbCliente.CheckState = CheckState.Unchecked Then
            cboCliente.Text = Nothing
        Else
            ' The customer list loads once, on the first check while the combo is empty, and later
            ' toggles reuse it. Refresh paints the loading label before the blocking query runs.
            ' The Finally block restores the combo, the label and the cursor even if the query
            ' throws.
            If cboCliente.ListCount = 0 Then
                Cursor = Cursors.WaitCursor
                cboCliente.Visible = False
                lblCargando.Visible = True
                Me.Refresh()

                Try
                    MiConsulta = oConsClientes.ConsultaClientesPorNombre(BaseDeDatos, Servidor)
                    oProcGenerales.LlenarCombo(cboCliente, ArrCliente, MiConsulta, "Cliente", "Nombre")
                    MiConsulta.Close()
                Finally
                    cboCliente.Visible = True
                    lblCargando.Visible = False
                    Cursor = Cursors.Default
                End Try
            End If
        End If

        cboCliente.Enabled = chbCliente.CheckState
    End Sub

    ''' <summary>
    ''' The grid's Enter, Insert and double-click handlers also call this, passing their own event
    ''' arguments. pRegistro takes whatever txtRegistro holds at that moment.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ClicEnAceptar = True
        pRegistro = txtRegistro.Text
        Dim InfoResultado As New SeleccionTerminadaEventArgs

        InfoResultado.ErrorNumber = SeleccionTerminadaEstatus.SeleccionRealizada
        InfoResultado.Message = "Registro seleccionado."

        RaiseEvent SeleccionTerminada(Me, InfoResultado)
    End Sub

    Private Sub btnBuscarCotizaciones_Click(sender As Object, e As EventArgs) Handles btnBuscarCotizaciones.Click
        BuscarRegistros()
    End Sub

    ''' <summary>
    ''' Records the row and column of a cell whose content changed. RowColChange keeps the same two
    ''' fields current as the cursor moves.
    ''' </summary>
    Private Sub fgCotizaciones_CellChanged(sender As Object, e As RowColEventArgs) Handles fgCotizaciones.CellChanged
        RowActual = e.Row
        ColActual = e.Col
    End Sub

    Private Sub fgCotizaciones_KeyDown(sender As Object, e As KeyEventArgs) Handles fgCotizaciones.KeyDown
        If e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Enter Then
            btnAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub fgCotizaciones_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles fgCotizaciones.MouseDoubleClick
        btnAceptar_Click(sender, e)
    End Sub

    Private Sub LimpiarSeleccionVendedor()
        cboVendedor.Text = ""
        chbVendedor.CheckState = CheckState.Unchecked
        cboVendedor.Enabled = False
    End Sub

    Private Sub LimpiarSeleccionCliente()
        cboCliente.Text = ""
        chbCliente.CheckState = CheckState.Unchecked
        cboCliente.Enabled = False
    End Sub

    Private Sub BuscarRegistros()
        Dim MiInstruccion As String = ""
        Dim Registro(gc_Columnas) As String
        Dim MiConsulta As SqlDataReader = Nothing
        Dim cFiltroAdicional1 As String = ""
        Dim cFiltroAdicional2 As String = ""
        Dim MiVendedor As Integer = 0
        Dim MiCliente As Integer = 0

        ' Keeps only row 0, the header, so each search replaces the previous results.
        fgCotizaciones.Rows.Count = 1

        ' An unselected combo gives ID 0, but a filter clause is added only when its box is
        ' checked and an item is selected. For example, if the salesperson box is checked,
        ' SelectedIndex is 2 and ArrVendedor(2) is 15, the query gains " And Vendedor = 15 ".
        If (cboVendedor.SelectedIndex < 0) Then
            MiVendedor = 0
        Else
            MiVendedor = ArrVendedor(cboVendedor.SelectedIndex)
        End If

        If (cboCliente.SelectedIndex < 0) Then
            MiCliente = 0
        Else
            MiCliente = ArrCliente(cboCliente.SelectedIndex)
        End If

        cFiltroAdicional1 = cFiltroAdicional1 + IIf(chbVendedor.Checked = True, IIf(cboVendedor.SelectedIndex < 0, "", " And Vendedor = " & MiVendedor & " "), "")
        cFiltroAdicional1 = cFiltroAdicional1 + IIf(chbCliente.Checked = True, IIf(cboCliente.SelectedIndex < 0, "", " And Cliente = " & MiCliente & " "), "")

        ' The date filter compares Fecha with each picker's displayed Text as a quoted literal,
        ' and both bounds are inclusive. The date pickers' own Enabled state plays no part here;
        ' only chbUtilizarFechas decides.
        cFiltroAdicional1 = cFiltroAdicional1 + IIf(chbUtilizarFechas.Checked = True, " And Fecha >= '" & dtpFecDsd.Text & "' ", "")
        cFiltroAdicional1 = cFiltroAdicional1 + IIf(chbUtilizarFechas.Checked = True, " And Fecha <= '" & dtpFecHst.Text & "' ", "")

        Try
            ' The query drops cancelled operations, removes duplicate rows and returns at most
            ' 100, ordered by date and then by operation number.
            MiInstruccion = "Select DISTINCT Top 100 Operacion, [Fecha de cotizacion]," _
                            & " [Global de importe de cotizacion]," _
                            & " [Total de impuestos retenidos]," _
                            & " [Total de impuestos trasladados], Nombre, [Nombre del vendedor] from sp_CotizacionesYCotizacionesDetalleDatosCompletos where [Operacion cancelada] = 0 " _
                            + cFiltroAdicional1 _
                            + " Order by [Fecha de cotizacion], Operacion"

            MiConsulta = oConsGenerica.ConsultaGenericaDeInformacion(BaseDeDatos, Servidor, MiInstruccion)
            If MiConsulta.HasRows Then
                With fgCotizaciones
                    While MiConsulta.Read
                        fgCotizaciones.AddItem(Registro)
                        fgCotizaciones(fgCotizaciones.Rows.Count - 1, gc_Cotizacion) = MiConsulta("Operacion")
                        fgCotizaciones(fgCotizaciones.Rows.Count - 1, gc_Fecha) = MiConsulta("Fecha de cotizacion")
                        ' The Value column adds three amounts and formats the sum. For example,
                        ' 1000 + 0 + 160 is shown as "$1,160.00".
                        fgCotizaciones(fgCotizaciones.Rows.Count - 1, gc_Valor) = Format(MiConsulta("Global de importe de cotizacion") + MiConsulta("Total de impuestos retenidos") + MiConsulta("Total de impuestos trasladados"), "$###,###,###,##0.00")
                        fgCotizaciones(fgCotizaciones.Rows.Count - 1, gc_Cliente) = MiConsulta("Nombre").ToString
                        fgCotizaciones(fgCotizaciones.Rows.Count - 1, gc_Vendedor) = MiConsulta("Nombre del vendedor").ToString
                    End While
                    fgCotizaciones.AutoSizeCols()
                    ' Puts the cursor on the first data row. txtRegistro then takes the quotation
                    ' number at RowActual, the row last recorded by the grid's change handlers.
                    fgCotizaciones.Row = 1
                    fgCotizaciones.Col = 1
                    txtRegistro.Text = fgCotizaciones(RowActual, gc_Cotizacion)
                    If MiConsulta.HasRows Then
                        MiConsulta.Close()
                        fgCotizaciones.Enabled = True
                    Else
                        fgCotizaciones.Enabled = False
                    End If
                End With
            Else
                txtRegistro.Text = ""
                MsgBox("No existen registros que cumplan el criterio de busqueda asignado.", MsgBoxStyle.Exclamation, "NO SE ENCONTRO INFORMACION")
            End If
        Catch
            MsgBox("No se pudieron obtener los registros. Error >" & Err.Description & "<", MsgBoxStyle.Exclamation, "ERROR DE LECTURA")
        Finally
            If MiConsulta IsNot Nothing AndAlso Not MiConsulta.IsClosed Then
                MiConsulta.Close()
            End If
        End Try
    End Sub

    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the quotation number captured at acceptance, or an empty string once focus leaves
    ''' without an accept.
    ''' </summary>
    Public ReadOnly Property NumeroDeRegistro() As String
        Get
            Return pRegistro
        End Get
    End Property

    ''' <summary>
    ''' The checkbox caption switches between "Si" and "No", and the date pickers can be edited only
    ''' while it is checked.
    ''' </summary>
    Private Sub chbUtilizarFechas_CheckedChanged(sender As Object, e As EventArgs) Handles chbUtilizarFechas.CheckedChanged
        If chbUtilizarFechas.Checked Then
            chbUtilizarFechas.Text = "Si"

            dtpFecDsd.Enabled = True
            dtpFecHst.Enabled = True
        Else
            chbUtilizarFechas.Text = "No"

            dtpFecDsd.Enabled = False
            dtpFecHst.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fixed offsets keep the grid filling the space below the filter area and the accept button
    ''' across the bottom edge.
    ''' </summary>
    Private Sub ucBuscarCotizacion_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        fgCotizaciones.Height = Me.Height - 153
        fgCotizaciones.Width = Me.Width - 3

        btnAceptar.Top = Me.Height - 47
        btnAceptar.Left = fgCotizaciones.Left
        btnAceptar.Width = Me.Width - 3
    End Sub

    ''' <summary>
    ''' Each cursor move puts the quotation number from column 0 of the current row into
    ''' txtRegistro, ready for acceptance.
    ''' </summary>
    Private Sub fgCotizaciones_RowColChange(sender As Object, e As EventArgs) Handles fgCotizaciones.RowColChange
        RowActual = fgCotizaciones.Row
        ColActual = fgCotizaciones.Col

        txtRegistro.Text = fgCotizaciones(RowActual, gc_Cotizacion)
    End Sub
End Class
