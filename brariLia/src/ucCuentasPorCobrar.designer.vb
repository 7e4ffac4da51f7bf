<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCuentasPorCobrar
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvCreditosPorPagar = New System.Windows.Forms.DataGridView()
        Me.CPPCredito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPCCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPOrdenDeCompra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPNumeroDeAbonos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPEquivalencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCPPeriodo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPAPartirDe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPTotalACobrar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPTotalCobrado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPPagar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TabCreditos = New C1.Win.C1Command.C1DockingTab()
        Me.tabCreditosPorPagar = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabCreditosPagados = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCreditosPagados = New System.Windows.Forms.DataGridView()
        Me.CPCancelada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CPClaveDeCancelacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPMotivoDeCancelacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPTipoDeCancelacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPCredito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPCCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPOrdenDeCompra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPNumeroDeAbonos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPEquivalencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPPeriodo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPAPartirDe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPTotalACobrar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPTotalCobrado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPRFCEmisor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPRFCReceptor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CPSustituir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CPCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.tabCreditosSobrePagados = New C1.Win.C1Command.C1DockingTabPage()
        Me.dgvCreditosSobrePagados = New System.Windows.Forms.DataGridView()
        Me.CSPCredito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPCCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPOrdenDeCompra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPNumeroDeAbonos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPEquivalencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPPeriodo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPAPartirDe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPTotalACobrar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPTotalCobrado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CSPNotaDeCredito = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CSPSustituir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CSPCancelar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gbTotales = New System.Windows.Forms.GroupBox()
        Me.txtCPPTotalACobrar = New System.Windows.Forms.TextBox()
        Me.txtCPTotalACobrar = New System.Windows.Forms.TextBox()
        Me.txtTotalACobrar = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCSPSaldo = New System.Windows.Forms.TextBox()
        Me.txtCSPTotalCobrado = New System.Windows.Forms.TextBox()
        Me.txtCSPAnticipo = New System.Windows.Forms.TextBox()
        Me.txtCPSaldo = New System.Windows.Forms.TextBox()
        Me.txtCPTotalCobrado = New System.Windows.Forms.TextBox()
        Me.txtCPAnticipo = New System.Windows.Forms.TextBox()
        Me.txtCPPSaldo = New System.Windows.Forms.TextBox()
        Me.txtCPPTotalCobrado = New System.Windows.Forms.TextBox()
        Me.txtCPPAnticipo = New System.Windows.Forms.TextBox()
        Me.txtSaldo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTotalCobrado = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCSPTotalACobrar = New System.Windows.Forms.TextBox()
        Me.gbBotones = New System.Windows.Forms.GroupBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        CType(Me.dgvCreditosPorPagar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabCreditos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCreditos.SuspendLayout()
        Me.tabCreditosPorPagar.SuspendLayout()
        Me.tabCreditosPagados.SuspendLayout()
        CType(Me.dgvCreditosPagados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCreditosSobrePagados.SuspendLayout()
        CType(Me.dgvCreditosSobrePagados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTotales.SuspendLayout()
        Me.gbBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(201, 3)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(487, 20)
        Me.txtNombre.TabIndex = 7
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(159, 2)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscar.TabIndex = 6
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(69, 3)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(84, 20)
        Me.txtCliente.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Cliente"
        '
        'dgvCreditosPorPagar
        '
        Me.dgvCreditosPorPagar.AllowUserToAddRows = False
        Me.dgvCreditosPorPagar.AllowUserToDeleteRows = False
        Me.dgvCreditosPorPagar.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCreditosPorPagar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCreditosPorPagar.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosPorPagar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCreditosPorPagar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCreditosPorPagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CPPCredito, Me.CPPCCliente, Me.CPPCliente, Me.CPPNombre, Me.CPPOrdenDeCompra, Me.CPPAlmacen, Me.CPPCaja, Me.CPPOperacion, Me.CPPNumeroDeAbonos, Me.CPPSerie, Me.CPPFolio, Me.CPPEquivalencia, Me.CCPPeriodo, Me.CPPAPartirDe, Me.CPPTotalACobrar, Me.CPPTotalCobrado, Me.CPPSaldo, Me.CPPVersion, Me.CPPPagar})
        Me.dgvCreditosPorPagar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCreditosPorPagar.Location = New System.Drawing.Point(0, 0)
        Me.dgvCreditosPorPagar.Name = "dgvCreditosPorPagar"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosPorPagar.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCreditosPorPagar.Size = New System.Drawing.Size(999, 371)
        Me.dgvCreditosPorPagar.TabIndex = 8
        '
        'CPPCredito
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.NullValue = Nothing
        Me.CPPCredito.DefaultCellStyle = DataGridViewCellStyle4
        Me.CPPCredito.HeaderText = "Credito"
        Me.CPPCredito.Name = "CPPCredito"
        Me.CPPCredito.ReadOnly = True
        Me.CPPCredito.Width = 65
        '
        'CPPCCliente
        '
        Me.CPPCCliente.HeaderText = "C.Cliente"
        Me.CPPCCliente.Name = "CPPCCliente"
        Me.CPPCCliente.ReadOnly = True
        '
        'CPPCliente
        '
        Me.CPPCliente.HeaderText = "Cliente"
        Me.CPPCliente.Name = "CPPCliente"
        Me.CPPCliente.ReadOnly = True
        '
        'CPPNombre
        '
        Me.CPPNombre.HeaderText = "Nombre"
        Me.CPPNombre.Name = "CPPNombre"
        Me.CPPNombre.ReadOnly = True
        '
        'CPPOrdenDeCompra
        '
        Me.CPPOrdenDeCompra.HeaderText = "O. de. C."
        Me.CPPOrdenDeCompra.Name = "CPPOrdenDeCompra"
        Me.CPPOrdenDeCompra.ReadOnly = True
        Me.CPPOrdenDeCompra.Width = 74
        '
        'CPPAlmacen
        '
        Me.CPPAlmacen.HeaderText = "Almacen"
        Me.CPPAlmacen.Name = "CPPAlmacen"
        Me.CPPAlmacen.ReadOnly = True
        Me.CPPAlmacen.Width = 73
        '
        'CPPCaja
        '
        Me.CPPCaja.HeaderText = "Caja"
        Me.CPPCaja.Name = "CPPCaja"
        Me.CPPCaja.ReadOnly = True
        Me.CPPCaja.Width = 53
        '
        'CPPOperacion
        '
        Me.CPPOperacion.HeaderText = "Operacion"
        Me.CPPOperacion.Name = "CPPOperacion"
        Me.CPPOperacion.ReadOnly = True
        Me.CPPOperacion.Width = 81
        '
        'CPPNumeroDeAbonos
        '
        Me.CPPNumeroDeAbonos.HeaderText = "No. Abonos"
        Me.CPPNumeroDeAbonos.Name = "CPPNumeroDeAbonos"
        Me.CPPNumeroDeAbonos.ReadOnly = True
        Me.CPPNumeroDeAbonos.Width = 88
        '
        'CPPSerie
        '
        Me.CPPSerie.HeaderText = "Serie"
        Me.CPPSerie.Name = "CPPSerie"
        Me.CPPSerie.ReadOnly = True
        '
        'CPPFolio
        '
        Me.CPPFolio.HeaderText = "Folio"
        Me.CPPFolio.Name = "CPPFolio"
        Me.CPPFolio.ReadOnly = True
        '
        'CPPEquivalencia
        '
        Me.CPPEquivalencia.HeaderText = "Equivalencia"
        Me.CPPEquivalencia.Name = "CPPEquivalencia"
        Me.CPPEquivalencia.ReadOnly = True
        Me.CPPEquivalencia.Width = 93
        '
        'CCPPeriodo
        '
        Me.CCPPeriodo.HeaderText = "Periodo"
        Me.CCPPeriodo.Name = "CCPPeriodo"
        Me.CCPPeriodo.ReadOnly = True
        Me.CCPPeriodo.Width = 68
        '
        'CPPAPartirDe
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CPPAPartirDe.DefaultCellStyle = DataGridViewCellStyle5
        Me.CPPAPartirDe.HeaderText = "A Partir de:"
        Me.CPPAPartirDe.Name = "CPPAPartirDe"
        Me.CPPAPartirDe.ReadOnly = True
        Me.CPPAPartirDe.Width = 84
        '
        'CPPTotalACobrar
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.CPPTotalACobrar.DefaultCellStyle = DataGridViewCellStyle6
        Me.CPPTotalACobrar.HeaderText = "Total a Cobrar"
        Me.CPPTotalACobrar.Name = "CPPTotalACobrar"
        Me.CPPTotalACobrar.ReadOnly = True
        Me.CPPTotalACobrar.Width = 99
        '
        'CPPTotalCobrado
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "C2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.CPPTotalCobrado.DefaultCellStyle = DataGridViewCellStyle7
        Me.CPPTotalCobrado.HeaderText = "Total Cobrado"
        Me.CPPTotalCobrado.Name = "CPPTotalCobrado"
        Me.CPPTotalCobrado.ReadOnly = True
        Me.CPPTotalCobrado.Width = 99
        '
        'CPPSaldo
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "C2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.CPPSaldo.DefaultCellStyle = DataGridViewCellStyle8
        Me.CPPSaldo.HeaderText = "Saldo"
        Me.CPPSaldo.Name = "CPPSaldo"
        Me.CPPSaldo.ReadOnly = True
        Me.CPPSaldo.Width = 59
        '
        'CPPVersion
        '
        Me.CPPVersion.HeaderText = "Version CFDI"
        Me.CPPVersion.Name = "CPPVersion"
        Me.CPPVersion.ReadOnly = True
        '
        'CPPPagar
        '
        Me.CPPPagar.HeaderText = "Pagar"
        Me.CPPPagar.Name = "CPPPagar"
        Me.CPPPagar.ReadOnly = True
        Me.CPPPagar.Width = 41
        '
        'TabCreditos
        '
        Me.TabCreditos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabCreditos.Controls.Add(Me.tabCreditosPorPagar)
        Me.TabCreditos.Controls.Add(Me.tabCreditosPagados)
        Me.TabCreditos.Controls.Add(Me.tabCreditosSobrePagados)
        Me.TabCreditos.Location = New System.Drawing.Point(5, 29)
        Me.TabCreditos.Name = "TabCreditos"
        Me.TabCreditos.Size = New System.Drawing.Size(1001, 396)
        Me.TabCreditos.TabIndex = 11
        Me.TabCreditos.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.TabCreditos.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
        Me.TabCreditos.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue
        '
        'tabCreditosPorPagar
        '
        Me.tabCreditosPorPagar.Controls.Add(Me.dgvCreditosPorPagar)
        Me.tabCreditosPorPagar.Location = New System.Drawing.Point(1, 24)
        Me.tabCreditosPorPagar.Name = "tabCreditosPorPagar"
        Me.tabCreditosPorPagar.Size = New System.Drawing.Size(999, 371)
        Me.tabCreditosPorPagar.TabIndex = 0
        Me.tabCreditosPorPagar.Text = "Creditos por pagar"
        '
        'tabCreditosPagados
        '
        Me.tabCreditosPagados.Controls.Add(Me.dgvCreditosPagados)
        Me.tabCreditosPagados.Location = New System.Drawing.Point(1, 24)
        Me.tabCreditosPagados.Name = "tabCreditosPagados"
        Me.tabCreditosPagados.Size = New System.Drawing.Size(999, 371)
        Me.tabCreditosPagados.TabIndex = 1
        Me.tabCreditosPagados.Text = "Creditos pagados"
        '
        'dgvCreditosPagados
        '
        Me.dgvCreditosPagados.AllowUserToAddRows = False
        Me.dgvCreditosPagados.AllowUserToDeleteRows = False
        Me.dgvCreditosPagados.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCreditosPagados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvCreditosPagados.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosPagados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvCreditosPagados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCreditosPagados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CPCancelada, Me.CPClaveDeCancelacion, Me.CPMotivoDeCancelacion, Me.CPTipoDeCancelacion, Me.CPCredito, Me.CPCCliente, Me.CPCliente, Me.CPNombre, Me.CPOrdenDeCompra, Me.CPAlmacen, Me.CPCaja, Me.CPOperacion, Me.CPSerie, Me.CPFolio, Me.CPNumeroDeAbonos, Me.CPEquivalencia, Me.CPPeriodo, Me.CPAPartirDe, Me.CPTotalACobrar, Me.CPTotalCobrado, Me.CPSaldo, Me.CPVersion, Me.CPRFCEmisor, Me.CPRFCReceptor, Me.CPUUID, Me.CPTotal, Me.CPSustituir, Me.CPCancelar})
        Me.dgvCreditosPagados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCreditosPagados.Location = New System.Drawing.Point(0, 0)
        Me.dgvCreditosPagados.Name = "dgvCreditosPagados"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosPagados.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvCreditosPagados.Size = New System.Drawing.Size(999, 371)
        Me.dgvCreditosPagados.TabIndex = 9
        '
        'CPCancelada
        '
        Me.CPCancelada.HeaderText = "Cancelada"
        Me.CPCancelada.Name = "CPCancelada"
        Me.CPCancelada.ReadOnly = True
        '
        'CPClaveDeCancelacion
        '
        Me.CPClaveDeCancelacion.HeaderText = "Clave de cancelación"
        Me.CPClaveDeCancelacion.Name = "CPClaveDeCancelacion"
        Me.CPClaveDeCancelacion.ReadOnly = True
        '
        'CPMotivoDeCancelacion
        '
        Me.CPMotivoDeCancelacion.HeaderText = "Motivo de cancelación"
        Me.CPMotivoDeCancelacion.Name = "CPMotivoDeCancelacion"
        Me.CPMotivoDeCancelacion.ReadOnly = True
        '
        'CPTipoDeCancelacion
        '
        Me.CPTipoDeCancelacion.HeaderText = "Tipo de Cancelación"
        Me.CPTipoDeCancelacion.Name = "CPTipoDeCancelacion"
        Me.CPTipoDeCancelacion.ReadOnly = True
        '
        'CPCredito
        '
        DataGridViewCellStyle12.NullValue = Nothing
        Me.CPCredito.DefaultCellStyle = DataGridViewCellStyle12
        Me.CPCredito.HeaderText = "Credito"
        Me.CPCredito.Name = "CPCredito"
        Me.CPCredito.ReadOnly = True
        Me.CPCredito.Width = 65
        '
        'CPCCliente
        '
        Me.CPCCliente.HeaderText = "C.Cliente"
        Me.CPCCliente.Name = "CPCCliente"
        Me.CPCCliente.ReadOnly = True
        '
        'CPCliente
        '
        Me.CPCliente.HeaderText = "Cliente"
        Me.CPCliente.Name = "CPCliente"
        Me.CPCliente.ReadOnly = True
        '
        'CPNombre
        '
        Me.CPNombre.HeaderText = "Nombre"
        Me.CPNombre.Name = "CPNombre"
        Me.CPNombre.ReadOnly = True
        '
        'CPOrdenDeCompra
        '
        Me.CPOrdenDeCompra.HeaderText = "O. de. C."
        Me.CPOrdenDeCompra.Name = "CPOrdenDeCompra"
        Me.CPOrdenDeCompra.ReadOnly = True
        Me.CPOrdenDeCompra.Width = 60
        '
        'CPAlmacen
        '
        Me.CPAlmacen.HeaderText = "Almacen"
        Me.CPAlmacen.Name = "CPAlmacen"
        Me.CPAlmacen.ReadOnly = True
        Me.CPAlmacen.Width = 73
        '
        'CPCaja
        '
        Me.CPCaja.HeaderText = "Caja"
        Me.CPCaja.Name = "CPCaja"
        Me.CPCaja.ReadOnly = True
        Me.CPCaja.Width = 53
        '
        'CPOperacion
        '
        Me.CPOperacion.HeaderText = "Operacion"
        Me.CPOperacion.Name = "CPOperacion"
        Me.CPOperacion.ReadOnly = True
        Me.CPOperacion.Width = 81
        '
        'CPSerie
        '
        Me.CPSerie.HeaderText = "Serie"
        Me.CPSerie.Name = "CPSerie"
        Me.CPSerie.ReadOnly = True
        '
        'CPFolio
        '
        Me.CPFolio.HeaderText = "Folio"
        Me.CPFolio.Name = "CPFolio"
        Me.CPFolio.ReadOnly = True
        '
        'CPNumeroDeAbonos
        '
        Me.CPNumeroDeAbonos.HeaderText = "No. Abonos"
        Me.CPNumeroDeAbonos.Name = "CPNumeroDeAbonos"
        Me.CPNumeroDeAbonos.ReadOnly = True
        Me.CPNumeroDeAbonos.Width = 81
        '
        'CPEquivalencia
        '
        Me.CPEquivalencia.HeaderText = "Equivalencia"
        Me.CPEquivalencia.Name = "CPEquivalencia"
        Me.CPEquivalencia.ReadOnly = True
        Me.CPEquivalencia.Width = 93
        '
        'CPPeriodo
        '
        Me.CPPeriodo.HeaderText = "Periodo"
        Me.CPPeriodo.Name = "CPPeriodo"
        Me.CPPeriodo.ReadOnly = True
        Me.CPPeriodo.Width = 68
        '
        'CPAPartirDe
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CPAPartirDe.DefaultCellStyle = DataGridViewCellStyle13
        Me.CPAPartirDe.HeaderText = "A Partir de:"
        Me.CPAPartirDe.Name = "CPAPartirDe"
        Me.CPAPartirDe.ReadOnly = True
        Me.CPAPartirDe.Width = 78
        '
        'CPTotalACobrar
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "C2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.CPTotalACobrar.DefaultCellStyle = DataGridViewCellStyle14
        Me.CPTotalACobrar.HeaderText = "Total a Cobrar"
        Me.CPTotalACobrar.Name = "CPTotalACobrar"
        Me.CPTotalACobrar.ReadOnly = True
        Me.CPTotalACobrar.Width = 91
        '
        'CPTotalCobrado
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "C2"
        DataGridViewCellStyle15.NullValue = "0"
        Me.CPTotalCobrado.DefaultCellStyle = DataGridViewCellStyle15
        Me.CPTotalCobrado.HeaderText = "Total Cobrado"
        Me.CPTotalCobrado.Name = "CPTotalCobrado"
        Me.CPTotalCobrado.ReadOnly = True
        Me.CPTotalCobrado.Width = 91
        '
        'CPSaldo
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "C2"
        DataGridViewCellStyle16.NullValue = "0"
        Me.CPSaldo.DefaultCellStyle = DataGridViewCellStyle16
        Me.CPSaldo.HeaderText = "Saldo"
        Me.CPSaldo.Name = "CPSaldo"
        Me.CPSaldo.ReadOnly = True
        Me.CPSaldo.Width = 59
        '
        'CPVersion
        '
        Me.CPVersion.HeaderText = "Version CFDI"
        Me.CPVersion.Name = "CPVersion"
        Me.CPVersion.ReadOnly = True
        '
        'CPRFCEmisor
        '
        Me.CPRFCEmisor.HeaderText = "RFC Emisor"
        Me.CPRFCEmisor.Name = "CPRFCEmisor"
        Me.CPRFCEmisor.ReadOnly = True
        '
        'CPRFCReceptor
        '
        Me.CPRFCReceptor.HeaderText = "RFC Receptor"
        Me.CPRFCReceptor.Name = "CPRFCReceptor"
        Me.CPRFCReceptor.ReadOnly = True
        '
        'CPUUID
        '
        Me.CPUUID.HeaderText = "UUID"
        Me.CPUUID.Name = "CPUUID"
        Me.CPUUID.ReadOnly = True
        '
        'CPTotal
        '
        Me.CPTotal.HeaderText = "Total"
        Me.CPTotal.Name = "CPTotal"
        Me.CPTotal.ReadOnly = True
        Me.CPTotal.Visible = False
        '
        'CPSustituir
        '
        Me.CPSustituir.HeaderText = "Sustituir"
        Me.CPSustituir.Name = "CPSustituir"
        Me.CPSustituir.Visible = False
        '
        'CPCancelar
        '
        Me.CPCancelar.HeaderText = "Cancelar"
        Me.CPCancelar.Name = "CPCancelar"
        Me.CPCancelar.Visible = False
        '
        'tabCreditosSobrePagados
        '
        Me.tabCreditosSobrePagados.Controls.Add(Me.dgvCreditosSobrePagados)
        Me.tabCreditosSobrePagados.Location = New System.Drawing.Point(1, 24)
        Me.tabCreditosSobrePagados.Name = "tabCreditosSobrePagados"
        Me.tabCreditosSobrePagados.Size = New System.Drawing.Size(999, 371)
        Me.tabCreditosSobrePagados.TabIndex = 2
        Me.tabCreditosSobrePagados.Text = "Creditos Sobre Pagados"
        '
        'dgvCreditosSobrePagados
        '
        Me.dgvCreditosSobrePagados.AllowUserToAddRows = False
        Me.dgvCreditosSobrePagados.AllowUserToDeleteRows = False
        Me.dgvCreditosSobrePagados.AllowUserToResizeRows = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvCreditosSobrePagados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvCreditosSobrePagados.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosSobrePagados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvCreditosSobrePagados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCreditosSobrePagados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CSPCredito, Me.CSPCCliente, Me.CSPCliente, Me.CSPNombre, Me.CSPOrdenDeCompra, Me.CSPAlmacen, Me.CSPCaja, Me.CSPOperacion, Me.CSPNumeroDeAbonos, Me.CSPSerie, Me.CSPFolio, Me.CSPEquivalencia, Me.CSPPeriodo, Me.CSPAPartirDe, Me.CSPTotalACobrar, Me.CSPTotalCobrado, Me.CSPSaldo, Me.CSPVersion, Me.CSPNotaDeCredito, Me.CSPSustituir, Me.CSPCancelar})
        Me.dgvCreditosSobrePagados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCreditosSobrePagados.Location = New System.Drawing.Point(0, 0)
        Me.dgvCreditosSobrePagados.Name = "dgvCreditosSobrePagados"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCreditosSobrePagados.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvCreditosSobrePagados.Size = New System.Drawing.Size(999, 371)
        Me.dgvCreditosSobrePagados.TabIndex = 9
        '
        'CSPCredito
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.NullValue = Nothing
        Me.CSPCredito.DefaultCellStyle = DataGridViewCellStyle20
        Me.CSPCredito.HeaderText = "Credito"
        Me.CSPCredito.Name = "CSPCredito"
        Me.CSPCredito.ReadOnly = True
        Me.CSPCredito.Width = 65
        '
        'CSPCCliente
        '
        Me.CSPCCliente.HeaderText = "C.Cliente"
        Me.CSPCCliente.Name = "CSPCCliente"
        Me.CSPCCliente.ReadOnly = True
        '
        'CSPCliente
        '
        Me.CSPCliente.HeaderText = "Cliente"
        Me.CSPCliente.Name = "CSPCliente"
        Me.CSPCliente.ReadOnly = True
        '
        'CSPNombre
        '
        Me.CSPNombre.HeaderText = "Nombre"
        Me.CSPNombre.Name = "CSPNombre"
        Me.CSPNombre.ReadOnly = True
        '
        'CSPOrdenDeCompra
        '
        Me.CSPOrdenDeCompra.HeaderText = "O. de. C."
        Me.CSPOrdenDeCompra.Name = "CSPOrdenDeCompra"
        Me.CSPOrdenDeCompra.ReadOnly = True
        '
        'CSPAlmacen
        '
        Me.CSPAlmacen.HeaderText = "Almacen"
        Me.CSPAlmacen.Name = "CSPAlmacen"
        Me.CSPAlmacen.ReadOnly = True
        '
        'CSPCaja
        '
        Me.CSPCaja.HeaderText = "Caja"
        Me.CSPCaja.Name = "CSPCaja"
        Me.CSPCaja.ReadOnly = True
        '
        'CSPOperacion
        '
        Me.CSPOperacion.HeaderText = "Operacion"
        Me.CSPOperacion.Name = "CSPOperacion"
        Me.CSPOperacion.ReadOnly = True
        '
        'CSPNumeroDeAbonos
        '
        Me.CSPNumeroDeAbonos.HeaderText = "No. Abonos"
        Me.CSPNumeroDeAbonos.Name = "CSPNumeroDeAbonos"
        Me.CSPNumeroDeAbonos.ReadOnly = True
        Me.CSPNumeroDeAbonos.Width = 88
        '
        'CSPSerie
        '
        Me.CSPSerie.HeaderText = "Serie"
        Me.CSPSerie.Name = "CSPSerie"
        Me.CSPSerie.ReadOnly = True
        '
        'CSPFolio
        '
        Me.CSPFolio.HeaderText = "Folio"
        Me.CSPFolio.Name = "CSPFolio"
        Me.CSPFolio.ReadOnly = True
        '
        'CSPEquivalencia
        '
        Me.CSPEquivalencia.HeaderText = "Equivalencia"
        Me.CSPEquivalencia.Name = "CSPEquivalencia"
        Me.CSPEquivalencia.ReadOnly = True
        '
        'CSPPeriodo
        '
        Me.CSPPeriodo.HeaderText = "Periodo"
        Me.CSPPeriodo.Name = "CSPPeriodo"
        Me.CSPPeriodo.ReadOnly = True
        Me.CSPPeriodo.Width = 68
        '
        'CSPAPartirDe
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CSPAPartirDe.DefaultCellStyle = DataGridViewCellStyle21
        Me.CSPAPartirDe.HeaderText = "A Partir de:"
        Me.CSPAPartirDe.Name = "CSPAPartirDe"
        Me.CSPAPartirDe.ReadOnly = True
        Me.CSPAPartirDe.Width = 84
        '
        'CSPTotalACobrar
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "C2"
        DataGridViewCellStyle22.NullValue = "0"
        Me.CSPTotalACobrar.DefaultCellStyle = DataGridViewCellStyle22
        Me.CSPTotalACobrar.HeaderText = "Total a Cobrar"
        Me.CSPTotalACobrar.Name = "CSPTotalACobrar"
        Me.CSPTotalACobrar.ReadOnly = True
        Me.CSPTotalACobrar.Width = 99
        '
        'CSPTotalCobrado
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "C2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.CSPTotalCobrado.DefaultCellStyle = DataGridViewCellStyle23
        Me.CSPTotalCobrado.HeaderText = "Total Cobrado"
        Me.CSPTotalCobrado.Name = "CSPTotalCobrado"
        Me.CSPTotalCobrado.ReadOnly = True
        Me.CSPTotalCobrado.Width = 99
        '
        'CSPSaldo
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "C2"
        DataGridViewCellStyle24.NullValue = "0"
        Me.CSPSaldo.DefaultCellStyle = DataGridViewCellStyle24
        Me.CSPSaldo.HeaderText = "Saldo"
        Me.CSPSaldo.Name = "CSPSaldo"
        Me.CSPSaldo.ReadOnly = True
        Me.CSPSaldo.Width = 59
        '
        'CSPVersion
        '
        Me.CSPVersion.HeaderText = "Version CFDI"
        Me.CSPVersion.Name = "CSPVersion"
        Me.CSPVersion.ReadOnly = True
        '
        'CSPNotaDeCredito
        '
        Me.CSPNotaDeCredito.HeaderText = "N. de C."
        Me.CSPNotaDeCredito.Name = "CSPNotaDeCredito"
        Me.CSPNotaDeCredito.ReadOnly = True
        Me.CSPNotaDeCredito.Width = 52
        '
        'CSPSustituir
        '
        Me.CSPSustituir.HeaderText = "Sustituir"
        Me.CSPSustituir.Name = "CSPSustituir"
        '
        'CSPCancelar
        '
        Me.CSPCancelar.HeaderText = "Cancelar"
        Me.CSPCancelar.Name = "CSPCancelar"
        '
        'gbTotales
        '
        Me.gbTotales.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTotales.Controls.Add(Me.txtCPPTotalACobrar)
        Me.gbTotales.Controls.Add(Me.txtCPTotalACobrar)
        Me.gbTotales.Controls.Add(Me.txtTotalACobrar)
        Me.gbTotales.Controls.Add(Me.Label2)
        Me.gbTotales.Controls.Add(Me.txtCSPSaldo)
        Me.gbTotales.Controls.Add(Me.txtCSPTotalCobrado)
        Me.gbTotales.Controls.Add(Me.txtCSPAnticipo)
        Me.gbTotales.Controls.Add(Me.txtCPSaldo)
        Me.gbTotales.Controls.Add(Me.txtCPTotalCobrado)
        Me.gbTotales.Controls.Add(Me.txtCPAnticipo)
        Me.gbTotales.Controls.Add(Me.txtCPPSaldo)
        Me.gbTotales.Controls.Add(Me.txtCPPTotalCobrado)
        Me.gbTotales.Controls.Add(Me.txtCPPAnticipo)
        Me.gbTotales.Controls.Add(Me.txtSaldo)
        Me.gbTotales.Controls.Add(Me.Label4)
        Me.gbTotales.Controls.Add(Me.txtTotalCobrado)
        Me.gbTotales.Controls.Add(Me.Label3)
        Me.gbTotales.Controls.Add(Me.txtCSPTotalACobrar)
        Me.gbTotales.Location = New System.Drawing.Point(3, 425)
        Me.gbTotales.Name = "gbTotales"
        Me.gbTotales.Size = New System.Drawing.Size(1009, 54)
        Me.gbTotales.TabIndex = 12
        Me.gbTotales.TabStop = False
        '
        'txtCPPTotalACobrar
        '
        Me.txtCPPTotalACobrar.BackColor = System.Drawing.Color.Yellow
        Me.txtCPPTotalACobrar.Location = New System.Drawing.Point(32, 6)
        Me.txtCPPTotalACobrar.Name = "txtCPPTotalACobrar"
        Me.txtCPPTotalACobrar.Size = New System.Drawing.Size(20, 20)
        Me.txtCPPTotalACobrar.TabIndex = 32
        Me.txtCPPTotalACobrar.Text = "0.00"
        Me.txtCPPTotalACobrar.Visible = False
        '
        'txtCPTotalACobrar
        '
        Me.txtCPTotalACobrar.BackColor = System.Drawing.Color.Yellow
        Me.txtCPTotalACobrar.Location = New System.Drawing.Point(32, 28)
        Me.txtCPTotalACobrar.Name = "txtCPTotalACobrar"
        Me.txtCPTotalACobrar.Size = New System.Drawing.Size(20, 20)
        Me.txtCPTotalACobrar.TabIndex = 31
        Me.txtCPTotalACobrar.Text = "0.00"
        Me.txtCPTotalACobrar.Visible = False
        '
        'txtTotalACobrar
        '
        Me.txtTotalACobrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalACobrar.Enabled = False
        Me.txtTotalACobrar.Location = New System.Drawing.Point(567, 19)
        Me.txtTotalACobrar.Name = "txtTotalACobrar"
        Me.txtTotalACobrar.ReadOnly = True
        Me.txtTotalACobrar.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalACobrar.TabIndex = 1
        Me.txtTotalACobrar.Text = "0.00"
        Me.txtTotalACobrar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(487, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Total a Cobrar"
        '
        'txtCSPSaldo
        '
        Me.txtCSPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtCSPSaldo.Location = New System.Drawing.Point(200, 6)
        Me.txtCSPSaldo.Name = "txtCSPSaldo"
        Me.txtCSPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtCSPSaldo.TabIndex = 28
        Me.txtCSPSaldo.Text = "0.00"
        Me.txtCSPSaldo.Visible = False
        '
        'txtCSPTotalCobrado
        '
        Me.txtCSPTotalCobrado.BackColor = System.Drawing.Color.Yellow
        Me.txtCSPTotalCobrado.Location = New System.Drawing.Point(174, 6)
        Me.txtCSPTotalCobrado.Name = "txtCSPTotalCobrado"
        Me.txtCSPTotalCobrado.Size = New System.Drawing.Size(20, 20)
        Me.txtCSPTotalCobrado.TabIndex = 27
        Me.txtCSPTotalCobrado.Text = "0.00"
        Me.txtCSPTotalCobrado.Visible = False
        '
        'txtCSPAnticipo
        '
        Me.txtCSPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtCSPAnticipo.Location = New System.Drawing.Point(122, 6)
        Me.txtCSPAnticipo.Name = "txtCSPAnticipo"
        Me.txtCSPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtCSPAnticipo.TabIndex = 26
        Me.txtCSPAnticipo.Text = "0.00"
        Me.txtCSPAnticipo.Visible = False
        '
        'txtCPSaldo
        '
        Me.txtCPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtCPSaldo.Location = New System.Drawing.Point(84, 28)
        Me.txtCPSaldo.Name = "txtCPSaldo"
        Me.txtCPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtCPSaldo.TabIndex = 25
        Me.txtCPSaldo.Text = "0.00"
        Me.txtCPSaldo.Visible = False
        '
        'txtCPTotalCobrado
        '
        Me.txtCPTotalCobrado.BackColor = System.Drawing.Color.Yellow
        Me.txtCPTotalCobrado.Location = New System.Drawing.Point(58, 28)
        Me.txtCPTotalCobrado.Name = "txtCPTotalCobrado"
        Me.txtCPTotalCobrado.Size = New System.Drawing.Size(20, 20)
        Me.txtCPTotalCobrado.TabIndex = 24
        Me.txtCPTotalCobrado.Text = "0.00"
        Me.txtCPTotalCobrado.Visible = False
        '
        'txtCPAnticipo
        '
        Me.txtCPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtCPAnticipo.Location = New System.Drawing.Point(6, 28)
        Me.txtCPAnticipo.Name = "txtCPAnticipo"
        Me.txtCPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtCPAnticipo.TabIndex = 23
        Me.txtCPAnticipo.Text = "0.00"
        Me.txtCPAnticipo.Visible = False
        '
        'txtCPPSaldo
        '
        Me.txtCPPSaldo.BackColor = System.Drawing.Color.Yellow
        Me.txtCPPSaldo.Location = New System.Drawing.Point(84, 6)
        Me.txtCPPSaldo.Name = "txtCPPSaldo"
        Me.txtCPPSaldo.Size = New System.Drawing.Size(20, 20)
        Me.txtCPPSaldo.TabIndex = 22
        Me.txtCPPSaldo.Text = "0.00"
        Me.txtCPPSaldo.Visible = False
        '
        'txtCPPTotalCobrado
        '
        Me.txtCPPTotalCobrado.BackColor = System.Drawing.Color.Yellow
        Me.txtCPPTotalCobrado.Location = New System.Drawing.Point(58, 6)
        Me.txtCPPTotalCobrado.Name = "txtCPPTotalCobrado"
        Me.txtCPPTotalCobrado.Size = New System.Drawing.Size(20, 20)
        Me.txtCPPTotalCobrado.TabIndex = 21
        Me.txtCPPTotalCobrado.Text = "0.00"
        Me.txtCPPTotalCobrado.Visible = False
        '
        'txtCPPAnticipo
        '
        Me.txtCPPAnticipo.BackColor = System.Drawing.Color.Yellow
        Me.txtCPPAnticipo.Location = New System.Drawing.Point(6, 6)
        Me.txtCPPAnticipo.Name = "txtCPPAnticipo"
        Me.txtCPPAnticipo.Size = New System.Drawing.Size(20, 20)
        Me.txtCPPAnticipo.TabIndex = 20
        Me.txtCPPAnticipo.Text = "0.00"
        Me.txtCPPAnticipo.Visible = False
        '
        'txtSaldo
        '
        Me.txtSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Location = New System.Drawing.Point(897, 19)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.ReadOnly = True
        Me.txtSaldo.Size = New System.Drawing.Size(100, 20)
        Me.txtSaldo.TabIndex = 5
        Me.txtSaldo.Text = "0.00"
        Me.txtSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(857, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Saldo"
        '
        'txtTotalCobrado
        '
        Me.txtTotalCobrado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalCobrado.Enabled = False
        Me.txtTotalCobrado.Location = New System.Drawing.Point(751, 19)
        Me.txtTotalCobrado.Name = "txtTotalCobrado"
        Me.txtTotalCobrado.ReadOnly = True
        Me.txtTotalCobrado.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCobrado.TabIndex = 3
        Me.txtTotalCobrado.Text = "0.00"
        Me.txtTotalCobrado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(674, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Total Cobrado"
        '
        'txtCSPTotalACobrar
        '
        Me.txtCSPTotalACobrar.BackColor = System.Drawing.Color.Yellow
        Me.txtCSPTotalACobrar.Location = New System.Drawing.Point(148, 6)
        Me.txtCSPTotalACobrar.Name = "txtCSPTotalACobrar"
        Me.txtCSPTotalACobrar.Size = New System.Drawing.Size(20, 20)
        Me.txtCSPTotalACobrar.TabIndex = 33
        Me.txtCSPTotalACobrar.Text = "0.00"
        Me.txtCSPTotalACobrar.Visible = False
        '
        'gbBotones
        '
        Me.gbBotones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbBotones.Controls.Add(Me.btnCancelar)
        Me.gbBotones.Controls.Add(Me.btnAceptar)
        Me.gbBotones.Location = New System.Drawing.Point(3, 485)
        Me.gbBotones.Name = "gbBotones"
        Me.gbBotones.Size = New System.Drawing.Size(1009, 54)
        Me.gbBotones.TabIndex = 13
        Me.gbBotones.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(928, 19)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(846, 19)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'ucCuentasPorCobrar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbBotones)
        Me.Controls.Add(Me.gbTotales)
        Me.Controls.Add(Me.TabCreditos)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucCuentasPorCobrar"
        Me.Size = New System.Drawing.Size(1015, 547)
        CType(Me.dgvCreditosPorPagar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabCreditos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCreditos.ResumeLayout(False)
        Me.tabCreditosPorPagar.ResumeLayout(False)
        Me.tabCreditosPagados.ResumeLayout(False)
        CType(Me.dgvCreditosPagados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCreditosSobrePagados.ResumeLayout(False)
        CType(Me.dgvCreditosSobrePagados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTotales.ResumeLayout(False)
        Me.gbTotales.PerformLayout()
        Me.gbBotones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvCreditosPorPagar As System.Windows.Forms.DataGridView
    Friend WithEvents TabCreditos As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabCreditosPorPagar As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabCreditosPagados As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabCreditosSobrePagados As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents gbTotales As System.Windows.Forms.GroupBox
    Friend WithEvents txtCPPTotalACobrar As System.Windows.Forms.TextBox
    Friend WithEvents txtCPTotalACobrar As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalACobrar As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCSPSaldo As System.Windows.Forms.TextBox
    Friend WithEvents txtCSPTotalCobrado As System.Windows.Forms.TextBox
    Friend WithEvents txtCSPAnticipo As System.Windows.Forms.TextBox
    Friend WithEvents txtCPSaldo As System.Windows.Forms.TextBox
    Friend WithEvents txtCPTotalCobrado As System.Windows.Forms.TextBox
    Friend WithEvents txtCPAnticipo As System.Windows.Forms.TextBox
    Friend WithEvents txtCPPSaldo As System.Windows.Forms.TextBox
    Friend WithEvents txtCPPTotalCobrado As System.Windows.Forms.TextBox
    Friend WithEvents txtCPPAnticipo As System.Windows.Forms.TextBox
    Friend WithEvents txtSaldo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTotalCobrado As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCSPTotalACobrar As System.Windows.Forms.TextBox
    Friend WithEvents gbBotones As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvCreditosPagados As System.Windows.Forms.DataGridView
    Friend WithEvents dgvCreditosSobrePagados As System.Windows.Forms.DataGridView
    Friend WithEvents CPPCredito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPCCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPOrdenDeCompra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPNumeroDeAbonos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPEquivalencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CCPPeriodo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPAPartirDe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPTotalACobrar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPTotalCobrado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPSaldo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPPagar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CSPCredito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPCCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPOrdenDeCompra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPNumeroDeAbonos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPEquivalencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPPeriodo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPAPartirDe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPTotalACobrar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPTotalCobrado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPSaldo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSPNotaDeCredito As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CSPSustituir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CSPCancelar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CPCancelada As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CPClaveDeCancelacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPMotivoDeCancelacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPTipoDeCancelacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPCredito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPCCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPOrdenDeCompra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPNumeroDeAbonos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPEquivalencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPPeriodo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPAPartirDe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPTotalACobrar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPTotalCobrado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPSaldo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPRFCEmisor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPRFCReceptor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CPSustituir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CPCancelar As System.Windows.Forms.DataGridViewButtonColumn

End Class
