<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucNotaDeCredito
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucNotaDeCredito))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtValorNdeC = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.btnBuscarNDC = New System.Windows.Forms.Button()
        Me.txtNotaDeCredito = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.gbTotalDeDevolucion = New System.Windows.Forms.GroupBox()
        Me.txtTotalNDC = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbtnGenerarVDC = New System.Windows.Forms.RadioButton()
        Me.rbtnGenerarNDC = New System.Windows.Forms.RadioButton()
        Me.OpcionesGridProductos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OGPDevolverProducto = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpcionesGridDevoluciones = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OGDCancelarDevolucion = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.gbPaginar = New System.Windows.Forms.GroupBox()
        Me.tbPaginas = New System.Windows.Forms.TextBox()
        Me.tbPagina = New System.Windows.Forms.TextBox()
        Me.btnFinal = New System.Windows.Forms.Button()
        Me.btnAdelante = New System.Windows.Forms.Button()
        Me.btnAtras = New System.Windows.Forms.Button()
        Me.btnInicio = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pbAvance = New System.Windows.Forms.ProgressBar()
        Me.tabTipoDeProceso = New System.Windows.Forms.TabControl()
        Me.tpProcesoPorFactura = New System.Windows.Forms.TabPage()
        Me.dgvFacturas = New System.Windows.Forms.DataGridView()
        Me.gfAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfCancelada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gfVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfFormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfRFC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfCVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfCUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfAgregar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gfSeleccionada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tabProductos = New System.Windows.Forms.TabControl()
        Me.tpFacturas = New System.Windows.Forms.TabPage()
        Me.dgvFacturasS = New System.Windows.Forms.DataGridView()
        Me.gfsAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsImporte = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gfsImporteOriginal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsPorcentaje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsFormaDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gfsQuitar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.txtCondiciones = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.gbTotalDeDevolucion.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.OpcionesGridProductos.SuspendLayout()
        Me.OpcionesGridDevoluciones.SuspendLayout()
        Me.gbPaginar.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabTipoDeProceso.SuspendLayout()
        Me.tpProcesoPorFactura.SuspendLayout()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProductos.SuspendLayout()
        Me.tpFacturas.SuspendLayout()
        CType(Me.dgvFacturasS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtValorNdeC)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.btnBuscarNDC)
        Me.GroupBox1.Controls.Add(Me.txtNotaDeCredito)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(938, 74)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nota de crédito"
        '
        'txtValorNdeC
        '
        Me.txtValorNdeC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValorNdeC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorNdeC.Location = New System.Drawing.Point(818, 42)
        Me.txtValorNdeC.MaxLength = 20
        Me.txtValorNdeC.Name = "txtValorNdeC"
        Me.txtValorNdeC.Size = New System.Drawing.Size(116, 20)
        Me.txtValorNdeC.TabIndex = 9
        Me.txtValorNdeC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(741, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Valor N. de C."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Cliente"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Location = New System.Drawing.Point(158, 42)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarCliente.TabIndex = 6
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(68, 42)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(84, 20)
        Me.txtCliente.TabIndex = 5
        '
        'txtNombre
        '
        Me.txtNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(200, 42)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(535, 20)
        Me.txtNombre.TabIndex = 7
        '
        'btnBuscarNDC
        '
        Me.btnBuscarNDC.Location = New System.Drawing.Point(158, 19)
        Me.btnBuscarNDC.Name = "btnBuscarNDC"
        Me.btnBuscarNDC.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarNDC.TabIndex = 2
        Me.btnBuscarNDC.UseVisualStyleBackColor = True
        '
        'txtNotaDeCredito
        '
        Me.txtNotaDeCredito.Location = New System.Drawing.Point(68, 19)
        Me.txtNotaDeCredito.Name = "txtNotaDeCredito"
        Me.txtNotaDeCredito.Size = New System.Drawing.Size(84, 20)
        Me.txtNotaDeCredito.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Número"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(200, 19)
        Me.txtDescripcion.MaxLength = 254
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(734, 20)
        Me.txtDescripcion.TabIndex = 3
        '
        'gbTotalDeDevolucion
        '
        Me.gbTotalDeDevolucion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbTotalDeDevolucion.Controls.Add(Me.txtTotalNDC)
        Me.gbTotalDeDevolucion.Location = New System.Drawing.Point(3, 525)
        Me.gbTotalDeDevolucion.Name = "gbTotalDeDevolucion"
        Me.gbTotalDeDevolucion.Size = New System.Drawing.Size(287, 47)
        Me.gbTotalDeDevolucion.TabIndex = 14
        Me.gbTotalDeDevolucion.TabStop = False
        Me.gbTotalDeDevolucion.Text = "Total de la devolucion"
        '
        'txtTotalNDC
        '
        Me.txtTotalNDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalNDC.Location = New System.Drawing.Point(121, 10)
        Me.txtTotalNDC.Name = "txtTotalNDC"
        Me.txtTotalNDC.Size = New System.Drawing.Size(157, 32)
        Me.txtTotalNDC.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.rbtnGenerarVDC)
        Me.GroupBox7.Controls.Add(Me.rbtnGenerarNDC)
        Me.GroupBox7.Location = New System.Drawing.Point(296, 525)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(403, 47)
        Me.GroupBox7.TabIndex = 15
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Nota de crédito aplicada a la venta"
        '
        'rbtnGenerarVDC
        '
        Me.rbtnGenerarVDC.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnGenerarVDC.Location = New System.Drawing.Point(210, 20)
        Me.rbtnGenerarVDC.Name = "rbtnGenerarVDC"
        Me.rbtnGenerarVDC.Size = New System.Drawing.Size(190, 23)
        Me.rbtnGenerarVDC.TabIndex = 1
        Me.rbtnGenerarVDC.TabStop = True
        Me.rbtnGenerarVDC.Text = "Generar vale de caja"
        Me.rbtnGenerarVDC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnGenerarVDC.UseVisualStyleBackColor = True
        '
        'rbtnGenerarNDC
        '
        Me.rbtnGenerarNDC.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnGenerarNDC.Location = New System.Drawing.Point(5, 19)
        Me.rbtnGenerarNDC.Name = "rbtnGenerarNDC"
        Me.rbtnGenerarNDC.Size = New System.Drawing.Size(185, 24)
        Me.rbtnGenerarNDC.TabIndex = 0
        Me.rbtnGenerarNDC.TabStop = True
        Me.rbtnGenerarNDC.Text = "Generar nota de crédito"
        Me.rbtnGenerarNDC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnGenerarNDC.UseVisualStyleBackColor = True
        '
        'OpcionesGridProductos
        '
        Me.OpcionesGridProductos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OGPDevolverProducto})
        Me.OpcionesGridProductos.Name = "OpcionesGridProductos"
        Me.OpcionesGridProductos.Size = New System.Drawing.Size(173, 26)
        '
        'OGPDevolverProducto
        '
        Me.OGPDevolverProducto.Name = "OGPDevolverProducto"
        Me.OGPDevolverProducto.Size = New System.Drawing.Size(172, 22)
        Me.OGPDevolverProducto.Text = "Devolver producto"
        '
        'OpcionesGridDevoluciones
        '
        Me.OpcionesGridDevoluciones.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OGDCancelarDevolucion})
        Me.OpcionesGridDevoluciones.Name = "OpcionesGridDevoluciones"
        Me.OpcionesGridDevoluciones.Size = New System.Drawing.Size(183, 26)
        Me.OpcionesGridDevoluciones.Text = "Opciones grid devoluciones"
        '
        'OGDCancelarDevolucion
        '
        Me.OGDCancelarDevolucion.Name = "OGDCancelarDevolucion"
        Me.OGDCancelarDevolucion.Size = New System.Drawing.Size(182, 22)
        Me.OGDCancelarDevolucion.Text = "Cancelar devolucion"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(821, 512)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 19
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevo.Location = New System.Drawing.Point(760, 512)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
        Me.btnNuevo.TabIndex = 17
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(882, 512)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 20
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.SystemColors.Control
        Me.btnImprimir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImprimir.Location = New System.Drawing.Point(699, 512)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(62, 62)
        Me.btnImprimir.TabIndex = 16
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Location = New System.Drawing.Point(760, 512)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
        Me.btnBorrar.TabIndex = 18
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'gbPaginar
        '
        Me.gbPaginar.Controls.Add(Me.tbPaginas)
        Me.gbPaginar.Controls.Add(Me.tbPagina)
        Me.gbPaginar.Controls.Add(Me.btnFinal)
        Me.gbPaginar.Controls.Add(Me.btnAdelante)
        Me.gbPaginar.Controls.Add(Me.btnAtras)
        Me.gbPaginar.Controls.Add(Me.btnInicio)
        Me.gbPaginar.Controls.Add(Me.Label3)
        Me.gbPaginar.Location = New System.Drawing.Point(2, -3)
        Me.gbPaginar.Name = "gbPaginar"
        Me.gbPaginar.Size = New System.Drawing.Size(243, 32)
        Me.gbPaginar.TabIndex = 0
        Me.gbPaginar.TabStop = False
        '
        'tbPaginas
        '
        Me.tbPaginas.Enabled = False
        Me.tbPaginas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPaginas.Location = New System.Drawing.Point(133, 9)
        Me.tbPaginas.Name = "tbPaginas"
        Me.tbPaginas.ReadOnly = True
        Me.tbPaginas.Size = New System.Drawing.Size(47, 20)
        Me.tbPaginas.TabIndex = 4
        Me.tbPaginas.TabStop = False
        '
        'tbPagina
        '
        Me.tbPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPagina.Location = New System.Drawing.Point(63, 9)
        Me.tbPagina.MaxLength = 7
        Me.tbPagina.Name = "tbPagina"
        Me.tbPagina.Size = New System.Drawing.Size(47, 20)
        Me.tbPagina.TabIndex = 2
        '
        'btnFinal
        '
        Me.btnFinal.BackgroundImage = CType(resources.GetObject("btnFinal.BackgroundImage"), System.Drawing.Image)
        Me.btnFinal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinal.ForeColor = System.Drawing.Color.Transparent
        Me.btnFinal.Location = New System.Drawing.Point(211, 7)
        Me.btnFinal.Name = "btnFinal"
        Me.btnFinal.Size = New System.Drawing.Size(30, 22)
        Me.btnFinal.TabIndex = 6
        Me.btnFinal.UseVisualStyleBackColor = True
        '
        'btnAdelante
        '
        Me.btnAdelante.BackgroundImage = CType(resources.GetObject("btnAdelante.BackgroundImage"), System.Drawing.Image)
        Me.btnAdelante.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnAdelante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdelante.ForeColor = System.Drawing.Color.Transparent
        Me.btnAdelante.Location = New System.Drawing.Point(181, 7)
        Me.btnAdelante.Name = "btnAdelante"
        Me.btnAdelante.Size = New System.Drawing.Size(30, 22)
        Me.btnAdelante.TabIndex = 5
        Me.btnAdelante.UseVisualStyleBackColor = True
        '
        'btnAtras
        '
        Me.btnAtras.BackgroundImage = CType(resources.GetObject("btnAtras.BackgroundImage"), System.Drawing.Image)
        Me.btnAtras.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnAtras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtras.ForeColor = System.Drawing.Color.Transparent
        Me.btnAtras.Location = New System.Drawing.Point(31, 7)
        Me.btnAtras.Name = "btnAtras"
        Me.btnAtras.Size = New System.Drawing.Size(30, 22)
        Me.btnAtras.TabIndex = 1
        Me.btnAtras.UseVisualStyleBackColor = True
        '
        'btnInicio
        '
        Me.btnInicio.BackgroundImage = CType(resources.GetObject("btnInicio.BackgroundImage"), System.Drawing.Image)
        Me.btnInicio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInicio.ForeColor = System.Drawing.Color.Transparent
        Me.btnInicio.Location = New System.Drawing.Point(1, 7)
        Me.btnInicio.Name = "btnInicio"
        Me.btnInicio.Size = New System.Drawing.Size(30, 22)
        Me.btnInicio.TabIndex = 0
        Me.btnInicio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnInicio.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(112, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "de"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 113)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pbAvance)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tabTipoDeProceso)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabProductos)
        Me.SplitContainer1.Size = New System.Drawing.Size(938, 349)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 27
        '
        'pbAvance
        '
        Me.pbAvance.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbAvance.Location = New System.Drawing.Point(0, 163)
        Me.pbAvance.Name = "pbAvance"
        Me.pbAvance.Size = New System.Drawing.Size(938, 11)
        Me.pbAvance.TabIndex = 2
        Me.pbAvance.Visible = False
        '
        'tabTipoDeProceso
        '
        Me.tabTipoDeProceso.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTipoDeProceso.Controls.Add(Me.tpProcesoPorFactura)
        Me.tabTipoDeProceso.Location = New System.Drawing.Point(0, 0)
        Me.tabTipoDeProceso.Name = "tabTipoDeProceso"
        Me.tabTipoDeProceso.SelectedIndex = 0
        Me.tabTipoDeProceso.Size = New System.Drawing.Size(938, 157)
        Me.tabTipoDeProceso.TabIndex = 10
        '
        'tpProcesoPorFactura
        '
        Me.tpProcesoPorFactura.Controls.Add(Me.gbPaginar)
        Me.tpProcesoPorFactura.Controls.Add(Me.dgvFacturas)
        Me.tpProcesoPorFactura.Location = New System.Drawing.Point(4, 22)
        Me.tpProcesoPorFactura.Name = "tpProcesoPorFactura"
        Me.tpProcesoPorFactura.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProcesoPorFactura.Size = New System.Drawing.Size(930, 131)
        Me.tpProcesoPorFactura.TabIndex = 0
        Me.tpProcesoPorFactura.Text = "Proceso por factura"
        Me.tpProcesoPorFactura.UseVisualStyleBackColor = True
        '
        'dgvFacturas
        '
        Me.dgvFacturas.AllowUserToAddRows = False
        Me.dgvFacturas.AllowUserToDeleteRows = False
        Me.dgvFacturas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvFacturas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFacturas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFacturas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvFacturas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFacturas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gfAlmacen, Me.gfCaja, Me.gfOperacion, Me.gfCancelada, Me.gfVersion, Me.gfSerie, Me.gfFactura, Me.gfFecha, Me.gfFormaDePago, Me.gfTotal, Me.gfReceptor, Me.gfRFC, Me.gfNombre, Me.gfCVersion, Me.gfCUUID, Me.gfAgregar, Me.gfSeleccionada})
        Me.dgvFacturas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvFacturas.Location = New System.Drawing.Point(3, 32)
        Me.dgvFacturas.Name = "dgvFacturas"
        Me.dgvFacturas.Size = New System.Drawing.Size(924, 96)
        Me.dgvFacturas.TabIndex = 1
        '
        'gfAlmacen
        '
        Me.gfAlmacen.HeaderText = "Almacen"
        Me.gfAlmacen.Name = "gfAlmacen"
        Me.gfAlmacen.ReadOnly = True
        Me.gfAlmacen.Width = 73
        '
        'gfCaja
        '
        Me.gfCaja.HeaderText = "Caja"
        Me.gfCaja.Name = "gfCaja"
        Me.gfCaja.ReadOnly = True
        Me.gfCaja.Width = 53
        '
        'gfOperacion
        '
        Me.gfOperacion.HeaderText = "Operacion"
        Me.gfOperacion.Name = "gfOperacion"
        Me.gfOperacion.ReadOnly = True
        Me.gfOperacion.Width = 81
        '
        'gfCancelada
        '
        Me.gfCancelada.HeaderText = "Cancelada"
        Me.gfCancelada.Name = "gfCancelada"
        Me.gfCancelada.ReadOnly = True
        Me.gfCancelada.Width = 64
        '
        'gfVersion
        '
        Me.gfVersion.HeaderText = "Version"
        Me.gfVersion.Name = "gfVersion"
        Me.gfVersion.ReadOnly = True
        Me.gfVersion.Width = 67
        '
        'gfSerie
        '
        Me.gfSerie.HeaderText = "Serie"
        Me.gfSerie.Name = "gfSerie"
        Me.gfSerie.ReadOnly = True
        Me.gfSerie.Width = 56
        '
        'gfFactura
        '
        Me.gfFactura.HeaderText = "Factura"
        Me.gfFactura.Name = "gfFactura"
        Me.gfFactura.ReadOnly = True
        Me.gfFactura.Width = 68
        '
        'gfFecha
        '
        Me.gfFecha.HeaderText = "Fecha"
        Me.gfFecha.Name = "gfFecha"
        Me.gfFecha.ReadOnly = True
        Me.gfFecha.Width = 62
        '
        'gfFormaDePago
        '
        Me.gfFormaDePago.HeaderText = "Forma de pago"
        Me.gfFormaDePago.Name = "gfFormaDePago"
        Me.gfFormaDePago.ReadOnly = True
        Me.gfFormaDePago.Width = 73
        '
        'gfTotal
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.gfTotal.DefaultCellStyle = DataGridViewCellStyle2
        Me.gfTotal.HeaderText = "Total"
        Me.gfTotal.Name = "gfTotal"
        Me.gfTotal.ReadOnly = True
        Me.gfTotal.Width = 56
        '
        'gfReceptor
        '
        Me.gfReceptor.HeaderText = "Receptor"
        Me.gfReceptor.Name = "gfReceptor"
        Me.gfReceptor.ReadOnly = True
        Me.gfReceptor.Visible = False
        Me.gfReceptor.Width = 76
        '
        'gfRFC
        '
        Me.gfRFC.HeaderText = "RFC"
        Me.gfRFC.Name = "gfRFC"
        Me.gfRFC.ReadOnly = True
        Me.gfRFC.Width = 53
        '
        'gfNombre
        '
        Me.gfNombre.HeaderText = "Nombre"
        Me.gfNombre.Name = "gfNombre"
        Me.gfNombre.ReadOnly = True
        Me.gfNombre.Visible = False
        Me.gfNombre.Width = 69
        '
        'gfCVersion
        '
        Me.gfCVersion.HeaderText = "CVersion"
        Me.gfCVersion.Name = "gfCVersion"
        Me.gfCVersion.ReadOnly = True
        Me.gfCVersion.Visible = False
        Me.gfCVersion.Width = 74
        '
        'gfCUUID
        '
        Me.gfCUUID.HeaderText = "UUID"
        Me.gfCUUID.Name = "gfCUUID"
        Me.gfCUUID.ReadOnly = True
        Me.gfCUUID.Width = 59
        '
        'gfAgregar
        '
        Me.gfAgregar.HeaderText = "Agregar"
        Me.gfAgregar.Name = "gfAgregar"
        Me.gfAgregar.Width = 50
        '
        'gfSeleccionada
        '
        Me.gfSeleccionada.HeaderText = "Seleccionada"
        Me.gfSeleccionada.Name = "gfSeleccionada"
        Me.gfSeleccionada.ReadOnly = True
        Me.gfSeleccionada.Width = 78
        '
        'tabProductos
        '
        Me.tabProductos.Controls.Add(Me.tpFacturas)
        Me.tabProductos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabProductos.Location = New System.Drawing.Point(0, 0)
        Me.tabProductos.Name = "tabProductos"
        Me.tabProductos.SelectedIndex = 0
        Me.tabProductos.Size = New System.Drawing.Size(938, 171)
        Me.tabProductos.TabIndex = 11
        '
        'tpFacturas
        '
        Me.tpFacturas.Controls.Add(Me.dgvFacturasS)
        Me.tpFacturas.Location = New System.Drawing.Point(4, 22)
        Me.tpFacturas.Name = "tpFacturas"
        Me.tpFacturas.Size = New System.Drawing.Size(930, 145)
        Me.tpFacturas.TabIndex = 2
        Me.tpFacturas.Text = "Facturas"
        Me.tpFacturas.UseVisualStyleBackColor = True
        '
        'dgvFacturasS
        '
        Me.dgvFacturasS.AllowUserToAddRows = False
        Me.dgvFacturasS.AllowUserToDeleteRows = False
        Me.dgvFacturasS.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvFacturasS.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvFacturasS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturasS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvFacturasS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFacturasS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gfsAlmacen, Me.gfsCaja, Me.gfsOperacion, Me.gfsImporte, Me.gfsImporteOriginal, Me.gfsPorcentaje, Me.gfsFormaDePago, Me.gfsUUID, Me.gfsQuitar})
        Me.dgvFacturasS.ContextMenuStrip = Me.OpcionesGridProductos
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFacturasS.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvFacturasS.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvFacturasS.Location = New System.Drawing.Point(3, 3)
        Me.dgvFacturasS.MultiSelect = False
        Me.dgvFacturasS.Name = "dgvFacturasS"
        Me.dgvFacturasS.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturasS.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvFacturasS.Size = New System.Drawing.Size(924, 139)
        Me.dgvFacturasS.TabIndex = 0
        '
        'gfsAlmacen
        '
        Me.gfsAlmacen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N3"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.gfsAlmacen.DefaultCellStyle = DataGridViewCellStyle7
        Me.gfsAlmacen.HeaderText = "Almacen"
        Me.gfsAlmacen.Name = "gfsAlmacen"
        Me.gfsAlmacen.ReadOnly = True
        Me.gfsAlmacen.Width = 73
        '
        'gfsCaja
        '
        Me.gfsCaja.HeaderText = "Caja"
        Me.gfsCaja.Name = "gfsCaja"
        Me.gfsCaja.ReadOnly = True
        '
        'gfsOperacion
        '
        Me.gfsOperacion.HeaderText = "Operacion"
        Me.gfsOperacion.Name = "gfsOperacion"
        Me.gfsOperacion.ReadOnly = True
        '
        'gfsImporte
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.gfsImporte.DefaultCellStyle = DataGridViewCellStyle8
        Me.gfsImporte.HeaderText = "Importe"
        Me.gfsImporte.Name = "gfsImporte"
        Me.gfsImporte.ReadOnly = True
        Me.gfsImporte.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gfsImporte.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'gfsImporteOriginal
        '
        Me.gfsImporteOriginal.HeaderText = "ImporteOriginal"
        Me.gfsImporteOriginal.Name = "gfsImporteOriginal"
        Me.gfsImporteOriginal.ReadOnly = True
        Me.gfsImporteOriginal.Visible = False
        '
        'gfsPorcentaje
        '
        Me.gfsPorcentaje.HeaderText = "Porcentaje"
        Me.gfsPorcentaje.Name = "gfsPorcentaje"
        Me.gfsPorcentaje.ReadOnly = True
        Me.gfsPorcentaje.Visible = False
        '
        'gfsFormaDePago
        '
        Me.gfsFormaDePago.HeaderText = "Forma de pago"
        Me.gfsFormaDePago.Name = "gfsFormaDePago"
        Me.gfsFormaDePago.ReadOnly = True
        '
        'gfsUUID
        '
        Me.gfsUUID.HeaderText = "UUID"
        Me.gfsUUID.Name = "gfsUUID"
        Me.gfsUUID.ReadOnly = True
        '
        'gfsQuitar
        '
        Me.gfsQuitar.HeaderText = "Quitar"
        Me.gfsQuitar.Name = "gfsQuitar"
        Me.gfsQuitar.ReadOnly = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Almacen"
        '
        'cboAlmacenes
        '
        Me.cboAlmacenes.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboAlmacenes.AllowColMove = False
        Me.cboAlmacenes.AllowSort = False
        Me.cboAlmacenes.AlternatingRows = True
        Me.cboAlmacenes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cboAlmacenes.Location = New System.Drawing.Point(63, 6)
        Me.cboAlmacenes.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboAlmacenes.MatchEntryTimeout = CType(2000, Long)
        Me.cboAlmacenes.MaxDropDownItems = CType(5, Short)
        Me.cboAlmacenes.MaxLength = 100
        Me.cboAlmacenes.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboAlmacenes.Size = New System.Drawing.Size(878, 21)
        Me.cboAlmacenes.TabIndex = 1
        Me.cboAlmacenes.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
        '
        'txtCondiciones
        '
        Me.txtCondiciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCondiciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCondiciones.Location = New System.Drawing.Point(10, 480)
        Me.txtCondiciones.MaxLength = 1000
        Me.txtCondiciones.Multiline = True
        Me.txtCondiciones.Name = "txtCondiciones"
        Me.txtCondiciones.Size = New System.Drawing.Size(686, 39)
        Me.txtCondiciones.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 465)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Condiciones"
        '
        'ucNotaDeCredito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtCondiciones)
        Me.Controls.Add(Me.cboAlmacenes)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.gbTotalDeDevolucion)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnBorrar)
        Me.Name = "ucNotaDeCredito"
        Me.Size = New System.Drawing.Size(946, 577)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbTotalDeDevolucion.ResumeLayout(False)
        Me.gbTotalDeDevolucion.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.OpcionesGridProductos.ResumeLayout(False)
        Me.OpcionesGridDevoluciones.ResumeLayout(False)
        Me.gbPaginar.ResumeLayout(False)
        Me.gbPaginar.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabTipoDeProceso.ResumeLayout(False)
        Me.tpProcesoPorFactura.ResumeLayout(False)
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProductos.ResumeLayout(False)
        Me.tpFacturas.ResumeLayout(False)
        CType(Me.dgvFacturasS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarNDC As System.Windows.Forms.Button
    Friend WithEvents txtNotaDeCredito As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents gbTotalDeDevolucion As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotalNDC As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnGenerarVDC As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnGenerarNDC As System.Windows.Forms.RadioButton
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpcionesGridProductos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OGPDevolverProducto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpcionesGridDevoluciones As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OGDCancelarDevolucion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbPaginar As System.Windows.Forms.GroupBox
    Friend WithEvents tbPaginas As System.Windows.Forms.TextBox
    Friend WithEvents tbPagina As System.Windows.Forms.TextBox
    Friend WithEvents btnFinal As System.Windows.Forms.Button
    Friend WithEvents btnAdelante As System.Windows.Forms.Button
    Friend WithEvents btnAtras As System.Windows.Forms.Button
    Friend WithEvents btnInicio As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbAvance As System.Windows.Forms.ProgressBar
    Friend WithEvents tabTipoDeProceso As System.Windows.Forms.TabControl
    Friend WithEvents tpProcesoPorFactura As System.Windows.Forms.TabPage
    Friend WithEvents dgvFacturas As System.Windows.Forms.DataGridView
    Friend WithEvents tabProductos As System.Windows.Forms.TabControl
    Friend WithEvents tpFacturas As System.Windows.Forms.TabPage
    Friend WithEvents dgvFacturasS As System.Windows.Forms.DataGridView
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents txtValorNdeC As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents gfAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfCancelada As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gfVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfFactura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfFormaDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfReceptor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfRFC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfCVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfCUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfAgregar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents gfSeleccionada As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtCondiciones As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents gfsAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsImporte As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents gfsImporteOriginal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsPorcentaje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsFormaDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gfsQuitar As System.Windows.Forms.DataGridViewButtonColumn

End Class
