Partial Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCotizador))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtOperacion = New System.Windows.Forms.TextBox()
        Me.txtProcesoDeCaptura = New System.Windows.Forms.TextBox()
        Me.btnRegistrar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtPorcentajeDeComision = New System.Windows.Forms.TextBox()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNombreDelVendedor = New System.Windows.Forms.TextBox()
        Me.btnBuscarVendedor = New System.Windows.Forms.Button()
        Me.txtNumeroDeOperacion = New System.Windows.Forms.TextBox()
        Me.txtDescuento = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.gbCaptura = New System.Windows.Forms.GroupBox()
        Me.txtCaptura = New System.Windows.Forms.TextBox()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.pbFotografiaProducto = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkMostrarDesgloseDePrecios = New System.Windows.Forms.CheckBox()
        Me.chkProcesarManual = New System.Windows.Forms.CheckBox()
        Me.btnDisminuye1 = New System.Windows.Forms.Button()
        Me.btnIncrementa1 = New System.Windows.Forms.Button()
        Me.btnF8 = New System.Windows.Forms.Button()
        Me.btnF7 = New System.Windows.Forms.Button()
        Me.btnF6 = New System.Windows.Forms.Button()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.btnF4 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnF2 = New System.Windows.Forms.Button()
        Me.btnF1 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTotalAPagarO = New System.Windows.Forms.TextBox()
        Me.txtAportacionExcentaO = New System.Windows.Forms.TextBox()
        Me.txtImpuestosO = New System.Windows.Forms.TextBox()
        Me.txtSubTotalO = New System.Windows.Forms.TextBox()
        Me.txtDescuentoPorClienteO = New System.Windows.Forms.TextBox()
        Me.txtAportacionExcenta = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTotalAPagar = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtImpuestos = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDescuentoPorCliente = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCotizacion = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFechaDeCotizacion = New System.Windows.Forms.TextBox()
        Me.btnBuscarCotizacion = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvCaja = New System.Windows.Forms.DataGridView()
        Me.Secuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Producto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClaveProdServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClaveUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioPorUnidadCImpuestos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpRet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpTra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioPorUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalAPagarCImp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioMenosDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroDeSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpuestosRetenidos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpuestosTrasladados = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AportacionLibre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorSignificativo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListaSeleccionada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorEnPuntos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PermitirFracciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Modificar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Borrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.txtAlarma = New System.Windows.Forms.TextBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.txtListaDePrecios = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pbFotografiaCliente = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSubCliente = New System.Windows.Forms.ComboBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtNombreDelCliente = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtAlmacen = New System.Windows.Forms.TextBox()
        Me.gbPuntos = New System.Windows.Forms.GroupBox()
        Me.txtPuntosXVentaO = New System.Windows.Forms.TextBox()
        Me.txtTotalEnPuntos = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPuntosXVenta1 = New System.Windows.Forms.TextBox()
        Me.txtPuntosXVenta = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPuntosAcumulados = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ttCotizacion = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnNuevaCotizacion = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtRenglones = New System.Windows.Forms.TextBox()
        Me.GroupBox6.SuspendLayout()
        Me.gbCaptura.SuspendLayout()
        CType(Me.pbFotografiaProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvCaja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbFotografiaCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPuntos.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtOperacion
        '
        Me.txtOperacion.BackColor = System.Drawing.Color.Yellow
        Me.txtOperacion.Location = New System.Drawing.Point(46, 472)
        Me.txtOperacion.Name = "txtOperacion"
        Me.txtOperacion.ReadOnly = True
        Me.txtOperacion.Size = New System.Drawing.Size(100, 20)
        Me.txtOperacion.TabIndex = 8
        Me.txtOperacion.TabStop = False
        Me.txtOperacion.Visible = False
        '
        'txtProcesoDeCaptura
        '
        Me.txtProcesoDeCaptura.BackColor = System.Drawing.Color.Yellow
        Me.txtProcesoDeCaptura.Enabled = False
        Me.txtProcesoDeCaptura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcesoDeCaptura.Location = New System.Drawing.Point(152, 472)
        Me.txtProcesoDeCaptura.Name = "txtProcesoDeCaptura"
        Me.txtProcesoDeCaptura.ReadOnly = True
        Me.txtProcesoDeCaptura.Size = New System.Drawing.Size(17, 20)
        Me.txtProcesoDeCaptura.TabIndex = 9
        Me.txtProcesoDeCaptura.TabStop = False
        Me.txtProcesoDeCaptura.Text = "0"
        Me.txtProcesoDeCaptura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProcesoDeCaptura.Visible = False
        '
        'btnRegistrar
        '
        Me.btnRegistrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegistrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnRegistrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistrar.Location = New System.Drawing.Point(911, 471)
        Me.btnRegistrar.Name = "btnRegistrar"
        Me.btnRegistrar.Size = New System.Drawing.Size(62, 50)
        Me.btnRegistrar.TabIndex = 17
        Me.btnRegistrar.Text = "&Registrar"
        Me.btnRegistrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegistrar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(911, 522)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 50)
        Me.btnCancelar.TabIndex = 19
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.txtPorcentajeDeComision)
        Me.GroupBox6.Controls.Add(Me.txtVendedor)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.txtNombreDelVendedor)
        Me.GroupBox6.Controls.Add(Me.btnBuscarVendedor)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(333, 52)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(417, 42)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Vendedor"
        '
        'txtPorcentajeDeComision
        '
        Me.txtPorcentajeDeComision.BackColor = System.Drawing.Color.Yellow
        Me.txtPorcentajeDeComision.Location = New System.Drawing.Point(139, 18)
        Me.txtPorcentajeDeComision.Name = "txtPorcentajeDeComision"
        Me.txtPorcentajeDeComision.ReadOnly = True
        Me.txtPorcentajeDeComision.Size = New System.Drawing.Size(34, 20)
        Me.txtPorcentajeDeComision.TabIndex = 3
        Me.txtPorcentajeDeComision.TabStop = False
        Me.txtPorcentajeDeComision.Text = "0.00"
        Me.txtPorcentajeDeComision.Visible = False
        '
        'txtVendedor
        '
        Me.txtVendedor.Location = New System.Drawing.Point(53, 18)
        Me.txtVendedor.MaxLength = 7
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(50, 20)
        Me.txtVendedor.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Número"
        '
        'txtNombreDelVendedor
        '
        Me.txtNombreDelVendedor.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreDelVendedor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtNombreDelVendedor.Location = New System.Drawing.Point(139, 18)
        Me.txtNombreDelVendedor.MaxLength = 60
        Me.txtNombreDelVendedor.Name = "txtNombreDelVendedor"
        Me.txtNombreDelVendedor.ReadOnly = True
        Me.txtNombreDelVendedor.Size = New System.Drawing.Size(273, 20)
        Me.txtNombreDelVendedor.TabIndex = 4
        Me.txtNombreDelVendedor.TabStop = False
        '
        'btnBuscarVendedor
        '
        Me.btnBuscarVendedor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuscarVendedor.Image = CType(resources.GetObject("btnBuscarVendedor.Image"), System.Drawing.Image)
        Me.btnBuscarVendedor.Location = New System.Drawing.Point(106, 17)
        Me.btnBuscarVendedor.Name = "btnBuscarVendedor"
        Me.btnBuscarVendedor.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscarVendedor.TabIndex = 2
        Me.btnBuscarVendedor.UseVisualStyleBackColor = True
        '
        'txtNumeroDeOperacion
        '
        Me.txtNumeroDeOperacion.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroDeOperacion.Enabled = False
        Me.txtNumeroDeOperacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDeOperacion.Location = New System.Drawing.Point(260, 511)
        Me.txtNumeroDeOperacion.Name = "txtNumeroDeOperacion"
        Me.txtNumeroDeOperacion.ReadOnly = True
        Me.txtNumeroDeOperacion.Size = New System.Drawing.Size(38, 26)
        Me.txtNumeroDeOperacion.TabIndex = 12
        Me.txtNumeroDeOperacion.TabStop = False
        Me.txtNumeroDeOperacion.Text = "0"
        Me.txtNumeroDeOperacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumeroDeOperacion.Visible = False
        '
        'txtDescuento
        '
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescuento.Location = New System.Drawing.Point(260, 478)
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.ReadOnly = True
        Me.txtDescuento.Size = New System.Drawing.Size(38, 26)
        Me.txtDescuento.TabIndex = 11
        Me.txtDescuento.TabStop = False
        Me.txtDescuento.Text = "0.00"
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDescuento.Visible = False
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(260, 542)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(38, 26)
        Me.txtTotal.TabIndex = 13
        Me.txtTotal.TabStop = False
        Me.txtTotal.Text = "0.00"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal.Visible = False
        '
        'gbCaptura
        '
        Me.gbCaptura.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCaptura.Controls.Add(Me.Label15)
        Me.gbCaptura.Controls.Add(Me.txtRenglones)
        Me.gbCaptura.Controls.Add(Me.txtCaptura)
        Me.gbCaptura.Controls.Add(Me.cboPrecio)
        Me.gbCaptura.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCaptura.Location = New System.Drawing.Point(2, 422)
        Me.gbCaptura.Name = "gbCaptura"
        Me.gbCaptura.Size = New System.Drawing.Size(973, 44)
        Me.gbCaptura.TabIndex = 5
        Me.gbCaptura.TabStop = False
        '
        'txtCaptura
        '
        Me.txtCaptura.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCaptura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCaptura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaptura.Location = New System.Drawing.Point(5, 17)
        Me.txtCaptura.MaxLength = 1000
        Me.txtCaptura.Name = "txtCaptura"
        Me.txtCaptura.Size = New System.Drawing.Size(826, 20)
        Me.txtCaptura.TabIndex = 1
        '
        'cboPrecio
        '
        Me.cboPrecio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(5, 16)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(826, 21)
        Me.cboPrecio.TabIndex = 1
        '
        'pbFotografiaProducto
        '
        Me.pbFotografiaProducto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFotografiaProducto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbFotografiaProducto.Location = New System.Drawing.Point(804, 53)
        Me.pbFotografiaProducto.Name = "pbFotografiaProducto"
        Me.pbFotografiaProducto.Size = New System.Drawing.Size(166, 139)
        Me.pbFotografiaProducto.TabIndex = 44
        Me.pbFotografiaProducto.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.chkMostrarDesgloseDePrecios)
        Me.Panel1.Controls.Add(Me.chkProcesarManual)
        Me.Panel1.Controls.Add(Me.btnDisminuye1)
        Me.Panel1.Controls.Add(Me.btnIncrementa1)
        Me.Panel1.Controls.Add(Me.btnF8)
        Me.Panel1.Controls.Add(Me.btnF7)
        Me.Panel1.Controls.Add(Me.btnF6)
        Me.Panel1.Controls.Add(Me.imgBELTAVEL)
        Me.Panel1.Controls.Add(Me.btnF5)
        Me.Panel1.Controls.Add(Me.btnF4)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.btnF2)
        Me.Panel1.Controls.Add(Me.btnF1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(979, 47)
        Me.Panel1.TabIndex = 0
        '
        'chkMostrarDesgloseDePrecios
        '
        Me.chkMostrarDesgloseDePrecios.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMostrarDesgloseDePrecios.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMostrarDesgloseDePrecios.Location = New System.Drawing.Point(870, 1)
        Me.chkMostrarDesgloseDePrecios.Name = "chkMostrarDesgloseDePrecios"
        Me.chkMostrarDesgloseDePrecios.Size = New System.Drawing.Size(63, 39)
        Me.chkMostrarDesgloseDePrecios.TabIndex = 11
        Me.chkMostrarDesgloseDePrecios.Text = "M.D.&P."
        Me.chkMostrarDesgloseDePrecios.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMostrarDesgloseDePrecios.UseVisualStyleBackColor = True
        '
        'chkProcesarManual
        '
        Me.chkProcesarManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkProcesarManual.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkProcesarManual.Location = New System.Drawing.Point(807, 1)
        Me.chkProcesarManual.Name = "chkProcesarManual"
        Me.chkProcesarManual.Size = New System.Drawing.Size(63, 39)
        Me.chkProcesarManual.TabIndex = 10
        Me.chkProcesarManual.Text = "&Manual"
        Me.chkProcesarManual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkProcesarManual.UseVisualStyleBackColor = True
        '
        'btnDisminuye1
        '
        Me.btnDisminuye1.Enabled = False
        Me.btnDisminuye1.Location = New System.Drawing.Point(470, 21)
        Me.btnDisminuye1.Name = "btnDisminuye1"
        Me.btnDisminuye1.Size = New System.Drawing.Size(93, 23)
        Me.btnDisminuye1.TabIndex = 9
        Me.btnDisminuye1.Text = "[-] Disminuye 1"
        Me.btnDisminuye1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisminuye1.UseVisualStyleBackColor = True
        '
        'btnIncrementa1
        '
        Me.btnIncrementa1.Enabled = False
        Me.btnIncrementa1.Location = New System.Drawing.Point(470, -1)
        Me.btnIncrementa1.Name = "btnIncrementa1"
        Me.btnIncrementa1.Size = New System.Drawing.Size(93, 23)
        Me.btnIncrementa1.TabIndex = 8
        Me.btnIncrementa1.Text = "[+] Incrementa 1"
        Me.btnIncrementa1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIncrementa1.UseVisualStyleBackColor = True
        '
        'btnF8
        '
        Me.btnF8.Location = New System.Drawing.Point(347, 21)
        Me.btnF8.Name = "btnF8"
        Me.btnF8.Size = New System.Drawing.Size(117, 23)
        Me.btnF8.TabIndex = 7
        Me.btnF8.Text = "[F8] Convertidor"
        Me.btnF8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF8.UseVisualStyleBackColor = True
        '
        'btnF7
        '
        Me.btnF7.Location = New System.Drawing.Point(347, -1)
        Me.btnF7.Name = "btnF7"
        Me.btnF7.Size = New System.Drawing.Size(117, 23)
        Me.btnF7.TabIndex = 6
        Me.btnF7.Text = "[F7] Reimp. Ult. Cot."
        Me.btnF7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF7.UseVisualStyleBackColor = True
        '
        'btnF6
        '
        Me.btnF6.Location = New System.Drawing.Point(231, 21)
        Me.btnF6.Name = "btnF6"
        Me.btnF6.Size = New System.Drawing.Size(117, 23)
        Me.btnF6.TabIndex = 5
        Me.btnF6.Text = "[F6] Clientes"
        Me.btnF6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF6.UseVisualStyleBackColor = True
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBELTAVEL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBELTAVEL.Image = CType(resources.GetObject("imgBELTAVEL.Image"), System.Drawing.Image)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(933, 3)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(39, 38)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = 23
        Me.imgBELTAVEL.TabStop = False
        '
        'btnF5
        '
        Me.btnF5.Location = New System.Drawing.Point(231, -1)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(117, 23)
        Me.btnF5.TabIndex = 4
        Me.btnF5.Text = "[F5] Verificar Precio"
        Me.btnF5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF5.UseVisualStyleBackColor = True
        '
        'btnF4
        '
        Me.btnF4.Location = New System.Drawing.Point(115, 21)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(117, 23)
        Me.btnF4.TabIndex = 3
        Me.btnF4.Text = "[F4] Cons. Exist."
        Me.btnF4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(115, -1)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(117, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnF2
        '
        Me.btnF2.Location = New System.Drawing.Point(-1, 21)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(117, 23)
        Me.btnF2.TabIndex = 1
        Me.btnF2.Text = "[F2] Buscar Producto"
        Me.btnF2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF2.UseVisualStyleBackColor = True
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(-1, -1)
        Me.btnF1.Name = "btnF1"
        Me.btnF1.Size = New System.Drawing.Size(117, 23)
        Me.btnF1.TabIndex = 0
        Me.btnF1.Text = "[F1] Ultimo Producto"
        Me.btnF1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.txtTotalAPagarO)
        Me.GroupBox4.Controls.Add(Me.txtAportacionExcentaO)
        Me.GroupBox4.Controls.Add(Me.txtImpuestosO)
        Me.GroupBox4.Controls.Add(Me.txtSubTotalO)
        Me.GroupBox4.Controls.Add(Me.txtDescuentoPorClienteO)
        Me.GroupBox4.Controls.Add(Me.txtAportacionExcenta)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtTotalAPagar)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtImpuestos)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtDescuentoPorCliente)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtSubTotal)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(610, 465)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(235, 134)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        '
        'txtTotalAPagarO
        '
        Me.txtTotalAPagarO.BackColor = System.Drawing.Color.Yellow
        Me.txtTotalAPagarO.Location = New System.Drawing.Point(79, 104)
        Me.txtTotalAPagarO.Name = "txtTotalAPagarO"
        Me.txtTotalAPagarO.ReadOnly = True
        Me.txtTotalAPagarO.Size = New System.Drawing.Size(34, 20)
        Me.txtTotalAPagarO.TabIndex = 40
        Me.txtTotalAPagarO.TabStop = False
        Me.txtTotalAPagarO.Visible = False
        '
        'txtAportacionExcentaO
        '
        Me.txtAportacionExcentaO.BackColor = System.Drawing.Color.Yellow
        Me.txtAportacionExcentaO.Location = New System.Drawing.Point(79, 78)
        Me.txtAportacionExcentaO.Name = "txtAportacionExcentaO"
        Me.txtAportacionExcentaO.ReadOnly = True
        Me.txtAportacionExcentaO.Size = New System.Drawing.Size(34, 20)
        Me.txtAportacionExcentaO.TabIndex = 39
        Me.txtAportacionExcentaO.TabStop = False
        Me.txtAportacionExcentaO.Visible = False
        '
        'txtImpuestosO
        '
        Me.txtImpuestosO.BackColor = System.Drawing.Color.Yellow
        Me.txtImpuestosO.Location = New System.Drawing.Point(79, 56)
        Me.txtImpuestosO.Name = "txtImpuestosO"
        Me.txtImpuestosO.ReadOnly = True
        Me.txtImpuestosO.Size = New System.Drawing.Size(34, 20)
        Me.txtImpuestosO.TabIndex = 38
        Me.txtImpuestosO.TabStop = False
        Me.txtImpuestosO.Visible = False
        '
        'txtSubTotalO
        '
        Me.txtSubTotalO.BackColor = System.Drawing.Color.Yellow
        Me.txtSubTotalO.Location = New System.Drawing.Point(79, 34)
        Me.txtSubTotalO.Name = "txtSubTotalO"
        Me.txtSubTotalO.ReadOnly = True
        Me.txtSubTotalO.Size = New System.Drawing.Size(34, 20)
        Me.txtSubTotalO.TabIndex = 37
        Me.txtSubTotalO.TabStop = False
        Me.txtSubTotalO.Visible = False
        '
        'txtDescuentoPorClienteO
        '
        Me.txtDescuentoPorClienteO.BackColor = System.Drawing.Color.Yellow
        Me.txtDescuentoPorClienteO.Location = New System.Drawing.Point(79, 13)
        Me.txtDescuentoPorClienteO.Name = "txtDescuentoPorClienteO"
        Me.txtDescuentoPorClienteO.ReadOnly = True
        Me.txtDescuentoPorClienteO.Size = New System.Drawing.Size(34, 20)
        Me.txtDescuentoPorClienteO.TabIndex = 36
        Me.txtDescuentoPorClienteO.TabStop = False
        Me.txtDescuentoPorClienteO.Visible = False
        '
        'txtAportacionExcenta
        '
        Me.txtAportacionExcenta.BackColor = System.Drawing.SystemColors.Window
        Me.txtAportacionExcenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAportacionExcenta.Location = New System.Drawing.Point(79, 78)
        Me.txtAportacionExcenta.Name = "txtAportacionExcenta"
        Me.txtAportacionExcenta.ReadOnly = True
        Me.txtAportacionExcenta.Size = New System.Drawing.Size(148, 20)
        Me.txtAportacionExcenta.TabIndex = 7
        Me.txtAportacionExcenta.TabStop = False
        Me.txtAportacionExcenta.Text = "0.00"
        Me.txtAportacionExcenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Apo. Exc."
        '
        'txtTotalAPagar
        '
        Me.txtTotalAPagar.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalAPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAPagar.Location = New System.Drawing.Point(79, 100)
        Me.txtTotalAPagar.Name = "txtTotalAPagar"
        Me.txtTotalAPagar.ReadOnly = True
        Me.txtTotalAPagar.Size = New System.Drawing.Size(148, 26)
        Me.txtTotalAPagar.TabIndex = 9
        Me.txtTotalAPagar.TabStop = False
        Me.txtTotalAPagar.Text = "0.00"
        Me.txtTotalAPagar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 20)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Total"
        '
        'txtImpuestos
        '
        Me.txtImpuestos.BackColor = System.Drawing.SystemColors.Window
        Me.txtImpuestos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImpuestos.Location = New System.Drawing.Point(79, 56)
        Me.txtImpuestos.Name = "txtImpuestos"
        Me.txtImpuestos.ReadOnly = True
        Me.txtImpuestos.Size = New System.Drawing.Size(148, 20)
        Me.txtImpuestos.TabIndex = 5
        Me.txtImpuestos.TabStop = False
        Me.txtImpuestos.Text = "0.00"
        Me.txtImpuestos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Impuesto"
        '
        'txtDescuentoPorCliente
        '
        Me.txtDescuentoPorCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescuentoPorCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescuentoPorCliente.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtDescuentoPorCliente.Location = New System.Drawing.Point(79, 12)
        Me.txtDescuentoPorCliente.Name = "txtDescuentoPorCliente"
        Me.txtDescuentoPorCliente.ReadOnly = True
        Me.txtDescuentoPorCliente.Size = New System.Drawing.Size(148, 20)
        Me.txtDescuentoPorCliente.TabIndex = 1
        Me.txtDescuentoPorCliente.TabStop = False
        Me.txtDescuentoPorCliente.Text = "0.00"
        Me.txtDescuentoPorCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "-Descuento"
        '
        'txtSubTotal
        '
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubTotal.Location = New System.Drawing.Point(79, 34)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(148, 20)
        Me.txtSubTotal.TabIndex = 3
        Me.txtSubTotal.TabStop = False
        Me.txtSubTotal.Text = "0.00"
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Sub Total"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.txtCotizacion)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFechaDeCotizacion)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCotizacion)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(1, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(326, 42)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cotización"
        '
        'txtCotizacion
        '
        Me.txtCotizacion.Location = New System.Drawing.Point(72, 18)
        Me.txtCotizacion.MaxLength = 14
        Me.txtCotizacion.Name = "txtCotizacion"
        Me.txtCotizacion.Size = New System.Drawing.Size(117, 20)
        Me.txtCotizacion.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Número"
        '
        'txtFechaDeCotizacion
        '
        Me.txtFechaDeCotizacion.BackColor = System.Drawing.SystemColors.Window
        Me.txtFechaDeCotizacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFechaDeCotizacion.Location = New System.Drawing.Point(221, 18)
        Me.txtFechaDeCotizacion.MaxLength = 25
        Me.txtFechaDeCotizacion.Name = "txtFechaDeCotizacion"
        Me.txtFechaDeCotizacion.ReadOnly = True
        Me.txtFechaDeCotizacion.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaDeCotizacion.TabIndex = 3
        Me.txtFechaDeCotizacion.TabStop = False
        '
        'btnBuscarCotizacion
        '
        Me.btnBuscarCotizacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuscarCotizacion.Image = CType(resources.GetObject("btnBuscarCotizacion.Image"), System.Drawing.Image)
        Me.btnBuscarCotizacion.Location = New System.Drawing.Point(190, 17)
        Me.btnBuscarCotizacion.Name = "btnBuscarCotizacion"
        Me.btnBuscarCotizacion.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscarCotizacion.TabIndex = 2
        Me.btnBuscarCotizacion.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.dgvCaja)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(1, 193)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(975, 229)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Articulos"
        '
        'dgvCaja
        '
        Me.dgvCaja.AllowUserToAddRows = False
        Me.dgvCaja.AllowUserToDeleteRows = False
        Me.dgvCaja.AllowUserToOrderColumns = True
        Me.dgvCaja.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCaja.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCaja.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCaja.BackgroundColor = System.Drawing.Color.White
        Me.dgvCaja.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvCaja.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCaja.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Secuencia, Me.Producto, Me.ClaveProdServ, Me.Descripcion, Me.Cantidad, Me.Unidad, Me.ClaveUnidad, Me.PrecioPorUnidadCImpuestos, Me.ImpRet, Me.ImpTra, Me.PrecioPorUnidad, Me.TotalAPagar, Me.TotalAPagarCImp, Me.Descuento, Me.PrecioMenosDescuento, Me.NumeroDeSerie, Me.ImpuestosRetenidos, Me.ImpuestosTrasladados, Me.AportacionLibre, Me.ValorSignificativo, Me.ListaSeleccionada, Me.ValorEnPuntos, Me.PermitirFracciones, Me.Modificar, Me.Borrar})
        Me.dgvCaja.Location = New System.Drawing.Point(6, 13)
        Me.dgvCaja.Name = "dgvCaja"
        Me.dgvCaja.Size = New System.Drawing.Size(963, 209)
        Me.dgvCaja.TabIndex = 1
        '
        'Secuencia
        '
        Me.Secuencia.HeaderText = "Secuencia"
        Me.Secuencia.Name = "Secuencia"
        Me.Secuencia.ReadOnly = True
        Me.Secuencia.Visible = False
        '
        'Producto
        '
        Me.Producto.HeaderText = "Producto"
        Me.Producto.MaxInputLength = 50
        Me.Producto.Name = "Producto"
        Me.Producto.ReadOnly = True
        Me.Producto.Width = 150
        '
        'ClaveProdServ
        '
        Me.ClaveProdServ.HeaderText = "ClaveProdServ"
        Me.ClaveProdServ.Name = "ClaveProdServ"
        Me.ClaveProdServ.ReadOnly = True
        Me.ClaveProdServ.Visible = False
        '
        'Descripcion
        '
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.MaxInputLength = 254
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.ToolTipText = "Descripcion o nombre del producto"
        Me.Descripcion.Width = 400
        '
        'Cantidad
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Cantidad.DefaultCellStyle = DataGridViewCellStyle2
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.ReadOnly = True
        '
        'Unidad
        '
        Me.Unidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.Name = "Unidad"
        Me.Unidad.ReadOnly = True
        Me.Unidad.ToolTipText = "Unidad de medida o de servicio"
        Me.Unidad.Width = 72
        '
        'ClaveUnidad
        '
        Me.ClaveUnidad.HeaderText = "ClaveUnidad"
        Me.ClaveUnidad.Name = "ClaveUnidad"
        Me.ClaveUnidad.ReadOnly = True
        Me.ClaveUnidad.Visible = False
        '
        'PrecioPorUnidadCImpuestos
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.PrecioPorUnidadCImpuestos.DefaultCellStyle = DataGridViewCellStyle3
        Me.PrecioPorUnidadCImpuestos.HeaderText = "P. x U."
        Me.PrecioPorUnidadCImpuestos.Name = "PrecioPorUnidadCImpuestos"
        Me.PrecioPorUnidadCImpuestos.ReadOnly = True
        Me.PrecioPorUnidadCImpuestos.ToolTipText = "Precio por Unidad"
        '
        'ImpRet
        '
        Me.ImpRet.HeaderText = "I.Ret."
        Me.ImpRet.Name = "ImpRet"
        Me.ImpRet.ReadOnly = True
        '
        'ImpTra
        '
        Me.ImpTra.HeaderText = "I.Tra."
        Me.ImpTra.Name = "ImpTra"
        Me.ImpTra.ReadOnly = True
        '
        'PrecioPorUnidad
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.PrecioPorUnidad.DefaultCellStyle = DataGridViewCellStyle4
        Me.PrecioPorUnidad.HeaderText = "P. x U. Sin Impuestos"
        Me.PrecioPorUnidad.MaxInputLength = 17
        Me.PrecioPorUnidad.Name = "PrecioPorUnidad"
        Me.PrecioPorUnidad.ReadOnly = True
        Me.PrecioPorUnidad.Visible = False
        '
        'TotalAPagar
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.TotalAPagar.DefaultCellStyle = DataGridViewCellStyle5
        Me.TotalAPagar.HeaderText = "Total Sin Impuestos"
        Me.TotalAPagar.MaxInputLength = 17
        Me.TotalAPagar.Name = "TotalAPagar"
        Me.TotalAPagar.ReadOnly = True
        Me.TotalAPagar.Visible = False
        '
        'TotalAPagarCImp
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.TotalAPagarCImp.DefaultCellStyle = DataGridViewCellStyle6
        Me.TotalAPagarCImp.HeaderText = "Total"
        Me.TotalAPagarCImp.Name = "TotalAPagarCImp"
        Me.TotalAPagarCImp.ReadOnly = True
        Me.TotalAPagarCImp.ToolTipText = "Total a pagar"
        '
        'Descuento
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "0.##'%'"
        DataGridViewCellStyle7.NullValue = "0"
        Me.Descuento.DefaultCellStyle = DataGridViewCellStyle7
        Me.Descuento.HeaderText = "Dcto."
        Me.Descuento.MaxInputLength = 10
        Me.Descuento.Name = "Descuento"
        Me.Descuento.ReadOnly = True
        Me.Descuento.ToolTipText = "Descuento del producto"
        Me.Descuento.Width = 60
        '
        'PrecioMenosDescuento
        '
        Me.PrecioMenosDescuento.HeaderText = "PrecioMenosDescuento"
        Me.PrecioMenosDescuento.Name = "PrecioMenosDescuento"
        Me.PrecioMenosDescuento.ReadOnly = True
        Me.PrecioMenosDescuento.Visible = False
        '
        'NumeroDeSerie
        '
        Me.NumeroDeSerie.HeaderText = "Numero de Serie"
        Me.NumeroDeSerie.Name = "NumeroDeSerie"
        Me.NumeroDeSerie.ReadOnly = True
        Me.NumeroDeSerie.Visible = False
        '
        'ImpuestosRetenidos
        '
        Me.ImpuestosRetenidos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "C2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.ImpuestosRetenidos.DefaultCellStyle = DataGridViewCellStyle8
        Me.ImpuestosRetenidos.HeaderText = "Imp. Ret."
        Me.ImpuestosRetenidos.Name = "ImpuestosRetenidos"
        Me.ImpuestosRetenidos.ReadOnly = True
        Me.ImpuestosRetenidos.Visible = False
        '
        'ImpuestosTrasladados
        '
        Me.ImpuestosTrasladados.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "C2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.ImpuestosTrasladados.DefaultCellStyle = DataGridViewCellStyle9
        Me.ImpuestosTrasladados.HeaderText = "Imp. Tra."
        Me.ImpuestosTrasladados.Name = "ImpuestosTrasladados"
        Me.ImpuestosTrasladados.ReadOnly = True
        Me.ImpuestosTrasladados.Visible = False
        '
        'AportacionLibre
        '
        Me.AportacionLibre.HeaderText = "Aportacion Libre"
        Me.AportacionLibre.Name = "AportacionLibre"
        Me.AportacionLibre.ReadOnly = True
        Me.AportacionLibre.Visible = False
        '
        'ValorSignificativo
        '
        Me.ValorSignificativo.HeaderText = "Valor Significativo"
        Me.ValorSignificativo.Name = "ValorSignificativo"
        Me.ValorSignificativo.ReadOnly = True
        Me.ValorSignificativo.Visible = False
        '
        'ListaSeleccionada
        '
        Me.ListaSeleccionada.HeaderText = "Lista Seleccionada"
        Me.ListaSeleccionada.Name = "ListaSeleccionada"
        Me.ListaSeleccionada.ReadOnly = True
        Me.ListaSeleccionada.Visible = False
        '
        'ValorEnPuntos
        '
        Me.ValorEnPuntos.HeaderText = "Valor en puntos"
        Me.ValorEnPuntos.Name = "ValorEnPuntos"
        Me.ValorEnPuntos.ReadOnly = True
        Me.ValorEnPuntos.Visible = False
        '
        'PermitirFracciones
        '
        Me.PermitirFracciones.HeaderText = "PermitirFracciones"
        Me.PermitirFracciones.Name = "PermitirFracciones"
        Me.PermitirFracciones.ReadOnly = True
        Me.PermitirFracciones.Visible = False
        '
        'Modificar
        '
        Me.Modificar.HeaderText = "Modificar"
        Me.Modificar.Name = "Modificar"
        Me.Modificar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Borrar
        '
        Me.Borrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Borrar.HeaderText = "Borrar"
        Me.Borrar.Name = "Borrar"
        Me.Borrar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Borrar.Text = "Borrar"
        Me.Borrar.ToolTipText = "Borrar el renglon del producto"
        Me.Borrar.Width = 47
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.txtEmpresa)
        Me.GroupBox2.Controls.Add(Me.txtAlarma)
        Me.GroupBox2.Controls.Add(Me.ProgressBar)
        Me.GroupBox2.Controls.Add(Me.txtListaDePrecios)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.pbFotografiaCliente)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cboSubCliente)
        Me.GroupBox2.Controls.Add(Me.txtCliente)
        Me.GroupBox2.Controls.Add(Me.txtNombreDelCliente)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(2, 97)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(749, 95)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cliente"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.BackColor = System.Drawing.Color.Yellow
        Me.txtEmpresa.Location = New System.Drawing.Point(154, 18)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.ReadOnly = True
        Me.txtEmpresa.Size = New System.Drawing.Size(34, 20)
        Me.txtEmpresa.TabIndex = 3
        Me.txtEmpresa.TabStop = False
        Me.txtEmpresa.Visible = False
        '
        'txtAlarma
        '
        Me.txtAlarma.BackColor = System.Drawing.SystemColors.Window
        Me.txtAlarma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarma.Location = New System.Drawing.Point(596, 18)
        Me.txtAlarma.Name = "txtAlarma"
        Me.txtAlarma.ReadOnly = True
        Me.txtAlarma.Size = New System.Drawing.Size(26, 20)
        Me.txtAlarma.TabIndex = 5
        Me.txtAlarma.TabStop = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(122, 65)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(498, 20)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 10
        '
        'txtListaDePrecios
        '
        Me.txtListaDePrecios.BackColor = System.Drawing.SystemColors.Window
        Me.txtListaDePrecios.Location = New System.Drawing.Point(70, 65)
        Me.txtListaDePrecios.MaxLength = 4
        Me.txtListaDePrecios.Name = "txtListaDePrecios"
        Me.txtListaDePrecios.ReadOnly = True
        Me.txtListaDePrecios.Size = New System.Drawing.Size(50, 20)
        Me.txtListaDePrecios.TabIndex = 9
        Me.txtListaDePrecios.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Lista de P."
        '
        'pbFotografiaCliente
        '
        Me.pbFotografiaCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbFotografiaCliente.Location = New System.Drawing.Point(628, 12)
        Me.pbFotografiaCliente.Name = "pbFotografiaCliente"
        Me.pbFotografiaCliente.Size = New System.Drawing.Size(87, 78)
        Me.pbFotografiaCliente.TabIndex = 8
        Me.pbFotografiaCliente.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Sub-Cliente"
        '
        'cboSubCliente
        '
        Me.cboSubCliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubCliente.FormattingEnabled = True
        Me.cboSubCliente.Location = New System.Drawing.Point(70, 41)
        Me.cboSubCliente.Name = "cboSubCliente"
        Me.cboSubCliente.Size = New System.Drawing.Size(551, 21)
        Me.cboSubCliente.TabIndex = 7
        '
        'txtCliente
        '
        Me.txtCliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCliente.Location = New System.Drawing.Point(70, 18)
        Me.txtCliente.MaxLength = 7
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(50, 20)
        Me.txtCliente.TabIndex = 1
        '
        'txtNombreDelCliente
        '
        Me.txtNombreDelCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreDelCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtNombreDelCliente.Location = New System.Drawing.Point(154, 18)
        Me.txtNombreDelCliente.MaxLength = 254
        Me.txtNombreDelCliente.Name = "txtNombreDelCliente"
        Me.txtNombreDelCliente.ReadOnly = True
        Me.txtNombreDelCliente.Size = New System.Drawing.Size(436, 20)
        Me.txtNombreDelCliente.TabIndex = 4
        Me.txtNombreDelCliente.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Número"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuscarCliente.Image = CType(resources.GetObject("btnBuscarCliente.Image"), System.Drawing.Image)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(122, 17)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscarCliente.TabIndex = 2
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'txtAlmacen
        '
        Me.txtAlmacen.BackColor = System.Drawing.Color.Yellow
        Me.txtAlmacen.Location = New System.Drawing.Point(7, 472)
        Me.txtAlmacen.Name = "txtAlmacen"
        Me.txtAlmacen.ReadOnly = True
        Me.txtAlmacen.Size = New System.Drawing.Size(34, 20)
        Me.txtAlmacen.TabIndex = 6
        Me.txtAlmacen.TabStop = False
        Me.txtAlmacen.Visible = False
        '
        'gbPuntos
        '
        Me.gbPuntos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbPuntos.Controls.Add(Me.txtPuntosXVentaO)
        Me.gbPuntos.Controls.Add(Me.txtTotalEnPuntos)
        Me.gbPuntos.Controls.Add(Me.Label11)
        Me.gbPuntos.Controls.Add(Me.txtPuntosXVenta1)
        Me.gbPuntos.Controls.Add(Me.txtPuntosXVenta)
        Me.gbPuntos.Controls.Add(Me.Label10)
        Me.gbPuntos.Controls.Add(Me.txtPuntosAcumulados)
        Me.gbPuntos.Controls.Add(Me.Label9)
        Me.gbPuntos.Location = New System.Drawing.Point(3, 470)
        Me.gbPuntos.Name = "gbPuntos"
        Me.gbPuntos.Size = New System.Drawing.Size(251, 106)
        Me.gbPuntos.TabIndex = 14
        Me.gbPuntos.TabStop = False
        '
        'txtPuntosXVentaO
        '
        Me.txtPuntosXVentaO.BackColor = System.Drawing.Color.Yellow
        Me.txtPuntosXVentaO.Location = New System.Drawing.Point(130, 28)
        Me.txtPuntosXVentaO.Name = "txtPuntosXVentaO"
        Me.txtPuntosXVentaO.ReadOnly = True
        Me.txtPuntosXVentaO.Size = New System.Drawing.Size(34, 20)
        Me.txtPuntosXVentaO.TabIndex = 37
        Me.txtPuntosXVentaO.TabStop = False
        Me.txtPuntosXVentaO.Visible = False
        '
        'txtTotalEnPuntos
        '
        Me.txtTotalEnPuntos.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalEnPuntos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalEnPuntos.Location = New System.Drawing.Point(130, 75)
        Me.txtTotalEnPuntos.Name = "txtTotalEnPuntos"
        Me.txtTotalEnPuntos.ReadOnly = True
        Me.txtTotalEnPuntos.Size = New System.Drawing.Size(115, 26)
        Me.txtTotalEnPuntos.TabIndex = 6
        Me.txtTotalEnPuntos.TabStop = False
        Me.txtTotalEnPuntos.Text = "0.00"
        Me.txtTotalEnPuntos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Total en puntos"
        '
        'txtPuntosXVenta1
        '
        Me.txtPuntosXVenta1.BackColor = System.Drawing.SystemColors.Window
        Me.txtPuntosXVenta1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosXVenta1.Location = New System.Drawing.Point(130, 50)
        Me.txtPuntosXVenta1.Name = "txtPuntosXVenta1"
        Me.txtPuntosXVenta1.ReadOnly = True
        Me.txtPuntosXVenta1.Size = New System.Drawing.Size(115, 20)
        Me.txtPuntosXVenta1.TabIndex = 4
        Me.txtPuntosXVenta1.TabStop = False
        Me.txtPuntosXVenta1.Text = "0"
        Me.txtPuntosXVenta1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPuntosXVenta
        '
        Me.txtPuntosXVenta.BackColor = System.Drawing.SystemColors.Window
        Me.txtPuntosXVenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosXVenta.Location = New System.Drawing.Point(130, 29)
        Me.txtPuntosXVenta.Name = "txtPuntosXVenta"
        Me.txtPuntosXVenta.ReadOnly = True
        Me.txtPuntosXVenta.Size = New System.Drawing.Size(115, 20)
        Me.txtPuntosXVenta.TabIndex = 3
        Me.txtPuntosXVenta.TabStop = False
        Me.txtPuntosXVenta.Text = "0"
        Me.txtPuntosXVenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(138, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Puntos X Venta"
        '
        'txtPuntosAcumulados
        '
        Me.txtPuntosAcumulados.BackColor = System.Drawing.SystemColors.Window
        Me.txtPuntosAcumulados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosAcumulados.Location = New System.Drawing.Point(9, 29)
        Me.txtPuntosAcumulados.Name = "txtPuntosAcumulados"
        Me.txtPuntosAcumulados.ReadOnly = True
        Me.txtPuntosAcumulados.Size = New System.Drawing.Size(115, 20)
        Me.txtPuntosAcumulados.TabIndex = 1
        Me.txtPuntosAcumulados.TabStop = False
        Me.txtPuntosAcumulados.Text = "0"
        Me.txtPuntosAcumulados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Puntos Acumulados"
        '
        'ttCotizacion
        '
        Me.ttCotizacion.AutomaticDelay = 300
        Me.ttCotizacion.AutoPopDelay = 6000
        Me.ttCotizacion.InitialDelay = 300
        Me.ttCotizacion.ReshowDelay = 0
        '
        'btnNuevaCotizacion
        '
        Me.btnNuevaCotizacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevaCotizacion.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevaCotizacion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevaCotizacion.Location = New System.Drawing.Point(849, 471)
        Me.btnNuevaCotizacion.Name = "btnNuevaCotizacion"
        Me.btnNuevaCotizacion.Size = New System.Drawing.Size(62, 50)
        Me.btnNuevaCotizacion.TabIndex = 16
        Me.btnNuevaCotizacion.Text = "&Nueva"
        Me.btnNuevaCotizacion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevaCotizacion.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.SystemColors.Control
        Me.btnImprimir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImprimir.Location = New System.Drawing.Point(849, 522)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(62, 50)
        Me.btnImprimir.TabIndex = 18
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(275, 470)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(290, 13)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Observaciones (Solo para impresion en la factura)"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AcceptsReturn = True
        Me.txtObservaciones.AcceptsTab = True
        Me.txtObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.Location = New System.Drawing.Point(278, 492)
        Me.txtObservaciones.MaxLength = 254
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(323, 105)
        Me.txtObservaciones.TabIndex = 45
        Me.txtObservaciones.TabStop = False
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(837, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Renglones"
        '
        'txtRenglones
        '
        Me.txtRenglones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRenglones.BackColor = System.Drawing.SystemColors.Window
        Me.txtRenglones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRenglones.Location = New System.Drawing.Point(907, 16)
        Me.txtRenglones.Name = "txtRenglones"
        Me.txtRenglones.ReadOnly = True
        Me.txtRenglones.Size = New System.Drawing.Size(60, 20)
        Me.txtRenglones.TabIndex = 48
        Me.txtRenglones.TabStop = False
        Me.txtRenglones.Text = "0"
        Me.txtRenglones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ucCotizador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.btnNuevaCotizacion)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.txtAlmacen)
        Me.Controls.Add(Me.txtOperacion)
        Me.Controls.Add(Me.txtProcesoDeCaptura)
        Me.Controls.Add(Me.btnRegistrar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.txtNumeroDeOperacion)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.gbCaptura)
        Me.Controls.Add(Me.pbFotografiaProducto)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbPuntos)
        Me.Name = "ucCotizador"
        Me.Size = New System.Drawing.Size(979, 605)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.gbCaptura.ResumeLayout(False)
        Me.gbCaptura.PerformLayout()
        CType(Me.pbFotografiaProducto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvCaja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pbFotografiaCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPuntos.ResumeLayout(False)
        Me.gbPuntos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
