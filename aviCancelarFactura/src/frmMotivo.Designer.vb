<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotivo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMotivo))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboClaveCancelacion = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUUIDSustitucion = New System.Windows.Forms.TextBox
        Me.btnAgregarUUID = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblContador = New System.Windows.Forms.Label
        Me.txtMotivo = New System.Windows.Forms.TextBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.txtSalir = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clave SAT"
        '
        'cboClaveCancelacion
        '
        Me.cboClaveCancelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClaveCancelacion.FormattingEnabled = True
        Me.cboClaveCancelacion.Location = New System.Drawing.Point(120, 8)
        Me.cboClaveCancelacion.Name = "cboClaveCancelacion"
        Me.cboClaveCancelacion.Size = New System.Drawing.Size(351, 21)
        Me.cboClaveCancelacion.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "UUID que sustituye"
        '
        'txtUUIDSustitucion
        '
        Me.txtUUIDSustitucion.Location = New System.Drawing.Point(120, 37)
        Me.txtUUIDSustitucion.Name = "txtUUIDSustitucion"
        Me.txtUUIDSustitucion.ReadOnly = True
        Me.txtUUIDSustitucion.Size = New System.Drawing.Size(317, 20)
        Me.txtUUIDSustitucion.TabIndex = 3
        Me.txtUUIDSustitucion.TabStop = False
        '
        'btnAgregarUUID
        '
        Me.btnAgregarUUID.Enabled = False
        Me.btnAgregarUUID.Location = New System.Drawing.Point(443, 35)
        Me.btnAgregarUUID.Name = "btnAgregarUUID"
        Me.btnAgregarUUID.Size = New System.Drawing.Size(28, 24)
        Me.btnAgregarUUID.TabIndex = 4
        Me.btnAgregarUUID.Text = "+"
        Me.btnAgregarUUID.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Motivo"
        '
        'lblContador
        '
        Me.lblContador.AutoSize = True
        Me.lblContador.Location = New System.Drawing.Point(216, 68)
        Me.lblContador.Name = "lblContador"
        Me.lblContador.Size = New System.Drawing.Size(42, 13)
        Me.lblContador.TabIndex = 6
        Me.lblContador.Text = "(0/150)"
        '
        'txtMotivo
        '
        Me.txtMotivo.Location = New System.Drawing.Point(5, 86)
        Me.txtMotivo.MaxLength = 150
        Me.txtMotivo.Multiline = True
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(466, 81)
        Me.txtMotivo.TabIndex = 7
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(388, 174)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(83, 61)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtSalir
        '
        Me.txtSalir.Location = New System.Drawing.Point(13, 190)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.Size = New System.Drawing.Size(25, 20)
        Me.txtSalir.TabIndex = 9
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'frmMotivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 240)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.lblContador)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAgregarUUID)
        Me.Controls.Add(Me.txtUUIDSustitucion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboClaveCancelacion)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMotivo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Motivo de cancelacion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboClaveCancelacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUUIDSustitucion As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregarUUID As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblContador As System.Windows.Forms.Label
    Friend WithEvents txtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtSalir As System.Windows.Forms.TextBox
End Class
