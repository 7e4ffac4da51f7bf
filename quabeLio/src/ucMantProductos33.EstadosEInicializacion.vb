' Loads the product maintenance control's lookup data and moves its controls between a blank start
' state and a state for working on a loaded product. InicializarControl is the entry point: it
' fetches one DataSet holding parameters and combo tables, fills each combo together with a
' parallel array of keys whose positions match the combo indexes, hands the currency arrays to
' UcCapturarPrecios1, and then calls ControlesInicioOperacion. ControlesInicioOperacion and
' ControlesEnOperacion set Enabled on nearly every field, and call the smaller Habilita helpers to
' switch the serial number, kit and suggested price sections as a block. The two Web flags
' pServicioPaginaWeb and pServicioWebSuspendido are shared by both state methods, and
' LlenaListView fills ArrNImagenes so each entry lines up with an image list item.
Imports clsProcGenerales.clsProcGenerales
Imports clsBuscarCodProdSAT.clsBuscarCodProdSAT
Imports evdeRia.clsAvisoMsg
Imports clsBuscarP.clsBuscarP
Imports clsCapturarPrecios.ucCapturarPrecios
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.Services
Imports aviMantPorcGenerales

Partial Public Class ucMantProductos33
    Inherits UserControl

#Region "Procesos privados"

    ''' <summary>
    ''' Puts the control into its browsing state for a product already on screen: it changes Enabled
    ''' only and keeps all values, so it must run after the product's data is loaded. The product
    ''' key and search stay usable to move to another product, the data fields are locked, and the
    ''' picture boxes, photo checkbox, price grid and specific description stay usable. Copiar,
    ''' Modificar, Borrar and Cancelar are on and Nuevo and Aceptar are off, which is the reverse of
    ''' ControlesInicioOperacion.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        'Se ha ejecutado el botón de modificar
        txtProducto.Enabled = True
        btnBuscar.Enabled = True
        txtNombre.Enabled = False
        chkProductoCancelado.Enabled = False
        chkKitArmado.Enabled = False
        btnBuscarClaveProdSAT.Enabled = False
        txtCveProductoSAT.Enabled = False
        ProgressBar.Visible = False
        chbMostrarFotografia.Enabled = True
        btnAgregarImagen.Enabled = False
        btnImagenDeArchivo.Enabled = False
        btnQuitarImagen.Enabled = False
        btnEditarImagen.Enabled = False

        pbFotografia.Enabled = True
        pbImagenWeb.Enabled = True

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
        dgvLdP.Enabled = True
        ' The embedded price capture control has no Enabled call here and is switched through its
        ' own HControles property instead.
        UcCapturarPrecios1.HControles = False

        txtStockMinimo.Enabled = False
        txtStockMaximo.Enabled = False
        txtExistencia.Enabled = False
        txtAnaquel.Enabled = False

        chkManejaNumerosDeSerie.Enabled = False
        ' Passing False locks every serial number field, including the registered series grid and
        ' its OK and delete buttons.
        HabilitaCapturaNumerosDeSerie(False)

        ' The kit fields are switched one by one here rather than through HabilitaCapturaDeKit, so
        ' btnIrProductoKit and btnBorrarKit keep whatever state they already had.
        txtProductoKit.Enabled = False
        btnBuscarKit.Enabled = False
        txtCantidadKit.Enabled = False
        btnOkKit.Enabled = False
        txtNombreKit.Enabled = False
        dgvProductosKit.Enabled = False

        chkManejarPrecioSugerido.Enabled = False
        HabilitaCapturaDePrecioSugerido(False)

        chbMostrarImagenes.Enabled = True
        lvImagenes.Enabled = False
        btnImagenDeArchivoWeb.Enabled = False
        btnQuitarImagenWeb.Enabled = False

        txtDescripcionEspecifica.Enabled = True

        btnInstructivoPDF.Enabled = False
        txtInstructivoPDF.Enabled = False
        cbInstructivoPDF.Enabled = False
        btnInformacionTecnicaPDF.Enabled = False
        txtInformacionTecnicaPDF.Enabled = False
        cbInformacionTecnicaPDF.Enabled = False

        chbMostrarPrecio.Enabled = False
        txtSiNoMostrarPrecio.Enabled = False

        ' gbInformacionWeb ends up disabled in every branch; only lvImagenes depends on the flags,
        ' and it is enabled whenever pServicioPaginaWeb is True, whether or not the service is
        ' suspended.
        If pServicioPaginaWeb Then
            If pServicioWebSuspendido Then
                lvImagenes.Enabled = True
                gbInformacionWeb.Enabled = False
            Else
                lvImagenes.Enabled = True
                gbInformacionWeb.Enabled = False
            End If
        Else
            lvImagenes.Enabled = False
            gbInformacionWeb.Enabled = False
        End If

        txtObservaciones.Enabled = False
        txtUsuario.Enabled = False
        txtFechaDeActualizacion.Enabled = False

        ' Multiplying needs at least one color and at least one size to combine, so the button is
        ' on only when both combos have items; for example 3 colors and 0 sizes leaves it off.
        If cmbColor.Items.Count > 0 And cmbTalla.Items.Count > 0 Then
            btnMultiplicar.Enabled = True
        Else
            btnMultiplicar.Enabled = False
        End If
        btnCopiar.Enabled = True
        btnNuevo.Enabled = False
        btnAceptar.Enabled = False
        btnModificar.Enabled = True
        btnBorrar.Enabled = True
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears every field and returns the control to the state for starting a new operation: the
    ''' first tab is shown, only the product key and search are usable, and Nuevo and Aceptar are
    ''' the only action buttons enabled. Combos are set to index -1 so nothing is selected, quantity
    ''' fields reset to "0.000" and money fields to "0.00", and both picture boxes show the no-image
    ''' resource. It runs at the end of InicializarControl, so the combos are already filled when it
    ''' resets them.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        'Inicializar todos los controles para nuevo producto
        tabProductos.SelectedTab = tabProductos.TabPages.Item(0)
        txtProducto.Enabled = True
        txtProducto.Text = ""
        btnBuscar.Enabled = True
        txtNombre.Enabled = False
        txtNombre.Text = ""
        chkProductoCancelado.Enabled = False
        chkProductoCancelado.CheckState = CheckState.Unchecked
        chkKitArmado.Enabled = False
        chkKitArmado.CheckState = CheckState.Unchecked
        btnBuscarClaveProdSAT.Enabled = False
        txtCveProductoSAT.Enabled = False
        txtCveProductoSAT.Text = ""
        txtDescProductoSAT.Text = ""
        ProgressBar.Visible = False
        chbMostrarFotografia.Enabled = True
        chbMostrarFotografia.Checked = False
        btnAgregarImagen.Enabled = False
        btnImagenDeArchivo.Enabled = False
        btnQuitarImagen.Enabled = False
        btnEditarImagen.Enabled = False
        pbFotografia.Enabled = True
        ' Setting BackgroundImage to Nothing as well keeps an earlier product's picture from
        ' showing behind the placeholder.
        pbFotografia.Image = My.Resources.sinimagen
        pbFotografia.BackgroundImage = Nothing

        txtCodigoAlterno.Enabled = False
        txtCodigoAlterno.Text = ""
        btnPresentacion.Enabled = False
        cmbPresentacion.Enabled = False
        cmbPresentacion.SelectedIndex = -1
        txtContenido.Enabled = False
        txtContenido.Text = "0.000"
        btnMedida.Enabled = False
        cmbMedida.Enabled = False
        cmbMedida.SelectedIndex = -1

        txtSubProducto.Enabled = False
        txtSubProducto.Text = ""
        btnBuscarSP.Enabled = False
        txtNombreSubProducto.Enabled = False
        txtNombreSubProducto.Text = ""

        btnMarca.Enabled = False
        cmbMarca.Enabled = False
        cmbMarca.SelectedIndex = -1
        btnBorrarMarca.Enabled = False

        btnDepartamento.Enabled = False
        cmbDepartamento.Enabled = False
        cmbDepartamento.SelectedIndex = -1
        btnFamilia.Enabled = False
        cmbFamilia.Enabled = False
        cmbFamilia.SelectedIndex = -1

        txtModelo.Enabled = False
        txtModelo.Text = ""
        btnColor.Enabled = False
        cmbColor.Enabled = False
        cmbColor.SelectedIndex = -1
        btnTalla.Enabled = False
        cmbTalla.Enabled = False
        cmbTalla.SelectedIndex = -1

        txtProductoS1.Enabled = False
        txtProductoS1.Text = ""
        btnBuscarPS1.Enabled = False
        txtDescripcionPS1.Enabled = False
        txtDescripcionPS1.Text = ""
        txtProductoS2.Enabled = False
        txtProductoS2.Text = ""
        btnBuscarPS2.Enabled = False
        txtDescripcionPS2.Enabled = False
        txtDescripcionPS2.Text = ""
        txtProductoS3.Enabled = False
        txtProductoS3.Text = ""
        btnBuscarPS3.Enabled = False
        txtDescripcionPS3.Enabled = False
        txtDescripcionPS3.Text = ""

        btnTipoDeMoneda.Enabled = False
        cmbTipoDeMoneda.Enabled = False
        cmbTipoDeMoneda.SelectedIndex = -1
        txtPrecioDeLista.Enabled = False
        txtPrecioDeLista.Text = "0.00"
        txtDcto1.Enabled = False
        txtDcto1.Text = "0.00"
        txtDcto2.Enabled = False
        txtDcto2.Text = "0.00"
        txtDcto3.Enabled = False
        txtDcto3.Text = "0.00"
        txtDcto4.Enabled = False
        txtDcto4.Text = "0.00"
        txtDcto5.Enabled = False
        txtDcto5.Text = "0.00"

        txtCostoUnitario.Enabled = False
        txtCostoUnitario.Text = "0.00"
        btnAgregarLista.Enabled = False
        dgvLdP.Rows.Clear()
        ' Resets the embedded price control's own state in addition to clearing the list grid
        ' above it.
        UcCapturarPrecios1.InicializarControl()

        txtStockMinimo.Enabled = False
        txtStockMinimo.Text = "0.000"
        txtStockMaximo.Enabled = False
        txtStockMaximo.Text = "0.000"
        txtExistencia.Enabled = False
        txtExistencia.Text = "0.000"
        txtAnaquel.Enabled = False
        txtAnaquel.Text = ""

        chkManejaNumerosDeSerie.Enabled = False
        chkManejaNumerosDeSerie.CheckState = CheckState.Unchecked
        ' CheckState is converted to Boolean here; Unchecked converts to False, so after the line
        ' above this always locks the serial number section.
        HabilitaCapturaNumerosDeSerie(chkManejaNumerosDeSerie.CheckState)

        ' The serial capture fields are emptied separately because HabilitaCapturaNumerosDeSerie
        ' only changes Enabled and leaves the text alone.
        txtNFactura.Text = ""
        txtLFactura.Text = ""
        cmbProveedor.SelectedIndex = -1
        ' One is the starting quantity of serial numbers to capture.
        txtCantidadDeNumeros.Text = "1"
        txtNumeroDeSerie.Text = ""

        HabilitaCapturaDeKit(False)
        dgvProductosKit.Rows.Clear()

        txtProductoKit.Text = ""
        txtCantidadKit.Text = "0.000"
        txtNombreKit.Text = ""

        chkManejarPrecioSugerido.Enabled = False
        HabilitaCapturaDePrecioSugerido(False)
        txtPorcentajeDeIncremento.Text = "0"
        ' SelectedIndex 0 requires cmbFactorDeRedondeo to hold at least one item; on an empty
        ' combo the assignment throws ArgumentOutOfRangeException.
        cmbFactorDeRedondeo.SelectedIndex = 0
        chbMostrarImagenes.Checked = False
        chbMostrarImagenes.Enabled = True
        lvImagenes.Enabled = False
        ' Both the list items and the image list are cleared so no image index from the previous
        ' product stays in place.
        lvImagenes.Items.Clear()
        ilImagenes.Images.Clear()

        pbImagenWeb.Enabled = True

        pbImagenWeb.Image = My.Resources.sinimagen
        pbImagenWeb.BackgroundImage = Nothing

        btnImagenDeArchivoWeb.Enabled = False
        btnQuitarImagenWeb.Enabled = False
        txtDescripcionEspecifica.Enabled = False
        txtDescripcionEspecifica.Text = ""

        btnInstructivoPDF.Enabled = False
        txtInstructivoPDF.Enabled = False
        txtInstructivoPDF.Text = ""
        cbInstructivoPDF.Enabled = False
        ' As with the rounding factor combo, index 0 assumes both PDF combos already contain
        ' items.
        cbInstructivoPDF.SelectedIndex = 0
        btnInformacionTecnicaPDF.Enabled = False
        txtInformacionTecnicaPDF.Enabled = False
        txtInformacionTecnicaPDF.Text = ""
        cbInformacionTecnicaPDF.Enabled = False
        cbInformacionTecnicaPDF.SelectedIndex = 0

        chbMostrarPrecio.Enabled = False
        ' Showing the price is the default for a new product, and the checkbox stays locked until
        ' another state enables it.
        chbMostrarPrecio.Checked = True
        txtSiNoMostrarPrecio.Enabled = False
        txtSiNoMostrarPrecio.Text = ""
        ' In all three branches both Web controls end up disabled, so a new product starts with
        ' the Web section locked no matter how the flags are set.
        If pServicioPaginaWeb Then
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
        txtObservaciones.Text = ""
        txtUsuario.Enabled = False
        txtUsuario.Text = ""
        txtFechaDeActualizacion.Enabled = False
        txtFechaDeActualizacion.Text = ""
        btnMultiplicar.Enabled = False
        btnCopiar.Enabled = False
        btnNuevo.Enabled = True
        btnAceptar.Enabled = True
        btnModificar.Enabled = False
        btnBorrar.Enabled = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds dgvSeriesRegistradas from nothing, removing all rows and columns first so it can be
    ''' called again for each product. A request for zero rows is raised to one. The six columns are
    ''' added in a fixed order, and code that reads cells by position depends on that order.
    ''' </summary>
    Private Sub DefinirGridSeriesRegistradas(ByVal Registros As Integer)
        'Definir columnas y filas del grid para poder registrar las series de manejo de series
        If Registros = 0 Then Registros = 1
        With dgvSeriesRegistradas
            .Rows.Clear()
            .Columns.Clear()
            .RowCount = Registros
            .ColumnCount = 0
            .Columns.Add("Registro", "Registro")
            .Columns.Add("Serie", "Serie")
            .Columns.Add("Vendido", "Vendido")
            .Columns.Add("Devuelto", "Devuelto")
            .Columns.Add("Cancelado", "Cancelado")
            .Columns.Add("R.E.", "R.E.")
            .AutoResizeColumns()
            ' ns_RegistroExt is the R.E. column only because of the order of the Add calls above.
            ' Inserting a column before it would hide the wrong one.
            .Columns(ns_RegistroExt).Visible = False
            .RowsDefaultCellStyle.BackColor = Color.White

            .AlternatingRowsDefaultCellStyle.BackColor = Color.Turquoise
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds dgvProductosKit with three columns (kit product, description, quantity) in that
    ''' order, clearing rows and columns first so repeated calls do not pile up columns. As in the
    ''' series grid, zero requested rows becomes one.
    ''' </summary>
    Private Sub DefinirGridProductosDeKit(ByVal Registros As Integer)
        'Definir columnas y filas del grid para poder registrar cada producto del kit
        If Registros = 0 Then Registros = 1
        With dgvProductosKit
            .Rows.Clear()
            .Columns.Clear()
            .RowCount = Registros
            .ColumnCount = 0
            .Columns.Add("Producto de kit", "Producto de kit")
            .Columns.Add("Descripcion", "Descripcion")
            .Columns.Add("Cantidad", "Cantidad")
            .AutoResizeColumns()
            .RowsDefaultCellStyle.BackColor = Color.White

            .AlternatingRowsDefaultCellStyle.BackColor = Color.Turquoise
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' AllowUserToAddRows is off, so the grid never shows the extra blank row for new
            ' entries and rows come only from code.
            .AllowUserToAddRows = False
        End With
    End Sub

    ''' <summary>
    ''' Switches the whole kit capture section, including the go-to-product and delete buttons, with
    ''' one flag; ControlesInicioOperacion calls it with False.
    ''' </summary>
    Private Sub HabilitaCapturaDeKit(ByVal Habilitar As Boolean)
        btnBuscarKit.Enabled = Habilitar
        txtProductoKit.Enabled = Habilitar
        btnIrProductoKit.Enabled = Habilitar
        txtCantidadKit.Enabled = Habilitar
        btnOkKit.Enabled = Habilitar
        txtNombreKit.Enabled = Habilitar
        btnBorrarKit.Enabled = Habilitar
        dgvProductosKit.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Switches only the inputs of the suggested price section; the result labels reset by
    ''' InicializarSeccionPrecioSugerido are not touched.
    ''' </summary>
    Private Sub HabilitaCapturaDePrecioSugerido(ByVal Habilitar As Boolean)
        'Para habilitar la captura de datos de precio sugerido
        rbtnPorcentajeDeIncremento.Enabled = Habilitar
        rbtnPrecioAsignado.Enabled = Habilitar
        txtPorcentajeDeIncremento.Enabled = Habilitar
        cmbFactorDeRedondeo.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Switches every input of the serial number section, from invoice and supplier through the
    ''' registered series grid and its buttons, to the same Enabled value.
    ''' </summary>
    Private Sub HabilitaCapturaNumerosDeSerie(ByVal Habilitar As Boolean)
        'Para habilitar la captura de datos de números de serie

        txtNFactura.Enabled = Habilitar
        txtLFactura.Enabled = Habilitar
        btnProveedor.Enabled = Habilitar
        cmbProveedor.Enabled = Habilitar
        btnBorrarProveedor.Enabled = Habilitar
        txtCantidadDeNumeros.Enabled = Habilitar
        txtNumeroDeSerie.Enabled = Habilitar
        dgvSeriesRegistradas.Enabled = Habilitar
        btnOk.Enabled = Habilitar
        btnBorrarSerie.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Must run once before the control is used, because it loads the lookup arrays that both state
    ''' methods and the price control rely on. pBaseDeDatos and pServidor must already be set, since
    ''' they are passed both to the data call and to UcCapturarPrecios1.
    ''' </summary>
    Public Sub InicializarControl()
        'Llenar los controles y cargar los datos necesarios

        'Habilitar el reloj arena (SandGlass)
        Me.Cursor = Cursors.WaitCursor

        'Para obtener los conjuntos de datos generales del control y llenar combos
        Dim ds As DataSet = Nothing
        Dim row As DataRow

        ' A single call brings back every table used below, each read by name: Parametros,
        ' Presentaciones, UdeM, Marcas, Departamentos, Colores, Tallas, Proveedores and the
        ' currency data.
        ds = oMantProductos.DSDatosGeneralesYCombosDeProductos(pBaseDeDatos, pServidor)

        'Configurar los datos de la empresa que se requieren para el funcionamiento.
        'El contenido de la tabla de indicadores ahora forma parte del conjunto de datos de los combos
        'Debido a que siempre debe haber un registro de indicadores en la tabla nunca se caerá
        If ds.Tables.Item("Parametros").Rows.Count > 0 Then
            ' When Parametros has more than one row, each pass overwrites UsarMargenDeUtilidad, so
            ' the value from the last row is the one kept.
            For Each row In ds.Tables.Item("Parametros").Rows
                'Preguntar si la empresa utiliza margen de utilidad
                UsarMargenDeUtilidad = row.Item("Utilizar margen de utilidad")
            Next row
        End If

        'Llenar combo de presentaciones
        oProcGenerales.LlenarComboDS(cmbPresentacion, ArrPresentacion, ds, "Presentaciones", "Presentacion", "Descripcion")

        'Llenar combo de unidades de medida
        oProcGenerales.LlenarComboDS(cmbMedida, ArrMedida, ds, "UdeM", "ClaveUnidad", "Nombre")

        'Llenar combo de marcas
        oProcGenerales.LlenarComboDS(cmbMarca, ArrMarca, ds, "Marcas", "Marca", "Descripcion")

        'Llenar combo de departamentos
        oProcGenerales.LlenarComboDS(cmbDepartamento, ArrDepartamento, ds, "Departamentos", "Departamento", "Descripcion")

        'Llenar combo de colores
        oProcGenerales.LlenarComboDS(cmbColor, ArrColor, ds, "Colores", "Color", "Descripcion")

        'Llenar combo de tallas
        oProcGenerales.LlenarComboDS(cmbTalla, ArrTalla, ds, "Tallas", "Talla", "Descripcion")

        'Combo de monedas
        LlenarComboTdMDS(cmbTipoDeMoneda, ArrTipoDeMoneda, ArrTdMC, ArrTdMV, ArrTdMDec, ArrTdMPV, ds)

        'Llenar combo de Proveedores
        oProcGenerales.LlenarComboDS(cmbProveedor, ArrProveedor, ds, "Proveedores", "Proveedor", "Nombre")

        'Controles necesarios para el funcionamiento.
        UcCapturarPrecios1.Servidor = pServidor
        ' The price control gets the connection data, an empty product and zero amounts with one
        ' list; GrabarDatos False means no product has been chosen yet for it to record against.
        UcCapturarPrecios1.BaseDeDatos = pBaseDeDatos
        UcCapturarPrecios1.Producto = ""
        UcCapturarPrecios1.ArrTdMC = ArrTdMC
        UcCapturarPrecios1.ArrTdMV = ArrTdMV
        UcCapturarPrecios1.TipoDeMoneda = 0
        UcCapturarPrecios1.PrecioDeLista = 0D
        UcCapturarPrecios1.Descuento1 = 0D
        UcCapturarPrecios1.Descuento2 = 0D
        UcCapturarPrecios1.Descuento3 = 0D
        UcCapturarPrecios1.Descuento4 = 0D
        UcCapturarPrecios1.Descuento5 = 0D
        UcCapturarPrecios1.CostoUnitario = 0D
        UcCapturarPrecios1.CantidadDeListas = 1
        UcCapturarPrecios1.GrabarDatos = False
        UcCapturarPrecios1.InicializarControl()

        ' The numeric literal 0 is converted to the text "0" on assignment.
        txtTabDePrecios.Text = 0
        'La manera más sencilla de configurar un control apto para iniciar una operación
        ControlesInicioOperacion()
        'Proceso de manipulación de información
        ProcesoDeOperacion = 0
        'Deshabilitar el reloj arena (SandGlass)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Resets the suggested price section's incentive, rounding factor and all result labels to
    ''' "0.00" when the list price changes. The labels form a table with one row per measure (PMN,
    ''' C, PXP, MI, R, UXP, UT) and five columns (Gramos, Menudeo, MMayoreo, Mayoreo, SMayoreo), so
    ''' a new column or measure needs its label added here.
    ''' </summary>
    Private Sub InicializarSeccionPrecioSugerido()
        'Inicializar etiquetas de utilidad y margen considerando que se cambio el precio de lista
        txtPorcentajeDeIncremento.Text = "0.00"
        ' The rounding combo is reset through Text rather than SelectedIndex, so the value "0.00"
        ' is shown even if no item matches it.
        cmbFactorDeRedondeo.Text = "0.00"
        lblPMNGramos.Text = "0.00"
        lblPMNMenudeo.Text = "0.00"
        lblPMNMMayoreo.Text = "0.00"
        lblPMNMayoreo.Text = "0.00"
        lblPMNSMayoreo.Text = "0.00"
        lblCGramos.Text = "0.00"
        lblCMenudeo.Text = "0.00"
        lblCMMayoreo.Text = "0.00"
        lblCMayoreo.Text = "0.00"
        lblCSMayoreo.Text = "0.00"
        lblPXPGramos.Text = "0.00"
        lblPXPMenudeo.Text = "0.00"
        lblPXPMMayoreo.Text = "0.00"
        lblPXPMayoreo.Text = "0.00"
        lblPXPSMayoreo.Text = "0.00"
        lblMIGramos.Text = "0.00"
        lblMIMenudeo.Text = "0.00"
        lblMIMMayoreo.Text = "0.00"
        lblMIMayoreo.Text = "0.00"
        lblMISMayoreo.Text = "0.00"
        lblRGramos.Text = "0.00"
        lblRMenudeo.Text = "0.00"
        lblRMMayoreo.Text = "0.00"
        lblRMayoreo.Text = "0.00"
        lblRSMayoreo.Text = "0.00"
        lblUXPGramos.Text = "0.00"
        lblUXPMenudeo.Text = "0.00"
        lblUXPMMayoreo.Text = "0.00"
        lblUXPMayoreo.Text = "0.00"
        lblUXPSMayoreo.Text = "0.00"
        lblUTGramos.Text = "0.00"
        lblUTMenudeo.Text = "0.00"
        lblUTMMayoreo.Text = "0.00"
        lblUTMayoreo.Text = "0.00"
        lblUTSMayoreo.Text = "0.00"
    End Sub

    ''' <summary>
    ''' Loads the current product's Web images from the imagenes folder under the program's start
    ''' directory into ilImagenes and lvImagenes. Files are looked up by the product key as typed in
    ''' txtProducto, trimmed, followed by one character and ".jpg".
    ''' </summary>
    Private Sub LlenaListView()
        lvImagenes.Items.Clear()
        ilImagenes.Images.Clear()

        Dim archivos() As String
        ' The wildcard "?" stands for the single character after the key, so for product A10 the
        ' pattern is imagenes\A10?.jpg and can match files such as A101.jpg or A10X.jpg.
        archivos = Directory.GetFiles(Application.StartupPath(), "imagenes".Trim & "\" & txtProducto.Text.Trim & "?.jpg")

        Dim ndx As Integer = -1

        Dim result() As String = Nothing

        For Each archivo As String In archivos

            Dim NombreImagen As String = ""
            ' Taking everything after the last backslash leaves just the file name, e.g.
            ' C:\App\imagenes\A103.jpg becomes A103.jpg.
            NombreImagen = archivo.Replace(archivo.Substring(0, archivo.LastIndexOf("\") + 1), "")


            ' Only suffixes 1 through 6 are accepted, so in the example A107.jpg and A10X.jpg
            ' match the pattern but are dropped here; at most six images are kept.
            If NombreImagen = txtProducto.Text.Trim & "1.jpg" Or
           NombreImagen = txtProducto.Text.Trim & "2.jpg" Or
           NombreImagen = txtProducto.Text.Trim & "3.jpg" Or
           NombreImagen = txtProducto.Text.Trim & "4.jpg" Or
           NombreImagen = txtProducto.Text.Trim & "5.jpg" Or
           NombreImagen = txtProducto.Text.Trim & "6.jpg" Then

                ndx = ndx + 1

                ' result grows by one slot for each accepted file, so it stays Nothing when
                ' nothing is accepted and the block below is skipped.
                ReDim Preserve result(ndx)

                result(ndx) = archivo

            End If
        Next

        ReDim archivos(0)
        ' From here archivos holds only the accepted paths, or Nothing when none were accepted.
        archivos = result

        If Not IsNothing(archivos) Then

            For Each archivo As String In archivos
                Try
                    ' The picture is copied onto a new bitmap and the original is disposed, so the
                    ' file is no longer held open by the Bitmap loaded from disk.
                    Dim img As New Bitmap(archivo)
                    Dim imgAux As New Bitmap(img.Width, img.Height)
                    Dim g As Graphics = Graphics.FromImage(imgAux)
                    g.DrawImage(img, 0, 0, imgAux.Width, imgAux.Height)
                    ' The full path is the image key. A file that fails to load gets the no-image
                    ' placeholder and is printed to the debug output.
                    ilImagenes.Images.Add(archivo, imgAux)
                    g.Dispose()
                    img.Dispose()
                Catch ex As Exception
                    Debug.Print(ex.Message)
                    ilImagenes.Images.Add(archivo, My.Resources.sinimagen)
                End Try
            Next
            ' The image list is attached only after all images are added.
            lvImagenes.LargeImageList = ilImagenes

            ' ArrNImagenes gets one entry per accepted file, so list item i, image index i and
            ' ArrNImagenes(i) all refer to the same path.
            ReDim ArrNImagenes(UBound(archivos))

            For i As Integer = 0 To UBound(archivos)
                ' Every item shows the product key as its caption and uses image index i, which
                ' works because images were added to ilImagenes in the same order as archivos.
                lvImagenes.Items.Add(txtProducto.Text.Trim, i)
                ArrNImagenes(i) = archivos(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills a currency combo from an open SqlDataReader and keeps three arrays in step with the
    ''' combo: currency key, purchase rate and sale rate. Rows whose Descripcion is null are skipped
    ''' entirely, so a combo index i always maps to position i in every array.
    ''' </summary>
    Private Sub LlenarTipoDeMoneda(ByRef Combo As ComboBox,
                                   ByRef Array() As Integer,
                                   ByRef ArrTdMC() As Decimal,
                                   ByRef ArrTdMV() As Decimal,
                                   ByVal rsData As SqlDataReader)
        Dim ind As Integer = 0
        'Configurar los arreglos a un valor que pueda ser redimensionado
        ReDim ArrTdMC(0)
        ReDim ArrTdMV(0)
        'Inicializar el combo del control
        Combo.Items.Clear()
        ' The reader is consumed to the end here, so the caller must not expect to read it again.
        If rsData.HasRows Then
            Do While rsData.Read
                If Not IsDBNull(rsData.Item("Descripcion")) Then
                    'Redimensionar el arreglo para guardar la clave de moneda y obtener el indice del combo 
                    ReDim Preserve Array(ind)
                    Array(ind) = rsData.Item("Tipo de moneda")
                    'Llenar el combo de tipos de moneda
                    Combo.Items.Add(rsData.Item("Descripcion").ToString.Trim)
                    'Redimensionar el arreglo para guardar el tipo de cambio
                    ReDim Preserve ArrTdMC(ind)
                    ArrTdMC(ind) = rsData.Item("Valor de cambio compra")
                    ReDim Preserve ArrTdMV(ind)
                    ArrTdMV(ind) = rsData.Item("Valor de cambio")
                    ' ind advances only on rows added above.
                    ind = ind + 1
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Same as the overload above, but with text currency keys and two more parallel arrays for
    ''' decimals and variation percentage, and it reads the rate columns ValorDeCompra and
    ''' ValorDeVenta. All five arrays are reset at the start, so with no usable rows each is left
    ''' with one default element and the combo is empty.
    ''' </summary>
    Private Sub LlenarTipoDeMoneda(ByRef Combo As ComboBox, ByRef Array() As String,
                                   ByRef ArrTdMC() As Decimal,
                                   ByRef ArrTdMV() As Decimal,
                                   ByRef ArrTdMDec() As Integer,
                                   ByRef ArrTdMPV() As Object,
                                   ByVal rsData As SqlDataReader)
        Dim ind As Integer = 0
        'Configurar los arreglos a un valor que pueda ser redimensionado
        ReDim Array(0)
        ReDim ArrTdMC(0)
        ReDim ArrTdMV(0)
        ReDim ArrTdMDec(0)
        ReDim ArrTdMPV(0)
        'Inicializar el combo del control
        Combo.Items.Clear()
        If rsData.HasRows Then
            Do While rsData.Read
                ' A row with a null description adds nothing to the combo or to any array, which
                ' keeps combo index and array position equal.
                If Not IsDBNull(rsData.Item("Descripcion")) Then
                    'Redimensionar el arreglo para guardar la clave de moneda y obtener el indice del combo 
                    ReDim Preserve Array(ind)
                    Array(ind) = rsData.Item("Tipo de moneda")
                    'Llenar el combo de tipos de moneda
                    Combo.Items.Add(rsData.Item("Descripcion").ToString.Trim)
                    'Redimensionar el arreglo para guardar el tipo de cambio
                    ReDim Preserve ArrTdMC(ind)
                    ArrTdMC(ind) = rsData.Item("ValorDeCompra")
                    ReDim Preserve ArrTdMV(ind)
                    ArrTdMV(ind) = rsData.Item("ValorDeVenta")
                    'Redimensionar el arreglo para guardar el número de decimales asociados a la moneda
                    ReDim Preserve ArrTdMDec(ind)
                    ArrTdMDec(ind) = rsData.Item("Decimales")
                    'Redimensionar el arreglo para guardar el porcentaje de variación asociado al tipo de moneda
                    ReDim Preserve ArrTdMPV(ind)
                    ArrTdMPV(ind) = rsData.Item("PorcentajeVariacion")
                    ' ind advances only after all five arrays and the combo have received the row,
                    ' so they keep the same length throughout the loop.
                    ind = ind + 1
                End If
            Loop
        End If
    End Sub

#End Region

End Class
