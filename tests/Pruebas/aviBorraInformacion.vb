''' <summary>
''' Borrar información de ventas (aviBorraInformacion.ucBorraInformacion): lista las ventas de contado
''' sin factura y borra las marcadas de las siete tablas de la venta.
''' </summary>
Public Class PruebasBorraInformacion

    ''' <summary>
    ''' Filas returns its counts in this order. In {1,1,1,1,1,2,1}, the 2 is AVI028V02, which holds
    ''' two detail rows for each sale.
    ''' </summary>
    Private Shared ReadOnly Tablas As String() = {"AVI044COB", "AVI043CXC", "AVI025DOC", "AVI025PAG", "AVI028IRT", "AVI028V02", "AVI028V01"}

    Private Shared Function Conexion() As SqlConnection
        Dim Ajustes = Configuration.ConfigurationManager.AppSettings
        Dim cnn As New SqlConnection("Data Source=" & Ajustes("Servidor") & ";Initial Catalog=" & Ajustes("BaseDeDatos") &
                                     ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL") & ";Pooling=false")
        cnn.Open()
        Return cnn
    End Function

    ''' <summary>Una venta en Almacen con su detalle (dos renglones), su pago y una fila en cada tabla que se borra.</summary>
    Private Shared Sub Venta(Almacen As Integer, Operacion As Long, Fecha As String, Optional Credito As Boolean = False, Optional Factura As Long = 0)
        Using cnn = Conexion()
            ' The statements run in list order on one connection. The AVI044COB insert copies
            ' Credito from the AVI043CXC row inserted just before it, so that order must stay.
            For Each Texto As String In {"INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], [Venta a credito], [Numero de Factura]) VALUES (@A, 1, @O, @F, '10:00:00', @C, @N)",
                             "INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Fecha) VALUES (@A, 1, @O, 1, @F), (@A, 1, @O, 2, @F)",
                             "INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], [Cambio entregado]) VALUES (@A, 1, @O, 0, 100, 150, 50)",
                             "INSERT INTO AVI028IRT (Almacen, Caja, Operacion) VALUES (@A, 1, @O)",
                             "INSERT INTO AVI025DOC (Almacen, Caja, Operacion) VALUES (@A, 1, @O)",
                             "INSERT INTO AVI043CXC (Almacen, Caja, Operacion) VALUES (@A, 1, @O)",
                             "INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito) SELECT @A, 1, @O, Credito FROM AVI043CXC WHERE Almacen = @A AND Caja = 1 AND Operacion = @O"}
                Using cmd As New SqlCommand(Texto, cnn)
                    cmd.Parameters.AddWithValue("@A", Almacen)
                    cmd.Parameters.AddWithValue("@O", Operacion)
                    cmd.Parameters.AddWithValue("@F", Fecha)
                    cmd.Parameters.AddWithValue("@C", Credito)
                    ' Every statement gets all five parameters, whether or not its text uses them.
                    ' Factura defaults to 0; the test that passes 77 expects that sale to be left
                    ' out of the list.
                    cmd.Parameters.AddWithValue("@N", Factura)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Cuántas filas de la operación quedan en cada una de las siete tablas.</summary>
    Private Shared Function Filas(Almacen As Integer, Operacion As Long) As Integer()
        Using cnn = Conexion()
            ' Only Almacen and Operacion are filtered, not Caja. Each query reuses the same open
            ' connection before it is disposed.
            Return Tablas.Select(Function(t)
                                     Using cmd As New SqlCommand("SELECT COUNT(*) FROM " & t & " WHERE Almacen = @A AND Operacion = @O", cnn)
                                         cmd.Parameters.AddWithValue("@A", Almacen)
                                         cmd.Parameters.AddWithValue("@O", Operacion)
                                         Return CInt(cmd.ExecuteScalar())
                                     End Using
                                 End Function).ToArray()
        End Using
    End Function

    ''' <summary>Renglones de la lista del almacén: operación y si está marcada (amarilla).</summary>
    Private Shared Function Renglones(uc As Control, Almacen As Integer) As List(Of String)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvVentas")
        ' Only rows whose first cell equals the store are kept. Each becomes the operation, then
        ' "*" if cell 1 is yellow, then a space and cell 8, e.g. "1* $0.00".
        Return dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(0).Value) = CStr(Almacen)) _
                  .Select(Function(r) CStr(r.Cells(2).Value) & If(r.Cells(1).Style.BackColor = Color.Yellow, "*", "") & " " & CStr(r.Cells(8).Value)).ToList()
    End Function

    Private Shared Sub PulsarSeleccionar(uc As Control, Almacen As Integer, Operacion As Long)
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvVentas")
        Dim r = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(x) CStr(x.Cells(0).Value) = CStr(Almacen) AndAlso CStr(x.Cells(2).Value) = CStr(Operacion))
        ' OnCellClick is protected, so it is invoked by reflection with the Seleccionar column and
        ' the row's index. This raises the grid's CellClick without any mouse messages.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {New DataGridViewCellEventArgs(dgv.Columns("Seleccionar").Index, r.Index)})
    End Sub

    <Fact>
    Public Sub BuscarTodosListaSoloVentasDeContadoSinFacturaYMarcadas()
        ' Each test uses its own store number, so Renglones and Filas see only that test's sales.
        Venta(291, 1, "2024/05/01")
        Venta(291, 2, "2024/05/02", Credito:=True)
        Venta(291, 3, "2024/05/03", Factura:=77)
        Dim uc = AbrirDesdeElMenu("Ventas", "Borrar información de ventas")
        Ctl(Of CheckBox)(uc, "chkTodosLosRegistros").Checked = True
        Pulsar(uc, "btnBuscar")
        ' Una sola fila por venta aunque tenga dos renglones de detalle; ya marcada desde la primera búsqueda.
        Assert.Equal({"1* $0.00"}, Renglones(uc, 291))
        ' Buscar otra vez oculta la lista.
        Pulsar(uc, "btnBuscar")
        Assert.False(Ctl(Of DataGridView)(uc, "dgvVentas").Visible)
        Assert.False(Ctl(Of Button)(uc, "btnBorrar").Enabled)
    End Sub

    <Fact>
    Public Sub BuscarPorFechasIncluyeAmbosExtremos()
        Venta(292, 1, "2019/03/09")
        Venta(292, 2, "2019/03/10")
        Venta(292, 3, "2019/03/12")
        Venta(292, 4, "2019/03/13")
        Dim uc = AbrirDesdeElMenu("Ventas", "Borrar información de ventas")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = New Date(2019, 3, 10)
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = New Date(2019, 3, 12)
        Pulsar(uc, "btnBuscar")
        ' Both end dates are included (10 and 12) and days 9 and 13 are left out, with the newer
        ' sale listed first.
        Assert.Equal({"3* $0.00", "2* $0.00"}, Renglones(uc, 292))
    End Sub

    <Fact>
    Public Sub BorrarQuitaDeLasSieteTablasSoloLasVentasMarcadas()
        ' Treinta y nueve ventas marcadas y una sin marcar: cada una se borra con siete instrucciones.
        For Operacion = 1 To 40 : Venta(293, Operacion, "2024/07/01") : Next
        Dim uc = AbrirDesdeElMenu("Ventas", "Borrar información de ventas")
        Ctl(Of CheckBox)(uc, "chkTodosLosRegistros").Checked = True
        Pulsar(uc, "btnBuscar")
        ' Desmarcar todo (marcar y desmarcar "Seleccionar todo") y marcar solo las operaciones 2 a 40.
        Ctl(Of CheckBox)(uc, "chkSeleccionarTodo").Checked = True
        Ctl(Of CheckBox)(uc, "chkSeleccionarTodo").Checked = False
        ' Each simulated click toggles one row, so after clearing everything exactly operations 2
        ' to 40 are marked.
        For Operacion = 2 To 40 : PulsarSeleccionar(uc, 293, Operacion) : Next
        Assert.Equal("1 $0.00", Renglones(uc, 293).Single(Function(r) Not r.Contains("*")))

        ' Un "No" en la segunda confirmación no borra nada.
        Respuestas.Enqueue(DialogResult.Yes) : Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.Equal({1, 1, 1, 1, 1, 2, 1}, Filas(293, 2))

        Pulsar(uc, "btnBorrar")
        Assert.Equal({"En verdad desea borrar los registros seleccionados...?", "EL PROCESO NO PODRA SER CANCELADO UNA VEZ INICIADO. DESEA CONTINUAR...?",
                      "En verdad desea borrar los registros seleccionados...?", "EL PROCESO NO PODRA SER CANCELADO UNA VEZ INICIADO. DESEA CONTINUAR...?"}, Mensajes)
        For Operacion = 2 To 40 : Assert.Equal({0, 0, 0, 0, 0, 0, 0}, Filas(293, Operacion)) : Next
        ' Operation 1, left unmarked, keeps every row, including both detail rows.
        Assert.Equal({1, 1, 1, 1, 1, 2, 1}, Filas(293, 1))
        Assert.False(Ctl(Of DataGridView)(uc, "dgvVentas").Visible)
    End Sub

    <Fact>
    Public Sub BorrarSinVentasEnLasFechasNoFallaYDejaLasFechasDisponibles()
        Dim uc = AbrirDesdeElMenu("Ventas", "Borrar información de ventas")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = New Date(1990, 1, 1)
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = New Date(1990, 1, 2)
        Pulsar(uc, "btnBuscar")
        ' Sin ventas la lista muestra un renglón vacío; marcarlo con "Seleccionar todo" y borrar.
        Ctl(Of CheckBox)(uc, "chkSeleccionarTodo").Checked = True
        Pulsar(uc, "btnBorrar")
        ' Borrar with no sales in the range must still turn the date pickers and Buscar back on.
        Assert.True(Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Enabled)
        Assert.True(Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Enabled)
        Assert.True(Ctl(Of Button)(uc, "btnBuscar").Enabled)
    End Sub
End Class
