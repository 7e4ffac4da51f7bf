<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComplementarFactura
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmComplementarFactura))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pbTipoDeRelacion = New System.Windows.Forms.PictureBox()
        Me.btnBorrarTipoDeRelacion = New System.Windows.Forms.Button()
        Me.dgvUUIDRelacionados = New System.Windows.Forms.DataGridView()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnAgregarUUID = New System.Windows.Forms.Button()
        Me.cboTipoDeRelacion = New System.Windows.Forms.ComboBox()
        Me.lblTipoDeRelacion = New System.Windows.Forms.Label()
        Me.btnIr = New System.Windows.Forms.Button()
        Me.cboUsoCFDI = New System.Windows.Forms.ComboBox()
        Me.lblUsoCFDI = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtNombreDelCliente = New System.Windows.Forms.TextBox()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ttCotizacion = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.txtAlarma = New System.Windows.Forms.TextBox()
        CType(Me.pbTipoDeRelacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbTipoDeRelacion
        '
        Me.pbTipoDeRelacion.BackgroundImage = CType(resources.GetObject("pbTipoDeRelacion.BackgroundImage"), System.Drawing.Image)
        Me.pbTipoDeRelacion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbTipoDeRelacion.Location = New System.Drawing.Point(172, 71)
        Me.pbTipoDeRelacion.Name = "pbTipoDeRelacion"
        Me.pbTipoDeRelacion.Size = New System.Drawing.Size(20, 20)
        Me.pbTipoDeRelacion.TabIndex = 51
        Me.pbTipoDeRelacion.TabStop = False
        '
        'btnBorrarTipoDeRelacion
        '
        Me.btnBorrarTipoDeRelacion.Location = New System.Drawing.Point(351, 90)
        Me.btnBorrarTipoDeRelacion.Name = "btnBorrarTipoDeRelacion"
        Me.btnBorrarTipoDeRelacion.Size = New System.Drawing.Size(23, 23)
        Me.btnBorrarTipoDeRelacion.TabIndex = 8
        Me.btnBorrarTipoDeRelacion.UseVisualStyleBackColor = True
        '
        'dgvUUIDRelacionados
        '
        Me.dgvUUIDRelacionados.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvUUIDRelacionados.AllowUserToAddRows = False
        Me.dgvUUIDRelacionados.AllowUserToDeleteRows = False
        Me.dgvUUIDRelacionados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvUUIDRelacionados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvUUIDRelacionados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUUIDRelacionados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvAlmacen, Me.dgvCaja, Me.dgvOperacion, Me.dgvUUID, Me.dgvBorrar})
        Me.dgvUUIDRelacionados.Location = New System.Drawing.Point(4, 118)
        Me.dgvUUIDRelacionados.MultiSelect = False
        Me.dgvUUIDRelacionados.Name = "dgvUUIDRelacionados"
        Me.dgvUUIDRelacionados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUUIDRelacionados.Size = New System.Drawing.Size(405, 113)
        Me.dgvUUIDRelacionados.TabIndex = 10
        '
        'dgvAlmacen
        '
        Me.dgvAlmacen.HeaderText = "Almacen"
        Me.dgvAlmacen.Name = "dgvAlmacen"
        Me.dgvAlmacen.Visible = False
        Me.dgvAlmacen.Width = 190
        '
        'dgvCaja
        '
        Me.dgvCaja.HeaderText = "Caja"
        Me.dgvCaja.Name = "dgvCaja"
        Me.dgvCaja.ReadOnly = True
        Me.dgvCaja.Visible = False
        '
        'dgvOperacion
        '
        Me.dgvOperacion.HeaderText = "Operacion"
        Me.dgvOperacion.Name = "dgvOperacion"
        Me.dgvOperacion.ReadOnly = True
        Me.dgvOperacion.Visible = False
        '
        'dgvUUID
        '
        Me.dgvUUID.HeaderText = "UUID"
        Me.dgvUUID.Name = "dgvUUID"
        Me.dgvUUID.ReadOnly = True
        Me.dgvUUID.Width = 300
        '
        'dgvBorrar
        '
        Me.dgvBorrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrar.HeaderText = "Borrar"
        Me.dgvBorrar.Name = "dgvBorrar"
        Me.dgvBorrar.Width = 41
        '
        'btnAgregarUUID
        '
        Me.btnAgregarUUID.Image = CType(resources.GetObject("btnAgregarUUID.Image"), System.Drawing.Image)
        Me.btnAgregarUUID.Location = New System.Drawing.Point(376, 85)
        Me.btnAgregarUUID.Name = "btnAgregarUUID"
        Me.btnAgregarUUID.Size = New System.Drawing.Size(33, 32)
        Me.btnAgregarUUID.TabIndex = 9
        Me.btnAgregarUUID.UseVisualStyleBackColor = True
        '
        'cboTipoDeRelacion
        '
        Me.cboTipoDeRelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDeRelacion.FormattingEnabled = True
        Me.cboTipoDeRelacion.Location = New System.Drawing.Point(6, 91)
        Me.cboTipoDeRelacion.Name = "cboTipoDeRelacion"
        Me.cboTipoDeRelacion.Size = New System.Drawing.Size(344, 21)
        Me.cboTipoDeRelacion.TabIndex = 7
        '
        'lblTipoDeRelacion
        '
        Me.lblTipoDeRelacion.AutoSize = True
        Me.lblTipoDeRelacion.Location = New System.Drawing.Point(3, 75)
        Me.lblTipoDeRelacion.Name = "lblTipoDeRelacion"
        Me.lblTipoDeRelacion.Size = New System.Drawing.Size(167, 13)
        Me.lblTipoDeRelacion.TabIndex = 6
        Me.lblTipoDeRelacion.Text = "RELACION CON OTROS CFDI..?"
        '
        'btnIr
        '
        Me.btnIr.Image = CType(resources.GetObject("btnIr.Image"), System.Drawing.Image)
        Me.btnIr.Location = New System.Drawing.Point(380, 254)
        Me.btnIr.Name = "btnIr"
        Me.btnIr.Size = New System.Drawing.Size(31, 31)
        Me.btnIr.TabIndex = 13
        Me.btnIr.UseVisualStyleBackColor = True
        '
        'cboUsoCFDI
        '
        Me.cboUsoCFDI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsoCFDI.FormattingEnabled = True
        Me.cboUsoCFDI.Location = New System.Drawing.Point(5, 259)
        Me.cboUsoCFDI.Name = "cboUsoCFDI"
        Me.cboUsoCFDI.Size = New System.Drawing.Size(375, 21)
        Me.cboUsoCFDI.TabIndex = 12
        '
        'lblUsoCFDI
        '
        Me.lblUsoCFDI.AutoSize = True
        Me.lblUsoCFDI.Location = New System.Drawing.Point(1, 243)
        Me.lblUsoCFDI.Name = "lblUsoCFDI"
        Me.lblUsoCFDI.Size = New System.Drawing.Size(177, 13)
        Me.lblUsoCFDI.TabIndex = 11
        Me.lblUsoCFDI.Text = "QUE USO SE LE DARÁ AL CFDI..?"
        '
        'txtCliente
        '
        Me.txtCliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCliente.Location = New System.Drawing.Point(4, 22)
        Me.txtCliente.MaxLength = 7
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(50, 20)
        Me.txtCliente.TabIndex = 1
        '
        'txtNombreDelCliente
        '
        Me.txtNombreDelCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreDelCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtNombreDelCliente.Location = New System.Drawing.Point(4, 46)
        Me.txtNombreDelCliente.MaxLength = 254
        Me.txtNombreDelCliente.Name = "txtNombreDelCliente"
        Me.txtNombreDelCliente.ReadOnly = True
        Me.txtNombreDelCliente.Size = New System.Drawing.Size(407, 20)
        Me.txtNombreDelCliente.TabIndex = 5
        Me.txtNombreDelCliente.TabStop = False
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuscarCliente.Image = CType(resources.GetObject("btnBuscarCliente.Image"), System.Drawing.Image)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(56, 21)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscarCliente.TabIndex = 2
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente a facturar"
        '
        'txtSalir
        '
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.Location = New System.Drawing.Point(370, 20)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.ReadOnly = True
        Me.txtSalir.Size = New System.Drawing.Size(22, 20)
        Me.txtSalir.TabIndex = 52
        Me.txtSalir.TabStop = False
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'txtAlarma
        '
        Me.txtAlarma.BackColor = System.Drawing.SystemColors.Window
        Me.txtAlarma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarma.Enabled = False
        Me.txtAlarma.Location = New System.Drawing.Point(89, 22)
        Me.txtAlarma.Name = "txtAlarma"
        Me.txtAlarma.ReadOnly = True
        Me.txtAlarma.Size = New System.Drawing.Size(26, 20)
        Me.txtAlarma.TabIndex = 3
        Me.txtAlarma.TabStop = False
        Me.txtAlarma.Visible = False
        '
        'frmComplementarFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 289)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAlarma)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtNombreDelCliente)
        Me.Controls.Add(Me.btnBuscarCliente)
        Me.Controls.Add(Me.pbTipoDeRelacion)
        Me.Controls.Add(Me.btnBorrarTipoDeRelacion)
        Me.Controls.Add(Me.dgvUUIDRelacionados)
        Me.Controls.Add(Me.btnAgregarUUID)
        Me.Controls.Add(Me.cboTipoDeRelacion)
        Me.Controls.Add(Me.lblTipoDeRelacion)
        Me.Controls.Add(Me.btnIr)
        Me.Controls.Add(Me.cboUsoCFDI)
        Me.Controls.Add(Me.lblUsoCFDI)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmComplementarFactura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Complementar Factura"
        CType(Me.pbTipoDeRelacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbTipoDeRelacion As System.Windows.Forms.PictureBox
    Friend WithEvents btnBorrarTipoDeRelacion As System.Windows.Forms.Button
    Friend WithEvents dgvUUIDRelacionados As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBorrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btnAgregarUUID As System.Windows.Forms.Button
    Friend WithEvents cboTipoDeRelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipoDeRelacion As System.Windows.Forms.Label
    Friend WithEvents btnIr As System.Windows.Forms.Button
    Friend WithEvents cboUsoCFDI As System.Windows.Forms.ComboBox
    Friend WithEvents lblUsoCFDI As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreDelCliente As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ttCotizacion As ToolTip
    Friend WithEvents txtSalir As TextBox
    Friend WithEvents txtAlarma As TextBox
End Class
