<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucListasDePrecios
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
        Dim CellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim CellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim CellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim CellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RbtnLista = New System.Windows.Forms.RadioButton
        Me.RbtnProducto = New System.Windows.Forms.RadioButton
        Me.gbProducto = New System.Windows.Forms.GroupBox
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.txtProducto = New System.Windows.Forms.TextBox
        Me.lblTitulo = New System.Windows.Forms.Label
        Me.dgvListasDePrecios = New System.Windows.Forms.DataGridView
        Me.Lista = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Producto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrecioDeVenta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Descuento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ImpRet = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ImpTra = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrecioMasImpuestos = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AportacionExcenta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrecioNeto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrecioMN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HastaAgotarExistencias = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.VigenciaDesde = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VigenciaHasta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Editar = New System.Windows.Forms.DataGridViewButtonColumn
        Me.gbLista = New System.Windows.Forms.GroupBox
        Me.CboListaDePrecios = New System.Windows.Forms.ComboBox
        Me.BtnBuscarLista = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.chrPGeneral = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.gbProducto.SuspendLayout()
        CType(Me.dgvListasDePrecios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLista.SuspendLayout()
        CType(Me.chrPGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RbtnLista)
        Me.GroupBox1.Controls.Add(Me.RbtnProducto)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(243, 39)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Procesar"
        '
        'RbtnLista
        '
        Me.RbtnLista.Appearance = System.Windows.Forms.Appearance.Button
        Me.RbtnLista.Location = New System.Drawing.Point(152, 9)
        Me.RbtnLista.Name = "RbtnLista"
        Me.RbtnLista.Size = New System.Drawing.Size(85, 24)
        Me.RbtnLista.TabIndex = 2
        Me.RbtnLista.TabStop = True
        Me.RbtnLista.Text = "Por lista"
        Me.RbtnLista.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RbtnLista.UseVisualStyleBackColor = True
        '
        'RbtnProducto
        '
        Me.RbtnProducto.Appearance = System.Windows.Forms.Appearance.Button
        Me.RbtnProducto.Location = New System.Drawing.Point(61, 9)
        Me.RbtnProducto.Name = "RbtnProducto"
        Me.RbtnProducto.Size = New System.Drawing.Size(85, 24)
        Me.RbtnProducto.TabIndex = 1
        Me.RbtnProducto.TabStop = True
        Me.RbtnProducto.Text = "Por producto"
        Me.RbtnProducto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RbtnProducto.UseVisualStyleBackColor = True
        '
        'gbProducto
        '
        Me.gbProducto.Controls.Add(Me.btnBuscar)
        Me.gbProducto.Controls.Add(Me.txtProducto)
        Me.gbProducto.Controls.Add(Me.lblTitulo)
        Me.gbProducto.Location = New System.Drawing.Point(254, 9)
        Me.gbProducto.Name = "gbProducto"
        Me.gbProducto.Size = New System.Drawing.Size(498, 39)
        Me.gbProducto.TabIndex = 1
        Me.gbProducto.TabStop = False
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(456, 12)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(35, 21)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtProducto
        '
        Me.txtProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProducto.Location = New System.Drawing.Point(116, 12)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(334, 20)
        Me.txtProducto.TabIndex = 1
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Location = New System.Drawing.Point(6, 15)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(104, 13)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Numero de producto"
        '
        'dgvListasDePrecios
        '
        Me.dgvListasDePrecios.AllowUserToAddRows = False
        Me.dgvListasDePrecios.AllowUserToDeleteRows = False
        Me.dgvListasDePrecios.AllowUserToResizeRows = False
        CellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvListasDePrecios.AlternatingRowsDefaultCellStyle = CellStyle18
        Me.dgvListasDePrecios.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        CellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CellStyle19.BackColor = System.Drawing.SystemColors.Control
        CellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        CellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        CellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListasDePrecios.ColumnHeadersDefaultCellStyle = CellStyle19
        Me.dgvListasDePrecios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvListasDePrecios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lista, Me.Producto, Me.Descripcion, Me.PrecioDeVenta, Me.Descuento, Me.Precio, Me.ImpRet, Me.ImpTra, Me.PrecioMasImpuestos, Me.AportacionExcenta, Me.PrecioNeto, Me.PrecioMN, Me.HastaAgotarExistencias, Me.VigenciaDesde, Me.VigenciaHasta, Me.Editar})
        CellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CellStyle20.BackColor = System.Drawing.SystemColors.Window
        CellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        CellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        CellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        CellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListasDePrecios.DefaultCellStyle = CellStyle20
        Me.dgvListasDePrecios.Location = New System.Drawing.Point(5, 152)
        Me.dgvListasDePrecios.Name = "dgvListasDePrecios"
        Me.dgvListasDePrecios.ReadOnly = True
        CellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CellStyle21.BackColor = System.Drawing.SystemColors.Control
        CellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        CellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        CellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListasDePrecios.RowHeadersDefaultCellStyle = CellStyle21
        Me.dgvListasDePrecios.Size = New System.Drawing.Size(747, 411)
        Me.dgvListasDePrecios.TabIndex = 3
        '
        'Lista
        '
        Me.Lista.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Lista.HeaderText = "Lista:"
        Me.Lista.Name = "Lista"
        Me.Lista.ReadOnly = True
        Me.Lista.ToolTipText = "Nombre de la lista de precios"
        Me.Lista.Width = 57
        '
        'Producto
        '
        Me.Producto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Producto.HeaderText = "Producto"
        Me.Producto.Name = "Producto"
        Me.Producto.ReadOnly = True
        Me.Producto.Width = 75
        '
        'Descripcion
        '
        Me.Descripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Descripcion.HeaderText = "Descripción"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Width = 88
        '
        'PrecioDeVenta
        '
        Me.PrecioDeVenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PrecioDeVenta.HeaderText = "Precio de Vta."
        Me.PrecioDeVenta.Name = "PrecioDeVenta"
        Me.PrecioDeVenta.ReadOnly = True
        Me.PrecioDeVenta.ToolTipText = "Precio de venta por unidad"
        Me.PrecioDeVenta.Width = 74
        '
        'Descuento
        '
        Me.Descuento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Descuento.HeaderText = "Descuento"
        Me.Descuento.Name = "Descuento"
        Me.Descuento.ReadOnly = True
        Me.Descuento.ToolTipText = "Porcentaje de descuento"
        Me.Descuento.Width = 84
        '
        'Precio
        '
        Me.Precio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Precio.HeaderText = "Precio"
        Me.Precio.Name = "Precio"
        Me.Precio.ReadOnly = True
        Me.Precio.ToolTipText = "Precio con descuento"
        Me.Precio.Width = 62
        '
        'ImpRet
        '
        Me.ImpRet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ImpRet.HeaderText = "Imp. Ret."
        Me.ImpRet.Name = "ImpRet"
        Me.ImpRet.ReadOnly = True
        Me.ImpRet.ToolTipText = "Impuestos Retenidos"
        Me.ImpRet.Width = 69
        '
        'ImpTra
        '
        Me.ImpTra.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ImpTra.HeaderText = "Imp. Tra."
        Me.ImpTra.Name = "ImpTra"
        Me.ImpTra.ReadOnly = True
        Me.ImpTra.ToolTipText = "Impuestos Trasladados"
        Me.ImpTra.Width = 69
        '
        'PrecioMasImpuestos
        '
        Me.PrecioMasImpuestos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PrecioMasImpuestos.HeaderText = "Precio + imp."
        Me.PrecioMasImpuestos.Name = "PrecioMasImpuestos"
        Me.PrecioMasImpuestos.ReadOnly = True
        Me.PrecioMasImpuestos.Width = 69
        '
        'AportacionExcenta
        '
        Me.AportacionExcenta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.AportacionExcenta.HeaderText = "Aport. Exc."
        Me.AportacionExcenta.Name = "AportacionExcenta"
        Me.AportacionExcenta.ReadOnly = True
        Me.AportacionExcenta.ToolTipText = "Aportacion que no se ve afectada por el I.V.A. pero que afecta al precio final"
        Me.AportacionExcenta.Width = 78
        '
        'PrecioNeto
        '
        Me.PrecioNeto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PrecioNeto.HeaderText = "Precio Neto"
        Me.PrecioNeto.Name = "PrecioNeto"
        Me.PrecioNeto.ReadOnly = True
        Me.PrecioNeto.ToolTipText = "Precio final del producto en la moneda especificada."
        Me.PrecioNeto.Width = 81
        '
        'PrecioMN
        '
        Me.PrecioMN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PrecioMN.HeaderText = "Precio M.N"
        Me.PrecioMN.Name = "PrecioMN"
        Me.PrecioMN.ReadOnly = True
        Me.PrecioMN.ToolTipText = "Precio final del producto en moneda nacional."
        Me.PrecioMN.Width = 78
        '
        'HastaAgotarExistencias
        '
        Me.HastaAgotarExistencias.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.HastaAgotarExistencias.FalseValue = "0"
        Me.HastaAgotarExistencias.HeaderText = "H.Agotar.Exist."
        Me.HastaAgotarExistencias.Name = "HastaAgotarExistencias"
        Me.HastaAgotarExistencias.ReadOnly = True
        Me.HastaAgotarExistencias.ToolTipText = "Marcar para indicar que el descuento opera hasta agotar existencias"
        Me.HastaAgotarExistencias.TrueValue = "1"
        Me.HastaAgotarExistencias.Width = 83
        '
        'VigenciaDesde
        '
        Me.VigenciaDesde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.VigenciaDesde.HeaderText = "Vigencia Desde"
        Me.VigenciaDesde.Name = "VigenciaDesde"
        Me.VigenciaDesde.ReadOnly = True
        Me.VigenciaDesde.ToolTipText = "Fecha de inicio de la vigencia del descuento"
        Me.VigenciaDesde.Width = 98
        '
        'VigenciaHasta
        '
        Me.VigenciaHasta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.VigenciaHasta.HeaderText = "Vigencia Hasta"
        Me.VigenciaHasta.Name = "VigenciaHasta"
        Me.VigenciaHasta.ReadOnly = True
        Me.VigenciaHasta.ToolTipText = "Fecha de termino de la vigencia del descuento."
        Me.VigenciaHasta.Width = 96
        '
        'Editar
        '
        Me.Editar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Editar.HeaderText = "Editar"
        Me.Editar.Name = "Editar"
        Me.Editar.ReadOnly = True
        Me.Editar.Text = "Editar"
        Me.Editar.ToolTipText = "Editar el contenido de esta lista de precio para este producto"
        Me.Editar.Width = 40
        '
        'gbLista
        '
        Me.gbLista.Controls.Add(Me.CboListaDePrecios)
        Me.gbLista.Controls.Add(Me.BtnBuscarLista)
        Me.gbLista.Controls.Add(Me.Label2)
        Me.gbLista.Location = New System.Drawing.Point(254, 9)
        Me.gbLista.Name = "gbLista"
        Me.gbLista.Size = New System.Drawing.Size(498, 39)
        Me.gbLista.TabIndex = 2
        Me.gbLista.TabStop = False
        '
        'CboListaDePrecios
        '
        Me.CboListaDePrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboListaDePrecios.FormattingEnabled = True
        Me.CboListaDePrecios.Location = New System.Drawing.Point(116, 12)
        Me.CboListaDePrecios.Name = "CboListaDePrecios"
        Me.CboListaDePrecios.Size = New System.Drawing.Size(334, 21)
        Me.CboListaDePrecios.TabIndex = 1
        '
        'BtnBuscarLista
        '
        Me.BtnBuscarLista.Location = New System.Drawing.Point(456, 12)
        Me.BtnBuscarLista.Name = "BtnBuscarLista"
        Me.BtnBuscarLista.Size = New System.Drawing.Size(35, 21)
        Me.BtnBuscarLista.TabIndex = 2
        Me.BtnBuscarLista.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Numero de lista"
        '
        'chrPGeneral
        '
        Me.chrPGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chrPGeneral.Location = New System.Drawing.Point(5, 71)
        Me.chrPGeneral.Name = "chrPGeneral"
        Me.chrPGeneral.Size = New System.Drawing.Size(747, 75)
        Me.chrPGeneral.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Distribuición de porcentajes generales"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ucListasDePrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chrPGeneral)
        Me.Controls.Add(Me.dgvListasDePrecios)
        Me.Controls.Add(Me.gbProducto)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbLista)
        Me.Name = "ucListasDePrecios"
        Me.Size = New System.Drawing.Size(756, 566)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbProducto.ResumeLayout(False)
        Me.gbProducto.PerformLayout()
        CType(Me.dgvListasDePrecios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLista.ResumeLayout(False)
        Me.gbLista.PerformLayout()
        CType(Me.chrPGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RbtnLista As System.Windows.Forms.RadioButton
    Friend WithEvents RbtnProducto As System.Windows.Forms.RadioButton
    Friend WithEvents gbProducto As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents dgvListasDePrecios As System.Windows.Forms.DataGridView
    Friend WithEvents gbLista As System.Windows.Forms.GroupBox
    Friend WithEvents CboListaDePrecios As System.Windows.Forms.ComboBox
    Friend WithEvents BtnBuscarLista As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chrPGeneral As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Lista As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Producto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioDeVenta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpRet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpTra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioMasImpuestos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AportacionExcenta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioNeto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioMN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HastaAgotarExistencias As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents VigenciaDesde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VigenciaHasta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Editar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
