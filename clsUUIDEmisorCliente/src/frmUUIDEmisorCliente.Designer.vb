<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUUIDEmisorCliente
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUUIDEmisorCliente))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbBotonesPaginacion = New System.Windows.Forms.GroupBox()
        Me.lblPaginas = New System.Windows.Forms.Label()
        Me.lblPagina = New System.Windows.Forms.Label()
        Me.btnFinal = New System.Windows.Forms.Button()
        Me.btnAdelante = New System.Windows.Forms.Button()
        Me.btnAtras = New System.Windows.Forms.Button()
        Me.btnInicio = New System.Windows.Forms.Button()
        Me.lblDiagonal = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.dgvUUIDRelacionados = New System.Windows.Forms.DataGridView()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCredito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNumeroDeAbono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSeleccionar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.gbBotonesPaginacion.SuspendLayout()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBotonesPaginacion
        '
        Me.gbBotonesPaginacion.Controls.Add(Me.lblPaginas)
        Me.gbBotonesPaginacion.Controls.Add(Me.lblPagina)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnFinal)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnAdelante)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnAtras)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnInicio)
        Me.gbBotonesPaginacion.Controls.Add(Me.lblDiagonal)
        Me.gbBotonesPaginacion.Controls.Add(Me.Label6)
        Me.gbBotonesPaginacion.Location = New System.Drawing.Point(1, 1)
        Me.gbBotonesPaginacion.Name = "gbBotonesPaginacion"
        Me.gbBotonesPaginacion.Size = New System.Drawing.Size(189, 58)
        Me.gbBotonesPaginacion.TabIndex = 45
        Me.gbBotonesPaginacion.TabStop = False
        '
        'lblPaginas
        '
        Me.lblPaginas.BackColor = System.Drawing.Color.White
        Me.lblPaginas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPaginas.Location = New System.Drawing.Point(100, 25)
        Me.lblPaginas.Name = "lblPaginas"
        Me.lblPaginas.Size = New System.Drawing.Size(27, 23)
        Me.lblPaginas.TabIndex = 5
        Me.lblPaginas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPagina
        '
        Me.lblPagina.BackColor = System.Drawing.Color.White
        Me.lblPagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPagina.Location = New System.Drawing.Point(61, 25)
        Me.lblPagina.Name = "lblPagina"
        Me.lblPagina.Size = New System.Drawing.Size(27, 23)
        Me.lblPagina.TabIndex = 3
        Me.lblPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFinal
        '
        Me.btnFinal.BackgroundImage = CType(resources.GetObject("btnFinal.BackgroundImage"), System.Drawing.Image)
        Me.btnFinal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFinal.Location = New System.Drawing.Point(155, 25)
        Me.btnFinal.Name = "btnFinal"
        Me.btnFinal.Size = New System.Drawing.Size(27, 23)
        Me.btnFinal.TabIndex = 7
        Me.btnFinal.UseVisualStyleBackColor = True
        '
        'btnAdelante
        '
        Me.btnAdelante.BackgroundImage = CType(resources.GetObject("btnAdelante.BackgroundImage"), System.Drawing.Image)
        Me.btnAdelante.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAdelante.Location = New System.Drawing.Point(129, 25)
        Me.btnAdelante.Name = "btnAdelante"
        Me.btnAdelante.Size = New System.Drawing.Size(27, 23)
        Me.btnAdelante.TabIndex = 6
        Me.btnAdelante.UseVisualStyleBackColor = True
        '
        'btnAtras
        '
        Me.btnAtras.BackgroundImage = CType(resources.GetObject("btnAtras.BackgroundImage"), System.Drawing.Image)
        Me.btnAtras.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAtras.Location = New System.Drawing.Point(33, 25)
        Me.btnAtras.Name = "btnAtras"
        Me.btnAtras.Size = New System.Drawing.Size(27, 23)
        Me.btnAtras.TabIndex = 2
        Me.btnAtras.UseVisualStyleBackColor = True
        '
        'btnInicio
        '
        Me.btnInicio.BackgroundImage = CType(resources.GetObject("btnInicio.BackgroundImage"), System.Drawing.Image)
        Me.btnInicio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnInicio.Location = New System.Drawing.Point(7, 25)
        Me.btnInicio.Name = "btnInicio"
        Me.btnInicio.Size = New System.Drawing.Size(27, 23)
        Me.btnInicio.TabIndex = 1
        Me.btnInicio.UseVisualStyleBackColor = True
        '
        'lblDiagonal
        '
        Me.lblDiagonal.AutoSize = True
        Me.lblDiagonal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagonal.Location = New System.Drawing.Point(88, 30)
        Me.lblDiagonal.Name = "lblDiagonal"
        Me.lblDiagonal.Size = New System.Drawing.Size(13, 13)
        Me.lblDiagonal.TabIndex = 4
        Me.lblDiagonal.Text = "/"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = ".............. PAGINA ............."
        '
        'txtSalir
        '
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.Location = New System.Drawing.Point(196, 28)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.ReadOnly = True
        Me.txtSalir.Size = New System.Drawing.Size(17, 20)
        Me.txtSalir.TabIndex = 48
        Me.txtSalir.TabStop = False
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.Location = New System.Drawing.Point(532, 200)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(112, 38)
        Me.btnAceptar.TabIndex = 47
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAceptar.UseVisualStyleBackColor = True
        Me.btnAceptar.Visible = False
        '
        'dgvUUIDRelacionados
        '
        Me.dgvUUIDRelacionados.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvUUIDRelacionados.AllowUserToAddRows = False
        Me.dgvUUIDRelacionados.AllowUserToDeleteRows = False
        Me.dgvUUIDRelacionados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvUUIDRelacionados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvUUIDRelacionados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUUIDRelacionados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUUIDRelacionados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvAlmacen, Me.dgvCaja, Me.dgvOperacion, Me.dgvCredito, Me.dgvNumeroDeAbono, Me.dgvFecha, Me.dgvSerie, Me.dgvFolio, Me.dgvUUID, Me.dgvImporte, Me.dgvSeleccionar})
        Me.dgvUUIDRelacionados.Location = New System.Drawing.Point(1, 65)
        Me.dgvUUIDRelacionados.MultiSelect = False
        Me.dgvUUIDRelacionados.Name = "dgvUUIDRelacionados"
        Me.dgvUUIDRelacionados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUUIDRelacionados.Size = New System.Drawing.Size(641, 133)
        Me.dgvUUIDRelacionados.TabIndex = 46
        Me.dgvUUIDRelacionados.Visible = False
        '
        'dgvAlmacen
        '
        Me.dgvAlmacen.HeaderText = "Almacen"
        Me.dgvAlmacen.Name = "dgvAlmacen"
        Me.dgvAlmacen.ReadOnly = True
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
        'dgvCredito
        '
        Me.dgvCredito.HeaderText = "Credito"
        Me.dgvCredito.Name = "dgvCredito"
        Me.dgvCredito.ReadOnly = True
        Me.dgvCredito.Visible = False
        '
        'dgvNumeroDeAbono
        '
        Me.dgvNumeroDeAbono.HeaderText = "NumeroDeAbono"
        Me.dgvNumeroDeAbono.Name = "dgvNumeroDeAbono"
        Me.dgvNumeroDeAbono.ReadOnly = True
        Me.dgvNumeroDeAbono.Visible = False
        '
        'dgvFecha
        '
        Me.dgvFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvFecha.HeaderText = "Fecha y Hora"
        Me.dgvFecha.Name = "dgvFecha"
        Me.dgvFecha.ReadOnly = True
        Me.dgvFecha.Width = 96
        '
        'dgvSerie
        '
        Me.dgvSerie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvSerie.HeaderText = "Serie"
        Me.dgvSerie.Name = "dgvSerie"
        Me.dgvSerie.ReadOnly = True
        Me.dgvSerie.Width = 56
        '
        'dgvFolio
        '
        Me.dgvFolio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvFolio.HeaderText = "Folio"
        Me.dgvFolio.Name = "dgvFolio"
        Me.dgvFolio.ReadOnly = True
        Me.dgvFolio.Width = 54
        '
        'dgvUUID
        '
        Me.dgvUUID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvUUID.HeaderText = "UUID"
        Me.dgvUUID.Name = "dgvUUID"
        Me.dgvUUID.ReadOnly = True
        Me.dgvUUID.Width = 59
        '
        'dgvImporte
        '
        Me.dgvImporte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.dgvImporte.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvImporte.HeaderText = "Importe"
        Me.dgvImporte.Name = "dgvImporte"
        Me.dgvImporte.ReadOnly = True
        Me.dgvImporte.Width = 67
        '
        'dgvSeleccionar
        '
        Me.dgvSeleccionar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvSeleccionar.HeaderText = "Seleccionar"
        Me.dgvSeleccionar.Name = "dgvSeleccionar"
        Me.dgvSeleccionar.Width = 69
        '
        'frmUUIDEmisorCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(648, 241)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.dgvUUIDRelacionados)
        Me.Controls.Add(Me.gbBotonesPaginacion)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUUIDEmisorCliente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UUID Emisor-Cliente"
        Me.gbBotonesPaginacion.ResumeLayout(False)
        Me.gbBotonesPaginacion.PerformLayout()
        CType(Me.dgvUUIDRelacionados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbBotonesPaginacion As System.Windows.Forms.GroupBox
    Friend WithEvents lblPaginas As System.Windows.Forms.Label
    Friend WithEvents lblPagina As System.Windows.Forms.Label
    Friend WithEvents btnFinal As System.Windows.Forms.Button
    Friend WithEvents btnAdelante As System.Windows.Forms.Button
    Friend WithEvents btnAtras As System.Windows.Forms.Button
    Friend WithEvents btnInicio As System.Windows.Forms.Button
    Friend WithEvents lblDiagonal As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSalir As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvUUIDRelacionados As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCredito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvNumeroDeAbono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvSeleccionar As System.Windows.Forms.DataGridViewButtonColumn
End Class
