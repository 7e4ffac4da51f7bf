<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucSeleccionDeImpresion
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSeleccionDeImpresion))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnFactura = New System.Windows.Forms.Button()
        Me.txtRespuesta = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnTicket = New System.Windows.Forms.Button()
        Me.btnNada = New System.Windows.Forms.Button()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.cboUsoCFDI = New System.Windows.Forms.ComboBox()
        Me.lblUsoCFDI = New System.Windows.Forms.Label()
        Me.btnIr = New System.Windows.Forms.Button()
        Me.cboTipoDeRelacion = New System.Windows.Forms.ComboBox()
        Me.lblTipoDeRelacion = New System.Windows.Forms.Label()
        Me.btnAgregarUUID = New System.Windows.Forms.Button()
        Me.dgvUUIDRelacionados = New System.Windows.Forms.DataGridView()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnBorrarTipoDeRelacion = New System.Windows.Forms.Button()
        Me.pbTipoDeRelacion = New System.Windows.Forms.PictureBox()
        Me.btnNota = New System.Windows.Forms.Button()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTipoDeRelacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnFactura
        '
        Me.btnFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFactura.Location = New System.Drawing.Point(343, 39)
        Me.btnFactura.Name = "btnFactura"
        Me.btnFactura.Size = New System.Drawing.Size(108, 95)
        Me.btnFactura.TabIndex = 6
        Me.btnFactura.Text = "&Factura"
        Me.btnFactura.UseVisualStyleBackColor = True
        '
        'txtRespuesta
        '
        Me.txtRespuesta.BackColor = System.Drawing.Color.Yellow
        Me.txtRespuesta.Location = New System.Drawing.Point(349, 13)
        Me.txtRespuesta.Name = "txtRespuesta"
        Me.txtRespuesta.ReadOnly = True
        Me.txtRespuesta.Size = New System.Drawing.Size(15, 20)
        Me.txtRespuesta.TabIndex = 2
        Me.txtRespuesta.TabStop = False
        Me.txtRespuesta.Text = "0"
        Me.txtRespuesta.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(259, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Imprimir"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTicket
        '
        Me.btnTicket.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTicket.Location = New System.Drawing.Point(252, 39)
        Me.btnTicket.Name = "btnTicket"
        Me.btnTicket.Size = New System.Drawing.Size(88, 46)
        Me.btnTicket.TabIndex = 4
        Me.btnTicket.Text = "&Ticket"
        Me.btnTicket.UseVisualStyleBackColor = True
        '
        'btnNada
        '
        Me.btnNada.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNada.Location = New System.Drawing.Point(141, 39)
        Me.btnNada.Name = "btnNada"
        Me.btnNada.Size = New System.Drawing.Size(108, 95)
        Me.btnNada.TabIndex = 3
        Me.btnNada.Text = "&Sin Impresión"
        Me.btnNada.UseVisualStyleBackColor = True
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBELTAVEL.Image = CType(resources.GetObject("imgBELTAVEL.Image"), System.Drawing.Image)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(3, 3)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(134, 132)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = 35
        Me.imgBELTAVEL.TabStop = False
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.Yellow
        Me.txtCliente.Location = New System.Drawing.Point(145, 10)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(34, 20)
        Me.txtCliente.TabIndex = 0
        Me.txtCliente.TabStop = False
        Me.txtCliente.Visible = False
        '
        'cboUsoCFDI
        '
        Me.cboUsoCFDI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsoCFDI.FormattingEnabled = True
        Me.cboUsoCFDI.Location = New System.Drawing.Point(3, 326)
        Me.cboUsoCFDI.Name = "cboUsoCFDI"
        Me.cboUsoCFDI.Size = New System.Drawing.Size(419, 21)
        Me.cboUsoCFDI.TabIndex = 7
        Me.cboUsoCFDI.Visible = False
        '
        'lblUsoCFDI
        '
        Me.lblUsoCFDI.AutoSize = True
        Me.lblUsoCFDI.Location = New System.Drawing.Point(128, 310)
        Me.lblUsoCFDI.Name = "lblUsoCFDI"
        Me.lblUsoCFDI.Size = New System.Drawing.Size(177, 13)
        Me.lblUsoCFDI.TabIndex = 6
        Me.lblUsoCFDI.Text = "QUE USO SE LE DARÁ AL CFDI..?"
        Me.lblUsoCFDI.Visible = False
        '
        'btnIr
        '
        Me.btnIr.Image = CType(resources.GetObject("btnIr.Image"), System.Drawing.Image)
        Me.btnIr.Location = New System.Drawing.Point(422, 321)
        Me.btnIr.Name = "btnIr"
        Me.btnIr.Size = New System.Drawing.Size(31, 31)
        Me.btnIr.TabIndex = 9
        Me.btnIr.UseVisualStyleBackColor = True
        Me.btnIr.Visible = False
        '
        'cboTipoDeRelacion
        '
        Me.cboTipoDeRelacion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTipoDeRelacion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTipoDeRelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDeRelacion.FormattingEnabled = True
        Me.cboTipoDeRelacion.Location = New System.Drawing.Point(3, 162)
        Me.cboTipoDeRelacion.Name = "cboTipoDeRelacion"
        Me.cboTipoDeRelacion.Size = New System.Drawing.Size(389, 21)
        Me.cboTipoDeRelacion.TabIndex = 37
        Me.cboTipoDeRelacion.Visible = False
        '
        'lblTipoDeRelacion
        '
        Me.lblTipoDeRelacion.AutoSize = True
        Me.lblTipoDeRelacion.Location = New System.Drawing.Point(128, 146)
        Me.lblTipoDeRelacion.Name = "lblTipoDeRelacion"
        Me.lblTipoDeRelacion.Size = New System.Drawing.Size(167, 13)
        Me.lblTipoDeRelacion.TabIndex = 36
        Me.lblTipoDeRelacion.Text = "RELACION CON OTROS CFDI..?"
        Me.lblTipoDeRelacion.Visible = False
        '
        'btnAgregarUUID
        '
        Me.btnAgregarUUID.Image = CType(resources.GetObject("btnAgregarUUID.Image"), System.Drawing.Image)
        Me.btnAgregarUUID.Location = New System.Drawing.Point(418, 156)
        Me.btnAgregarUUID.Name = "btnAgregarUUID"
        Me.btnAgregarUUID.Size = New System.Drawing.Size(33, 32)
        Me.btnAgregarUUID.TabIndex = 39
        Me.btnAgregarUUID.UseVisualStyleBackColor = True
        Me.btnAgregarUUID.Visible = False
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
        Me.dgvUUIDRelacionados.Location = New System.Drawing.Point(3, 189)
        Me.dgvUUIDRelacionados.MultiSelect = False
        Me.dgvUUIDRelacionados.Name = "dgvUUIDRelacionados"
        Me.dgvUUIDRelacionados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUUIDRelacionados.Size = New System.Drawing.Size(448, 113)
        Me.dgvUUIDRelacionados.TabIndex = 40
        Me.dgvUUIDRelacionados.Visible = False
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
        'btnBorrarTipoDeRelacion
        '
        Me.btnBorrarTipoDeRelacion.Location = New System.Drawing.Point(393, 161)
        Me.btnBorrarTipoDeRelacion.Name = "btnBorrarTipoDeRelacion"
        Me.btnBorrarTipoDeRelacion.Size = New System.Drawing.Size(23, 23)
        Me.btnBorrarTipoDeRelacion.TabIndex = 41
        Me.btnBorrarTipoDeRelacion.UseVisualStyleBackColor = True
        Me.btnBorrarTipoDeRelacion.Visible = False
        '
        'pbTipoDeRelacion
        '
        Me.pbTipoDeRelacion.BackgroundImage = CType(resources.GetObject("pbTipoDeRelacion.BackgroundImage"), System.Drawing.Image)
        Me.pbTipoDeRelacion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbTipoDeRelacion.Location = New System.Drawing.Point(297, 142)
        Me.pbTipoDeRelacion.Name = "pbTipoDeRelacion"
        Me.pbTipoDeRelacion.Size = New System.Drawing.Size(20, 20)
        Me.pbTipoDeRelacion.TabIndex = 42
        Me.pbTipoDeRelacion.TabStop = False
        Me.pbTipoDeRelacion.Visible = False
        '
        'btnNota
        '
        Me.btnNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNota.Location = New System.Drawing.Point(252, 88)
        Me.btnNota.Name = "btnNota"
        Me.btnNota.Size = New System.Drawing.Size(88, 46)
        Me.btnNota.TabIndex = 5
        Me.btnNota.Text = "&Nota"
        Me.btnNota.UseVisualStyleBackColor = True
        '
        'ucSeleccionDeImpresion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnNota)
        Me.Controls.Add(Me.pbTipoDeRelacion)
        Me.Controls.Add(Me.btnBorrarTipoDeRelacion)
        Me.Controls.Add(Me.dgvUUIDRelacionados)
        Me.Controls.Add(Me.btnAgregarUUID)
        Me.Controls.Add(Me.cboTipoDeRelacion)
        Me.Controls.Add(Me.lblTipoDeRelacion)
        Me.Controls.Add(Me.btnIr)
        Me.Controls.Add(Me.cboUsoCFDI)
        Me.Controls.Add(Me.lblUsoCFDI)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.btnFactura)
        Me.Controls.Add(Me.txtRespuesta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTicket)
        Me.Controls.Add(Me.btnNada)
        Me.Controls.Add(Me.imgBELTAVEL)
        Me.Name = "ucSeleccionDeImpresion"
        Me.Size = New System.Drawing.Size(455, 139)
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTipoDeRelacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnFactura As Button
    Friend WithEvents txtRespuesta As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnTicket As Button
    Friend WithEvents btnNada As Button
    Friend WithEvents imgBELTAVEL As PictureBox
    Friend WithEvents txtCliente As TextBox
    Friend WithEvents cboUsoCFDI As ComboBox
    Friend WithEvents lblUsoCFDI As Label
    Friend WithEvents btnIr As Button
    Friend WithEvents cboTipoDeRelacion As ComboBox
    Friend WithEvents lblTipoDeRelacion As Label
    Friend WithEvents btnAgregarUUID As Button
    Friend WithEvents dgvUUIDRelacionados As DataGridView
    Friend WithEvents btnBorrarTipoDeRelacion As Button
    Friend WithEvents pbTipoDeRelacion As PictureBox
    Friend WithEvents dgvAlmacen As DataGridViewTextBoxColumn
    Friend WithEvents dgvCaja As DataGridViewTextBoxColumn
    Friend WithEvents dgvOperacion As DataGridViewTextBoxColumn
    Friend WithEvents dgvUUID As DataGridViewTextBoxColumn
    Friend WithEvents dgvBorrar As DataGridViewButtonColumn
    Friend WithEvents btnNota As Button
End Class
