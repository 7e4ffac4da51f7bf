Partial Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMantProductos33))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCopiar = New System.Windows.Forms.Button()
        Me.btnMultiplicar = New System.Windows.Forms.Button()
        Me.txtFechaDeActualizacion = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabProductos = New System.Windows.Forms.TabControl()
        Me.pagFotografia = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chbMostrarFotografia = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.btnEditarImagen = New System.Windows.Forms.Button()
        Me.pbFotografia = New System.Windows.Forms.PictureBox()
        Me.btnQuitarImagen = New System.Windows.Forms.Button()
        Me.btnImagenDeArchivo = New System.Windows.Forms.Button()
        Me.btnAgregarImagen = New System.Windows.Forms.Button()
        Me.pagProducto = New System.Windows.Forms.TabPage()
        Me.txtNombreSubProducto = New System.Windows.Forms.TextBox()
        Me.btnBuscarSP = New System.Windows.Forms.Button()
        Me.txtSubProducto = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btnBorrarMarca = New System.Windows.Forms.Button()
        Me.cmbFamilia = New System.Windows.Forms.ComboBox()
        Me.btnFamilia = New System.Windows.Forms.Button()
        Me.cmbDepartamento = New System.Windows.Forms.ComboBox()
        Me.btnDepartamento = New System.Windows.Forms.Button()
        Me.cmbMarca = New System.Windows.Forms.ComboBox()
        Me.btnMarca = New System.Windows.Forms.Button()
        Me.cmbMedida = New System.Windows.Forms.ComboBox()
        Me.btnMedida = New System.Windows.Forms.Button()
        Me.txtContenido = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPresentacion = New System.Windows.Forms.ComboBox()
        Me.btnPresentacion = New System.Windows.Forms.Button()
        Me.txtCodigoAlterno = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pagCaracteristicas = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDescripcionPS3 = New System.Windows.Forms.TextBox()
        Me.txtProductoS3 = New System.Windows.Forms.TextBox()
        Me.btnBuscarPS3 = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtDescripcionPS2 = New System.Windows.Forms.TextBox()
        Me.txtProductoS2 = New System.Windows.Forms.TextBox()
        Me.btnBuscarPS2 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtDescripcionPS1 = New System.Windows.Forms.TextBox()
        Me.txtProductoS1 = New System.Windows.Forms.TextBox()
        Me.btnBuscarPS1 = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbTalla = New System.Windows.Forms.ComboBox()
        Me.btnTalla = New System.Windows.Forms.Button()
        Me.cmbColor = New System.Windows.Forms.ComboBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.txtModelo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pagPrecio = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLdPSeleccionada = New System.Windows.Forms.TextBox()
        Me.txtTabDePrecios = New System.Windows.Forms.TextBox()
        Me.dgvLdP = New System.Windows.Forms.DataGridView()
        Me.NumeroDeLista = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Porcentaje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Signo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CantidadDeProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EditarLista = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.BorrarLista = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbTipoDeMoneda = New System.Windows.Forms.ComboBox()
        Me.btnTipoDeMoneda = New System.Windows.Forms.Button()
        Me.btnAgregarLista = New System.Windows.Forms.Button()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.grpCosto = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCostoUnitario = New System.Windows.Forms.TextBox()
        Me.txtDcto5 = New System.Windows.Forms.TextBox()
        Me.txtDcto4 = New System.Windows.Forms.TextBox()
        Me.txtDcto3 = New System.Windows.Forms.TextBox()
        Me.txtDcto2 = New System.Windows.Forms.TextBox()
        Me.txtDcto1 = New System.Windows.Forms.TextBox()
        Me.txtPrecioDeLista = New System.Windows.Forms.TextBox()
        Me.UcCapturarPrecios1 = New clsCapturarPrecios.ucCapturarPrecios()
        Me.pagStock = New System.Windows.Forms.TabPage()
        Me.grpNumerosDeSerie = New System.Windows.Forms.GroupBox()
        Me.btnBorrarSerie = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.dgvSeriesRegistradas = New System.Windows.Forms.DataGridView()
        Me.txtNumeroDeSerie = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtCantidadDeNumeros = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnBorrarProveedor = New System.Windows.Forms.Button()
        Me.cmbProveedor = New System.Windows.Forms.ComboBox()
        Me.btnProveedor = New System.Windows.Forms.Button()
        Me.txtLFactura = New System.Windows.Forms.TextBox()
        Me.txtNFactura = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkManejaNumerosDeSerie = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtAnaquel = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtExistencia = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtStockMaximo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtStockMinimo = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pagKit = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.btnBorrarKit = New System.Windows.Forms.Button()
        Me.dgvProductosKit = New System.Windows.Forms.DataGridView()
        Me.Producto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.btnIrProductoKit = New System.Windows.Forms.Button()
        Me.btnOkKit = New System.Windows.Forms.Button()
        Me.txtCantidadKit = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtNombreKit = New System.Windows.Forms.TextBox()
        Me.btnBuscarKit = New System.Windows.Forms.Button()
        Me.txtProductoKit = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.pagPrecioSugerido = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.lblUTSMayoreo = New System.Windows.Forms.Label()
        Me.lblUXPSMayoreo = New System.Windows.Forms.Label()
        Me.lblRSMayoreo = New System.Windows.Forms.Label()
        Me.lblMISMayoreo = New System.Windows.Forms.Label()
        Me.lblPXPSMayoreo = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.lblCSMayoreo = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.lblPMNSMayoreo = New System.Windows.Forms.Label()
        Me.lblUTMayoreo = New System.Windows.Forms.Label()
        Me.lblUXPMayoreo = New System.Windows.Forms.Label()
        Me.lblRMayoreo = New System.Windows.Forms.Label()
        Me.lblMIMayoreo = New System.Windows.Forms.Label()
        Me.lblPXPMayoreo = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.lblCMayoreo = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.lblPMNMayoreo = New System.Windows.Forms.Label()
        Me.lblUTMMayoreo = New System.Windows.Forms.Label()
        Me.lblUXPMMayoreo = New System.Windows.Forms.Label()
        Me.lblRMMayoreo = New System.Windows.Forms.Label()
        Me.lblMIMMayoreo = New System.Windows.Forms.Label()
        Me.lblPXPMMayoreo = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.lblCMMayoreo = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lblPMNMMayoreo = New System.Windows.Forms.Label()
        Me.lblUTMenudeo = New System.Windows.Forms.Label()
        Me.lblUXPMenudeo = New System.Windows.Forms.Label()
        Me.lblRMenudeo = New System.Windows.Forms.Label()
        Me.lblMIMenudeo = New System.Windows.Forms.Label()
        Me.lblPXPMenudeo = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lblCMenudeo = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.lblPMNMenudeo = New System.Windows.Forms.Label()
        Me.lblUTGramos = New System.Windows.Forms.Label()
        Me.lblUXPGramos = New System.Windows.Forms.Label()
        Me.lblRGramos = New System.Windows.Forms.Label()
        Me.lblMIGramos = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lblPXPGramos = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblCGramos = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblPMNGramos = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbFactorDeRedondeo = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtPorcentajeDeIncremento = New System.Windows.Forms.TextBox()
        Me.lblPorcentajeOImporte = New System.Windows.Forms.Label()
        Me.chkManejarPrecioSugerido = New System.Windows.Forms.CheckBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.rbtnPrecioAsignado = New System.Windows.Forms.RadioButton()
        Me.rbtnPorcentajeDeIncremento = New System.Windows.Forms.RadioButton()
        Me.pagImagenesWeb = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.chbMostrarImagenes = New System.Windows.Forms.CheckBox()
        Me.pbImagenWeb = New System.Windows.Forms.PictureBox()
        Me.btnQuitarImagenWeb = New System.Windows.Forms.Button()
        Me.btnImagenDeArchivoWeb = New System.Windows.Forms.Button()
        Me.lvImagenes = New System.Windows.Forms.ListView()
        Me.ilImagenes = New System.Windows.Forms.ImageList(Me.components)
        Me.gbInformacionWeb = New System.Windows.Forms.GroupBox()
        Me.cbInformacionTecnicaPDF = New System.Windows.Forms.ComboBox()
        Me.cbInstructivoPDF = New System.Windows.Forms.ComboBox()
        Me.txtSiNoMostrarPrecio = New System.Windows.Forms.TextBox()
        Me.lblMostrarPrecio = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chbMostrarPrecio = New System.Windows.Forms.CheckBox()
        Me.btnInformacionTecnicaPDF = New System.Windows.Forms.Button()
        Me.txtInformacionTecnicaPDF = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btnInstructivoPDF = New System.Windows.Forms.Button()
        Me.txtInstructivoPDF = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtDescripcionEspecifica = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkKitArmado = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkProductoCancelado = New System.Windows.Forms.CheckBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.txtCveProductoSAT = New System.Windows.Forms.TextBox()
        Me.txtDescProductoSAT = New System.Windows.Forms.TextBox()
        Me.lblProductoCancelado = New System.Windows.Forms.Label()
        Me.btnBuscarClaveProdSAT = New System.Windows.Forms.Button()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.tabProductos.SuspendLayout()
        Me.pagFotografia.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pbFotografia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagProducto.SuspendLayout()
        Me.pagCaracteristicas.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pagPrecio.SuspendLayout()
        CType(Me.dgvLdP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpCosto.SuspendLayout()
        Me.pagStock.SuspendLayout()
        Me.grpNumerosDeSerie.SuspendLayout()
        CType(Me.dgvSeriesRegistradas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.pagKit.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.dgvProductosKit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        Me.pagPrecioSugerido.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.pagImagenesWeb.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbImagenWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInformacionWeb.SuspendLayout()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(893, 484)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 25
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(580, 82)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(371, 10)
        Me.ProgressBar.TabIndex = 23
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.BackColor = System.Drawing.Color.White
        Me.txtObservaciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtObservaciones.Location = New System.Drawing.Point(89, 456)
        Me.txtObservaciones.MaxLength = 50
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(862, 20)
        Me.txtObservaciones.TabIndex = 14
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(832, 484)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 24
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevo.Location = New System.Drawing.Point(710, 484)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
        Me.btnNuevo.TabIndex = 22
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCopiar
        '
        Me.btnCopiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopiar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopiar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCopiar.Location = New System.Drawing.Point(588, 484)
        Me.btnCopiar.Name = "btnCopiar"
        Me.btnCopiar.Size = New System.Drawing.Size(62, 62)
        Me.btnCopiar.TabIndex = 20
        Me.btnCopiar.Text = "Copiar"
        Me.btnCopiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCopiar.UseVisualStyleBackColor = True
        '
        'btnMultiplicar
        '
        Me.btnMultiplicar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMultiplicar.BackColor = System.Drawing.SystemColors.Control
        Me.btnMultiplicar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMultiplicar.Location = New System.Drawing.Point(527, 484)
        Me.btnMultiplicar.Name = "btnMultiplicar"
        Me.btnMultiplicar.Size = New System.Drawing.Size(62, 62)
        Me.btnMultiplicar.TabIndex = 19
        Me.btnMultiplicar.Text = "Multiplicar"
        Me.btnMultiplicar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMultiplicar.UseVisualStyleBackColor = False
        '
        'txtFechaDeActualizacion
        '
        Me.txtFechaDeActualizacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtFechaDeActualizacion.Location = New System.Drawing.Point(325, 483)
        Me.txtFechaDeActualizacion.MaxLength = 50
        Me.txtFechaDeActualizacion.Name = "txtFechaDeActualizacion"
        Me.txtFechaDeActualizacion.Size = New System.Drawing.Size(105, 20)
        Me.txtFechaDeActualizacion.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(202, 485)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Fecha de actualizacion"
        '
        'txtUsuario
        '
        Me.txtUsuario.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUsuario.Location = New System.Drawing.Point(89, 483)
        Me.txtUsuario.MaxLength = 50
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(105, 20)
        Me.txtUsuario.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(12, 485)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Usuario"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(11, 459)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Observaciones"
        '
        'tabProductos
        '
        Me.tabProductos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabProductos.Controls.Add(Me.pagFotografia)
        Me.tabProductos.Controls.Add(Me.pagProducto)
        Me.tabProductos.Controls.Add(Me.pagCaracteristicas)
        Me.tabProductos.Controls.Add(Me.pagPrecio)
        Me.tabProductos.Controls.Add(Me.pagStock)
        Me.tabProductos.Controls.Add(Me.pagKit)
        Me.tabProductos.Controls.Add(Me.pagPrecioSugerido)
        Me.tabProductos.Controls.Add(Me.pagImagenesWeb)
        Me.tabProductos.Location = New System.Drawing.Point(10, 76)
        Me.tabProductos.Name = "tabProductos"
        Me.tabProductos.SelectedIndex = 0
        Me.tabProductos.Size = New System.Drawing.Size(941, 380)
        Me.tabProductos.TabIndex = 12
        '
        'pagFotografia
        '
        Me.pagFotografia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pagFotografia.Controls.Add(Me.GroupBox3)
        Me.pagFotografia.Controls.Add(Me.chbMostrarFotografia)
        Me.pagFotografia.Controls.Add(Me.Label51)
        Me.pagFotografia.Controls.Add(Me.btnEditarImagen)
        Me.pagFotografia.Controls.Add(Me.pbFotografia)
        Me.pagFotografia.Controls.Add(Me.btnQuitarImagen)
        Me.pagFotografia.Controls.Add(Me.btnImagenDeArchivo)
        Me.pagFotografia.Controls.Add(Me.btnAgregarImagen)
        Me.pagFotografia.Location = New System.Drawing.Point(4, 22)
        Me.pagFotografia.Name = "pagFotografia"
        Me.pagFotografia.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFotografia.Size = New System.Drawing.Size(933, 354)
        Me.pagFotografia.TabIndex = 0
        Me.pagFotografia.Text = "Fotografia"
        Me.pagFotografia.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label54)
        Me.GroupBox3.Controls.Add(Me.Label53)
        Me.GroupBox3.Controls.Add(Me.Label52)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(471, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(456, 300)
        Me.GroupBox3.TabIndex = 57
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tips"
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label54.Location = New System.Drawing.Point(6, 19)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(444, 64)
        Me.Label54.TabIndex = 61
        Me.Label54.Text = "Para visualizar imagenes en la página web, es necesario ingresarlas en el tab lla" & _
    "mado [Imagenes Web]. Esta imagen es para su uso en la plataforma de escritorio."
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label53.Location = New System.Drawing.Point(6, 202)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(444, 90)
        Me.Label53.TabIndex = 60
        Me.Label53.Text = resources.GetString("Label53.Text")
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label52.Location = New System.Drawing.Point(6, 173)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(444, 29)
        Me.Label52.TabIndex = 59
        Me.Label52.Text = "Imagenes grandes pero con pocos colores pueden funcionar."
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label31.Location = New System.Drawing.Point(6, 130)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(444, 38)
        Me.Label31.TabIndex = 58
        Me.Label31.Text = "Imagenes pequeñas pero con muchos colores pueden resultar pesadas."
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label25.Location = New System.Drawing.Point(6, 83)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(444, 38)
        Me.Label25.TabIndex = 57
        Me.Label25.Text = "Utilizar fotos de alta calidad puede provocar un alto consumo de tiempo y recurso" & _
    "s de red para visualizar o registrar la imagen."
        '
        'chbMostrarFotografia
        '
        Me.chbMostrarFotografia.AutoSize = True
        Me.chbMostrarFotografia.Location = New System.Drawing.Point(23, 40)
        Me.chbMostrarFotografia.Name = "chbMostrarFotografia"
        Me.chbMostrarFotografia.Size = New System.Drawing.Size(110, 17)
        Me.chbMostrarFotografia.TabIndex = 55
        Me.chbMostrarFotografia.Text = "Mostrar fotografía"
        Me.chbMostrarFotografia.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(6, 7)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(615, 17)
        Me.Label51.TabIndex = 50
        Me.Label51.Text = "Utilice el botón [Editar imagen] para incluir una foto (Baja calidad) representat" & _
    "iva de su producto"
        '
        'btnEditarImagen
        '
        Me.btnEditarImagen.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditarImagen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEditarImagen.Location = New System.Drawing.Point(6, 144)
        Me.btnEditarImagen.Name = "btnEditarImagen"
        Me.btnEditarImagen.Size = New System.Drawing.Size(150, 32)
        Me.btnEditarImagen.TabIndex = 32
        Me.btnEditarImagen.Text = "Editar imagen"
        Me.btnEditarImagen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEditarImagen.UseVisualStyleBackColor = False
        '
        'pbFotografia
        '
        Me.pbFotografia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pbFotografia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbFotografia.Image = CType(resources.GetObject("pbFotografia.Image"), System.Drawing.Image)
        Me.pbFotografia.Location = New System.Drawing.Point(162, 28)
        Me.pbFotografia.Name = "pbFotografia"
        Me.pbFotografia.Size = New System.Drawing.Size(300, 300)
        Me.pbFotografia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbFotografia.TabIndex = 21
        Me.pbFotografia.TabStop = False
        '
        'btnQuitarImagen
        '
        Me.btnQuitarImagen.BackColor = System.Drawing.SystemColors.Control
        Me.btnQuitarImagen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuitarImagen.Location = New System.Drawing.Point(6, 95)
        Me.btnQuitarImagen.Name = "btnQuitarImagen"
        Me.btnQuitarImagen.Size = New System.Drawing.Size(150, 32)
        Me.btnQuitarImagen.TabIndex = 2
        Me.btnQuitarImagen.Text = "Quitar imagen"
        Me.btnQuitarImagen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnQuitarImagen.UseVisualStyleBackColor = False
        '
        'btnImagenDeArchivo
        '
        Me.btnImagenDeArchivo.BackColor = System.Drawing.SystemColors.Control
        Me.btnImagenDeArchivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImagenDeArchivo.Location = New System.Drawing.Point(6, 63)
        Me.btnImagenDeArchivo.Name = "btnImagenDeArchivo"
        Me.btnImagenDeArchivo.Size = New System.Drawing.Size(150, 32)
        Me.btnImagenDeArchivo.TabIndex = 1
        Me.btnImagenDeArchivo.Text = "Agregar imagen de archivo"
        Me.btnImagenDeArchivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImagenDeArchivo.UseVisualStyleBackColor = False
        '
        'btnAgregarImagen
        '
        Me.btnAgregarImagen.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarImagen.Enabled = False
        Me.btnAgregarImagen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarImagen.Location = New System.Drawing.Point(6, 230)
        Me.btnAgregarImagen.Name = "btnAgregarImagen"
        Me.btnAgregarImagen.Size = New System.Drawing.Size(150, 32)
        Me.btnAgregarImagen.TabIndex = 0
        Me.btnAgregarImagen.Text = "Agregar imagen de camara"
        Me.btnAgregarImagen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAgregarImagen.UseVisualStyleBackColor = False
        Me.btnAgregarImagen.Visible = False
        '
        'pagProducto
        '
        Me.pagProducto.Controls.Add(Me.txtNombreSubProducto)
        Me.pagProducto.Controls.Add(Me.btnBuscarSP)
        Me.pagProducto.Controls.Add(Me.txtSubProducto)
        Me.pagProducto.Controls.Add(Me.Label26)
        Me.pagProducto.Controls.Add(Me.btnBorrarMarca)
        Me.pagProducto.Controls.Add(Me.cmbFamilia)
        Me.pagProducto.Controls.Add(Me.btnFamilia)
        Me.pagProducto.Controls.Add(Me.cmbDepartamento)
        Me.pagProducto.Controls.Add(Me.btnDepartamento)
        Me.pagProducto.Controls.Add(Me.cmbMarca)
        Me.pagProducto.Controls.Add(Me.btnMarca)
        Me.pagProducto.Controls.Add(Me.cmbMedida)
        Me.pagProducto.Controls.Add(Me.btnMedida)
        Me.pagProducto.Controls.Add(Me.txtContenido)
        Me.pagProducto.Controls.Add(Me.Label9)
        Me.pagProducto.Controls.Add(Me.cmbPresentacion)
        Me.pagProducto.Controls.Add(Me.btnPresentacion)
        Me.pagProducto.Controls.Add(Me.txtCodigoAlterno)
        Me.pagProducto.Controls.Add(Me.Label8)
        Me.pagProducto.Location = New System.Drawing.Point(4, 22)
        Me.pagProducto.Name = "pagProducto"
        Me.pagProducto.Padding = New System.Windows.Forms.Padding(3)
        Me.pagProducto.Size = New System.Drawing.Size(933, 354)
        Me.pagProducto.TabIndex = 1
        Me.pagProducto.Text = "Producto"
        Me.pagProducto.UseVisualStyleBackColor = True
        '
        'txtNombreSubProducto
        '
        Me.txtNombreSubProducto.BackColor = System.Drawing.Color.White
        Me.txtNombreSubProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreSubProducto.Location = New System.Drawing.Point(6, 105)
        Me.txtNombreSubProducto.MaxLength = 50
        Me.txtNombreSubProducto.Name = "txtNombreSubProducto"
        Me.txtNombreSubProducto.Size = New System.Drawing.Size(462, 20)
        Me.txtNombreSubProducto.TabIndex = 11
        '
        'btnBuscarSP
        '
        Me.btnBuscarSP.Location = New System.Drawing.Point(432, 79)
        Me.btnBuscarSP.Name = "btnBuscarSP"
        Me.btnBuscarSP.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarSP.TabIndex = 10
        Me.btnBuscarSP.UseVisualStyleBackColor = True
        '
        'txtSubProducto
        '
        Me.txtSubProducto.BackColor = System.Drawing.Color.White
        Me.txtSubProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSubProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubProducto.Location = New System.Drawing.Point(105, 79)
        Me.txtSubProducto.MaxLength = 50
        Me.txtSubProducto.Name = "txtSubProducto"
        Me.txtSubProducto.Size = New System.Drawing.Size(321, 20)
        Me.txtSubProducto.TabIndex = 9
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label26.Location = New System.Drawing.Point(6, 81)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(71, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Sub-producto"
        '
        'btnBorrarMarca
        '
        Me.btnBorrarMarca.Location = New System.Drawing.Point(470, 131)
        Me.btnBorrarMarca.Name = "btnBorrarMarca"
        Me.btnBorrarMarca.Size = New System.Drawing.Size(25, 21)
        Me.btnBorrarMarca.TabIndex = 14
        Me.btnBorrarMarca.UseVisualStyleBackColor = True
        '
        'cmbFamilia
        '
        Me.cmbFamilia.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbFamilia.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFamilia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFamilia.FormattingEnabled = True
        Me.cmbFamilia.Location = New System.Drawing.Point(105, 180)
        Me.cmbFamilia.Name = "cmbFamilia"
        Me.cmbFamilia.Size = New System.Drawing.Size(363, 21)
        Me.cmbFamilia.TabIndex = 18
        '
        'btnFamilia
        '
        Me.btnFamilia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFamilia.Location = New System.Drawing.Point(6, 180)
        Me.btnFamilia.Name = "btnFamilia"
        Me.btnFamilia.Size = New System.Drawing.Size(100, 20)
        Me.btnFamilia.TabIndex = 17
        Me.btnFamilia.Text = "Familia"
        Me.btnFamilia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFamilia.UseVisualStyleBackColor = True
        '
        'cmbDepartamento
        '
        Me.cmbDepartamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDepartamento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDepartamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDepartamento.FormattingEnabled = True
        Me.cmbDepartamento.Location = New System.Drawing.Point(105, 156)
        Me.cmbDepartamento.Name = "cmbDepartamento"
        Me.cmbDepartamento.Size = New System.Drawing.Size(363, 21)
        Me.cmbDepartamento.TabIndex = 16
        '
        'btnDepartamento
        '
        Me.btnDepartamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDepartamento.Location = New System.Drawing.Point(6, 156)
        Me.btnDepartamento.Name = "btnDepartamento"
        Me.btnDepartamento.Size = New System.Drawing.Size(100, 20)
        Me.btnDepartamento.TabIndex = 15
        Me.btnDepartamento.Text = "Departamento"
        Me.btnDepartamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepartamento.UseVisualStyleBackColor = True
        '
        'cmbMarca
        '
        Me.cmbMarca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbMarca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMarca.FormattingEnabled = True
        Me.cmbMarca.Location = New System.Drawing.Point(105, 131)
        Me.cmbMarca.Name = "cmbMarca"
        Me.cmbMarca.Size = New System.Drawing.Size(363, 21)
        Me.cmbMarca.TabIndex = 13
        '
        'btnMarca
        '
        Me.btnMarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMarca.Location = New System.Drawing.Point(6, 131)
        Me.btnMarca.Name = "btnMarca"
        Me.btnMarca.Size = New System.Drawing.Size(100, 20)
        Me.btnMarca.TabIndex = 12
        Me.btnMarca.Text = "Marca"
        Me.btnMarca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMarca.UseVisualStyleBackColor = True
        '
        'cmbMedida
        '
        Me.cmbMedida.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbMedida.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMedida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMedida.FormattingEnabled = True
        Me.cmbMedida.Location = New System.Drawing.Point(232, 55)
        Me.cmbMedida.Name = "cmbMedida"
        Me.cmbMedida.Size = New System.Drawing.Size(236, 21)
        Me.cmbMedida.TabIndex = 7
        '
        'btnMedida
        '
        Me.btnMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMedida.Location = New System.Drawing.Point(173, 55)
        Me.btnMedida.Name = "btnMedida"
        Me.btnMedida.Size = New System.Drawing.Size(59, 20)
        Me.btnMedida.TabIndex = 6
        Me.btnMedida.Text = "Medida"
        Me.btnMedida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMedida.UseVisualStyleBackColor = True
        '
        'txtContenido
        '
        Me.txtContenido.BackColor = System.Drawing.Color.White
        Me.txtContenido.Location = New System.Drawing.Point(105, 55)
        Me.txtContenido.MaxLength = 50
        Me.txtContenido.Name = "txtContenido"
        Me.txtContenido.Size = New System.Drawing.Size(62, 20)
        Me.txtContenido.TabIndex = 5
        Me.txtContenido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Contenido"
        '
        'cmbPresentacion
        '
        Me.cmbPresentacion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbPresentacion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPresentacion.FormattingEnabled = True
        Me.cmbPresentacion.Location = New System.Drawing.Point(105, 30)
        Me.cmbPresentacion.Name = "cmbPresentacion"
        Me.cmbPresentacion.Size = New System.Drawing.Size(363, 21)
        Me.cmbPresentacion.TabIndex = 3
        '
        'btnPresentacion
        '
        Me.btnPresentacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPresentacion.Location = New System.Drawing.Point(6, 31)
        Me.btnPresentacion.Name = "btnPresentacion"
        Me.btnPresentacion.Size = New System.Drawing.Size(100, 20)
        Me.btnPresentacion.TabIndex = 2
        Me.btnPresentacion.Text = "Presentacion"
        Me.btnPresentacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPresentacion.UseVisualStyleBackColor = True
        '
        'txtCodigoAlterno
        '
        Me.txtCodigoAlterno.BackColor = System.Drawing.Color.White
        Me.txtCodigoAlterno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigoAlterno.Location = New System.Drawing.Point(105, 7)
        Me.txtCodigoAlterno.MaxLength = 50
        Me.txtCodigoAlterno.Name = "txtCodigoAlterno"
        Me.txtCodigoAlterno.Size = New System.Drawing.Size(244, 20)
        Me.txtCodigoAlterno.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Codigo alterno"
        '
        'pagCaracteristicas
        '
        Me.pagCaracteristicas.Controls.Add(Me.GroupBox2)
        Me.pagCaracteristicas.Controls.Add(Me.cmbTalla)
        Me.pagCaracteristicas.Controls.Add(Me.btnTalla)
        Me.pagCaracteristicas.Controls.Add(Me.cmbColor)
        Me.pagCaracteristicas.Controls.Add(Me.btnColor)
        Me.pagCaracteristicas.Controls.Add(Me.txtModelo)
        Me.pagCaracteristicas.Controls.Add(Me.Label10)
        Me.pagCaracteristicas.Location = New System.Drawing.Point(4, 22)
        Me.pagCaracteristicas.Name = "pagCaracteristicas"
        Me.pagCaracteristicas.Size = New System.Drawing.Size(933, 354)
        Me.pagCaracteristicas.TabIndex = 2
        Me.pagCaracteristicas.Text = "Caracteristicas"
        Me.pagCaracteristicas.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDescripcionPS3)
        Me.GroupBox2.Controls.Add(Me.txtProductoS3)
        Me.GroupBox2.Controls.Add(Me.btnBuscarPS3)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txtDescripcionPS2)
        Me.GroupBox2.Controls.Add(Me.txtProductoS2)
        Me.GroupBox2.Controls.Add(Me.btnBuscarPS2)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.txtDescripcionPS1)
        Me.GroupBox2.Controls.Add(Me.txtProductoS1)
        Me.GroupBox2.Controls.Add(Me.btnBuscarPS1)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(910, 167)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Producto similar"
        '
        'txtDescripcionPS3
        '
        Me.txtDescripcionPS3.BackColor = System.Drawing.Color.White
        Me.txtDescripcionPS3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcionPS3.Location = New System.Drawing.Point(76, 139)
        Me.txtDescripcionPS3.MaxLength = 50
        Me.txtDescripcionPS3.Name = "txtDescripcionPS3"
        Me.txtDescripcionPS3.ReadOnly = True
        Me.txtDescripcionPS3.Size = New System.Drawing.Size(828, 20)
        Me.txtDescripcionPS3.TabIndex = 11
        '
        'txtProductoS3
        '
        Me.txtProductoS3.BackColor = System.Drawing.Color.White
        Me.txtProductoS3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProductoS3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductoS3.Location = New System.Drawing.Point(76, 116)
        Me.txtProductoS3.MaxLength = 50
        Me.txtProductoS3.Name = "txtProductoS3"
        Me.txtProductoS3.Size = New System.Drawing.Size(321, 20)
        Me.txtProductoS3.TabIndex = 9
        '
        'btnBuscarPS3
        '
        Me.btnBuscarPS3.Location = New System.Drawing.Point(403, 116)
        Me.btnBuscarPS3.Name = "btnBuscarPS3"
        Me.btnBuscarPS3.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarPS3.TabIndex = 10
        Me.btnBuscarPS3.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label30.Location = New System.Drawing.Point(11, 119)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(59, 13)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Producto 3"
        '
        'txtDescripcionPS2
        '
        Me.txtDescripcionPS2.BackColor = System.Drawing.Color.White
        Me.txtDescripcionPS2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcionPS2.Location = New System.Drawing.Point(76, 90)
        Me.txtDescripcionPS2.MaxLength = 50
        Me.txtDescripcionPS2.Name = "txtDescripcionPS2"
        Me.txtDescripcionPS2.ReadOnly = True
        Me.txtDescripcionPS2.Size = New System.Drawing.Size(828, 20)
        Me.txtDescripcionPS2.TabIndex = 7
        '
        'txtProductoS2
        '
        Me.txtProductoS2.BackColor = System.Drawing.Color.White
        Me.txtProductoS2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProductoS2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductoS2.Location = New System.Drawing.Point(76, 67)
        Me.txtProductoS2.MaxLength = 50
        Me.txtProductoS2.Name = "txtProductoS2"
        Me.txtProductoS2.Size = New System.Drawing.Size(321, 20)
        Me.txtProductoS2.TabIndex = 5
        '
        'btnBuscarPS2
        '
        Me.btnBuscarPS2.Location = New System.Drawing.Point(403, 67)
        Me.btnBuscarPS2.Name = "btnBuscarPS2"
        Me.btnBuscarPS2.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarPS2.TabIndex = 6
        Me.btnBuscarPS2.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label29.Location = New System.Drawing.Point(11, 70)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Producto 2"
        '
        'txtDescripcionPS1
        '
        Me.txtDescripcionPS1.BackColor = System.Drawing.Color.White
        Me.txtDescripcionPS1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcionPS1.Location = New System.Drawing.Point(76, 41)
        Me.txtDescripcionPS1.MaxLength = 50
        Me.txtDescripcionPS1.Name = "txtDescripcionPS1"
        Me.txtDescripcionPS1.ReadOnly = True
        Me.txtDescripcionPS1.Size = New System.Drawing.Size(828, 20)
        Me.txtDescripcionPS1.TabIndex = 3
        '
        'txtProductoS1
        '
        Me.txtProductoS1.BackColor = System.Drawing.Color.White
        Me.txtProductoS1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProductoS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductoS1.Location = New System.Drawing.Point(76, 18)
        Me.txtProductoS1.MaxLength = 50
        Me.txtProductoS1.Name = "txtProductoS1"
        Me.txtProductoS1.Size = New System.Drawing.Size(321, 20)
        Me.txtProductoS1.TabIndex = 1
        '
        'btnBuscarPS1
        '
        Me.btnBuscarPS1.Location = New System.Drawing.Point(403, 18)
        Me.btnBuscarPS1.Name = "btnBuscarPS1"
        Me.btnBuscarPS1.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarPS1.TabIndex = 2
        Me.btnBuscarPS1.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label27.Location = New System.Drawing.Point(11, 21)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(59, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Producto 1"
        '
        'cmbTalla
        '
        Me.cmbTalla.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbTalla.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTalla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTalla.FormattingEnabled = True
        Me.cmbTalla.Location = New System.Drawing.Point(101, 60)
        Me.cmbTalla.Name = "cmbTalla"
        Me.cmbTalla.Size = New System.Drawing.Size(363, 21)
        Me.cmbTalla.TabIndex = 5
        '
        'btnTalla
        '
        Me.btnTalla.Location = New System.Drawing.Point(9, 60)
        Me.btnTalla.Name = "btnTalla"
        Me.btnTalla.Size = New System.Drawing.Size(82, 20)
        Me.btnTalla.TabIndex = 4
        Me.btnTalla.Text = "Talla"
        Me.btnTalla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTalla.UseVisualStyleBackColor = True
        '
        'cmbColor
        '
        Me.cmbColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColor.FormattingEnabled = True
        Me.cmbColor.Location = New System.Drawing.Point(101, 35)
        Me.cmbColor.Name = "cmbColor"
        Me.cmbColor.Size = New System.Drawing.Size(363, 21)
        Me.cmbColor.TabIndex = 3
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(9, 35)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(82, 20)
        Me.btnColor.TabIndex = 2
        Me.btnColor.Text = "Color"
        Me.btnColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'txtModelo
        '
        Me.txtModelo.BackColor = System.Drawing.Color.White
        Me.txtModelo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtModelo.Location = New System.Drawing.Point(101, 9)
        Me.txtModelo.MaxLength = 50
        Me.txtModelo.Name = "txtModelo"
        Me.txtModelo.Size = New System.Drawing.Size(244, 20)
        Me.txtModelo.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Modelo"
        '
        'pagPrecio
        '
        Me.pagPrecio.Controls.Add(Me.Label19)
        Me.pagPrecio.Controls.Add(Me.Label18)
        Me.pagPrecio.Controls.Add(Me.txtLdPSeleccionada)
        Me.pagPrecio.Controls.Add(Me.txtTabDePrecios)
        Me.pagPrecio.Controls.Add(Me.dgvLdP)
        Me.pagPrecio.Controls.Add(Me.GroupBox1)
        Me.pagPrecio.Controls.Add(Me.btnAgregarLista)
        Me.pagPrecio.Controls.Add(Me.lblMensaje)
        Me.pagPrecio.Controls.Add(Me.grpCosto)
        Me.pagPrecio.Controls.Add(Me.UcCapturarPrecios1)
        Me.pagPrecio.Location = New System.Drawing.Point(4, 22)
        Me.pagPrecio.Name = "pagPrecio"
        Me.pagPrecio.Size = New System.Drawing.Size(933, 354)
        Me.pagPrecio.TabIndex = 3
        Me.pagPrecio.Text = "Precio"
        Me.pagPrecio.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(388, 4)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(405, 13)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Listas de precios registradas y su forma de afectación sobre el precio."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(357, 128)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(289, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Desglose de precios registrados para el producto."
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtLdPSeleccionada
        '
        Me.txtLdPSeleccionada.BackColor = System.Drawing.Color.Yellow
        Me.txtLdPSeleccionada.Location = New System.Drawing.Point(33, 123)
        Me.txtLdPSeleccionada.Name = "txtLdPSeleccionada"
        Me.txtLdPSeleccionada.Size = New System.Drawing.Size(20, 20)
        Me.txtLdPSeleccionada.TabIndex = 21
        Me.txtLdPSeleccionada.Text = "0"
        Me.txtLdPSeleccionada.Visible = False
        '
        'txtTabDePrecios
        '
        Me.txtTabDePrecios.BackColor = System.Drawing.Color.Yellow
        Me.txtTabDePrecios.Location = New System.Drawing.Point(8, 123)
        Me.txtTabDePrecios.Name = "txtTabDePrecios"
        Me.txtTabDePrecios.Size = New System.Drawing.Size(20, 20)
        Me.txtTabDePrecios.TabIndex = 20
        Me.txtTabDePrecios.Visible = False
        '
        'dgvLdP
        '
        Me.dgvLdP.AllowUserToAddRows = False
        Me.dgvLdP.AllowUserToDeleteRows = False
        Me.dgvLdP.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvLdP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLdP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLdP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLdP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLdP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NumeroDeLista, Me.Porcentaje, Me.Signo, Me.CantidadDeProducto, Me.EditarLista, Me.BorrarLista})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLdP.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLdP.Location = New System.Drawing.Point(390, 21)
        Me.dgvLdP.MultiSelect = False
        Me.dgvLdP.Name = "dgvLdP"
        Me.dgvLdP.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLdP.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLdP.Size = New System.Drawing.Size(478, 103)
        Me.dgvLdP.TabIndex = 4
        '
        'NumeroDeLista
        '
        Me.NumeroDeLista.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NumeroDeLista.HeaderText = "Lista"
        Me.NumeroDeLista.Name = "NumeroDeLista"
        Me.NumeroDeLista.ReadOnly = True
        Me.NumeroDeLista.ToolTipText = "Numero de lista"
        Me.NumeroDeLista.Width = 54
        '
        'Porcentaje
        '
        Me.Porcentaje.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Porcentaje.HeaderText = "% Dif."
        Me.Porcentaje.Name = "Porcentaje"
        Me.Porcentaje.ReadOnly = True
        Me.Porcentaje.ToolTipText = "Porcentaje de diferencia en relacion a la lista base o lista cero"
        Me.Porcentaje.Width = 59
        '
        'Signo
        '
        Me.Signo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Signo.HeaderText = "Signo"
        Me.Signo.MaxInputLength = 1
        Me.Signo.Name = "Signo"
        Me.Signo.ReadOnly = True
        Me.Signo.ToolTipText = "Forma en que afecta el porcentaje sobre la lista base o lista cero"
        Me.Signo.Width = 59
        '
        'CantidadDeProducto
        '
        Me.CantidadDeProducto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N3"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.CantidadDeProducto.DefaultCellStyle = DataGridViewCellStyle5
        Me.CantidadDeProducto.HeaderText = "Cantidad"
        Me.CantidadDeProducto.Name = "CantidadDeProducto"
        Me.CantidadDeProducto.ReadOnly = True
        Me.CantidadDeProducto.Width = 74
        '
        'EditarLista
        '
        Me.EditarLista.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.EditarLista.HeaderText = "Editar"
        Me.EditarLista.Name = "EditarLista"
        Me.EditarLista.ReadOnly = True
        Me.EditarLista.Width = 40
        '
        'BorrarLista
        '
        Me.BorrarLista.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.BorrarLista.HeaderText = "Borrar"
        Me.BorrarLista.Name = "BorrarLista"
        Me.BorrarLista.ReadOnly = True
        Me.BorrarLista.Width = 41
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbTipoDeMoneda)
        Me.GroupBox1.Controls.Add(Me.btnTipoDeMoneda)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 58)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmbTipoDeMoneda
        '
        Me.cmbTipoDeMoneda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTipoDeMoneda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbTipoDeMoneda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTipoDeMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDeMoneda.FormattingEnabled = True
        Me.cmbTipoDeMoneda.Location = New System.Drawing.Point(10, 36)
        Me.cmbTipoDeMoneda.Name = "cmbTipoDeMoneda"
        Me.cmbTipoDeMoneda.Size = New System.Drawing.Size(343, 21)
        Me.cmbTipoDeMoneda.TabIndex = 1
        '
        'btnTipoDeMoneda
        '
        Me.btnTipoDeMoneda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTipoDeMoneda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDeMoneda.Location = New System.Drawing.Point(10, 13)
        Me.btnTipoDeMoneda.Name = "btnTipoDeMoneda"
        Me.btnTipoDeMoneda.Size = New System.Drawing.Size(344, 20)
        Me.btnTipoDeMoneda.TabIndex = 0
        Me.btnTipoDeMoneda.Text = "Tipo de moneda"
        Me.btnTipoDeMoneda.UseVisualStyleBackColor = True
        '
        'btnAgregarLista
        '
        Me.btnAgregarLista.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarLista.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarLista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgregarLista.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarLista.Location = New System.Drawing.Point(874, 21)
        Me.btnAgregarLista.Name = "btnAgregarLista"
        Me.btnAgregarLista.Size = New System.Drawing.Size(56, 103)
        Me.btnAgregarLista.TabIndex = 5
        Me.btnAgregarLista.Text = "Agregar nuevo %"
        Me.btnAgregarLista.UseVisualStyleBackColor = False
        '
        'lblMensaje
        '
        Me.lblMensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensaje.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblMensaje.Location = New System.Drawing.Point(5, 329)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(925, 21)
        Me.lblMensaje.TabIndex = 18
        '
        'grpCosto
        '
        Me.grpCosto.Controls.Add(Me.Label17)
        Me.grpCosto.Controls.Add(Me.Label16)
        Me.grpCosto.Controls.Add(Me.Label15)
        Me.grpCosto.Controls.Add(Me.Label11)
        Me.grpCosto.Controls.Add(Me.Label12)
        Me.grpCosto.Controls.Add(Me.Label14)
        Me.grpCosto.Controls.Add(Me.Label13)
        Me.grpCosto.Controls.Add(Me.txtCostoUnitario)
        Me.grpCosto.Controls.Add(Me.txtDcto5)
        Me.grpCosto.Controls.Add(Me.txtDcto4)
        Me.grpCosto.Controls.Add(Me.txtDcto3)
        Me.grpCosto.Controls.Add(Me.txtDcto2)
        Me.grpCosto.Controls.Add(Me.txtDcto1)
        Me.grpCosto.Controls.Add(Me.txtPrecioDeLista)
        Me.grpCosto.Location = New System.Drawing.Point(5, 68)
        Me.grpCosto.Name = "grpCosto"
        Me.grpCosto.Size = New System.Drawing.Size(359, 56)
        Me.grpCosto.TabIndex = 1
        Me.grpCosto.TabStop = False
        Me.grpCosto.Text = "Ultimo Costo Registrado"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(292, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 9)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Costo unitario"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(251, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(9, 9)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "5"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(218, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(9, 9)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 9)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Precio de lista"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(82, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 9)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "% Dcto. 1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(175, 37)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(9, 9)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(138, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(9, 9)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "2"
        '
        'txtCostoUnitario
        '
        Me.txtCostoUnitario.BackColor = System.Drawing.Color.White
        Me.txtCostoUnitario.Location = New System.Drawing.Point(279, 16)
        Me.txtCostoUnitario.MaxLength = 50
        Me.txtCostoUnitario.Name = "txtCostoUnitario"
        Me.txtCostoUnitario.Size = New System.Drawing.Size(76, 20)
        Me.txtCostoUnitario.TabIndex = 13
        Me.txtCostoUnitario.Text = "0.00"
        Me.txtCostoUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDcto5
        '
        Me.txtDcto5.BackColor = System.Drawing.Color.White
        Me.txtDcto5.Location = New System.Drawing.Point(237, 16)
        Me.txtDcto5.MaxLength = 50
        Me.txtDcto5.Name = "txtDcto5"
        Me.txtDcto5.Size = New System.Drawing.Size(37, 20)
        Me.txtDcto5.TabIndex = 11
        Me.txtDcto5.Text = "0.00"
        Me.txtDcto5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDcto4
        '
        Me.txtDcto4.BackColor = System.Drawing.Color.White
        Me.txtDcto4.Location = New System.Drawing.Point(199, 16)
        Me.txtDcto4.MaxLength = 50
        Me.txtDcto4.Name = "txtDcto4"
        Me.txtDcto4.Size = New System.Drawing.Size(37, 20)
        Me.txtDcto4.TabIndex = 9
        Me.txtDcto4.Text = "0.00"
        Me.txtDcto4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDcto3
        '
        Me.txtDcto3.BackColor = System.Drawing.Color.White
        Me.txtDcto3.Location = New System.Drawing.Point(160, 16)
        Me.txtDcto3.MaxLength = 50
        Me.txtDcto3.Name = "txtDcto3"
        Me.txtDcto3.Size = New System.Drawing.Size(37, 20)
        Me.txtDcto3.TabIndex = 7
        Me.txtDcto3.Text = "0.00"
        Me.txtDcto3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDcto2
        '
        Me.txtDcto2.BackColor = System.Drawing.Color.White
        Me.txtDcto2.Location = New System.Drawing.Point(122, 16)
        Me.txtDcto2.MaxLength = 50
        Me.txtDcto2.Name = "txtDcto2"
        Me.txtDcto2.Size = New System.Drawing.Size(37, 20)
        Me.txtDcto2.TabIndex = 5
        Me.txtDcto2.Text = "0.00"
        Me.txtDcto2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDcto1
        '
        Me.txtDcto1.BackColor = System.Drawing.Color.White
        Me.txtDcto1.Location = New System.Drawing.Point(84, 16)
        Me.txtDcto1.MaxLength = 50
        Me.txtDcto1.Name = "txtDcto1"
        Me.txtDcto1.Size = New System.Drawing.Size(37, 20)
        Me.txtDcto1.TabIndex = 3
        Me.txtDcto1.Text = "0.00"
        Me.txtDcto1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioDeLista
        '
        Me.txtPrecioDeLista.BackColor = System.Drawing.Color.White
        Me.txtPrecioDeLista.Location = New System.Drawing.Point(3, 16)
        Me.txtPrecioDeLista.MaxLength = 50
        Me.txtPrecioDeLista.Name = "txtPrecioDeLista"
        Me.txtPrecioDeLista.Size = New System.Drawing.Size(76, 20)
        Me.txtPrecioDeLista.TabIndex = 1
        Me.txtPrecioDeLista.Text = "0.00"
        Me.txtPrecioDeLista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UcCapturarPrecios1
        '
        Me.UcCapturarPrecios1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcCapturarPrecios1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCapturarPrecios1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UcCapturarPrecios1.Location = New System.Drawing.Point(5, 143)
        Me.UcCapturarPrecios1.Margin = New System.Windows.Forms.Padding(2)
        Me.UcCapturarPrecios1.Name = "UcCapturarPrecios1"
        Me.UcCapturarPrecios1.Size = New System.Drawing.Size(926, 182)
        Me.UcCapturarPrecios1.TabIndex = 19
        '
        'pagStock
        '
        Me.pagStock.Controls.Add(Me.grpNumerosDeSerie)
        Me.pagStock.Controls.Add(Me.GroupBox8)
        Me.pagStock.Location = New System.Drawing.Point(4, 22)
        Me.pagStock.Name = "pagStock"
        Me.pagStock.Size = New System.Drawing.Size(933, 354)
        Me.pagStock.TabIndex = 4
        Me.pagStock.Text = "Stock y Series"
        Me.pagStock.UseVisualStyleBackColor = True
        '
        'grpNumerosDeSerie
        '
        Me.grpNumerosDeSerie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNumerosDeSerie.Controls.Add(Me.btnBorrarSerie)
        Me.grpNumerosDeSerie.Controls.Add(Me.btnOk)
        Me.grpNumerosDeSerie.Controls.Add(Me.Label50)
        Me.grpNumerosDeSerie.Controls.Add(Me.dgvSeriesRegistradas)
        Me.grpNumerosDeSerie.Controls.Add(Me.txtNumeroDeSerie)
        Me.grpNumerosDeSerie.Controls.Add(Me.Label44)
        Me.grpNumerosDeSerie.Controls.Add(Me.txtCantidadDeNumeros)
        Me.grpNumerosDeSerie.Controls.Add(Me.Label41)
        Me.grpNumerosDeSerie.Controls.Add(Me.btnBorrarProveedor)
        Me.grpNumerosDeSerie.Controls.Add(Me.cmbProveedor)
        Me.grpNumerosDeSerie.Controls.Add(Me.btnProveedor)
        Me.grpNumerosDeSerie.Controls.Add(Me.txtLFactura)
        Me.grpNumerosDeSerie.Controls.Add(Me.txtNFactura)
        Me.grpNumerosDeSerie.Controls.Add(Me.Label39)
        Me.grpNumerosDeSerie.Controls.Add(Me.chkManejaNumerosDeSerie)
        Me.grpNumerosDeSerie.Location = New System.Drawing.Point(9, 54)
        Me.grpNumerosDeSerie.Name = "grpNumerosDeSerie"
        Me.grpNumerosDeSerie.Size = New System.Drawing.Size(921, 274)
        Me.grpNumerosDeSerie.TabIndex = 1
        Me.grpNumerosDeSerie.TabStop = False
        Me.grpNumerosDeSerie.Text = "Numeros de Serie"
        '
        'btnBorrarSerie
        '
        Me.btnBorrarSerie.Location = New System.Drawing.Point(705, 71)
        Me.btnBorrarSerie.Name = "btnBorrarSerie"
        Me.btnBorrarSerie.Size = New System.Drawing.Size(51, 21)
        Me.btnBorrarSerie.TabIndex = 12
        Me.btnBorrarSerie.Text = "Borrar"
        Me.btnBorrarSerie.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(652, 71)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(51, 21)
        Me.btnOk.TabIndex = 11
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(229, 98)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(90, 13)
        Me.Label50.TabIndex = 13
        Me.Label50.Text = "Series registradas"
        '
        'dgvSeriesRegistradas
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvSeriesRegistradas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSeriesRegistradas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeriesRegistradas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSeriesRegistradas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSeriesRegistradas.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSeriesRegistradas.Location = New System.Drawing.Point(320, 98)
        Me.dgvSeriesRegistradas.Name = "dgvSeriesRegistradas"
        Me.dgvSeriesRegistradas.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeriesRegistradas.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSeriesRegistradas.Size = New System.Drawing.Size(595, 170)
        Me.dgvSeriesRegistradas.TabIndex = 14
        '
        'txtNumeroDeSerie
        '
        Me.txtNumeroDeSerie.BackColor = System.Drawing.Color.White
        Me.txtNumeroDeSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumeroDeSerie.Location = New System.Drawing.Point(320, 72)
        Me.txtNumeroDeSerie.MaxLength = 50
        Me.txtNumeroDeSerie.Name = "txtNumeroDeSerie"
        Me.txtNumeroDeSerie.Size = New System.Drawing.Size(325, 20)
        Me.txtNumeroDeSerie.TabIndex = 10
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(228, 75)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(86, 13)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "Número de Serie"
        '
        'txtCantidadDeNumeros
        '
        Me.txtCantidadDeNumeros.BackColor = System.Drawing.Color.White
        Me.txtCantidadDeNumeros.Location = New System.Drawing.Point(115, 46)
        Me.txtCantidadDeNumeros.MaxLength = 50
        Me.txtCantidadDeNumeros.Name = "txtCantidadDeNumeros"
        Me.txtCantidadDeNumeros.Size = New System.Drawing.Size(74, 20)
        Me.txtCantidadDeNumeros.TabIndex = 2
        Me.txtCantidadDeNumeros.Text = "0"
        Me.txtCantidadDeNumeros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(7, 49)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(107, 13)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "Cantidad de números"
        '
        'btnBorrarProveedor
        '
        Me.btnBorrarProveedor.Location = New System.Drawing.Point(652, 46)
        Me.btnBorrarProveedor.Name = "btnBorrarProveedor"
        Me.btnBorrarProveedor.Size = New System.Drawing.Size(25, 21)
        Me.btnBorrarProveedor.TabIndex = 8
        Me.btnBorrarProveedor.UseVisualStyleBackColor = True
        '
        'cmbProveedor
        '
        Me.cmbProveedor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProveedor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProveedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProveedor.FormattingEnabled = True
        Me.cmbProveedor.Location = New System.Drawing.Point(320, 46)
        Me.cmbProveedor.Name = "cmbProveedor"
        Me.cmbProveedor.Size = New System.Drawing.Size(325, 21)
        Me.cmbProveedor.TabIndex = 7
        '
        'btnProveedor
        '
        Me.btnProveedor.Location = New System.Drawing.Point(237, 46)
        Me.btnProveedor.Name = "btnProveedor"
        Me.btnProveedor.Size = New System.Drawing.Size(82, 19)
        Me.btnProveedor.TabIndex = 6
        Me.btnProveedor.Text = "Proveedor"
        Me.btnProveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProveedor.UseVisualStyleBackColor = True
        '
        'txtLFactura
        '
        Me.txtLFactura.BackColor = System.Drawing.Color.White
        Me.txtLFactura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLFactura.Location = New System.Drawing.Point(396, 21)
        Me.txtLFactura.MaxLength = 50
        Me.txtLFactura.Name = "txtLFactura"
        Me.txtLFactura.Size = New System.Drawing.Size(27, 20)
        Me.txtLFactura.TabIndex = 5
        '
        'txtNFactura
        '
        Me.txtNFactura.BackColor = System.Drawing.Color.White
        Me.txtNFactura.Location = New System.Drawing.Point(320, 21)
        Me.txtNFactura.MaxLength = 50
        Me.txtNFactura.Name = "txtNFactura"
        Me.txtNFactura.Size = New System.Drawing.Size(74, 20)
        Me.txtNFactura.TabIndex = 4
        Me.txtNFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(270, 24)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "Factura"
        '
        'chkManejaNumerosDeSerie
        '
        Me.chkManejaNumerosDeSerie.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkManejaNumerosDeSerie.Location = New System.Drawing.Point(6, 19)
        Me.chkManejaNumerosDeSerie.Name = "chkManejaNumerosDeSerie"
        Me.chkManejaNumerosDeSerie.Size = New System.Drawing.Size(183, 23)
        Me.chkManejaNumerosDeSerie.TabIndex = 0
        Me.chkManejaNumerosDeSerie.Text = "No maneja numeros de serie"
        Me.chkManejaNumerosDeSerie.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtAnaquel)
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.txtExistencia)
        Me.GroupBox8.Controls.Add(Me.Label23)
        Me.GroupBox8.Controls.Add(Me.txtStockMaximo)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.txtStockMinimo)
        Me.GroupBox8.Controls.Add(Me.Label28)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(762, 45)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Stock"
        '
        'txtAnaquel
        '
        Me.txtAnaquel.BackColor = System.Drawing.Color.White
        Me.txtAnaquel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAnaquel.Location = New System.Drawing.Point(624, 19)
        Me.txtAnaquel.MaxLength = 10
        Me.txtAnaquel.Name = "txtAnaquel"
        Me.txtAnaquel.Size = New System.Drawing.Size(105, 20)
        Me.txtAnaquel.TabIndex = 7
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(572, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(46, 13)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "Anaquel"
        '
        'txtExistencia
        '
        Me.txtExistencia.BackColor = System.Drawing.Color.White
        Me.txtExistencia.Location = New System.Drawing.Point(427, 19)
        Me.txtExistencia.MaxLength = 13
        Me.txtExistencia.Name = "txtExistencia"
        Me.txtExistencia.Size = New System.Drawing.Size(105, 20)
        Me.txtExistencia.TabIndex = 5
        Me.txtExistencia.Text = "0.000"
        Me.txtExistencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(366, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Existencia"
        '
        'txtStockMaximo
        '
        Me.txtStockMaximo.BackColor = System.Drawing.Color.White
        Me.txtStockMaximo.Location = New System.Drawing.Point(236, 19)
        Me.txtStockMaximo.MaxLength = 13
        Me.txtStockMaximo.Name = "txtStockMaximo"
        Me.txtStockMaximo.Size = New System.Drawing.Size(105, 20)
        Me.txtStockMaximo.TabIndex = 3
        Me.txtStockMaximo.Text = "0.000"
        Me.txtStockMaximo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(185, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Maximo"
        '
        'txtStockMinimo
        '
        Me.txtStockMinimo.BackColor = System.Drawing.Color.White
        Me.txtStockMinimo.Location = New System.Drawing.Point(57, 19)
        Me.txtStockMinimo.MaxLength = 13
        Me.txtStockMinimo.Name = "txtStockMinimo"
        Me.txtStockMinimo.Size = New System.Drawing.Size(105, 20)
        Me.txtStockMinimo.TabIndex = 1
        Me.txtStockMinimo.Text = "0.000"
        Me.txtStockMinimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(11, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(46, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Minimo"
        '
        'pagKit
        '
        Me.pagKit.Controls.Add(Me.GroupBox12)
        Me.pagKit.Controls.Add(Me.GroupBox11)
        Me.pagKit.Location = New System.Drawing.Point(4, 22)
        Me.pagKit.Name = "pagKit"
        Me.pagKit.Size = New System.Drawing.Size(933, 354)
        Me.pagKit.TabIndex = 6
        Me.pagKit.Text = "Kit"
        Me.pagKit.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.btnBorrarKit)
        Me.GroupBox12.Controls.Add(Me.dgvProductosKit)
        Me.GroupBox12.Location = New System.Drawing.Point(7, 92)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(926, 236)
        Me.GroupBox12.TabIndex = 1
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Productos que integran el kit"
        '
        'btnBorrarKit
        '
        Me.btnBorrarKit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrarKit.Location = New System.Drawing.Point(869, 13)
        Me.btnBorrarKit.Name = "btnBorrarKit"
        Me.btnBorrarKit.Size = New System.Drawing.Size(51, 21)
        Me.btnBorrarKit.TabIndex = 1
        Me.btnBorrarKit.Text = "Borrar"
        Me.btnBorrarKit.UseVisualStyleBackColor = True
        '
        'dgvProductosKit
        '
        Me.dgvProductosKit.AllowUserToAddRows = False
        Me.dgvProductosKit.AllowUserToDeleteRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvProductosKit.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvProductosKit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProductosKit.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProductosKit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvProductosKit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductosKit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Producto, Me.Nombre, Me.Cantidad})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProductosKit.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvProductosKit.Location = New System.Drawing.Point(7, 40)
        Me.dgvProductosKit.Name = "dgvProductosKit"
        Me.dgvProductosKit.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProductosKit.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvProductosKit.Size = New System.Drawing.Size(913, 195)
        Me.dgvProductosKit.TabIndex = 0
        '
        'Producto
        '
        Me.Producto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Producto.HeaderText = "Producto"
        Me.Producto.Name = "Producto"
        Me.Producto.ReadOnly = True
        Me.Producto.Width = 75
        '
        'Nombre
        '
        Me.Nombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 69
        '
        'Cantidad
        '
        Me.Cantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 74
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.btnIrProductoKit)
        Me.GroupBox11.Controls.Add(Me.btnOkKit)
        Me.GroupBox11.Controls.Add(Me.txtCantidadKit)
        Me.GroupBox11.Controls.Add(Me.Label35)
        Me.GroupBox11.Controls.Add(Me.txtNombreKit)
        Me.GroupBox11.Controls.Add(Me.btnBuscarKit)
        Me.GroupBox11.Controls.Add(Me.txtProductoKit)
        Me.GroupBox11.Controls.Add(Me.Label34)
        Me.GroupBox11.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(764, 74)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Seleccionar producto para armar kit"
        '
        'btnIrProductoKit
        '
        Me.btnIrProductoKit.Location = New System.Drawing.Point(352, 19)
        Me.btnIrProductoKit.Name = "btnIrProductoKit"
        Me.btnIrProductoKit.Size = New System.Drawing.Size(51, 21)
        Me.btnIrProductoKit.TabIndex = 3
        Me.btnIrProductoKit.Text = "Ir"
        Me.btnIrProductoKit.UseVisualStyleBackColor = True
        '
        'btnOkKit
        '
        Me.btnOkKit.Location = New System.Drawing.Point(567, 19)
        Me.btnOkKit.Name = "btnOkKit"
        Me.btnOkKit.Size = New System.Drawing.Size(51, 21)
        Me.btnOkKit.TabIndex = 6
        Me.btnOkKit.Text = "OK"
        Me.btnOkKit.UseVisualStyleBackColor = True
        '
        'txtCantidadKit
        '
        Me.txtCantidadKit.BackColor = System.Drawing.Color.White
        Me.txtCantidadKit.Location = New System.Drawing.Point(494, 20)
        Me.txtCantidadKit.MaxLength = 50
        Me.txtCantidadKit.Name = "txtCantidadKit"
        Me.txtCantidadKit.Size = New System.Drawing.Size(69, 20)
        Me.txtCantidadKit.TabIndex = 5
        Me.txtCantidadKit.Text = "0.000"
        Me.txtCantidadKit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(439, 23)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(49, 13)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "Cantidad"
        '
        'txtNombreKit
        '
        Me.txtNombreKit.BackColor = System.Drawing.Color.White
        Me.txtNombreKit.Location = New System.Drawing.Point(69, 45)
        Me.txtNombreKit.MaxLength = 50
        Me.txtNombreKit.Name = "txtNombreKit"
        Me.txtNombreKit.ReadOnly = True
        Me.txtNombreKit.Size = New System.Drawing.Size(689, 20)
        Me.txtNombreKit.TabIndex = 7
        '
        'btnBuscarKit
        '
        Me.btnBuscarKit.Location = New System.Drawing.Point(68, 19)
        Me.btnBuscarKit.Name = "btnBuscarKit"
        Me.btnBuscarKit.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscarKit.TabIndex = 1
        Me.btnBuscarKit.UseVisualStyleBackColor = True
        '
        'txtProductoKit
        '
        Me.txtProductoKit.BackColor = System.Drawing.Color.White
        Me.txtProductoKit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProductoKit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductoKit.Location = New System.Drawing.Point(99, 20)
        Me.txtProductoKit.MaxLength = 50
        Me.txtProductoKit.Name = "txtProductoKit"
        Me.txtProductoKit.Size = New System.Drawing.Size(253, 20)
        Me.txtProductoKit.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(9, 21)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(50, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Producto"
        '
        'pagPrecioSugerido
        '
        Me.pagPrecioSugerido.Controls.Add(Me.GroupBox14)
        Me.pagPrecioSugerido.Controls.Add(Me.cmbFactorDeRedondeo)
        Me.pagPrecioSugerido.Controls.Add(Me.Label37)
        Me.pagPrecioSugerido.Controls.Add(Me.txtPorcentajeDeIncremento)
        Me.pagPrecioSugerido.Controls.Add(Me.lblPorcentajeOImporte)
        Me.pagPrecioSugerido.Controls.Add(Me.chkManejarPrecioSugerido)
        Me.pagPrecioSugerido.Controls.Add(Me.GroupBox13)
        Me.pagPrecioSugerido.Location = New System.Drawing.Point(4, 22)
        Me.pagPrecioSugerido.Name = "pagPrecioSugerido"
        Me.pagPrecioSugerido.Size = New System.Drawing.Size(933, 354)
        Me.pagPrecioSugerido.TabIndex = 7
        Me.pagPrecioSugerido.Text = "Precio sugerido"
        Me.pagPrecioSugerido.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.lblUTSMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUXPSMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblRSMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblMISMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblPXPSMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label86)
        Me.GroupBox14.Controls.Add(Me.lblCSMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label88)
        Me.GroupBox14.Controls.Add(Me.lblPMNSMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUTMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUXPMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblRMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblMIMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblPXPMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label77)
        Me.GroupBox14.Controls.Add(Me.lblCMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label79)
        Me.GroupBox14.Controls.Add(Me.lblPMNMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUTMMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUXPMMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblRMMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblMIMMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblPXPMMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label68)
        Me.GroupBox14.Controls.Add(Me.lblCMMayoreo)
        Me.GroupBox14.Controls.Add(Me.Label70)
        Me.GroupBox14.Controls.Add(Me.lblPMNMMayoreo)
        Me.GroupBox14.Controls.Add(Me.lblUTMenudeo)
        Me.GroupBox14.Controls.Add(Me.lblUXPMenudeo)
        Me.GroupBox14.Controls.Add(Me.lblRMenudeo)
        Me.GroupBox14.Controls.Add(Me.lblMIMenudeo)
        Me.GroupBox14.Controls.Add(Me.lblPXPMenudeo)
        Me.GroupBox14.Controls.Add(Me.Label59)
        Me.GroupBox14.Controls.Add(Me.lblCMenudeo)
        Me.GroupBox14.Controls.Add(Me.Label61)
        Me.GroupBox14.Controls.Add(Me.lblPMNMenudeo)
        Me.GroupBox14.Controls.Add(Me.lblUTGramos)
        Me.GroupBox14.Controls.Add(Me.lblUXPGramos)
        Me.GroupBox14.Controls.Add(Me.lblRGramos)
        Me.GroupBox14.Controls.Add(Me.lblMIGramos)
        Me.GroupBox14.Controls.Add(Me.Label49)
        Me.GroupBox14.Controls.Add(Me.Label48)
        Me.GroupBox14.Controls.Add(Me.Label47)
        Me.GroupBox14.Controls.Add(Me.Label46)
        Me.GroupBox14.Controls.Add(Me.Label45)
        Me.GroupBox14.Controls.Add(Me.lblPXPGramos)
        Me.GroupBox14.Controls.Add(Me.Label43)
        Me.GroupBox14.Controls.Add(Me.Label42)
        Me.GroupBox14.Controls.Add(Me.lblCGramos)
        Me.GroupBox14.Controls.Add(Me.Label40)
        Me.GroupBox14.Controls.Add(Me.lblPMNGramos)
        Me.GroupBox14.Controls.Add(Me.Label38)
        Me.GroupBox14.Location = New System.Drawing.Point(7, 112)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(764, 224)
        Me.GroupBox14.TabIndex = 6
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Metodo de asignacion"
        '
        'lblUTSMayoreo
        '
        Me.lblUTSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUTSMayoreo.Location = New System.Drawing.Point(642, 161)
        Me.lblUTSMayoreo.Name = "lblUTSMayoreo"
        Me.lblUTSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUTSMayoreo.TabIndex = 51
        Me.lblUTSMayoreo.Text = "0.00"
        Me.lblUTSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUXPSMayoreo
        '
        Me.lblUXPSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUXPSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUXPSMayoreo.Location = New System.Drawing.Point(543, 161)
        Me.lblUXPSMayoreo.Name = "lblUXPSMayoreo"
        Me.lblUXPSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUXPSMayoreo.TabIndex = 50
        Me.lblUXPSMayoreo.Text = "0.00"
        Me.lblUXPSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRSMayoreo
        '
        Me.lblRSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRSMayoreo.Location = New System.Drawing.Point(440, 161)
        Me.lblRSMayoreo.Name = "lblRSMayoreo"
        Me.lblRSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblRSMayoreo.TabIndex = 49
        Me.lblRSMayoreo.Text = "0.00"
        Me.lblRSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMISMayoreo
        '
        Me.lblMISMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMISMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMISMayoreo.Location = New System.Drawing.Point(337, 161)
        Me.lblMISMayoreo.Name = "lblMISMayoreo"
        Me.lblMISMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblMISMayoreo.TabIndex = 48
        Me.lblMISMayoreo.Text = "0.00"
        Me.lblMISMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPXPSMayoreo
        '
        Me.lblPXPSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPXPSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPXPSMayoreo.Location = New System.Drawing.Point(212, 160)
        Me.lblPXPSMayoreo.Name = "lblPXPSMayoreo"
        Me.lblPXPSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPXPSMayoreo.TabIndex = 47
        Me.lblPXPSMayoreo.Text = "0.00"
        Me.lblPXPSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(200, 161)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(13, 13)
        Me.Label86.TabIndex = 46
        Me.Label86.Text = "="
        '
        'lblCSMayoreo
        '
        Me.lblCSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCSMayoreo.Location = New System.Drawing.Point(113, 160)
        Me.lblCSMayoreo.Name = "lblCSMayoreo"
        Me.lblCSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblCSMayoreo.TabIndex = 45
        Me.lblCSMayoreo.Text = "0.000"
        Me.lblCSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(99, 161)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(12, 13)
        Me.Label88.TabIndex = 44
        Me.Label88.Text = "/"
        '
        'lblPMNSMayoreo
        '
        Me.lblPMNSMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPMNSMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPMNSMayoreo.Location = New System.Drawing.Point(9, 160)
        Me.lblPMNSMayoreo.Name = "lblPMNSMayoreo"
        Me.lblPMNSMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPMNSMayoreo.TabIndex = 43
        Me.lblPMNSMayoreo.Text = "0.00"
        Me.lblPMNSMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUTMayoreo
        '
        Me.lblUTMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUTMayoreo.Location = New System.Drawing.Point(642, 132)
        Me.lblUTMayoreo.Name = "lblUTMayoreo"
        Me.lblUTMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUTMayoreo.TabIndex = 42
        Me.lblUTMayoreo.Text = "0.00"
        Me.lblUTMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUXPMayoreo
        '
        Me.lblUXPMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUXPMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUXPMayoreo.Location = New System.Drawing.Point(543, 132)
        Me.lblUXPMayoreo.Name = "lblUXPMayoreo"
        Me.lblUXPMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUXPMayoreo.TabIndex = 41
        Me.lblUXPMayoreo.Text = "0.00"
        Me.lblUXPMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRMayoreo
        '
        Me.lblRMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRMayoreo.Location = New System.Drawing.Point(440, 132)
        Me.lblRMayoreo.Name = "lblRMayoreo"
        Me.lblRMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblRMayoreo.TabIndex = 40
        Me.lblRMayoreo.Text = "0.00"
        Me.lblRMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMIMayoreo
        '
        Me.lblMIMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMIMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMIMayoreo.Location = New System.Drawing.Point(337, 132)
        Me.lblMIMayoreo.Name = "lblMIMayoreo"
        Me.lblMIMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblMIMayoreo.TabIndex = 39
        Me.lblMIMayoreo.Text = "0.00"
        Me.lblMIMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPXPMayoreo
        '
        Me.lblPXPMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPXPMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPXPMayoreo.Location = New System.Drawing.Point(212, 131)
        Me.lblPXPMayoreo.Name = "lblPXPMayoreo"
        Me.lblPXPMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPXPMayoreo.TabIndex = 38
        Me.lblPXPMayoreo.Text = "0.00"
        Me.lblPXPMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(200, 132)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(13, 13)
        Me.Label77.TabIndex = 37
        Me.Label77.Text = "="
        '
        'lblCMayoreo
        '
        Me.lblCMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCMayoreo.Location = New System.Drawing.Point(113, 131)
        Me.lblCMayoreo.Name = "lblCMayoreo"
        Me.lblCMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblCMayoreo.TabIndex = 36
        Me.lblCMayoreo.Text = "0.000"
        Me.lblCMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(99, 132)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(12, 13)
        Me.Label79.TabIndex = 35
        Me.Label79.Text = "/"
        '
        'lblPMNMayoreo
        '
        Me.lblPMNMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPMNMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPMNMayoreo.Location = New System.Drawing.Point(9, 131)
        Me.lblPMNMayoreo.Name = "lblPMNMayoreo"
        Me.lblPMNMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPMNMayoreo.TabIndex = 34
        Me.lblPMNMayoreo.Text = "0.00"
        Me.lblPMNMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUTMMayoreo
        '
        Me.lblUTMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUTMMayoreo.Location = New System.Drawing.Point(642, 103)
        Me.lblUTMMayoreo.Name = "lblUTMMayoreo"
        Me.lblUTMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUTMMayoreo.TabIndex = 33
        Me.lblUTMMayoreo.Text = "0.00"
        Me.lblUTMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUXPMMayoreo
        '
        Me.lblUXPMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUXPMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUXPMMayoreo.Location = New System.Drawing.Point(543, 103)
        Me.lblUXPMMayoreo.Name = "lblUXPMMayoreo"
        Me.lblUXPMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblUXPMMayoreo.TabIndex = 32
        Me.lblUXPMMayoreo.Text = "0.00"
        Me.lblUXPMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRMMayoreo
        '
        Me.lblRMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRMMayoreo.Location = New System.Drawing.Point(440, 103)
        Me.lblRMMayoreo.Name = "lblRMMayoreo"
        Me.lblRMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblRMMayoreo.TabIndex = 31
        Me.lblRMMayoreo.Text = "0.00"
        Me.lblRMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMIMMayoreo
        '
        Me.lblMIMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMIMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMIMMayoreo.Location = New System.Drawing.Point(337, 103)
        Me.lblMIMMayoreo.Name = "lblMIMMayoreo"
        Me.lblMIMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblMIMMayoreo.TabIndex = 30
        Me.lblMIMMayoreo.Text = "0.00"
        Me.lblMIMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPXPMMayoreo
        '
        Me.lblPXPMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPXPMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPXPMMayoreo.Location = New System.Drawing.Point(212, 102)
        Me.lblPXPMMayoreo.Name = "lblPXPMMayoreo"
        Me.lblPXPMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPXPMMayoreo.TabIndex = 29
        Me.lblPXPMMayoreo.Text = "0.00"
        Me.lblPXPMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(200, 103)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(13, 13)
        Me.Label68.TabIndex = 28
        Me.Label68.Text = "="
        '
        'lblCMMayoreo
        '
        Me.lblCMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCMMayoreo.Location = New System.Drawing.Point(113, 102)
        Me.lblCMMayoreo.Name = "lblCMMayoreo"
        Me.lblCMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblCMMayoreo.TabIndex = 27
        Me.lblCMMayoreo.Text = "0.000"
        Me.lblCMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(99, 103)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(12, 13)
        Me.Label70.TabIndex = 26
        Me.Label70.Text = "/"
        '
        'lblPMNMMayoreo
        '
        Me.lblPMNMMayoreo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPMNMMayoreo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPMNMMayoreo.Location = New System.Drawing.Point(9, 102)
        Me.lblPMNMMayoreo.Name = "lblPMNMMayoreo"
        Me.lblPMNMMayoreo.Size = New System.Drawing.Size(87, 20)
        Me.lblPMNMMayoreo.TabIndex = 25
        Me.lblPMNMMayoreo.Text = "0.00"
        Me.lblPMNMMayoreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUTMenudeo
        '
        Me.lblUTMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUTMenudeo.Location = New System.Drawing.Point(642, 74)
        Me.lblUTMenudeo.Name = "lblUTMenudeo"
        Me.lblUTMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblUTMenudeo.TabIndex = 24
        Me.lblUTMenudeo.Text = "0.00"
        Me.lblUTMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUXPMenudeo
        '
        Me.lblUXPMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUXPMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUXPMenudeo.Location = New System.Drawing.Point(543, 74)
        Me.lblUXPMenudeo.Name = "lblUXPMenudeo"
        Me.lblUXPMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblUXPMenudeo.TabIndex = 23
        Me.lblUXPMenudeo.Text = "0.00"
        Me.lblUXPMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRMenudeo
        '
        Me.lblRMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRMenudeo.Location = New System.Drawing.Point(440, 74)
        Me.lblRMenudeo.Name = "lblRMenudeo"
        Me.lblRMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblRMenudeo.TabIndex = 22
        Me.lblRMenudeo.Text = "0.00"
        Me.lblRMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMIMenudeo
        '
        Me.lblMIMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMIMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMIMenudeo.Location = New System.Drawing.Point(337, 74)
        Me.lblMIMenudeo.Name = "lblMIMenudeo"
        Me.lblMIMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblMIMenudeo.TabIndex = 21
        Me.lblMIMenudeo.Text = "0.00"
        Me.lblMIMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPXPMenudeo
        '
        Me.lblPXPMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPXPMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPXPMenudeo.Location = New System.Drawing.Point(212, 73)
        Me.lblPXPMenudeo.Name = "lblPXPMenudeo"
        Me.lblPXPMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblPXPMenudeo.TabIndex = 20
        Me.lblPXPMenudeo.Text = "0.00"
        Me.lblPXPMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(200, 74)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(13, 13)
        Me.Label59.TabIndex = 19
        Me.Label59.Text = "="
        '
        'lblCMenudeo
        '
        Me.lblCMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCMenudeo.Location = New System.Drawing.Point(113, 73)
        Me.lblCMenudeo.Name = "lblCMenudeo"
        Me.lblCMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblCMenudeo.TabIndex = 18
        Me.lblCMenudeo.Text = "0.000"
        Me.lblCMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(99, 74)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(12, 13)
        Me.Label61.TabIndex = 17
        Me.Label61.Text = "/"
        '
        'lblPMNMenudeo
        '
        Me.lblPMNMenudeo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPMNMenudeo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPMNMenudeo.Location = New System.Drawing.Point(9, 73)
        Me.lblPMNMenudeo.Name = "lblPMNMenudeo"
        Me.lblPMNMenudeo.Size = New System.Drawing.Size(87, 20)
        Me.lblPMNMenudeo.TabIndex = 16
        Me.lblPMNMenudeo.Text = "0.00"
        Me.lblPMNMenudeo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUTGramos
        '
        Me.lblUTGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUTGramos.Location = New System.Drawing.Point(642, 45)
        Me.lblUTGramos.Name = "lblUTGramos"
        Me.lblUTGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblUTGramos.TabIndex = 15
        Me.lblUTGramos.Text = "0.00"
        Me.lblUTGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUXPGramos
        '
        Me.lblUXPGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUXPGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblUXPGramos.Location = New System.Drawing.Point(543, 45)
        Me.lblUXPGramos.Name = "lblUXPGramos"
        Me.lblUXPGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblUXPGramos.TabIndex = 14
        Me.lblUXPGramos.Text = "0.00"
        Me.lblUXPGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRGramos
        '
        Me.lblRGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRGramos.Location = New System.Drawing.Point(440, 45)
        Me.lblRGramos.Name = "lblRGramos"
        Me.lblRGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblRGramos.TabIndex = 13
        Me.lblRGramos.Text = "0.00"
        Me.lblRGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMIGramos
        '
        Me.lblMIGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMIGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMIGramos.Location = New System.Drawing.Point(337, 45)
        Me.lblMIGramos.Name = "lblMIGramos"
        Me.lblMIGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblMIGramos.TabIndex = 12
        Me.lblMIGramos.Text = "0.00"
        Me.lblMIGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(660, 22)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(69, 13)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "Utilidad Total"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(554, 22)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(76, 13)
        Me.Label48.TabIndex = 5
        Me.Label48.Text = "Utilidad X Pza."
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(458, 22)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(69, 13)
        Me.Label47.TabIndex = 4
        Me.Label47.Text = "Redondeado"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(347, 22)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(82, 13)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "Mas incremento"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(222, 22)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(75, 13)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Precio X pieza"
        '
        'lblPXPGramos
        '
        Me.lblPXPGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPXPGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPXPGramos.Location = New System.Drawing.Point(212, 44)
        Me.lblPXPGramos.Name = "lblPXPGramos"
        Me.lblPXPGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblPXPGramos.TabIndex = 11
        Me.lblPXPGramos.Text = "0.00"
        Me.lblPXPGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(200, 45)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(13, 13)
        Me.Label43.TabIndex = 10
        Me.Label43.Text = "="
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(122, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(49, 13)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Cantidad"
        '
        'lblCGramos
        '
        Me.lblCGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCGramos.Location = New System.Drawing.Point(113, 44)
        Me.lblCGramos.Name = "lblCGramos"
        Me.lblCGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblCGramos.TabIndex = 9
        Me.lblCGramos.Text = "0.000"
        Me.lblCGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(99, 45)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(12, 13)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "/"
        '
        'lblPMNGramos
        '
        Me.lblPMNGramos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPMNGramos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPMNGramos.Location = New System.Drawing.Point(9, 44)
        Me.lblPMNGramos.Name = "lblPMNGramos"
        Me.lblPMNGramos.Size = New System.Drawing.Size(87, 20)
        Me.lblPMNGramos.TabIndex = 7
        Me.lblPMNGramos.Text = "0.00"
        Me.lblPMNGramos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(11, 22)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(78, 13)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Precio en M.N."
        '
        'cmbFactorDeRedondeo
        '
        Me.cmbFactorDeRedondeo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFactorDeRedondeo.FormattingEnabled = True
        Me.cmbFactorDeRedondeo.Items.AddRange(New Object() {"0.00", "0.05"})
        Me.cmbFactorDeRedondeo.Location = New System.Drawing.Point(324, 87)
        Me.cmbFactorDeRedondeo.Name = "cmbFactorDeRedondeo"
        Me.cmbFactorDeRedondeo.Size = New System.Drawing.Size(76, 21)
        Me.cmbFactorDeRedondeo.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(176, 90)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(100, 13)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Factor de redondeo"
        '
        'txtPorcentajeDeIncremento
        '
        Me.txtPorcentajeDeIncremento.BackColor = System.Drawing.Color.White
        Me.txtPorcentajeDeIncremento.Location = New System.Drawing.Point(324, 65)
        Me.txtPorcentajeDeIncremento.MaxLength = 50
        Me.txtPorcentajeDeIncremento.Name = "txtPorcentajeDeIncremento"
        Me.txtPorcentajeDeIncremento.Size = New System.Drawing.Size(60, 20)
        Me.txtPorcentajeDeIncremento.TabIndex = 3
        Me.txtPorcentajeDeIncremento.Text = "0.00"
        Me.txtPorcentajeDeIncremento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPorcentajeOImporte
        '
        Me.lblPorcentajeOImporte.AutoSize = True
        Me.lblPorcentajeOImporte.Location = New System.Drawing.Point(176, 68)
        Me.lblPorcentajeOImporte.Name = "lblPorcentajeOImporte"
        Me.lblPorcentajeOImporte.Size = New System.Drawing.Size(128, 13)
        Me.lblPorcentajeOImporte.TabIndex = 2
        Me.lblPorcentajeOImporte.Text = "Porcentaje de incremento"
        '
        'chkManejarPrecioSugerido
        '
        Me.chkManejarPrecioSugerido.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkManejarPrecioSugerido.Location = New System.Drawing.Point(7, 20)
        Me.chkManejarPrecioSugerido.Name = "chkManejarPrecioSugerido"
        Me.chkManejarPrecioSugerido.Size = New System.Drawing.Size(155, 23)
        Me.chkManejarPrecioSugerido.TabIndex = 0
        Me.chkManejarPrecioSugerido.Text = "No maneja precio sugerido"
        Me.chkManejarPrecioSugerido.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.rbtnPrecioAsignado)
        Me.GroupBox13.Controls.Add(Me.rbtnPorcentajeDeIncremento)
        Me.GroupBox13.Location = New System.Drawing.Point(7, 49)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(155, 58)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Metodo de asignacion"
        '
        'rbtnPrecioAsignado
        '
        Me.rbtnPrecioAsignado.AutoSize = True
        Me.rbtnPrecioAsignado.Location = New System.Drawing.Point(9, 39)
        Me.rbtnPrecioAsignado.Name = "rbtnPrecioAsignado"
        Me.rbtnPrecioAsignado.Size = New System.Drawing.Size(101, 17)
        Me.rbtnPrecioAsignado.TabIndex = 1
        Me.rbtnPrecioAsignado.TabStop = True
        Me.rbtnPrecioAsignado.Text = "Precio asignado"
        Me.rbtnPrecioAsignado.UseVisualStyleBackColor = True
        '
        'rbtnPorcentajeDeIncremento
        '
        Me.rbtnPorcentajeDeIncremento.AutoSize = True
        Me.rbtnPorcentajeDeIncremento.Location = New System.Drawing.Point(9, 17)
        Me.rbtnPorcentajeDeIncremento.Name = "rbtnPorcentajeDeIncremento"
        Me.rbtnPorcentajeDeIncremento.Size = New System.Drawing.Size(146, 17)
        Me.rbtnPorcentajeDeIncremento.TabIndex = 0
        Me.rbtnPorcentajeDeIncremento.TabStop = True
        Me.rbtnPorcentajeDeIncremento.Text = "Porcentaje de incremento"
        Me.rbtnPorcentajeDeIncremento.UseVisualStyleBackColor = True
        '
        'pagImagenesWeb
        '
        Me.pagImagenesWeb.Controls.Add(Me.Label20)
        Me.pagImagenesWeb.Controls.Add(Me.PictureBox2)
        Me.pagImagenesWeb.Controls.Add(Me.chbMostrarImagenes)
        Me.pagImagenesWeb.Controls.Add(Me.pbImagenWeb)
        Me.pagImagenesWeb.Controls.Add(Me.btnQuitarImagenWeb)
        Me.pagImagenesWeb.Controls.Add(Me.btnImagenDeArchivoWeb)
        Me.pagImagenesWeb.Controls.Add(Me.lvImagenes)
        Me.pagImagenesWeb.Controls.Add(Me.gbInformacionWeb)
        Me.pagImagenesWeb.Location = New System.Drawing.Point(4, 22)
        Me.pagImagenesWeb.Name = "pagImagenesWeb"
        Me.pagImagenesWeb.Size = New System.Drawing.Size(933, 354)
        Me.pagImagenesWeb.TabIndex = 8
        Me.pagImagenesWeb.Text = "Imagenes Web"
        Me.pagImagenesWeb.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(416, 214)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(132, 17)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Máximo 6 imagenes"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.Location = New System.Drawing.Point(438, 234)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 103)
        Me.PictureBox2.TabIndex = 55
        Me.PictureBox2.TabStop = False
        '
        'chbMostrarImagenes
        '
        Me.chbMostrarImagenes.AutoSize = True
        Me.chbMostrarImagenes.Location = New System.Drawing.Point(6, 13)
        Me.chbMostrarImagenes.Name = "chbMostrarImagenes"
        Me.chbMostrarImagenes.Size = New System.Drawing.Size(110, 17)
        Me.chbMostrarImagenes.TabIndex = 54
        Me.chbMostrarImagenes.Text = "Mostrar Imagenes"
        Me.chbMostrarImagenes.UseVisualStyleBackColor = True
        '
        'pbImagenWeb
        '
        Me.pbImagenWeb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pbImagenWeb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbImagenWeb.Image = CType(resources.GetObject("pbImagenWeb.Image"), System.Drawing.Image)
        Me.pbImagenWeb.Location = New System.Drawing.Point(110, 37)
        Me.pbImagenWeb.Name = "pbImagenWeb"
        Me.pbImagenWeb.Size = New System.Drawing.Size(300, 300)
        Me.pbImagenWeb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbImagenWeb.TabIndex = 53
        Me.pbImagenWeb.TabStop = False
        '
        'btnQuitarImagenWeb
        '
        Me.btnQuitarImagenWeb.BackColor = System.Drawing.SystemColors.Control
        Me.btnQuitarImagenWeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuitarImagenWeb.Location = New System.Drawing.Point(413, 72)
        Me.btnQuitarImagenWeb.Name = "btnQuitarImagenWeb"
        Me.btnQuitarImagenWeb.Size = New System.Drawing.Size(150, 32)
        Me.btnQuitarImagenWeb.TabIndex = 52
        Me.btnQuitarImagenWeb.Text = "Quitar imagen"
        Me.btnQuitarImagenWeb.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnQuitarImagenWeb.UseVisualStyleBackColor = False
        '
        'btnImagenDeArchivoWeb
        '
        Me.btnImagenDeArchivoWeb.BackColor = System.Drawing.SystemColors.Control
        Me.btnImagenDeArchivoWeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImagenDeArchivoWeb.Location = New System.Drawing.Point(413, 37)
        Me.btnImagenDeArchivoWeb.Name = "btnImagenDeArchivoWeb"
        Me.btnImagenDeArchivoWeb.Size = New System.Drawing.Size(150, 32)
        Me.btnImagenDeArchivoWeb.TabIndex = 51
        Me.btnImagenDeArchivoWeb.Text = "Agregar imagen de archivo"
        Me.btnImagenDeArchivoWeb.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImagenDeArchivoWeb.UseVisualStyleBackColor = False
        '
        'lvImagenes
        '
        Me.lvImagenes.HideSelection = False
        Me.lvImagenes.LargeImageList = Me.ilImagenes
        Me.lvImagenes.Location = New System.Drawing.Point(6, 37)
        Me.lvImagenes.Name = "lvImagenes"
        Me.lvImagenes.Size = New System.Drawing.Size(101, 300)
        Me.lvImagenes.TabIndex = 37
        Me.lvImagenes.UseCompatibleStateImageBehavior = False
        '
        'ilImagenes
        '
        Me.ilImagenes.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilImagenes.ImageSize = New System.Drawing.Size(40, 40)
        Me.ilImagenes.TransparentColor = System.Drawing.Color.Transparent
        '
        'gbInformacionWeb
        '
        Me.gbInformacionWeb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInformacionWeb.Controls.Add(Me.cbInformacionTecnicaPDF)
        Me.gbInformacionWeb.Controls.Add(Me.cbInstructivoPDF)
        Me.gbInformacionWeb.Controls.Add(Me.txtSiNoMostrarPrecio)
        Me.gbInformacionWeb.Controls.Add(Me.lblMostrarPrecio)
        Me.gbInformacionWeb.Controls.Add(Me.Label21)
        Me.gbInformacionWeb.Controls.Add(Me.chbMostrarPrecio)
        Me.gbInformacionWeb.Controls.Add(Me.btnInformacionTecnicaPDF)
        Me.gbInformacionWeb.Controls.Add(Me.txtInformacionTecnicaPDF)
        Me.gbInformacionWeb.Controls.Add(Me.Label36)
        Me.gbInformacionWeb.Controls.Add(Me.btnInstructivoPDF)
        Me.gbInformacionWeb.Controls.Add(Me.txtInstructivoPDF)
        Me.gbInformacionWeb.Controls.Add(Me.Label33)
        Me.gbInformacionWeb.Controls.Add(Me.txtDescripcionEspecifica)
        Me.gbInformacionWeb.Controls.Add(Me.Label32)
        Me.gbInformacionWeb.Location = New System.Drawing.Point(567, 1)
        Me.gbInformacionWeb.Name = "gbInformacionWeb"
        Me.gbInformacionWeb.Size = New System.Drawing.Size(361, 334)
        Me.gbInformacionWeb.TabIndex = 48
        Me.gbInformacionWeb.TabStop = False
        Me.gbInformacionWeb.Text = "Información Web"
        '
        'cbInformacionTecnicaPDF
        '
        Me.cbInformacionTecnicaPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbInformacionTecnicaPDF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbInformacionTecnicaPDF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbInformacionTecnicaPDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInformacionTecnicaPDF.FormattingEnabled = True
        Me.cbInformacionTecnicaPDF.Items.AddRange(New Object() {"Mantener", "Publicar", "Eliminar"})
        Me.cbInformacionTecnicaPDF.Location = New System.Drawing.Point(232, 243)
        Me.cbInformacionTecnicaPDF.Name = "cbInformacionTecnicaPDF"
        Me.cbInformacionTecnicaPDF.Size = New System.Drawing.Size(121, 21)
        Me.cbInformacionTecnicaPDF.TabIndex = 16
        '
        'cbInstructivoPDF
        '
        Me.cbInstructivoPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbInstructivoPDF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbInstructivoPDF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbInstructivoPDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInstructivoPDF.FormattingEnabled = True
        Me.cbInstructivoPDF.Items.AddRange(New Object() {"Mantener", "Publicar", "Eliminar"})
        Me.cbInstructivoPDF.Location = New System.Drawing.Point(232, 204)
        Me.cbInstructivoPDF.Name = "cbInstructivoPDF"
        Me.cbInstructivoPDF.Size = New System.Drawing.Size(121, 21)
        Me.cbInstructivoPDF.TabIndex = 15
        '
        'txtSiNoMostrarPrecio
        '
        Me.txtSiNoMostrarPrecio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSiNoMostrarPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSiNoMostrarPrecio.Location = New System.Drawing.Point(6, 296)
        Me.txtSiNoMostrarPrecio.MaxLength = 50
        Me.txtSiNoMostrarPrecio.Name = "txtSiNoMostrarPrecio"
        Me.txtSiNoMostrarPrecio.Size = New System.Drawing.Size(345, 20)
        Me.txtSiNoMostrarPrecio.TabIndex = 14
        Me.txtSiNoMostrarPrecio.Visible = False
        '
        'lblMostrarPrecio
        '
        Me.lblMostrarPrecio.AutoSize = True
        Me.lblMostrarPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMostrarPrecio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMostrarPrecio.Location = New System.Drawing.Point(145, 281)
        Me.lblMostrarPrecio.Name = "lblMostrarPrecio"
        Me.lblMostrarPrecio.Size = New System.Drawing.Size(210, 13)
        Me.lblMostrarPrecio.TabIndex = 13
        Me.lblMostrarPrecio.Text = "Ingrese un texto (Ej. Pregunte a su asesor.)"
        Me.lblMostrarPrecio.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(6, 280)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(99, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Mostrar precio ?"
        '
        'chbMostrarPrecio
        '
        Me.chbMostrarPrecio.AutoSize = True
        Me.chbMostrarPrecio.Checked = True
        Me.chbMostrarPrecio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbMostrarPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbMostrarPrecio.Location = New System.Drawing.Point(109, 280)
        Me.chbMostrarPrecio.Name = "chbMostrarPrecio"
        Me.chbMostrarPrecio.Size = New System.Drawing.Size(37, 17)
        Me.chbMostrarPrecio.TabIndex = 12
        Me.chbMostrarPrecio.Text = "Si"
        Me.chbMostrarPrecio.UseVisualStyleBackColor = True
        '
        'btnInformacionTecnicaPDF
        '
        Me.btnInformacionTecnicaPDF.Image = CType(resources.GetObject("btnInformacionTecnicaPDF.Image"), System.Drawing.Image)
        Me.btnInformacionTecnicaPDF.Location = New System.Drawing.Point(9, 243)
        Me.btnInformacionTecnicaPDF.Name = "btnInformacionTecnicaPDF"
        Me.btnInformacionTecnicaPDF.Size = New System.Drawing.Size(30, 22)
        Me.btnInformacionTecnicaPDF.TabIndex = 9
        Me.TTip.SetToolTip(Me.btnInformacionTecnicaPDF, "Buscar archivo")
        Me.btnInformacionTecnicaPDF.UseVisualStyleBackColor = True
        '
        'txtInformacionTecnicaPDF
        '
        Me.txtInformacionTecnicaPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInformacionTecnicaPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformacionTecnicaPDF.Location = New System.Drawing.Point(41, 245)
        Me.txtInformacionTecnicaPDF.MaxLength = 50
        Me.txtInformacionTecnicaPDF.Name = "txtInformacionTecnicaPDF"
        Me.txtInformacionTecnicaPDF.ReadOnly = True
        Me.txtInformacionTecnicaPDF.Size = New System.Drawing.Size(185, 20)
        Me.txtInformacionTecnicaPDF.TabIndex = 8
        Me.txtInformacionTecnicaPDF.TabStop = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label36.Location = New System.Drawing.Point(6, 229)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(123, 13)
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Información Técnica"
        '
        'btnInstructivoPDF
        '
        Me.btnInstructivoPDF.Image = CType(resources.GetObject("btnInstructivoPDF.Image"), System.Drawing.Image)
        Me.btnInstructivoPDF.Location = New System.Drawing.Point(9, 203)
        Me.btnInstructivoPDF.Name = "btnInstructivoPDF"
        Me.btnInstructivoPDF.Size = New System.Drawing.Size(30, 22)
        Me.btnInstructivoPDF.TabIndex = 5
        Me.TTip.SetToolTip(Me.btnInstructivoPDF, "Buscar archivo")
        Me.btnInstructivoPDF.UseVisualStyleBackColor = True
        '
        'txtInstructivoPDF
        '
        Me.txtInstructivoPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInstructivoPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstructivoPDF.Location = New System.Drawing.Point(41, 204)
        Me.txtInstructivoPDF.MaxLength = 50
        Me.txtInstructivoPDF.Name = "txtInstructivoPDF"
        Me.txtInstructivoPDF.ReadOnly = True
        Me.txtInstructivoPDF.Size = New System.Drawing.Size(185, 20)
        Me.txtInstructivoPDF.TabIndex = 4
        Me.txtInstructivoPDF.TabStop = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label33.Location = New System.Drawing.Point(6, 190)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(95, 13)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Instructivo PDF"
        '
        'txtDescripcionEspecifica
        '
        Me.txtDescripcionEspecifica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcionEspecifica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescripcionEspecifica.Location = New System.Drawing.Point(6, 34)
        Me.txtDescripcionEspecifica.MaxLength = 1000
        Me.txtDescripcionEspecifica.Multiline = True
        Me.txtDescripcionEspecifica.Name = "txtDescripcionEspecifica"
        Me.txtDescripcionEspecifica.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcionEspecifica.Size = New System.Drawing.Size(349, 150)
        Me.txtDescripcionEspecifica.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label32.Location = New System.Drawing.Point(6, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(203, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Descripción larga para el producto"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(747, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Kit Armado"
        '
        'chkKitArmado
        '
        Me.chkKitArmado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkKitArmado.AutoSize = True
        Me.chkKitArmado.Location = New System.Drawing.Point(818, 36)
        Me.chkKitArmado.Name = "chkKitArmado"
        Me.chkKitArmado.Size = New System.Drawing.Size(40, 17)
        Me.chkKitArmado.TabIndex = 8
        Me.chkKitArmado.Text = "No"
        Me.chkKitArmado.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(702, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Producto cancelado"
        '
        'chkProductoCancelado
        '
        Me.chkProductoCancelado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkProductoCancelado.AutoSize = True
        Me.chkProductoCancelado.Location = New System.Drawing.Point(818, 10)
        Me.chkProductoCancelado.Name = "chkProductoCancelado"
        Me.chkProductoCancelado.Size = New System.Drawing.Size(40, 17)
        Me.chkProductoCancelado.TabIndex = 6
        Me.chkProductoCancelado.Text = "No"
        Me.chkProductoCancelado.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.BackColor = System.Drawing.Color.White
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(66, 32)
        Me.txtNombre.MaxLength = 1000
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(670, 20)
        Me.txtNombre.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(6, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Producto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Location = New System.Drawing.Point(771, 484)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
        Me.btnBorrar.TabIndex = 23
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModificar.Location = New System.Drawing.Point(649, 484)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(62, 62)
        Me.btnModificar.TabIndex = 21
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(377, 10)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscar.TabIndex = 2
        Me.TTip.SetToolTip(Me.btnBuscar, "Buscar producto")
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtProducto
        '
        Me.txtProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProducto.Location = New System.Drawing.Point(66, 11)
        Me.txtProducto.MaxLength = 50
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(306, 20)
        Me.txtProducto.TabIndex = 1
        '
        'txtCveProductoSAT
        '
        Me.txtCveProductoSAT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCveProductoSAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCveProductoSAT.Location = New System.Drawing.Point(114, 53)
        Me.txtCveProductoSAT.MaxLength = 8
        Me.txtCveProductoSAT.Name = "txtCveProductoSAT"
        Me.txtCveProductoSAT.Size = New System.Drawing.Size(102, 20)
        Me.txtCveProductoSAT.TabIndex = 10
        '
        'txtDescProductoSAT
        '
        Me.txtDescProductoSAT.BackColor = System.Drawing.Color.White
        Me.txtDescProductoSAT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescProductoSAT.Enabled = False
        Me.txtDescProductoSAT.Location = New System.Drawing.Point(218, 53)
        Me.txtDescProductoSAT.MaxLength = 50
        Me.txtDescProductoSAT.Name = "txtDescProductoSAT"
        Me.txtDescProductoSAT.ReadOnly = True
        Me.txtDescProductoSAT.Size = New System.Drawing.Size(518, 20)
        Me.txtDescProductoSAT.TabIndex = 11
        Me.txtDescProductoSAT.TabStop = False
        '
        'lblProductoCancelado
        '
        Me.lblProductoCancelado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProductoCancelado.AutoSize = True
        Me.lblProductoCancelado.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductoCancelado.ForeColor = System.Drawing.Color.Red
        Me.lblProductoCancelado.Location = New System.Drawing.Point(411, 7)
        Me.lblProductoCancelado.Name = "lblProductoCancelado"
        Me.lblProductoCancelado.Size = New System.Drawing.Size(168, 20)
        Me.lblProductoCancelado.TabIndex = 49
        Me.lblProductoCancelado.Text = "Producto cancelado"
        Me.lblProductoCancelado.Visible = False
        '
        'btnBuscarClaveProdSAT
        '
        Me.btnBuscarClaveProdSAT.Image = CType(resources.GetObject("btnBuscarClaveProdSAT.Image"), System.Drawing.Image)
        Me.btnBuscarClaveProdSAT.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuscarClaveProdSAT.Location = New System.Drawing.Point(9, 52)
        Me.btnBuscarClaveProdSAT.Name = "btnBuscarClaveProdSAT"
        Me.btnBuscarClaveProdSAT.Size = New System.Drawing.Size(99, 22)
        Me.btnBuscarClaveProdSAT.TabIndex = 9
        Me.btnBuscarClaveProdSAT.Text = "Clave SAT"
        Me.btnBuscarClaveProdSAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBuscarClaveProdSAT.UseVisualStyleBackColor = True
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(904, 6)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(47, 47)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = 48
        Me.imgBELTAVEL.TabStop = False
        '
        'ucMantProductos33
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProductoCancelado)
        Me.Controls.Add(Me.txtDescProductoSAT)
        Me.Controls.Add(Me.txtCveProductoSAT)
        Me.Controls.Add(Me.btnBuscarClaveProdSAT)
        Me.Controls.Add(Me.txtProducto)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.imgBELTAVEL)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtFechaDeActualizacion)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tabProductos)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkKitArmado)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkProductoCancelado)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnCopiar)
        Me.Controls.Add(Me.btnMultiplicar)
        Me.Name = "ucMantProductos33"
        Me.Size = New System.Drawing.Size(958, 549)
        Me.tabProductos.ResumeLayout(False)
        Me.pagFotografia.ResumeLayout(False)
        Me.pagFotografia.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.pbFotografia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagProducto.ResumeLayout(False)
        Me.pagProducto.PerformLayout()
        Me.pagCaracteristicas.ResumeLayout(False)
        Me.pagCaracteristicas.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pagPrecio.ResumeLayout(False)
        Me.pagPrecio.PerformLayout()
        CType(Me.dgvLdP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpCosto.ResumeLayout(False)
        Me.grpCosto.PerformLayout()
        Me.pagStock.ResumeLayout(False)
        Me.grpNumerosDeSerie.ResumeLayout(False)
        Me.grpNumerosDeSerie.PerformLayout()
        CType(Me.dgvSeriesRegistradas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.pagKit.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.dgvProductosKit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.pagPrecioSugerido.ResumeLayout(False)
        Me.pagPrecioSugerido.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.pagImagenesWeb.ResumeLayout(False)
        Me.pagImagenesWeb.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbImagenWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInformacionWeb.ResumeLayout(False)
        Me.gbInformacionWeb.PerformLayout()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
