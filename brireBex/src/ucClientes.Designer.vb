Partial Class ucClientes
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClientes))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.TabClientes = New System.Windows.Forms.TabControl()
        Me.TabDatosPersonales = New System.Windows.Forms.TabPage()
        Me.pbConstanciaSF = New System.Windows.Forms.PictureBox()
        Me.lblPersonaFM = New System.Windows.Forms.Label()
        Me.txtRegimenFiscal = New System.Windows.Forms.TextBox()
        Me.btnBuscarRegimen = New System.Windows.Forms.Button()
        Me.txtRegimen = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cbFacturarModoPrueba = New System.Windows.Forms.CheckBox()
        Me.txtAddendas = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvAddendas = New System.Windows.Forms.DataGridView()
        Me.AddIncluir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AddAddenda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtRfcEmisorCtaOrd = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtNomBancoOrdExt = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtNoIdTrib = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.gbPuntos = New System.Windows.Forms.GroupBox()
        Me.btnBuscarHost = New System.Windows.Forms.Button()
        Me.txtClienteHost = New System.Windows.Forms.TextBox()
        Me.txtPuntos = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtInvitadoPor = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkInvitado = New System.Windows.Forms.CheckBox()
        Me.chkHost = New System.Windows.Forms.CheckBox()
        Me.dgvCuentasBancarias = New System.Windows.Forms.DataGridView()
        Me.dgvRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvClaveDeBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRFC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnAgregarCuentas = New System.Windows.Forms.Button()
        Me.txtColonia = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkXML = New System.Windows.Forms.CheckBox()
        Me.chkPDF = New System.Windows.Forms.CheckBox()
        Me.cmbMunicipio = New System.Windows.Forms.ComboBox()
        Me.cmbEstado = New System.Windows.Forms.ComboBox()
        Me.cmbPais = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtListaSeleccionada = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.clbListaDePrecios = New System.Windows.Forms.CheckedListBox()
        Me.txtLimiteDeCredito = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtMovil = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnValidarRFC = New System.Windows.Forms.Button()
        Me.txtEMail2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEMail1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCodigoPostal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNoInterior = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNoExterior = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCalle = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRFC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabAlertas = New System.Windows.Forms.TabPage()
        Me.btnAgregarAlerta = New System.Windows.Forms.Button()
        Me.dgvAlertasDeCliente = New System.Windows.Forms.DataGridView()
        Me.Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lista = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nivel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Eliminar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TabEstadoDeCuenta = New System.Windows.Forms.TabPage()
        Me.btnProcesar = New System.Windows.Forms.Button()
        Me.dtpFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.dtpFechaDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.UcEstadoDeCuenta1 = New garneLix.ucEstadoDeCuenta()
        Me.TabFacturas = New System.Windows.Forms.TabPage()
        Me.dgvVentas = New System.Windows.Forms.DataGridView()
        Me.Secuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTotalDeLaVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reimprimir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.chkRegistroCancelado = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.txtFechaDeActualizacion = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.lblMensajeFacturas = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbFotoYHuella = New System.Windows.Forms.GroupBox()
        Me.pbFotografia = New System.Windows.Forms.PictureBox()
        Me.btnAgregarFotografia = New System.Windows.Forms.Button()
        Me.btnDedoDerecho = New System.Windows.Forms.Button()
        Me.btnImagenDeArchivo = New System.Windows.Forms.Button()
        Me.btnQuitarFotografia = New System.Windows.Forms.Button()
        Me.btnDedoIzquierdo = New System.Windows.Forms.Button()
        Me.pbDedoIzquierdo = New System.Windows.Forms.PictureBox()
        Me.pbDedoDerecho = New System.Windows.Forms.PictureBox()
        Me.btnEmpresa = New System.Windows.Forms.Button()
        Me.btnLimpiarEmpresa = New System.Windows.Forms.Button()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.lblPuntosAcumulados = New System.Windows.Forms.Label()
        Me.txtPuntosAcumulados = New System.Windows.Forms.TextBox()
        Me.txtRegimenDeCapital = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TabClientes.SuspendLayout()
        Me.TabDatosPersonales.SuspendLayout()
        CType(Me.pbConstanciaSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAddendas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.gbPuntos.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvCuentasBancarias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabAlertas.SuspendLayout()
        CType(Me.dgvAlertasDeCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEstadoDeCuenta.SuspendLayout()
        Me.TabFacturas.SuspendLayout()
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFotoYHuella.SuspendLayout()
        CType(Me.pbFotografia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDedoIzquierdo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDedoDerecho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(74, 6)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(84, 20)
        Me.txtCliente.TabIndex = 1
        '
        'TabClientes
        '
        Me.TabClientes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabClientes.Controls.Add(Me.TabDatosPersonales)
        Me.TabClientes.Controls.Add(Me.TabAlertas)
        Me.TabClientes.Controls.Add(Me.TabEstadoDeCuenta)
        Me.TabClientes.Controls.Add(Me.TabFacturas)
        Me.TabClientes.Location = New System.Drawing.Point(6, 32)
        Me.TabClientes.Name = "TabClientes"
        Me.TabClientes.SelectedIndex = 0
        Me.TabClientes.Size = New System.Drawing.Size(892, 478)
        Me.TabClientes.TabIndex = 5
        '
        'TabDatosPersonales
        '
        Me.TabDatosPersonales.Controls.Add(Me.Label33)
        Me.TabDatosPersonales.Controls.Add(Me.txtRegimenDeCapital)
        Me.TabDatosPersonales.Controls.Add(Me.pbConstanciaSF)
        Me.TabDatosPersonales.Controls.Add(Me.lblPersonaFM)
        Me.TabDatosPersonales.Controls.Add(Me.txtRegimenFiscal)
        Me.TabDatosPersonales.Controls.Add(Me.btnBuscarRegimen)
        Me.TabDatosPersonales.Controls.Add(Me.txtRegimen)
        Me.TabDatosPersonales.Controls.Add(Me.Label41)
        Me.TabDatosPersonales.Controls.Add(Me.cbFacturarModoPrueba)
        Me.TabDatosPersonales.Controls.Add(Me.txtAddendas)
        Me.TabDatosPersonales.Controls.Add(Me.Label10)
        Me.TabDatosPersonales.Controls.Add(Me.Label9)
        Me.TabDatosPersonales.Controls.Add(Me.dgvAddendas)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox2)
        Me.TabDatosPersonales.Controls.Add(Me.dgvCuentasBancarias)
        Me.TabDatosPersonales.Controls.Add(Me.btnAgregarCuentas)
        Me.TabDatosPersonales.Controls.Add(Me.txtColonia)
        Me.TabDatosPersonales.Controls.Add(Me.PictureBox1)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox3)
        Me.TabDatosPersonales.Controls.Add(Me.cmbMunicipio)
        Me.TabDatosPersonales.Controls.Add(Me.cmbEstado)
        Me.TabDatosPersonales.Controls.Add(Me.cmbPais)
        Me.TabDatosPersonales.Controls.Add(Me.Label24)
        Me.TabDatosPersonales.Controls.Add(Me.Label12)
        Me.TabDatosPersonales.Controls.Add(Me.Label11)
        Me.TabDatosPersonales.Controls.Add(Me.Label8)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox1)
        Me.TabDatosPersonales.Controls.Add(Me.txtMovil)
        Me.TabDatosPersonales.Controls.Add(Me.Label25)
        Me.TabDatosPersonales.Controls.Add(Me.btnValidarRFC)
        Me.TabDatosPersonales.Controls.Add(Me.txtEMail2)
        Me.TabDatosPersonales.Controls.Add(Me.Label17)
        Me.TabDatosPersonales.Controls.Add(Me.txtEMail1)
        Me.TabDatosPersonales.Controls.Add(Me.Label16)
        Me.TabDatosPersonales.Controls.Add(Me.txtTelefono)
        Me.TabDatosPersonales.Controls.Add(Me.Label14)
        Me.TabDatosPersonales.Controls.Add(Me.txtCodigoPostal)
        Me.TabDatosPersonales.Controls.Add(Me.Label13)
        Me.TabDatosPersonales.Controls.Add(Me.txtNoInterior)
        Me.TabDatosPersonales.Controls.Add(Me.Label7)
        Me.TabDatosPersonales.Controls.Add(Me.txtNoExterior)
        Me.TabDatosPersonales.Controls.Add(Me.Label6)
        Me.TabDatosPersonales.Controls.Add(Me.txtCalle)
        Me.TabDatosPersonales.Controls.Add(Me.Label5)
        Me.TabDatosPersonales.Controls.Add(Me.txtRFC)
        Me.TabDatosPersonales.Controls.Add(Me.Label3)
        Me.TabDatosPersonales.Controls.Add(Me.txtNombre)
        Me.TabDatosPersonales.Controls.Add(Me.Label2)
        Me.TabDatosPersonales.Location = New System.Drawing.Point(4, 22)
        Me.TabDatosPersonales.Name = "TabDatosPersonales"
        Me.TabDatosPersonales.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDatosPersonales.Size = New System.Drawing.Size(884, 452)
        Me.TabDatosPersonales.TabIndex = 0
        Me.TabDatosPersonales.Text = "Datos personales"
        Me.TabDatosPersonales.UseVisualStyleBackColor = True
        '
        'pbConstanciaSF
        '
        Me.pbConstanciaSF.BackgroundImage = CType(resources.GetObject("pbConstanciaSF.BackgroundImage"), System.Drawing.Image)
        Me.pbConstanciaSF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pbConstanciaSF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbConstanciaSF.Location = New System.Drawing.Point(402, 5)
        Me.pbConstanciaSF.Margin = New System.Windows.Forms.Padding(2)
        Me.pbConstanciaSF.Name = "pbConstanciaSF"
        Me.pbConstanciaSF.Size = New System.Drawing.Size(29, 21)
        Me.pbConstanciaSF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbConstanciaSF.TabIndex = 162
        Me.pbConstanciaSF.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbConstanciaSF, "Consultar Constancia de Situación Fiscal")
        '
        'lblPersonaFM
        '
        Me.lblPersonaFM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPersonaFM.Location = New System.Drawing.Point(233, 8)
        Me.lblPersonaFM.Name = "lblPersonaFM"
        Me.lblPersonaFM.Size = New System.Drawing.Size(161, 17)
        Me.lblPersonaFM.TabIndex = 159
        '
        'txtRegimenFiscal
        '
        Me.txtRegimenFiscal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimenFiscal.Location = New System.Drawing.Point(109, 254)
        Me.txtRegimenFiscal.MaxLength = 254
        Me.txtRegimenFiscal.Name = "txtRegimenFiscal"
        Me.txtRegimenFiscal.ReadOnly = True
        Me.txtRegimenFiscal.Size = New System.Drawing.Size(53, 20)
        Me.txtRegimenFiscal.TabIndex = 158
        '
        'btnBuscarRegimen
        '
        Me.btnBuscarRegimen.Image = CType(resources.GetObject("btnBuscarRegimen.Image"), System.Drawing.Image)
        Me.btnBuscarRegimen.Location = New System.Drawing.Point(67, 253)
        Me.btnBuscarRegimen.Name = "btnBuscarRegimen"
        Me.btnBuscarRegimen.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRegimen.TabIndex = 33
        Me.btnBuscarRegimen.UseVisualStyleBackColor = True
        '
        'txtRegimen
        '
        Me.txtRegimen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimen.Location = New System.Drawing.Point(163, 254)
        Me.txtRegimen.MaxLength = 254
        Me.txtRegimen.Name = "txtRegimen"
        Me.txtRegimen.ReadOnly = True
        Me.txtRegimen.Size = New System.Drawing.Size(391, 20)
        Me.txtRegimen.TabIndex = 157
        Me.txtRegimen.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(9, 257)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(49, 13)
        Me.Label41.TabIndex = 155
        Me.Label41.Text = "Regimen"
        '
        'cbFacturarModoPrueba
        '
        Me.cbFacturarModoPrueba.AutoSize = True
        Me.cbFacturarModoPrueba.Enabled = False
        Me.cbFacturarModoPrueba.Location = New System.Drawing.Point(757, 257)
        Me.cbFacturarModoPrueba.Name = "cbFacturarModoPrueba"
        Me.cbFacturarModoPrueba.Size = New System.Drawing.Size(40, 17)
        Me.cbFacturarModoPrueba.TabIndex = 48
        Me.cbFacturarModoPrueba.TabStop = False
        Me.cbFacturarModoPrueba.Text = "No"
        Me.cbFacturarModoPrueba.UseVisualStyleBackColor = True
        Me.cbFacturarModoPrueba.Visible = False
        '
        'txtAddendas
        '
        Me.txtAddendas.BackColor = System.Drawing.Color.Yellow
        Me.txtAddendas.Enabled = False
        Me.txtAddendas.Location = New System.Drawing.Point(842, 262)
        Me.txtAddendas.Name = "txtAddendas"
        Me.txtAddendas.ReadOnly = True
        Me.txtAddendas.Size = New System.Drawing.Size(21, 20)
        Me.txtAddendas.TabIndex = 47
        Me.txtAddendas.TabStop = False
        Me.txtAddendas.Text = "0"
        Me.txtAddendas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddendas.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(564, 258)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(189, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "FACTURAR EN MODO PRUEBA"
        Me.Label10.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(564, 289)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(181, 13)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "Incluir addenda en facturacion"
        '
        'dgvAddendas
        '
        Me.dgvAddendas.AllowUserToAddRows = False
        Me.dgvAddendas.AllowUserToDeleteRows = False
        Me.dgvAddendas.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dgvAddendas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvAddendas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvAddendas.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAddendas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvAddendas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAddendas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AddIncluir, Me.AddAddenda, Me.AddDescripcion, Me.AddCliente})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAddendas.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvAddendas.Location = New System.Drawing.Point(563, 307)
        Me.dgvAddendas.Name = "dgvAddendas"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAddendas.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvAddendas.Size = New System.Drawing.Size(312, 139)
        Me.dgvAddendas.TabIndex = 43
        '
        'AddIncluir
        '
        Me.AddIncluir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.AddIncluir.FalseValue = "0"
        Me.AddIncluir.HeaderText = "Incluir"
        Me.AddIncluir.Name = "AddIncluir"
        Me.AddIncluir.ToolTipText = "Incluir impuesto"
        Me.AddIncluir.TrueValue = "1"
        Me.AddIncluir.Width = 41
        '
        'AddAddenda
        '
        Me.AddAddenda.HeaderText = "Addenda"
        Me.AddAddenda.Name = "AddAddenda"
        Me.AddAddenda.ReadOnly = True
        Me.AddAddenda.Visible = False
        '
        'AddDescripcion
        '
        Me.AddDescripcion.HeaderText = "Descripcion"
        Me.AddDescripcion.Name = "AddDescripcion"
        Me.AddDescripcion.Width = 70
        '
        'AddCliente
        '
        Me.AddCliente.HeaderText = "Cliente"
        Me.AddCliente.Name = "AddCliente"
        Me.AddCliente.ReadOnly = True
        Me.AddCliente.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtRfcEmisorCtaOrd)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.txtNomBancoOrdExt)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.txtNoIdTrib)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.gbPuntos)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 289)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(543, 66)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Solo para extranjeros"
        '
        'txtRfcEmisorCtaOrd
        '
        Me.txtRfcEmisorCtaOrd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRfcEmisorCtaOrd.Enabled = False
        Me.txtRfcEmisorCtaOrd.Location = New System.Drawing.Point(444, 14)
        Me.txtRfcEmisorCtaOrd.MaxLength = 15
        Me.txtRfcEmisorCtaOrd.Name = "txtRfcEmisorCtaOrd"
        Me.txtRfcEmisorCtaOrd.Size = New System.Drawing.Size(93, 20)
        Me.txtRfcEmisorCtaOrd.TabIndex = 3
        Me.txtRfcEmisorCtaOrd.Text = "XEXX010101000"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(324, 18)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(116, 13)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "R.F.C. Emisor Cta. Ord."
        '
        'txtNomBancoOrdExt
        '
        Me.txtNomBancoOrdExt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomBancoOrdExt.Enabled = False
        Me.txtNomBancoOrdExt.Location = New System.Drawing.Point(128, 40)
        Me.txtNomBancoOrdExt.MaxLength = 254
        Me.txtNomBancoOrdExt.Name = "txtNomBancoOrdExt"
        Me.txtNomBancoOrdExt.Size = New System.Drawing.Size(409, 20)
        Me.txtNomBancoOrdExt.TabIndex = 5
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 44)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(59, 13)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Banco Ext."
        '
        'txtNoIdTrib
        '
        Me.txtNoIdTrib.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoIdTrib.Enabled = False
        Me.txtNoIdTrib.Location = New System.Drawing.Point(128, 14)
        Me.txtNoIdTrib.MaxLength = 15
        Me.txtNoIdTrib.Name = "txtNoIdTrib"
        Me.txtNoIdTrib.Size = New System.Drawing.Size(119, 20)
        Me.txtNoIdTrib.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(118, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "No. Identidad Tributaria"
        '
        'gbPuntos
        '
        Me.gbPuntos.Controls.Add(Me.btnBuscarHost)
        Me.gbPuntos.Controls.Add(Me.txtClienteHost)
        Me.gbPuntos.Controls.Add(Me.txtPuntos)
        Me.gbPuntos.Controls.Add(Me.Label19)
        Me.gbPuntos.Controls.Add(Me.txtInvitadoPor)
        Me.gbPuntos.Controls.Add(Me.Label18)
        Me.gbPuntos.Controls.Add(Me.GroupBox4)
        Me.gbPuntos.Enabled = False
        Me.gbPuntos.Location = New System.Drawing.Point(225, 66)
        Me.gbPuntos.Name = "gbPuntos"
        Me.gbPuntos.Size = New System.Drawing.Size(318, 94)
        Me.gbPuntos.TabIndex = 38
        Me.gbPuntos.TabStop = False
        Me.gbPuntos.Text = "Tipo de cliente"
        Me.gbPuntos.Visible = False
        '
        'btnBuscarHost
        '
        Me.btnBuscarHost.Location = New System.Drawing.Point(217, 17)
        Me.btnBuscarHost.Name = "btnBuscarHost"
        Me.btnBuscarHost.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarHost.TabIndex = 3
        Me.btnBuscarHost.UseVisualStyleBackColor = True
        '
        'txtClienteHost
        '
        Me.txtClienteHost.Location = New System.Drawing.Point(153, 43)
        Me.txtClienteHost.Multiline = True
        Me.txtClienteHost.Name = "txtClienteHost"
        Me.txtClienteHost.Size = New System.Drawing.Size(383, 34)
        Me.txtClienteHost.TabIndex = 6
        '
        'txtPuntos
        '
        Me.txtPuntos.Location = New System.Drawing.Point(305, 17)
        Me.txtPuntos.Name = "txtPuntos"
        Me.txtPuntos.Size = New System.Drawing.Size(68, 20)
        Me.txtPuntos.TabIndex = 5
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(259, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Puntos"
        '
        'txtInvitadoPor
        '
        Me.txtInvitadoPor.Location = New System.Drawing.Point(153, 17)
        Me.txtInvitadoPor.Name = "txtInvitadoPor"
        Me.txtInvitadoPor.Size = New System.Drawing.Size(63, 20)
        Me.txtInvitadoPor.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(84, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Invitado por:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkInvitado)
        Me.GroupBox4.Controls.Add(Me.chkHost)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(77, 68)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'chkInvitado
        '
        Me.chkInvitado.AutoSize = True
        Me.chkInvitado.Location = New System.Drawing.Point(6, 45)
        Me.chkInvitado.Name = "chkInvitado"
        Me.chkInvitado.Size = New System.Drawing.Size(64, 17)
        Me.chkInvitado.TabIndex = 1
        Me.chkInvitado.Text = "Invitado"
        Me.chkInvitado.UseVisualStyleBackColor = True
        '
        'chkHost
        '
        Me.chkHost.AutoSize = True
        Me.chkHost.Location = New System.Drawing.Point(6, 10)
        Me.chkHost.Name = "chkHost"
        Me.chkHost.Size = New System.Drawing.Size(48, 17)
        Me.chkHost.TabIndex = 0
        Me.chkHost.Text = "Host"
        Me.chkHost.UseVisualStyleBackColor = True
        '
        'dgvCuentasBancarias
        '
        Me.dgvCuentasBancarias.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvCuentasBancarias.AllowUserToAddRows = False
        Me.dgvCuentasBancarias.AllowUserToDeleteRows = False
        Me.dgvCuentasBancarias.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvCuentasBancarias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvCuentasBancarias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasBancarias.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvCuentasBancarias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasBancarias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvRegistro, Me.dgvClaveDeBanco, Me.dgvBanco, Me.dgvRFC, Me.dgvDocumento, Me.dgvBorrar})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCuentasBancarias.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCuentasBancarias.Location = New System.Drawing.Point(67, 357)
        Me.dgvCuentasBancarias.MultiSelect = False
        Me.dgvCuentasBancarias.Name = "dgvCuentasBancarias"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasBancarias.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCuentasBancarias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCuentasBancarias.Size = New System.Drawing.Size(487, 89)
        Me.dgvCuentasBancarias.TabIndex = 35
        '
        'dgvRegistro
        '
        Me.dgvRegistro.HeaderText = "Registro"
        Me.dgvRegistro.Name = "dgvRegistro"
        Me.dgvRegistro.ReadOnly = True
        Me.dgvRegistro.Visible = False
        '
        'dgvClaveDeBanco
        '
        Me.dgvClaveDeBanco.HeaderText = "Clave de Banco"
        Me.dgvClaveDeBanco.Name = "dgvClaveDeBanco"
        Me.dgvClaveDeBanco.Visible = False
        '
        'dgvBanco
        '
        Me.dgvBanco.HeaderText = "Banco"
        Me.dgvBanco.Name = "dgvBanco"
        '
        'dgvRFC
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvRFC.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvRFC.HeaderText = "R.F.C."
        Me.dgvRFC.Name = "dgvRFC"
        Me.dgvRFC.ReadOnly = True
        '
        'dgvDocumento
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvDocumento.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDocumento.HeaderText = "Cuenta Emisora/Receptora"
        Me.dgvDocumento.Name = "dgvDocumento"
        Me.dgvDocumento.ReadOnly = True
        '
        'dgvBorrar
        '
        Me.dgvBorrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrar.HeaderText = "Borrar"
        Me.dgvBorrar.Name = "dgvBorrar"
        Me.dgvBorrar.Width = 41
        '
        'btnAgregarCuentas
        '
        Me.btnAgregarCuentas.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarCuentas.BackgroundImage = CType(resources.GetObject("btnAgregarCuentas.BackgroundImage"), System.Drawing.Image)
        Me.btnAgregarCuentas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAgregarCuentas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarCuentas.Location = New System.Drawing.Point(8, 363)
        Me.btnAgregarCuentas.Name = "btnAgregarCuentas"
        Me.btnAgregarCuentas.Size = New System.Drawing.Size(54, 76)
        Me.btnAgregarCuentas.TabIndex = 34
        Me.btnAgregarCuentas.Text = "Agregar Cuentas"
        Me.btnAgregarCuentas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAgregarCuentas.UseVisualStyleBackColor = False
        '
        'txtColonia
        '
        Me.txtColonia.Location = New System.Drawing.Point(64, 98)
        Me.txtColonia.MaxLength = 254
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Size = New System.Drawing.Size(487, 20)
        Me.txtColonia.TabIndex = 12
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(37, 167)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(29, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 42
        Me.PictureBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.chkXML)
        Me.GroupBox3.Controls.Add(Me.chkPDF)
        Me.GroupBox3.Location = New System.Drawing.Point(557, 201)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(318, 54)
        Me.GroupBox3.TabIndex = 37
        Me.GroupBox3.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 34)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(219, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Enviar XML de factura por correo electronico"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(218, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Enviar PDF de factura por correo electronico"
        '
        'chkXML
        '
        Me.chkXML.AutoSize = True
        Me.chkXML.Checked = True
        Me.chkXML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkXML.Location = New System.Drawing.Point(267, 33)
        Me.chkXML.Name = "chkXML"
        Me.chkXML.Size = New System.Drawing.Size(35, 17)
        Me.chkXML.TabIndex = 3
        Me.chkXML.Text = "Si"
        Me.chkXML.UseVisualStyleBackColor = True
        '
        'chkPDF
        '
        Me.chkPDF.AutoSize = True
        Me.chkPDF.Checked = True
        Me.chkPDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPDF.Location = New System.Drawing.Point(267, 10)
        Me.chkPDF.Name = "chkPDF"
        Me.chkPDF.Size = New System.Drawing.Size(35, 17)
        Me.chkPDF.TabIndex = 1
        Me.chkPDF.Text = "Si"
        Me.chkPDF.UseVisualStyleBackColor = True
        '
        'cmbMunicipio
        '
        Me.cmbMunicipio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbMunicipio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMunicipio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMunicipio.FormattingEnabled = True
        Me.cmbMunicipio.Location = New System.Drawing.Point(64, 146)
        Me.cmbMunicipio.Name = "cmbMunicipio"
        Me.cmbMunicipio.Size = New System.Drawing.Size(487, 21)
        Me.cmbMunicipio.TabIndex = 18
        '
        'cmbEstado
        '
        Me.cmbEstado.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbEstado.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbEstado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstado.FormattingEnabled = True
        Me.cmbEstado.Location = New System.Drawing.Point(312, 121)
        Me.cmbEstado.Name = "cmbEstado"
        Me.cmbEstado.Size = New System.Drawing.Size(239, 21)
        Me.cmbEstado.TabIndex = 16
        '
        'cmbPais
        '
        Me.cmbPais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPais.FormattingEnabled = True
        Me.cmbPais.Location = New System.Drawing.Point(64, 121)
        Me.cmbPais.Name = "cmbPais"
        Me.cmbPais.Size = New System.Drawing.Size(196, 21)
        Me.cmbPais.TabIndex = 14
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(266, 124)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Estado"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 124)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Pais"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 149)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Municipio"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Colonia"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtListaSeleccionada)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.clbListaDePrecios)
        Me.GroupBox1.Controls.Add(Me.txtLimiteDeCredito)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Location = New System.Drawing.Point(557, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(318, 189)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Límite y Lista pre-asignada"
        '
        'txtListaSeleccionada
        '
        Me.txtListaSeleccionada.BackColor = System.Drawing.SystemColors.Window
        Me.txtListaSeleccionada.Location = New System.Drawing.Point(208, 33)
        Me.txtListaSeleccionada.Name = "txtListaSeleccionada"
        Me.txtListaSeleccionada.ReadOnly = True
        Me.txtListaSeleccionada.Size = New System.Drawing.Size(36, 20)
        Me.txtListaSeleccionada.TabIndex = 3
        Me.txtListaSeleccionada.TabStop = False
        Me.txtListaSeleccionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(182, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Lista seleccionada:"
        '
        'clbListaDePrecios
        '
        Me.clbListaDePrecios.FormattingEnabled = True
        Me.clbListaDePrecios.Location = New System.Drawing.Point(6, 73)
        Me.clbListaDePrecios.Name = "clbListaDePrecios"
        Me.clbListaDePrecios.Size = New System.Drawing.Size(306, 109)
        Me.clbListaDePrecios.TabIndex = 5
        '
        'txtLimiteDeCredito
        '
        Me.txtLimiteDeCredito.Location = New System.Drawing.Point(6, 33)
        Me.txtLimiteDeCredito.Name = "txtLimiteDeCredito"
        Me.txtLimiteDeCredito.Size = New System.Drawing.Size(161, 20)
        Me.txtLimiteDeCredito.TabIndex = 1
        Me.txtLimiteDeCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Limite de crédito"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 57)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Listas de precios"
        '
        'txtMovil
        '
        Me.txtMovil.Location = New System.Drawing.Point(361, 173)
        Me.txtMovil.MaxLength = 15
        Me.txtMovil.Name = "txtMovil"
        Me.txtMovil.Size = New System.Drawing.Size(193, 20)
        Me.txtMovil.TabIndex = 28
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(324, 176)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "Móvil"
        '
        'btnValidarRFC
        '
        Me.btnValidarRFC.Location = New System.Drawing.Point(189, 6)
        Me.btnValidarRFC.Name = "btnValidarRFC"
        Me.btnValidarRFC.Size = New System.Drawing.Size(36, 20)
        Me.btnValidarRFC.TabIndex = 2
        Me.btnValidarRFC.UseVisualStyleBackColor = True
        '
        'txtEMail2
        '
        Me.txtEMail2.Location = New System.Drawing.Point(67, 219)
        Me.txtEMail2.MaxLength = 150
        Me.txtEMail2.Name = "txtEMail2"
        Me.txtEMail2.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail2.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 222)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "e-mail"
        '
        'txtEMail1
        '
        Me.txtEMail1.Location = New System.Drawing.Point(67, 196)
        Me.txtEMail1.MaxLength = 150
        Me.txtEMail1.Name = "txtEMail1"
        Me.txtEMail1.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail1.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 199)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "e-mail"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(174, 173)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(135, 20)
        Me.txtTelefono.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(119, 176)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Telefono"
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(67, 173)
        Me.txtCodigoPostal.MaxLength = 5
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.Size = New System.Drawing.Size(46, 20)
        Me.txtCodigoPostal.TabIndex = 24
        Me.txtCodigoPostal.Text = "00000"
        Me.ToolTip1.SetToolTip(Me.txtCodigoPostal, "Digite el Código Postal y presione [F1] para buscar")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 176)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "C.P"
        '
        'txtNoInterior
        '
        Me.txtNoInterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoInterior.Location = New System.Drawing.Point(222, 75)
        Me.txtNoInterior.MaxLength = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoInterior.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(164, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "No. Int."
        '
        'txtNoExterior
        '
        Me.txtNoExterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoExterior.Location = New System.Drawing.Point(64, 75)
        Me.txtNoExterior.MaxLength = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoExterior.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "No. Ext."
        '
        'txtCalle
        '
        Me.txtCalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCalle.Location = New System.Drawing.Point(64, 52)
        Me.txtCalle.MaxLength = 254
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Size = New System.Drawing.Size(487, 20)
        Me.txtCalle.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Calle"
        '
        'txtRFC
        '
        Me.txtRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFC.Location = New System.Drawing.Point(64, 6)
        Me.txtRFC.MaxLength = 15
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(119, 20)
        Me.txtRFC.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "R.F.C."
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(64, 29)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(367, 20)
        Me.txtNombre.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nombre"
        '
        'TabAlertas
        '
        Me.TabAlertas.Controls.Add(Me.btnAgregarAlerta)
        Me.TabAlertas.Controls.Add(Me.dgvAlertasDeCliente)
        Me.TabAlertas.Location = New System.Drawing.Point(4, 22)
        Me.TabAlertas.Name = "TabAlertas"
        Me.TabAlertas.Size = New System.Drawing.Size(884, 452)
        Me.TabAlertas.TabIndex = 2
        Me.TabAlertas.Text = "Alertas"
        Me.TabAlertas.UseVisualStyleBackColor = True
        '
        'btnAgregarAlerta
        '
        Me.btnAgregarAlerta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarAlerta.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarAlerta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarAlerta.Location = New System.Drawing.Point(4, 421)
        Me.btnAgregarAlerta.Name = "btnAgregarAlerta"
        Me.btnAgregarAlerta.Size = New System.Drawing.Size(121, 28)
        Me.btnAgregarAlerta.TabIndex = 42
        Me.btnAgregarAlerta.Text = "Agregar alerta"
        Me.btnAgregarAlerta.UseVisualStyleBackColor = False
        '
        'dgvAlertasDeCliente
        '
        Me.dgvAlertasDeCliente.AllowUserToAddRows = False
        Me.dgvAlertasDeCliente.AllowUserToDeleteRows = False
        Me.dgvAlertasDeCliente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlertasDeCliente.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAlertasDeCliente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlertasDeCliente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Id, Me.Lista, Me.Descripcion, Me.Nivel, Me.Eliminar})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlertasDeCliente.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvAlertasDeCliente.Location = New System.Drawing.Point(4, 3)
        Me.dgvAlertasDeCliente.Name = "dgvAlertasDeCliente"
        Me.dgvAlertasDeCliente.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlertasDeCliente.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvAlertasDeCliente.Size = New System.Drawing.Size(877, 412)
        Me.dgvAlertasDeCliente.TabIndex = 6
        '
        'Id
        '
        Me.Id.HeaderText = "Id"
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Id.Visible = False
        '
        'Lista
        '
        Me.Lista.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Lista.HeaderText = "Categoria"
        Me.Lista.Name = "Lista"
        Me.Lista.ReadOnly = True
        Me.Lista.ToolTipText = "Descripcion de la categoria de la alerta"
        Me.Lista.Width = 77
        '
        'Descripcion
        '
        Me.Descripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.ToolTipText = "Descripcion de la alerta"
        Me.Descripcion.Width = 88
        '
        'Nivel
        '
        Me.Nivel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Nivel.HeaderText = "Nivel"
        Me.Nivel.Name = "Nivel"
        Me.Nivel.ReadOnly = True
        Me.Nivel.ToolTipText = "Nivel de gravedad de la alerta"
        Me.Nivel.Width = 56
        '
        'Eliminar
        '
        Me.Eliminar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Eliminar.HeaderText = "Eliminar"
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.ReadOnly = True
        Me.Eliminar.Text = "Eliminar"
        Me.Eliminar.ToolTipText = "Eliminar la alerta para el cliente"
        Me.Eliminar.Width = 49
        '
        'TabEstadoDeCuenta
        '
        Me.TabEstadoDeCuenta.Controls.Add(Me.btnProcesar)
        Me.TabEstadoDeCuenta.Controls.Add(Me.dtpFechaHasta)
        Me.TabEstadoDeCuenta.Controls.Add(Me.Label28)
        Me.TabEstadoDeCuenta.Controls.Add(Me.dtpFechaDesde)
        Me.TabEstadoDeCuenta.Controls.Add(Me.Label29)
        Me.TabEstadoDeCuenta.Controls.Add(Me.UcEstadoDeCuenta1)
        Me.TabEstadoDeCuenta.Location = New System.Drawing.Point(4, 22)
        Me.TabEstadoDeCuenta.Name = "TabEstadoDeCuenta"
        Me.TabEstadoDeCuenta.Size = New System.Drawing.Size(884, 452)
        Me.TabEstadoDeCuenta.TabIndex = 3
        Me.TabEstadoDeCuenta.Text = "Estado de cuenta"
        Me.TabEstadoDeCuenta.UseVisualStyleBackColor = True
        '
        'btnProcesar
        '
        Me.btnProcesar.Location = New System.Drawing.Point(287, 9)
        Me.btnProcesar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnProcesar.Name = "btnProcesar"
        Me.btnProcesar.Size = New System.Drawing.Size(56, 19)
        Me.btnProcesar.TabIndex = 11
        Me.btnProcesar.Text = "Procesar"
        Me.btnProcesar.UseVisualStyleBackColor = True
        '
        'dtpFechaHasta
        '
        Me.dtpFechaHasta.CustomFormat = "yyyy/MM/dd"
        Me.dtpFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaHasta.Location = New System.Drawing.Point(190, 9)
        Me.dtpFechaHasta.Name = "dtpFechaHasta"
        Me.dtpFechaHasta.Size = New System.Drawing.Size(83, 20)
        Me.dtpFechaHasta.TabIndex = 10
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(148, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 13)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "Hasta"
        '
        'dtpFechaDesde
        '
        Me.dtpFechaDesde.CustomFormat = "yyyy/MM/dd"
        Me.dtpFechaDesde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaDesde.Location = New System.Drawing.Point(47, 9)
        Me.dtpFechaDesde.Name = "dtpFechaDesde"
        Me.dtpFechaDesde.Size = New System.Drawing.Size(83, 20)
        Me.dtpFechaDesde.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 11)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(38, 13)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Desde"
        '
        'UcEstadoDeCuenta1
        '
        Me.UcEstadoDeCuenta1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcEstadoDeCuenta1.Location = New System.Drawing.Point(4, 32)
        Me.UcEstadoDeCuenta1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.UcEstadoDeCuenta1.Name = "UcEstadoDeCuenta1"
        Me.UcEstadoDeCuenta1.Size = New System.Drawing.Size(880, 419)
        Me.UcEstadoDeCuenta1.TabIndex = 0
        '
        'TabFacturas
        '
        Me.TabFacturas.Controls.Add(Me.dgvVentas)
        Me.TabFacturas.Location = New System.Drawing.Point(4, 22)
        Me.TabFacturas.Name = "TabFacturas"
        Me.TabFacturas.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFacturas.Size = New System.Drawing.Size(884, 452)
        Me.TabFacturas.TabIndex = 5
        Me.TabFacturas.Text = "Facturas"
        Me.TabFacturas.UseVisualStyleBackColor = True
        '
        'dgvVentas
        '
        Me.dgvVentas.AllowUserToAddRows = False
        Me.dgvVentas.AllowUserToDeleteRows = False
        Me.dgvVentas.AllowUserToOrderColumns = True
        Me.dgvVentas.AllowUserToResizeRows = False
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvVentas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvVentas.BackgroundColor = System.Drawing.Color.White
        Me.dgvVentas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVentas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Secuencia, Me.cAlmacen, Me.cCaja, Me.cOperacion, Me.cCliente, Me.cNombre, Me.cFecha, Me.cHora, Me.cTotalDeLaVenta, Me.Reimprimir})
        Me.dgvVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVentas.Location = New System.Drawing.Point(3, 3)
        Me.dgvVentas.Name = "dgvVentas"
        Me.dgvVentas.Size = New System.Drawing.Size(878, 446)
        Me.dgvVentas.TabIndex = 2
        '
        'Secuencia
        '
        Me.Secuencia.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Secuencia.HeaderText = "Secuencia"
        Me.Secuencia.Name = "Secuencia"
        Me.Secuencia.ReadOnly = True
        Me.Secuencia.Visible = False
        '
        'cAlmacen
        '
        Me.cAlmacen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cAlmacen.HeaderText = "Almacen"
        Me.cAlmacen.Name = "cAlmacen"
        Me.cAlmacen.ReadOnly = True
        Me.cAlmacen.Visible = False
        '
        'cCaja
        '
        Me.cCaja.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cCaja.HeaderText = "Caja"
        Me.cCaja.Name = "cCaja"
        Me.cCaja.ReadOnly = True
        Me.cCaja.Visible = False
        '
        'cOperacion
        '
        Me.cOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cOperacion.HeaderText = "Operacion"
        Me.cOperacion.MaxInputLength = 50
        Me.cOperacion.Name = "cOperacion"
        Me.cOperacion.ReadOnly = True
        Me.cOperacion.Width = 81
        '
        'cCliente
        '
        Me.cCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cCliente.HeaderText = "Cliente"
        Me.cCliente.MaxInputLength = 254
        Me.cCliente.Name = "cCliente"
        Me.cCliente.ReadOnly = True
        Me.cCliente.ToolTipText = "Numero de cliente"
        Me.cCliente.Width = 64
        '
        'cNombre
        '
        Me.cNombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cNombre.DefaultCellStyle = DataGridViewCellStyle15
        Me.cNombre.HeaderText = "Nombre"
        Me.cNombre.Name = "cNombre"
        Me.cNombre.ReadOnly = True
        Me.cNombre.ToolTipText = "Nombre del cliente"
        Me.cNombre.Width = 69
        '
        'cFecha
        '
        Me.cFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cFecha.HeaderText = "Fecha"
        Me.cFecha.Name = "cFecha"
        Me.cFecha.ToolTipText = "Fecha de venta"
        Me.cFecha.Width = 62
        '
        'cHora
        '
        Me.cHora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cHora.DefaultCellStyle = DataGridViewCellStyle16
        Me.cHora.HeaderText = "Hora"
        Me.cHora.MaxInputLength = 17
        Me.cHora.Name = "cHora"
        Me.cHora.ReadOnly = True
        Me.cHora.ToolTipText = "Hora de venta"
        Me.cHora.Width = 55
        '
        'cTotalDeLaVenta
        '
        Me.cTotalDeLaVenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "C2"
        DataGridViewCellStyle17.NullValue = "0"
        Me.cTotalDeLaVenta.DefaultCellStyle = DataGridViewCellStyle17
        Me.cTotalDeLaVenta.HeaderText = "Total de la venta"
        Me.cTotalDeLaVenta.MaxInputLength = 17
        Me.cTotalDeLaVenta.Name = "cTotalDeLaVenta"
        Me.cTotalDeLaVenta.ReadOnly = True
        Me.cTotalDeLaVenta.ToolTipText = "Total de la venta"
        Me.cTotalDeLaVenta.Width = 78
        '
        'Reimprimir
        '
        Me.Reimprimir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Reimprimir.HeaderText = "Reimprimir"
        Me.Reimprimir.Name = "Reimprimir"
        Me.Reimprimir.Width = 61
        '
        'chkRegistroCancelado
        '
        Me.chkRegistroCancelado.AutoSize = True
        Me.chkRegistroCancelado.Location = New System.Drawing.Point(334, 8)
        Me.chkRegistroCancelado.Name = "chkRegistroCancelado"
        Me.chkRegistroCancelado.Size = New System.Drawing.Size(40, 17)
        Me.chkRegistroCancelado.TabIndex = 4
        Me.chkRegistroCancelado.Text = "No"
        Me.chkRegistroCancelado.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(229, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(99, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Registro cancelado"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(164, 6)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(775, 516)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 11
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevo.Location = New System.Drawing.Point(712, 516)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
        Me.btnNuevo.TabIndex = 10
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(836, 516)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 12
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Location = New System.Drawing.Point(775, 516)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
        Me.btnBorrar.TabIndex = 13
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModificar.Location = New System.Drawing.Point(712, 516)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(62, 62)
        Me.btnModificar.TabIndex = 11
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'txtFechaDeActualizacion
        '
        Me.txtFechaDeActualizacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtFechaDeActualizacion.Enabled = False
        Me.txtFechaDeActualizacion.Location = New System.Drawing.Point(324, 516)
        Me.txtFechaDeActualizacion.MaxLength = 50
        Me.txtFechaDeActualizacion.Name = "txtFechaDeActualizacion"
        Me.txtFechaDeActualizacion.ReadOnly = True
        Me.txtFechaDeActualizacion.Size = New System.Drawing.Size(105, 20)
        Me.txtFechaDeActualizacion.TabIndex = 9
        Me.txtFechaDeActualizacion.TabStop = False
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(201, 518)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(117, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Fecha de actualizacion"
        '
        'txtUsuario
        '
        Me.txtUsuario.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Location = New System.Drawing.Point(88, 516)
        Me.txtUsuario.MaxLength = 50
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.ReadOnly = True
        Me.txtUsuario.Size = New System.Drawing.Size(105, 20)
        Me.txtUsuario.TabIndex = 7
        Me.txtUsuario.TabStop = False
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(11, 518)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Usuario"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'lblMensajeFacturas
        '
        Me.lblMensajeFacturas.AutoSize = True
        Me.lblMensajeFacturas.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajeFacturas.Location = New System.Drawing.Point(300, 32)
        Me.lblMensajeFacturas.Name = "lblMensajeFacturas"
        Me.lblMensajeFacturas.Size = New System.Drawing.Size(141, 13)
        Me.lblMensajeFacturas.TabIndex = 15
        Me.lblMensajeFacturas.Text = "Obteniendo informacion"
        Me.lblMensajeFacturas.Visible = False
        '
        'gbFotoYHuella
        '
        Me.gbFotoYHuella.Controls.Add(Me.pbFotografia)
        Me.gbFotoYHuella.Controls.Add(Me.btnAgregarFotografia)
        Me.gbFotoYHuella.Controls.Add(Me.btnDedoDerecho)
        Me.gbFotoYHuella.Controls.Add(Me.btnImagenDeArchivo)
        Me.gbFotoYHuella.Controls.Add(Me.btnQuitarFotografia)
        Me.gbFotoYHuella.Controls.Add(Me.btnDedoIzquierdo)
        Me.gbFotoYHuella.Controls.Add(Me.pbDedoIzquierdo)
        Me.gbFotoYHuella.Controls.Add(Me.pbDedoDerecho)
        Me.gbFotoYHuella.Enabled = False
        Me.gbFotoYHuella.Location = New System.Drawing.Point(540, 9)
        Me.gbFotoYHuella.Name = "gbFotoYHuella"
        Me.gbFotoYHuella.Size = New System.Drawing.Size(133, 290)
        Me.gbFotoYHuella.TabIndex = 40
        Me.gbFotoYHuella.TabStop = False
        Me.gbFotoYHuella.Text = "Foto y huella digital"
        Me.gbFotoYHuella.Visible = False
        '
        'pbFotografia
        '
        Me.pbFotografia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbFotografia.Location = New System.Drawing.Point(6, 19)
        Me.pbFotografia.Name = "pbFotografia"
        Me.pbFotografia.Size = New System.Drawing.Size(121, 121)
        Me.pbFotografia.TabIndex = 37
        Me.pbFotografia.TabStop = False
        '
        'btnAgregarFotografia
        '
        Me.btnAgregarFotografia.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarFotografia.BackgroundImage = CType(resources.GetObject("btnAgregarFotografia.BackgroundImage"), System.Drawing.Image)
        Me.btnAgregarFotografia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAgregarFotografia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarFotografia.Location = New System.Drawing.Point(11, 143)
        Me.btnAgregarFotografia.Name = "btnAgregarFotografia"
        Me.btnAgregarFotografia.Size = New System.Drawing.Size(32, 32)
        Me.btnAgregarFotografia.TabIndex = 0
        Me.btnAgregarFotografia.UseVisualStyleBackColor = False
        '
        'btnDedoDerecho
        '
        Me.btnDedoDerecho.BackColor = System.Drawing.SystemColors.Control
        Me.btnDedoDerecho.BackgroundImage = CType(resources.GetObject("btnDedoDerecho.BackgroundImage"), System.Drawing.Image)
        Me.btnDedoDerecho.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDedoDerecho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDedoDerecho.Location = New System.Drawing.Point(75, 243)
        Me.btnDedoDerecho.Name = "btnDedoDerecho"
        Me.btnDedoDerecho.Size = New System.Drawing.Size(45, 42)
        Me.btnDedoDerecho.TabIndex = 5
        Me.btnDedoDerecho.Text = "Der."
        Me.btnDedoDerecho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDedoDerecho.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDedoDerecho.UseVisualStyleBackColor = False
        '
        'btnImagenDeArchivo
        '
        Me.btnImagenDeArchivo.BackColor = System.Drawing.SystemColors.Control
        Me.btnImagenDeArchivo.BackgroundImage = CType(resources.GetObject("btnImagenDeArchivo.BackgroundImage"), System.Drawing.Image)
        Me.btnImagenDeArchivo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagenDeArchivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImagenDeArchivo.Location = New System.Drawing.Point(49, 143)
        Me.btnImagenDeArchivo.Name = "btnImagenDeArchivo"
        Me.btnImagenDeArchivo.Size = New System.Drawing.Size(32, 32)
        Me.btnImagenDeArchivo.TabIndex = 1
        Me.btnImagenDeArchivo.UseVisualStyleBackColor = False
        '
        'btnQuitarFotografia
        '
        Me.btnQuitarFotografia.BackColor = System.Drawing.SystemColors.Control
        Me.btnQuitarFotografia.BackgroundImage = CType(resources.GetObject("btnQuitarFotografia.BackgroundImage"), System.Drawing.Image)
        Me.btnQuitarFotografia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnQuitarFotografia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuitarFotografia.Location = New System.Drawing.Point(87, 143)
        Me.btnQuitarFotografia.Name = "btnQuitarFotografia"
        Me.btnQuitarFotografia.Size = New System.Drawing.Size(32, 32)
        Me.btnQuitarFotografia.TabIndex = 2
        Me.btnQuitarFotografia.UseVisualStyleBackColor = False
        '
        'btnDedoIzquierdo
        '
        Me.btnDedoIzquierdo.BackColor = System.Drawing.SystemColors.Control
        Me.btnDedoIzquierdo.BackgroundImage = CType(resources.GetObject("btnDedoIzquierdo.BackgroundImage"), System.Drawing.Image)
        Me.btnDedoIzquierdo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDedoIzquierdo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDedoIzquierdo.Location = New System.Drawing.Point(12, 243)
        Me.btnDedoIzquierdo.Name = "btnDedoIzquierdo"
        Me.btnDedoIzquierdo.Size = New System.Drawing.Size(45, 42)
        Me.btnDedoIzquierdo.TabIndex = 3
        Me.btnDedoIzquierdo.Text = "Izq."
        Me.btnDedoIzquierdo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDedoIzquierdo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDedoIzquierdo.UseVisualStyleBackColor = False
        '
        'pbDedoIzquierdo
        '
        Me.pbDedoIzquierdo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbDedoIzquierdo.Location = New System.Drawing.Point(6, 181)
        Me.pbDedoIzquierdo.Name = "pbDedoIzquierdo"
        Me.pbDedoIzquierdo.Size = New System.Drawing.Size(57, 60)
        Me.pbDedoIzquierdo.TabIndex = 38
        Me.pbDedoIzquierdo.TabStop = False
        '
        'pbDedoDerecho
        '
        Me.pbDedoDerecho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbDedoDerecho.Location = New System.Drawing.Point(69, 181)
        Me.pbDedoDerecho.Name = "pbDedoDerecho"
        Me.pbDedoDerecho.Size = New System.Drawing.Size(57, 60)
        Me.pbDedoDerecho.TabIndex = 39
        Me.pbDedoDerecho.TabStop = False
        '
        'btnEmpresa
        '
        Me.btnEmpresa.Enabled = False
        Me.btnEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmpresa.Location = New System.Drawing.Point(174, 279)
        Me.btnEmpresa.Name = "btnEmpresa"
        Me.btnEmpresa.Size = New System.Drawing.Size(61, 20)
        Me.btnEmpresa.TabIndex = 41
        Me.btnEmpresa.TabStop = False
        Me.btnEmpresa.Text = "Empresa"
        Me.btnEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa.UseVisualStyleBackColor = True
        Me.btnEmpresa.Visible = False
        '
        'btnLimpiarEmpresa
        '
        Me.btnLimpiarEmpresa.Enabled = False
        Me.btnLimpiarEmpresa.Location = New System.Drawing.Point(701, 280)
        Me.btnLimpiarEmpresa.Name = "btnLimpiarEmpresa"
        Me.btnLimpiarEmpresa.Size = New System.Drawing.Size(25, 21)
        Me.btnLimpiarEmpresa.TabIndex = 43
        Me.btnLimpiarEmpresa.TabStop = False
        Me.btnLimpiarEmpresa.UseVisualStyleBackColor = True
        Me.btnLimpiarEmpresa.Visible = False
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.Enabled = False
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(238, 280)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(460, 21)
        Me.cmbEmpresa.TabIndex = 42
        Me.cmbEmpresa.TabStop = False
        Me.cmbEmpresa.Visible = False
        '
        'lblPuntosAcumulados
        '
        Me.lblPuntosAcumulados.AutoSize = True
        Me.lblPuntosAcumulados.ForeColor = System.Drawing.Color.Blue
        Me.lblPuntosAcumulados.Location = New System.Drawing.Point(363, 283)
        Me.lblPuntosAcumulados.Name = "lblPuntosAcumulados"
        Me.lblPuntosAcumulados.Size = New System.Drawing.Size(104, 13)
        Me.lblPuntosAcumulados.TabIndex = 44
        Me.lblPuntosAcumulados.Text = "Puntos Acumulados:"
        Me.lblPuntosAcumulados.Visible = False
        '
        'txtPuntosAcumulados
        '
        Me.txtPuntosAcumulados.Enabled = False
        Me.txtPuntosAcumulados.Location = New System.Drawing.Point(470, 280)
        Me.txtPuntosAcumulados.Name = "txtPuntosAcumulados"
        Me.txtPuntosAcumulados.ReadOnly = True
        Me.txtPuntosAcumulados.Size = New System.Drawing.Size(68, 20)
        Me.txtPuntosAcumulados.TabIndex = 45
        Me.txtPuntosAcumulados.TabStop = False
        Me.txtPuntosAcumulados.Text = "0"
        Me.txtPuntosAcumulados.Visible = False
        '
        'txtRegimenDeCapital
        '
        Me.txtRegimenDeCapital.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimenDeCapital.Location = New System.Drawing.Point(432, 29)
        Me.txtRegimenDeCapital.MaxLength = 30
        Me.txtRegimenDeCapital.Name = "txtRegimenDeCapital"
        Me.txtRegimenDeCapital.Size = New System.Drawing.Size(119, 20)
        Me.txtRegimenDeCapital.TabIndex = 5
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(435, 13)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(117, 13)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "Régimen de Capital"
        '
        'ucClientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TabClientes)
        Me.Controls.Add(Me.lblPuntosAcumulados)
        Me.Controls.Add(Me.txtPuntosAcumulados)
        Me.Controls.Add(Me.lblMensajeFacturas)
        Me.Controls.Add(Me.txtFechaDeActualizacion)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.chkRegistroCancelado)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.gbFotoYHuella)
        Me.Controls.Add(Me.btnEmpresa)
        Me.Controls.Add(Me.btnLimpiarEmpresa)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.Name = "ucClientes"
        Me.Size = New System.Drawing.Size(901, 581)
        Me.TabClientes.ResumeLayout(False)
        Me.TabDatosPersonales.ResumeLayout(False)
        Me.TabDatosPersonales.PerformLayout()
        CType(Me.pbConstanciaSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAddendas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbPuntos.ResumeLayout(False)
        Me.gbPuntos.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvCuentasBancarias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabAlertas.ResumeLayout(False)
        CType(Me.dgvAlertasDeCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEstadoDeCuenta.ResumeLayout(False)
        Me.TabEstadoDeCuenta.PerformLayout()
        Me.TabFacturas.ResumeLayout(False)
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFotoYHuella.ResumeLayout(False)
        CType(Me.pbFotografia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDedoIzquierdo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDedoDerecho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents dgvRegistro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvClaveDeBanco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBanco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvRFC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDocumento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBorrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnAgregarAlerta As System.Windows.Forms.Button
    Friend WithEvents dgvAlertasDeCliente As System.Windows.Forms.DataGridView
    Friend WithEvents Id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nivel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Eliminar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabFacturas As System.Windows.Forms.TabPage
    Friend WithEvents Secuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cHora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTotalDeLaVenta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Reimprimir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents lblMensajeFacturas As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbFotoYHuella As System.Windows.Forms.GroupBox
    Friend WithEvents btnAgregarFotografia As System.Windows.Forms.Button
    Friend WithEvents btnDedoDerecho As System.Windows.Forms.Button
    Friend WithEvents btnImagenDeArchivo As System.Windows.Forms.Button
    Friend WithEvents btnQuitarFotografia As System.Windows.Forms.Button
    Friend WithEvents btnDedoIzquierdo As System.Windows.Forms.Button
End Class
