<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucReimprimirFactura
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucReimprimirFactura))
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtNombreDelCliente = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.cboCaja = New C1.Win.C1List.C1Combo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpFechaDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvVentas = New System.Windows.Forms.DataGridView()
        Me.dgvPagos = New System.Windows.Forms.DataGridView()
        Me.RDPNumeroDeAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPFechaProgramada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPImporteProgramado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPFechaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPImportePagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPSerieDeFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPNumeroDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RDPReimprimir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Secuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Version = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MetodoDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Credito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTotalDeLaVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reimprimir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.VerPagos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.txtEmpresa)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.txtNombreDelCliente)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox1.Controls.Add(Me.cboCaja)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtpFechaHasta)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpFechaDesde)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboAlmacenes)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(712, 90)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(640, 17)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(72, 63)
        Me.btnBuscar.TabIndex = 13
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtEmpresa
        '
        Me.txtEmpresa.BackColor = System.Drawing.Color.Yellow
        Me.txtEmpresa.Location = New System.Drawing.Point(191, 37)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.ReadOnly = True
        Me.txtEmpresa.Size = New System.Drawing.Size(34, 20)
        Me.txtEmpresa.TabIndex = 7
        Me.txtEmpresa.TabStop = False
        Me.txtEmpresa.Visible = False
        '
        'txtCliente
        '
        Me.txtCliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCliente.Location = New System.Drawing.Point(65, 37)
        Me.txtCliente.MaxLength = 7
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(83, 20)
        Me.txtCliente.TabIndex = 5
        '
        'txtNombreDelCliente
        '
        Me.txtNombreDelCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreDelCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtNombreDelCliente.Location = New System.Drawing.Point(191, 37)
        Me.txtNombreDelCliente.MaxLength = 254
        Me.txtNombreDelCliente.Name = "txtNombreDelCliente"
        Me.txtNombreDelCliente.ReadOnly = True
        Me.txtNombreDelCliente.Size = New System.Drawing.Size(442, 20)
        Me.txtNombreDelCliente.TabIndex = 8
        Me.txtNombreDelCliente.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Cliente"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuscarCliente.Location = New System.Drawing.Point(149, 37)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarCliente.TabIndex = 6
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'cboCaja
        '
        Me.cboCaja.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboCaja.AllowColMove = False
        Me.cboCaja.AllowSort = False
        Me.cboCaja.AlternatingRows = True
        Me.cboCaja.AutoCompletion = True
        Me.cboCaja.AutoDropDown = True
        Me.cboCaja.AutoSelect = True
        Me.cboCaja.Caption = ""
        Me.cboCaja.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCaja.ColumnHeaders = False
        Me.cboCaja.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboCaja.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboCaja.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboCaja.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboCaja.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCaja.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCaja.Images.Add(CType(resources.GetObject("cboCaja.Images"), System.Drawing.Image))
        Me.cboCaja.Location = New System.Drawing.Point(513, 10)
        Me.cboCaja.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboCaja.MatchEntryTimeout = CType(2000, Long)
        Me.cboCaja.MaxDropDownItems = CType(5, Short)
        Me.cboCaja.MaxLength = 100
        Me.cboCaja.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboCaja.Name = "cboCaja"
        Me.cboCaja.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboCaja.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboCaja.Size = New System.Drawing.Size(120, 21)
        Me.cboCaja.TabIndex = 3
        Me.cboCaja.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboCaja.PropBag = resources.GetString("cboCaja.PropBag")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(481, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Caja"
        '
        'dtpFechaHasta
        '
        Me.dtpFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaHasta.Location = New System.Drawing.Point(362, 63)
        Me.dtpFechaHasta.Name = "dtpFechaHasta"
        Me.dtpFechaHasta.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaHasta.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(318, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Hasta"
        '
        'dtpFechaDesde
        '
        Me.dtpFechaDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaDesde.Location = New System.Drawing.Point(65, 63)
        Me.dtpFechaDesde.Name = "dtpFechaDesde"
        Me.dtpFechaDesde.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaDesde.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Desde"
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
        Me.cboAlmacenes.Location = New System.Drawing.Point(65, 10)
        Me.cboAlmacenes.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboAlmacenes.MatchEntryTimeout = CType(2000, Long)
        Me.cboAlmacenes.MaxDropDownItems = CType(5, Short)
        Me.cboAlmacenes.MaxLength = 100
        Me.cboAlmacenes.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboAlmacenes.Size = New System.Drawing.Size(399, 21)
        Me.cboAlmacenes.TabIndex = 1
        Me.cboAlmacenes.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Almacen"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 99)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvVentas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvPagos)
        Me.SplitContainer1.Size = New System.Drawing.Size(712, 429)
        Me.SplitContainer1.SplitterDistance = 214
        Me.SplitContainer1.TabIndex = 2
        '
        'dgvVentas
        '
        Me.dgvVentas.AllowUserToAddRows = False
        Me.dgvVentas.AllowUserToDeleteRows = False
        Me.dgvVentas.AllowUserToOrderColumns = True
        Me.dgvVentas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvVentas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvVentas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvVentas.BackgroundColor = System.Drawing.Color.White
        Me.dgvVentas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVentas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Secuencia, Me.cOperacion, Me.Version, Me.cSerie, Me.cFactura, Me.MetodoDePago, Me.Credito, Me.cCliente, Me.cNombre, Me.cFecha, Me.cHora, Me.cTotalDeLaVenta, Me.cUUID, Me.Reimprimir, Me.VerPagos})
        Me.dgvVentas.Location = New System.Drawing.Point(3, 3)
        Me.dgvVentas.Name = "dgvVentas"
        Me.dgvVentas.Size = New System.Drawing.Size(706, 208)
        Me.dgvVentas.TabIndex = 2
        '
        'dgvPagos
        '
        Me.dgvPagos.AllowUserToAddRows = False
        Me.dgvPagos.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvPagos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPagos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RDPNumeroDeAbono, Me.RDPFechaProgramada, Me.RDPImporteProgramado, Me.RDPFechaDePago, Me.RDPImportePagado, Me.RDPSerieDeFactura, Me.RDPFolio, Me.RDPUUID, Me.RDPNumeroDePago, Me.RDPReimprimir})
        Me.dgvPagos.Location = New System.Drawing.Point(3, 3)
        Me.dgvPagos.Name = "dgvPagos"
        Me.dgvPagos.ReadOnly = True
        Me.dgvPagos.Size = New System.Drawing.Size(706, 205)
        Me.dgvPagos.TabIndex = 3
        '
        'RDPNumeroDeAbono
        '
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = "0"
        Me.RDPNumeroDeAbono.DefaultCellStyle = DataGridViewCellStyle3
        Me.RDPNumeroDeAbono.HeaderText = "Número de Abono"
        Me.RDPNumeroDeAbono.Name = "RDPNumeroDeAbono"
        Me.RDPNumeroDeAbono.ReadOnly = True
        '
        'RDPFechaProgramada
        '
        Me.RDPFechaProgramada.HeaderText = "Fecha Programada"
        Me.RDPFechaProgramada.Name = "RDPFechaProgramada"
        Me.RDPFechaProgramada.ReadOnly = True
        '
        'RDPImporteProgramado
        '
        Me.RDPImporteProgramado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.RDPImporteProgramado.DefaultCellStyle = DataGridViewCellStyle4
        Me.RDPImporteProgramado.HeaderText = "Importe Programado"
        Me.RDPImporteProgramado.Name = "RDPImporteProgramado"
        Me.RDPImporteProgramado.ReadOnly = True
        Me.RDPImporteProgramado.Width = 116
        '
        'RDPFechaDePago
        '
        Me.RDPFechaDePago.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.RDPFechaDePago.HeaderText = "Fecha de Pago"
        Me.RDPFechaDePago.Name = "RDPFechaDePago"
        Me.RDPFechaDePago.ReadOnly = True
        Me.RDPFechaDePago.Width = 74
        '
        'RDPImportePagado
        '
        Me.RDPImportePagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.RDPImportePagado.DefaultCellStyle = DataGridViewCellStyle5
        Me.RDPImportePagado.HeaderText = "Importe Pagado"
        Me.RDPImportePagado.Name = "RDPImportePagado"
        Me.RDPImportePagado.ReadOnly = True
        Me.RDPImportePagado.Width = 98
        '
        'RDPSerieDeFactura
        '
        Me.RDPSerieDeFactura.HeaderText = "Serie de factura"
        Me.RDPSerieDeFactura.Name = "RDPSerieDeFactura"
        Me.RDPSerieDeFactura.ReadOnly = True
        '
        'RDPFolio
        '
        Me.RDPFolio.HeaderText = "Folio de Factura"
        Me.RDPFolio.Name = "RDPFolio"
        Me.RDPFolio.ReadOnly = True
        '
        'RDPUUID
        '
        Me.RDPUUID.HeaderText = "UUID"
        Me.RDPUUID.Name = "RDPUUID"
        Me.RDPUUID.ReadOnly = True
        '
        'RDPNumeroDePago
        '
        Me.RDPNumeroDePago.HeaderText = "NDP"
        Me.RDPNumeroDePago.Name = "RDPNumeroDePago"
        Me.RDPNumeroDePago.ReadOnly = True
        Me.RDPNumeroDePago.Visible = False
        '
        'RDPReimprimir
        '
        Me.RDPReimprimir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.RDPReimprimir.HeaderText = "Reimprimir"
        Me.RDPReimprimir.Name = "RDPReimprimir"
        Me.RDPReimprimir.ReadOnly = True
        Me.RDPReimprimir.UseColumnTextForButtonValue = True
        Me.RDPReimprimir.Width = 61
        '
        'Secuencia
        '
        Me.Secuencia.HeaderText = "Secuencia"
        Me.Secuencia.Name = "Secuencia"
        Me.Secuencia.ReadOnly = True
        Me.Secuencia.Visible = False
        '
        'cOperacion
        '
        Me.cOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle6.NullValue = Nothing
        Me.cOperacion.DefaultCellStyle = DataGridViewCellStyle6
        Me.cOperacion.HeaderText = "Operacion"
        Me.cOperacion.MaxInputLength = 50
        Me.cOperacion.Name = "cOperacion"
        Me.cOperacion.ReadOnly = True
        Me.cOperacion.Width = 81
        '
        'Version
        '
        Me.Version.HeaderText = "Version"
        Me.Version.Name = "Version"
        Me.Version.ReadOnly = True
        '
        'cSerie
        '
        Me.cSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cSerie.HeaderText = "Serie"
        Me.cSerie.Name = "cSerie"
        Me.cSerie.ReadOnly = True
        Me.cSerie.Width = 56
        '
        'cFactura
        '
        Me.cFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle7.Format = "9999999"
        DataGridViewCellStyle7.NullValue = "0"
        Me.cFactura.DefaultCellStyle = DataGridViewCellStyle7
        Me.cFactura.HeaderText = "Factura"
        Me.cFactura.Name = "cFactura"
        Me.cFactura.ReadOnly = True
        Me.cFactura.Width = 68
        '
        'MetodoDePago
        '
        Me.MetodoDePago.HeaderText = "M.D.P."
        Me.MetodoDePago.Name = "MetodoDePago"
        Me.MetodoDePago.ReadOnly = True
        '
        'Credito
        '
        Me.Credito.HeaderText = "Credito"
        Me.Credito.Name = "Credito"
        Me.Credito.ReadOnly = True
        '
        'cCliente
        '
        Me.cCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.cCliente.DefaultCellStyle = DataGridViewCellStyle8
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
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cNombre.DefaultCellStyle = DataGridViewCellStyle9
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
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cHora.DefaultCellStyle = DataGridViewCellStyle10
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
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.cTotalDeLaVenta.DefaultCellStyle = DataGridViewCellStyle11
        Me.cTotalDeLaVenta.HeaderText = "Total de la venta"
        Me.cTotalDeLaVenta.MaxInputLength = 17
        Me.cTotalDeLaVenta.Name = "cTotalDeLaVenta"
        Me.cTotalDeLaVenta.ReadOnly = True
        Me.cTotalDeLaVenta.ToolTipText = "Total de la venta"
        Me.cTotalDeLaVenta.Width = 78
        '
        'cUUID
        '
        Me.cUUID.HeaderText = "UUID"
        Me.cUUID.Name = "cUUID"
        Me.cUUID.ReadOnly = True
        '
        'Reimprimir
        '
        Me.Reimprimir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Reimprimir.HeaderText = "Reimprimir"
        Me.Reimprimir.Name = "Reimprimir"
        Me.Reimprimir.Width = 61
        '
        'VerPagos
        '
        Me.VerPagos.HeaderText = "Ver Pagos"
        Me.VerPagos.Name = "VerPagos"
        '
        'ucReimprimirFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucReimprimirFactura"
        Me.Size = New System.Drawing.Size(722, 544)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboCaja As C1.Win.C1List.C1Combo
    Friend WithEvents Label5 As Label
    Friend WithEvents dtpFechaHasta As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents dtpFechaDesde As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents Label1 As Label
    Friend WithEvents txtEmpresa As TextBox
    Friend WithEvents txtCliente As TextBox
    Friend WithEvents txtNombreDelCliente As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents btnBuscar As Button
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents dgvVentas As DataGridView
    Friend WithEvents dgvPagos As DataGridView
    Friend WithEvents RDPNumeroDeAbono As DataGridViewTextBoxColumn
    Friend WithEvents RDPFechaProgramada As DataGridViewTextBoxColumn
    Friend WithEvents RDPImporteProgramado As DataGridViewTextBoxColumn
    Friend WithEvents RDPFechaDePago As DataGridViewTextBoxColumn
    Friend WithEvents RDPImportePagado As DataGridViewTextBoxColumn
    Friend WithEvents RDPSerieDeFactura As DataGridViewTextBoxColumn
    Friend WithEvents RDPFolio As DataGridViewTextBoxColumn
    Friend WithEvents RDPUUID As DataGridViewTextBoxColumn
    Friend WithEvents RDPNumeroDePago As DataGridViewTextBoxColumn
    Friend WithEvents RDPReimprimir As DataGridViewButtonColumn
    Friend WithEvents Secuencia As DataGridViewTextBoxColumn
    Friend WithEvents cOperacion As DataGridViewTextBoxColumn
    Friend WithEvents Version As DataGridViewTextBoxColumn
    Friend WithEvents cSerie As DataGridViewTextBoxColumn
    Friend WithEvents cFactura As DataGridViewTextBoxColumn
    Friend WithEvents MetodoDePago As DataGridViewTextBoxColumn
    Friend WithEvents Credito As DataGridViewTextBoxColumn
    Friend WithEvents cCliente As DataGridViewTextBoxColumn
    Friend WithEvents cNombre As DataGridViewTextBoxColumn
    Friend WithEvents cFecha As DataGridViewTextBoxColumn
    Friend WithEvents cHora As DataGridViewTextBoxColumn
    Friend WithEvents cTotalDeLaVenta As DataGridViewTextBoxColumn
    Friend WithEvents cUUID As DataGridViewTextBoxColumn
    Friend WithEvents Reimprimir As DataGridViewButtonColumn
    Friend WithEvents VerPagos As DataGridViewButtonColumn
End Class
