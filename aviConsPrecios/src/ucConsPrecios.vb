' Provides a price-lookup control: the host sets connection and store values through write-only
' properties, then calls InicializarControl. That call loads the currency tables and resets the
' embedded price-capture control. Typing a product code and pressing Enter, or picking one with
' F2, queries a web service. A found product enables price capture and starts Timer1. After enough
' ticks the timer clears the screen again, so a looked-up price stays visible only for a limited
' time.
Imports clsBuscarP
Imports evdeRia
Imports clsProcGenerales

Public Class ucConsPrecios

    Public Event btnSalirClick()

    ''' <summary>
    ''' Currency type codes, filled in row order by LlenarComboTdMDS.
    ''' </summary>
    Private ArrTipoDeMoneda() As Integer
    ''' <summary>
    ''' Exchange rates read from the "Valor de cambio" column, kept at the same index as
    ''' ArrTipoDeMoneda and handed to UcCapturarPrecios1.
    ''' </summary>
    Private ArrTdMV() As Decimal
    ''' <summary>
    ''' Purchase exchange rates from "Valor de cambio compra", at the same indexes as ArrTdMV.
    ''' </summary>
    Private ArrTdMC() As Decimal
    ''' <summary>
    ''' Counts Timer1 ticks since the last successful lookup and drives ProgressBar1.
    ''' </summary>
    Private tContadorDeSegundos As Integer

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property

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

    Public WriteOnly Property Usuario() As String
        Set(ByVal value As String)
            pUsuario = value
        End Set
    End Property

    Public WriteOnly Property Password() As String
        Set(ByVal value As String)
            pPassword = value
        End Set
    End Property

    Public WriteOnly Property WSLocal() As Boolean
        Set(ByVal value As Boolean)
            pWSLocal = value
        End Set
    End Property

    ''' <summary>
    ''' Must run after the properties are set, because the data query and UcCapturarPrecios1 both
    ''' use pBaseDeDatos and pServidor. It stops any running countdown first, so a reinitialised
    ''' control never clears itself from an earlier lookup.
    ''' </summary>
    Public Sub InicializarControl()
        'Ajusta las propiedades del control
        Me.Cursor = Cursors.WaitCursor
        Dim dsData As DataSet = Nothing
        Dim Combo As ComboBox = Nothing

        Timer1.Enabled = False
        ProgressBar1.Value = 0
        tContadorDeSegundos = 0

        'Traer los datos generales
        dsData = oMantProductos.DSDatosGeneralesYCombosDeProductos(pBaseDeDatos, pServidor)

        'Llena los combos necesarios
        LlenarComboTdMDS(Combo, ArrTipoDeMoneda, ArrTdMC, ArrTdMV, dsData)

        ' The capture control gets the shared rate arrays and neutral values: no product, zero
        ' prices and discounts, one list, and saving turned off. It stays disabled until a product
        ' is found.
        UcCapturarPrecios1.Servidor = pServidor
        UcCapturarPrecios1.BaseDeDatos = pBaseDeDatos
        UcCapturarPrecios1.Producto = ""
        UcCapturarPrecios1.ArrTdMC = ArrTdMC
        UcCapturarPrecios1.ArrTdMV = ArrTdMV
        UcCapturarPrecios1.TipoDeMoneda = CStr(0)
        UcCapturarPrecios1.PrecioDeLista = 0
        UcCapturarPrecios1.Descuento1 = 0
        UcCapturarPrecios1.Descuento2 = 0
        UcCapturarPrecios1.Descuento3 = 0
        UcCapturarPrecios1.Descuento4 = 0
        UcCapturarPrecios1.Descuento5 = 0
        UcCapturarPrecios1.CostoUnitario = 0
        UcCapturarPrecios1.CantidadDeListas = 1
        UcCapturarPrecios1.GrabarDatos = False
        UcCapturarPrecios1.InicializarControl()
        Me.UcCapturarPrecios1.Enabled = False

        txtProducto.Focus()
        Application.DoEvents()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Combo comes in as Nothing and is replaced by a new ComboBox that is never shown, so only the
    ''' arrays matter to callers. iPos advances for every row, including rows skipped for a null
    ''' Descripcion, so indexes follow row positions. For example, with row 1 null and rows 0 and 2
    ''' valid, the arrays end with length 3 and index 1 left at 0.
    ''' </summary>
    Private Sub LlenarComboTdMDS(ByRef Combo As ComboBox, ByRef Array() As Integer, ByRef ArrTdMC() As Decimal, ByRef ArrTdMV() As Decimal, ByVal dsData As DataSet)
        Dim iPos As Integer = 0
        Dim drFila As DataRow

        'Redimensiona los Arreglos
        ReDim ArrTdMC(0)
        ReDim ArrTdMV(0)

        Combo = New ComboBox
        Combo.Items.Clear()

        If dsData.Tables("TdeM").Rows.Count > 0 Then
            For Each drFila In dsData.Tables("TdeM").Rows
                If Not IsDBNull(drFila.Item("Descripcion")) Then
                    ReDim Preserve Array(iPos)
                    Array(iPos) = drFila.Item("Tipo de moneda")
                    Combo.Items.Add(drFila.Item("Descripcion").ToString.Trim)

                    ReDim Preserve ArrTdMC(iPos)
                    ArrTdMC(iPos) = drFila.Item("Valor de cambio compra")
                    ReDim Preserve ArrTdMV(iPos)
                    ArrTdMV(iPos) = drFila.Item("Valor de cambio")
                End If
                iPos += 1
            Next
        End If
    End Sub

    Private Sub btnSalir_Click()
        RaiseEvent btnSalirClick()
    End Sub

    Private Sub txtProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProducto.KeyDown
        If e.KeyCode = Keys.F2 Then
            txtProducto.Text = BuscarProducto()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The key is uppercased before taking its code. Escape and Enter pass through, and Enter with
    ''' non-blank text runs the lookup. Any other key is kept only when SoloLetrasYNumeros returns
    ''' the same code; otherwise e.Handled discards it.
    ''' </summary>
    Private Sub txtProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProducto.KeyPress
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))

        If KeyAscii = 27 Then
            Exit Sub
        ElseIf KeyAscii = 13 Then
            If Len(txtProducto.Text.Trim) > 0 Then
                ClickEnBotonAceptar()
            End If
            Exit Sub
        ElseIf KeyAscii = oProcGenerales.SoloLetrasYNumeros(KeyAscii, False, True, True) Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' pWSLocal chooses between two web-service client classes that expose the same DSDatosProducto
    ''' call. Either way the result must contain a "Productos" table.
    ''' </summary>
    Private Sub ClickEnBotonAceptar()
        Dim drRenglon As SqlClient.SqlDataReader = Nothing
        Dim dsData As DataSet

        Me.Cursor = Cursors.WaitCursor

        If Len(txtProducto.Text.Trim) > 0 Then

            'Se obtienen los datos del producto
            If pWSLocal Then
                Dim oConsultarDatosProducto As New TWSsyralor.AVI5m
                dsData = oConsultarDatosProducto.DSDatosProducto(pUsuario, pPassword, pBaseDeDatos, pServidor, txtProducto.Text.Trim, pAlmacen)
            Else
                Dim oConsultarDatosProducto As New WSsyralor.AVI5m
                dsData = oConsultarDatosProducto.DSDatosProducto(pUsuario, pPassword, pBaseDeDatos, pServidor, txtProducto.Text.Trim, pAlmacen)
            End If

            'Revisa el número de renglones de la consulta
            If dsData.Tables("Productos").Rows.Count > 0 Then

                'Mueve los datos al formulario
                MoverDatosDelProductoAlFormulario(dsData)
                Me.UcCapturarPrecios1.Enabled = True
                ' The countdown restarts from zero on every successful lookup, giving each product
                ' the full display time.
                tContadorDeSegundos = 0
                ProgressBar1.Value = 0
                Timer1.Enabled = True
            Else
                ' On a miss, the countdown stops and the description and capture control are
                ' cleared, so no price from the previous product stays on screen.
                Timer1.Enabled = False
                tContadorDeSegundos = 0
                ProgressBar1.Value = 0
                txtDescripcion.Text = Nothing
                UcCapturarPrecios1.Producto = ""
                UcCapturarPrecios1.InicializarControl()
                Me.UcCapturarPrecios1.Enabled = False
                If MsgBox("El producto no se tiene registrado, desea darlo de alta...?", vbYesNo + vbQuestion, "PRODUCTO NO REGISTRADO") = vbYes Then
                Else
                    txtProducto.Focus()
                End If
            End If
        Else
            MsgBox("Debe digitar un código de producto", vbOKOnly + vbExclamation, "CÓDIGO DE PRODUCTO")
            txtProducto.Focus()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Every row is visited, so with several rows the last description wins. The capture control
    ''' receives the code as typed, not a value read from the row.
    ''' </summary>
    Private Sub MoverDatosDelProductoAlFormulario(ByVal dsProductos As DataSet)
        Dim drFila As DataRow

        Me.Cursor = Cursors.WaitCursor
        If dsProductos.Tables("Productos").Rows.Count > 0 Then
            For Each drFila In dsProductos.Tables("Productos").Rows
                txtDescripcion.Text = IIf(Len(drFila.Item("Descripcion").ToString.Trim) = 0, "", drFila.Item("Descripcion").ToString.Trim)
                Me.UcCapturarPrecios1.Producto = txtProducto.Text
            Next
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns an empty string when the dialog was closed with Escape, nothing was chosen, or
    ''' reading the result threw an exception.
    ''' </summary>
    Private Function BuscarProducto() As Object
        Dim strCadena As String = ""
        Dim frmB As New frmBuscarProducto()

        With frmB
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscarP1.InicializarControl()
            .Visible = False
            .ShowDialog(Me)

            Try
                If Not CerrarPorEscape Then
                    If Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                        strCadena = .UcBuscarP1.NumeroDeRegistro
                    End If
                End If
                ' CerrarPorEscape is reset after reading so the next search does not start out
                ' marked as cancelled.
                CerrarPorEscape = False
            Catch ex As Exception
                strCadena = ""
            End Try
        End With

        frmB.Dispose()

        Return strCadena
    End Function

    ''' <summary>
    ''' Ticks one to ten raise the counter from 1 to 10. On the eleventh tick the counter is 10, so
    ''' 10 &gt; 9 clears the fields and stops the timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If tContadorDeSegundos > 9 Then
            'Limpia los campos y oculta la información
            txtProducto.Text = ""
            LimpiarCampos()
            Timer1.Enabled = False
        Else
            tContadorDeSegundos += 1
            ProgressBar1.Value = tContadorDeSegundos
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The tick counter is left as it is, because ClickEnBotonAceptar and InicializarControl reset
    ''' it before the timer is started again.
    ''' </summary>
    Private Sub LimpiarCampos()
        txtProducto.Text = Nothing
        txtDescripcion.Text = Nothing
        UcCapturarPrecios1.InicializarControl()
        Me.UcCapturarPrecios1.Enabled = False
    End Sub
End Class
