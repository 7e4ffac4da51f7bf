<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCapturarPrecios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCapturarPrecios))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbtnPorcentajesL = New System.Windows.Forms.RadioButton()
        Me.rbtnPorcentajesG = New System.Windows.Forms.RadioButton()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkGravaImpuestos = New System.Windows.Forms.CheckBox()
        Me.tcImpuestos = New System.Windows.Forms.TabControl()
        Me.tcImpuestosRetenidos = New System.Windows.Forms.TabPage()
        Me.txtTotImpRet = New System.Windows.Forms.TextBox()
        Me.dgvImpRet = New System.Windows.Forms.DataGridView()
        Me.IRImpuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRPorcentaje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IncluirImpuesto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IRDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRRangoOFijo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRValorMinimo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRValorMaximo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRFactor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IRLocalOFederal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tcImpuestosTrasladados = New System.Windows.Forms.TabPage()
        Me.txtTotImpTra = New System.Windows.Forms.TextBox()
        Me.dgvImpTra = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fgListasDePrecios = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chrPLista = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.chbEstadisticas = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.tcImpuestos.SuspendLayout()
        Me.tcImpuestosRetenidos.SuspendLayout()
        CType(Me.dgvImpRet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcImpuestosTrasladados.SuspendLayout()
        CType(Me.dgvImpTra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgListasDePrecios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrPLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtnPorcentajesL)
        Me.GroupBox1.Controls.Add(Me.rbtnPorcentajesG)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 41)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Modo de calculo"
        '
        'rbtnPorcentajesL
        '
        Me.rbtnPorcentajesL.AutoSize = True
        Me.rbtnPorcentajesL.Checked = True
        Me.rbtnPorcentajesL.Location = New System.Drawing.Point(110, 19)
        Me.rbtnPorcentajesL.Name = "rbtnPorcentajesL"
        Me.rbtnPorcentajesL.Size = New System.Drawing.Size(111, 17)
        Me.rbtnPorcentajesL.TabIndex = 1
        Me.rbtnPorcentajesL.TabStop = True
        Me.rbtnPorcentajesL.Text = "% Lista de Precios"
        Me.rbtnPorcentajesL.UseVisualStyleBackColor = True
        '
        'rbtnPorcentajesG
        '
        Me.rbtnPorcentajesG.AutoSize = True
        Me.rbtnPorcentajesG.Location = New System.Drawing.Point(16, 19)
        Me.rbtnPorcentajesG.Name = "rbtnPorcentajesG"
        Me.rbtnPorcentajesG.Size = New System.Drawing.Size(69, 17)
        Me.rbtnPorcentajesG.TabIndex = 0
        Me.rbtnPorcentajesG.Text = "% Grales."
        Me.rbtnPorcentajesG.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(168, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "El producto grava impuestos"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkGravaImpuestos
        '
        Me.chkGravaImpuestos.AutoSize = True
        Me.chkGravaImpuestos.Checked = True
        Me.chkGravaImpuestos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGravaImpuestos.Enabled = False
        Me.chkGravaImpuestos.Location = New System.Drawing.Point(195, 47)
        Me.chkGravaImpuestos.Name = "chkGravaImpuestos"
        Me.chkGravaImpuestos.Size = New System.Drawing.Size(35, 17)
        Me.chkGravaImpuestos.TabIndex = 2
        Me.chkGravaImpuestos.Text = "Si"
        Me.chkGravaImpuestos.UseVisualStyleBackColor = True
        '
        'tcImpuestos
        '
        Me.tcImpuestos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tcImpuestos.Controls.Add(Me.tcImpuestosRetenidos)
        Me.tcImpuestos.Controls.Add(Me.tcImpuestosTrasladados)
        Me.tcImpuestos.Location = New System.Drawing.Point(3, 64)
        Me.tcImpuestos.Name = "tcImpuestos"
        Me.tcImpuestos.SelectedIndex = 0
        Me.tcImpuestos.Size = New System.Drawing.Size(240, 173)
        Me.tcImpuestos.TabIndex = 3
        '
        'tcImpuestosRetenidos
        '
        Me.tcImpuestosRetenidos.Controls.Add(Me.txtTotImpRet)
        Me.tcImpuestosRetenidos.Controls.Add(Me.dgvImpRet)
        Me.tcImpuestosRetenidos.Location = New System.Drawing.Point(4, 22)
        Me.tcImpuestosRetenidos.Name = "tcImpuestosRetenidos"
        Me.tcImpuestosRetenidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tcImpuestosRetenidos.Size = New System.Drawing.Size(232, 147)
        Me.tcImpuestosRetenidos.TabIndex = 0
        Me.tcImpuestosRetenidos.Text = "Impuestos Retenidos"
        Me.tcImpuestosRetenidos.UseVisualStyleBackColor = True
        '
        'txtTotImpRet
        '
        Me.txtTotImpRet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotImpRet.Location = New System.Drawing.Point(126, 123)
        Me.txtTotImpRet.Name = "txtTotImpRet"
        Me.txtTotImpRet.ReadOnly = True
        Me.txtTotImpRet.Size = New System.Drawing.Size(100, 20)
        Me.txtTotImpRet.TabIndex = 1
        Me.txtTotImpRet.TabStop = False
        Me.txtTotImpRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotImpRet.Visible = False
        '
        'dgvImpRet
        '
        Me.dgvImpRet.AllowUserToAddRows = False
        Me.dgvImpRet.AllowUserToDeleteRows = False
        Me.dgvImpRet.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dgvImpRet.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvImpRet.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpRet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvImpRet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpRet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IRImpuesto, Me.IRPorcentaje, Me.IncluirImpuesto, Me.IRDescripcion, Me.IRRangoOFijo, Me.IRValorMinimo, Me.IRValorMaximo, Me.IRFactor, Me.IRLocalOFederal})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvImpRet.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvImpRet.Location = New System.Drawing.Point(3, 6)
        Me.dgvImpRet.Name = "dgvImpRet"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpRet.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvImpRet.Size = New System.Drawing.Size(223, 135)
        Me.dgvImpRet.TabIndex = 0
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
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.IRValorMaximo.DefaultCellStyle = DataGridViewCellStyle5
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
        'tcImpuestosTrasladados
        '
        Me.tcImpuestosTrasladados.Controls.Add(Me.txtTotImpTra)
        Me.tcImpuestosTrasladados.Controls.Add(Me.dgvImpTra)
        Me.tcImpuestosTrasladados.Location = New System.Drawing.Point(4, 22)
        Me.tcImpuestosTrasladados.Name = "tcImpuestosTrasladados"
        Me.tcImpuestosTrasladados.Padding = New System.Windows.Forms.Padding(3)
        Me.tcImpuestosTrasladados.Size = New System.Drawing.Size(232, 147)
        Me.tcImpuestosTrasladados.TabIndex = 1
        Me.tcImpuestosTrasladados.Text = "Impuestos Trasladados"
        Me.tcImpuestosTrasladados.UseVisualStyleBackColor = True
        '
        'txtTotImpTra
        '
        Me.txtTotImpTra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotImpTra.Location = New System.Drawing.Point(130, 125)
        Me.txtTotImpTra.Name = "txtTotImpTra"
        Me.txtTotImpTra.ReadOnly = True
        Me.txtTotImpTra.Size = New System.Drawing.Size(100, 20)
        Me.txtTotImpTra.TabIndex = 2
        Me.txtTotImpTra.TabStop = False
        Me.txtTotImpTra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotImpTra.Visible = False
        '
        'dgvImpTra
        '
        Me.dgvImpTra.AllowUserToAddRows = False
        Me.dgvImpTra.AllowUserToDeleteRows = False
        Me.dgvImpTra.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvImpTra.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvImpTra.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpTra.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvImpTra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpTra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvImpTra.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvImpTra.Location = New System.Drawing.Point(5, 6)
        Me.dgvImpTra.Name = "dgvImpTra"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpTra.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvImpTra.Size = New System.Drawing.Size(223, 135)
        Me.dgvImpTra.TabIndex = 3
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
        'fgListasDePrecios
        '
        Me.fgListasDePrecios.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgListasDePrecios.ColumnInfo = resources.GetString("fgListasDePrecios.ColumnInfo")
        Me.fgListasDePrecios.ExtendLastCol = True
        Me.fgListasDePrecios.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fgListasDePrecios.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcrossOut
        Me.fgListasDePrecios.Location = New System.Drawing.Point(246, 50)
        Me.fgListasDePrecios.Name = "fgListasDePrecios"
        Me.fgListasDePrecios.Rows.Count = 1
        Me.fgListasDePrecios.Rows.DefaultSize = 19
        Me.fgListasDePrecios.Size = New System.Drawing.Size(674, 185)
        Me.fgListasDePrecios.TabIndex = 5
        Me.fgListasDePrecios.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'chrPLista
        '
        Me.chrPLista.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chrPLista.Location = New System.Drawing.Point(246, 50)
        Me.chrPLista.Name = "chrPLista"
        Me.chrPLista.Size = New System.Drawing.Size(673, 184)
        Me.chrPLista.TabIndex = 4
        Me.chrPLista.Text = "Chart1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblMensaje)
        Me.GroupBox2.Location = New System.Drawing.Point(246, 3)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(598, 41)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mensajes"
        '
        'lblMensaje
        '
        Me.lblMensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensaje.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensaje.Location = New System.Drawing.Point(4, 19)
        Me.lblMensaje.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(590, 17)
        Me.lblMensaje.TabIndex = 0
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chbEstadisticas
        '
        Me.chbEstadisticas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbEstadisticas.Appearance = System.Windows.Forms.Appearance.Button
        Me.chbEstadisticas.Location = New System.Drawing.Point(849, 3)
        Me.chbEstadisticas.Margin = New System.Windows.Forms.Padding(2)
        Me.chbEstadisticas.Name = "chbEstadisticas"
        Me.chbEstadisticas.Size = New System.Drawing.Size(70, 38)
        Me.chbEstadisticas.TabIndex = 7
        Me.chbEstadisticas.Text = "Mostrar Estadisticas"
        Me.chbEstadisticas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chbEstadisticas.UseVisualStyleBackColor = True
        '
        'ucCapturarPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.chbEstadisticas)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.chkGravaImpuestos)
        Me.Controls.Add(Me.tcImpuestos)
        Me.Controls.Add(Me.fgListasDePrecios)
        Me.Controls.Add(Me.chrPLista)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ucCapturarPrecios"
        Me.Size = New System.Drawing.Size(922, 240)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tcImpuestos.ResumeLayout(False)
        Me.tcImpuestosRetenidos.ResumeLayout(False)
        Me.tcImpuestosRetenidos.PerformLayout()
        CType(Me.dgvImpRet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcImpuestosTrasladados.ResumeLayout(False)
        Me.tcImpuestosTrasladados.PerformLayout()
        CType(Me.dgvImpTra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgListasDePrecios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrPLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbtnPorcentajesL As RadioButton
    Friend WithEvents rbtnPorcentajesG As RadioButton
    Friend WithEvents Label32 As Label
    Friend WithEvents chkGravaImpuestos As CheckBox
    Friend WithEvents tcImpuestos As TabControl
    Friend WithEvents tcImpuestosRetenidos As TabPage
    Friend WithEvents txtTotImpRet As TextBox
    Friend WithEvents dgvImpRet As DataGridView
    Friend WithEvents tcImpuestosTrasladados As TabPage
    Friend WithEvents txtTotImpTra As TextBox
    Friend WithEvents fgListasDePrecios As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chrPLista As DataVisualization.Charting.Chart
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblMensaje As Label
    Friend WithEvents chbEstadisticas As CheckBox
    Friend WithEvents IRImpuesto As DataGridViewTextBoxColumn
    Friend WithEvents IRPorcentaje As DataGridViewTextBoxColumn
    Friend WithEvents IncluirImpuesto As DataGridViewCheckBoxColumn
    Friend WithEvents IRDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents IRRangoOFijo As DataGridViewTextBoxColumn
    Friend WithEvents IRValorMinimo As DataGridViewTextBoxColumn
    Friend WithEvents IRValorMaximo As DataGridViewTextBoxColumn
    Friend WithEvents IRFactor As DataGridViewTextBoxColumn
    Friend WithEvents IRLocalOFederal As DataGridViewTextBoxColumn
    Friend WithEvents dgvImpTra As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
End Class
