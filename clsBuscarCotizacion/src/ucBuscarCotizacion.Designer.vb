<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBuscarCotizacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBuscarCotizacion))
        Me.chbVendedor = New System.Windows.Forms.CheckBox()
        Me.cboVendedor = New C1.Win.C1List.C1Combo()
        Me.cboCliente = New C1.Win.C1List.C1Combo()
        Me.chbCliente = New System.Windows.Forms.CheckBox()
        Me.fgCotizaciones = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtRegistro = New System.Windows.Forms.TextBox()
        Me.btnBuscarCotizaciones = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chbUtilizarFechas = New System.Windows.Forms.CheckBox()
        Me.lblFecHst = New System.Windows.Forms.Label()
        Me.dtpFecHst = New System.Windows.Forms.DateTimePicker()
        Me.dtpFecDsd = New System.Windows.Forms.DateTimePicker()
        Me.lblFecDsd = New System.Windows.Forms.Label()
        Me.lblCargando = New System.Windows.Forms.Label()
        CType(Me.cboVendedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgCotizaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chbVendedor
        '
        Me.chbVendedor.Appearance = System.Windows.Forms.Appearance.Button
        Me.chbVendedor.Location = New System.Drawing.Point(2, 5)
        Me.chbVendedor.Margin = New System.Windows.Forms.Padding(2)
        Me.chbVendedor.Name = "chbVendedor"
        Me.chbVendedor.Size = New System.Drawing.Size(68, 20)
        Me.chbVendedor.TabIndex = 0
        Me.chbVendedor.Text = "Vendedor"
        Me.chbVendedor.UseVisualStyleBackColor = True
        '
        'cboVendedor
        '
        Me.cboVendedor.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboVendedor.AllowColMove = False
        Me.cboVendedor.AllowSort = False
        Me.cboVendedor.AlternatingRows = True
        Me.cboVendedor.AutoCompletion = True
        Me.cboVendedor.AutoDropDown = True
        Me.cboVendedor.AutoSelect = True
        Me.cboVendedor.Caption = ""
        Me.cboVendedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cboVendedor.ColumnHeaders = False
        Me.cboVendedor.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboVendedor.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboVendedor.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboVendedor.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboVendedor.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVendedor.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVendedor.Images.Add(CType(resources.GetObject("cboVendedor.Images"), System.Drawing.Image))
        Me.cboVendedor.Location = New System.Drawing.Point(74, 5)
        Me.cboVendedor.Margin = New System.Windows.Forms.Padding(2)
        Me.cboVendedor.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboVendedor.MatchEntryTimeout = CType(2000L, Long)
        Me.cboVendedor.MaxDropDownItems = CType(5, Short)
        Me.cboVendedor.MaxLength = 32767
        Me.cboVendedor.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboVendedor.Name = "cboVendedor"
        Me.cboVendedor.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboVendedor.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboVendedor.Size = New System.Drawing.Size(304, 21)
        Me.cboVendedor.TabIndex = 1
        Me.cboVendedor.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboVendedor.PropBag = resources.GetString("cboVendedor.PropBag")
        '
        'cboCliente
        '
        Me.cboCliente.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboCliente.AllowColMove = False
        Me.cboCliente.AllowColSelect = True
        Me.cboCliente.AllowSort = False
        Me.cboCliente.AlternatingRows = True
        Me.cboCliente.AutoCompletion = True
        Me.cboCliente.AutoDropDown = True
        Me.cboCliente.AutoSelect = True
        Me.cboCliente.Caption = ""
        Me.cboCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cboCliente.ColumnHeaders = False
        Me.cboCliente.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboCliente.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboCliente.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboCliente.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboCliente.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCliente.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCliente.Images.Add(CType(resources.GetObject("cboCliente.Images"), System.Drawing.Image))
        Me.cboCliente.Location = New System.Drawing.Point(74, 27)
        Me.cboCliente.Margin = New System.Windows.Forms.Padding(2)
        Me.cboCliente.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboCliente.MatchEntryTimeout = CType(2000L, Long)
        Me.cboCliente.MaxDropDownItems = CType(5, Short)
        Me.cboCliente.MaxLength = 32767
        Me.cboCliente.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboCliente.Name = "cboCliente"
        Me.cboCliente.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboCliente.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboCliente.Size = New System.Drawing.Size(304, 21)
        Me.cboCliente.TabIndex = 3
        Me.cboCliente.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboCliente.PropBag = resources.GetString("cboCliente.PropBag")
        '
        'chbCliente
        '
        Me.chbCliente.Appearance = System.Windows.Forms.Appearance.Button
        Me.chbCliente.Location = New System.Drawing.Point(2, 27)
        Me.chbCliente.Margin = New System.Windows.Forms.Padding(2)
        Me.chbCliente.Name = "chbCliente"
        Me.chbCliente.Size = New System.Drawing.Size(68, 20)
        Me.chbCliente.TabIndex = 2
        Me.chbCliente.Text = "Cliente"
        Me.chbCliente.UseVisualStyleBackColor = True
        '
        'fgCotizaciones
        '
        Me.fgCotizaciones.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgCotizaciones.AllowEditing = False
        Me.fgCotizaciones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgCotizaciones.ColumnInfo = resources.GetString("fgCotizaciones.ColumnInfo")
        Me.fgCotizaciones.Location = New System.Drawing.Point(2, 102)
        Me.fgCotizaciones.Margin = New System.Windows.Forms.Padding(2)
        Me.fgCotizaciones.Name = "fgCotizaciones"
        Me.fgCotizaciones.Rows.Count = 1
        Me.fgCotizaciones.Rows.DefaultSize = 19
        Me.fgCotizaciones.Size = New System.Drawing.Size(513, 190)
        Me.fgCotizaciones.TabIndex = 6
        Me.fgCotizaciones.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(3, 297)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(512, 45)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtRegistro
        '
        Me.txtRegistro.BackColor = System.Drawing.Color.Yellow
        Me.txtRegistro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegistro.Enabled = False
        Me.txtRegistro.Location = New System.Drawing.Point(14, 18)
        Me.txtRegistro.Name = "txtRegistro"
        Me.txtRegistro.ReadOnly = True
        Me.txtRegistro.Size = New System.Drawing.Size(20, 20)
        Me.txtRegistro.TabIndex = 6
        Me.txtRegistro.TabStop = False
        Me.txtRegistro.Visible = False
        '
        'btnBuscarCotizaciones
        '
        Me.btnBuscarCotizaciones.Location = New System.Drawing.Point(382, 5)
        Me.btnBuscarCotizaciones.Name = "btnBuscarCotizaciones"
        Me.btnBuscarCotizaciones.Size = New System.Drawing.Size(94, 92)
        Me.btnBuscarCotizaciones.TabIndex = 5
        Me.btnBuscarCotizaciones.Text = "&Buscar Cotizaciones"
        Me.btnBuscarCotizaciones.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chbUtilizarFechas)
        Me.GroupBox1.Controls.Add(Me.txtRegistro)
        Me.GroupBox1.Controls.Add(Me.lblFecHst)
        Me.GroupBox1.Controls.Add(Me.dtpFecHst)
        Me.GroupBox1.Controls.Add(Me.dtpFecDsd)
        Me.GroupBox1.Controls.Add(Me.lblFecDsd)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 52)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(376, 45)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Utilizar Fechas"
        '
        'chbUtilizarFechas
        '
        Me.chbUtilizarFechas.Location = New System.Drawing.Point(79, -2)
        Me.chbUtilizarFechas.Margin = New System.Windows.Forms.Padding(2)
        Me.chbUtilizarFechas.Name = "chbUtilizarFechas"
        Me.chbUtilizarFechas.Size = New System.Drawing.Size(37, 20)
        Me.chbUtilizarFechas.TabIndex = 1
        Me.chbUtilizarFechas.Text = "No"
        Me.chbUtilizarFechas.UseVisualStyleBackColor = True
        '
        'lblFecHst
        '
        Me.lblFecHst.AutoSize = True
        Me.lblFecHst.Location = New System.Drawing.Point(246, 24)
        Me.lblFecHst.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFecHst.Name = "lblFecHst"
        Me.lblFecHst.Size = New System.Drawing.Size(38, 13)
        Me.lblFecHst.TabIndex = 4
        Me.lblFecHst.Text = "Hasta:"
        '
        'dtpFecHst
        '
        Me.dtpFecHst.Checked = False
        Me.dtpFecHst.CustomFormat = "yyyy/MM/dd"
        Me.dtpFecHst.Enabled = False
        Me.dtpFecHst.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFecHst.Location = New System.Drawing.Point(288, 22)
        Me.dtpFecHst.Name = "dtpFecHst"
        Me.dtpFecHst.Size = New System.Drawing.Size(84, 20)
        Me.dtpFecHst.TabIndex = 5
        Me.dtpFecHst.Value = New Date(2012, 10, 21, 21, 0, 0, 0)
        '
        'dtpFecDsd
        '
        Me.dtpFecDsd.Checked = False
        Me.dtpFecDsd.CustomFormat = "yyyy/MM/dd"
        Me.dtpFecDsd.Enabled = False
        Me.dtpFecDsd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFecDsd.Location = New System.Drawing.Point(115, 22)
        Me.dtpFecDsd.Name = "dtpFecDsd"
        Me.dtpFecDsd.Size = New System.Drawing.Size(84, 20)
        Me.dtpFecDsd.TabIndex = 3
        Me.dtpFecDsd.Value = New Date(2012, 10, 21, 9, 0, 0, 0)
        '
        'lblFecDsd
        '
        Me.lblFecDsd.AutoSize = True
        Me.lblFecDsd.Location = New System.Drawing.Point(70, 24)
        Me.lblFecDsd.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFecDsd.Name = "lblFecDsd"
        Me.lblFecDsd.Size = New System.Drawing.Size(41, 13)
        Me.lblFecDsd.TabIndex = 2
        Me.lblFecDsd.Text = "Desde:"
        '
        'lblCargando
        '
        Me.lblCargando.BackColor = System.Drawing.SystemColors.Window
        Me.lblCargando.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCargando.Location = New System.Drawing.Point(74, 28)
        Me.lblCargando.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCargando.Name = "lblCargando"
        Me.lblCargando.Size = New System.Drawing.Size(304, 19)
        Me.lblCargando.TabIndex = 8
        Me.lblCargando.Text = "Cargando clientes..."
        Me.lblCargando.Visible = False
        '
        'ucBuscarCotizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBuscarCotizaciones)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.fgCotizaciones)
        Me.Controls.Add(Me.cboCliente)
        Me.Controls.Add(Me.chbCliente)
        Me.Controls.Add(Me.cboVendedor)
        Me.Controls.Add(Me.chbVendedor)
        Me.Controls.Add(Me.lblCargando)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ucBuscarCotizacion"
        Me.Size = New System.Drawing.Size(517, 344)
        CType(Me.cboVendedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgCotizaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbVendedor As System.Windows.Forms.CheckBox
    Friend WithEvents cboVendedor As C1.Win.C1List.C1Combo
    Friend WithEvents cboCliente As C1.Win.C1List.C1Combo
    Friend WithEvents chbCliente As System.Windows.Forms.CheckBox
    Friend WithEvents fgCotizaciones As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtRegistro As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarCotizaciones As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chbUtilizarFechas As System.Windows.Forms.CheckBox
    Friend WithEvents lblFecHst As System.Windows.Forms.Label
    Friend WithEvents dtpFecHst As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFecDsd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFecDsd As System.Windows.Forms.Label
    Friend WithEvents lblCargando As System.Windows.Forms.Label

End Class
