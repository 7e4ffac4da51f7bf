<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTiposDeMoneda
    Inherits System.Windows.Forms.UserControl

    'UserControl1 reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.tbNombre = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.tbMoneda = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbTipoDeCambio = New System.Windows.Forms.GroupBox
        Me.tbValorDeVenta = New System.Windows.Forms.TextBox
        Me.tbValorDeCompra = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.gbMonedasYBilletes = New System.Windows.Forms.GroupBox
        Me.tbMonedas10 = New System.Windows.Forms.TextBox
        Me.tbBilletes10 = New System.Windows.Forms.TextBox
        Me.tbMonedas9 = New System.Windows.Forms.TextBox
        Me.tbBilletes9 = New System.Windows.Forms.TextBox
        Me.tbMonedas8 = New System.Windows.Forms.TextBox
        Me.tbBilletes8 = New System.Windows.Forms.TextBox
        Me.tbMonedas7 = New System.Windows.Forms.TextBox
        Me.tbBilletes7 = New System.Windows.Forms.TextBox
        Me.tbMonedas6 = New System.Windows.Forms.TextBox
        Me.tbBilletes6 = New System.Windows.Forms.TextBox
        Me.tbMonedas5 = New System.Windows.Forms.TextBox
        Me.tbBilletes5 = New System.Windows.Forms.TextBox
        Me.tbMonedas4 = New System.Windows.Forms.TextBox
        Me.tbBilletes4 = New System.Windows.Forms.TextBox
        Me.tbMonedas3 = New System.Windows.Forms.TextBox
        Me.tbBilletes3 = New System.Windows.Forms.TextBox
        Me.tbMonedas2 = New System.Windows.Forms.TextBox
        Me.tbBilletes2 = New System.Windows.Forms.TextBox
        Me.tbMonedas1 = New System.Windows.Forms.TextBox
        Me.tbBilletes1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.chbValorSignificativo = New System.Windows.Forms.CheckBox
        Me.tbFechaDeActualizacion = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.tbUsuario = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.btnModificar = New System.Windows.Forms.Button
        Me.btnNuevo = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.gbTipoDeCambio.SuspendLayout()
        Me.gbMonedasYBilletes.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbNombre
        '
        Me.tbNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbNombre.Location = New System.Drawing.Point(90, 27)
        Me.tbNombre.Name = "tbNombre"
        Me.tbNombre.Size = New System.Drawing.Size(380, 20)
        Me.tbNombre.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Descripcion"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(139, 3)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(29, 20)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'tbMoneda
        '
        Me.tbMoneda.Location = New System.Drawing.Point(90, 3)
        Me.tbMoneda.Name = "tbMoneda"
        Me.tbMoneda.Size = New System.Drawing.Size(43, 20)
        Me.tbMoneda.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Moneda"
        '
        'gbTipoDeCambio
        '
        Me.gbTipoDeCambio.Controls.Add(Me.tbValorDeVenta)
        Me.gbTipoDeCambio.Controls.Add(Me.tbValorDeCompra)
        Me.gbTipoDeCambio.Controls.Add(Me.Label4)
        Me.gbTipoDeCambio.Controls.Add(Me.Label3)
        Me.gbTipoDeCambio.Location = New System.Drawing.Point(90, 53)
        Me.gbTipoDeCambio.Name = "gbTipoDeCambio"
        Me.gbTipoDeCambio.Size = New System.Drawing.Size(379, 69)
        Me.gbTipoDeCambio.TabIndex = 5
        Me.gbTipoDeCambio.TabStop = False
        Me.gbTipoDeCambio.Text = "Tipo de cambio"
        '
        'tbValorDeVenta
        '
        Me.tbValorDeVenta.Location = New System.Drawing.Point(273, 37)
        Me.tbValorDeVenta.Name = "tbValorDeVenta"
        Me.tbValorDeVenta.Size = New System.Drawing.Size(100, 20)
        Me.tbValorDeVenta.TabIndex = 3
        Me.tbValorDeVenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbValorDeCompra
        '
        Me.tbValorDeCompra.Location = New System.Drawing.Point(13, 37)
        Me.tbValorDeCompra.Name = "tbValorDeCompra"
        Me.tbValorDeCompra.Size = New System.Drawing.Size(100, 20)
        Me.tbValorDeCompra.TabIndex = 1
        Me.tbValorDeCompra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(270, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Venta"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Compra"
        '
        'gbMonedasYBilletes
        '
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas10)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes10)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas9)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes9)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas8)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes8)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas7)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes7)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas6)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes6)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas5)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes5)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas4)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes4)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas3)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes3)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas2)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes2)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbMonedas1)
        Me.gbMonedasYBilletes.Controls.Add(Me.tbBilletes1)
        Me.gbMonedasYBilletes.Controls.Add(Me.Label5)
        Me.gbMonedasYBilletes.Controls.Add(Me.Label6)
        Me.gbMonedasYBilletes.Location = New System.Drawing.Point(90, 128)
        Me.gbMonedasYBilletes.Name = "gbMonedasYBilletes"
        Me.gbMonedasYBilletes.Size = New System.Drawing.Size(379, 272)
        Me.gbMonedasYBilletes.TabIndex = 6
        Me.gbMonedasYBilletes.TabStop = False
        Me.gbMonedasYBilletes.Text = "Billetes y Monedas permitidas"
        '
        'tbMonedas10
        '
        Me.tbMonedas10.Location = New System.Drawing.Point(273, 246)
        Me.tbMonedas10.Name = "tbMonedas10"
        Me.tbMonedas10.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas10.TabIndex = 21
        Me.tbMonedas10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes10
        '
        Me.tbBilletes10.Location = New System.Drawing.Point(13, 246)
        Me.tbBilletes10.Name = "tbBilletes10"
        Me.tbBilletes10.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes10.TabIndex = 10
        Me.tbBilletes10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas9
        '
        Me.tbMonedas9.Location = New System.Drawing.Point(273, 223)
        Me.tbMonedas9.Name = "tbMonedas9"
        Me.tbMonedas9.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas9.TabIndex = 20
        Me.tbMonedas9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes9
        '
        Me.tbBilletes9.Location = New System.Drawing.Point(13, 223)
        Me.tbBilletes9.Name = "tbBilletes9"
        Me.tbBilletes9.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes9.TabIndex = 9
        Me.tbBilletes9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas8
        '
        Me.tbMonedas8.Location = New System.Drawing.Point(273, 200)
        Me.tbMonedas8.Name = "tbMonedas8"
        Me.tbMonedas8.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas8.TabIndex = 19
        Me.tbMonedas8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes8
        '
        Me.tbBilletes8.Location = New System.Drawing.Point(13, 200)
        Me.tbBilletes8.Name = "tbBilletes8"
        Me.tbBilletes8.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes8.TabIndex = 8
        Me.tbBilletes8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas7
        '
        Me.tbMonedas7.Location = New System.Drawing.Point(273, 177)
        Me.tbMonedas7.Name = "tbMonedas7"
        Me.tbMonedas7.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas7.TabIndex = 18
        Me.tbMonedas7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes7
        '
        Me.tbBilletes7.Location = New System.Drawing.Point(13, 177)
        Me.tbBilletes7.Name = "tbBilletes7"
        Me.tbBilletes7.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes7.TabIndex = 7
        Me.tbBilletes7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas6
        '
        Me.tbMonedas6.Location = New System.Drawing.Point(273, 154)
        Me.tbMonedas6.Name = "tbMonedas6"
        Me.tbMonedas6.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas6.TabIndex = 17
        Me.tbMonedas6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes6
        '
        Me.tbBilletes6.Location = New System.Drawing.Point(13, 154)
        Me.tbBilletes6.Name = "tbBilletes6"
        Me.tbBilletes6.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes6.TabIndex = 6
        Me.tbBilletes6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas5
        '
        Me.tbMonedas5.Location = New System.Drawing.Point(273, 131)
        Me.tbMonedas5.Name = "tbMonedas5"
        Me.tbMonedas5.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas5.TabIndex = 16
        Me.tbMonedas5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes5
        '
        Me.tbBilletes5.Location = New System.Drawing.Point(13, 131)
        Me.tbBilletes5.Name = "tbBilletes5"
        Me.tbBilletes5.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes5.TabIndex = 5
        Me.tbBilletes5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas4
        '
        Me.tbMonedas4.Location = New System.Drawing.Point(273, 108)
        Me.tbMonedas4.Name = "tbMonedas4"
        Me.tbMonedas4.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas4.TabIndex = 15
        Me.tbMonedas4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes4
        '
        Me.tbBilletes4.Location = New System.Drawing.Point(13, 108)
        Me.tbBilletes4.Name = "tbBilletes4"
        Me.tbBilletes4.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes4.TabIndex = 4
        Me.tbBilletes4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas3
        '
        Me.tbMonedas3.Location = New System.Drawing.Point(273, 85)
        Me.tbMonedas3.Name = "tbMonedas3"
        Me.tbMonedas3.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas3.TabIndex = 14
        Me.tbMonedas3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes3
        '
        Me.tbBilletes3.Location = New System.Drawing.Point(13, 85)
        Me.tbBilletes3.Name = "tbBilletes3"
        Me.tbBilletes3.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes3.TabIndex = 3
        Me.tbBilletes3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas2
        '
        Me.tbMonedas2.Location = New System.Drawing.Point(273, 62)
        Me.tbMonedas2.Name = "tbMonedas2"
        Me.tbMonedas2.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas2.TabIndex = 13
        Me.tbMonedas2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes2
        '
        Me.tbBilletes2.Location = New System.Drawing.Point(13, 62)
        Me.tbBilletes2.Name = "tbBilletes2"
        Me.tbBilletes2.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes2.TabIndex = 2
        Me.tbBilletes2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMonedas1
        '
        Me.tbMonedas1.Location = New System.Drawing.Point(273, 39)
        Me.tbMonedas1.Name = "tbMonedas1"
        Me.tbMonedas1.Size = New System.Drawing.Size(100, 20)
        Me.tbMonedas1.TabIndex = 12
        Me.tbMonedas1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBilletes1
        '
        Me.tbBilletes1.Location = New System.Drawing.Point(13, 39)
        Me.tbBilletes1.Name = "tbBilletes1"
        Me.tbBilletes1.Size = New System.Drawing.Size(100, 20)
        Me.tbBilletes1.TabIndex = 1
        Me.tbBilletes1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(270, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Monedas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Billetes"
        '
        'chbValorSignificativo
        '
        Me.chbValorSignificativo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chbValorSignificativo.Location = New System.Drawing.Point(90, 406)
        Me.chbValorSignificativo.Name = "chbValorSignificativo"
        Me.chbValorSignificativo.Size = New System.Drawing.Size(380, 22)
        Me.chbValorSignificativo.TabIndex = 7
        Me.chbValorSignificativo.Text = "Valor significativo"
        Me.chbValorSignificativo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chbValorSignificativo.UseVisualStyleBackColor = True
        '
        'tbFechaDeActualizacion
        '
        Me.tbFechaDeActualizacion.Location = New System.Drawing.Point(349, 447)
        Me.tbFechaDeActualizacion.Name = "tbFechaDeActualizacion"
        Me.tbFechaDeActualizacion.ReadOnly = True
        Me.tbFechaDeActualizacion.Size = New System.Drawing.Size(123, 20)
        Me.tbFechaDeActualizacion.TabIndex = 11
        Me.tbFechaDeActualizacion.TabStop = False
        Me.tbFechaDeActualizacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(346, 431)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(117, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Fecha de actualizacion"
        '
        'tbUsuario
        '
        Me.tbUsuario.Location = New System.Drawing.Point(90, 447)
        Me.tbUsuario.Name = "tbUsuario"
        Me.tbUsuario.ReadOnly = True
        Me.tbUsuario.Size = New System.Drawing.Size(123, 20)
        Me.tbUsuario.TabIndex = 9
        Me.tbUsuario.TabStop = False
        Me.tbUsuario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(87, 431)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Usuario"
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Location = New System.Drawing.Point(346, 470)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
        Me.btnBorrar.TabIndex = 13
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModificar.Location = New System.Drawing.Point(285, 470)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(62, 62)
        Me.btnModificar.TabIndex = 12
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevo.Location = New System.Drawing.Point(285, 470)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
        Me.btnNuevo.TabIndex = 45
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(346, 470)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 46
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(407, 470)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 14
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ucTiposDeMoneda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.tbFechaDeActualizacion)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.tbUsuario)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.chbValorSignificativo)
        Me.Controls.Add(Me.gbMonedasYBilletes)
        Me.Controls.Add(Me.gbTipoDeCambio)
        Me.Controls.Add(Me.tbNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.tbMoneda)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucTiposDeMoneda"
        Me.Size = New System.Drawing.Size(472, 535)
        Me.gbTipoDeCambio.ResumeLayout(False)
        Me.gbTipoDeCambio.PerformLayout()
        Me.gbMonedasYBilletes.ResumeLayout(False)
        Me.gbMonedasYBilletes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents tbMoneda As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbTipoDeCambio As System.Windows.Forms.GroupBox
    Friend WithEvents tbValorDeVenta As System.Windows.Forms.TextBox
    Friend WithEvents tbValorDeCompra As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbMonedasYBilletes As System.Windows.Forms.GroupBox
    Friend WithEvents tbMonedas10 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes10 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas9 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes9 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas8 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes8 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas7 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes7 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas6 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes6 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas5 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes5 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas4 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes4 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas3 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes3 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas2 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes2 As System.Windows.Forms.TextBox
    Friend WithEvents tbMonedas1 As System.Windows.Forms.TextBox
    Friend WithEvents tbBilletes1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chbValorSignificativo As System.Windows.Forms.CheckBox
    Friend WithEvents tbFechaDeActualizacion As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

End Class
