Imports System.IO

''' <summary>
''' Lo que el anfitrión le da al control (servidor, base de datos, usuario y almacén), lo que sus botones y
''' cajas hacen, y la validación y grabación del producto que ClickEnBotonAceptar llama.
''' </summary>
Partial Public Class ucMantProductos33

    Friend WithEvents imgBELTAVEL As PictureBox

    ''' <summary>
    ''' Kept from the NombreDeUsuario property. It is saved as the user of each product save and is
    ''' passed to the price-list maintenance control.
    ''' </summary>
    Private pNombreDeUsuario As String = ""
    ''' <summary>
    ''' Kept from the Almacen property. It goes with each product save and with the kit delete and
    ''' kit write calls in RegrabarRegistro.
    ''' </summary>
    Private pAlmacen As Integer = 0
    ''' <summary>
    ''' Firma en el servicio AVI5m y cuál de sus dos servidores se usa (pWSLocal: el local).
    ''' </summary>
    Private pUsuario As String = ""
    Private pPassword As String = ""
    Private pWSLocal As Boolean = False
    ''' <summary>
    ''' Si la empresa publica sus productos en su página web y si ese servicio está suspendido.
    ''' </summary>
    Private pServicioPaginaWeb As Boolean = False
    Private pServicioWebSuspendido As Boolean = False
    ''' <summary>
    ''' Fotografía que se grabará: Nothing si no cambió, DBNull si se quitó, o los bytes de la nueva.
    ''' </summary>
    Private pFotografia As Object = Nothing

#Region "Propiedades"
    ''' <summary>
    ''' The host must set these write-only values before the control is used. Every database call
    ''' below passes pServidor and pBaseDeDatos.
    ''' </summary>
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

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
#End Region

#Region "Botones de control"
    ''' <summary>
    ''' Accept, Enter in the code box and a found search result all run ClickEnBotonAceptar.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ClickEnBotonAceptar()
    End Sub

    Private Sub txtProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProducto.KeyDown
        ' F2 opens the product search only while the search button is enabled.
        If e.KeyCode = Keys.F2 And btnBuscar.Enabled Then btnBuscar.PerformClick()
    End Sub

    ''' <summary>
    ''' Enter is consumed so the box gets no character. The flag is set before the call, so it is
    ''' already true while ClickEnBotonAceptar runs.
    ''' </summary>
    Private Sub txtProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProducto.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            EnterCapturado = True
            ClickEnBotonAceptar()
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' BuscarProducto gives an empty string when nothing is chosen, and then the form is left
        ' unchanged.
        Dim Producto As String = BuscarProducto()
        If Len(Producto) > 0 Then
            txtProducto.Text = Producto
            ClickEnBotonAceptar()
        End If
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' The operation codes set in this file are 0 after cancel or delete, 3 for modify, 5 for
        ' new and 6 for copy. The accept path acts on the code found in ProcesoDeOperacion.
        ProcesoDeOperacion = 5
        ControlesAgrega()
        txtProducto.Focus()
    End Sub

    ''' <summary>
    ''' Duplica el producto que se ve: se escribe el código nuevo y, al grabarlo, lleva los datos de la pantalla y los
    ''' precios del producto anterior.
    ''' </summary>
    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        ' The shown code is saved before the box is cleared two lines down. Reading it afterwards
        ' would give an empty previous product. RegrabarRegistro sends it as ProductoAnterior.
        gNumeroDeProductoAnterior = txtProducto.Text.Trim
        ProcesoDeOperacion = 6
        ControlesAgrega()
        txtProducto.Text = ""
        txtProducto.Focus()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ' Modify keeps the current code, so focus goes to the name rather than to the code box.
        ProcesoDeOperacion = 3
        ControlesAgrega2()
        txtNombre.Focus()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ControlesInicioOperacion()
        ProcesoDeOperacion = 0
        ' CopiarPrecios is reset so a later save does not copy prices from a product chosen
        ' earlier.
        CopiarPrecios = False
        txtProducto.Focus()
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        If MsgBox("¿Desea borrar el producto " & txtProducto.Text.Trim & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BORRAR PRODUCTO") = MsgBoxResult.Yes Then
            ' The stored procedure answers with one row. "OK" in Resultado means the product was
            ' deleted; any other value shows the text of "Codigo de error".
            Dim dr As SqlClient.SqlDataReader = oMantProductos.BorrarProductos(pBaseDeDatos, pServidor, txtProducto.Text.Trim)
            dr.Read()
            If dr("Resultado") = "OK" Then
                MsgBox("El registro ha sido borrado", vbInformation, "REGISTRO BORRADO")
                ControlesInicioOperacion()
                ProcesoDeOperacion = 0
            Else
                MsgBox(dr("Codigo de error"), vbExclamation, "REGISTRO NO BORRADO")
            End If
            ' The reader is closed only after both columns have been read, because they cannot be
            ' read once it is closed.
            dr.Close()
        End If
    End Sub
#End Region

#Region "Validación y grabación"
    ''' <summary>
    ''' The checks run in order and only the first failure is reported. For example, an empty name
    ''' and an empty SAT key show only the name message. The tab that holds the failing field is
    ''' then selected and the field is focused. Contains also finds fields nested inside group boxes
    ''' on a page.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        Dim Mensaje As String = ""
        Dim Campo As Control = Nothing

        If Len(txtNombre.Text.Trim) = 0 Then
            Mensaje = "Debe especificar el nombre del producto" : Campo = txtNombre
        ElseIf Len(txtCveProductoSAT.Text.Trim) = 0 Then
            Mensaje = "Debe especificar la clave de producto o servicio del SAT" : Campo = txtCveProductoSAT
        ElseIf cmbMedida.SelectedIndex < 0 Then
            Mensaje = "Debe especificar la unidad de medida" : Campo = cmbMedida
        ElseIf cmbTipoDeMoneda.SelectedIndex < 0 Then
            Mensaje = "Debe especificar el tipo de moneda" : Campo = cmbTipoDeMoneda
        End If
        ' No check failed, so no message is shown.
        If Mensaje = "" Then Return True

        MsgBox(Mensaje, vbOKOnly + vbExclamation, "INFORMACION INCOMPLETA")
        For Each Pagina As TabPage In tabProductos.TabPages
            If Pagina.Contains(Campo) Then tabProductos.SelectedTab = Pagina
        Next
        Campo.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Graba todos los datos del producto (clsRegistrarProductoSP) y los productos de su kit; 0 si se grabó.
    ''' </summary>
    Private Function RegrabarRegistro() As Integer
        Try
            ' The object is never kept in a variable, so everything it does happens through these
            ' property sets. RegrabarRegistro is set last, after every other value.
            With New clsRegistrarProductoSP
                .BaseDeDatos = pBaseDeDatos
                .Servidor = pServidor
                .Almacen = pAlmacen
                .Producto = txtProducto.Text.Trim
                .Nombre = txtNombre.Text.Trim
                .ClaveProdServ = txtCveProductoSAT.Text.Trim
                .DescClaveProdServ = txtDescProductoSAT.Text.Trim
                .CodigoAlterno = txtCodigoAlterno.Text.Trim
                .KitArmado = chkKitArmado.Checked
                ' Llave returns Nothing for a combo with no selection, so optional lookups such as
                ' presentation, brand or color are sent as Nothing.
                .Presentacion = Llave(ArrPresentacion, cmbPresentacion)
                ' Numero accepts the formatted text that MoverDatosDelProductoAlFormulario writes,
                ' such as "$1,234.50".
                .Contenido = Numero(txtContenido)
                .Medida = Llave(ArrMedida, cmbMedida)
                .Marca = Llave(ArrMarca, cmbMarca)
                .Departamento = Llave(ArrDepartamento, cmbDepartamento)
                .Familia = Llave(ArrFamilia, cmbFamilia)
                .Modelo = txtModelo.Text.Trim
                .Color = Llave(ArrColor, cmbColor)
                .Talla = Llave(ArrTalla, cmbTalla)
                .SubProducto = txtSubProducto.Text.Trim
                .PrecioDeLista = Numero(txtPrecioDeLista)
                .Descuento1 = Numero(txtDcto1)
                .Descuento2 = Numero(txtDcto2)
                .Descuento3 = Numero(txtDcto3)
                .Descuento4 = Numero(txtDcto4)
                .Descuento5 = Numero(txtDcto5)
                .CostoUnitario = Numero(txtCostoUnitario)
                .Fotografia = pFotografia
                .ExtFotografia = "jpg"
                .ProductoS1 = txtProductoS1.Text.Trim
                .ProductoS2 = txtProductoS2.Text.Trim
                .ProductoS3 = txtProductoS3.Text.Trim
                .TipoDeMoneda = Llave(ArrTipoDeMoneda, cmbTipoDeMoneda)
                .Observaciones = txtObservaciones.Text.Trim
                .ProductoCancelado = chkProductoCancelado.Checked
                .ManejaNumDeSerie = chkManejaNumerosDeSerie.Checked
                ' Suggested price mode is 0 when unchecked, 1 when the percentage-increment option
                ' is chosen and 2 for the other option.
                .ManejaPreSugerido = IIf(chkManejarPrecioSugerido.Checked, IIf(rbtnPorcentajeDeIncremento.Checked, 1, 2), 0)
                .PorcDeIncremento = Numero(txtPorcentajeDeIncremento)
                ' Val reads only the leading number and always uses "." as the decimal point. For
                ' example, "1.50" gives 1.5 and "abc" gives 0.
                .FactorDeRedondeo = Val(cmbFactorDeRedondeo.Text)
                .Proveedor = Llave(ArrProveedor, cmbProveedor)
                .Usuario = pNombreDeUsuario
                .Fecha = Now
                .CopiarPrecios = CopiarPrecios
                .ProductoAnterior = gNumeroDeProductoAnterior
                .Anaquel = txtAnaquel.Text.Trim
                .StockMinimo = Numero(txtStockMinimo)
                .StockMaximo = Numero(txtStockMaximo)
                .Existencia = Numero(txtExistencia)
                .RegrabarRegistro = True
            End With

            ' The kit rows are deleted before the grid is written back, so rows removed from the
            ' grid disappear. This runs even when the kit box is unchecked, so unchecking it
            ' clears the stored kit.
            oMantProductos.BorrarProductosDeKit(pBaseDeDatos, pServidor, pAlmacen, txtProducto.Text.Trim).Close()
            If chkKitArmado.Checked Then
                For Each Renglon As DataGridViewRow In dgvProductosKit.Rows
                    ' Rows with an empty code cell are skipped; CStr of an empty cell gives "".
                    ' The quantity cell holds text formatted with three decimals and is turned
                    ' back into a number with CDec.
                    If Len(CStr(Renglon.Cells(pk_Producto).Value)) > 0 Then
                        oMantProductos.GrabarProductoDeKit(pBaseDeDatos, pServidor, pAlmacen, txtProducto.Text.Trim,
                                                           Renglon.Cells(pk_Producto).Value, CDec(Renglon.Cells(pk_Cantidad).Value)).Close()
                    End If
                Next
            End If
            ' Clearing the pending photo stops the next save from sending it again. It also lets
            ' chbMostrarFotografia load the stored photo again.
            pFotografia = Nothing
            ' Los precios copiados pasan a la captura de precios, que los graba enseguida (ClickEnBotonAceptar).
            If CopiarPrecios Then UcCapturarPrecios1.Producto = txtProducto.Text.Trim
            ' 0 means saved. Any exception shows its message and returns 1.
            Return 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERROR AL GRABAR EL PRODUCTO")
            Return 1
        End Try
    End Function

    Private Function ElProductoExiste() As Boolean
        ' The product counts as existing when the query returns any row; no column is read.
        Dim dr As SqlClient.SqlDataReader = oMantProductos.DatosProductoSinExistencia(pBaseDeDatos, pServidor, txtProducto.Text.Trim)
        ElProductoExiste = dr.HasRows
        dr.Close()
    End Function

    ''' <summary>
    ''' La llave del renglón elegido en el combo, o Nothing si no hay uno elegido.
    ''' </summary>
    Private Function Llave(Llaves As Array, Combo As ComboBox) As Object
        ' The key array runs parallel to the combo items. For example, the third item selected
        ' returns Llaves(2), and no selection (-1) returns Nothing.
        If Combo.SelectedIndex < 0 Then Return Nothing
        Return Llaves.GetValue(Combo.SelectedIndex)
    End Function

    ''' <summary>
    ''' El importe o cantidad de la caja, con o sin formato de moneda; 0 si no es un número.
    ''' </summary>
    Private Function Numero(Caja As TextBox) As Decimal
        Dim Valor As Decimal = 0
        ' NumberStyles.Any allows the currency symbol, thousands separators and a sign in the
        ' current culture. If the text does not parse, TryParse leaves 0, which is returned.
        Decimal.TryParse(Caja.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, Valor)
        Return Valor
    End Function
#End Region

#Region "Producto, claves y productos relacionados"
    Private Sub btnBuscarClaveProdSAT_Click(sender As Object, e As EventArgs) Handles btnBuscarClaveProdSAT.Click
        ' Local copies go to the search, and whatever it leaves in them is written back to both
        ' boxes.
        Dim Clave As String = txtCveProductoSAT.Text
        Dim Descripcion As String = txtDescProductoSAT.Text
        BuscarClaveDeProductoDelSAT(Clave, Descripcion)
        txtCveProductoSAT.Text = Clave
        txtDescProductoSAT.Text = Descripcion
    End Sub

    Private Sub txtCveProductoSAT_Validated(sender As Object, e As EventArgs) Handles txtCveProductoSAT.Validated
        ' After the key box is left, the description is looked up again so it matches the typed
        ' key.
        txtDescProductoSAT.Text = BuscarNombreDelProductoSAT(txtCveProductoSAT.Text.Trim)
    End Sub

    ''' <summary>
    ''' One handler serves five search buttons. The value found goes into the code box mapped to the
    ''' clicked button. The Validated handler is then called directly so the name fills at once,
    ''' without waiting for focus to leave.
    ''' </summary>
    Private Sub btnBuscarProductoRelacionado_Click(sender As Object, e As EventArgs) Handles btnBuscarSP.Click, btnBuscarPS1.Click, btnBuscarPS2.Click, btnBuscarPS3.Click, btnBuscarKit.Click
        Dim Producto As String = BuscarProducto()
        If Len(Producto) > 0 Then
            CajaDelProducto(sender).Text = Producto
            txtProductoRelacionado_Validated(CajaDelProducto(sender), e)
        End If
    End Sub

    Private Sub txtProductoRelacionado_Validated(sender As Object, e As EventArgs) Handles txtSubProducto.Validated, txtProductoS1.Validated, txtProductoS2.Validated, txtProductoS3.Validated, txtProductoKit.Validated, btnIrProductoKit.Click
        Dim Caja As TextBox = CajaDelProducto(sender)
        ' IIf evaluates both branches, so the lookup runs even for an empty code. The empty string
        ' is still the value shown.
        CajaDelNombre(Caja).Text = IIf(Len(Caja.Text.Trim) = 0, "", BuscarNombreDelProducto(Caja.Text.Trim))
    End Sub

    ''' <summary>
    ''' La caja del código que va con el botón de búsqueda o de ir al producto (o la misma caja).
    ''' </summary>
    Private Function CajaDelProducto(Control As Object) As TextBox
        ' Buttons map to their code box. Any other sender, such as a code box itself, passes
        ' through as a TextBox.
        If Control Is btnBuscarSP Then Return txtSubProducto
        If Control Is btnBuscarPS1 Then Return txtProductoS1
        If Control Is btnBuscarPS2 Then Return txtProductoS2
        If Control Is btnBuscarPS3 Then Return txtProductoS3
        If Control Is btnBuscarKit Or Control Is btnIrProductoKit Then Return txtProductoKit
        Return Control
    End Function

    Private Function CajaDelNombre(Caja As TextBox) As TextBox
        If Caja Is txtSubProducto Then Return txtNombreSubProducto
        If Caja Is txtProductoS1 Then Return txtDescripcionPS1
        If Caja Is txtProductoS2 Then Return txtDescripcionPS2
        If Caja Is txtProductoS3 Then Return txtDescripcionPS3
        ' Every box not listed above, including txtProductoKit, maps to the kit name box.
        Return txtNombreKit
    End Function

    Private Sub chkProductoCancelado_CheckedChanged(sender As Object, e As EventArgs) Handles chkProductoCancelado.CheckedChanged
        chkProductoCancelado.Text = IIf(chkProductoCancelado.Checked, "Si", "No")
        ' The cancelled label is visible only while the box is checked.
        lblProductoCancelado.Visible = chkProductoCancelado.Checked
    End Sub

    Private Sub btnBorrarMarca_Click(sender As Object, e As EventArgs) Handles btnBorrarMarca.Click
        ' With no selection, Llave returns Nothing, so the brand is saved empty. The provider
        ' button works the same way.
        cmbMarca.SelectedIndex = -1
    End Sub

    Private Sub btnBorrarProveedor_Click(sender As Object, e As EventArgs) Handles btnBorrarProveedor.Click
        cmbProveedor.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Las familias que se ofrecen son las del departamento elegido.
    ''' </summary>
    Private Sub cmbDepartamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDepartamento.SelectedIndexChanged
        ' The family list and ArrFamilia are rebuilt on each department change. Every family is
        ' read and only those of the chosen department are kept, with keys in the same order as
        ' the items. Without a department both end up empty. Because setting
        ' cmbDepartamento.SelectedIndex raises this event, MoverDatosDelProductoAlFormulario sets
        ' the department before it looks up the family.
        Dim Llaves As New List(Of Integer)
        cmbFamilia.Items.Clear()
        If cmbDepartamento.SelectedIndex >= 0 Then
            Dim dr As SqlClient.SqlDataReader = oConsFamilia.ConsultaFamiliasPorNombre(pBaseDeDatos, pServidor)
            Do While dr.Read()
                If dr("Departamento") = ArrDepartamento(cmbDepartamento.SelectedIndex) Then
                    cmbFamilia.Items.Add(dr("Descripcion").ToString.Trim)
                    Llaves.Add(dr("Familia"))
                End If
            Loop
            dr.Close()
        End If
        ArrFamilia = Llaves.ToArray()
    End Sub
