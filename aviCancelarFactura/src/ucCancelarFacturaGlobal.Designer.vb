<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCancelarFacturaGlobal
    Inherits System.Windows.Forms.UserControl

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCancelarFacturaGlobal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.dtpAño = New System.Windows.Forms.DateTimePicker()
        Me.cboMeses = New System.Windows.Forms.ComboBox()
        Me.txtNombreDelCliente = New System.Windows.Forms.TextBox()
        Me.btnBuscarFacturas = New System.Windows.Forms.Button()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvFacturas = New System.Windows.Forms.DataGridView()
        Me.Cancelada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ClaveDeCancelacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MotivoDeCancelacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Serie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Folio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Emisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RFCEmisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RFCReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Receptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VersionCFDI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Año = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Meses = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cancelar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnCancelarFacturas = New System.Windows.Forms.Button()
        Me.lblValorSeleccionado = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblFacturasSeleccionadas = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chbSeleccionarTodo = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.txtNombreDelCliente)
        Me.GroupBox1.Controls.Add(Me.btnBuscarFacturas)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboAlmacenes)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(712, 89)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.dtpAño)
        Me.Panel2.Controls.Add(Me.cboMeses)
        Me.Panel2.Location = New System.Drawing.Point(65, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(568, 28)
        Me.Panel2.TabIndex = 18
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(3, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(26, 13)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Año"
        '
        'dtpAño
        '
        Me.dtpAño.CustomFormat = "yyyy"
        Me.dtpAño.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAño.Location = New System.Drawing.Point(34, 3)
        Me.dtpAño.Name = "dtpAño"
        Me.dtpAño.Size = New System.Drawing.Size(61, 20)
        Me.dtpAño.TabIndex = 4
        '
        'cboMeses
        '
        Me.cboMeses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboMeses.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMeses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeses.FormattingEnabled = True
        Me.cboMeses.Items.AddRange(New Object() {"ENERO", "FEBRERO", "MARZO", "ABRIL", "MAYO", "JUNIO", "JULIO", "AGOSTO", "SEPTIEMBRE", "OCTUBRE", "NOVIEMBRE", "DICIEMBRE", "ENERO-FEBRERO", "MARZO-ABRIL", "MAYO-JUNIO", "JULIO-AGOSTO", "SEPTIEMBRE-OCTUBRE", "NOVIEMBRE-DICIEMBRE"})
        Me.cboMeses.Location = New System.Drawing.Point(101, 3)
        Me.cboMeses.Name = "cboMeses"
        Me.cboMeses.Size = New System.Drawing.Size(462, 21)
        Me.cboMeses.TabIndex = 5
        '
        'txtNombreDelCliente
        '
        Me.txtNombreDelCliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNombreDelCliente.Location = New System.Drawing.Point(154, 34)
        Me.txtNombreDelCliente.MaxLength = 7
        Me.txtNombreDelCliente.Name = "txtNombreDelCliente"
        Me.txtNombreDelCliente.ReadOnly = True
        Me.txtNombreDelCliente.Size = New System.Drawing.Size(479, 20)
        Me.txtNombreDelCliente.TabIndex = 14
        Me.txtNombreDelCliente.TabStop = False
        Me.txtNombreDelCliente.Text = "PUBLICO EN GENERAL"
        '
        'btnBuscarFacturas
        '
        Me.btnBuscarFacturas.BackgroundImage = CType(resources.GetObject("btnBuscarFacturas.BackgroundImage"), System.Drawing.Image)
        Me.btnBuscarFacturas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnBuscarFacturas.Location = New System.Drawing.Point(636, 10)
        Me.btnBuscarFacturas.Name = "btnBuscarFacturas"
        Me.btnBuscarFacturas.Size = New System.Drawing.Size(72, 63)
        Me.btnBuscarFacturas.TabIndex = 13
        Me.btnBuscarFacturas.Text = "&Buscar"
        Me.btnBuscarFacturas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBuscarFacturas.UseVisualStyleBackColor = True
        '
        'txtCliente
        '
        Me.txtCliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCliente.Location = New System.Drawing.Point(65, 34)
        Me.txtCliente.MaxLength = 7
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(83, 20)
        Me.txtCliente.TabIndex = 5
        Me.txtCliente.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Cliente"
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
        Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboAlmacenes.Size = New System.Drawing.Size(568, 21)
        Me.cboAlmacenes.TabIndex = 1
        Me.cboAlmacenes.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Almacen"
        '
        'dgvFacturas
        '
        Me.dgvFacturas.AllowUserToAddRows = False
        Me.dgvFacturas.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvFacturas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFacturas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFacturas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvFacturas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFacturas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Cancelada, Me.ClaveDeCancelacion, Me.MotivoDeCancelacion, Me.Serie, Me.Folio, Me.Fecha, Me.FormaDePago, Me.SubTotal, Me.Total, Me.Emisor, Me.RFCEmisor, Me.RFCReceptor, Me.Receptor, Me.UUID, Me.VersionCFDI, Me.Año, Me.Meses, Me.Cancelar})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFacturas.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvFacturas.Location = New System.Drawing.Point(3, 116)
        Me.dgvFacturas.MultiSelect = False
        Me.dgvFacturas.Name = "dgvFacturas"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturas.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvFacturas.Size = New System.Drawing.Size(807, 279)
        Me.dgvFacturas.TabIndex = 0
        '
        'Cancelada
        '
        Me.Cancelada.Frozen = True
        Me.Cancelada.HeaderText = "Cancelada"
        Me.Cancelada.Name = "Cancelada"
        Me.Cancelada.ReadOnly = True
        Me.Cancelada.Width = 64
        '
        'ClaveDeCancelacion
        '
        Me.ClaveDeCancelacion.HeaderText = "Clave de Cancelacion"
        Me.ClaveDeCancelacion.Name = "ClaveDeCancelacion"
        Me.ClaveDeCancelacion.ReadOnly = True
        Me.ClaveDeCancelacion.Width = 136
        '
        'MotivoDeCancelacion
        '
        Me.MotivoDeCancelacion.HeaderText = "Motivo de Cancelacion"
        Me.MotivoDeCancelacion.Name = "MotivoDeCancelacion"
        Me.MotivoDeCancelacion.ReadOnly = True
        Me.MotivoDeCancelacion.Width = 141
        '
        'Serie
        '
        Me.Serie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Serie.DefaultCellStyle = DataGridViewCellStyle5
        Me.Serie.HeaderText = "Serie"
        Me.Serie.Name = "Serie"
        Me.Serie.ReadOnly = True
        Me.Serie.Width = 56
        '
        'Folio
        '
        Me.Folio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = "0"
        Me.Folio.DefaultCellStyle = DataGridViewCellStyle6
        Me.Folio.HeaderText = "Folio"
        Me.Folio.Name = "Folio"
        Me.Folio.ReadOnly = True
        Me.Folio.Width = 54
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 62
        '
        'FormaDePago
        '
        Me.FormaDePago.HeaderText = "F. De P."
        Me.FormaDePago.Name = "FormaDePago"
        Me.FormaDePago.ReadOnly = True
        Me.FormaDePago.Width = 71
        '
        'SubTotal
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "C2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.SubTotal.DefaultCellStyle = DataGridViewCellStyle7
        Me.SubTotal.HeaderText = "Sub Total"
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.ReadOnly = True
        Me.SubTotal.Width = 78
        '
        'Total
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "C2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle8
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 56
        '
        'Emisor
        '
        Me.Emisor.HeaderText = "Emisor"
        Me.Emisor.Name = "Emisor"
        Me.Emisor.ReadOnly = True
        Me.Emisor.Width = 63
        '
        'RFCEmisor
        '
        Me.RFCEmisor.HeaderText = "RFCEmisor"
        Me.RFCEmisor.Name = "RFCEmisor"
        Me.RFCEmisor.Visible = False
        Me.RFCEmisor.Width = 84
        '
        'RFCReceptor
        '
        Me.RFCReceptor.HeaderText = "RFCReceptor"
        Me.RFCReceptor.Name = "RFCReceptor"
        Me.RFCReceptor.ReadOnly = True
        Me.RFCReceptor.Visible = False
        Me.RFCReceptor.Width = 97
        '
        'Receptor
        '
        Me.Receptor.HeaderText = "Receptor"
        Me.Receptor.Name = "Receptor"
        Me.Receptor.ReadOnly = True
        Me.Receptor.Width = 76
        '
        'UUID
        '
        Me.UUID.HeaderText = "UUID"
        Me.UUID.Name = "UUID"
        Me.UUID.ReadOnly = True
        Me.UUID.Width = 59
        '
        'VersionCFDI
        '
        Me.VersionCFDI.HeaderText = "Version CFDI"
        Me.VersionCFDI.Name = "VersionCFDI"
        Me.VersionCFDI.ReadOnly = True
        Me.VersionCFDI.Width = 94
        '
        'Año
        '
        Me.Año.HeaderText = "Año"
        Me.Año.Name = "Año"
        Me.Año.ReadOnly = True
        Me.Año.Width = 51
        '
        'Meses
        '
        Me.Meses.HeaderText = "Meses"
        Me.Meses.Name = "Meses"
        Me.Meses.ReadOnly = True
        Me.Meses.Width = 63
        '
        'Cancelar
        '
        Me.Cancelar.HeaderText = "Cancelar"
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cancelar.Width = 55
        '
        'btnCancelarFacturas
        '
        Me.btnCancelarFacturas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelarFacturas.Location = New System.Drawing.Point(738, 398)
        Me.btnCancelarFacturas.Name = "btnCancelarFacturas"
        Me.btnCancelarFacturas.Size = New System.Drawing.Size(72, 63)
        Me.btnCancelarFacturas.TabIndex = 15
        Me.btnCancelarFacturas.Text = "&Cancelar facturas"
        Me.btnCancelarFacturas.UseVisualStyleBackColor = True
        '
        'lblValorSeleccionado
        '
        Me.lblValorSeleccionado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblValorSeleccionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorSeleccionado.Location = New System.Drawing.Point(601, 94)
        Me.lblValorSeleccionado.Name = "lblValorSeleccionado"
        Me.lblValorSeleccionado.Size = New System.Drawing.Size(116, 18)
        Me.lblValorSeleccionado.TabIndex = 51
        Me.lblValorSeleccionado.Text = "0.00"
        Me.lblValorSeleccionado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(469, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 15)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Valor seleccionado"
        '
        'lblFacturasSeleccionadas
        '
        Me.lblFacturasSeleccionadas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFacturasSeleccionadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFacturasSeleccionadas.Location = New System.Drawing.Point(408, 94)
        Me.lblFacturasSeleccionadas.Name = "lblFacturasSeleccionadas"
        Me.lblFacturasSeleccionadas.Size = New System.Drawing.Size(58, 18)
        Me.lblFacturasSeleccionadas.TabIndex = 49
        Me.lblFacturasSeleccionadas.Text = "0"
        Me.lblFacturasSeleccionadas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(215, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 15)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Total facturas seleccionadas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(61, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Seleccionar todo"
        '
        'chbSeleccionarTodo
        '
        Me.chbSeleccionarTodo.AutoSize = True
        Me.chbSeleccionarTodo.Location = New System.Drawing.Point(154, 93)
        Me.chbSeleccionarTodo.Name = "chbSeleccionarTodo"
        Me.chbSeleccionarTodo.Size = New System.Drawing.Size(40, 17)
        Me.chbSeleccionarTodo.TabIndex = 46
        Me.chbSeleccionarTodo.Text = "No"
        Me.chbSeleccionarTodo.UseVisualStyleBackColor = True
        '
        'ucCancelarFacturaGlobal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblValorSeleccionado)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblFacturasSeleccionadas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chbSeleccionarTodo)
        Me.Controls.Add(Me.btnCancelarFacturas)
        Me.Controls.Add(Me.dgvFacturas)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucCancelarFacturaGlobal"
        Me.Size = New System.Drawing.Size(813, 464)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarFacturas As System.Windows.Forms.Button
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvFacturas As System.Windows.Forms.DataGridView
    Friend WithEvents txtNombreDelCliente As System.Windows.Forms.TextBox
    Friend WithEvents btnCancelarFacturas As System.Windows.Forms.Button
    Friend WithEvents lblValorSeleccionado As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblFacturasSeleccionadas As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chbSeleccionarTodo As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents dtpAño As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboMeses As System.Windows.Forms.ComboBox
    Friend WithEvents Cancelada As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ClaveDeCancelacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MotivoDeCancelacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Serie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Folio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FormaDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SubTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Emisor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RFCEmisor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RFCReceptor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Receptor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VersionCFDI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Año As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Meses As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cancelar As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
