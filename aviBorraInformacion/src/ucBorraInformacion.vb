' Searches sales and deletes the ones the user marks. The first Buscar click builds a query,
' optionally limited by a date range. LlenarGrid and MoverDatosDeVentas then fill dgvVentas and
' paint every loaded row yellow. Clicks on the "Seleccionar" column and the select-all checkbox
' toggle rows between yellow and no color, and the back color of column 1 is the only record of
' which rows are selected. Borrar asks twice, deletes each yellow row's Almacen, Caja and
' Operacion from seven tables, paints it red and resets the controls. Servidor and BaseDeDatos
' must be set first, because every query passes pBaseDeDatos and pServidor.
Imports System
Imports System.Data.SqlClient
Public Class ucBorraInformacion
    ''' <summary>
    ''' Replaced by a new instance at the start of each query or delete, so no state carries over
    ''' between calls.
    ''' </summary>
    Dim oClaseGenerica As evdeRia.clsAccesarBdD
    Dim pAlmacen As Integer = 0
    ''' <summary>
    ''' Passed with pServidor to every ConsultaGenericaDeInformacion call; both stay Nothing until
    ''' the host sets the properties.
    ''' </summary>
    Dim pBaseDeDatos As String = Nothing
    Dim pServidor As String = Nothing
    Dim pNombreDeUsuario As String = Nothing
    ''' <summary>
    ''' True while the grid shows search results; btnBuscar uses it to alternate between loading and
    ''' hiding, and ControlesInicio and IniciarControl reset it.
    ''' </summary>
    Dim VerDatos As Boolean = False
    ''' <summary>
    ''' Valor que muestra el Almacen actual
    ''' </summary>
    Public Property KAlmacen As Integer
        Get
            KAlmacen = pAlmacen
        End Get
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property
    ''' <summary>
    ''' Valor que muestra el servidor actual
    ''' </summary>
    Public Property Servidor As String
        Get
            Servidor = pServidor
        End Get
        Set(value As String)
            pServidor = value
        End Set
    End Property
    ''' <summary>
    ''' Valor que muestra la Base de datos actual
    ''' </summary>
    Public Property BaseDeDatos As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property
    ''' <summary>
    ''' Valor que muestra el Usuario de red actual
    ''' </summary>
    Public Property NombreDeUsuario As String
        Get
            NombreDeUsuario = pNombreDeUsuario
        End Get
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property
    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        Dim Respuesta As MsgBoxResult
        ' DefaultButton2 makes No the default in both prompts, so pressing Enter never starts the
        ' deletion.
        Respuesta = MsgBox("En verdad desea borrar los registros seleccionados...?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "BORRAR LOS REGISTROS SELECCIONADOS")
        If Respuesta = MsgBoxResult.Yes Then
            Respuesta = MsgBox("EL PROCESO NO PODRA SER CANCELADO UNA VEZ INICIADO. DESEA CONTINUAR...?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "PROCESAR LA SELECCION")
            If Respuesta = MsgBoxResult.Yes Then
                ' Controls are locked before the loop and restored after it, so the selection
                ' cannot change while rows are being deleted.
                Me.Cursor = Cursors.WaitCursor
                BloquearControles()
                EjecutarProceso()
                ControlesInicio()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Private Sub BloquearControles()
        Me.chkTodosLosRegistros.Enabled = False
        Me.dtpFechaDesde.Enabled = False
        Me.dtpFechaHasta.Enabled = False
        Me.btnBuscar.Enabled = False
        Me.btnBorrar.Enabled = False
        Me.chkTodosLosRegistros.Enabled = False
    End Sub
    ''' <summary>
    ''' Each row costs one progress step whether or not it is deleted, so Maximum = Rows.Count fills
    ''' the bar exactly. For example, with 3 rows where rows 0 and 2 are yellow, two deletions run
    ''' and the bar goes 0 to 3.
    ''' </summary>
    Private Sub EjecutarProceso()
        Dim Almacen As Integer
        Dim Caja As Integer
        Dim Operacion As Long
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = Me.dgvVentas.Rows.Count
        Me.ProgressBar1.Value = 0
        Me.ProgressBar1.Visible = True
        For I As Integer = 0 To Me.dgvVentas.Rows.Count - 1
            ' A row needs both a yellow column 1 and a non-empty Operacion cell; the placeholder
            ' row LlenarGrid adds for an empty result has an empty third cell.
            If Me.dgvVentas.Item(1, I).Style.BackColor = Color.Yellow AndAlso Not String.IsNullOrEmpty(CStr(Me.dgvVentas.Item(2, I).Value)) Then
                ' The cells hold the strings added by MoverDatosDeVentas, so these assignments
                ' depend on implicit string-to-number conversion.
                Almacen = Me.dgvVentas.Item(0, I).Value
                Caja = Me.dgvVentas.Item(1, I).Value
                Operacion = Me.dgvVentas.Item(2, I).Value
                BorrarRegistroSolicitado(Almacen, Caja, Operacion)
                ' Red is not yellow, so this loop's test does not match a row that was already
                ' deleted.
                PintaRenglonBorrado(I)
            End If
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            Me.ProgressBar1.Refresh()
        Next
        Me.ProgressBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Runs one DELETE per table for the same key, with the AVI028V02 and AVI028V01 sale tables
    ''' last. Each statement is a separate call, so a failure partway leaves the earlier tables
    ''' already deleted.
    ''' </summary>
    Private Sub BorrarRegistroSolicitado(Almacen As Integer, Caja As Integer, Operacion As Long)
        Dim Consulta As String
        oClaseGenerica = New evdeRia.clsAccesarBdD
        ' The numbers are concatenated as literals: Almacen 3, Caja 1, Operacion 1520 gives "...
        ' where Almacen = 3 and Caja = 1 and operacion = 1520".
        Consulta = "Delete from AVI044COB where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        ' A DELETE returns no rows, so the returned reader is closed at once, before the next
        ' statement.
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI043CXC where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI025DOC where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI025PAG where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI028IRT where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI028V02 where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
        Consulta = "Delete from AVI028V01 where Almacen = " & Almacen & " and Caja = " & Caja & " and operacion = " & Operacion
        Me.oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Consulta).Close()
    End Sub
    ''' <summary>
    ''' Unlike IniciarControl, this re-applies the date pickers' state from the checkbox, because
    ''' BloquearControles disabled them. Hiding the grid forces a fresh search.
    ''' </summary>
    Private Sub ControlesInicio()
        Me.chkTodosLosRegistros.Enabled = True
        HabilitaFechas(Not Me.chkTodosLosRegistros.Checked)
        Me.ProgressBar1.Visible = False
        Me.dgvVentas.Visible = False
        Me.chkSeleccionarTodo.Enabled = False
        Me.btnBorrar.Enabled = False
        Me.VerDatos = False
        Me.btnBuscar.Enabled = True
    End Sub
    ''' <summary>
    ''' Inicia el control
    ''' </summary>
    Public Sub IniciarControl()
        ' Also runs after the all-records checkbox changes, so results from the old filter cannot
        ' be deleted under the new one.
        Me.chkTodosLosRegistros.Enabled = True
        Me.ProgressBar1.Visible = False
        Me.dgvVentas.Visible = False
        Me.chkSeleccionarTodo.Enabled = False
        Me.btnBorrar.Enabled = False
        Me.VerDatos = False
        Me.btnBuscar.Enabled = True
    End Sub
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim rsVentas As SqlDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        If Not Me.VerDatos Then
            Me.VerDatos = True
            Me.dgvVentas.Visible = True
            ' ObtieneInformacion fills the reader by reference; LlenarGrid consumes it, and it is
            ' closed on both of its paths.
            ObtieneInformacion(rsVentas)
            LlenarGrid(rsVentas)
            Me.chkSeleccionarTodo.Enabled = True
            Me.btnBorrar.Enabled = True
        Else
            If Me.VerDatos Then
                Me.VerDatos = False
                Me.dgvVentas.Visible = False
                Me.chkSeleccionarTodo.Enabled = False
                Me.btnBorrar.Enabled = False
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Joins AVI028V01 with AVI028V02 and with the AVI025PAG row whose Consecutivo is 0, keeping
    ''' only sales with Venta a credito and Numero de Factura equal to 0. Distinct folds the repeats
    ''' that the V2 join produces. Saldo = Total a pagar - (Total pagado - Cambio entregado), so 100
    ''' - (150 - 50) = 0.
    ''' </summary>
    Private Sub ObtieneInformacion(ByRef rsVentas As SqlDataReader)
        Dim Seleccion As String = ""
        Dim IniSeleccion As String = ""
        Dim FINSeleccion As String = ""
        Dim Condicion As String = ""
        Dim IntruccionOrderBy As String = ""
        oClaseGenerica = New evdeRia.clsAccesarBdD
        IniSeleccion = "select  Distinct V1.Almacen, V1.Caja, V1.Operacion, V1.[Fecha de venta], V1.[Hora de venta], P.[Total a pagar], P.[Total pagado], P.[Cambio entregado], P.[Total a pagar] - (P.[Total pagado] - P.[Cambio entregado]) as Saldo "
        FINSeleccion = "from    AVI028V01 V1 inner join AVI028V02 V2 " & _
                "on  V1.Almacen = V2.Almacen And V1.Caja = V2.Caja And V1.Operacion = V2.Operacion And V1.[Venta a credito] = 0 And V1.[Numero de Factura] = 0 " & _
                "inner join AVI025PAG P on  V1.Almacen = P.Almacen And V1.Caja = P.Caja And V1.Operacion = P.Operacion And V1.[Venta a credito] = 0 And P.Consecutivo = 0 "
        If Me.chkTodosLosRegistros.Checked Then
            Condicion = ""
        Else
            ' Both bounds are inclusive and take only the date part of the pickers; when all
            ' records are wanted, no Where clause is added.
            Condicion = "Where Fecha >= '" & Format(Me.dtpFechaDesde.Value, "yyyy/MM/dd") & "' and Fecha <= '" & Format(Me.dtpFechaHasta.Value, "yyyy/MM/dd") & "' "
        End If
        ' Within each Almacen and Caja, the newest sale comes first.
        IntruccionOrderBy = "Order by V1.Almacen, V1.Caja, V1.[Fecha de venta] desc, V1.[Hora de venta] desc "
        Seleccion = IniSeleccion & FINSeleccion & Condicion & IntruccionOrderBy
        rsVentas = oClaseGenerica.ConsultaGenericaDeInformacion(Me.pBaseDeDatos, Me.pServidor, Seleccion)
    End Sub
    ''' <summary>
    ''' Clears the rows first, so repeated searches never add up. An empty result gets a single
    ''' placeholder row and the reader is closed here; otherwise MoverDatosDeVentas reads and closes
    ''' it.
    ''' </summary>
    Private Sub LlenarGrid(rsVentas As SqlDataReader)
        Me.Cursor = Cursors.WaitCursor
        Me.dgvVentas.Visible = False
        Me.dgvVentas.Rows.Clear()
        If rsVentas.HasRows Then
            MoverDatosDeVentas(rsVentas)
        Else
            Me.dgvVentas.Rows.Add(New String() {0, Format(0, "##0.00"), "", Format(0, "##0.000")})
            rsVentas.Close()
        End If
        Me.dgvVentas.Visible = True
        Me.Cursor = Cursors.Default
        Me.dgvVentas.Visible = True
    End Sub
    ''' <summary>
    ''' Each record becomes a row of strings. Amounts are formatted with the currency pattern, so
    ''' 1234.5 shows as "$1,234.50". Each new row is painted yellow, so everything loaded starts out
    ''' selected.
    ''' </summary>
    Private Sub MoverDatosDeVentas(rsVentas As SqlDataReader)
        Me.Cursor = Cursors.WaitCursor
        Me.dgvVentas.Visible = False
        ' Without the new-record row, RowCount - 1 below is the row just added, also on the first search.
        Me.dgvVentas.AllowUserToAddRows = False
        If rsVentas.HasRows Then
            Do While rsVentas.Read
                Me.dgvVentas.Rows.Add(New String() {rsVentas.Item("Almacen"),
                                      rsVentas.Item("Caja"),
                                      rsVentas.Item("Operacion"),
                                      rsVentas.Item("Fecha de venta"),
                                      rsVentas.Item("Hora de venta"),
                                      Format(rsVentas.Item("Total a pagar"), "$###,###,###,##0.00"),
                                      Format(rsVentas.Item("Total pagado"), "$###,###,###,##0.00"),
                                      Format(rsVentas.Item("Cambio entregado"), "$###,###,###,##0.00"),
                                      Format(rsVentas.Item("Saldo"), "$###,###,###,##0.00")})
                PintaRenglon(Me.dgvVentas.RowCount - 1)
            Loop
            rsVentas.Close()
        End If
        Me.dgvVentas.Visible = True
        Me.dgvVentas.AllowUserToAddRows = False
        Me.dgvVentas.AllowUserToDeleteRows = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub dgvVentas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.CellClick
        Dim Renglon As Integer = 0
        ' Header clicks come with a negative index and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            Renglon = e.RowIndex
            If Me.dgvVentas.Columns(e.ColumnIndex).Name = "Seleccionar" Then
                ' The test reads column 1, the same cell EjecutarProceso checks. An unpainted row
                ' becomes yellow; a yellow or red one is cleared.
                If Me.dgvVentas.Item(1, Renglon).Style.BackColor = Color.Empty Then
                    PintaRenglon(Renglon)
                Else
                    DespintaRenglon(Renglon)
                End If
            End If
        End If
    End Sub

    Private Sub chkTodosLosRegistros_CheckedChanged(sender As Object, e As EventArgs) Handles chkTodosLosRegistros.CheckedChanged
        ' The label shows "Si" or "No", and the date range is editable only when not all records
        ' are requested.
        If Me.chkTodosLosRegistros.Checked Then
            Me.chkTodosLosRegistros.Text = "Si"
            HabilitaFechas(False)
        Else
            Me.chkTodosLosRegistros.Text = "No"
            HabilitaFechas(True)
        End If
        IniciarControl()
    End Sub
    Private Sub HabilitaFechas(Habilitar As Boolean)
        Me.dtpFechaDesde.Enabled = Habilitar
        Me.dtpFechaHasta.Enabled = Habilitar
    End Sub

    Private Sub chkSeleccionarTodo_CheckedChanged(sender As Object, e As EventArgs) Handles chkSeleccionarTodo.CheckedChanged
        Me.ProgressBar1.Minimum = 0
        ' Values are set to row indexes, so the last index fills the bar.
        Me.ProgressBar1.Maximum = Me.dgvVentas.Rows.Count - 1
        Me.ProgressBar1.Visible = True
        ' Paints or clears every row at once, overriding any selection made by clicking.
        If chkSeleccionarTodo.Checked Then
            For I As Integer = 0 To Me.dgvVentas.Rows.Count - 1
                PintaRenglon(I)
                Me.ProgressBar1.Value = I
            Next
        Else
            For I As Integer = 0 To Me.dgvVentas.Rows.Count - 1
                DespintaRenglon(I)
                Me.ProgressBar1.Value = I
            Next
        End If
        Me.ProgressBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Every column is painted, including column 1, which the selection tests read.
    ''' </summary>
    Private Sub PintaRenglon(Renglon As Integer)
        For I As Integer = 0 To Me.dgvVentas.Columns.Count - 1
            Me.dgvVentas.Item(I, Renglon).Style.BackColor = Color.Yellow
        Next
    End Sub
    ''' <summary>
    ''' Red marks a row whose records were deleted in this pass.
    ''' </summary>
    Private Sub PintaRenglonBorrado(Renglon As Integer)
        For I As Integer = 0 To Me.dgvVentas.Columns.Count - 1
            Me.dgvVentas.Item(I, Renglon).Style.BackColor = Color.Red
        Next
    End Sub
    ''' <summary>
    ''' Color.Empty is the unselected value that dgvVentas_CellClick tests for.
    ''' </summary>
    Private Sub DespintaRenglon(Renglon As Integer)
        For I As Integer = 0 To Me.dgvVentas.Columns.Count - 1
            Me.dgvVentas.Item(I, Renglon).Style.BackColor = Color.Empty
        Next
    End Sub


End Class