#End Region

#Region "Precios"
    ''' <summary>
    ''' Pasa a la captura de precios el precio de lista y los descuentos.
    ''' </summary>
    Private Sub MoverPdLyDescuentosACaptura()
        ' The six values go over as plain decimals because Numero removes the currency formatting.
        UcCapturarPrecios1.PrecioDeLista = Numero(txtPrecioDeLista)
        UcCapturarPrecios1.Descuento1 = Numero(txtDcto1)
        UcCapturarPrecios1.Descuento2 = Numero(txtDcto2)
        UcCapturarPrecios1.Descuento3 = Numero(txtDcto3)
        UcCapturarPrecios1.Descuento4 = Numero(txtDcto4)
        UcCapturarPrecios1.Descuento5 = Numero(txtDcto5)
    End Sub

    Private Sub MoverCostoUnitarioACaptura()
        UcCapturarPrecios1.CostoUnitario = Numero(txtCostoUnitario)
    End Sub

    ''' <summary>
    ''' La captura de precios recibe el tipo de moneda (la posición en el combo, que indexa los tipos de cambio) al
    ''' elegirlo, y con él recalcula sus listas; al leer un producto llega antes que sus precios, que se ven como se grabaron.
    ''' </summary>
    Private Sub cmbTipoDeMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoDeMoneda.SelectedIndexChanged
        ' Math.Max turns no selection (-1) into 0, so the first currency is used.
        UcCapturarPrecios1.TipoDeMoneda = Math.Max(cmbTipoDeMoneda.SelectedIndex, 0)
    End Sub

    ''' <summary>
    ''' Leaving any of the six boxes sends all six values again.
    ''' </summary>
    Private Sub PrecioDeLista_Validated(sender As Object, e As EventArgs) Handles txtPrecioDeLista.Validated, txtDcto1.Validated, txtDcto2.Validated, txtDcto3.Validated, txtDcto4.Validated, txtDcto5.Validated
        MoverPdLyDescuentosACaptura()
    End Sub

    Private Sub txtCostoUnitario_Validated(sender As Object, e As EventArgs) Handles txtCostoUnitario.Validated
        MoverCostoUnitarioACaptura()
    End Sub

    ''' <summary>
    ''' Abre el mantenimiento de listas de precios (aviMantPorcGenerales) y al cerrarlo vuelve a leer las listas del producto.
    ''' </summary>
    Private Sub btnAgregarLista_Click(sender As Object, e As EventArgs) Handles btnAgregarLista.Click
        Dim frmLista As New frmAgregarListaDePrecios
        With frmLista.UcMantPorcGenerales1
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .NombreDeUsuario = pNombreDeUsuario
            .InicializarControl()
        End With
        ' The dialog is disposed after it closes. The lists are then reloaded, and Producto is set
        ' again so the price capture reads the product once more.
        frmLista.ShowDialog(Me)
        frmLista.Dispose()
        LlenarListasDePrecios(False)
        UcCapturarPrecios1.Producto = txtProducto.Text
    End Sub

    Private Sub dgvLdP_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLdP.CellContentClick
        ' Header clicks (row -1) are ignored, and so are all clicks while the add-list button is
        ' disabled.
        If e.RowIndex < 0 Or Not btnAgregarLista.Enabled Then Exit Sub
        If e.ColumnIndex = EditarLista.Index Then
            ' The edit column opens the same maintenance dialog as the add button.
            btnAgregarLista.PerformClick()
        ElseIf e.ColumnIndex = BorrarLista.Index Then
            ' The list number is read from the NumeroDeLista column of the clicked row. Only that
            ' number is passed to the delete, not the product.
            Dim Lista As Integer = CInt(dgvLdP.Item(NumeroDeLista.Index, e.RowIndex).Value)
            If MsgBox("¿Desea borrar la lista de precios " & Lista & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BORRAR LISTA DE PRECIOS") = MsgBoxResult.Yes Then
                oMantListasDePrecios.BorrarListaDePrecios(pBaseDeDatos, pServidor, Lista).Close()
                LlenarListasDePrecios(False)
                UcCapturarPrecios1.Producto = txtProducto.Text
            End If
        End If
    End Sub
#End Region

#Region "Kit y números de serie"
    Private Sub chkKitArmado_CheckedChanged(sender As Object, e As EventArgs) Handles chkKitArmado.CheckedChanged
        chkKitArmado.Text = IIf(chkKitArmado.Checked, "Si", "No")
        ' The capture area changes only while the box is enabled. Check states set in code while
        ' it is disabled change just the label.
        If chkKitArmado.Enabled Then HabilitaCapturaDeKit(chkKitArmado.Checked)
    End Sub

    Private Sub btnOkKit_Click(sender As Object, e As EventArgs) Handles btnOkKit.Click
        ' A name and a quantity above zero are required. For example, "0.000" or "abc" give 0 and
        ' are refused.
        If Len(txtNombreKit.Text.Trim) = 0 Or Numero(txtCantidadKit) <= 0 Then
            MsgBox("Debe especificar un producto registrado y su cantidad", vbOKOnly + vbExclamation, "PRODUCTO DE KIT")
            Exit Sub
        End If
        ' A grid holding a single row with an empty code is cleared first, so the new item does
        ' not sit below a blank row.
        If dgvProductosKit.Rows.Count = 1 AndAlso Len(CStr(dgvProductosKit.Item(pk_Producto, 0).Value)) = 0 Then dgvProductosKit.Rows.Clear()
        ' The quantity uses the same three-decimal pattern as kit rows loaded from the database,
        ' which RegrabarRegistro reads back with CDec.
        dgvProductosKit.Rows.Add(txtProductoKit.Text.Trim, txtNombreKit.Text.Trim, Format(Numero(txtCantidadKit), "###,###,##0.000"))
        txtProductoKit.Text = ""
        txtNombreKit.Text = ""
        txtCantidadKit.Text = "0.000"
        txtProductoKit.Focus()
    End Sub

    Private Sub btnBorrarKit_Click(sender As Object, e As EventArgs) Handles btnBorrarKit.Click
        ' This removes the row from the grid only. The stored kit changes when RegrabarRegistro
        ' deletes it and writes it again.
        If dgvProductosKit.CurrentRow IsNot Nothing Then dgvProductosKit.Rows.Remove(dgvProductosKit.CurrentRow)
    End Sub

    ''' <summary>
    ''' Handling EnabledChanged as well means that enabling the box applies the serial capture state
    ''' again.
    ''' </summary>
    Private Sub chkManejaNumerosDeSerie_CheckedChanged(sender As Object, e As EventArgs) Handles chkManejaNumerosDeSerie.CheckedChanged, chkManejaNumerosDeSerie.EnabledChanged
        chkManejaNumerosDeSerie.Text = IIf(chkManejaNumerosDeSerie.Checked, "Maneja numeros de serie", "No maneja numeros de serie")
        If chkManejaNumerosDeSerie.Enabled Then HabilitaCapturaNumerosDeSerie(chkManejaNumerosDeSerie.Checked)
    End Sub

    ''' <summary>
    ''' Registra, con el proveedor y la factura de compra, el número de serie escrito o tantos como indique la
    ''' cantidad (cada uno en la caja, uno tras otro).
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If Len(txtNumeroDeSerie.Text.Trim) = 0 Then Exit Sub
        ' The serial is saved at once, apart from Accept. The provider key comes from the combo
        ' and is Nothing when none is chosen. The invoice number is sent only when it is numeric,
        ' otherwise DBNull.
        oMantNumDeSerie.GrabaNumeroDeSerie(pBaseDeDatos, pServidor, txtProducto.Text.Trim, txtNumeroDeSerie.Text.Trim, Llave(ArrProveedor, cmbProveedor),
                                           IIf(IsNumeric(txtNFactura.Text), txtNFactura.Text, DBNull.Value), txtLFactura.Text.Trim, False, False, False)
        txtNumeroDeSerie.Text = ""
        ' The grid is reloaded from the database so it shows the serial just saved.
        BuscarNumerosDeSerieRegistrados()
    End Sub

    Private Sub btnBorrarSerie_Click(sender As Object, e As EventArgs) Handles btnBorrarSerie.Click
        ' Nothing happens without a current row or with a non-numeric registration cell.
        If dgvSeriesRegistradas.CurrentRow Is Nothing OrElse Not IsNumeric(dgvSeriesRegistradas.CurrentRow.Cells(ns_Registro).Value) Then Exit Sub
        ' Con la lista leída con el producto, la llave del número está en la columna R.E.; si no, en la primera.
        Dim Registro As Object = dgvSeriesRegistradas.CurrentRow.Cells(IIf(IsNumeric(dgvSeriesRegistradas.CurrentRow.Cells(ns_RegistroExt).Value), ns_RegistroExt, ns_Registro)).Value
        ' The delete is immediate, and the grid is then reloaded.
        oMantNumDeSerie.BorrarNumeroDeSerie(pBaseDeDatos, pServidor, txtProducto.Text.Trim, Registro)
        BuscarNumerosDeSerieRegistrados()
    End Sub

    Private Sub chkManejarPrecioSugerido_CheckedChanged(sender As Object, e As EventArgs) Handles chkManejarPrecioSugerido.CheckedChanged
        chkManejarPrecioSugerido.Text = IIf(chkManejarPrecioSugerido.Checked, "Maneja precio sugerido", "No maneja precio sugerido")
        ' Like the kit and serial boxes, the capture area follows the box only while the box is
        ' enabled.
        If chkManejarPrecioSugerido.Enabled Then HabilitaCapturaDePrecioSugerido(chkManejarPrecioSugerido.Checked)
    End Sub
