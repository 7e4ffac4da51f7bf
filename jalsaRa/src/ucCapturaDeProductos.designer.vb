Partial Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCapturaDeProductos))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbFactura = New System.Windows.Forms.RadioButton()
        Me.rbNota = New System.Windows.Forms.RadioButton()
        Me.btnLeerXML = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbSerie = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbFactura = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpFechaFactura = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbOrdenDeCompra = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbNota = New System.Windows.Forms.TextBox()
        Me.TabInformacion = New C1.Win.C1Command.C1DockingTab()
        Me.tabProductos = New C1.Win.C1Command.C1DockingTabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpTraslados = New System.Windows.Forms.TabPage()
        Me.txtTotImpTra = New System.Windows.Forms.TextBox()
        Me.dgvImpuestosT = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpRetenciones = New System.Windows.Forms.TabPage()
        Me.txtTotImpRet = New System.Windows.Forms.TextBox()
        Me.dgvImpuestosR = New System.Windows.Forms.DataGridView()
        Me.IRImpuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRPorcentaje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IncluirImpuesto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IRDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRRangoOFijo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRValorMinimo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRValorMaximo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRFactor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRLocalOFederal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.Secuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NoIdentificacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CveUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpuestoR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpuestoT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClaveProdServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Omitir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Buscar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Existencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExistenciaMasProducto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.RestaurarYAgregarAExistencias = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Procesado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabPagos = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbPeriodoDeTiempo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dtpAPartirDe = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbPeriodoDeTiempo = New System.Windows.Forms.ComboBox()
        Me.tbCreditoPor = New System.Windows.Forms.TextBox()
        Me.tbAnticipo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.numAPagarEn = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbSaldo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbTotalPagado = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbTotalAPagar = New System.Windows.Forms.TextBox()
        Me.dgvDetalleDePagos = New System.Windows.Forms.DataGridView()
        Me.NumeroDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaProgramada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImporteProgramado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Banco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroDeOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportePagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Observaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabVerificarInformacion = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbImpuestosR = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbImpuestosT = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbTotal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbOtros = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbDescuento = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbSubTotal = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnSiguiente = New System.Windows.Forms.Button()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.tbNombre = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnValidarProductos = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chbEen0EmasP = New System.Windows.Forms.CheckBox()
        Me.chbEmasP = New System.Windows.Forms.CheckBox()
        Me.chbOmitir = New System.Windows.Forms.CheckBox()
        Me.gbCapturaP = New System.Windows.Forms.GroupBox()
        Me.cboCClaveDeUnidad = New System.Windows.Forms.ComboBox()
        Me.btnIngresar = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tbCTotal = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.tbCPUnitario = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tbCCantidad = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbCDescripcion = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbCNoIdentificacion = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnHomologarCodigos = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tbCuenta = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TabInformacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabInformacion.SuspendLayout()
        Me.tabProductos.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpTraslados.SuspendLayout()
        CType(Me.dgvImpuestosT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRetenciones.SuspendLayout()
        CType(Me.dgvImpuestosR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPagos.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numAPagarEn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDetalleDePagos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.gbCapturaP.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbFactura)
        Me.GroupBox2.Controls.Add(Me.rbNota)
        Me.GroupBox2.Controls.Add(Me.btnLeerXML)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.tbSerie)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.tbFactura)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.dtpFechaFactura)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.tbOrdenDeCompra)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.tbNota)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(708, 54)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'rbFactura
        '
        Me.rbFactura.AutoSize = True
        Me.rbFactura.Location = New System.Drawing.Point(114, 32)
        Me.rbFactura.Name = "rbFactura"
        Me.rbFactura.Size = New System.Drawing.Size(61, 17)
        Me.rbFactura.TabIndex = 3
        Me.rbFactura.TabStop = True
        Me.rbFactura.Text = "Factura"
        Me.rbFactura.UseVisualStyleBackColor = True
        '
        'rbNota
        '
        Me.rbNota.AutoSize = True
        Me.rbNota.Location = New System.Drawing.Point(114, 11)
        Me.rbNota.Name = "rbNota"
        Me.rbNota.Size = New System.Drawing.Size(48, 17)
        Me.rbNota.TabIndex = 2
        Me.rbNota.TabStop = True
        Me.rbNota.Text = "Nota"
        Me.rbNota.UseVisualStyleBackColor = True
        '
        'btnLeerXML
        '
        Me.btnLeerXML.Enabled = False
        Me.btnLeerXML.Location = New System.Drawing.Point(275, 11)
        Me.btnLeerXML.Name = "btnLeerXML"
        Me.btnLeerXML.Size = New System.Drawing.Size(76, 39)
        Me.btnLeerXML.TabIndex = 6
        Me.btnLeerXML.Text = "Leer XML"
        Me.btnLeerXML.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(366, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Serie:"
        '
        'tbSerie
        '
        Me.tbSerie.Enabled = False
        Me.tbSerie.Location = New System.Drawing.Point(355, 28)
        Me.tbSerie.Name = "tbSerie"
        Me.tbSerie.Size = New System.Drawing.Size(47, 20)
        Me.tbSerie.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(405, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Factura Numero:"
        '
        'tbFactura
        '
        Me.tbFactura.Enabled = False
        Me.tbFactura.Location = New System.Drawing.Point(408, 28)
        Me.tbFactura.Name = "tbFactura"
        Me.tbFactura.Size = New System.Drawing.Size(84, 20)
        Me.tbFactura.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Fecha"
        '
        'dtpFechaFactura
        '
        Me.dtpFechaFactura.Enabled = False
        Me.dtpFechaFactura.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFactura.Location = New System.Drawing.Point(6, 28)
        Me.dtpFechaFactura.Name = "dtpFechaFactura"
        Me.dtpFechaFactura.Size = New System.Drawing.Size(98, 20)
        Me.dtpFechaFactura.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(500, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Orden de Compra"
        '
        'tbOrdenDeCompra
        '
        Me.tbOrdenDeCompra.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbOrdenDeCompra.Enabled = False
        Me.tbOrdenDeCompra.Location = New System.Drawing.Point(503, 29)
        Me.tbOrdenDeCompra.Name = "tbOrdenDeCompra"
        Me.tbOrdenDeCompra.Size = New System.Drawing.Size(84, 20)
        Me.tbOrdenDeCompra.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(181, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "No. Nota"
        '
        'tbNota
        '
        Me.tbNota.Location = New System.Drawing.Point(184, 29)
        Me.tbNota.Name = "tbNota"
        Me.tbNota.Size = New System.Drawing.Size(84, 20)
        Me.tbNota.TabIndex = 5
        '
        'TabInformacion
        '
        Me.TabInformacion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabInformacion.Controls.Add(Me.tabProductos)
        Me.TabInformacion.Controls.Add(Me.tabPagos)
        Me.TabInformacion.Controls.Add(Me.tabVerificarInformacion)
        Me.TabInformacion.Location = New System.Drawing.Point(3, 173)
        Me.TabInformacion.Name = "TabInformacion"
        Me.TabInformacion.Size = New System.Drawing.Size(935, 288)
        Me.TabInformacion.TabIndex = 8
        Me.TabInformacion.TabStyle = CType(7, C1.Win.C1Command.TabStyleEnum)
        Me.TabInformacion.VisualStyle = CType(2, C1.Win.C1Command.VisualStyle)
        Me.TabInformacion.VisualStyleBase = CType(2, C1.Win.C1Command.VisualStyle)
        '
        'tabProductos
        '
        Me.tabProductos.Controls.Add(Me.TabControl1)
        Me.tabProductos.Controls.Add(Me.dgvProductos)
        Me.tabProductos.Location = New System.Drawing.Point(1, 24)
        Me.tabProductos.Name = "tabProductos"
        Me.tabProductos.Size = New System.Drawing.Size(933, 263)
        Me.tabProductos.TabIndex = 0
        Me.tabProductos.Text = "Detalle de Productos"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpTraslados)
        Me.TabControl1.Controls.Add(Me.tpRetenciones)
        Me.TabControl1.Location = New System.Drawing.Point(691, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(242, 260)
        Me.TabControl1.TabIndex = 1
        '
        'tpTraslados
        '
        Me.tpTraslados.Controls.Add(Me.txtTotImpTra)
        Me.tpTraslados.Controls.Add(Me.dgvImpuestosT)
        Me.tpTraslados.Location = New System.Drawing.Point(4, 22)
        Me.tpTraslados.Name = "tpTraslados"
        Me.tpTraslados.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTraslados.Size = New System.Drawing.Size(234, 234)
        Me.tpTraslados.TabIndex = 1
        Me.tpTraslados.Text = "Traslados"
        Me.tpTraslados.UseVisualStyleBackColor = True
        '
        'txtTotImpTra
        '
        Me.txtTotImpTra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotImpTra.Location = New System.Drawing.Point(130, 210)
        Me.txtTotImpTra.Name = "txtTotImpTra"
        Me.txtTotImpTra.ReadOnly = True
        Me.txtTotImpTra.Size = New System.Drawing.Size(100, 20)
        Me.txtTotImpTra.TabIndex = 1
        Me.txtTotImpTra.TabStop = False
        Me.txtTotImpTra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotImpTra.Visible = False
        '
        'dgvImpuestosT
        '
        Me.dgvImpuestosT.AllowUserToAddRows = False
        Me.dgvImpuestosT.AllowUserToDeleteRows = False
        Me.dgvImpuestosT.AllowUserToResizeRows = False
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvImpuestosT.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvImpuestosT.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpuestosT.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvImpuestosT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpuestosT.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvImpuestosT.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvImpuestosT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvImpuestosT.Location = New System.Drawing.Point(3, 3)
        Me.dgvImpuestosT.Name = "dgvImpuestosT"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpuestosT.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvImpuestosT.Size = New System.Drawing.Size(228, 228)
        Me.dgvImpuestosT.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Impuesto"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Porcentaje"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewCheckBoxColumn1.FalseValue = "0"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ToolTipText = "Incluir impuesto"
        Me.DataGridViewCheckBoxColumn1.TrueValue = "1"
        Me.DataGridViewCheckBoxColumn1.Width = 41
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Descripcion"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "RangoOFijo"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Valor Minimo"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "C2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn6.HeaderText = "%"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 40
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Factor"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "LocalOFederal"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'tpRetenciones
        '
        Me.tpRetenciones.Controls.Add(Me.txtTotImpRet)
        Me.tpRetenciones.Controls.Add(Me.dgvImpuestosR)
        Me.tpRetenciones.Location = New System.Drawing.Point(4, 22)
        Me.tpRetenciones.Name = "tpRetenciones"
        Me.tpRetenciones.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRetenciones.Size = New System.Drawing.Size(234, 234)
        Me.tpRetenciones.TabIndex = 0
        Me.tpRetenciones.Text = "Retenciones"
        Me.tpRetenciones.UseVisualStyleBackColor = True
        '
        'txtTotImpRet
        '
        Me.txtTotImpRet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotImpRet.Location = New System.Drawing.Point(130, 210)
        Me.txtTotImpRet.Name = "txtTotImpRet"
        Me.txtTotImpRet.ReadOnly = True
        Me.txtTotImpRet.Size = New System.Drawing.Size(100, 20)
        Me.txtTotImpRet.TabIndex = 2
        Me.txtTotImpRet.TabStop = False
        Me.txtTotImpRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotImpRet.Visible = False
        '
        'dgvImpuestosR
        '
        Me.dgvImpuestosR.AllowUserToAddRows = False
        Me.dgvImpuestosR.AllowUserToDeleteRows = False
        Me.dgvImpuestosR.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dgvImpuestosR.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvImpuestosR.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpuestosR.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvImpuestosR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpuestosR.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IRImpuesto, Me.IRPorcentaje, Me.IncluirImpuesto, Me.IRDescripcion, Me.IRRangoOFijo, Me.IRValorMinimo, Me.IRValorMaximo, Me.IRFactor, Me.IRLocalOFederal})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvImpuestosR.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgvImpuestosR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvImpuestosR.Location = New System.Drawing.Point(3, 3)
        Me.dgvImpuestosR.Name = "dgvImpuestosR"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpuestosR.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvImpuestosR.Size = New System.Drawing.Size(228, 228)
        Me.dgvImpuestosR.TabIndex = 1
        '
        'IRImpuesto
        '
        Me.IRImpuesto.HeaderText = "Impuesto"
        Me.IRImpuesto.Name = "IRImpuesto"
        Me.IRImpuesto.ReadOnly = True
        Me.IRImpuesto.Visible = False
        '
        'IRPorcentaje
        '
        Me.IRPorcentaje.HeaderText = "Porcentaje"
        Me.IRPorcentaje.Name = "IRPorcentaje"
        Me.IRPorcentaje.ReadOnly = True
        Me.IRPorcentaje.Visible = False
        '
        'IncluirImpuesto
        '
        Me.IncluirImpuesto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.IncluirImpuesto.FalseValue = "0"
        Me.IncluirImpuesto.HeaderText = "Incluir"
        Me.IncluirImpuesto.Name = "IncluirImpuesto"
        Me.IncluirImpuesto.ToolTipText = "Incluir impuesto"
        Me.IncluirImpuesto.TrueValue = "1"
        Me.IncluirImpuesto.Width = 41
        '
        'IRDescripcion
        '
        Me.IRDescripcion.HeaderText = "Descripcion"
        Me.IRDescripcion.Name = "IRDescripcion"
        Me.IRDescripcion.Width = 70
        '
        'IRRangoOFijo
        '
        Me.IRRangoOFijo.HeaderText = "RangoOFijo"
        Me.IRRangoOFijo.Name = "IRRangoOFijo"
        Me.IRRangoOFijo.ReadOnly = True
        Me.IRRangoOFijo.Visible = False
        '
        'IRValorMinimo
        '
        Me.IRValorMinimo.HeaderText = "Valor Minimo"
        Me.IRValorMinimo.Name = "IRValorMinimo"
        Me.IRValorMinimo.ReadOnly = True
        Me.IRValorMinimo.Visible = False
        '
        'IRValorMaximo
        '
        Me.IRValorMaximo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "C2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.IRValorMaximo.DefaultCellStyle = DataGridViewCellStyle14
        Me.IRValorMaximo.HeaderText = "%"
        Me.IRValorMaximo.Name = "IRValorMaximo"
        Me.IRValorMaximo.Width = 40
        '
        'IRFactor
        '
        Me.IRFactor.HeaderText = "Factor"
        Me.IRFactor.Name = "IRFactor"
        Me.IRFactor.ReadOnly = True
        Me.IRFactor.Visible = False
        '
        'IRLocalOFederal
        '
        Me.IRLocalOFederal.HeaderText = "LocalOFederal"
        Me.IRLocalOFederal.Name = "IRLocalOFederal"
        Me.IRLocalOFederal.ReadOnly = True
        Me.IRLocalOFederal.Visible = False
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvProductos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvProductos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProductos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Secuencia, Me.NoIdentificacion, Me.Descripcion, Me.Cantidad, Me.CveUnidad, Me.Unidad, Me.PrecioUnitario, Me.Descuento, Me.ImpuestoR, Me.ImpuestoT, Me.Total, Me.ClaveProdServ, Me.Omitir, Me.Buscar, Me.Existencia, Me.ExistenciaMasProducto, Me.RestaurarYAgregarAExistencias, Me.Procesado})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProductos.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvProductos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvProductos.Location = New System.Drawing.Point(3, 7)
        Me.dgvProductos.Name = "dgvProductos"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProductos.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvProductos.Size = New System.Drawing.Size(686, 253)
        Me.dgvProductos.TabIndex = 0
        '
        'Secuencia
        '
        Me.Secuencia.Frozen = True
        Me.Secuencia.HeaderText = "Secuencia"
        Me.Secuencia.Name = "Secuencia"
        Me.Secuencia.ReadOnly = True
        Me.Secuencia.Visible = False
        '
        'NoIdentificacion
        '
        Me.NoIdentificacion.Frozen = True
        Me.NoIdentificacion.HeaderText = "No. Identificacion"
        Me.NoIdentificacion.Name = "NoIdentificacion"
        Me.NoIdentificacion.ReadOnly = True
        '
        'Descripcion
        '
        Me.Descripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Descripcion.Frozen = True
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Width = 88
        '
        'Cantidad
        '
        Me.Cantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N3"
        DataGridViewCellStyle3.NullValue = "0"
        Me.Cantidad.DefaultCellStyle = DataGridViewCellStyle3
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 74
        '
        'CveUnidad
        '
        Me.CveUnidad.HeaderText = "Cve.Unidad"
        Me.CveUnidad.Name = "CveUnidad"
        Me.CveUnidad.ReadOnly = True
        '
        'Unidad
        '
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.Name = "Unidad"
        Me.Unidad.ReadOnly = True
        '
        'PrecioUnitario
        '
        Me.PrecioUnitario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.PrecioUnitario.DefaultCellStyle = DataGridViewCellStyle4
        Me.PrecioUnitario.HeaderText = "P.Unitario"
        Me.PrecioUnitario.Name = "PrecioUnitario"
        Me.PrecioUnitario.ReadOnly = True
        Me.PrecioUnitario.Width = 78
        '
        'Descuento
        '
        Me.Descuento.HeaderText = "Descuento"
        Me.Descuento.Name = "Descuento"
        Me.Descuento.ReadOnly = True
        '
        'ImpuestoR
        '
        Me.ImpuestoR.HeaderText = "Impuesto R."
        Me.ImpuestoR.Name = "ImpuestoR"
        Me.ImpuestoR.ReadOnly = True
        '
        'ImpuestoT
        '
        Me.ImpuestoT.HeaderText = "Impuesto T."
        Me.ImpuestoT.Name = "ImpuestoT"
        Me.ImpuestoT.ReadOnly = True
        '
        'Total
        '
        Me.Total.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle5
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 56
        '
        'ClaveProdServ
        '
        Me.ClaveProdServ.HeaderText = "Clave SAT"
        Me.ClaveProdServ.Name = "ClaveProdServ"
        Me.ClaveProdServ.ReadOnly = True
        '
        'Omitir
        '
        Me.Omitir.HeaderText = "Omitir"
        Me.Omitir.Name = "Omitir"
        Me.Omitir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Buscar
        '
        Me.Buscar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Buscar.HeaderText = "Buscar"
        Me.Buscar.Name = "Buscar"
        Me.Buscar.Width = 46
        '
        'Existencia
        '
        Me.Existencia.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N3"
        DataGridViewCellStyle15.NullValue = "0"
        Me.Existencia.DefaultCellStyle = DataGridViewCellStyle15
        Me.Existencia.HeaderText = "Existencia"
        Me.Existencia.Name = "Existencia"
        Me.Existencia.ReadOnly = True
        Me.Existencia.Width = 80
        '
        'ExistenciaMasProducto
        '
        Me.ExistenciaMasProducto.HeaderText = "(E+P)"
        Me.ExistenciaMasProducto.Name = "ExistenciaMasProducto"
        Me.ExistenciaMasProducto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ExistenciaMasProducto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'RestaurarYAgregarAExistencias
        '
        Me.RestaurarYAgregarAExistencias.HeaderText = "(E=0,E=P)"
        Me.RestaurarYAgregarAExistencias.Name = "RestaurarYAgregarAExistencias"
        Me.RestaurarYAgregarAExistencias.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RestaurarYAgregarAExistencias.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Procesado
        '
        Me.Procesado.HeaderText = "Procesado"
        Me.Procesado.Name = "Procesado"
        Me.Procesado.ReadOnly = True
        Me.Procesado.Visible = False
        '
        'tabPagos
        '
        Me.tabPagos.Controls.Add(Me.GroupBox3)
        Me.tabPagos.Controls.Add(Me.Label9)
        Me.tabPagos.Controls.Add(Me.tbSaldo)
        Me.tabPagos.Controls.Add(Me.Label10)
        Me.tabPagos.Controls.Add(Me.tbTotalPagado)
        Me.tabPagos.Controls.Add(Me.Label11)
        Me.tabPagos.Controls.Add(Me.tbTotalAPagar)
        Me.tabPagos.Controls.Add(Me.dgvDetalleDePagos)
        Me.tabPagos.Location = New System.Drawing.Point(1, 24)
        Me.tabPagos.Name = "tabPagos"
        Me.tabPagos.Size = New System.Drawing.Size(933, 263)
        Me.tabPagos.TabIndex = 1
        Me.tabPagos.Text = "Registro de Pagos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbPeriodoDeTiempo)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.dtpAPartirDe)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.cmbPeriodoDeTiempo)
        Me.GroupBox3.Controls.Add(Me.tbCreditoPor)
        Me.GroupBox3.Controls.Add(Me.tbAnticipo)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.numAPagarEn)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(623, 66)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        '
        'tbPeriodoDeTiempo
        '
        Me.tbPeriodoDeTiempo.BackColor = System.Drawing.Color.Yellow
        Me.tbPeriodoDeTiempo.Location = New System.Drawing.Point(326, 37)
        Me.tbPeriodoDeTiempo.Name = "tbPeriodoDeTiempo"
        Me.tbPeriodoDeTiempo.ReadOnly = True
        Me.tbPeriodoDeTiempo.Size = New System.Drawing.Size(34, 20)
        Me.tbPeriodoDeTiempo.TabIndex = 36
        Me.tbPeriodoDeTiempo.TabStop = False
        Me.tbPeriodoDeTiempo.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(355, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 13)
        Me.Label21.TabIndex = 35
        Me.Label21.Text = "Pagar cada:"
        '
        'dtpAPartirDe
        '
        Me.dtpAPartirDe.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpAPartirDe.Location = New System.Drawing.Point(453, 36)
        Me.dtpAPartirDe.Name = "dtpAPartirDe"
        Me.dtpAPartirDe.Size = New System.Drawing.Size(108, 20)
        Me.dtpAPartirDe.TabIndex = 34
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(462, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(58, 13)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "A partir de:"
        '
        'cmbPeriodoDeTiempo
        '
        Me.cmbPeriodoDeTiempo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodoDeTiempo.FormattingEnabled = True
        Me.cmbPeriodoDeTiempo.Location = New System.Drawing.Point(326, 36)
        Me.cmbPeriodoDeTiempo.Name = "cmbPeriodoDeTiempo"
        Me.cmbPeriodoDeTiempo.Size = New System.Drawing.Size(121, 21)
        Me.cmbPeriodoDeTiempo.TabIndex = 32
        '
        'tbCreditoPor
        '
        Me.tbCreditoPor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCreditoPor.Enabled = False
        Me.tbCreditoPor.Location = New System.Drawing.Point(99, 36)
        Me.tbCreditoPor.Name = "tbCreditoPor"
        Me.tbCreditoPor.ReadOnly = True
        Me.tbCreditoPor.Size = New System.Drawing.Size(100, 20)
        Me.tbCreditoPor.TabIndex = 31
        '
        'tbAnticipo
        '
        Me.tbAnticipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAnticipo.Location = New System.Drawing.Point(99, 13)
        Me.tbAnticipo.Name = "tbAnticipo"
        Me.tbAnticipo.Size = New System.Drawing.Size(100, 20)
        Me.tbAnticipo.TabIndex = 30
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(215, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(105, 13)
        Me.Label18.TabIndex = 29
        Me.Label18.Text = "Cantidad de abonos:"
        '
        'numAPagarEn
        '
        Me.numAPagarEn.Location = New System.Drawing.Point(245, 36)
        Me.numAPagarEn.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numAPagarEn.Name = "numAPagarEn"
        Me.numAPagarEn.Size = New System.Drawing.Size(46, 20)
        Me.numAPagarEn.TabIndex = 28
        Me.numAPagarEn.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 13)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "Credito por:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 13)
        Me.Label16.TabIndex = 24
        Me.Label16.Text = "Anticipo:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(737, 241)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Saldo"
        '
        'tbSaldo
        '
        Me.tbSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSaldo.Enabled = False
        Me.tbSaldo.Location = New System.Drawing.Point(839, 238)
        Me.tbSaldo.Name = "tbSaldo"
        Me.tbSaldo.ReadOnly = True
        Me.tbSaldo.Size = New System.Drawing.Size(84, 20)
        Me.tbSaldo.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(737, 215)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Total pagado"
        '
        'tbTotalPagado
        '
        Me.tbTotalPagado.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTotalPagado.Enabled = False
        Me.tbTotalPagado.Location = New System.Drawing.Point(839, 212)
        Me.tbTotalPagado.Name = "tbTotalPagado"
        Me.tbTotalPagado.ReadOnly = True
        Me.tbTotalPagado.Size = New System.Drawing.Size(84, 20)
        Me.tbTotalPagado.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Total a pagar"
        '
        'tbTotalAPagar
        '
        Me.tbTotalAPagar.Enabled = False
        Me.tbTotalAPagar.Location = New System.Drawing.Point(107, 3)
        Me.tbTotalAPagar.Name = "tbTotalAPagar"
        Me.tbTotalAPagar.ReadOnly = True
        Me.tbTotalAPagar.Size = New System.Drawing.Size(100, 20)
        Me.tbTotalAPagar.TabIndex = 18
        '
        'dgvDetalleDePagos
        '
        Me.dgvDetalleDePagos.AllowUserToAddRows = False
        Me.dgvDetalleDePagos.AllowUserToDeleteRows = False
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvDetalleDePagos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvDetalleDePagos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetalleDePagos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvDetalleDePagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalleDePagos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NumeroDePago, Me.FechaProgramada, Me.ImporteProgramado, Me.FormaDePago, Me.Banco, Me.NumeroDeOperacion, Me.FechaDePago, Me.ImportePagado, Me.Observaciones})
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDetalleDePagos.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvDetalleDePagos.Location = New System.Drawing.Point(5, 101)
        Me.dgvDetalleDePagos.Name = "dgvDetalleDePagos"
        Me.dgvDetalleDePagos.ReadOnly = True
        Me.dgvDetalleDePagos.Size = New System.Drawing.Size(927, 105)
        Me.dgvDetalleDePagos.TabIndex = 11
        '
        'NumeroDePago
        '
        DataGridViewCellStyle22.Format = "N0"
        DataGridViewCellStyle22.NullValue = "0"
        Me.NumeroDePago.DefaultCellStyle = DataGridViewCellStyle22
        Me.NumeroDePago.HeaderText = "Número de Pago"
        Me.NumeroDePago.Name = "NumeroDePago"
        Me.NumeroDePago.ReadOnly = True
        '
        'FechaProgramada
        '
        Me.FechaProgramada.HeaderText = "Fecha Programada"
        Me.FechaProgramada.Name = "FechaProgramada"
        Me.FechaProgramada.ReadOnly = True
        '
        'ImporteProgramado
        '
        Me.ImporteProgramado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "C2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.ImporteProgramado.DefaultCellStyle = DataGridViewCellStyle23
        Me.ImporteProgramado.HeaderText = "Importe Programado"
        Me.ImporteProgramado.Name = "ImporteProgramado"
        Me.ImporteProgramado.ReadOnly = True
        Me.ImporteProgramado.Width = 116
        '
        'FormaDePago
        '
        Me.FormaDePago.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FormaDePago.HeaderText = "Forma de Pago"
        Me.FormaDePago.Name = "FormaDePago"
        Me.FormaDePago.ReadOnly = True
        Me.FormaDePago.Width = 73
        '
        'Banco
        '
        Me.Banco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Banco.HeaderText = "Banco"
        Me.Banco.Name = "Banco"
        Me.Banco.ReadOnly = True
        Me.Banco.Width = 63
        '
        'NumeroDeOperacion
        '
        Me.NumeroDeOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NumeroDeOperacion.HeaderText = "Numero de Operacion"
        Me.NumeroDeOperacion.Name = "NumeroDeOperacion"
        Me.NumeroDeOperacion.ReadOnly = True
        Me.NumeroDeOperacion.Width = 124
        '
        'FechaDePago
        '
        Me.FechaDePago.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FechaDePago.HeaderText = "Fecha de Pago"
        Me.FechaDePago.Name = "FechaDePago"
        Me.FechaDePago.ReadOnly = True
        Me.FechaDePago.Width = 74
        '
        'ImportePagado
        '
        Me.ImportePagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "C2"
        DataGridViewCellStyle24.NullValue = "0"
        Me.ImportePagado.DefaultCellStyle = DataGridViewCellStyle24
        Me.ImportePagado.HeaderText = "Importe Pagado"
        Me.ImportePagado.Name = "ImportePagado"
        Me.ImportePagado.ReadOnly = True
        Me.ImportePagado.Width = 98
        '
        'Observaciones
        '
        Me.Observaciones.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Observaciones.HeaderText = "Observaciones"
        Me.Observaciones.Name = "Observaciones"
        Me.Observaciones.ReadOnly = True
        Me.Observaciones.Width = 103
        '
        'tabVerificarInformacion
        '
        Me.tabVerificarInformacion.Location = New System.Drawing.Point(1, 24)
        Me.tabVerificarInformacion.Name = "tabVerificarInformacion"
        Me.tabVerificarInformacion.Size = New System.Drawing.Size(933, 263)
        Me.tabVerificarInformacion.TabIndex = 2
        Me.tabVerificarInformacion.Text = "Verificar Informacion"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(356, 529)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 13)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Impuestos Retenidos"
        '
        'tbImpuestosR
        '
        Me.tbImpuestosR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbImpuestosR.Location = New System.Drawing.Point(477, 525)
        Me.tbImpuestosR.Name = "tbImpuestosR"
        Me.tbImpuestosR.ReadOnly = True
        Me.tbImpuestosR.Size = New System.Drawing.Size(84, 20)
        Me.tbImpuestosR.TabIndex = 16
        Me.tbImpuestosR.TabStop = False
        Me.tbImpuestosR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(356, 507)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Impuestos trasladados"
        '
        'tbImpuestosT
        '
        Me.tbImpuestosT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbImpuestosT.Location = New System.Drawing.Point(477, 503)
        Me.tbImpuestosT.Name = "tbImpuestosT"
        Me.tbImpuestosT.ReadOnly = True
        Me.tbImpuestosT.Size = New System.Drawing.Size(84, 20)
        Me.tbImpuestosT.TabIndex = 14
        Me.tbImpuestosT.TabStop = False
        Me.tbImpuestosT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(567, 552)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Total"
        '
        'tbTotal
        '
        Me.tbTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTotal.Location = New System.Drawing.Point(604, 548)
        Me.tbTotal.Name = "tbTotal"
        Me.tbTotal.ReadOnly = True
        Me.tbTotal.Size = New System.Drawing.Size(84, 20)
        Me.tbTotal.TabIndex = 20
        Me.tbTotal.TabStop = False
        Me.tbTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(356, 552)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Otros"
        '
        'tbOtros
        '
        Me.tbOtros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOtros.Location = New System.Drawing.Point(477, 548)
        Me.tbOtros.Name = "tbOtros"
        Me.tbOtros.ReadOnly = True
        Me.tbOtros.Size = New System.Drawing.Size(84, 20)
        Me.tbOtros.TabIndex = 18
        Me.tbOtros.TabStop = False
        Me.tbOtros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(356, 485)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Descuento"
        '
        'tbDescuento
        '
        Me.tbDescuento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDescuento.Location = New System.Drawing.Point(477, 481)
        Me.tbDescuento.Name = "tbDescuento"
        Me.tbDescuento.ReadOnly = True
        Me.tbDescuento.Size = New System.Drawing.Size(84, 20)
        Me.tbDescuento.TabIndex = 12
        Me.tbDescuento.TabStop = False
        Me.tbDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(211, 485)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Sub Total"
        '
        'tbSubTotal
        '
        Me.tbSubTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSubTotal.Location = New System.Drawing.Point(266, 481)
        Me.tbSubTotal.Name = "tbSubTotal"
        Me.tbSubTotal.ReadOnly = True
        Me.tbSubTotal.Size = New System.Drawing.Size(84, 20)
        Me.tbSubTotal.TabIndex = 10
        Me.tbSubTotal.TabStop = False
        Me.tbSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(815, 507)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 23
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(876, 507)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 24
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnSiguiente
        '
        Me.btnSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSiguiente.BackColor = System.Drawing.SystemColors.Control
        Me.btnSiguiente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSiguiente.Location = New System.Drawing.Point(754, 507)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(62, 62)
        Me.btnSiguiente.TabIndex = 22
        Me.btnSiguiente.Text = "Siguiente"
        Me.btnSiguiente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSiguiente.UseVisualStyleBackColor = True
        '
        'cboAlmacenes
        '
        Me.cboAlmacenes.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboAlmacenes.AllowColMove = False
        Me.cboAlmacenes.AllowSort = False
        Me.cboAlmacenes.AlternatingRows = True
        Me.cboAlmacenes.AutoCompletion = True
        Me.cboAlmacenes.AutoDropDown = True
        Me.cboAlmacenes.AutoSelect = True
        Me.cboAlmacenes.Caption = ""
        Me.cboAlmacenes.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAlmacenes.ColumnHeaders = False
        Me.cboAlmacenes.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboAlmacenes.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboAlmacenes.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboAlmacenes.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboAlmacenes.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlmacenes.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAlmacenes.Images.Add(CType(resources.GetObject("cboAlmacenes.Images"), System.Drawing.Image))
        Me.cboAlmacenes.Location = New System.Drawing.Point(75, 29)
        Me.cboAlmacenes.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboAlmacenes.MatchEntryTimeout = CType(2000, Long)
        Me.cboAlmacenes.MaxDropDownItems = CType(5, Short)
        Me.cboAlmacenes.MaxLength = 100
        Me.cboAlmacenes.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboAlmacenes.Size = New System.Drawing.Size(633, 21)
        Me.cboAlmacenes.TabIndex = 5
        Me.cboAlmacenes.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
        '
        'tbNombre
        '
        Me.tbNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbNombre.Enabled = False
        Me.tbNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbNombre.Location = New System.Drawing.Point(75, 6)
        Me.tbNombre.MaxLength = 254
        Me.tbNombre.Name = "tbNombre"
        Me.tbNombre.ReadOnly = True
        Me.tbNombre.Size = New System.Drawing.Size(633, 20)
        Me.tbNombre.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Proveedor"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 33)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Almacen"
        '
        'btnValidarProductos
        '
        Me.btnValidarProductos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnValidarProductos.BackColor = System.Drawing.SystemColors.Control
        Me.btnValidarProductos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnValidarProductos.Location = New System.Drawing.Point(754, 467)
        Me.btnValidarProductos.Name = "btnValidarProductos"
        Me.btnValidarProductos.Size = New System.Drawing.Size(183, 37)
        Me.btnValidarProductos.TabIndex = 21
        Me.btnValidarProductos.Text = "Validar"
        Me.btnValidarProductos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnValidarProductos.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chbEen0EmasP)
        Me.GroupBox1.Controls.Add(Me.chbEmasP)
        Me.GroupBox1.Controls.Add(Me.chbOmitir)
        Me.GroupBox1.Location = New System.Drawing.Point(717, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 54)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Afectacion General"
        '
        'chbEen0EmasP
        '
        Me.chbEen0EmasP.AutoSize = True
        Me.chbEen0EmasP.Location = New System.Drawing.Point(152, 23)
        Me.chbEen0EmasP.Name = "chbEen0EmasP"
        Me.chbEen0EmasP.Size = New System.Drawing.Size(68, 17)
        Me.chbEen0EmasP.TabIndex = 2
        Me.chbEen0EmasP.Text = "E=0,E+P"
        Me.chbEen0EmasP.UseVisualStyleBackColor = True
        '
        'chbEmasP
        '
        Me.chbEmasP.AutoSize = True
        Me.chbEmasP.Location = New System.Drawing.Point(79, 23)
        Me.chbEmasP.Name = "chbEmasP"
        Me.chbEmasP.Size = New System.Drawing.Size(46, 17)
        Me.chbEmasP.TabIndex = 1
        Me.chbEmasP.Text = "E+P"
        Me.chbEmasP.UseVisualStyleBackColor = True
        '
        'chbOmitir
        '
        Me.chbOmitir.AutoSize = True
        Me.chbOmitir.Location = New System.Drawing.Point(5, 23)
        Me.chbOmitir.Name = "chbOmitir"
        Me.chbOmitir.Size = New System.Drawing.Size(52, 17)
        Me.chbOmitir.TabIndex = 0
        Me.chbOmitir.Text = "Omitir"
        Me.chbOmitir.UseVisualStyleBackColor = True
        '
        'gbCapturaP
        '
        Me.gbCapturaP.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.gbCapturaP.Controls.Add(Me.cboCClaveDeUnidad)
        Me.gbCapturaP.Controls.Add(Me.btnIngresar)
        Me.gbCapturaP.Controls.Add(Me.Label28)
        Me.gbCapturaP.Controls.Add(Me.tbCTotal)
        Me.gbCapturaP.Controls.Add(Me.Label27)
        Me.gbCapturaP.Controls.Add(Me.tbCPUnitario)
        Me.gbCapturaP.Controls.Add(Me.Label26)
        Me.gbCapturaP.Controls.Add(Me.Label25)
        Me.gbCapturaP.Controls.Add(Me.tbCCantidad)
        Me.gbCapturaP.Controls.Add(Me.Label24)
        Me.gbCapturaP.Controls.Add(Me.tbCDescripcion)
        Me.gbCapturaP.Controls.Add(Me.Label23)
        Me.gbCapturaP.Controls.Add(Me.tbCNoIdentificacion)
        Me.gbCapturaP.Location = New System.Drawing.Point(5, 110)
        Me.gbCapturaP.Name = "gbCapturaP"
        Me.gbCapturaP.Size = New System.Drawing.Size(933, 57)
        Me.gbCapturaP.TabIndex = 7
        Me.gbCapturaP.TabStop = False
        '
        'cboCClaveDeUnidad
        '
        Me.cboCClaveDeUnidad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCClaveDeUnidad.FormattingEnabled = True
        Me.cboCClaveDeUnidad.Location = New System.Drawing.Point(489, 27)
        Me.cboCClaveDeUnidad.Name = "cboCClaveDeUnidad"
        Me.cboCClaveDeUnidad.Size = New System.Drawing.Size(206, 21)
        Me.cboCClaveDeUnidad.TabIndex = 7
        '
        'btnIngresar
        '
        Me.btnIngresar.BackColor = System.Drawing.SystemColors.Control
        Me.btnIngresar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIngresar.Location = New System.Drawing.Point(871, 12)
        Me.btnIngresar.Name = "btnIngresar"
        Me.btnIngresar.Size = New System.Drawing.Size(57, 36)
        Me.btnIngresar.TabIndex = 12
        Me.btnIngresar.Text = "Ingresar"
        Me.btnIngresar.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(804, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(31, 13)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Total"
        '
        'tbCTotal
        '
        Me.tbCTotal.Location = New System.Drawing.Point(785, 27)
        Me.tbCTotal.Name = "tbCTotal"
        Me.tbCTotal.ReadOnly = True
        Me.tbCTotal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbCTotal.Size = New System.Drawing.Size(84, 20)
        Me.tbCTotal.TabIndex = 11
        Me.tbCTotal.TabStop = False
        Me.tbCTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(709, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 13)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "P. Unitario"
        '
        'tbCPUnitario
        '
        Me.tbCPUnitario.Location = New System.Drawing.Point(698, 27)
        Me.tbCPUnitario.Name = "tbCPUnitario"
        Me.tbCPUnitario.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbCPUnitario.Size = New System.Drawing.Size(84, 20)
        Me.tbCPUnitario.TabIndex = 9
        Me.tbCPUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(547, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 13)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Cve. Unidad"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(419, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(49, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Cantidad"
        '
        'tbCCantidad
        '
        Me.tbCCantidad.Location = New System.Drawing.Point(403, 27)
        Me.tbCCantidad.Name = "tbCCantidad"
        Me.tbCCantidad.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbCCantidad.Size = New System.Drawing.Size(84, 20)
        Me.tbCCantidad.TabIndex = 5
        Me.tbCCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(93, 11)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Descripcion"
        '
        'tbCDescripcion
        '
        Me.tbCDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbCDescripcion.Location = New System.Drawing.Point(96, 27)
        Me.tbCDescripcion.Name = "tbCDescripcion"
        Me.tbCDescripcion.Size = New System.Drawing.Size(304, 20)
        Me.tbCDescripcion.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "No. Identificacion"
        '
        'tbCNoIdentificacion
        '
        Me.tbCNoIdentificacion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbCNoIdentificacion.Location = New System.Drawing.Point(9, 27)
        Me.tbCNoIdentificacion.Name = "tbCNoIdentificacion"
        Me.tbCNoIdentificacion.Size = New System.Drawing.Size(84, 20)
        Me.tbCNoIdentificacion.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.btnHomologarCodigos)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 467)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(189, 47)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Homologar Codigos"
        '
        'btnHomologarCodigos
        '
        Me.btnHomologarCodigos.BackColor = System.Drawing.SystemColors.Control
        Me.btnHomologarCodigos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHomologarCodigos.Location = New System.Drawing.Point(6, 19)
        Me.btnHomologarCodigos.Name = "btnHomologarCodigos"
        Me.btnHomologarCodigos.Size = New System.Drawing.Size(178, 21)
        Me.btnHomologarCodigos.TabIndex = 0
        Me.btnHomologarCodigos.Text = "No Identificacion --> Codigo Local"
        Me.btnHomologarCodigos.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(725, 10)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 28
        Me.Label29.Text = "CUENTA"
        '
        'tbCuenta
        '
        Me.tbCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCuenta.Location = New System.Drawing.Point(785, 6)
        Me.tbCuenta.Name = "tbCuenta"
        Me.tbCuenta.ReadOnly = True
        Me.tbCuenta.Size = New System.Drawing.Size(100, 20)
        Me.tbCuenta.TabIndex = 27
        Me.tbCuenta.TabStop = False
        '
        'ucCapturaDeProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.tbCuenta)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.gbCapturaP)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnValidarProductos)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.tbNombre)
        Me.Controls.Add(Me.cboAlmacenes)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnSiguiente)
        Me.Controls.Add(Me.tbImpuestosT)
        Me.Controls.Add(Me.tbImpuestosR)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.tbDescuento)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TabInformacion)
        Me.Controls.Add(Me.tbSubTotal)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tbTotal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbOtros)
        Me.Name = "ucCapturaDeProductos"
        Me.Size = New System.Drawing.Size(946, 571)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.TabInformacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabInformacion.ResumeLayout(False)
        Me.tabProductos.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpTraslados.ResumeLayout(False)
        Me.tpTraslados.PerformLayout()
        CType(Me.dgvImpuestosT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRetenciones.ResumeLayout(False)
        Me.tpRetenciones.PerformLayout()
        CType(Me.dgvImpuestosR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPagos.ResumeLayout(False)
        Me.tabPagos.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numAPagarEn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDetalleDePagos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbCapturaP.ResumeLayout(False)
        Me.gbCapturaP.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
