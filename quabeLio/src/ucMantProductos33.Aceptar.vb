' Drives the Accept button of the product maintenance control and sets which controls are usable
' in each step. ClickEnBotonAceptar branches on ProcesoDeOperacion: 0 looks a code up through a
' web service and either loads the product or offers to register it, 2 and 7 save a new product, 5
' and 6 start a duplicate, and 3 saves a modification. Most branches finish by setting the next
' ProcesoDeOperacion value and calling ControlesAgrega2 or ControlesInicioOperacion, so the next
' click lands in the matching branch. ControlesAgrega locks everything except the code field,
' while ControlesAgrega2 fixes the code and opens the detail fields. The remaining helpers compute
' utility labels, run the modal SAT product key search, fill the registered serial numbers grid
' and delete local web image files.
Imports System.Math
Imports evdeRia
Imports clsProcGenerales
Imports clsCapturarPrecios
Imports clsBuscarP
Imports System.Data.SqlClient
Imports clsBuscarCodProdSAT
Imports aviMantPorcGenerales

Partial Public Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each input label is checked with ValidaQueElTextoNoQuedeVacio before CDec converts it, and
    ''' lblUT is not checked. The total is computed from lblUXP.text after it has been formatted, so
    ''' it starts from the per piece utility rounded to two decimals. For example, a raw per piece
    ''' value of 2.345 is shown as "2.35", and the total is 2.35 times the quantity in lblC.
    ''' </summary>
    Private Sub AsignaUtilidad(ByRef lblUXP As Object, ByVal lblUT As Object, ByVal lblR As Object, ByVal lblPXP As Object, ByVal lblC As Object)
        mdlProcesosGenerales.oProcGenerales.ValidaQueElTextoNoQuedeVacio(lblR)
        mdlProcesosGenerales.oProcGenerales.ValidaQueElTextoNoQuedeVacio(lblPXP)
        mdlProcesosGenerales.oProcGenerales.ValidaQueElTextoNoQuedeVacio(lblC)
        lblUXP.text = (Format(CalculaUtilidadPorPieza(CDec(lblR.text), CDec(lblPXP.text)), "###,###,##0.00"))
        lblUT.text = (Format(CalculaUtilidadTotal(CDec(lblUXP.text), CDec(lblC.text)), "###,###,##0.00"))

    End Sub
    ''' <summary>
    ''' Clave and Descripcion are ByRef and are overwritten only when the dialog was not closed with
    ''' Escape, its exit option is "A" and it returned a non-empty record number. In every other
    ''' case the caller keeps its previous values.
    ''' </summary>
    Private Sub BuscarClaveDeProductoDelSAT(ByRef Clave As String, ByRef Descripcion As String)
        Dim Respuesta As String = ""
        Dim frmBuscarProdSAT As New frmBuscarClaveProductoSAT

        With frmBuscarProdSAT
            .UcBuscarCodProdSAT1.BaseDeDatos = pBaseDeDatos
            .UcBuscarCodProdSAT1.Servidor = pServidor
            .UcBuscarCodProdSAT1.NombreDeUsuario = pNombreDeUsuario
            ' The database, server and user must be assigned before InicializarControl, which runs
            ' with those values.
            .UcBuscarCodProdSAT1.InicializarControl()
            ' ShowDialog throws when the form is already visible, so the form is hidden before it
            ' is shown modally.
            .Visible = False
            .ShowDialog(Me)
            Try
                If Not CerrarPorEscape Then
                    If .UcBuscarCodProdSAT1.OpcionDeSalida = "A" Then
                        If Len(.UcBuscarCodProdSAT1.NumeroDeRegistro) > 0 Then
                            Clave = .UcBuscarCodProdSAT1.NumeroDeRegistro
                            Descripcion = .UcBuscarCodProdSAT1.TextoDeRegistro
                        End If
                    End If
                End If
                ' The shared CerrarPorEscape flag is cleared after each use so that an Escape from
                ' this search does not cancel the next one.
                CerrarPorEscape = False
            Catch ex As Exception
                Respuesta = ""
            End Try

        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        frmBuscarProdSAT.Dispose()
    End Sub
    ''' <summary>
    ''' The query depends on two fields. When both the invoice number and the provider are empty, it
    ''' reads every serial of the product. When both are filled, it filters by provider key, invoice
    ''' number and txtLFactura. When only one of them is filled, no query runs, oDrP stays Nothing
    ''' and the else branch handles it.
    ''' </summary>
    Private Sub BuscarNumerosDeSerieRegistrados()
        Dim i As Integer = 0
        Dim oDrP As SqlDataReader = Nothing

        If Len(txtNFactura.Text.Trim) = 0 And Len(cmbProveedor.Text.Trim) = 0 Then
            oDrP = oMantNumDeSerie.ObtenerNumerosDeSeriePorProducto(pBaseDeDatos, pServidor, txtProducto.Text)
        ElseIf Len(txtNFactura.Text.Trim) > 0 And Len(cmbProveedor.Text.Trim) > 0 Then
            ' Llave maps the provider selected in cmbProveedor to its key through ArrProveedor.
            oDrP = oMantNumDeSerie.ObtenerNumerosDeSeriePorPPFL(pBaseDeDatos,
                                                                  pServidor,
                                                                  txtProducto.Text,
                                                                  Llave(ArrProveedor, cmbProveedor),
                                                                  txtNFactura.Text,
                                                                  txtLFactura.Text)
        End If

        If oDrP IsNot Nothing AndAlso oDrP.HasRows Then
            ' Setting ColumnCount to 0 removes the existing columns before they are added again,
            ' so repeated searches do not duplicate them.
            With Me.dgvSeriesRegistradas
                .RowCount = 1
                .ColumnCount = 0
                .Columns.Add("Registro", "Registro")
                .Columns.Add("Serie", "Serie")
                .Columns.Add("Vendido", "Vendido")
                .Columns.Add("Devuelto", "Devuelto")
                .Columns.Add("Cancelado", "Cancelado")
                .Columns.Add("R.E.", "R.E.")
                .AutoResizeColumns()
                ' The Cancelado column is filled in the loop but kept hidden.
                .Columns(ns_Cancelado).Visible = False
                .RowsDefaultCellStyle.BackColor = Color.White
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Turquoise
            End With
            With Me.dgvSeriesRegistradas
                ' The row counter i starts at 0 and rises by one for each reader row. Each Boolean
                ' flag is shown as "Si" or "No".
                Do While oDrP.Read
                    .Rows.Add()
                    .Item(ns_Registro, i).Value = oDrP.Item("Registro")
                    .Item(ns_Serie, i).Value = IIf(IsDBNull(oDrP.Item("Serie").ToString), "", oDrP.Item("Serie"))
                    .Item(ns_Vendido, i).Value = IIf(oDrP.Item("Vendido"), "Si", "No")
                    .Item(ns_Devuelto, i).Value = IIf(oDrP.Item("Devuelto"), "Si", "No")
                    .Item(ns_Cancelado, i).Value = IIf(oDrP.Item("Cancelado"), "Si", "No")
                    i += 1
                Loop

            End With
            ' The reader is closed here on the filled path. The else branch closes it only if a
            ' query actually ran.
            oDrP.Close()
        Else
            ' When no query ran or it returned no rows, the serial quantity field is reset to "1".
            txtCantidadDeNumeros.Text = "1"
            i = 0
            If oDrP IsNot Nothing Then oDrP.Close()
        End If


    End Sub
    ''' <summary>
    ''' Runs only when the web page service is on. For each image index in lvImagenes, it deletes
    ''' IMG and THM jpg files named from the product code plus the index in the startup folder. For
    ''' example, code "A12" with two images targets IMGA120.jpg, THMA120.jpg, IMGA121.jpg and
    ''' THMA121.jpg.
    ''' </summary>
    Private Sub BorrarImagenesLocales()
        If pServicioPaginaWeb Then
            If lvImagenes.Items.Count > 0 Then
                For ii As Integer = 0 To lvImagenes.Items.Count - 1
                    Dim Producto As String = System.IO.Path.Combine(Application.StartupPath, "IMG" + txtProducto.Text.Trim + ii.ToString.Trim + ".jpg")
                    Dim Thumbnail As String = System.IO.Path.Combine(Application.StartupPath, "THM" + txtProducto.Text.Trim + ii.ToString.Trim + ".jpg")
                    If System.IO.File.Exists(Producto) Then
                        System.IO.File.Delete(Producto)
                    End If
                    If System.IO.File.Exists(Thumbnail) Then
                        System.IO.File.Delete(Thumbnail)
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts on the current ProcesoDeOperacion and usually moves the control to the next step. The
    ''' wait cursor and EnterCapturado are reset at the end whichever branch ran.
    ''' </summary>
    Private Sub ClickEnBotonAceptar()
        Dim ds As DataSet = Nothing

        Cursor = Cursors.WaitCursor
        If Len(txtProducto.Text.Trim()) > 0 Then 'Se trata de un alta o la modificación de algún campo que no sea el código del productos
            If Me.ProcesoDeOperacion = 0 Then   'Se esta agregando un nuevo registro
                ' pWSLocal chooses between two web service proxies that expose the same
                ' DSDatosProducto call. The returned DataSet is then used without a Nothing check.
                If pWSLocal Then
                    Dim ws As New TWSsyralor.AVI5m
                    ds = ws.DSDatosProducto(pUsuario, pPassword, pBaseDeDatos, pServidor, Me.txtProducto.Text.Trim(), pAlmacen)
                Else
                    Dim ws As New WSsyralor.AVI5m
                    ds = ws.DSDatosProducto(pUsuario, pPassword, pBaseDeDatos, pServidor, Me.txtProducto.Text.Trim(), pAlmacen)
                End If

                ' A product counts as found only when the "Productos" table exists and has rows. A
                ' missing table and an empty table both lead to the same registration prompt.
                If ds.Tables.Contains("Productos") Then
                    If ds.Tables("Productos").Rows.Count > 0 Then 'El registro se encontró
                        Me.MoverDatosDelProductoAlFormulario(ds)
                        ' Web page data is read only when the web service is enabled and not
                        ' suspended. It is moved to the form only when either the ProductoWeb or
                        ' the Imagenes table is present.
                        If pServicioPaginaWeb And Not pServicioWebSuspendido Then
                            Dim dsW As DataSet = LeerInformacionPaginaWeb()
                            If dsW.Tables.Contains("ProductoWeb") Or dsW.Tables.Contains("Imagenes") Then
                                Me.MoverDatosDelProductoWebAlFormulario(dsW)
                            End If

                        End If
                        Me.ControlesEnOperacion()
                        tabProductos.SelectedTab = tabProductos.TabPages(0)
                        btnModificar.Focus()
                    Else
                        ' When the user confirms registration, the control moves to step 2 for
                        ' capturing a new product. The price capture control receives the code,
                        ' the detail fields are unlocked and the price lists are filled.
                        Dim Respuesta As MsgBoxResult = MsgBox("El producto no se tiene registrado, desea darlo de alta...?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "PRODUCTO NO REGISTRADO")
                        If Respuesta = MsgBoxResult.Yes Then
                            Dim oResp As New clsRegistrarProductoSP

                            With oResp
                                .BaseDeDatos = pBaseDeDatos.Trim
                                .Servidor = pServidor.Trim
                                .Almacen = pAlmacen
                                .Producto = txtProducto.Text.Trim
                                .GrabarCodigo = True
                            End With

                            UcCapturarPrecios1.Producto = Me.txtProducto.Text
                            ' ProcesoDeOperacion is set to 2 before ControlesAgrega2 is called,
                            ' because ControlesAgrega2 reads it to disable btnAgregarLista and the
                            ' tab stop of dgvLdP.
                            ProcesoDeOperacion = 2
                            ControlesAgrega2()
                            LlenarListasDePrecios(False)
                            txtNombre.Focus()
                        Else
                            btnBuscar.Focus()
                        End If

                    End If
                Else
                    ' This repeats the registration prompt for the case where the service returned
                    ' no "Productos" table at all.
                    Dim Respuesta As MsgBoxResult = MsgBox("El producto no se tiene registrado, desea darlo de alta...?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "PRODUCTO NO REGISTRADO")
                    If Respuesta = MsgBoxResult.Yes Then
                        Dim oResp As New clsRegistrarProductoSP

                        With oResp
                            .BaseDeDatos = pBaseDeDatos.Trim
                            .Servidor = pServidor.Trim
                            .Almacen = pAlmacen
                            .Producto = txtProducto.Text.Trim
                            .GrabarCodigo = True
                        End With

                        UcCapturarPrecios1.Producto = Me.txtProducto.Text
                        ProcesoDeOperacion = 2
                        ControlesAgrega2()
                        LlenarListasDePrecios(False)
                        txtNombre.Focus()
                    Else
                        btnBuscar.Focus()
                    End If
                End If

            ElseIf Me.ProcesoDeOperacion = 2 Or Me.ProcesoDeOperacion = 7 Then 'Se ha dado de alta un nuevo registro
                'Debe validarse que son datos introducidos
                If ValidarInformacionIntroducida() Then
                    ' Saving requires validation to pass and RegrabarRegistro to return 0. Setting
                    ' GrabarDatos to 1 on the price capture control triggers its save.
                    If Me.RegrabarRegistro = 0 Then
                        UcCapturarPrecios1.GrabarDatos = 1
                        ' Only step 2 returns to the starting state after saving. Step 7 keeps its
                        ' controls and its ProcesoDeOperacion value.
                        If Me.ProcesoDeOperacion = 2 Then
                            MsgBox("El registro ha sido grabado", vbInformation, "REGISTRO GRABADO")
                            UcCapturarPrecios1.InicializarControl()
                            Me.ControlesInicioOperacion()
                            ProcesoDeOperacion = 0
                            CopiarPrecios = False
                            txtProducto.Focus()
                        End If
                    End If
                End If
            ElseIf ProcesoDeOperacion = 5 Then 'Se esta duplicando desde el inicio sin haber buscado un registro anterior
                ' In step 5, a code that already exists is rejected and cleared so another can be
                ' typed.
                If ElProductoExiste() Then
                    MsgBox("El registro no puede ser dado de alta porque ya existe", vbOKOnly, "REGISTRO DUPLICADO")
                    txtProducto.Text = ""
                    txtProducto.Focus()
                Else
                    Dim oResp As New clsRegistrarProductoSP

                    With oResp
                        .BaseDeDatos = pBaseDeDatos.Trim
                        .Servidor = pServidor.Trim
                        .Almacen = pAlmacen
                        .Producto = txtProducto.Text.Trim
                        .GrabarCodigo = True
                    End With

                    UcCapturarPrecios1.Producto = txtProducto.Text.Trim
                    ' ControlesAgrega2 runs while ProcesoDeOperacion is still 5, so neither of its
                    ' 2 nor 3 branches applies. In that case dgvLdP.TabStop and btnAgregarLista
                    ' keep whatever state they already had.
                    Me.ControlesAgrega2()
                    LlenarListasDePrecios(False)
                    txtNombre.Focus()
                    ' The duplicate steps differ only here and in the prompt that follows: step 5
                    ' sets CopiarPrecios to False and step 6 sets it to True. Both then switch to
                    ' step 2, so the next Accept click saves the new product.
                    CopiarPrecios = False
                    ProcesoDeOperacion = 2
                End If
            ElseIf Me.ProcesoDeOperacion = 6 Then  'Se esta duplicando un registro anterior
                ' gNumeroDeProductoAnterior keeps the code shown when Copiar was pressed (btnCopiar_Click).
                If ElProductoExiste() Then
                    MsgBox("El registro no puede ser dado de alta porque ya existe", vbOKOnly, "REGISTRO DUPLICADO")
                    txtProducto.Text = ""
                    txtProducto.Focus()
                Else
                    Dim oResp As New clsRegistrarProductoSP

                    With oResp
                        .BaseDeDatos = pBaseDeDatos.Trim
                        .Servidor = pServidor.Trim
                        .Almacen = pAlmacen
                        .Producto = txtProducto.Text.Trim
                        .GrabarCodigo = True
                    End With

                    UcCapturarPrecios1.Producto = txtProducto.Text.Trim
                    ' As in step 5, ControlesAgrega2 is called before ProcesoDeOperacion becomes
                    ' 2, so its list button branch is skipped.
                    Me.ControlesAgrega2()
                    LlenarListasDePrecios(False)
                    txtNombre.Focus()
                    CopiarPrecios = True
                    ProcesoDeOperacion = 2
                    MsgBox("Modifique la descripcion del producto de acuerdo al nuevo codigo.", MsgBoxStyle.Information, "NUEVA DESCRIPCION")

                End If

            ElseIf Me.ProcesoDeOperacion = 3 Then
                ' Step 3 saves a modification under the same validation and RegrabarRegistro
                ' conditions as step 2.
                If ValidarInformacionIntroducida() Then
                    If Me.RegrabarRegistro = 0 Then
                        UcCapturarPrecios1.GrabarDatos = 1
                        ' Any non-empty CodigoDeError compares greater than an empty string. The
                        ' tax warning is only shown, and the control still returns to the starting
                        ' state afterwards.
                        If UcCapturarPrecios1.CodigoDeError > "" Then
                            MsgBox("Error " & UcCapturarPrecios1.CodigoDeError.Trim & " " & UcCapturarPrecios1.MensajeDeError.Trim & ". Lo cual podria ocasionar errores al facturar. Verifique.", MsgBoxStyle.Exclamation, "IMPUESTOS")
                        End If
                        UcCapturarPrecios1.InicializarControl()
                        Me.ControlesInicioOperacion()
                        ProcesoDeOperacion = 0
                        txtProducto.Focus()
                    End If
                End If
            End If
        Else
            'Si no se tiene ningun dato del nuevo articulo
            MsgBox("Debe digitar un código de producto", vbOKOnly + vbExclamation, "CÓDIGO DE PRODUCTO")
            txtProducto.Focus()
        End If
        ' EnterCapturado is cleared on every path, including the empty code path.
        Me.EnterCapturado = False
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sets up the step where only the product code can be typed. The search button and every
    ''' detail field are disabled, and only Aceptar and Cancelar stay active among the main buttons.
    ''' </summary>
    Private Sub ControlesAgrega()

        txtProducto.Enabled = True
        btnBuscar.Enabled = False
        txtNombre.Enabled = False
        Me.chkProductoCancelado.Enabled = False
        chkKitArmado.Enabled = False
        Me.btnBuscarClaveProdSAT.Enabled = False
        Me.txtCveProductoSAT.Enabled = False
        ProgressBar.Visible = False
        chbMostrarFotografia.Enabled = True
        btnAgregarImagen.Enabled = False
        btnImagenDeArchivo.Enabled = False
        btnQuitarImagen.Enabled = False
        btnEditarImagen.Enabled = False
        pbFotografia.Enabled = False
        txtCodigoAlterno.Enabled = False
        btnPresentacion.Enabled = False
        cmbPresentacion.Enabled = False
        txtContenido.Enabled = False
        btnMedida.Enabled = False
        cmbMedida.Enabled = False
        txtSubProducto.Enabled = False
        btnBuscarSP.Enabled = False
        txtNombreSubProducto.Enabled = False
        btnMarca.Enabled = False
        cmbMarca.Enabled = False
        btnBorrarMarca.Enabled = False
        btnDepartamento.Enabled = False
        cmbDepartamento.Enabled = False
        btnFamilia.Enabled = False
        cmbFamilia.Enabled = False
        txtModelo.Enabled = False
        btnColor.Enabled = False
        cmbColor.Enabled = False
        btnTalla.Enabled = False
        cmbTalla.Enabled = False
        txtProductoS1.Enabled = False
        btnBuscarPS1.Enabled = False
        txtDescripcionPS1.Enabled = False
        txtProductoS2.Enabled = False
        btnBuscarPS2.Enabled = False
        txtDescripcionPS2.Enabled = False
        txtProductoS3.Enabled = False
        btnBuscarPS3.Enabled = False
        txtDescripcionPS3.Enabled = False
        btnTipoDeMoneda.Enabled = False
        cmbTipoDeMoneda.Enabled = False
        txtPrecioDeLista.Enabled = False
        txtDcto1.Enabled = False
        txtDcto2.Enabled = False
        txtDcto3.Enabled = False
        txtDcto4.Enabled = False
        txtDcto5.Enabled = False
        txtCostoUnitario.Enabled = False
        btnAgregarLista.Enabled = False
        txtStockMinimo.Enabled = False
        txtStockMaximo.Enabled = False
        txtExistencia.Enabled = False
        txtAnaquel.Enabled = False
        chkManejaNumerosDeSerie.Enabled = False
        ' CheckState converts to Boolean, so Unchecked disables the kit controls while Checked or
        ' Indeterminate enables them.
        txtProductoKit.Enabled = chkKitArmado.CheckState
        btnBuscarKit.Enabled = chkKitArmado.CheckState
        txtCantidadKit.Enabled = chkKitArmado.CheckState
        btnOkKit.Enabled = chkKitArmado.CheckState
        txtNombreKit.Enabled = chkKitArmado.CheckState
        dgvProductosKit.Enabled = chkKitArmado.CheckState

        'Opciones de manejo de precio sugerido, informacion de mostrador y paginaweb
        chkManejarPrecioSugerido.Enabled = False
        chbMostrarImagenes.Enabled = True
        lvImagenes.Enabled = False
        pbImagenWeb.Enabled = False
        btnImagenDeArchivoWeb.Enabled = False
        btnQuitarImagenWeb.Enabled = False
        txtDescripcionEspecifica.Enabled = False
        btnInstructivoPDF.Enabled = False
        txtInstructivoPDF.Enabled = False
        cbInstructivoPDF.Enabled = False
        btnInformacionTecnicaPDF.Enabled = False
        txtInformacionTecnicaPDF.Enabled = False
        cbInformacionTecnicaPDF.Enabled = False
        chbMostrarPrecio.Enabled = False
        txtSiNoMostrarPrecio.Enabled = False
        ' Whatever the web service flags are, the image list and the web information group end up
        ' disabled in this step.
        If pServicioPaginaWeb = True Then
            If pServicioWebSuspendido Then
                lvImagenes.Enabled = False
                gbInformacionWeb.Enabled = False
            Else
                lvImagenes.Enabled = False
                gbInformacionWeb.Enabled = False
            End If
        Else
            lvImagenes.Enabled = False
            gbInformacionWeb.Enabled = False
        End If

        txtObservaciones.Enabled = False

        'Botones de Control del mantenimiento de clientes
        btnMultiplicar.Enabled = False
        btnCopiar.Enabled = False
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
        btnModificar.Enabled = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = True
    End Sub
    ''' <summary>
    ''' Sets up the step for capturing or editing the details of a fixed product code. The code
    ''' field and search button are locked and the detail fields are opened. The description boxes
    ''' next to the related product code fields stay disabled.
    ''' </summary>
    Private Sub ControlesAgrega2()
        txtProducto.Enabled = False
        btnBuscar.Enabled = False
        txtNombre.Enabled = True
        chkProductoCancelado.Enabled = True
        chkKitArmado.Enabled = True
        btnBuscarClaveProdSAT.Enabled = True
        txtCveProductoSAT.Enabled = True
        ProgressBar.Visible = False
        chbMostrarFotografia.Enabled = True
        btnAgregarImagen.Enabled = True
        btnImagenDeArchivo.Enabled = True
        btnQuitarImagen.Enabled = True
        btnEditarImagen.Enabled = True
        pbFotografia.Enabled = True
        txtCodigoAlterno.Enabled = True
        btnPresentacion.Enabled = True
        cmbPresentacion.Enabled = True
        txtContenido.Enabled = True
        btnMedida.Enabled = True
        cmbMedida.Enabled = True
        txtSubProducto.Enabled = True
        btnBuscarSP.Enabled = True
        txtNombreSubProducto.Enabled = False
        btnMarca.Enabled = True
        cmbMarca.Enabled = True
        btnBorrarMarca.Enabled = True
        btnDepartamento.Enabled = True
        cmbDepartamento.Enabled = True
        btnFamilia.Enabled = True
        cmbFamilia.Enabled = True
        txtModelo.Enabled = True
        btnColor.Enabled = True
        cmbColor.Enabled = True
        btnTalla.Enabled = True
        cmbTalla.Enabled = True
        txtProductoS1.Enabled = True
        btnBuscarPS1.Enabled = True
        txtDescripcionPS1.Enabled = False
        txtProductoS2.Enabled = True
        btnBuscarPS2.Enabled = True
        txtDescripcionPS2.Enabled = False
        txtProductoS3.Enabled = True
        btnBuscarPS3.Enabled = True
        txtDescripcionPS3.Enabled = False
        btnTipoDeMoneda.Enabled = True
        cmbTipoDeMoneda.Enabled = True
        txtPrecioDeLista.Enabled = True
        txtDcto1.Enabled = True
        txtDcto2.Enabled = True
        txtDcto3.Enabled = True
        txtDcto4.Enabled = True
        txtDcto5.Enabled = True
        txtCostoUnitario.Enabled = True
        ' List additions and tab navigation into dgvLdP are allowed only in step 3. For step 2
        ' they are turned off. For any other value, their current state is left unchanged.
        If ProcesoDeOperacion = 2 Then
            dgvLdP.TabStop = False
            btnAgregarLista.Enabled = False
        ElseIf ProcesoDeOperacion = 3 Then
            dgvLdP.TabStop = True
            btnAgregarLista.Enabled = True
        End If

        dgvLdP.Enabled = True
        ' HControles is set to True so the embedded price capture control is also available for
        ' input.
        UcCapturarPrecios1.HControles = True

        txtStockMinimo.Enabled = True
        txtStockMaximo.Enabled = True
        txtExistencia.Enabled = True
        txtAnaquel.Enabled = True

        chkManejaNumerosDeSerie.Enabled = True

        ' As in ControlesAgrega, the kit controls follow the CheckState of chkKitArmado at the
        ' time of the call.
        txtProductoKit.Enabled = chkKitArmado.CheckState
        btnBuscarKit.Enabled = chkKitArmado.CheckState
        txtCantidadKit.Enabled = chkKitArmado.CheckState
        btnOkKit.Enabled = chkKitArmado.CheckState
        txtNombreKit.Enabled = chkKitArmado.CheckState
        dgvProductosKit.Enabled = chkKitArmado.CheckState

        'Opciones de manejo de precio sugerido, informacion de mostrador y paginaweb
        chkManejarPrecioSugerido.Enabled = True
        ' The web images and the web information group are shown and enabled only when the web
        ' service is on and not suspended. Only in that case is chbMostrarPrecio enabled, while
        ' txtSiNoMostrarPrecio stays disabled.
        If pServicioPaginaWeb = True Then
            If pServicioWebSuspendido Then
                chbMostrarImagenes.Enabled = True
                lvImagenes.Enabled = False
                lvImagenes.Visible = False
                pbImagenWeb.Enabled = False
                btnImagenDeArchivoWeb.Enabled = False
                btnQuitarImagenWeb.Enabled = False
                gbInformacionWeb.Enabled = False
                gbInformacionWeb.Visible = False
                txtDescripcionEspecifica.Enabled = False
                txtInstructivoPDF.Enabled = False
                btnInstructivoPDF.Enabled = False
                cbInstructivoPDF.Enabled = False
                txtInformacionTecnicaPDF.Enabled = False
                btnInformacionTecnicaPDF.Enabled = False
                cbInformacionTecnicaPDF.Enabled = False
            Else
                chbMostrarImagenes.Enabled = True
                lvImagenes.Enabled = True
                lvImagenes.Visible = True
                pbImagenWeb.Enabled = True
                btnImagenDeArchivoWeb.Enabled = True
                btnQuitarImagenWeb.Enabled = True
                gbInformacionWeb.Enabled = True
                gbInformacionWeb.Visible = True
                txtDescripcionEspecifica.Enabled = True
                txtInstructivoPDF.Enabled = True
                btnInstructivoPDF.Enabled = True
                cbInstructivoPDF.Enabled = True
                txtInformacionTecnicaPDF.Enabled = True
                btnInformacionTecnicaPDF.Enabled = True
                cbInformacionTecnicaPDF.Enabled = True
                chbMostrarPrecio.Enabled = True
                txtSiNoMostrarPrecio.Enabled = False

            End If
        Else
            chbMostrarImagenes.Enabled = True
            lvImagenes.Enabled = False
            lvImagenes.Visible = False
            pbImagenWeb.Enabled = False
            btnImagenDeArchivoWeb.Enabled = False
            btnQuitarImagenWeb.Enabled = False
            gbInformacionWeb.Enabled = False
            gbInformacionWeb.Visible = False
            txtDescripcionEspecifica.Enabled = False
            txtInstructivoPDF.Enabled = False
            btnInstructivoPDF.Enabled = False
            cbInstructivoPDF.Enabled = False
            txtInformacionTecnicaPDF.Enabled = False
            btnInformacionTecnicaPDF.Enabled = False
            cbInformacionTecnicaPDF.Enabled = False


        End If

        txtObservaciones.Enabled = True

        'Botones de Control del mantenimiento de clientes
        btnMultiplicar.Enabled = False
        btnCopiar.Enabled = False
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
        btnModificar.Enabled = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = True
    End Sub
End Class
