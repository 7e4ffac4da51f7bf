Partial Class ucPaginaWeb
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tcPaginaWeb As System.Windows.Forms.TabControl
    Friend WithEvents tpProductosEspeciales As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tpFlexSlider As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chbMostrarImagenes As System.Windows.Forms.CheckBox
    Friend WithEvents pbImagenWeb As System.Windows.Forms.PictureBox
    Friend WithEvents btnQuitarImagenWeb As System.Windows.Forms.Button
    Friend WithEvents btnImagenDeArchivoWeb As System.Windows.Forms.Button
    Friend WithEvents lvImagenes As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProducto4 As System.Windows.Forms.Button
    Friend WithEvents lblPrecio4 As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion4 As System.Windows.Forms.Label
    Friend WithEvents lblProducto4 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProducto2 As System.Windows.Forms.Button
    Friend WithEvents lblPrecio2 As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion2 As System.Windows.Forms.Label
    Friend WithEvents lblProducto2 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProducto3 As System.Windows.Forms.Button
    Friend WithEvents lblPrecio3 As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion3 As System.Windows.Forms.Label
    Friend WithEvents lblProducto3 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProducto1 As System.Windows.Forms.Button
    Friend WithEvents lblPrecio1 As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion1 As System.Windows.Forms.Label
    Friend WithEvents lblProducto1 As System.Windows.Forms.Label
    Friend WithEvents tpLogotipo As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pbLogotipo As System.Windows.Forms.PictureBox
    Friend WithEvents btnQuitarLogotipo As System.Windows.Forms.Button
    Friend WithEvents btnAgregarLogotipo As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chbEliminar4 As System.Windows.Forms.CheckBox
    Friend WithEvents chbEliminar2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbEliminar3 As System.Windows.Forms.CheckBox
    Friend WithEvents chbEliminar1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbMostrarLogotipo As System.Windows.Forms.CheckBox
    Friend WithEvents ilImagenes As System.Windows.Forms.ImageList
    Friend WithEvents chbLogotipoModificado As System.Windows.Forms.CheckBox
    Friend WithEvents chbPEModificados As System.Windows.Forms.CheckBox
    Friend WithEvents chbImagenesModificadas As System.Windows.Forms.CheckBox
    Friend WithEvents tpAvisoDePrivacidad As System.Windows.Forms.TabPage
    Friend WithEvents chbAvisoModificado As System.Windows.Forms.CheckBox
    Friend WithEvents tpContactoYPDP As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tcPaginaWeb = New System.Windows.Forms.TabControl()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.tpLogotipo = New System.Windows.Forms.TabPage()
        Me.tpProductosEspeciales = New System.Windows.Forms.TabPage()
        Me.tpFlexSlider = New System.Windows.Forms.TabPage()
        Me.tpQSyOportunidades = New System.Windows.Forms.TabPage()
        Me.tpNuestraHistoria = New System.Windows.Forms.TabPage()
        Me.tpAvisoDePrivacidad = New System.Windows.Forms.TabPage()
        Me.tpContactoYPDP = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chbMostrarLogotipo = New System.Windows.Forms.CheckBox()
        Me.pbLogotipo = New System.Windows.Forms.PictureBox()
        Me.btnAgregarLogotipo = New System.Windows.Forms.Button()
        Me.btnQuitarLogotipo = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.chbLogotipoModificado = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarProducto1 = New System.Windows.Forms.Button()
        Me.lblProducto1 = New System.Windows.Forms.Label()
        Me.lblDescripcion1 = New System.Windows.Forms.Label()
        Me.lblPrecio1 = New System.Windows.Forms.Label()
        Me.chbEliminar1 = New System.Windows.Forms.CheckBox()
        Me.btnBuscarProducto2 = New System.Windows.Forms.Button()
        Me.lblProducto2 = New System.Windows.Forms.Label()
        Me.lblDescripcion2 = New System.Windows.Forms.Label()
        Me.lblPrecio2 = New System.Windows.Forms.Label()
        Me.chbEliminar2 = New System.Windows.Forms.CheckBox()
        Me.btnBuscarProducto3 = New System.Windows.Forms.Button()
        Me.lblProducto3 = New System.Windows.Forms.Label()
        Me.lblDescripcion3 = New System.Windows.Forms.Label()
        Me.lblPrecio3 = New System.Windows.Forms.Label()
        Me.chbEliminar3 = New System.Windows.Forms.CheckBox()
        Me.btnBuscarProducto4 = New System.Windows.Forms.Button()
        Me.lblProducto4 = New System.Windows.Forms.Label()
        Me.lblDescripcion4 = New System.Windows.Forms.Label()
        Me.lblPrecio4 = New System.Windows.Forms.Label()
        Me.chbEliminar4 = New System.Windows.Forms.CheckBox()
        Me.chbPEModificados = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chbMostrarImagenes = New System.Windows.Forms.CheckBox()
        Me.lvImagenes = New System.Windows.Forms.ListView()
        Me.pbImagenWeb = New System.Windows.Forms.PictureBox()
        Me.btnImagenDeArchivoWeb = New System.Windows.Forms.Button()
        Me.btnQuitarImagenWeb = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.chbImagenesModificadas = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chbQSyO = New System.Windows.Forms.CheckBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtQuienesSomos1 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos2 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos3 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos4 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos5 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos6 = New System.Windows.Forms.TextBox()
        Me.txtQuienesSomos7 = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtOportunidades1 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades2 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades3 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades4 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades5 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades6 = New System.Windows.Forms.TextBox()
        Me.txtOportunidades7 = New System.Windows.Forms.TextBox()
        Me.dgvOportunidades = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAgregarO = New System.Windows.Forms.Button()
        Me.btnEditarO = New System.Windows.Forms.Button()
        Me.btnBorrarO = New System.Windows.Forms.Button()
        Me.dgvNuestraHistoria = New System.Windows.Forms.DataGridView()
        Me.dgvNHId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNHAño = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvNHLogros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAgregarNH = New System.Windows.Forms.Button()
        Me.btnEditarNH = New System.Windows.Forms.Button()
        Me.btnBorrarNH = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chbNuestraHistoria = New System.Windows.Forms.CheckBox()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.chbAvisoModificado = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtADP1 = New System.Windows.Forms.TextBox()
        Me.txtADP2 = New System.Windows.Forms.TextBox()
        Me.txtADP3 = New System.Windows.Forms.TextBox()
        Me.txtADP4 = New System.Windows.Forms.TextBox()
        Me.txtADP5 = New System.Windows.Forms.TextBox()
        Me.txtADP6 = New System.Windows.Forms.TextBox()
        Me.txtADP7 = New System.Windows.Forms.TextBox()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDPR1 = New System.Windows.Forms.TextBox()
        Me.txtDPR2 = New System.Windows.Forms.TextBox()
        Me.txtDPR3 = New System.Windows.Forms.TextBox()
        Me.txtDPR4 = New System.Windows.Forms.TextBox()
        Me.txtDPR5 = New System.Windows.Forms.TextBox()
        Me.txtDPR6 = New System.Windows.Forms.TextBox()
        Me.txtDPR7 = New System.Windows.Forms.TextBox()
        Me.dgvDPR = New System.Windows.Forms.DataGridView()
        Me.dgvDPRId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDPRDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAgregarDPR = New System.Windows.Forms.Button()
        Me.btnEditarDPR = New System.Windows.Forms.Button()
        Me.btnBorrarDPR = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtARCO1 = New System.Windows.Forms.TextBox()
        Me.txtARCO2 = New System.Windows.Forms.TextBox()
        Me.txtARCO3 = New System.Windows.Forms.TextBox()
        Me.txtARCO4 = New System.Windows.Forms.TextBox()
        Me.txtARCO5 = New System.Windows.Forms.TextBox()
        Me.txtARCO6 = New System.Windows.Forms.TextBox()
        Me.txtARCO7 = New System.Windows.Forms.TextBox()
        Me.dgvARCO = New System.Windows.Forms.DataGridView()
        Me.dgvARCOId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvARCODescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAgregarARCO = New System.Windows.Forms.Button()
        Me.btnEditarARCO = New System.Windows.Forms.Button()
        Me.btnBorrarARCO = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDomicilio = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtColonia = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCodigoDePais = New System.Windows.Forms.TextBox()
        Me.txtWhatsApp = New System.Windows.Forms.TextBox()
        Me.txtTelefono1 = New System.Windows.Forms.TextBox()
        Me.txtTelefono2 = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtFacebook = New System.Windows.Forms.TextBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtTwitter = New System.Windows.Forms.TextBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtGooglePlus = New System.Windows.Forms.TextBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtCorreo = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtUbicacionGoogleMaps = New System.Windows.Forms.TextBox()
        Me.chbContactoYPDP = New System.Windows.Forms.CheckBox()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.ilImagenes = New System.Windows.Forms.ImageList(Me.components)
        Me.tcPaginaWeb.SuspendLayout()
        Me.tpLogotipo.SuspendLayout()
        Me.tpProductosEspeciales.SuspendLayout()
        Me.tpFlexSlider.SuspendLayout()
        Me.tpQSyOportunidades.SuspendLayout()
        Me.tpNuestraHistoria.SuspendLayout()
        Me.tpAvisoDePrivacidad.SuspendLayout()
        Me.tpContactoYPDP.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.pbLogotipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbImagenWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvOportunidades, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvNuestraHistoria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvARCO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.tcPaginaWeb.Controls.Add(Me.tpLogotipo)
        Me.tcPaginaWeb.Controls.Add(Me.tpProductosEspeciales)
        Me.tcPaginaWeb.Controls.Add(Me.tpFlexSlider)
        Me.tcPaginaWeb.Controls.Add(Me.tpQSyOportunidades)
        Me.tcPaginaWeb.Controls.Add(Me.tpNuestraHistoria)
        Me.tcPaginaWeb.Controls.Add(Me.tpAvisoDePrivacidad)
        Me.tcPaginaWeb.Controls.Add(Me.tpContactoYPDP)
        Me.tcPaginaWeb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcPaginaWeb.Location = New System.Drawing.Point(3, 3)
        Me.tcPaginaWeb.Name = "tcPaginaWeb"
        Me.tcPaginaWeb.Size = New System.Drawing.Size(1074, 640)
        Me.tcPaginaWeb.TabIndex = 0
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(880, 650)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(90, 30)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "Aceptar"
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(980, 650)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(90, 30)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancelar"
        Me.tpLogotipo.Controls.Add(Me.Label4)
        Me.tpLogotipo.Controls.Add(Me.chbMostrarLogotipo)
        Me.tpLogotipo.Controls.Add(Me.pbLogotipo)
        Me.tpLogotipo.Controls.Add(Me.btnAgregarLogotipo)
        Me.tpLogotipo.Controls.Add(Me.btnQuitarLogotipo)
        Me.tpLogotipo.Controls.Add(Me.GroupBox2)
        Me.tpLogotipo.Controls.Add(Me.chbLogotipoModificado)
        Me.tpLogotipo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLogotipo.Location = New System.Drawing.Point(4, 22)
        Me.tpLogotipo.Name = "tpLogotipo"
        Me.tpLogotipo.Size = New System.Drawing.Size(1066, 614)
        Me.tpLogotipo.TabIndex = 0
        Me.tpLogotipo.Text = "Logotipo"
        Me.tpProductosEspeciales.Controls.Add(Me.Panel3)
        Me.tpProductosEspeciales.Controls.Add(Me.Panel4)
        Me.tpProductosEspeciales.Controls.Add(Me.GroupBox1)
        Me.tpProductosEspeciales.Controls.Add(Me.GroupBox3)
        Me.tpProductosEspeciales.Controls.Add(Me.chbPEModificados)
        Me.tpProductosEspeciales.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProductosEspeciales.Location = New System.Drawing.Point(4, 22)
        Me.tpProductosEspeciales.Name = "tpProductosEspeciales"
        Me.tpProductosEspeciales.Size = New System.Drawing.Size(1066, 614)
        Me.tpProductosEspeciales.TabIndex = 1
        Me.tpProductosEspeciales.Text = "Productos especiales"
        Me.tpFlexSlider.Controls.Add(Me.Label1)
        Me.tpFlexSlider.Controls.Add(Me.chbMostrarImagenes)
        Me.tpFlexSlider.Controls.Add(Me.lvImagenes)
        Me.tpFlexSlider.Controls.Add(Me.pbImagenWeb)
        Me.tpFlexSlider.Controls.Add(Me.btnImagenDeArchivoWeb)
        Me.tpFlexSlider.Controls.Add(Me.btnQuitarImagenWeb)
        Me.tpFlexSlider.Controls.Add(Me.PictureBox2)
        Me.tpFlexSlider.Controls.Add(Me.chbImagenesModificadas)
        Me.tpFlexSlider.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFlexSlider.Location = New System.Drawing.Point(4, 22)
        Me.tpFlexSlider.Name = "tpFlexSlider"
        Me.tpFlexSlider.Size = New System.Drawing.Size(1066, 614)
        Me.tpFlexSlider.TabIndex = 2
        Me.tpFlexSlider.Text = "Imágenes (FlexSlider)"
        Me.tpQSyOportunidades.Controls.Add(Me.SplitContainer1)
        Me.tpQSyOportunidades.Controls.Add(Me.Panel1)
        Me.tpQSyOportunidades.Padding = New System.Windows.Forms.Padding(3)
        Me.tpQSyOportunidades.Location = New System.Drawing.Point(4, 22)
        Me.tpQSyOportunidades.Name = "tpQSyOportunidades"
        Me.tpQSyOportunidades.Size = New System.Drawing.Size(1066, 614)
        Me.tpQSyOportunidades.TabIndex = 3
        Me.tpQSyOportunidades.Text = "Quiénes somos y oportunidades"
        Me.tpNuestraHistoria.Controls.Add(Me.dgvNuestraHistoria)
        Me.tpNuestraHistoria.Controls.Add(Me.btnAgregarNH)
        Me.tpNuestraHistoria.Controls.Add(Me.btnEditarNH)
        Me.tpNuestraHistoria.Controls.Add(Me.btnBorrarNH)
        Me.tpNuestraHistoria.Controls.Add(Me.Panel2)
        Me.tpNuestraHistoria.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNuestraHistoria.Location = New System.Drawing.Point(4, 22)
        Me.tpNuestraHistoria.Name = "tpNuestraHistoria"
        Me.tpNuestraHistoria.Size = New System.Drawing.Size(1066, 614)
        Me.tpNuestraHistoria.TabIndex = 4
        Me.tpNuestraHistoria.Text = "Nuestra historia"
        Me.tpAvisoDePrivacidad.Controls.Add(Me.SplitContainer5)
        Me.tpAvisoDePrivacidad.Controls.Add(Me.chbAvisoModificado)
        Me.tpAvisoDePrivacidad.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAvisoDePrivacidad.Location = New System.Drawing.Point(4, 22)
        Me.tpAvisoDePrivacidad.Name = "tpAvisoDePrivacidad"
        Me.tpAvisoDePrivacidad.Size = New System.Drawing.Size(1066, 614)
        Me.tpAvisoDePrivacidad.TabIndex = 5
        Me.tpAvisoDePrivacidad.Text = "Aviso de privacidad"
        Me.tpContactoYPDP.Controls.Add(Me.GroupBox4)
        Me.tpContactoYPDP.Controls.Add(Me.GroupBox5)
        Me.tpContactoYPDP.Controls.Add(Me.GroupBox6)
        Me.tpContactoYPDP.Controls.Add(Me.GroupBox7)
        Me.tpContactoYPDP.Controls.Add(Me.chbContactoYPDP)
        Me.tpContactoYPDP.Padding = New System.Windows.Forms.Padding(3)
        Me.tpContactoYPDP.Location = New System.Drawing.Point(4, 22)
        Me.tpContactoYPDP.Name = "tpContactoYPDP"
        Me.tpContactoYPDP.Size = New System.Drawing.Size(1066, 614)
        Me.tpContactoYPDP.TabIndex = 6
        Me.tpContactoYPDP.Text = "Contacto y pie de página"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Logotipo de la página (imagen JPG)"
        Me.chbMostrarLogotipo.AutoSize = True
        Me.chbMostrarLogotipo.Checked = True
        Me.chbMostrarLogotipo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbMostrarLogotipo.Location = New System.Drawing.Point(10, 35)
        Me.chbMostrarLogotipo.Name = "chbMostrarLogotipo"
        Me.chbMostrarLogotipo.TabIndex = 1
        Me.chbMostrarLogotipo.Text = "Mostrar logotipo"
        Me.pbLogotipo.TabStop = False
        Me.pbLogotipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbLogotipo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLogotipo.Location = New System.Drawing.Point(10, 60)
        Me.pbLogotipo.Name = "pbLogotipo"
        Me.pbLogotipo.Size = New System.Drawing.Size(400, 160)
        Me.pbLogotipo.TabIndex = 2
        Me.btnAgregarLogotipo.Location = New System.Drawing.Point(420, 60)
        Me.btnAgregarLogotipo.Name = "btnAgregarLogotipo"
        Me.btnAgregarLogotipo.Size = New System.Drawing.Size(170, 32)
        Me.btnAgregarLogotipo.TabIndex = 3
        Me.btnAgregarLogotipo.Text = "Agregar logotipo de archivo"
        Me.btnQuitarLogotipo.Location = New System.Drawing.Point(420, 96)
        Me.btnQuitarLogotipo.Name = "btnQuitarLogotipo"
        Me.btnQuitarLogotipo.Size = New System.Drawing.Size(170, 32)
        Me.btnQuitarLogotipo.TabIndex = 4
        Me.btnQuitarLogotipo.Text = "Quitar logotipo"
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 230)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(580, 75)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.Text = "Publicación"
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(10, 22)
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "El logotipo se envía al servidor de la página como logotipo.jpg al pulsar Aceptar."
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(10, 46)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Mientras se envía, una copia queda en la carpeta local imagenes."
        Me.chbLogotipoModificado.AutoSize = True
        Me.chbLogotipoModificado.Location = New System.Drawing.Point(10, 315)
        Me.chbLogotipoModificado.Name = "chbLogotipoModificado"
        Me.chbLogotipoModificado.TabIndex = 6
        Me.chbLogotipoModificado.Text = "Publicar el logotipo"
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1060, 30)
        Me.Panel3.TabIndex = 0
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Productos que la página muestra como especiales (precio de la lista base)"
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label25)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Location = New System.Drawing.Point(0, 32)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1060, 22)
        Me.Panel4.TabIndex = 1
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Producto"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(245, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Descripción"
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(645, 3)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Precio"
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(785, 3)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Eliminar"
        Me.GroupBox1.Controls.Add(Me.btnBuscarProducto1)
        Me.GroupBox1.Controls.Add(Me.lblProducto1)
        Me.GroupBox1.Controls.Add(Me.lblDescripcion1)
        Me.GroupBox1.Controls.Add(Me.lblPrecio1)
        Me.GroupBox1.Controls.Add(Me.chbEliminar1)
        Me.GroupBox1.Controls.Add(Me.btnBuscarProducto2)
        Me.GroupBox1.Controls.Add(Me.lblProducto2)
        Me.GroupBox1.Controls.Add(Me.lblDescripcion2)
        Me.GroupBox1.Controls.Add(Me.lblPrecio2)
        Me.GroupBox1.Controls.Add(Me.chbEliminar2)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(880, 95)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.Text = "Productos 1 y 2"
        Me.GroupBox3.Controls.Add(Me.btnBuscarProducto3)
        Me.GroupBox3.Controls.Add(Me.lblProducto3)
        Me.GroupBox3.Controls.Add(Me.lblDescripcion3)
        Me.GroupBox3.Controls.Add(Me.lblPrecio3)
        Me.GroupBox3.Controls.Add(Me.chbEliminar3)
        Me.GroupBox3.Controls.Add(Me.btnBuscarProducto4)
        Me.GroupBox3.Controls.Add(Me.lblProducto4)
        Me.GroupBox3.Controls.Add(Me.lblDescripcion4)
        Me.GroupBox3.Controls.Add(Me.lblPrecio4)
        Me.GroupBox3.Controls.Add(Me.chbEliminar4)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 155)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(880, 95)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.Text = "Productos 3 y 4"
        Me.btnBuscarProducto1.Location = New System.Drawing.Point(10, 22)
        Me.btnBuscarProducto1.Name = "btnBuscarProducto1"
        Me.btnBuscarProducto1.Size = New System.Drawing.Size(30, 25)
        Me.btnBuscarProducto1.TabIndex = 0
        Me.btnBuscarProducto1.Text = "..."
        Me.lblProducto1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProducto1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProducto1.Location = New System.Drawing.Point(45, 22)
        Me.lblProducto1.Name = "lblProducto1"
        Me.lblProducto1.Size = New System.Drawing.Size(180, 25)
        Me.lblProducto1.TabIndex = 1
        Me.lblDescripcion1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcion1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripcion1.Location = New System.Drawing.Point(235, 22)
        Me.lblDescripcion1.Name = "lblDescripcion1"
        Me.lblDescripcion1.Size = New System.Drawing.Size(390, 25)
        Me.lblDescripcion1.TabIndex = 2
        Me.lblPrecio1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrecio1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPrecio1.Location = New System.Drawing.Point(635, 22)
        Me.lblPrecio1.Name = "lblPrecio1"
        Me.lblPrecio1.Size = New System.Drawing.Size(130, 25)
        Me.lblPrecio1.TabIndex = 3
        Me.chbEliminar1.AutoSize = True
        Me.chbEliminar1.Location = New System.Drawing.Point(790, 27)
        Me.chbEliminar1.Name = "chbEliminar1"
        Me.chbEliminar1.TabIndex = 4
        Me.chbEliminar1.Text = ""
        Me.btnBuscarProducto2.Location = New System.Drawing.Point(10, 57)
        Me.btnBuscarProducto2.Name = "btnBuscarProducto2"
        Me.btnBuscarProducto2.Size = New System.Drawing.Size(30, 25)
        Me.btnBuscarProducto2.TabIndex = 5
        Me.btnBuscarProducto2.Text = "..."
        Me.lblProducto2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProducto2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProducto2.Location = New System.Drawing.Point(45, 57)
        Me.lblProducto2.Name = "lblProducto2"
        Me.lblProducto2.Size = New System.Drawing.Size(180, 25)
        Me.lblProducto2.TabIndex = 6
        Me.lblDescripcion2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcion2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripcion2.Location = New System.Drawing.Point(235, 57)
        Me.lblDescripcion2.Name = "lblDescripcion2"
        Me.lblDescripcion2.Size = New System.Drawing.Size(390, 25)
        Me.lblDescripcion2.TabIndex = 7
        Me.lblPrecio2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrecio2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPrecio2.Location = New System.Drawing.Point(635, 57)
        Me.lblPrecio2.Name = "lblPrecio2"
        Me.lblPrecio2.Size = New System.Drawing.Size(130, 25)
        Me.lblPrecio2.TabIndex = 8
        Me.chbEliminar2.AutoSize = True
        Me.chbEliminar2.Location = New System.Drawing.Point(790, 62)
        Me.chbEliminar2.Name = "chbEliminar2"
        Me.chbEliminar2.TabIndex = 9
        Me.chbEliminar2.Text = ""
        Me.btnBuscarProducto3.Location = New System.Drawing.Point(10, 22)
        Me.btnBuscarProducto3.Name = "btnBuscarProducto3"
        Me.btnBuscarProducto3.Size = New System.Drawing.Size(30, 25)
        Me.btnBuscarProducto3.TabIndex = 0
        Me.btnBuscarProducto3.Text = "..."
        Me.lblProducto3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProducto3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProducto3.Location = New System.Drawing.Point(45, 22)
        Me.lblProducto3.Name = "lblProducto3"
        Me.lblProducto3.Size = New System.Drawing.Size(180, 25)
        Me.lblProducto3.TabIndex = 1
        Me.lblDescripcion3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcion3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripcion3.Location = New System.Drawing.Point(235, 22)
        Me.lblDescripcion3.Name = "lblDescripcion3"
        Me.lblDescripcion3.Size = New System.Drawing.Size(390, 25)
        Me.lblDescripcion3.TabIndex = 2
        Me.lblPrecio3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrecio3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPrecio3.Location = New System.Drawing.Point(635, 22)
        Me.lblPrecio3.Name = "lblPrecio3"
        Me.lblPrecio3.Size = New System.Drawing.Size(130, 25)
        Me.lblPrecio3.TabIndex = 3
        Me.chbEliminar3.AutoSize = True
        Me.chbEliminar3.Location = New System.Drawing.Point(790, 27)
        Me.chbEliminar3.Name = "chbEliminar3"
        Me.chbEliminar3.TabIndex = 4
        Me.chbEliminar3.Text = ""
        Me.btnBuscarProducto4.Location = New System.Drawing.Point(10, 57)
        Me.btnBuscarProducto4.Name = "btnBuscarProducto4"
        Me.btnBuscarProducto4.Size = New System.Drawing.Size(30, 25)
        Me.btnBuscarProducto4.TabIndex = 5
        Me.btnBuscarProducto4.Text = "..."
        Me.lblProducto4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProducto4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProducto4.Location = New System.Drawing.Point(45, 57)
        Me.lblProducto4.Name = "lblProducto4"
        Me.lblProducto4.Size = New System.Drawing.Size(180, 25)
        Me.lblProducto4.TabIndex = 6
        Me.lblDescripcion4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcion4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripcion4.Location = New System.Drawing.Point(235, 57)
        Me.lblDescripcion4.Name = "lblDescripcion4"
        Me.lblDescripcion4.Size = New System.Drawing.Size(390, 25)
        Me.lblDescripcion4.TabIndex = 7
        Me.lblPrecio4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrecio4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPrecio4.Location = New System.Drawing.Point(635, 57)
        Me.lblPrecio4.Name = "lblPrecio4"
        Me.lblPrecio4.Size = New System.Drawing.Size(130, 25)
        Me.lblPrecio4.TabIndex = 8
        Me.chbEliminar4.AutoSize = True
        Me.chbEliminar4.Location = New System.Drawing.Point(790, 62)
        Me.chbEliminar4.Name = "chbEliminar4"
        Me.chbEliminar4.TabIndex = 9
        Me.chbEliminar4.Text = ""
        Me.chbPEModificados.AutoSize = True
        Me.chbPEModificados.Location = New System.Drawing.Point(10, 260)
        Me.chbPEModificados.Name = "chbPEModificados"
        Me.chbPEModificados.TabIndex = 4
        Me.chbPEModificados.Text = "Publicar los productos especiales"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Imágenes del carrusel de la página (hasta cuatro, JPG)"
        Me.chbMostrarImagenes.AutoSize = True
        Me.chbMostrarImagenes.Checked = True
        Me.chbMostrarImagenes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbMostrarImagenes.Location = New System.Drawing.Point(6, 35)
        Me.chbMostrarImagenes.Name = "chbMostrarImagenes"
        Me.chbMostrarImagenes.TabIndex = 1
        Me.chbMostrarImagenes.Text = "Mostrar imágenes"
        Me.lvImagenes.HideSelection = False
        Me.lvImagenes.MultiSelect = False
        Me.lvImagenes.LargeImageList = Me.ilImagenes
        Me.lvImagenes.UseCompatibleStateImageBehavior = False
        Me.lvImagenes.Location = New System.Drawing.Point(6, 60)
        Me.lvImagenes.Name = "lvImagenes"
        Me.lvImagenes.Size = New System.Drawing.Size(101, 300)
        Me.lvImagenes.TabIndex = 2
        Me.pbImagenWeb.TabStop = False
        Me.pbImagenWeb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbImagenWeb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbImagenWeb.Location = New System.Drawing.Point(110, 60)
        Me.pbImagenWeb.Name = "pbImagenWeb"
        Me.pbImagenWeb.Size = New System.Drawing.Size(300, 300)
        Me.pbImagenWeb.TabIndex = 3
        Me.btnImagenDeArchivoWeb.Location = New System.Drawing.Point(413, 60)
        Me.btnImagenDeArchivoWeb.Name = "btnImagenDeArchivoWeb"
        Me.btnImagenDeArchivoWeb.Size = New System.Drawing.Size(170, 32)
        Me.btnImagenDeArchivoWeb.TabIndex = 4
        Me.btnImagenDeArchivoWeb.Text = "Agregar imagen de archivo"
        Me.btnQuitarImagenWeb.Location = New System.Drawing.Point(413, 96)
        Me.btnQuitarImagenWeb.Name = "btnQuitarImagenWeb"
        Me.btnQuitarImagenWeb.Size = New System.Drawing.Size(170, 32)
        Me.btnQuitarImagenWeb.TabIndex = 5
        Me.btnQuitarImagenWeb.Text = "Quitar imagen"
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.Location = New System.Drawing.Point(438, 257)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 103)
        Me.PictureBox2.TabIndex = 6
        Me.chbImagenesModificadas.AutoSize = True
        Me.chbImagenesModificadas.Location = New System.Drawing.Point(6, 370)
        Me.chbImagenesModificadas.Name = "chbImagenesModificadas"
        Me.chbImagenesModificadas.TabIndex = 7
        Me.chbImagenesModificadas.Text = "Publicar las imágenes"
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel9)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(1060, 578)
        Me.SplitContainer1.SplitterDistance = 520
        Me.SplitContainer1.TabIndex = 0
        Me.Panel1.Controls.Add(Me.chbQSyO)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1060, 30)
        Me.Panel1.TabIndex = 1
        Me.chbQSyO.AutoSize = True
        Me.chbQSyO.Location = New System.Drawing.Point(8, 6)
        Me.chbQSyO.Name = "chbQSyO"
        Me.chbQSyO.TabIndex = 0
        Me.chbQSyO.Text = "Publicar quiénes somos y oportunidades"
        Me.Panel8.Controls.Add(Me.Label9)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos1)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos2)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos3)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos4)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos5)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos6)
        Me.Panel8.Controls.Add(Me.txtQuienesSomos7)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.AutoScroll = True
        Me.Panel8.Name = "Panel8"
        Me.Panel8.TabIndex = 0
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Quiénes somos"
        Me.txtQuienesSomos1.Multiline = True
        Me.txtQuienesSomos1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos1.Location = New System.Drawing.Point(6, 26)
        Me.txtQuienesSomos1.Name = "txtQuienesSomos1"
        Me.txtQuienesSomos1.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos1.TabIndex = 1
        Me.txtQuienesSomos2.Multiline = True
        Me.txtQuienesSomos2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos2.Location = New System.Drawing.Point(6, 102)
        Me.txtQuienesSomos2.Name = "txtQuienesSomos2"
        Me.txtQuienesSomos2.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos2.TabIndex = 2
        Me.txtQuienesSomos3.Multiline = True
        Me.txtQuienesSomos3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos3.Location = New System.Drawing.Point(6, 178)
        Me.txtQuienesSomos3.Name = "txtQuienesSomos3"
        Me.txtQuienesSomos3.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos3.TabIndex = 3
        Me.txtQuienesSomos4.Multiline = True
        Me.txtQuienesSomos4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos4.Location = New System.Drawing.Point(6, 254)
        Me.txtQuienesSomos4.Name = "txtQuienesSomos4"
        Me.txtQuienesSomos4.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos4.TabIndex = 4
        Me.txtQuienesSomos5.Multiline = True
        Me.txtQuienesSomos5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos5.Location = New System.Drawing.Point(6, 330)
        Me.txtQuienesSomos5.Name = "txtQuienesSomos5"
        Me.txtQuienesSomos5.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos5.TabIndex = 5
        Me.txtQuienesSomos6.Multiline = True
        Me.txtQuienesSomos6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos6.Location = New System.Drawing.Point(6, 406)
        Me.txtQuienesSomos6.Name = "txtQuienesSomos6"
        Me.txtQuienesSomos6.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos6.TabIndex = 6
        Me.txtQuienesSomos7.Multiline = True
        Me.txtQuienesSomos7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuienesSomos7.Location = New System.Drawing.Point(6, 482)
        Me.txtQuienesSomos7.Name = "txtQuienesSomos7"
        Me.txtQuienesSomos7.Size = New System.Drawing.Size(500, 70)
        Me.txtQuienesSomos7.TabIndex = 7
        Me.Panel9.Controls.Add(Me.Label12)
        Me.Panel9.Controls.Add(Me.txtOportunidades1)
        Me.Panel9.Controls.Add(Me.txtOportunidades2)
        Me.Panel9.Controls.Add(Me.txtOportunidades3)
        Me.Panel9.Controls.Add(Me.txtOportunidades4)
        Me.Panel9.Controls.Add(Me.txtOportunidades5)
        Me.Panel9.Controls.Add(Me.txtOportunidades6)
        Me.Panel9.Controls.Add(Me.txtOportunidades7)
        Me.Panel9.Controls.Add(Me.dgvOportunidades)
        Me.Panel9.Controls.Add(Me.btnAgregarO)
        Me.Panel9.Controls.Add(Me.btnEditarO)
        Me.Panel9.Controls.Add(Me.btnBorrarO)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.AutoScroll = True
        Me.Panel9.Name = "Panel9"
        Me.Panel9.TabIndex = 0
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Oportunidades"
        Me.txtOportunidades1.Multiline = True
        Me.txtOportunidades1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades1.Location = New System.Drawing.Point(6, 26)
        Me.txtOportunidades1.Name = "txtOportunidades1"
        Me.txtOportunidades1.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades1.TabIndex = 1
        Me.txtOportunidades2.Multiline = True
        Me.txtOportunidades2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades2.Location = New System.Drawing.Point(6, 74)
        Me.txtOportunidades2.Name = "txtOportunidades2"
        Me.txtOportunidades2.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades2.TabIndex = 2
        Me.txtOportunidades3.Multiline = True
        Me.txtOportunidades3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades3.Location = New System.Drawing.Point(6, 122)
        Me.txtOportunidades3.Name = "txtOportunidades3"
        Me.txtOportunidades3.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades3.TabIndex = 3
        Me.txtOportunidades4.Multiline = True
        Me.txtOportunidades4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades4.Location = New System.Drawing.Point(6, 170)
        Me.txtOportunidades4.Name = "txtOportunidades4"
        Me.txtOportunidades4.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades4.TabIndex = 4
        Me.txtOportunidades5.Multiline = True
        Me.txtOportunidades5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades5.Location = New System.Drawing.Point(6, 218)
        Me.txtOportunidades5.Name = "txtOportunidades5"
        Me.txtOportunidades5.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades5.TabIndex = 5
        Me.txtOportunidades6.Multiline = True
        Me.txtOportunidades6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades6.Location = New System.Drawing.Point(6, 266)
        Me.txtOportunidades6.Name = "txtOportunidades6"
        Me.txtOportunidades6.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades6.TabIndex = 6
        Me.txtOportunidades7.Multiline = True
        Me.txtOportunidades7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOportunidades7.Location = New System.Drawing.Point(6, 314)
        Me.txtOportunidades7.Name = "txtOportunidades7"
        Me.txtOportunidades7.Size = New System.Drawing.Size(520, 44)
        Me.txtOportunidades7.TabIndex = 7
        Me.dgvOportunidades.AllowUserToAddRows = False
        Me.dgvOportunidades.AllowUserToDeleteRows = False
        Me.dgvOportunidades.AllowUserToResizeRows = False
        Me.dgvOportunidades.MultiSelect = False
        Me.dgvOportunidades.RowHeadersVisible = False
        Me.dgvOportunidades.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOportunidades.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.dgvOportunidades.Location = New System.Drawing.Point(6, 368)
        Me.dgvOportunidades.Name = "dgvOportunidades"
        Me.dgvOportunidades.Size = New System.Drawing.Size(420, 190)
        Me.dgvOportunidades.TabIndex = 8
        Me.DataGridViewTextBoxColumn1.HeaderText = "Id"
        Me.DataGridViewTextBoxColumn1.Width = 40
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Descripción"
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.btnAgregarO.Location = New System.Drawing.Point(432, 368)
        Me.btnAgregarO.Name = "btnAgregarO"
        Me.btnAgregarO.Size = New System.Drawing.Size(90, 28)
        Me.btnAgregarO.TabIndex = 9
        Me.btnAgregarO.Text = "Agregar"
        Me.btnEditarO.Location = New System.Drawing.Point(432, 400)
        Me.btnEditarO.Name = "btnEditarO"
        Me.btnEditarO.Size = New System.Drawing.Size(90, 28)
        Me.btnEditarO.TabIndex = 10
        Me.btnEditarO.Text = "Editar"
        Me.btnBorrarO.Location = New System.Drawing.Point(432, 432)
        Me.btnBorrarO.Name = "btnBorrarO"
        Me.btnBorrarO.Size = New System.Drawing.Size(90, 28)
        Me.btnBorrarO.TabIndex = 11
        Me.btnBorrarO.Text = "Borrar"
        Me.dgvNuestraHistoria.AllowUserToAddRows = False
        Me.dgvNuestraHistoria.AllowUserToDeleteRows = False
        Me.dgvNuestraHistoria.AllowUserToResizeRows = False
        Me.dgvNuestraHistoria.MultiSelect = False
        Me.dgvNuestraHistoria.RowHeadersVisible = False
        Me.dgvNuestraHistoria.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNuestraHistoria.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvNHId, Me.dgvNHAño, Me.dgvNHLogros})
        Me.dgvNuestraHistoria.Location = New System.Drawing.Point(6, 6)
        Me.dgvNuestraHistoria.Name = "dgvNuestraHistoria"
        Me.dgvNuestraHistoria.Size = New System.Drawing.Size(700, 500)
        Me.dgvNuestraHistoria.TabIndex = 0
        Me.dgvNHId.HeaderText = "Id"
        Me.dgvNHId.Width = 40
        Me.dgvNHId.ReadOnly = True
        Me.dgvNHId.Name = "dgvNHId"
        Me.dgvNHAño.HeaderText = "Año"
        Me.dgvNHAño.Width = 80
        Me.dgvNHAño.Name = "dgvNHAño"
        Me.dgvNHLogros.HeaderText = "Logros"
        Me.dgvNHLogros.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvNHLogros.Name = "dgvNHLogros"
        Me.btnAgregarNH.Location = New System.Drawing.Point(712, 6)
        Me.btnAgregarNH.Name = "btnAgregarNH"
        Me.btnAgregarNH.Size = New System.Drawing.Size(90, 28)
        Me.btnAgregarNH.TabIndex = 1
        Me.btnAgregarNH.Text = "Agregar"
        Me.btnEditarNH.Location = New System.Drawing.Point(712, 38)
        Me.btnEditarNH.Name = "btnEditarNH"
        Me.btnEditarNH.Size = New System.Drawing.Size(90, 28)
        Me.btnEditarNH.TabIndex = 2
        Me.btnEditarNH.Text = "Editar"
        Me.btnBorrarNH.Location = New System.Drawing.Point(712, 70)
        Me.btnBorrarNH.Name = "btnBorrarNH"
        Me.btnBorrarNH.Size = New System.Drawing.Size(90, 28)
        Me.btnBorrarNH.TabIndex = 3
        Me.btnBorrarNH.Text = "Borrar"
        Me.Panel2.Controls.Add(Me.chbNuestraHistoria)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1060, 30)
        Me.Panel2.TabIndex = 4
        Me.chbNuestraHistoria.AutoSize = True
        Me.chbNuestraHistoria.Location = New System.Drawing.Point(8, 6)
        Me.chbNuestraHistoria.Name = "chbNuestraHistoria"
        Me.chbNuestraHistoria.TabIndex = 0
        Me.chbNuestraHistoria.Text = "Publicar nuestra historia"
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel7)
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer6)
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Size = New System.Drawing.Size(1060, 582)
        Me.SplitContainer5.SplitterDistance = 350
        Me.SplitContainer5.TabIndex = 0
        Me.chbAvisoModificado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chbAvisoModificado.Name = "chbAvisoModificado"
        Me.chbAvisoModificado.Size = New System.Drawing.Size(1060, 26)
        Me.chbAvisoModificado.TabIndex = 1
        Me.chbAvisoModificado.Text = "Publicar el aviso de privacidad"
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.txtADP1)
        Me.Panel7.Controls.Add(Me.txtADP2)
        Me.Panel7.Controls.Add(Me.txtADP3)
        Me.Panel7.Controls.Add(Me.txtADP4)
        Me.Panel7.Controls.Add(Me.txtADP5)
        Me.Panel7.Controls.Add(Me.txtADP6)
        Me.Panel7.Controls.Add(Me.txtADP7)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.AutoScroll = True
        Me.Panel7.Name = "Panel7"
        Me.Panel7.TabIndex = 0
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Aviso de privacidad"
        Me.txtADP1.Multiline = True
        Me.txtADP1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP1.Location = New System.Drawing.Point(6, 26)
        Me.txtADP1.Name = "txtADP1"
        Me.txtADP1.Size = New System.Drawing.Size(330, 70)
        Me.txtADP1.TabIndex = 1
        Me.txtADP2.Multiline = True
        Me.txtADP2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP2.Location = New System.Drawing.Point(6, 102)
        Me.txtADP2.Name = "txtADP2"
        Me.txtADP2.Size = New System.Drawing.Size(330, 70)
        Me.txtADP2.TabIndex = 2
        Me.txtADP3.Multiline = True
        Me.txtADP3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP3.Location = New System.Drawing.Point(6, 178)
        Me.txtADP3.Name = "txtADP3"
        Me.txtADP3.Size = New System.Drawing.Size(330, 70)
        Me.txtADP3.TabIndex = 3
        Me.txtADP4.Multiline = True
        Me.txtADP4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP4.Location = New System.Drawing.Point(6, 254)
        Me.txtADP4.Name = "txtADP4"
        Me.txtADP4.Size = New System.Drawing.Size(330, 70)
        Me.txtADP4.TabIndex = 4
        Me.txtADP5.Multiline = True
        Me.txtADP5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP5.Location = New System.Drawing.Point(6, 330)
        Me.txtADP5.Name = "txtADP5"
        Me.txtADP5.Size = New System.Drawing.Size(330, 70)
        Me.txtADP5.TabIndex = 5
        Me.txtADP6.Multiline = True
        Me.txtADP6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP6.Location = New System.Drawing.Point(6, 406)
        Me.txtADP6.Name = "txtADP6"
        Me.txtADP6.Size = New System.Drawing.Size(330, 70)
        Me.txtADP6.TabIndex = 6
        Me.txtADP7.Multiline = True
        Me.txtADP7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtADP7.Location = New System.Drawing.Point(6, 482)
        Me.txtADP7.Name = "txtADP7"
        Me.txtADP7.Size = New System.Drawing.Size(330, 70)
        Me.txtADP7.TabIndex = 7
        Me.SplitContainer6.Panel1.Controls.Add(Me.Panel5)
        Me.SplitContainer6.Panel2.Controls.Add(Me.Panel6)
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Size = New System.Drawing.Size(706, 582)
        Me.SplitContainer6.SplitterDistance = 350
        Me.SplitContainer6.TabIndex = 0
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.txtDPR1)
        Me.Panel5.Controls.Add(Me.txtDPR2)
        Me.Panel5.Controls.Add(Me.txtDPR3)
        Me.Panel5.Controls.Add(Me.txtDPR4)
        Me.Panel5.Controls.Add(Me.txtDPR5)
        Me.Panel5.Controls.Add(Me.txtDPR6)
        Me.Panel5.Controls.Add(Me.txtDPR7)
        Me.Panel5.Controls.Add(Me.dgvDPR)
        Me.Panel5.Controls.Add(Me.btnAgregarDPR)
        Me.Panel5.Controls.Add(Me.btnEditarDPR)
        Me.Panel5.Controls.Add(Me.btnBorrarDPR)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.AutoScroll = True
        Me.Panel5.Name = "Panel5"
        Me.Panel5.TabIndex = 0
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Datos personales recabados"
        Me.txtDPR1.Multiline = True
        Me.txtDPR1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR1.Location = New System.Drawing.Point(6, 26)
        Me.txtDPR1.Name = "txtDPR1"
        Me.txtDPR1.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR1.TabIndex = 1
        Me.txtDPR2.Multiline = True
        Me.txtDPR2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR2.Location = New System.Drawing.Point(6, 74)
        Me.txtDPR2.Name = "txtDPR2"
        Me.txtDPR2.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR2.TabIndex = 2
        Me.txtDPR3.Multiline = True
        Me.txtDPR3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR3.Location = New System.Drawing.Point(6, 122)
        Me.txtDPR3.Name = "txtDPR3"
        Me.txtDPR3.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR3.TabIndex = 3
        Me.txtDPR4.Multiline = True
        Me.txtDPR4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR4.Location = New System.Drawing.Point(6, 170)
        Me.txtDPR4.Name = "txtDPR4"
        Me.txtDPR4.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR4.TabIndex = 4
        Me.txtDPR5.Multiline = True
        Me.txtDPR5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR5.Location = New System.Drawing.Point(6, 218)
        Me.txtDPR5.Name = "txtDPR5"
        Me.txtDPR5.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR5.TabIndex = 5
        Me.txtDPR6.Multiline = True
        Me.txtDPR6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR6.Location = New System.Drawing.Point(6, 266)
        Me.txtDPR6.Name = "txtDPR6"
        Me.txtDPR6.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR6.TabIndex = 6
        Me.txtDPR7.Multiline = True
        Me.txtDPR7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDPR7.Location = New System.Drawing.Point(6, 314)
        Me.txtDPR7.Name = "txtDPR7"
        Me.txtDPR7.Size = New System.Drawing.Size(330, 44)
        Me.txtDPR7.TabIndex = 7
        Me.dgvDPR.AllowUserToAddRows = False
        Me.dgvDPR.AllowUserToDeleteRows = False
        Me.dgvDPR.AllowUserToResizeRows = False
        Me.dgvDPR.MultiSelect = False
        Me.dgvDPR.RowHeadersVisible = False
        Me.dgvDPR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDPR.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvDPRId, Me.dgvDPRDescripcion})
        Me.dgvDPR.Location = New System.Drawing.Point(6, 368)
        Me.dgvDPR.Name = "dgvDPR"
        Me.dgvDPR.Size = New System.Drawing.Size(250, 190)
        Me.dgvDPR.TabIndex = 8
        Me.dgvDPRId.HeaderText = "Id"
        Me.dgvDPRId.Width = 40
        Me.dgvDPRId.ReadOnly = True
        Me.dgvDPRId.Name = "dgvDPRId"
        Me.dgvDPRDescripcion.HeaderText = "Descripción"
        Me.dgvDPRDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvDPRDescripcion.Name = "dgvDPRDescripcion"
        Me.btnAgregarDPR.Location = New System.Drawing.Point(262, 368)
        Me.btnAgregarDPR.Name = "btnAgregarDPR"
        Me.btnAgregarDPR.Size = New System.Drawing.Size(80, 28)
        Me.btnAgregarDPR.TabIndex = 9
        Me.btnAgregarDPR.Text = "Agregar"
        Me.btnEditarDPR.Location = New System.Drawing.Point(262, 400)
        Me.btnEditarDPR.Name = "btnEditarDPR"
        Me.btnEditarDPR.Size = New System.Drawing.Size(80, 28)
        Me.btnEditarDPR.TabIndex = 10
        Me.btnEditarDPR.Text = "Editar"
        Me.btnBorrarDPR.Location = New System.Drawing.Point(262, 432)
        Me.btnBorrarDPR.Name = "btnBorrarDPR"
        Me.btnBorrarDPR.Size = New System.Drawing.Size(80, 28)
        Me.btnBorrarDPR.TabIndex = 11
        Me.btnBorrarDPR.Text = "Borrar"
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.txtARCO1)
        Me.Panel6.Controls.Add(Me.txtARCO2)
        Me.Panel6.Controls.Add(Me.txtARCO3)
        Me.Panel6.Controls.Add(Me.txtARCO4)
        Me.Panel6.Controls.Add(Me.txtARCO5)
        Me.Panel6.Controls.Add(Me.txtARCO6)
        Me.Panel6.Controls.Add(Me.txtARCO7)
        Me.Panel6.Controls.Add(Me.dgvARCO)
        Me.Panel6.Controls.Add(Me.btnAgregarARCO)
        Me.Panel6.Controls.Add(Me.btnEditarARCO)
        Me.Panel6.Controls.Add(Me.btnBorrarARCO)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.AutoScroll = True
        Me.Panel6.Name = "Panel6"
        Me.Panel6.TabIndex = 0
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Derechos ARCO"
        Me.txtARCO1.Multiline = True
        Me.txtARCO1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO1.Location = New System.Drawing.Point(6, 26)
        Me.txtARCO1.Name = "txtARCO1"
        Me.txtARCO1.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO1.TabIndex = 1
        Me.txtARCO2.Multiline = True
        Me.txtARCO2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO2.Location = New System.Drawing.Point(6, 74)
        Me.txtARCO2.Name = "txtARCO2"
        Me.txtARCO2.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO2.TabIndex = 2
        Me.txtARCO3.Multiline = True
        Me.txtARCO3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO3.Location = New System.Drawing.Point(6, 122)
        Me.txtARCO3.Name = "txtARCO3"
        Me.txtARCO3.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO3.TabIndex = 3
        Me.txtARCO4.Multiline = True
        Me.txtARCO4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO4.Location = New System.Drawing.Point(6, 170)
        Me.txtARCO4.Name = "txtARCO4"
        Me.txtARCO4.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO4.TabIndex = 4
        Me.txtARCO5.Multiline = True
        Me.txtARCO5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO5.Location = New System.Drawing.Point(6, 218)
        Me.txtARCO5.Name = "txtARCO5"
        Me.txtARCO5.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO5.TabIndex = 5
        Me.txtARCO6.Multiline = True
        Me.txtARCO6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO6.Location = New System.Drawing.Point(6, 266)
        Me.txtARCO6.Name = "txtARCO6"
        Me.txtARCO6.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO6.TabIndex = 6
        Me.txtARCO7.Multiline = True
        Me.txtARCO7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARCO7.Location = New System.Drawing.Point(6, 314)
        Me.txtARCO7.Name = "txtARCO7"
        Me.txtARCO7.Size = New System.Drawing.Size(330, 44)
        Me.txtARCO7.TabIndex = 7
        Me.dgvARCO.AllowUserToAddRows = False
        Me.dgvARCO.AllowUserToDeleteRows = False
        Me.dgvARCO.AllowUserToResizeRows = False
        Me.dgvARCO.MultiSelect = False
        Me.dgvARCO.RowHeadersVisible = False
        Me.dgvARCO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvARCO.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvARCOId, Me.dgvARCODescripcion})
        Me.dgvARCO.Location = New System.Drawing.Point(6, 368)
        Me.dgvARCO.Name = "dgvARCO"
        Me.dgvARCO.Size = New System.Drawing.Size(250, 190)
        Me.dgvARCO.TabIndex = 8
        Me.dgvARCOId.HeaderText = "Id"
        Me.dgvARCOId.Width = 40
        Me.dgvARCOId.ReadOnly = True
        Me.dgvARCOId.Name = "dgvARCOId"
        Me.dgvARCODescripcion.HeaderText = "Descripción"
        Me.dgvARCODescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvARCODescripcion.Name = "dgvARCODescripcion"
        Me.btnAgregarARCO.Location = New System.Drawing.Point(262, 368)
        Me.btnAgregarARCO.Name = "btnAgregarARCO"
        Me.btnAgregarARCO.Size = New System.Drawing.Size(80, 28)
        Me.btnAgregarARCO.TabIndex = 9
        Me.btnAgregarARCO.Text = "Agregar"
        Me.btnEditarARCO.Location = New System.Drawing.Point(262, 400)
        Me.btnEditarARCO.Name = "btnEditarARCO"
        Me.btnEditarARCO.Size = New System.Drawing.Size(80, 28)
        Me.btnEditarARCO.TabIndex = 10
        Me.btnEditarARCO.Text = "Editar"
        Me.btnBorrarARCO.Location = New System.Drawing.Point(262, 432)
        Me.btnBorrarARCO.Name = "btnBorrarARCO"
        Me.btnBorrarARCO.Size = New System.Drawing.Size(80, 28)
        Me.btnBorrarARCO.TabIndex = 11
        Me.btnBorrarARCO.Text = "Borrar"
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txtDomicilio)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtColonia)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtMunicipio)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.txtEstado)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtPais)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(520, 185)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.Text = "Domicilio"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Domicilio"
        Me.txtDomicilio.MaxLength = 256
        Me.txtDomicilio.Location = New System.Drawing.Point(100, 25)
        Me.txtDomicilio.Name = "txtDomicilio"
        Me.txtDomicilio.Size = New System.Drawing.Size(400, 20)
        Me.txtDomicilio.TabIndex = 1
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 58)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Colonia"
        Me.txtColonia.MaxLength = 256
        Me.txtColonia.Location = New System.Drawing.Point(100, 55)
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Size = New System.Drawing.Size(400, 20)
        Me.txtColonia.TabIndex = 3
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Municipio"
        Me.txtMunicipio.MaxLength = 60
        Me.txtMunicipio.Location = New System.Drawing.Point(100, 85)
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(400, 20)
        Me.txtMunicipio.TabIndex = 5
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 118)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Estado"
        Me.txtEstado.MaxLength = 50
        Me.txtEstado.Location = New System.Drawing.Point(100, 115)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(400, 20)
        Me.txtEstado.TabIndex = 7
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "País"
        Me.txtPais.MaxLength = 100
        Me.txtPais.Location = New System.Drawing.Point(100, 145)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(400, 20)
        Me.txtPais.TabIndex = 9
        Me.GroupBox5.Controls.Add(Me.PictureBox1)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.PictureBox3)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.PictureBox4)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.txtCodigoDePais)
        Me.GroupBox5.Controls.Add(Me.txtWhatsApp)
        Me.GroupBox5.Controls.Add(Me.txtTelefono1)
        Me.GroupBox5.Controls.Add(Me.txtTelefono2)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 205)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(520, 125)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.Text = "Teléfonos"
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Location = New System.Drawing.Point(10, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabIndex = 0
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(35, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "WhatsApp"
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Location = New System.Drawing.Point(10, 58)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox3.TabIndex = 2
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(35, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Teléfono 1"
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Location = New System.Drawing.Point(10, 91)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox4.TabIndex = 4
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(35, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Teléfono 2"
        Me.txtCodigoDePais.MaxLength = 5
        Me.txtCodigoDePais.Location = New System.Drawing.Point(130, 25)
        Me.txtCodigoDePais.Name = "txtCodigoDePais"
        Me.txtCodigoDePais.Size = New System.Drawing.Size(50, 20)
        Me.txtCodigoDePais.TabIndex = 6
        Me.txtWhatsApp.MaxLength = 15
        Me.txtWhatsApp.Location = New System.Drawing.Point(185, 25)
        Me.txtWhatsApp.Name = "txtWhatsApp"
        Me.txtWhatsApp.Size = New System.Drawing.Size(150, 20)
        Me.txtWhatsApp.TabIndex = 7
        Me.txtTelefono1.MaxLength = 15
        Me.txtTelefono1.Location = New System.Drawing.Point(130, 58)
        Me.txtTelefono1.Name = "txtTelefono1"
        Me.txtTelefono1.Size = New System.Drawing.Size(150, 20)
        Me.txtTelefono1.TabIndex = 8
        Me.txtTelefono2.MaxLength = 15
        Me.txtTelefono2.Location = New System.Drawing.Point(130, 91)
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Size = New System.Drawing.Size(150, 20)
        Me.txtTelefono2.TabIndex = 9
        Me.GroupBox6.Controls.Add(Me.PictureBox5)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.txtFacebook)
        Me.GroupBox6.Controls.Add(Me.PictureBox6)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.txtTwitter)
        Me.GroupBox6.Controls.Add(Me.PictureBox7)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.txtGooglePlus)
        Me.GroupBox6.Controls.Add(Me.PictureBox8)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.txtCorreo)
        Me.GroupBox6.Location = New System.Drawing.Point(540, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(520, 185)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.Text = "Redes sociales y correo"
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Location = New System.Drawing.Point(10, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox5.TabIndex = 0
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(35, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Facebook"
        Me.txtFacebook.MaxLength = 256
        Me.txtFacebook.Location = New System.Drawing.Point(130, 25)
        Me.txtFacebook.Name = "txtFacebook"
        Me.txtFacebook.Size = New System.Drawing.Size(370, 20)
        Me.txtFacebook.TabIndex = 2
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Location = New System.Drawing.Point(10, 60)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox6.TabIndex = 3
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(35, 63)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Twitter"
        Me.txtTwitter.MaxLength = 256
        Me.txtTwitter.Location = New System.Drawing.Point(130, 60)
        Me.txtTwitter.Name = "txtTwitter"
        Me.txtTwitter.Size = New System.Drawing.Size(370, 20)
        Me.txtTwitter.TabIndex = 5
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.Location = New System.Drawing.Point(10, 95)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox7.TabIndex = 6
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(35, 98)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "Google+"
        Me.txtGooglePlus.MaxLength = 256
        Me.txtGooglePlus.Location = New System.Drawing.Point(130, 95)
        Me.txtGooglePlus.Name = "txtGooglePlus"
        Me.txtGooglePlus.Size = New System.Drawing.Size(370, 20)
        Me.txtGooglePlus.TabIndex = 8
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.Location = New System.Drawing.Point(10, 130)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox8.TabIndex = 9
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(35, 133)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 10
        Me.Label33.Text = "Correo"
        Me.txtCorreo.MaxLength = 256
        Me.txtCorreo.Location = New System.Drawing.Point(130, 130)
        Me.txtCorreo.Name = "txtCorreo"
        Me.txtCorreo.Size = New System.Drawing.Size(370, 20)
        Me.txtCorreo.TabIndex = 11
        Me.GroupBox7.Controls.Add(Me.txtUbicacionGoogleMaps)
        Me.GroupBox7.Location = New System.Drawing.Point(540, 205)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(520, 125)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.Text = "Ubicación en Google Maps"
        Me.txtUbicacionGoogleMaps.Multiline = True
        Me.txtUbicacionGoogleMaps.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUbicacionGoogleMaps.Location = New System.Drawing.Point(10, 20)
        Me.txtUbicacionGoogleMaps.Name = "txtUbicacionGoogleMaps"
        Me.txtUbicacionGoogleMaps.Size = New System.Drawing.Size(500, 95)
        Me.txtUbicacionGoogleMaps.TabIndex = 0
        Me.chbContactoYPDP.AutoSize = True
        Me.chbContactoYPDP.Location = New System.Drawing.Point(10, 340)
        Me.chbContactoYPDP.Name = "chbContactoYPDP"
        Me.chbContactoYPDP.TabIndex = 4
        Me.chbContactoYPDP.Text = "Publicar contacto y pie de página"
        '
        'ilImagenes
        '
        Me.ilImagenes.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilImagenes.ImageSize = New System.Drawing.Size(40, 40)
        Me.ilImagenes.TransparentColor = System.Drawing.Color.Transparent
        '
        'ucPaginaWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcPaginaWeb)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Name = "ucPaginaWeb"
        Me.Size = New System.Drawing.Size(1080, 690)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvARCO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvNuestraHistoria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvOportunidades, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbImagenWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLogotipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpContactoYPDP.ResumeLayout(False)
        Me.tpContactoYPDP.PerformLayout()
        Me.tpAvisoDePrivacidad.ResumeLayout(False)
        Me.tpAvisoDePrivacidad.PerformLayout()
        Me.tpNuestraHistoria.ResumeLayout(False)
        Me.tpNuestraHistoria.PerformLayout()
        Me.tpQSyOportunidades.ResumeLayout(False)
        Me.tpQSyOportunidades.PerformLayout()
        Me.tpFlexSlider.ResumeLayout(False)
        Me.tpFlexSlider.PerformLayout()
        Me.tpProductosEspeciales.ResumeLayout(False)
        Me.tpProductosEspeciales.PerformLayout()
        Me.tpLogotipo.ResumeLayout(False)
        Me.tpLogotipo.PerformLayout()
        Me.tcPaginaWeb.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
