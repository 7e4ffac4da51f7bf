<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConsultaInformacion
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
        Me.txtPuntosAcumulados = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDisponible = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLimiteDeCredito = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMovil = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtEMail2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEMail1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCodigoPostal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtLocalidad = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtColonia = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNoInterior = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNoExterior = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCalle = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRFC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRegimenFiscal = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtClaveRegimenFiscal = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtPuntosAcumulados
        '
        Me.txtPuntosAcumulados.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuntosAcumulados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntosAcumulados.Location = New System.Drawing.Point(429, 48)
        Me.txtPuntosAcumulados.MaxLength = 15
        Me.txtPuntosAcumulados.Name = "txtPuntosAcumulados"
        Me.txtPuntosAcumulados.ReadOnly = True
        Me.txtPuntosAcumulados.Size = New System.Drawing.Size(119, 20)
        Me.txtPuntosAcumulados.TabIndex = 127
        Me.txtPuntosAcumulados.TabStop = False
        Me.txtPuntosAcumulados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(310, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(117, 13)
        Me.Label19.TabIndex = 126
        Me.Label19.Text = "Puntos acumulados"
        '
        'txtDisponible
        '
        Me.txtDisponible.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDisponible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisponible.Location = New System.Drawing.Point(429, 27)
        Me.txtDisponible.MaxLength = 15
        Me.txtDisponible.Name = "txtDisponible"
        Me.txtDisponible.ReadOnly = True
        Me.txtDisponible.Size = New System.Drawing.Size(119, 20)
        Me.txtDisponible.TabIndex = 125
        Me.txtDisponible.TabStop = False
        Me.txtDisponible.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(361, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 13)
        Me.Label18.TabIndex = 124
        Me.Label18.Text = "Disponible"
        '
        'txtLimiteDeCredito
        '
        Me.txtLimiteDeCredito.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLimiteDeCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimiteDeCredito.Location = New System.Drawing.Point(429, 6)
        Me.txtLimiteDeCredito.MaxLength = 15
        Me.txtLimiteDeCredito.Name = "txtLimiteDeCredito"
        Me.txtLimiteDeCredito.ReadOnly = True
        Me.txtLimiteDeCredito.Size = New System.Drawing.Size(119, 20)
        Me.txtLimiteDeCredito.TabIndex = 123
        Me.txtLimiteDeCredito.TabStop = False
        Me.txtLimiteDeCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(326, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 13)
        Me.Label15.TabIndex = 122
        Me.Label15.Text = "Limite de crédito"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Empresa"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEmpresa.Location = New System.Drawing.Point(61, 96)
        Me.txtEmpresa.MaxLength = 254
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.ReadOnly = True
        Me.txtEmpresa.Size = New System.Drawing.Size(487, 20)
        Me.txtEmpresa.TabIndex = 120
        Me.txtEmpresa.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Cliente"
        '
        'txtMovil
        '
        Me.txtMovil.Location = New System.Drawing.Point(355, 265)
        Me.txtMovil.MaxLength = 15
        Me.txtMovil.Name = "txtMovil"
        Me.txtMovil.ReadOnly = True
        Me.txtMovil.Size = New System.Drawing.Size(193, 20)
        Me.txtMovil.TabIndex = 115
        Me.txtMovil.TabStop = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(318, 268)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 114
        Me.Label25.Text = "Móvil"
        '
        'txtEstado
        '
        Me.txtEstado.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEstado.Location = New System.Drawing.Point(61, 244)
        Me.txtEstado.MaxLength = 40
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.ReadOnly = True
        Me.txtEstado.Size = New System.Drawing.Size(242, 20)
        Me.txtEstado.TabIndex = 107
        Me.txtEstado.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(3, 247)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 106
        Me.Label24.Text = "Estado"
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(61, 6)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(84, 20)
        Me.txtCliente.TabIndex = 89
        Me.txtCliente.TabStop = False
        '
        'txtEMail2
        '
        Me.txtEMail2.Location = New System.Drawing.Point(61, 307)
        Me.txtEMail2.MaxLength = 150
        Me.txtEMail2.Name = "txtEMail2"
        Me.txtEMail2.ReadOnly = True
        Me.txtEMail2.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail2.TabIndex = 119
        Me.txtEMail2.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 310)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 118
        Me.Label17.Text = "e-mail"
        '
        'txtEMail1
        '
        Me.txtEMail1.Location = New System.Drawing.Point(61, 286)
        Me.txtEMail1.MaxLength = 150
        Me.txtEMail1.Name = "txtEMail1"
        Me.txtEMail1.ReadOnly = True
        Me.txtEMail1.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail1.TabIndex = 117
        Me.txtEMail1.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 289)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 116
        Me.Label16.Text = "e-mail"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(168, 265)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.ReadOnly = True
        Me.txtTelefono.Size = New System.Drawing.Size(135, 20)
        Me.txtTelefono.TabIndex = 113
        Me.txtTelefono.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(113, 268)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 112
        Me.Label14.Text = "Telefono"
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(61, 265)
        Me.txtCodigoPostal.MaxLength = 5
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.ReadOnly = True
        Me.txtCodigoPostal.Size = New System.Drawing.Size(46, 20)
        Me.txtCodigoPostal.TabIndex = 111
        Me.txtCodigoPostal.TabStop = False
        Me.txtCodigoPostal.Text = "00000"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 268)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 110
        Me.Label13.Text = "C.P"
        '
        'txtPais
        '
        Me.txtPais.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPais.Location = New System.Drawing.Point(355, 244)
        Me.txtPais.MaxLength = 60
        Me.txtPais.Name = "txtPais"
        Me.txtPais.ReadOnly = True
        Me.txtPais.Size = New System.Drawing.Size(193, 20)
        Me.txtPais.TabIndex = 109
        Me.txtPais.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(318, 247)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 108
        Me.Label12.Text = "Pais"
        '
        'txtMunicipio
        '
        Me.txtMunicipio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMunicipio.Location = New System.Drawing.Point(61, 223)
        Me.txtMunicipio.MaxLength = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.ReadOnly = True
        Me.txtMunicipio.Size = New System.Drawing.Size(487, 20)
        Me.txtMunicipio.TabIndex = 105
        Me.txtMunicipio.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 226)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Municipio"
        '
        'txtReferencia
        '
        Me.txtReferencia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtReferencia.Location = New System.Drawing.Point(61, 201)
        Me.txtReferencia.MaxLength = 254
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.ReadOnly = True
        Me.txtReferencia.Size = New System.Drawing.Size(487, 20)
        Me.txtReferencia.TabIndex = 103
        Me.txtReferencia.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 204)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "Referencia"
        '
        'txtLocalidad
        '
        Me.txtLocalidad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLocalidad.Location = New System.Drawing.Point(61, 180)
        Me.txtLocalidad.MaxLength = 254
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.ReadOnly = True
        Me.txtLocalidad.Size = New System.Drawing.Size(487, 20)
        Me.txtLocalidad.TabIndex = 101
        Me.txtLocalidad.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 183)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 100
        Me.Label9.Text = "Localidad"
        '
        'txtColonia
        '
        Me.txtColonia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColonia.Location = New System.Drawing.Point(61, 159)
        Me.txtColonia.MaxLength = 254
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.ReadOnly = True
        Me.txtColonia.Size = New System.Drawing.Size(487, 20)
        Me.txtColonia.TabIndex = 99
        Me.txtColonia.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 98
        Me.Label8.Text = "Colonia"
        '
        'txtNoInterior
        '
        Me.txtNoInterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoInterior.Location = New System.Drawing.Point(219, 138)
        Me.txtNoInterior.MaxLength = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.ReadOnly = True
        Me.txtNoInterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoInterior.TabIndex = 97
        Me.txtNoInterior.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(161, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "No. Int."
        '
        'txtNoExterior
        '
        Me.txtNoExterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoExterior.Location = New System.Drawing.Point(61, 138)
        Me.txtNoExterior.MaxLength = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.ReadOnly = True
        Me.txtNoExterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoExterior.TabIndex = 95
        Me.txtNoExterior.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "No. Ext."
        '
        'txtCalle
        '
        Me.txtCalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCalle.Location = New System.Drawing.Point(61, 117)
        Me.txtCalle.MaxLength = 254
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.ReadOnly = True
        Me.txtCalle.Size = New System.Drawing.Size(487, 20)
        Me.txtCalle.TabIndex = 93
        Me.txtCalle.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Calle"
        '
        'txtRFC
        '
        Me.txtRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFC.Location = New System.Drawing.Point(186, 6)
        Me.txtRFC.MaxLength = 15
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.ReadOnly = True
        Me.txtRFC.Size = New System.Drawing.Size(119, 20)
        Me.txtRFC.TabIndex = 88
        Me.txtRFC.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(147, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "R.F.C."
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(61, 75)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(487, 20)
        Me.txtNombre.TabIndex = 91
        Me.txtNombre.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Nombre"
        '
        'txtRegimenFiscal
        '
        Me.txtRegimenFiscal.Location = New System.Drawing.Point(113, 333)
        Me.txtRegimenFiscal.MaxLength = 150
        Me.txtRegimenFiscal.Name = "txtRegimenFiscal"
        Me.txtRegimenFiscal.ReadOnly = True
        Me.txtRegimenFiscal.Size = New System.Drawing.Size(435, 20)
        Me.txtRegimenFiscal.TabIndex = 129
        Me.txtRegimenFiscal.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 336)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 128
        Me.Label20.Text = "Regimen"
        '
        'txtClaveRegimenFiscal
        '
        Me.txtClaveRegimenFiscal.Location = New System.Drawing.Point(61, 333)
        Me.txtClaveRegimenFiscal.MaxLength = 5
        Me.txtClaveRegimenFiscal.Name = "txtClaveRegimenFiscal"
        Me.txtClaveRegimenFiscal.ReadOnly = True
        Me.txtClaveRegimenFiscal.Size = New System.Drawing.Size(46, 20)
        Me.txtClaveRegimenFiscal.TabIndex = 130
        Me.txtClaveRegimenFiscal.TabStop = False
        '
        'ucConsultaInformacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtClaveRegimenFiscal)
        Me.Controls.Add(Me.txtRegimenFiscal)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtPuntosAcumulados)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtDisponible)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtLimiteDeCredito)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMovil)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtEMail2)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtEMail1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtCodigoPostal)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPais)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtMunicipio)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtLocalidad)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtColonia)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNoInterior)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtNoExterior)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCalle)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtRFC)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Name = "ucConsultaInformacion"
        Me.Size = New System.Drawing.Size(552, 355)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPuntosAcumulados As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDisponible As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtLimiteDeCredito As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMovil As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtEMail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtEMail1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPais As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtColonia As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNoInterior As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNoExterior As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCalle As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRFC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRegimenFiscal As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtClaveRegimenFiscal As System.Windows.Forms.TextBox

End Class
