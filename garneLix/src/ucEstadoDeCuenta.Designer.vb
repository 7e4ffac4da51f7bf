<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEstadoDeCuenta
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbSaldoAnterior = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSaldoAnt = New System.Windows.Forms.TextBox()
        Me.lblSaldoAnt = New System.Windows.Forms.Label()
        Me.txtAbonosAnt = New System.Windows.Forms.TextBox()
        Me.lblAbonosAnt = New System.Windows.Forms.Label()
        Me.txtCargosAnt = New System.Windows.Forms.TextBox()
        Me.lblCargosAnt = New System.Windows.Forms.Label()
        Me.gbSaldoGlobal = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSaldoGlo = New System.Windows.Forms.TextBox()
        Me.lblSaldoGlo = New System.Windows.Forms.Label()
        Me.txtAbonosGlo = New System.Windows.Forms.TextBox()
        Me.lblAbonosGlo = New System.Windows.Forms.Label()
        Me.txtCargosGlo = New System.Windows.Forms.TextBox()
        Me.lblCargosGlo = New System.Windows.Forms.Label()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.pbAvance = New System.Windows.Forms.ProgressBar()
        Me.gbSaldoDelPeriodo = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSaldoAct = New System.Windows.Forms.TextBox()
        Me.lblSaldoAct = New System.Windows.Forms.Label()
        Me.txtAbonosAct = New System.Windows.Forms.TextBox()
        Me.lblAbonosAct = New System.Windows.Forms.Label()
        Me.txtCargosAct = New System.Windows.Forms.TextBox()
        Me.lblCargosAct = New System.Windows.Forms.Label()
        Me.gbSaldoPosterior = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSaldoPos = New System.Windows.Forms.TextBox()
        Me.lblSaldoPos = New System.Windows.Forms.Label()
        Me.txtAbonosPos = New System.Windows.Forms.TextBox()
        Me.lblAbonosPos = New System.Windows.Forms.Label()
        Me.txtCargosPos = New System.Windows.Forms.TextBox()
        Me.lblCargosPos = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.ecFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecConsecutivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecCargos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecAbonos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ecVenta = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ecPagos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gbSaldoAnterior.SuspendLayout()
        Me.gbSaldoGlobal.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSaldoDelPeriodo.SuspendLayout()
        Me.gbSaldoPosterior.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSaldoAnterior
        '
        Me.gbSaldoAnterior.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSaldoAnterior.BackColor = System.Drawing.Color.LightYellow
        Me.gbSaldoAnterior.Controls.Add(Me.Label13)
        Me.gbSaldoAnterior.Controls.Add(Me.txtSaldoAnt)
        Me.gbSaldoAnterior.Controls.Add(Me.lblSaldoAnt)
        Me.gbSaldoAnterior.Controls.Add(Me.txtAbonosAnt)
        Me.gbSaldoAnterior.Controls.Add(Me.lblAbonosAnt)
        Me.gbSaldoAnterior.Controls.Add(Me.txtCargosAnt)
        Me.gbSaldoAnterior.Controls.Add(Me.lblCargosAnt)
        Me.gbSaldoAnterior.Location = New System.Drawing.Point(3, 3)
        Me.gbSaldoAnterior.Name = "gbSaldoAnterior"
        Me.gbSaldoAnterior.Size = New System.Drawing.Size(748, 36)
        Me.gbSaldoAnterior.TabIndex = 0
        Me.gbSaldoAnterior.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(165, 17)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Saldo Anterior al periodo"
        '
        'txtSaldoAnt
        '
        Me.txtSaldoAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoAnt.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaldoAnt.Location = New System.Drawing.Point(642, 11)
        Me.txtSaldoAnt.Name = "txtSaldoAnt"
        Me.txtSaldoAnt.ReadOnly = True
        Me.txtSaldoAnt.Size = New System.Drawing.Size(100, 22)
        Me.txtSaldoAnt.TabIndex = 5
        Me.txtSaldoAnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaldoAnt
        '
        Me.lblSaldoAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaldoAnt.AutoSize = True
        Me.lblSaldoAnt.Location = New System.Drawing.Point(595, 14)
        Me.lblSaldoAnt.Name = "lblSaldoAnt"
        Me.lblSaldoAnt.Size = New System.Drawing.Size(44, 17)
        Me.lblSaldoAnt.TabIndex = 4
        Me.lblSaldoAnt.Text = "Saldo"
        '
        'txtAbonosAnt
        '
        Me.txtAbonosAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbonosAnt.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbonosAnt.ForeColor = System.Drawing.Color.Blue
        Me.txtAbonosAnt.Location = New System.Drawing.Point(481, 11)
        Me.txtAbonosAnt.Name = "txtAbonosAnt"
        Me.txtAbonosAnt.ReadOnly = True
        Me.txtAbonosAnt.Size = New System.Drawing.Size(100, 22)
        Me.txtAbonosAnt.TabIndex = 3
        Me.txtAbonosAnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAbonosAnt
        '
        Me.lblAbonosAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbonosAnt.AutoSize = True
        Me.lblAbonosAnt.Location = New System.Drawing.Point(422, 14)
        Me.lblAbonosAnt.Name = "lblAbonosAnt"
        Me.lblAbonosAnt.Size = New System.Drawing.Size(56, 17)
        Me.lblAbonosAnt.TabIndex = 2
        Me.lblAbonosAnt.Text = "Abonos"
        '
        'txtCargosAnt
        '
        Me.txtCargosAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCargosAnt.BackColor = System.Drawing.SystemColors.Window
        Me.txtCargosAnt.ForeColor = System.Drawing.Color.Red
        Me.txtCargosAnt.Location = New System.Drawing.Point(306, 11)
        Me.txtCargosAnt.Name = "txtCargosAnt"
        Me.txtCargosAnt.ReadOnly = True
        Me.txtCargosAnt.Size = New System.Drawing.Size(100, 22)
        Me.txtCargosAnt.TabIndex = 1
        Me.txtCargosAnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCargosAnt
        '
        Me.lblCargosAnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCargosAnt.AutoSize = True
        Me.lblCargosAnt.Location = New System.Drawing.Point(250, 14)
        Me.lblCargosAnt.Name = "lblCargosAnt"
        Me.lblCargosAnt.Size = New System.Drawing.Size(53, 17)
        Me.lblCargosAnt.TabIndex = 0
        Me.lblCargosAnt.Text = "Cargos"
        '
        'gbSaldoGlobal
        '
        Me.gbSaldoGlobal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSaldoGlobal.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gbSaldoGlobal.Controls.Add(Me.Label16)
        Me.gbSaldoGlobal.Controls.Add(Me.txtSaldoGlo)
        Me.gbSaldoGlobal.Controls.Add(Me.lblSaldoGlo)
        Me.gbSaldoGlobal.Controls.Add(Me.txtAbonosGlo)
        Me.gbSaldoGlobal.Controls.Add(Me.lblAbonosGlo)
        Me.gbSaldoGlobal.Controls.Add(Me.txtCargosGlo)
        Me.gbSaldoGlobal.Controls.Add(Me.lblCargosGlo)
        Me.gbSaldoGlobal.Location = New System.Drawing.Point(3, 495)
        Me.gbSaldoGlobal.Name = "gbSaldoGlobal"
        Me.gbSaldoGlobal.Size = New System.Drawing.Size(748, 36)
        Me.gbSaldoGlobal.TabIndex = 5
        Me.gbSaldoGlobal.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(86, 17)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Saldo global"
        '
        'txtSaldoGlo
        '
        Me.txtSaldoGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoGlo.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaldoGlo.Location = New System.Drawing.Point(642, 11)
        Me.txtSaldoGlo.Name = "txtSaldoGlo"
        Me.txtSaldoGlo.ReadOnly = True
        Me.txtSaldoGlo.Size = New System.Drawing.Size(100, 22)
        Me.txtSaldoGlo.TabIndex = 5
        Me.txtSaldoGlo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaldoGlo
        '
        Me.lblSaldoGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaldoGlo.AutoSize = True
        Me.lblSaldoGlo.Location = New System.Drawing.Point(595, 14)
        Me.lblSaldoGlo.Name = "lblSaldoGlo"
        Me.lblSaldoGlo.Size = New System.Drawing.Size(44, 17)
        Me.lblSaldoGlo.TabIndex = 4
        Me.lblSaldoGlo.Text = "Saldo"
        '
        'txtAbonosGlo
        '
        Me.txtAbonosGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbonosGlo.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbonosGlo.ForeColor = System.Drawing.Color.Blue
        Me.txtAbonosGlo.Location = New System.Drawing.Point(481, 11)
        Me.txtAbonosGlo.Name = "txtAbonosGlo"
        Me.txtAbonosGlo.ReadOnly = True
        Me.txtAbonosGlo.Size = New System.Drawing.Size(100, 22)
        Me.txtAbonosGlo.TabIndex = 3
        Me.txtAbonosGlo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAbonosGlo
        '
        Me.lblAbonosGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbonosGlo.AutoSize = True
        Me.lblAbonosGlo.Location = New System.Drawing.Point(419, 14)
        Me.lblAbonosGlo.Name = "lblAbonosGlo"
        Me.lblAbonosGlo.Size = New System.Drawing.Size(56, 17)
        Me.lblAbonosGlo.TabIndex = 2
        Me.lblAbonosGlo.Text = "Abonos"
        '
        'txtCargosGlo
        '
        Me.txtCargosGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCargosGlo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCargosGlo.ForeColor = System.Drawing.Color.Red
        Me.txtCargosGlo.Location = New System.Drawing.Point(306, 11)
        Me.txtCargosGlo.Name = "txtCargosGlo"
        Me.txtCargosGlo.ReadOnly = True
        Me.txtCargosGlo.Size = New System.Drawing.Size(100, 22)
        Me.txtCargosGlo.TabIndex = 1
        Me.txtCargosGlo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCargosGlo
        '
        Me.lblCargosGlo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCargosGlo.AutoSize = True
        Me.lblCargosGlo.Location = New System.Drawing.Point(250, 14)
        Me.lblCargosGlo.Name = "lblCargosGlo"
        Me.lblCargosGlo.Size = New System.Drawing.Size(53, 17)
        Me.lblCargosGlo.TabIndex = 0
        Me.lblCargosGlo.Text = "Cargos"
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ecFecha, Me.ecHora, Me.ecAlmacen, Me.ecCaja, Me.ecOperacion, Me.ecConsecutivo, Me.ecDescripcion, Me.ecCargos, Me.ecAbonos, Me.ecSaldo, Me.ecVenta, Me.ecPagos})
        Me.dgvDetalle.Location = New System.Drawing.Point(3, 59)
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowTemplate.Height = 24
        Me.dgvDetalle.Size = New System.Drawing.Size(748, 356)
        Me.dgvDetalle.TabIndex = 2
        '
        'pbAvance
        '
        Me.pbAvance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAvance.Location = New System.Drawing.Point(3, 43)
        Me.pbAvance.Name = "pbAvance"
        Me.pbAvance.Size = New System.Drawing.Size(748, 10)
        Me.pbAvance.TabIndex = 1
        '
        'gbSaldoDelPeriodo
        '
        Me.gbSaldoDelPeriodo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSaldoDelPeriodo.BackColor = System.Drawing.Color.LightCyan
        Me.gbSaldoDelPeriodo.Controls.Add(Me.Label14)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.txtSaldoAct)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.lblSaldoAct)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.txtAbonosAct)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.lblAbonosAct)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.txtCargosAct)
        Me.gbSaldoDelPeriodo.Controls.Add(Me.lblCargosAct)
        Me.gbSaldoDelPeriodo.Location = New System.Drawing.Point(3, 421)
        Me.gbSaldoDelPeriodo.Name = "gbSaldoDelPeriodo"
        Me.gbSaldoDelPeriodo.Size = New System.Drawing.Size(748, 36)
        Me.gbSaldoDelPeriodo.TabIndex = 3
        Me.gbSaldoDelPeriodo.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 17)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Saldo del Periodo"
        '
        'txtSaldoAct
        '
        Me.txtSaldoAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoAct.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaldoAct.Location = New System.Drawing.Point(642, 11)
        Me.txtSaldoAct.Name = "txtSaldoAct"
        Me.txtSaldoAct.ReadOnly = True
        Me.txtSaldoAct.Size = New System.Drawing.Size(100, 22)
        Me.txtSaldoAct.TabIndex = 5
        Me.txtSaldoAct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaldoAct
        '
        Me.lblSaldoAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaldoAct.AutoSize = True
        Me.lblSaldoAct.Location = New System.Drawing.Point(595, 14)
        Me.lblSaldoAct.Name = "lblSaldoAct"
        Me.lblSaldoAct.Size = New System.Drawing.Size(44, 17)
        Me.lblSaldoAct.TabIndex = 4
        Me.lblSaldoAct.Text = "Saldo"
        '
        'txtAbonosAct
        '
        Me.txtAbonosAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbonosAct.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbonosAct.ForeColor = System.Drawing.Color.Blue
        Me.txtAbonosAct.Location = New System.Drawing.Point(481, 11)
        Me.txtAbonosAct.Name = "txtAbonosAct"
        Me.txtAbonosAct.ReadOnly = True
        Me.txtAbonosAct.Size = New System.Drawing.Size(100, 22)
        Me.txtAbonosAct.TabIndex = 3
        Me.txtAbonosAct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAbonosAct
        '
        Me.lblAbonosAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbonosAct.AutoSize = True
        Me.lblAbonosAct.Location = New System.Drawing.Point(422, 14)
        Me.lblAbonosAct.Name = "lblAbonosAct"
        Me.lblAbonosAct.Size = New System.Drawing.Size(56, 17)
        Me.lblAbonosAct.TabIndex = 2
        Me.lblAbonosAct.Text = "Abonos"
        '
        'txtCargosAct
        '
        Me.txtCargosAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCargosAct.BackColor = System.Drawing.SystemColors.Window
        Me.txtCargosAct.ForeColor = System.Drawing.Color.Red
        Me.txtCargosAct.Location = New System.Drawing.Point(306, 11)
        Me.txtCargosAct.Name = "txtCargosAct"
        Me.txtCargosAct.ReadOnly = True
        Me.txtCargosAct.Size = New System.Drawing.Size(100, 22)
        Me.txtCargosAct.TabIndex = 1
        Me.txtCargosAct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCargosAct
        '
        Me.lblCargosAct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCargosAct.AutoSize = True
        Me.lblCargosAct.Location = New System.Drawing.Point(250, 14)
        Me.lblCargosAct.Name = "lblCargosAct"
        Me.lblCargosAct.Size = New System.Drawing.Size(53, 17)
        Me.lblCargosAct.TabIndex = 0
        Me.lblCargosAct.Text = "Cargos"
        '
        'gbSaldoPosterior
        '
        Me.gbSaldoPosterior.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSaldoPosterior.BackColor = System.Drawing.Color.LightBlue
        Me.gbSaldoPosterior.Controls.Add(Me.Label15)
        Me.gbSaldoPosterior.Controls.Add(Me.txtSaldoPos)
        Me.gbSaldoPosterior.Controls.Add(Me.lblSaldoPos)
        Me.gbSaldoPosterior.Controls.Add(Me.txtAbonosPos)
        Me.gbSaldoPosterior.Controls.Add(Me.lblAbonosPos)
        Me.gbSaldoPosterior.Controls.Add(Me.txtCargosPos)
        Me.gbSaldoPosterior.Controls.Add(Me.lblCargosPos)
        Me.gbSaldoPosterior.Location = New System.Drawing.Point(3, 458)
        Me.gbSaldoPosterior.Name = "gbSaldoPosterior"
        Me.gbSaldoPosterior.Size = New System.Drawing.Size(748, 36)
        Me.gbSaldoPosterior.TabIndex = 4
        Me.gbSaldoPosterior.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(194, 17)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Saldo del posterior al periodo"
        '
        'txtSaldoPos
        '
        Me.txtSaldoPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaldoPos.Location = New System.Drawing.Point(642, 11)
        Me.txtSaldoPos.Name = "txtSaldoPos"
        Me.txtSaldoPos.ReadOnly = True
        Me.txtSaldoPos.Size = New System.Drawing.Size(100, 22)
        Me.txtSaldoPos.TabIndex = 5
        Me.txtSaldoPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaldoPos
        '
        Me.lblSaldoPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaldoPos.AutoSize = True
        Me.lblSaldoPos.Location = New System.Drawing.Point(595, 14)
        Me.lblSaldoPos.Name = "lblSaldoPos"
        Me.lblSaldoPos.Size = New System.Drawing.Size(44, 17)
        Me.lblSaldoPos.TabIndex = 4
        Me.lblSaldoPos.Text = "Saldo"
        '
        'txtAbonosPos
        '
        Me.txtAbonosPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbonosPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbonosPos.ForeColor = System.Drawing.Color.Blue
        Me.txtAbonosPos.Location = New System.Drawing.Point(481, 11)
        Me.txtAbonosPos.Name = "txtAbonosPos"
        Me.txtAbonosPos.ReadOnly = True
        Me.txtAbonosPos.Size = New System.Drawing.Size(100, 22)
        Me.txtAbonosPos.TabIndex = 3
        Me.txtAbonosPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAbonosPos
        '
        Me.lblAbonosPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbonosPos.AutoSize = True
        Me.lblAbonosPos.Location = New System.Drawing.Point(422, 14)
        Me.lblAbonosPos.Name = "lblAbonosPos"
        Me.lblAbonosPos.Size = New System.Drawing.Size(56, 17)
        Me.lblAbonosPos.TabIndex = 2
        Me.lblAbonosPos.Text = "Abonos"
        '
        'txtCargosPos
        '
        Me.txtCargosPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCargosPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtCargosPos.ForeColor = System.Drawing.Color.Red
        Me.txtCargosPos.Location = New System.Drawing.Point(306, 11)
        Me.txtCargosPos.Name = "txtCargosPos"
        Me.txtCargosPos.ReadOnly = True
        Me.txtCargosPos.Size = New System.Drawing.Size(100, 22)
        Me.txtCargosPos.TabIndex = 1
        Me.txtCargosPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCargosPos
        '
        Me.lblCargosPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCargosPos.AutoSize = True
        Me.lblCargosPos.Location = New System.Drawing.Point(250, 14)
        Me.lblCargosPos.Name = "lblCargosPos"
        Me.lblCargosPos.Size = New System.Drawing.Size(53, 17)
        Me.lblCargosPos.TabIndex = 0
        Me.lblCargosPos.Text = "Cargos"
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(676, 537)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(75, 28)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'ecFecha
        '
        Me.ecFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.ecFecha.DefaultCellStyle = DataGridViewCellStyle5
        Me.ecFecha.HeaderText = "Fecha"
        Me.ecFecha.Name = "ecFecha"
        Me.ecFecha.ReadOnly = True
        Me.ecFecha.Width = 72
        '
        'ecHora
        '
        Me.ecHora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.Format = "T"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.ecHora.DefaultCellStyle = DataGridViewCellStyle1
        Me.ecHora.HeaderText = "Hora"
        Me.ecHora.Name = "ecHora"
        Me.ecHora.ReadOnly = True
        Me.ecHora.Width = 64
        '
        'ecAlmacen
        '
        Me.ecAlmacen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "000"
        DataGridViewCellStyle6.NullValue = "0"
        Me.ecAlmacen.DefaultCellStyle = DataGridViewCellStyle6
        Me.ecAlmacen.HeaderText = "A."
        Me.ecAlmacen.Name = "ecAlmacen"
        Me.ecAlmacen.ReadOnly = True
        Me.ecAlmacen.Width = 46
        '
        'ecCaja
        '
        Me.ecCaja.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "000"
        DataGridViewCellStyle7.NullValue = "0"
        Me.ecCaja.DefaultCellStyle = DataGridViewCellStyle7
        Me.ecCaja.HeaderText = "C."
        Me.ecCaja.Name = "ecCaja"
        Me.ecCaja.ReadOnly = True
        Me.ecCaja.Width = 46
        '
        'ecOperacion
        '
        Me.ecOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "00000000000000"
        DataGridViewCellStyle2.NullValue = "0"
        Me.ecOperacion.DefaultCellStyle = DataGridViewCellStyle2
        Me.ecOperacion.HeaderText = "Operacion"
        Me.ecOperacion.Name = "ecOperacion"
        Me.ecOperacion.ReadOnly = True
        Me.ecOperacion.Width = 99
        '
        'ecConsecutivo
        '
        Me.ecConsecutivo.HeaderText = "Consecutivo"
        Me.ecConsecutivo.Name = "ecConsecutivo"
        Me.ecConsecutivo.ReadOnly = True
        Me.ecConsecutivo.Visible = False
        '
        'ecDescripcion
        '
        Me.ecDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ecDescripcion.HeaderText = "Descripcion"
        Me.ecDescripcion.Name = "ecDescripcion"
        Me.ecDescripcion.ReadOnly = True
        Me.ecDescripcion.Width = 107
        '
        'ecCargos
        '
        Me.ecCargos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.ecCargos.DefaultCellStyle = DataGridViewCellStyle3
        Me.ecCargos.HeaderText = "Cargos"
        Me.ecCargos.Name = "ecCargos"
        Me.ecCargos.ReadOnly = True
        Me.ecCargos.Width = 78
        '
        'ecAbonos
        '
        Me.ecAbonos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.ecAbonos.DefaultCellStyle = DataGridViewCellStyle4
        Me.ecAbonos.HeaderText = "Abono"
        Me.ecAbonos.Name = "ecAbonos"
        Me.ecAbonos.ReadOnly = True
        Me.ecAbonos.Width = 74
        '
        'ecSaldo
        '
        Me.ecSaldo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.ecSaldo.DefaultCellStyle = DataGridViewCellStyle8
        Me.ecSaldo.HeaderText = "Saldo"
        Me.ecSaldo.Name = "ecSaldo"
        Me.ecSaldo.ReadOnly = True
        Me.ecSaldo.Width = 69
        '
        'ecVenta
        '
        Me.ecVenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ecVenta.HeaderText = "Venta"
        Me.ecVenta.Name = "ecVenta"
        Me.ecVenta.ReadOnly = True
        Me.ecVenta.Width = 51
        '
        'ecPagos
        '
        Me.ecPagos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ecPagos.HeaderText = "Pagos"
        Me.ecPagos.Name = "ecPagos"
        Me.ecPagos.ReadOnly = True
        Me.ecPagos.Width = 54
        '
        'ucEstadoDeCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.gbSaldoPosterior)
        Me.Controls.Add(Me.gbSaldoDelPeriodo)
        Me.Controls.Add(Me.pbAvance)
        Me.Controls.Add(Me.dgvDetalle)
        Me.Controls.Add(Me.gbSaldoGlobal)
        Me.Controls.Add(Me.gbSaldoAnterior)
        Me.Name = "ucEstadoDeCuenta"
        Me.Size = New System.Drawing.Size(757, 568)
        Me.gbSaldoAnterior.ResumeLayout(False)
        Me.gbSaldoAnterior.PerformLayout()
        Me.gbSaldoGlobal.ResumeLayout(False)
        Me.gbSaldoGlobal.PerformLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSaldoDelPeriodo.ResumeLayout(False)
        Me.gbSaldoDelPeriodo.PerformLayout()
        Me.gbSaldoPosterior.ResumeLayout(False)
        Me.gbSaldoPosterior.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbSaldoAnterior As System.Windows.Forms.GroupBox
    Friend WithEvents txtSaldoAnt As System.Windows.Forms.TextBox
    Friend WithEvents lblSaldoAnt As System.Windows.Forms.Label
    Friend WithEvents txtAbonosAnt As System.Windows.Forms.TextBox
    Friend WithEvents lblAbonosAnt As System.Windows.Forms.Label
    Friend WithEvents txtCargosAnt As System.Windows.Forms.TextBox
    Friend WithEvents lblCargosAnt As System.Windows.Forms.Label
    Friend WithEvents gbSaldoGlobal As System.Windows.Forms.GroupBox
    Friend WithEvents txtSaldoGlo As System.Windows.Forms.TextBox
    Friend WithEvents lblSaldoGlo As System.Windows.Forms.Label
    Friend WithEvents txtAbonosGlo As System.Windows.Forms.TextBox
    Friend WithEvents lblAbonosGlo As System.Windows.Forms.Label
    Friend WithEvents txtCargosGlo As System.Windows.Forms.TextBox
    Friend WithEvents lblCargosGlo As System.Windows.Forms.Label
    Friend WithEvents dgvDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents pbAvance As System.Windows.Forms.ProgressBar
    Friend WithEvents gbSaldoDelPeriodo As System.Windows.Forms.GroupBox
    Friend WithEvents txtSaldoAct As System.Windows.Forms.TextBox
    Friend WithEvents lblSaldoAct As System.Windows.Forms.Label
    Friend WithEvents txtAbonosAct As System.Windows.Forms.TextBox
    Friend WithEvents lblAbonosAct As System.Windows.Forms.Label
    Friend WithEvents txtCargosAct As System.Windows.Forms.TextBox
    Friend WithEvents lblCargosAct As System.Windows.Forms.Label
    Friend WithEvents gbSaldoPosterior As System.Windows.Forms.GroupBox
    Friend WithEvents txtSaldoPos As System.Windows.Forms.TextBox
    Friend WithEvents lblSaldoPos As System.Windows.Forms.Label
    Friend WithEvents txtAbonosPos As System.Windows.Forms.TextBox
    Friend WithEvents lblAbonosPos As System.Windows.Forms.Label
    Friend WithEvents txtCargosPos As System.Windows.Forms.TextBox
    Friend WithEvents lblCargosPos As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents ecFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecHora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecConsecutivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecCargos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecAbonos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecSaldo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ecVenta As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ecPagos As System.Windows.Forms.DataGridViewButtonColumn

End Class
