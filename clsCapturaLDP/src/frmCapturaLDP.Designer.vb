<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaLDP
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
        Me.lblProducto = New System.Windows.Forms.Label()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.lblLista = New System.Windows.Forms.Label()
        Me.txtListaDePrecios = New System.Windows.Forms.TextBox()
        Me.lblPrecioDeVenta = New System.Windows.Forms.Label()
        Me.txtPrecioDeVenta = New System.Windows.Forms.TextBox()
        Me.lblDescuento = New System.Windows.Forms.Label()
        Me.txtDescuento = New System.Windows.Forms.TextBox()
        Me.chkGravaImpuestos = New System.Windows.Forms.CheckBox()
        Me.btnDesglosarIVA = New System.Windows.Forms.Button()
        Me.lblImpuestosRetenidos = New System.Windows.Forms.Label()
        Me.txtImpuestosRetenidos = New System.Windows.Forms.TextBox()
        Me.lblImpuestosTrasladados = New System.Windows.Forms.Label()
        Me.txtImpuestosTrasladados = New System.Windows.Forms.TextBox()
        Me.lblAportacionExcenta = New System.Windows.Forms.Label()
        Me.txtAportacionExcenta = New System.Windows.Forms.TextBox()
        Me.lblPrecioFinal = New System.Windows.Forms.Label()
        Me.txtPrecioFinal = New System.Windows.Forms.TextBox()
        Me.chkAsignarDescuento = New System.Windows.Forms.CheckBox()
        Me.chkHastaAgotarExistencias = New System.Windows.Forms.CheckBox()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.dtpHAEDesde = New System.Windows.Forms.DateTimePicker()
        Me.lblHasta = New System.Windows.Forms.Label()
        Me.dtpHAEHasta = New System.Windows.Forms.DateTimePicker()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProducto
        '
        Me.lblProducto.AutoSize = True
        Me.lblProducto.Location = New System.Drawing.Point(10, 12)
        Me.lblProducto.Name = "lblProducto"
        Me.lblProducto.TabIndex = 0
        Me.lblProducto.Text = "Producto"
        '
        'txtProducto
        '
        Me.txtProducto.ReadOnly = True
        Me.txtProducto.TabStop = False
        Me.txtProducto.Location = New System.Drawing.Point(110, 9)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(100, 20)
        Me.txtProducto.TabIndex = 1
        '
        'lblLista
        '
        Me.lblLista.AutoSize = True
        Me.lblLista.Location = New System.Drawing.Point(225, 12)
        Me.lblLista.Name = "lblLista"
        Me.lblLista.TabIndex = 2
        Me.lblLista.Text = "Lista de precios"
        '
        'txtListaDePrecios
        '
        Me.txtListaDePrecios.ReadOnly = True
        Me.txtListaDePrecios.TabStop = False
        Me.txtListaDePrecios.Location = New System.Drawing.Point(330, 9)
        Me.txtListaDePrecios.Name = "txtListaDePrecios"
        Me.txtListaDePrecios.Size = New System.Drawing.Size(100, 20)
        Me.txtListaDePrecios.TabIndex = 3
        '
        'lblPrecioDeVenta
        '
        Me.lblPrecioDeVenta.AutoSize = True
        Me.lblPrecioDeVenta.Location = New System.Drawing.Point(10, 43)
        Me.lblPrecioDeVenta.Name = "lblPrecioDeVenta"
        Me.lblPrecioDeVenta.TabIndex = 4
        Me.lblPrecioDeVenta.Text = "Precio de venta"
        '
        'txtPrecioDeVenta
        '
        Me.txtPrecioDeVenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecioDeVenta.Location = New System.Drawing.Point(110, 40)
        Me.txtPrecioDeVenta.Name = "txtPrecioDeVenta"
        Me.txtPrecioDeVenta.Size = New System.Drawing.Size(100, 20)
        Me.txtPrecioDeVenta.TabIndex = 5
        '
        'lblDescuento
        '
        Me.lblDescuento.AutoSize = True
        Me.lblDescuento.Location = New System.Drawing.Point(225, 43)
        Me.lblDescuento.Name = "lblDescuento"
        Me.lblDescuento.TabIndex = 6
        Me.lblDescuento.Text = "% de descuento"
        '
        'txtDescuento
        '
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDescuento.Location = New System.Drawing.Point(330, 40)
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 7
        '
        'chkGravaImpuestos
        '
        Me.chkGravaImpuestos.Location = New System.Drawing.Point(10, 69)
        Me.chkGravaImpuestos.Name = "chkGravaImpuestos"
        Me.chkGravaImpuestos.Size = New System.Drawing.Size(200, 20)
        Me.chkGravaImpuestos.TabIndex = 8
        Me.chkGravaImpuestos.Text = "Grava impuestos"
        '
        'btnDesglosarIVA
        '
        Me.btnDesglosarIVA.Enabled = False
        Me.btnDesglosarIVA.UseVisualStyleBackColor = True
        Me.btnDesglosarIVA.Location = New System.Drawing.Point(330, 67)
        Me.btnDesglosarIVA.Name = "btnDesglosarIVA"
        Me.btnDesglosarIVA.Size = New System.Drawing.Size(100, 23)
        Me.btnDesglosarIVA.TabIndex = 9
        Me.btnDesglosarIVA.Text = "Desglosar IVA"
        '
        'lblImpuestosRetenidos
        '
        Me.lblImpuestosRetenidos.AutoSize = True
        Me.lblImpuestosRetenidos.Location = New System.Drawing.Point(10, 98)
        Me.lblImpuestosRetenidos.Name = "lblImpuestosRetenidos"
        Me.lblImpuestosRetenidos.TabIndex = 10
        Me.lblImpuestosRetenidos.Text = "Imp. retenidos"
        '
        'txtImpuestosRetenidos
        '
        Me.txtImpuestosRetenidos.Enabled = False
        Me.txtImpuestosRetenidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImpuestosRetenidos.Location = New System.Drawing.Point(110, 95)
        Me.txtImpuestosRetenidos.Name = "txtImpuestosRetenidos"
        Me.txtImpuestosRetenidos.Size = New System.Drawing.Size(100, 20)
        Me.txtImpuestosRetenidos.TabIndex = 11
        '
        'lblImpuestosTrasladados
        '
        Me.lblImpuestosTrasladados.AutoSize = True
        Me.lblImpuestosTrasladados.Location = New System.Drawing.Point(225, 98)
        Me.lblImpuestosTrasladados.Name = "lblImpuestosTrasladados"
        Me.lblImpuestosTrasladados.TabIndex = 12
        Me.lblImpuestosTrasladados.Text = "Imp. trasladados"
        '
        'txtImpuestosTrasladados
        '
        Me.txtImpuestosTrasladados.Enabled = False
        Me.txtImpuestosTrasladados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtImpuestosTrasladados.Location = New System.Drawing.Point(330, 95)
        Me.txtImpuestosTrasladados.Name = "txtImpuestosTrasladados"
        Me.txtImpuestosTrasladados.Size = New System.Drawing.Size(100, 20)
        Me.txtImpuestosTrasladados.TabIndex = 13
        '
        'lblAportacionExcenta
        '
        Me.lblAportacionExcenta.AutoSize = True
        Me.lblAportacionExcenta.Location = New System.Drawing.Point(10, 128)
        Me.lblAportacionExcenta.Name = "lblAportacionExcenta"
        Me.lblAportacionExcenta.TabIndex = 14
        Me.lblAportacionExcenta.Text = "Aportación excenta"
        '
        'txtAportacionExcenta
        '
        Me.txtAportacionExcenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAportacionExcenta.Location = New System.Drawing.Point(110, 125)
        Me.txtAportacionExcenta.Name = "txtAportacionExcenta"
        Me.txtAportacionExcenta.Size = New System.Drawing.Size(100, 20)
        Me.txtAportacionExcenta.TabIndex = 15
        '
        'lblPrecioFinal
        '
        Me.lblPrecioFinal.AutoSize = True
        Me.lblPrecioFinal.Location = New System.Drawing.Point(225, 128)
        Me.lblPrecioFinal.Name = "lblPrecioFinal"
        Me.lblPrecioFinal.TabIndex = 16
        Me.lblPrecioFinal.Text = "Precio final"
        '
        'txtPrecioFinal
        '
        Me.txtPrecioFinal.ReadOnly = True
        Me.txtPrecioFinal.TabStop = False
        Me.txtPrecioFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecioFinal.Location = New System.Drawing.Point(330, 125)
        Me.txtPrecioFinal.Name = "txtPrecioFinal"
        Me.txtPrecioFinal.Size = New System.Drawing.Size(100, 20)
        Me.txtPrecioFinal.TabIndex = 17
        '
        'chkAsignarDescuento
        '
        Me.chkAsignarDescuento.Location = New System.Drawing.Point(10, 158)
        Me.chkAsignarDescuento.Name = "chkAsignarDescuento"
        Me.chkAsignarDescuento.Size = New System.Drawing.Size(200, 20)
        Me.chkAsignarDescuento.TabIndex = 18
        Me.chkAsignarDescuento.Text = "Asignar vigencia al descuento"
        '
        'chkHastaAgotarExistencias
        '
        Me.chkHastaAgotarExistencias.Enabled = False
        Me.chkHastaAgotarExistencias.Location = New System.Drawing.Point(225, 158)
        Me.chkHastaAgotarExistencias.Name = "chkHastaAgotarExistencias"
        Me.chkHastaAgotarExistencias.Size = New System.Drawing.Size(205, 20)
        Me.chkHastaAgotarExistencias.TabIndex = 19
        Me.chkHastaAgotarExistencias.Text = "Hasta agotar existencias"
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(10, 191)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.TabIndex = 20
        Me.lblDesde.Text = "Vigencia desde"
        '
        'dtpHAEDesde
        '
        Me.dtpHAEDesde.Enabled = False
        Me.dtpHAEDesde.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpHAEDesde.Location = New System.Drawing.Point(110, 188)
        Me.dtpHAEDesde.Name = "dtpHAEDesde"
        Me.dtpHAEDesde.Size = New System.Drawing.Size(100, 20)
        Me.dtpHAEDesde.TabIndex = 21
        '
        'lblHasta
        '
        Me.lblHasta.AutoSize = True
        Me.lblHasta.Location = New System.Drawing.Point(225, 191)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.TabIndex = 22
        Me.lblHasta.Text = "Vigencia hasta"
        '
        'dtpHAEHasta
        '
        Me.dtpHAEHasta.Enabled = False
        Me.dtpHAEHasta.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpHAEHasta.Location = New System.Drawing.Point(330, 188)
        Me.dtpHAEHasta.Name = "dtpHAEHasta"
        Me.dtpHAEHasta.Size = New System.Drawing.Size(100, 20)
        Me.dtpHAEHasta.TabIndex = 23
        '
        'btnAceptar
        '
        Me.btnAceptar.UseVisualStyleBackColor = True
        Me.btnAceptar.Location = New System.Drawing.Point(274, 224)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 28)
        Me.btnAceptar.TabIndex = 24
        Me.btnAceptar.Text = "Aceptar"
        '
        'btnSalir
        '
        Me.btnSalir.UseVisualStyleBackColor = True
        Me.btnSalir.Location = New System.Drawing.Point(355, 224)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 28)
        Me.btnSalir.TabIndex = 25
        Me.btnSalir.Text = "Salir"
        '
        'frmCapturaLDP
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnSalir
        Me.ClientSize = New System.Drawing.Size(442, 264)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.dtpHAEHasta)
        Me.Controls.Add(Me.lblHasta)
        Me.Controls.Add(Me.dtpHAEDesde)
        Me.Controls.Add(Me.lblDesde)
        Me.Controls.Add(Me.chkHastaAgotarExistencias)
        Me.Controls.Add(Me.chkAsignarDescuento)
        Me.Controls.Add(Me.txtPrecioFinal)
        Me.Controls.Add(Me.lblPrecioFinal)
        Me.Controls.Add(Me.txtAportacionExcenta)
        Me.Controls.Add(Me.lblAportacionExcenta)
        Me.Controls.Add(Me.txtImpuestosTrasladados)
        Me.Controls.Add(Me.lblImpuestosTrasladados)
        Me.Controls.Add(Me.txtImpuestosRetenidos)
        Me.Controls.Add(Me.lblImpuestosRetenidos)
        Me.Controls.Add(Me.btnDesglosarIVA)
        Me.Controls.Add(Me.chkGravaImpuestos)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.lblDescuento)
        Me.Controls.Add(Me.txtPrecioDeVenta)
        Me.Controls.Add(Me.lblPrecioDeVenta)
        Me.Controls.Add(Me.txtListaDePrecios)
        Me.Controls.Add(Me.lblLista)
        Me.Controls.Add(Me.txtProducto)
        Me.Controls.Add(Me.lblProducto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCapturaLDP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Precio del producto en la lista de precios"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProducto As System.Windows.Forms.Label
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents lblLista As System.Windows.Forms.Label
    Friend WithEvents txtListaDePrecios As System.Windows.Forms.TextBox
    Friend WithEvents lblPrecioDeVenta As System.Windows.Forms.Label
    Friend WithEvents txtPrecioDeVenta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescuento As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As System.Windows.Forms.TextBox
    Friend WithEvents chkGravaImpuestos As System.Windows.Forms.CheckBox
    Friend WithEvents btnDesglosarIVA As System.Windows.Forms.Button
    Friend WithEvents lblImpuestosRetenidos As System.Windows.Forms.Label
    Friend WithEvents txtImpuestosRetenidos As System.Windows.Forms.TextBox
    Friend WithEvents lblImpuestosTrasladados As System.Windows.Forms.Label
    Friend WithEvents txtImpuestosTrasladados As System.Windows.Forms.TextBox
    Friend WithEvents lblAportacionExcenta As System.Windows.Forms.Label
    Friend WithEvents txtAportacionExcenta As System.Windows.Forms.TextBox
    Friend WithEvents lblPrecioFinal As System.Windows.Forms.Label
    Friend WithEvents txtPrecioFinal As System.Windows.Forms.TextBox
    Friend WithEvents chkAsignarDescuento As System.Windows.Forms.CheckBox
    Friend WithEvents chkHastaAgotarExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents dtpHAEDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents dtpHAEHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
