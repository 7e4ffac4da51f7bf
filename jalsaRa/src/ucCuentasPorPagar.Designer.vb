Partial Class ucCuentasPorPagar
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCuentasPorPagar))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.gbBotones = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbTotales = New System.Windows.Forms.GroupBox()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.lblPagado = New System.Windows.Forms.Label()
        Me.lblAnticipo = New System.Windows.Forms.Label()
        Me.lblAPagar = New System.Windows.Forms.Label()
        Me.txtFPPAnticipo = New System.Windows.Forms.TextBox()
        Me.txtFPAnticipo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFSPSaldo = New System.Windows.Forms.TextBox()
        Me.txtFSPPagado = New System.Windows.Forms.TextBox()
        Me.txtFSPAPagar = New System.Windows.Forms.TextBox()
        Me.txtFPSaldo = New System.Windows.Forms.TextBox()
        Me.txtFPPagado = New System.Windows.Forms.TextBox()
        Me.txtFPAPagar = New System.Windows.Forms.TextBox()
        Me.txtFPPSaldo = New System.Windows.Forms.TextBox()
        Me.txtFPPPagado = New System.Windows.Forms.TextBox()
        Me.txtFPPAPagar = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFSPAnticipo = New System.Windows.Forms.TextBox()
        Me.txtFCSaldo = New System.Windows.Forms.TextBox()
        Me.txtFCPagado = New System.Windows.Forms.TextBox()
        Me.txtFCAPagar = New System.Windows.Forms.TextBox()
        Me.txtFCAnticipo = New System.Windows.Forms.TextBox()
        Me.TabFacturas = New C1.Win.C1Command.C1DockingTab()
        Me.tabFacturasPorPagar = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCuentasPorPagar = New System.Windows.Forms.DataGridView()
        Me.FPPCuenta = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FPPFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPFechaF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPPCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.tabFacturasPagadas = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCuentasPagadas = New System.Windows.Forms.DataGridView()
        Me.FPCuenta = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FPFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPNota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPFechaF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FPCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.tabFacturasSobrePagadas = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCuentasSobrePagadas = New System.Windows.Forms.DataGridView()
        Me.FSPCuenta = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FSPFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPNota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPFechaF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FSPCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.tabCanceladas = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCuentasCanceladas = New System.Windows.Forms.DataGridView()
        Me.FCCuenta = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FCFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCNota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCFechaFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FCReactivar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FCBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.tabEstadoDeCuenta = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvEstadoDeCuenta = New System.Windows.Forms.DataGridView()
        Me.edcId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcCuenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcPagos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcUsuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcColorOriginal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.edcProductos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvPagosCXP = New System.Windows.Forms.DataGridView()
        Me.dgvdNumero = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.dgvdFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdFormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdInstitucion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdFechaOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvdPagar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.dgvdCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gbBotones.SuspendLayout()
        Me.gbTotales.SuspendLayout()
        CType(Me.TabFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFacturas.SuspendLayout()
        Me.tabFacturasPorPagar.SuspendLayout()
        CType(Me.dgvCuentasPorPagar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFacturasPagadas.SuspendLayout()
        CType(Me.dgvCuentasPagadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFacturasSobrePagadas.SuspendLayout()
        CType(Me.dgvCuentasSobrePagadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCanceladas.SuspendLayout()
        CType(Me.dgvCuentasCanceladas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEstadoDeCuenta.SuspendLayout()
        CType(Me.dgvEstadoDeCuenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvPagosCXP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtProveedor
        '
        Me.txtProveedor.Location = New System.Drawing.Point(71, 3)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Size = New System.Drawing.Size(84, 20)
        Me.txtProveedor.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proveedor"
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(203, 3)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(487, 20)
        Me.txtNombre.TabIndex = 3
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(161, 2)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'gbBotones
        '
        Me.gbBotones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBotones.Controls.Add(Me.btnImprimir)
        Me.gbBotones.Controls.Add(Me.btnModificar)
        Me.gbBotones.Controls.Add(Me.btnNuevo)
        Me.gbBotones.Controls.Add(Me.btnCancelar)
        Me.gbBotones.Controls.Add(Me.btnAceptar)
        Me.gbBotones.Location = New System.Drawing.Point(3, 478)
        Me.gbBotones.Name = "gbBotones"
        Me.gbBotones.Size = New System.Drawing.Size(735, 66)
        Me.gbBotones.TabIndex = 6
        Me.gbBotones.TabStop = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(498, 7)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(75, 53)
        Me.btnImprimir.TabIndex = 36
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackgroundImage = CType(resources.GetObject("btnModificar.BackgroundImage"), System.Drawing.Image)
        Me.btnModificar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnModificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificar.Location = New System.Drawing.Point(82, 5)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(69, 55)
        Me.btnModificar.TabIndex = 34
        Me.btnModificar.Text = "&Modifica"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackgroundImage = CType(resources.GetObject("btnNuevo.BackgroundImage"), System.Drawing.Image)
        Me.btnNuevo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNuevo.Location = New System.Drawing.Point(4, 5)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(75, 55)
        Me.btnNuevo.TabIndex = 33
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(654, 7)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 53)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(576, 7)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 53)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'gbTotales
        '
        Me.gbTotales.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTotales.Controls.Add(Me.lblSaldo)
        Me.gbTotales.Controls.Add(Me.lblPagado)
        Me.gbTotales.Controls.Add(Me.lblAnticipo)
        Me.gbTotales.Controls.Add(Me.lblAPagar)
        Me.gbTotales.Controls.Add(Me.txtFPPAnticipo)
        Me.gbTotales.Controls.Add(Me.txtFPAnticipo)
        Me.gbTotales.Controls.Add(Me.Label5)
        Me.gbTotales.Controls.Add(Me.Label2)
        Me.gbTotales.Controls.Add(Me.txtFSPSaldo)
        Me.gbTotales.Controls.Add(Me.txtFSPPagado)
        Me.gbTotales.Controls.Add(Me.txtFSPAPagar)
        Me.gbTotales.Controls.Add(Me.txtFPSaldo)
        Me.gbTotales.Controls.Add(Me.txtFPPagado)
        Me.gbTotales.Controls.Add(Me.txtFPAPagar)
        Me.gbTotales.Controls.Add(Me.txtFPPSaldo)
        Me.gbTotales.Controls.Add(Me.txtFPPPagado)
        Me.gbTotales.Controls.Add(Me.txtFPPAPagar)
        Me.gbTotales.Controls.Add(Me.Label4)
        Me.gbTotales.Controls.Add(Me.Label3)
        Me.gbTotales.Controls.Add(Me.txtFSPAnticipo)
        Me.gbTotales.Controls.Add(Me.txtFCSaldo)
        Me.gbTotales.Controls.Add(Me.txtFCPagado)
        Me.gbTotales.Controls.Add(Me.txtFCAPagar)
        Me.gbTotales.Controls.Add(Me.txtFCAnticipo)
        Me.gbTotales.Location = New System.Drawing.Point(3, 425)
        Me.gbTotales.Name = "gbTotales"
        Me.gbTotales.Size = New System.Drawing.Size(735, 54)
        Me.gbTotales.TabIndex = 5
        Me.gbTotales.TabStop = False
        '
        'lblSaldo
        '
        Me.lblSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaldo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.Location = New System.Drawing.Point(627, 19)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(100, 20)
        Me.lblSaldo.TabIndex = 41
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPagado
        '
        Me.lblPagado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPagado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPagado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPagado.Location = New System.Drawing.Point(461, 19)
        Me.lblPagado.Name = "lblPagado"
        Me.lblPagado.Size = New System.Drawing.Size(100, 20)
        Me.lblPagado.TabIndex = 40
        Me.lblPagado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAnticipo
        '
        Me.lblAnticipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAnticipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnticipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnticipo.Location = New System.Drawing.Point(297, 19)
        Me.lblAnticipo.Name = "lblAnticipo"
        Me.lblAnticipo.Size = New System.Drawing.Size(100, 20)
        Me.lblAnticipo.TabIndex = 39
        Me.lblAnticipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAPagar
        '
        Me.lblAPagar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAPagar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAPagar.Location = New System.Drawing.Point(127, 19)
        Me.lblAPagar.Name = "lblAPagar"
        Me.lblAPagar.Size = New System.Drawing.Size(100, 20)
        Me.lblAPagar.TabIndex = 38
        Me.lblAPagar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFPPAnticipo
        '
        Me.txtFPPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtFPPAnticipo.Location = New System.Drawing.Point(32, 6)
        Me.txtFPPAnticipo.Name = "txtFPPAnticipo"
        Me.txtFPPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtFPPAnticipo.TabIndex = 32
        Me.txtFPPAnticipo.Visible = False
        '
        'txtFPAnticipo
        '
        Me.txtFPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtFPAnticipo.Location = New System.Drawing.Point(32, 28)
        Me.txtFPAnticipo.Name = "txtFPAnticipo"
        Me.txtFPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtFPAnticipo.TabIndex = 31
        Me.txtFPAnticipo.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(242, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Anticipo"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "A pagar"
        '
        'txtFSPSaldo
        '
        Me.txtFSPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtFSPSaldo.Location = New System.Drawing.Point(200, 6)
        Me.txtFSPSaldo.Name = "txtFSPSaldo"
        Me.txtFSPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtFSPSaldo.TabIndex = 28
        Me.txtFSPSaldo.Visible = False
        '
        'txtFSPPagado
        '
        Me.txtFSPPagado.BackColor = System.Drawing.Color.Yellow
        Me.txtFSPPagado.Location = New System.Drawing.Point(174, 6)
        Me.txtFSPPagado.Name = "txtFSPPagado"
        Me.txtFSPPagado.Size = New System.Drawing.Size(20, 20)
        Me.txtFSPPagado.TabIndex = 27
        Me.txtFSPPagado.Visible = False
        '
        'txtFSPAPagar
        '
        Me.txtFSPAPagar.BackColor = System.Drawing.Color.Yellow
        Me.txtFSPAPagar.Location = New System.Drawing.Point(122, 6)
        Me.txtFSPAPagar.Name = "txtFSPAPagar"
        Me.txtFSPAPagar.Size = New System.Drawing.Size(20, 20)
        Me.txtFSPAPagar.TabIndex = 26
        Me.txtFSPAPagar.Visible = False
        '
        'txtFPSaldo
        '
        Me.txtFPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtFPSaldo.Location = New System.Drawing.Point(84, 28)
        Me.txtFPSaldo.Name = "txtFPSaldo"
        Me.txtFPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtFPSaldo.TabIndex = 25
        Me.txtFPSaldo.Visible = False
        '
        'txtFPPagado
        '
        Me.txtFPPagado.BackColor = System.Drawing.Color.Yellow
        Me.txtFPPagado.Location = New System.Drawing.Point(58, 28)
        Me.txtFPPagado.Name = "txtFPPagado"
        Me.txtFPPagado.Size = New System.Drawing.Size(20, 20)
        Me.txtFPPagado.TabIndex = 24
        Me.txtFPPagado.Visible = False
        '
        'txtFPAPagar
        '
        Me.txtFPAPagar.BackColor = System.Drawing.Color.Yellow
        Me.txtFPAPagar.Location = New System.Drawing.Point(6, 28)
        Me.txtFPAPagar.Name = "txtFPAPagar"
        Me.txtFPAPagar.Size = New System.Drawing.Size(20, 20)
        Me.txtFPAPagar.TabIndex = 23
        Me.txtFPAPagar.Visible = False
        '
        'txtFPPSaldo
        '
        Me.txtFPPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtFPPSaldo.Location = New System.Drawing.Point(84, 6)
        Me.txtFPPSaldo.Name = "txtFPPSaldo"
        Me.txtFPPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtFPPSaldo.TabIndex = 22
        Me.txtFPPSaldo.Visible = False
        '
        'txtFPPPagado
        '
        Me.txtFPPPagado.BackColor = System.Drawing.Color.Yellow
        Me.txtFPPPagado.Location = New System.Drawing.Point(58, 6)
        Me.txtFPPPagado.Name = "txtFPPPagado"
        Me.txtFPPPagado.Size = New System.Drawing.Size(20, 20)
        Me.txtFPPPagado.TabIndex = 21
        Me.txtFPPPagado.Visible = False
        '
        'txtFPPAPagar
        '
        Me.txtFPPAPagar.BackColor = System.Drawing.Color.Yellow
        Me.txtFPPAPagar.Location = New System.Drawing.Point(6, 6)
        Me.txtFPPAPagar.Name = "txtFPPAPagar"
        Me.txtFPPAPagar.Size = New System.Drawing.Size(20, 20)
        Me.txtFPPAPagar.TabIndex = 20
        Me.txtFPPAPagar.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(583, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Saldo"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(408, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Pagado"
        '
        'txtFSPAnticipo
        '
        Me.txtFSPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtFSPAnticipo.Location = New System.Drawing.Point(148, 6)
        Me.txtFSPAnticipo.Name = "txtFSPAnticipo"
        Me.txtFSPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtFSPAnticipo.TabIndex = 33
        Me.txtFSPAnticipo.Visible = False
        '
        'txtFCSaldo
        '
        Me.txtFCSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtFCSaldo.Location = New System.Drawing.Point(200, 28)
        Me.txtFCSaldo.Name = "txtFCSaldo"
        Me.txtFCSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtFCSaldo.TabIndex = 36
        Me.txtFCSaldo.Visible = False
        '
        'txtFCPagado
        '
        Me.txtFCPagado.BackColor = System.Drawing.Color.Yellow
        Me.txtFCPagado.Location = New System.Drawing.Point(174, 28)
        Me.txtFCPagado.Name = "txtFCPagado"
        Me.txtFCPagado.Size = New System.Drawing.Size(20, 20)
        Me.txtFCPagado.TabIndex = 35
        Me.txtFCPagado.Visible = False
        '
        'txtFCAPagar
        '
        Me.txtFCAPagar.BackColor = System.Drawing.Color.Yellow
        Me.txtFCAPagar.Location = New System.Drawing.Point(122, 28)
        Me.txtFCAPagar.Name = "txtFCAPagar"
        Me.txtFCAPagar.Size = New System.Drawing.Size(20, 20)
        Me.txtFCAPagar.TabIndex = 34
        Me.txtFCAPagar.Visible = False
        '
        'txtFCAnticipo
        '
        Me.txtFCAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtFCAnticipo.Location = New System.Drawing.Point(148, 28)
        Me.txtFCAnticipo.Name = "txtFCAnticipo"
        Me.txtFCAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtFCAnticipo.TabIndex = 37
        Me.txtFCAnticipo.Visible = False
        '
        'TabFacturas
        '
        Me.TabFacturas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabFacturas.Controls.Add(Me.tabFacturasPorPagar)
        Me.TabFacturas.Controls.Add(Me.tabFacturasPagadas)
        Me.TabFacturas.Controls.Add(Me.tabFacturasSobrePagadas)
        Me.TabFacturas.Controls.Add(Me.tabCanceladas)
        Me.TabFacturas.Controls.Add(Me.tabEstadoDeCuenta)
        Me.TabFacturas.Location = New System.Drawing.Point(0, 0)
        Me.TabFacturas.Name = "TabFacturas"
        Me.TabFacturas.Size = New System.Drawing.Size(735, 257)
        Me.TabFacturas.TabIndex = 7
        Me.TabFacturas.TabStyle = CType(7, C1.Win.C1Command.TabStyleEnum)
        Me.TabFacturas.VisualStyle = C1.Win.C1Command.VisualStyle.Office2003
        Me.TabFacturas.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2003
        '
        'tabFacturasPorPagar
        '
        Me.tabFacturasPorPagar.Controls.Add(Me.dgvCuentasPorPagar)
        Me.tabFacturasPorPagar.Location = New System.Drawing.Point(1, 24)
        Me.tabFacturasPorPagar.Name = "tabFacturasPorPagar"
        Me.tabFacturasPorPagar.Size = New System.Drawing.Size(733, 232)
        Me.tabFacturasPorPagar.TabIndex = 0
        Me.tabFacturasPorPagar.Text = "Notas/Facturas Por Pagar"
        '
        'dgvCuentasPorPagar
        '
        Me.dgvCuentasPorPagar.AllowUserToAddRows = False
        Me.dgvCuentasPorPagar.AllowUserToDeleteRows = False
        Me.dgvCuentasPorPagar.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCuentasPorPagar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCuentasPorPagar.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasPorPagar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCuentasPorPagar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasPorPagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FPPCuenta, Me.FPPFecha, Me.Nota, Me.FPPSerie, Me.FPPFactura, Me.FPPFechaF, Me.FPPTotalAPagar, Me.FPPAnticipo, Me.FPPTotalPagado, Me.FPPSaldo, Me.FPPCancelar})
        Me.dgvCuentasPorPagar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCuentasPorPagar.Location = New System.Drawing.Point(0, 0)
        Me.dgvCuentasPorPagar.Name = "dgvCuentasPorPagar"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasPorPagar.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCuentasPorPagar.Size = New System.Drawing.Size(733, 232)
        Me.dgvCuentasPorPagar.TabIndex = 1
        '
        'FPPCuenta
        '
        Me.FPPCuenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FPPCuenta.DefaultCellStyle = DataGridViewCellStyle4
        Me.FPPCuenta.HeaderText = "Cuenta"
        Me.FPPCuenta.Name = "FPPCuenta"
        Me.FPPCuenta.ReadOnly = True
        Me.FPPCuenta.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FPPCuenta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FPPCuenta.Width = 66
        '
        'FPPFecha
        '
        Me.FPPFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.FPPFecha.DefaultCellStyle = DataGridViewCellStyle5
        Me.FPPFecha.HeaderText = "Fecha"
        Me.FPPFecha.Name = "FPPFecha"
        Me.FPPFecha.ReadOnly = True
        Me.FPPFecha.Width = 62
        '
        'Nota
        '
        Me.Nota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Nota.DefaultCellStyle = DataGridViewCellStyle6
        Me.Nota.HeaderText = "Nota"
        Me.Nota.Name = "Nota"
        Me.Nota.ReadOnly = True
        Me.Nota.Width = 55
        '
        'FPPSerie
        '
        Me.FPPSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FPPSerie.DefaultCellStyle = DataGridViewCellStyle7
        Me.FPPSerie.HeaderText = "Serie"
        Me.FPPSerie.Name = "FPPSerie"
        Me.FPPSerie.ReadOnly = True
        Me.FPPSerie.Width = 56
        '
        'FPPFactura
        '
        Me.FPPFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FPPFactura.DefaultCellStyle = DataGridViewCellStyle8
        Me.FPPFactura.HeaderText = "Factura"
        Me.FPPFactura.Name = "FPPFactura"
        Me.FPPFactura.ReadOnly = True
        Me.FPPFactura.Width = 68
        '
        'FPPFechaF
        '
        Me.FPPFechaF.HeaderText = "Fecha Factura"
        Me.FPPFechaF.Name = "FPPFechaF"
        Me.FPPFechaF.ReadOnly = True
        '
        'FPPTotalAPagar
        '
        Me.FPPTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "C2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.FPPTotalAPagar.DefaultCellStyle = DataGridViewCellStyle9
        Me.FPPTotalAPagar.HeaderText = "Total a Pagar"
        Me.FPPTotalAPagar.Name = "FPPTotalAPagar"
        Me.FPPTotalAPagar.ReadOnly = True
        Me.FPPTotalAPagar.Width = 96
        '
        'FPPAnticipo
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "C2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.FPPAnticipo.DefaultCellStyle = DataGridViewCellStyle10
        Me.FPPAnticipo.HeaderText = "Anticipo"
        Me.FPPAnticipo.Name = "FPPAnticipo"
        Me.FPPAnticipo.ReadOnly = True
        '
        'FPPTotalPagado
        '
        Me.FPPTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "C2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.FPPTotalPagado.DefaultCellStyle = DataGridViewCellStyle11
        Me.FPPTotalPagado.HeaderText = "Total Pagado"
        Me.FPPTotalPagado.Name = "FPPTotalPagado"
        Me.FPPTotalPagado.ReadOnly = True
        Me.FPPTotalPagado.Width = 96
        '
        'FPPSaldo
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "C2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.FPPSaldo.DefaultCellStyle = DataGridViewCellStyle12
        Me.FPPSaldo.HeaderText = "Saldo"
        Me.FPPSaldo.Name = "FPPSaldo"
        Me.FPPSaldo.ReadOnly = True
        '
        'FPPCancelar
        '
        Me.FPPCancelar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FPPCancelar.HeaderText = "Cancelar"
        Me.FPPCancelar.Name = "FPPCancelar"
        Me.FPPCancelar.ReadOnly = True
        Me.FPPCancelar.Width = 55
        '
        'tabFacturasPagadas
        '
        Me.tabFacturasPagadas.Controls.Add(Me.dgvCuentasPagadas)
        Me.tabFacturasPagadas.Location = New System.Drawing.Point(1, 24)
        Me.tabFacturasPagadas.Name = "tabFacturasPagadas"
        Me.tabFacturasPagadas.Size = New System.Drawing.Size(733, 232)
        Me.tabFacturasPagadas.TabIndex = 1
        Me.tabFacturasPagadas.Text = "Notas/Facturas Pagadas"
        '
        'dgvCuentasPagadas
        '
        Me.dgvCuentasPagadas.AllowUserToAddRows = False
        Me.dgvCuentasPagadas.AllowUserToDeleteRows = False
        Me.dgvCuentasPagadas.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCuentasPagadas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvCuentasPagadas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasPagadas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvCuentasPagadas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasPagadas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FPCuenta, Me.FPFecha, Me.FPNota, Me.FPSerie, Me.FPFactura, Me.FPFechaF, Me.FPTotalAPagar, Me.FPAnticipo, Me.FPTotalPagado, Me.FPSaldo, Me.FPCancelar})
        Me.dgvCuentasPagadas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCuentasPagadas.Location = New System.Drawing.Point(0, 0)
        Me.dgvCuentasPagadas.Name = "dgvCuentasPagadas"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasPagadas.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvCuentasPagadas.Size = New System.Drawing.Size(733, 232)
        Me.dgvCuentasPagadas.TabIndex = 2
        '
        'FPCuenta
        '
        Me.FPCuenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FPCuenta.HeaderText = "Cuenta"
        Me.FPCuenta.Name = "FPCuenta"
        Me.FPCuenta.ReadOnly = True
        Me.FPCuenta.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FPCuenta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FPCuenta.Width = 66
        '
        'FPFecha
        '
        Me.FPFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.Format = "d"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.FPFecha.DefaultCellStyle = DataGridViewCellStyle16
        Me.FPFecha.HeaderText = "Fecha"
        Me.FPFecha.Name = "FPFecha"
        Me.FPFecha.ReadOnly = True
        Me.FPFecha.Width = 62
        '
        'FPNota
        '
        Me.FPNota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FPNota.DefaultCellStyle = DataGridViewCellStyle17
        Me.FPNota.HeaderText = "Nota"
        Me.FPNota.Name = "FPNota"
        Me.FPNota.ReadOnly = True
        Me.FPNota.Width = 55
        '
        'FPSerie
        '
        Me.FPSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FPSerie.DefaultCellStyle = DataGridViewCellStyle18
        Me.FPSerie.HeaderText = "Serie"
        Me.FPSerie.Name = "FPSerie"
        Me.FPSerie.ReadOnly = True
        Me.FPSerie.Width = 56
        '
        'FPFactura
        '
        Me.FPFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FPFactura.DefaultCellStyle = DataGridViewCellStyle19
        Me.FPFactura.HeaderText = "Factura"
        Me.FPFactura.Name = "FPFactura"
        Me.FPFactura.ReadOnly = True
        Me.FPFactura.Width = 68
        '
        'FPFechaF
        '
        Me.FPFechaF.HeaderText = "Fecha Factura"
        Me.FPFechaF.Name = "FPFechaF"
        Me.FPFechaF.ReadOnly = True
        '
        'FPTotalAPagar
        '
        Me.FPTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "C2"
        DataGridViewCellStyle20.NullValue = "0"
        Me.FPTotalAPagar.DefaultCellStyle = DataGridViewCellStyle20
        Me.FPTotalAPagar.HeaderText = "Total a Pagar"
        Me.FPTotalAPagar.Name = "FPTotalAPagar"
        Me.FPTotalAPagar.ReadOnly = True
        Me.FPTotalAPagar.Width = 96
        '
        'FPAnticipo
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "C2"
        DataGridViewCellStyle21.NullValue = "0"
        Me.FPAnticipo.DefaultCellStyle = DataGridViewCellStyle21
        Me.FPAnticipo.HeaderText = "Anticipo"
        Me.FPAnticipo.Name = "FPAnticipo"
        Me.FPAnticipo.ReadOnly = True
        '
        'FPTotalPagado
        '
        Me.FPTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "C2"
        DataGridViewCellStyle22.NullValue = "0"
        Me.FPTotalPagado.DefaultCellStyle = DataGridViewCellStyle22
        Me.FPTotalPagado.HeaderText = "Total Pagado"
        Me.FPTotalPagado.Name = "FPTotalPagado"
        Me.FPTotalPagado.ReadOnly = True
        Me.FPTotalPagado.Width = 96
        '
        'FPSaldo
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "C2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.FPSaldo.DefaultCellStyle = DataGridViewCellStyle23
        Me.FPSaldo.HeaderText = "Saldo"
        Me.FPSaldo.Name = "FPSaldo"
        Me.FPSaldo.ReadOnly = True
        '
        'FPCancelar
        '
        Me.FPCancelar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FPCancelar.HeaderText = "Cancelar"
        Me.FPCancelar.Name = "FPCancelar"
        Me.FPCancelar.ReadOnly = True
        Me.FPCancelar.Width = 55
        '
        'tabFacturasSobrePagadas
        '
        Me.tabFacturasSobrePagadas.Controls.Add(Me.dgvCuentasSobrePagadas)
        Me.tabFacturasSobrePagadas.Location = New System.Drawing.Point(1, 24)
        Me.tabFacturasSobrePagadas.Name = "tabFacturasSobrePagadas"
        Me.tabFacturasSobrePagadas.Size = New System.Drawing.Size(733, 232)
        Me.tabFacturasSobrePagadas.TabIndex = 2
        Me.tabFacturasSobrePagadas.Text = "Notas/Facturas Spobre-Pagadas"
        '
        'dgvCuentasSobrePagadas
        '
        Me.dgvCuentasSobrePagadas.AllowUserToAddRows = False
        Me.dgvCuentasSobrePagadas.AllowUserToDeleteRows = False
        Me.dgvCuentasSobrePagadas.AllowUserToResizeRows = False
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCuentasSobrePagadas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvCuentasSobrePagadas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasSobrePagadas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvCuentasSobrePagadas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasSobrePagadas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FSPCuenta, Me.FSPFecha, Me.FSPNota, Me.FSPSerie, Me.FSPFactura, Me.FSPFechaF, Me.FSPTotalAPagar, Me.FSPAnticipo, Me.FSPTotalPagado, Me.FSPSaldo, Me.FSPCancelar})
        Me.dgvCuentasSobrePagadas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCuentasSobrePagadas.Location = New System.Drawing.Point(0, 0)
        Me.dgvCuentasSobrePagadas.Name = "dgvCuentasSobrePagadas"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasSobrePagadas.RowHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvCuentasSobrePagadas.Size = New System.Drawing.Size(733, 232)
        Me.dgvCuentasSobrePagadas.TabIndex = 3
        '
        'FSPCuenta
        '
        Me.FSPCuenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FSPCuenta.HeaderText = "Cuenta"
        Me.FSPCuenta.Name = "FSPCuenta"
        Me.FSPCuenta.ReadOnly = True
        Me.FSPCuenta.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FSPCuenta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FSPCuenta.Width = 66
        '
        'FSPFecha
        '
        Me.FSPFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.Format = "d"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.FSPFecha.DefaultCellStyle = DataGridViewCellStyle27
        Me.FSPFecha.HeaderText = "Fecha"
        Me.FSPFecha.Name = "FSPFecha"
        Me.FSPFecha.ReadOnly = True
        Me.FSPFecha.Width = 62
        '
        'FSPNota
        '
        Me.FSPNota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FSPNota.DefaultCellStyle = DataGridViewCellStyle28
        Me.FSPNota.HeaderText = "Nota"
        Me.FSPNota.Name = "FSPNota"
        Me.FSPNota.ReadOnly = True
        Me.FSPNota.Width = 55
        '
        'FSPSerie
        '
        Me.FSPSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FSPSerie.DefaultCellStyle = DataGridViewCellStyle29
        Me.FSPSerie.HeaderText = "Serie"
        Me.FSPSerie.Name = "FSPSerie"
        Me.FSPSerie.ReadOnly = True
        Me.FSPSerie.Width = 56
        '
        'FSPFactura
        '
        Me.FSPFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FSPFactura.DefaultCellStyle = DataGridViewCellStyle30
        Me.FSPFactura.HeaderText = "Factura"
        Me.FSPFactura.Name = "FSPFactura"
        Me.FSPFactura.ReadOnly = True
        Me.FSPFactura.Width = 68
        '
        'FSPFechaF
        '
        Me.FSPFechaF.HeaderText = "Fecha Factura"
        Me.FSPFechaF.Name = "FSPFechaF"
        Me.FSPFechaF.ReadOnly = True
        '
        'FSPTotalAPagar
        '
        Me.FSPTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "C2"
        DataGridViewCellStyle31.NullValue = "0"
        Me.FSPTotalAPagar.DefaultCellStyle = DataGridViewCellStyle31
        Me.FSPTotalAPagar.HeaderText = "Total a Pagar"
        Me.FSPTotalAPagar.Name = "FSPTotalAPagar"
        Me.FSPTotalAPagar.ReadOnly = True
        Me.FSPTotalAPagar.Width = 96
        '
        'FSPAnticipo
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "C2"
        DataGridViewCellStyle32.NullValue = "0"
        Me.FSPAnticipo.DefaultCellStyle = DataGridViewCellStyle32
        Me.FSPAnticipo.HeaderText = "Anticipo"
        Me.FSPAnticipo.Name = "FSPAnticipo"
        Me.FSPAnticipo.ReadOnly = True
        '
        'FSPTotalPagado
        '
        Me.FSPTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.Format = "C2"
        DataGridViewCellStyle33.NullValue = "0"
        Me.FSPTotalPagado.DefaultCellStyle = DataGridViewCellStyle33
        Me.FSPTotalPagado.HeaderText = "Total Pagado"
        Me.FSPTotalPagado.Name = "FSPTotalPagado"
        Me.FSPTotalPagado.ReadOnly = True
        Me.FSPTotalPagado.Width = 96
        '
        'FSPSaldo
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "C2"
        DataGridViewCellStyle34.NullValue = "0"
        Me.FSPSaldo.DefaultCellStyle = DataGridViewCellStyle34
        Me.FSPSaldo.HeaderText = "Saldo"
        Me.FSPSaldo.Name = "FSPSaldo"
        Me.FSPSaldo.ReadOnly = True
        '
        'FSPCancelar
        '
        Me.FSPCancelar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FSPCancelar.HeaderText = "Cancelar"
        Me.FSPCancelar.Name = "FSPCancelar"
        Me.FSPCancelar.ReadOnly = True
        Me.FSPCancelar.Width = 55
        '
        'tabCanceladas
        '
        Me.tabCanceladas.Controls.Add(Me.dgvCuentasCanceladas)
        Me.tabCanceladas.Location = New System.Drawing.Point(1, 24)
        Me.tabCanceladas.Name = "tabCanceladas"
        Me.tabCanceladas.Size = New System.Drawing.Size(733, 232)
        Me.tabCanceladas.TabIndex = 4
        Me.tabCanceladas.Text = "Notas/Facturas Canceladas"
        '
        'dgvCuentasCanceladas
        '
        Me.dgvCuentasCanceladas.AllowUserToAddRows = False
        Me.dgvCuentasCanceladas.AllowUserToDeleteRows = False
        Me.dgvCuentasCanceladas.AllowUserToResizeRows = False
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCuentasCanceladas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle35
        Me.dgvCuentasCanceladas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasCanceladas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.dgvCuentasCanceladas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasCanceladas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FCCuenta, Me.FCFecha, Me.FCNota, Me.FCSerie, Me.FCFactura, Me.FCFechaFactura, Me.FCTotalAPagar, Me.FCAnticipo, Me.FCTotalPagado, Me.FCSaldo, Me.FCReactivar, Me.FCBorrar})
        Me.dgvCuentasCanceladas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCuentasCanceladas.Location = New System.Drawing.Point(0, 0)
        Me.dgvCuentasCanceladas.Name = "dgvCuentasCanceladas"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasCanceladas.RowHeadersDefaultCellStyle = DataGridViewCellStyle37
        Me.dgvCuentasCanceladas.Size = New System.Drawing.Size(733, 232)
        Me.dgvCuentasCanceladas.TabIndex = 2
        '
        'FCCuenta
        '
        Me.FCCuenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FCCuenta.DefaultCellStyle = DataGridViewCellStyle38
        Me.FCCuenta.HeaderText = "Cuenta"
        Me.FCCuenta.Name = "FCCuenta"
        Me.FCCuenta.ReadOnly = True
        Me.FCCuenta.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FCCuenta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FCCuenta.Width = 66
        '
        'FCFecha
        '
        Me.FCFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle39.Format = "d"
        DataGridViewCellStyle39.NullValue = Nothing
        Me.FCFecha.DefaultCellStyle = DataGridViewCellStyle39
        Me.FCFecha.HeaderText = "Fecha"
        Me.FCFecha.Name = "FCFecha"
        Me.FCFecha.ReadOnly = True
        Me.FCFecha.Width = 62
        '
        'FCNota
        '
        Me.FCNota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FCNota.DefaultCellStyle = DataGridViewCellStyle40
        Me.FCNota.HeaderText = "Nota"
        Me.FCNota.Name = "FCNota"
        Me.FCNota.ReadOnly = True
        Me.FCNota.Width = 55
        '
        'FCSerie
        '
        Me.FCSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.FCSerie.DefaultCellStyle = DataGridViewCellStyle41
        Me.FCSerie.HeaderText = "Serie"
        Me.FCSerie.Name = "FCSerie"
        Me.FCSerie.ReadOnly = True
        Me.FCSerie.Width = 56
        '
        'FCFactura
        '
        Me.FCFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FCFactura.DefaultCellStyle = DataGridViewCellStyle42
        Me.FCFactura.HeaderText = "Factura"
        Me.FCFactura.Name = "FCFactura"
        Me.FCFactura.ReadOnly = True
        Me.FCFactura.Width = 68
        '
        'FCFechaFactura
        '
        Me.FCFechaFactura.HeaderText = "Fecha Factura"
        Me.FCFechaFactura.Name = "FCFechaFactura"
        Me.FCFechaFactura.ReadOnly = True
        '
        'FCTotalAPagar
        '
        Me.FCTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle43.Format = "C2"
        DataGridViewCellStyle43.NullValue = "0"
        Me.FCTotalAPagar.DefaultCellStyle = DataGridViewCellStyle43
        Me.FCTotalAPagar.HeaderText = "Total a Pagar"
        Me.FCTotalAPagar.Name = "FCTotalAPagar"
        Me.FCTotalAPagar.ReadOnly = True
        Me.FCTotalAPagar.Width = 96
        '
        'FCAnticipo
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle44.Format = "C2"
        DataGridViewCellStyle44.NullValue = "0"
        Me.FCAnticipo.DefaultCellStyle = DataGridViewCellStyle44
        Me.FCAnticipo.HeaderText = "Anticipo"
        Me.FCAnticipo.Name = "FCAnticipo"
        Me.FCAnticipo.ReadOnly = True
        '
        'FCTotalPagado
        '
        Me.FCTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "C2"
        DataGridViewCellStyle45.NullValue = "0"
        Me.FCTotalPagado.DefaultCellStyle = DataGridViewCellStyle45
        Me.FCTotalPagado.HeaderText = "Total Pagado"
        Me.FCTotalPagado.Name = "FCTotalPagado"
        Me.FCTotalPagado.ReadOnly = True
        Me.FCTotalPagado.Width = 96
        '
        'FCSaldo
        '
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "C2"
        DataGridViewCellStyle46.NullValue = "0"
        Me.FCSaldo.DefaultCellStyle = DataGridViewCellStyle46
        Me.FCSaldo.HeaderText = "Saldo"
        Me.FCSaldo.Name = "FCSaldo"
        Me.FCSaldo.ReadOnly = True
        '
        'FCReactivar
        '
        Me.FCReactivar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FCReactivar.HeaderText = "Reactivar"
        Me.FCReactivar.Name = "FCReactivar"
        Me.FCReactivar.ReadOnly = True
        Me.FCReactivar.Width = 59
        '
        'FCBorrar
        '
        Me.FCBorrar.HeaderText = "Borrar"
        Me.FCBorrar.Name = "FCBorrar"
        Me.FCBorrar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FCBorrar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'tabEstadoDeCuenta
        '
        Me.tabEstadoDeCuenta.Controls.Add(Me.dgvEstadoDeCuenta)
        Me.tabEstadoDeCuenta.Location = New System.Drawing.Point(1, 24)
        Me.tabEstadoDeCuenta.Name = "tabEstadoDeCuenta"
        Me.tabEstadoDeCuenta.Size = New System.Drawing.Size(733, 232)
        Me.tabEstadoDeCuenta.TabIndex = 3
        Me.tabEstadoDeCuenta.Text = "EstadoDeCuenta"
        '
        'dgvEstadoDeCuenta
        '
        Me.dgvEstadoDeCuenta.AllowUserToAddRows = False
        Me.dgvEstadoDeCuenta.AllowUserToDeleteRows = False
        Me.dgvEstadoDeCuenta.AllowUserToResizeRows = False
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.White
        Me.dgvEstadoDeCuenta.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle47
        Me.dgvEstadoDeCuenta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEstadoDeCuenta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.edcId, Me.edcCuenta, Me.edcPagos, Me.edcPago, Me.edcAbono, Me.edcFecha, Me.edcUsuario, Me.edcColorOriginal, Me.edcProductos})
        Me.dgvEstadoDeCuenta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgvEstadoDeCuenta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEstadoDeCuenta.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvEstadoDeCuenta.Location = New System.Drawing.Point(0, 0)
        Me.dgvEstadoDeCuenta.Name = "dgvEstadoDeCuenta"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.Turquoise
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEstadoDeCuenta.RowHeadersDefaultCellStyle = DataGridViewCellStyle48
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.LightBlue
        Me.dgvEstadoDeCuenta.RowsDefaultCellStyle = DataGridViewCellStyle49
        Me.dgvEstadoDeCuenta.Size = New System.Drawing.Size(733, 232)
        Me.dgvEstadoDeCuenta.TabIndex = 5
        '
        'edcId
        '
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.NullValue = Nothing
        Me.edcId.DefaultCellStyle = DataGridViewCellStyle50
        Me.edcId.HeaderText = "Id"
        Me.edcId.Name = "edcId"
        Me.edcId.ReadOnly = True
        '
        'edcCuenta
        '
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle51.Format = "N2"
        DataGridViewCellStyle51.NullValue = "0"
        Me.edcCuenta.DefaultCellStyle = DataGridViewCellStyle51
        Me.edcCuenta.HeaderText = "Cuenta"
        Me.edcCuenta.Name = "edcCuenta"
        Me.edcCuenta.ReadOnly = True
        '
        'edcPagos
        '
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.edcPagos.DefaultCellStyle = DataGridViewCellStyle52
        Me.edcPagos.HeaderText = "Pagos"
        Me.edcPagos.Name = "edcPagos"
        Me.edcPagos.ReadOnly = True
        '
        'edcPago
        '
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle53.Format = "N2"
        DataGridViewCellStyle53.NullValue = "0"
        Me.edcPago.DefaultCellStyle = DataGridViewCellStyle53
        Me.edcPago.HeaderText = "Pago"
        Me.edcPago.Name = "edcPago"
        Me.edcPago.ReadOnly = True
        '
        'edcAbono
        '
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle54.Format = "N2"
        DataGridViewCellStyle54.NullValue = "0"
        Me.edcAbono.DefaultCellStyle = DataGridViewCellStyle54
        Me.edcAbono.HeaderText = "Abono"
        Me.edcAbono.Name = "edcAbono"
        Me.edcAbono.ReadOnly = True
        '
        'edcFecha
        '
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle55.Format = "d"
        DataGridViewCellStyle55.NullValue = Nothing
        Me.edcFecha.DefaultCellStyle = DataGridViewCellStyle55
        Me.edcFecha.HeaderText = "Fecha"
        Me.edcFecha.Name = "edcFecha"
        Me.edcFecha.ReadOnly = True
        '
        'edcUsuario
        '
        Me.edcUsuario.HeaderText = "Usuario"
        Me.edcUsuario.Name = "edcUsuario"
        Me.edcUsuario.ReadOnly = True
        '
        'edcColorOriginal
        '
        Me.edcColorOriginal.HeaderText = "ColorOriginal"
        Me.edcColorOriginal.Name = "edcColorOriginal"
        Me.edcColorOriginal.ReadOnly = True
        Me.edcColorOriginal.Visible = False
        '
        'edcProductos
        '
        Me.edcProductos.HeaderText = "Productos"
        Me.edcProductos.Name = "edcProductos"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 28)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabFacturas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvPagosCXP)
        Me.SplitContainer1.Size = New System.Drawing.Size(735, 397)
        Me.SplitContainer1.SplitterDistance = 257
        Me.SplitContainer1.TabIndex = 8
        '
        'dgvPagosCXP
        '
        Me.dgvPagosCXP.AllowUserToAddRows = False
        Me.dgvPagosCXP.AllowUserToDeleteRows = False
        Me.dgvPagosCXP.AllowUserToResizeRows = False
        DataGridViewCellStyle56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvPagosCXP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle56
        Me.dgvPagosCXP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle57.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle57.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle57.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle57.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle57.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagosCXP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle57
        Me.dgvPagosCXP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagosCXP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvdNumero, Me.dgvdFecha, Me.dgvdTotalAPagar, Me.dgvdTotalPagado, Me.dgvdFormaDePago, Me.dgvdOperacion, Me.dgvdInstitucion, Me.dgvdFechaOperacion, Me.dgvdObservaciones, Me.dgvdPagar, Me.dgvdCancelar})
        Me.dgvPagosCXP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPagosCXP.Location = New System.Drawing.Point(0, 0)
        Me.dgvPagosCXP.Name = "dgvPagosCXP"
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle58.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle58.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle58.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle58.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle58.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagosCXP.RowHeadersDefaultCellStyle = DataGridViewCellStyle58
        Me.dgvPagosCXP.Size = New System.Drawing.Size(735, 136)
        Me.dgvPagosCXP.TabIndex = 2
        '
        'dgvdNumero
        '
        Me.dgvdNumero.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvdNumero.DefaultCellStyle = DataGridViewCellStyle59
        Me.dgvdNumero.HeaderText = "Núm. Pago"
        Me.dgvdNumero.Name = "dgvdNumero"
        Me.dgvdNumero.ReadOnly = True
        Me.dgvdNumero.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvdNumero.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.dgvdNumero.Width = 78
        '
        'dgvdFecha
        '
        Me.dgvdFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle60.Format = "d"
        DataGridViewCellStyle60.NullValue = Nothing
        Me.dgvdFecha.DefaultCellStyle = DataGridViewCellStyle60
        Me.dgvdFecha.HeaderText = "Fecha"
        Me.dgvdFecha.Name = "dgvdFecha"
        Me.dgvdFecha.ReadOnly = True
        Me.dgvdFecha.Width = 62
        '
        'dgvdTotalAPagar
        '
        Me.dgvdTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle61.Format = "C2"
        DataGridViewCellStyle61.NullValue = "0"
        Me.dgvdTotalAPagar.DefaultCellStyle = DataGridViewCellStyle61
        Me.dgvdTotalAPagar.HeaderText = "Total a Pagar"
        Me.dgvdTotalAPagar.Name = "dgvdTotalAPagar"
        Me.dgvdTotalAPagar.ReadOnly = True
        Me.dgvdTotalAPagar.Width = 88
        '
        'dgvdTotalPagado
        '
        Me.dgvdTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle62.Format = "C2"
        DataGridViewCellStyle62.NullValue = "0"
        Me.dgvdTotalPagado.DefaultCellStyle = DataGridViewCellStyle62
        Me.dgvdTotalPagado.HeaderText = "Total Pagado"
        Me.dgvdTotalPagado.Name = "dgvdTotalPagado"
        Me.dgvdTotalPagado.ReadOnly = True
        Me.dgvdTotalPagado.Width = 88
        '
        'dgvdFormaDePago
        '
        Me.dgvdFormaDePago.HeaderText = "Forma de Pago"
        Me.dgvdFormaDePago.Name = "dgvdFormaDePago"
        Me.dgvdFormaDePago.ReadOnly = True
        '
        'dgvdOperacion
        '
        Me.dgvdOperacion.HeaderText = "No. Operacion"
        Me.dgvdOperacion.Name = "dgvdOperacion"
        Me.dgvdOperacion.ReadOnly = True
        '
        'dgvdInstitucion
        '
        Me.dgvdInstitucion.HeaderText = "Institucion"
        Me.dgvdInstitucion.Name = "dgvdInstitucion"
        Me.dgvdInstitucion.ReadOnly = True
        '
        'dgvdFechaOperacion
        '
        Me.dgvdFechaOperacion.HeaderText = "Fecha. Op."
        Me.dgvdFechaOperacion.Name = "dgvdFechaOperacion"
        Me.dgvdFechaOperacion.ReadOnly = True
        '
        'dgvdObservaciones
        '
        Me.dgvdObservaciones.HeaderText = "Observaciones"
        Me.dgvdObservaciones.Name = "dgvdObservaciones"
        Me.dgvdObservaciones.ReadOnly = True
        '
        'dgvdPagar
        '
        Me.dgvdPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvdPagar.HeaderText = "Pagar"
        Me.dgvdPagar.Name = "dgvdPagar"
        Me.dgvdPagar.ReadOnly = True
        Me.dgvdPagar.Width = 41
        '
        'dgvdCancelar
        '
        Me.dgvdCancelar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvdCancelar.HeaderText = "Cancelar"
        Me.dgvdCancelar.Name = "dgvdCancelar"
        Me.dgvdCancelar.ReadOnly = True
        Me.dgvdCancelar.Width = 55
        '
        'ucCuentasPorPagar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.gbTotales)
        Me.Controls.Add(Me.gbBotones)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucCuentasPorPagar"
        Me.Size = New System.Drawing.Size(741, 547)
        Me.gbBotones.ResumeLayout(False)
        Me.gbTotales.ResumeLayout(False)
        Me.gbTotales.PerformLayout()
        CType(Me.TabFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFacturas.ResumeLayout(False)
        Me.tabFacturasPorPagar.ResumeLayout(False)
        CType(Me.dgvCuentasPorPagar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFacturasPagadas.ResumeLayout(False)
        CType(Me.dgvCuentasPagadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFacturasSobrePagadas.ResumeLayout(False)
        CType(Me.dgvCuentasSobrePagadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCanceladas.ResumeLayout(False)
        CType(Me.dgvCuentasCanceladas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEstadoDeCuenta.ResumeLayout(False)
        CType(Me.dgvEstadoDeCuenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvPagosCXP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
