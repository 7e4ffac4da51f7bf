<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRevisionDeVentas
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRevisionDeVentas))
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboCaja = New C1.Win.C1List.C1Combo()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpMes = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbtnProducto = New System.Windows.Forms.RadioButton()
        Me.rbtnVenta = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbtnMes = New System.Windows.Forms.RadioButton()
        Me.rbtnRango = New System.Windows.Forms.RadioButton()
        Me.rbtnDia = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRecopilarInformacion = New System.Windows.Forms.Button()
        Me.btnBorrarCaja = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpFechaDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvMovimientos = New System.Windows.Forms.DataGridView()
        Me.dgvSecuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvImpuestos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnAplicarCambios = New System.Windows.Forms.Button()
        Me.txtAplicar = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvMovimientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboCaja)
        Me.GroupBox1.Controls.Add(Me.cboAlmacenes)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.dtpMes)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.dtpFechaHasta)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnRecopilarInformacion)
        Me.GroupBox1.Controls.Add(Me.btnBorrarCaja)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtpFechaDesde)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(880, 112)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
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
        Me.cboCaja.Location = New System.Drawing.Point(510, 86)
        Me.cboCaja.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboCaja.MatchEntryTimeout = CType(2000, Long)
        Me.cboCaja.MaxDropDownItems = CType(5, Short)
        Me.cboCaja.MaxLength = 100
        Me.cboCaja.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboCaja.Name = "cboCaja"
        Me.cboCaja.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboCaja.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboCaja.Size = New System.Drawing.Size(92, 21)
        Me.cboCaja.TabIndex = 18
        Me.cboCaja.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboCaja.PropBag = resources.GetString("cboCaja.PropBag")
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
        Me.cboAlmacenes.Location = New System.Drawing.Point(75, 86)
        Me.cboAlmacenes.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboAlmacenes.MatchEntryTimeout = CType(2000, Long)
        Me.cboAlmacenes.MaxDropDownItems = CType(5, Short)
        Me.cboAlmacenes.MaxLength = 100
        Me.cboAlmacenes.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboAlmacenes.Size = New System.Drawing.Size(390, 21)
        Me.cboAlmacenes.TabIndex = 17
        Me.cboAlmacenes.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(370, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Mes"
        '
        'dtpMes
        '
        Me.dtpMes.CustomFormat = "yyyy/MM"
        Me.dtpMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMes.Location = New System.Drawing.Point(400, 56)
        Me.dtpMes.Name = "dtpMes"
        Me.dtpMes.Size = New System.Drawing.Size(61, 20)
        Me.dtpMes.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbtnProducto)
        Me.GroupBox3.Controls.Add(Me.rbtnVenta)
        Me.GroupBox3.Location = New System.Drawing.Point(521, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(158, 39)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'rbtnProducto
        '
        Me.rbtnProducto.AutoSize = True
        Me.rbtnProducto.Location = New System.Drawing.Point(79, 14)
        Me.rbtnProducto.Name = "rbtnProducto"
        Me.rbtnProducto.Size = New System.Drawing.Size(68, 17)
        Me.rbtnProducto.TabIndex = 1
        Me.rbtnProducto.TabStop = True
        Me.rbtnProducto.Text = "Producto"
        Me.rbtnProducto.UseVisualStyleBackColor = True
        '
        'rbtnVenta
        '
        Me.rbtnVenta.AutoSize = True
        Me.rbtnVenta.Location = New System.Drawing.Point(8, 14)
        Me.rbtnVenta.Name = "rbtnVenta"
        Me.rbtnVenta.Size = New System.Drawing.Size(53, 17)
        Me.rbtnVenta.TabIndex = 0
        Me.rbtnVenta.TabStop = True
        Me.rbtnVenta.Text = "Venta"
        Me.rbtnVenta.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(388, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Procesar información por:"
        '
        'dtpFechaHasta
        '
        Me.dtpFechaHasta.CustomFormat = "yyyy/MM/dd"
        Me.dtpFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaHasta.Location = New System.Drawing.Point(253, 56)
        Me.dtpFechaHasta.Name = "dtpFechaHasta"
        Me.dtpFechaHasta.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaHasta.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(184, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Fecha hasta"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtnMes)
        Me.GroupBox2.Controls.Add(Me.rbtnRango)
        Me.GroupBox2.Controls.Add(Me.rbtnDia)
        Me.GroupBox2.Location = New System.Drawing.Point(138, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(224, 39)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'rbtnMes
        '
        Me.rbtnMes.AutoSize = True
        Me.rbtnMes.Location = New System.Drawing.Point(156, 14)
        Me.rbtnMes.Name = "rbtnMes"
        Me.rbtnMes.Size = New System.Drawing.Size(45, 17)
        Me.rbtnMes.TabIndex = 2
        Me.rbtnMes.TabStop = True
        Me.rbtnMes.Text = "Mes"
        Me.rbtnMes.UseVisualStyleBackColor = True
        '
        'rbtnRango
        '
        Me.rbtnRango.AutoSize = True
        Me.rbtnRango.Location = New System.Drawing.Point(75, 14)
        Me.rbtnRango.Name = "rbtnRango"
        Me.rbtnRango.Size = New System.Drawing.Size(57, 17)
        Me.rbtnRango.TabIndex = 1
        Me.rbtnRango.TabStop = True
        Me.rbtnRango.Text = "Rango"
        Me.rbtnRango.UseVisualStyleBackColor = True
        '
        'rbtnDia
        '
        Me.rbtnDia.AutoSize = True
        Me.rbtnDia.Location = New System.Drawing.Point(8, 14)
        Me.rbtnDia.Name = "rbtnDia"
        Me.rbtnDia.Size = New System.Drawing.Size(43, 17)
        Me.rbtnDia.TabIndex = 0
        Me.rbtnDia.TabStop = True
        Me.rbtnDia.Text = "Día"
        Me.rbtnDia.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Obtener información por:"
        '
        'btnRecopilarInformacion
        '
        Me.btnRecopilarInformacion.Location = New System.Drawing.Point(685, 9)
        Me.btnRecopilarInformacion.Name = "btnRecopilarInformacion"
        Me.btnRecopilarInformacion.Size = New System.Drawing.Size(73, 98)
        Me.btnRecopilarInformacion.TabIndex = 15
        Me.btnRecopilarInformacion.Text = "Buscar Informacion"
        Me.btnRecopilarInformacion.UseVisualStyleBackColor = True
        '
        'btnBorrarCaja
        '
        Me.btnBorrarCaja.Location = New System.Drawing.Point(608, 85)
        Me.btnBorrarCaja.Name = "btnBorrarCaja"
        Me.btnBorrarCaja.Size = New System.Drawing.Size(30, 23)
        Me.btnBorrarCaja.TabIndex = 14
        Me.btnBorrarCaja.Text = "X"
        Me.btnBorrarCaja.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(476, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Caja"
        '
        'dtpFechaDesde
        '
        Me.dtpFechaDesde.CustomFormat = "yyyy/MM/dd"
        Me.dtpFechaDesde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaDesde.Location = New System.Drawing.Point(75, 56)
        Me.dtpFechaDesde.Name = "dtpFechaDesde"
        Me.dtpFechaDesde.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaDesde.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Fecha desde"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Almacen"
        '
        'dgvMovimientos
        '
        Me.dgvMovimientos.AllowUserToAddRows = False
        Me.dgvMovimientos.AllowUserToDeleteRows = False
        Me.dgvMovimientos.AllowUserToResizeRows = False
        DataGridViewCellStyle43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvMovimientos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle43
        Me.dgvMovimientos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMovimientos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvMovimientos.BackgroundColor = System.Drawing.Color.White
        Me.dgvMovimientos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvMovimientos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMovimientos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvSecuencia, Me.dgvAlmacen, Me.dgvCaja, Me.dgvOperacion, Me.dgvProducto, Me.dgvDescripcion, Me.dgvSubTotal, Me.dgvImpuestos, Me.dgvDescuento, Me.dgvTotal, Me.dgvBorrar})
        Me.dgvMovimientos.Location = New System.Drawing.Point(7, 117)
        Me.dgvMovimientos.Name = "dgvMovimientos"
        Me.dgvMovimientos.Size = New System.Drawing.Size(872, 376)
        Me.dgvMovimientos.TabIndex = 2
        '
        'dgvSecuencia
        '
        Me.dgvSecuencia.HeaderText = "Secuencia"
        Me.dgvSecuencia.Name = "dgvSecuencia"
        Me.dgvSecuencia.Visible = False
        '
        'dgvAlmacen
        '
        Me.dgvAlmacen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle44.NullValue = "0"
        Me.dgvAlmacen.DefaultCellStyle = DataGridViewCellStyle44
        Me.dgvAlmacen.HeaderText = "A."
        Me.dgvAlmacen.MaxInputLength = 50
        Me.dgvAlmacen.Name = "dgvAlmacen"
        Me.dgvAlmacen.ToolTipText = "Almacen de la Operación"
        Me.dgvAlmacen.Width = 42
        '
        'dgvCaja
        '
        Me.dgvCaja.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvCaja.HeaderText = "C."
        Me.dgvCaja.MaxInputLength = 254
        Me.dgvCaja.Name = "dgvCaja"
        Me.dgvCaja.ToolTipText = "Caja de la Operación"
        Me.dgvCaja.Width = 42
        '
        'dgvOperacion
        '
        Me.dgvOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvOperacion.HeaderText = "O."
        Me.dgvOperacion.Name = "dgvOperacion"
        Me.dgvOperacion.ToolTipText = "Número de Operación"
        Me.dgvOperacion.Width = 43
        '
        'dgvProducto
        '
        Me.dgvProducto.HeaderText = "Producto"
        Me.dgvProducto.Name = "dgvProducto"
        '
        'dgvDescripcion
        '
        Me.dgvDescripcion.HeaderText = "Descripcion"
        Me.dgvDescripcion.Name = "dgvDescripcion"
        '
        'dgvSubTotal
        '
        Me.dgvSubTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "C2"
        DataGridViewCellStyle45.NullValue = "0"
        Me.dgvSubTotal.DefaultCellStyle = DataGridViewCellStyle45
        Me.dgvSubTotal.HeaderText = "SubTotal"
        Me.dgvSubTotal.MaxInputLength = 17
        Me.dgvSubTotal.Name = "dgvSubTotal"
        Me.dgvSubTotal.ToolTipText = "SubTotal"
        Me.dgvSubTotal.Width = 75
        '
        'dgvImpuestos
        '
        Me.dgvImpuestos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "C2"
        DataGridViewCellStyle46.NullValue = "0"
        Me.dgvImpuestos.DefaultCellStyle = DataGridViewCellStyle46
        Me.dgvImpuestos.HeaderText = "Impuestos"
        Me.dgvImpuestos.Name = "dgvImpuestos"
        Me.dgvImpuestos.ToolTipText = "Impuestos"
        Me.dgvImpuestos.Width = 80
        '
        'dgvDescuento
        '
        Me.dgvDescuento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle47.Format = "C2"
        DataGridViewCellStyle47.NullValue = "0"
        Me.dgvDescuento.DefaultCellStyle = DataGridViewCellStyle47
        Me.dgvDescuento.HeaderText = "Descuento"
        Me.dgvDescuento.Name = "dgvDescuento"
        Me.dgvDescuento.ToolTipText = "Descuento"
        Me.dgvDescuento.Width = 84
        '
        'dgvTotal
        '
        Me.dgvTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle48.Format = "C2"
        DataGridViewCellStyle48.NullValue = "0"
        Me.dgvTotal.DefaultCellStyle = DataGridViewCellStyle48
        Me.dgvTotal.HeaderText = "Total"
        Me.dgvTotal.Name = "dgvTotal"
        Me.dgvTotal.ToolTipText = "Total"
        Me.dgvTotal.Width = 56
        '
        'dgvBorrar
        '
        Me.dgvBorrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrar.HeaderText = "Procesar"
        Me.dgvBorrar.Name = "dgvBorrar"
        Me.dgvBorrar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBorrar.Text = "Procesar"
        Me.dgvBorrar.ToolTipText = "Borrar el renglon del producto"
        Me.dgvBorrar.Width = 55
        '
        'btnAplicarCambios
        '
        Me.btnAplicarCambios.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAplicarCambios.Location = New System.Drawing.Point(729, 499)
        Me.btnAplicarCambios.Name = "btnAplicarCambios"
        Me.btnAplicarCambios.Size = New System.Drawing.Size(153, 41)
        Me.btnAplicarCambios.TabIndex = 5
        Me.btnAplicarCambios.Text = "Aplicar Cambios"
        Me.btnAplicarCambios.UseVisualStyleBackColor = True
        '
        'txtAplicar
        '
        Me.txtAplicar.BackColor = System.Drawing.Color.Yellow
        Me.txtAplicar.Enabled = False
        Me.txtAplicar.Location = New System.Drawing.Point(703, 510)
        Me.txtAplicar.Name = "txtAplicar"
        Me.txtAplicar.ReadOnly = True
        Me.txtAplicar.Size = New System.Drawing.Size(20, 20)
        Me.txtAplicar.TabIndex = 19
        Me.txtAplicar.Text = "0"
        Me.txtAplicar.Visible = False
        '
        'ucRevisionDeVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtAplicar)
        Me.Controls.Add(Me.btnAplicarCambios)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dgvMovimientos)
        Me.Name = "ucRevisionDeVentas"
        Me.Size = New System.Drawing.Size(886, 546)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvMovimientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnProducto As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnVenta As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnMes As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRango As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDia As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRecopilarInformacion As System.Windows.Forms.Button
    Friend WithEvents btnBorrarCaja As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvMovimientos As System.Windows.Forms.DataGridView
    Friend WithEvents btnAplicarCambios As System.Windows.Forms.Button
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents cboCaja As C1.Win.C1List.C1Combo
    Friend WithEvents dgvSecuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvSubTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvImpuestos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDescuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBorrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents txtAplicar As System.Windows.Forms.TextBox

End Class
