<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucParametrosGenerales
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.tbNumero = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chbMargenDeUtilidad = New System.Windows.Forms.CheckBox()
        Me.chbSeleccionarAlmacen = New System.Windows.Forms.CheckBox()
        Me.gbCorreo = New System.Windows.Forms.GroupBox()
        Me.tbConfirmaPassword = New System.Windows.Forms.TextBox()
        Me.tbPasswordSMTP = New System.Windows.Forms.TextBox()
        Me.tbPuertoSMTP = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbUsuarioSMTP = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbServidorSMTP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btnProbarEnvioDeCorreo = New System.Windows.Forms.Button()
        Me.gbCorreo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbNumero
        '
        Me.tbNumero.Enabled = False
        Me.tbNumero.Location = New System.Drawing.Point(72, 6)
        Me.tbNumero.Name = "tbNumero"
        Me.tbNumero.ReadOnly = True
        Me.tbNumero.Size = New System.Drawing.Size(48, 20)
        Me.tbNumero.TabIndex = 1
        Me.tbNumero.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Numero"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Utilizar márgen de utilidad"
        '
        'chbMargenDeUtilidad
        '
        Me.chbMargenDeUtilidad.AutoSize = True
        Me.chbMargenDeUtilidad.Location = New System.Drawing.Point(136, 66)
        Me.chbMargenDeUtilidad.Name = "chbMargenDeUtilidad"
        Me.chbMargenDeUtilidad.Size = New System.Drawing.Size(40, 17)
        Me.chbMargenDeUtilidad.TabIndex = 3
        Me.chbMargenDeUtilidad.Text = "No"
        Me.chbMargenDeUtilidad.UseVisualStyleBackColor = True
        '
        'chbSeleccionarAlmacen
        '
        Me.chbSeleccionarAlmacen.AutoSize = True
        Me.chbSeleccionarAlmacen.Location = New System.Drawing.Point(357, 45)
        Me.chbSeleccionarAlmacen.Name = "chbSeleccionarAlmacen"
        Me.chbSeleccionarAlmacen.Size = New System.Drawing.Size(40, 17)
        Me.chbSeleccionarAlmacen.TabIndex = 5
        Me.chbSeleccionarAlmacen.Text = "No"
        Me.chbSeleccionarAlmacen.UseVisualStyleBackColor = True
        '
        'gbCorreo
        '
        Me.gbCorreo.Controls.Add(Me.btnProbarEnvioDeCorreo)
        Me.gbCorreo.Controls.Add(Me.tbConfirmaPassword)
        Me.gbCorreo.Controls.Add(Me.tbPasswordSMTP)
        Me.gbCorreo.Controls.Add(Me.tbPuertoSMTP)
        Me.gbCorreo.Controls.Add(Me.Label10)
        Me.gbCorreo.Controls.Add(Me.Label9)
        Me.gbCorreo.Controls.Add(Me.Label8)
        Me.gbCorreo.Controls.Add(Me.tbUsuarioSMTP)
        Me.gbCorreo.Controls.Add(Me.Label7)
        Me.gbCorreo.Controls.Add(Me.tbServidorSMTP)
        Me.gbCorreo.Controls.Add(Me.Label2)
        Me.gbCorreo.Location = New System.Drawing.Point(6, 101)
        Me.gbCorreo.Name = "gbCorreo"
        Me.gbCorreo.Size = New System.Drawing.Size(395, 153)
        Me.gbCorreo.TabIndex = 6
        Me.gbCorreo.TabStop = False
        Me.gbCorreo.Text = "Servidor de correo SMTP"
        '
        'tbConfirmaPassword
        '
        Me.tbConfirmaPassword.Location = New System.Drawing.Point(81, 97)
        Me.tbConfirmaPassword.Name = "tbConfirmaPassword"
        Me.tbConfirmaPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbConfirmaPassword.Size = New System.Drawing.Size(220, 20)
        Me.tbConfirmaPassword.TabIndex = 7
        '
        'tbPasswordSMTP
        '
        Me.tbPasswordSMTP.Location = New System.Drawing.Point(81, 71)
        Me.tbPasswordSMTP.Name = "tbPasswordSMTP"
        Me.tbPasswordSMTP.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPasswordSMTP.Size = New System.Drawing.Size(220, 20)
        Me.tbPasswordSMTP.TabIndex = 5
        '
        'tbPuertoSMTP
        '
        Me.tbPuertoSMTP.Location = New System.Drawing.Point(81, 123)
        Me.tbPuertoSMTP.Name = "tbPuertoSMTP"
        Me.tbPuertoSMTP.Size = New System.Drawing.Size(59, 20)
        Me.tbPuertoSMTP.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Puerto"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "C. Password"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Password"
        '
        'tbUsuarioSMTP
        '
        Me.tbUsuarioSMTP.Location = New System.Drawing.Point(81, 45)
        Me.tbUsuarioSMTP.Name = "tbUsuarioSMTP"
        Me.tbUsuarioSMTP.Size = New System.Drawing.Size(220, 20)
        Me.tbUsuarioSMTP.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Usuario"
        '
        'tbServidorSMTP
        '
        Me.tbServidorSMTP.Location = New System.Drawing.Point(81, 19)
        Me.tbServidorSMTP.Name = "tbServidorSMTP"
        Me.tbServidorSMTP.Size = New System.Drawing.Size(308, 20)
        Me.tbServidorSMTP.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Servidor"
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModificar.Location = New System.Drawing.Point(221, 258)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(62, 62)
        Me.btnModificar.TabIndex = 11
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(282, 258)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 40
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(343, 258)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 13
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 45)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(348, 13)
        Me.Label36.TabIndex = 59
        Me.Label36.Text = "Permitir seleccionar Almacén en los programas que muestren un combo?"
        '
        'btnProbarEnvioDeCorreo
        '
        Me.btnProbarEnvioDeCorreo.Location = New System.Drawing.Point(146, 122)
        Me.btnProbarEnvioDeCorreo.Name = "btnProbarEnvioDeCorreo"
        Me.btnProbarEnvioDeCorreo.Size = New System.Drawing.Size(155, 21)
        Me.btnProbarEnvioDeCorreo.TabIndex = 10
        Me.btnProbarEnvioDeCorreo.Text = "Probar envio de correo"
        Me.btnProbarEnvioDeCorreo.UseVisualStyleBackColor = True
        '
        'ucParametrosGenerales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.gbCorreo)
        Me.Controls.Add(Me.chbSeleccionarAlmacen)
        Me.Controls.Add(Me.chbMargenDeUtilidad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbNumero)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnModificar)
        Me.Name = "ucParametrosGenerales"
        Me.Size = New System.Drawing.Size(408, 323)
        Me.gbCorreo.ResumeLayout(False)
        Me.gbCorreo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chbMargenDeUtilidad As System.Windows.Forms.CheckBox
    Friend WithEvents chbSeleccionarAlmacen As System.Windows.Forms.CheckBox
    Friend WithEvents gbCorreo As System.Windows.Forms.GroupBox
    Friend WithEvents tbPuertoSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbUsuarioSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbServidorSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbConfirmaPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbPasswordSMTP As System.Windows.Forms.TextBox
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btnProbarEnvioDeCorreo As System.Windows.Forms.Button

End Class
