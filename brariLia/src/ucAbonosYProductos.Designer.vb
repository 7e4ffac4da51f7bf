<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAbonosYProductos
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.lblCredito = New System.Windows.Forms.Label()
        Me.txtCredito = New System.Windows.Forms.TextBox()
        Me.lblOperacion = New System.Windows.Forms.Label()
        Me.txtOperacion = New System.Windows.Forms.TextBox()
        Me.lblFechaOrigen = New System.Windows.Forms.Label()
        Me.txtFechaOrigen = New System.Windows.Forms.TextBox()
        Me.lblOrdenDeCompra = New System.Windows.Forms.Label()
        Me.txtOrdenDeCompra = New System.Windows.Forms.TextBox()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.txtMoneda = New System.Windows.Forms.TextBox()
        Me.dgvAbonos = New System.Windows.Forms.DataGridView()
        Me.ABAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABFechaDeCobro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABImporteDelCobro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABFechaDeAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABHoraDeAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABImporteDeAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.PRProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPagar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvAbonos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(5, 5)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(5, 21)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(240, 20)
        Me.txtCliente.TabIndex = 0
        Me.txtCliente.TabStop = False
        '
        'lblCredito
        '
        Me.lblCredito.AutoSize = True
        Me.lblCredito.Location = New System.Drawing.Point(251, 5)
        Me.lblCredito.Name = "lblCredito"
        Me.lblCredito.Text = "Credito"
        '
        'txtCredito
        '
        Me.txtCredito.Location = New System.Drawing.Point(251, 21)
        Me.txtCredito.Name = "txtCredito"
        Me.txtCredito.ReadOnly = True
        Me.txtCredito.Size = New System.Drawing.Size(60, 20)
        Me.txtCredito.TabIndex = 1
        Me.txtCredito.TabStop = False
        '
        'lblOperacion
        '
        Me.lblOperacion.AutoSize = True
        Me.lblOperacion.Location = New System.Drawing.Point(317, 5)
        Me.lblOperacion.Name = "lblOperacion"
        Me.lblOperacion.Text = "Venta"
        '
        'txtOperacion
        '
        Me.txtOperacion.Location = New System.Drawing.Point(317, 21)
        Me.txtOperacion.Name = "txtOperacion"
        Me.txtOperacion.ReadOnly = True
        Me.txtOperacion.Size = New System.Drawing.Size(150, 20)
        Me.txtOperacion.TabIndex = 2
        Me.txtOperacion.TabStop = False
        '
        'lblFechaOrigen
        '
        Me.lblFechaOrigen.AutoSize = True
        Me.lblFechaOrigen.Location = New System.Drawing.Point(473, 5)
        Me.lblFechaOrigen.Name = "lblFechaOrigen"
        Me.lblFechaOrigen.Text = "Fecha"
        '
        'txtFechaOrigen
        '
        Me.txtFechaOrigen.Location = New System.Drawing.Point(473, 21)
        Me.txtFechaOrigen.Name = "txtFechaOrigen"
        Me.txtFechaOrigen.ReadOnly = True
        Me.txtFechaOrigen.Size = New System.Drawing.Size(80, 20)
        Me.txtFechaOrigen.TabIndex = 3
        Me.txtFechaOrigen.TabStop = False
        '
        'lblOrdenDeCompra
        '
        Me.lblOrdenDeCompra.AutoSize = True
        Me.lblOrdenDeCompra.Location = New System.Drawing.Point(559, 5)
        Me.lblOrdenDeCompra.Name = "lblOrdenDeCompra"
        Me.lblOrdenDeCompra.Text = "O. de compra"
        '
        'txtOrdenDeCompra
        '
        Me.txtOrdenDeCompra.Location = New System.Drawing.Point(559, 21)
        Me.txtOrdenDeCompra.Name = "txtOrdenDeCompra"
        Me.txtOrdenDeCompra.ReadOnly = True
        Me.txtOrdenDeCompra.Size = New System.Drawing.Size(80, 20)
        Me.txtOrdenDeCompra.TabIndex = 4
        Me.txtOrdenDeCompra.TabStop = False
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(645, 5)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Text = "Moneda"
        '
        'txtMoneda
        '
        Me.txtMoneda.Location = New System.Drawing.Point(645, 21)
        Me.txtMoneda.Name = "txtMoneda"
        Me.txtMoneda.ReadOnly = True
        Me.txtMoneda.Size = New System.Drawing.Size(50, 20)
        Me.txtMoneda.TabIndex = 5
        Me.txtMoneda.TabStop = False
        '
        'dgvAbonos
        '
        Me.dgvAbonos.AllowUserToAddRows = False
        Me.dgvAbonos.AllowUserToDeleteRows = False
        Me.dgvAbonos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAbonos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvAbonos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ABAbono, Me.ABFechaDeCobro, Me.ABImporteDelCobro, Me.ABFechaDeAbono, Me.ABHoraDeAbono, Me.ABImporteDeAbono, Me.ABSerie, Me.ABFolio})
        Me.dgvAbonos.Location = New System.Drawing.Point(5, 50)
        Me.dgvAbonos.Name = "dgvAbonos"
        Me.dgvAbonos.ReadOnly = True
        Me.dgvAbonos.RowHeadersVisible = False
        Me.dgvAbonos.Size = New System.Drawing.Size(750, 180)
        Me.ABAbono.HeaderText = "Abono"
        Me.ABAbono.Name = "ABAbono"
        Me.ABAbono.ReadOnly = True
        Me.ABFechaDeCobro.HeaderText = "Fecha de cobro"
        Me.ABFechaDeCobro.Name = "ABFechaDeCobro"
        Me.ABFechaDeCobro.ReadOnly = True
        Me.ABImporteDelCobro.HeaderText = "Importe del cobro"
        Me.ABImporteDelCobro.Name = "ABImporteDelCobro"
        Me.ABImporteDelCobro.ReadOnly = True
        Me.ABFechaDeAbono.HeaderText = "Fecha de abono"
        Me.ABFechaDeAbono.Name = "ABFechaDeAbono"
        Me.ABFechaDeAbono.ReadOnly = True
        Me.ABHoraDeAbono.HeaderText = "Hora"
        Me.ABHoraDeAbono.Name = "ABHoraDeAbono"
        Me.ABHoraDeAbono.ReadOnly = True
        Me.ABImporteDeAbono.HeaderText = "Importe de abono"
        Me.ABImporteDeAbono.Name = "ABImporteDeAbono"
        Me.ABImporteDeAbono.ReadOnly = True
        Me.ABSerie.HeaderText = "Serie"
        Me.ABSerie.Name = "ABSerie"
        Me.ABSerie.ReadOnly = True
        Me.ABFolio.HeaderText = "Folio"
        Me.ABFolio.Name = "ABFolio"
        Me.ABFolio.ReadOnly = True
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProductos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PRProducto, Me.PRDescripcion, Me.PRCantidad, Me.PRUnidad, Me.PRPrecio, Me.PRImporte})
        Me.dgvProductos.Location = New System.Drawing.Point(5, 240)
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.Size = New System.Drawing.Size(750, 150)
        Me.PRProducto.HeaderText = "Producto"
        Me.PRProducto.Name = "PRProducto"
        Me.PRProducto.ReadOnly = True
        Me.PRDescripcion.HeaderText = "Descripcion"
        Me.PRDescripcion.Name = "PRDescripcion"
        Me.PRDescripcion.ReadOnly = True
        Me.PRCantidad.HeaderText = "Cantidad"
        Me.PRCantidad.Name = "PRCantidad"
        Me.PRCantidad.ReadOnly = True
        Me.PRUnidad.HeaderText = "Unidad"
        Me.PRUnidad.Name = "PRUnidad"
        Me.PRUnidad.ReadOnly = True
        Me.PRPrecio.HeaderText = "Precio"
        Me.PRPrecio.Name = "PRPrecio"
        Me.PRPrecio.ReadOnly = True
        Me.PRImporte.HeaderText = "Importe"
        Me.PRImporte.Name = "PRImporte"
        Me.PRImporte.ReadOnly = True
        '
        'btnPagar
        '
        Me.btnPagar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPagar.Location = New System.Drawing.Point(569, 397)
        Me.btnPagar.Name = "btnPagar"
        Me.btnPagar.Size = New System.Drawing.Size(100, 30)
        Me.btnPagar.TabIndex = 19
        Me.btnPagar.Text = "&Pagar abono"
        Me.btnPagar.Visible = False
        '
        'btnSalir
        '
        Me.btnSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalir.Location = New System.Drawing.Point(675, 397)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(80, 30)
        Me.btnSalir.TabIndex = 20
        Me.btnSalir.Text = "&Salir"
        '
        'ucAbonosYProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lblCredito)
        Me.Controls.Add(Me.txtCredito)
        Me.Controls.Add(Me.lblOperacion)
        Me.Controls.Add(Me.txtOperacion)
        Me.Controls.Add(Me.lblFechaOrigen)
        Me.Controls.Add(Me.txtFechaOrigen)
        Me.Controls.Add(Me.lblOrdenDeCompra)
        Me.Controls.Add(Me.txtOrdenDeCompra)
        Me.Controls.Add(Me.lblMoneda)
        Me.Controls.Add(Me.txtMoneda)
        Me.Controls.Add(Me.dgvAbonos)
        Me.Controls.Add(Me.dgvProductos)
        Me.Controls.Add(Me.btnPagar)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "ucAbonosYProductos"
        Me.Size = New System.Drawing.Size(760, 435)
        CType(Me.dgvAbonos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents lblCredito As System.Windows.Forms.Label
    Friend WithEvents txtCredito As System.Windows.Forms.TextBox
    Friend WithEvents lblOperacion As System.Windows.Forms.Label
    Friend WithEvents txtOperacion As System.Windows.Forms.TextBox
    Friend WithEvents lblFechaOrigen As System.Windows.Forms.Label
    Friend WithEvents txtFechaOrigen As System.Windows.Forms.TextBox
    Friend WithEvents lblOrdenDeCompra As System.Windows.Forms.Label
    Friend WithEvents txtOrdenDeCompra As System.Windows.Forms.TextBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents txtMoneda As System.Windows.Forms.TextBox
    Friend WithEvents dgvAbonos As System.Windows.Forms.DataGridView
    Friend WithEvents ABAbono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABFechaDeCobro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABImporteDelCobro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABFechaDeAbono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABHoraDeAbono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABImporteDeAbono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvProductos As System.Windows.Forms.DataGridView
    Friend WithEvents PRProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRUnidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRPrecio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPagar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
