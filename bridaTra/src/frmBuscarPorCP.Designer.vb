<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarPorCP
    Inherits System.Windows.Forms.Form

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarPorCP))
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.dgvColonias = New System.Windows.Forms.DataGridView()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.mtbCP = New System.Windows.Forms.MaskedTextBox()
        Me.Secuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Producto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvColonia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCodigoPostal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNLocalidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvLocalidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvColonias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 7)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Código Postal"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(170, 4)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(62, 22)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'dgvColonias
        '
        Me.dgvColonias.AllowUserToAddRows = False
        Me.dgvColonias.AllowUserToDeleteRows = False
        Me.dgvColonias.AllowUserToOrderColumns = True
        Me.dgvColonias.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvColonias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvColonias.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvColonias.BackgroundColor = System.Drawing.Color.White
        Me.dgvColonias.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvColonias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColonias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Secuencia, Me.Producto, Me.Descripcion, Me.Cantidad, Me.Unidad, Me.dgvColonia, Me.dgvCodigoPostal, Me.dgvNLocalidad, Me.dgvLocalidad})
        Me.dgvColonias.Location = New System.Drawing.Point(7, 34)
        Me.dgvColonias.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvColonias.Name = "dgvColonias"
        Me.dgvColonias.Size = New System.Drawing.Size(865, 312)
        Me.dgvColonias.TabIndex = 3
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(803, 353)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(69, 37)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtSalir
        '
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.Enabled = False
        Me.txtSalir.Location = New System.Drawing.Point(782, 360)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.ReadOnly = True
        Me.txtSalir.Size = New System.Drawing.Size(15, 22)
        Me.txtSalir.TabIndex = 4
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'mtbCP
        '
        Me.mtbCP.Location = New System.Drawing.Point(107, 4)
        Me.mtbCP.Mask = "00000"
        Me.mtbCP.Name = "mtbCP"
        Me.mtbCP.Size = New System.Drawing.Size(57, 22)
        Me.mtbCP.TabIndex = 1
        Me.mtbCP.Text = "00000"
        '
        'Secuencia
        '
        Me.Secuencia.HeaderText = "NEstado"
        Me.Secuencia.Name = "Secuencia"
        Me.Secuencia.ReadOnly = True
        Me.Secuencia.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Secuencia.Visible = False
        '
        'Producto
        '
        Me.Producto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.Producto.HeaderText = "Estado"
        Me.Producto.MaxInputLength = 50
        Me.Producto.Name = "Producto"
        Me.Producto.ReadOnly = True
        Me.Producto.Width = 5
        '
        'Descripcion
        '
        Me.Descripcion.HeaderText = "NMunicipio"
        Me.Descripcion.MaxInputLength = 254
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Descripcion.Visible = False
        Me.Descripcion.Width = 400
        '
        'Cantidad
        '
        Me.Cantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Cantidad.DefaultCellStyle = DataGridViewCellStyle2
        Me.Cantidad.HeaderText = "Municipio"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 92
        '
        'Unidad
        '
        Me.Unidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Unidad.HeaderText = "NColonia"
        Me.Unidad.Name = "Unidad"
        Me.Unidad.ReadOnly = True
        Me.Unidad.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Unidad.Visible = False
        Me.Unidad.Width = 90
        '
        'dgvColonia
        '
        Me.dgvColonia.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvColonia.HeaderText = "Colonia"
        Me.dgvColonia.Name = "dgvColonia"
        Me.dgvColonia.ReadOnly = True
        Me.dgvColonia.Width = 80
        '
        'dgvCodigoPostal
        '
        Me.dgvCodigoPostal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.dgvCodigoPostal.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCodigoPostal.HeaderText = "Código Postal"
        Me.dgvCodigoPostal.MaxInputLength = 6
        Me.dgvCodigoPostal.Name = "dgvCodigoPostal"
        Me.dgvCodigoPostal.ReadOnly = True
        Me.dgvCodigoPostal.Width = 120
        '
        'dgvNLocalidad
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.dgvNLocalidad.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvNLocalidad.HeaderText = "NLocalidad"
        Me.dgvNLocalidad.Name = "dgvNLocalidad"
        Me.dgvNLocalidad.ReadOnly = True
        Me.dgvNLocalidad.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNLocalidad.Visible = False
        '
        'dgvLocalidad
        '
        Me.dgvLocalidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.dgvLocalidad.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLocalidad.HeaderText = "Localidad"
        Me.dgvLocalidad.Name = "dgvLocalidad"
        Me.dgvLocalidad.ReadOnly = True
        Me.dgvLocalidad.Width = 94
        '
        'frmBuscarPorCP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(875, 392)
        Me.Controls.Add(Me.mtbCP)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.dgvColonias)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.Label13)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBuscarPorCP"
        Me.Text = "frmBuscarPorCP"
        CType(Me.dgvColonias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents dgvColonias As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Public WithEvents txtSalir As System.Windows.Forms.TextBox
    Friend WithEvents mtbCP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Secuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Producto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvColonia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCodigoPostal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvNLocalidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvLocalidad As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
