<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCancTickets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCancTickets))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboCaja = New C1.Win.C1List.C1Combo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpFechaDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbtnCancelados = New System.Windows.Forms.RadioButton()
        Me.rbtnNormales = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbxOperacion = New System.Windows.Forms.ListBox()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboCaja)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtpFechaHasta)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpFechaDesde)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboAlmacenes)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(712, 117)
        Me.GroupBox1.TabIndex = 0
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
        Me.cboCaja.Location = New System.Drawing.Point(65, 89)
        Me.cboCaja.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboCaja.MatchEntryTimeout = CType(2000, Long)
        Me.cboCaja.MaxDropDownItems = CType(5, Short)
        Me.cboCaja.MaxLength = 100
        Me.cboCaja.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboCaja.Name = "cboCaja"
        Me.cboCaja.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboCaja.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboCaja.Size = New System.Drawing.Size(399, 21)
        Me.cboCaja.TabIndex = 9
        Me.cboCaja.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboCaja.PropBag = resources.GetString("cboCaja.PropBag")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Caja"
        '
        'dtpFechaHasta
        '
        Me.dtpFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaHasta.Location = New System.Drawing.Point(362, 63)
        Me.dtpFechaHasta.Name = "dtpFechaHasta"
        Me.dtpFechaHasta.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaHasta.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(318, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Hasta"
        '
        'dtpFechaDesde
        '
        Me.dtpFechaDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaDesde.Location = New System.Drawing.Point(362, 37)
        Me.dtpFechaDesde.Name = "dtpFechaDesde"
        Me.dtpFechaDesde.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaDesde.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(318, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Desde"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtnCancelados)
        Me.GroupBox2.Controls.Add(Me.rbtnNormales)
        Me.GroupBox2.Location = New System.Drawing.Point(65, 37)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(175, 38)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'rbtnCancelados
        '
        Me.rbtnCancelados.AutoSize = True
        Me.rbtnCancelados.Location = New System.Drawing.Point(92, 12)
        Me.rbtnCancelados.Name = "rbtnCancelados"
        Me.rbtnCancelados.Size = New System.Drawing.Size(81, 17)
        Me.rbtnCancelados.TabIndex = 1
        Me.rbtnCancelados.Text = "Cancelados"
        Me.rbtnCancelados.UseVisualStyleBackColor = True
        '
        'rbtnNormales
        '
        Me.rbtnNormales.AutoSize = True
        Me.rbtnNormales.Checked = True
        Me.rbtnNormales.Location = New System.Drawing.Point(6, 12)
        Me.rbtnNormales.Name = "rbtnNormales"
        Me.rbtnNormales.Size = New System.Drawing.Size(69, 17)
        Me.rbtnNormales.TabIndex = 0
        Me.rbtnNormales.TabStop = True
        Me.rbtnNormales.Text = "Normales"
        Me.rbtnNormales.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Registros"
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
        'lbxOperacion
        '
        Me.lbxOperacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbxOperacion.FormattingEnabled = True
        Me.lbxOperacion.Location = New System.Drawing.Point(8, 134)
        Me.lbxOperacion.Name = "lbxOperacion"
        Me.lbxOperacion.Size = New System.Drawing.Size(207, 329)
        Me.lbxOperacion.TabIndex = 1
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(221, 134)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ShowCloseButton = False
        Me.CrystalReportViewer1.ShowCopyButton = False
        Me.CrystalReportViewer1.ShowExportButton = False
        Me.CrystalReportViewer1.ShowGotoPageButton = False
        Me.CrystalReportViewer1.ShowGroupTreeButton = False
        Me.CrystalReportViewer1.ShowLogo = False
        Me.CrystalReportViewer1.ShowPageNavigateButtons = False
        Me.CrystalReportViewer1.ShowParameterPanelButton = False
        Me.CrystalReportViewer1.ShowPrintButton = False
        Me.CrystalReportViewer1.ShowRefreshButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(495, 329)
        Me.CrystalReportViewer1.TabIndex = 2
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(653, 469)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ucCancTickets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Controls.Add(Me.lbxOperacion)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucCancTickets"
        Me.Size = New System.Drawing.Size(719, 537)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboCaja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboCaja As C1.Win.C1List.C1Combo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnCancelados As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnNormales As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbxOperacion As System.Windows.Forms.ListBox
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

End Class