#End Region

#Region "Fotografía e imágenes"
    ''' <summary>
    ''' Toma la fotografía de un archivo, reducida y comprimida como JPG, para grabarla con el producto.
    ''' </summary>
    Private Sub btnImagenDeArchivo_Click(sender As Object, e As EventArgs) Handles btnImagenDeArchivo.Click
        ofd.Filter = "Imagenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        ofd.FileName = ""
        If ofd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim Detalle As String = ""
        Dim Optimizada As Image
        ' Using disposes the original bitmap as soon as the optimized copy exists, which releases
        ' the chosen file.
        Using Original As New Bitmap(ofd.FileName)
            Optimizada = New clsObtenerResultado().OptimizarImagen(Original, 75, 640, 480, False, Detalle).Image
        End Using
        ' Sin imagen no se grabó temp.jpg (OptimizarImagen ya dio el mensaje): queda la fotografía anterior.
        If Optimizada Is Nothing Then Exit Sub
        pbFotografia.Image = Optimizada
        ' The bytes kept for saving are read from temp.jpg in the startup folder, not from the
        ' chosen file. Holding them in pFotografia makes chbMostrarFotografia leave this preview
        ' alone.
        pFotografia = File.ReadAllBytes(Path.Combine(Application.StartupPath, "temp.jpg"))
        TTip.SetToolTip(pbFotografia, Detalle)
    End Sub

    Private Sub btnQuitarImagen_Click(sender As Object, e As EventArgs) Handles btnQuitarImagen.Click
        pbFotografia.Image = My.Resources.sinimagen
        ' DBNull marks the photo for removal at the next save, unlike Nothing, which means no
        ' change. It also stops chbMostrarFotografia from reloading the stored photo.
        pFotografia = DBNull.Value
    End Sub

    Private Sub chbMostrarFotografia_CheckedChanged(sender As Object, e As EventArgs) Handles chbMostrarFotografia.CheckedChanged
        ' Exits when the box is unchecked, the code is empty or a new or removed photo is pending,
        ' so a pending change is never replaced by the stored one.
        If Not chbMostrarFotografia.Checked Or Len(txtProducto.Text.Trim) = 0 Or pFotografia IsNot Nothing Then Exit Sub
        Dim dr As SqlClient.SqlDataReader = oMantProductos.ObtenerFotografia(pBaseDeDatos, pServidor, txtProducto.Text.Trim)
        ' The no-image picture is set first, so a missing row or a null photo leaves it showing.
        pbFotografia.Image = My.Resources.sinimagen
        If dr.Read() AndAlso Not IsDBNull(dr("Fotografia")) Then pbFotografia.Image = oProcGenerales.Bytes2Image(dr("Fotografia"))
        dr.Close()
    End Sub

    ''' <summary>
    ''' La información web del producto (tabla ProductoWeb) y sus imágenes (tabla Imagenes), de la base del
    ''' programa.
    ''' </summary>
    Private Function LeerInformacionPaginaWeb() As DataSet
        Dim Ajustes = Configuration.ConfigurationManager.AppSettings
        Dim ds As New DataSet
        ' The server and database come from the properties, and the SQL login from the UsuarioSQL
        ' and PasswordSQL app settings.
        Using cnn As New SqlClient.SqlConnection("Data Source=" & pServidor & ";Initial Catalog=" & pBaseDeDatos &
                                                 ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL"))
            ' Each entry is "procedure:table". Part 0 is the stored procedure and part 1 the data
            ' set table it fills, named to match the ProductoWeb and Imagenes tables that
            ' MoverDatosDelProductoWebAlFormulario reads.
            For Each Consulta In {"spLeerInformacionWeb:ProductoWeb", "spLeerImagenesWeb:Imagenes"}
                Dim cmd As New SqlClient.SqlCommand(Consulta.Split(":"c)(0), cnn) With {.CommandType = CommandType.StoredProcedure}
                cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = txtProducto.Text.Trim
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' Fill opens and closes the connection itself for each procedure.
                da.Fill(ds, Consulta.Split(":"c)(1))
            Next
        End Using
        Return ds
    End Function
#End Region

End Class
