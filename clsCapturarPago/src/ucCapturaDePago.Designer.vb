Partial Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCapturaDePago))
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
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnRegistrar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtCambio = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTotalDelPago = New System.Windows.Forms.TextBox()
        Me.gbTotalAPagar = New System.Windows.Forms.GroupBox()
        Me.txtMoneda = New System.Windows.Forms.TextBox()
        Me.lblTotalEnPuntos = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTotalEnPuntos = New System.Windows.Forms.TextBox()
        Me.txtTotalAPagar = New System.Windows.Forms.TextBox()
        Me.lblVentaACredito = New System.Windows.Forms.Label()
        Me.TabFormasDePago = New C1.Win.C1Command.C1DockingTab()
        Me.tabMonedaNacional = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFormaDePago01 = New System.Windows.Forms.TextBox()
        Me.txtImporteMN = New System.Windows.Forms.TextBox()
        Me.tabVales = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtFormaDePago08 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPorcentajePorVales = New System.Windows.Forms.TextBox()
        Me.txtValorAceptado = New System.Windows.Forms.TextBox()
        Me.txtImporteEnVales = New System.Windows.Forms.TextBox()
        Me.txtComisionPorVales = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabMonedaExtranjera = New C1.Win.C1Command.C1DockingTabPage()
        Me.btnBorrarME = New System.Windows.Forms.Button()
        Me.txtSumaME = New System.Windows.Forms.TextBox()
        Me.btnIrME = New System.Windows.Forms.Button()
        Me.dgvFormaDePagoME = New System.Windows.Forms.DataGridView()
        Me.dgvMoneda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNombreDeMoneda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTipoDeCambio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvValorMXN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrarTDM = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtFormaDePago01ME = New System.Windows.Forms.TextBox()
        Me.txtTipoDeMoneda = New System.Windows.Forms.TextBox()
        Me.txtValorDeCambio = New System.Windows.Forms.TextBox()
        Me.txtTotalME = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtImporteME = New System.Windows.Forms.TextBox()
        Me.cboTiposDeMoneda = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tabDocumentos = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblValorDeCompra = New System.Windows.Forms.Label()
        Me.txtValorDeCompraD = New System.Windows.Forms.TextBox()
        Me.txtTipoDeMonedaD = New System.Windows.Forms.TextBox()
        Me.cboTiposDeMonedaD = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pbNumeroDeCuentaR = New System.Windows.Forms.PictureBox()
        Me.cboCuentaEmisora = New System.Windows.Forms.ComboBox()
        Me.cboCuentaReceptora = New System.Windows.Forms.ComboBox()
        Me.pbInstitucionFinanciera = New System.Windows.Forms.PictureBox()
        Me.pbNotasDeCredito = New System.Windows.Forms.PictureBox()
        Me.pbNumeroDeCuenta = New System.Windows.Forms.PictureBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pbOperacion = New System.Windows.Forms.PictureBox()
        Me.pbLeerCEP = New System.Windows.Forms.PictureBox()
        Me.pbSPEI = New System.Windows.Forms.PictureBox()
        Me.btnLeerCEP = New System.Windows.Forms.Button()
        Me.btnSPEI = New System.Windows.Forms.Button()
        Me.pbTipoCadenaPago = New System.Windows.Forms.PictureBox()
        Me.btnBorrarTipoCadenaPago = New System.Windows.Forms.Button()
        Me.lblTipoCadenaPago = New System.Windows.Forms.Label()
        Me.cboTipoCadenaPago = New System.Windows.Forms.ComboBox()
        Me.pbFormaDePago = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumeroDeDocumento = New System.Windows.Forms.TextBox()
        Me.btnLimpiarFormaDePago = New System.Windows.Forms.Button()
        Me.btnLimpiarInstReceptora = New System.Windows.Forms.Button()
        Me.cboInstReceptora = New System.Windows.Forms.ComboBox()
        Me.lblCuentaReceptora = New System.Windows.Forms.Label()
        Me.btnInstitucion = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cboFormaDePago = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dgvDocumentos = New System.Windows.Forms.DataGridView()
        Me.dgvFechaOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvHoraOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvClaveSPEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTipoCadenaPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCertPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCadPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSelloPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDescFormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNumDeInst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvInstitucion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNombreEmisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRFCEmisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTipoDeCuentaEmisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCuentaEmisora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNumInstReceptora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvInstitucionReceptora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNombreReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRFCReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTipoDeCuentaReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCuentaReceptora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvConceptoReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvIVAReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvValor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvMonedaD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTDCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvValorConvertido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvReqValLoc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnIr = New System.Windows.Forms.Button()
        Me.txtValorDeDocumento = New System.Windows.Forms.TextBox()
        Me.btnBuscarNDC = New System.Windows.Forms.Button()
        Me.btnLimpiarInstEmisora = New System.Windows.Forms.Button()
        Me.cboInstEmisora = New System.Windows.Forms.ComboBox()
        Me.lblEmisor = New System.Windows.Forms.Label()
        Me.lblReceptor = New System.Windows.Forms.Label()
        Me.tabCreditoLocal = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.dtpAPartirDe = New System.Windows.Forms.DateTimePicker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtFechaPI = New System.Windows.Forms.TextBox()
        Me.txtPagoUno = New System.Windows.Forms.TextBox()
        Me.txtPagoInicial = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgvPagos = New System.Windows.Forms.DataGridView()
        Me.dgvPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFechaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvValorDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtPeriodoDeTiempo = New System.Windows.Forms.TextBox()
        Me.rtbObservaciones = New System.Windows.Forms.RichTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboPeriodosDeTiempo = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.nudNumeroDePagos = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSaldoACredito = New System.Windows.Forms.TextBox()
        Me.lblPagoInicial = New System.Windows.Forms.Label()
        Me.tabPuntos = New C1.Win.C1Command.C1DockingTabPage()
        Me.gbPuntos = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSaldoEnPuntos = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtPuntosRequeridos = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtPuntosAcumulados = New System.Windows.Forms.TextBox()
        Me.tabACuentaDeTerceros = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblPersonaFMACT = New System.Windows.Forms.Label()
        Me.txtRegimenFiscalACT = New System.Windows.Forms.TextBox()
        Me.btnBuscarRegimenACT = New System.Windows.Forms.Button()
        Me.txtRegimenACT = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.pbAyudaCPACT = New System.Windows.Forms.PictureBox()
        Me.btnValidarRFCACT = New System.Windows.Forms.Button()
        Me.txtCodigoPostalACT = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtRFCACT = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtNombreACT = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtAcumuladoDeNDC = New System.Windows.Forms.TextBox()
        Me.txtSumaDocME = New System.Windows.Forms.TextBox()
        Me.txtSumaDeNotasDeCredito = New System.Windows.Forms.TextBox()
        Me.cboMetodoDePago = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.dtpFechaDePago = New System.Windows.Forms.DateTimePicker()
        Me.dtpHoraDePago = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaYHoraDelPago = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.cboExportacion = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboPeriodicidad = New System.Windows.Forms.ComboBox()
        Me.lblPeriodicidad = New System.Windows.Forms.Label()
        Me.cboMeses = New System.Windows.Forms.ComboBox()
        Me.lblMeses = New System.Windows.Forms.Label()
        Me.txtSumaDocMN = New System.Windows.Forms.TextBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbTotalAPagar.SuspendLayout()
        CType(Me.TabFormasDePago, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFormasDePago.SuspendLayout()
        Me.tabMonedaNacional.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabVales.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabMonedaExtranjera.SuspendLayout()
        CType(Me.dgvFormaDePagoME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDocumentos.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.pbNumeroDeCuentaR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInstitucionFinanciera, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNotasDeCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNumeroDeCuenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOperacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLeerCEP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSPEI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTipoCadenaPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFormaDePago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCreditoLocal.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumeroDePagos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPuntos.SuspendLayout()
        Me.gbPuntos.SuspendLayout()
        Me.tabACuentaDeTerceros.SuspendLayout()
        CType(Me.pbAyudaCPACT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRegistrar
        '
        Me.btnRegistrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegistrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnRegistrar.Enabled = False
        Me.btnRegistrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistrar.Location = New System.Drawing.Point(826, 425)
        Me.btnRegistrar.Name = "btnRegistrar"
        Me.btnRegistrar.Size = New System.Drawing.Size(62, 73)
        Me.btnRegistrar.TabIndex = 8
        Me.btnRegistrar.Text = "&Registrar"
        Me.btnRegistrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegistrar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtCambio)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(326, 425)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(321, 73)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SU CAMBIO"
        '
        'txtCambio
        '
        Me.txtCambio.BackColor = System.Drawing.SystemColors.Window
        Me.txtCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCambio.ForeColor = System.Drawing.Color.Blue
        Me.txtCambio.Location = New System.Drawing.Point(7, gd_RRFC)
        Me.txtCambio.Name = "txtCambio"
        Me.txtCambio.ReadOnly = True
        Me.txtCambio.Size = New System.Drawing.Size(309, 44)
        Me.txtCambio.TabIndex = 0
        Me.txtCambio.TabStop = False
        Me.txtCambio.Text = "0.00"
        Me.txtCambio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTotalDelPago)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 425)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 73)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "TOTAL DEL PAGO"
        '
        'txtTotalDelPago
        '
        Me.txtTotalDelPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalDelPago.ForeColor = System.Drawing.Color.Blue
        Me.txtTotalDelPago.Location = New System.Drawing.Point(7, gd_RRFC)
        Me.txtTotalDelPago.Name = "txtTotalDelPago"
        Me.txtTotalDelPago.ReadOnly = True
        Me.txtTotalDelPago.Size = New System.Drawing.Size(309, 44)
        Me.txtTotalDelPago.TabIndex = 0
        Me.txtTotalDelPago.TabStop = False
        Me.txtTotalDelPago.Text = "0.00"
        Me.txtTotalDelPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gbTotalAPagar
        '
        Me.gbTotalAPagar.Controls.Add(Me.txtMoneda)
        Me.gbTotalAPagar.Controls.Add(Me.lblTotalEnPuntos)
        Me.gbTotalAPagar.Controls.Add(Me.Label1)
        Me.gbTotalAPagar.Controls.Add(Me.txtTotalEnPuntos)
        Me.gbTotalAPagar.Controls.Add(Me.txtTotalAPagar)
        Me.gbTotalAPagar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbTotalAPagar.Location = New System.Drawing.Point(3, 3)
        Me.gbTotalAPagar.Name = "gbTotalAPagar"
        Me.gbTotalAPagar.Size = New System.Drawing.Size(668, 64)
        Me.gbTotalAPagar.TabIndex = 0
        Me.gbTotalAPagar.TabStop = False
        Me.gbTotalAPagar.Text = "TOTAL A PAGAR:"
        '
        'txtMoneda
        '
        Me.txtMoneda.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoneda.ForeColor = System.Drawing.Color.Blue
        Me.txtMoneda.Location = New System.Drawing.Point(582, gd_ENombre)
        Me.txtMoneda.Name = "txtMoneda"
        Me.txtMoneda.ReadOnly = True
        Me.txtMoneda.Size = New System.Drawing.Size(80, 44)
        Me.txtMoneda.TabIndex = 5
        Me.txtMoneda.TabStop = False
        Me.txtMoneda.Text = "MXN"
        Me.txtMoneda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalEnPuntos
        '
        Me.lblTotalEnPuntos.AutoSize = True
        Me.lblTotalEnPuntos.Location = New System.Drawing.Point(6, gd_ReqValLoc)
        Me.lblTotalEnPuntos.Name = "lblTotalEnPuntos"
        Me.lblTotalEnPuntos.Size = New System.Drawing.Size(81, gd_ERFC)
        Me.lblTotalEnPuntos.TabIndex = 1
        Me.lblTotalEnPuntos.Text = "Total en puntos"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(302, gd_ReqValLoc)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, gd_ERFC)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Total a pagar"
        '
        'txtTotalEnPuntos
        '
        Me.txtTotalEnPuntos.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalEnPuntos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTotalEnPuntos.Location = New System.Drawing.Point(93, gd_RNomInst)
        Me.txtTotalEnPuntos.Name = "txtTotalEnPuntos"
        Me.txtTotalEnPuntos.ReadOnly = True
        Me.txtTotalEnPuntos.Size = New System.Drawing.Size(187, 35)
        Me.txtTotalEnPuntos.TabIndex = 2
        Me.txtTotalEnPuntos.TabStop = False
        Me.txtTotalEnPuntos.Text = "0.00"
        Me.txtTotalEnPuntos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAPagar
        '
        Me.txtTotalAPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAPagar.ForeColor = System.Drawing.Color.Blue
        Me.txtTotalAPagar.Location = New System.Drawing.Point(378, gd_ENombre)
        Me.txtTotalAPagar.Name = "txtTotalAPagar"
        Me.txtTotalAPagar.ReadOnly = True
        Me.txtTotalAPagar.Size = New System.Drawing.Size(205, 44)
        Me.txtTotalAPagar.TabIndex = 4
        Me.txtTotalAPagar.TabStop = False
        Me.txtTotalAPagar.Text = "0.00"
        Me.txtTotalAPagar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVentaACredito
        '
        Me.lblVentaACredito.AutoSize = True
        Me.lblVentaACredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVentaACredito.ForeColor = System.Drawing.Color.Red
        Me.lblVentaACredito.Location = New System.Drawing.Point(677, 3)
        Me.lblVentaACredito.Name = "lblVentaACredito"
        Me.lblVentaACredito.Size = New System.Drawing.Size(168, gd_RTpoDeCta)
        Me.lblVentaACredito.TabIndex = 0
        Me.lblVentaACredito.Text = "VENTA A CRÉDITO"
        Me.lblVentaACredito.Visible = False
        '
        'TabFormasDePago
        '
        Me.TabFormasDePago.Controls.Add(Me.tabMonedaNacional)
        Me.TabFormasDePago.Controls.Add(Me.tabVales)
        Me.TabFormasDePago.Controls.Add(Me.tabMonedaExtranjera)
        Me.TabFormasDePago.Controls.Add(Me.tabDocumentos)
        Me.TabFormasDePago.Controls.Add(Me.tabCreditoLocal)
        Me.TabFormasDePago.Controls.Add(Me.tabPuntos)
        Me.TabFormasDePago.Controls.Add(Me.tabACuentaDeTerceros)
        Me.TabFormasDePago.Indent = 0
        Me.TabFormasDePago.Location = New System.Drawing.Point(3, 123)
        Me.TabFormasDePago.Name = "TabFormasDePago"
        Me.TabFormasDePago.SelectedTabBold = True
        Me.TabFormasDePago.Size = New System.Drawing.Size(883, 296)
        Me.TabFormasDePago.TabIndex = 5
        Me.TabFormasDePago.TabStyle = CType(7, C1.Win.C1Command.TabStyleEnum)
        Me.TabFormasDePago.VisualStyle = CType(2, C1.Win.C1Command.VisualStyle)
        Me.TabFormasDePago.VisualStyleBase = CType(2, C1.Win.C1Command.VisualStyle)
        '
        'tabMonedaNacional
        '
        Me.tabMonedaNacional.Controls.Add(Me.GroupBox2)
        Me.tabMonedaNacional.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabMonedaNacional.Name = "tabMonedaNacional"
        Me.tabMonedaNacional.Size = New System.Drawing.Size(881, 271)
        Me.tabMonedaNacional.TabIndex = 0
        Me.tabMonedaNacional.Text = "Moneda Nacional"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFormaDePago01)
        Me.GroupBox2.Controls.Add(Me.txtImporteMN)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(710, 61)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "IMPORTE"
        '
        'txtFormaDePago01
        '
        Me.txtFormaDePago01.BackColor = System.Drawing.Color.Yellow
        Me.txtFormaDePago01.Location = New System.Drawing.Point(419, gd_Borrar)
        Me.txtFormaDePago01.Name = "txtFormaDePago01"
        Me.txtFormaDePago01.ReadOnly = True
        Me.txtFormaDePago01.Size = New System.Drawing.Size(gd_RNombre, gd_RTpoDeCta)
        Me.txtFormaDePago01.TabIndex = 0
        Me.txtFormaDePago01.TabStop = False
        Me.txtFormaDePago01.Text = "01"
        Me.txtFormaDePago01.Visible = False
        '
        'txtImporteMN
        '
        Me.txtImporteMN.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporteMN.ForeColor = System.Drawing.Color.Blue
        Me.txtImporteMN.Location = New System.Drawing.Point(443, gd_ENomInst)
        Me.txtImporteMN.MaxLength = gd_ENombre
        Me.txtImporteMN.Name = "txtImporteMN"
        Me.txtImporteMN.Size = New System.Drawing.Size(261, 44)
        Me.txtImporteMN.TabIndex = 1
        Me.txtImporteMN.Text = "0.00"
        Me.txtImporteMN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabVales
        '
        Me.tabVales.Controls.Add(Me.GroupBox4)
        Me.tabVales.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabVales.Name = "tabVales"
        Me.tabVales.Size = New System.Drawing.Size(881, 271)
        Me.tabVales.TabIndex = 1
        Me.tabVales.Text = "Vales"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtFormaDePago08)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtPorcentajePorVales)
        Me.GroupBox4.Controls.Add(Me.txtValorAceptado)
        Me.GroupBox4.Controls.Add(Me.txtImporteEnVales)
        Me.GroupBox4.Controls.Add(Me.txtComisionPorVales)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(705, 99)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "VALES DE DESPENSA"
        '
        'txtFormaDePago08
        '
        Me.txtFormaDePago08.BackColor = System.Drawing.Color.Yellow
        Me.txtFormaDePago08.Location = New System.Drawing.Point(120, gd_Borrar)
        Me.txtFormaDePago08.Name = "txtFormaDePago08"
        Me.txtFormaDePago08.ReadOnly = True
        Me.txtFormaDePago08.Size = New System.Drawing.Size(gd_RCuenta, gd_RTpoDeCta)
        Me.txtFormaDePago08.TabIndex = gd_RRFC
        Me.txtFormaDePago08.TabStop = False
        Me.txtFormaDePago08.Text = "08"
        Me.txtFormaDePago08.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(269, 32)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, gd_ERFC)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Valor Aceptado"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(474, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, gd_ERFC)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Comisión por pago con vales"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(72, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, gd_ERFC)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Importe"
        '
        'txtPorcentajePorVales
        '
        Me.txtPorcentajePorVales.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorcentajePorVales.ForeColor = System.Drawing.Color.Blue
        Me.txtPorcentajePorVales.Location = New System.Drawing.Point(379, 49)
        Me.txtPorcentajePorVales.MaxLength = 5
        Me.txtPorcentajePorVales.Name = "txtPorcentajePorVales"
        Me.txtPorcentajePorVales.Size = New System.Drawing.Size(89, 44)
        Me.txtPorcentajePorVales.TabIndex = 7
        Me.txtPorcentajePorVales.Text = "0.00"
        Me.txtPorcentajePorVales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorAceptado
        '
        Me.txtValorAceptado.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorAceptado.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtValorAceptado.Location = New System.Drawing.Point(206, 49)
        Me.txtValorAceptado.Name = "txtValorAceptado"
        Me.txtValorAceptado.ReadOnly = True
        Me.txtValorAceptado.Size = New System.Drawing.Size(167, 44)
        Me.txtValorAceptado.TabIndex = 3
        Me.txtValorAceptado.TabStop = False
        Me.txtValorAceptado.Text = "0.00"
        Me.txtValorAceptado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtImporteEnVales
        '
        Me.txtImporteEnVales.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporteEnVales.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtImporteEnVales.Location = New System.Drawing.Point(33, 49)
        Me.txtImporteEnVales.MaxLength = gd_ENombre
        Me.txtImporteEnVales.Name = "txtImporteEnVales"
        Me.txtImporteEnVales.Size = New System.Drawing.Size(167, 44)
        Me.txtImporteEnVales.TabIndex = 1
        Me.txtImporteEnVales.Text = "0.00"
        Me.txtImporteEnVales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtComisionPorVales
        '
        Me.txtComisionPorVales.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComisionPorVales.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComisionPorVales.Location = New System.Drawing.Point(522, 49)
        Me.txtComisionPorVales.Name = "txtComisionPorVales"
        Me.txtComisionPorVales.ReadOnly = True
        Me.txtComisionPorVales.Size = New System.Drawing.Size(167, 44)
        Me.txtComisionPorVales.TabIndex = 9
        Me.txtComisionPorVales.TabStop = False
        Me.txtComisionPorVales.Text = "0.00"
        Me.txtComisionPorVales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(463, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 41)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "%"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(544, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, gd_ERFC)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "---------------------------------------------"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(382, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, gd_ERFC)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "---------------------------------------------"
        '
        'tabMonedaExtranjera
        '
        Me.tabMonedaExtranjera.Controls.Add(Me.btnBorrarME)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtSumaME)
        Me.tabMonedaExtranjera.Controls.Add(Me.btnIrME)
        Me.tabMonedaExtranjera.Controls.Add(Me.dgvFormaDePagoME)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtFormaDePago01ME)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtTipoDeMoneda)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtValorDeCambio)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtTotalME)
        Me.tabMonedaExtranjera.Controls.Add(Me.Label9)
        Me.tabMonedaExtranjera.Controls.Add(Me.txtImporteME)
        Me.tabMonedaExtranjera.Controls.Add(Me.cboTiposDeMoneda)
        Me.tabMonedaExtranjera.Controls.Add(Me.Label8)
        Me.tabMonedaExtranjera.Controls.Add(Me.Label10)
        Me.tabMonedaExtranjera.Controls.Add(Me.Label11)
        Me.tabMonedaExtranjera.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabMonedaExtranjera.Name = "tabMonedaExtranjera"
        Me.tabMonedaExtranjera.Size = New System.Drawing.Size(881, 271)
        Me.tabMonedaExtranjera.TabIndex = 2
        Me.tabMonedaExtranjera.Text = "Moneda Extranjera"
        '
        'btnBorrarME
        '
        Me.btnBorrarME.Location = New System.Drawing.Point(708, 5)
        Me.btnBorrarME.Name = "btnBorrarME"
        Me.btnBorrarME.Size = New System.Drawing.Size(36, gd_RIVA)
        Me.btnBorrarME.TabIndex = 3
        Me.btnBorrarME.UseVisualStyleBackColor = True
        '
        'txtSumaME
        '
        Me.txtSumaME.BackColor = System.Drawing.Color.Yellow
        Me.txtSumaME.Location = New System.Drawing.Point(719, 37)
        Me.txtSumaME.Name = "txtSumaME"
        Me.txtSumaME.ReadOnly = True
        Me.txtSumaME.Size = New System.Drawing.Size(116, gd_RTpoDeCta)
        Me.txtSumaME.TabIndex = gd_ENombre
        Me.txtSumaME.TabStop = False
        Me.txtSumaME.Text = "0.00"
        Me.txtSumaME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumaME.Visible = False
        '
        'btnIrME
        '
        Me.btnIrME.Image = CType(resources.GetObject("btnIrME.Image"), System.Drawing.Image)
        Me.btnIrME.Location = New System.Drawing.Point(669, 32)
        Me.btnIrME.Name = "btnIrME"
        Me.btnIrME.Size = New System.Drawing.Size(33, 33)
        Me.btnIrME.TabIndex = gd_ENomInst
        Me.btnIrME.UseVisualStyleBackColor = True
        '
        'dgvFormaDePagoME
        '
        Me.dgvFormaDePagoME.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvFormaDePagoME.AllowUserToAddRows = False
        Me.dgvFormaDePagoME.AllowUserToDeleteRows = False
        Me.dgvFormaDePagoME.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvFormaDePagoME.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFormaDePagoME.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFormaDePagoME.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvFormaDePagoME.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFormaDePagoME.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvMoneda, Me.dgvNombreDeMoneda, Me.dgvImporte, Me.dgvTipoDeCambio, Me.dgvValorMXN, Me.dgvBorrarTDM})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFormaDePagoME.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvFormaDePagoME.Location = New System.Drawing.Point(5, 71)
        Me.dgvFormaDePagoME.MultiSelect = False
        Me.dgvFormaDePagoME.Name = "dgvFormaDePagoME"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFormaDePagoME.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvFormaDePagoME.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFormaDePagoME.Size = New System.Drawing.Size(860, 197)
        Me.dgvFormaDePagoME.TabIndex = gd_ERFC
        '
        'dgvMoneda
        '
        Me.dgvMoneda.HeaderText = "Moneda"
        Me.dgvMoneda.Name = "dgvMoneda"
        Me.dgvMoneda.Visible = False
        Me.dgvMoneda.Width = 190
        '
        'dgvNombreDeMoneda
        '
        Me.dgvNombreDeMoneda.HeaderText = "Nombre de Moneda"
        Me.dgvNombreDeMoneda.Name = "dgvNombreDeMoneda"
        Me.dgvNombreDeMoneda.ReadOnly = True
        Me.dgvNombreDeMoneda.Width = 250
        '
        'dgvImporte
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.dgvImporte.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvImporte.HeaderText = "Importe"
        Me.dgvImporte.Name = "dgvImporte"
        Me.dgvImporte.ReadOnly = True
        Me.dgvImporte.Width = 150
        '
        'dgvTipoDeCambio
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.dgvTipoDeCambio.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvTipoDeCambio.HeaderText = "T. de C."
        Me.dgvTipoDeCambio.Name = "dgvTipoDeCambio"
        Me.dgvTipoDeCambio.ReadOnly = True
        '
        'dgvValorMXN
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "C2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.dgvValorMXN.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvValorMXN.HeaderText = "Valor MXN"
        Me.dgvValorMXN.Name = "dgvValorMXN"
        Me.dgvValorMXN.ReadOnly = True
        Me.dgvValorMXN.Width = 150
        '
        'dgvBorrarTDM
        '
        Me.dgvBorrarTDM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrarTDM.HeaderText = "Borrar"
        Me.dgvBorrarTDM.Name = "dgvBorrarTDM"
        Me.dgvBorrarTDM.Width = 41
        '
        'txtFormaDePago01ME
        '
        Me.txtFormaDePago01ME.BackColor = System.Drawing.Color.Yellow
        Me.txtFormaDePago01ME.Location = New System.Drawing.Point(189, 39)
        Me.txtFormaDePago01ME.Name = "txtFormaDePago01ME"
        Me.txtFormaDePago01ME.ReadOnly = True
        Me.txtFormaDePago01ME.Size = New System.Drawing.Size(gd_RNombre, gd_RTpoDeCta)
        Me.txtFormaDePago01ME.TabIndex = 5
        Me.txtFormaDePago01ME.TabStop = False
        Me.txtFormaDePago01ME.Text = "01"
        Me.txtFormaDePago01ME.Visible = False
        '
        'txtTipoDeMoneda
        '
        Me.txtTipoDeMoneda.BackColor = System.Drawing.Color.Yellow
        Me.txtTipoDeMoneda.Location = New System.Drawing.Point(102, 6)
        Me.txtTipoDeMoneda.Name = "txtTipoDeMoneda"
        Me.txtTipoDeMoneda.ReadOnly = True
        Me.txtTipoDeMoneda.Size = New System.Drawing.Size(gd_RValor, gd_RTpoDeCta)
        Me.txtTipoDeMoneda.TabIndex = 1
        Me.txtTipoDeMoneda.TabStop = False
        Me.txtTipoDeMoneda.Visible = False
        '
        'txtValorDeCambio
        '
        Me.txtValorDeCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDeCambio.ForeColor = System.Drawing.Color.Blue
        Me.txtValorDeCambio.Location = New System.Drawing.Point(414, 33)
        Me.txtValorDeCambio.Name = "txtValorDeCambio"
        Me.txtValorDeCambio.ReadOnly = True
        Me.txtValorDeCambio.Size = New System.Drawing.Size(119, gd_TipoDeCambio)
        Me.txtValorDeCambio.TabIndex = 8
        Me.txtValorDeCambio.TabStop = False
        Me.txtValorDeCambio.Text = "0.0000"
        Me.txtValorDeCambio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalME
        '
        Me.txtTotalME.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalME.ForeColor = System.Drawing.Color.Blue
        Me.txtTotalME.Location = New System.Drawing.Point(554, 33)
        Me.txtTotalME.Name = "txtTotalME"
        Me.txtTotalME.ReadOnly = True
        Me.txtTotalME.Size = New System.Drawing.Size(109, gd_TipoDeCambio)
        Me.txtTotalME.TabIndex = gd_ENumInst
        Me.txtTotalME.TabStop = False
        Me.txtTotalME.Text = "0.00"
        Me.txtTotalME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(213, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, gd_ERFC)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Importe"
        '
        'txtImporteME
        '
        Me.txtImporteME.Enabled = False
        Me.txtImporteME.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporteME.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtImporteME.Location = New System.Drawing.Point(261, 34)
        Me.txtImporteME.MaxLength = gd_ENombre
        Me.txtImporteME.Name = "txtImporteME"
        Me.txtImporteME.Size = New System.Drawing.Size(129, gd_TipoDeCambio)
        Me.txtImporteME.TabIndex = 6
        Me.txtImporteME.Text = "0.00"
        Me.txtImporteME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboTiposDeMoneda
        '
        Me.cboTiposDeMoneda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTiposDeMoneda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTiposDeMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTiposDeMoneda.FormattingEnabled = True
        Me.cboTiposDeMoneda.Location = New System.Drawing.Point(102, 6)
        Me.cboTiposDeMoneda.Name = "cboTiposDeMoneda"
        Me.cboTiposDeMoneda.Size = New System.Drawing.Size(600, gd_RCuenta)
        Me.cboTiposDeMoneda.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(gd_ENombre, gd_ENumInst)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, gd_ERFC)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Tipo de moneda"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(392, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_TipoDeCambio)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "X"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(534, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_TipoDeCambio)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "="
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabDocumentos
        '
        Me.tabDocumentos.Controls.Add(Me.GroupBox5)
        Me.tabDocumentos.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabDocumentos.Name = "tabDocumentos"
        Me.tabDocumentos.Size = New System.Drawing.Size(881, 271)
        Me.tabDocumentos.TabIndex = 3
        Me.tabDocumentos.Text = "Documentos"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblValorDeCompra)
        Me.GroupBox5.Controls.Add(Me.txtValorDeCompraD)
        Me.GroupBox5.Controls.Add(Me.txtTipoDeMonedaD)
        Me.GroupBox5.Controls.Add(Me.cboTiposDeMonedaD)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.pbNumeroDeCuentaR)
        Me.GroupBox5.Controls.Add(Me.cboCuentaEmisora)
        Me.GroupBox5.Controls.Add(Me.cboCuentaReceptora)
        Me.GroupBox5.Controls.Add(Me.pbInstitucionFinanciera)
        Me.GroupBox5.Controls.Add(Me.pbNotasDeCredito)
        Me.GroupBox5.Controls.Add(Me.pbNumeroDeCuenta)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.pbOperacion)
        Me.GroupBox5.Controls.Add(Me.pbLeerCEP)
        Me.GroupBox5.Controls.Add(Me.pbSPEI)
        Me.GroupBox5.Controls.Add(Me.btnLeerCEP)
        Me.GroupBox5.Controls.Add(Me.btnSPEI)
        Me.GroupBox5.Controls.Add(Me.pbTipoCadenaPago)
        Me.GroupBox5.Controls.Add(Me.btnBorrarTipoCadenaPago)
        Me.GroupBox5.Controls.Add(Me.lblTipoCadenaPago)
        Me.GroupBox5.Controls.Add(Me.cboTipoCadenaPago)
        Me.GroupBox5.Controls.Add(Me.pbFormaDePago)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.txtNumeroDeDocumento)
        Me.GroupBox5.Controls.Add(Me.btnLimpiarFormaDePago)
        Me.GroupBox5.Controls.Add(Me.btnLimpiarInstReceptora)
        Me.GroupBox5.Controls.Add(Me.cboInstReceptora)
        Me.GroupBox5.Controls.Add(Me.lblCuentaReceptora)
        Me.GroupBox5.Controls.Add(Me.btnInstitucion)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.cboFormaDePago)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.dgvDocumentos)
        Me.GroupBox5.Controls.Add(Me.btnIr)
        Me.GroupBox5.Controls.Add(Me.txtValorDeDocumento)
        Me.GroupBox5.Controls.Add(Me.btnBuscarNDC)
        Me.GroupBox5.Controls.Add(Me.btnLimpiarInstEmisora)
        Me.GroupBox5.Controls.Add(Me.cboInstEmisora)
        Me.GroupBox5.Controls.Add(Me.lblEmisor)
        Me.GroupBox5.Controls.Add(Me.lblReceptor)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(875, 265)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'lblValorDeCompra
        '
        Me.lblValorDeCompra.AutoSize = True
        Me.lblValorDeCompra.Location = New System.Drawing.Point(320, 111)
        Me.lblValorDeCompra.Name = "lblValorDeCompra"
        Me.lblValorDeCompra.Size = New System.Drawing.Size(80, gd_ERFC)
        Me.lblValorDeCompra.TabIndex = gd_ValorEnMN
        Me.lblValorDeCompra.Text = "Tipo de cambio"
        Me.lblValorDeCompra.Visible = False
        '
        'txtValorDeCompraD
        '
        Me.txtValorDeCompraD.Enabled = False
        Me.txtValorDeCompraD.Location = New System.Drawing.Point(403, 107)
        Me.txtValorDeCompraD.MaxLength = gd_ENombre
        Me.txtValorDeCompraD.Name = "txtValorDeCompraD"
        Me.txtValorDeCompraD.Size = New System.Drawing.Size(78, gd_RTpoDeCta)
        Me.txtValorDeCompraD.TabIndex = gd_ReqValLoc
        Me.txtValorDeCompraD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorDeCompraD.Visible = False
        '
        'txtTipoDeMonedaD
        '
        Me.txtTipoDeMonedaD.BackColor = System.Drawing.Color.Yellow
        Me.txtTipoDeMonedaD.Location = New System.Drawing.Point(60, 107)
        Me.txtTipoDeMonedaD.Name = "txtTipoDeMonedaD"
        Me.txtTipoDeMonedaD.ReadOnly = True
        Me.txtTipoDeMonedaD.Size = New System.Drawing.Size(gd_RValor, gd_RTpoDeCta)
        Me.txtTipoDeMonedaD.TabIndex = gd_Moneda
        Me.txtTipoDeMonedaD.TabStop = False
        Me.txtTipoDeMonedaD.Visible = False
        '
        'cboTiposDeMonedaD
        '
        Me.cboTiposDeMonedaD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTiposDeMonedaD.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTiposDeMonedaD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTiposDeMonedaD.FormattingEnabled = True
        Me.cboTiposDeMonedaD.Location = New System.Drawing.Point(60, 107)
        Me.cboTiposDeMonedaD.Name = "cboTiposDeMonedaD"
        Me.cboTiposDeMonedaD.Size = New System.Drawing.Size(243, gd_RCuenta)
        Me.cboTiposDeMonedaD.TabIndex = gd_TipoDeCambio
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 111)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, gd_ERFC)
        Me.Label25.TabIndex = gd_RValor
        Me.Label25.Text = "Moneda"
        '
        'pbNumeroDeCuentaR
        '
        Me.pbNumeroDeCuentaR.BackgroundImage = CType(resources.GetObject("pbNumeroDeCuentaR.BackgroundImage"), System.Drawing.Image)
        Me.pbNumeroDeCuentaR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbNumeroDeCuentaR.Enabled = False
        Me.pbNumeroDeCuentaR.Location = New System.Drawing.Point(382, 84)
        Me.pbNumeroDeCuentaR.Name = "pbNumeroDeCuentaR"
        Me.pbNumeroDeCuentaR.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbNumeroDeCuentaR.TabIndex = 43
        Me.pbNumeroDeCuentaR.TabStop = False
        '
        'cboCuentaEmisora
        '
        Me.cboCuentaEmisora.Enabled = False
        Me.cboCuentaEmisora.FormattingEnabled = True
        Me.cboCuentaEmisora.Location = New System.Drawing.Point(403, 59)
        Me.cboCuentaEmisora.Name = "cboCuentaEmisora"
        Me.cboCuentaEmisora.Size = New System.Drawing.Size(211, gd_RCuenta)
        Me.cboCuentaEmisora.TabIndex = gd_ECuenta
        '
        'cboCuentaReceptora
        '
        Me.cboCuentaReceptora.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCuentaReceptora.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCuentaReceptora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCuentaReceptora.Enabled = False
        Me.cboCuentaReceptora.FormattingEnabled = True
        Me.cboCuentaReceptora.Location = New System.Drawing.Point(403, 84)
        Me.cboCuentaReceptora.Name = "cboCuentaReceptora"
        Me.cboCuentaReceptora.Size = New System.Drawing.Size(211, gd_RCuenta)
        Me.cboCuentaReceptora.TabIndex = gd_RCuenta
        '
        'pbInstitucionFinanciera
        '
        Me.pbInstitucionFinanciera.BackgroundImage = CType(resources.GetObject("pbInstitucionFinanciera.BackgroundImage"), System.Drawing.Image)
        Me.pbInstitucionFinanciera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbInstitucionFinanciera.Enabled = False
        Me.pbInstitucionFinanciera.Location = New System.Drawing.Point(109, 39)
        Me.pbInstitucionFinanciera.Name = "pbInstitucionFinanciera"
        Me.pbInstitucionFinanciera.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbInstitucionFinanciera.TabIndex = 40
        Me.pbInstitucionFinanciera.TabStop = False
        '
        'pbNotasDeCredito
        '
        Me.pbNotasDeCredito.BackgroundImage = CType(resources.GetObject("pbNotasDeCredito.BackgroundImage"), System.Drawing.Image)
        Me.pbNotasDeCredito.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbNotasDeCredito.Enabled = False
        Me.pbNotasDeCredito.Location = New System.Drawing.Point(331, 39)
        Me.pbNotasDeCredito.Name = "pbNotasDeCredito"
        Me.pbNotasDeCredito.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbNotasDeCredito.TabIndex = 39
        Me.pbNotasDeCredito.TabStop = False
        '
        'pbNumeroDeCuenta
        '
        Me.pbNumeroDeCuenta.BackgroundImage = CType(resources.GetObject("pbNumeroDeCuenta.BackgroundImage"), System.Drawing.Image)
        Me.pbNumeroDeCuenta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbNumeroDeCuenta.Enabled = False
        Me.pbNumeroDeCuenta.Location = New System.Drawing.Point(424, 39)
        Me.pbNumeroDeCuenta.Name = "pbNumeroDeCuenta"
        Me.pbNumeroDeCuenta.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbNumeroDeCuenta.TabIndex = 38
        Me.pbNumeroDeCuenta.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(38, gd_ERFC)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Emisor"
        '
        'pbOperacion
        '
        Me.pbOperacion.BackgroundImage = CType(resources.GetObject("pbOperacion.BackgroundImage"), System.Drawing.Image)
        Me.pbOperacion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbOperacion.Location = New System.Drawing.Point(696, 39)
        Me.pbOperacion.Name = "pbOperacion"
        Me.pbOperacion.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbOperacion.TabIndex = 36
        Me.pbOperacion.TabStop = False
        '
        'pbLeerCEP
        '
        Me.pbLeerCEP.BackgroundImage = CType(resources.GetObject("pbLeerCEP.BackgroundImage"), System.Drawing.Image)
        Me.pbLeerCEP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbLeerCEP.Enabled = False
        Me.pbLeerCEP.Location = New System.Drawing.Point(713, gd_ERFC)
        Me.pbLeerCEP.Name = "pbLeerCEP"
        Me.pbLeerCEP.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbLeerCEP.TabIndex = 35
        Me.pbLeerCEP.TabStop = False
        '
        'pbSPEI
        '
        Me.pbSPEI.BackgroundImage = CType(resources.GetObject("pbSPEI.BackgroundImage"), System.Drawing.Image)
        Me.pbSPEI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbSPEI.Enabled = False
        Me.pbSPEI.Location = New System.Drawing.Point(624, gd_ERFC)
        Me.pbSPEI.Name = "pbSPEI"
        Me.pbSPEI.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbSPEI.TabIndex = 34
        Me.pbSPEI.TabStop = False
        '
        'btnLeerCEP
        '
        Me.btnLeerCEP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLeerCEP.Enabled = False
        Me.btnLeerCEP.Location = New System.Drawing.Point(732, gd_ENombre)
        Me.btnLeerCEP.Name = "btnLeerCEP"
        Me.btnLeerCEP.Size = New System.Drawing.Size(60, gd_RIVA)
        Me.btnLeerCEP.TabIndex = 7
        Me.btnLeerCEP.Text = "Leer CEP"
        Me.btnLeerCEP.UseVisualStyleBackColor = True
        '
        'btnSPEI
        '
        Me.btnSPEI.BackgroundImage = CType(resources.GetObject("btnSPEI.BackgroundImage"), System.Drawing.Image)
        Me.btnSPEI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSPEI.Enabled = False
        Me.btnSPEI.Location = New System.Drawing.Point(643, gd_ENombre)
        Me.btnSPEI.Name = "btnSPEI"
        Me.btnSPEI.Size = New System.Drawing.Size(60, gd_RIVA)
        Me.btnSPEI.TabIndex = 6
        Me.btnSPEI.UseVisualStyleBackColor = True
        '
        'pbTipoCadenaPago
        '
        Me.pbTipoCadenaPago.BackgroundImage = CType(resources.GetObject("pbTipoCadenaPago.BackgroundImage"), System.Drawing.Image)
        Me.pbTipoCadenaPago.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbTipoCadenaPago.Enabled = False
        Me.pbTipoCadenaPago.Location = New System.Drawing.Point(461, gd_ERFC)
        Me.pbTipoCadenaPago.Name = "pbTipoCadenaPago"
        Me.pbTipoCadenaPago.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbTipoCadenaPago.TabIndex = 31
        Me.pbTipoCadenaPago.TabStop = False
        '
        'btnBorrarTipoCadenaPago
        '
        Me.btnBorrarTipoCadenaPago.Enabled = False
        Me.btnBorrarTipoCadenaPago.Image = CType(resources.GetObject("btnBorrarTipoCadenaPago.Image"), System.Drawing.Image)
        Me.btnBorrarTipoCadenaPago.Location = New System.Drawing.Point(589, gd_ENumInst)
        Me.btnBorrarTipoCadenaPago.Name = "btnBorrarTipoCadenaPago"
        Me.btnBorrarTipoCadenaPago.Size = New System.Drawing.Size(33, gd_TipoDeCambio)
        Me.btnBorrarTipoCadenaPago.TabIndex = 5
        Me.btnBorrarTipoCadenaPago.UseVisualStyleBackColor = True
        '
        'lblTipoCadenaPago
        '
        Me.lblTipoCadenaPago.AutoSize = True
        Me.lblTipoCadenaPago.Location = New System.Drawing.Point(421, gd_RNomInst)
        Me.lblTipoCadenaPago.Name = "lblTipoCadenaPago"
        Me.lblTipoCadenaPago.Size = New System.Drawing.Size(37, gd_ERFC)
        Me.lblTipoCadenaPago.TabIndex = 3
        Me.lblTipoCadenaPago.Text = "T.C.P."
        '
        'cboTipoCadenaPago
        '
        Me.cboTipoCadenaPago.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTipoCadenaPago.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTipoCadenaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoCadenaPago.Enabled = False
        Me.cboTipoCadenaPago.FormattingEnabled = True
        Me.cboTipoCadenaPago.Location = New System.Drawing.Point(483, gd_ERFC)
        Me.cboTipoCadenaPago.Name = "cboTipoCadenaPago"
        Me.cboTipoCadenaPago.Size = New System.Drawing.Size(104, gd_RCuenta)
        Me.cboTipoCadenaPago.TabIndex = 4
        '
        'pbFormaDePago
        '
        Me.pbFormaDePago.BackgroundImage = CType(resources.GetObject("pbFormaDePago.BackgroundImage"), System.Drawing.Image)
        Me.pbFormaDePago.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbFormaDePago.Location = New System.Drawing.Point(83, gd_ERFC)
        Me.pbFormaDePago.Name = "pbFormaDePago"
        Me.pbFormaDePago.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.pbFormaDePago.TabIndex = gd_RIVA
        Me.pbFormaDePago.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(715, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, gd_ERFC)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Operación"
        '
        'txtNumeroDeDocumento
        '
        Me.txtNumeroDeDocumento.Location = New System.Drawing.Point(620, 59)
        Me.txtNumeroDeDocumento.MaxLength = 50
        Me.txtNumeroDeDocumento.Name = "txtNumeroDeDocumento"
        Me.txtNumeroDeDocumento.Size = New System.Drawing.Size(249, gd_RTpoDeCta)
        Me.txtNumeroDeDocumento.TabIndex = gd_RNomInst
        '
        'btnLimpiarFormaDePago
        '
        Me.btnLimpiarFormaDePago.Image = CType(resources.GetObject("btnLimpiarFormaDePago.Image"), System.Drawing.Image)
        Me.btnLimpiarFormaDePago.Location = New System.Drawing.Point(379, gd_ENumInst)
        Me.btnLimpiarFormaDePago.Name = "btnLimpiarFormaDePago"
        Me.btnLimpiarFormaDePago.Size = New System.Drawing.Size(33, gd_TipoDeCambio)
        Me.btnLimpiarFormaDePago.TabIndex = 2
        Me.btnLimpiarFormaDePago.UseVisualStyleBackColor = True
        '
        'btnLimpiarInstReceptora
        '
        Me.btnLimpiarInstReceptora.Enabled = False
        Me.btnLimpiarInstReceptora.Image = CType(resources.GetObject("btnLimpiarInstReceptora.Image"), System.Drawing.Image)
        Me.btnLimpiarInstReceptora.Location = New System.Drawing.Point(303, 80)
        Me.btnLimpiarInstReceptora.Name = "btnLimpiarInstReceptora"
        Me.btnLimpiarInstReceptora.Size = New System.Drawing.Size(33, gd_TipoDeCambio)
        Me.btnLimpiarInstReceptora.TabIndex = gd_RTpoDeCta
        Me.btnLimpiarInstReceptora.UseVisualStyleBackColor = True
        '
        'cboInstReceptora
        '
        Me.cboInstReceptora.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInstReceptora.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInstReceptora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInstReceptora.Enabled = False
        Me.cboInstReceptora.FormattingEnabled = True
        Me.cboInstReceptora.Location = New System.Drawing.Point(60, 83)
        Me.cboInstReceptora.Name = "cboInstReceptora"
        Me.cboInstReceptora.Size = New System.Drawing.Size(243, gd_RCuenta)
        Me.cboInstReceptora.TabIndex = gd_RRFC
        '
        'lblCuentaReceptora
        '
        Me.lblCuentaReceptora.AutoSize = True
        Me.lblCuentaReceptora.Location = New System.Drawing.Point(6, 87)
        Me.lblCuentaReceptora.Name = "lblCuentaReceptora"
        Me.lblCuentaReceptora.Size = New System.Drawing.Size(51, gd_ERFC)
        Me.lblCuentaReceptora.TabIndex = gd_RNombre
        Me.lblCuentaReceptora.Text = "Receptor"
        '
        'btnInstitucion
        '
        Me.btnInstitucion.Enabled = False
        Me.btnInstitucion.Location = New System.Drawing.Point(128, 40)
        Me.btnInstitucion.Name = "btnInstitucion"
        Me.btnInstitucion.Size = New System.Drawing.Size(118, gd_RRFC)
        Me.btnInstitucion.TabIndex = 8
        Me.btnInstitucion.Text = "Institución Financiera"
        Me.btnInstitucion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInstitucion.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, gd_RNomInst)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(78, gd_ERFC)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Forma de pago"
        '
        'cboFormaDePago
        '
        Me.cboFormaDePago.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboFormaDePago.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFormaDePago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormaDePago.FormattingEnabled = True
        Me.cboFormaDePago.Location = New System.Drawing.Point(105, gd_ERFC)
        Me.cboFormaDePago.Name = "cboFormaDePago"
        Me.cboFormaDePago.Size = New System.Drawing.Size(274, gd_RCuenta)
        Me.cboFormaDePago.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(642, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, gd_RTpoDeCta)
        Me.Label15.TabIndex = gd_RConcepto
        Me.Label15.Text = "Valor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(444, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, gd_ERFC)
        Me.Label14.TabIndex = gd_ETpoDeCta
        Me.Label14.Text = "Número de Cuenta"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(350, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, gd_ERFC)
        Me.Label13.TabIndex = gd_ENombre
        Me.Label13.Text = "N. de C."
        '
        'dgvDocumentos
        '
        Me.dgvDocumentos.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvDocumentos.AllowUserToAddRows = False
        Me.dgvDocumentos.AllowUserToDeleteRows = False
        Me.dgvDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDocumentos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDocumentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDocumentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvFechaOperacion, Me.dgvHoraOperacion, Me.dgvClaveSPEI, Me.dgvTipoCadenaPago, Me.dgvCertPago, Me.dgvCadPago, Me.dgvSelloPago, Me.dgvDocumento, Me.dgvFormaDePago, Me.dgvDescFormaDePago, Me.dgvNumDeInst, Me.dgvInstitucion, Me.dgvNombreEmisor, Me.dgvRFCEmisor, Me.dgvTipoDeCuentaEmisor, Me.dgvCuentaEmisora, Me.dgvNumInstReceptora, Me.dgvInstitucionReceptora, Me.dgvNombreReceptor, Me.dgvRFCReceptor, Me.dgvTipoDeCuentaReceptor, Me.dgvCuentaReceptora, Me.dgvConceptoReceptor, Me.dgvIVAReceptor, Me.dgvValor, Me.dgvMonedaD, Me.dgvTDCD, Me.dgvValorConvertido, Me.dgvReqValLoc, Me.dgvBorrar})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocumentos.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvDocumentos.Location = New System.Drawing.Point(9, 134)
        Me.dgvDocumentos.MultiSelect = False
        Me.dgvDocumentos.Name = "dgvDocumentos"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvDocumentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDocumentos.Size = New System.Drawing.Size(860, 125)
        Me.dgvDocumentos.TabIndex = gd_Columnas
        '
        'dgvFechaOperacion
        '
        Me.dgvFechaOperacion.HeaderText = "FechaOperacion"
        Me.dgvFechaOperacion.Name = "dgvFechaOperacion"
        Me.dgvFechaOperacion.ReadOnly = True
        Me.dgvFechaOperacion.Visible = False
        '
        'dgvHoraOperacion
        '
        Me.dgvHoraOperacion.HeaderText = "HoraOperacion"
        Me.dgvHoraOperacion.Name = "dgvHoraOperacion"
        Me.dgvHoraOperacion.ReadOnly = True
        Me.dgvHoraOperacion.Visible = False
        '
        'dgvClaveSPEI
        '
        Me.dgvClaveSPEI.HeaderText = "ClaveSPEI"
        Me.dgvClaveSPEI.Name = "dgvClaveSPEI"
        Me.dgvClaveSPEI.ReadOnly = True
        Me.dgvClaveSPEI.Visible = False
        '
        'dgvTipoCadenaPago
        '
        Me.dgvTipoCadenaPago.HeaderText = "TipoCadenaPago"
        Me.dgvTipoCadenaPago.Name = "dgvTipoCadenaPago"
        Me.dgvTipoCadenaPago.ReadOnly = True
        Me.dgvTipoCadenaPago.Visible = False
        '
        'dgvCertPago
        '
        Me.dgvCertPago.HeaderText = "CertPago"
        Me.dgvCertPago.Name = "dgvCertPago"
        Me.dgvCertPago.ReadOnly = True
        Me.dgvCertPago.Visible = False
        '
        'dgvCadPago
        '
        Me.dgvCadPago.HeaderText = "CadPago"
        Me.dgvCadPago.Name = "dgvCadPago"
        Me.dgvCadPago.ReadOnly = True
        Me.dgvCadPago.Visible = False
        '
        'dgvSelloPago
        '
        Me.dgvSelloPago.HeaderText = "SelloPago"
        Me.dgvSelloPago.Name = "dgvSelloPago"
        Me.dgvSelloPago.ReadOnly = True
        Me.dgvSelloPago.Visible = False
        '
        'dgvDocumento
        '
        Me.dgvDocumento.HeaderText = "Documento"
        Me.dgvDocumento.Name = "dgvDocumento"
        Me.dgvDocumento.ReadOnly = True
        '
        'dgvFormaDePago
        '
        Me.dgvFormaDePago.HeaderText = "Clave Forma de pago"
        Me.dgvFormaDePago.Name = "dgvFormaDePago"
        Me.dgvFormaDePago.Visible = False
        Me.dgvFormaDePago.Width = 190
        '
        'dgvDescFormaDePago
        '
        Me.dgvDescFormaDePago.HeaderText = "Forma de Pago"
        Me.dgvDescFormaDePago.Name = "dgvDescFormaDePago"
        Me.dgvDescFormaDePago.Width = 200
        '
        'dgvNumDeInst
        '
        Me.dgvNumDeInst.HeaderText = "NumeroDeInstitucion"
        Me.dgvNumDeInst.Name = "dgvNumDeInst"
        Me.dgvNumDeInst.ReadOnly = True
        Me.dgvNumDeInst.Visible = False
        '
        'dgvInstitucion
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvInstitucion.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvInstitucion.HeaderText = "Institucion"
        Me.dgvInstitucion.Name = "dgvInstitucion"
        Me.dgvInstitucion.ReadOnly = True
        Me.dgvInstitucion.Width = 300
        '
        'dgvNombreEmisor
        '
        Me.dgvNombreEmisor.HeaderText = "NombreEmisor"
        Me.dgvNombreEmisor.Name = "dgvNombreEmisor"
        Me.dgvNombreEmisor.ReadOnly = True
        Me.dgvNombreEmisor.Visible = False
        '
        'dgvRFCEmisor
        '
        Me.dgvRFCEmisor.HeaderText = "RFCEmisor"
        Me.dgvRFCEmisor.Name = "dgvRFCEmisor"
        Me.dgvRFCEmisor.ReadOnly = True
        Me.dgvRFCEmisor.Visible = False
        '
        'dgvTipoDeCuentaEmisor
        '
        Me.dgvTipoDeCuentaEmisor.HeaderText = "TipoDeCuentaEmisor"
        Me.dgvTipoDeCuentaEmisor.Name = "dgvTipoDeCuentaEmisor"
        Me.dgvTipoDeCuentaEmisor.ReadOnly = True
        Me.dgvTipoDeCuentaEmisor.Visible = False
        '
        'dgvCuentaEmisora
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvCuentaEmisora.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgvCuentaEmisora.HeaderText = "Cuenta Emisora"
        Me.dgvCuentaEmisora.Name = "dgvCuentaEmisora"
        Me.dgvCuentaEmisora.ReadOnly = True
        Me.dgvCuentaEmisora.Width = 150
        '
        'dgvNumInstReceptora
        '
        Me.dgvNumInstReceptora.HeaderText = "NumInstReceptora"
        Me.dgvNumInstReceptora.Name = "dgvNumInstReceptora"
        Me.dgvNumInstReceptora.ReadOnly = True
        Me.dgvNumInstReceptora.Visible = False
        '
        'dgvInstitucionReceptora
        '
        Me.dgvInstitucionReceptora.HeaderText = "Institucion Receptora"
        Me.dgvInstitucionReceptora.Name = "dgvInstitucionReceptora"
        Me.dgvInstitucionReceptora.ReadOnly = True
        Me.dgvInstitucionReceptora.Width = 300
        '
        'dgvNombreReceptor
        '
        Me.dgvNombreReceptor.HeaderText = "NombreReceptor"
        Me.dgvNombreReceptor.Name = "dgvNombreReceptor"
        Me.dgvNombreReceptor.ReadOnly = True
        Me.dgvNombreReceptor.Visible = False
        '
        'dgvRFCReceptor
        '
        Me.dgvRFCReceptor.HeaderText = "RFCReceptor"
        Me.dgvRFCReceptor.Name = "dgvRFCReceptor"
        Me.dgvRFCReceptor.ReadOnly = True
        Me.dgvRFCReceptor.Visible = False
        '
        'dgvTipoDeCuentaReceptor
        '
        Me.dgvTipoDeCuentaReceptor.HeaderText = "TipoDeCuentaReceptor"
        Me.dgvTipoDeCuentaReceptor.Name = "dgvTipoDeCuentaReceptor"
        Me.dgvTipoDeCuentaReceptor.ReadOnly = True
        Me.dgvTipoDeCuentaReceptor.Visible = False
        '
        'dgvCuentaReceptora
        '
        Me.dgvCuentaReceptora.HeaderText = "Cuenta Receptora"
        Me.dgvCuentaReceptora.Name = "dgvCuentaReceptora"
        Me.dgvCuentaReceptora.ReadOnly = True
        Me.dgvCuentaReceptora.Width = 150
        '
        'dgvConceptoReceptor
        '
        Me.dgvConceptoReceptor.HeaderText = "ConceptoReceptor"
        Me.dgvConceptoReceptor.Name = "dgvConceptoReceptor"
        Me.dgvConceptoReceptor.ReadOnly = True
        Me.dgvConceptoReceptor.Visible = False
        '
        'dgvIVAReceptor
        '
        Me.dgvIVAReceptor.HeaderText = "IVAReceptor"
        Me.dgvIVAReceptor.Name = "dgvIVAReceptor"
        Me.dgvIVAReceptor.ReadOnly = True
        Me.dgvIVAReceptor.Visible = False
        '
        'dgvValor
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.dgvValor.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvValor.HeaderText = "Valor"
        Me.dgvValor.Name = "dgvValor"
        Me.dgvValor.ReadOnly = True
        '
        'dgvMonedaD
        '
        Me.dgvMonedaD.HeaderText = "Moneda"
        Me.dgvMonedaD.Name = "dgvMonedaD"
        Me.dgvMonedaD.ReadOnly = True
        '
        'dgvTDCD
        '
        Me.dgvTDCD.HeaderText = "Tipo de cambio"
        Me.dgvTDCD.Name = "dgvTDCD"
        Me.dgvTDCD.ReadOnly = True
        '
        'dgvValorConvertido
        '
        Me.dgvValorConvertido.HeaderText = "Valor Convertido"
        Me.dgvValorConvertido.Name = "dgvValorConvertido"
        Me.dgvValorConvertido.ReadOnly = True
        '
        'dgvReqValLoc
        '
        Me.dgvReqValLoc.HeaderText = "RequiereValidacionLocal"
        Me.dgvReqValLoc.Name = "dgvReqValLoc"
        Me.dgvReqValLoc.ReadOnly = True
        Me.dgvReqValLoc.Visible = False
        '
        'dgvBorrar
        '
        Me.dgvBorrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrar.HeaderText = "Borrar"
        Me.dgvBorrar.Name = "dgvBorrar"
        Me.dgvBorrar.Width = 41
        '
        'btnIr
        '
        Me.btnIr.Image = CType(resources.GetObject("btnIr.Image"), System.Drawing.Image)
        Me.btnIr.Location = New System.Drawing.Point(819, 84)
        Me.btnIr.Name = "btnIr"
        Me.btnIr.Size = New System.Drawing.Size(50, 44)
        Me.btnIr.TabIndex = gd_Borrar
        Me.btnIr.UseVisualStyleBackColor = True
        '
        'txtValorDeDocumento
        '
        Me.txtValorDeDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDeDocumento.Location = New System.Drawing.Point(696, 94)
        Me.txtValorDeDocumento.MaxLength = gd_ENombre
        Me.txtValorDeDocumento.Name = "txtValorDeDocumento"
        Me.txtValorDeDocumento.Size = New System.Drawing.Size(121, gd_TipoDeCambio)
        Me.txtValorDeDocumento.TabIndex = gd_RIVA
        Me.txtValorDeDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBuscarNDC
        '
        Me.btnBuscarNDC.Enabled = False
        Me.btnBuscarNDC.Image = CType(resources.GetObject("btnBuscarNDC.Image"), System.Drawing.Image)
        Me.btnBuscarNDC.Location = New System.Drawing.Point(353, 56)
        Me.btnBuscarNDC.Name = "btnBuscarNDC"
        Me.btnBuscarNDC.Size = New System.Drawing.Size(33, gd_TipoDeCambio)
        Me.btnBuscarNDC.TabIndex = gd_ERFC
        Me.btnBuscarNDC.UseVisualStyleBackColor = True
        '
        'btnLimpiarInstEmisora
        '
        Me.btnLimpiarInstEmisora.Enabled = False
        Me.btnLimpiarInstEmisora.Image = CType(resources.GetObject("btnLimpiarInstEmisora.Image"), System.Drawing.Image)
        Me.btnLimpiarInstEmisora.Location = New System.Drawing.Point(303, 56)
        Me.btnLimpiarInstEmisora.Name = "btnLimpiarInstEmisora"
        Me.btnLimpiarInstEmisora.Size = New System.Drawing.Size(33, gd_TipoDeCambio)
        Me.btnLimpiarInstEmisora.TabIndex = gd_ENomInst
        Me.btnLimpiarInstEmisora.UseVisualStyleBackColor = True
        '
        'cboInstEmisora
        '
        Me.cboInstEmisora.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInstEmisora.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInstEmisora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInstEmisora.Enabled = False
        Me.cboInstEmisora.FormattingEnabled = True
        Me.cboInstEmisora.ItemHeight = gd_ERFC
        Me.cboInstEmisora.Location = New System.Drawing.Point(60, 59)
        Me.cboInstEmisora.Name = "cboInstEmisora"
        Me.cboInstEmisora.Size = New System.Drawing.Size(243, gd_RCuenta)
        Me.cboInstEmisora.TabIndex = gd_ENumInst
        '
        'lblEmisor
        '
        Me.lblEmisor.BackColor = System.Drawing.Color.Yellow
        Me.lblEmisor.Location = New System.Drawing.Point(57, 57)
        Me.lblEmisor.Name = "lblEmisor"
        Me.lblEmisor.Size = New System.Drawing.Size(250, gd_Moneda)
        Me.lblEmisor.TabIndex = 41
        Me.lblEmisor.Text = "Label17"
        Me.lblEmisor.Visible = False
        '
        'lblReceptor
        '
        Me.lblReceptor.BackColor = System.Drawing.Color.Yellow
        Me.lblReceptor.Location = New System.Drawing.Point(58, 81)
        Me.lblReceptor.Name = "lblReceptor"
        Me.lblReceptor.Size = New System.Drawing.Size(250, gd_Moneda)
        Me.lblReceptor.TabIndex = 42
        Me.lblReceptor.Text = "Label17"
        Me.lblReceptor.Visible = False
        '
        'tabCreditoLocal
        '
        Me.tabCreditoLocal.Controls.Add(Me.GroupBox6)
        Me.tabCreditoLocal.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabCreditoLocal.Name = "tabCreditoLocal"
        Me.tabCreditoLocal.Size = New System.Drawing.Size(881, 271)
        Me.tabCreditoLocal.TabIndex = 4
        Me.tabCreditoLocal.Text = "Credito Local"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.dtpAPartirDe)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.PictureBox1)
        Me.GroupBox6.Controls.Add(Me.dgvPagos)
        Me.GroupBox6.Controls.Add(Me.txtPeriodoDeTiempo)
        Me.GroupBox6.Controls.Add(Me.rtbObservaciones)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.cboPeriodosDeTiempo)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.nudNumeroDePagos)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.txtSaldoACredito)
        Me.GroupBox6.Controls.Add(Me.lblPagoInicial)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(875, 265)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        '
        'dtpAPartirDe
        '
        Me.dtpAPartirDe.CustomFormat = "yyyy-MM-dd"
        Me.dtpAPartirDe.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAPartirDe.Location = New System.Drawing.Point(126, 153)
        Me.dtpAPartirDe.Name = "dtpAPartirDe"
        Me.dtpAPartirDe.Size = New System.Drawing.Size(98, gd_RTpoDeCta)
        Me.dtpAPartirDe.TabIndex = gd_ENombre
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(gd_Borrar, 156)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, gd_ERFC)
        Me.Label21.TabIndex = gd_ENomInst
        Me.Label21.Text = "A partir de:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Blue
        Me.Label12.ForeColor = System.Drawing.Color.Yellow
        Me.Label12.Location = New System.Drawing.Point(gd_Borrar, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(217, 42)
        Me.Label12.TabIndex = gd_RTpoDeCta
        Me.Label12.Text = "La forma de pago se asigna a 99 automáticamente cuando no se registra ninguna form" & _
    "a de pago en las pestañas."
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtFechaPI)
        Me.GroupBox7.Controls.Add(Me.txtPagoUno)
        Me.GroupBox7.Controls.Add(Me.txtPagoInicial)
        Me.GroupBox7.Location = New System.Drawing.Point(273, 87)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(417, 35)
        Me.GroupBox7.TabIndex = gd_RRFC
        Me.GroupBox7.TabStop = False
        '
        'txtFechaPI
        '
        Me.txtFechaPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaPI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFechaPI.Location = New System.Drawing.Point(146, gd_ENumInst)
        Me.txtFechaPI.Name = "txtFechaPI"
        Me.txtFechaPI.ReadOnly = True
        Me.txtFechaPI.Size = New System.Drawing.Size(141, gd_RTpoDeCta)
        Me.txtFechaPI.TabIndex = gd_RCuenta
        Me.txtFechaPI.TabStop = False
        Me.txtFechaPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPagoUno
        '
        Me.txtPagoUno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPagoUno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPagoUno.Location = New System.Drawing.Point(42, gd_ENumInst)
        Me.txtPagoUno.Name = "txtPagoUno"
        Me.txtPagoUno.ReadOnly = True
        Me.txtPagoUno.Size = New System.Drawing.Size(98, gd_RTpoDeCta)
        Me.txtPagoUno.TabIndex = gd_RTpoDeCta
        Me.txtPagoUno.TabStop = False
        Me.txtPagoUno.Text = "1"
        Me.txtPagoUno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPagoInicial
        '
        Me.txtPagoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPagoInicial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPagoInicial.Location = New System.Drawing.Point(293, gd_ENumInst)
        Me.txtPagoInicial.Name = "txtPagoInicial"
        Me.txtPagoInicial.ReadOnly = True
        Me.txtPagoInicial.Size = New System.Drawing.Size(97, gd_RTpoDeCta)
        Me.txtPagoInicial.TabIndex = gd_RRFC
        Me.txtPagoInicial.TabStop = False
        Me.txtPagoInicial.Text = "0.00"
        Me.txtPagoInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(249, 153)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(gd_RTpoDeCta, gd_RTpoDeCta)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'dgvPagos
        '
        Me.dgvPagos.AllowUserToAddRows = False
        Me.dgvPagos.AllowUserToDeleteRows = False
        Me.dgvPagos.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvPagos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvPagos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvPagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvPago, Me.dgvFechaDePago, Me.dgvValorDePago})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPagos.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvPagos.Location = New System.Drawing.Point(273, 126)
        Me.dgvPagos.MultiSelect = False
        Me.dgvPagos.Name = "dgvPagos"
        Me.dgvPagos.ReadOnly = True
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagos.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvPagos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPagos.Size = New System.Drawing.Size(417, 104)
        Me.dgvPagos.TabIndex = 16
        '
        'dgvPago
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.NullValue = "0"
        Me.dgvPago.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgvPago.HeaderText = "Pago"
        Me.dgvPago.Name = "dgvPago"
        Me.dgvPago.ReadOnly = True
        '
        'dgvFechaDePago
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvFechaDePago.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgvFechaDePago.HeaderText = "Fecha"
        Me.dgvFechaDePago.Name = "dgvFechaDePago"
        Me.dgvFechaDePago.ReadOnly = True
        Me.dgvFechaDePago.Width = 150
        '
        'dgvValorDePago
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        DataGridViewCellStyle21.NullValue = "0"
        Me.dgvValorDePago.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvValorDePago.HeaderText = "Valor"
        Me.dgvValorDePago.Name = "dgvValorDePago"
        Me.dgvValorDePago.ReadOnly = True
        '
        'txtPeriodoDeTiempo
        '
        Me.txtPeriodoDeTiempo.BackColor = System.Drawing.Color.Yellow
        Me.txtPeriodoDeTiempo.Location = New System.Drawing.Point(126, 128)
        Me.txtPeriodoDeTiempo.Name = "txtPeriodoDeTiempo"
        Me.txtPeriodoDeTiempo.ReadOnly = True
        Me.txtPeriodoDeTiempo.Size = New System.Drawing.Size(34, gd_RTpoDeCta)
        Me.txtPeriodoDeTiempo.TabIndex = 9
        Me.txtPeriodoDeTiempo.TabStop = False
        Me.txtPeriodoDeTiempo.Visible = False
        '
        'rtbObservaciones
        '
        Me.rtbObservaciones.Location = New System.Drawing.Point(273, 31)
        Me.rtbObservaciones.Name = "rtbObservaciones"
        Me.rtbObservaciones.Size = New System.Drawing.Size(591, 50)
        Me.rtbObservaciones.TabIndex = gd_ENombre
        Me.rtbObservaciones.Text = ""
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(514, gd_ECuenta)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, gd_ERFC)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Observaciones"
        '
        'cboPeriodosDeTiempo
        '
        Me.cboPeriodosDeTiempo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboPeriodosDeTiempo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPeriodosDeTiempo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriodosDeTiempo.FormattingEnabled = True
        Me.cboPeriodosDeTiempo.Location = New System.Drawing.Point(126, 128)
        Me.cboPeriodosDeTiempo.Name = "cboPeriodosDeTiempo"
        Me.cboPeriodosDeTiempo.Size = New System.Drawing.Size(121, gd_RCuenta)
        Me.cboPeriodosDeTiempo.TabIndex = gd_ENumInst
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(gd_Borrar, 132)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, gd_ERFC)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Pagar cada:"
        '
        'nudNumeroDePagos
        '
        Me.nudNumeroDePagos.Location = New System.Drawing.Point(203, 177)
        Me.nudNumeroDePagos.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudNumeroDePagos.Name = "nudNumeroDePagos"
        Me.nudNumeroDePagos.Size = New System.Drawing.Size(43, gd_RTpoDeCta)
        Me.nudNumeroDePagos.TabIndex = gd_ETpoDeCta
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(gd_Borrar, 181)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(97, gd_ERFC)
        Me.Label19.TabIndex = gd_ERFC
        Me.Label19.Text = "Número de abonos"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(gd_Borrar, 65)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, gd_ERFC)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Saldo a crédito"
        '
        'txtSaldoACredito
        '
        Me.txtSaldoACredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoACredito.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSaldoACredito.Location = New System.Drawing.Point(126, 61)
        Me.txtSaldoACredito.Name = "txtSaldoACredito"
        Me.txtSaldoACredito.ReadOnly = True
        Me.txtSaldoACredito.Size = New System.Drawing.Size(120, gd_RTpoDeCta)
        Me.txtSaldoACredito.TabIndex = 5
        Me.txtSaldoACredito.TabStop = False
        Me.txtSaldoACredito.Text = "0.00"
        Me.txtSaldoACredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPagoInicial
        '
        Me.lblPagoInicial.AutoSize = True
        Me.lblPagoInicial.Location = New System.Drawing.Point(gd_Borrar, 103)
        Me.lblPagoInicial.Name = "lblPagoInicial"
        Me.lblPagoInicial.Size = New System.Drawing.Size(62, gd_ERFC)
        Me.lblPagoInicial.TabIndex = 2
        Me.lblPagoInicial.Text = "Pago Inicial"
        '
        'tabPuntos
        '
        Me.tabPuntos.Controls.Add(Me.gbPuntos)
        Me.tabPuntos.Enabled = False
        Me.tabPuntos.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabPuntos.Name = "tabPuntos"
        Me.tabPuntos.Size = New System.Drawing.Size(881, 271)
        Me.tabPuntos.TabIndex = 5
        Me.tabPuntos.Text = "Puntos"
        Me.tabPuntos.Visible = False
        '
        'gbPuntos
        '
        Me.gbPuntos.Controls.Add(Me.Label26)
        Me.gbPuntos.Controls.Add(Me.txtSaldoEnPuntos)
        Me.gbPuntos.Controls.Add(Me.Label23)
        Me.gbPuntos.Controls.Add(Me.txtPuntosRequeridos)
        Me.gbPuntos.Controls.Add(Me.Label24)
        Me.gbPuntos.Controls.Add(Me.txtPuntosAcumulados)
        Me.gbPuntos.Location = New System.Drawing.Point(3, 3)
        Me.gbPuntos.Name = "gbPuntos"
        Me.gbPuntos.Size = New System.Drawing.Size(875, 265)
        Me.gbPuntos.TabIndex = 1
        Me.gbPuntos.TabStop = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 65)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, gd_ERFC)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "Saldo en puntos"
        '
        'txtSaldoEnPuntos
        '
        Me.txtSaldoEnPuntos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoEnPuntos.ForeColor = System.Drawing.Color.Red
        Me.txtSaldoEnPuntos.Location = New System.Drawing.Point(111, 62)
        Me.txtSaldoEnPuntos.Name = "txtSaldoEnPuntos"
        Me.txtSaldoEnPuntos.ReadOnly = True
        Me.txtSaldoEnPuntos.Size = New System.Drawing.Size(120, gd_RTpoDeCta)
        Me.txtSaldoEnPuntos.TabIndex = 6
        Me.txtSaldoEnPuntos.TabStop = False
        Me.txtSaldoEnPuntos.Text = "0.00"
        Me.txtSaldoEnPuntos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(92, gd_ERFC)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Puntos requeridos"
        '
        'txtPuntosRequeridos
        '
        Me.txtPuntosRequeridos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosRequeridos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPuntosRequeridos.Location = New System.Drawing.Point(111, 36)
        Me.txtPuntosRequeridos.Name = "txtPuntosRequeridos"
        Me.txtPuntosRequeridos.ReadOnly = True
        Me.txtPuntosRequeridos.Size = New System.Drawing.Size(120, gd_RTpoDeCta)
        Me.txtPuntosRequeridos.TabIndex = 4
        Me.txtPuntosRequeridos.TabStop = False
        Me.txtPuntosRequeridos.Text = "0.00"
        Me.txtPuntosRequeridos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, gd_ERFC)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, gd_ERFC)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Puntos acumulados"
        '
        'txtPuntosAcumulados
        '
        Me.txtPuntosAcumulados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosAcumulados.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPuntosAcumulados.Location = New System.Drawing.Point(111, gd_ENumInst)
        Me.txtPuntosAcumulados.Name = "txtPuntosAcumulados"
        Me.txtPuntosAcumulados.ReadOnly = True
        Me.txtPuntosAcumulados.Size = New System.Drawing.Size(120, gd_RTpoDeCta)
        Me.txtPuntosAcumulados.TabIndex = 2
        Me.txtPuntosAcumulados.TabStop = False
        Me.txtPuntosAcumulados.Text = "0.00"
        Me.txtPuntosAcumulados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabACuentaDeTerceros
        '
        Me.tabACuentaDeTerceros.Controls.Add(Me.lblPersonaFMACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.txtRegimenFiscalACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.btnBuscarRegimenACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.txtRegimenACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.Label41)
        Me.tabACuentaDeTerceros.Controls.Add(Me.pbAyudaCPACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.btnValidarRFCACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.txtCodigoPostalACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.Label30)
        Me.tabACuentaDeTerceros.Controls.Add(Me.txtRFCACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.Label31)
        Me.tabACuentaDeTerceros.Controls.Add(Me.txtNombreACT)
        Me.tabACuentaDeTerceros.Controls.Add(Me.Label32)
        Me.tabACuentaDeTerceros.Location = New System.Drawing.Point(1, gd_RValor)
        Me.tabACuentaDeTerceros.Name = "tabACuentaDeTerceros"
        Me.tabACuentaDeTerceros.Size = New System.Drawing.Size(881, 271)
        Me.tabACuentaDeTerceros.TabIndex = 6
        Me.tabACuentaDeTerceros.Text = "A Cuenta de terceros"
        '
        'lblPersonaFMACT
        '
        Me.lblPersonaFMACT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPersonaFMACT.Location = New System.Drawing.Point(230, 6)
        Me.lblPersonaFMACT.Name = "lblPersonaFMACT"
        Me.lblPersonaFMACT.Size = New System.Drawing.Size(318, gd_RNomInst)
        Me.lblPersonaFMACT.TabIndex = 172
        '
        'txtRegimenFiscalACT
        '
        Me.txtRegimenFiscalACT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimenFiscalACT.Location = New System.Drawing.Point(103, 51)
        Me.txtRegimenFiscalACT.MaxLength = 254
        Me.txtRegimenFiscalACT.Name = "txtRegimenFiscalACT"
        Me.txtRegimenFiscalACT.ReadOnly = True
        Me.txtRegimenFiscalACT.Size = New System.Drawing.Size(53, gd_RTpoDeCta)
        Me.txtRegimenFiscalACT.TabIndex = 171
        '
        'btnBuscarRegimenACT
        '
        Me.btnBuscarRegimenACT.Image = CType(resources.GetObject("btnBuscarRegimenACT.Image"), System.Drawing.Image)
        Me.btnBuscarRegimenACT.Location = New System.Drawing.Point(61, 50)
        Me.btnBuscarRegimenACT.Name = "btnBuscarRegimenACT"
        Me.btnBuscarRegimenACT.Size = New System.Drawing.Size(36, gd_RTpoDeCta)
        Me.btnBuscarRegimenACT.TabIndex = 167
        Me.btnBuscarRegimenACT.UseVisualStyleBackColor = True
        '
        'txtRegimenACT
        '
        Me.txtRegimenACT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimenACT.Location = New System.Drawing.Point(157, 51)
        Me.txtRegimenACT.MaxLength = 254
        Me.txtRegimenACT.Name = "txtRegimenACT"
        Me.txtRegimenACT.ReadOnly = True
        Me.txtRegimenACT.Size = New System.Drawing.Size(391, gd_RTpoDeCta)
        Me.txtRegimenACT.TabIndex = 170
        Me.txtRegimenACT.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(3, 54)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(49, gd_ERFC)
        Me.Label41.TabIndex = 169
        Me.Label41.Text = "Regimen"
        '
        'pbAyudaCPACT
        '
        Me.pbAyudaCPACT.Image = CType(resources.GetObject("pbAyudaCPACT.Image"), System.Drawing.Image)
        Me.pbAyudaCPACT.Location = New System.Drawing.Point(gd_Columnas, 70)
        Me.pbAyudaCPACT.Margin = New System.Windows.Forms.Padding(2)
        Me.pbAyudaCPACT.Name = "pbAyudaCPACT"
        Me.pbAyudaCPACT.Size = New System.Drawing.Size(gd_Borrar, gd_Columnas)
        Me.pbAyudaCPACT.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbAyudaCPACT.TabIndex = 168
        Me.pbAyudaCPACT.TabStop = False
        '
        'btnValidarRFCACT
        '
        Me.btnValidarRFCACT.Location = New System.Drawing.Point(186, 4)
        Me.btnValidarRFCACT.Name = "btnValidarRFCACT"
        Me.btnValidarRFCACT.Size = New System.Drawing.Size(36, gd_RTpoDeCta)
        Me.btnValidarRFCACT.TabIndex = 162
        Me.btnValidarRFCACT.UseVisualStyleBackColor = True
        '
        'txtCodigoPostalACT
        '
        Me.txtCodigoPostalACT.Location = New System.Drawing.Point(62, 76)
        Me.txtCodigoPostalACT.MaxLength = 5
        Me.txtCodigoPostalACT.Name = "txtCodigoPostalACT"
        Me.txtCodigoPostalACT.Size = New System.Drawing.Size(46, gd_RTpoDeCta)
        Me.txtCodigoPostalACT.TabIndex = 166
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(2, 79)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(gd_RValor, gd_ERFC)
        Me.Label30.TabIndex = 165
        Me.Label30.Text = "C.P"
        '
        'txtRFCACT
        '
        Me.txtRFCACT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFCACT.Location = New System.Drawing.Point(61, 4)
        Me.txtRFCACT.MaxLength = gd_ECuenta
        Me.txtRFCACT.Name = "txtRFCACT"
        Me.txtRFCACT.Size = New System.Drawing.Size(119, gd_RTpoDeCta)
        Me.txtRFCACT.TabIndex = 161
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(3, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, gd_ERFC)
        Me.Label31.TabIndex = 160
        Me.Label31.Text = "R.F.C."
        '
        'txtNombreACT
        '
        Me.txtNombreACT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreACT.Location = New System.Drawing.Point(61, gd_ValorEnMN)
        Me.txtNombreACT.MaxLength = 254
        Me.txtNombreACT.Name = "txtNombreACT"
        Me.txtNombreACT.Size = New System.Drawing.Size(487, gd_RTpoDeCta)
        Me.txtNombreACT.TabIndex = 164
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(3, gd_Columnas)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(44, gd_ERFC)
        Me.Label32.TabIndex = 163
        Me.Label32.Text = "Nombre"
        '
        'txtAcumuladoDeNDC
        '
        Me.txtAcumuladoDeNDC.BackColor = System.Drawing.Color.Yellow
        Me.txtAcumuladoDeNDC.Location = New System.Drawing.Point(659, 436)
        Me.txtAcumuladoDeNDC.Name = "txtAcumuladoDeNDC"
        Me.txtAcumuladoDeNDC.ReadOnly = True
        Me.txtAcumuladoDeNDC.Size = New System.Drawing.Size(43, gd_RTpoDeCta)
        Me.txtAcumuladoDeNDC.TabIndex = 0
        Me.txtAcumuladoDeNDC.TabStop = False
        Me.txtAcumuladoDeNDC.Text = "0.00"
        Me.txtAcumuladoDeNDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAcumuladoDeNDC.Visible = False
        '
        'txtSumaDocME
        '
        Me.txtSumaDocME.BackColor = System.Drawing.Color.Yellow
        Me.txtSumaDocME.Location = New System.Drawing.Point(659, 462)
        Me.txtSumaDocME.Name = "txtSumaDocME"
        Me.txtSumaDocME.ReadOnly = True
        Me.txtSumaDocME.Size = New System.Drawing.Size(43, gd_RTpoDeCta)
        Me.txtSumaDocME.TabIndex = 2
        Me.txtSumaDocME.TabStop = False
        Me.txtSumaDocME.Text = "0.00"
        Me.txtSumaDocME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumaDocME.Visible = False
        '
        'txtSumaDeNotasDeCredito
        '
        Me.txtSumaDeNotasDeCredito.BackColor = System.Drawing.Color.Yellow
        Me.txtSumaDeNotasDeCredito.Location = New System.Drawing.Point(703, 436)
        Me.txtSumaDeNotasDeCredito.Name = "txtSumaDeNotasDeCredito"
        Me.txtSumaDeNotasDeCredito.ReadOnly = True
        Me.txtSumaDeNotasDeCredito.Size = New System.Drawing.Size(43, gd_RTpoDeCta)
        Me.txtSumaDeNotasDeCredito.TabIndex = 1
        Me.txtSumaDeNotasDeCredito.TabStop = False
        Me.txtSumaDeNotasDeCredito.Text = "0.00"
        Me.txtSumaDeNotasDeCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumaDeNotasDeCredito.Visible = False
        '
        'cboMetodoDePago
        '
        Me.cboMetodoDePago.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboMetodoDePago.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMetodoDePago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMetodoDePago.FormattingEnabled = True
        Me.cboMetodoDePago.Location = New System.Drawing.Point(96, 72)
        Me.cboMetodoDePago.Name = "cboMetodoDePago"
        Me.cboMetodoDePago.Size = New System.Drawing.Size(575, gd_RCuenta)
        Me.cboMetodoDePago.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 76)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(86, gd_ERFC)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Metodo de Pago"
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBELTAVEL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBELTAVEL.Image = CType(resources.GetObject("imgBELTAVEL.Image"), System.Drawing.Image)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(854, 3)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(39, 38)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = gd_RValor
        Me.imgBELTAVEL.TabStop = False
        '
        'dtpFechaDePago
        '
        Me.dtpFechaDePago.CustomFormat = "yyyy-MM-dd"
        Me.dtpFechaDePago.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaDePago.Location = New System.Drawing.Point(684, 72)
        Me.dtpFechaDePago.Name = "dtpFechaDePago"
        Me.dtpFechaDePago.Size = New System.Drawing.Size(98, gd_RTpoDeCta)
        Me.dtpFechaDePago.TabIndex = 3
        '
        'dtpHoraDePago
        '
        Me.dtpHoraDePago.CustomFormat = ""
        Me.dtpHoraDePago.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHoraDePago.Location = New System.Drawing.Point(783, 72)
        Me.dtpHoraDePago.Name = "dtpHoraDePago"
        Me.dtpHoraDePago.ShowUpDown = True
        Me.dtpHoraDePago.Size = New System.Drawing.Size(98, gd_RTpoDeCta)
        Me.dtpHoraDePago.TabIndex = 4
        '
        'lblFechaYHoraDelPago
        '
        Me.lblFechaYHoraDelPago.AutoSize = True
        Me.lblFechaYHoraDelPago.Location = New System.Drawing.Point(723, 56)
        Me.lblFechaYHoraDelPago.Name = "lblFechaYHoraDelPago"
        Me.lblFechaYHoraDelPago.Size = New System.Drawing.Size(116, gd_ERFC)
        Me.lblFechaYHoraDelPago.TabIndex = gd_Moneda
        Me.lblFechaYHoraDelPago.Text = "Fecha y Hora del Pago"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'cboExportacion
        '
        Me.cboExportacion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboExportacion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboExportacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExportacion.FormattingEnabled = True
        Me.cboExportacion.Location = New System.Drawing.Point(96, 96)
        Me.cboExportacion.Name = "cboExportacion"
        Me.cboExportacion.Size = New System.Drawing.Size(115, gd_RCuenta)
        Me.cboExportacion.TabIndex = gd_ValorEnMN
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, gd_ERFC)
        Me.Label17.TabIndex = gd_TipoDeCambio
        Me.Label17.Text = "Exportación"
        '
        'cboPeriodicidad
        '
        Me.cboPeriodicidad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboPeriodicidad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPeriodicidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriodicidad.FormattingEnabled = True
        Me.cboPeriodicidad.Location = New System.Drawing.Point(284, 96)
        Me.cboPeriodicidad.Name = "cboPeriodicidad"
        Me.cboPeriodicidad.Size = New System.Drawing.Size(115, gd_RCuenta)
        Me.cboPeriodicidad.TabIndex = gd_Borrar
        '
        'lblPeriodicidad
        '
        Me.lblPeriodicidad.AutoSize = True
        Me.lblPeriodicidad.Location = New System.Drawing.Point(216, 100)
        Me.lblPeriodicidad.Name = "lblPeriodicidad"
        Me.lblPeriodicidad.Size = New System.Drawing.Size(65, gd_ERFC)
        Me.lblPeriodicidad.TabIndex = gd_ReqValLoc
        Me.lblPeriodicidad.Text = "Periodicidad"
        '
        'cboMeses
        '
        Me.cboMeses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboMeses.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMeses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeses.FormattingEnabled = True
        Me.cboMeses.Location = New System.Drawing.Point(443, 96)
        Me.cboMeses.Name = "cboMeses"
        Me.cboMeses.Size = New System.Drawing.Size(228, gd_RCuenta)
        Me.cboMeses.TabIndex = 31
        '
        'lblMeses
        '
        Me.lblMeses.AutoSize = True
        Me.lblMeses.Location = New System.Drawing.Point(405, 100)
        Me.lblMeses.Name = "lblMeses"
        Me.lblMeses.Size = New System.Drawing.Size(38, gd_ERFC)
        Me.lblMeses.TabIndex = gd_Columnas
        Me.lblMeses.Text = "Meses"
        '
        'txtSumaDocMN
        '
        Me.txtSumaDocMN.BackColor = System.Drawing.Color.Yellow
        Me.txtSumaDocMN.Location = New System.Drawing.Point(703, 462)
        Me.txtSumaDocMN.Name = "txtSumaDocMN"
        Me.txtSumaDocMN.ReadOnly = True
        Me.txtSumaDocMN.Size = New System.Drawing.Size(43, gd_RTpoDeCta)
        Me.txtSumaDocMN.TabIndex = 32
        Me.txtSumaDocMN.TabStop = False
        Me.txtSumaDocMN.Text = "0.00"
        Me.txtSumaDocMN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumaDocMN.Visible = False
        '
        'ucCapturaDePago
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtSumaDocMN)
        Me.Controls.Add(Me.lblVentaACredito)
        Me.Controls.Add(Me.cboMeses)
        Me.Controls.Add(Me.lblMeses)
        Me.Controls.Add(Me.cboPeriodicidad)
        Me.Controls.Add(Me.lblPeriodicidad)
        Me.Controls.Add(Me.cboExportacion)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblFechaYHoraDelPago)
        Me.Controls.Add(Me.dtpHoraDePago)
        Me.Controls.Add(Me.dtpFechaDePago)
        Me.Controls.Add(Me.imgBELTAVEL)
        Me.Controls.Add(Me.TabFormasDePago)
        Me.Controls.Add(Me.cboMetodoDePago)
        Me.Controls.Add(Me.txtAcumuladoDeNDC)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtSumaDocME)
        Me.Controls.Add(Me.btnRegistrar)
        Me.Controls.Add(Me.txtSumaDeNotasDeCredito)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbTotalAPagar)
        Me.Name = "ucCapturaDePago"
        Me.Size = New System.Drawing.Size(896, 502)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbTotalAPagar.ResumeLayout(False)
        Me.gbTotalAPagar.PerformLayout()
        CType(Me.TabFormasDePago, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFormasDePago.ResumeLayout(False)
        Me.tabMonedaNacional.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabVales.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabMonedaExtranjera.ResumeLayout(False)
        Me.tabMonedaExtranjera.PerformLayout()
        CType(Me.dgvFormaDePagoME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDocumentos.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.pbNumeroDeCuentaR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInstitucionFinanciera, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNotasDeCredito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNumeroDeCuenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOperacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLeerCEP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSPEI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTipoCadenaPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFormaDePago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCreditoLocal.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumeroDePagos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPuntos.ResumeLayout(False)
        Me.gbPuntos.ResumeLayout(False)
        Me.gbPuntos.PerformLayout()
        Me.tabACuentaDeTerceros.ResumeLayout(False)
        Me.tabACuentaDeTerceros.PerformLayout()
        CType(Me.pbAyudaCPACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
