<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConsultaInformacion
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMovil = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.txtPaginaWeb = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTelefono1 = New System.Windows.Forms.TextBox()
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
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTelefono2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Proveedor"
        '
        'txtMovil
        '
        Me.txtMovil.Location = New System.Drawing.Point(68, 262)
        Me.txtMovil.MaxLength = 15
        Me.txtMovil.Name = "txtMovil"
        Me.txtMovil.ReadOnly = True
        Me.txtMovil.Size = New System.Drawing.Size(135, 20)
        Me.txtMovil.TabIndex = 73
        Me.txtMovil.TabStop = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 265)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "Móvil"
        '
        'txtEstado
        '
        Me.txtEstado.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEstado.Location = New System.Drawing.Point(68, 215)
        Me.txtEstado.MaxLength = 40
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.ReadOnly = True
        Me.txtEstado.Size = New System.Drawing.Size(242, 20)
        Me.txtEstado.TabIndex = 65
        Me.txtEstado.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 218)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "Estado"
        '
        'txtProveedor
        '
        Me.txtProveedor.Location = New System.Drawing.Point(68, 3)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.ReadOnly = True
        Me.txtProveedor.Size = New System.Drawing.Size(84, 20)
        Me.txtProveedor.TabIndex = 41
        Me.txtProveedor.TabStop = False
        '
        'txtEMail
        '
        Me.txtEMail.Location = New System.Drawing.Point(84, 309)
        Me.txtEMail.MaxLength = 150
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.ReadOnly = True
        Me.txtEMail.Size = New System.Drawing.Size(471, 20)
        Me.txtEMail.TabIndex = 77
        Me.txtEMail.TabStop = False
        '
        'txtPaginaWeb
        '
        Me.txtPaginaWeb.Location = New System.Drawing.Point(84, 288)
        Me.txtPaginaWeb.MaxLength = 150
        Me.txtPaginaWeb.Name = "txtPaginaWeb"
        Me.txtPaginaWeb.ReadOnly = True
        Me.txtPaginaWeb.Size = New System.Drawing.Size(471, 20)
        Me.txtPaginaWeb.TabIndex = 75
        Me.txtPaginaWeb.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 291)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "Pagina WEB"
        '
        'txtTelefono1
        '
        Me.txtTelefono1.Location = New System.Drawing.Point(177, 236)
        Me.txtTelefono1.MaxLength = 15
        Me.txtTelefono1.Name = "txtTelefono1"
        Me.txtTelefono1.ReadOnly = True
        Me.txtTelefono1.Size = New System.Drawing.Size(135, 20)
        Me.txtTelefono1.TabIndex = 71
        Me.txtTelefono1.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(119, 239)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 70
        Me.Label14.Text = "Telefono1"
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(68, 236)
        Me.txtCodigoPostal.MaxLength = 5
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.ReadOnly = True
        Me.txtCodigoPostal.Size = New System.Drawing.Size(46, 20)
        Me.txtCodigoPostal.TabIndex = 69
        Me.txtCodigoPostal.TabStop = False
        Me.txtCodigoPostal.Text = "00000"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 239)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 68
        Me.Label13.Text = "C.P"
        '
        'txtPais
        '
        Me.txtPais.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPais.Location = New System.Drawing.Point(362, 215)
        Me.txtPais.MaxLength = 60
        Me.txtPais.Name = "txtPais"
        Me.txtPais.ReadOnly = True
        Me.txtPais.Size = New System.Drawing.Size(193, 20)
        Me.txtPais.TabIndex = 67
        Me.txtPais.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(325, 218)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Pais"
        '
        'txtMunicipio
        '
        Me.txtMunicipio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMunicipio.Location = New System.Drawing.Point(68, 194)
        Me.txtMunicipio.MaxLength = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.ReadOnly = True
        Me.txtMunicipio.Size = New System.Drawing.Size(487, 20)
        Me.txtMunicipio.TabIndex = 63
        Me.txtMunicipio.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 197)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "Municipio"
        '
        'txtReferencia
        '
        Me.txtReferencia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtReferencia.Location = New System.Drawing.Point(68, 172)
        Me.txtReferencia.MaxLength = 254
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.ReadOnly = True
        Me.txtReferencia.Size = New System.Drawing.Size(487, 20)
        Me.txtReferencia.TabIndex = 61
        Me.txtReferencia.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 175)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Referencia"
        '
        'txtLocalidad
        '
        Me.txtLocalidad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLocalidad.Location = New System.Drawing.Point(68, 151)
        Me.txtLocalidad.MaxLength = 254
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.ReadOnly = True
        Me.txtLocalidad.Size = New System.Drawing.Size(487, 20)
        Me.txtLocalidad.TabIndex = 59
        Me.txtLocalidad.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 154)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Localidad"
        '
        'txtColonia
        '
        Me.txtColonia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColonia.Location = New System.Drawing.Point(68, 130)
        Me.txtColonia.MaxLength = 254
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.ReadOnly = True
        Me.txtColonia.Size = New System.Drawing.Size(487, 20)
        Me.txtColonia.TabIndex = 57
        Me.txtColonia.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Colonia"
        '
        'txtNoInterior
        '
        Me.txtNoInterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoInterior.Location = New System.Drawing.Point(226, 109)
        Me.txtNoInterior.MaxLength = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.ReadOnly = True
        Me.txtNoInterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoInterior.TabIndex = 55
        Me.txtNoInterior.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(168, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "No. Int."
        '
        'txtNoExterior
        '
        Me.txtNoExterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoExterior.Location = New System.Drawing.Point(68, 109)
        Me.txtNoExterior.MaxLength = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.ReadOnly = True
        Me.txtNoExterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoExterior.TabIndex = 53
        Me.txtNoExterior.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "No. Ext."
        '
        'txtCalle
        '
        Me.txtCalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCalle.Location = New System.Drawing.Point(68, 88)
        Me.txtCalle.MaxLength = 254
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.ReadOnly = True
        Me.txtCalle.Size = New System.Drawing.Size(487, 20)
        Me.txtCalle.TabIndex = 51
        Me.txtCalle.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Calle"
        '
        'txtRFC
        '
        Me.txtRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFC.Location = New System.Drawing.Point(193, 3)
        Me.txtRFC.MaxLength = 15
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.ReadOnly = True
        Me.txtRFC.Size = New System.Drawing.Size(119, 20)
        Me.txtRFC.TabIndex = 40
        Me.txtRFC.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(154, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "R.F.C."
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(68, 50)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(487, 20)
        Me.txtNombre.TabIndex = 46
        Me.txtNombre.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Nombre"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEmpresa.Location = New System.Drawing.Point(68, 29)
        Me.txtEmpresa.MaxLength = 254
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.ReadOnly = True
        Me.txtEmpresa.Size = New System.Drawing.Size(487, 20)
        Me.txtEmpresa.TabIndex = 78
        Me.txtEmpresa.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 79
        Me.Label4.Text = "Empresa"
        '
        'TextBox1
        '
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(68, 45)
        Me.TextBox1.MaxLength = 254
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(487, 20)
        Me.TextBox1.TabIndex = 78
        Me.TextBox1.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 312)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 76
        Me.Label17.Text = "e-Mail"
        '
        'txtTelefono2
        '
        Me.txtTelefono2.Location = New System.Drawing.Point(420, 236)
        Me.txtTelefono2.MaxLength = 15
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.ReadOnly = True
        Me.txtTelefono2.Size = New System.Drawing.Size(135, 20)
        Me.txtTelefono2.TabIndex = 81
        Me.txtTelefono2.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(362, 239)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 13)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "Telefono2"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(420, 262)
        Me.txtFax.MaxLength = 15
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = True
        Me.txtFax.Size = New System.Drawing.Size(135, 20)
        Me.txtFax.TabIndex = 83
        Me.txtFax.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(362, 265)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 13)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "Fax"
        '
        'ucConsultaInformacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtTelefono2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMovil)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.txtEMail)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPaginaWeb)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtTelefono1)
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
        Me.Size = New System.Drawing.Size(560, 338)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents txtMovil As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents txtEstado As Windows.Forms.TextBox
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents txtProveedor As Windows.Forms.TextBox
    Friend WithEvents txtEMail As Windows.Forms.TextBox
    Friend WithEvents txtPaginaWeb As Windows.Forms.TextBox
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents txtTelefono1 As Windows.Forms.TextBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents txtCodigoPostal As Windows.Forms.TextBox
    Friend WithEvents Label13 As Windows.Forms.Label
    Friend WithEvents txtPais As Windows.Forms.TextBox
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents txtMunicipio As Windows.Forms.TextBox
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents txtReferencia As Windows.Forms.TextBox
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents txtLocalidad As Windows.Forms.TextBox
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents txtColonia As Windows.Forms.TextBox
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents txtNoInterior As Windows.Forms.TextBox
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents txtNoExterior As Windows.Forms.TextBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents txtCalle As Windows.Forms.TextBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents txtRFC As Windows.Forms.TextBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtNombre As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents txtEmpresa As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents txtTelefono2 As Windows.Forms.TextBox
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents txtFax As Windows.Forms.TextBox
    Friend WithEvents Label18 As Windows.Forms.Label
End Class
